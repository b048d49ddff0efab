' Keeps an ArrayList of ClsHoetraPunkt built from delimited text lines. It reads input and result
' files into the list line by line, checks all points and writes them back out. ReadFromFile
' passes each line to AddPunktByRow, and ReadResultsFromFile passes each trimmed line to
' AddPunktResult. Both gather per-line errors, named by line number, in one clsErrCol and return
' Nothing when no line failed. Blank lines and lines starting with "*" become comment-only points,
' so WriteResults writes them back in their place. IsWithHoehe is shared state: reading sets it,
' and it decides whether WriteResults writes height columns.
Imports System.IO
Imports FB712EngToolsLib
Public Class clsHoetraPunkte
    Inherits ArrayList
    ''' <summary>
    ''' Set to True by AddPunktByRow as soon as any row has a non-blank fourth field, and
    ''' overwritten by ReadResultsFromFile. Neither reader resets it to False before reading.
    ''' </summary>
    Private mIsWithHoehe As Boolean = False
    Private mIsUTM As Boolean = True


    Property IsWithHoehe As Boolean
        Get
            Return mIsWithHoehe
        End Get
        Set(value As Boolean)
            mIsWithHoehe = value
        End Set
    End Property

    Property IsUTM As Boolean
        Get
            Return mIsUTM
        End Get
        Set(value As Boolean)
            mIsUTM = value
        End Set
    End Property

    ''' <summary>
    ''' Appends a point built directly from the given texts without checking them. It returns
    ''' Nothing, or a clsErrCol holding the exception message if Add throws.
    ''' </summary>
    Private Function AddPunkt(PKZ As String, Ost_geogrB As String, Nord_geogrL As String, Optional HoeheSrc As String = "") As clsErrCol
        Dim Result As clsErrCol = Nothing
        Dim neuer As New ClsHoetraPunkt
        neuer.PKZ = PKZ
        neuer.YStr = Ost_geogrB
        neuer.XStr = Nord_geogrL
        neuer.HSrcStr = HoeheSrc
        Try
            Me.Add(neuer)
        Catch ex As Exception
            Result = New clsErrCol(ex.Message)

        End Try

        Return Result
    End Function
    ''' <summary>
    ''' Parses one input line into a new point and appends it. Returns Nothing on success, or an
    ''' error when the line has fewer than three fields, in which case nothing is added.
    ''' </summary>
    Private Function AddPunktByRow(zeile As String, Trennzeichen As String) As clsErrCol
        Dim charList As ArrayList
        Dim neuer As New ClsHoetraPunkt
        Dim Result As clsErrCol = Nothing

        ' The empty-string test must come first, because Substring(0, 1) throws on an empty line.
        If zeile = "" Then
            neuer.IsOnlyComment = True
            neuer.Zusatz = ""

        ElseIf zeile.Substring(0, 1) = "*" Then
            neuer.IsOnlyComment = True
            neuer.Zusatz = zeile

        Else


            charList = modFB712EngTools.TokensToArrayList2(zeile, Trennzeichen)

            ' At least three fields (PKZ, Y, X) are required. A fourth field is the source height,
            ' and any further fields form the comment.
            If charList.Count > 2 Then

                neuer.PKZ = charList(0)
                neuer.YStr = charList(1)
                neuer.XStr = charList(2)
                If charList.Count > 3 Then
                    If Trim(charList(3)) <> "" Then
                        neuer.HSrcStr = charList(3)
                        ' One row with a height is enough to switch the whole collection to
                        ' writing height columns.
                        mIsWithHoehe = True
                    End If

                    If charList.Count > 4 Then
                        Dim i As Integer
                        Dim sCom As String = ""
                        ' Fields from index 4 onward are joined again with the same separator. For
                        ' example, "P1;1;2;3;a;b" with ";" gives Zusatz "a;b".
                        For i = 4 To charList.Count - 1

                            If sCom <> "" Then
                                sCom &= Trennzeichen
                            End If
                            sCom &= charList(i)

                        Next
                        neuer.Zusatz = sCom
                    End If
                End If

            Else
                Result = New clsErrCol("Nicht genügend Informationen vorhanden, Soll: 1 Punktinformation, 2 Lageinformationen")
                Return Result
            End If
        End If
        Try
            Me.Add(neuer)
        Catch ex As Exception
            Result = New clsErrCol(ex.Message)
        End Try


        Return Result
    End Function

    Function AddPunktResult(zeile As String, bFileWithHoehe As Boolean) As clsErrCol
        Dim charList As ArrayList
        Dim neuer As New ClsHoetraPunkt
        Dim Result As clsErrCol = Nothing

        If zeile = "" Then
            neuer.IsOnlyComment = True
            neuer.Zusatz = ""

        ElseIf zeile.Substring(0, 1) = "*" Then
            neuer.IsOnlyComment = True
            neuer.Zusatz = zeile

        Else


            charList = modFB712EngTools.TokensToArrayList2(zeile, ";")
            ' With heights, DH follows the source height, and a non-blank source height also needs
            ' the target height.
            Dim nSpalten As Integer = 3
            ' Required field count depends on the height setting. Without heights, four fields
            ' (PKZ, Y, X, DH) are needed. With heights and a blank fourth field, five are needed.
            ' With a non-blank fourth field, six are needed, the last being HDest.
            If bFileWithHoehe AndAlso charList.Count > 3 Then nSpalten = If(Trim(charList(3)) <> "", 5, 4)

            If charList.Count > nSpalten Then

                neuer.PKZ = charList(0)
                neuer.YStr = charList(1)
                neuer.XStr = charList(2)
                Dim i As Integer = 3
                If bFileWithHoehe Then
                    neuer.HSrcStr = charList(i)
                    i += 1
                End If
                ' i points at DH: index 3 without heights, index 4 with heights. HDest is read
                ' only when the source height is non-blank.
                neuer.DH = ChangePunktToKomma(charList(i))
                If bFileWithHoehe Then
                    If Trim(neuer.HSrcStr) <> "" Then
                        i += 1
                        neuer.HDest = ChangePunktToKomma(charList(i))
                    End If


                End If
            Else
                Result = New clsErrCol("Nicht genügend Informationen vorhanden, Soll: 1 Punktinformation, 2 Lageinformationen, ein Modellunterschied")
                Return Result
            End If
        End If
        Try
            Me.Add(neuer)
        Catch ex As Exception
            Result = New clsErrCol(ex.Message)
        End Try


        Return Result
    End Function

    ''' <summary>
    ''' Appends one point per line of FileIn; the list is not cleared first. A missing or unopenable
    ''' file returns a single-message collection before anything is read.
    ''' </summary>
    Function ReadFromFile(FileIn As String, bIsUTM As Boolean, Trennzeichen As String) As clsErrCol
        Dim nFile As Integer
        Dim zeile As String
        Dim rErr As clsErrCol
        Dim Result As New clsErrCol
        Dim lineNo As Integer = 0

        mIsUTM = bIsUTM

        If Not File.Exists(FileIn) Then
            Result.AddString("Datei " & FileIn & " nicht gefunden")
            ReadFromFile = Result
            Exit Function
        End If


        Try
            nFile = FreeFile()
            FileOpen(nFile, FileIn, OpenMode.Input, OpenAccess.Read)
        Catch ex As Exception
            Result.AddString("Fehler beim Öffnen: " & ex.Message)
            ReadFromFile = Result
            Exit Function
        End Try

        ' Reading continues past faulty lines. Each failure becomes a sub-collection named "Fehler
        ' in Zeile n", with n counted from 1 and including blank and comment lines.
        Do While Not EOF(nFile)
            lineNo += 1
            zeile = LineInput(nFile)
            rErr = AddPunktByRow(zeile, Trennzeichen)
            If rErr IsNot Nothing Then
                rErr.Name = "Fehler in Zeile " & lineNo
                Result.Add(rErr)

            End If
        Loop
        Try
            FileClose(nFile)
        Catch

        End Try


        ' Success is signalled by Nothing, the same convention CheckPunktInfos uses.
        If Result.Count = 0 Then
            Result = Nothing
        End If
        ReadFromFile = Result
    End Function

    ''' <summary>
    ''' Reads a result file whose fields are always split on ";". The file's height layout comes
    ''' from bFileWithHoehe, which also replaces IsWithHoehe for later writing.
    ''' </summary>
    Function ReadResultsFromFile(FileIn As String, bFileWithHoehe As Boolean, bIsUTM As Boolean) As clsErrCol
        Dim nFile As Integer
        Dim zeile As String
        Dim rErr As clsErrCol
        Dim Result As New clsErrCol
        Dim lineNo As Integer = 0

        mIsUTM = bIsUTM
        mIsWithHoehe = bFileWithHoehe

        If Not File.Exists(FileIn) Then
            Result.AddString("Datei " & FileIn & " nicht gefunden")
            ReadResultsFromFile = Result
            Exit Function
        End If


        Try
            nFile = FreeFile()
            FileOpen(nFile, FileIn, OpenMode.Input, OpenAccess.Read)
        Catch ex As Exception
            Result.AddString("Fehler beim Öffnen: " & ex.Message)
            ReadResultsFromFile = Result
            Exit Function
        End Try
        Do While Not EOF(nFile)
            lineNo += 1
            zeile = Trim(LineInput(nFile))
            ' A line that can't be read, such as a value that is no number, is listed as faulty.
            Try
                rErr = AddPunktResult(zeile, bFileWithHoehe)
            Catch ex As Exception
                rErr = New clsErrCol(ex.Message)
            End Try
            If rErr IsNot Nothing Then
                rErr.Name = "Fehler in Zeile " & lineNo
                Result.Add(rErr)

            End If
        Loop

        Try
            FileClose(nFile)
        Catch

        End Try


        If Result.Count = 0 Then
            Result = Nothing
        End If
        ReadResultsFromFile = Result
    End Function

    ''' <summary>
    ''' Writes one line per point in list order, comment-only points included, using the
    ''' two-argument WriteResult with IsWithHoehe. It always returns Nothing; exceptions from
    ''' opening or writing reach the caller.
    ''' </summary>
    Function WriteResults(FileOut As String, Trennzeichen As String) As clsErrCol
        Dim c As ClsHoetraPunkt
        Dim i As Integer
        Dim zeile As String
        Dim nFile As Integer
        Dim Result As clsErrCol = Nothing

        nFile = FreeFile()

        FileOpen(nFile, FileOut, OpenMode.Output, OpenAccess.Write)
        For i = 0 To Count - 1
            c = Me(i)
            zeile = c.WriteResult(IsWithHoehe, Trennzeichen)

            PrintLine(nFile, zeile)
        Next
        FileClose(nFile)

        WriteResults = Result
    End Function

    ''' <summary>
    ''' Runs each point's own check and collects failing points under "Fehler bei Punkt" plus the
    ''' point's PKZ. Returns Nothing when all points pass.
    ''' </summary>
    Public Function CheckPunktInfos(IsUTM As Boolean) As clsErrCol
        Dim Result As New clsErrCol
        Dim i As Integer
        Dim rTmp As clsErrCol
        Dim rPunkt As ClsHoetraPunkt
        Dim cnt As Integer = 0

        For i = 0 To Count - 1
            rPunkt = Me.Item(i)
            rTmp = rPunkt.CheckPunktInfos(IsUTM)
            If rTmp IsNot Nothing Then
                rTmp.Name = "Fehler bei Punkt " & rPunkt.PKZ
                Result.Add(rTmp)
                cnt += 1
                ' The cap applies to failing points, not to messages. After the 1001st failing
                ' point, a blank entry and a notice are appended and checking stops.
                If cnt > 1000 Then
                    Result.AddString("")
                    Result.AddString("möglicherweise weitere Fehler vorhanden - aufgrund Maximalgrenze aber unterdrückt")
                    Exit For
                End If
            End If
        Next

        If Result.Count = 0 Then
            Result = Nothing
        End If
        CheckPunktInfos = Result
    End Function



    ''' <summary>
    ''' Builds a standalone point in rPunkt without adding it to any list. It returns Nothing on
    ''' success or a clsErrCol describing the problem. With WithPKZ false, the fields start at index
    ''' 0, so "A;B;C" gives YStr = OffsetUTMZone &amp; "A", XStr "B" and HSrcStr "C".
    ''' </summary>
    Public Shared Function CreatePunktByRow(zeile As String, Trennzeichen As String, ByRef rPunkt As ClsHoetraPunkt, WithPKZ As Boolean, Optional OffsetUTMZone As String = "") As clsErrCol
        Dim charList As ArrayList
        Dim Result As clsErrCol = Nothing
        Dim i0 As Integer = 1

        Try
            charList = modFB712EngTools.TokensToArrayList2(zeile, Trennzeichen)

            If charList.Count >= 2 Then
                rPunkt = New ClsHoetraPunkt

                If WithPKZ Then
                    ' At this point rPunkt has already been replaced by a new empty point. A
                    ' two-field line with WithPKZ set therefore leaves that empty point in rPunkt
                    ' next to the error.
                    If charList.Count < 3 Then
                        Result = New clsErrCol("Mindestens 3 Informationen erforderlich")
                        Exit Try
                    End If

                    rPunkt.PKZ = charList(0)

                Else
                    i0 = 0
                End If
                ' OffsetUTMZone is prepended to the first coordinate text only; the second
                ' coordinate is used as given.
                rPunkt.YStr = OffsetUTMZone & charList(i0)
                rPunkt.XStr = charList(i0 + 1)
                If charList.Count > i0 + 2 Then
                    If Trim(charList(i0 + 2)) <> "" Then
                        rPunkt.HSrcStr = charList(i0 + 2)


                    End If

                    If charList.Count > i0 + 3 Then
                        Dim i As Integer
                        Dim sCom As String = ""
                        For i = i0 + 3 To charList.Count - 1

                            If sCom <> "" Then
                                sCom &= Trennzeichen
                            End If
                            sCom &= charList(i)

                        Next
                        rPunkt.Zusatz = sCom
                    End If
                End If

            Else
                If WithPKZ Then
                    Result = New clsErrCol("Nicht genügend Informationen vorhanden, Soll: 1 Punktinformation, 2 Lageinformationen")

                Else
                    Result = New clsErrCol("Nicht genügend Informationen vorhanden, Soll: 2 Lageinformationen")

                End If

                Exit Try
            End If
        Catch ex As Exception
            Result = New clsErrCol(ex.Message)
        End Try

        CreatePunktByRow = Result
    End Function


End Class
