' Holds the program settings of the height transformation library and fills them from an INI-style
' configuration file, whose path must be set through Filename before LoadOptions is called. Each
' field starts with a built-in default. LoadOptions reads each key of the section HOETRA and
' passes the current field value as the fallback, so a key missing from the file leaves its field
' unchanged. Problems are gathered in a clsErrCol that is returned, or Nothing when there were
' none. The properties then expose the loaded values, and WithHeader derives its flag from the bit
' field OutPara.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class ClsOptPrg
    Private mFilename As String                         'Dateiname der Konfigurationsdatei
    'Programmeinstellungen--------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private mPrintProfil As String = "PDFCreator"   'Wert aus Datendatei
    ''' <summary>
    ''' Cleared at the end of a load that got through all keys; no member of this class sets it to
    ''' True.
    ''' </summary>
    Private mChanged As Boolean                         'Das Programm wurde im Vergleich zur Datendatei geändert
    Private mIsTest As Boolean = False              ' Flag, ob sich das Programm im Testmodus befindet
    Private mNameSystem1 As String = "DHHN92x"
    Private mNameSystem2 As String = "DHHN2016x"
    Private mNameBetreiber As String = "Arbeitsgemeinschaft der Vermessungsverwaltungen der Länder der Bundesrepublik Deutschland (SelnoVia)"
    Private mInfomain As String = "HOETRA2016 ist eine Internet-Anwendung der SelnoVia für die automationsgestützte Höhentransformation DHHN92 nach DHHN2016"
    Private mFileGitter As String = "Hoetra2016.gsb"
    Private mIsUTM As Boolean = True
    ''' <summary>
    ''' Read from the key KeyTrennzeichen and then checked by ClsHoetraProjekt.CheckTrennzeichen; an
    ''' invalid value is kept but reported.
    ''' </summary>
    Private mKeyTrennzeichen As Integer = 0
    Private mIsMultiStep As Boolean = False         ' Flag, ob bei Berechnung die Multistep-Funktion angewendet werden soll      
    Private mWithPKZ As Boolean = True              ' Flag, ob die Punkte mit PKZ ausgewertet werden
    Private mOutPara As Integer = 0                 'Legt die Spalten fest, die bei der Ausgabe ausgegeben werden. Für Werteaufbau siehe clsParaMustPunkt
    Private mIsTransRueck As Boolean = False        'Legt den Transformationsrichtung fest. Falls True muss DHHN2016 in DHHN92 geschrieben werden
    Private mIsBKGFile As Boolean = True
    ''' <summary>
    ''' Taken from the file verbatim as text; no parsing or check is done on it here.
    ''' </summary>
    Private mOffsetUTMZone As String = ""
    ''' <summary>
    ''' Not touched by LoadOptions, so it keeps its default unless a caller sets it.
    ''' </summary>
    Public Property Versionsprüfung As Boolean = True

    Public Property OffsetUTMZone As String
        Get
            Return mOffsetUTMZone
        End Get
        Set(value As String)
            mOffsetUTMZone = value
        End Set
    End Property

    Public Property IsBKGFile As Boolean
        Get
            Return mIsBKGFile
        End Get
        Set(value As Boolean)
            mIsBKGFile = value
        End Set
    End Property

    Public Property OutPara As Integer
        Get
            Return mOutPara
        End Get
        Set(value As Integer)
            mOutPara = value
        End Set
    End Property

    Public Property FileGitter As String
        Get
            Return mFileGitter
        End Get
        Set(value As String)
            mFileGitter = value
        End Set
    End Property

    Public Property IsUTM As Boolean
        Get
            Return mIsUTM
        End Get
        Set(value As Boolean)
            mIsUTM = value
        End Set
    End Property

    Public Property IsTransRueck As Boolean
        Get
            Return mIsTransRueck
        End Get
        Set(value As Boolean)
            mIsTransRueck = value
        End Set
    End Property

    ''' <summary>
    ''' True when the bit ClsHoetraPunkt.PARA_OUT_HEADER is set in OutPara, so setting OutPara or
    ''' loading the key ParaOut also switches this flag; with the default OutPara of 0 it is False.
    ''' </summary>
    Public ReadOnly Property WithHeader As Boolean
        Get
            Return (mOutPara And ClsHoetraPunkt.PARA_OUT_HEADER) <> 0
        End Get
    End Property

    Public Property IsMultiStep As Boolean
        Get
            Return mIsMultiStep
        End Get
        Set(value As Boolean)
            mIsMultiStep = value
        End Set
    End Property
    Public Property WithPKZ As Boolean
        Get
            Return mWithPKZ
        End Get
        Set(value As Boolean)
            mWithPKZ = value
        End Set
    End Property


    Public Property KeyTrennzeichen As Integer
        Get
            Return mKeyTrennzeichen
        End Get
        Set(value As Integer)
            mKeyTrennzeichen = value
        End Set
    End Property

    Public ReadOnly Property InfoMain As String
        Get
            Return mInfomain
        End Get
    End Property

    Public ReadOnly Property NameBetreiber As String
        Get
            Return mNameBetreiber
        End Get
    End Property


    Public Property NameSystem1 As String
        Get
            Return mNameSystem1
        End Get
        Set(value As String)
            mNameSystem1 = value
        End Set
    End Property
    Public Property NameSystem2 As String
        Get
            Return mNameSystem2
        End Get
        Set(value As String)
            mNameSystem2 = value
        End Set
    End Property


    Public ReadOnly Property IsTest() As Boolean
        Get
            Return mIsTest
        End Get
    End Property


    Public Property Filename() As String
        Get
            Return mFilename
        End Get
        Set(ByVal Value As String)
            mFilename = Value
        End Set
    End Property


    Public Property PrintProfil() As String
        Get
            Return mPrintProfil
        End Get
        Set(ByVal Value As String)
            mPrintProfil = Value
        End Set
    End Property


    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
        "WritePrivateProfileStringA" (ByVal lpSelectionName As String, _
        ByVal lpKeyName As String, ByVal lpString As String, _
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns Nothing when the file was read without any message; otherwise the collection holds
    ''' the messages and its Name names the file. A missing file gives ErrCode 2 and leaves all
    ''' defaults in place. An exception gives ErrCode -1 and stops reading, so keys before the
    ''' failing one are already applied and later ones keep their previous values. An invalid
    ''' separator only adds a message and leaves ErrCode as it is.
    ''' </summary>
    Public Function LoadOptions() As FB712EngToolsLib.clsErrCol
        Dim ini As String
        Dim RetVar As Long
        Dim ArrKey As New ArrayList
        ' One buffer of 260 characters is reused for every read; a longer value comes back cut
        ' off, and the returned count tells how much of the buffer is valid.
        Dim tmpStr As String = New String(vbNullChar, 260)
        Dim tmpStr2 As String = ""
        Dim lpAppName, lpKeyName As String

        LoadOptions = New FB712EngToolsLib.clsErrCol
        ini = mFilename
        Try
            'Prüfen, ob Datei geladen werden kann
            If Not File.Exists(ini) Then
                LoadOptions.AddString("Initialisierungsdatei " & ini & " nicht gefunden")
                LoadOptions.AddString("Es werden die Grundeinstellungen von SolteRex.NRW verwendet")
                LoadOptions.ErrCode = 2
                GoTo ExitFunc
            End If

            'Programmeinstellungen --------------------------------------------------------------------
            lpAppName = "HOETRA"
            tmpStr2 = mPrintProfil
            lpKeyName = "Druckprofil"
            ' The current field value is passed as the default. Left(tmpStr, RetVar) keeps just
            ' the characters returned and drops whatever an earlier, longer read left in the
            ' buffer.
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mPrintProfil = Left(tmpStr, RetVar)

            tmpStr2 = mInfomain
            lpKeyName = "InfoMain"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mInfomain = Left(tmpStr, RetVar)

            tmpStr2 = mNameBetreiber
            lpKeyName = "NameBetreiber"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mNameBetreiber = Left(tmpStr, RetVar)

            tmpStr2 = mFileGitter
            lpKeyName = "FileGitter"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mFileGitter = Left(tmpStr, RetVar)

            ' The integer is turned into text for the default, e.g. 0 becomes "0".
            tmpStr2 = mKeyTrennzeichen
            lpKeyName = "KeyTrennzeichen"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            ' CInt throws on an empty or non-numeric entry such as "abc"; the Catch below then
            ' ends the load with ErrCode -1.
            mKeyTrennzeichen = CInt(Left(tmpStr, RetVar))

            tmpStr2 = mOffsetUTMZone
            lpKeyName = "OffsetUTMZone"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mOffsetUTMZone = Left(tmpStr, RetVar)

            ' Flags are passed as "1" or "0" defaults. On reading, only the exact text "0" gives
            ' False, so "1", "yes" or an empty entry all give True.
            If mIsUTM Then
                tmpStr2 = "1"
            Else
                tmpStr2 = "0"
            End If
            lpKeyName = "IsUTM"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            tmpStr2 = Left(tmpStr, RetVar)

            If tmpStr2 = "0" Then
                mIsUTM = False
            Else
                mIsUTM = True
            End If

            If mIsTransRueck Then
                tmpStr2 = "1"
            Else
                tmpStr2 = "0"
            End If
            lpKeyName = "IsTransRueck"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            tmpStr2 = Left(tmpStr, RetVar)
            If tmpStr2 = "0" Then
                mIsTransRueck = False
            Else
                mIsTransRueck = True
            End If

            If Me.mWithPKZ Then
                tmpStr2 = "1"
            Else
                tmpStr2 = "0"
            End If
            lpKeyName = "IsWithPKZ"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            tmpStr2 = Left(tmpStr, RetVar)
            If tmpStr2 = "0" Then
                Me.mWithPKZ = False
            Else
                Me.mWithPKZ = True
            End If

            If mIsBKGFile Then
                tmpStr2 = "1"
            Else
                tmpStr2 = "0"
            End If
            lpKeyName = "IsBKGFile"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            tmpStr2 = Left(tmpStr, RetVar)
            If tmpStr2 = "0" Then
                mIsBKGFile = False
            Else
                mIsBKGFile = True
            End If

            ' Same conversion as for KeyTrennzeichen: the bit field is stored as a decimal number,
            ' and a non-numeric entry makes CInt throw.
            tmpStr2 = mOutPara
            lpKeyName = "ParaOut"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            mOutPara = CInt(Left(tmpStr, RetVar))

            If mIsTest Then
                tmpStr2 = "1"
            Else
                tmpStr2 = "0"
            End If
            ' This is the only place where IsTest can change, because the property has no setter.
            lpKeyName = "Testversion"
            RetVar = GetPrivateProfileString(lpAppName, lpKeyName, tmpStr2, tmpStr, 260, ini)
            tmpStr2 = Left(tmpStr, RetVar)
            If tmpStr2 = "0" Then
                mIsTest = False
            Else
                mIsTest = True
            End If

            ' Checked only after all keys are read, so a bad separator does not stop the load; the
            ' value stays in mKeyTrennzeichen.
            If Not ClsHoetraProjekt.CheckTrennzeichen(mKeyTrennzeichen) Then
                LoadOptions.AddString("KeyTrennzeichen ungültig: " & mKeyTrennzeichen.ToString)
            End If
            ' Skipped when an exception occurs, so mChanged then keeps its earlier value.
            mChanged = False

        Catch ex As Exception
            LoadOptions.ErrCode = -1
            LoadOptions.AddString("Allgemeiner Fehler: " & ex.Message)
        End Try
' Reached by the GoTo for a missing file as well as by the normal and the exception paths.
ExitFunc:
        ' An empty collection means success and is turned into Nothing, so callers test the result
        ' for Nothing rather than reading ErrCode.
        If LoadOptions.Count = 0 Then
            LoadOptions = Nothing
        Else
            LoadOptions.Name = "Fehler beim Lesen der Initialisierungsdatei: " & ini
        End If

    End Function

End Class
