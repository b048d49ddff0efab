Module MusterHoetra2016

    Public Sub ZeigeShiftwert()
        Dim FileGitter As String = "C:\TestHoetra2016\Hoetra2016.gsb"
        Dim GitterHoetra As New Hoetra2016Dll.ClsNTV2
        ' An empty return means the grid was read; only then is a point calculated, else the
        ' error text is shown.
        Dim sTmp As String = GitterHoetra.IniGitter(FileGitter)
        If sTmp = "" Then
            Dim Lat As Double = 51.1
            Dim Lon As Double = 7.5
            Dim Shift As Double
            sTmp = GitterHoetra.BerechnePunkt(Lat, Lon, Shift)
            ' A non-empty return is error text.
            If sTmp <> "" Then
                MessageBox.Show("Fehler: " & sTmp)
            Else
                MessageBox.Show("Der Shiftwert beträgt " & Shift.ToString)
            End If
        Else
            MessageBox.Show("Fehler: " & sTmp)
        End If
    End Sub
End Module
