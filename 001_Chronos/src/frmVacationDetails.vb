' Shows one user's vacation entitlement year by year in an MDI child window, and can save and
' print it. ShowForm sets the user, company, end date, trunk-end type and consumption toggle. On
' Shown, ReloadForm builds a VacUserInfo over StartDate..EndDate, chooses a vacation year and
' passes it to DisplayYear, which fills the info labels and the details grid. The navigation
' methods move CurrentYear through vi.VacYears, and ToggleMoveButtons keeps the buttons in step.
' The ATFormReloading flag stops control events fired during a reload from starting another one.
' Printing lays out the info block, the details grid under a three-column group header, a hidden
' grid of vacation days from LoadVacationTimes, and a signature line.
Imports Base.ShowMessage
Imports Base.Misc
Imports Base
Imports Base.Extensions
Imports DRATEREX
Imports Chronos.Extensions
Imports Chronos.Vacation

Imports Chronos.TimePlanner.Data
Imports Chronos.GUI.mdlnterface

Public Class frmVacationDetails
    Inherits ATFormEx

#Region "Externally callable"
#Region "Show Form Calling"
    ''' <summary>
    ''' Short overload: the end date is today, the trunk-end type is Auto, and consumption after the
    ''' Stichtag is shown.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal userId As Integer, ByVal companyId As Integer, ByVal username As String)
        ShowForm(userId, companyId, username, Now, Chronos.Vacation.Vacation.TrunkEndType.Auto, True)
    End Sub

    ''' <summary>
    ''' Builds the form, sets its state before it is shown, and opens it as an MDI child. The first
    ''' calculation runs later, in the Shown handler. endDate.Date drops the time part, so 15:30 on
    ''' a given day becomes midnight of that day.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal userId As Integer, ByVal companyId As Integer, ByVal username As String, ByVal endDate As Date, ByVal trunkYear As Vacation.Vacation.TrunkEndType, ByVal showConsumtionAfterStichtag As Boolean)
        Dim frm As New frmVacationDetails With {.UserID = userId, .CompanyId = companyId, .Username = username, .EndDate = endDate.Date}
        ' Sets the combo directly rather than through TrunkEnd. Both reach the same control.
        frm.tscbTrunkYear.ComboBox.SelectedValue = trunkYear
        frm.ShowConsumtionAfterStichtag = showConsumtionAfterStichtag

        MDIParent.OpenMDIChild(frm)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Read by DisplayYear to show or hide the save button. Set in Load from the company's vacation
    ''' mode and the user's sysadmin flag.
    ''' </summary>
    Private prv_IsSaveable As Boolean = False
    Public Property IsSaveable() As Boolean
        Get
            Return prv_IsSaveable
        End Get
        Set(ByVal value As Boolean)
            prv_IsSaveable = value
        End Set
    End Property
    ''' <summary>
    ''' Fixed start of the calculation range passed to VacUserInfo. The start picker is set to the
    ''' same date in the constructor.
    ''' </summary>
    Private prv_StartDate As New Date(1900, 1, 1)
    Public ReadOnly Property StartDate() As Date
        Get
            Return prv_StartDate
        End Get
    End Property
    ''' <summary>
    ''' Backing store for the calculation end date. tsdtpEnd_DateChanged and tscmdAddYear_Click
    ''' write it directly, so the picker is not set a second time.
    ''' </summary>
    Private prv_EndDate As Date = Now
    Public Property EndDate() As Date
        Get
            Return prv_EndDate
        End Get
        Set(value As Date)
            ' Pushes the value to the picker only when it really changes, which avoids needless
            ' DateChanged events.
            If prv_EndDate <> value Then
                prv_EndDate = value
                tsdtpEnd.Selector.SelectedDate = value
            End If
        End Set
    End Property
    Public Property TrunkEnd() As Vacation.Vacation.TrunkEndType
        Get
            ' The combo's SelectedValue holds the enum's integer value, which CInt converts back
            ' to TrunkEndType.
            Return CInt(tscbTrunkYear.ComboBox.SelectedValue)
        End Get
        Set(value As Vacation.Vacation.TrunkEndType)
            tscbTrunkYear.ComboBox.SelectedValue = value
        End Set
    End Property
    ''' <summary>
    ''' No separate field: the toolbar button's Checked state is the only store for this option, and
    ''' LoadVacationTimes reads that state directly.
    ''' </summary>
    Public Property ShowConsumtionAfterStichtag() As Boolean
        Get
            Return tscmdShowConsumtionAfterStichtag.Checked
        End Get
        Set(value As Boolean)
            tscmdShowConsumtionAfterStichtag.Checked = value
        End Set
    End Property
#End Region
#End Region

#Region "Form Handling"
    ''' <summary>
    ''' Keyboard year navigation uses the same methods as the toolbar buttons. Left and Right step
    ''' one year, and Home and End jump to the first and last year.
    ''' </summary>
    Private Sub frmVacationDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Left
                DisplayBackYear()
            Case Keys.Right
                DisplayForwardYear()
            Case Keys.Home
                DisplayFirstYear()
            Case Keys.End
                DisplayLastYear()
            Case Keys.Up

        End Select
    End Sub

    ''' <summary>
    ''' Sets up the controls only; no data is loaded here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        tsdtpStart.Selector.SelectedDate = New Date(1900, 1, 1)
        tsdtpEnd.Selector.SelectedDate = Now

        ' Fills the trunk-year combo from the TrunkEndType enum's DataTable, so TrunkEnd can read
        ' and write enum values through SelectedValue.
        FillCB.mdlMySQL.[Enum](tscbTrunkYear.ComboBox, Vacation.Vacation.TrunkEndType.Auto.ToDataTable, False)
        tscbTrunkYear.BackColor = Base.ColorTable.Background.Label_Normal
    End Sub

    Private Sub frmVacationDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsHeader.BackColor = ColorTable.Background.Form_Light

        tsActions.Renderer = New ToolstripW10Renderer()

        lblATStart.BackColor = ColorTable.Background.Label_Normal
        lblEintritt.BackColor = ColorTable.Background.Label_Normal
        lblAustritt.BackColor = ColorTable.Background.Label_Normal
        lblNeuerAnsp.BackColor = ColorTable.Background.Label_Normal
        lblMonthAliq.BackColor = ColorTable.Background.Label_Normal
        lblUebertrag.BackColor = ColorTable.Background.Label_Normal
        lblAnspStart.BackColor = ColorTable.Background.Label_Normal
        lblAnspEnde.BackColor = ColorTable.Background.Label_Normal
        lblDurchDA.BackColor = ColorTable.Background.Label_Normal
        lblRest.BackColor = ColorTable.Background.Label_Normal
        lblGesamt.BackColor = ColorTable.Background.Label_Normal
        lblTrunkEndValue.BackColor = ColorTable.Background.Label_Normal
        lblVacYearState.BackColor = ColorTable.Background.Label_Normal
        lblVacYearVacWeeks.BackColor = ColorTable.Background.Label_Normal

        UsernameLabel = tslblUsername

        tslblWarnings.Image = SystemIcons.Exclamation.ToBitmap
        ' Header cells are styled like links. This assumes every column in dgDetails is a
        ' DataGridViewTextBoxColumn, since For Each casts each column to that type.
        For Each col As DataGridViewTextBoxColumn In dgDetails.Columns
            col.HeaderCell.Style.Font = New Font(dgDetails.Font, FontStyle.Underline)
            col.HeaderCell.Style.ForeColor = ColorTable.Foreground.Textbox_Link
        Next

        ' Saving is offered in the New vacation mode to everyone, and in any other mode only to
        ' sysadmins.
        Me.IsSaveable = Vacation.Vacation.VacMode(CompanyId) = Vacation.Vacation.VacModes.New OrElse CurrentUser.IsSysAdm
    End Sub

    Private Sub frmVacationDetails_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
    End Sub

    ''' <summary>
    ''' Clears the reload flag just before the first reload, so the first calculation runs once the
    ''' form is visible.
    ''' </summary>
    Private Sub frmVacationDetails_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ATFormReloading = False
        ReloadForm()
    End Sub
#End Region

#Region "Form Handling"
    ''' <summary>
    ''' The year on screen. Navigation and saving act on it, and ReloadForm uses its index to stay
    ''' on the same position after a rebuild.
    ''' </summary>
    Private CurrentYear As VacYear
    Private TestVacCalcType1 As Boolean
    ''' <summary>
    ''' The current calculation result. It is replaced on every reload and holds the years, person
    ''' dates, carry-over values and warnings shown by the form.
    ''' </summary>
    Private vi As Vacation.VacUserInfo

    ''' <summary>
    ''' Rebuilds the whole calculation from the current inputs and shows a year again. Controls that
    ''' could start another reload are disabled while it runs, and the early return guards against
    ''' re-entry from their events. The year index is taken from the old list before vi is replaced.
    ''' It is then clamped to the new count: if index 4 was shown and the new list has 3 years,
    ''' index 2 is shown. On the first load, or when the old year is not found, the last year is
    ''' shown.
    ''' </summary>
    Private Sub ReloadForm()
        If ATFormReloading Then Return
        Using New WaitCursor
            ATFormReloading = True
            tscmdRefresh.Enabled = False

            tscmdSave.Enabled = False
            tscmdBack.Enabled = False

            tsActions.Enabled = False
            tsdtpEnd.Enabled = False
            tsdtpStart.Enabled = False
            tscmdAddYear.Enabled = False

            tlpMain.Visible = False
            lblInfoUnknownStart.Visible = False

            Dim idx As Integer = -1
            If vi IsNot Nothing AndAlso vi.VacYears IsNot Nothing AndAlso CurrentYear IsNot Nothing Then
                idx = vi.VacYears.IndexOf(CurrentYear)
            End If
            vi = New VacUserInfo(UserID, StartDate, EndDate, TrunkEnd, ShowConsumtionAfterStichtag)
            ' Warnings pop up automatically only when the calculation is not in auto-calc mode. In
            ' every case they stay reachable through the warnings label.
            If Not vi.IsAutoCalc Then vi.PopWarnings()

            ' Builds the info tooltip, which tscmdInfo_Click also shows as a message. It says when
            ' calculation starts ("Immer" when there is no Vac2 start date) and gives the vacation
            ' mode's description.
            tscmdInfo.ToolTipText = "Erstmalige Berechnung ab: " & If(vi.IsVac2StartDate, vi.Vac2StartDate.ToShortDateString, "Immer")
            Dim vm As Vacation.Vacation.VacModes = Vacation.Vacation.VacMode(CompanyId)
            tscmdInfo.ToolTipText &= Environment.NewLine & "Berechnungsart: " & vm.GetEnumDescription

            ' CurrentYear still holds the year shown before this reload, so on the first load
            ' these year-type lines are left out.
            If vm = Vacation.Vacation.VacModes.New AndAlso CurrentYear IsNot Nothing Then
                Select Case CurrentYear.VacTypeThisYear
                    Case Vacation.Vacation.VacTypes.Normal_WithClosing
                        tscmdInfo.ToolTipText &= "/1 "
                    Case Vacation.Vacation.VacTypes.FullYear_WithClosing
                        tscmdInfo.ToolTipText &= "/2 "
                    Case Vacation.Vacation.VacTypes.FullYear_WithoutClosing
                        tscmdInfo.ToolTipText &= "/3 "
                End Select
                tscmdInfo.ToolTipText &= CurrentYear.VacTypeThisYear.GetEnumDescription
                tscmdInfo.ToolTipText &= Environment.NewLine & "VacValueClosedIsHalfDays: " & Settings.Settings.Companys(CompanyId).VacValueClosedIsHalfDays.ToString
            End If

            ' Three outcomes: years exist, so one is shown along with the main panel; the list
            ' exists but is empty, so "kein Turnus" is shown; or the list is Nothing, so the main
            ' panel stays hidden.
            If vi.HasVacYears Then
                If idx > -1 Then
                    DisplayYear(vi.VacYears(Math.Min(vi.VacYears.Count - 1, idx)))
                Else
                    DisplayYear(vi.VacYears.Last)
                End If
                tlpMain.Visible = True

                ' The DataTable returned here is not used; printing calls LoadVacationTimes again
                ' for its own grid.
                LoadVacationTimes()
            ElseIf vi.VacYears IsNot Nothing AndAlso vi.VacYears.Count = 0 Then
                tslblCurrentYear.Text = ("kein Turnus")
                tlpMain.Visible = True
            End If
            Dim n As Integer = vi.Warnings.Count
            ' Plural suffix for the counter: 1 gives "1 Warnung", while 0 or 3 give "0 Warnungen"
            ' or "3 Warnungen".
            tslblWarnings.Text = n & " Warnung" & If(n <> 1, "en", "")
            ToggleMoveButtons()

            ' Saving needs a year on screen, so it stays disabled when no year could be shown.
            tscmdSave.Enabled = CurrentYear IsNot Nothing
            tscmdRefresh.Enabled = True

            tsActions.Enabled = True
            tsdtpEnd.Enabled = True
            tsdtpStart.Enabled = True

            ATFormReloading = False
        End Using
    End Sub

    ''' <summary>
    ''' Shows one vacation year: the title, the person's dates, the entitlement figures and the
    ''' details grid. The navigation methods call it after changing CurrentYear, so it also sets
    ''' CurrentYear itself.
    ''' </summary>
    Private Sub DisplayYear(ByVal year As VacYear)
        CurrentYear = year
        ' A year inside one calendar year reads "UJ 2023". One that spans two reads "UJ
        ' 2023/2024".
        If year.Begin_UJ.Year = year.End_UJ.Year Then
            tslblCurrentYear.Text = "UJ " & year.Begin_UJ.Year
        Else
            tslblCurrentYear.Text = "UJ " & year.Begin_UJ.Year & "/" & year.End_UJ.Year
        End If
        lblYearVacInfo.Text = "Urlaubsjahr Infos (Typ: " & year.VacTypeThisYear & ")"

        lblATStart.Text = vi.ATStart.ToShortDateString
        lblEintritt.Text = vi.Eintritt.ToShortDateString
        ' Date.MaxValue stands for no exit date and is shown as "-".
        If vi.Austritt < Date.MaxValue Then
            lblAustritt.Text = vi.Austritt.ToShortDateString
        Else
            lblAustritt.Text = "-"
        End If
        lblMonthAliq.Text = vi.MonthsAliquot.ToString
        lblUebertrag.Text = vi.Uebertrag.ToString("F2")

        lblUebertrag.SetForeColorByNumericContent()
        lblNeuerAnsp.Text = vi.NeuerAnspruch.ToString("dd.MM.")
        ' Entitlement figures need at least one turnus item. With none, the labels are cleared and
        ' the trunk-end row is hidden.
        If year.TurnusItems.Count > 0 Then
            lblAnspStart.Text = year.TurnusItems.First.VacValue.ToString("F2")
            ' A closed year shows its final closed value and its average weekly hours. An open
            ' year shows the last turnus item's closed value and "laufend", because no average
            ' exists yet.
            If year.IsClosed Then
                lblAnspEnde.Text = year.VacValueClosed.ToString("F2")
                lblDurchDA.Text = year.AverageWeeklyHours.ToString("F2")
            Else
                lblAnspEnde.Text = year.TurnusItems.Last.VacValueClosed.ToString("F2")
                lblDurchDA.Text = "laufend"
            End If
            lblAnspEnde.SetForeColorByNumericContent()
            lblRest.Text = year.VacOverflowBegin.ToString("F2")
            lblRest.SetForeColorByNumericContent()
            lblGesamt.Text = year.GetVacValueTotal.ToString("F2")
            lblGesamt.SetForeColorByNumericContent()

            ' The trunk-end value row appears only when the value is non-zero. The print layout
            ' checks the same Visible flags.
            If year.VacTrunkEndValue <> 0D Then
                lblTrunkEndValue.Text = year.VacTrunkEndValue.ToString("F2")
                lblTrunkEndValue.SetForeColorByNumericContent()
                lblTrunkEndValueDesc.Visible = True
                lblTrunkEndValue.Visible = True
            Else
                lblTrunkEndValueDesc.Visible = False
                lblTrunkEndValue.Visible = False
            End If


            lblVacYearState.Text = year.State.GetEnumDescription
            lblVacYearVacWeeks.Text = year.VacWeeks.ToString
        Else
            lblAnspStart.Text = ""
            lblAnspEnde.Text = ""
            lblDurchDA.Text = ""
            lblRest.Text = ""
            lblVacYearState.Text = ""
            lblVacYearVacWeeks.Text = ""
            lblGesamt.Text = ""
            lblTrunkEndValueDesc.Visible = False
            lblTrunkEndValue.Visible = False
        End If
        cSaldo.DefaultCellStyle.Font = New Font(dgDetails.Font, FontStyle.Bold)
        cDA.DefaultCellStyle.Font = New Font(dgDetails.Font, FontStyle.Italic)

        ' The grid's columns must match the positions in enDG and the 0..10 index ranges used by
        ' ResizeDGHeader and the print header.
        dgDetails.DataSource = year.ToDatatable
        dgDetails.AutoResizeColumns()

        ' Shows the unknown-start note when the year's trunk type has the StartUnknown flag.
        lblInfoUnknownStart.Visible = year.TrunkYearType.HasFlag(Vacation.Vacation.TrunkYear.StartUnknown)

        HoverTip.AttachTo(lblVacYearVacWeeks, year.VacWeeksDetails, DRATEREX.PriorityLevel.Normal)

        tscmdSave.Visible = IsSaveable
    End Sub

    ''' <summary>
    ''' Builds a Von/Bis/Typ table of the vacation taken in the current year, for the print-out. It
    ''' returns Nothing when no year is shown. Absences, one-time deviations and repeating
    ''' deviations for the user are loaded over the year's range. Each is turned into a row only if
    ''' its reason is Urlaub.
    ''' </summary>
    Private Function LoadVacationTimes() As DataTable
        If CurrentYear Is Nothing Then Return Nothing

        Dim _Von As Date = CurrentYear.Begin_UJ
        Dim _Bis As Date = CurrentYear.End_UJ
        ' Unless consumption after the Stichtag is shown, the range is cut at the chosen end date.
        ' For example, a year from 2023-04-01 to 2024-03-31 with end date 2023-12-31 is queried
        ' only up to 2023-12-31.
        If Not tscmdShowConsumtionAfterStichtag.Checked AndAlso tsdtpEnd.Selector.SelectedDate < _Bis Then _Bis = tsdtpEnd.Selector.SelectedDate

        Dim md As New Member(UserID)
        Dim abs, devo, devr As DataTable
        abs = Query.DienstplanV3.mdlQuery_DienstplanV3.GetAbsenceByUID(UserID, _Von, _Bis)
        devo = Query.DienstplanV3.mdlQuery_DienstplanV3.GetDevOnceByUID(UserID, _Von, _Bis)
        devr = Query.DienstplanV3.mdlQuery_DienstplanV3.GetDevRepByUID(UserID, _Von, _Bis)

        ' The rows are read by column position, so the query results must keep this column order
        ' and these types, or DirectCast throws.
        For Each row As DataRow In abs.Rows
            Dim oAbsenceItem As New Chronos.TimePlanner.Data.AbsenceItem(DirectCast(row.Item(0), Integer), DirectCast(row.Item(1), Integer), DirectCast(row.Item(2), Date), DirectCast(row.Item(3), Date), DirectCast(row.Item(4), Enums.GrundID), row.Item(5).ToString, DirectCast(row.Item(6), Enums.CommentVisibilityTypes), DirectCast(row.Item(7), Absences.AbsenceState))
            md.Absences.Add(oAbsenceItem)
        Next
        For Each row As DataRow In devo.Rows
            Dim oDevOnceItem As New Chronos.TimePlanner.Data.DevOnceItem(DirectCast(row.Item(0), Integer), DirectCast(row.Item(1), Date), DirectCast(row.Item(2), Date), DirectCast(row.Item(3), Integer), DirectCast(row.Item(4), Enums.GrundID), row.Item(5).ToString, CInt(row.Item(6)))
            md.Deviations.Add(oDevOnceItem)
        Next
        For Each row As DataRow In devr.Rows
            Dim oDevRepItem As New Chronos.TimePlanner.Data.DevRepItem(DirectCast(row.Item(0), Integer), DirectCast(row.Item(1), Integer), DirectCast(row.Item(4), Integer), DirectCast(row.Item(2), Date), DirectCast(row.Item(3), Date), CType(row.Item(5), TimeSpan), CType(row.Item(6), TimeSpan), DirectCast(row.Item(7), Integer), DirectCast(row.Item(8), Enums.GrundID), row.Item(9).ToString, DirectCast(row.Item(10), Enums.CommentVisibilityTypes))
            md.RepDeviations.Add(oDevRepItem)
        Next

        Dim dt As New DataTable
        dt.Columns.Add("Von", GetType(Date))
        dt.Columns.Add("Bis", GetType(Date))
        dt.Columns.Add("Typ", GetType(String))
        For Each absence As AbsenceItem In md.Absences
            If absence.AbsenceReasonID <> Enums.GrundID.Urlaub Then Continue For
            Select Case absence.Status
                ' Only absences in these three states count as taken vacation. Other states are
                ' left out of the list.
                Case Absences.AbsenceState.ChefBestaetigt, Absences.AbsenceState.UserDelRequest, Absences.AbsenceState.Gebucht
                    dt.Rows.Add(New Object() {absence.Begin.Date, absence.End.Date, "ganztätige Abwesenheit"})
            End Select
        Next
        ' Only one row is listed per day. If several one-time deviations fall on the same day,
        ' only the first one counts.
        Dim usedDevOnceDays As New List(Of Date)
        For Each devOnce As DevOnceItem In md.Deviations
            If devOnce.AbsenceReasonID <> Enums.GrundID.Urlaub Then Continue For
            If usedDevOnceDays.Contains(devOnce.Day) Then Continue For

            dt.Rows.Add(New Object() {devOnce.Day, devOnce.Day, "einmalige Turnusabweichung"})
            usedDevOnceDays.Add(devOnce.Day)
        Next
        ' A repeating deviation can appear more than once in the results, so it is listed only
        ' once per ID, over its whole interval.
        Dim usedDevRepIDs As New List(Of Integer)
        For Each devRep As DevRepItem In md.RepDeviations
            If devRep.AbsenceReasonID <> Enums.GrundID.Urlaub Then Continue For
            If usedDevRepIDs.Contains(devRep.ID) Then Continue For

            dt.Rows.Add(New Object() {devRep.IntervallBegin, devRep.IntervallEnd, "zyklische Turnusabweichung (Intervall: " & devRep.Intervall.ToString & ")"})
            usedDevRepIDs.Add(devRep.ID)
        Next
        Return dt
    End Function

    Private Sub tscmdFirst_Click(sender As Object, e As EventArgs) Handles tscmdFirst.Click
        DisplayFirstYear()
    End Sub

    Private Sub tscmdBack_Click(sender As Object, e As EventArgs) Handles tscmdBack.Click
        DisplayBackYear()
    End Sub

    Private Sub tscmWForward_Click(sender As Object, e As EventArgs) Handles tscmdForward.Click
        DisplayForwardYear()
    End Sub

    Private Sub tscmdLast_Click(sender As Object, e As EventArgs) Handles tscmdLast.Click
        DisplayLastYear()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        ' Years that start after the current time have nothing to save, and the user is told so.
        If CurrentYear.Begin_UJ > Now Then
            ShowMessage.Information("Komplettes Urlaubsjahr liegt in der Zukunft. Keine zu speichernden Daten vorhanden.")
            Exit Sub
        End If
        If CurrentYear IsNot Nothing Then
            ' The Old mode asks for confirmation, with No as the default button, and then calls
            ' the annual-vacation procedure for the year's start. The New mode leaves the
            ' confirmation and the saving to the year object.
            Select Case Vacation.Vacation.VacMode(CompanyId)
                Case Vacation.Vacation.VacModes.Old
                    If ShowMessage.Question("[SysAdmin] Achtung, Urlaubsberechung TYP1 aktiv!", "Fortfahren?", MessageButtons.YesNo, MessageDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Query.Abwesenheit.mdlQuery_Abwesenheit.sp_SetAnnualVacation(UserID, CurrentYear.Begin_UJ, False)
                    End If
                Case Vacation.Vacation.VacModes.New
                    CurrentYear.SaveWithQuestion()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the first year. ToggleMoveButtons without arguments then finds the index again and
    ''' also handles the case where there are no years.
    ''' </summary>
    Private Sub DisplayFirstYear()
        If vi.HasVacYears Then
            CurrentYear = vi.VacYears.First
            DisplayYear(CurrentYear)
        End If
        ToggleMoveButtons()
    End Sub

    ''' <summary>
    ''' Moves one year later when one exists. The index is found by looking up CurrentYear in the
    ''' list. With 3 years and index 1 shown, i becomes 2 and iMax is 2, so Forward and Last are
    ''' disabled.
    ''' </summary>
    Private Sub DisplayForwardYear()
        If vi.HasVacYears Then
            Dim i As Integer = vi.VacYears.IndexOf(CurrentYear)
            If i < vi.VacYears.Count - 1 Then
                i += 1
                CurrentYear = vi.VacYears(i)
                DisplayYear(CurrentYear)
            End If
            ToggleMoveButtons(i, vi.VacYears.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of DisplayForwardYear. At index 0 nothing moves, but the buttons are still updated.
    ''' </summary>
    Private Sub DisplayBackYear()
        If vi.HasVacYears Then
            Dim i As Integer = vi.VacYears.IndexOf(CurrentYear)
            If i > 0 Then
                i -= 1
                CurrentYear = vi.VacYears(i)
                DisplayYear(CurrentYear)
            End If
            ToggleMoveButtons(i, vi.VacYears.Count - 1)
        End If
    End Sub

    Private Sub DisplayLastYear()
        If vi.HasVacYears Then
            CurrentYear = vi.VacYears.Last
            DisplayYear(CurrentYear)
        End If
        ToggleMoveButtons()
    End Sub

    ''' <summary>
    ''' Finds the index of CurrentYear and passes it on. With no years it passes (0, -1), which
    ''' disables every move button and the add-year button. If years exist but none is current, the
    ''' buttons are left as they are.
    ''' </summary>
    Private Sub ToggleMoveButtons()
        If CurrentYear IsNot Nothing AndAlso vi.HasVacYears Then
            Dim i As Integer = vi.VacYears.IndexOf(CurrentYear)
            ToggleMoveButtons(i, vi.VacYears.Count - 1)
        ElseIf Not vi.HasVacYears() Then
            ToggleMoveButtons(0, -1)
        End If
    End Sub

    ''' <summary>
    ''' i is the current index and iMax the last valid index. Earlier moves need i &gt; 0, later
    ''' moves need i &lt; iMax, and adding a year needs at least one year, meaning iMax is not -1.
    ''' </summary>
    Private Sub ToggleMoveButtons(ByVal i As Integer, ByVal iMax As Integer)
        tscmdFirst.Enabled = i > 0
        tscmdBack.Enabled = i > 0
        tscmdForward.Enabled = i < iMax
        tscmdLast.Enabled = i < iMax

        tscmdAddYear.Enabled = iMax <> -1
    End Sub

    Private Sub dgDetails_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgDetails.CellContentClick
    End Sub

    Private Sub dgDetails_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgDetails.CellDoubleClick
    End Sub

    ''' <summary>
    ''' For closed years only, the closed-details text is attached as a hover tip to the grid while
    ''' the mouse is over its last visible row. The existing tip is removed first, so tips never
    ''' pile up as the mouse moves from cell to cell.
    ''' </summary>
    Private Sub dgDetails_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgDetails.CellMouseEnter
        If CurrentYear Is Nothing OrElse Not CurrentYear.IsClosed Then Return
        If HoverTip.Exists(dgDetails) Then HoverTip.RemoveFrom(dgDetails)
        If CurrentYear.VacDetailsClosed <> String.Empty AndAlso
            dgDetails.RowCount > 0 AndAlso
            e.RowIndex = dgDetails.Rows.GetLastRow(DataGridViewElementStates.Visible) Then
            HoverTip.AttachTo(dgDetails, CurrentYear.VacDetailsClosed, DRATEREX.PriorityLevel.Minor)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the grid always removes the tip, so it does not stay on screen.
    ''' </summary>
    Private Sub dgDetails_MouseLeave(sender As Object, e As EventArgs) Handles dgDetails.MouseLeave
        If HoverTip.Exists(dgDetails) Then HoverTip.RemoveFrom(dgDetails)
    End Sub

    ''' <summary>
    ''' Column positions of dgDetails, used to pick the formatting for each cell.
    ''' </summary>
    Private Enum enDG
        Typ = 0
        Beginn = 1
        Ende = 2
        Tage = 3
        DA = 4
        Aenderung = 5
        Neuer_Url = 6
        Verbrauch = 7
        Rest = 8
        Heuer = 9
        Saldo = 10
    End Enum
    ''' <summary>
    ''' Colours numbers by sign. In the change column, negative values get the negative colour,
    ''' positive values the OK colour, and zero keeps the default. The four amount columns colour
    ''' only negative values. Empty and DBNull cells are skipped before Convert.ToDecimal.
    ''' </summary>
    Private Sub dgDetails_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgDetails.CellFormatting
        Select Case CType(e.ColumnIndex, enDG)
            Case enDG.Aenderung
                If e.Value Is Nothing OrElse IsDBNull(e.Value) Then Return

                If Convert.ToDecimal(e.Value) < 0 Then
                    e.CellStyle.ForeColor = (ColorTable.Foreground.Textbox_NegativeValues)
                    e.CellStyle.SelectionForeColor = (ColorTable.Foreground.Textbox_NegativeValues)
                ElseIf Convert.ToDecimal(e.Value) > 0 Then
                    e.CellStyle.ForeColor = (ColorTable.Foreground.Textbox_OK)
                    e.CellStyle.SelectionForeColor = (ColorTable.Foreground.Textbox_OK)
                End If
            Case enDG.Neuer_Url, enDG.Verbrauch, enDG.Heuer, enDG.Saldo
                If e.Value Is Nothing OrElse IsDBNull(e.Value) Then Return

                If Convert.ToDecimal(e.Value) < 0 Then
                    e.CellStyle.ForeColor = (ColorTable.Foreground.Textbox_NegativeValues)
                    e.CellStyle.SelectionForeColor = (ColorTable.Foreground.Textbox_NegativeValues)
                End If
            Case Else
        End Select
    End Sub

    Private Sub dgDetails_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgDetails.ColumnWidthChanged
        ResizeDGHeader()
    End Sub

    Private Sub dgHeaders_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgHeaders.ColumnWidthChanged
    End Sub

    ''' <summary>
    ''' A MaximumSize height of 0 leaves the height free, so the note wraps at the grid's width.
    ''' </summary>
    Private Sub dgDetails_Resize(sender As Object, e As EventArgs) Handles dgDetails.Resize
        lblInfoUnknownStart.MaximumSize = New Size(dgDetails.Width, 0)
        ResizeDGHeader()
    End Sub

    ''' <summary>
    ''' Keeps the separate group-header grid scrolled in line with the details grid.
    ''' </summary>
    Private Sub dgDetails_Scroll(sender As Object, e As ScrollEventArgs) Handles dgDetails.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            dgHeaders.HorizontalScrollingOffset = e.NewValue
        End If
    End Sub

    ''' <summary>
    ''' Sizes the three group-header columns to cover details columns 0-3, 4-6 and 7-10, the same
    ''' grouping the print header uses. It does nothing unless the header grid has exactly three
    ''' columns. Example: detail widths of 60, 80, 80 and 40 give a first header width of 260 - 2 =
    ''' 258.
    ''' </summary>
    Private Sub ResizeDGHeader()
        If dgHeaders.ColumnCount <> 3 Then Return

        dgHeaders.Columns(0).Width = dgDetails.Columns(0).Width + dgDetails.Columns(1).Width + dgDetails.Columns(2).Width + dgDetails.Columns(3).Width - 2
        dgHeaders.Columns(0).MinimumWidth = 20

        dgHeaders.Columns(1).Width = dgDetails.Columns(4).Width + dgDetails.Columns(5).Width + dgDetails.Columns(6).Width
        dgHeaders.Columns(1).MinimumWidth = 15

        dgHeaders.Columns(2).Width = dgDetails.Columns(7).Width + dgDetails.Columns(8).Width + dgDetails.Columns(9).Width + dgDetails.Columns(10).Width
        dgHeaders.Columns(2).MinimumWidth = 20

        Dim maxHeight As Integer = 0
        For Each dgCol As DataGridViewColumn In dgHeaders.Columns
            ' Measures the wrapped header text at the column width minus 6, then adds 3 pixels
            ' above and below. The header grid takes the height of the tallest column.
            Dim currHeight As Integer = CInt(dgCol.HeaderCell.Value.ToString.MeasureString(dgDetails.Font, dgCol.Width - 6).Height)
            currHeight += 2 * 3
            maxHeight = Math.Max(maxHeight, currHeight)
        Next
        dgHeaders.Height = maxHeight
    End Sub

    Private Sub tslblWarnings_Click(sender As Object, e As EventArgs) Handles tslblWarnings.Click
        ' Shows the current calculation's warnings again, on demand.
        vi.PopWarnings()
    End Sub

    Private Sub tsdtpEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsdtpEnd.Click
    End Sub

    ''' <summary>
    ''' Ignores changes made during a reload. It writes the backing field directly, because the
    ''' picker already shows the new date, and then recalculates.
    ''' </summary>
    Private Sub tsdtpEnd_DateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsdtpEnd.DateChanged
        If ATFormReloading Then Exit Sub
        tsdtpEnd.HideDropDown()
        prv_EndDate = tsdtpEnd.Selector.SelectedDate
        ReloadForm()
    End Sub

    Private Sub tscbTrunkYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbTrunkYear.SelectedIndexChanged
        If ATFormReloading Then Exit Sub
        ReloadForm()
    End Sub

    Private Sub tscmdInfo_Click(sender As Object, e As EventArgs) Handles tscmdInfo.Click
        ShowMessage.Information(tscmdInfo.ToolTipText)
    End Sub

    ''' <summary>
    ''' Extends the calculation by one year, recalculates, and then jumps to the last year, which is
    ''' normally the one just added.
    ''' </summary>
    Private Sub tscmdAddYear_Click(sender As Object, e As EventArgs) Handles tscmdAddYear.Click
        prv_EndDate = prv_EndDate.AddYears(1)
        tsdtpEnd.Selector.SelectedDate = Me.prv_EndDate
        ReloadForm()
        DisplayLastYear()
    End Sub
#End Region

    ''' <summary>
    ''' A hidden grid that carries the LoadVacationTimes table into a GridPrinter. It is created on
    ''' the first print and reused after that.
    ''' </summary>
    Private dgVacations As DataGridView = Nothing
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    ''' <summary>
    ''' Created on the first page of each print job, because they need that page's Graphics.
    ''' </summary>
    Private gpHeader, gpReport, gpVacations As GridPrinter

    ''' <summary>
    ''' The print button stays disabled until the dialog-closed event, so only one print dialog is
    ''' open at a time.
    ''' </summary>
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        tscmdPrint.Enabled = False

        If dgVacations Is Nothing Then
            dgVacations = New DataGridView
            ' Adding the grid to the form's Controls gives it the binding context it needs to
            ' create rows from its DataSource. Visible = False keeps it off screen.
            Controls.Add(dgVacations)
            dgVacations.Visible = False
            dgVacations.AllowUserToAddRows = False
        End If
        dgVacations.DataSource = LoadVacationTimes()
        If dgVacations.DataSource IsNot Nothing Then
            ' Sorts the vacation list by its first column, Von, so the entries print in date
            ' order.
            dgVacations.Sort(dgVacations.Columns(0), ComponentModel.ListSortDirection.Ascending)
        End If
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    ''' <summary>
    ''' Updates the check image and then reloads through the refresh button's click handler. The
    ''' Checked state itself is what LoadVacationTimes and VacUserInfo read.
    ''' </summary>
    Private Sub tscmdShowConsumtionAfterStichtag_Click(sender As Object, e As EventArgs) Handles tscmdShowConsumtionAfterStichtag.Click
        If tscmdShowConsumtionAfterStichtag.Checked Then
            tscmdShowConsumtionAfterStichtag.Image = My.Resources.CheckedTrue
        Else
            tscmdShowConsumtionAfterStichtag.Image = My.Resources.CheckedFalse
        End If
        tscmdRefresh.PerformClick()
    End Sub

    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private Const SignatureText As String = "Ich habe die Angaben gelesen, und bestätige mit meiner Unterschrift: ____________________"
    Private PageNumber As Integer

    ''' <summary>
    ''' Runs once per print job. Clearing IsPrintCalced makes the first page create fresh
    ''' GridPrinters, and the page count restarts at 0.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private IsPrintCalced As Boolean = False
    ''' <summary>
    ''' Called once per page. Every page repeats the page header and footer, the year info block and
    ''' the section titles, then continues the grids from where they stopped. A grid that sets
    ''' HasMorePages ends the page at once. The next call skips grids whose PrintFinished is set and
    ''' carries on with the rest, ending with the signature line.
    ''' </summary>
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        With e
            If Not IsPrintCalced Then
                IsPrintCalced = True
                gpHeader = New GridPrinter(dgHeaders, e.Graphics, PrintFont)
                gpReport = New GridPrinter(dgDetails, e.Graphics, PrintFont)
                gpVacations = New GridPrinter(dgVacations, e.Graphics, PrintFont)

                gpReport.HeaderTextCenter = "Url.-Jahresübersicht" & Environment.NewLine & tslblCurrentYear.Text
                gpReport.HeaderTextRight = "Für Mitarbeiter" & Environment.NewLine & Username
            End If

            Dim printDimension As RectangleF = .MarginBounds
            Dim curPoint As New PointF(printDimension.Left, printDimension.Top)

            PageNumber += 1
            gpReport.PrintHeaderAndFooter(printDimension, curPoint, e, PageNumber)

            'Info Urlaubsjahr
            Dim iCellHeight As Single = GridPrinter.Measure(e.Graphics, lblRestDesc.Text, PrintFont).Height + 6
            Dim iInfoHeight As Single = iCellHeight + 6
            Dim iInfoWidth As Single = printDimension.Width / 4

            'erste Zeile
            Dim recInfo As New RectangleF(curPoint, New SizeF(printDimension.Width, iInfoHeight))
            Dim sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            Using pen As New Pen(dgDetails.GridColor)
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblYearVacInfo.Text, New Font(PrintFont, FontStyle.Bold), Brushes.Black, recInfo, sf)
                ' The four info columns are label, value, label, value. Labels are filled and
                ' left-aligned, and values are right-aligned.
                recInfo = New RectangleF(New PointF(curPoint.X, curPoint.Y + iInfoHeight), New SizeF(iInfoWidth, iCellHeight))
                sf.Alignment = StringAlignment.Near
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblRestDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblAnspStartDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblVacYearVacWeeksDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblVacYearStateDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                recInfo = New RectangleF(New PointF(curPoint.X + iInfoWidth, curPoint.Y + iInfoHeight), New SizeF(iInfoWidth, iCellHeight))
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblRest.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblAnspStart.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblVacYearVacWeeks.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblVacYearState.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo = New RectangleF(New PointF(curPoint.X + 2 * iInfoWidth, curPoint.Y + iInfoHeight), New SizeF(iInfoWidth, iCellHeight))
                sf.Alignment = StringAlignment.Near
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblDurchDADesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblAnspEndeDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblGesamtDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                ' The trunk-end label and value are printed only when they are visible on screen.
                ' The Y position still moves on, so all four columns keep the same row layout.
                If lblTrunkEndValueDesc.Visible Then
                    e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                    e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                    GridPrinter.DrawText(e.Graphics, lblTrunkEndValueDesc.Text, PrintFont, Brushes.Black, recInfo, sf)
                End If
                recInfo.Y += iCellHeight
                recInfo = New RectangleF(New PointF(curPoint.X + 3 * iInfoWidth, curPoint.Y + iInfoHeight), New SizeF(iInfoWidth, iCellHeight))
                sf.Alignment = StringAlignment.Far
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblDurchDA.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblAnspEnde.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, lblGesamt.Text, PrintFont, Brushes.Black, recInfo, sf)
                recInfo.Y += iCellHeight
                If lblTrunkEndValue.Visible Then
                    e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                    GridPrinter.DrawText(e.Graphics, lblTrunkEndValue.Text, PrintFont, Brushes.Black, recInfo, sf)
                End If
                recInfo.Y += iCellHeight + 20

                'Dienstausmasszusammensetzung
                recInfo = New RectangleF(New PointF(curPoint.X, recInfo.Y), New SizeF(printDimension.Width, iInfoHeight))
                sf.Alignment = StringAlignment.Center
                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, "Urlaubsjahr Dienstausmaßänderungen", New Font(PrintFont, FontStyle.Bold), Brushes.Black, recInfo, sf)
                recInfo.Y += iInfoHeight
                curPoint.Y = recInfo.Y
                ' Both grids are scaled to the page width, with no height scaling. The header's
                ' column positions are then taken from the report grid's scaled columns.
                gpReport.AutoScaleToPage(printDimension, curPoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
                gpVacations.AutoScaleToPage(printDimension, curPoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

                ' Group header columns start at report columns 0, 4 and 7, and their widths add up
                ' to ranges 0-3, 4-6 and 7-10, matching ResizeDGHeader.
                Dim colLefts As New List(Of Integer) From {
                    gpReport.ColLefts(0),
                    gpReport.ColLefts(4),
                    gpReport.ColLefts(7)
                }
                gpHeader.SetColLefts(colLefts)
                Dim colWidths As New List(Of Integer) From {
                        gpReport.ColWidths(0) + gpReport.ColWidths(1) + gpReport.ColWidths(2) + gpReport.ColWidths(3),
                        gpReport.ColWidths(4) + gpReport.ColWidths(5) + gpReport.ColWidths(6),
                        gpReport.ColWidths(7) + gpReport.ColWidths(8) + gpReport.ColWidths(9) + gpReport.ColWidths(10)
                        }
                gpHeader.SetColWidths(colWidths)
                Dim rowHeights As New List(Of Integer) From {
                        gpHeader.RowHeights(0) * 2
                        }
                ' The header row is made twice as tall, and this happens only on the first page,
                ' so the doubling is not applied again on later pages.
                If PageNumber = 1 Then gpHeader.SetRowHeights(rowHeights)
                gpHeader.WidthScaleFactor = gpReport.WidthScaleFactor
                If Not gpReport.PrintFinished Then
                    ' A finished header is reset, so the group header prints again above the
                    ' report grid on each page the grid runs onto.
                    If gpHeader.PrintFinished Then gpHeader.ResetPrint()
                    gpHeader.PrintGrid(curPoint, printDimension, e)
                    gpReport.PrintGrid(curPoint, printDimension, e)

                    If e.HasMorePages Then Exit Sub
                End If

                ' The vacation-days title reuses the full-width, title-height rectangle and is
                ' placed 20 below where the previous section ended.
                curPoint.Y += 20
                recInfo.Y = curPoint.Y

                e.Graphics.FillRectangle(Brushes.LightBlue, recInfo)
                e.Graphics.DrawRectangle(pen, recInfo.ToRectangle)
                GridPrinter.DrawText(e.Graphics, "Konsumationstage", New Font(PrintFont, FontStyle.Bold), Brushes.Black, recInfo, sf)
                recInfo.Y += iInfoHeight
                curPoint.Y = recInfo.Y

                If Not gpVacations.PrintFinished Then
                    gpVacations.PrintGrid(curPoint, printDimension, e)

                    If e.HasMorePages Then Exit Sub
                End If

                ' The signature line goes 30 below the vacation list. A zero-size rectangle leaves
                ' the text unclipped.
                curPoint.Y += 30

                sf.Alignment = StringAlignment.Near
                GridPrinter.DrawText(e.Graphics, SignatureText, PrintFont, Brushes.Black, New RectangleF(curPoint, SizeF.Empty), sf)
            End Using
        End With
    End Sub
End Class
