Imports Hoetra2016Dll
Imports System.Configuration
Imports System.Net

''' <summary>
''' Versionen des Programms und der Hoetra2016Dll sowie die Prüfung auf eine neue Version. Die
''' Adresse der Webseite steht in der App.config (appSettings, Schlüssel Webseite); die neueste
''' Versionsnummer liegt dort in der Datei version.txt.
''' </summary>
Public Class ClsVersionen

    Public ReadOnly Property Versionsinfo As String
        Get
            Return "Version " & My.Application.Info.Version.ToString(3) &
                   " (Hoetra2016Dll " & GetVersionNameHoetra2016DLL() & " vom " & GetVersionDatumHoetra2016DLL() & ")"
        End Get
    End Property

    Public ReadOnly Property Webseite As String
        Get
            Return ConfigurationManager.AppSettings("Webseite")
        End Get
    End Property

    ''' <summary>
    ''' Die neueste Version laut Webseite; Nothing, wenn die Webseite nicht erreichbar ist.
    ''' </summary>
    Private Function GetNeuesteVersion() As Version
        Try
            Using Client As New WebClient
                Return New Version(Client.DownloadString(New Uri(New Uri(Webseite), "version.txt")).Trim)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Beim Programmstart: meldet sich nur, wenn eine neuere Version vorliegt.
    ''' </summary>
    Public Sub UpdateCheck()
        Dim Neueste As Version = GetNeuesteVersion()
        If Neueste IsNot Nothing AndAlso Neueste > My.Application.Info.Version Then ZeigeNeueVersion(Neueste)
    End Sub

    ''' <summary>
    ''' Aus dem Menü: antwortet in jedem Fall.
    ''' </summary>
    Public Sub AufNeueVersionPrüfenMenu()
        Dim Neueste As Version = GetNeuesteVersion()
        If Neueste Is Nothing Then
            MessageBox.Show("Die Webseite " & Webseite & " ist nicht erreichbar.")
        ElseIf Neueste > My.Application.Info.Version Then
            ZeigeNeueVersion(Neueste)
        Else
            MessageBox.Show("Die Version " & My.Application.Info.Version.ToString(3) & " ist aktuell.")
        End If
    End Sub

    Private Sub ZeigeNeueVersion(Neueste As Version)
        MessageBox.Show("Eine neue Version " & Neueste.ToString & " von HOETRA2016 ist verfügbar unter " & Webseite)
    End Sub

End Class
