''' <summary>
''' Reads command-line options into module state and runs one height transformation on a point file.
''' SetParameter is called once per option string. It puts file paths into the module fields and
''' puts switches into the shared gOptPrg options object. ShowParameter shows the option list in a
''' message box. StarteMulti takes every setting as an argument, checks them, optionally loads an
''' options file, and runs BerechneMulti on a new project. It gathers all errors into one collection
''' and returns Nothing when there are none.
''' </summary>
Module ModHoetra2016


    ''' <summary>
    ''' Shared options object that SetParameter fills for the keys G, T, U, K, R, Z and D, while the
    ''' paths for I, O and P go to the module fields.
    ''' </summary>
    Public gOptPrg As New Hoetra2016Dll.ClsOptPrg
    Public gKT As New KoordtransLib.ClsKoordtrans

    Public mFileIn As String = ""
    Public mFileResult As String = ""
    Public mFileProt As String = ""
    Public mFileIni As String = ""
    Private ReadOnly mIsUTM As Boolean = True
    Private ReadOnly mTrennzeichen As String = ";"
    Private ReadOnly mWithPKZ As Boolean = True

    ''' <summary>
    ''' Set by SetParameter when an option string has only one character, for example "h".
    ''' </summary>
    Public mGiveHelp As Boolean = False


    Public Versionen As New ClsVersionen


    ''' <summary>
    ''' Gibt die Liste der Parameter aus, wenn das Programm mit der Option /? gestartet wird oder wenn die Aufrufparameter
    ''' fehlerhaft übergeben wurden.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowParameter()
        ' The error collection here only gathers text lines, so that GetStringAll can join them
        ' for one message box.
        Dim tmpErrCol As New FB712EngToolsLib.clsErrCol
        tmpErrCol.AddString("Aufrufparameter über Konsole")
        tmpErrCol.AddString("")
        tmpErrCol.AddString("/d Ergebnisumfang (Standard: 0)")
        tmpErrCol.AddString("/g Gitterdatei")
        tmpErrCol.AddString("/h Hilfe")
        tmpErrCol.AddString("/i Eingabedatei")
        tmpErrCol.AddString("/k Punktkennzeichen verwenden (0=nein,1=ja ; Standard: 0)")
        tmpErrCol.AddString("/o Ergebnisdatei")
        tmpErrCol.AddString("/p Protokoll bzw. Fehlerdatei (optional)")
        tmpErrCol.AddString("/r Rücktransformation (0=nein,1=ja  ; Standard: 0)")
        tmpErrCol.AddString("/t Spaltentrennzeichen (Standard: 0=Semikolon)")
        tmpErrCol.AddString("/u UTM-Koordinaten verwenden (0=nein,1=ja ; Standard: 1)")
        tmpErrCol.AddString("/z Offset UTM-Zone")
        tmpErrCol.AddString("")
        tmpErrCol.AddString("Beispiel: Hoetra2016 /gc:\Daten\hoetra2016.gsb/ic:\Daten\Eingabedatei.dat/oc:\Daten\Ausgabedatei.dat")
        MessageBox.Show(tmpErrCol.GetStringAll)
    End Sub

    ''' <summary>
    ''' Verarbeitet die als Aufrufparameter übergebenen Optionen und Punktlisten für die Transformation
    ''' </summary>
    ''' <param name="Para"></param>
    ''' <remarks></remarks>
    Public Function SetParameter(ByVal Para As String) As FB712EngToolsLib.clsErrCol
        Dim tmpErrCol As New FB712EngToolsLib.clsErrCol
        If Para Is Nothing = False Then
            If Para.Length > 1 Then
                Dim OptKey As String = Para.Substring(0, 1).ToUpper
                Dim OptValue As String = Para.Substring(1).Trim
                If OptKey = "I" Then
                    mFileIn = OptValue
                ElseIf OptKey = "O" Then
                    mFileResult = OptValue
                ElseIf OptKey = "G" Then
                    gOptPrg.FileGitter = OptValue
                ElseIf OptKey = "P" Then
                    mFileProt = OptValue
                ElseIf OptKey = "T" Then
                    ' A non-numeric value is reported, and the separator key keeps its previous
                    ' setting.
                    If IsNumeric(OptValue) Then
                        gOptPrg.KeyTrennzeichen = Integer.Parse(OptValue)
                    Else
                        tmpErrCol.AddString("KeyTrennzeichen ungültig: " & OptValue)
                    End If
                ElseIf OptKey = "U" Then
                    ' Only the exact value "0" switches this off, so "u1", "ux" and "u " (trimmed
                    ' to "") all give True; K and R follow the same rule.
                    If OptValue = "0" Then
                        gOptPrg.IsUTM = False
                    Else
                        gOptPrg.IsUTM = True
                    End If
                ElseIf OptKey = "K" Then
                    If OptValue = "0" Then
                        gOptPrg.WithPKZ = False
                    Else
                        gOptPrg.WithPKZ = True
                    End If
                ElseIf OptKey = "R" Then
                    If OptValue = "0" Then
                        gOptPrg.IsTransRueck = False
                    Else
                        gOptPrg.IsTransRueck = True
                    End If
                ElseIf OptKey = "Z" Then
                    ' The zone offset is stored as the raw string without any check.
                    gOptPrg.OffsetUTMZone = OptValue
                ElseIf OptKey = "D" Then
                    If IsNumeric(OptValue) Then
                        gOptPrg.OutPara = Integer.Parse(OptValue)
                    Else
                        tmpErrCol.AddString("Ausgabeparameter ungültig: " & OptValue)
                    End If
                End If
            Else
                mGiveHelp = True
            End If
        End If
        ' No errors yields Nothing, so callers test for Nothing instead of Count.
        If tmpErrCol.Count = 0 Then tmpErrCol = Nothing
        Return tmpErrCol
    End Function

    ''' <summary>
    ''' Für jede für die Berechnung festgelegte Dateie wird ein Hoetra2016-Projekt angelegt und
    ''' und bei jeder Eingabedatei wird das Projekt für diese Datei einmal aufgerufen.
    ''' </summary>
    Public Function StarteMulti(ByVal bIsUTM As Boolean,
                                ByVal KeyTrennzeichen As Integer,
                                ByVal FileGitter As String,
                                ByVal FileIn As String,
                                ByVal FileResult As String,
                                ByVal FileIni As String,
                                ByVal IsWorkingStep As Boolean,
                                ByVal WithPKZ As Boolean,
                                ByVal IsTransRueck As Boolean,
                                ByVal ParaOut As Integer,
                                Optional ByVal OffSetUTMZone As String = "") As FB712EngToolsLib.clsErrCol
        Dim tmpErrCol As FB712EngToolsLib.clsErrCol

        ' "c:\Daten\Eingabedatei.dat" gives the project name "Eingabedatei".
        Dim ProjektName = System.IO.Path.GetFileNameWithoutExtension(FileIn)

        Dim allErrCol As New FB712EngToolsLib.clsErrCol

        Dim ProjektHoetra2016 As New Hoetra2016Dll.ClsHoetraProjekt
        Dim myOptPrg As New Hoetra2016Dll.ClsOptPrg

        ' All of these checks run before the jump, so every missing entry is reported together.
        If FileGitter = "" Then allErrCol.AddString("Keine Gitterdatei angegeben")
        If FileIn = "" Then allErrCol.AddString("Keine Eingabedatei angegeben")
        If FileResult = "" Then allErrCol.AddString("Keine Ergebnisdatei angegeben")

        If Hoetra2016Dll.ClsHoetraProjekt.CheckTrennzeichen(KeyTrennzeichen) = False Then allErrCol.AddString("KeyTrennzeichen ungültig: " & KeyTrennzeichen.ToString)

        ' Any input error skips the calculation and goes straight to the common exit.
        If allErrCol.Count > 0 Then
            '#Anfang Fehlermeldungen zusammenfassen
            GoTo Abschluss
            '#Ende Fehlermeldungen zusammenfassen
        End If

        ' Turns the validated separator key into the separator string used by the calculation and
        ' by WriteResults.
        Dim myTrennzeichen As String = Hoetra2016Dll.ClsHoetraProjekt.GetTrennzeichenByvalue(KeyTrennzeichen)
        ProjektHoetra2016.TransRueck = IsTransRueck
        ProjektHoetra2016.ParaOut = ParaOut
        ' The options file is optional, and an error while loading it ends the run; only loaded
        ' options are attached to the project.
        If FileIni <> "" Then
            myOptPrg.Filename = FileIni
            tmpErrCol = myOptPrg.LoadOptions
            If tmpErrCol Is Nothing = False Then
                allErrCol.Add(tmpErrCol)
                GoTo Abschluss
            End If
            ProjektHoetra2016.OptPrg = myOptPrg
        End If

        ' In working-step mode the result file, the WithPKZ flag and the zone offset go straight
        ' into BerechneMulti. The offset is cleared for geographic coordinates, so it only reaches
        ' UTM runs.
        If IsWorkingStep Then
            If Not bIsUTM Then OffSetUTMZone = ""
            tmpErrCol = ProjektHoetra2016.BerechneMulti(FileGitter, FileIn, FileResult, bIsUTM, myTrennzeichen, WithPKZ, OffSetUTMZone)
        Else
            ' Without working-step mode the four-argument overload runs, and the results are
            ' written in the success branch below.
            tmpErrCol = ProjektHoetra2016.BerechneMulti(FileGitter, FileIn, bIsUTM, myTrennzeichen)
            If ProjektHoetra2016.Punkte.IsWithHoehe Then
                ' The name gets an "H" when the points carry heights, for example "EingabedateiH".
                ProjektName = ProjektName + "H"
            End If
        End If

        ' Only ErrCode -1 counts as failure; a returned collection with any other code takes the
        ' success branch.
        If tmpErrCol Is Nothing = False AndAlso tmpErrCol.ErrCode = -1 Then
            allErrCol.Add(tmpErrCol)
            tmpErrCol = New FB712EngToolsLib.clsErrCol
            If bIsUTM = False Then
                tmpErrCol.AddString("Koordinaten: Geografisch")
            Else
                tmpErrCol.AddString("Koordinaten: UTM")
            End If
            tmpErrCol.AddString("Trennzeichen: " & Hoetra2016Dll.ClsHoetraProjekt.GetInfoStrTrennzeichenByvalue(KeyTrennzeichen))
            tmpErrCol.Name = "Folgende Einstellungen wurden berücksichtigt:"
            tmpErrCol.AddString("")
            ' The settings block goes in at position 0, so the coordinate type and separator that
            ' were used come before the calculation errors; the headline lines are then added with
            ' InsertString.
            allErrCol.Insert(0, tmpErrCol)
            allErrCol.InsertString("")
            allErrCol.InsertString("Fehler bei der Auswertung mit Hoetra2016")
        Else
            ' The name and the written results are set only on success.
            ProjektHoetra2016.Name = ProjektName
            If Not IsWorkingStep Then
                ProjektHoetra2016.Punkte.WriteResults(FileResult, myTrennzeichen)
            End If
        End If

Abschluss:
        ' Success is signalled by Nothing, the same rule SetParameter uses.
        If allErrCol.Count = 0 Then
            allErrCol = Nothing
        Else
            allErrCol.Name = "Fehler bei Berechnung einer Punktliste"
        End If
        Return allErrCol
    End Function

End Module
