Imports FB712EngToolsLib
Imports Hoetra2016Dll

''' <summary>
''' One test a job of the program, through FrmMain's handlers or the routines they call.
''' </summary>
Public Class ProgrammTests

    ' Zone 32 UTM of latitude 51.0, longitude 7.5: a point of the stand-in grid, 0.0266 m there.
    Private Const OST As String = "32394748.091"
    Private Const NORD As String = "5650895.707"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this resets the shared module state first:
    ''' options that point at the grid with multi-step on, empty input and result names, and the
    ''' help flag off. Without this, switches set by SetParameter in one test would carry into the
    ''' next.
    ''' </summary>
    Public Sub New()
        gOptPrg = New ClsOptPrg With {.FileGitter = Gitter, .IsMultiStep = True}
        mFileIn = ""
        mFileResult = ""
        mGiveHelp = False
    End Sub

    <Fact>
    Public Sub Start_OptionenAusIniUndGitternamen()
        ' A missing INI gives error code 2 and keeps the defaults, UTM among them.
        Dim Opt As New ClsOptPrg With {.Filename = NeueDatei("fehlt.INI")}
        Assert.Equal(2, Opt.LoadOptions.ErrCode)
        Assert.True(Opt.IsUTM)

        ' Section and keys are lower case here and upper case further down, so both spellings must
        ' be read.
        Opt.Filename = NeueDatei("Hoetra2016.INI", "[hoetra]" & vbLf & "keytrennzeichen=3" & vbLf & "IsUTM=0" & vbLf &
                                 "IsWithPKZ=0" & vbLf & "FileGitter=" & Gitter & vbLf)
        Assert.Null(Opt.LoadOptions)
        Assert.Equal(3, Opt.KeyTrennzeichen)
        Assert.False(Opt.IsUTM)
        Assert.False(Opt.WithPKZ)
        ' IniGitter returns an empty string once the grid header is read; the header names the
        ' start and target height systems.
        Dim Ntv As New ClsNTV2
        Assert.Equal("", Ntv.IniGitter(Opt.FileGitter))
        Assert.Equal({"DHHN92", "DHHN2016"}, {Ntv.SystemStart.Trim, Ntv.SystemZiel.Trim})

        ' The file now exists but holds a separator key outside 0 to 5, so the error is reported
        ' as text and the code is not 2.
        IO.File.WriteAllText(Opt.Filename, "[HOETRA]" & vbLf & "KeyTrennzeichen=9" & vbLf)
        Dim ErrCol As clsErrCol = Opt.LoadOptions
        Assert.NotEqual(2, ErrCol.ErrCode)
        Assert.Contains("KeyTrennzeichen ungültig: 9", ErrCol.GetStringAll)
    End Sub

    <Fact>
    Public Sub Einzelpunkt_UtmMitHoeheUndGeografischOhne()
        Dim Frm As New FrmMain
        Frm.txtYBStr.Text = OST
        Frm.txtXBStr.Text = NORD
        Frm.txtHoehe.Text = "100.5"
        ' The UTM point's shift of 0.0266 m is rounded to 0.027, and 100.5 + 0.0266 = 100.5266
        ' rounds to 100.527.
        Assert.Equal({"dh: 0.027 HoeheNeu: 100.527"}, Meldungen(Sub() Klicke(Frm, "CmdStart_Click")))

        ' Between the grid's points the value is interpolated.
        Dim Pkt As New ClsHoetraPunkt With {.YStr = "51.3", .XStr = "8.1"}
        ' False selects geographic input, with YStr as latitude and XStr as longitude.
        ' Modell(51.3, 8.1) ≈ 0.02 + 0.0086 − 0.0069 ≈ 0.0218 m, and 0.0002 of slack allows for
        ' interpolation between points 0.25° apart.
        Assert.Null(New ClsHoetraProjekt().BerechneSingle(Gitter, Pkt, False))
        Assert.InRange(Pkt.DH, Modell(51.3, 8.1) - 0.0002, Modell(51.3, 8.1) + 0.0002)

        Klicke(Frm, "CmdReset_Click")
        Assert.Equal("", Frm.txtYBStr.Text & Frm.txtXBStr.Text & Frm.txtHoehe.Text)
    End Sub

    <Fact>
    Public Sub Einzelpunkt_FehlerUndPunktAusserhalb()
        Dim Prj As New ClsHoetraProjekt
        ' True selects UTM input, so the non-numeric easting is rejected before the grid is read.
        Dim ErrCol As clsErrCol = Prj.BerechneSingle(Gitter, New ClsHoetraPunkt With {.YStr = "abc", .XStr = NORD}, True)
        Assert.Contains("Ostwert nicht numerisch: abc", ErrCol.GetStringAll)
        ' Latitude 48 lies south of the grid's 50° edge, so ERR_9 is reported together with the
        ' point's PKZ.
        ErrCol = Prj.BerechneSingle(Gitter, New ClsHoetraPunkt With {.YStr = "48", .XStr = "7", .PKZ = "P1"}, False)
        Assert.Contains(ClsNTV2.ERR_9 & ": P1", ErrCol.GetStringAll)
    End Sub

    <Fact>
    Public Sub Punktliste_MitPKZKommentarLeerzeileAusserhalbUndFehler()
        ' Rows are a comment, P1 with a height, an empty row, P2 far outside the grid, P3 with too
        ' few fields and P4 with a bad easting.
        Dim Ein As String = NeueDatei("liste.txt", "* Kommentar" & vbLf & "P1;" & OST & ";" & NORD & ";100.5" & vbLf & vbLf &
                                      "P2;32350812.125;5318235.614;" & vbLf & "P3;abc" & vbLf & "P4;32abc;" & NORD & vbLf)
        Dim Aus As String = NeueDatei("ergebnis.txt")
        ' Arguments: UTM, separator key 0 (";"), multi-step, with PKZ, forward direction, output
        ' bits 0.
        Dim ErrCol As clsErrCol = StarteMulti(True, 0, Gitter, Ein, Aus, "", True, True, False, 0)

        ' Comment and empty rows are copied as they are. P2 gets only one 999999 because it has no
        ' height. P3 is copied unchanged and reported by its row number, 5. P4 is left out and
        ' reported by its PKZ.
        Assert.Equal({"* Kommentar", "P1;" & OST & ";" & NORD & ";100.5;0.027;100.527", "",
                      "P2;32350812.125;5318235.614;999999", "P3;abc"}, IO.File.ReadAllLines(Aus))
        Dim Text As String = ErrCol.GetStringAll
        Assert.Contains("Fehler in Zeile 5", Text)
        Assert.Contains("Fehler bei Punkt P4", Text)
        Assert.Contains("Ostwert nicht numerisch: 32abc", Text)
    End Sub

    <Fact>
    Public Sub Punktliste_OhnePKZMitTrennzeichenUndZonenoffset()
        ' There is no PKZ column and the eastings have no zone. The offset "32" put in front of
        ' them restores OST in the output.
        Dim Ein As String = NeueDatei("liste2.txt", "394748.091#5650895.707" & vbLf & "abc#5650895.707" & vbLf)
        Dim Aus As String = NeueDatei("ergebnis2.txt")
        ' With no PKZ and no heights, only the shift is written after the coordinates.
        Dim ErrCol As clsErrCol = StarteMulti(True, ClsHoetraProjekt.TRENN_KREUZ, Gitter, Ein, Aus, "", True, False, False, 0, "32")

        Assert.Equal({OST & "#" & NORD & "#0.027"}, IO.File.ReadAllLines(Aus))
        ' Without a PKZ, the failed point is named by its position in the list.
        Assert.Contains("Fehler bei Punkt 2", ErrCol.GetStringAll)
        Assert.Contains("Trennzeichen: #", ErrCol.GetStringAll)
    End Sub

    <Fact>
    Public Sub Richtung_TauschtSystemeUndVorzeichen()
        Dim Frm As New FrmMain
        gOptPrg.NameSystem1 = "DHHN92"
        gOptPrg.NameSystem2 = "DHHN2016"
        ' The link swaps the two system names and colours the start box red.
        Klicke(Frm, "LinkLabel1_LinkClicked")
        Assert.Equal({"DHHN2016", "DHHN92"}, {Frm.txtSystemStart.Text, Frm.txtSystemZiel.Text})
        Assert.Equal(Color.Red, Frm.txtSystemStart.BackColor)

        Frm.txtYBStr.Text = OST
        Frm.txtXBStr.Text = NORD
        ' In the reverse direction the shift has the opposite sign, and with no height only dh is
        ' shown.
        Assert.Equal({"dh: -0.027"}, Meldungen(Sub() Klicke(Frm, "CmdStart_Click")))
    End Sub

    <Fact>
    Public Sub Batch_ParameterUndLauf()
        Dim Ein As String = NeueDatei("batch.txt", "P1*" & OST & "*" & NORD & vbLf)
        Dim Aus As String = NeueDatei("batch_erg.txt")
        ' Paths in the call take backslashes, since "/" starts the next parameter.
        Dim Aufruf As String = "/g" & Gitter.Replace("/", "\") & "/i" & Ein.Replace("/", "\") & "/o" & Aus.Replace("/", "\")
        ' The text before the first "/" is empty and is skipped. Each token's first letter picks a
        ' switch: t5 selects "*", and r1 selects the reverse direction.
        For Each Token As String In modFB712EngTools.TokensToArrayList2(Aufruf & "/t5/r1", "/").Cast(Of String).Skip(1)
            Assert.Null(SetParameter(Token))
        Next
        ' Every argument comes from the state that the switches just set.
        Assert.Null(StarteMulti(gOptPrg.IsUTM, gOptPrg.KeyTrennzeichen, gOptPrg.FileGitter, mFileIn, mFileResult, mFileIni,
                                gOptPrg.IsMultiStep, gOptPrg.WithPKZ, gOptPrg.IsTransRueck, gOptPrg.OutPara, gOptPrg.OffsetUTMZone))
        ' Reverse direction and the "*" separator give the negated shift, and no height columns
        ' are written.
        Assert.Equal({"P1*" & OST & "*" & NORD & "*-0.027"}, IO.File.ReadAllLines(Aus))

        Assert.Contains("KeyTrennzeichen ungültig: x", SetParameter("tx").GetStringAll)
        Assert.Contains("Ausgabeparameter ungültig: y", SetParameter("dy").GetStringAll)
        ' The switch stores the path without checking it, so the missing file is reported only
        ' when the list is run.
        SetParameter("i" & NeueDatei("fehlt.txt"))
        Assert.Contains("nicht gefunden", StarteMulti(True, 0, Gitter, mFileIn, Aus, "", True, True, False, 0).GetStringAll)
        Assert.False(mGiveHelp)
        SetParameter("h")
        Assert.True(mGiveHelp)
    End Sub

    <Fact>
    Public Sub Gitterinformationen_ZeigenAusdehnungUndSysteme()
        Dim Ntv As New ClsNTV2
        Assert.Equal("", Ntv.IniGitter(Gitter))
        Using Frm As New FrmInfoFileGitter With {.NTV2 = Ntv}
            Frm.Show()
            ' The extent is 6° to 9.5° east and 50° to 52.5° north with a 0.25° step, each shown
            ' with six decimals.
            Assert.Equal({"West: 6.000000", "Ost: 9.500000", "Süd: 50.000000", "Nord: 52.500000", "Gitterweite Breite: 0.250000"},
                         {Frm.LblAusd_West.Text, Frm.lblAusd_Ost.Text, Frm.lblAusd_Sued.Text, Frm.LblAusd_Nord.Text, Frm.LblGitterweite_geoB.Text})
            Assert.Equal("DHHN2016", Frm.txtSystemZiel.Text.Trim)
        End Using
    End Sub

    <Fact>
    Public Sub Gitterdatei_AusBKGTextgitterErzeugtUndVerglichen()
        Dim Frm As New FrmBKG_2_NTV With {.IsBKGFile = True}
        Frm.chkModFile.Checked = True
        Frm.txtBKGein.Text = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hoetra2016_BKG.txt")
        Frm.txtNTVaus.Text = NeueDatei("neu.gsb")
        Frm.txtSystemStart.Text = "DHHN92"
        Frm.txtSystemZiel.Text = "DHHN2016"
        ' A successful conversion shows no message box and fills the extent labels.
        Assert.Empty(Meldungen(Sub() Klicke(Frm, "CmdStart_Click")))
        Assert.Equal({"West: 6.000000", "Nord: 52.500000", "Gitterweite Länge: 0.250000"},
                     {Frm.LblAusd_West.Text, Frm.LblAusd_Nord.Text, Frm.lblGitterweite_geoL.Text})

        Frm.txtGeoB.Text = "51.1"
        ' The longitude is typed with a decimal comma, so both separators must be read.
        Frm.txtGeoL.Text = "7,5"
        Klicke(Frm, "CmdUmrechnen_Click")
        ' Modell(51.1, 7.5) ≈ 0.02 + 0.0100 − 0.0047 ≈ 0.0253. The input and output files must
        ' give the same value to four decimals.
        Dim Erwartet As String = Format2(Modell(51.1, 7.5), "0.0000")
        Assert.Equal({"aus Eingabedatei: " & Erwartet, "aus Ausgabedatei: " & Erwartet, "Fehlerkennung: 0"},
                     {Frm.LblEingabe.Text, Frm.lblAusgabe.Text, Frm.LblFehler.Text})
        Dim Ntv As New ClsNTV2
        ' The written grid must read back with the target system it was given.
        Assert.Equal("", Ntv.IniGitter(Frm.txtNTVaus.Text))
        Assert.Equal("DHHN2016", Ntv.SystemZiel.Trim)

        ' "ö" takes two bytes and shifts the header, so the written file can't be read back.
        Frm.txtSystemStart.Text = "Höhe92"
        Assert.Contains("Fehler in Satz Nr.", Meldungen(Sub() Klicke(Frm, "CmdStart_Click")).Single)
        ' After a failed write, comparing the two files stays disabled.
        Assert.False(Frm.cmdUmrechnen.Enabled)
    End Sub

    <Fact>
    Public Sub GitterdateiInfo_FehlerhafteDatei()
        Dim Ntv As New ClsNTV2
        Assert.Contains("FEHLER BEIM OEFFNEN DER GITTERDATEI", Ntv.IniGitter(NeueDatei("fehlt.gsb")))
        ' The BKG text file has no binary header, so its first record already fails.
        Assert.Contains("FEHLER IN HEADERSATZ: SCHLÜSSELWORT NICHT ERLAUBT indFehlsatz: 1",
                        Ntv.IniGitter(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hoetra2016_BKG.txt")))
        Dim Kurz As String = NeueDatei("kurz.gsb")
        ' 400 bytes keep part of the grid but cut it off before the end.
        IO.File.WriteAllBytes(Kurz, IO.File.ReadAllBytes(Gitter).Take(400).ToArray)
        Assert.Contains("FEHLERHAFTES DATEIENDE", Ntv.IniGitter(Kurz))
    End Sub

    <Fact>
    Public Sub Info_ZeigtVersionenUndTexte()
        Dim Frm As New FrmLogo
        Frm.Show()
        Assert.Equal(Versionen.Versionsinfo, Frm.lblVersion.Text)
        Assert.Contains(GetVersionNameHoetra2016DLL(), Frm.lblVersion.Text)
        ' The logo shows the option texts as they are.
        Assert.Equal({gOptPrg.InfoMain, gOptPrg.NameBetreiber}, {Frm.lblInfoMain.Text, Frm.lblBetreiber.Text})
        Frm.cmdOK.PerformClick()
        Assert.True(Frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Programmdokumentation_LiegtBeimProgramm()
        Dim Pdf As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hoetra2016Dokumentation.pdf")
        ' A PDF file begins with the bytes "%PDF".
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(Pdf), 0, 4))
    End Sub

    <Fact>
    Public Sub Versionspruefung_AntwortetInJedemFall()
        ' The version file lies under the folder that Webseite points to for the tests.
        Dim Datei As String = NeueDatei("web/version.txt", "99.0")
        Assert.Equal("file:///tmp/Hoetra2016Tests/web/", Versionen.Webseite)
        Assert.Equal({"Eine neue Version 99.0 von HOETRA2016 ist verfügbar unter " & Versionen.Webseite},
                     Meldungen(Sub() Versionen.UpdateCheck()))
        Assert.Contains("neue Version 99.0", Meldungen(Sub() Versionen.AufNeueVersionPrüfenMenu()).Single)

        IO.File.WriteAllText(Datei, "0.1")
        ' A version older than the program's gives no message on the silent check, but the menu
        ' still answers.
        Assert.Empty(Meldungen(Sub() Versionen.UpdateCheck()))
        Assert.EndsWith("ist aktuell.", Meldungen(Sub() Versionen.AufNeueVersionPrüfenMenu()).Single)

        IO.File.Delete(Datei)
        ' With no file to read, the silent check stays quiet and the menu reports the page as
        ' unreachable.
        Assert.Empty(Meldungen(Sub() Versionen.UpdateCheck()))
        Assert.EndsWith("nicht erreichbar.", Meldungen(Sub() Versionen.AufNeueVersionPrüfenMenu()).Single)
    End Sub

End Class
