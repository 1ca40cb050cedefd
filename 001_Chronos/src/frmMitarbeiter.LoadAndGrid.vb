' Shows a company's employees in a data-bound grid and manages the toolbar and commands around it.
' On load it fills the function and department filter lists, applies the saved sort and filter
' choices, and sets which commands are available from company settings. DataBindingComplete and
' SelectionChanged both route to SelectedRow_Changed, which enables each command according to the
' current user's rights for the selected employee. Double-click, F2 and the menu open the edit
' child window through OpenSubfrmMADetails, guarded by the Action_OpenSubDlg flag. The grid's lock
' column toggles account locks, and the file also handles CSV and interface exports and the print
' dialog.
Imports System.Drawing.Printing
Imports Base
Imports Base.Extensions
Imports Chronos.Global
Imports Chronos.Query
Imports Chronos.GUI

Partial Public Class frmMitarbeiter
    Inherits ATFormEx

#Region "Deklarationen"

    Private dtData As New DataTable

    ''' <summary>
    ''' Read from the company settings on load; when True, the vacation details button stays
    ''' available even in the New vacation mode.
    ''' </summary>
    Private TestVacCalcType1 As Boolean = False

    ''' <summary>
    ''' Blockiert das öffnen mehrerer MA-Details
    ''' </summary>
    Private Action_OpenSubDlg As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so PrinterAsync_PrintDialogClosed can re-enable the print button once
    ''' the asynchronous dialog closes.
    ''' </summary>
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private PrintFont As New Font("Verdana", 8.0!)
    Private pCellPadding As SizeF = New SizeF(8.0!, 4.0!)
    Private IsPrintCalced As Boolean = False

    Private Action_Deleting As Boolean = False

    ''' <summary>
    ''' Wenn Mitarbeiter archiviert oder wiederhergestell wird
    ''' </summary>
    Private Action_Archiving_Restoring As Boolean = False


    Private LastClickTime As Date = Now '' Variable initialisieren

#End Region


    ''' <summary>
    ''' The getter ignores loadingText. Setting True disables the refresh button and both
    ''' toolstrips, sets ATFormReloading and attaches the loading animation; setting False removes
    ''' the animation and enables them again.
    ''' </summary>
    Public Property IsBusy(Optional loadingText As String = "") As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            tscmdRefresh.Enabled = Not value
            tsMitarbeiter.Enabled = Not value
            tsVerwalten.Enabled = Not value
            ATFormReloading = value
            If value Then
                ' The animation is always attached with the default text, which is then replaced
                ' only when a non-empty loadingText was passed.
                AnimationControls.AttachTo(Me, AnimationControls.Animations.Loading, "Wird geladen...")
                If Not String.IsNullOrEmpty(loadingText) Then AnimationControls.SetText(Me, loadingText)
            Else
                AnimationControls.RemoveFrom(Me)
            End If
        End Set
    End Property


    Private ReadOnly Property CurrentEmployee As Employee
        Get
            ' Returns Nothing when the grid has no current row or the row has no bound item, so
            ' callers must check before using Id.
            Return CType(dgMembersList.CurrentRow?.DataBoundItem, Employee)
        End Get
    End Property


    Public Sub OpenSubfrmMADetails(ID As Integer)
        ' The flag is set before the child is opened and cleared after OpenMDIChild returns, so a
        ' second call made while the window is being opened is ignored.
        If Action_OpenSubDlg Then Exit Sub
        Using New WaitCursor()
            Action_OpenSubDlg = True
            Dim c As New frmMitarbeiterEdit With {.UserID = ID, .CompanyId = CompanyId}
            ' Closing of the edit window is routed to SubformClosed.
            AddHandler c.FormClosed, AddressOf SubformClosed
            MDIParent.OpenMDIChild(c)
            Action_OpenSubDlg = False
        End Using
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub


    Private Sub frmMitarbeiter_Load(sender As Object, e As EventArgs) Handles Me.Load
        tsMitarbeiter.BackColor = ColorTable.Background.Form_Light
        tsVerwalten.BackColor = ColorTable.Background.Form_Light
        tlpHeader.BackColor = ColorTable.Background.Form_Light

        tsVerwalten.Renderer = New ToolstripW10Renderer()

        miImportFromSolvodex.Image = My.Resources.dalvifen_logo.ResizeImage(New Size(32, 32), True)

        CompanyIDLabel = tslblFirmaID
        ssFooter.BackColor = tsMitarbeiter.BackColor

        Dim vacUseSum As Vacation.Vacation.VacModes = Vacation.Vacation.VacModes.New

        Dim t = ccbFunctionFilter
        FillCCB.Functions(t, True)
        ccbFunctionFilter = t

        ' The department column, its filter and the filter label are shown only when the company
        ' has departments activated, and only then is the department list filled.
        cAbteilung.Visible = Settings.Companys(CompanyId).ActivateDepartments
        ccbDepartmentsFilter.Visible = cAbteilung.Visible
        lblDepartmentsFilter.Visible = cAbteilung.Visible
        If cAbteilung.Visible Then
            t = ccbDepartmentsFilter
            FillCCB.Departments(t, True)
            ccbDepartmentsFilter = t
        End If

        vacUseSum = Vacation.Vacation.VacMode(CompanyId)

        TestVacCalcType1 = Settings.Companys(CompanyId).TestVacCalcType

        ' The button is hidden only when the mode is New and the test setting is off. For example,
        ' mode New with the test setting False hides it, but a system administrator still gets it
        ' back in the next step.
        tscmdVacDetails.Available = If(vacUseSum = Vacation.Vacation.VacModes.New AndAlso Not TestVacCalcType1, False, True)
        If Not tscmdVacDetails.Available AndAlso CurrentUser.IsSysAdm Then
            tscmdVacDetails.Available = True
        End If

        MySortOrder = CurrentUser.Settings.Mitarbeiter.SortOrder
        MySortColumnIndex = CurrentUser.Settings.Mitarbeiter.SortColumnIndex
        ' Falls back to last name ascending when the saved column index lies outside 0 to
        ' ColumnCount-1. For example, with 12 columns a saved index of 15 is replaced.
        If Not MySortColumnIndex.Between(0, dgMembersList.ColumnCount - 1) Then
            MySortColumnIndex = cNachname.Index
            MySortOrder = SortOrder.Ascending
        End If

        ' The per-company user setting holds the function ids to leave unchecked as a delimited
        ' string. Every item is checked first, then those ids are unchecked, so an empty setting
        ' leaves all functions checked.
        Dim ignoredFunctions = CurrentUser.Settings.Mitarbeiter(CompanyId)

        ccbFunctionFilter.CheckAllItems()

        If Not String.IsNullOrEmpty(ignoredFunctions) Then
            ccbFunctionFilter.SetUncheckedValues(ignoredFunctions.ToListOfInt)
        End If

        If cAbteilung.Visible Then
            ' The same variable is reused for the department filter's ignored ids, which are
            ' applied the same way.
            ignoredFunctions = CurrentUser.Settings.Mitarbeiter.DepartmentsIgnoredFilter(CompanyId)
            ccbDepartmentsFilter.CheckAllItems()
            If Not String.IsNullOrEmpty(ignoredFunctions) Then
                ccbDepartmentsFilter.SetUncheckedValues(ignoredFunctions.ToListOfInt)
            End If
        End If

        miExportGat.Available = Settings.Companys(CompanyId).GatActive
        miExportDor.Available = Settings.Companys(CompanyId).DorActive

        tscmdDebugVac2.Visible = False

    End Sub


    ''' <summary>
    ''' Refills both filter lists while keeping the current selection. The checked ids are joined
    ''' with ";" before the refill and checked again afterwards. The department list is handled only
    ''' while its column is visible.
    ''' </summary>
    Private Sub ReloadCcbs()

        Dim checked As String = ""
        checked = ccbFunctionFilter.GetCheckedValues.ToDelimitedString(";")
        Dim t = ccbFunctionFilter
        FillCCB.Functions(t, True)
        ccbFunctionFilter = t
        ccbFunctionFilter.SetCheckedValues(checked.ToListOfInt)

        If cAbteilung.Visible Then
            checked = ccbDepartmentsFilter.GetCheckedValues.ToDelimitedString(";")
            t = ccbDepartmentsFilter
            FillCCB.Departments(t, True)
            ccbDepartmentsFilter = t
            ccbDepartmentsFilter.SetCheckedValues(checked.ToListOfInt)
        End If

    End Sub


    Private Sub frmMitarbeiter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers is compared as a whole, so for example Ctrl+Shift+F does not reach the Ctrl+F
        ' branch.
        Select Case e.Modifiers
            Case Keys.Control
                Select Case e.KeyCode
                    Case Keys.F : txtSearch.Focus()
                End Select
            Case Keys.Alt
                Select Case e.KeyCode
                    Case Keys.F7 : If tscmdVacDetails.Available Then tscmdVacDetails_Click(tscmdVacDetails, EventArgs.Empty)
                End Select
            Case Keys.None
                ' The plain function keys act on the selected employee and are handled only when
                ' the grid has a current row.
                If dgMembersList.CurrentRow IsNot Nothing Then
                    Select Case e.KeyCode
                        Case Keys.F2 : Dim _MA = CType(dgMembersList.CurrentRow?.DataBoundItem, Employee) : If _MA IsNot Nothing Then OpenSubfrmMADetails(_MA.Id)
                        Case Keys.F3 : tscmdTurnus.PerformButtonClick()
                        Case Keys.F6 : tscmdAnwesenheit.PerformClick()
                        Case Keys.F7 : tscmdAbwesenheit.PerformButtonClick()
                        Case Keys.F8 : tscmdMonatszettel.PerformButtonClick()
                    End Select
                End If
        End Select

        ' When the grid does not have focus, the key is also passed on to it via TriggerKeyDown,
        ' including keys already handled above.
        If Not dgMembersList.Focused Then
            dgMembersList.TriggerKeyDown(e)
        End If
    End Sub


    Private Sub dgMembersList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMembersList.CellDoubleClick
        ' Header clicks give row index -1 and are ignored. Opening also requires the edit button
        ' to be enabled, which SelectedRow_Changed decides from the editor rights.
        If e.RowIndex < 0 Then Exit Sub
        If Not tscmdEdit.Enabled Then Exit Sub

        Dim _MA As Employee = dgMembersList.Rows(e.RowIndex).DataBoundItem
        OpenSubfrmMADetails(_MA.Id)
    End Sub

    Private Sub dgMembersList_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgMembersList.DataBindingComplete
        SelectedRow_Changed()
    End Sub


    Private Sub dgMembersList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMembersList.CellContentClick
        ' Clicks on the row or column headers arrive with index -1 and are ignored.
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub

        Dim currentEmployee = CType(dgMembersList.Rows(e.RowIndex)?.DataBoundItem, Employee)

        If currentEmployee Is Nothing Then Exit Sub

        Select Case e.ColumnIndex
            Case cIsLockedOut.Index
                '' User sperren
                If currentEmployee.Id = CurrentUser.UserID Then
                    ShowMessage.Information("Sie können Ihr eigenes Konto nicht sperren/entsperren.")
                Else
                    Dim abbruch = False
                    ' Only locking asks for confirmation, with No as the default. Unlocking an
                    ' already locked account goes ahead without a question.
                    If Not currentEmployee.IsLockedOut AndAlso DialogResult.No = ShowMessage.Question("Das Benutzerkonto des Mitarbeiters wird gesperrt. Er kann sich danach nicht mehr anmelden.", " Möchten Sie fortfahren?", MessageButtons.YesNo, MessageDefaultButton.No) Then
                        '' Sperren
                        abbruch = True
                    End If
                    If Not abbruch Then
                        '' User (ent)sperren
                        Mitarbeiter.SetMitarbeiter_IsLocked(currentEmployee.Id)
                        ' After the stored lock state is toggled, the bound object is flipped too
                        ' so the grid shows the new state without a reload. For example, False
                        ' becomes True.
                        currentEmployee.IsLockedOut = Not currentEmployee.IsLockedOut

                    End If
                End If
        End Select

    End Sub

    Private Sub dgMembersList_SelectionChanged(sender As Object, e As EventArgs) Handles dgMembersList.SelectionChanged
        SelectedRow_Changed()
    End Sub

    Private Sub dgMembersList_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgMembersList.CellFormatting

        Dim _MA As Employee = dgMembersList.Rows(e.RowIndex).DataBoundItem

        Dim knownColumnFormatting = True

        Select Case e.ColumnIndex
            Case cEintritt.Index,
                 cAustritt.Index
                ' 1/1/1900 is treated as "no date" for the entry and exit columns, and DBNull
                ' makes the cell display empty.
                If CDate(e.Value) = #1/1/1900# Then
                    e.Value = DBNull.Value
                End If
            Case cFarbe.Index
                ' Setting the selection color as well keeps the employee's color visible on the
                ' selected row.
                e.CellStyle.BackColor = _MA.Farbe
                e.CellStyle.SelectionBackColor = _MA.Farbe
            Case cLastLoginDate.Index
                ' Employees without a user name have no account and show an italic "kein Konto"
                ' instead of a date.
                If _MA.Benutzername.IsWhiteSpace Then
                    e.Value = "kein Konto"
                    e.CellStyle.Font = New Font(e.CellStyle.Font, FontStyle.Italic)
                Else
                    With _MA.LastLogon.Date
                        ' 1/1/1900 means never logged in. Today and yesterday show a word plus the
                        ' time, and any other date keeps the column's default formatting.
                        If .Date = #1/1/1900# Then
                            e.Value = "nie"
                        ElseIf .Date = Now.Date Then
                            e.Value = $"heute, {_MA.LastLogon:HH:mm}"
                        ElseIf .Date = Now.Date.AddDays(-1) Then
                            e.Value = $"gestern, {_MA.LastLogon:HH:mm}"
                        End If
                    End With
                End If
            Case Else
                knownColumnFormatting = False

        End Select


    End Sub


    ''' <summary>
    ''' Sets the labels and the command states for the current employee, or resets them when no
    ''' employee is selected.
    ''' </summary>
    Private Sub SelectedRow_Changed()
        Dim row = dgMembersList.CurrentRow
        Dim _MA = CurrentEmployee
        If _MA IsNot Nothing Then
            tslblName.Text = $"{_MA.Vorname} {_MA.Nachname} verwalten:"
            miMAInfo.Text = $"{_MA.Vorname} {_MA.Nachname} verwalten..."
            ' The position shown is one-based, so the first of 25 rows reads "Mitarbeiter 1 von
            ' 25".
            sslblRowCount.Text = "Mitarbeiter " & row.Index + 1 & " von " & dgMembersList.RowCount

            ' The Member.Create right for this employee counts as administrator rights. Delete and
            ' archive/restore are enabled only when they are visible and this right is present.
            Dim hasAdministratorRights = CurrentUser.Rights.HasRightForUser(Rights.Member.Create, _MA.Id)
            tscmdLoeschen.Enabled = If(Not tscmdLoeschen.Visible, False, hasAdministratorRights)
            tscmdArchiv_Restore.Enabled = If(Not tscmdArchiv_Restore.Visible, False, hasAdministratorRights)

            ' Editor rights are administrator rights or the Member.Manage right. They switch all
            ' tsVerwalten items and all grid context menu items on or off together.
            Dim hasEditorRights = hasAdministratorRights OrElse CurrentUser.Rights.HasRightForUser(Rights.Member.Manage, _MA.Id)
            tscmdEdit.Enabled = If(Not tscmdEdit.Visible, False, hasEditorRights)

            If hasEditorRights Then
                tsVerwalten.EnableChildren
                For Each m As ToolStripItem In cmDatagrid.Items
                    m.Enabled = True
                Next
            Else
                tsVerwalten.DisableChildren
                For Each m As ToolStripItem In cmDatagrid.Items
                    m.Enabled = False
                Next
            End If

            miMAInfo.Enabled = True

            ' Each flag is True when the specific right exists or the user has editor rights. For
            ' example, with only Turnus.Read, viewing is True and editing is False. These are
            ' assigned after the bulk enable or disable, so their own rights decide the final
            ' state of these buttons.
            CurrentRow_RightViewTurnus = If(CurrentUser.Rights.HasRightForUser(Rights.Turnus.Read, _MA.Id), True, hasEditorRights)
            CurrentRow_RightEditTurnus = If(CurrentUser.Rights.HasRightForUser(Rights.Turnus.Edit, _MA.Id), True, hasEditorRights)

            tscmdTurnus.Enabled = CurrentRow_RightViewTurnus OrElse CurrentRow_RightEditTurnus
            miTurnus.Enabled = tscmdTurnus.Enabled
            tscmdTurnusliste.Enabled = tscmdTurnus.Enabled

            CurrentRow_RightViewMonthlyReport = If(CurrentUser.Rights.HasRightForUser(Rights.MonthlyReport.Read, _MA.Id), True, hasEditorRights)
            CurrentRow_RightEditMonthlyReport = If(CurrentUser.Rights.HasRightForUser(Rights.MonthlyReport.Edit, _MA.Id), True, hasEditorRights)

            tscmdMonatszettel.Enabled = CurrentRow_RightViewMonthlyReport OrElse CurrentRow_RightEditMonthlyReport
            miMonatszettel.Enabled = tscmdMonatszettel.Enabled

            ' Enabled only when the main window's print manager menu item is available.
            tscmdPrintReports.Enabled = MDIParent.miDruckmanager.Available

        Else
            tslblName.Text = "Mitarbeiter auswählen. "
            sslblRowCount.Text = "Mitarbeiter 0 von " & dgMembersList.RowCount
            tsVerwalten.DisableChildren
            tscmdEdit.Enabled = False
            CurrentRow_RightViewTurnus = False
            CurrentRow_RightEditTurnus = False
            CurrentRow_RightViewMonthlyReport = False
            CurrentRow_RightEditMonthlyReport = False

        End If
    End Sub


    Private Sub miEditieren_Click(sender As Object, e As EventArgs)
        OpenSubfrmMADetails(CurrentEmployee.Id)
    End Sub

    Private Sub miExportCSV_Click(sender As Object, e As EventArgs) Handles miExportCSV.Click

        Try
            ' The color column is hidden only during the export and made visible again in Finally,
            ' whether the export succeeds, fails or the dialog is cancelled.
            Using ofd = New SaveFileDialog()
                ofd.DefaultExt = ".csv"
                If ofd.ShowDialog() = DialogResult.OK Then
                    cFarbe.Visible = False
                    dgMembersList.ExportToCSV(ofd.FileName)
                End If
            End Using
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Erstellen der CSV Datei.")
        Finally
            cFarbe.Visible = True
        End Try
    End Sub


    Private Sub miExportGat_Click(sender As Object, e As EventArgs) Handles miExportGat.Click
        ' Exports for the current company; the menu item is available only when the company's
        ' GatActive setting is on.
        Schnittstellen.Gantner.Gantner.Export(CompanyId)
    End Sub

    Private Sub miExportDor_Click(sender As Object, e As EventArgs) Handles miExportDor.Click
        ' Exports for the current company; the menu item is available only when the company's
        ' DorActive setting is on.
        Schnittstellen.Dormakaba.Dormakaba.Export(CompanyId)
    End Sub


    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button stays disabled while the asynchronous print dialog is open, so a second
        ' dialog cannot be started. PrinterAsync_PrintDialogClosed enables it again.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

End Class
