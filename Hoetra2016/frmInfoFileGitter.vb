' Shows the extents and grid spacing of an NTV2 grid object in labels and text boxes. The caller
' sets the NTV2 property before the form loads. On load, each value is formatted by FormatFort,
' which forces a dot decimal separator, and ShowInfoNTV2 writes the results into the labels.
Imports Hoetra2016Dll

Public Class FrmInfoFileGitter
    Dim mNTV2 As ClsNTV2
    Public Property NTV2 As ClsNTV2
        Get
            Return mNTV2
        End Get
        Set(value As ClsNTV2)
            mNTV2 = value
        End Set
    End Property

    ''' <summary>
    ''' Reads mNTV2 directly, so a null reference error occurs here if NTV2 was never assigned.
    ''' </summary>
    Private Sub FrmInfoFileGitter_Load(sender As Object, e As EventArgs) Handles Me.Load

        txtSystemStart.Text = mNTV2.SystemStart
        txtSystemZiel.Text = mNTV2.SystemZiel

        ShowInfoNTV2(FormatFort(mNTV2.LeMin, "##0.000000", ""), _
                     FormatFort(mNTV2.LeMax, "##0.000000", ""), _
                     FormatFort(mNTV2.BrMin, "##0.000000", ""), _
                     FormatFort(mNTV2.BrMax, "##0.000000", ""), _
                     FormatFort(mNTV2.BrInt, "##0.000000", ""), _
                     FormatFort(mNTV2.LeInt, "##0.000000", ""))


    End Sub
    ''' <summary>
    ''' Longitude minimum and maximum map to West and Ost; latitude minimum and maximum map to Süd
    ''' and Nord.
    ''' </summary>
    Private Sub ShowInfoNTV2(ByVal strlemin As String, _
                             ByVal strlemax As String, _
                             ByVal strbrmin As String, _
                             ByVal strbrmax As String, _
                             ByVal strbrint As String, _
                             ByVal strleint As String)

        LblAusd_West.Text = "West: " + strlemin
        lblAusd_Ost.Text = "Ost: " + strlemax
        lblAusd_Sued.Text = "Süd: " + strbrmin
        LblAusd_Nord.Text = "Nord: " + strbrmax
        LblGitterweite_geoB.Text = "Gitterweite Breite: " + strbrint
        lblGitterweite_geoL.Text = "Gitterweite Länge: " + strleint

    End Sub
    Public Function FormatFort(ByVal varwert As Object, ByVal formatanw As String, ByVal strfull As String) As String

        Dim strvar As String

        Dim intXpos As Integer, intCpos As Integer, intLen As Integer, i As Integer

        strvar = Format(varwert, formatanw)

        ' InStr is 1-based, so Format giving "12,500000" yields position 3, and the two substrings
        ' rebuild it as "12.500000".
        intXpos = InStr(strvar, ",")

        If intXpos > 0 Then
            intCpos = Len(strvar)
            strvar = strvar.Substring(0, intXpos - 1) + "." + _
                     strvar.Substring(intXpos, intCpos - intXpos)
        End If

        ' Prepends strfull once for each character by which the result is shorter than the format
        ' pattern.
        intLen = Len(formatanw) - Len(strvar)

        If intLen > 0 Then
            For i = 1 To intLen
                strvar = strfull + strvar

            Next
        End If

        FormatFort = strvar
    End Function
End Class
