' Windows form that carries out one print action, chosen through PrintModus, for the protocol set
' in Protokoll, and then closes itself at once. Both Protokoll and PrintModus must be set before
' the form is shown, because the Load handler reads them. The print document draws its pages by
' having the protocol write itself, and the BeginPrint handler resets the protocol so each print
' run starts at its first page. In PDF mode errors are kept in ErrCol.
Imports System.IO

Public Class frmCtrlCreatePDF
    Public Const PRINTMODUS_PRINTER = 0
    Public Const PRINTMODUS_PREVIEW = 1
    Public Const PRINTMODUS_PDF = 2
    Private Const SUFFIX_PS As String = ".ps"
    Private mPrintProfil As String
    Private mPrintModus As Integer
    Private mProt As ClsHoetraProtokoll
    Private mErr As FB712EngToolsLib.clsErrCol

    ''' <summary>
    ''' Set only in PDF mode; Nothing when that run produced no message.
    ''' </summary>
    Public ReadOnly Property ErrCol As FB712EngToolsLib.clsErrCol
        Get
            Return mErr
        End Get
    End Property


    Public Property Protokoll As ClsHoetraProtokoll
        Get
            Return mProt
        End Get
        Set(value As ClsHoetraProtokoll)
            mProt = value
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
    Public Property PrintModus() As Integer
        Get
            Return mPrintModus
        End Get
        Set(ByVal Value As Integer)
            mPrintModus = Value
        End Set
    End Property

    Private Sub frmCtrlCreatePDF_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' DialogResult is OK whatever the print action does, so a caller learns of failures only
        ' through ErrCol.
        Me.DialogResult = DialogResult.OK
        Me.PrintDoc.DocumentName = mProt.Filename
        If Me.mPrintModus = PRINTMODUS_PDF Then
            mErr = Me.PDFCreate()
        ElseIf Me.mPrintModus = PRINTMODUS_PREVIEW Then
            Me.Druckvorschau()
        Else
            ' Any mode other than 1 or 2 prints to a printer chosen in the print dialog.
            Me.ProtokollDrucken()
        End If
        Me.Close()

    End Sub
    Public Sub ProtokollDrucken()
        Me.PrintDia.Document = Me.PrintDoc
        If Me.PrintDia.ShowDialog = DialogResult.OK Then
            Me.PrintDoc.Print()
        End If

    End Sub
    Public Sub Druckvorschau()
        Me.PrintPrevDia.Document = Me.PrintDoc
        Me.PrintDia.Document = Me.PrintDoc
        If Me.PrintDia.ShowDialog = DialogResult.OK Then
            If Me.PrintPrevDia.ShowDialog = DialogResult.OK Then
                Me.PrintDoc.Print()
            End If
        End If
    End Sub

    Public Function PDFCreate() As FB712EngToolsLib.clsErrCol
        Dim pfad, filetemp As String

        PDFCreate = New FB712EngToolsLib.clsErrCol
        pfad = Path.GetDirectoryName(mProt.Filename)
        filetemp = Path.GetFileNameWithoutExtension(mProt.Filename)

        Try
            Me.PrintDia.Document = Me.PrintDoc
            ' The profile is used as a printer name; IsValid is False when no installed printer
            ' has that name.
            Me.PrintDoc.PrinterSettings.PrinterName = Me.mPrintProfil
            If PrintDoc.PrinterSettings.IsValid Then
                Me.PrintDoc.DocumentName = filetemp
                ' The printer output goes beside the protocol's file, under its name with the suffix .ps.
                Me.PrintDoc.PrinterSettings.PrintToFile = True
                ' For a protocol file D:\out\job1.txt this gives D:\out\job1.ps.
                Me.PrintDoc.PrinterSettings.PrintFileName = Path.Combine(pfad, filetemp & SUFFIX_PS)
                Me.PrintDoc.Print()
            Else
                PDFCreate.AddString("Druckertreiber '" & mPrintProfil & "' nicht gefunden")
            End If
        Catch ex As Exception
            PDFCreate.AddString(ex.Message)
        End Try
        If PDFCreate.Count = 0 Then PDFCreate = Nothing

    End Function


    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        'Inhalt drucken ------------------------------------------------
        Dim g As Graphics = e.Graphics

        ' Millimetres are set as the unit on every page, so the protocol's drawing code works in
        ' mm.
        g.PageUnit = Drawing.GraphicsUnit.Millimeter

        Me.mProt.WriteProtokoll(g)
        ' A positive AktProtStatus means the protocol still has content, so another PrintPage
        ' follows.
        If Me.mProt.AktProtStatus > 0 Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub
    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        ' Runs before each print run, including the rendering done by the preview dialog, so the
        ' protocol restarts from its first page rather than continuing from the previous run.
        Me.mProt.Ini()
    End Sub
End Class
