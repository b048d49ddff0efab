' Converts a grid file of values into an NTv2 binary grid file (.gsb) through a Windows form. The
' user picks input and output paths, and CmdStart_Click can first rewrite the input into a temp
' file with ModBKGFile. Starte then has the external gKT routines parse and load the grid into
' einGit and report its bounds, and SchreibeNT1M writes the header and grid records. LeseTest
' reads the written file back through gKT into hoeGit. CmdUmrechnen_Click looks up single points
' in both grids so input and output values can be compared, while any change of paths or system
' names calls ResetResult, which disables that comparison until Starte runs again.
Imports System.Math
Imports System.IO

Public Class FrmBKG_2_NTV

    ''' <summary>
    ''' One NTv2 grid record of four Single values, 16 bytes as written by WriteStruct_SngSng;
    ''' SchreibeNT1M fills only fWert1 and writes zeros to the other three.
    ''' </summary>
    Private Structure DSngSng
        Public fWert1 As Single
        Public fWert2 As Single
        Public fWert3 As Single
        Public fWert4 As Single
    End Structure

    ''' <summary>
    ''' Header record of an 8-character key and an 8-character text value; with 8 ASCII characters
    ''' in each string it takes 16 bytes like every other record.
    ''' </summary>
    Private Structure DStrStr
        Public sKey As String
        Public sWert As String
    End Structure

    ''' <summary>
    ''' Header record of an 8-character key followed by an 8-byte Double.
    ''' </summary>
    Private Structure DStrDoub
        Public sKey As String
        Public dWert As Double
    End Structure

    ''' <summary>
    ''' Header record of an 8-character key followed by two Int32 values; also used for the closing
    ''' END record.
    ''' </summary>
    Private Structure DStrInt
        Public sKey As String
        Public iWert1 As Integer
        Public iWert2 As Integer
    End Structure


    ''' <summary>
    ''' Initial state of chkModFile; only Load copies it to the checkbox, so IsBKGFile must be set
    ''' before the form loads to take effect.
    ''' </summary>
    Private mIsBKGFile As Boolean = True
    ''' <summary>
    ''' True while the form is expanded to show the test group; toggled by LkLblInfo_LinkClicked.
    ''' </summary>
    Private mGrowUp As Boolean = False
    ''' <summary>
    ''' Start directory shared by both file dialogs: the application folder at first, then the
    ''' folder of the last chosen input or output file.
    ''' </summary>
    Private mstrVerzEinAus As String

    ''' <summary>
    ''' Grid loaded from the input file by Starte under model index 2 in the gKT calls; SchreibeNT1M
    ''' writes it out and the point test reads it.
    ''' </summary>
    Private einGit() As Single
    ''' <summary>
    ''' Grid read back from the written NTv2 file by LeseTest under model index 1; only the point
    ''' test reads it.
    ''' </summary>
    Private hoeGit() As Single

    Public Property IsBKGFile As Boolean
        Get
            Return mIsBKGFile
        End Get
        Set
            mIsBKGFile = Value
        End Set
    End Property

    Private Sub CmdBKGein_Click(sender As Object, e As EventArgs) Handles cmdBKGein.Click

        FileDiaOpen.Title = "Auswahl der Eingabedatei:"
        FileDiaOpen.InitialDirectory = mstrVerzEinAus
        FileDiaOpen.FileName = ""
        FileDiaOpen.Filter = "Alle Dateien (*.*)|*.*"

        If FileDiaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                txtBKGein.Text = FileDiaOpen.FileName

                mstrVerzEinAus = IO.Path.GetDirectoryName(txtBKGein.Text)
            End If

        End If

        ResetResult()

    End Sub

    Private Sub CmdNTVaus_Click(sender As Object, e As EventArgs) Handles cmdNTVaus.Click

        FileDiaSave.Title = "Auswahl der Ausgabedatei:"
        FileDiaSave.InitialDirectory = mstrVerzEinAus
        FileDiaSave.FileName = ""
        FileDiaSave.Filter = "NTv2-Dateien (*.gsb)|*.gsb|Alle Dateien (*.*)|*.*"

        If FileDiaSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If FileDiaSave.FileName <> "" Then
                txtNTVaus.Text = FileDiaSave.FileName
                mstrVerzEinAus = IO.Path.GetDirectoryName(txtNTVaus.Text)
            End If

        End If

        ResetResult()
    End Sub

    Private Sub FrmBKG_2_NTV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        chkModFile.Checked = mIsBKGFile
        mstrVerzEinAus = Application.StartupPath

    End Sub

    Private Sub CmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click

        Dim strFile As String
        Dim ModFile As String

        ' Both paths are required; otherwise the message names what is missing, e.g. "Bitte
        ' Eingabedatei und Ausgabedatei auswählen" when both boxes are empty.
        If txtBKGein.Text <> "" And txtNTVaus.Text <> "" Then

            ' With the checkbox set, the input is first rewritten by ModBKGFile into a file of the
            ' same name in the temp folder, and Starte reads that copy instead of the original.
            If chkModFile.Checked Then
                'In temp-Datei modifizieren
                ModFile = IO.Path.GetTempPath & "\" & IO.Path.GetFileName(txtBKGein.Text)
                strFile = ModBKGFile(txtBKGein.Text, ModFile)

                ' ModBKGFile returns an empty string on success; any other text is its error
                ' message, and then nothing is converted.
                If strFile <> "" Then
                    MessageBox.Show(strFile)
                    Exit Sub
                End If

                Starte(ModFile)
                IO.File.Delete(ModFile)
            Else
                Starte(txtBKGein.Text)
            End If

        Else
            Dim strError As String

            strError = ""
            If txtBKGein.Text = "" Then
                strError = "Eingabedatei"
            End If

            If txtNTVaus.Text = "" Then
                If strError <> "" Then
                    strError &= " und "
                End If
                strError &= "Ausgabedatei"

            End If

            MessageBox.Show("Bitte " & strError & " auswählen")

        End If

    End Sub

    ''' <summary>
    ''' Puts the form back into its before-conversion state: point test disabled, progress at 0,
    ''' button labelled Abbrechen, all result labels empty. Every path or system-name change calls
    ''' it, so grids loaded for earlier inputs can't be compared.
    ''' </summary>
    Private Sub ResetResult()

        cmdUmrechnen.Enabled = False
        prgGitter.Value = 0
        cmdAbbruch.Text = "Abbrechen"
        ShowResults("", "", "", "", "", "")
        ShowResults2("", "", "")
    End Sub

    Private Sub Starte(FileBKGein As String)

        Dim einIFileHW As Integer

        Dim dblSchwumr As Double

        Dim einRaum As Integer
        Dim einFehler As Integer
        Dim ausFehler As Integer

        Dim AnzModell As Integer

        Dim FehlerMeld As String

        FehlerMeld = ""

        cmdUmrechnen.Enabled = False

        ' 999999 is the same value ModBKGFile substitutes for NAN cells; it is handed to BISPANA1
        ' unchanged.
        dblSchwumr = 999999

        einIFileHW = FreeFile()

        ' BISPANA1 opens the file under model index 2 with the free file number and returns the
        ' value count in AnzModell; a non-zero einFehler is turned into the message below together
        ' with the record number in ausFehler.
        Call gKT.BISPANA1(2, FileBKGein, Len(FileBKGein), einIFileHW, dblSchwumr, AnzModell, einFehler, ausFehler)

        If einFehler = 0 Then

            ' With AnzModell as upper bound the array has AnzModell + 1 elements; its first
            ' element is passed by reference to BISPLES1.
            ReDim einGit(AnzModell)

            Call gKT.BISPLES1(2, AnzModell, einGit(0), einRaum, einFehler, ausFehler)

            If einFehler > 0 Then
                FehlerMeld = "Fehler in Satz Nr." & Str(ausFehler) & ": " & GetErrStrByKey(einFehler)
            Else
                Dim brMin, leMin, brMax, leMax, brInt, leInt As Double
                Dim ZoneOld, ZoneNew As Integer

                ' BISPPAR returns bounds and spacing of the loaded grid; the factor 3600 below
                ' converts them to the unit named SECONDS in the header.
                Call gKT.BISPPAR(2, brMin, leMin, brMax, leMax, brInt, leInt, ZoneOld, ZoneNew, einFehler)

                If einFehler > 0 Then
                    FehlerMeld = "Fehler bei der Umrechnung: " & GetErrStrByKey(einFehler)
                Else
                    Dim dlevon, dbrvon, dleint, dbrint, dlebis, dbrbis As Double

                    ' E.g. brMin 47, brMax 55, brInt 0.5 become 169200, 198000 and 1800.
                    dbrvon = brMin * 3600
                    dbrbis = brMax * 3600
                    dbrint = brInt * 3600

                    dlevon = leMin * 3600
                    dlebis = leMax * 3600
                    dleint = leInt * 3600

                    ' The system names from the text boxes become the SYSTEM_F and SYSTEM_T header
                    ' values, cut or padded to 8 characters.
                    SchreibeNT1M(txtSystemStart.Text, txtSystemZiel.Text, dbrvon, dbrbis, dbrint, dlevon, dlebis, dleint)

                    ' The button is relabelled Fertig once the file is written; the point test is
                    ' enabled only when LeseTest can read the file back.
                    cmdAbbruch.Text = "Fertig"

                    'Test:
                    cmdUmrechnen.Enabled = LeseTest()
                End If
            End If

        ElseIf einFehler <> 0 Then
            ' Error reported by BISPANA1 itself, before any grid was loaded.
            FehlerMeld = "Fehler in Satz Nr." & Str(ausFehler) & ": " & GetErrStrByKey(einFehler)
        End If

        If FehlerMeld <> "" Then
            MessageBox.Show(FehlerMeld, "BKG_2_NTV")
        End If

    End Sub

    ''' <summary>
    ''' Maps the error keys returned by the gKT routines to German messages; an unlisted key n gives
    ''' "Fehlerkennung n unbekannt".
    ''' </summary>
    Private Function GetErrStrByKey(KeyErr As Integer) As String

        Select Case KeyErr
            Case 0
                GetErrStrByKey = "Kein Fehler" ' kein Fehler
            Case 1
                GetErrStrByKey = "Modellindex nicht erlaubt" ' ungueltiger Modellindex
            Case 2
                GetErrStrByKey = "Fehler beim Öffnen der Gitterdatei" ' Fehler beim Oeffnen der Gitterdatei
            Case 3
                GetErrStrByKey = "Kein Gitter gefunden" ' Kein Gitter gefunden
            Case 4
                GetErrStrByKey = "Mehr als maxanzGIP Gitterpunkte" ' Mehr als MAXANZGIP Gitterpunkte
            Case 5
                GetErrStrByKey = "Kein erstmaliges Lesen der Gitterdatei" ' Kein erstmaliges Lesen der Gitterdatei beim Auslesen der Parameterdateien
            Case 6
                GetErrStrByKey = "Kein zweites lesen der gitterdatei" ' Kein zweites lesen der gitterdatei
            Case 7
                GetErrStrByKey = "Formeller Fehler in Gitterpunktdatensatz" ' Formeller Fehler in Gitterpunktdatensatz
            Case Else
                GetErrStrByKey = "Fehlerkennung " & KeyErr.ToString & " unbekannt" ' Unbekannter Fehler
        End Select

    End Function

    Private Sub SchreibeNT1M(ByVal BezStart As String, BezZiel As String, ByVal dbrvon As Double, ByVal dbrbis As Double, ByVal dbrint As Double, ByVal dlevon As Double, ByVal dlebis As Double, ByVal dleint As Double)
        'Schreibt die Inhalte des Hoehengitterfiles in ein Binaerfile fuer NTV2

        'Nachkommastellen der Grenzen muessen 0 sein

        Dim iBrAnz As Integer 'Anzahl Breitengitterpunkte
        ' Point counts per axis come from the span divided by the spacing, plus one for the
        ' closing edge.
        Dim iLeAnz As Integer 'Anzahl Laengengitterpunkte
        Dim G As Integer
        Dim B As Integer
        Dim HDR As Integer
        Dim ZS As Integer
        Dim index As Integer
        Dim iKon As Integer
        Dim fileGiP As FileStream
        Dim writer As BinaryWriter
        Dim Satz As DSngSng
        Dim EndSatz As DStrInt


        prgGitter.Value = 0

        ' E.g. latitude 169200 to 198000 at 1800 gives 28800 / 1800 + 1 = 17 rows; the Double
        ' result is rounded to the nearest Integer.
        iBrAnz = (dbrbis - dbrvon) / dbrint + 1
        iLeAnz = (dlebis - dlevon) / dleint + 1
        ' HDR is the total point count: the progress denominator below and the GS_COUNT value in
        ' the header.
        HDR = iBrAnz * iLeAnz

        ' iKon stays 1 if creating the file fails: the error jumps to konvFehl, which shows the
        ' cannot-open message and exits. On success iKon becomes 0 and execution falls through
        ' into the same label to write the data.
        iKon = 1

        On Error GoTo konvFehl

        'Check ob Gitterdatei existiert, entsprechend ueberschreiben
        'Save auf Gitterdatei beginnen
        Dim strFileNTV As String
        strFileNTV = Trim(txtNTVaus.Text)

        If File.Exists(strFileNTV) Then
            File.Delete(strFileNTV)
        End If

        fileGiP = New FileStream(strFileNTV, FileMode.Create) 'Datei oeffnen
        writer = New BinaryWriter(fileGiP)

        iKon = 0

konvFehl:
        ' From here on errors while writing records go to schreibFehl, which closes the file.
        On Error GoTo schreibFehl

        If iKon = 1 Then
            MessageBox.Show("NTv2-Gitterdatei: " & vbCrLf & strFileNTV & vbCrLf & "kann nicht geöffnet werden", "BKG_2_NTV", MessageBoxButtons.OK)
            Exit Sub
        ElseIf iKon = 0 Then
            SchreibeNT1MHead(dbrvon, dbrbis, dbrint, dlevon, dlebis, dleint, HDR, BezStart, BezZiel, writer)

            prgGitter.Value = 0

            ' Records go out latitude row by row from south to north, and within each row from the
            ' last longitude column back to the first.
            ZS = 0
            B = 0
            Do While B < iBrAnz 'Zeile
                B = B + 1

                G = iLeAnz + 1
                Do While G > 1 'Spalte
                    G = G - 1

                    ' einGit holds each longitude column as a run of iBrAnz values; e.g. iBrAnz 3,
                    ' iLeAnz 2 writes einGit(3), einGit(0), einGit(4), einGit(1), einGit(5),
                    ' einGit(2).
                    index = (G - 1) * iBrAnz + B

                    With Satz
                        .fWert1 = einGit(index - 1)
                        .fWert2 = 0
                        .fWert3 = 0
                        .fWert4 = 0
                    End With

                    WriteStruct_SngSng(writer, Satz)
                    ZS = ZS + 1
                    ' ZS * 100 / HDR is rounded to an Integer from 0 to 100, e.g. 50 of 200
                    ' records gives 25.
                    prgGitter.Value = (ZS * 100) / HDR

                Loop

                ' Lets the form repaint the progress bar once per latitude row.
                Application.DoEvents()

            Loop

            ' The closing record is the key END padded to 8 characters plus two zero Int32 values,
            ' 16 bytes like every other record.
            EndSatz.sKey = "END     "
            EndSatz.iWert1 = 0
            EndSatz.iWert2 = 0
            WriteStruct_StrInt(writer, EndSatz)

        End If

        'Ende
        'Schliessen der Gitterdatei
        writer.Close()
        writer.Dispose()
        fileGiP.Close()
        fileGiP.Dispose()
        Exit Sub

schreibFehl:
        ' The file is closed before the error goes on to the caller.
        writer.Close()
        fileGiP.Close()
        Throw Err.GetException()

    End Sub

    ''' <summary>
    ''' Characters are written with the writer's encoding and no length prefix, so two 8-character
    ''' ASCII strings give 16 bytes.
    ''' </summary>
    Private Sub WriteStruct_StrStr(ByVal rWriter As BinaryWriter, ByVal rWert As DStrStr)
        'Schreibt einen Satz der Form HD1 in die Datei
        'an aktueller File-Position

        rWriter.Write(rWert.sKey.ToCharArray)
        rWriter.Write(rWert.sWert.ToCharArray)

    End Sub


    ''' <summary>
    ''' The key is followed by the Double in BinaryWriter's little-endian layout.
    ''' </summary>
    Private Sub WriteStruct_StrDoub(ByVal rWriter As BinaryWriter, ByVal rWert As DStrDoub)
        'Schreibt einen Satz der Form HD3 bzw HD4 in die Datei
        'an aktueller File-Position

        rWriter.Write(rWert.sKey.ToCharArray)
        rWriter.Write(rWert.dWert)

    End Sub

    Private Sub WriteStruct_StrInt(ByVal rWriter As BinaryWriter, ByVal rWert As DStrInt)
        'Schreibt einen Satz der Form HD2 in die Datei
        'an aktueller File-Position

        rWriter.Write(rWert.sKey.ToCharArray)
        rWriter.Write(rWert.iWert1)
        rWriter.Write(rWert.iWert2)

    End Sub

    ''' <summary>
    ''' Four little-endian Singles, 16 bytes in total.
    ''' </summary>
    Private Sub WriteStruct_SngSng(ByVal rWriter As BinaryWriter, ByVal rWert As DSngSng)
        'Schreibt einen Satz der Form GP in die Datei
        'an aktueller File-Position

        rWriter.Write(rWert.fWert1)
        rWriter.Write(rWert.fWert2)
        rWriter.Write(rWert.fWert3)
        rWriter.Write(rWert.fWert4)

    End Sub
    ''' <summary>
    ''' Writes 11 overview records and then 11 subfile records, matching the counts in NUM_OREC and
    ''' NUM_SREC; as each record has 16 bytes, the grid records SchreibeNT1M writes next follow
    ''' directly.
    ''' </summary>
    Private Sub SchreibeNT1MHead(ByVal dbrvon As Double, ByVal dbrbis As Double, ByVal dbrint As Double, _
                            ByVal dlevon As Double, ByVal dlebis As Double, ByVal dleint As Double, _
                            ByVal anzGIT As Integer, ByVal BezStart As String, ByVal BezZiel As String, _
                            ByVal rWriter As BinaryWriter)
        'Schreibt Header in Grid-File, und schreibt Bestandteile der Header-Saetze

        Dim DHDR As Integer
        Dim GCOUNT As Integer
        Dim NUM_FIL As Integer
        Dim GS_TYPE As String

        Dim SysSemiMajor As Double
        Dim SysSemiMinor As Double
        Dim iFehler As Integer

        Dim heute As String
        Dim tag, monat, jahr As Integer

        Dim aryHD1Satz As DStrStr
        Dim aryHD2Satz As DStrInt
        Dim aryHD3Satz As DStrDoub

        prgGitter.Value = 0

        DHDR = 11
        GCOUNT = 11
        NUM_FIL = 1

        GS_TYPE = "SECONDS "

        ' DEFSYSTEM and GIBELLPAR supply the two semi-axes; the same pair is written for both
        ' source (_F) and target (_T).
        Call gKT.DEFSYSTEM(1, 4, 2, iFehler)
        Call gKT.GIBELLPAR(1, SysSemiMajor, SysSemiMinor, iFehler)


        tag = Today.Day
        monat = Today.Month
        jahr = Today.Year
        ' Only two digits of the year are kept, and each part is zero-padded by FormatFort, e.g. 5
        ' becomes "05", so the yy-mm-dd text has exactly 8 characters.
        jahr = jahr Mod 100

        heute = FormatFort(jahr, "00", "0") & "-" & FormatFort(monat, "00", "0") & "-" & FormatFort(tag, "00", "0")

        prgGitter.Value = 0

        'HD2
        aryHD2Satz.sKey = "NUM_OREC"
        aryHD2Satz.iWert1 = DHDR
        aryHD2Satz.iWert2 = 0
        WriteStruct_StrInt(rWriter, aryHD2Satz)

        'HD2
        aryHD2Satz.sKey = "NUM_SREC"
        aryHD2Satz.iWert1 = GCOUNT
        aryHD2Satz.iWert2 = 0
        WriteStruct_StrInt(rWriter, aryHD2Satz)

        'HD2
        aryHD2Satz.sKey = "NUM_FILE"
        aryHD2Satz.iWert1 = NUM_FIL
        aryHD2Satz.iWert2 = 0
        WriteStruct_StrInt(rWriter, aryHD2Satz)

        'HD1
        aryHD1Satz.sKey = "GS_TYPE "
        aryHD1Satz.sWert = GS_TYPE
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "VERSION "
        aryHD1Satz.sWert = "NTv2.0  "
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "SYSTEM_F"
        ' FormatMaxString keeps the value at exactly 8 characters so the record stays 16 bytes.
        aryHD1Satz.sWert = FormatMaxString(BezStart, 8)
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "SYSTEM_T"
        aryHD1Satz.sWert = FormatMaxString(BezZiel, 8)
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD3
        aryHD3Satz.sKey = "MAJOR_F "
        aryHD3Satz.dWert = SysSemiMajor
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD4
        aryHD3Satz.sKey = "MINOR_F "
        aryHD3Satz.dWert = SysSemiMinor
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD3
        aryHD3Satz.sKey = "MAJOR_T "
        aryHD3Satz.dWert = SysSemiMajor
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD4
        aryHD3Satz.sKey = "MINOR_T "
        aryHD3Satz.dWert = SysSemiMinor
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        prgGitter.Value = 50

        'HD1
        aryHD1Satz.sKey = "SUB_NAME"
        aryHD1Satz.sWert = "LOKAL   "
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "PARENT  "
        aryHD1Satz.sWert = "NONE    "
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "CREATED "
        aryHD1Satz.sWert = heute
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD1
        aryHD1Satz.sKey = "UPDATED "
        aryHD1Satz.sWert = heute
        WriteStruct_StrStr(rWriter, aryHD1Satz)

        'HD3
        aryHD3Satz.sKey = "S_LAT   "
        aryHD3Satz.dWert = dbrvon
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD4
        aryHD3Satz.sKey = "N_LAT   "
        aryHD3Satz.dWert = dbrbis
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD3
        aryHD3Satz.sKey = "E_LONG  "
        ' NTv2 counts longitude positive west, so the east bound is the negated maximum and the
        ' west bound the negated minimum; e.g. 21600 to 54000 gives E_LONG -54000 and W_LONG
        ' -21600.
        aryHD3Satz.dWert = -dlebis
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD4
        aryHD3Satz.sKey = "W_LONG  "
        aryHD3Satz.dWert = -dlevon
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD3
        aryHD3Satz.sKey = "LAT_INC "
        aryHD3Satz.dWert = dbrint
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD4
        aryHD3Satz.sKey = "LONG_INC"
        aryHD3Satz.dWert = dleint
        WriteStruct_StrDoub(rWriter, aryHD3Satz)

        'HD2
        aryHD2Satz.sKey = "GS_COUNT"
        ' GS_COUNT carries HDR, the number of grid records that follow.
        aryHD2Satz.iWert1 = anzGIT
        aryHD2Satz.iWert2 = 0
        WriteStruct_StrInt(rWriter, aryHD2Satz)

        prgGitter.Value = 100

    End Sub

    ''' <summary>
    ''' Reads the written file back. Returns False, after showing the error, when it can't be read.
    ''' </summary>
    Private Function LeseTest() As Boolean

        Dim dbrvon As Double
        Dim dlevon As Double
        Dim dbrbis As Double
        Dim dlebis As Double
        Dim dbrint As Double
        Dim dleint As Double
        Dim iAnzMod As Integer
        Dim dbrmin, dlemin, dbrmax, dlemax As Double
        Dim Schwellenwert As Double
        Dim bezSysStart, bezSysZiel As String
        Dim filehandle As Integer

        Dim kennung As Integer
        Dim fehlsatz As Integer

        ' Eight-space buffers for BINTBANA to fill with the system names; their lengths are passed
        ' along with them.
        bezSysStart = "        "
        bezSysZiel = "        "


        filehandle = FreeFile()

        ' Reads the header of the written file under model index 1, giving bounds, spacing and the
        ' value count iAnzMod.
        Call gKT.BINTBANA(1, txtNTVaus.Text, Len(txtNTVaus.Text), filehandle _
                          , dbrvon, dlevon, dbrbis, dlebis, dbrint, dleint, iAnzMod _
                          , dbrmin, dlemin, dbrmax, dlemax _
                          , bezSysStart, Len(bezSysStart), bezSysZiel, Len(bezSysZiel) _
                          , kennung, fehlsatz)

        If kennung <> 0 Then
            MessageBox.Show("NTv2-Gitterdatei: " & vbCrLf & txtNTVaus.Text & vbCrLf & "Fehler in Satz Nr." & Str(fehlsatz) & ": " & GetErrStrByKey(kennung), "BKG_2_NTV")
            Return False
        End If

        ' As with einGit, the upper bound iAnzMod gives iAnzMod + 1 elements and the first one is
        ' passed to BINTB1MLES.
        ReDim hoeGit(iAnzMod)

        Call gKT.BINTB1MLES(1, iAnzMod, hoeGit(0), kennung)

        'Ergebnis anzeigen

        ShowResults(FormatFort(dlevon, "##0.000000", ""), FormatFort(dlebis, "##0.000000", ""), FormatFort(dbrvon, "##0.000000", ""), FormatFort(dbrbis, "##0.000000", ""), FormatFort(dbrint, "##0.000000", ""), FormatFort(dleint, "##0.000000", ""))

        'Transformation einzelner Punkte
        Schwellenwert = 999999
        ' The threshold 999999 is the same one passed for the input grid in Starte.
        Call gKT.BINTPSEU(1, Schwellenwert, 0, kennung)
        Return True

    End Function

    Private Sub ShowResults(ByVal strlemin As String, ByVal strlemax As String, ByVal strbrmin As String, ByVal strbrmax As String, ByVal strbrint As String, ByVal strleint As String)

        LblAusd_West.Text = "West: " + strlemin
        lblAusd_Ost.Text = "Ost: " + strlemax
        lblAusd_Sued.Text = "Süd: " + strbrmin
        LblAusd_Nord.Text = "Nord: " + strbrmax
        LblGitterweite_geoB.Text = "Gitterweite Breite: " + strbrint
        lblGitterweite_geoL.Text = "Gitterweite Länge: " + strleint

    End Sub

    Private Sub ShowResults2(ByVal strhoeEin As String, ByVal strhoeAus As String, ByVal strfehlkenn As String)

        LblEingabe.Text = "aus Eingabedatei: " + strhoeEin
        lblAusgabe.Text = "aus Ausgabedatei: " + strhoeAus
        LblFehler.Text = "Fehlerkennung: " + strfehlkenn

    End Sub

    ''' <summary>
    ''' E.g. FormatFort(3.5, "##0.000000", "") gives "3,500000" under a comma locale, then
    ''' "3.500000"; the format is 10 characters long and the result 8, so strfull is prepended
    ''' twice, which with "" adds nothing.
    ''' </summary>
    Public Function FormatFort(ByVal varwert As Object, ByVal formatanw As String, ByVal strfull As String) As String
        'Formatiert die Uebergabevariable mit deren Formatierungskriterien
        'Das Komma wird durch Punkt ersetzt
        'strfull ist der String, mit dem das Format aufgefuellt werden soll
        'strfull kann auch "" sein
        'Wird ein Datentyp uebergeben, der sich nicht ueber die Format-Funktion umwandeln laesst,
        'so wird der Eingangswert direkt als Ausgangswert weitergereicht

        Dim wert As String
        Dim intpos As Integer
        Dim laenge As Integer
        Dim ii As Integer

        wert = Format(varwert, formatanw)
        ' Only the first comma is replaced; the text before and after it is kept.
        intpos = InStr(wert, ",")

        If intpos > 0 Then

            laenge = Len(wert)
            wert = wert.Substring(0, intpos - 1) & "." & wert.Substring(intpos, laenge - intpos)

        End If

        ' Padding counts against the length of the format string, not of a fixed width:
        ' FormatFort(7, "00", "0") gives "07" with nothing added.
        laenge = Len(formatanw) - Len(wert)

        If laenge > 0 Then
            For ii = 1 To laenge
                wert = strfull + wert
            Next
        End If

        FormatFort = wert

    End Function


    ''' <summary>
    ''' Pads with spaces or cuts to exactly maxlaenge characters: "ETRS89" with 8 gives "ETRS89  ",
    ''' and a 10-character name loses its last two.
    ''' </summary>
    Public Function FormatMaxString(ByVal StrIn As String, ByVal maxlaenge As Integer) As String

        If maxlaenge > StrIn.Length Then
            Return StrIn & New String(" "c, maxlaenge - StrIn.Length)
        Else
            Return StrIn.Substring(0, maxlaenge)
        End If

    End Function

    ''' <summary>
    ''' E.g. "52,5" becomes "52.5" and then 52.5; Val reads up to the first character it can't use,
    ''' so text without a leading number gives 0.
    ''' </summary>
    Public Function ValFort(ByVal varwert As Object) As Object
        'Ersetzt in der Uebergabevariable das Komma durch Punkt und Rechnet den Wert
        'Stringuebergabe muss aufgrund der doppelten Moeglichkeit von Punkt und Komma erfolgen
        Dim wert As String
        Dim intpos As Integer
        Dim laenge As Integer

        wert = varwert
        intpos = InStr(wert, ",")

        If intpos > 0 Then

            laenge = Len(wert)
            wert = wert.Substring(0, intpos - 1) & "." & wert.Substring(intpos, laenge - intpos)

        End If

        ValFort = Val(wert)

    End Function

    Private Sub CmdUmrechnen_Click(sender As Object, e As EventArgs) Handles cmdUmrechnen.Click

        Dim geoBrPun, geoLaPun As Double
        Dim CodeNTV2, CodeBKG As Integer
        Dim hoeAus As Double
        Dim hoeEin As Double


        ' Both coordinates are required; otherwise the message names the missing ones.
        If txtGeoB.Text <> "" And txtGeoL.Text <> "" Then

            geoBrPun = ValFort(txtGeoB.Text)
            geoLaPun = ValFort(txtGeoL.Text)

            ' Looks the point up in the grid read back from the output file; when the routine
            ' reports code 8, BILIPUN1 is tried for the same point.
            Call gKT.BISPPUN1(1, hoeGit(0), geoBrPun, geoLaPun, hoeAus, CodeNTV2)

            If CodeNTV2 = 8 Then Call gKT.BILIPUN1(1, hoeGit(0), geoBrPun, geoLaPun, hoeAus, CodeNTV2)

            ' Same lookup with the same code-8 retry in the input grid, so both values can be set
            ' side by side.
            Call gKT.BISPPUN1(2, einGit(0), geoBrPun, geoLaPun, hoeEin, CodeBKG)
            If CodeBKG = 8 Then Call gKT.BILIPUN1(2, einGit(0), geoBrPun, geoLaPun, hoeEin, CodeBKG)

            ' Only the code from the output-grid lookup is shown as Fehlerkennung.
            ShowResults2(FormatFort(hoeEin, "##0.0000", ""), FormatFort(hoeAus, "##0.0000", ""), FormatFort(CodeNTV2, "#0", ""))

        Else
            Dim strError As String

            strError = ""
            If txtGeoB.Text = "" Then
                strError = "geografische Breite"
            End If

            If txtGeoL.Text = "" Then
                If strError <> "" Then
                    strError &= " und "
                End If
                strError &= "geografische Länge"

            End If

            MessageBox.Show("Bitte " & strError & " angegeben")

        End If

    End Sub

    Private Sub TxtSystemStart_TextChanged(sender As Object, e As EventArgs) Handles txtSystemStart.TextChanged
        ResetResult()
    End Sub

    Private Sub TxtSystemZiel_TextChanged(sender As Object, e As EventArgs) Handles txtSystemZiel.TextChanged
        ResetResult()
    End Sub

    Private Sub TxtBKGein_TextChanged(sender As Object, e As EventArgs) Handles txtBKGein.TextChanged
        ResetResult()
    End Sub

    Private Sub TxtNTVaus_TextChanged(sender As Object, e As EventArgs) Handles txtNTVaus.TextChanged
        ResetResult()
    End Sub

    Private Sub LkLblInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LkLblInfo.LinkClicked
        ' Collapsed, the form ends just below grpInfo; expanded, it reaches below grpTest, with
        ' the link label kept visible in both states.
        mGrowUp = Not mGrowUp

        If Not mGrowUp Then
            Me.Height = grpInfo.Top + 20 + LkLblInfo.Height
            LkLblInfo.Text = "Mehr Informationen"
        Else
            Me.Height = grpTest.Top + grpTest.Height + 40 + LkLblInfo.Height
            LkLblInfo.Text = "Weniger Informationen"
        End If
    End Sub

    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Rewrites each tab-separated line with the first two fields swapped and spaces between them,
    ''' e.g. "8.5&lt;tab&gt;50.1&lt;tab&gt;NaN" becomes "50.1 8.5 999999". Returns "" on success,
    ''' otherwise a message beginning "Fehler bei Modifizierung der Gitterdatei".
    ''' </summary>
    Private Function ModBKGFile(ByVal FileIn As String, ByVal FileOut As String) As String

        'Modifiziert die tabulatorgetrennte Eingabedatei (3 Spalten):
        'die ersten beiden Spalten werden vertauscht, Leerzeichen als Trenner
        'NAN-Werte in der dritten Spalte werden durch 999999 ersetzt

        Dim TextLine As String
        Dim BKGNo As Integer
        Dim OutNo As Integer
        Dim z As Integer
        Dim Meld As String
        Dim ob() As String
        Dim strDY As String
        Meld = ""

        Try
            strDY = ""
            BKGNo = FreeFile()

            FileOpen(BKGNo, FileIn, OpenMode.Input, OpenAccess.Read)

            OutNo = FreeFile()
            FileOpen(OutNo, FileOut, OpenMode.Output, OpenAccess.Write)

            ' z counts the lines read, so a bad line can be named in the message.
            Do While Not EOF(BKGNo)
                z = z + 1

                TextLine = LineInput(BKGNo)
                ob = Split(TextLine, vbTab)

                ' A line that doesn't split into exactly three tab fields stops the loop; lines
                ' before it are already in the output file.
                If ob.Length = 3 Then

                    strDY = ob(2)

                    ' The NAN test ignores case, so NaN and nan are replaced too.
                    If strDY.ToUpper = "NAN" Then
                        strDY = "999999"
                    End If

                    TextLine = ob(1) & " " & ob(0) & " " & strDY

                Else
                    Meld = vbCrLf & "Zeile " & z.ToString & ": Anzahl Zeilenelemente ungleich 3"
                    Exit Do

                End If

                PrintLine(OutNo, TextLine)

            Loop

            FileClose(BKGNo)
            FileClose(OutNo)

        Catch ex As Exception
            Meld = vbCrLf & ex.Message
            ' Closes what was opened; a number that is not open is passed over.
            FileClose(BKGNo)
            If OutNo > 0 Then FileClose(OutNo)
        End Try

        ' Both a bad line and an exception end here with the same prefix; an empty Meld means
        ' success to CmdStart_Click.
        If Meld <> "" Then
            Meld = "Fehler bei Modifizierung der Gitterdatei " & Meld
        End If

        Return Meld

    End Function


End Class
