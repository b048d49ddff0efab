<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogo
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
        Me.lblProgramm = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblInfoMain = New System.Windows.Forms.Label()
        Me.lblBetreiber = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProgramm
        '
        Me.lblProgramm.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblProgramm.Location = New System.Drawing.Point(16, 16)
        Me.lblProgramm.Name = "lblProgramm"
        Me.lblProgramm.Size = New System.Drawing.Size(420, 24)
        Me.lblProgramm.TabIndex = 0
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(16, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(420, 20)
        Me.lblVersion.TabIndex = 1
        '
        'lblInfoMain
        '
        Me.lblInfoMain.Location = New System.Drawing.Point(16, 76)
        Me.lblInfoMain.Name = "lblInfoMain"
        Me.lblInfoMain.Size = New System.Drawing.Size(420, 48)
        Me.lblInfoMain.TabIndex = 2
        '
        'lblBetreiber
        '
        Me.lblBetreiber.Location = New System.Drawing.Point(16, 132)
        Me.lblBetreiber.Name = "lblBetreiber"
        Me.lblBetreiber.Size = New System.Drawing.Size(420, 48)
        Me.lblBetreiber.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(336, 188)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'FrmLogo
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 225)
        Me.Controls.Add(Me.lblProgramm)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblInfoMain)
        Me.Controls.Add(Me.lblBetreiber)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProgramm As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblBetreiber As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
