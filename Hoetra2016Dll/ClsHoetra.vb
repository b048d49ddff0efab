' Converts heights between two height reference systems point by point and prints the results as a
' report. ClsHoetraProjekt takes points from a single point, a point list or a text file. It loads
' the height grid into mNTV2 and converts UTM coordinates to geographic ones through gKT. For each
' point it asks the grid for a model difference DH and adds it to the source height.
' clsHoetraProtokoll draws the report one page per WriteProtokoll call, reading the project's
' names and its Punkte list. It keeps its status flags and the page-break index in fields between
' calls, so Protmodus must be assigned and a project connected before the first page.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Linq
Imports FB712EngToolsLib
Imports KoordtransLib.ClsKoordtrans
Imports FB712EngToolsLib.modFB712EngTools


''' <summary>
''' Holds the point list, the grid object, the direction flag and the system and operator names
''' shown in reports; every Berechne method reports problems as a clsErrCol and returns Nothing when
''' there are none.
''' </summary>
Public Class ClsHoetraProjekt


    'Konstante für KeyTrenn (Trennzeichen)
    Public Const TRENN_SEMIKOLON As Integer = 0
    Public Const TRENN_TAB As Integer = 1
    Public Const TRENN_BLANK As Integer = 2
    Public Const TRENN_KREUZ As Integer = 3
    Public Const TRENN_AFFE As Integer = 4
    Public Const TRENN_STERN As Integer = 5


    ''' <summary>
    ''' Highest valid separator key; CheckTrennzeichen accepts 0 up to this value, so a new TRENN_
    ''' key above it also needs this raised.
    ''' </summary>
    Public Const KEY_TRENN_LAST As Integer = 5

    ''' <summary>
    ''' Display texts for the separator keys; for tab and blank these are words, so
    ''' GetTrennzeichenByvalue returns vbTab and " " instead of these texts.
    ''' </summary>
    Public Const STRTRENN_SEMIKOLON As String = ";"
    Public Const STRTRENN_TAB As String = "Tabulator"
    Public Const STRTRENN_BLANK As String = "Leerzeichen"

    Public Const STRTRENN_KREUZ As String = "#"
    Public Const STRTRENN_AFFE As String = "@"
    Public Const STRTRENN_STERN As String = "*"

    ''' <summary>
    ''' Default start and target system names; NameSystemSrc and NameSystemDest swap them when
    ''' mTransRueck is set.
    ''' </summary>
    Private Const NAME_SYSTEM92 As String = "DHHN92"
    Private Const NAME_SYSTEM2016 As String = "DHHN2016"

 
    ''' <summary>
    ''' Replaced by the caller's list in BerechneMulti(FileGitter, rPunkte) and emptied by
    ''' BerechneSingle, so holders of an older reference keep the old list.
    ''' </summary>
    Private mPunkte As New clsHoetraPunkte
    ''' <summary>
    ''' Created empty; the report only works once a project has been connected to it through its
    ''' Projekt property.
    ''' </summary>
    Private ReadOnly mProt As New clsHoetraProtokoll
    Private mNTV2 As New ClsNTV2

    Private mName As String
    Private mOptPrg As New ClsOptPrg
    Private mIsTest As Boolean = False
    Private mNameSystemModellStart As String = NAME_SYSTEM92
    Private mNameSystemModellZiel As String = NAME_SYSTEM2016
    Private mNameBetreiber As String = "Arbeitsgemeinschaft der Vermessungsverwaltungen der Länder der"
    Private mNameBetreiberZeile2 As String = "Bundesrepublik Deutschland (AdV)"
    ''' <summary>
    ''' When True, the grid difference is negated and source and target names swap, giving the
    ''' reverse transformation.
    ''' </summary>
    Private mTransRueck As Boolean = False
    ''' <summary>
    ''' Passed unchanged to ClsHoetraPunkt.WriteResult when writing output lines.
    ''' </summary>
    Private mParaOut As Integer = 0
    ''' <summary>
    ''' DEFSYSTEM must run on this object before GKOGEG converts UTM coordinates; the Berechne
    ''' methods call it once before their point loops.
    ''' </summary>
    Public gKT As New KoordtransLib.ClsKoordtrans

    ''' <summary>
    ''' Write-only; the names are read back only through NameSystemSrc and NameSystemDest, which
    ''' apply the direction.
    ''' </summary>
    Public WriteOnly Property NameSystemModellStart As String
        Set(value As String)
            mNameSystemModellStart = value
        End Set
       
    End Property

    Public WriteOnly Property NameSystemModellZiel As String
        Set(value As String)
            mNameSystemModellZiel = value
        End Set
      
    End Property
    ''' <summary>
    ''' With the defaults, yields "DHHN92" for the forward direction and "DHHN2016" when TransRueck
    ''' is True.
    ''' </summary>
    ReadOnly Property NameSystemSrc As String
        Get
            Return (If(mTransRueck = False, mNameSystemModellStart, mNameSystemModellZiel))

        End Get

    End Property

    ReadOnly Property NameSystemDest As String
        Get
            Return (If(mTransRueck = False, mNameSystemModellZiel, mNameSystemModellStart))

        End Get

    End Property

    'Rueck oder Hintransformation
    Property TransRueck As Boolean
        Get
        Return mTransRueck
        End Get
        Set(ByVal value As Boolean)
        mTransRueck = value
        End Set

    End Property

    Property ParaOut As Integer
        Get
            Return mParaOut
        End Get
        Set(ByVal value As Integer)
            mParaOut = value
        End Set
    End Property

    'Betreibername
    Property NameBetreiber As String
        Get
            Return mNameBetreiber
        End Get
        Set(ByVal value As String)
            mNameBetreiber = value

        End Set
    End Property

    'Betreibername Zeile 2
    Property NameBetreiberZeile2 As String
        Get
            Return mNameBetreiberZeile2
        End Get
        Set(ByVal value As String)
            mNameBetreiberZeile2 = value

        End Set
    End Property
    Property IsTest As Boolean
        Get
            Return mIsTest
        End Get
        Set(ByVal value As Boolean)
            mIsTest = value
        End Set
    End Property
    Property OptPrg As ClsOptPrg
        Get
            Return mOptPrg
        End Get
        Set(ByVal value As ClsOptPrg)
            mOptPrg = value
        End Set
    End Property
    Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the list held in mPunkte itself, so changes made by the caller show up in later
    ''' calculations and in the report.
    ''' </summary>
    ReadOnly Property Punkte() As clsHoetraPunkte
        Get
            Return mPunkte
        End Get
    End Property


    ReadOnly Property Prot As clsHoetraProtokoll
        Get
            Return mProt
        End Get
    End Property

    ''' <summary>
    ''' Replaces the whole list with rPunkt alone, so the results (DH, HDest, IsOutOfArea) are
    ''' written into the caller's point object.
    ''' </summary>
    Public Function BerechneSingle(ByVal FileGitter As String, ByVal rPunkt As ClsHoetraPunkt, ByVal bIsUTM As Boolean) As clsErrCol
        mPunkte.Clear()
        mPunkte.Add(rPunkt)
        Return BerechneMS(FileGitter, bIsUtm)

    End Function

    ''' <summary>
    ''' Shared core: checks all points, loads the grid, then computes DH for each non-comment point
    ''' in place. The result can be non-Nothing even when every point computed, because out-of-area
    ''' points are listed as messages too.
    ''' </summary>
    Private Function BerechneMS(ByVal FileGitter As String, ByVal bIsUTM As Boolean) As clsErrCol
        Dim Err As clsErrCol
        Dim Rtn As String
        Dim ErrCol As New clsErrCol
        Dim objPkt As ClsHoetraPunkt
        Dim BrPun As Double
        Dim LePun As Double
        ' These constants and ZoneUTM go to DEFSYSTEM and the same SystemGK and ZoneUTM are then
        ' handed to GKOGEG for every point.
        Const SYSTEM_UTM As Integer = 4
        Const ZONEWESTEN As Integer = 2
        Dim ZoneUTM As Integer
        Dim Cntr As Integer
        Dim MeldCntr As Integer = 0
        Dim SystemGK As Integer = 1

        ' The whole list is checked before the grid is loaded; a failed check returns at once and
        ' no point is computed.
        Err = mPunkte.CheckPunktInfos(bIsUTM)

        If Err IsNot Nothing Then
            ErrCol.Add(Err)
            Return ErrCol
        End If

        ' IniGitter returns an empty string on success and a message text otherwise, which becomes
        ' the only entry.
        Rtn = mNTV2.IniGitter(FileGitter)
        If Rtn <> "" Then
            ErrCol.AddString(Rtn)
            Return ErrCol
        End If

        If bIsUTM Then
            gKT.DEFSYSTEM(SystemGK, SYSTEM_UTM, ZONEWESTEN, ZoneUTM)
        End If
        Cntr = mPunkte.Count - 1
        For icntr As Integer = 0 To Cntr
            objPkt = mPunkte(icntr)
            If Not objPkt.IsOnlyComment Then
                BrPun = objPkt.Y
                LePun = objPkt.X
                ' GKOGEG overwrites BrPun and LePun with the geographic values computed from the
                ' UTM Y and X of the point.
                If bIsUTM Then
                    'Noch auf Brauchbarkeit prüfen, was da alles an Fehler zurückkommen kann
                    gKT.GKOGEG(SystemGK, objPkt.Y, objPkt.X, BrPun, LePun, ZoneUTM)
                End If
                ' Without UTM the input Y/X already are latitude and longitude.
                Rtn = mNTV2.BerechnePunkt(BrPun, LePun, objPkt.DH)
                'Rücktransformation auf Höhensysteme prüfen
                If Rtn = "" Then
                    ' Reverse direction: a grid DH of 0.025 becomes -0.025, so a source height of
                    ' 100.000 gives HDest 99.975.
                    If mTransRueck Then
                        objPkt.DH = objPkt.DH * -1
                    End If
                    ' HDest is set only when the point has a source height text; otherwise only DH
                    ' is filled.
                    If objPkt.HSrcStr <> "" Then
                        objPkt.HDest = objPkt.HSrc + objPkt.DH
                    End If

                ElseIf Rtn <> ClsNTV2.ERR_8 And Rtn <> ClsNTV2.ERR_9 Then
                    ErrCol.AddString("Fehler bei Punkt " & objPkt.PKZ & ": " & Rtn)
                Else
                    ' The first 1000 notices (MeldCntr 0 to 999) are listed; at MeldCntr 1000 a
                    ' blank line and a suppression note are added once, and later points are only
                    ' flagged.
                    If MeldCntr < 1000 Then
                        If Rtn = ClsNTV2.ERR_8 Then
                            ErrCol.AddString(ClsNTV2.ERR_8 & ": " & objPkt.PKZ, 0)
                        Else
                            ErrCol.AddString(ClsNTV2.ERR_9 & ": " & objPkt.PKZ, 0)
                        End If
                    ElseIf MeldCntr = 1000 Then
                        ErrCol.AddString("")
                        ErrCol.AddString("möglicherweise weitere Informationen vorhanden - aufgrund Maximalgrenze aber unterdrückt")
                    End If
                    objPkt.IsOutOfArea = True
                    MeldCntr += 1
                End If

            End If

        Next

        ' Nothing tells the caller that no message of any kind arose.
        If ErrCol.Count = 0 Then ErrCol = Nothing
        Return ErrCol

    End Function

    ''' <summary>
    ''' Reads the whole file into mPunkte first; a read error returns before the grid is loaded.
    ''' </summary>
    Function BerechneMulti(ByVal FileGitter As String, ByVal FileIn As String, ByVal bIsUTM As Boolean, ByVal Trennzeichen As String) As clsErrCol
        Dim ErrColAll As clsErrCol
        Dim ErrCol As clsErrCol = Nothing

        'Einzelpunktliste
        ErrCol = mPunkte.ReadFromFile(FileIn, bIsUTM, Trennzeichen)

        If ErrCol IsNot Nothing Then
            Return ErrCol
        End If
        ErrColAll = BerechneMS(FileGitter, bIsUTM)
        Return ErrColAll

    End Function
    ''' <summary>
    ''' Adopts the caller's list as mPunkte, so results land in that list and later calls and the
    ''' report see it; the list's own IsUTM selects the coordinate type.
    ''' </summary>
    Function BerechneMulti(ByVal FileGitter As String, ByVal rPunkte As clsHoetraPunkte) As clsErrCol
        Dim ErrColAll As clsErrCol

        'Punktliste
        mPunkte = rPunkte

        ErrColAll = BerechneMS(FileGitter, mPunkte.IsUTM)

        Return ErrColAll
    End Function

    ''' <summary>
    ''' Streams FileIn to FileOut one line at a time and never stores the points in mPunkte, so the
    ''' report does not show these points. Every label jump ends at close, which closes both files.
    ''' </summary>
    Function BerechneMulti(ByVal FileGitter As String, ByVal FileIn As String, ByVal FileOut As String,
                           ByVal bIsUtm As Boolean, ByVal Trennzeichen As String,
                           ByVal WithPKZ As Boolean, Optional ByVal OffsetStreifen As String = "") As clsErrCol

    'Zeilenweise (mehrere) Punkte transformation von FileIn nach FileOut
    Dim ErrCol As clsErrCol = Nothing
    Dim ErrColAll As clsErrCol
    Dim Cntr As Integer = 0
    Dim iFreeFileIn As Integer
    Dim iFreeFileOut As Integer
    Dim ErgebnisString As String
    Dim objPkt As ClsHoetraPunkt = Nothing
    Dim IsWithHoehe As Boolean = False
    Dim Rtn As String
    Dim SystemGK As Integer = 1
    Const SYSTEM_UTM As Integer = 4
    Const ZONEWESTEN As Integer = 2
    Dim ZoneUTM As Integer
    Dim MeldCntr As Integer = 0
    Dim BrPun As Double
    Dim LePun As Double
    Dim PKZCntr As Integer = 0

    ' Created up front so that every jump to close can add to it and count it.
    ErrColAll = New clsErrCol

    ' The grid is loaded before any file is opened; on failure the files are never opened and the
    ' empty Catch at close ignores the closing errors.
    Rtn = mNTV2.IniGitter(FileGitter)
    If Rtn <> "" Then
        ErrColAll.AddString(Rtn)
        GoTo close
    End If

    If bIsUtm = True Then
        gKT.DEFSYSTEM(SystemGK, SYSTEM_UTM, ZONEWESTEN, ZoneUTM)
    End If

    ' A missing input file is reported by name instead of failing inside FileOpen.
    If File.Exists(FileIn) = False Then
        ErrColAll.AddString("Datei " & FileIn & " nicht gefunden")
        GoTo close
    End If

    Try
        iFreeFileIn = FreeFile()
        FileOpen(iFreeFileIn, FileIn, OpenMode.Input, OpenAccess.Read)
    Catch ex As Exception
        ErrColAll.AddString("Fehler beim Öffnen: " & ex.Message)
        GoTo close
    End Try

    ' If the output file cannot be opened, the jump to close still closes the already opened input
    ' file.
    Try
        iFreeFileOut = FreeFile()
        FileOpen(iFreeFileOut, FileOut, OpenMode.Output, OpenAccess.Write)

        If ParaOut = 0 And 1 = 0 Then
            ErgebnisString = "***************************************************"
            ErgebnisString = ErgebnisString & vbCrLf & "*Ergebnis der Berechnung vom " & Now.ToShortDateString & " mit dem Programm HOETRA2016"
            ErgebnisString = ErgebnisString & vbCrLf & "*"
            ErgebnisString = ErgebnisString & vbCrLf & "*Folgende Grundeinstellungen wurden getätigt:"
            ErgebnisString = ErgebnisString & vbCrLf & "*Gitterdatei: " & FileGitter

            Dim mStrKoord As String
            If bIsUtm Then
                mStrKoord = "UTM"
            Else
                mStrKoord = "Geografisch"
            End If
            ErgebnisString = ErgebnisString & vbCrLf & "*Koordinatenart: " & mStrKoord
            ErgebnisString = ErgebnisString & vbCrLf

            If mTransRueck Then
                ErgebnisString = ErgebnisString & "*Rücktransformation: " & mNameSystemModellZiel & " nach " & mNameSystemModellStart

            Else
                ErgebnisString = ErgebnisString & "*Transformation: " & mNameSystemModellStart & " nach " & mNameSystemModellZiel
            End If

            ErgebnisString = ErgebnisString & vbCrLf & "***************************************************"
            ErgebnisString = ErgebnisString & vbCrLf & "*"
            PrintLine(iFreeFileOut, ErgebnisString)
        End If


    Catch ex As Exception
        ErrColAll.AddString("Fehler beim Öffnen: " & ex.Message)
        GoTo close
    End Try

    ' Cntr counts physical input lines from 1 and is used only to name parse errors.
    Do While EOF(iFreeFileIn) = False
        Cntr = Cntr + 1

        ' Lines are trimmed before use, so output lines copied from the input lose their leading
        ' and trailing blanks.
        ErgebnisString = Trim(LineInput(iFreeFileIn))

        ' An empty line is written as an empty line, keeping input and output line positions
        ' aligned.
        If ErgebnisString = "" Then GoTo writeline

        ' Lines starting with "*" are comments and are copied to the output unchanged.
        If ErgebnisString.Substring(0, 1) = "*" Then
            If ParaOut = 0 And 1 = 0 Then GoTo Spule
            GoTo writeline
        End If
        IsWithHoehe = False
        ' On a parse error the original line is written unchanged; for a bad third line the error
        ' is named "Fehler in Zeile 3".
        ErrCol = ClsHoetraPunkte.CreatePunktByRow(ErgebnisString, Trennzeichen, objPkt, WithPKZ, OffsetStreifen)

        If ErrCol IsNot Nothing Then
            ErrCol.Name = "Fehler in Zeile " & Cntr
            ErrColAll.Add(ErrCol)
            GoTo writeline
        End If

            ' Without a PKZ column only parsed points are numbered, so for the lines comment,
            ' point, point the points get "1" and "2".
            If WithPKZ = False Then
                PKZCntr += 1
                objPkt.PKZ = PKZCntr.ToString
            End If

            ' A point that fails its check writes no output line at all, unlike parse errors, so
            ' later output lines shift up by one.
            ErrCol = objPkt.CheckPunktInfos(bIsUtm)
        If ErrCol IsNot Nothing Then
            ErrCol.Name = "Fehler bei Punkt " & objPkt.PKZ
            ErrColAll.Add(ErrCol)
            MeldCntr += 1
            ' On the 1001st failed check its error is kept, a note is added and the loop ends; the
            ' remaining input lines are neither read nor written.
            If MeldCntr > 1000 Then
                ErrColAll.AddString("")
                    ErrColAll.AddString("möglicherweise weitere Fehler vorhanden - aufgrund Maximalgrenze aber unterdrückt")
                    Exit Do
            Else
                    GoTo Spule
                End If

        End If

            ' Decided per line, so WriteResult writes height columns only for points that carried
            ' a source height.
            If objPkt.HSrcStr <> "" Then
                IsWithHoehe = True
            End If

            BrPun = objPkt.Y
            LePun = objPkt.X
            If bIsUtm Then
                gKT.GKOGEG(SystemGK, objPkt.Y, objPkt.X, BrPun, LePun, ZoneUTM)
            End If

            Rtn = mNTV2.BerechnePunkt(BrPun, LePun, objPkt.DH)

            'Rücktransformation auf Höhensysteme prüfen
            If Rtn = "" Then
                If mTransRueck Then
                    objPkt.DH = objPkt.DH * -1
                End If
                If objPkt.HSrcStr <> "" Then

                    objPkt.HDest = objPkt.HSrc + objPkt.DH

                End If
            ElseIf Rtn <> ClsNTV2.ERR_8 And Rtn <> ClsNTV2.ERR_9 Then
                ErrColAll.AddString("Fehler bei Punkt " & objPkt.PKZ & ": " & Rtn)
            Else
                objPkt.IsOutOfArea = True

            End If
            ' The output line is built from the point after the calculation, including any
            ' out-of-area flag.
            ErgebnisString = objPkt.WriteResult(IsWithHoehe, Trennzeichen, WithPKZ, ParaOut)

' Shared target for result, empty, comment and unparsable lines, each written as one output line.
writeline:
        PrintLine(iFreeFileOut, ErgebnisString)
' Jump target for lines that must produce no output.
Spule:
    Loop
' Reached by fall-through after the last line or by any early jump.
close:
        Try
        FileClose(iFreeFileIn)
        FileClose(iFreeFileOut)

        Catch
    End Try

        ' The file name is put on the collection only when it holds messages.
        If ErrColAll.Count = 0 Then
            ErrColAll = Nothing
        Else
            ErrColAll.Name = "Fehler bei Auswertung der Datei " & FileIn
        End If

        Return ErrColAll
    End Function

    ''' <summary>
    ''' Maps a key to the actual separator character; any unknown key, for example 9, falls back to
    ''' ";", so use CheckTrennzeichen to reject bad keys.
    ''' </summary>
    Public Shared Function GetTrennzeichenByvalue(ByVal value As Integer) As String
        Dim Trenn As String = STRTRENN_SEMIKOLON
        If value = TRENN_TAB Then
            Trenn = vbTab
        ElseIf value = TRENN_BLANK Then
            Trenn = " "
        ElseIf value = TRENN_KREUZ Then
            Trenn = STRTRENN_KREUZ
        ElseIf value = TRENN_STERN Then
            Trenn = STRTRENN_STERN
        ElseIf value = TRENN_AFFE Then
            Trenn = STRTRENN_AFFE
        Else
            Trenn = STRTRENN_SEMIKOLON
        End If
        Return Trenn
    End Function

    ''' <summary>
    ''' Same mapping as GetTrennzeichenByvalue but returns display texts, for example "Tabulator"
    ''' for TRENN_TAB.
    ''' </summary>
    Public Shared Function GetInfoStrTrennzeichenByvalue(ByVal value As Integer) As String
        Dim Trenn As String = STRTRENN_SEMIKOLON
        If value = TRENN_TAB Then
            Trenn = STRTRENN_TAB
        ElseIf value = TRENN_BLANK Then
            Trenn = STRTRENN_BLANK
        ElseIf value = TRENN_KREUZ Then
            Trenn = STRTRENN_KREUZ
        ElseIf value = TRENN_STERN Then
            Trenn = STRTRENN_STERN
        ElseIf value = TRENN_AFFE Then
            Trenn = STRTRENN_AFFE
        Else
            Trenn = STRTRENN_SEMIKOLON
        End If
        Return Trenn
    End Function

    ''' <summary>
    ''' Valid keys are 0 through KEY_TRENN_LAST, that is 0 to 5.
    ''' </summary>
    Public Shared Function CheckTrennzeichen(ByVal KeyTrenn As Integer) As Boolean
        If KeyTrenn < 0 Or KeyTrenn > KEY_TRENN_LAST Then
            Return False
        Else
            Return True
        End If
    End Function

End Class


''' <summary>
''' Draws one page per WriteProtokoll call onto a Graphics object, using the coordinates below in
''' that object's current units. mAktProtstatus decides what the page holds, and mIdxFFPunkt carries
''' the table position from one page to the next.
''' </summary>
Public Class clsHoetraProtokoll

    ''' <summary>
    ''' In the drawing calls YSTART serves as the left x position and XSTART as the top y position.
    ''' </summary>
    Protected Const YSTART As Integer = 20
    Protected Const XSTART As Integer = 13

    Protected Const BREITE_A4 As Integer = 214

    Public Const PROT_ERROR As Integer = 0
    Public Const PROT_DECKBLATT As Integer = 1
    Public Const PROT_RESULT As Integer = 2
    ''' <summary>
    ''' Set when Protmodus is 0 so that the status is not 0, since status 0 means the error page.
    ''' </summary>
    Public Const PROT_KEINEFREIGABE As Integer = 4096

    ''' <summary>
    ''' Horizontal offsets of the table columns from YSTART; for example the source height column
    ''' starts at 20 + 95 = 115, before the model difference column at 138.
    ''' </summary>
    Protected Const DY_SP2 As Integer = 31
    Protected Const DY_SP3 As Integer = 63
    Protected Const DY_SP4i As Integer = 95
    Protected Const DY_SP4 As Integer = 118
    Protected Const DY_SP5 As Integer = 143
    Protected Const DY_SPE As Integer = 166

    Protected Const DX_SP2 As Integer = 12
    Protected Const DX_SP3 As Integer = 25
    Protected Const DX_SP4 As Integer = 55 - 25
    Protected Const DX_SP5 As Integer = 92 - 55
    Protected Const DX_SPE As Integer = 56

    Protected Const BREITE_RAHMEN As Integer = 170
    Protected Const BREITE_RAHMEN2 As Integer = 172

    Protected Const HOEHE_IRAHMEN As Integer = 267
    Protected Const XSTART_IRAHMEN As Integer = 15
    Protected Const RAND_INNEN As Integer = 6
    ''' <summary>
    ''' A row whose y plus 1 exceeds this value moves to the next page.
    ''' </summary>
    Protected Const MAXXBLATT As Integer = 270


    Protected Const L_HEAD_2 As Integer = 24

    ''' <summary>
    ''' Column widths in characters, used to right-align text with StrAdaptRight.
    ''' </summary>
    Protected Const SPW_PKZ As Integer = 10
    Protected Const SPW_Y As Integer = 13
    Protected Const SPW_X As Integer = 13
    Protected Const SPW_DH As Integer = 8

    Protected mProtmodus As Integer
    Protected mFilename As String
    Protected mIdxAktSeite As Integer   'identisch mit abgedruckter Seitenzahl
    Protected mAktProtstatus As Long    'Merker, wo im Protokoll wir uns befinden
    Protected mAnzSeiten As Integer
    ''' <summary>
    ''' Index of the first point to draw on the next page; WriteProtResult sets it when a page fills
    ''' up.
    ''' </summary>
    Protected mIdxFFPunkt As Integer = 0

    Protected mErr As clsErrCol
    Protected mImgWappen As Image
    ''' <summary>
    ''' Reset by each WriteProtokoll call and set by WriteProtResult when rows remain for another
    ''' page.
    ''' </summary>
    Protected mIsFF As Boolean

    Protected mFont As New Font("Courier New", 10, FontStyle.Bold)
    ''' <summary>
    ''' Row height, set to 7 by WriteProtokoll; WriteProtError and WriteProtResult rely on that.
    ''' </summary>
    Protected mZH As Single
    Protected mFontHead0 As New Font("Arial", 14, FontStyle.Bold)
    Protected mBrush As Brush = Brushes.Black
    Protected mFontHead1 As New Font("Arial", 10)
    Protected mFontHead2 As New Font("Arial", 10, FontStyle.Bold)
    Protected mPen As New Pen(Color.Black, 0.2)

    Protected mPrj As ClsHoetraProjekt
    Protected mPunkte As clsHoetraPunkte

    Property Filename As String
        Get
            Return mFilename
        End Get
        Set(ByVal value As String)
            mFilename = value
        End Set
    End Property

    Property Err() As clsErrCol
        Get
            Return mErr
        End Get
        Set(value As clsErrCol)
            mErr = value
        End Set

    End Property

    ''' <summary>
    ''' Typed as Object; the setter assigns it to a ClsHoetraProjekt field at run time, so any other
    ''' type fails there.
    ''' </summary>
    Property Projekt As Object
        Get
            Return GetProjekt()
        End Get
        Set(ByVal value As Object)
            ConnectProjekt(value)
        End Set
    End Property

    ReadOnly Property AktProtStatus As Long
        Get
            Return mAktProtstatus
        End Get
    End Property

    ''' <summary>
    ''' Assigning this resets the page number and the table position, so it starts a new print run;
    ''' mode 0 becomes status 4096 through PROT_KEINEFREIGABE.
    ''' </summary>
    Property Protmodus As Integer
        Get
            Return mProtmodus
        End Get
        Set(ByVal value As Integer)
            mProtmodus = value
            mAktProtstatus = mProtmodus
            If mAktProtstatus = 0 Then mAktProtstatus = mAktProtstatus Xor PROT_KEINEFREIGABE
            mIdxAktSeite = 0
            mIdxFFPunkt = 0
        End Set
    End Property

    Property ImgWappen() As Image
        Get
            Return mImgWappen
        End Get
        Set(ByVal value As Image)
            mImgWappen = value
        End Set
    End Property


    ''' <summary>
    ''' Copies the project's current Punkte reference; if the project later adopts another list,
    ''' connect again or the report shows the old one.
    ''' </summary>
    Sub ConnectProjekt(ByVal rPrj As Object)
        mPrj = rPrj
        mPunkte = mPrj.Punkte
    End Sub
    Function GetProjekt() As Object
        Return mPrj
    End Function

    ''' <summary>
    ''' Resets only the page number, not the status or the table position.
    ''' </summary>
    Sub Ini()
        mIdxAktSeite = 0
    End Sub
    ''' <summary>
    ''' Status 0 draws the error page and then sets PROT_DECKBLATT (1). With the PROT_RESULT bit set
    ''' it draws result rows and clears the bit once all rows fit, so status 2 becomes 0. Any other
    ''' status, such as 1 or 4096, draws no content and becomes 0.
    ''' </summary>
    Sub WriteProtokoll(ByRef graph As Graphics)

        mZH = 7
        mIsFF = False

        If mAktProtstatus = 0 Then
            WriteProtError(graph)
        End If
        If mAktProtstatus = 0 Then
            mAktProtstatus = mAktProtstatus Xor PROT_DECKBLATT
        ElseIf (mAktProtstatus And PROT_RESULT) <> 0 Then
            WriteProtResult(graph)
            If mIsFF = False Then
                mAktProtstatus = mAktProtstatus Xor PROT_RESULT
            End If
        Else
            mAktProtstatus = 0 'autmatisch freigeben
        End If
        WriteProtFusszeile(graph)
        mIdxAktSeite += 1

    End Sub

    ''' <summary>
    ''' Draws each message line of mErr one row height below the last, starting at (20, 20), with a
    ''' fixed text when mErr is Nothing.
    ''' </summary>
    Protected Sub WriteProtError(ByRef graph As Graphics)
        Dim x As Single = YSTART
        Dim y As Single = YSTART
        Dim Str As String
        Dim pFont As Font
        Dim pBrush As Brush
        pFont = mFont
        pBrush = mBrush

        If mErr Is Nothing = False Then
            Dim pErr As ArrayList = mErr.GetStringArray("")
            For i = 0 To pErr.Count - 1
                Str = CStr(pErr(i))
                graph.DrawString(Str, pFont, pBrush, x, y)
                y = y + mZH
            Next
        Else
            Str = "Allgemeiner Fehler, bitte beim Support melden"
            graph.DrawString(Str, pFont, pBrush, x, y)
        End If
    End Sub

#Region "Ergebnisdruck"
    Sub New()
        DoAfterNew()
    End Sub

    ''' <summary>
    ''' Runs from the base constructor, so an override runs before a derived class's field
    ''' initializers. Only mProtmodus is set; mAktProtstatus stays 0, so printing without assigning
    ''' Protmodus starts with the error page.
    ''' </summary>
    Overridable Sub DoAfterNew()
        'Eigentlich wir hier der Defaultprotmodus als Property gesetzt. Allerdings haben wir noch keinen Zugriff auf die mAktprotmodus (unterdrücktes Abdrucken)
        'Bis dahin speichern wir nur den Protmodus
        Me.mProtmodus = PROT_RESULT

    End Sub

    Shared Function GetStandardProtmodus() As Long

        Return PROT_RESULT

    End Function

    ''' <summary>
    ''' Mode 0 adds a red "Testausgabe" stamp on every page.
    ''' </summary>
    Protected Sub WriteProtFusszeile(ByRef graph As Graphics)

        Dim x As Single
        Dim y As Single

        If mProtmodus = 0 Then
            Using FontTest As New Font("Arial", 20)
                graph.DrawString("Testausgabe", FontTest, Brushes.Red, 75, 35)
            End Using
        End If

        ' The first page gets no number; from the second page on mIdxAktSeite + 1 is printed,
        ' giving "2" when the index is 1.
        If mIdxAktSeite <= 0 Then Return
        x = 179
        y = 280
        Dim Str1 As String = Format2(mIdxAktSeite + 1, "  0")
        graph.DrawString(Str1, mFontHead1, mBrush, x, y)

    End Sub

#Region "BasisRahmen"

    ''' <summary>
    ''' Draws an outer rectangle from (19, 14) to (191, 268) and an inner one from (20, 15) to (190,
    ''' 267).
    ''' </summary>
    Protected Sub WriteRahmenZeugnis(ByRef graph As Graphics, ByVal Penrahmen As Pen, ByVal rPen As Pen)

        graph.DrawLine(Penrahmen, 19, 14, 191, 14)
        graph.DrawLine(Penrahmen, 19, 14, 19, 268)
        graph.DrawLine(Penrahmen, 191, 14, 191, 268)
        graph.DrawLine(Penrahmen, 19, 268, 191, 268)

        'Rahmen
        graph.DrawLine(rPen, YSTART, XSTART_IRAHMEN, 190, XSTART_IRAHMEN)
        graph.DrawLine(rPen, YSTART, XSTART_IRAHMEN, YSTART, HOEHE_IRAHMEN)
        graph.DrawLine(rPen, 190, XSTART_IRAHMEN, 190, HOEHE_IRAHMEN)
        graph.DrawLine(rPen, YSTART, HOEHE_IRAHMEN, 190, HOEHE_IRAHMEN)
    End Sub


#End Region


#End Region

#Region "Ergebnis"

    ''' <summary>
    ''' Draws the header, then one row per non-comment point from mIdxFFPunkt on, followed by the
    ''' column lines down to the last row.
    ''' </summary>
    Private Sub WriteProtResult(ByRef graph As Graphics)

        Dim x As Single = YSTART
        Dim y As Single = XSTART
        Dim pFont As Font
        Dim pBrush As Brush
        pFont = mFont
        pBrush = mBrush

        WriteProtKopfResult(graph, y)

        ' The loop adds one row height before drawing, so the first row lands at 69 - 7 + 2 + 7 =
        ' 71, just below the header's bottom line at 69.
        y = 69 - mZH + 2
        For index As Integer = mIdxFFPunkt To mPunkte.Count - 1
            Dim pPkt As ClsHoetraPunkt = mPunkte(index)
            ' Comment points are skipped without taking up a row.
            If pPkt.IsOnlyComment Then Continue For
            y = y + mZH

            'Blattumbruch innerhalb der Tabelle
            If y + 1 > MAXXBLATT Then
                mIdxFFPunkt = index
                mIsFF = True
                Exit For
            End If
            x = YSTART
            Dim mStr As String = StrAdaptRight(pPkt.PKZ, SPW_PKZ)
            graph.DrawString(mStr, pFont, pBrush, x + 2, y)

            mStr = StrAdaptRight(pPkt.YStr, SPW_Y)
            graph.DrawString(mStr, pFont, pBrush, x + DY_SP2 + 1, y)
            mStr = StrAdaptRight(pPkt.XStr, SPW_X)
            graph.DrawString(mStr, pFont, pBrush, x + DY_SP3 + 1, y)

            ' The height columns are filled only when the list has heights and this point has a
            ' source height text.
            If mPunkte.IsWithHoehe AndAlso Trim(pPkt.HSrcStr) <> "" Then
                mStr = pPkt.HSrcStr
                graph.DrawString(mStr, pFont, pBrush, x + DY_SP4i, y)
            End If

            mStr = Format2(pPkt.DH, "###0.000")
            graph.DrawString(mStr, pFont, pBrush, x + DY_SP4 + 1, y)

            If mPunkte.IsWithHoehe AndAlso Trim(pPkt.HSrcStr) <> "" Then
                mStr = Format2(pPkt.HDest, "###0.000")
                graph.DrawString(mStr, pFont, pBrush, x + DY_SP5, y)
            End If


        Next

        ' Without a page break, y moves one row further so the closing line sits below the last
        ' row; after a break, y is already at the overflow row.
        If mIsFF = False Then y = y + mZH
        ' The column lines run from the header bottom at 69 down to y, and the last call closes
        ' the table with a horizontal line.
        graph.DrawLine(mPen, YSTART, 69, YSTART, y)
        graph.DrawLine(mPen, YSTART + DY_SP2, 69, YSTART + DY_SP2, y)
        graph.DrawLine(mPen, YSTART + DY_SP3, 69, YSTART + DY_SP3, y)

        graph.DrawLine(mPen, YSTART + DY_SP4, 69, YSTART + DY_SP4, y)
        graph.DrawLine(mPen, YSTART + DY_SP4i, 69, YSTART + DY_SP4i, y)

        graph.DrawLine(mPen, YSTART + DY_SP5, 69, YSTART + DY_SP5, y)
        graph.DrawLine(mPen, YSTART + DY_SPE, 69, YSTART + DY_SPE, y)

        graph.DrawLine(mPen, YSTART, y, YSTART + DY_SPE, y)
    End Sub

    ''' <summary>
    ''' Needs a connected project, since it reads the names and the IsUTM flag of the project's
    ''' list; the column captions switch between UTM and geographic labels.
    ''' </summary>
    Private Sub WriteProtKopfResult(ByRef graph As Graphics, ByRef LastXPos As Single)

        Dim x As Single = YSTART
        Dim y As Single = XSTART

        Dim pBrush As Brush = mBrush
        Dim font As Font = mFont

        ' The coat of arms is drawn 30 by 30 at the top left, inside the first header cell.
        If mImgWappen IsNot Nothing Then
            x = YSTART
            graph.DrawImage(mImgWappen, x, y, 30, 30)
        End If


        'Rahmen 
        'Waagerechte
        graph.DrawLine(mPen, YSTART, XSTART, YSTART + DY_SPE, XSTART)
        graph.DrawLine(mPen, YSTART + DY_SP2, DX_SP3, YSTART + DY_SPE, DX_SP3)
        graph.DrawLine(mPen, YSTART + DY_SP2, XSTART + L_HEAD_2 + 1, YSTART + DY_SPE, XSTART + L_HEAD_2 + 1)

        ' Header rows end at y 43, 50 and 69; the last value must match the 69 that
        ' WriteProtResult uses for the table start.
        graph.DrawLine(mPen, YSTART, XSTART + L_HEAD_2 + 6, YSTART + DY_SPE, XSTART + L_HEAD_2 + 6)
        graph.DrawLine(mPen, YSTART, XSTART + 37, YSTART + DY_SPE, XSTART + 37)
        graph.DrawLine(mPen, YSTART, XSTART + 56, YSTART + DY_SPE, XSTART + 56)

        'Senkrechte
        graph.DrawLine(mPen, YSTART, XSTART, YSTART, XSTART + L_HEAD_2 + 6)
        graph.DrawLine(mPen, YSTART + DY_SP2, XSTART, YSTART + DY_SP2, XSTART + L_HEAD_2 + 6)
        graph.DrawLine(mPen, YSTART + DY_SPE, XSTART, YSTART + DY_SPE, XSTART + L_HEAD_2 + 6)
        graph.DrawLine(mPen, YSTART, XSTART + 37, YSTART, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SP2, XSTART + 37, YSTART + DY_SP2, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SP3, XSTART + 37, YSTART + DY_SP3, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SP4i, XSTART + 37, YSTART + DY_SP4i, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SP4, XSTART + 37, YSTART + DY_SP4, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SP5, XSTART + 37, YSTART + DY_SP5, XSTART + 56)
        graph.DrawLine(mPen, YSTART + DY_SPE, XSTART + 37, YSTART + DY_SPE, XSTART + 56)

        x = 25 + 26
        y = XSTART

        ' The operator lines are wrapped inside a 135 by 12 rectangle.
        Dim Str As String = mPrj.NameBetreiber & " " & mPrj.NameBetreiberZeile2
        graph.DrawString(Str, mFontHead1, pBrush, New RectangleF(x + 2, y + 1, 135, 12))
        ' Source and target names follow TransRueck, so the title and the height column captions
        ' show the reverse direction too.
        Str = "Höhentransformation " & mPrj.NameSystemSrc & " nach " & mPrj.NameSystemDest
        graph.DrawString(Str, mFontHead0, pBrush, x + 11, y + 12 + 4)

        ' The date is built from Today as dd.mm.yyyy with zero padding.
        Str = "Berechnet am: " & Format2(Today.Day, "00") & "." & Format2(Today.Month, "00") & "." & Format2(Today.Year, "0000")
        graph.DrawString(Str, mFontHead1, pBrush, x + 25 + 66, y + 25 + 1)


        x = YSTART
        y = XSTART
        font = mFontHead2
        'kopf

        graph.DrawString("Punkt-", font, pBrush, x + 10, y + 37 + 4)
        graph.DrawString("kennzeichen", font, pBrush, x + 4, y + 37 + 10)

        If mPunkte.IsUTM Then
            graph.DrawString("Ostwert", font, pBrush, x + DY_SP2 + 5, y + 37 + 4)
            graph.DrawString("[m]", font, pBrush, x + DY_SP2 + 12, y + 37 + 10)
            graph.DrawString("Nordwert", font, pBrush, x + DY_SP3 + 5, y + 37 + 4)
            graph.DrawString("[m]", font, pBrush, x + DY_SP3 + 12, y + 37 + 10)
        Else
            graph.DrawString("Geogr.Breite", font, pBrush, x + DY_SP2 + 3, y + 37 + 4)
            graph.DrawString("[grad]", font, pBrush, x + DY_SP2 + 11, y + 37 + 10)
            graph.DrawString(" Geogr.Länge", font, pBrush, x + DY_SP3 + 4, y + 37 + 4)
            graph.DrawString("[grad]", font, pBrush, x + DY_SP3 + 11, y + 37 + 10)
        End If

        graph.DrawString("Höhe", font, pBrush, x + DY_SP4i + 6, y + 37 + 1)
        graph.DrawString(mPrj.NameSystemSrc, font, pBrush, x + DY_SP4i + 4, y + 37 + 7)
        graph.DrawString("[m]", font, pBrush, x + DY_SP4i + 8, y + 37 + 13)

        graph.DrawString("Modell-", font, pBrush, x + DY_SP4 + 5, y + 37 + 1)
        graph.DrawString("unterschied", font, pBrush, x + DY_SP4 + 2, y + 37 + 7)
        graph.DrawString("[m]", font, pBrush, x + DY_SP4 + 9, y + 37 + 13)

        graph.DrawString("Höhe", font, pBrush, x + DY_SP5 + 6, y + 37 + 1)
        graph.DrawString(mPrj.NameSystemDest, font, pBrush, x + DY_SP5 + 2, y + 37 + 7)
        graph.DrawString("[m]", font, pBrush, x + DY_SP5 + 7, y + 37 + 13)

        LastXPos = y

    End Sub

#End Region

End Class 'End of Class clsHoetraProtokoll
