' Stand-in for the coordinate and grid library KoordtransLib (not to be had here): only the
' routines and parameters that Hoetra2016 calls. The projection is handed on to ProjNET.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

''' <summary>
''' Height grids in two model slots (1 and 2) and coordinate systems. Every routine answers
''' through its Kennung: 0 no error, 1 model index not allowed, 2 file can't be opened, 3 no grid,
''' 5 grid not analysed first, 6 values not read, 7 formal error in a grid record, 8 point not
''' in the defined area, 9 point outside the frame, 10 to 13 header errors.
''' The grid values live in the caller's Single array, handed in as its first element, column by
''' column from west to east and, within a column, from south to north.
''' </summary>
Public Class ClsKoordtrans

    Private Class Gitter
        Public Datei As String
        Public BrMin, LeMin, BrMax, LeMax, BrInt, LeInt As Double
        Public Zeilen, Spalten As Integer
        Public Pseudo As Double = 999999
        Public DatenStart As Long
        Public Punkte As New List(Of Double())
        Public Zeilennummern As New List(Of Integer)
    End Class

    Private Const SATZ As Integer = 16
    Private Shared ReadOnly NTV2_KEYS As String() = {"NUM_OREC", "NUM_SREC", "NUM_FILE", "GS_TYPE", "VERSION", "SYSTEM_F", "SYSTEM_T",
        "MAJOR_F", "MINOR_F", "MAJOR_T", "MINOR_T", "SUB_NAME", "PARENT", "CREATED", "UPDATED", "S_LAT", "N_LAT", "E_LONG", "W_LONG",
        "LAT_INC", "LONG_INC", "GS_COUNT"}

    Private ReadOnly mGitter As New Dictionary(Of Integer, Gitter)
    Private ReadOnly mSysteme As New Dictionary(Of Integer, Integer)

    Private Function GetGitter(Modell As Integer, ByRef Kennung As Integer) As Gitter
        Kennung = 0
        If Modell <> 1 And Modell <> 2 Then
            Kennung = 1
        ElseIf Not mGitter.ContainsKey(Modell) Then
            Kennung = 5
        Else
            Return mGitter(Modell)
        End If
        Return Nothing
    End Function

    Private Shared Sub SetAusdehnung(g As Gitter)
        g.Zeilen = CInt(Math.Round((g.BrMax - g.BrMin) / g.BrInt)) + 1
        g.Spalten = CInt(Math.Round((g.LeMax - g.LeMin) / g.LeInt)) + 1
    End Sub

    ''' <summary>
    ''' Analyses the header of an NTv2 file (one grid, GS_TYPE SECONDS, E_LONG and W_LONG positive
    ''' west). Extent and spacing come back in degrees, east positive.
    ''' </summary>
    Public Sub BINTBANA(Modell As Integer, Datei As String, LenDatei As Integer, Einheit As Integer,
                        ByRef BrMin As Double, ByRef LeMin As Double, ByRef BrMax As Double, ByRef LeMax As Double,
                        ByRef BrInt As Double, ByRef LeInt As Double, ByRef Anzahl As Integer,
                        ByRef Rahmen1 As Double, ByRef Rahmen2 As Double, ByRef Rahmen3 As Double, ByRef Rahmen4 As Double,
                        ByRef SystemVon As String, LenVon As Integer, ByRef SystemNach As String, LenNach As Integer,
                        ByRef Kennung As Integer, ByRef Fehlsatz As Integer)
        Kennung = 0
        Fehlsatz = 0
        If Modell <> 1 And Modell <> 2 Then Kennung = 1 : Return
        mGitter.Remove(Modell)
        Dim Werte As New Dictionary(Of String, Byte())
        Dim Laenge As Long
        Try
            Using r As New BinaryReader(File.OpenRead(Datei))
                Laenge = r.BaseStream.Length
                Do Until Werte.ContainsKey("GS_COUNT")
                    If r.BaseStream.Position + SATZ > Laenge Then
                        Kennung = If(Laenge < SATZ, 3, 13)
                        Fehlsatz = Werte.Count + 1
                        Return
                    End If
                    Dim Key As String = Text.Encoding.ASCII.GetString(r.ReadBytes(8)).Trim
                    If Array.IndexOf(NTV2_KEYS, Key) < 0 Then
                        Kennung = 10
                        Fehlsatz = Werte.Count + 1
                        Return
                    End If
                    Werte(Key) = r.ReadBytes(8)
                Loop
            End Using
        Catch ex As Exception
            Kennung = 2
            Return
        End Try

        Dim Zahl = Function(Key As String) If(Werte.ContainsKey(Key), BitConverter.ToDouble(Werte(Key), 0), 0.0)
        Dim Ganz = Function(Key As String) If(Werte.ContainsKey(Key), BitConverter.ToInt32(Werte(Key), 0), 0)
        Dim Wort = Function(Key As String) If(Werte.ContainsKey(Key), Text.Encoding.ASCII.GetString(Werte(Key)), "")
        If Wort("GS_TYPE") <> "SECONDS " Or Ganz("NUM_FILE") <> 1 Then
            Kennung = 12
            Fehlsatz = Array.IndexOf(Werte.Keys.ToArray, If(Wort("GS_TYPE") <> "SECONDS ", "GS_TYPE", "NUM_FILE")) + 1
            Return
        End If
        Dim g As New Gitter With {.Datei = Datei, .DatenStart = Werte.Count * SATZ,
            .BrMin = Zahl("S_LAT") / 3600, .BrMax = Zahl("N_LAT") / 3600, .BrInt = Zahl("LAT_INC") / 3600,
            .LeMin = -Zahl("W_LONG") / 3600, .LeMax = -Zahl("E_LONG") / 3600, .LeInt = Zahl("LONG_INC") / 3600}
        Anzahl = Ganz("GS_COUNT")
        If g.BrInt <= 0 Or g.LeInt <= 0 Or g.BrMax < g.BrMin Or g.LeMax < g.LeMin Then
            Kennung = 11
            Fehlsatz = Werte.Count
            Return
        End If
        SetAusdehnung(g)
        If g.Zeilen * g.Spalten <> Anzahl Then
            Kennung = 11
            Fehlsatz = Werte.Count
            Return
        End If
        Dim EndeSatz As Long = g.DatenStart + CLng(Anzahl) * SATZ
        Dim Ende(2) As Byte
        If Laenge >= EndeSatz + SATZ Then
            Using f As FileStream = File.OpenRead(Datei)
                f.Position = EndeSatz
                f.Read(Ende, 0, 3)
            End Using
        End If
        If Text.Encoding.ASCII.GetString(Ende) <> "END" Then
            Kennung = 13
            Fehlsatz = Werte.Count + Anzahl + 1
            Return
        End If

        BrMin = g.BrMin : BrMax = g.BrMax : LeMin = g.LeMin : LeMax = g.LeMax : BrInt = g.BrInt : LeInt = g.LeInt
        Rahmen1 = g.BrMin : Rahmen2 = g.LeMin : Rahmen3 = g.BrMax : Rahmen4 = g.LeMax
        SystemVon = Wort("SYSTEM_F")
        SystemNach = Wort("SYSTEM_T")
        mGitter(Modell) = g
    End Sub

    ''' <summary>
    ''' Reads the first Single of every grid record. A row of records runs from east to west, the
    ''' rows from south to north.
    ''' </summary>
    Public Sub BINTB1MLES(Modell As Integer, Anzahl As Integer, ByRef Erster As Single, ByRef Kennung As Integer)
        Dim g As Gitter = GetGitter(Modell, Kennung)
        If g Is Nothing Then Return
        If Anzahl < g.Zeilen * g.Spalten Then Kennung = 6 : Return
        Try
            Using r As New BinaryReader(File.OpenRead(g.Datei))
                r.BaseStream.Position = g.DatenStart
                For k As Integer = 0 To g.Zeilen * g.Spalten - 1
                    Dim Spalte As Integer = g.Spalten - 1 - k Mod g.Spalten
                    Unsafe.Add(Erster, Spalte * g.Zeilen + k \ g.Spalten) = r.ReadSingle
                    r.ReadBytes(SATZ - 4)
                Next
            End Using
        Catch ex As Exception
            Kennung = 6
        End Try
    End Sub

    ''' <summary>
    ''' Values at or above Pseudo count as missing.
    ''' </summary>
    Public Sub BINTPSEU(Modell As Integer, Pseudo As Double, Modus As Integer, ByRef Kennung As Integer)
        Dim g As Gitter = GetGitter(Modell, Kennung)
        If g IsNot Nothing Then g.Pseudo = Pseudo
    End Sub

    ''' <summary>
    ''' Analyses a text grid of lines "latitude longitude value" (degrees, metres, blanks between).
    ''' Anzahl is the number of points of the whole rectangle.
    ''' </summary>
    Public Sub BISPANA1(Modell As Integer, Datei As String, LenDatei As Integer, Einheit As Integer, Pseudo As Double,
                        ByRef Anzahl As Integer, ByRef Kennung As Integer, ByRef Fehlsatz As Integer)
        Kennung = 0
        Fehlsatz = 0
        If Modell <> 1 And Modell <> 2 Then Kennung = 1 : Return
        mGitter.Remove(Modell)
        Dim Zeilen As String()
        Try
            Zeilen = File.ReadAllLines(Datei)
        Catch ex As Exception
            Kennung = 2
            Return
        End Try
        Dim g As New Gitter With {.Datei = Datei, .Pseudo = Pseudo}
        For i As Integer = 0 To Zeilen.Length - 1
            If Zeilen(i).Trim = "" Then Continue For
            Dim Teile As String() = Zeilen(i).Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            Dim p(2) As Double
            For k As Integer = 0 To 2
                If Teile.Length <> 3 OrElse Not Double.TryParse(Teile(k), NumberStyles.Float, CultureInfo.InvariantCulture, p(k)) Then
                    Kennung = 7
                    Fehlsatz = i + 1
                    Return
                End If
            Next
            If Double.IsNaN(p(2)) Then p(2) = Pseudo
            g.Punkte.Add(p)
            g.Zeilennummern.Add(i + 1)
        Next
        If g.Punkte.Count = 0 Then Kennung = 3 : Return
        Dim Breiten = g.Punkte.Select(Function(p) p(0)).Distinct.OrderBy(Function(b) b).ToList
        Dim Laengen = g.Punkte.Select(Function(p) p(1)).Distinct.OrderBy(Function(l) l).ToList
        g.BrMin = Breiten.First : g.BrMax = Breiten.Last
        g.LeMin = Laengen.First : g.LeMax = Laengen.Last
        g.BrInt = If(Breiten.Count > 1, Enumerable.Range(1, Breiten.Count - 1).Min(Function(k) Breiten(k) - Breiten(k - 1)), 1)
        g.LeInt = If(Laengen.Count > 1, Enumerable.Range(1, Laengen.Count - 1).Min(Function(k) Laengen(k) - Laengen(k - 1)), 1)
        SetAusdehnung(g)
        Anzahl = g.Zeilen * g.Spalten
        mGitter(Modell) = g
    End Sub

    ''' <summary>
    ''' Fills the caller's array from the analysed text grid; a point missing from the file gets
    ''' the pseudo value.
    ''' </summary>
    Public Sub BISPLES1(Modell As Integer, Anzahl As Integer, ByRef Erster As Single, ByRef Raum As Integer,
                        ByRef Kennung As Integer, ByRef Fehlsatz As Integer)
        Fehlsatz = 0
        Dim g As Gitter = GetGitter(Modell, Kennung)
        If g Is Nothing Then Return
        If Anzahl < g.Zeilen * g.Spalten Then Kennung = 6 : Return
        For k As Integer = 0 To g.Zeilen * g.Spalten - 1
            Unsafe.Add(Erster, k) = g.Pseudo
        Next
        For i As Integer = 0 To g.Punkte.Count - 1
            Dim p As Double() = g.Punkte(i)
            Dim Zeile As Double = (p(0) - g.BrMin) / g.BrInt
            Dim Spalte As Double = (p(1) - g.LeMin) / g.LeInt
            If Math.Abs(Zeile - Math.Round(Zeile)) > 0.001 Or Math.Abs(Spalte - Math.Round(Spalte)) > 0.001 Then
                Kennung = 7
                Fehlsatz = g.Zeilennummern(i)
                Return
            End If
            Unsafe.Add(Erster, CInt(Math.Round(Spalte)) * g.Zeilen + CInt(Math.Round(Zeile))) = p(2)
        Next
        Raum = g.Zeilen * g.Spalten
    End Sub

    ''' <summary>
    ''' Extent and spacing of the analysed grid in degrees.
    ''' </summary>
    Public Sub BISPPAR(Modell As Integer, ByRef BrMin As Double, ByRef LeMin As Double, ByRef BrMax As Double, ByRef LeMax As Double,
                       ByRef BrInt As Double, ByRef LeInt As Double, ByRef Zone1 As Integer, ByRef Zone2 As Integer, ByRef Kennung As Integer)
        Dim g As Gitter = GetGitter(Modell, Kennung)
        If g Is Nothing Then Return
        BrMin = g.BrMin : LeMin = g.LeMin : BrMax = g.BrMax : LeMax = g.LeMax : BrInt = g.BrInt : LeInt = g.LeInt
        Zone1 = 0
        Zone2 = 0
    End Sub

    ''' <summary>
    ''' Bicubic interpolation over the 4 x 4 grid points around the point.
    ''' </summary>
    Public Sub BISPPUN1(Modell As Integer, ByRef Erster As Single, Br As Double, Le As Double, ByRef Wert As Double, ByRef Kennung As Integer)
        Interpoliere(Modell, Erster, Br, Le, Wert, Kennung, -1, 2)
    End Sub

    ''' <summary>
    ''' Bilinear interpolation over the 2 x 2 grid points around the point.
    ''' </summary>
    Public Sub BILIPUN1(Modell As Integer, ByRef Erster As Single, Br As Double, Le As Double, ByRef Wert As Double, ByRef Kennung As Integer)
        Interpoliere(Modell, Erster, Br, Le, Wert, Kennung, 0, 1)
    End Sub

    ''' <summary>
    ''' Lagrange interpolation through the grid points Von to Bis (relative to the cell's south-west
    ''' corner) in both directions: 8 when one of them is missing or beyond the edge, 9 outside the
    ''' frame.
    ''' </summary>
    Private Sub Interpoliere(Modell As Integer, ByRef Erster As Single, Br As Double, Le As Double, ByRef Wert As Double,
                             ByRef Kennung As Integer, Von As Integer, Bis As Integer)
        Dim g As Gitter = GetGitter(Modell, Kennung)
        If g Is Nothing Then Return
        Dim fz As Double = (Br - g.BrMin) / g.BrInt
        Dim fs As Double = (Le - g.LeMin) / g.LeInt
        If fz < -0.000000001 Or fs < -0.000000001 Or fz > g.Zeilen - 1 + 0.000000001 Or fs > g.Spalten - 1 + 0.000000001 Then
            Kennung = 9
            Return
        End If
        Dim i As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(fz)), g.Zeilen - 2))
        Dim j As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(fs)), g.Spalten - 2))
        If i + Von < 0 Or j + Von < 0 Or i + Bis > g.Zeilen - 1 Or j + Bis > g.Spalten - 1 Then
            Kennung = 8
            Return
        End If
        Dim Summe As Double = 0
        For a As Integer = Von To Bis
            For b As Integer = Von To Bis
                Dim h As Double = Unsafe.Add(Erster, (j + b) * g.Zeilen + i + a)
                If h >= g.Pseudo Then
                    Kennung = 8
                    Return
                End If
                Summe += Gewicht(a, fz - i, Von, Bis) * Gewicht(b, fs - j, Von, Bis) * h
            Next
        Next
        Wert = Summe
    End Sub

    Private Shared Function Gewicht(n As Integer, t As Double, Von As Integer, Bis As Integer) As Double
        Dim w As Double = 1
        For m As Integer = Von To Bis
            If m <> n Then w *= (t - m) / (n - m)
        Next
        Return w
    End Function

    ''' <summary>
    ''' Defines a coordinate system; type 4 is UTM on ETRS89 (GRS80).
    ''' </summary>
    Public Sub DEFSYSTEM(System As Integer, Typ As Integer, Zonenparameter As Integer, ByRef Kennung As Integer)
        Kennung = If(Typ = 4, 0, 12)
        If Kennung = 0 Then mSysteme(System) = Typ
    End Sub

    ''' <summary>
    ''' UTM east (zone in front: 32476176.928 is zone 32) and north to latitude and longitude in
    ''' degrees.
    ''' </summary>
    Public Sub GKOGEG(System As Integer, Ost As Double, Nord As Double, ByRef Br As Double, ByRef Le As Double, ByRef Kennung As Integer)
        If Not mSysteme.ContainsKey(System) Then Kennung = 5 : Return
        Kennung = 0
        Dim Zone As Integer = CInt(Math.Floor(Ost / 1000000))
        Dim f As New CoordinateSystemFactory
        Dim Geo As GeographicCoordinateSystem = f.CreateGeographicCoordinateSystem("ETRS89", AngularUnit.Degrees,
            f.CreateHorizontalDatum("ETRS89", DatumType.HD_Geocentric, Ellipsoid.GRS80, Nothing),
            PrimeMeridian.Greenwich, New AxisInfo("Lon", AxisOrientationEnum.East), New AxisInfo("Lat", AxisOrientationEnum.North))
        Dim Parameter As New List(Of ProjectionParameter) From {
            New ProjectionParameter("latitude_of_origin", 0), New ProjectionParameter("central_meridian", Zone * 6 - 183),
            New ProjectionParameter("scale_factor", 0.9996), New ProjectionParameter("false_easting", 500000),
            New ProjectionParameter("false_northing", 0)}
        Dim Utm As ProjectedCoordinateSystem = f.CreateProjectedCoordinateSystem("UTM" & Zone, Geo,
            f.CreateProjection("UTM" & Zone, "transverse_mercator", Parameter), LinearUnit.Metre,
            New AxisInfo("East", AxisOrientationEnum.East), New AxisInfo("North", AxisOrientationEnum.North))
        Dim Ergebnis = New CoordinateTransformationFactory().CreateFromCoordinateSystems(Utm, Geo).MathTransform.Transform(New Double() {Ost - Zone * 1000000.0, Nord})
        Le = Ergebnis(0)
        Br = Ergebnis(1)
    End Sub

    ''' <summary>
    ''' The system's ellipsoid axes in metres.
    ''' </summary>
    Public Sub GIBELLPAR(System As Integer, ByRef GrosseHalbachse As Double, ByRef KleineHalbachse As Double, ByRef Kennung As Integer)
        If Not mSysteme.ContainsKey(System) Then Kennung = 5 : Return
        Kennung = 0
        GrosseHalbachse = Ellipsoid.GRS80.SemiMajorAxis
        KleineHalbachse = Ellipsoid.GRS80.SemiMinorAxis
    End Sub

End Class
