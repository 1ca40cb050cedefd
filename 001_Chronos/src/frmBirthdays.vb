Imports Base
Imports Base.ColorTable
Imports Datapharm

Public Class frmBirthdays

    ''' <summary>
    ''' GridPrinter Klasse 
    ''' </summary>
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

#Region "FormLoad,Show"
    Private Sub frmBirthdays_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Background.Form_Light
        tsHead.BackColor = Background.Form_Light
        CompanyIDLabel = tslblFirmaID
    End Sub

    Private Sub frmBirthdays_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Paints the form before the blocking data load starts.
        Me.Refresh()
        ' Clears the flag before the first load so the guard in ReloadForm lets it through.
        ATFormReloading = False
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Does nothing while a reload is running, so repeated refresh clicks cannot start a second
    ''' load.
    ''' </summary>
    Private Sub ReloadForm()
        If Not ATFormReloading Then
            Using New WaitCursor
                ATFormReloading = True
                Try

                ' Print and refresh stay disabled until the grid is filled again.
                tscmdRefresh.Enabled = False
                tscmdPrint.Enabled = False


                With dgData
                    .DataSource = Query.Auswertungen.GetBirthdays(CompanyId)

                    ' Formatierung 
                    .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ' Columns are addressed by position, so this formatting depends on the column
                    ' order returned by GetBirthdays.
                    .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Columns(4).Visible = False

                    .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .AutoResizeColumns()
                End With

                Finally
                tscmdPrint.Enabled = True
                tscmdRefresh.Enabled = True
                ATFormReloading = False
                End Try
            End Using
        End If
    End Sub
#End Region

#Region "ToolStrip"
#Region "Print"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Re-enabled in PrintDialogClosed, so only one print dialog can be open at a time.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Reset per print job so each job rebuilds the GridPrinter from the current grid and
        ' numbers its pages from 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage

        If Not IsPrintCalced Then
            ' The GridPrinter is built once, on the first page, with that page's Graphics.
            IsPrintCalced = True

            ' Grid neu aufbauen bei jedem Druck!!!!!!
            gpReport = New GridPrinter(dgData, e.Graphics, PrintFont)

            ' Kopfdaten übernehmen
            gpReport.HeaderTextCenter = Me.Text
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        ' Den Ausgabebereich kopieren, da er per Ref übergeben wird
        ' und sich daher durch Print-Aufruf verändert.
        ' Diese Variablen werden in Schleife und Druck benötigt
        PageNumber += 1
        ' Local copies, because the GridPrinter calls take them by reference and change them.
        Dim gridBounds As RectangleF = e.MarginBounds
        Dim gridOrigin As PointF = New PointF(gridBounds.Left, gridBounds.Top)

        ' Print Header and footer (if any are defined)
        gpReport.PrintHeaderAndFooter(gridBounds, gridOrigin, e, PageNumber)

        ' Automatically scale the column widths if necessary
        ' to fit across the width of the margin bounds.
        gpReport.AutoScaleToPage(gridBounds, gridOrigin, e,
                                   GridPrinter.AutoScale.ShrinkOrStrech, _
                                   GridPrinter.AutoScale.None)

        ' Print Grid Rows (until out of gridBounds, or all rows are drawn)
        If Not gpReport.PrintFinished Then

            gpReport.PrintGrid(gridOrigin, gridBounds, e)

            ' Are there more pages to print ?
            If e.HasMorePages Then Return
        End If
    End Sub
#End Region

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub
#End Region

End Class
