Imports FB712EngToolsLib
Imports Hoetra2016Dll

''' <summary>
''' The library's jobs for its callers: point lists, result files and the protocol.
''' </summary>
Public Class BibliothekTests

    ''' <summary>
    ''' A UTM point line: number, east with the zone 32 in front, north and a source height; a
    ''' computed result adds DH and the target height, 100.5 + 0.027 = 100.527.
    ''' </summary>
    Private Const ZEILE As String = "P1;32394748.091;5650895.707;100.5"

    ''' <summary>
    ''' Shows the protocol's page state, which only its subclasses see.
    ''' </summary>
    Private Class Protokoll
        Inherits clsHoetraProtokoll

        ''' <summary>
        ''' Index of the first point on the next page, counted from 0, so 29 means the 30th point.
        ''' </summary>
        ReadOnly Property ErsterPunktFolgeseite As Integer
            Get
                Return mIdxFFPunkt
            End Get
        End Property

        ReadOnly Property Seite As Integer
            Get
                Return mIdxAktSeite
            End Get
        End Property
    End Class

    <Fact>
    Public Sub Punktliste_AusDateiUndUebergeben()
        Dim Prj As New ClsHoetraProjekt
        ' The comment line "* Kopf" is written back unchanged, and P2 has no source height, so its
        ' height and target height fields stay empty in the result.
        Dim Ein As String = NeueDatei("lib.txt", "* Kopf" & vbLf & ZEILE & vbLf & "P2;32394974.539;5662015.384" & vbLf)
        Assert.Null(Prj.BerechneMulti(Gitter, Ein, True, ";"))
        Dim Aus As String = NeueDatei("lib_erg.txt")
        Prj.Punkte.WriteResults(Aus, ";")
        Assert.Equal({"* Kopf", ZEILE & ";0.027;100.527", "P2;32394974.539;5662015.384;;0.025;"}, IO.File.ReadAllLines(Aus))

        ' With IsUTM False, YStr and XStr are taken as latitude and longitude in degrees and are
        ' not converted from UTM.
        Dim Liste As New clsHoetraPunkte With {.IsUTM = False}
        Liste.Add(New ClsHoetraPunkt With {.PKZ = "G1", .YStr = "51", .XStr = "7.5"})
        Assert.Null(Prj.BerechneMulti(Gitter, Liste))
        ' The list that is handed in is computed in place and becomes the project's point list.
        Assert.Same(Liste, Prj.Punkte)
        ' A DH of 0.0266 to four places is written as 0.027 with three places.
        Assert.Equal(0.0266, Liste(0).DH, 4)
    End Sub

    <Fact>
    Public Sub Ergebnisdatei_ZurueckGelesen()
        Dim Datei As String = NeueDatei("lesen.txt", "* Kopf" & vbLf & ZEILE & ";0.027;100.527" & vbLf & "P2;1;2;;0.025;" & vbLf & "P3;1;2" & vbLf &
                                        "P4;1;2;100.5" & vbLf & "P5;1;2;100.5;0.027" & vbLf)
        Dim Liste As New clsHoetraPunkte
        Dim Text As String = Liste.ReadResultsFromFile(Datei, True, True).GetStringAll
        ' A line without DH, or with a source height but no target height, is a faulty line.
        Assert.Contains("Fehler in Zeile 4", Text)
        Assert.Contains("Fehler in Zeile 5", Text)
        Assert.Contains("Fehler in Zeile 6", Text)
        Assert.True(Liste(0).IsOnlyComment)
        ' Index 2 is P2, so the first three entries are the comment line, P1 and P2.
        Assert.Equal({0.027, 100.527, 0.025}, {Liste(1).DH, Liste(1).HDest, Liste(2).DH})
    End Sub

    <Fact>
    Public Sub Protokoll_EineSeiteJeAufrufMitUmbruch()
        Dim Prj As New ClsHoetraProjekt
        Dim Liste As New clsHoetraPunkte With {.IsUTM = False}
        ' 40 points give a first page with 29 rows and a second page with the remaining 11.
        For i As Integer = 1 To 40
            Liste.Add(New ClsHoetraPunkt With {.PKZ = "G" & i, .YStr = "51", .XStr = "7.5"})
        Next
        Assert.Null(Prj.BerechneMulti(Gitter, Liste))
        Dim Prot As New Protokoll With {.Projekt = Prj, .Protmodus = clsHoetraProtokoll.PROT_RESULT}
        ' Page units in millimetres let the protocol lay out a page on a bitmap, with no printer
        ' involved.
        Using Bild As New Bitmap(800, 1130), g As Graphics = Graphics.FromImage(Bild)
            g.PageUnit = GraphicsUnit.Millimeter
            Prot.WriteProtokoll(g)
            ' 29 rows fit between the header and the foot of the page; the next page starts at the 30th point.
            Assert.Equal({1, clsHoetraProtokoll.PROT_RESULT, 29}, {Prot.Seite, Prot.AktProtStatus, Prot.ErsterPunktFolgeseite})
            Prot.WriteProtokoll(g)
            ' Status 0 after the second page means that nothing is left to print.
            Assert.Equal({2, 0}, {Prot.Seite, Prot.AktProtStatus})

            ' Printed again, the table starts anew at the first point.
            Prot.Protmodus = clsHoetraProtokoll.PROT_RESULT
            Prot.WriteProtokoll(g)
            Assert.Equal({1, clsHoetraProtokoll.PROT_RESULT, 29}, {Prot.Seite, Prot.AktProtStatus, Prot.ErsterPunktFolgeseite})
        End Using
    End Sub

    <Fact>
    Public Sub Protokoll_AlsDateiNebenDemProtokoll()
        Dim Prj As New ClsHoetraProjekt
        Assert.Null(Prj.BerechneMulti(Gitter, NeueDatei("pdf.txt", ZEILE & vbLf), True, ";"))
        Prj.Prot.Projekt = Prj
        Prj.Prot.Protmodus = clsHoetraProtokoll.GetStandardProtmodus
        ' The existing file with the text "alt" shows that the PDF output leaves the protocol's
        ' own file as it is.
        Prj.Prot.Filename = NeueDatei("Protokoll.pdf", "alt")
        Dim Ps As String = NeueDatei("Protokoll.ps")
        ' The print profile's printer is the CUPS queue of stubs/printer/pdfcreator.sh.
        Using Ausgabe As New frmCtrlCreatePDF With {.Protokoll = Prj.Prot, .PrintModus = frmCtrlCreatePDF.PRINTMODUS_PDF, .PrintProfil = New ClsOptPrg().PrintProfil}
            Ausgabe.ShowDialog()
            Assert.Null(Ausgabe.ErrCol)
        End Using
        Assert.Equal("alt", IO.File.ReadAllText(Prj.Prot.Filename))
        ' The output goes to a file with the same name and the extension .ps, and it begins with
        ' the PostScript header.
        Assert.StartsWith("%!PS", IO.File.ReadAllText(Ps))
    End Sub

    <Fact>
    Public Sub Protokoll_FehlerseiteOhneProtmodus()
        ' With an error list but no Protmodus, the protocol writes only a cover page and then
        ' ends.
        Dim Prot As New Protokoll With {.Projekt = New ClsHoetraProjekt, .Err = New clsErrCol("Fehler")}
        Using Bild As New Bitmap(800, 1130), g As Graphics = Graphics.FromImage(Bild)
            Prot.WriteProtokoll(g)
            Assert.Equal(clsHoetraProtokoll.PROT_DECKBLATT, Prot.AktProtStatus)
            Prot.WriteProtokoll(g)
            Assert.Equal(0, Prot.AktProtStatus)
        End Using
    End Sub

End Class
