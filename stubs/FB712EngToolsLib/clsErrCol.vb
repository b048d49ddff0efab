' Stand-in for the maker's tool library FB712EngToolsLib (not to be had here): only what Hoetra2016 calls.
''' <summary>
''' A named list of messages and of nested lists. ErrCode is 0 until an error line is added.
''' </summary>
Public Class clsErrCol
    Inherits ArrayList

    Public Property Name As String = ""
    Public Property ErrCode As Integer = 0

    Public Sub New()
    End Sub

    Public Sub New(Text As String)
        AddString(Text)
    End Sub

    ''' <summary>
    ''' Code 0 adds a note that leaves ErrCode as it is.
    ''' </summary>
    Public Sub AddString(Text As String, Optional Code As Integer = -1)
        MyBase.Add(Text)
        If Code <> 0 Then ErrCode = Code
    End Sub

    Public Sub InsertString(Text As String)
        MyBase.Insert(0, Text)
    End Sub

    Public Overrides Function Add(value As Object) As Integer
        TakeErrCode(value)
        Return MyBase.Add(value)
    End Function

    Public Overrides Sub Insert(index As Integer, value As Object)
        TakeErrCode(value)
        MyBase.Insert(index, value)
    End Sub

    Private Sub TakeErrCode(value As Object)
        If TypeOf value Is clsErrCol AndAlso value.ErrCode <> 0 Then ErrCode = value.ErrCode
    End Sub

    ''' <summary>
    ''' Name first, then one line an entry; a nested list gives its own Name and lines.
    ''' </summary>
    Public Function GetStringArray(Prefix As String) As ArrayList
        Dim Lines As New ArrayList
        If Name <> "" Then Lines.Add(Prefix & Name)
        For Each Entry As Object In Me
            If TypeOf Entry Is clsErrCol Then
                Lines.AddRange(Entry.GetStringArray(Prefix))
            Else
                Lines.Add(Prefix & CStr(Entry))
            End If
        Next
        Return Lines
    End Function

    Public Function GetStringAll() As String
        Return String.Join(vbCrLf, GetStringArray("").ToArray)
    End Function

    ''' <summary>
    ''' Returns Nothing when written, else the reason.
    ''' </summary>
    Public Function SaveTo(File As String) As clsErrCol
        Try
            IO.File.WriteAllText(File, GetStringAll() & vbCrLf)
            Return Nothing
        Catch ex As Exception
            Return New clsErrCol("Datei " & File & " konnte nicht geschrieben werden: " & ex.Message)
        End Try
    End Function

End Class
