<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBKG_2_NTV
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBKG_2_NTV))
        Me.txtBKGein = New System.Windows.Forms.TextBox()
        Me.txtNTVaus = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.prgGitter = New System.Windows.Forms.ProgressBar()
        Me.cmdBKGein = New System.Windows.Forms.Button()
        Me.cmdNTVaus = New System.Windows.Forms.Button()
        Me.FileDiaSave = New System.Windows.Forms.SaveFileDialog()
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.LblAusd_Nord = New System.Windows.Forms.Label()
        Me.lblAusd_Sued = New System.Windows.Forms.Label()
        Me.LblAusd_West = New System.Windows.Forms.Label()
        Me.lblAusd_Ost = New System.Windows.Forms.Label()
        Me.LblGitterweite_geoB = New System.Windows.Forms.Label()
        Me.lblGitterweite_geoL = New System.Windows.Forms.Label()
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.grpTest = New System.Windows.Forms.GroupBox()
        Me.LblFehler = New System.Windows.Forms.Label()
        Me.lblAusgabe = New System.Windows.Forms.Label()
        Me.LblEingabe = New System.Windows.Forms.Label()
        Me.cmdUmrechnen = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGeoL = New System.Windows.Forms.TextBox()
        Me.txtGeoB = New System.Windows.Forms.TextBox()
        Me.txtSystemStart = New System.Windows.Forms.TextBox()
        Me.txtSystemZiel = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LkLblInfo = New System.Windows.Forms.LinkLabel()
        Me.chkModFile = New System.Windows.Forms.CheckBox()
        Me.grpInfo.SuspendLayout()
        Me.grpTest.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBKGein
        '
        Me.txtBKGein.Location = New System.Drawing.Point(12, 96)
        Me.txtBKGein.Name = "txtBKGein"
        Me.txtBKGein.Size = New System.Drawing.Size(459, 20)
        Me.txtBKGein.TabIndex = 0
        '
        'txtNTVaus
        '
        Me.txtNTVaus.Location = New System.Drawing.Point(12, 148)
        Me.txtNTVaus.Name = "txtNTVaus"
        Me.txtNTVaus.Size = New System.Drawing.Size(459, 20)
        Me.txtNTVaus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Eingabedatei (Textformat):"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Ausgabedatei (mod. NTv2-Binär-Format)"
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(416, 189)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(75, 23)
        Me.cmdStart.TabIndex = 4
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Location = New System.Drawing.Point(335, 189)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbruch.TabIndex = 5
        Me.cmdAbbruch.Text = "Abbruch"
        Me.cmdAbbruch.UseVisualStyleBackColor = True
        '
        'prgGitter
        '
        Me.prgGitter.Location = New System.Drawing.Point(12, 189)
        Me.prgGitter.Name = "prgGitter"
        Me.prgGitter.Size = New System.Drawing.Size(296, 23)
        Me.prgGitter.TabIndex = 6
        '
        'cmdBKGein
        '
        Me.cmdBKGein.Image = CType(resources.GetObject("cmdBKGein.Image"), System.Drawing.Image)
        Me.cmdBKGein.Location = New System.Drawing.Point(471, 96)
        Me.cmdBKGein.Name = "cmdBKGein"
        Me.cmdBKGein.Size = New System.Drawing.Size(20, 20)
        Me.cmdBKGein.TabIndex = 15
        '
        'cmdNTVaus
        '
        Me.cmdNTVaus.Image = CType(resources.GetObject("cmdNTVaus.Image"), System.Drawing.Image)
        Me.cmdNTVaus.Location = New System.Drawing.Point(471, 148)
        Me.cmdNTVaus.Name = "cmdNTVaus"
        Me.cmdNTVaus.Size = New System.Drawing.Size(20, 20)
        Me.cmdNTVaus.TabIndex = 16
        '
        'LblAusd_Nord
        '
        Me.LblAusd_Nord.AutoSize = True
        Me.LblAusd_Nord.Location = New System.Drawing.Point(223, 37)
        Me.LblAusd_Nord.Name = "LblAusd_Nord"
        Me.LblAusd_Nord.Size = New System.Drawing.Size(33, 13)
        Me.LblAusd_Nord.TabIndex = 17
        Me.LblAusd_Nord.Text = "Nord:"
        '
        'lblAusd_Sued
        '
        Me.lblAusd_Sued.AutoSize = True
        Me.lblAusd_Sued.Location = New System.Drawing.Point(223, 81)
        Me.lblAusd_Sued.Name = "lblAusd_Sued"
        Me.lblAusd_Sued.Size = New System.Drawing.Size(29, 13)
        Me.lblAusd_Sued.TabIndex = 18
        Me.lblAusd_Sued.Text = "Süd:"
        '
        'LblAusd_West
        '
        Me.LblAusd_West.AutoSize = True
        Me.LblAusd_West.Location = New System.Drawing.Point(107, 60)
        Me.LblAusd_West.Name = "LblAusd_West"
        Me.LblAusd_West.Size = New System.Drawing.Size(35, 13)
        Me.LblAusd_West.TabIndex = 19
        Me.LblAusd_West.Text = "West:"
        '
        'lblAusd_Ost
        '
        Me.lblAusd_Ost.AutoSize = True
        Me.lblAusd_Ost.Location = New System.Drawing.Point(317, 60)
        Me.lblAusd_Ost.Name = "lblAusd_Ost"
        Me.lblAusd_Ost.Size = New System.Drawing.Size(26, 13)
        Me.lblAusd_Ost.TabIndex = 20
        Me.lblAusd_Ost.Text = "Ost:"
        '
        'LblGitterweite_geoB
        '
        Me.LblGitterweite_geoB.AutoSize = True
        Me.LblGitterweite_geoB.Location = New System.Drawing.Point(88, 139)
        Me.LblGitterweite_geoB.Name = "LblGitterweite_geoB"
        Me.LblGitterweite_geoB.Size = New System.Drawing.Size(90, 13)
        Me.LblGitterweite_geoB.TabIndex = 21
        Me.LblGitterweite_geoB.Text = "Gitterweite Breite:"
        '
        'lblGitterweite_geoL
        '
        Me.lblGitterweite_geoL.AutoSize = True
        Me.lblGitterweite_geoL.Location = New System.Drawing.Point(268, 139)
        Me.lblGitterweite_geoL.Name = "lblGitterweite_geoL"
        Me.lblGitterweite_geoL.Size = New System.Drawing.Size(90, 13)
        Me.lblGitterweite_geoL.TabIndex = 22
        Me.lblGitterweite_geoL.Text = "Gitterweite Breite:"
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.LblAusd_West)
        Me.grpInfo.Controls.Add(Me.lblGitterweite_geoL)
        Me.grpInfo.Controls.Add(Me.LblAusd_Nord)
        Me.grpInfo.Controls.Add(Me.LblGitterweite_geoB)
        Me.grpInfo.Controls.Add(Me.lblAusd_Sued)
        Me.grpInfo.Controls.Add(Me.lblAusd_Ost)
        Me.grpInfo.Location = New System.Drawing.Point(8, 235)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(481, 173)
        Me.grpInfo.TabIndex = 23
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Ausdehnung und Intervalle"
        '
        'grpTest
        '
        Me.grpTest.Controls.Add(Me.LblFehler)
        Me.grpTest.Controls.Add(Me.lblAusgabe)
        Me.grpTest.Controls.Add(Me.LblEingabe)
        Me.grpTest.Controls.Add(Me.cmdUmrechnen)
        Me.grpTest.Controls.Add(Me.Label4)
        Me.grpTest.Controls.Add(Me.Label3)
        Me.grpTest.Controls.Add(Me.txtGeoL)
        Me.grpTest.Controls.Add(Me.txtGeoB)
        Me.grpTest.Location = New System.Drawing.Point(8, 414)
        Me.grpTest.Name = "grpTest"
        Me.grpTest.Size = New System.Drawing.Size(481, 175)
        Me.grpTest.TabIndex = 24
        Me.grpTest.TabStop = False
        Me.grpTest.Text = "Test"
        '
        'LblFehler
        '
        Me.LblFehler.AutoSize = True
        Me.LblFehler.Location = New System.Drawing.Point(87, 137)
        Me.LblFehler.Name = "LblFehler"
        Me.LblFehler.Size = New System.Drawing.Size(81, 13)
        Me.LblFehler.TabIndex = 25
        Me.LblFehler.Text = "Fehlerkennung:"
        '
        'lblAusgabe
        '
        Me.lblAusgabe.AutoSize = True
        Me.lblAusgabe.Location = New System.Drawing.Point(87, 106)
        Me.lblAusgabe.Name = "lblAusgabe"
        Me.lblAusgabe.Size = New System.Drawing.Size(95, 13)
        Me.lblAusgabe.TabIndex = 24
        Me.lblAusgabe.Text = "aus Ausgabedatei:"
        '
        'LblEingabe
        '
        Me.LblEingabe.AutoSize = True
        Me.LblEingabe.Location = New System.Drawing.Point(87, 78)
        Me.LblEingabe.Name = "LblEingabe"
        Me.LblEingabe.Size = New System.Drawing.Size(92, 13)
        Me.LblEingabe.TabIndex = 23
        Me.LblEingabe.Text = "aus Eingabedatei:"
        '
        'cmdUmrechnen
        '
        Me.cmdUmrechnen.Enabled = False
        Me.cmdUmrechnen.Location = New System.Drawing.Point(399, 38)
        Me.cmdUmrechnen.Name = "cmdUmrechnen"
        Me.cmdUmrechnen.Size = New System.Drawing.Size(75, 23)
        Me.cmdUmrechnen.TabIndex = 22
        Me.cmdUmrechnen.Text = "Umrechnen"
        Me.cmdUmrechnen.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(204, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "geogr. Länge:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "geogr. Breite:"
        '
        'txtGeoL
        '
        Me.txtGeoL.Location = New System.Drawing.Point(283, 38)
        Me.txtGeoL.Name = "txtGeoL"
        Me.txtGeoL.Size = New System.Drawing.Size(100, 20)
        Me.txtGeoL.TabIndex = 1
        '
        'txtGeoB
        '
        Me.txtGeoB.Location = New System.Drawing.Point(90, 38)
        Me.txtGeoB.Name = "txtGeoB"
        Me.txtGeoB.Size = New System.Drawing.Size(88, 20)
        Me.txtGeoB.TabIndex = 0
        '
        'txtSystemStart
        '
        Me.txtSystemStart.Location = New System.Drawing.Point(126, 35)
        Me.txtSystemStart.MaxLength = 8
        Me.txtSystemStart.Name = "txtSystemStart"
        Me.txtSystemStart.Size = New System.Drawing.Size(70, 20)
        Me.txtSystemStart.TabIndex = 25
        Me.txtSystemStart.Text = "DHHN92"
        '
        'txtSystemZiel
        '
        Me.txtSystemZiel.Location = New System.Drawing.Point(285, 35)
        Me.txtSystemZiel.MaxLength = 8
        Me.txtSystemZiel.Name = "txtSystemZiel"
        Me.txtSystemZiel.Size = New System.Drawing.Size(70, 20)
        Me.txtSystemZiel.TabIndex = 26
        Me.txtSystemZiel.Text = "DHHN2016"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(123, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Startsystem:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(282, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Zielsystem:"
        '
        'LkLblInfo
        '
        Me.LkLblInfo.AutoSize = True
        Me.LkLblInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LkLblInfo.Location = New System.Drawing.Point(0, 220)
        Me.LkLblInfo.Name = "LkLblInfo"
        Me.LkLblInfo.Size = New System.Drawing.Size(98, 13)
        Me.LkLblInfo.TabIndex = 30
        Me.LkLblInfo.TabStop = True
        Me.LkLblInfo.Text = "Mehr Informationen"
        '
        'chkModFile
        '
        Me.chkModFile.AutoSize = True
        Me.chkModFile.Checked = True
        Me.chkModFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkModFile.Location = New System.Drawing.Point(388, 74)
        Me.chkModFile.Name = "chkModFile"
        Me.chkModFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkModFile.Size = New System.Drawing.Size(83, 17)
        Me.chkModFile.TabIndex = 32
        Me.chkModFile.Text = "BKG-Format"
        Me.chkModFile.UseVisualStyleBackColor = True
        '
        'frmBKG_2_NTV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 233)
        Me.Controls.Add(Me.chkModFile)
        Me.Controls.Add(Me.LkLblInfo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSystemZiel)
        Me.Controls.Add(Me.txtSystemStart)
        Me.Controls.Add(Me.grpTest)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.cmdNTVaus)
        Me.Controls.Add(Me.cmdBKGein)
        Me.Controls.Add(Me.prgGitter)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNTVaus)
        Me.Controls.Add(Me.txtBKGein)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmBKG_2_NTV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Erzeugung einer binären Gitterdatei"
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.grpTest.ResumeLayout(False)
        Me.grpTest.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtBKGein As TextBox
    Friend WithEvents txtNTVaus As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdStart As Button
    Friend WithEvents cmdAbbruch As Button
    Friend WithEvents prgGitter As ProgressBar
    Friend WithEvents cmdBKGein As Button
    Friend WithEvents cmdNTVaus As Button
    Friend WithEvents FileDiaSave As SaveFileDialog
    Friend WithEvents FileDiaOpen As OpenFileDialog
    Friend WithEvents LblAusd_Nord As Label
    Friend WithEvents lblAusd_Sued As Label
    Friend WithEvents LblAusd_West As Label
    Friend WithEvents lblAusd_Ost As Label
    Friend WithEvents LblGitterweite_geoB As Label
    Friend WithEvents lblGitterweite_geoL As Label
    Friend WithEvents grpInfo As GroupBox
    Friend WithEvents grpTest As GroupBox
    Friend WithEvents txtGeoL As TextBox
    Friend WithEvents txtGeoB As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LblFehler As Label
    Friend WithEvents lblAusgabe As Label
    Friend WithEvents LblEingabe As Label
    Friend WithEvents cmdUmrechnen As System.Windows.Forms.Button
    Friend WithEvents txtSystemStart As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemZiel As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LkLblInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents chkModFile As CheckBox
End Class
