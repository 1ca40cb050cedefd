Imports System.ComponentModel
Imports Chronos.Query.Auswertungen

Public Class frmResponsibilityList

#Region " Konstruktor "
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

#End Region
#Region " private Methoden "
#Region " Ereignissethoden (Form) "

    Private Sub frmResponsibilityList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        Me.tsHead.BackColor = Base.ColorTable.Background.Form_Light

        MyBase.CompanyIDLabel = Me.tslblFirmaID
    End Sub

    Private Sub frmResponsibilityList_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()
        ' The flag is cleared here so the guard in ReloadForm does not skip the first load.
        MyBase.ATFormReloading = False

        'Die Form neu laden
        Call Me.ReloadForm()
    End Sub

#End Region
#Region " Ereignismethoden (Datagrid) "

#End Region
#Region " Ereignismethoden (Toolstripbuttons) "

#End Region
#Region " Ereignismethoden (sonstige) "

#End Region
#Region " Methoden (sonstige) "
#End Region


    ''' <summary>
    ''' Both buttons stay disabled while loading, so a refresh or print cannot start on a
    ''' half-filled grid.
    ''' </summary>
    Private Sub ReloadForm()
        'Wenn ATFormReloading noch True sein sollte, braucht die Form
        'nicht neu geladen zu werden. Dann ist sie noch in Arbeit.
        If Me.ATFormReloading Then Exit Sub

        Using New Base.WaitCursor
            'Setzen der Flags
            MyBase.ATFormReloading = True
            Me.tscmdRefresh.Enabled = False
            Me.tscmdPrint.Enabled = False
            Try

            'Daten laden
            With Me.dgData
                'Die Daten der Form aktualisieren
                .DataSource = mdlQuery_Auswertungen.GetResponsibilityList(MyBase.CompanyId)

                'Das Zeilenumbruch-Flag für das Grid setzen
                .Columns(3).DefaultCellStyle.WrapMode = DataGridViewTriState.True

                'Das Grid auf alle Daten ausrichten bzw. die Höhe anpassen
                .AutoResizeColumns()
                ' Column 3 wraps, so row heights depend on the column widths; rows are sized only
                ' after the first column pass, and the columns are sized again afterwards.
                .AutoResizeRows()
                .AutoResizeColumns()
            End With

            Finally
            'Die Flags zurücksetzen
            Me.tscmdPrint.Enabled = True
            Me.tscmdRefresh.Enabled = True
            MyBase.ATFormReloading = False
            End Try
        End Using
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        'Den Drucken-Knopf sperren
        Me.tscmdPrint.Enabled = False

        'Das Drucken starten
        Me.PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        Me.tscmdPrint.Enabled = True
    End Sub

    ''' <summary>
    ''' Reset for every print job, so the GridPrinter is rebuilt with the new job's Graphics and
    ''' page numbering restarts at 1.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        Me.IsPrintCalced = False
        Me.PageNumber = 0
    End Sub

    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter is created only on the first page of a job and reused on later pages.
        If Not Me.IsPrintCalced Then
            Me.IsPrintCalced = True

            'Den GridPrinter vorbereiten
            gpReport = New GridPrinter(Me.dgData, e.Graphics, Me.PrintFont)
            gpReport.HeaderTextCenter = MyBase.Text
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        'Die Grid-Größe anpassen
        Me.PageNumber += 1
        Dim pMarginSpace As RectangleF = e.MarginBounds
        Dim pDrawPoint As New PointF(pMarginSpace.Left, pMarginSpace.Top)
        gpReport.PrintHeaderAndFooter(pMarginSpace, pDrawPoint, e, Me.PageNumber)

        gpReport.AutoScaleToPage(pMarginSpace, pDrawPoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        'Bei gefüllter Seite drucken
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pDrawPoint, pMarginSpace, e)

            'Prüfen, ob weitere Seiten gedruckt werden
            If e.HasMorePages Then Exit Sub
        End If
    End Sub


    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Me.ReloadForm()
    End Sub

#End Region
End Class
