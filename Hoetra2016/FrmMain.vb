' Main window of a height transformation program, which also works as its command-line entry
' point. On load it reads the program options from an ini file beside the executable. It then
' either parses slash-separated parameters and runs a batch transformation through StarteMulti, or
' checks the grid file named in the options and fills the form from it. From the form the user
' transforms either a whole point file or, when any single-point field is filled, one point
' through ClsHoetraProjekt. State shared across the handlers is gOptPrg, which supplies the grid
' path and defaults, and mTransRueck, the direction that every run passes on.
Imports Hoetra2016Dll
Imports FB712EngToolsLib

Public Class FrmMain
    ''' <summary>
    ''' Name and file suffixes for the files the program reads and writes; the grid info menu uses
    ''' SUFFIX_FILEGITTER as the default dialog file name.
    ''' </summary>
    Public Const NAME_HOETRAINI As String = "Hoetra.ini"
    Public Const SUFFIX_FILEGITTER As String = ".gsb"
    Public Const SUFFIX_FILETXTGITTER As String = ".lbh"
    Public Const SUFFIX_FILEINI As String = ".ini"
    Public Const SUFFIX_FILETXT As String = ".txt"
    Public Const SUFFIX_FILEDAT As String = ".dat"
    Public Const SUFFIX_FILEPROT As String = ".prt"

    ''' <summary>
    ''' False means forward and True means backward. The link label toggles it, and both StarteMulti
    ''' and ClsHoetraProjekt.TransRueck receive it.
    ''' </summary>
    Private mTransRueck = False ' Transformationsricht. Vorwärts

    ''' <summary>
    ''' Grid read at startup. Its start and target system names fill gOptPrg, and the grid info menu
    ''' shows it. It is assigned only in the code after the Try block of FrmMain_Load.
    ''' </summary>
    Private mInfoGitter As ClsNTV2


    ''' <summary>
    ''' Startup sequence: options, title, optional update check, then either a command-line batch
    ''' run or form setup. Returns 0 for success or help and -1 for errors.
    ''' </summary>
    Private Function FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer Handles MyBase.Load
        Try
            Dim Args As Array
            Dim ErrCol As clsErrCol
            Dim ErrColAll As New clsErrCol

            ' Default grid beside the executable, set before the options are loaded.
            gOptPrg.FileGitter = Application.StartupPath + "\Hoetra2016.gsb"

            gOptPrg.IsMultiStep = True ' Multistep ist Standardeinstellung

            ' Initialisierung der Hoetra - Optionen
            gOptPrg.Filename = Application.StartupPath & "\" & Application.ProductName & ".INI"
            ErrCol = gOptPrg.LoadOptions()

            If Not ErrCol Is Nothing Then
                ' Any other load error shows the messages and ends the application before a
                ' parameter is read.
                If ErrCol.ErrCode <> 2 Then ' lediglich nicht gefundene Ini-Datei ist nicht schädlich
                    ShowErrCol(ErrCol)
                    Application.Exit()
                    Return 0
                End If
            End If

            '
            '      Versionsinfo anzeigen
            '
            Me.Text = Me.Text & "  " & Versionen.Versionsinfo

            If gOptPrg.Versionsprüfung Then
                Versionen.UpdateCheck()
            End If

            ' Element 0 is the program path, so parameters start at index 1.
            Args = Environment.GetCommandLineArgs

            ' Die Parameter beginnen an Position 1
            If Args.Length > 1 Then
                Dim Token As ArrayList
                Dim Text As String = ""

                ' Die zusammengesetzten Argumente bearbeiten
                For i As Integer = 1 To Args.Length - 1
                    ' Arguments are joined with no separator. For example, "/in=a.txt" and
                    ' "/out=b.txt" become "/in=a.txt/out=b.txt", and an unquoted path split by the
                    ' shell into "my" and "file.txt" becomes "myfile.txt".
                    Text = Text & Args(i)
                Next
                Token = TokensToArrayList2(Text, "/")
                If Not Token Is Nothing Then
                    If Token.Count > 1 Then
                        ' The loop starts at token 1, so the first token is never passed to
                        ' SetParameter.
                        For i As Integer = 1 To Token.Count - 1
                            ErrCol = SetParameter(Token(i))
                            If Not ErrCol Is Nothing Then
                                ErrColAll.Add(ErrCol)
                            End If
                        Next
                    End If
                End If
                ' All parameter errors are gathered and shown together, and no transformation
                ' starts if there is any.
                If ErrColAll.Count > 0 Then
                    ShowErrCol(ErrColAll)
                    Return -1
                End If

                ' A help request ends startup after the parameter list is shown, without
                ' transforming.
                If mGiveHelp Then
                    ShowParameter()
                    Return 0
                End If

                ' Der Aufruf über die Kommandozeile erfolgt immer Unterteilt in Multistep (zeilenweise Berechnung)
                ' und Bursch (alle Punkte einer Datei werden in einem Durchgang berechnet)
                ErrCol = StarteMulti(gOptPrg.IsUTM, gOptPrg.KeyTrennzeichen, gOptPrg.FileGitter, mFileIn, mFileResult, mFileIni,
                                     gOptPrg.IsMultiStep, gOptPrg.WithPKZ, gOptPrg.IsTransRueck, gOptPrg.OutPara, gOptPrg.OffsetUTMZone)
                ' Exit Try continues after End Try, so a successful command-line run still loads
                ' the grid and fills the form, then returns 0.
                If ErrCol Is Nothing Then
                    Exit Try
                End If

                ' Abschließend die Fehlercode ausgeben
                If mFileProt <> "" Then
                    ' Fehler in eigene Datei
                    ErrCol = ErrCol.SaveTo(mFileProt)
                    ' If the error protocol itself cannot be written, that error is shown instead.
                    If Not ErrCol Is Nothing Then ShowErrCol(ErrCol)
                Else
                    ' Fehler als Info
                    ShowErrCol(ErrCol)
                End If
                Return -1
            End If

            ' Reached only without parameters: a missing grid file is reported and the form is not
            ' set up.
            If System.IO.File.Exists(gOptPrg.FileGitter) = False Then
                ErrColAll.AddString("Gitterdatei nicht gefunden: " & gOptPrg.FileGitter)
            End If

            If ErrColAll.Count > 0 Then
                ErrColAll.Name = "Fehler beim Programmstart"
                ShowErrCol(ErrColAll)
                Return -1
            End If

        Catch ex As Exception
            ' Exceptions in this block go only to the console, with no message box.
            Console.WriteLine(ex.Message)
            Return -1
        End Try

        Dim mErrText As String
        mInfoGitter = New ClsNTV2

        ' IniGitter returns an empty string on success and error text otherwise. On error only the
        ' message is shown and the controls keep their designer values.
        mErrText = mInfoGitter.IniGitter(gOptPrg.FileGitter)
        If mErrText <> "" Then
            MessageBox.Show(mErrText)
        Else
            gOptPrg.NameSystem1 = mInfoGitter.SystemStart
            gOptPrg.NameSystem2 = mInfoGitter.SystemZiel
            Try
                IniListeTrennzeichen()
                txtFileGitter.Text = gOptPrg.FileGitter
                chkUTM.Checked = gOptPrg.IsUTM
                mTransRueck = gOptPrg.IsTransRueck
                chkWithPKZ.Checked = gOptPrg.WithPKZ
                chkHeader.Checked = gOptPrg.WithHeader
                txtSystemStart.Text = gOptPrg.NameSystem1
                txtSystemZiel.Text = gOptPrg.NameSystem2
                cbTrennzeichen.SelectedValue = gOptPrg.KeyTrennzeichen.ToString
                ' Runs after the system text boxes are filled, so the loaded direction can swap
                ' their contents and colour them.
                ChangeViewTransRueck()
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If


        Return 0

    End Function

    ''' <summary>
    ''' Batch transformation of the input file into the output file, using the current form settings
    ''' and options.
    ''' </summary>
    Private Sub StartAuswertung()
        Dim Retval As clsErrCol
        Dim Oldcursor As Cursor
        Dim OutputPara As Integer
        ' Ouput immer einstellen
        OutputPara = gOptPrg.OutPara
        If chkHeader.Checked = True Then ' Header zur Ausgabedatei
            OutputPara = OutputPara Or enmOutPara.OutHeader
        Else ' Output ausschalten
            ' Setting and then toggling the bit always clears it. If OutHeader is set, Or keeps it
            ' and Xor removes it; if it is clear, Or sets it and Xor removes it again.
            OutputPara = OutputPara Or enmOutPara.OutHeader
            OutputPara = OutputPara Xor enmOutPara.OutHeader
        End If

        If IO.File.Exists(gOptPrg.FileGitter) = False Then
            MsgBox("Gitterdatei nicht gefunden: " & gOptPrg.FileGitter)
            Return
        End If

        ' Berechnung der Ergebnisse
        If chkWithPKZ.Checked = False AndAlso gOptPrg.IsMultiStep = False Then
            ' keinesfalls PKZ Weglassen
            MsgBox("PKZ kann nur bei zeilenweiser Verarbeitung weggelassen werden")
            Return
        End If
        ' The label and wait cursor are shown and DoEvents lets them repaint before the long
        ' blocking call. The old cursor is restored afterwards.
        LblInfo.Visible = True
        Oldcursor = Cursor
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' An empty ini file name is passed from the form. Nothing as result means success.
        Retval = StarteMulti(chkUTM.Checked, cbTrennzeichen.SelectedValue, gOptPrg.FileGitter,
                             txtFileIn.Text, txtFileOut.Text, "", gOptPrg.IsMultiStep, chkWithPKZ.Checked, mTransRueck, OutputPara, gOptPrg.OffsetUTMZone)
        LblInfo.Visible = False
        Cursor = Oldcursor
        Application.DoEvents()
        If Not Retval Is Nothing Then
            ShowErrCol(Retval)
        Else
            MsgBox("Berechnung erfolgreich beendet")
        End If
    End Sub

    ''' <summary>
    ''' Points the given options at "&lt;product&gt;.ini" in the start folder and returns the errors
    ''' from loading it.
    ''' </summary>
    Private Function IniPrgOptions(ByVal rOptPrg As ClsOptPrg) As clsErrCol
        Dim mPath As String
        mPath = Application.StartupPath
        rOptPrg.Filename = mPath & "\" & Application.ProductName & SUFFIX_FILEINI
        Return rOptPrg.LoadOptions
    End Function

    Private Sub CmdFileIn_Click(sender As Object, e As EventArgs) Handles cmdFileIn.Click
        ' The "*.txt*" pattern also matches extensions that only start with txt.
        FileDiaOpen.Filter = "Punktdateien (*.txt)|*.txt*|Alle Dateien (*.*)|*.*"
        FileDiaOpen.FileName = "*.*"
        FileDiaOpen.Title = "Punktdatei auswählen"
        If FileDiaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                txtFileIn.Text = FileDiaOpen.FileName
            End If
        End If
    End Sub

    Private Sub CmdFileOut_Click(sender As Object, e As EventArgs) Handles cmdFileOut.Click
        FileDiaSave.Filter = "Ergebnisdateien (*.txt)|*.txt*|Alle Dateien (*.*)|*.*"
        FileDiaSave.FileName = "*.*"
        FileDiaSave.Title = "Ergebnisdatei auswählen"
        If FileDiaSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            If FileDiaSave.FileName <> "" Then
                txtFileOut.Text = FileDiaSave.FileName
            End If
        End If
    End Sub

    Private Sub CmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        ' Any filled single-point field selects the one-point calculation; otherwise the whole
        ' file is processed. The reset button clears these fields to return to file mode.
        If txtYBStr.Text <> "" Or txtXBStr.Text <> "" Or txtHoehe.Text <> "" Then
            StartSingle()
        Else
            StartAuswertung()
        End If
    End Sub

    Private Sub CmdShowparameter_Click(sender As Object, e As EventArgs) Handles cmdShowparameter.Click
        ShowParameter()
    End Sub

    ''' <summary>
    ''' Transforms one point from the input fields with the startup grid and shows the height
    ''' difference in a message box.
    ''' </summary>
    Private Sub StartSingle()
        Dim hp As New ClsHoetraProjekt
        Dim ErrCol As clsErrCol
        Dim mPunkt As New ClsHoetraPunkt

        hp.TransRueck = mTransRueck
        mPunkt.YStr = txtYBStr.Text
        mPunkt.XStr = txtXBStr.Text
        mPunkt.HSrcStr = txtHoehe.Text
        If IO.File.Exists(gOptPrg.FileGitter) = False Then
            MsgBox("Gitterdatei nicht gefunden: " & gOptPrg.FileGitter)
            Return
        End If

        ' BerechneSingle fills DH and HDest on mPunkt; a non-Nothing result aborts before any
        ' output.
        ErrCol = hp.BerechneSingle(gOptPrg.FileGitter, mPunkt, chkUTM.Checked)
        If Not ErrCol Is Nothing Then
            ShowErrCol(ErrCol)
            Return
        End If
        Dim mText As String

        mText = "dh: " & Format2(mPunkt.DH, "##0.000")
        ' The new height is shown only when a source height was entered; otherwise only dh is
        ' meaningful.
        If mPunkt.HSrcStr <> "" Then
            mText = mText & " HoeheNeu: " & Format2(mPunkt.HDest, "####0.000")
        End If
        MessageBox.Show(mText)
        Return
    End Sub

    ''' <summary>
    ''' Relabels the coordinate inputs for UTM east/north values or geographic latitude/longitude.
    ''' </summary>
    Private Sub AktTextSystem(ByVal IsUTM As Boolean)
        If IsUTM = True Then
            lblYB.Text = "Ostwert [m]"
            lblXB.Text = "Nordwert [m]"
        Else
            lblYB.Text = "geogr.Breite [grad]"
            lblXB.Text = "geogr.Länge [grad]"
        End If

    End Sub

    Private Sub ChkUTM_CheckedChanged(sender As Object, e As EventArgs) Handles chkUTM.CheckedChanged
        AktTextSystem(chkUTM.Checked)
    End Sub

    ''' <summary>
    ''' Fills the separator combo box with enmTrennzeichen values and their display texts, in the
    ''' order shown to the user.
    ''' </summary>
    Private Sub IniListeTrennzeichen()
        Dim LC As New ArrayList
        Dim LE As ClsValDisplay

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trSemikolon
        LE.Anzeige = ";"
        LC.Add(LE)

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trTabulator
        LE.Anzeige = "Tabulator"
        LC.Add(LE)

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trLeerzeichen
        LE.Anzeige = "Leerzeichen"
        LC.Add(LE)

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trHash
        LE.Anzeige = "#"
        LC.Add(LE)

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trAnd
        LE.Anzeige = "@"
        LC.Add(LE)

        LE = New ClsValDisplay
        LE.Wert = enmTrennzeichen.trMult
        LE.Anzeige = "*"
        LC.Add(LE)

        ' Display and value members are set before DataSource, so the bound list uses them from
        ' the start and SelectedValue matches against Wert.
        cbTrennzeichen.DisplayMember = "Anzeige"
        cbTrennzeichen.ValueMember = "Wert"
        cbTrennzeichen.DataSource = LC

    End Sub

    ''' <summary>
    ''' Shows the systems in transformation order. Backward swaps start and target names and colours
    ''' both boxes red as a warning.
    ''' </summary>
    Private Sub ChangeViewTransRueck()
        If mTransRueck = False Then
            txtSystemStart.Text = gOptPrg.NameSystem1
            txtSystemZiel.Text = gOptPrg.NameSystem2
            txtSystemStart.BackColor = Color.White
            txtSystemZiel.BackColor = Color.White
            mTransRueck = False
        Else
            txtSystemStart.Text = gOptPrg.NameSystem2
            txtSystemZiel.Text = gOptPrg.NameSystem1
            txtSystemStart.BackColor = Color.Red
            txtSystemZiel.BackColor = Color.Red
            mTransRueck = True
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Toggles the direction and refreshes the display; the next run uses the new value.
        mTransRueck = Not (mTransRueck)
        ChangeViewTransRueck()
    End Sub

    ''' <summary>
    ''' Opens the URL test dialog modally.
    ''' </summary>
    Private Sub ShowTestUrl()
        Dim frmTestUrl As New FrmTestUrl
        frmTestUrl.ShowDialog()
    End Sub

    Private Sub CmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        TestFileGitter()
    End Sub

    ''' <summary>
    ''' Reads the configured grid into a separate ClsNTV2 and shows its system names. gOptPrg and
    ''' mInfoGitter are left unchanged.
    ''' </summary>
    Private Sub TestFileGitter()
        Dim ntv As New ClsNTV2
        Dim mErrText As String

        If gOptPrg.FileGitter <> "" Then
            mErrText = ntv.IniGitter(gOptPrg.FileGitter)
            If mErrText <> "" Then
                MessageBox.Show(mErrText)
            Else
                txtSystemStart.Text = ntv.SystemStart
                txtSystemZiel.Text = ntv.SystemZiel
            End If
        Else
            MessageBox.Show("Erst Gitterdatei auswählen")
        End If


    End Sub

    ''' <summary>
    ''' Emptying all three fields makes the start button run the file transformation again.
    ''' </summary>
    Private Sub CmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        txtYBStr.Text = ""
        txtXBStr.Text = ""
        txtHoehe.Text = ""
    End Sub

    ''' <summary>
    ''' The tooltip shows the full path, which may be wider than the text box.
    ''' </summary>
    Private Sub TxtFileGitter_MouseEnter(sender As Object, e As EventArgs) Handles txtFileGitter.MouseEnter
        ToolTip1.SetToolTip(txtFileGitter, txtFileGitter.Text)
    End Sub

    Private Sub TxtFileIn_MouseEnter(sender As Object, e As EventArgs) Handles txtFileIn.MouseEnter
        ToolTip1.SetToolTip(txtFileIn, txtFileIn.Text)
    End Sub

    Private Sub TxtFileOut_MouseEnter(sender As Object, e As EventArgs) Handles txtFileOut.MouseEnter
        ToolTip1.SetToolTip(txtFileOut, txtFileOut.Text)
    End Sub

    Private Sub MenInfoPrg_Click(sender As Object, e As EventArgs) Handles menInfoPrg.Click
        Dim frmlogo As New FrmLogo
        frmlogo.ShowDialog()
    End Sub

    Private Sub MenDokuPrg_Click(sender As Object, e As EventArgs) Handles menDokuPrg.Click
        Dim mFilePath As String

        ' The manual is expected in the start folder as "<product>Dokumentation.pdf".
        mFilePath = Application.StartupPath & "\" & Application.ProductName & "Dokumentation.pdf"
        ' The handler covers errors from Shell starting explorer. The path is quoted, since it may
        ' hold spaces.
        On Error GoTo L0

        Shell("explorer """ & mFilePath & """", vbMaximizedFocus)
        ' Leaves before the label so the error message appears only when Shell fails.
        Exit Sub
L0:
        MsgBox("Datei " & mFilePath & " konnte nicht geladen werden")
        Exit Sub

    End Sub

    Private Sub MenCreateFileGitter_Click(sender As Object, e As EventArgs) Handles menCreateFileGitter.Click
        Dim FrmBkgtoNtv As New FrmBKG_2_NTV
        ' Passes the configured source format to the grid creation dialog before showing it.
        FrmBkgtoNtv.IsBKGFile = gOptPrg.IsBKGFile
        FrmBkgtoNtv.ShowDialog()
    End Sub

    Private Sub MenInfoFileGitter_Click(sender As Object, e As EventArgs) Handles menInfoFileGitter.Click
        Dim mFilePath As String
        Dim ntv2 As ClsNTV2
        Dim ErrSt As String

        FileDiaOpen.Filter = "Gitterdateien (*.gsb)|*.gsb*|Alle Dateien (*.*)|*.*"
        FileDiaOpen.FileName = SUFFIX_FILEGITTER
        FileDiaOpen.Title = "Gitterdatei (Textformat) auswählen"
        If FileDiaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                ntv2 = New ClsNTV2
                mFilePath = FileDiaOpen.FileName
                ' Any chosen grid file is read into a new instance, and the info dialog opens only
                ' when IniGitter returns no error text.
                ErrSt = ntv2.IniGitter(mFilePath)
                If ErrSt = "" Then
                    Dim frmInfo As New FrmInfoFileGitter
                    frmInfo.NTV2 = ntv2
                    frmInfo.ShowDialog()
                Else
                    MessageBox.Show(ErrSt)
                End If
            End If
        End If

    End Sub


    Private Sub MenInfoGitter_Click(sender As Object, e As EventArgs) Handles menInfoGitter.Click
        Dim frmInfo As New FrmInfoFileGitter
        ' Shows the grid loaded at startup, not the one chosen through the grid file dialog.
        frmInfo.NTV2 = mInfoGitter
        frmInfo.ShowDialog()

    End Sub

    Private Sub HOETRA2016ImWebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HOETRA2016ImWebToolStripMenuItem.Click
        ' Opens the program web page from Versionen with the default handler.
        System.Diagnostics.Process.Start(Versionen.Webseite)
    End Sub

    Private Sub AufNeueVersionPrüfenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AufNeueVersionPrüfenToolStripMenuItem.Click
        Versionen.AufNeueVersionPrüfenMenu()
    End Sub


End Class
