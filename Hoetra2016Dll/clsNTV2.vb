' Loads a height grid file through a ClsKoordtrans object and looks up a height difference for a
' point given as brPun and lePun. IniGitter calls BINTBANA, BINTB1MLES and BINTPSEU in that order.
' Each call runs only if the previous one returned status 0, and BINTB1MLES fills HoeGit.
' BerechnePunkt needs that filled array, so IniGitter must have succeeded first. Both methods
' return an empty string on success or a message built from the status code by GetErrStr.
Imports KoordtransLib
''' <summary>
''' Fachklasse zur Handhabung des im Bundesgebiet flächendeckenden 
''' hochaufgelösten Höhengitters SL12-NH140.
''' Das ist nicht das hochaufgelöste Geoidmodell aufgrund der Normalhöhennull des
''' Deutsche Haupthöhennetz 2016 (DHHN2016); das kommt dann von der SAPOS-App
''' </summary>
''' <remarks>
'''     Achsanzahl innerhalb der Residuenvereinfachung
'''     Achse parallel zum Meridian                                  0,015625 gon
'''     Achse senkrecht zum Meridian                                 0,015625 gon
''' </remarks>
Public Class ClsNTV2
    ''' <summary>
    ''' Grid values, sized to the point count that BINTBANA reports. It stays Nothing until
    ''' IniGitter gets past its first step.
    ''' </summary>
    Private Property HoeGit As Single()
    Private mBrMin As Double
    Private mLeMin As Double
    Private mBrMax As Double
    Private mLeMax As Double
    Private mBrInt As Double
    Private mLeInt As Double
    ''' <summary>
    ''' Eight-character buffers passed with their length to BINTBANA. SystemStart and SystemZiel
    ''' return whatever they contain afterwards.
    ''' </summary>
    Private mBezSysStart As String = New String(Chr(0), 8)
    Private mBezSysZiel As String = New String(Chr(0), 8)

    Public Const ERR_8 As String = "ZU INTERPOLIERENDER PUNKT LIEGT NICHT IM DEFINIERTEN BEREICH DES GITTERS "
    Public Const ERR_9 As String = "ZU INTERPOLIERENDER PUNKT LIEGT NICHT IM RAHMEN DES GITTERS"
    Public gKT As New ClsKoordtrans


    Public ReadOnly Property SystemStart As String
        Get
            Return mBezSysStart
        End Get
    End Property
    Public ReadOnly Property SystemZiel As String
        Get
            Return mBezSysZiel
        End Get
    End Property
    Public ReadOnly Property BrMin As Double
        Get
            Return mBrMin
        End Get
    End Property
    Public ReadOnly Property BrMax As Double
        Get
            Return mBrMax
        End Get
    End Property
    Public ReadOnly Property LeMin As Double
        Get
            Return mLeMin
        End Get
    End Property
    Public ReadOnly Property LeMax As Double
        Get
            Return mLeMax
        End Get
    End Property
    Public ReadOnly Property BrInt As Double
        Get
            Return mBrInt
        End Get
    End Property
    Public ReadOnly Property LeInt As Double
        Get
            Return mLeInt
        End Get
    End Property

    ''' <summary>
    ''' Every library call uses index 1. The extent, spacing and system names land in the fields
    ''' that back the read-only properties.
    ''' </summary>
    Public Function IniGitter(FileGitter As String) As String
        Dim einheit As Integer
        Dim n As Long              ' anzahl gitterpunkte
        Dim xmin, ymin, xmax, ymax As Double
        '
        Dim kennung As Integer
        Dim indfehlsatz As Integer

        Dim ErrStr As String = ""
        einheit = 0

        ' gitterbereich und punktzahl bestimmen
        gKT.BINTBANA(1 _
                 , FileGitter _
                 , Len(FileGitter) _
                 , einheit _
                 , mBrMin _
                 , mLeMin _
                 , mBrMax _
                 , mLeMax _
                 , mBrInt _
                 , mLeInt _
                 , n _
                 , xmin, ymin _
                 , xmax, ymax _
                 , mBezSysStart, Len(mBezSysStart) _
                 , mBezSysZiel, Len(mBezSysZiel) _
                 , kennung _
                 , indfehlsatz _
                 )
        If kennung <> 0 Then


            ErrStr = GetErrStr(kennung)
            ' For example, status 2 with indfehlsatz 0 finally reads "Fehler bei Initialisierung
            ' des Gitters: Fehler bei Function BINTBANA FEHLER BEIM OEFFNEN DER GITTERDATEI
            ' indFehlsatz: 0".
            ErrStr = "Fehler bei Function BINTBANA " & ErrStr & " indFehlsatz: " & indfehlsatz.ToString

        Else
            ' Upper bound n - 1 gives exactly n elements. For example, n = 1000 allows indices 0
            ' to 999.
            ReDim HoeGit(n - 1)

            ' gitter einstückig einlesen
            gKT.BINTB1MLES(1, n, HoeGit(0), kennung)
            If kennung <> 0 Then

                ErrStr = GetErrStr(kennung)
                ErrStr = "Fehler bei BINTB1MLES " & ErrStr

            Else
                ' pseudohöhe einstellen
                Dim Schwellenwert As Double = 999999
                gKT.BINTPSEU(1, Schwellenwert, 0, kennung)
                If kennung <> 0 Then

                    ErrStr = GetErrStr(kennung)
                    ErrStr = "Fehler bei BINTPSEU " & ErrStr

                End If
            End If
        End If

        If ErrStr <> "" Then
            ErrStr = "Fehler bei Initialisierung des Gitters: " & ErrStr
        End If
        IniGitter = ErrStr

    End Function

    ''' <summary>
    ''' Maps a status code to its message. 0 gives "", 1 to 13 give fixed texts, and any other code
    ''' gives its number followed by " unbekannter Fehler", for example "42 unbekannter Fehler".
    ''' </summary>
    Private Function GetErrStr(ErrCode As Integer) As String
        Dim Result As String = ""
        If ErrCode <> 0 Then
            Select Case ErrCode
                Case 1 : Result = "MODELLINDEX NICHT ERLAUBT"
                Case 2 : Result = "FEHLER BEIM OEFFNEN DER GITTERDATEI"
                Case 3 : Result = "KEIN GITTER GEFUNDEN"
                Case 4 : Result = "MEHR ALS maxanzGIP GITTERPUNKTE"
                Case 5 : Result = "KEIN ERSTMALIGES LESEN DER GITTERDATEI"
                Case 6 : Result = "kein zweites lesen der gitterdatei"
                Case 7 : Result = "FORMELLER FEHLER IN GITTERPUNKTDATENSATZ"
                Case 8 : Result = ERR_8
                Case 9 : Result = ERR_9
                Case 10 : Result = "FEHLER IN HEADERSATZ: SCHLÜSSELWORT NICHT ERLAUBT"
                Case 11 : Result = "FEHLER IN HEADERSATZ: WERT NICHT ERLAUBT"
                Case 12 : Result = "FEHLER IN HEADERSATZ: AUSPRÄGUNG NICHT REALISIERT"
                Case 13 : Result = "FEHLER IN HEADERSATZ: FEHLERHAFTES DATEIENDE"
                Case Else
                    Result = CStr(ErrCode) & " unbekannter Fehler"

            End Select
        End If

        GetErrStr = Result
    End Function


    ''' <summary>
    ''' Writes the result into dh and returns "" on success. It passes the first element of HoeGit,
    ''' so calling it before a successful IniGitter fails on the missing array.
    ''' </summary>
    Public Function BerechnePunkt(brPun As Double, lePun As Double, ByRef dh As Double) As String
        Dim routkennung As Integer
        Dim ErrStr As String = ""

        ' gitterwert suchen
        gKT.BISPPUN1(1, HoeGit(0), brPun, lePun, dh, routkennung)
        If routkennung <> 0 Then
            ' Only statuses 8 and 9 trigger the second routine. If BILIPUN1 then returns 0, dh
            ' comes from that call and the result is "". Any other first status is reported at
            ' once.
            If routkennung = 8 Or routkennung = 9 Then
                ' gitterwert linear interpoliert suchen
                gKT.BILIPUN1(1, HoeGit(0), brPun, lePun, dh, routkennung)
                If routkennung <> 0 Then
                    ErrStr = GetErrStr(routkennung)
                End If
            Else
                ErrStr = GetErrStr(routkennung)
            End If

        End If
        BerechnePunkt = ErrStr
    End Function

End Class
