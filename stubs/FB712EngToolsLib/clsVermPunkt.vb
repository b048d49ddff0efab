' Stand-in for the maker's tool library FB712EngToolsLib (not to be had here): only what Hoetra2016 calls.
''' <summary>
''' A survey point: number and the two coordinates as entered. Y and X read the texts in the
''' current culture, "." taken as the decimal separator.
''' </summary>
Public Class clsVermPunkt
    Public Property PKZ As String = ""
    Public Property YStr As String = ""
    Public Property XStr As String = ""

    Public ReadOnly Property Y As Double
        Get
            Return ChangePunktToKomma(YStr)
        End Get
    End Property

    Public ReadOnly Property X As Double
        Get
            Return ChangePunktToKomma(XStr)
        End Get
    End Property
End Class
