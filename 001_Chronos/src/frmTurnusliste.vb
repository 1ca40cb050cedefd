''' <summary>
''' Shows the list that GetTurnusList_V2 returns for the current user in a grid and prints it
''' through an asynchronous print dialog. Loading runs in the Shown handler after Refresh, so the
''' form is painted before the query starts, and the refresh button repeats the same load. Printing
''' disables the print button until the dialog closes. It also builds one GridPrinter per print job
''' on the first page and numbers pages from the reset done in BeginPrint.
''' </summary>
Public Class frmTurnusliste

    ''' <summary>
    ''' Column positions used to index dgData.Columns, so the values 0 to 4 must follow the column
    ''' order of the query result.
    ''' </summary>
    Public Enum enDG As Integer
        Beginn
        WS
        KV
        Rythmus
        Detailzeilen
    End Enum

    Private Sub frmTurnusliste_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        tsHead.BackColor = Base.ColorTable.Background.Form_Light


        UsernameLabel = tslblUsername

    End Sub

    Private Sub frmTurnusliste_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()
        ReloadForm()
        tscmdPrint.Enabled = True
    End Sub


    Private Sub ReloadForm()
        Using New Base.WaitCursor
            ATFormReloading = True

            dgData.DataSource = Query.Turnus.mdlQuery_Turnus.GetTurnusList_V2(UserID)


            ' Alignment is reapplied on every reload because the grid's columns come from the
            ' newly assigned data source.
            dgData.Columns(enDG.WS).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgData.Columns(enDG.Rythmus).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgData.Columns(enDG.Detailzeilen).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgData.AutoResizeColumns()

            ATFormReloading = False
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub


#Region "Druck"

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private Sub tscmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles tscmdPrint.Click
        ' The button is disabled here and re-enabled in PrintDialogClosed, so a second dialog
        ' cannot be opened while one is pending.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private gpReport As GridPrinter

    Private PrintFont As Font = New Font("Verdana", 8)
    Private pCellPadding As SizeF = New SizeF(8, 4)
    Private PageNumber As Integer

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private IsPrintCalced As Boolean = False

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Resets per-job state so that each print job builds a new GridPrinter and restarts page
        ' numbering at 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter is created only on the first page, using that page's Graphics. Later
        ' pages reuse it, so its progress through the grid carries over.
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgData, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = "Turnusliste"
            gpReport.HeaderTextRight = "Name: " & Username
        End If

        ' Incremented before printing, so the first page is numbered 1.
        PageNumber += 1

        'If the print job includes graphics you MUST align the top bounds to the vertical
        'position of the graphic BEFORE calling PrintHeaderAndFooter. Otherwise if the 
        'desired number of columns don't all fit on the first page the header/footer could 
        'appear at the wrong location on subsequent pages.

        Dim r As RectangleF = e.MarginBounds
        ' Current print position, starting at the top-left of the margin area. It is passed to the
        ' header, scaling and grid calls in that order.
        Dim try5 As New PointF(r.Left, r.Top)

        gpReport.PrintHeaderAndFooter(r, try5, e, PageNumber)
        gpReport.AutoScaleToPage(r, try5, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)


        ' PrintGrid sets e.HasMorePages when content remains. Leaving it set makes the printing
        ' system call this handler again for the next page.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(try5, r, e)
            If e.HasMorePages Then
                Exit Sub
            End If

        End If
    End Sub


#End Region

End Class
