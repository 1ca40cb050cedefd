' Builds and refreshes the duty-planner grid of the partial form frmDienstplanV2. The constructor
' reads company and user planner settings into fields, filter combos, menu check states and the
' list of sum rows, while IsBusy keeps handlers from reacting. Load sets colours, icons, double
' buffering and the zoom helper, and Shown clears the busy flag and starts the first ReloadForm.
' ReloadForm locks navigation, rebuilds and fills the grid in fixed stages and restores the
' controls, scroll position and detached scrollbar in its Finally block. SetNachtdienste marks
' night-duty cells in the CS settings table, which runs parallel to the grid's rows and columns.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Reflection
Imports Base
Imports Base.Extensions
Imports Chronos.Extensions
Imports Chronos.Query.Mitarbeiter
Imports MySql.Data.MySqlClient

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

#Region " User Defined Variables "

    ''' <summary>
    ''' Per-row lists of per-column cell settings, indexed as CS(row.Index)(column) in
    ''' SetNachtdienste, so each inner list must line up with dgDienstplan's rows and columns.
    ''' </summary>
    Private CS As New List(Of List(Of CellSettings))

    Private WeeklyHoursSumsByUser As New UsersPlannedTime

    Private CompanyFullName As String = String.Empty

    Dim dtMemberList As DataTable = New DataTable()

    Dim EchtzeitStatus As New Dictionary(Of Integer, Boolean)()

    Dim dtMemberList_Filtered As New DataTable

    Dim dgDayOfWeekSettings As DataGridView

    ''' <summary>
    ''' Vertical is only the initial value; the constructor replaces it with the saved
    ''' CellHighlightMode.
    ''' </summary>
    Dim HightlightMode As Settings.HighlightType = Settings.HighlightType.Vertical

    Dim LastZoomPresentationMode As Single = 1
    Dim prv_LastZoomDefaultMode As Integer = 100

    Private Shared dvLettersFarben_Absences As DataView
    Private Shared dvLettersFarben_Members As DataView

#End Region

#Region " Public Variables "

    ''' <summary>
    ''' Shared across all instances, so the workweek belongs to the company of the form constructed
    ''' last.
    ''' </summary>
    Public Shared MyWorkweek As Workweek

    ''' <summary>
    ''' Colour tables keyed by an integer ID, shared by all instances of the form.
    ''' </summary>
    Public Shared LettersForeColorAbsences, LettersForeColorMembers, LettersBackColorAbsences, LettersBackColorMembers As Dictionary(Of Integer, Color)

#End Region

#Region " Public Enums "

#End Region

#Region " Form Constructor "

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Busy until Shown: the option, filter and unit handlers skip while the constructor and
        ' Load set their controls.
        IsBusy = True
        HeaderLabelFont = New Font("Tahoma", 9)
        ' The context menu checks each entry's rights per employee (cmDatagrid_Opening).
        prv_EditRights = True

        Try
            ' The following steps run inside Try; if one throws, a message is shown and the
            ' constructor goes on to the settings below with whatever was loaded so far.
            CompanyGroupID = CurrentUser.CompanyGroupNr
            CompanyFullName = CurrentUser.CompanyName
            ssPresentationsFooter.Visible = False

            'grundeigene Mitarbeitedaten anfordern
            dtMemberList = GetMemberList(CompanyId, True, False)

            ' Fills the sort combo with Abt_Fkt_Name as the default and preselects the user's
            ' saved sort.
            FillCB_Sort(cbSort, enSort.Abt_Fkt_Name, CurrentUser.Settings.Dienstplan.Sort)
            FillCB_Color(cbColor)

            cbUnit.SelectedIndex = 0

            dtFunktionen = FillCCB.Functions(ccbFunctionFilter, True)
            SumItems = New BindingList(Of SumItem)()

            If dtFunktionen.HasRows Then
                For Each row As DataRow In dtFunktionen.Rows
                    ' Function rows are read by column position (0 ID, 2 name, 5 mode, 6 minimum
                    ' count, 9 advanced value), so the query's column order must stay fixed.
                    Dim mode As TimeWalker.MinAnzMode = DirectCast(row(5), TimeWalker.MinAnzMode)

                    ' Only functions with a mode above zero get a sum row. Editions below
                    ' Professional are always given Simple.
                    If mode > 0 Then SumItems.Add(New SumItem(DirectCast(row(0), Integer), row(2).ToString(), DirectCast(row(6), Integer), row(9).ToString(), CType(If(Edition.CheckSilent(SoftwareEdition.Professional), mode, TimeWalker.MinAnzMode.Simple), TimeWalker.MinAnzMode), CellSettings.RowTypes.FuncSum))
                Next
            End If

            dgSumFilter.AutoGenerateColumns = False

            ' Marks all function rows as unchanged after the combo has been filled, so later
            ' checks start from a clean row state.
            dtFunktionen.AcceptChanges()
            ' Tells the checked combo which member-list column its checked IDs are compared
            ' against.
            ccbFunctionFilter.FilterColumnName = enGetMemberList.FunktionID.ToString

            JobList = Job.ByCompany(CompanyId)
            For Each currentJob In JobList.Jobs
                ' Jobs follow the same rule as functions; both end up in the one SumItems list,
                ' told apart by RowTypes JobSum and FuncSum.
                If currentJob.MinAnzMode > 0 Then SumItems.Add(New SumItem(currentJob.Id, currentJob.Name, currentJob.MinAnz, currentJob.MinAnzAdvanced, CType(If(Edition.CheckSilent(SoftwareEdition.Professional), currentJob.MinAnzMode, TimeWalker.MinAnzMode.Simple), TimeWalker.MinAnzMode), CellSettings.RowTypes.JobSum))
            Next


            IstGruende = GetIstGruendeAsDictionary(CompanyId)

            DeptActivated = Settings.Companys(CompanyId).ActivateDepartments

            ccbDepartmentFilter.Visible = DeptActivated
            lblDeptFilter.Visible = DeptActivated

            If DeptActivated Then
                dtDepartments = FillCCB.Departments(ccbDepartmentFilter, True)
                dtDepartments.AcceptChanges()
                ccbDepartmentFilter.FilterColumnName = enGetMemberList.AbteilungID.ToString
            End If

        Catch ex As Exception

            ShowMessage.Exception(ex, "Fehler beim Laden der Daten für Dienstplan. (Sub New)")

        End Try

        Dim ccbFunctionFilterCheckedValues = CurrentUser.Settings.Dienstplan(CompanyId)

        Dim ccbFunctionCheckedIdListe = ccbFunctionFilterCheckedValues.ToListOfInt()

        ' The saved IDs are applied only when they add up to more than zero; an empty list sums to
        ' zero and leaves the combo as filled above.
        If ccbFunctionCheckedIdListe.Sum > 0 Then ccbFunctionFilter.SetCheckedValues(ccbFunctionCheckedIdListe)

        If DeptActivated Then
            Dim strDeptFilterValues = CurrentUser.Settings.Dienstplan.DepartmentFilter(CompanyId)
            ' The department filter is restored only when departments are active and a saved value
            ' is present.
            If strDeptFilterValues.Length > 0 Then ccbDepartmentFilter.SetCheckedValues(strDeptFilterValues.ToListOfInt())
        End If


        SchoolVacJobID = Settings.Companys(CompanyId).VacJob

        Dim IsFeeGroupsActivated = False

        IsFeeGroupsActivated = Settings.Companys(CompanyId).ActivateFeeGroups

        miEditFees.Visible = IsFeeGroupsActivated

        Size = CurrentUser.Settings.Dienstplan.Size


        mickNachtdienst.Checked = CurrentUser.Settings.Dienstplan.ShowNachtdienst
        mickNachtdienstDienste.Checked = CurrentUser.Settings.Dienstplan.ShowNachtdienstDienste
        mickNachtdienstNextDay.Checked = CurrentUser.Settings.Dienstplan.ShowNachtdienstOnNextDay
        mickFarbverlauf.Checked = CurrentUser.Settings.Dienstplan.UseGradient
        mickShowTurnusOnAbsence.Checked = CurrentUser.Settings.Dienstplan.ShowTurnusOnAbsence
        mickShowPlannedAbsences.Checked = CurrentUser.Settings.Dienstplan.ShowPlannedAbsences
        mickFuncSum.Checked = CurrentUser.Settings.Dienstplan.FuncSum
        mickJobSum.Checked = CurrentUser.Settings.Dienstplan.JobSum
        mickSumSplit.Checked = CurrentUser.Settings.Dienstplan.SumSplit
        mickFilEmptyWithZeros.Checked = CurrentUser.Settings.Dienstplan.FuncSumZeroFill
        mickShowEchtzeitStatus.Checked = CurrentUser.Settings.Dienstplan.ShowEchtzeitStatus

        mickShortNames.Checked = CurrentUser.Settings.Dienstplan.ShortNames
        mickAbsenceLetter.Checked = CurrentUser.Settings.Dienstplan.AbsenceLetter
        mickMemberLetter.Checked = CurrentUser.Settings.Dienstplan.MemberLetter
        miShowFunction.Checked = CurrentUser.Settings.Dienstplan.ShowFunction
        miShowSumHours.Checked = CurrentUser.Settings.Dienstplan.ShowSumHours
        tsAutoCheckDR.Checked = CurrentUser.Settings.Dienstplan.AutoCheckDR

        DayStart = CurrentUser.Settings.Dienstplan.DayStart
        DayEnd = CurrentUser.Settings.Dienstplan.DayEnd
        DayNoon = CurrentUser.Settings.Dienstplan.DayNoon

        IsMaskAbsences = Settings.Companys(CompanyId).MaskAbsences

        mickMemos.Checked = CurrentUser.Settings.Dienstplan.PlannerNotes
        MemofieldsForeColor = CurrentUser.Settings.Dienstplan.PlannerNotesForeColor

        ' Exactly one of the two cell-details items is checked for OnClick or OnMouseOver; any
        ' other saved value leaves both as set in the designer.
        Select Case CurrentUser.Settings.Dienstplan.ShowCellDetails
            Case Settings.ShowCellDetailsTypes.OnClick
                miCellDetailsOpt1.Checked = True
                miCellDetailsOpt2.Checked = False
            Case Settings.ShowCellDetailsTypes.OnMouseOver
                miCellDetailsOpt1.Checked = False
                miCellDetailsOpt2.Checked = True
        End Select

        HightlightMode = CurrentUser.Settings.Dienstplan.CellHighlightMode

        ' Each comparison yields True for at most one of None, Vertical and Horizontal, so at most
        ' one highlight item ends up checked.
        miCellHighlightOff.Checked = HightlightMode = Settings.HighlightType.None
        miCellHighlightCol.Checked = HightlightMode = Settings.HighlightType.Vertical
        miCellHighlightRow.Checked = HightlightMode = Settings.HighlightType.Horizontal

        ' The item is shown only in the Enterprise edition, yet its checked state is always loaded
        ' from the settings.
        mickShowForeignJobs.Visible = Edition.CheckSilent(SoftwareEdition.Enterprise)
        mickShowForeignJobs.Checked = CurrentUser.Settings.Dienstplan.ShowForeignJobs

        ' Available rather than Visible also removes the items from the menu layout when
        ' departments are off.
        miSplitShowDepartment.Available = DeptActivated
        miShowDepartment.Available = DeptActivated

        If miSplitShowDepartment.Available Then
            miShowDepartment.Checked = CurrentUser.Settings.Dienstplan.ShowDepartment
        End If

        ' The period starts at the start of the current week; the grid is not built here, as
        ' ReloadForm only runs once Shown clears the busy flag.
        StartDate = Now.Date.ToStartOfWeek
        MyWorkweek = New Workweek(CompanyId, True)
        ChangeShownTimePeriod(Me)
    End Sub

#End Region

    Private Sub frmDienstplan_Load(sender As Object, e As EventArgs) Handles Me.Load
        tsHeader.BackColor = ColorTable.Background.Form_Light
        BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light
        tsDienstplanDisplay.BackColor = ColorTable.Background.Form_Light
        tsPlannerDisplayMenu.BackColor = ColorTable.Background.Form_Light

        miAutoResizePlannerDisplay.Image = My.Resources.Icons.arrow_all
        miDeactivatePlannerDisplay.Image = My.Resources.Icons.monitor_pause

        tscmdBurgermenu.Image = My.Resources.Icons.menu_list
        miToggleTouchButtons.Image = My.Resources.Icons.menu_navigation_grid

        cmdDisplayKWBack.Image = My.Resources.Icons.arrow_left
        cmdDisplayKWForward.Image = My.Resources.Icons.arrow_right
        miZoomIn.Image = My.Resources.Icons.zoom_in
        miZoomOut.Image = My.Resources.Icons.zoom_out
        miResetZoom.Image = My.Resources.Icons.center

        miToggleRefreshProgressbar.Image = My.Resources.Icons.arrow_refresh

        CompanyIDLabel = tslblFirmaID
        UsernameLabel = tslblUsername

        ' Applies the edit rights set to True in the constructor, now that the form's controls
        ' exist.
        EditRights = prv_EditRights

        mgsGroups.ReloadData()
        ' The group selector is reloaded before the saved group of this company is selected, so
        ' the value can be found.
        mgsGroups.SelectedValue = CurrentUser.Settings.Dienstplan.GroupFilter(CompanyId)

        ResizePresentationFooter()

        dgSumFilter.DataSource = New BindingList(Of SumItem)()

        ' In the Standard edition, checked night-duty options are drawn in the error colour.
        If Edition.Current = SoftwareEdition.Standard Then
            If mickNachtdienst.Checked Then mickNachtdienst.ForeColor = ColorTable.Foreground.Textbox_Error
            If mickNachtdienstDienste.Checked Then mickNachtdienstDienste.ForeColor = ColorTable.Foreground.Textbox_Error
            If mickNachtdienstNextDay.Checked Then mickNachtdienstNextDay.ForeColor = ColorTable.Foreground.Textbox_Error
        End If


        ' DoubleBuffered is a non-public property of the grid, so it is set through reflection to
        ' reduce flicker when the large grid repaints.
        dgDienstplan.GetType().InvokeMember("DoubleBuffered", BindingFlags.Instance Or BindingFlags.SetProperty Or BindingFlags.NonPublic, Nothing, dgDienstplan, New Object() {True})

        ' The helper is created only once; the zoom control works in percent, so a MinimumZoom of
        ' 0.5 becomes a minimum of 50.
        If ZoomHelper Is Nothing Then
            ZoomHelper = New DataGridZoomHelper(dgDienstplan) With {.MinimumZoom = 0.5F}

            ZoomControl.Minimum = CInt(ZoomHelper.MinimumZoom * 100)
            ZoomControl.Maximum = CInt(ZoomHelper.MaximumZoom * 100)

            LastZoomDefaultMode = CurrentUser.Settings.Dienstplan.ZoomValue

            ' A saved zoom is applied only outside presentation mode and when it differs from 100;
            ' for example 125 becomes a factor of 1.25.
            If Not PresentationMode AndAlso LastZoomDefaultMode <> 100 Then ZoomHelper.Zoom = CInt(LastZoomDefaultMode) / 100
        End If

        MoveDisplayanzeige = New MoveFormHelper(lblPresentationModeTimeFrame, Me)
    End Sub

    ''' <summary>
    ''' Refresh paints the form before the long reload; prv_IsBusy is cleared directly so
    ''' ReloadForm's busy guard lets the first build through.
    ''' </summary>
    Private Sub frmDienstplanV2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()

        prv_IsBusy = False

        ReloadForm()
    End Sub

    ''' <summary>
    ''' For each night-duty record (item 1 member ID, item 2 date), finds the grid row with that
    ''' member ID and walks the date columns, whose header tooltips start with "date,time - ...". A
    ''' cell is marked by setting its tooltip and CS(row)(column).IsNachtdienst.
    ''' </summary>
    Private Sub SetNachtdienste()
        Try
            Dim nschichtNextDay As Boolean = mickNachtdienstNextDay.Checked

            If dtNachtdienste.HasRows Then
                For Each rowNachtdienst As DataRow In dtNachtdienste.Rows
                    Dim dtDate_Nachtdienst = CDate(rowNachtdienst.Item(2))

                    For Each row As DataGridViewRow In dgDienstplan.Rows
                        If CInt(rowNachtdienst.Item(1)) = CInt(row.Cells(enDG.mID).Value) Then

                            ' Sentinel date that no header date matches, so the first column never
                            ' counts as a date change.
                            Dim PrevDate As Date = #1/1/1900#

                            ' The loop runs one step past the last column so that a duty on the
                            ' last shown date can still be marked in the Else branch.
                            For dtCol As Integer = enDG.AutoTablesBeginn To dgDienstplan.Columns.Count

                                If dtCol < dgDienstplan.Columns.Count Then
                                    Dim infos As String() = Split(dgDienstplan.Columns(dtCol).HeaderCell.ToolTipText, ",")

                                    Dim dtDate = CDate(infos(0))

                                    Dim shiftEndTime As TimeSpan = TimeSpan.MinValue

                                    ' Only in hour mode (index 0) does the second tooltip field
                                    ' hold a time range; the part before " - " is parsed. In day
                                    ' mode the value stays at MinValue.
                                    If cbUnit.SelectedIndex = 0 Then shiftEndTime = TimeSpan.Parse(infos(1).Cut(1, infos(1).IndexOf(" - ")))

                                    ' Marks the last column of the duty date when the date
                                    ' changes. Example: with columns Mon 14:00, Mon 22:00, Tue
                                    ' 06:00 and a Monday duty, reaching Tue 06:00 marks Mon 22:00;
                                    ' without the next-day option the column loop ends there.
                                    If PrevDate = dtDate_Nachtdienst AndAlso Not dtDate = PrevDate Then

                                        row.Cells(dtCol - 1).ToolTipText = "Nachtdienst"
                                        CS(row.Index)(dtCol - 1).IsNachtdienst = True
                                        If Not nschichtNextDay Then Exit For

                                    ElseIf nschichtNextDay AndAlso dtDate_Nachtdienst.AddDays(1) = dtDate AndAlso shiftEndTime.Hours <= 8 Then

                                        row.Cells(dtCol - 1).ToolTipText = "Nachtdienst"
                                        CS(row.Index)(dtCol - 1).IsNachtdienst = True

                                    End If

                                    If Not (dtDate = PrevDate) Then PrevDate = dtDate
                                Else

                                    ' Past the last column: if the last shown date is the duty
                                    ' date, the final column is marked.
                                    If PrevDate = dtDate_Nachtdienst Then

                                        row.Cells(dtCol - 1).ToolTipText = "Nachtdienst"
                                        CS(row.Index)(dtCol - 1).IsNachtdienst = True
                                        If Not nschichtNextDay Then Exit For

                                    End If
                                End If

                            Next

                            ' Only the first grid row with a matching member ID is processed for
                            ' each duty record.
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Zuweisen der Nachtdienste an Mitarbeiter.")
        End Try
    End Sub

    ''' <summary>
    ''' All four back/forward buttons share this handler and pass the clicked control on unchanged.
    ''' </summary>
    Private Sub cmdKW_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click, cmdKWForward.Click, cmdDisplayKWBack.Click, cmdDisplayKWForward.Click
        ChangeShownTimePeriod(sender)

    End Sub

    ''' <summary>
    ''' Index 0 is the hour view, index 1 the day view; the period picker switches its selection
    ''' between week and month to match.
    ''' </summary>
    Private Sub cbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnit.SelectedIndexChanged
        ' tsDpPeriod aktuallisieren: hours show a week, days a month
        Select Case cbUnit.SelectedIndex
            Case 0
                tsdpPeriod.Selector.SelectionMode = DRATEREX.DateRangeSelector.MonthViewSelection.Week
            Case 1
                tsdpPeriod.Selector.SelectionMode = DRATEREX.DateRangeSelector.MonthViewSelection.Month
        End Select

        ' During a form reload only the picker mode changes; the shown period stays as it is.
        If Not ATFormReloading Then ChangeShownTimePeriod(sender)

    End Sub

    Private Sub frmDienstplanV2_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RepositionVScrollBar()
    End Sub

    Private Sub frmDienstplanV2_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        If ATFormReloading Then Exit Sub

        ' The window size is saved only outside presentation mode, so presentation layouts do not
        ' replace the normal size.
        If Not PresentationMode Then CurrentUser.Settings.Dienstplan.Size = Size
        RepositionVScrollBar()
    End Sub

    Private Sub SaveAutoScroll()
        OldAutoScrollRow = dgDienstplan.FirstDisplayedScrollingRowIndex
    End Sub

    ''' <summary>
    ''' Restores the row index saved by SaveAutoScroll. It is limited to the last row and moved up
    ''' to the nearest visible row, since the grid cannot scroll to a hidden row. Example: saved 40,
    ''' 30 rows, rows 29 and 28 hidden, so it scrolls to 27.
    ''' </summary>
    Private Sub LoadAutoScroll()
        If OldAutoScrollRow <= -1 OrElse dgDienstplan.RowCount <= 0 Then Exit Sub

        Dim i As Integer = Math.Min(OldAutoScrollRow, dgDienstplan.RowCount - 1)

        While i >= 0 AndAlso Not (dgDienstplan.Rows(i).Visible)
            i -= 1
        End While

        If Not i < 0 Then dgDienstplan.FirstDisplayedScrollingRowIndex = i
    End Sub

    ''' <summary>
    ''' Rebuilds the whole planner: saves the scroll position, locks navigation, creates the grid
    ''' structure (NeuerDienstplan), loads the data (GetDienstplan), sorts, colours and adds sum
    ''' rows, then restores everything in Finally. The IsBusy guard drops calls made while a reload
    ''' is running.
    ''' </summary>
    Friend Sub ReloadForm()

        Zensavan.WriteLine("DP.ReloadForm()", Zensavan.LineTypes.Info)

        If IsBusy Then Exit Sub

        Try
            IsBusy = True

            SaveAutoScroll()

            ' Clears the sales-per-hour data so it is fetched again for the new period.
            If prv_SalesPerHour IsNot Nothing Then prv_SalesPerHour = Nothing

            tscmdRefresh.Enabled = False
            tscmdAZCheck.Enabled = False
            cbUnit.Enabled = False
            cmdKWForward.Enabled = False
            cmdKWBack.Enabled = False
            cmdDisplayKWForward.Enabled = False
            cmdDisplayKWBack.Enabled = False
            tsdpPeriod.Enabled = False

            If Not PresentationMode Then

                ' Centres the loading image on the form; for a 1000x600 form and a 100x100 image
                ' it lands at (450, 250).
                picAtLoading.Location = New Point((Size.Width \ 2) - (picAtLoading.Size.Width \ 2), (Size.Height \ 2) - (picAtLoading.Size.Height \ 2))
                picAtLoading.Visible = True


            End If

            Using New WaitCursor
                ' Three stages; each stage below adds two and then takes one away, a net step of
                ' one (0 to 1 to 2). At most it briefly reaches 3, which equals Maximum, so the
                ' order of those two steps matters.
                mipbState.Maximum = 3
                miState.Text = "Erstellen..."
                mipbState.Value = 0
                mipbState.Visible = True

                pDienstplan.SuspendDrawing()

                dgDienstplan.Rows.Clear()

                Dim sw As New Zensavan.StopWatch
                sw.Start()

                Zensavan.WriteLine("*** DienstplanV2 - ReloadForm", Zensavan.LineTypes.Info)
                Zensavan.AddTabPrefix()

                Dim sw2 As New Zensavan.StopWatch
                sw2.Start()

                ' Night-duty days of the company for the day labels (a form that is never shown)
                If mickNachtdienst.Checked Then
                    ' The previous night-duty form is disposed before a new one is created for the
                    ' current company.
                    Nachtdienst?.Dispose()
                    Nachtdienst = New frmNachtdienst(CompanyId)
                End If

                'Dienstplan erzeugen
                NeuerDienstplan()

                sw2.Reset()
                sw2.Start()

                miState.Text = "Laden..."
                mipbState.Value += 2
                mipbState.Value -= 1
                ssFooter.Refresh()

                ' Daten laden
                If Not GetDienstplan() Then Exit Sub

                ' Nachtdienste für Anzeigeoptionen laden
                If mickNachtdienstDienste.Checked Then dtNachtdienste = Query.Nachtdienst.GetNachtdienst_Dienste(CompanyId, StartDate, EndDate)

                ' Calls the sort handler directly so the freshly loaded rows take on the selected
                ' sort.
                Call cbSort_SelectedIndexChanged(cbSort, New EventArgs)

                ' School holidays are loaded only when the company has a holiday job ID set.
                If SchoolVacJobID > 0 Then dtSchoolVac = Query.Ferien.GetSchoolvacations(CompanyId)

                Zensavan.WriteLine("Dienstplan visualisieren...", Zensavan.LineTypes.Info)

                miState.Text = "Visualisieren..."
                mipbState.Value += 2
                mipbState.Value -= 1
                ssFooter.Refresh()

                FaerbeDienstplan()

                'Gruppenzusammenfassung

                sw2.Reset()
                sw2.Start()

                AddSumRows()

                sw2.Stop()
                sw.Stop()

                Zensavan.RemoveTabPrefix()

                Zensavan.WriteLine("    (Re)building planner took " & sw.ElapsedSeconds(3) & " sec.", Zensavan.LineTypes.Info)

                miState.Text = "Ladevorgang abgeschlossen."

                ' Points the zoom helper at the grid again after the rebuild.
                ZoomHelper.Grid = dgDienstplan

                LoadEchtzeitStatusAsync()

                If PresentationMode Then dgDienstplan.ClearSelection()

                ResizeDienstplanHeight()
            End Using

        Catch ex As Exception
            ' No message is shown if the form was closed while the reload was running.
            If Not IsDisposed Then
                ShowMessage.Exception(ex, "Fehler beim Aktualisieren des Dienstplans.")
            End If
        Finally
            ' Finally also runs after the early Exit Sub when GetDienstplan fails, so the controls
            ' are unlocked and drawing resumes either way.
            If Not IsDisposed Then
                tscmdRefresh.Enabled = True
                tscmdAZCheck.Enabled = True
                cmdKWForward.Enabled = True
                cmdKWBack.Enabled = True
                cmdDisplayKWForward.Enabled = True
                cmdDisplayKWBack.Enabled = True
                cbUnit.Enabled = True
                tsdpPeriod.Enabled = True

                pDienstplan.ResumeDrawing()

                picAtLoading.Visible = False
                mipbState.Visible = False

                ' The scroll position is restored after drawing resumes and before IsBusy is
                ' cleared, so handlers that check the flag stay inactive meanwhile.
                LoadAutoScroll()

                IsBusy = False

                RepositionVScrollBar()
            End If
        End Try
        Zensavan.WriteLine("DP.ReloadForm() finished.", Zensavan.LineTypes.Info)
    End Sub

    ''' <summary>
    ''' The grid fills the panel height less 2 pixels and the height of a horizontal scrollbar. If
    ''' the grid holds its own vertical scrollbar, that bar is moved into the form's controls so
    ''' RepositionVScrollBar can place it over the panel.
    ''' </summary>
    Private Sub ResizeDienstplanHeight()
        dgDienstplan.Height = pDienstplan.Height - 2 - SystemInformation.HorizontalScrollBarHeight

        If dgDienstplan.Controls.OfType(Of VScrollBar)().Count > 0 Then

            sb = dgDienstplan.Controls.OfType(Of VScrollBar)().First

            dgDienstplan.Controls.Remove(sb)
            Controls.Add(sb)

        End If

        RepositionVScrollBar()
    End Sub

    ''' <summary>
    ''' Places the detached scrollbar at the right edge of the grid or form, whichever is narrower,
    ''' and matches the grid's top and height. Example: grid 1200, form 1000 and bar width 17 give
    ''' Left = 994 - 17 = 977 and a width of 20.
    ''' </summary>
    Private Sub RepositionVScrollBar()

        If ATFormReloading Then Exit Sub

        If sb Is Nothing Then Exit Sub

        sb.BringToFront()
        sb.Left = Math.Min(dgDienstplan.Width, Width - 6) - SystemInformation.VerticalScrollBarWidth
        sb.Top = pDienstplan.Top
        sb.Width = SystemInformation.VerticalScrollBarWidth + 3
        sb.Height = dgDienstplan.Height
    End Sub

    Private MouseColumnLeave As Boolean = False

    Private UncheckDayNoonEdit As Boolean = False

    Private Sub dgDienstplan_Scroll(sender As Object, e As ScrollEventArgs) Handles dgDienstplan.Scroll

    End Sub

    Private Sub dgDienstplan_MouseEnter(sender As Object, e As EventArgs) Handles dgDienstplan.MouseEnter

    End Sub

End Class
