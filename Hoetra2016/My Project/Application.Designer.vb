Namespace My

    ''' <summary>
    ''' The VB application framework starts the program with FrmMain as its main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Hoetra2016.FrmMain
        End Sub
    End Class
End Namespace
