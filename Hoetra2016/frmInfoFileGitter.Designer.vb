<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInfoFileGitter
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
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.LblAusd_West = New System.Windows.Forms.Label()
        Me.lblGitterweite_geoL = New System.Windows.Forms.Label()
        Me.LblAusd_Nord = New System.Windows.Forms.Label()
        Me.LblGitterweite_geoB = New System.Windows.Forms.Label()
        Me.lblAusd_Sued = New System.Windows.Forms.Label()
        Me.lblAusd_Ost = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSystemZiel = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSystemStart = New System.Windows.Forms.TextBox()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.LblAusd_West)
        Me.grpInfo.Controls.Add(Me.lblGitterweite_geoL)
        Me.grpInfo.Controls.Add(Me.LblAusd_Nord)
        Me.grpInfo.Controls.Add(Me.LblGitterweite_geoB)
        Me.grpInfo.Controls.Add(Me.lblAusd_Sued)
        Me.grpInfo.Controls.Add(Me.lblAusd_Ost)
        Me.grpInfo.Location = New System.Drawing.Point(19, 66)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(481, 173)
        Me.grpInfo.TabIndex = 24
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Ausdehnung und Intervalle"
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
        'lblGitterweite_geoL
        '
        Me.lblGitterweite_geoL.AutoSize = True
        Me.lblGitterweite_geoL.Location = New System.Drawing.Point(268, 139)
        Me.lblGitterweite_geoL.Name = "lblGitterweite_geoL"
        Me.lblGitterweite_geoL.Size = New System.Drawing.Size(90, 13)
        Me.lblGitterweite_geoL.TabIndex = 22
        Me.lblGitterweite_geoL.Text = "Gitterweite Breite:"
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
        'LblGitterweite_geoB
        '
        Me.LblGitterweite_geoB.AutoSize = True
        Me.LblGitterweite_geoB.Location = New System.Drawing.Point(88, 139)
        Me.LblGitterweite_geoB.Name = "LblGitterweite_geoB"
        Me.LblGitterweite_geoB.Size = New System.Drawing.Size(90, 13)
        Me.LblGitterweite_geoB.TabIndex = 21
        Me.LblGitterweite_geoB.Text = "Gitterweite Breite:"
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
        'lblAusd_Ost
        '
        Me.lblAusd_Ost.AutoSize = True
        Me.lblAusd_Ost.Location = New System.Drawing.Point(317, 60)
        Me.lblAusd_Ost.Name = "lblAusd_Ost"
        Me.lblAusd_Ost.Size = New System.Drawing.Size(26, 13)
        Me.lblAusd_Ost.TabIndex = 20
        Me.lblAusd_Ost.Text = "Ost:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(226, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Zielsystem:"
        '
        'txtSystemZiel
        '
        Me.txtSystemZiel.Location = New System.Drawing.Point(292, 23)
        Me.txtSystemZiel.Name = "txtSystemZiel"
        Me.txtSystemZiel.ReadOnly = True
        Me.txtSystemZiel.Size = New System.Drawing.Size(106, 20)
        Me.txtSystemZiel.TabIndex = 46
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Startsystem:"
        '
        'txtSystemStart
        '
        Me.txtSystemStart.Location = New System.Drawing.Point(84, 23)
        Me.txtSystemStart.Name = "txtSystemStart"
        Me.txtSystemStart.ReadOnly = True
        Me.txtSystemStart.Size = New System.Drawing.Size(106, 20)
        Me.txtSystemStart.TabIndex = 44
        '
        'frmInfoFileGitter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 259)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSystemZiel)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSystemStart)
        Me.Controls.Add(Me.grpInfo)
        Me.Name = "frmInfoFileGitter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gitterinformationen"
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LblAusd_West As System.Windows.Forms.Label
    Friend WithEvents lblGitterweite_geoL As System.Windows.Forms.Label
    Friend WithEvents LblAusd_Nord As System.Windows.Forms.Label
    Friend WithEvents LblGitterweite_geoB As System.Windows.Forms.Label
    Friend WithEvents lblAusd_Sued As System.Windows.Forms.Label
    Friend WithEvents lblAusd_Ost As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSystemZiel As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSystemStart As System.Windows.Forms.TextBox
End Class
