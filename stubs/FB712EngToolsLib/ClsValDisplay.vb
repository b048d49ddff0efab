' Stand-in for the maker's tool library FB712EngToolsLib (not to be had here): only what Hoetra2016 calls.
''' <summary>
''' One entry of a list control: Wert is its value, Anzeige its text.
''' </summary>
Public Class ClsValDisplay
    Public Property Wert As String
    Public Property Anzeige As String
End Class
