''' <summary>
''' Info-Box des Programms: Name, Versionen und die Texte aus der Initialisierungsdatei.
''' </summary>
Public Class FrmLogo

    Private Sub FrmLogo_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblProgramm.Text = Application.ProductName
        lblVersion.Text = Versionen.Versionsinfo
        lblInfoMain.Text = gOptPrg.InfoMain
        lblBetreiber.Text = gOptPrg.NameBetreiber
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
