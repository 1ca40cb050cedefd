' Handles the employee list form's printing, the toolbar and menu commands that open per-employee
' subforms, and the search and filter logic for the employee grid. Subform commands read the
' selected employee from CurrentEmployee and pass its id, full name and CompanyId into the new
' form, which mostly opens as an MDI child. Filtering runs through DoFilterAndSort, which rebuilds
' the grid's data source from the loaded Employees list. ReloadFormAsync sets ATFormReloading
' while it loads, so any filter request in that time only sets DoFilterQueued, and the filter then
' runs once after the flag is cleared.
Imports Chronos.Settings
Imports Chronos.GUI.mdlnterface
Imports Chronos.Localization.CultureStrings

Imports Base.Enums
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.MyResources

Partial Public Class frmMitarbeiter
    Inherits ATFormEx

#Region "Private Variables"

#End Region

#Region "Print"

    ''' <summary>
    ''' Resets the print state at the start of each print job, so the first PrintPage call builds a
    ''' fresh GridPrinter and page numbering starts again at 1.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    ''' <summary>
    ''' Builds the GridPrinter only on the first page, because it needs the Graphics object that
    ''' only arrives with the page event; later pages reuse the same instance, so its progress
    ''' carries across pages.
    ''' </summary>
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgMembersList, e.Graphics, PrintFont) With {
                .HeaderTextCenter = "Mitarbeiterliste",
                .HeaderTextRight = "BetriebsNr: " & CompanyId
            }
        End If

        'Print current page
        PageNumber += 1
        ' Printing starts at the top-left of the margin area; header and footer are placed first,
        ' and the grid is scaled to the page before the rows are drawn.
        Dim Bounds As RectangleF = e.MarginBounds
        Dim Start As PointF = New PointF(Bounds.Left, Bounds.Top)
        gpReport.PrintHeaderAndFooter(Bounds, Start, e, PageNumber)

        ' Printing:
        gpReport.AutoScaleToPage(Bounds, Start, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Grid rows are printed only while the printer still reports itself unfinished.
        If gpReport.PrintFinished = False Then
            gpReport.PrintGrid(Start, Bounds, e)

            ' Check if there is more to print:
            If e.HasMorePages Then Return
        End If
    End Sub

#End Region

#Region "Subforms"

    ''' <summary>
    ''' Does nothing on an empty grid, because CurrentEmployee would have no row to refer to.
    ''' </summary>
    Private Sub tscmdBearbeiten_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If dgMembersList.RowCount <= 0 Then Return

        OpenSubfrmMADetails(CurrentEmployee.Id)
    End Sub

    Private Sub tscmdTurnus_ButtonClick(sender As Object, e As EventArgs) Handles tscmdTurnus.ButtonClick
        OpenTurnusse()
    End Sub

    Private Sub miTurnusse_Click(sender As Object, e As EventArgs) Handles miTurnus.Click
        OpenTurnusse()
    End Sub

    ''' <summary>
    ''' LastClickTime is shared by all the Open* helpers, so any two of them within 500 ms count as
    ''' one click; for example, a click at .000 s followed by one at .300 s fails the check, because
    ''' .000 + 500 ms = .500 is still later than .300. The timestamp is updated before the row
    ''' check, so a click with no row selected also starts the 500 ms block.
    ''' </summary>
    Private Sub OpenTurnusse()
        If LastClickTime.AddMilliseconds(500) > Now Then Return
        LastClickTime = Now
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim dtEintritt As Date = CurrentEmployee.Eintritt
        Dim autoTätigkeit As String = CurrentEmployee.AutoTaetigkeitName

        ' Both preconditions are checked in order, and only the first one that is missing is
        ' reported; a turnus form opens only when the employee has an automatic activity name and
        ' an entry date other than 1/1/1900.
        If autoTätigkeit.Length = 0 Then
            ShowMessage.Information("Bitte hinterlegen Sie eine Standardtätigkeit für diesen Mitarbeiter, bevor Sie einen Turnus anlegen." &
                      Environment.NewLine & Environment.NewLine &
                      "Mitarbeiter auswählen -> Bearbeiten -> Autom. Tätigkeit")
        ElseIf dtEintritt = #1/1/1900# Then
            ShowMessage.Information("Bitte hinterlegen Sie ein Eintrittsdatum für diesen Mitarbeiter, bevor Sie einen Turnus anlegen." &
                      Environment.NewLine & Environment.NewLine &
                      "Mitarbeiter auswählen -> Bearbeiten -> Eintrittsdatum")
        Else
            ' Edit rights for the turnus form come from the rights cached for the current row, not
            ' from a new lookup.
            Dim frmTurnus As New frmTurnusV3 With {
                .UserID = CurrentEmployee.Id,
                .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname,
                .CompanyId = CompanyId,
                .Eintritt = CurrentEmployee.Eintritt,
                ._EditRights = CurrentRow_RightEditTurnus
            }

            MDIParent.OpenMDIChild(frmTurnus)
        End If
    End Sub

    Private Sub tscmdTurnusliste_Click(sender As Object, e As EventArgs) Handles tscmdTurnusliste.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim frmTurnusliste As New frmTurnusliste With {
          .UserID = CurrentEmployee.Id,
          .CompanyId = CompanyId,
          .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname
        }

        MDIParent.OpenMDIChild(frmTurnusliste)
    End Sub

    Private Sub tscmdTerminal_ButtonClick(sender As Object, e As EventArgs) Handles tscmdTerminal.ButtonClick
        OpenZeitterminal()
    End Sub

    Private Sub tscmdZeitterminal_Click(sender As Object, e As EventArgs) Handles tscmdZeitterminal.Click
        OpenZeitterminal()
    End Sub

    ''' <summary>
    ''' Same debounce and selection guard as OpenTurnusse, but without any employee precondition;
    ''' here the employee id goes in through the constructor.
    ''' </summary>
    Private Sub OpenZeitterminal()
        If LastClickTime.AddMilliseconds(500) > Now Then Return
        LastClickTime = Now
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim frmZeitterminal As New frmZeitterminalV2(CurrentEmployee.Id) With {
            .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname,
            .CompanyId = CompanyId
        }

        MDIParent.OpenMDIChild(frmZeitterminal)
    End Sub

    Private Sub tscmdTerminalEdit_Click(sender As Object, e As EventArgs) Handles tscmdTerminalEdit.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        ' The company id is passed both to the constructor and to the property, and the form's
        ' Today is set to the current time when the form is opened.
        Dim frmZeitterminalEdit As New frmZeitterminalEdit(CurrentEmployee.Id, CompanyId) With {
            .Today = Now,
            .CompanyId = CompanyId,
            .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname
        }

        MDIParent.OpenMDIChild(frmZeitterminalEdit)
    End Sub

    ''' <summary>
    ''' Unlike the other subforms, this form opens as a modal dialog owned by this form and is
    ''' disposed as soon as it closes, so nothing on this form runs until it returns.
    ''' </summary>
    Private Sub tscmdMassenerfassung_Click(sender As Object, e As EventArgs) Handles tscmdMassenerfassung.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim frmMey As New frmMassenerfassung With {
            .UserID = CurrentEmployee.Id,
            .FirmaID = CompanyId,
            .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname
        }

        frmMey.ShowDialog(Me)
        frmMey.Dispose()
    End Sub

    Private Sub tscmdAnwesenheit_Click(sender As Object, e As EventArgs) Handles tscmdAnwesenheit.Click
        OpenAnwesenheiten()
    End Sub

    Private Sub miAnwesenheit_Click(sender As Object, e As EventArgs) Handles miAnwesenheit.Click
        OpenAnwesenheiten()
    End Sub

    ''' <summary>
    ''' Opens the presence form for the selected employee, using the same 500 ms debounce and row
    ''' check as the other Open* helpers.
    ''' </summary>
    Private Sub OpenAnwesenheiten()
        If LastClickTime.AddMilliseconds(500) > Now Then Return
        LastClickTime = Now
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim frmSOT As New frmSollOhneTurnus With {
            .UserID = CurrentEmployee.Id,
            .CompanyId = CompanyId,
            .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname
        }

        MDIParent.OpenMDIChild(frmSOT)
    End Sub

    Private Sub tscmdAbwesenheit_ButtonClick(sender As Object, e As EventArgs) Handles tscmdAbwesenheit.ButtonClick
        OpenAbwesenheiten()
    End Sub

    Private Sub miAbwesenheit_Click(sender As Object, e As EventArgs) Handles miAbwesenheit.Click
        OpenAbwesenheiten()
    End Sub

    ''' <summary>
    ''' Opens the absence form for the selected employee, using the same debounce and row check.
    ''' </summary>
    Private Sub OpenAbwesenheiten()
        If LastClickTime.AddMilliseconds(500) > Now Then Return
        LastClickTime = Now
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim FrmAWU As New frmAbwesenheit With {
            .UserID = CurrentEmployee.Id,
            .Username = CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname,
            .CompanyId = CompanyId
        }
        MDIParent.OpenMDIChild(FrmAWU)
    End Sub

    Private Sub tscmdKonten_Click(sender As Object, e As EventArgs) Handles tscmdKonten.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        ' Name and company are passed through the constructor, and the account form is preset to
        ' the vacation reason before it is shown.
        Dim frmAbwK As New frmAbwKonto(CurrentEmployee.Id, CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname, CompanyId)
        frmAbwK.AbwK.GrundID = Enums.GrundID.Urlaub

        MDIParent.OpenMDIChild(frmAbwK)
    End Sub

    Private Sub tscmdVacDetails_Click(sender As Object, e As EventArgs) Handles tscmdVacDetails.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        ' The vacation details form is opened through its own static ShowForm call instead of
        ' OpenMDIChild.
        frmVacationDetails.ShowForm(CurrentEmployee.Id, CompanyId, (CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname))
    End Sub

    Private Sub tscmdZADetails_Click(sender As Object, e As EventArgs) Handles tscmdZADetails.Click
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim ZADetailsForm As New frmZADetails With {
          .UserID = CurrentEmployee.Id,
          .CompanyId = CompanyId,
          .Username = (CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname)
        }
        MDIParent.OpenMDIChild(ZADetailsForm)
    End Sub

    Private Sub tscmdMonatszettel_ButtonClick(sender As Object, e As EventArgs) Handles tscmdMonatszettel.ButtonClick
        OpenMonatszettel()
    End Sub

    Private Sub miMonatszettel_Click(sender As Object, e As EventArgs) Handles miMonatszettel.Click
        OpenMonatszettel()
    End Sub

    ''' <summary>
    ''' Opens the monthly sheet with the employee's title and the edit rights cached for the current
    ''' row, after the shared debounce and selection check.
    ''' </summary>
    Private Sub OpenMonatszettel()
        If LastClickTime.AddMilliseconds(500) > Now Then Return
        LastClickTime = Now
        If dgMembersList.CurrentRow Is Nothing Then Return

        Dim FrmMZt As New frmMonatszettel(CurrentEmployee.Id) With {
            .CompanyId = CompanyId,
            .Username = (CurrentEmployee.Vorname & " " & CurrentEmployee.Nachname),
            .UserTitle = CurrentEmployee.Titel,
            .EditRights = CurrentRow_RightEditMonthlyReport
        }
        MDIParent.OpenMDIChild(FrmMZt)
    End Sub

    ''' <summary>
    ''' This is the only subform command here that needs no selected employee; it passes just the
    ''' company id.
    ''' </summary>
    Private Sub tscmdPrintReports_Click(sender As Object, e As EventArgs) Handles tscmdPrintReports.Click
        Dim frmPM As New frmPrintmanagerReports With {
          .CompanyId = CompanyId
        }
        MDIParent.OpenMDIChild(frmPM)
    End Sub

    Private Sub tscmdDebugVac2_Click(sender As Object, e As EventArgs) Handles tscmdDebugVac2.Click
        ShowMessage.Information("No action linked to this button. So... GTFO")
    End Sub

#End Region

#Region "Filter/Search"

    Private Sub ccbFunctionFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ccbFunctionFilter.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Skipped while a reload is running. Otherwise it refilters, then saves the unchecked function
    ''' ids for this company as a ";"-joined string, so the setting records what is excluded rather
    ''' than what is shown.
    ''' </summary>
    Private Sub ccbFunctionFilter_TextChanged(sender As Object, e As EventArgs) Handles ccbFunctionFilter.TextChanged
        If ATFormReloading Then Return

        DoFilterAndSort()
        CurrentUser.Settings.Mitarbeiter.FunctionsIgnoredFilter(CompanyId) = ccbFunctionFilter.GetUncheckedValues.ToDelimitedString(";")
    End Sub

    Private Sub ccbDepartmentsFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ccbDepartmentsFilter.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Also skipped while the department column is hidden, so department choices are neither
    ''' applied nor saved for companies without departments.
    ''' </summary>
    Private Sub ccbDepartmentsFilter_TextChanged(sender As Object, e As EventArgs) Handles ccbDepartmentsFilter.TextChanged
        If Not cAbteilung.Visible OrElse ATFormReloading Then Return

        DoFilterAndSort()
        CurrentUser.Settings.Mitarbeiter.DepartmentsIgnoredFilter(CompanyId) = ccbDepartmentsFilter.GetUncheckedValues.ToDelimitedString(";")
    End Sub

    Private Sub DoFilterAndSort()
        Try
            ' While ATFormReloading is set, filtering is only queued; ReloadFormAsync runs
            ' it once after clearing the flag.
            If ATFormReloading Then
                DoFilterQueued = True
                Return
            End If

            ' The search text is split on spaces into terms, and an employee stays if any one term
            ' matches any field, so terms are ORed; for example, "Meier Lager" keeps every Meier
            ' and everyone whose department or function contains "Lager". Most matches ignore
            ' case; the last clause matches numeric external ids by plain Contains. Entry and exit
            ' dates are searched only when CompanyId is 7.
            Dim strSearchStrings() As String = txtSearch.Text.Trim.Split(
                New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim qEmployees As IEnumerable(Of Employee)
            If strSearchStrings.Any Then
                qEmployees = Employees.Where(Function(emp) strSearchStrings.Any(
                                                 Function(s) emp.Nachname.ContainsInsensitive(s) OrElse
                                                     emp.Vorname.ContainsInsensitive(s) OrElse
                                                     emp.FullName.ContainsInsensitive(s) OrElse
                                                     emp.AbteilungName.ContainsInsensitive(s) OrElse
                                                     emp.FunktionName.ContainsInsensitive(s) OrElse
                                                     emp.ExterneId.ContainsInsensitive(s) OrElse
                                                     emp.Email.ContainsInsensitive(s) OrElse
                                                     (CompanyId = 7 AndAlso (emp.Eintritt.ToChronosDateString.ContainsInsensitive(s) OrElse
                                                     emp.Austritt.ToChronosDateString.ContainsInsensitive(s))) OrElse
                                                     Val(emp.ExterneId) <> 0 AndAlso emp.ExterneId.Contains(s)))
            Else
                ' With no search terms, every loaded employee goes on to the checkbox filters.
                qEmployees = Employees.AsEnumerable
            End If

            ' Holds the checked function IDs. Only employees whose function is checked stay, so
            ' with nothing checked the list is empty.
            Dim checkedFunctionIds = ccbFunctionFilter.GetCheckedValues
            qEmployees = qEmployees.Where(Function(emp) checkedFunctionIds.Contains(emp.FunktionId))

            ' The department filter is applied only when the company has departments turned on;
            ' otherwise department checks have no effect.
            If Settings.Settings.Companys(CompanyId).ActivateDepartments Then
                Dim departmentIds = ccbDepartmentsFilter.GetCheckedValues
                qEmployees = qEmployees.Where(Function(emp) departmentIds.Contains(emp.AbteilungId))
            End If

            ' The grid gets a new sortable list copied from the query, so the Employees list
            ' itself is never reordered or shrunk.
            dgMembersList.DataSource = New Base.SortableBindingList(Of Employee)(qEmployees.ToList)
            ' The filter-active banner shows only when the filtered count differs from the full
            ' count, and its text gives both numbers, e.g. "12 von 40".
            tsFilterActive.Visible = Not Employees.Count = qEmployees.Count
            tslblFilterActive.Text = String.Format("Filter aktiv: {0} von {1} Mitarbeitern passen zum Filter.", qEmployees.Count, Employees.Count)

            'Applay Sorting
            If MySortOrder > 0 AndAlso MySortColumnIndex >= 0 Then _
                dgMembersList.Sort(dgMembersList.Columns(MySortColumnIndex), MySortOrder.ToListSortDirection)
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Filtern.")
        End Try

        ' The first-name column is set to Fill just for the resize, so it takes up the remaining
        ' width, and is then set back so later column changes do not stretch it. This runs even
        ' after a filter error.
        cVorname.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgMembersList.AutoResizeColumns()
        cVorname.AutoSizeMode = DataGridViewAutoSizeColumnMode.None

        ' Cleared at the end so that a queued request counts as done.
        DoFilterQueued = False
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' Enter and Escape are swallowed so they don't reach the search box; every other key just
        ' changes the text and refilters through TextChanged.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then e.SuppressKeyPress = True
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        DoFilterAndSort()
    End Sub

#End Region

    ''' <summary>
    ''' Saves the user's sort direction and column to the user settings whenever a sort changes
    ''' them. DoFilterAndSort reads these same fields to sort the grid again after each refilter.
    ''' </summary>
    Private Sub dgMembersList_Sorted(sender As Object, e As EventArgs) Handles dgMembersList.Sorted
        If Not dgMembersList.SortOrder = MySortOrder Then
            MySortOrder = dgMembersList.SortOrder
            CurrentUser.Settings.Mitarbeiter.SortOrder = MySortOrder
        End If

        If MySortOrder > 0 AndAlso Not MySortColumnIndex = dgMembersList.SortedColumn.Index Then
            MySortColumnIndex = dgMembersList.SortedColumn.Index
            CurrentUser.Settings.Mitarbeiter.SortColumnIndex = MySortColumnIndex
        End If
    End Sub

    Private Sub dgMembersList_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMembersList.CellMouseDown
        ' Only right-clicks on real cells count (header cells have index -1); the clicked row
        ' becomes current before the context menu opens, so menu commands act on that row.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse Not e.Button = MouseButtons.Right Then Return
        dgMembersList.CurrentCell = dgMembersList.Rows(e.RowIndex).Cells(e.ColumnIndex)

        SelectedRow_Changed()
    End Sub

    Private Sub cmDatagrid_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles cmDatagrid.Opening
    End Sub

    Private Sub tscmdDeleteFilter_Click(sender As Object, e As EventArgs) Handles tscmdDeleteFilter.Click
        ' Checks every item and clears the search, then filters explicitly, which also covers the
        ' case where the search text was already empty and no TextChanged event fires.
        If ccbDepartmentsFilter.Visible Then ccbDepartmentsFilter.CheckAllItems()
        ccbFunctionFilter.CheckAllItems()
        txtSearch.Text = String.Empty
        DoFilterAndSort()
    End Sub

    ''' <summary>
    ''' Reloads the employee data when a subform closes, so any changes it made show up, and then
    ''' brings this form back to the front.
    ''' </summary>
    Private Async Sub SubformClosed(sender As Object, e As FormClosedEventArgs)
        Await ReloadFormAsync()
        Activate()
    End Sub

    Private Async Sub frmMitarbeiter_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Refresh()

        ' Toolbar buttons are shown according to the user's rights; the delete button follows the
        ' create right, not a right of its own.
        tscmdArchiv_Restore.Visible = CurrentUser.Rights.HasRight(Rights.Member.DoArchive)
        tsckArchiv.Visible = CurrentUser.Rights.HasRight(Rights.Member.ShowArchive)

        tscmdNew.Visible = CurrentUser.Rights.HasRight(Rights.Member.Create)
        tscmdLoeschen.Visible = tscmdNew.Visible

        Await InitializeDatagrid()
    End Sub

    ''' <summary>
    ''' Columns are not generated automatically, so only the designer's columns bind to Employee
    ''' properties; the color column is left out of row highlighting.
    ''' </summary>
    Private Async Function InitializeDatagrid() As Task
        dgMembersList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgMembersList.AutoGenerateColumns = False

        dgMembersList.HighlightIgnoreCols = {cFarbe.Index}
        dgMembersList.HighlightColor = Base.ColorTable.Background.Form_Dark

        Await ReloadFormAsync()
    End Function

    ''' <summary>
    ''' Returns at once if the form is already disposed, since this async call can resume after the
    ''' form has closed.
    ''' </summary>
    Private Async Function ReloadFormAsync() As Task
        If IsDisposed Then Return

        Using waitCursor As New Base.WaitCursor
            ' The flag is set before anything else, so the filter-box events fired by ReloadCcbs,
            ' and the DoFilterAndSort call below, only queue a filter.
            ATFormReloading = True
            Try
                ' The combo box reload, the employee query and the grid work all run inside the
                ' RememberDGRow scope on the grid. The archive checkbox state is passed to the
                ' query, so switching it changes which employees are loaded.
                Using oldSettings As New RememberDGRow(dgMembersList)
                    ReloadCcbs()

                    Employees = Await DbContext.Employees.GetEmployees(CompanyId, 0, False, tsckArchiv.Checked)

                    cVorname.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    dgMembersList.AutoResizeColumns()
                    cVorname.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet

                    ' ATFormReloading is still set here, so this call only sets DoFilterQueued and returns;
                    ' the grid is filled by the call below once the flag is cleared.
                    DoFilterAndSort()
                End Using
                ' Runs after the RememberDGRow scope has ended, so the selection handling works on
                ' the grid in its state after the reload.
                SelectedRow_Changed()
            Catch ex As Exception
                ' Errors are shown only while the form is still open, so a reload that finishes
                ' after the form closed fails silently.
                If Not IsDisposed Then ShowMessage.Exception(ex, "Formular konnte nicht geladen/aktualisert werden.")
            Finally
                ' Cleared in Finally, so a failed load still lets later filter requests run.
                ATFormReloading = False
            End Try

            ' The queued filter runs only after the flag is cleared, so a reload fills the grid
            ' once, with the new Employees list and the current filter boxes.
            If DoFilterQueued Then DoFilterAndSort()
        End Using
    End Function

End Class
