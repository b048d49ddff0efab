Namespace My.Resources

    ''' <summary>
    ''' The program's images from My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private mResourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If mResourceManager Is Nothing Then
                    mResourceManager = New Global.System.Resources.ResourceManager("Hoetra2016.Resources", GetType(Resources).Assembly)
                End If
                Return mResourceManager
            End Get
        End Property

        Friend ReadOnly Property InternetDocument() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("InternetDocument"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Update() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Update"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
