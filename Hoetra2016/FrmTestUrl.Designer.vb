<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTestUrl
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
        Me.WebBrows = New System.Windows.Forms.WebBrowser()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.txtFilePunkte = New System.Windows.Forms.TextBox()
        Me.cmdFilePunkte = New System.Windows.Forms.Button()
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.chkBrowser = New System.Windows.Forms.CheckBox()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebBrows
        '
        Me.WebBrows.Location = New System.Drawing.Point(9, 132)
        Me.WebBrows.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrows.Name = "WebBrows"
        Me.WebBrows.Size = New System.Drawing.Size(779, 173)
        Me.WebBrows.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(507, 75)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Start"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(12, 29)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(518, 20)
        Me.txtUrl.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(601, 75)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Karte"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Pic1
        '
        Me.Pic1.Location = New System.Drawing.Point(12, 322)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(525, 293)
        Me.Pic1.TabIndex = 8
        Me.Pic1.TabStop = False
        '
        'txtFilePunkte
        '
        Me.txtFilePunkte.Location = New System.Drawing.Point(12, 77)
        Me.txtFilePunkte.Name = "txtFilePunkte"
        Me.txtFilePunkte.Size = New System.Drawing.Size(422, 20)
        Me.txtFilePunkte.TabIndex = 9
        '
        'cmdFilePunkte
        '
        Me.cmdFilePunkte.Location = New System.Drawing.Point(440, 77)
        Me.cmdFilePunkte.Name = "cmdFilePunkte"
        Me.cmdFilePunkte.Size = New System.Drawing.Size(25, 23)
        Me.cmdFilePunkte.TabIndex = 10
        Me.cmdFilePunkte.Text = "..."
        Me.cmdFilePunkte.UseVisualStyleBackColor = True
        '
        'FileDiaOpen
        '
        Me.FileDiaOpen.FileName = "Datei auswählen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "URL"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Punktdatei"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(691, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "Clear"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtResult
        '
        Me.txtResult.Location = New System.Drawing.Point(9, 635)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(757, 196)
        Me.txtResult.TabIndex = 14
        '
        'chkBrowser
        '
        Me.chkBrowser.AutoSize = True
        Me.chkBrowser.Location = New System.Drawing.Point(507, 56)
        Me.chkBrowser.Name = "chkBrowser"
        Me.chkBrowser.Size = New System.Drawing.Size(111, 17)
        Me.chkBrowser.TabIndex = 15
        Me.chkBrowser.Text = "über WebBrowser"
        Me.chkBrowser.UseVisualStyleBackColor = True
        '
        'frmTestUrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1071, 818)
        Me.Controls.Add(Me.chkBrowser)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdFilePunkte)
        Me.Controls.Add(Me.txtFilePunkte)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtUrl)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.WebBrows)
        Me.Name = "frmTestUrl"
        Me.Text = "frmTestUrl"
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrows As System.Windows.Forms.WebBrowser
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtFilePunkte As System.Windows.Forms.TextBox
    Friend WithEvents cmdFilePunkte As System.Windows.Forms.Button
    Friend WithEvents FileDiaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents chkBrowser As System.Windows.Forms.CheckBox
End Class
