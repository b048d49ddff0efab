' Stand-in for the maker's tool library FB712EngToolsLib (not to be had here): only what Hoetra2016 calls.
Imports System.Globalization

Public Module modFB712EngTools

    ''' <summary>
    ''' Splits at every separator and keeps empty tokens: "a;;b" gives "a", "", "b".
    ''' </summary>
    Public Function TokensToArrayList2(Text As String, Separator As String) As ArrayList
        Return New ArrayList(Text.Split(New String() {Separator}, StringSplitOptions.None))
    End Function

    ''' <summary>
    ''' VB's Format with "." as the decimal separator, whatever the culture.
    ''' </summary>
    Public Function Format2(Value As Object, FormatText As String) As String
        Return CDbl(Value).ToString(FormatText, CultureInfo.InvariantCulture)
    End Function

    Public Function ChangePunktToKomma(Text As String) As String
        Return Text.Replace(".", ",")
    End Function

    Public Function StrAdaptRight(Text As String, Width As Integer) As String
        Return Text.PadLeft(Width)
    End Function

    Public Sub ShowErrCol(ErrCol As clsErrCol)
        MessageBox.Show(ErrCol.GetStringAll)
    End Sub

End Module
