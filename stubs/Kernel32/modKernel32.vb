' Stand-in for kernel32's GetPrivateProfileString (Windows DLLs can't be had here); the INI file
' is parsed by the package ini-parser-netstandard.
Imports IniParser

Public Module modKernel32

    ''' <summary>
    ''' Puts the value of lpKeyName in [lpSectionName] of lpFileName, else lpDefault, into
    ''' lpReturnedString, at most nSize - 1 characters, and returns its length. Section and key are
    ''' case-insensitive.
    ''' </summary>
    Public Function GetPrivateProfileString(lpSectionName As String, lpKeyName As String, lpDefault As String,
                                            ByRef lpReturnedString As String, nSize As Integer, lpFileName As String) As Integer
        Dim Parser As New FileIniDataParser
        Parser.Parser.Configuration.CaseInsensitive = True
        Dim Abschnitt = Parser.ReadFile(lpFileName)(lpSectionName)
        Dim Wert As String = If(Abschnitt Is Nothing, Nothing, Abschnitt(lpKeyName))
        If Wert Is Nothing Then Wert = lpDefault
        If Wert.Length > nSize - 1 Then Wert = Wert.Substring(0, nSize - 1)
        lpReturnedString = Wert
        Return Wert.Length
    End Function

End Module
