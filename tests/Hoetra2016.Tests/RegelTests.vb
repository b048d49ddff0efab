Imports FB712EngToolsLib
Imports Hoetra2016Dll

''' <summary>
''' The rules that the jobs rest on.
''' </summary>
Public Class RegelTests

    ''' <summary>
    ''' Geographic points must lie between 47° and 56° latitude and 5° and 16° longitude. UTM points
    ''' need an easting of at least 30000000 and a northing of at least 500000. Latitude or easting
    ''' is checked first, then the other coordinate, and both errors are collected.
    ''' </summary>
    <Theory>
    <InlineData(False, "56.1", "16", "Geogr.Breite zu groß: 56.1")>
    <InlineData(False, "46.9", "5", "Geogr.Breite zu klein: 46.9")>
    <InlineData(False, "56", "16.1", "Geogr.Länge zu groß: 16.1")>
    <InlineData(False, "47", "4.9", "Geogr.Länge zu klein: 4.9")>
    <InlineData(False, "", "x", "Geogr.Breite fehlt|Geogr.Länge nicht numerisch: x")>
    <InlineData(True, "29999999", "500000", "Ostwert zu klein: 29999999")>
    <InlineData(True, "30000000", "499999", "Nordwert zu klein: 499999")>
    <InlineData(True, "x", "", "Ostwert nicht numerisch: x|Nordwert fehlt")>
    Public Sub CheckPunktInfos_Grenzen(IsUTM As Boolean, Y As String, X As String, Meldungen As String)
        Dim ErrCol As clsErrCol = New ClsHoetraPunkt With {.YStr = Y, .XStr = X}.CheckPunktInfos(IsUTM)
        ' The expected messages are split at "|" and compared in order.
        Assert.Equal(Meldungen.Split("|"c), ErrCol.Cast(Of String))
    End Sub

    <Fact>
    Public Sub CheckPunktInfos_GueltigeGrenzenUndHoehe()
        ' The limits themselves are valid, and a missing height is not an error.
        Assert.Null(New ClsHoetraPunkt With {.YStr = "56", .XStr = "16", .HSrcStr = "12.5"}.CheckPunktInfos(False))
        Assert.Null(New ClsHoetraPunkt With {.YStr = "30000000", .XStr = "500000"}.CheckPunktInfos(True))
        Assert.Equal({"Höhe nicht numerisch: 1x"}, New ClsHoetraPunkt With {.YStr = "47", .XStr = "5", .HSrcStr = "1x"}.CheckPunktInfos(False).Cast(Of String))
    End Sub

    <Fact>
    Public Sub CreatePunktByRow_Spalten()
        Dim Pkt As ClsHoetraPunkt = Nothing
        ' With PKZ, the fields after the height are joined back with their separator to form
        ' Zusatz, so "a;b" stays whole.
        Assert.Null(clsHoetraPunkte.CreatePunktByRow("P1;500;600;12.3;a;b", ";", Pkt, True))
        Assert.Equal({"P1", "500", "600", "12.3", "a;b"}, {Pkt.PKZ, Pkt.YStr, Pkt.XStr, Pkt.HSrcStr, Pkt.Zusatz})
        ' Without PKZ, the double space leaves an empty height field. The zone offset "32" is put
        ' in front of the easting, giving "32500".
        Assert.Null(clsHoetraPunkte.CreatePunktByRow("500 600  x", " ", Pkt, False, "32"))
        Assert.Equal({"", "32500", "600", "", "x"}, {Pkt.PKZ, Pkt.YStr, Pkt.XStr, Pkt.HSrcStr, Pkt.Zusatz})
        ' With PKZ at least three fields are needed, without PKZ two.
        Assert.Equal({"Mindestens 3 Informationen erforderlich"}, clsHoetraPunkte.CreatePunktByRow("500;600", ";", Pkt, True).Cast(Of String))
        Assert.Contains("Soll: 2 Lageinformationen", clsHoetraPunkte.CreatePunktByRow("500", ";", Pkt, False).GetStringAll)
    End Sub

    <Fact>
    Public Sub WriteResult_Ausgabebits()
        Dim Pkt As New ClsHoetraPunkt With {.PKZ = "P1", .YStr = "51", .XStr = "7.5", .HSrcStr = "100.5", .DH = 0.0266, .HDest = 100.5266, .Zusatz = "z"}
        ' A shift of 0.0266 is written as 0.027 and a height of 100.5266 as 100.527. Input strings
        ' are written unchanged.
        Assert.Equal("P1;51;7.5;100.5;0.027;100.527;z", Pkt.WriteResult(True, ";", True, 0))
        ' The comma setting changes only the computed values; "7.5" from the input keeps its
        ' point.
        Assert.Equal("51;7.5;100.5;0,027;100,527;z", Pkt.WriteResult(True, ";", True, ClsHoetraPunkt.PARA_OUT_NOPKZ Or ClsHoetraPunkt.PARA_OUT_DEZTRENNKOMMA))
        Assert.Equal("P1;51;7.5;100.527", Pkt.WriteResult(True, ";", True, ClsHoetraPunkt.PARA_OUT_NOHOEHEIN Or ClsHoetraPunkt.PARA_OUT_NOSHIFT Or ClsHoetraPunkt.PARA_OUT_NOCOMMENT))
        Assert.Equal("P1;51;7.5;100.5;0.027;z", Pkt.WriteResult(True, ";", True, ClsHoetraPunkt.PARA_OUT_NOHOEHERESULT))
        ' Comparing the cases shows that the first flag adds both heights and Zusatz, and the
        ' third flag adds the PKZ.
        Assert.Equal("51;7.5;0.027", Pkt.WriteResult(False, ";", False, 0))
        Pkt.IsOutOfArea = True
        ' Outside the grid, shift and new height both become 999999, whatever the comma setting.
        Assert.Equal("51;7.5;100.5;999999;999999;z", Pkt.WriteResult(True, ";", False, ClsHoetraPunkt.PARA_OUT_DEZTRENNKOMMA))
    End Sub

    <Fact>
    Public Sub Trennzeichen_NachSchluessel()
        ' Keys 0 to 5 map to the separators in order, and key 6 falls back to ";".
        Assert.Equal({";", vbTab, " ", "#", "@", "*", ";"}, Enumerable.Range(0, 7).Select(AddressOf ClsHoetraProjekt.GetTrennzeichenByvalue))
        Assert.Equal({";", "Tabulator", "Leerzeichen", "#", "@", "*", ";"}, Enumerable.Range(0, 7).Select(AddressOf ClsHoetraProjekt.GetInfoStrTrennzeichenByvalue))
        ' Only keys 0 to 5 are accepted.
        Assert.Equal({False, True, True, False}, {-1, 0, 5, 6}.Select(AddressOf ClsHoetraProjekt.CheckTrennzeichen))
    End Sub

    <Fact>
    Public Sub SetParameter_Schalter()
        gOptPrg = New ClsOptPrg
        For Each Token As String In {"u0", "k0", "r1", "z32", "d9", "x1"}
            Assert.Null(SetParameter(Token))
        Next
        Assert.Equal({False, False, True}, {gOptPrg.IsUTM, gOptPrg.WithPKZ, gOptPrg.IsTransRueck})
        Assert.Equal({"32", "9"}, {gOptPrg.OffsetUTMZone, gOptPrg.OutPara.ToString})
        ' A switch with no value counts as 0.
        SetParameter("u")
        Assert.False(gOptPrg.IsUTM)
        ' Upper case and a space before the value are accepted.
        SetParameter("U 1")
        Assert.True(gOptPrg.IsUTM)
    End Sub

    <Fact>
    Public Sub StarteMulti_MeldetAlleFehlendenAngabenZugleich()
        ' Every missing entry and the invalid key are reported together, in this order, in one
        ' collection.
        Dim ErrCol As clsErrCol = StarteMulti(True, 6, "", "", "", "", True, True, False, 0)
        Assert.Equal("Fehler bei Berechnung einer Punktliste", ErrCol.Name)
        Assert.Equal({"Keine Gitterdatei angegeben", "Keine Eingabedatei angegeben", "Keine Ergebnisdatei angegeben", "KeyTrennzeichen ungültig: 6"},
                     ErrCol.Cast(Of String))
    End Sub

End Class
