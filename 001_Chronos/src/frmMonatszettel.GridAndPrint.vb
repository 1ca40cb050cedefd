' Turns the results of the bwKontoBlock background load into what the form shows, draws and
' prints. When the load completes, the account table is rounded or sign-flipped, bound and sized;
' optional carryover and balance rows are added to dtZeittafel, and the toolbar is re-enabled or a
' queued reload is started. Cell events on dgZeittafel tint rows by status, format the date
' column, flag past days in the IST_Arbeitszeit cell, and keep the Nachtdienst menu text in step
' with the current row. Printing goes through one lazily created PrintDialogAsync. Its BeginPrint
' resets the shared page state, and its PrintPage resumes page by page through PrintFinished and
' flag fields: account grid, day grid, signature, Nachtdienst list with summary, then booking
' list. The menu handlers toggle columns and save each choice to CurrentUser.Settings unless the
' form is reloading.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Imports Chronos.Vacation
Imports Chronos.DataGridViewExtensions
Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Enums

Imports Chronos.Settings.Settings


Partial Public Class frmMonatszettel
    Inherits ATFormEx


    ''' <summary>
    ''' Runs on the UI thread after bwKontoBlock finishes, and e.Result is used as a DataTable whose
    ''' column 0 holds a GrundID and whose columns 2 to 5 hold numbers. A cancelled run skips both
    ''' branches and only clears IsBlockReloading and serves a queued reload.
    ''' </summary>
    Private Sub bwKontoBlock_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwKontoBlock.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' Refresh stays usable, so the accounts can be loaded again.
            ShowMessage.Exception(e.Error, "Die Konten konnten nicht geladen werden.")
            If Not ATFormReloading Then tscmdRefresh.Enabled = True
        ElseIf Not e.Cancelled Then

            Dim ABWKonten As DataTable = CType(e.Result, DataTable)

            ' set limits to positive values, if person has flag set in Firmen-Administration


            For Each drBC As DataRow In ABWKonten.Rows
                ' Columns 2 to 5 are overwritten with two-decimal strings, so the second loop
                ' below reads values that are already rounded or sign-flipped. Urlaub rows go
                ' through Vacation.ToRoundedValue for the form's CompanyId, and Zeitausgleich rows
                ' are left as loaded.
                Select Case CType(drBC.Item(0), GrundID)
                    Case GrundID.Urlaub
                        drBC(2) = Vacation.Vacation.ToRoundedValue(CDec(drBC(2)), CompanyId).ToString("F2")
                        drBC(3) = Vacation.Vacation.ToRoundedValue(CDec(drBC(3)), CompanyId).ToString("F2")
                        drBC(4) = Vacation.Vacation.ToRoundedValue(CDec(drBC(4)), CompanyId).ToString("F2")
                        drBC(5) = Vacation.Vacation.ToRoundedValue(CDec(drBC(5)), CompanyId).ToString("F2")

                    Case GrundID.Zeitausgleich
                    Case Else

                        ' With PositiveAbsenceValues set for the company, all other GrundID rows
                        ' have their four values multiplied by -1, so 2.5 becomes -2.50 and -2.5
                        ' becomes 2.50.
                        If Settings.Settings.Companys(CompanyId).PositiveAbsenceValues Then
                            drBC(2) = (CDbl(drBC(2)) * -1).ToString("F2")
                            drBC(3) = (CDbl(drBC(3)) * -1).ToString("F2")
                            drBC(4) = (CDbl(drBC(4)) * -1).ToString("F2")
                            drBC(5) = (CDbl(drBC(5)) * -1).ToString("F2")
                        End If

                End Select

            Next


            ' Binding comes after the rewrite, so the grid shows the formatted strings.
            dgAbwKonten.DataSource = ABWKonten
            dgAbwKonten.AutoResizeColumns()

            ' resize the datagridview to the total with of its columns
            Dim iTotalWidth As Integer = 0
            ' Hidden columns are left out of the sum, and 30 pixels are added on top. For example,
            ' visible widths of 80, 60 and 60 give a grid width of 230.
            For Each DGVC As DataGridViewColumn In dgAbwKonten.Columns
                If DGVC.Visible Then
                    iTotalWidth += DGVC.Width
                End If
            Next
            dgAbwKonten.Width = iTotalWidth + 30


            ' Get ZA and Urlaub values on the fly
            Dim dUArbFromSum As Double = 0
            Dim dUArbToSum As Double = 0
            Dim dUUrlaub As Double = 0
            Dim dUURest As Double = 0


            ' Takes the Urlaub and Zeitausgleich values from the rewritten rows, converting the
            ' strings back to Double implicitly. If a GrundID appears twice, the last row wins; if
            ' it is absent, its variables stay 0.
            For Each drBC As DataRow In ABWKonten.Rows
                Select Case CType(drBC.Item(0), GrundID)
                    Case GrundID.Urlaub
                        dUUrlaub = drBC(2)
                        dUURest = drBC(5)
                    Case GrundID.Zeitausgleich
                        dUArbFromSum = drBC(2)
                        dUArbToSum = drBC(5)
                End Select
            Next


            ' Appends four summary rows to dtZeittafel: carryover from the previous month,
            ' Buchungen, All-In and SALDO. Labels go in columns 3 and 4, time values in column 13
            ' and Urlaub values in column 6.
            If mickShowOverflowRow.Checked Then
                ' carryover line
                Dim drUeber As DataRow = dtZeittafel.NewRow

                ' AddMonths(-1) with "MMM" gives the abbreviated name of the month before
                ' DateWindowStart, followed by a period.
                drUeber(3) = "Übertrag " & DateWindowStart.AddMonths(-1).ToString("MMM") & "."
                drUeber(4) = "Übertrag " & DateWindowStart.AddMonths(-1).ToString("MMM") & "."
                drUeber(13) = dUArbFromSum.ToString("F2")
                drUeber(6) = dUUrlaub.ToString("F2")

                dtZeittafel.Rows.Add(drUeber)

                Dim drBuch As DataRow = dtZeittafel.NewRow

                drBuch(3) = "Buchungen"
                drBuch(4) = "Buchungen"

                drBuch(13) = dUArbToSum.ToString("F2")
                drBuch(6) = dUURest.ToString("F2")

                dtZeittafel.Rows.Add(drBuch)

                Dim drAllInNachts As DataRow = dtZeittafel.NewRow

                drAllInNachts(3) = "All-In"
                drAllInNachts(4) = "All-In"

                drAllInNachts(13) = dAllInSum.ToString("F2")

                dtZeittafel.Rows.Add(drAllInNachts)


                Dim drSaldo As DataRow = dtZeittafel.NewRow

                drSaldo(3) = "SALDO"
                drSaldo(4) = "SALDO"
                ' The time balance is carryover plus IST minus Soll plus the Zeitausgleich value
                ' from column 5. For example, 5 + (160 - 158) + (-1) gives 6, written with two
                ' decimals. The Urlaub balance adds dUUrlaub, dURLSum and dUURest in the same way.
                drSaldo(13) = (dUArbFromSum + (dISTSum - dSollSum) + dUArbToSum).ToString("F2")
                drSaldo(6) = (dUUrlaub + dURLSum + dUURest).ToString("F2")

                dtZeittafel.Rows.Add(drSaldo)


                ' Recoloring and resizing run after the rows are added, so the new rows are
                ' included.
                RecolorGrid()
                dgZeittafel.AutoResizeColumns()
            End If

            ' These controls are enabled only here, so double-click editing and printing stay
            ' blocked until the account load has completed.
            If Not ATFormReloading Then
                tscmdRefresh.Enabled = True
                tscmdPrint.Enabled = True
                cmdKWForward.Enabled = True
                cmdKWBack.Enabled = True
                dsMonth.Enabled = True
                cmDatagrid.Enabled = True
            End If

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

        ' A reload requested while the worker was running is served now. The flag is cleared
        ' before the restart, so the next completion restarts the worker only if another request
        ' arrives.
        IsBlockReloading = False
        If Backgroundworker_ReloadAgain Then
            Backgroundworker_ReloadAgain = False
            bwKontoBlockGraceRunWorkerAsync()
        End If
    End Sub

    Private Sub dgZeittafel_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZeittafel.CellContentClick

    End Sub


    ''' <summary>
    ''' tscmdRefresh is disabled during loading and re-enabled when the account load completes, so
    ''' its Enabled state serves as a loaded check. Header cells with index -1 and users without
    ''' prv_EditRights are ignored.
    ''' </summary>
    Private Sub dgZeittafel_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZeittafel.CellDoubleClick
        If Not tscmdRefresh.Enabled Then Exit Sub
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso prv_EditRights Then
            ' ok, double click on an entry 
            Call EditDay()
        End If

    End Sub

    ''' <summary>
    ''' An "N" in column 13 of the entered row switches both the toolbar button and the context menu
    ''' item between removing and assigning.
    ''' </summary>
    Private Sub dgZeittafel_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZeittafel.CellEnter
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgZeittafel.Item(13, e.RowIndex).Value.ToString.Contains("N") Then
                tscmdNachtdienst.Text = "Nachtdienst löschen"
                miSetNachtdienst.Text = "Nachtdienst löschen"
            Else
                tscmdNachtdienst.Text = "Nachtdienst zuweisen"
                miSetNachtdienst.Text = "Nachtdienst zuweisen"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Damit die Selection beim Rechts-Klick kommt!
    ''' </summary>
    Private Sub dgZeittafel_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgZeittafel.CellMouseDown
        ' Setting CurrentCell also raises CellEnter, so the Nachtdienst menu text is updated
        ' before the context menu opens.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            With dgZeittafel
                .CurrentCell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell on every formatting pass. While mickState is checked, the color for the
    ''' row's cStatus value is blended over the existing back color through Combine, so the whole
    ''' row takes the tint. editOK_User and editOK_Chef get pale green, Imported gets the custom
    ''' ARGB color, and other statuses keep their color.
    ''' </summary>
    Private Sub dgZeittafel_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgZeittafel.CellFormatting

        If e.RowIndex = -1 OrElse e.ColumnIndex = -1 Then Exit Sub


        ' see dgZeittafel_CellPainting

        If mickState.Checked Then
            Dim oVal As Object = dgZeittafel.Rows(e.RowIndex).Cells(cStatus.Index).Value
            If oVal IsNot Nothing AndAlso Not IsDBNull(oVal) Then
                Select Case CType(oVal, Status.ISTZeitStatus)
                Case Status.ISTZeitStatus.editOK_User, Status.ISTZeitStatus.editOK_Chef
                    e.CellStyle.BackColor = Combine(e.CellStyle.BackColor, Color.PaleGreen)
                Case Status.ISTZeitStatus.Imported
                    e.CellStyle.BackColor = Combine(e.CellStyle.BackColor, Color.FromArgb(255, 253, 253, 152))
                End Select
            End If
        End If

        ' Only the enDG.Datum column gets a format, which shows day and month without the year.
        Select Case CType(e.ColumnIndex, enDG)
        Case enDG.Datum
            e.CellStyle.Format = "dd.MM."
        Case Else
            Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the normal content of the IST_Arbeitszeit cell with a red frame and text. This
    ''' happens when mickWarnEmptyDays is on, the row's date in column 1 is today or earlier, column
    ''' 3 has text and column 5 has none. Rows with DBNull in column 1 are excluded before CDate is
    ''' reached.
    ''' </summary>
    Private Sub dgZeittafel_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgZeittafel.CellPainting
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then

            If mickWarnEmptyDays.Checked AndAlso Not IsDBNull(dgZeittafel.Rows(e.RowIndex).Cells(1).Value) AndAlso CDate(dgZeittafel.Rows(e.RowIndex).Cells(1).Value) <= Now.Date Then
                ' for cells without an ABW entry (and if there was a SOLL entry), draw a red rectangle and message if there is no IST-Entry - 
                ' but only for past days !
                If dgZeittafel.Rows(e.RowIndex).Cells(3).Value.ToString <> String.Empty AndAlso dgZeittafel.Rows(e.RowIndex).Cells(5).Value.ToString = String.Empty Then
                    Select Case CType(e.ColumnIndex, enDG)
                    Case enDG.IST_Arbeitszeit
                        e.PaintBackground(e.ClipBounds, False)
                        Dim rectCell As Rectangle = e.CellBounds
                        ' Shrinking by 2 keeps the right and bottom edges of the frame inside the
                        ' cell bounds.
                        rectCell.Width -= 2
                        rectCell.Height -= 2
                        e.Graphics.DrawRectangle(Pens.Red, rectCell)

                        Dim cellFormat As New StringFormat()
                        cellFormat.Alignment = StringAlignment.Center
                        cellFormat.LineAlignment = StringAlignment.Center
                        e.Graphics.DrawString("unbestätigt", e.CellStyle.Font, Brushes.Red, e.CellBounds, cellFormat)
                        ' Handled = True stops the grid from painting the cell value over the
                        ' warning.
                        e.Handled = True
                    Case Else
                        Exit Select
                    End Select

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The button stays disabled until PrintDialogClosed fires, so a second dialog cannot be opened
    ''' meanwhile. PrinterAsync is created on first use and then reused.
    ''' </summary>
    Private Sub tscmdPrint_ButtonClick(sender As Object, e As EventArgs) Handles tscmdPrint.ButtonClick
        tscmdPrint.Enabled = False
        If PrinterAsync Is Nothing Then PrinterAsync = New PrintDialogAsync(Me)
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    ''' <summary>
    ''' Prints without a dialog, using the printer settings from the caller's dialog. Because
    ''' PrinterAsync is declared WithEvents, the same BeginPrint and PrintPage handlers lay out the
    ''' pages.
    ''' </summary>
    Public Sub SilentPrint(dlg As PrintDialog)
        If PrinterAsync Is Nothing Then PrinterAsync = New PrintDialogAsync(Me)
        PrinterAsync.PrintDocument.PrinterSettings = dlg.PrinterSettings
        PrinterAsync.PrintDocument.DocumentName = CreatePrintDocumentName()
        PrinterAsync.PrintDocument.Print()
    End Sub

    Private Sub miBuchungslistendruck_Click(sender As Object, e As EventArgs) Handles miBuchungslistendruck.Click

    End Sub
    ''' <summary>
    ''' Returns during IsInitializing or ATFormReloading, so setting the check state in those phases
    ''' does not write to CurrentUser.Settings.
    ''' </summary>
    Private Sub miBuchungslistendruck_CheckedChanged(sender As Object, e As EventArgs) Handles miBuchungslistendruck.CheckedChanged
        If IsInitializing OrElse ATFormReloading Then Return

        ' bei Ändern auf True oder False

        CurrentUser.Settings.Monatszettel.BuchungslisteDrucken = miBuchungslistendruck.Checked
    End Sub

    Private Sub miNewPageAfterSignature_Click(sender As Object, e As EventArgs) Handles miNewPageAfterSignature.Click

    End Sub
    Private Sub miNewPageAfterSignature_CheckedChanged(sender As Object, e As EventArgs) Handles miNewPageAfterSignature.CheckedChanged
        If IsInitializing OrElse ATFormReloading Then Return
        CurrentUser.Settings.Monatszettel.NewPageAfterSignature = miNewPageAfterSignature.Checked
    End Sub

    Private Sub miPrintFooterTimeStamp_Click(sender As Object, e As EventArgs) Handles miPrintFooterTimeStamp.Click

    End Sub
    Private Sub miPrintFooterTimeStamp_CheckedChanged(sender As Object, e As EventArgs) Handles miPrintFooterTimeStamp.CheckedChanged
        If IsInitializing OrElse ATFormReloading Then Return
        CurrentUser.Settings.Monatszettel.PrintFooterTimeStamp = miPrintFooterTimeStamp.Checked
    End Sub

#Region " Druckverarbeitung für Async-Druck"


    'Anders als beim MigraDoc-Druck kann ich die abzugleichenden Werte sofort abrufen - muss also zwischen before und print nicht stoppen.
    Private WithEvents PrinterAsync As PrintDialogAsync

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub
    ''' <summary>
    ''' Moves the part after the last space of Username to the front, so "A B C" becomes "C A B",
    ''' then appends the selected month as year-month. A name without spaces is used unchanged.
    ''' </summary>
    Public Function CreatePrintDocumentName() As String
        Dim str As String = Me.Username
        If str.Contains(" ") Then
            Dim idx As Integer = str.LastIndexOf(" "c)
            str = str.Substring(idx + 1) & " " & str.Substring(0, idx)
        End If
        CreatePrintDocumentName = "Monatszettel " & str & " " & Me.dsMonth.Selector.SelectedDate.ToString("yyyy-MM")

    End Function
    ''' <summary>
    ''' Resets the state shared across PrintPage calls. Clearing IsPrintCalced makes the first page
    ''' of each job rebuild the GridPrinter objects and sizes. Clearing PageNumber and the flags
    ''' makes a reprint start at page 1 with no section marked as done.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint

        TotalWidthPage1 = 0
        TotalHeightPage1 = 0

        ' reset Printhelpers to initial state:
        PrinterAsync.PrintDocument.DocumentName = CreatePrintDocumentName()
        PageNumber = 0
        SignaturePrinted = False
        NDDaysPrinted = False
        IsPrintCalced = False


    End Sub

    ''' <summary>
    ''' Called once per page. On the first call it builds the grid printers and the combined size of
    ''' the two main grids. Every call then prints header and footer and continues through the
    ''' sections in fixed order, skipping those already finished. When a section sets HasMorePages,
    ''' the handler exits and the next call resumes at that section.
    ''' </summary>
    Private Sub PrinterAsyncc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            Try

                ' Set before the work inside the Try, so a failure here is reported once and not
                ' retried on later pages.
                IsPrintCalced = True
                ' prepare printing grids
                gpKonten = New GridPrinter(dgAbwKonten, e.Graphics, PrintFont)
                gpKonten(3) = New Font(PrintFont, FontStyle.Bold)

                gpZT = New GridPrinter(dgZeittafel, e.Graphics, PrintFont)

                ' my handling of forcing a two-page view (including the signatures and optionally including Nachtdienste-/Buchungs- lists
                ' on one page):
                ' New page, if scaling (for next grid writing on this page) is less than 75% (maybe even 50% or so).
                'Now: to calculate the total size of the "input Grids" (if there would be nothing else). we don't need to know where they will be printed to,
                ' but if they broadly fit togehter, we can decide on not sending everything to anothe page just becasue a signture wouldn't fit.

                TotalWidthPage1 = Math.Max(gpZT.Size.Width, gpKonten.Size.Width)

                ' This is one signature text line plus cell padding; two such lines are counted
                ' into TotalHeightPage1 for the signature block.
                Dim szOnePage As PointF = GridPrinter.Measure(e.Graphics, SignatureText, PrintFont).ToPointF + pCellPadding
                TotalHeightPage1 = gpKonten.Size.Height + gpZT.Size.Height + szOnePage.Y * 2


                gpZT.HeaderFontLeft = New Font(PrintFont.Name, PrintFont.Size + 1)
                gpZT.HeaderTextCenter = "Monatszettel" & Environment.NewLine & dsMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
                gpZT.HeaderFontCenter = New Font(gpZT.Font.Name, gpZT.Font.Size + 1, FontStyle.Bold)
                gpZT.HeaderTextRight = Me.Username
                ' UserTitle goes in front of the name. An Eintritt line is added only when
                ' GetMember returns a row, with the date read from column 19.
                If UserTitle.Length > 0 Then gpZT.HeaderTextRight = UserTitle & " " & gpZT.HeaderTextRight
                Dim dtZ As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMember(UserID)
                If dtZ.HasRows Then
                    gpZT.HeaderTextRight &= Environment.NewLine & "Eintritt: " & CDate(dtZ.Rows(0).Item(19)).ToString("dd.MM.yyyy")
                End If
                gpZT.HeaderFontRight = New Font(gpZT.Font.Name, gpZT.Font.Size + 1, FontStyle.Bold)

                gpZT.FooterTextLeft = tslblStatus.Text
                gpZT.FooterTimeStamp = miPrintFooterTimeStamp.Checked

                ' gpND is created only while Panel2 is shown, and gpBuchungen only when the option
                ' is checked and CreateBuchungenGrid found rows. The printing code below tests the
                ' same panel state, or tests for Nothing, before using them.
                If Not SplitContainer1.Panel2Collapsed Then gpND = New GridPrinter(dgData, e.Graphics, PrintFont)

                If miBuchungslistendruck.Checked Then
                    If CreateBuchungenGrid() Then
                        gpBuchungen = New GridPrinter(dgBuchungen, e.Graphics, PrintFont)
                    End If
                End If
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Skalieren des Ausdrucks.")
            End Try
        End If


        Try

            ' PageNumber counts pages of the current job and limits the scaling below to page 1.
            PageNumber += 1
            ' Printmargins are set in the Dialog itself.
            'e.MarginBounds is the total area, the margins are of less use.
            ' Locations where stuff stops going => global variable (= member) NOT "actual page static)
            ' New Data for every page => local variable

            Dim pagebounds As RectangleF = e.MarginBounds
            Dim location As New PointF(pagebounds.Left, pagebounds.Top)
            Dim str As New StringFormat


            ''''''''''''''''''''''''''''''''''''''''
            'print header

            gpZT.PrintHeaderAndFooter(pagebounds, location, e, PageNumber)

            ' Print "real data" grid:s
            ''''''''''''''''''''''''''''''''''''''''

            ' for a split top/bottom view. (Do we have too little space for the signature now.)
            Dim dPageScale As Single = 0
            ' Compares the page against the combined grid size in both directions, and the smaller
            ' factor decides. For example, a 700 by 1000 page against 800 by 1100 of grids gives
            ' 0.875 and 0.909, so 0.875 is used.
            Dim scalew As Single = pagebounds.Width / TotalWidthPage1
            Dim scaleh As Single = pagebounds.Height / TotalHeightPage1

            ' Ein-Seiten-Ausdruck?
            dPageScale = Math.Min(scalew, scaleh)
            ' Scaling applies only on page 1 and only for factors between 0.75 and 1; smaller
            ' factors leave the grids to run onto further pages. Location and bounds are divided
            ' by the factor so they still meet the margins after ScaleTransform. With 0.875, a
            ' page 700 wide becomes 800 logical units.
            If PageNumber = 1 AndAlso dPageScale > 0.75 AndAlso dPageScale < 1 Then
                ' ok, shrink everything a bit.
                ' if scaling at this point, everything gets smaller and fits on one page 
                e.Graphics.ScaleTransform(dPageScale, dPageScale)
                ' And text which would not have been drawn but considered is drawn
                location = New Point(location.X / dPageScale, location.Y / dPageScale)
                pagebounds = New RectangleF(location.X, location.Y, pagebounds.Width / dPageScale, pagebounds.Height / dPageScale)
            ElseIf PageNumber = 1 AndAlso dPageScale > 1 Then
                ' When everything fits with room to spare, no transform is applied and only
                ' gpZT.WidthScaleFactor receives scalew.
                gpZT.WidthScaleFactor = scalew
            End If

            ''''''''''''''''' Print Kontengrid'

            If Not gpKonten.PrintFinished Then
                ' PrintGrid moves location down and sets HasMorePages when the grid runs past the
                ' page. PrintFinished then lets later calls skip this grid.
                gpKonten.PrintGrid(location, pagebounds, e)
                If e.HasMorePages Then Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''

            If Not gpZT.PrintFinished Then
                gpZT.PrintGrid(location, pagebounds, e)
                If e.HasMorePages Then Exit Sub
            End If
            '''''''''''''''''''''''''''''''''''''''
            ' Print signatures:
            If Not SignaturePrinted Then
                ' The signature starts one line below the last grid, and one and a half lines are
                ' left after it.
                Dim szLine As PointF = GridPrinter.Measure(e.Graphics, SignatureText, PrintFont).ToPointF + pCellPadding

                ' Beginn Signatur nach einem (inzwischen negativen??) vertical spacing
                location.Y += szLine.Y

                Dim rectZE As New Rectangle(location.X, location.Y, pagebounds.Width, pagebounds.Top)
                str.Alignment = StringAlignment.Near
                GridPrinter.DrawText(e.Graphics, SignatureText, PrintFont, Brushes.Black, rectZE, str)
                ' extended space for signature
                location.Y += szLine.Y * 1.5
                ' SignaturePrinted keeps the text from repeating on later pages. When a list
                ' follows and miNewPageAfterSignature is checked, the page ends right after the
                ' signature.
                SignaturePrinted = True
                ' cancel printing, if next grid is Data and if it does not fit on this page:
                ' if no grid is printed, it does not use up the page.
                ' Not if there are no Nachtdienste

                If (miBuchungslistendruck.Checked OrElse Not SplitContainer1.Panel2Collapsed) AndAlso miNewPageAfterSignature.Checked Then e.HasMorePages = True : Exit Sub

            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '' Print Nachtdienst-Data (if wanted)
            If Not SplitContainer1.Panel2Collapsed Then

                ' Nice to have: if enough room on right margin of page print above text next to grid.
                If pagebounds.Bottom < location.Y + gpND.Size.Height Then
                    ' The list grid is not started in too small a space: if its full height does
                    ' not fit below location, it moves to a new page.
                    e.HasMorePages = True : Exit Sub
                End If

                'Summary of Night-Work days and aggregated all-in hours:
                Dim NachtSumDesc As String = lblND.Text
                ' Builds three summary lines from the label texts: a caption and two label/value
                ' pairs. iHT sums their heights with padding, and iWNDD keeps the widest plus 10;
                ' these become the summary block's height and width.
                Dim ZeitSumDescND As String = lblNDValueDesc.Text & ": "
                Dim ZeitSumND As String = lblNDValue.Text & " " & lblNDValueDesc2.Text

                Dim ZeitSumDescBD As String = lblBDValueDesc.Text & ": "
                Dim ZeitSumBD As String = lblBDValue.Text & " " & lblBDValueDesc2.Text

                ' measure total expected hight of nd
                Dim szDesc As SizeF = GridPrinter.Measure(e.Graphics, NachtSumDesc, PrintFont)
                Dim iHT As Single = szDesc.Height + pCellPadding.Height
                Dim iWNDD As Single = szDesc.Width + 10
                szDesc = GridPrinter.Measure(e.Graphics, ZeitSumDescND & ZeitSumND, PrintFont)
                iHT += szDesc.Height + pCellPadding.Height
                iWNDD = Math.Max(iWNDD, szDesc.Width + 10)

                szDesc = GridPrinter.Measure(e.Graphics, ZeitSumDescBD & ZeitSumBD, PrintFont)
                iHT += szDesc.Height + pCellPadding.Height
                iWNDD = Math.Max(iWNDD, szDesc.Width + 10)

                Dim lastrowsbesideonright As Boolean = False
                Dim lastrowsbeside As Boolean = False
                ' The summary goes beside the grid when the page width holds both plus 10. In that
                ' case the page has to hold the taller of the two, otherwise just the grid. For
                ' example, with 100 left on the page, a grid of 80 and a summary of 120 start a
                ' new page.
                If pagebounds.Width > iWNDD + gpND.Size.Width + 10 Then
                    lastrowsbeside = True

                    If pagebounds.Bottom < location.Y + Math.Max(gpND.Size.Height, iHT) Then
                        lastrowsbesideonright = True
                    End If
                Else

                    If pagebounds.Bottom < location.Y + gpND.Size.Height Then
                        lastrowsbesideonright = True
                    End If
                End If


                If lastrowsbesideonright Then e.HasMorePages = True : Exit Sub
                ' List of dates:
                If Not gpND.PrintFinished Then
                    'Beschriftung Data:
                    gpND.PrintGrid(location, pagebounds, e)
                    ' Records the page on which the list grid was printed.
                    gpND_OnPage = PageNumber
                    ' Another page needed? Then stop. 
                    If e.HasMorePages Then Exit Sub
                End If

                If Not NDDaysPrinted Then
                    ' Beside the grid, location moves 5 to the right of it and back up by its
                    ' height to its top; otherwise the summary starts 5 below the grid.
                    If lastrowsbeside Then
                        'Beschriftung und Summe rechts neben der Data Liste:
                        location = New Point(location.X + gpND.Size.Width + 5, location.Y - gpND.Size.Height)
                    Else
                        location.Y += gpND.Size.Height + 5
                    End If

                    ' Each summary row is one measured text line plus the vertical cell padding.
                    Dim defrowheight As Integer = GridPrinter.Measure(e.Graphics, "Ägypten", PrintFont).Height ' random country with difficult character;-)

                    Dim rectND As Rectangle
                    Dim dW As Integer

                    Using pB As New Pen(dgData.GridColor)

                        ' Ausdruck der NachtDienstbeschreibung und total worked Nachtdienst days:

                        Dim dZ As Integer = pCellPadding.Height
                        str.LineAlignment = StringAlignment.Center

                        ' The first row is filled with the list grid's header color and centered.
                        ' The next two rows each hold a label aligned left and its value aligned
                        ' right in the same box.
                        rectND = New Rectangle(location.X, location.Y, iWNDD + pCellPadding.Width, defrowheight + dZ)

                        'mit Background color gefüllt. 
                        Using brHeader As New SolidBrush(gpND.HeaderBackgroundColor)
                            e.Graphics.FillRectangle(brHeader, rectND)
                        End Using
                        e.Graphics.DrawRectangle(pB, rectND)

                        str.Alignment = StringAlignment.Center
                        GridPrinter.DrawText(e.Graphics, NachtSumDesc, PrintFont, Brushes.Black, rectND, str)
                        location.Y += rectND.Height

                        rectND = New Rectangle(location.X, location.Y, iWNDD + pCellPadding.Width, defrowheight + dZ)
                        e.Graphics.DrawRectangle(pB, rectND)
                        str.Alignment = StringAlignment.Near
                        GridPrinter.DrawText(e.Graphics, ZeitSumDescND, PrintFont, Brushes.Black, rectND, str)
                        str.Alignment = StringAlignment.Far
                        GridPrinter.DrawText(e.Graphics, ZeitSumND, PrintFont, Brushes.Black, rectND, str)

                        location.Y += rectND.Height

                        rectND = New Rectangle(location.X, location.Y, iWNDD + pCellPadding.Width, defrowheight + dZ)
                        e.Graphics.DrawRectangle(pB, rectND)
                        str.Alignment = StringAlignment.Near
                        GridPrinter.DrawText(e.Graphics, ZeitSumDescBD, PrintFont, Brushes.Black, rectND, str)
                        str.Alignment = StringAlignment.Far
                        GridPrinter.DrawText(e.Graphics, ZeitSumBD, PrintFont, Brushes.Black, rectND, str)

                        location = New Point(pagebounds.Left, location.Y + rectND.Height)

                    End Using

                    ' When the summary sits beside a taller grid, dW adds the difference so that
                    ' following content starts below the grid. A grid of 150 and a summary of 90
                    ' give 60.
                    dW = If(lastrowsbeside AndAlso gpND.Size.Height > iHT, gpND.Size.Height - iHT, 0)

                    ' Platz für anschließende Summen der All-In Arbeitstage
                    location = New Point(pagebounds.Left, location.Y + 5 + dW)

                    ' Set after drawing, so the summary appears once even when later sections move
                    ' to another page.
                    NDDaysPrinted = True

                End If
            End If

            ''''''''''''''''''''''''''''''''''' Print Buchungsgrid (if wanted)
            If Not Me.gpBuchungen Is Nothing AndAlso Not gpBuchungen.PrintFinished Then
                ' The booking list comes last and can itself span several pages.
                gpBuchungen.PrintGrid(location, pagebounds, e)
                If e.HasMorePages Then Exit Sub
            End If


        Catch ex As Exception
                ' The error is shown with the page number; the job ends with this page unless
                ' HasMorePages was set before the failure.
                ShowMessage.Exception(ex, "Fehler auf Seite " & PageNumber.ToString)
        End Try

  
    End Sub

    ''' <summary>
    ''' Loads the bookings for UserID and the selected month into dgBuchungen and returns True only
    ''' when rows came back; otherwise the grid stays unbound and no booking printer is created.
    ''' Column 3 is shown right-aligned with two decimals.
    ''' </summary>
    Private Function CreateBuchungenGrid() As Boolean
        dgBuchungen.DataSource = Nothing

        Using dtBuchungen As DataTable = GetMA_Buchungen(UserID, dsMonth.Selector.SelectedDate)
            If dtBuchungen.HasRows Then
                dgBuchungen.DataSource = dtBuchungen
                dgBuchungen.Columns.Item(3).DefaultCellStyle.Format = "F2"
                dgBuchungen.Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Return True
            End If
        End Using
        Return False
    End Function

#End Region

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm(True)
    End Sub


#Region " Einstellungen "


    Private Sub mickBuchungen_Click(sender As Object, e As EventArgs) Handles mickBuchungen.Click

    End Sub
    ''' <summary>
    ''' Column visibility is set before the ATFormReloading check, so a value restored during reload
    ''' still shows or hides cBuchungen; only the save is skipped.
    ''' </summary>
    Private Sub mickBuchungen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickBuchungen.CheckedChanged

        cBuchungen.Visible = mickBuchungen.Checked
        If ATFormReloading Then Return

        ' bei Ändern auf True oder False

        CurrentUser.Settings.Monatszettel.BuchungenVisible = mickBuchungen.Checked

    End Sub

    Private Sub mickRealMinutes_Click(sender As Object, e As EventArgs) Handles mickRealMinutes.Click

    End Sub

    Private Sub mickRealMinutes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickRealMinutes.CheckedChanged
        ' Checking this unchecks mickDiffNegPos, whose CheckedChanged hides cDiffNeg and cDiffPos
        ' and shows cDiff. The lines below then run and hide cDiff again, leaving cDiff2 as the
        ' only difference column shown.
        If mickRealMinutes.Checked Then
            ' Negativ_Positiv ausblenden:
            mickDiffNegPos.Checked = False
        End If

        cDiff2.Visible = mickRealMinutes.Checked
        cDiff.Visible = Not mickRealMinutes.Checked

        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.Diff2Visible = mickRealMinutes.Checked
    End Sub

    Private Sub mickDiffNegPos_Click(sender As Object, e As EventArgs) Handles mickDiffNegPos.Click

    End Sub

    Private Sub mickDiffNegPos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickDiffNegPos.CheckedChanged
        ' The reverse holds here: unchecking mickRealMinutes runs its handler, which hides cDiff2
        ' and shows cDiff, and cDiff is hidden again below. Unchecking this item alone shows cDiff
        ' and hides both split columns.
        If mickDiffNegPos.Checked Then
            mickRealMinutes.Checked = False
        End If

        cDiffNeg.Visible = mickDiffNegPos.Checked
        cDiffPos.Visible = mickDiffNegPos.Checked
        cDiff.Visible = Not mickDiffNegPos.Checked

        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.DiffNegPosVisible = mickDiffNegPos.Checked
    End Sub

    Private Sub mickState_Click(sender As Object, e As EventArgs) Handles mickState.Click

    End Sub
    Private Sub mickState_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickState.CheckedChanged
        ' Only the setting is saved; dgZeittafel_CellFormatting reads mickState.Checked on each
        ' formatting pass.
        If ATFormReloading Then Return

        ' bei Ändern auf True oder False

        CurrentUser.Settings.Monatszettel.StateColors = mickState.Checked

    End Sub

    Private Sub mickND_Click(sender As Object, e As EventArgs) Handles mickND.Click

    End Sub
    Private Sub mickND_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickND.CheckedChanged
        cND.Visible = mickND.Checked

        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.NDVisible = mickND.Checked
    End Sub

    Private Sub mickKorrVisible_Click(sender As Object, e As EventArgs) Handles mickKorrVisible.Click

    End Sub
    Private Sub mickKorrVisible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickKorrVisible.CheckedChanged
        cKorrWarn.Visible = mickKorrVisible.Checked

        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.KorrVisible = mickKorrVisible.Checked
    End Sub

    Private Sub mickKW_Click(sender As Object, e As EventArgs) Handles mickKW.Click

    End Sub
    Private Sub mickKW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mickKW.CheckedChanged
        cKW.Visible = mickKW.Checked

        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.KWVisible = mickKW.Checked
    End Sub

    Private Sub mickRememberMonth_Click(sender As Object, e As EventArgs) Handles mickRememberMonth.Click

    End Sub
    Private Sub mickRememberMonth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mickRememberMonth.CheckedChanged
        ' mickRememberMonth and mickRemMonthPerUser only store their value here, with no change to
        ' the grids.
        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.IsRememberMonth = mickRememberMonth.Checked
    End Sub

    Private Sub mickWarnEmptyDays_Click(sender As Object, e As EventArgs) Handles mickWarnEmptyDays.Click

    End Sub
    Private Sub mickWarnEmptyDays_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mickWarnEmptyDays.CheckedChanged
        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.WarnEmptyDays = mickWarnEmptyDays.Checked

        ' Repaints the grid so dgZeittafel_CellPainting applies or drops the red frames at once;
        ' like the save, this is skipped while reloading.
        dgZeittafel.Refresh()
    End Sub

    Private Sub mickRemMonthPerUser_Click(sender As Object, e As EventArgs) Handles mickRemMonthPerUser.Click

    End Sub
    Private Sub mickRemMonthPerUser_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mickRemMonthPerUser.CheckedChanged
        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.RemMonthPerUser = mickRemMonthPerUser.Checked
    End Sub

    Private Sub mickComment_Click(sender As Object, e As EventArgs) Handles mickComment.Click

    End Sub
    Private Sub mickComment_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mickComment.CheckedChanged
        ' Column visibility is applied even while reloading, so restored settings take effect.
        cComment.Visible = mickComment.Checked
        If ATFormReloading Then Return

        CurrentUser.Settings.Monatszettel.ShowComments = mickComment.Checked
    End Sub

    Private Sub mickShowOverflowRow_Click(sender As Object, e As EventArgs) Handles mickShowOverflowRow.Click

    End Sub

#End Region

End Class
