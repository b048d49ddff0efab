Imports System.Reflection

' The jobs share the program's module state (gOptPrg and the file names), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHilfe

    ''' <summary>
    ''' The stand-in grid, copied beside the tests as beside the program.
    ''' </summary>
    Public ReadOnly Gitter As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hoetra2016.gsb")

    ''' <summary>
    ''' The stand-in grid's heights: 0.02 + 0.01 sin(lon - 6) + 0.008 cos(2 (lat - 50)) metres.
    ''' </summary>
    Public Function Modell(Br As Double, Le As Double) As Double
        Return 0.02 + 0.01 * Math.Sin(Le - 6) + 0.008 * Math.Cos(2 * (Br - 50))
    End Function

    ''' <summary>
    ''' A path in the tests' temporary folder, written with Inhalt, or removed when Inhalt is Nothing.
    ''' </summary>
    Public Function NeueDatei(Name As String, Optional Inhalt As String = Nothing) As String
        Dim Pfad As String = IO.Path.Combine(IO.Path.GetTempPath, "Hoetra2016Tests", Name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Pfad))
        If Inhalt Is Nothing Then IO.File.Delete(Pfad) Else IO.File.WriteAllText(Pfad, Inhalt)
        Return Pfad
    End Function

    ''' <summary>
    ''' Runs Aktion, closes every message box it shows (Mono's MessageBoxForm) and returns their texts.
    ''' </summary>
    Public Function Meldungen(Aktion As Action) As List(Of String)
        Dim Texte As New List(Of String)
        Using Uhr As New Timer With {.Interval = 50}
            AddHandler Uhr.Tick, Sub()
                                     For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                                         Texte.Add(Box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box))
                                         Box.Close()
                                     Next
                                 End Sub
            Uhr.Start()
            Aktion()
        End Using
        Return Texte
    End Function

    ''' <summary>
    ''' Calls a form's event handler as a click on its control does.
    ''' </summary>
    Public Sub Klicke(Formular As Form, Handler As String)
        Formular.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Formular, {Nothing, Nothing})
    End Sub

End Module
