' Shows, edits, creates, copies, deletes and prints the rotating work schedule of one user. Each
' schedule has a start date, a length in weeks and weekly target hours, and each week is a
' TurnusDetails control stacked in pDetailContainer. ReloadForm loads all schedules of UserID into
' dtTurnusse and fills the selector. cbTurnusse_SelectedIndexChanged then copies the chosen
' schedule's rows into dtCurrentTurnus, and Refresh_CurrentTurnus spreads them over the header
' controls and the week controls. Weeks report their hour sums back through events, and
' Refresh_TurnusSum compares planned and target hours to decide whether saving is allowed. Setting
' ATFormReloading, directly or through IsBusy, makes the guarded change handlers return early, so
' updates made by code do not start reloads.
Option Explicit On
Option Strict On

Imports Base
Imports Base.ColorTable
Imports Base.Constants
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit
Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Chronos.Query.Turnus.mdlQuery_Turnus


Public Class frmTurnusV3
    Inherits ATFormEx

    ''' <summary>
    ''' All rows of every schedule of the user, as returned by GetTurnusse; FillCB_TurnusList and
    ''' tscmdSave_Click treat each run of equal IDs in column 0 as one schedule.
    ''' </summary>
    Private dtTurnusse As DataTable
    ''' <summary>
    ''' Rows of the schedule on screen, either filtered from dtTurnusse or loaded from a template
    ''' through GetTurnus_MAKopie; an empty table means no schedule exists yet.
    ''' </summary>
    Private dtCurrentTurnus As DataTable
    ''' <summary>
    ''' While True, schedules starting today or earlier cannot be edited or deleted, and new start
    ''' dates must lie after today; tsmiLockActiveTurnus_Click toggles it.
    ''' </summary>
    Private bLOCK_ACTIVE_TURNUS_FOR_EDIT As Boolean = True
    ''' <summary>
    ''' Week controls in week order 1..n; Rythm_Changed keeps their count equal to nudRythm.
    ''' </summary>
    Private ReadOnly TurnusWeeks As New List(Of TurnusDetails)
    ''' <summary>
    ''' ID that FillCB_TurnusList selects instead of its computed default; set on manual refresh and
    ''' after saving.
    ''' </summary>
    Private tempID_Reload As Integer = 0
    Private prv_TurnusEnde As Date?
    ''' <summary>
    ''' Sum of WeekSum over all week controls, rebuilt in TurnusWeeks_SollUpdated and reduced in
    ''' Rythm_Changed when weeks are removed.
    ''' </summary>
    Private dTurnusResult As Double
    ''' <summary>
    ''' ID shown before an employee copy started, so undo in tscmdRefresh_Click can restore it; 0
    ''' means nothing to restore.
    ''' </summary>
    Private intTurnusID_preMAKopie As Integer = 0
    Private prv_StdTaetigkeitID As Integer = 0

    ''' <summary>
    ''' The default activity ID is passed to every existing week control; weeks created later get it
    ''' through their constructor in Rythm_Changed.
    ''' </summary>
    Property StdTaetigkeitID() As Integer
        Get
            Return prv_StdTaetigkeitID
        End Get
        Set(ByVal Value As Integer)
            prv_StdTaetigkeitID = Value
            For Each oWeek As TurnusDetails In TurnusWeeks
                oWeek.StdTaetigkeitID = Value
            Next
        End Set
    End Property

    Private prv_IsBusy As Boolean
    ''' <summary>
    ''' Marks a long operation: besides disabling save, new, print and refresh, it sets
    ''' ATFormReloading so the guarded change handlers ignore control updates made in the meantime.
    ''' </summary>
    Property IsBusy() As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(ByVal Value As Boolean)
            prv_IsBusy = Value
            ATFormReloading = Value
            tscmdSave.Enabled = Not Value
            tscmdNew.Enabled = Not Value
            tscmdPrint.Enabled = Not Value
            tscmdRefresh.Enabled = Not Value
        End Set
    End Property

    Private JobList As JobCollection
    Private Enum EditType
        Bearbeiten
        Neu
        Kopie
        Kopie_MA
    End Enum

    ''' <summary>
    ''' Clipboard tables filled by the copy events of any week and pasted into whichever week raises
    ''' a paste event, so copy and paste work across weeks.
    ''' </summary>
    Private dtClipboardDay As New DataTable
    Private dtClipboardWeek As New DataTable

    Private prv_TurnusID As Integer
    ''' <summary>
    ''' Storing the ID also selects it in cbTurnusse, with ATFormReloading raised around that so
    ''' cbTurnusse_SelectedIndexChanged does not reload dtCurrentTurnus. Every week control gets the
    ''' same ID, and the title goes back to its base text, which CreateNewTurnus extends with a mode
    ''' suffix.
    ''' </summary>
    Property _TurnusID As Integer

        Get
            Return prv_TurnusID
        End Get
        Set(ByVal value As Integer)
            prv_TurnusID = value

            ATFormReloading = True
            cbTurnusse.SelectedValue = value
            ATFormReloading = False

            For Each oWeek As TurnusDetails In TurnusWeeks
                oWeek.TurnusID = value
            Next

            If prv_EditRights Then
                Text = "Turnus verwalten"
            Else
                Text = "Aktueller Turnus"
            End If

        End Set
    End Property

    Private prv_EditRights As Boolean = False
    ''' <summary>
    ''' Without edit rights all editing tools are hidden and the second panel of scMain is
    ''' collapsed; each week control gets the same flag.
    ''' </summary>
    Property _EditRights As Boolean

        Get
            Return prv_EditRights
        End Get
        Set(ByVal value As Boolean)
            prv_EditRights = value

            tscmdLoeschen.Visible = value
            tscmdEdit.Visible = value
            tscmdSave.Visible = value
            tsmiOptionen.Visible = value
            tscmdNew.Visible = value
            ToolStripSeparator1.Visible = value
            tscmdRotate.Visible = value
            tsSplitterRotate.Visible = value
            scMain.Panel2Collapsed = Not value

            For Each oWeek As TurnusDetails In TurnusWeeks
                oWeek.EditRights = value
            Next

        End Set
    End Property

    ''' <summary>
    ''' Entry date of the user; it is the earliest start date allowed while editing and, together
    ''' with tomorrow, the default start of a new schedule.
    ''' </summary>
    Private prv_Eintritt As Date = #1/1/1900#
    Property Eintritt As Date
        Get
            Return prv_Eintritt
        End Get
        Set(ByVal value As Date)
            prv_Eintritt = value
        End Set
    End Property

    Private prv_EditMode As Boolean = False
    ''' <summary>
    ''' Switches between viewing and editing: delete and edit show in view mode, save and rotate in
    ''' edit mode, and each only with edit rights. Entering edit mode recomputes the earliest start
    ''' date. The refresh button becomes an undo button, and tscmdRefresh_Click tells the modes
    ''' apart by comparing its text with "&amp;Rückgängig", so both strings must change together.
    ''' </summary>
    Property _EditMode As Boolean
        Get
            Return prv_EditMode
        End Get
        Set(ByVal value As Boolean)
            prv_EditMode = value

            If prv_EditMode Then SetTurnusDateTimeMinValue()

            tscmdLoeschen.Visible = Not value AndAlso prv_EditRights
            tscmdEdit.Visible = Not value AndAlso prv_EditRights
            tscmdSave.Visible = value AndAlso prv_EditRights
            tscmdRotate.Visible = value AndAlso prv_EditRights
            tsSplitterRotate.Visible = value AndAlso prv_EditRights

            scMain.Panel2Collapsed = value OrElse Not prv_EditRights

            If value Then
                tscmdRefresh.Text = "&Rückgängig"
                tscmdRefresh.Image = My.Resources.ApoM_Icons.edit_undo
            Else
                tscmdRefresh.Text = "&Aktualisieren"
                tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
            End If

            dtpTurnusStart.Enabled = value
            nudRythm.Enabled = value
            nudWeeklyHours.Enabled = value
            ckWeeklyDiff.Enabled = value
            ' The difference amount can be edited only while its checkbox is ticked, the same rule
            ' ckWeeklyDiff_CheckedChanged applies.
            nudWeeklyDiff.Enabled = value AndAlso ckWeeklyDiff.Checked
            ckArbeitswochen.Enabled = value
            ckExcludeLZ.Enabled = value
            cbKVList.Enabled = value

            For Each oWeek As TurnusDetails In TurnusWeeks
                oWeek.EditMode = value
            Next
        End Set

    End Property

    ''' <summary>
    ''' Earliest selectable start is the entry date, or with the lock on the later of the entry date
    ''' and this time tomorrow. An entry date in the past gives tomorrow; an entry date next month
    ''' gives the entry date.
    ''' </summary>
    Private Sub SetTurnusDateTimeMinValue()
        If Not bLOCK_ACTIVE_TURNUS_FOR_EDIT Then
            dtpTurnusStart.MinDate = Eintritt
        Else
            dtpTurnusStart.MinDate = Max(Eintritt, Now.AddDays(1))
        End If
    End Sub

    ''' <summary>
    ''' Reads the KV choice from cbKVList; setting it also stores the ID in KVItem so the item and
    ''' the combo box agree.
    ''' </summary>
    Property CurrentKV() As Integer
        Get
            Return CType(cbKVList.SelectedValue, Int32)
        End Get
        Set(ByVal Value As Integer)
            KVItem.KVID = Value
            cbKVList.SelectedValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Created at field initialisation with CompanyId and KV ID 0; frmTurnusV3_Load fills cbKVList
    ''' from it.
    ''' </summary>
    Private ReadOnly _KVItem As KVItem = New KVItem(CompanyId, 0)

    ReadOnly Property KVItem() As KVItem
        Get
            Return _KVItem
        End Get
    End Property

    ''' <summary>
    ''' Index of the next week control to print; pDoc_BeginPrint resets it and pDoc_PrintPage
    ''' advances it from page to page.
    ''' </summary>
    Private TurnusDetailsPrintCount As Integer = 0

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        miLZ_Visible.Checked = CurrentUser.Settings.Turnus.LZ_Visible


    End Sub

    ''' <summary>
    ''' Escape closes the window only while not editing; in edit mode the key is ignored here.
    ''' </summary>
    Private Sub frmTurnusV3_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not _EditMode Then
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Applies colours, applies the stored rights and view mode to the controls, loads the
    ''' company's jobs and builds the initial week controls.
    ''' </summary>
    Private Sub frmTurnusV3_Load(sender As Object, e As EventArgs) Handles Me.Load
        tsTurnus.BackColor = Form_Light
        lblSZTurnusSum.ForeColor = Textbox_Link
        tsIndex.Renderer = New Base.ToolstripW10Renderer

        dgIndex.AutoGenerateColumns = False

        UsernameLabel = tslblUsername

        ' Assigning the field through the property runs its setter, so toolbar visibility and the
        ' side panel match the rights.
        _EditRights = prv_EditRights
        _EditMode = False
        StdTaetigkeitID = GetStdTaetigkeitID(UserID)

        JobList = Chronos.Job.ByCompany(CompanyId)

        KVItem.FillCB(cbKVList)
        ' Builds week controls for the initial nudRythm value before any schedule is loaded;
        ' JobList is already set, so new weeks receive it through their constructor.
        Rythm_Changed()
        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.JobList = JobList
        Next

        Dim tt = New ToolTip With {
        .ToolTipIcon = ToolTipIcon.Warning,
        .IsBalloon = True,
        .ToolTipTitle = "Zu beachten!",
        .AutoPopDelay = 10000
    }

        tt.SetToolTip(ckWeeklyDiff, "Die ungeplanten Stunden werden jeden Sonntagabend abgezogen oder dazuaddiert." & Environment.NewLine & "Sollte es sich bei der Woche um eine Rumpfwoche handeln, ist diese manuell nachzubessern.")


    End Sub

    ''' <summary>
    ''' Without at least one job no schedule can be planned, so the form hides itself, informs the
    ''' user and closes; otherwise the change handlers are enabled and data is loaded.
    ''' </summary>
    Private Sub frmTurnusV3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Repaints the form before the load that follows.
        Refresh()
        If JobList.Jobs.Count = 0 Then
            Visible = False
            Information("Bitte hinterlegen Sie mindestens eine Tätigkeit im Programm, bevor Sie einen Turnus planen.")
            Close()
        Else
            ATFormReloading = False
            ReloadForm()
        End If

    End Sub

    ''' <summary>
    ''' Reloads all schedules and refills the selector while IsBusy suppresses the selection
    ''' handler. The Finally block then calls that handler directly, so the selected schedule is
    ''' shown once the busy state ends, also when loading threw.
    ''' </summary>
    Private Sub ReloadForm()
        Try
            Using New WaitCursor
                IsBusy = True

                dtTurnusse = GetTurnusse(UserID)
                FillCB_TurnusList(cbTurnusse)
            End Using
        Catch ex As Exception
            Exception(ex, "Turnus konnte nicht geladen werden.")
        Finally
            IsBusy = False
            cbTurnusse_SelectedIndexChanged(Me, New EventArgs)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one row per schedule (ID, start date as short text, weekly hours) from the first row
    ''' of each run of equal IDs, binds it to the combo box and to dgIndex, and picks the selection.
    ''' The default is the first schedule, moved on to the next one as long as the previously chosen
    ''' start lies after today. With runs starting next year, last year and three years ago, the
    ''' first lies after today, so the second is chosen and then kept.
    ''' </summary>
    Private Function FillCB_TurnusList(ByRef cb As ComboBox) As DataTable
        Dim tmpValue As New DataTable
        Dim iNewestID = -1
        With tmpValue
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Datum", GetType(String))
            .Columns.Add("WS", GetType(Decimal))
        End With

        Dim iLastID As Integer = 0
        Dim dLatestDate As Date = Date.MaxValue

        For Each dr As DataRow In dtTurnusse.Rows
            Dim iaktID As Integer = CType(dr(0), Integer)
            ' iLastID = 0 covers the first row; comparing with the previous ID yields one entry
            ' per run.
            If iLastID = 0 OrElse iLastID <> iaktID Then

                Dim dDate = CType(dr(1), Date).Date
                Dim dWS = CType(dr(4), Decimal)

                tmpValue.Rows.Add(iaktID, dDate.ToShortDateString, dWS)

                If iNewestID = -1 OrElse DateTime.Compare(dLatestDate, Now.Date) > 0 Then
                    iNewestID = iaktID
                    dLatestDate = dDate
                End If
            End If
            iLastID = iaktID
        Next

        With cb
            .DisplayMember = "Datum"
            .ValueMember = "ID"
            .DataSource = tmpValue
            ' A remembered ID takes precedence over the default, so a refresh or save keeps the
            ' user on the same schedule.
            If tempID_Reload > 0 Then
                .SelectedValue = tempID_Reload
            Else
                .SelectedValue = iNewestID
            End If
        End With

        dgIndex.DataSource = tmpValue

        Return tmpValue
    End Function

    ''' <summary>
    ''' Spreads dtCurrentTurnus over the form. With no rows it switches to creating a new schedule.
    ''' Otherwise the first row supplies the header fields by column position, the rows of each week
    ''' order fill the matching week control, and the form ends in view mode.
    ''' </summary>
    Private Sub Refresh_CurrentTurnus()
        If Not dtCurrentTurnus.HasRows Then
            CreateNewTurnus(EditType.Neu)
            SetTurnusDateUpdate(Date.MinValue)

            ' Without rights the form returns to view mode, because CreateNewTurnus always turns
            ' edit mode on.
            If Not _EditRights Then _EditMode = False
        Else

            With dtCurrentTurnus.Rows(0)

                ' Column 8 holds the last change time; the other header columns are 0 ID, 1 start,
                ' 2 end, 3 weeks, 4 weekly hours, 5 difference check state, 6 difference hours, 7
                ' work week flag, 9 KV, and 10 LZ exclusion stored as 1 or another number.
                SetTurnusDateUpdate(CType(.Item(8), Date))
                If prv_TurnusID <> CType(.Item(0), Integer) Then
                    _TurnusID = CType(.Item(0), Integer)
                End If
                ' An older schedule may start before the MinDate set for editing; lowering MinDate
                ' first avoids the exception DateTimePicker throws for a value below MinDate.
                If DateTime.Compare(CType(.Item(1), Date), dtpTurnusStart.MinDate) < 0 Then
                    dtpTurnusStart.MinDate = CType(.Item(1), Date)
                End If
                dtpTurnusStart.Value = CType(.Item(1), Date)

                If IsDBNull(.Item(2)) Then
                    prv_TurnusEnde = Nothing
                Else
                    prv_TurnusEnde = Convert.ToDateTime(.Item(2))
                End If
                ' Changing the week count fires nudRythm_ValueChanged, which adds or removes week
                ' controls while ATFormReloading is off, so the loop below finds a control for
                ' each week.
                nudRythm.Value = CType(.Item(3), Integer)
                nudWeeklyHours.Value = CType(.Item(4), Decimal)
                ckWeeklyDiff.CheckState = CType(.Item(5), CheckState)
                nudWeeklyDiff.Value = CType(.Item(6), Decimal)
                ckArbeitswochen.Checked = CType(.Item(7), Boolean)
                CurrentKV = CType(.Item(9), Integer)
                ckExcludeLZ.Checked = CType(.Item(10), Int32) = 1
            End With


            ' Each week's rows are picked by tt_Weekorder, and column 12 of their first row holds
            ' the work week number. Weeks without rows are cleared so nothing from the previous
            ' schedule remains.
            For intI As Integer = 1 To Convert.ToInt32(nudRythm.Value)
                Dim dtWeek As DataTable =
                    DataTable_SelectRows(dtCurrentTurnus, "tt_Weekorder=" & CStr(intI))
                Dim oWeek As TurnusDetails = FindWeek(intI)

                If dtWeek.HasRows Then
                    oWeek.tstxtWorkweeknumber.Text = dtWeek.Rows(0).Item(12).ToString
                    oWeek.SetWeek(dtWeek)
                Else
                    oWeek.ClearWeek()
                End If

            Next

            _EditMode = False
        End If
    End Sub

    Private Sub Refresh_TurnusSum()
        Refresh_TurnusSum(nudWeeklyHours.Value)
    End Sub
    ''' <summary>
    ''' Compares planned hours (dTurnusResult) with target hours over the whole cycle and shows them
    ''' as "planned / target". Planned is (average week sum rounded to 2 places, plus the weekly
    ''' difference if ticked) × weeks; target is weekly hours × weeks. With 2 weeks summing 38 and
    ''' 40, difference 1 and 40 weekly hours: (39 + 1) × 2 = 80 against 80, so OK colour and saving
    ''' allowed. Within ±0.1 the colour is a warning and saving stays allowed; beyond that saving is
    ''' disabled.
    ''' </summary>
    Private Sub Refresh_TurnusSum(ByVal ws As Decimal)

        ' During reloads the label and the save button keep their previous state.
        If ATFormReloading Then Exit Sub

        Dim intRythm As Integer = Convert.ToInt32(nudRythm.Value)
        Dim dWeek As Decimal = Decimal.Zero

        If ckWeeklyDiff.Checked Then
            dWeek = nudWeeklyDiff.Value
        End If

        Dim dTurnusSummeXX_Ist As Double = (Math.Round(dTurnusResult / intRythm, 2) + Convert.ToDouble(dWeek)) * intRythm
        Dim dTurnusSummeXX_Soll =
                Convert.ToDouble(Decimal.Multiply(ws, intRythm))

        dTurnusSummeXX_Ist = Math.Round(dTurnusSummeXX_Ist, 2)
        dTurnusSummeXX_Soll = Math.Round(dTurnusSummeXX_Soll, 2)

        lblSZTurnusSum.Text = String.Concat(dTurnusSummeXX_Ist.ToString("F2"), " / ", dTurnusSummeXX_Soll.ToString("F2"))
        ' tscmdSave_Click reads the resulting ForeColor to decide whether to ask for confirmation,
        ' so the three colours carry the outcome.
        If dTurnusSummeXX_Ist = dTurnusSummeXX_Soll Then
            lblSZTurnusSum.ForeColor = Textbox_OK
            tscmdSave.Enabled = True
        ElseIf (dTurnusSummeXX_Ist >= dTurnusSummeXX_Soll AndAlso dTurnusSummeXX_Ist <= dTurnusSummeXX_Soll + 0.1) _
            OrElse (dTurnusSummeXX_Ist <= dTurnusSummeXX_Soll AndAlso dTurnusSummeXX_Ist >= dTurnusSummeXX_Soll - 0.1) Then
            lblSZTurnusSum.ForeColor = Textbox_Warning
            tscmdSave.Enabled = True
        Else
            lblSZTurnusSum.ForeColor = Foreground.Textbox_Error
            tscmdSave.Enabled = False
        End If

        ' Hover tip splits the weekly hours into a planned part (weekly hours minus the
        ' difference) and an unplanned part, then shows target and actual cycle hours and their
        ' gap; the unplanned line appears only for a nonzero difference.
        DRATEREX.HoverTip.AttachTo(lblSZTurnusSum, "WOCHENSTUNDEN" & Environment.NewLine &
                          Environment.NewLine &
                          "Geplant:       " &
                          Decimal.Subtract(ws, dWeek).ToString("F2").PadLeft(6) &
                              Environment.NewLine &
                          If(dWeek <> 0, "Ungeplant: " & dWeek.ToString("F2").PadLeft(6) & Environment.NewLine, "") &
                          New String(CChar("_"), 21) & Environment.NewLine &
                          Environment.NewLine &
                          "Summe/w:       " & ws.ToString("F2").PadLeft(6) & Environment.NewLine &
                          "Wochen:        " & intRythm.ToString("F0").PadLeft(6) & Environment.NewLine &
                          "Std Soll:      " &
                          Decimal.Multiply(ws, intRythm).ToString("F2").PadLeft(6) & Environment.NewLine &
                          "Std IST:       " & dTurnusSummeXX_Ist.ToString("F2").PadLeft(6) & Environment.NewLine &
                          New String(CChar("_"), 21) & Environment.NewLine &
                          Environment.NewLine &
                          "Differenz:     " & (Convert.ToDouble(Decimal.Multiply(ws, intRythm)) - dTurnusSummeXX_Ist).
                              ToString("F2").PadLeft(6),
                          DRATEREX.PriorityLevel.Normal)


    End Sub

    ''' <summary>
    ''' Puts the form into edit mode for the given kind of change. The title is cut back to the text
    ''' before its first "-" and gets a suffix per mode. New resets the header fields and clears
    ''' every week. Copy keeps the shown weeks, turns them into a template and drops the ID.
    ''' Employee copy only drops the ID, because its data were loaded just before. Any mode that
    ''' leaves ID 0 shows "neu" as the last change.
    ''' </summary>
    Private Sub CreateNewTurnus(ByVal eType As EditType)
        SetTurnusDateTimeMinValue()

        ' An employee copy keeps the turnus that tscmdNewCopyMA_Click remembered for undo.
        If eType <> EditType.Kopie_MA Then intTurnusID_preMAKopie = 0

        If InStr(Text, "-") > 0 Then
            Text = Mid(Text, 1, InStr(Text, "-") - 1).Trim
        End If

        Select Case eType
            Case EditType.Neu
                _TurnusID = 0

                ' Defaults: start tomorrow or at the entry date, whichever is later; 1 week, 40
                ' hours, no difference, KV 0.
                dtpTurnusStart.Value = Max(Eintritt, Now.AddDays(1))
                nudRythm.Value = 1
                nudWeeklyHours.Value = 40
                nudWeeklyDiff.Value = Decimal.Zero
                CurrentKV = 0
                Text &= " - NEUEN TURNUS ANLEGEN"

                For Each oWeek As TurnusDetails In TurnusWeeks
                    oWeek.ClearWeek()
                Next

            Case EditType.Bearbeiten
                Text &= " - BEARBEITEN"

            Case EditType.Kopie
                _TurnusID = 0
                For Each oWeek As TurnusDetails In TurnusWeeks
                    oWeek.MakeTemplate()
                Next
                Text &= " - KOPIE"

            Case EditType.Kopie_MA
                _TurnusID = 0
                Text &= " - KOPIE VON MA"

        End Select

        If _TurnusID = 0 Then
            SetTurnusDateUpdate(Date.MinValue)
        End If

        _EditMode = True
    End Sub

    ''' <summary>
    ''' Matches the week controls to nudRythm. Missing weeks are created with the next numbers,
    ''' wired to this form's handlers and stacked below the previous week. Surplus weeks are removed
    ''' from the highest number down, their sums are taken out of dTurnusResult and the total is
    ''' refreshed; going from 4 to 2 weeks removes week 4, then week 3. Afterwards each week
    ''' receives the highest work week number and calendar weeks are renumbered.
    ''' </summary>
    Private Sub Rythm_Changed()
        Dim intRythm As Integer = Convert.ToInt32(nudRythm.Value)
        Dim intWeekRowCount As Integer = TurnusWeeks.Count

        If intWeekRowCount < intRythm Then
            For intI As Integer = intWeekRowCount + 1 To intRythm
                Dim oData As New TurnusDetails(prv_TurnusID, intI, StdTaetigkeitID, JobList)

                With oData
                    AddHandler .SollUpdated, AddressOf TurnusWeeks_SollUpdated
                    AddHandler .WeekNrUpdated, AddressOf TurnusWeeks_WeekNrUpdated
                    AddHandler .Copy_Day, AddressOf TurnusWeeks_Copy_Day
                    AddHandler .Paste_Day, AddressOf TurnusWeeks_Paste_Day
                    AddHandler .Copy_Week, AddressOf TurnusWeeks_Copy_Week
                    AddHandler .Paste_Week, AddressOf TurnusWeeks_Paste_Week
                    AddHandler .Switch_Week, AddressOf TurnusWeeks_Switch_Week

                    ' The first week spans the container width; later weeks copy the width of the
                    ' week above, so all stay aligned.
                    If intI = 1 Then
                        .Location = New Point(0, 0)
                        .Size = (New Point(pDetailContainer.Size.Width, oData.Size.Height)).ToSize
                    Else
                        Dim tmpWeek As TurnusDetails = FindWeek(intI - 1)

                        .Location =
                            New Point(0, tmpWeek.Location.Y + tmpWeek.Size.Height)

                        .Size =
                            (New Point(tmpWeek.Size.Width, oData.Size.Height)).ToSize

                    End If

                    ' The check state is passed as an integer: 0 unchecked, 1 checked, 2
                    ' indeterminate.
                    .WorkweekVisible = CInt(ckArbeitswochen.CheckState)
                    .tstxtWorkweeknumber.Text = "0"

                    .Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left) Or AnchorStyles.Right,
                                    System.Windows.Forms.AnchorStyles)
                    .Show()
                    .EditMode = _EditMode

                    .LZ_Visible(miLZ_Visible.Checked)

                    pDetailContainer.Controls.Add(oData)
                    TurnusWeeks.Add(oData)
                End With
            Next

        Else
            For intI As Integer = intWeekRowCount To intRythm + 1 Step -1
                Dim tmpWeek As TurnusDetails = FindWeek(intI)
                dTurnusResult -= tmpWeek.WeekSum
                TurnusWeeks.Remove(tmpWeek)
                tmpWeek.Dispose()
            Next

            Refresh_TurnusSum()
        End If

        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.MaxWorkweek = Convert.ToInt32(nudRythm.Value)
        Next

        SetCalendarWeeks()
    End Sub
    ''' <summary>
    ''' With one week the calendar week is 0. With several, the week at list position k gets the
    ''' week number of the start date's week start plus 7 × (k − 1) days, so the numbers run through
    ''' consecutive weeks from the start date.
    ''' </summary>
    Private Sub SetCalendarWeeks()
        Dim intWeekRowCount As Integer = TurnusWeeks.Count

        If intWeekRowCount = 1 Then
            TurnusWeeks.Item(0).CalendarWeek = 0

        ElseIf intWeekRowCount > 1 Then
            Dim dStartDate As Date = dtpTurnusStart.Value.ToStartOfWeek

            Dim intFix As Integer = 0

            For Each oWeek As TurnusDetails In TurnusWeeks
                Dim dtTmpDate As Date = dStartDate.AddDays(intFix)
                oWeek.CalendarWeek = dtTmpDate.ToWeekNumber()
                intFix += 7
            Next
        End If
    End Sub

    ''' <summary>
    ''' Never returns Nothing: if no control has the number, a new unattached control with ID 0 and
    ''' week 0 is returned, and changes to it appear nowhere.
    ''' </summary>
    Function FindWeek(ByVal Turnusweek As Integer) As TurnusDetails
        For Each oWeek As TurnusDetails In TurnusWeeks
            If oWeek.Turnusweek = Turnusweek Then
                Return oWeek
            End If
        Next

        Return New TurnusDetails(0, 0, StdTaetigkeitID, JobList)
    End Function

    ''' <summary>
    ''' Moves each week's data one position down and the last week's data to the first: weeks A, B,
    ''' C become C, A, B. The loop runs backwards and saves the last week first, so each week is
    ''' overwritten only after its data went to its successor. The container's scroll position is
    ''' restored afterwards.
    ''' </summary>
    Private Sub tscmdRotate_Click(sender As Object, e As EventArgs) Handles tscmdRotate.Click
        Using New WaitCursor
            tscmdRotate.Enabled = False
            ' AutoScrollPosition reads back negative offsets but expects positive ones when set,
            ' hence the Math.Abs further down.
            Dim PanelScrollPosition = pDetailContainer.AutoScrollPosition

            Select Case nudRythm.Value
                Case 1
                    Information("Bei einem Turnus mit einer Woche können Sie keine Wochen rotieren.")


                Case Else

                    Dim tmpWeek As TurnusDetails = Nothing
                    Dim rWeek As DataTable = Nothing
                    For i As Integer = TurnusWeeks.Count - 1 To 0 Step -1
                        Dim thisWeek = TurnusWeeks(i)

                        If tmpWeek Is Nothing Then
                            rWeek = thisWeek.GetWeek(True)
                        Else
                            tmpWeek.SetWeek(thisWeek.GetWeek(True))
                        End If

                        tmpWeek = thisWeek
                    Next

                    TurnusWeeks.First.SetWeek(rWeek)
            End Select

            '' den Wert für das Scrollen merken
            Dim tmpcoord As New Point(Math.Abs(PanelScrollPosition.X), Math.Abs(PanelScrollPosition.Y))
            '' Panel auf die zuletzt gemerkte Position scrollen

            pDetailContainer.AutoScrollPosition = tmpcoord
            tscmdRotate.Enabled = True
        End Using

    End Sub
    Private Sub miLZ_Visible_Click(sender As Object, e As EventArgs) Handles miLZ_Visible.Click
    End Sub

    ''' <summary>
    ''' Shows or hides the LZ part in every week and stores the choice in the user's settings, which
    ''' the constructor reads back.
    ''' </summary>
    Private Sub miLZ_Visible_CheckedChanged(sender As Object, e As EventArgs) Handles miLZ_Visible.CheckedChanged
        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.LZ_Visible(miLZ_Visible.Checked)
        Next

        CurrentUser.Settings.Turnus.LZ_Visible = miLZ_Visible.Checked

    End Sub

    ''' <summary>
    ''' In edit mode the shown schedule is rebuilt from the rows in memory, discarding edits; after
    ''' an employee copy the rows of the schedule shown before the copy are put back first. In view
    ''' mode the current selection is remembered and ReloadForm loads everything again.
    ''' </summary>
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click

        If tscmdRefresh.Text = "&Rückgängig" Then
            If intTurnusID_preMAKopie > 0 Then
                dtCurrentTurnus = DataTable_SelectRows(dtTurnusse, "t_ID=" & intTurnusID_preMAKopie)
            End If

            Refresh_CurrentTurnus()

        Else
            tempID_Reload = CType(cbTurnusse.SelectedValue, Int32)
            ReloadForm()
        End If
    End Sub
    ''' <summary>
    ''' With the lock on, a schedule that started today or earlier cannot be deleted. After
    ''' confirmation (default No) the details are removed with DelOldTurnusDetails(…, True),
    ''' SetTurnusEnds and SetTurnusDiffLines run for the user as after saving, and the form reloads.
    ''' </summary>
    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        If bLOCK_ACTIVE_TURNUS_FOR_EDIT AndAlso dtpTurnusStart.Value.Date <= Now.Date Then
            Information("Die Bearbeitungs-Sperre für aktive Turnusse ist aktiv. Turnus kann nicht gelöscht werden. Bitte zuerst die Sperre aufheben.")
            Exit Sub

        End If

        If DialogResult.Yes = Question("ACHTUNG: Turnus wird unwiderruflich gelöscht.",
                                       "Möchten Sie Fortfahren?", MessageButtons.YesNo,
                                       MessageDefaultButton.Button2) Then

            Try
                IsBusy = True
                DelOldTurnusDetails(prv_TurnusID, True)
                SetTurnusEnds(UserID)
                SetTurnusDiffLines(UserID)
                ReloadForm()
            Catch ex As Exception
                Exception(ex, "Fehler beim Löschen des Turnusses.")
            Finally
                IsBusy = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Editing is guarded by the same lock rule as deleting.
    ''' </summary>
    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If bLOCK_ACTIVE_TURNUS_FOR_EDIT AndAlso dtpTurnusStart.Value.Date <= Now.Date Then
            Information("Die Bearbeitungs-Sperre für aktive Turnusse ist aktiv. Turnus kann nicht bearbeitet werden. Bitte zuerst die Sperre aufheben.")
            Exit Sub
        End If

        CreateNewTurnus(EditType.Bearbeiten)
    End Sub
    ''' <summary>
    ''' Recomputes the sum first, since the save button state set there decides whether saving goes
    ''' on. Before writing: no other schedule may start on the same date, each work week number 1..n
    ''' must occur exactly once when work weeks are on, and a warning-coloured sum needs
    ''' confirmation. Then the header is stored, the week rows replace the old ones, and ends,
    ''' difference lines and, with automatic vacation, vacation data are updated before reloading.
    ''' </summary>
    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        Refresh_TurnusSum()

        If tscmdSave.Enabled Then

            Using New WaitCursor

                Try
                    IsBusy = True
                    Dim intLastID As Integer = 0
                    ' Only the first row of each run of equal IDs is checked; the schedule being
                    ' edited is exempt, so it can keep its own start date.
                    For Each dr As DataRow In dtTurnusse.Rows
                        If Not intLastID = CType(dr(0), Integer) Then
                            intLastID = CType(dr(0), Integer)

                            If CType(dr(1), Date).Date =
                                    dtpTurnusStart.Value.Date AndAlso
                               Not CType(dr(0), Integer) = prv_TurnusID Then
                                If prv_TurnusID = 0 Then
                                    Information("Anlegen nicht möglich, ein Turnus mit dem Beginndatum " & dr(1).ToString &
                                         " existiert bereits!")
                                Else
                                    Information("Ändern nicht möglich, ein Turnus mit dem Beginndatum " & dr(1).ToString &
                                         " existiert bereits!")
                                End If

                                Exit Sub
                            End If
                        End If
                    Next

                    ' Each number 1..n is searched among the weeks: a second hit is a duplicate,
                    ' no hit a gap. With 3 weeks numbered 1, 3, 3, number 1 passes and number 2 is
                    ' missing, so saving stops with that message before 3 is checked.
                    If ckArbeitswochen.Checked Then
                        For intI As Integer = 1 To Convert.ToInt32(nudRythm.Value)
                            Dim blFound As Boolean = False
                            For Each oWeek In TurnusWeeks
                                If Not blFound AndAlso oWeek.tstxtWorkweeknumber.Text = intI.ToString Then
                                    blFound = True

                                ElseIf blFound AndAlso oWeek.tstxtWorkweeknumber.Text = intI.ToString Then
                                    Information(
                                        "Die Arbeitswoche " & intI.ToString &
                                        " wurde doppelt vergeben. Bitte korrigieren Sie die Eingaben bevor Sie Speichern.")
                                    Exit Sub
                                End If
                            Next

                            If Not blFound Then
                                Information(
                                    "Die Arbeitswoche " & intI.ToString &
                                    " wurde nicht vergeben. Bitte korrigieren Sie die Eingaben bevor Sie Speichern.")
                                Exit Sub
                            End If

                        Next
                    Else
                        ' Without work weeks each week's number is set to its position in the
                        ' cycle before the rows are gathered.
                        For Each oWeek In TurnusWeeks
                            oWeek.tstxtWorkweeknumber.Text = oWeek.Turnusweek.ToString()
                        Next
                    End If


                    ' ForeColor was set by the Refresh_TurnusSum call at the start of this method.
                    If lblSZTurnusSum.ForeColor = Textbox_Warning Then
                        If Question("Die von Ihnen geplanten Zeiten entsprechen nicht den vorgegeben/gemeldeten Wochenstunden des Mitarbeiters.",
                            "Möchten Sie wirklich fortfahren?",
                            MessageButtons.YesNo,
                            MessageDefaultButton.Button2,
                            MessageImage.Exclamation) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                    Dim tmpTurnusID As Integer = SetTurnusHeaderV3(prv_TurnusID,
                                                                   UserID,
                                                                   dtpTurnusStart.Value,
                                                                   CType(nudRythm.Value, Integer),
                                                                   CType(nudWeeklyHours.Value, Double),
                                                                   ckWeeklyDiff.CheckState,
                                                                   nudWeeklyDiff.Value,
                                                                   ckArbeitswochen.Checked,
                                                                   CType(cbKVList.SelectedValue, Int32),
                                                                   ckExcludeLZ.Checked
                        )

                    ' -1 means the header was not stored; a message appears only when an existing
                    ' schedule was being changed.
                    If tmpTurnusID = -1 Then
                        If _TurnusID > 0 Then
                            Information("Turnus konnte nicht gespeichert werden. Bitte versuchen Sie es erneut.", MessageImage.Exclamation)
                        End If
                    Else
                        ' The returned ID reaches every week control before their rows are merged
                        ' into one table.
                        _TurnusID = tmpTurnusID

                        Dim dt As New DataTable
                        For Each oWeek As TurnusDetails In TurnusWeeks
                            dt.Merge(oWeek.GetWeek(True))
                        Next

                        ' Old detail rows are deleted (False here, True in the delete button)
                        ' before the merged week rows are written; the form leaves edit mode and
                        ' reloads only if writing succeeds.
                        DelOldTurnusDetails(prv_TurnusID, False)
                        If SetTurnusLinesV3(dt) = True Then
                            _EditMode = False
                            tempID_Reload = prv_TurnusID

                            SetTurnusEnds(UserID)
                            SetTurnusDiffLines(UserID)

                            ' Old vacation mode calls sp_SetAnnualVacation from today. New mode is
                            ' skipped for users whose entry lies in the future, and otherwise
                            ' saves a VacUserInfo from now to the later of start date and now.
                            Dim tmpVacMode As Vacation.Vacation.VacModes = Vacation.Vacation.VacMode(CompanyId)
                            If Vacation.Vacation.IsVacAutoVac(UserID) Then
                                Select Case tmpVacMode
                                    Case Vacation.Vacation.VacModes.Old
                                        sp_SetAnnualVacation(UserID, Now.Date, True)

                                    Case Vacation.Vacation.VacModes.New
                                        If Eintritt > Now.Date Then Exit Select

                                        Dim oVac As New Vacation.VacUserInfo _
                                            (UserID, Now, Max(dtpTurnusStart.Value, Now), True)
                                        If Not oVac.Save Then Information("Urlaub konnte nicht oder nur teilweise aktualisiert werden.")
                                End Select


                            End If

                            ReloadForm()
                        End If
                    End If
                Catch ex As Exception
                    Exception(ex, "Fehler beim Speichern des Turnusses.")

                Finally
                    IsBusy = False
                End Try

            End Using
        End If

    End Sub

    ''' <summary>
    ''' The code treats the check state as already toggled by the click. Turning the lock off needs
    ''' confirmation, and a refusal flips the check back. The field then follows the menu, and
    ''' reassigning _EditMode recalculates the earliest start date and the control states.
    ''' </summary>
    Private Sub tsmiLockActiveTurnus_Click(sender As Object, e As EventArgs) Handles tsmiLockActiveTurnus.Click

        If bLOCK_ACTIVE_TURNUS_FOR_EDIT Then
            If DialogResult.Yes <> Question(
                                        "Achtung: Wenn Sie einen bereits laufenden Turnus bearbeiten, hat das DIREKTE Auswirkungen auf bereits erfasste Tage und Monatszettel.",
                                        "Sind Sie wirklich sicher, dass Sie die Sperre deaktivieren wollen?",
                                        MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Exclamation) Then
                tsmiLockActiveTurnus.Checked = Not tsmiLockActiveTurnus.Checked
            End If
        End If

        bLOCK_ACTIVE_TURNUS_FOR_EDIT = tsmiLockActiveTurnus.Checked
        _EditMode = prv_EditMode
    End Sub

    Private Sub tscmdNew_ButtonClick(sender As Object, e As EventArgs) Handles tscmdNew.ButtonClick
        CreateNewTurnus(EditType.Neu)
    End Sub
    Private Sub tscmdNewCopyThis_Click(sender As Object, e As EventArgs) Handles tscmdNewCopyThis.Click
        CreateNewTurnus(EditType.Kopie)
    End Sub
    ''' <summary>
    ''' Remembers the shown schedule for undo, lets the user pick a schedule in frmTurnusTemplate,
    ''' loads its rows into the form and enters employee-copy mode, which drops the ID but keeps the
    ''' loaded values.
    ''' </summary>
    Private Sub tscmdNewCopyMA_Click(sender As Object, e As EventArgs) Handles tscmdNewCopyMA.Click
        intTurnusID_preMAKopie = prv_TurnusID

        Dim ofrmVorlage As New frmTurnusTemplate With {._FirmaID = CurrentUser.CompanyID}

        If DialogResult.OK = ofrmVorlage.ShowDialog(Me) Then
            dtCurrentTurnus = GetTurnus_MAKopie(ofrmVorlage._TurnusID)
            Refresh_CurrentTurnus()
            CreateNewTurnus(EditType.Kopie_MA)

        End If

    End Sub

    Private Sub ckArbeitswochen_CheckedChanged(sender As Object, e As EventArgs) Handles ckArbeitswochen.CheckedChanged
        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.WorkweekVisible = CInt(ckArbeitswochen.CheckState)
        Next
    End Sub
    ''' <summary>
    ''' Ignored during reloads; otherwise picks the selected schedule's rows by t_ID, or an empty
    ''' table when nothing is selected, which leads to new-schedule mode.
    ''' </summary>
    Private Sub cbTurnusse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTurnusse.SelectedIndexChanged
        If ATFormReloading Then Exit Sub
        If cbTurnusse.SelectedValue Is Nothing Then
            dtCurrentTurnus = New DataTable
        Else
            dtCurrentTurnus =
                DataTable_SelectRows(dtTurnusse, "t_ID=" & cbTurnusse.SelectedValue.ToString)
        End If
        Refresh_CurrentTurnus()
    End Sub

    ''' <summary>
    ''' Date.MinValue marks a schedule that has not been saved yet.
    ''' </summary>
    Private Sub SetTurnusDateUpdate(ByVal datum As Date)
        If datum = Date.MinValue Then
            lblTurnusDateUpdate.Text = "Letzte Änderung: neu"
        Else
            lblTurnusDateUpdate.Text = "Letzte Änderung:" & datum.ToString("dd.MM.yyyy HH:mm")
        End If
    End Sub

    ''' <summary>
    ''' TextChanged fires while typing, before Value is committed, so the parsed text is used; text
    ''' that does not parse leaves the display unchanged.
    ''' </summary>
    Private Sub nudWeeklyHours_TextChanged(sender As Object, e As EventArgs) Handles nudWeeklyHours.TextChanged
        Dim dWS As Decimal = Decimal.Zero

        If Decimal.TryParse(nudWeeklyHours.Text, dWS) Then
            Refresh_TurnusSum(dWS)
        End If
    End Sub
    Private Sub nudWeeklyHours_ValueChanged(sender As Object, e As EventArgs) Handles nudWeeklyHours.ValueChanged
        Refresh_TurnusSum()
    End Sub

    Private Sub nudWeeklyDiff_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles nudWeeklyDiff.ValueChanged

        ' A negative difference is shown in the error colour but is still accepted.
        nudWeeklyDiff.ForeColor = If(nudWeeklyDiff.Value < 0, Foreground.Textbox_Error, Foreground.Textbox_Normal)
        Refresh_TurnusSum()
    End Sub
    Private Sub ckWeeklyDiff_CheckedChanged(sender As Object, e As EventArgs) Handles ckWeeklyDiff.CheckedChanged
        nudWeeklyDiff.Visible = ckWeeklyDiff.Checked
        nudWeeklyDiff.Enabled = ckWeeklyDiff.Checked
        Refresh_TurnusSum()
    End Sub

    Private Sub dtpTurnusStart_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles dtpTurnusStart.ValueChanged
        SetCalendarWeeks()
    End Sub
    Private Sub nudRythm_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudRythm.ValueChanged
        If ATFormReloading Then Exit Sub

        Rythm_Changed()

    End Sub
    ''' <summary>
    ''' The total is rebuilt from all weeks instead of adjusted, so it cannot drift from the week
    ''' sums.
    ''' </summary>
    Private Sub TurnusWeeks_SollUpdated(sender As TurnusDetails, e As EventArgs)

        dTurnusResult = 0.0

        For Each oWeek As TurnusDetails In TurnusWeeks
            dTurnusResult += oWeek.WeekSum
        Next

        Refresh_TurnusSum()

    End Sub

    Private Sub TurnusWeeks_WeekNrUpdated(sender As TurnusDetails, e As EventArgs)
        Refresh_TurnusSum()
    End Sub

    ''' <summary>
    ''' Stores the copied day and enables the day paste item in every week, labelled with the day
    ''' name and the source week.
    ''' </summary>
    Private Sub TurnusWeeks_Copy_Day(sender As TurnusDetails, e As DayCopyEventArgs)
        dtClipboardDay = e.Data

        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.miDayPaste.Enabled = True
            oWeek.miDayPaste.Text = "Tag einfügen (" & e.DayNr.ToDayLong() & ", Woche " & sender.Turnusweek & ")"
        Next
    End Sub
    ''' <summary>
    ''' The sender is the week where paste was chosen; the target day comes with the event.
    ''' </summary>
    Private Sub TurnusWeeks_Paste_Day(sender As TurnusDetails, intTargetDay As Integer)
        sender.SetDay(Me.dtClipboardDay, intTargetDay)
    End Sub

    Private Sub TurnusWeeks_Copy_Week(sender As TurnusDetails, e As WeekCopyEventArgs)
        dtClipboardWeek = e.Data

        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.miWeekPaste.Enabled = True
            oWeek.tsmiWeekPaste.Enabled = True

            oWeek.miWeekPaste.Text = "Woche einfügen (Woche " & sender.Turnusweek & ")"
            oWeek.tsmiWeekPaste.Text = "Woche einfügen (Woche " & sender.Turnusweek & ")"
        Next
    End Sub
    Private Sub TurnusWeeks_Paste_Week(sender As TurnusDetails)
        sender.SetWeek(dtClipboardWeek)

    End Sub
    ''' <summary>
    ''' Swaps the data of the sending week with the week whose number equals TargetWeekNr. The
    ''' sender's data are read first so they survive being overwritten; if no week matches, nothing
    ''' changes.
    ''' </summary>
    Private Sub TurnusWeeks_Switch_Week(sender As TurnusDetails, e As WeekSwitchEventArgs)

        Dim dtTmpWeek = sender.GetWeek(False)

        For Each targetWeek As TurnusDetails In TurnusWeeks
            If targetWeek.Turnusweek = e.TargetWeekNr Then
                sender.SetWeek(targetWeek.GetWeek(False))
                targetWeek.SetWeek(dtTmpWeek)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The selection is stored through CurrentKV, then every week recalculates its LZ values.
    ''' </summary>
    Private Sub cbKVList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKVList.SelectedIndexChanged
        If ATFormReloading Then Exit Sub

        CurrentKV = CType(cbKVList.SelectedValue, Int32)

        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.RefreshWeekLZ()
        Next
    End Sub

    Private Sub ckExcludeLZ_CheckedChanged(sender As Object, e As EventArgs) Handles ckExcludeLZ.CheckedChanged
        If ATFormReloading Then Exit Sub

        For Each oWeek As TurnusDetails In TurnusWeeks
            oWeek.RefreshWeekLZ()
        Next
    End Sub

    ''' <summary>
    ''' The print dialog is started from a worker thread, which ShowPrintDialog immediately hands
    ''' back to the UI thread through Invoke; the print button stays disabled until then.
    ''' </summary>
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click

        tscmdPrint.Enabled = False

        pDlg.Document = pDoc
        Dim myThread = New Threading.Thread(AddressOf ShowPrintDialog)
        myThread.Start()

    End Sub

    Public Delegate Sub ShowPrintDialogDelegate()

    ''' <summary>
    ''' Runs on the UI thread and re-enables the print button whatever the dialog result. The
    ''' preview is portrait, at 100% zoom, maximised.
    ''' </summary>
    Private Sub ShowPrintDialog()
        If InvokeRequired Then
            Dim d As New ShowPrintDialogDelegate(AddressOf ShowPrintDialog)
            Invoke(d)
        Else

            If pDlg.ShowDialog(Me) = DialogResult.OK Then

                pDoc.PrinterSettings = pDlg.PrinterSettings
                pDoc.DocumentName = "Turnus - Beginn am " & dtpTurnusStart.Value.Date

                Dim ppDlg As New PrintPreviewDialog
                pDoc.DefaultPageSettings.Landscape = False

                ppDlg.Document = pDoc
                ppDlg.PrintPreviewControl.Zoom = 1
                ppDlg.WindowState = FormWindowState.Maximized
                ppDlg.ShowDialog(Me)
            End If

            tscmdPrint.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each print or preview run starts again at the first week.
    ''' </summary>
    Private Sub pDoc_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles pDoc.BeginPrint
        TurnusDetailsPrintCount = 0

    End Sub

    ''' <summary>
    ''' Each page is scaled to 85% and gets a title with user name and start date, the current date
    ''' and time on the right, an image of the header panel, and up to five week controls drawn as
    ''' bitmaps. With 12 weeks the pages hold 5, 5 and 2 weeks; with exactly 10, printing stops
    ''' after two pages because the counter is no longer below the count.
    ''' </summary>
    Private Sub pDoc_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles pDoc.PrintPage
        ' Drawing starts at half the top and left margins.
        Dim intGesamtY As Integer = e.MarginBounds.Top \ 2
        Dim intGesamtX As Integer = e.MarginBounds.Left \ 2

        e.Graphics.ScaleTransform(0.85, 0.85)

        Dim fontPrintTitle As New Font(Font, FontStyle.Bold)

        Dim stUsernameandTurnusdate As String =
            "Turnus für " & tslblUsername.Text & " - Beginn am " & dtpTurnusStart.Value.Date

        GridPrinter.DrawText(e.Graphics, stUsernameandTurnusdate, fontPrintTitle, Brushes.Black, New RectangleF(intGesamtX, intGesamtY, 0, 0), Nothing)

        Dim headerstring As String = DateTime.Now.ToLongDateString & " " & DateTime.Now.ToShortTimeString

        GridPrinter.DrawText(e.Graphics, headerstring,
                              New Font(Font, FontStyle.Regular),
                              Brushes.Black,
                              New RectangleF(e.MarginBounds.Left +
                              (intGesamtX + e.MarginBounds.Width -
                               e.Graphics.MeasureString(headerstring,
                                       New Font(Font, FontStyle.Regular), e.MarginBounds.Width).Width / GridPrinter.TextScale(e.Graphics)), intGesamtY, 0, 0), Nothing)

        intGesamtY += CInt(e.Graphics.MeasureString(stUsernameandTurnusdate, fontPrintTitle, e.MarginBounds.Width).Height * 1.5 / GridPrinter.TextScale(e.Graphics))

        ' Height is added from the panel's first row three times.
        Dim rectWeeklybounds As Rectangle = New Rectangle(0, 0,
                                                          TableLayoutPanel1.Width,
                                                          0)

        Dim prpbmpWeekly As Bitmap

        With TableLayoutPanel1

            For i = 0 To 2

                rectWeeklybounds.Height += .GetRowHeights(0)

            Next

            prpbmpWeekly = New Bitmap(rectWeeklybounds.Width, rectWeeklybounds.Height)

            ' Inputs are enabled for the snapshot so they appear in their normal look, and
            ' ckArbeitswochen is hidden; afterwards the states are restored, with the difference
            ' field again tied to its checkbox.
            Dim bEnabled As Boolean = dtpTurnusStart.Enabled
            dtpTurnusStart.Enabled = True
            nudRythm.Enabled = True
            nudWeeklyHours.Enabled = True
            ckWeeklyDiff.Enabled = True
            nudWeeklyDiff.Enabled = True
            cbKVList.Enabled = True

            ckArbeitswochen.Visible = False

            .DrawToBitmap(prpbmpWeekly, rectWeeklybounds)

            dtpTurnusStart.Enabled = bEnabled
            nudRythm.Enabled = bEnabled
            nudWeeklyHours.Enabled = bEnabled
            ckWeeklyDiff.Enabled = bEnabled
            nudWeeklyDiff.Enabled = bEnabled AndAlso ckWeeklyDiff.Checked
            cbKVList.Enabled = bEnabled

            ckArbeitswochen.Visible = True


        End With

        Dim borderThickness As Integer = 5

        Using g = Graphics.FromImage(prpbmpWeekly)
            ' Draws a right border line on the snapshot.
            g.DrawLine(Pens.Black, prpbmpWeekly.Width - 1, 0, prpbmpWeekly.Width - 1, prpbmpWeekly.Height + borderThickness)
        End Using

        e.Graphics.DrawImage(prpbmpWeekly, intGesamtX, intGesamtY)
        intGesamtY += rectWeeklybounds.Height + borderThickness

        For intCNT As Integer = TurnusDetailsPrintCount To TurnusWeeks.Count - 1
            Dim intWeeklySollFly = TurnusWeeks(intCNT)

            With intWeeklySollFly
                prpbmpWeekly = New Bitmap(rectWeeklybounds.Width, .Height)
                .DrawToBitmap(prpbmpWeekly, New Rectangle(0, 0, .Width, .Height))
            End With

            Using g = Graphics.FromImage(prpbmpWeekly)
                g.DrawLine(Pens.Black, prpbmpWeekly.Width - 1, 0, prpbmpWeekly.Width - 1, prpbmpWeekly.Height)
            End Using

            e.Graphics.DrawImage(prpbmpWeekly, intGesamtX, intGesamtY)
            intGesamtY += intWeeklySollFly.Height

            TurnusDetailsPrintCount += 1
            ' Stops after every fifth week and asks for another page only while weeks remain.
            If TurnusDetailsPrintCount Mod 5 = 0 AndAlso TurnusDetailsPrintCount < TurnusWeeks.Count Then
                e.HasMorePages = True
                Exit For
            End If


        Next

    End Sub

End Class
