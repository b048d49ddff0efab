' Sends test requests to a web address and shows the replies. Button2 either opens the typed
' address in the embedded browser or posts a chosen points file to it through GetText3, then shows
' the reply text in txtResult. Button1 fetches a map image. It sets mIsKarte so that GetTextX
' passes the response stream to ImgKarteFromStream, which decodes the image into Pic1. The map
' bitmap and its source stream are kept in fields between calls. Failures are returned as message
' text instead of being thrown.
Imports System.IO
Imports System.Text
Imports System.Net

Public Class FrmTestUrl

    ''' <summary>
    ''' File extension used by the open-file dialog for point files.
    ''' </summary>
    Const SUFFIX_FILETXT = ".txt"
    Dim mUrlBase As String = "http://localhost:53554/Hoetra2016.aspx"
    Dim mUrlKarte As Object = "http://www.wms.nrw.de/geobasis/wms_nw_dtk?REQUEST=GetMap&VERSION=1.1.1&SERVICE=WMS&LAYERS=nw_dtk_col&SRS=EPSG:25832&FORMAT=image/jpeg&WIDTH=654&HEIGHT=654&BBOX=410637,5677281,411137,5677781&TRANSPARENT=TRUE&STYLES="
    ''' <summary>
    ''' GetTextX reads this flag to choose between image handling and text handling. Button1 sets it
    ''' before the call and resets it afterwards.
    ''' </summary>
    Dim mIsKarte As Boolean = False
    Dim mImgKarte As Bitmap = Nothing
    ''' <summary>
    ''' Holds the stream behind mImgKarte, because a bitmap created with FromStream needs its stream
    ''' open for as long as the bitmap is used. The stream is closed only when the next map replaces
    ''' it.
    ''' </summary>
    Dim mStrmKarte As Stream = Nothing
    ''' <summary>
    ''' Returns three semicolon-separated point records joined by CRLF, with no line break after the
    ''' last one.
    ''' </summary>
    Private Function CreateURLPara() As String
        Dim s As String = ""
        s = "3417900001;32476176.928;5816575.451; 39.983;"
        s = s & vbCrLf & "3417900003;32474985.966;5817845.001; 39.258;"
        s = s & vbCrLf & "3417900008;32474484.391;5818447.170; 38.935;"
        Return s
    End Function
    ''' <summary>
    ''' Issues a GET with the current Windows credentials and decodes the body with the system
    ''' default code page. Each line is returned ending in CRLF. On any failure, only the exception
    ''' message is returned and any text already read is discarded.
    ''' </summary>
    Private Function GetText(ByVal Url As String) As String
        Dim Erg As String = ""
        Try
            Dim r As WebRequest = WebRequest.Create(Url)
            r.Credentials = CredentialCache.DefaultCredentials
            Dim Zeile As String
            ' The cast to HttpWebResponse throws for a response that is not HTTP, which sends
            ' control to the Catch block.
            Dim res As Stream = CType(r.GetResponse(), System.Net.HttpWebResponse).GetResponseStream()
            Dim reader As System.IO.StreamReader = Nothing
            reader = New System.IO.StreamReader(res, System.Text.Encoding.Default)
            Do  'Now Read Through The Contents of The Text File
                Zeile = reader.ReadLine()
                If Zeile Is Nothing Then Exit Do
                Erg = Erg & Zeile & vbCrLf
            Loop
            reader.Close()
        Catch ex As Exception
            Erg = ex.Message
        End Try
        Return Erg
    End Function
    ''' <summary>
    ''' Works like GetText but sends no credentials. When mIsKarte is set, the stream goes to
    ''' ImgKarteFromStream and the result stays empty, so an empty string means the map was handled.
    ''' </summary>
    Private Function GetTextX(ByVal Url As String) As String
        Dim Erg As String = ""
        Try
            Dim r As WebRequest = WebRequest.Create(Url)

            Dim Zeile As String
            Dim res As Stream = CType(r.GetResponse(), System.Net.HttpWebResponse).GetResponseStream()
            If mIsKarte Then
                ' The stream is not closed here, because ImgKarteFromStream keeps it in
                ' mStrmKarte. Its -1 result for an undecodable image is not checked.
                ImgKarteFromStream(res)
            Else
                Dim reader As System.IO.StreamReader = Nothing
                reader = New System.IO.StreamReader(res, System.Text.Encoding.Default)
                Do  'Now Read Through The Contents of The Text File
                    Zeile = reader.ReadLine()
                    If Zeile Is Nothing Then Exit Do
                    Erg = Erg & Zeile & vbCrLf
                Loop
                reader.Close()
            End If
        Catch ex As Exception
            Erg = ex.Message
        End Try
        Return Erg
    End Function
    ' Anzeigen der Karte aus einem Stream
    Private Function ImgKarteFromStream(ByVal s As System.IO.Stream) As Integer
        ' Only one map bitmap is held; the previous one and its stream are released, and taken
        ' from the picture box, before a new one is decoded.
        If mImgKarte IsNot Nothing Then
            Pic1.Image = Nothing
            mImgKarte.Dispose()
            mImgKarte = Nothing
        End If
        ' The old stream is closed only after its bitmap has been disposed.
        If mStrmKarte IsNot Nothing Then mStrmKarte.Close()
        mStrmKarte = s
        Try
            ' If decoding fails, mStrmKarte already holds the new stream and mImgKarte stays
            ' Nothing, so the next call still closes that stream.
            mImgKarte = CType(Bitmap.FromStream(s), Bitmap)
            Pic1.Image = mImgKarte
            Pic1.Update()
        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim h As String
        txtResult.Clear()
        ' Lets the cleared text box repaint before the blocking request starts.
        Application.DoEvents()
        ' When chkBrowser is checked, the address is only opened in WebBrows and no file is
        ' posted. A malformed address makes the Uri constructor throw out of this handler.
        If chkBrowser.Checked Then
            Me.WebBrows.Url = New Uri(Me.txtUrl.Text)
            Exit Sub
        End If
        h = GetText3(Me.txtUrl.Text, Me.txtFilePunkte.Text)

        txtResult.Text = h
    End Sub

    Private Sub FrmTestUrl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim sParam As String = CreateURLPara()
        Me.txtUrl.Text = mUrlBase
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim h As String
        ' The flag has to be set before GetTextX runs and reset afterwards, so that later calls
        ' read text again.
        mIsKarte = True
        h = GetTextX(mUrlKarte)
        ' With the flag set, a non-empty result can only be an exception message.
        If h <> "" Then
            txtResult.Text = h
        End If
        mIsKarte = False
    End Sub
    ''' <summary>
    ''' Reads the whole file with the default code page, re-encodes it as UTF-8 and POSTs it as form
    ''' data. The reply is read line by line as UTF-8. An empty file name returns a German notice
    ''' and sends no request.
    ''' </summary>
    Private Function GetText3(ByVal Url As String, FileDaten As String) As Object
        Dim Erg = ""
        If FileDaten = "" Then
            Erg = "Keine Eingabedatei für Übertragung angegeben"
            Return Erg
        End If

        Try

            Dim StrmDaten As New StreamReader(FileDaten, System.Text.Encoding.Default)
            Dim formData = System.Text.Encoding.UTF8.GetBytes(StrmDaten.ReadToEnd)
            StrmDaten.Close()

            ' Create a new 'HttpWebRequest' Object.
            Dim Req As HttpWebRequest = WebRequest.Create(Url)

            ' Add these, as we're doing a POST
            Req.Method = "POST"
            Req.ContentType = "application/x-www-form-urlencoded"
            ' We need to count how many bytes we're sending. 
            Req.ContentLength = formData.Length

            Dim requestStream As Stream
            ' Get Stream object 
            requestStream = Req.GetRequestStream()
            ' Write the bytes into the stream
            requestStream.Write(formData, 0, formData.Length)

            requestStream.Close()
            ' Get response 
            Dim resp As WebResponse = Req.GetResponse()

            requestStream = resp.GetResponseStream()
            StrmDaten = New StreamReader(requestStream, System.Text.Encoding.UTF8)
            Do
                Dim h As String = StrmDaten.ReadLine
                If h Is Nothing Then Exit Do
                Erg = Erg & h & vbCrLf
            Loop
            StrmDaten.Close()

            ' A content type starting with "text/prt" marks the reply as an error report. A German
            ' heading is put in front of the text, and the function returns before the later Close
            ' calls.
            If Microsoft.VisualBasic.Left(resp.ContentType, 8) = "text/prt" Then
                Erg = "Fehlermeldung von HOETRA2016 erhalten " & vbCrLf & vbCrLf & Erg
                Return Erg
            End If
            requestStream.Close()
            resp.Close()

        Catch ex As Exception
            Return ex.Message
        End Try

        Return Erg
    End Function
    ''' <summary>
    ''' Sends the same POST as GetText3 but writes the status and body to the console. It returns an
    ''' empty string on success or the exception message on failure. With no return type declared,
    ''' the result is an Object.
    ''' </summary>
    Private Function GetText2(ByVal Url As String, FileDaten As String)

        Try
            ' Create a new 'HttpWebRequest' Object.
            Dim Req As HttpWebRequest = WebRequest.Create(Url)

            ' Add these, as we're doing a POST
            Req.Method = "POST"
            Dim StrmDaten As New StreamReader(FileDaten, System.Text.Encoding.Default)
            Dim FormData As String = StrmDaten.ReadToEnd
            Dim formBytes() As Byte
            formBytes = System.Text.Encoding.UTF8.GetBytes(FormData)
            Req.ContentType = "application/x-www-form-urlencoded"

            ' We need to count how many bytes we're sending. 
            Req.ContentLength = formBytes.Length

            Dim requestStream As Stream
            ' Get Stream object 
            requestStream = Req.GetRequestStream()
            ' Write the bytes into the stream
            requestStream.Write(formBytes, 0, formBytes.Length)

            requestStream.Close()
            ' Get response 
            Dim resp As WebResponse = Req.GetResponse()

            Console.WriteLine(CType(resp, HttpWebResponse).StatusDescription)

            requestStream = resp.GetResponseStream()
            StrmDaten = New StreamReader(requestStream)
            Console.WriteLine(StrmDaten.ReadToEnd())
            StrmDaten.Close()
            requestStream.Close()
            resp.Close()

        Catch ex As Exception
            Return ex.Message
        End Try

        Return ""

    End Function

    Private Sub CmdFilePunkte_Click(sender As Object, e As System.EventArgs) Handles cmdFilePunkte.Click
        ' The first filter entry shows point files and the second shows all files. The file name
        ' is preset to the same wildcard pattern.
        FileDiaOpen.Filter = "Punktdateien (*" & SUFFIX_FILETXT & ")|*" & SUFFIX_FILETXT & "*|Alle Dateien (*.*)|*.*"
        FileDiaOpen.FileName = "*" & SUFFIX_FILETXT
        FileDiaOpen.Title = "Punktdatei auswählen"
        If FileDiaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only a non-empty selected path replaces the current file text.
            If Not FileDiaOpen.FileName = "" Then txtFilePunkte.Text = FileDiaOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' Empties the result box without touching the address or the file.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        txtResult.Clear()
    End Sub

End Class
