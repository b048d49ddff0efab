Imports Hoetra2016Dll

''' <summary>
''' Rechnet eine Punktdatei (UTM, Trennzeichen ";") mit der Hoetra2016Dll, schreibt die Ergebnisse
''' und gibt das Protokoll aus.
''' Aufruf: Hoetra2016DllBeispiel Gitterdatei Punktdatei Ergebnisdatei Protokolldatei Druckmodus
''' (Druckmodus 0 Drucker, 1 Vorschau, 2 Datei)
''' </summary>
Module Beispiel

    Sub Main(Args As String())
        Dim Projekt As New ClsHoetraProjekt
        Dim ErrCol As FB712EngToolsLib.clsErrCol = Projekt.BerechneMulti(Args(0), Args(1), True, ";")
        If ErrCol IsNot Nothing Then Console.WriteLine(ErrCol.GetStringAll)
        Projekt.Punkte.WriteResults(Args(2), ";")

        Projekt.Prot.Projekt = Projekt
        Projekt.Prot.Protmodus = clsHoetraProtokoll.GetStandardProtmodus
        Projekt.Prot.Filename = Args(3)
        Using Ausgabe As New frmCtrlCreatePDF With {.Protokoll = Projekt.Prot, .PrintModus = CInt(Args(4)), .PrintProfil = New ClsOptPrg().PrintProfil}
            Ausgabe.ShowDialog()
            If Ausgabe.ErrCol IsNot Nothing Then Console.WriteLine(Ausgabe.ErrCol.GetStringAll)
        End Using
    End Sub

End Module
