Module MusterHoetra2016

    Public Sub b()
        Dim connectString As String = "C:\TestHoetra2016\Hoetra2016.gsb"
        Dim GitterHoetra As New Hoetra2016Dll.ClsNTV2
        ' An empty return means the grid was read; only then is a point calculated, else the
        ' error text is shown.
        Dim sTmp As String = GitterHoetra.IniGitter(connectString)
        If sTmp = "" Then
            Dim Lon As Double = 51.1
            Dim Lat As Double = 7.5
            Dim Shift As Double
            sTmp = GitterHoetra.BerechnePunkt(Lon, Lat, Shift)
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
