''' <summary>
''' Reports the library's version as a fixed version string with a constant "(64 bit)" tag, and its
''' build date as a fixed string.
''' </summary>
Public Module modHoetra2016Dll

    Private Const DLLVERSION As String = "1.0.1"
    Private Const DLLDATUM As String = "20170908"

    Public Function GetVersionNameHoetra2016DLL() As String
        Dim versBit As String
        versBit = "(64 bit)"

        Return DLLVERSION & " " & versBit
    End Function

    Public Function GetVersionDatumHoetra2016DLL() As String
        Return DLLDATUM
    End Function


End Module
