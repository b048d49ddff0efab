<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.txtFileIn = New System.Windows.Forms.TextBox()
        Me.txtFileOut = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFileGitter = New System.Windows.Forms.TextBox()
        Me.cmdFileIn = New System.Windows.Forms.Button()
        Me.cmdFileOut = New System.Windows.Forms.Button()
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.FileDiaSave = New System.Windows.Forms.SaveFileDialog()
        Me.cmdShowparameter = New System.Windows.Forms.Button()
        Me.chkUTM = New System.Windows.Forms.CheckBox()
        Me.txtYBStr = New System.Windows.Forms.TextBox()
        Me.txtXBStr = New System.Windows.Forms.TextBox()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.txtHoehe = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblYB = New System.Windows.Forms.Label()
        Me.lblXB = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSystemStart = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSystemZiel = New System.Windows.Forms.TextBox()
        Me.chkWithPKZ = New System.Windows.Forms.CheckBox()
        Me.LblInfo = New System.Windows.Forms.Label()
        Me.cbTrennzeichen = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkHeader = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menInfoGitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menExtras = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCreateFileGitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menInfoFileGitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menFrage = New System.Windows.Forms.ToolStripMenuItem()
        Me.menInfoPrg = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDokuPrg = New System.Windows.Forms.ToolStripMenuItem()
        Me.HOETRA2016ImWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AufNeueVersionPrüfenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(146, 378)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(100, 23)
        Me.cmdStart.TabIndex = 0
        Me.cmdStart.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.cmdStart, "Berechnungsstart für Einzelpunkt oder Punktliste")
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'txtFileIn
        '
        Me.txtFileIn.Location = New System.Drawing.Point(5, 281)
        Me.txtFileIn.Name = "txtFileIn"
        Me.txtFileIn.Size = New System.Drawing.Size(356, 20)
        Me.txtFileIn.TabIndex = 1
        '
        'txtFileOut
        '
        Me.txtFileOut.Location = New System.Drawing.Point(5, 332)
        Me.txtFileOut.Name = "txtFileOut"
        Me.txtFileOut.Size = New System.Drawing.Size(356, 20)
        Me.txtFileOut.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 262)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Eingabedatei"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 313)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Ergebnisdatei"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 213)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Gitterdatei"
        '
        'txtFileGitter
        '
        Me.txtFileGitter.Location = New System.Drawing.Point(5, 232)
        Me.txtFileGitter.Name = "txtFileGitter"
        Me.txtFileGitter.ReadOnly = True
        Me.txtFileGitter.Size = New System.Drawing.Size(356, 20)
        Me.txtFileGitter.TabIndex = 5
        '
        'cmdFileIn
        '
        Me.cmdFileIn.Image = CType(resources.GetObject("cmdFileIn.Image"), System.Drawing.Image)
        Me.cmdFileIn.Location = New System.Drawing.Point(363, 281)
        Me.cmdFileIn.Name = "cmdFileIn"
        Me.cmdFileIn.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileIn.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.cmdFileIn, "Eingabedatei auswählen")
        Me.cmdFileIn.UseCompatibleTextRendering = True
        Me.cmdFileIn.UseVisualStyleBackColor = True
        '
        'cmdFileOut
        '
        Me.cmdFileOut.Image = CType(resources.GetObject("cmdFileOut.Image"), System.Drawing.Image)
        Me.cmdFileOut.Location = New System.Drawing.Point(363, 332)
        Me.cmdFileOut.Name = "cmdFileOut"
        Me.cmdFileOut.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileOut.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.cmdFileOut, "Ergebnisdatei auswählen")
        Me.cmdFileOut.UseCompatibleTextRendering = True
        Me.cmdFileOut.UseVisualStyleBackColor = True
        '
        'FileDiaOpen
        '
        Me.FileDiaOpen.FileName = "Datei auswählen"
        '
        'cmdShowparameter
        '
        Me.cmdShowparameter.Location = New System.Drawing.Point(5, 378)
        Me.cmdShowparameter.Name = "cmdShowparameter"
        Me.cmdShowparameter.Size = New System.Drawing.Size(100, 23)
        Me.cmdShowparameter.TabIndex = 28
        Me.cmdShowparameter.Text = "Aufrufparameter"
        Me.cmdShowparameter.UseVisualStyleBackColor = True
        Me.cmdShowparameter.Visible = False
        '
        'chkUTM
        '
        Me.chkUTM.AutoSize = True
        Me.chkUTM.Checked = True
        Me.chkUTM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUTM.Location = New System.Drawing.Point(6, 179)
        Me.chkUTM.Name = "chkUTM"
        Me.chkUTM.Size = New System.Drawing.Size(50, 17)
        Me.chkUTM.TabIndex = 29
        Me.chkUTM.Text = "UTM"
        Me.ToolTip1.SetToolTip(Me.chkUTM, "UTM oder geogr.")
        Me.chkUTM.UseVisualStyleBackColor = True
        '
        'txtYBStr
        '
        Me.txtYBStr.Location = New System.Drawing.Point(5, 435)
        Me.txtYBStr.Name = "txtYBStr"
        Me.txtYBStr.Size = New System.Drawing.Size(100, 20)
        Me.txtYBStr.TabIndex = 30
        '
        'txtXBStr
        '
        Me.txtXBStr.Location = New System.Drawing.Point(113, 435)
        Me.txtXBStr.Name = "txtXBStr"
        Me.txtXBStr.Size = New System.Drawing.Size(100, 20)
        Me.txtXBStr.TabIndex = 31
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(287, 432)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(100, 23)
        Me.cmdReset.TabIndex = 32
        Me.cmdReset.Text = "Löschen"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Angaben zu Einzelpunkt löschen")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'txtHoehe
        '
        Me.txtHoehe.Location = New System.Drawing.Point(224, 435)
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.Size = New System.Drawing.Size(44, 20)
        Me.txtHoehe.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(224, 418)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Höhe"
        '
        'lblYB
        '
        Me.lblYB.AutoSize = True
        Me.lblYB.Location = New System.Drawing.Point(5, 418)
        Me.lblYB.Name = "lblYB"
        Me.lblYB.Size = New System.Drawing.Size(43, 13)
        Me.lblYB.TabIndex = 36
        Me.lblYB.Text = "Ostwert"
        '
        'lblXB
        '
        Me.lblXB.AutoSize = True
        Me.lblXB.Location = New System.Drawing.Point(113, 418)
        Me.lblXB.Name = "lblXB"
        Me.lblXB.Size = New System.Drawing.Size(50, 13)
        Me.lblXB.TabIndex = 37
        Me.lblXB.Text = "Nordwert"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(112, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(179, 20)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Höhentransformation"
        '
        'txtSystemStart
        '
        Me.txtSystemStart.Location = New System.Drawing.Point(73, 120)
        Me.txtSystemStart.Name = "txtSystemStart"
        Me.txtSystemStart.ReadOnly = True
        Me.txtSystemStart.Size = New System.Drawing.Size(106, 20)
        Me.txtSystemStart.TabIndex = 40
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Startsystem:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(215, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Zielsystem:"
        '
        'txtSystemZiel
        '
        Me.txtSystemZiel.Location = New System.Drawing.Point(281, 120)
        Me.txtSystemZiel.Name = "txtSystemZiel"
        Me.txtSystemZiel.ReadOnly = True
        Me.txtSystemZiel.Size = New System.Drawing.Size(106, 20)
        Me.txtSystemZiel.TabIndex = 42
        '
        'chkWithPKZ
        '
        Me.chkWithPKZ.AutoSize = True
        Me.chkWithPKZ.Checked = True
        Me.chkWithPKZ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWithPKZ.Location = New System.Drawing.Point(73, 180)
        Me.chkWithPKZ.Name = "chkWithPKZ"
        Me.chkWithPKZ.Size = New System.Drawing.Size(66, 17)
        Me.chkWithPKZ.TabIndex = 44
        Me.chkWithPKZ.Text = " mit PKZ"
        Me.ToolTip1.SetToolTip(Me.chkWithPKZ, "Eingabedatei mit oder ohne PKZ")
        Me.chkWithPKZ.UseVisualStyleBackColor = True
        '
        'LblInfo
        '
        Me.LblInfo.AutoSize = True
        Me.LblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo.ForeColor = System.Drawing.Color.Red
        Me.LblInfo.Location = New System.Drawing.Point(112, 143)
        Me.LblInfo.Name = "LblInfo"
        Me.LblInfo.Size = New System.Drawing.Size(178, 20)
        Me.LblInfo.TabIndex = 45
        Me.LblInfo.Text = "Berechnung in Arbeit"
        Me.LblInfo.Visible = False
        '
        'cbTrennzeichen
        '
        Me.cbTrennzeichen.FormattingEnabled = True
        Me.cbTrennzeichen.Location = New System.Drawing.Point(315, 178)
        Me.cbTrennzeichen.Name = "cbTrennzeichen"
        Me.cbTrennzeichen.Size = New System.Drawing.Size(72, 21)
        Me.cbTrennzeichen.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.cbTrennzeichen, "Spaltentrennzeichen auswählen")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(312, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Spaltentrenner"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(113, 77)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(156, 13)
        Me.LinkLabel1.TabIndex = 51
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Transformationsrichtung ändern"
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(287, 378)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(100, 23)
        Me.cmdTest.TabIndex = 52
        Me.cmdTest.Text = "Test"
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Location = New System.Drawing.Point(146, 180)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(111, 17)
        Me.chkHeader.TabIndex = 53
        Me.chkHeader.Text = "Header ausgeben"
        Me.ToolTip1.SetToolTip(Me.chkHeader, "Ergebnisdatei um Grundeinstellungen ergänzen")
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menInfo, Me.menExtras, Me.menFrage})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(399, 24)
        Me.MenuStrip1.TabIndex = 54
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menInfo
        '
        Me.menInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menInfoGitter})
        Me.menInfo.Name = "menInfo"
        Me.menInfo.Size = New System.Drawing.Size(40, 20)
        Me.menInfo.Text = "Info"
        '
        'menInfoGitter
        '
        Me.menInfoGitter.Name = "menInfoGitter"
        Me.menInfoGitter.Size = New System.Drawing.Size(179, 22)
        Me.menInfoGitter.Text = "Gitterinformationen"
        '
        'menExtras
        '
        Me.menExtras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menCreateFileGitter, Me.menInfoFileGitter})
        Me.menExtras.Name = "menExtras"
        Me.menExtras.Size = New System.Drawing.Size(49, 20)
        Me.menExtras.Text = "Extras"
        '
        'menCreateFileGitter
        '
        Me.menCreateFileGitter.Name = "menCreateFileGitter"
        Me.menCreateFileGitter.Size = New System.Drawing.Size(295, 22)
        Me.menCreateFileGitter.Text = "Erzeugung einer binären Gitterdatei"
        '
        'menInfoFileGitter
        '
        Me.menInfoFileGitter.Name = "menInfoFileGitter"
        Me.menInfoFileGitter.Size = New System.Drawing.Size(295, 22)
        Me.menInfoFileGitter.Text = "Informationen zu einer binären Gitterdatei"
        '
        'menFrage
        '
        Me.menFrage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menInfoPrg, Me.menDokuPrg, Me.HOETRA2016ImWebToolStripMenuItem, Me.AufNeueVersionPrüfenToolStripMenuItem})
        Me.menFrage.Name = "menFrage"
        Me.menFrage.Size = New System.Drawing.Size(24, 20)
        Me.menFrage.Text = "?"
        '
        'menInfoPrg
        '
        Me.menInfoPrg.Name = "menInfoPrg"
        Me.menInfoPrg.Size = New System.Drawing.Size(213, 22)
        Me.menInfoPrg.Text = "Info"
        '
        'menDokuPrg
        '
        Me.menDokuPrg.Name = "menDokuPrg"
        Me.menDokuPrg.Size = New System.Drawing.Size(213, 22)
        Me.menDokuPrg.Text = "Programmdokumentation"
        '
        'HOETRA2016ImWebToolStripMenuItem
        '
        Me.HOETRA2016ImWebToolStripMenuItem.Image = My.Resources.Resources.InternetDocument
        Me.HOETRA2016ImWebToolStripMenuItem.Name = "HOETRA2016ImWebToolStripMenuItem"
        Me.HOETRA2016ImWebToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.HOETRA2016ImWebToolStripMenuItem.Text = "HOETRA2016 im Web"
        '
        'AufNeueVersionPrüfenToolStripMenuItem
        '
        Me.AufNeueVersionPrüfenToolStripMenuItem.Image = My.Resources.Resources.Update
        Me.AufNeueVersionPrüfenToolStripMenuItem.Name = "AufNeueVersionPrüfenToolStripMenuItem"
        Me.AufNeueVersionPrüfenToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AufNeueVersionPrüfenToolStripMenuItem.Text = "Auf neue Version prüfen"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 501)
        Me.Controls.Add(Me.chkHeader)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbTrennzeichen)
        Me.Controls.Add(Me.LblInfo)
        Me.Controls.Add(Me.chkWithPKZ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSystemZiel)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSystemStart)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblXB)
        Me.Controls.Add(Me.lblYB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtHoehe)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.txtXBStr)
        Me.Controls.Add(Me.txtYBStr)
        Me.Controls.Add(Me.chkUTM)
        Me.Controls.Add(Me.cmdShowparameter)
        Me.Controls.Add(Me.cmdFileOut)
        Me.Controls.Add(Me.cmdFileIn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFileGitter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFileOut)
        Me.Controls.Add(Me.txtFileIn)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMain"
        Me.Text = "HOETRA2016"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents txtFileIn As System.Windows.Forms.TextBox
    Friend WithEvents txtFileOut As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFileGitter As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileIn As System.Windows.Forms.Button
    Friend WithEvents cmdFileOut As System.Windows.Forms.Button
    Friend WithEvents FileDiaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FileDiaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdShowparameter As Button
    Friend WithEvents chkUTM As CheckBox
    Friend WithEvents txtYBStr As TextBox
    Friend WithEvents txtXBStr As TextBox
    Friend WithEvents cmdReset As Button
    Friend WithEvents txtHoehe As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblYB As Label
    Friend WithEvents lblXB As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSystemStart As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSystemZiel As TextBox
    Friend WithEvents chkWithPKZ As CheckBox
    Friend WithEvents LblInfo As Label
    Friend WithEvents cbTrennzeichen As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents cmdTest As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkHeader As CheckBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents menFrage As ToolStripMenuItem
    Friend WithEvents menDokuPrg As ToolStripMenuItem
    Friend WithEvents menInfoPrg As ToolStripMenuItem
    Friend WithEvents menExtras As ToolStripMenuItem
    Friend WithEvents menCreateFileGitter As ToolStripMenuItem
    Friend WithEvents menInfoFileGitter As ToolStripMenuItem
    Friend WithEvents menInfo As ToolStripMenuItem
    Friend WithEvents menInfoGitter As ToolStripMenuItem
    Friend WithEvents HOETRA2016ImWebToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AufNeueVersionPrüfenToolStripMenuItem As ToolStripMenuItem
End Class
