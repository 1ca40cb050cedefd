' Shows one day of IST time rows for the employee in UserID in a grid, lets the user edit them,
' and saves the whole day back. The constructor sets the allowed date range and user settings.
' Load fills the combo boxes and assigns Today, and Shown makes the first ReloadForm call.
' ReloadForm reads the day's Soll/deviation record into rCurrentDay and the stored rows into
' dtISTZeiten, then calls RefreshForm, which builds grid rows from the first data source that
' applies. Edits flow from the text boxes and combos through CheckBeginnAndEnde and
' UpdateCurrentRow into grid rows, and CheckIfUpdateable recomputes sums and button states after
' each change. Each row's Updated cell decides what tscmdSave_Click writes, and IsBusy and
' IsFormRefreshing keep events raised during a reload from starting another reload.
Imports Base
Imports Base.Extensions
Imports Chronos.Extensions
Imports ShowMessage = Base.ShowMessage.ShowMessage

Public Class frmZeitterminalEdit
#Region "Events"
    ''' <summary>
    ''' Raised instead of closing the form when it is embedded as a subform, by tscmdCancel and by a
    ''' save with close-on-save checked.
    ''' </summary>
    Event SubFormClosing(sender As Object, e As FormClosingEventArgs)
    ''' <summary>
    ''' Raised after a save in which every row was written, and only when the form is embedded as a
    ''' subform.
    ''' </summary>
    Event SubFormSaved(sender As Object)
#End Region

#Region "Enums"
    ''' <summary>
    ''' Per-row state kept in the grid's Updated column as its integer value: Not_saveable=0, Ok=1,
    ''' Dirty=2, Delete=3. CheckIfUpdateable blocks saving on any 0, AlreadyUsedTime compares only
    ''' against rows holding 1, and tscmdSave writes only Ok and Dirty rows.
    ''' </summary>
    Private Enum Updated
        Not_saveable
        Ok
        Dirty
        Delete
    End Enum
    ''' <summary>
    ''' Column positions of dgEditTerminal. Much of the code uses raw indexes instead of these names
    ''' (2 = IstZeit, 8 = Beginn, 10 = TaetigkeitID, 14 = Updated), so the grid's column order must
    ''' keep matching this enum.
    ''' </summary>
    Private Enum enDG
        ID
        UID
        IstZeit
        LZ50
        LZ75
        LZ100
        Kommt
        Geht
        Beginn
        Ende
        TaetigkeitID
        Taetigkeit
        GrundID
        Grund
        Updated
        Delete
    End Enum
#End Region
#Region "Props"
    ''' <summary>
    ''' Maps onto ATFormReloading. ReloadForm and the event handlers test it to avoid re-entry, and
    ''' while it is set the day navigation controls are disabled so the day cannot change mid-load.
    ''' </summary>
    Public Shadows Property IsBusy As Boolean
        Get
            return ATFormReloading
        End Get
        Set(ByVal value As Boolean)
            ATFormReloading = value
            ' Clearing the busy flag re-arms the daily maximum-hours balloon, so the next
            ' CheckIfUpdateable may show it again.
            If value = False Then BalloonDayWarningShown = False
            tscmdRefresh.Enabled = Not value
            cmdDayBack.Enabled = Not value
            cmdDayForward.Enabled = Not value
            tsdtpDate.Enabled = Not value
        End Set
    End Property

    ''' <summary>
    ''' When False, RefreshForm skips stored rows and both absence sources and builds rows from the
    ''' Turnus alone. ToggleWholeDay sets it False for exactly one refresh.
    ''' </summary>
    Private prv_LoadData As Boolean = True
    Public Property LoadData As Boolean
        Get
            Return prv_LoadData
        End Get
        Set(value As Boolean)
            prv_LoadData = value
        End Set
    End Property

    ''' <summary>
    ''' When False, CheckBeginnAndEnde rejects times that lie outside every Turnus period of the day
    ''' (see CheckForGleitzeit).
    ''' </summary>
    Private prv_IsGleitzeit As Boolean = False
    Public Property IsGleitzeit As Boolean
        Get
            Return prv_IsGleitzeit
        End Get
        Set(value As Boolean)
            prv_IsGleitzeit = value
        End Set
    End Property

    ''' <summary>
    ''' Number of days back that may be edited. With 0 only the current day passes the Today setter.
    ''' With 3, on day 10 the earliest allowed day is day 7.
    ''' </summary>
    Private prv_EditDays As Integer = 0
    Public Property EditDays As Integer
        Get
            Return prv_EditDays
        End Get
        Set(value As Integer)
            prv_EditDays = value
        End Set
    End Property

    ''' <summary>
    ''' Set by tsdtpDate_DateChanged just before it assigns Today, so the setter does not write the
    ''' date back to the selector that produced it. The setter consumes the flag on its next run.
    ''' </summary>
    Private SelectorSentDate As Boolean = False
    ''' <summary>
    ''' Day being edited. It starts as Now including the time of day, so every use that needs the
    ''' calendar day goes through .Date.
    ''' </summary>
    Private prv_Today As Date = Now
    ''' <summary>
    ''' Accepts only days from today minus EditDays up to today. A rejected day shows a message and
    ''' puts the selector back on prv_Today, leaving prv_Today and the grid unchanged.
    ''' </summary>
    Public Shadows Property Today As Date
        Get
            Return prv_Today
        End Get
        Set(value As Date)
            If SelectorSentDate = True Then
                SelectorSentDate = False
            Else
                ' Code-driven changes (day buttons, Load) move the selector so it shows the same
                ' day as the form.
                tsdtpDate.Selector.SelectedDate = value
            End If

            ' Setting SelectedDate raises no DateChanged, so resetting the selector here does not
            ' re-enter this setter.
            If value.Date > Now.Date Then
                ShowMessage.Information("Tag in der Zukunft.")
                tsdtpDate.Selector.SelectedDate = prv_Today
            ElseIf value.Date < Now.Date.AddDays(-EditDays) Then
                ShowMessage.Information("Tag zu weit in der Vergangenheit.")
                tsdtpDate.Selector.SelectedDate = prv_Today
            Else
                prv_Today = value
                ' During Load the form is not yet visible, so no reload happens here; Shown
                ' performs the first load.
                If Me.Visible Then ReloadForm()
            End If

            BalloonDayWarningShown = False
        End Set
    End Property
    ''' <summary>
    ''' True once the daily maximum-hours balloon is showing. CheckIfUpdateable then skips the check
    ''' until the flag is cleared by IsBusy, Today or tscmdUpdate.
    ''' </summary>
    Private BalloonDayWarningShown As Boolean
    ''' <summary>
    ''' First row returned by Get_Soll_SollAbw_OnDay for the day, read by column number. Column 1
    ''' feeds the KV id, 2 and 3 the Turnus periods and job ids, 8 the Soll hours, 9–16 the
    ''' multi-absence data, 17–19 the multi-day absence data and 20 the ND flag.
    ''' </summary>
    Private rCurrentDay As DataRow
    ''' <summary>
    ''' Stored IST rows of the day. Columns used: 0 ID, 1 user, 2–4 LZ values, 5 IST hours, 6/7
    ''' Kommt/Geht, 8/9 Beginn/Ende, 10 job id, 13 Grund id.
    ''' </summary>
    Private dtISTZeiten As DataTable
    ''' <summary>
    ''' Jobs shown in cbTaetigkeit. Filled from the company or the company group depending on
    ''' mickCompGrpTasks, and used to turn job ids into names and flags.
    ''' </summary>
    Private JobList As JobCollection
    Private dtISTGrund As DataTable
    ''' <summary>
    ''' Backs cbGrundFullDay, and is also the lookup table for Grund names in RefreshForm and the
    ''' row filter in CheckIfUpdateable.
    ''' </summary>
    Private dtISTGrundFullDay As DataTable
    ''' <summary>
    ''' Job preselected in CheckBeginnAndEnde when a valid time range is entered and neither combo
    ''' has a value.
    ''' </summary>
    Private intStdTaetigkeitID As Integer = 0
    ''' <summary>
    ''' Soll hours of the day. Stays 0 unless a Turnus exists and the day is no holiday.
    ''' </summary>
    Private dbSumSoll As Double
    ''' <summary>
    ''' Non-empty when the day is a holiday. A holiday suppresses the Soll hours, the multi-day
    ''' absence rows and the Turnus rows.
    ''' </summary>
    Private strFeiertag As String = ""
    ''' <summary>
    ''' True right after stored rows are loaded or a save succeeded. While it is set,
    ''' CheckIfUpdateable keeps Save disabled until an edit clears it.
    ''' </summary>
    Private IsNotEditedYet As Boolean = False
    Private SomethingSaved As Boolean = False
    ''' <summary>
    ''' Decides whether the Kommt and Geht columns are shown. Assigned once in the constructor from
    ''' the company setting.
    ''' </summary>
    Private ReadOnly ShowRealTimeColumns As Boolean = False
    ''' <summary>
    ''' One KVItem reused across days. ReloadForm reloads it for the company and sets KVID from the
    ''' day, and CheckForLZ then splits a time range into SZ and LZ values.
    ''' </summary>
    Private ReadOnly myKV As New KVItem
#End Region

#Region "function()"
    Private prv_IsSubForm As Boolean = False
    ''' <summary>
    ''' True only after SubFormMe has shown the form as an embedded child. It switches Cancel and
    ''' close-on-save to raising SubFormClosing.
    ''' </summary>
    Public ReadOnly Property IsSubForm As Boolean
        Get
            Return prv_IsSubForm
        End Get
    End Property

    ''' <summary>
    ''' Turns the window into a borderless, non-top-level control docked at the top and shows it.
    ''' prv_IsSubForm is set last, so a failure on the way leaves the form treated as a normal
    ''' window.
    ''' </summary>
    Public Sub SubFormMe()
        Try
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            TopLevel = False
            ShowInTaskbar = False
            tscmdCancel.Visible = True
            tsdtpDate.Font = Me.Font
            FormStyle = ATForm.ATFormBorderStyle.Simple
            tsHead.Renderer = New ToolstripW10Renderer
            For Each tsi As ToolStripItem In tsHead.Items
                tsi.ImageScaling = ToolStripItemImageScaling.SizeToFit
            Next
            ' Shrinks the minimum size to 90 percent and uses it as the size, e.g. 800×600 becomes
            ' 720×540.
            Me.MinimumSize = New Size(CInt(Me.MinimumSize.Width * 0.9), CInt(Me.MinimumSize.Height * 0.9))
            Me.Size = Me.MinimumSize
            Me.Dock = DockStyle.Top
            Me.Show()
            prv_IsSubForm = True
        Catch ex As Exception
            ShowMessage.Exception(ex, "Formular 'Zeiten verwalten' konnte nicht in ein Subform umgewandelt werden.")
        End Try
    End Sub

    ''' <summary>
    ''' With unsaved edits, Yes saves through tscmdSave_Click and then lets the close go ahead, No
    ''' discards the edits, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frmZeitterminalEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CheckIfEdited() Then
            Select Case ShowMessage.SaveChanges
                Case Windows.Forms.DialogResult.Yes
                    tscmdSave_Click(sender, New EventArgs)
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter in txtEnde applies the row like the Update button. Elsewhere Enter moves to the next
    ''' control. Escape first moves focus to the grid and a second Escape closes the form.
    ''' </summary>
    Private Sub frmZeitterminalEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If txtEnde.Focused Then
                    tscmdUpdate.PerformClick()
                Else
                    SelectNextControl(ActiveControl, True, True, True, False)
                End If
                e.SuppressKeyPress = True
                e.Handled = True
            Case Keys.S
            Case Keys.Escape
                If Not dgEditTerminal.Focused Then
                    dgEditTerminal.Focus()
                Else
                    Me.Close()
                End If
                e.SuppressKeyPress = True
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Needs InitializeComponent first, because the date selector and menu items it configures are
    ''' created there.
    ''' </summary>
    Public Sub New(UID As Integer, CompID As Integer)
        InitializeComponent()
        UserID = UID
        CompanyId = CompID

        ' The number of editable days comes from the company, and the call also takes whether the
        ' current user holds a given right for this user.
        EditDays = Query.Firma.mdlQuery_Firma.GetEditDays(CompanyId, CurrentUser.Rights.HasRightForUser(21, UserID))
        ' Selector limits match the checks in the Today setter: end of today at the top, start of
        ' the day EditDays back at the bottom.
        tsdtpDate.Selector.MaxDate = Now.ToEndOfDay
        tsdtpDate.Selector.MinDate = Now.AddDays(-EditDays).Date

        'Settings
        miLZ_Visible.Checked = CurrentUser.Settings.TerminalEdit.LZ_Visible
        ' Assigning the stored settings raises the CheckedChanged handlers, which write the same
        ' values back. mickCompGrpTasks may also try to load jobs at this point.
        mickCloseOnSave.Checked = CurrentUser.Settings.TerminalEdit.CloseOnSave
        mickCompGrpTasks.Checked = CurrentUser.Settings.TerminalEdit.LoadComGrpTasks

        'Adminsettings anzeigen
        miAdminDesc.Available = CurrentUser.IsSysAdm
        ' The admin split item needs both sys-admin status and active admin mode.
        miSplitAdmin.Available = CurrentUser.IsAdminNow AndAlso CurrentUser.IsSysAdm
        tsmiDEBUG.Available = CurrentUser.IsSysAdm

        ' The Kommt and Geht columns are hidden unless the company enables real-time display.
        ShowRealTimeColumns = Settings.Settings.Companys(CompanyId).ShowRealTime(False)
        cKommt.Visible = ShowRealTimeColumns
        cGeht.Visible = ShowRealTimeColumns
    End Sub

    ''' <summary>
    ''' Gets Gleitzeit permission, applies colors, loads the job and Grund lists, then assigns Today
    ''' so the selector and date check run. The form is not visible yet, so no data loads here.
    ''' </summary>
    Private Sub frmZeitterminalEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsErrormessage.Text = ""

        'Gleitzeitberechtigung abfragen
        If CurrentUser.UserID = UserID Then
            ' The logged-in user's own flag is used directly. For anyone else it comes from the
            ' member record.
            IsGleitzeit = CurrentUser.IsGleitzeit
        Else
            Dim dt = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMember(UserID)

            ' If the member query returns no row, IsGleitzeit keeps its default of False.
            If dt.HasRows Then IsGleitzeit = CInt(dt.Rows(0)(22)) = 1
        End If

        'Oberfläche anpassen
        tsHead.BackColor = ColorTable.Background.Form_Light
        ssFehler.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        lblTagessollDesc.BackColor = ColorTable.Background.Form_Light
        lblTagessoll.BackColor = ColorTable.Background.Label_Normal
        lblTurnusabweichungDesc.BackColor = ColorTable.Background.Form_Light
        lblTurnusabweichung.BackColor = ColorTable.Background.Label_Normal
        lblKV.BackColor = ColorTable.Background.Form_Light
        lblKVitem.BackColor = ColorTable.Background.Label_Normal

        lblND.BackColor = ColorTable.Background.Label_Normal

        UsernameLabel = tslblUsername

        lblSumSoll.BackColor = ColorTable.Background.Label_Normal
        lblSumIst.BackColor = ColorTable.Background.Label_Normal
        lblSumDiff.BackColor = ColorTable.Background.Label_Normal

        lblIST.BackColor = ColorTable.Background.Label_Normal
        tsDetails.Renderer = New ToolstripW10Renderer

        If prv_IsGleitzeit Then
            tslblIsGleitzeit.Image = My.Resources.ApoM_Icons.dialog_apply
        Else
            tslblIsGleitzeit.Image = My.Resources.ApoM_Icons.cancel
        End If
        LoadTaetigkeiten()
        ' Both Grund combos come from the same query with different flags, and the returned tables
        ' are kept for later lookups.
        dtISTGrund = FillCB.mdlMySQL.ISTGrund(cbGrund, CompanyId, True, True, False)
        dtISTGrundFullDay = FillCB.mdlMySQL.ISTGrund(cbGrundFullDay, CompanyId, True, False, False)

        ' Assigning the field to the property runs the setter's validation and selector sync
        ' without changing the day.
        Today = prv_Today
    End Sub

    Private Sub frmZeitterminalEdit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()
        ' Clears the busy flag first, because ReloadForm exits immediately while IsBusy is set.
        IsBusy = False
        ReloadForm()

        ' Makes sure both combos have a selection (the first entry) if loading left them empty.
        If cbTaetigkeit.SelectedIndex = -1 Then cbTaetigkeit.SelectedIndex = 0
        If cbGrund.SelectedIndex = -1 Then cbGrund.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Refills cbTaetigkeit and JobList from the source chosen by mickCompGrpTasks. On an error
    ''' JobList keeps its previous contents.
    ''' </summary>
    Private Sub LoadTaetigkeiten()
        Try
            If mickCompGrpTasks.Checked Then JobList = FillCB.mdlMySQL.Taetigkeit_CompanyGroup(cbTaetigkeit, CompanyId, True) Else JobList = FillCB.mdlMySQL.Taetigkeit(cbTaetigkeit, CompanyId, True)
        Catch ex As Exception
            ShowMessage.Exception(ex, "Tätigkeiten konnten nicht geladen werden.")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole day. It reads the holiday, the standard job, the KV data and the stored
    ''' rows, then the Soll record, and rebuilds the grid only when that record exists. IsBusy
    ''' blocks re-entry and disables navigation, and the Finally block clears it even after an
    ''' error.
    ''' </summary>
    Private Sub ReloadForm()
        If IsBusy Then Exit Sub
        Using New WaitCursor
            IsBusy = True
            Try
                lblTurnusabweichungDesc.Visible = False
                lblTurnusabweichung.Visible = False
                dbSumSoll = 0

                'Text für Label zusammenbauen
                Dim strLabelText As String = "kein Turnus"
                ' GetFeiertag returns the holiday name, or an empty string on a normal day.
                strFeiertag = prv_Today.GetFeiertag(False)

                'Ist Standardtätigkeit ID des Users
                intStdTaetigkeitID = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetStdTaetigkeitID(UserID)
                myKV.Reload(CompanyId)
                dtISTZeiten = Query.Terminal.mdlQuery_Terminal.GetISTZeitenBetweenDates(UserID, prv_Today, prv_Today)

                Dim dtSollAbwOfUser As DataTable = Query.Terminal.mdlQuery_Terminal.Get_Soll_SollAbw_OnDay(UserID, prv_Today)
                Dim tmpKVID As Integer?

                If dtSollAbwOfUser.HasRows Then
                    ' Column 20 equal to 1 shows the ND label as "Ja", any other value as "Nein".
                    rCurrentDay = dtSollAbwOfUser.Rows(0)

                    'Is ND active?
                    lblND.Text = If(rCurrentDay(20).ToString.ToInt32 = 1, "Ja", "Nein")

                    ' Soll hours are taken only on a Turnus day that is no holiday. A holiday
                    ' shows its name in red with 0 Soll hours.
                    If rCurrentDay(2).ToString.Length > 0 AndAlso strFeiertag.Length = 0 Then
                        'Moral komplett übernehmen, wenn Turnus vorhanden
                        dbSumSoll = CDbl(rCurrentDay(8))

                        strLabelText = rCurrentDay(2).ToString

                        lblTagessoll.ForeColor = Color.Black
                    ElseIf strFeiertag.Length > 0 Then
                        'Moral komplett übernehmen, wenn Feiertag vorhanden
                        strLabelText = strFeiertag

                        lblTagessoll.ForeColor = Color.Red
                    Else

                        lblTagessoll.ForeColor = Color.Black
                    End If

                    ' A multi-absence entry (column 9) wins over a multi-day absence (column 17),
                    ' and the multi-day one is also suppressed on holidays.
                    If rCurrentDay(9).ToString.Length > 0 Then
                        'Mehrfach abwesend
                        lblTurnusabweichungDesc.Visible = True
                        lblTurnusabweichung.Visible = True
                        lblTurnusabweichung.ForeColor = ColorTable.Foreground.Deviation.Once
                        lblTurnusabweichung.Text = rCurrentDay(16).ToString & " Stunden (" & rCurrentDay(9).ToString & ")"
                    ElseIf rCurrentDay(17).ToString.Length > 0 AndAlso strFeiertag.Length = 0 Then
                        'Anzeigen, daß Abweichung vorliegt - mehrtägig abwesend
                        lblTurnusabweichungDesc.Visible = True
                        lblTurnusabweichung.Visible = True
                        lblTurnusabweichung.ForeColor = ColorTable.Foreground.Deviation.Repeating
                        lblTurnusabweichung.Text = rCurrentDay(17).ToString
                    End If

                    'Kollektivvertrag
                    If rCurrentDay(1).ToString.Length = 0 OrElse CInt(rCurrentDay(1)) = 0 Then
                        ' A blank or 0 KV id hides the KV labels and resets KVID to 0, so the next
                        ' day that has a KV counts as a change.
                        lblKV.Visible = False
                        lblKVitem.Visible = False
                        myKV.KVID = 0
                    Else
                        lblKV.Visible = True
                        lblKVitem.Visible = True

                        ' The KV name label is refreshed only when the id differs from the one
                        ' already loaded, which avoids reloading the same KV.
                        tmpKVID = myKV?.KVID

                        If tmpKVID = CInt(rCurrentDay(1)) Then
                            'Kein Update notwendig
                        Else
                            myKV.KVID = CInt(rCurrentDay(1))
                            lblKVitem.Text = myKV.Name
                        End If
                    End If

                    ' Example: no Turnus and no holiday gives "0 Stunden (kein Turnus)".
                    lblTagessoll.Text = String.Format("{0} Stunden ({1})", dbSumSoll.ToString, strLabelText)
                    ' RefreshForm reads rCurrentDay, so it runs only inside this branch, after the
                    ' record has been set.
                    RefreshForm()
                    dgEditTerminal.AutoResizeColumns()
                    Resize_tlpDetails()
                Else
                    ' Without a Soll record the grid keeps the previous day's rows. The row
                    ' selection below still runs.
                    ShowMessage.Information("Tag konnte nicht abgefragt werden. Bitte Ansicht aktualisieren.")
                End If

                With dgEditTerminal
                    If .RowCount > 0 Then
                        ' Selecting the first row raises SelectionChanged, which fills the edit
                        ' fields. IstZeit is the first column shown (Mono's FirstDisplayedCell is
                        ' always Nothing).
                        .CurrentCell = .Rows(0).Cells(enDG.IstZeit)
                        .CurrentRow.Selected = True
                    End If
                End With
            Catch ex As Exception
                ShowMessage.Exception(ex, "'Zeiten verwalten' konnte die Daten nicht laden. Bitte Erneut öffnen oder aktualisieren klicken. ")
            Finally
                IsBusy = False
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Re-entry guard for RefreshForm. mickCompGrpTasks_CheckedChanged also reads it to tell its
    ''' own switch during a refresh apart from a user click.
    ''' </summary>
    Private IsFormRefreshing As Boolean = False
    ''' <summary>
    ''' Rebuilds the grid from the first source that applies, in this order: stored rows,
    ''' multi-absence, multi-day absence, Turnus. Each source first checks its job ids against
    ''' JobList and switches to the company-group list if one is missing. In whole-day mode it then
    ''' spreads any Soll shortfall over the rows, and at the end updates buttons and sums.
    ''' </summary>
    Private Sub RefreshForm()
        If IsFormRefreshing Then Exit Sub
        IsFormRefreshing = True
        Try

        'DataGridView leeren und neu mit Daten zu füllen
        dgEditTerminal.Rows.Clear()
        ' Rows go in with Insert at the end, here and in this form's other row adds: Mono's Rows.Add
        ' makes a first row current before it sets the values, and SelectionChanged reads empty cells.

        Dim rowIndex As Integer

        ' Stored rows win over every other source, but only while LoadData is set.
        If dtISTZeiten.Rows.Count > 0 AndAlso LoadData Then
            'Abgespeicherte Ist-Zeiten vorhanden
            For Each dr As DataRow In dtISTZeiten.Rows
                ' Checking the box raises its CheckedChanged handler, which reloads JobList
                ' because IsFormRefreshing is set, so the JobList.ById(...).Name calls below find
                ' the job.
                If JobList.ById(CInt(dr(10))) Is Nothing Then mickCompGrpTasks.Checked = True : Exit For
            Next

            For rowIndex = 0 To dtISTZeiten.Rows.Count - 1
                Dim r As DataRow = dtISTZeiten.Rows(rowIndex)

                ' The Grund is shown as 0 whenever the row has a job, and a stored Grund 1 is also
                ' shown as 0. Example: job 5 with Grund 3 is displayed with Grund 0.
                Dim intGrundID As Integer = CInt(r(13))

                If CInt(r(10)) > 0 Then intGrundID = 0
                If intGrundID = 1 Then intGrundID = 0

                ' Stored rows keep their database ID and start as Ok with the OK background color,
                ' so they need no save until edited.
                dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, r(0), r(1), r(5), r(2), r(3), r(4), Convert.ToDateTime(r(6)).ToString("HH:mm"), Convert.ToDateTime(r(7)).ToString("HH:mm"), Convert.ToDateTime(r(8)).ToString("HH:mm"), Convert.ToDateTime(r(9)).ToString("HH:mm"), r(10), JobList.ById(CInt(r(10))).Name, intGrundID, mdlPubFunc.getGrundName(intGrundID, dtISTGrundFullDay), Updated.Ok)
                ColorizeDataGridViewRow(dgEditTerminal.Rows(dgEditTerminal.RowCount - 1), ColorTable.Background.DatagridCell_OK)
            Next

            ckWholeDay.Checked = False

            ' Freshly loaded stored rows leave Save disabled until the user edits something.
            IsNotEditedYet = True
        ElseIf rCurrentDay(9).ToString.Length > 0 AndAlso LoadData Then
            'Mehrfach abwesend
            Dim zeitraeume As String() = Split(rCurrentDay(9).ToString, ",")
            ' Periods in column 9 are comma-separated "von-bis" strings. The other columns hold
            ' semicolon-separated lists whose element i belongs to period i, so all the lists must
            ' have at least as many entries as there are periods.
            Dim istZeiten As String() = Split(rCurrentDay(12).ToString, ";")
            Dim lz50Werte As String() = Split(rCurrentDay(13).ToString, ";")
            Dim lz75Werte As String() = Split(rCurrentDay(14).ToString, ";")
            Dim lz100Werte As String() = Split(rCurrentDay(15).ToString, ";")
            Dim taetigkeitIds As String() = Split(rCurrentDay(10).ToString, ";")
            Dim grundIds As String() = Split(rCurrentDay(11).ToString, ";")

            For Each strId In taetigkeitIds
                If JobList.ById(strId.ToInt32) Is Nothing Then mickCompGrpTasks.Checked = True : Exit For
            Next

            For rowIndex = 0 To zeitraeume.GetUpperBound(0)
                Dim vonBis As String() = Split(zeitraeume(rowIndex), "-")

                dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, 0, UserID, istZeiten(rowIndex).Replace(".", ",").ToDouble, lz50Werte(rowIndex).Replace(".", ",").ToDouble, lz75Werte(rowIndex).Replace(".", ",").ToDouble, lz100Werte(rowIndex).Replace(".", ",").ToDouble, "", "", vonBis(0).Trim, vonBis(1).Trim, taetigkeitIds(rowIndex), JobList.ById(CInt(taetigkeitIds(rowIndex))).Name, grundIds(rowIndex), mdlPubFunc.getGrundName(CInt(grundIds(rowIndex)), dtISTGrundFullDay), Updated.Ok)
            Next

            ckWholeDay.Checked = False
            IsNotEditedYet = False
        ElseIf rCurrentDay(17).ToString.Length > 0 AndAlso strFeiertag.Length = 0 AndAlso LoadData Then
            'Mehrtägig abwesend
            Dim zeitraeume As String() = Split(rCurrentDay(17).ToString, ", ")
            ' Multi-day absence lists are separated by ", " rather than a single comma. IST and LZ
            ' values are not stored here, so they are computed from each period.
            Dim taetigkeitIds As String() = Split(rCurrentDay(18).ToString, ", ")
            Dim grundIds As String() = Split(rCurrentDay(19).ToString, ", ")

            For Each strId In taetigkeitIds
                If JobList.ById(strId.ToInt32) Is Nothing Then mickCompGrpTasks.Checked = True : Exit For
            Next


            For rowIndex = 0 To zeitraeume.GetUpperBound(0)
                Dim vonBis As String() = Split(zeitraeume(rowIndex), "-")
                Dim sollJob = JobList.ById(CInt(taetigkeitIds(rowIndex)))
                ' Each period's times are placed on the edited day, e.g. "08:00" becomes that day
                ' at 08:00:00, and the job's Bereitschaft and Turnus1 flags go to the KV
                ' calculation.
                Dim kvresult = myKV.CheckForLZ(prv_Today.Date + Convert.ToDateTime(vonBis(0) + ":00").TimeOfDay, prv_Today.Date + Convert.ToDateTime(vonBis(1) + ":00").TimeOfDay, sollJob.Bereitschaft, sollJob.Turnus1)

                dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, 0, UserID, kvresult.SZ, kvresult.LZ50, kvresult.LZ75, kvresult.LZ100, "", "", vonBis(0).Trim, vonBis(1).Trim, taetigkeitIds(rowIndex), JobList.ById(CInt(taetigkeitIds(rowIndex))).Name, grundIds(rowIndex), mdlPubFunc.getGrundName(CInt(grundIds(rowIndex)), dtISTGrundFullDay), Updated.Ok)
            Next

            ckWholeDay.Checked = False
            IsNotEditedYet = False
        ElseIf rCurrentDay(2).ToString.Length > 0 AndAlso strFeiertag.Length = 0 Then
            'Keine Zeiten gestempelt, aber Turnustag vorhanden
            Dim zeitraeume As String() = Split(rCurrentDay(2).ToString, ",")
            ' Turnus-only rows apply even with LoadData False, which is how whole-day mode gets
            ' its rows. Periods are comma-separated and job ids semicolon-separated.
            Dim taetigkeitIds As String() = Split(rCurrentDay(3).ToString, ";")

            For Each strId In taetigkeitIds
                If JobList.ById(strId.ToInt32) Is Nothing Then mickCompGrpTasks.Checked = True : Exit For
            Next

            For rowIndex = 0 To zeitraeume.GetUpperBound(0)
                Dim vonBis As String() = Split(zeitraeume(rowIndex), "-")
                Dim sollJob = JobList.ById(CInt(taetigkeitIds(rowIndex)))
                Dim kvresult = myKV.CheckForLZ(prv_Today.Date + Convert.ToDateTime(vonBis(0) + ":00").TimeOfDay, prv_Today.Date + Convert.ToDateTime(vonBis(1) + ":00").TimeOfDay, sollJob.Bereitschaft, sollJob.Turnus1)
                Dim upd As Updated = Updated.Ok

                ' In whole-day mode the Turnus rows are only a base for UpdateCurrentRow. As
                ' Not_saveable they block Save until the whole-day Grund is applied.
                If ckWholeDay.Checked Then upd = Updated.Not_saveable

                dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, 0, UserID, kvresult.SZ, kvresult.LZ50, kvresult.LZ75, kvresult.LZ100, "", "", vonBis(0).Trim, vonBis(1).Trim, sollJob.Id, sollJob.Name, 0, mdlPubFunc.getGrundName(0, dtISTGrundFullDay), upd)
            Next

            IsNotEditedYet = False
        End If

        ' Whole-day fill-up. lblSumSoll still holds the text written by the previous
        ' CheckIfUpdateable call, and the missing hours are added to the rows' IST.
        If dgEditTerminal.RowCount > 0 AndAlso Double.TryParse(lblSumSoll.Text, Nothing) AndAlso ckWholeDay.Checked Then
            Dim sum As Double = 0

            For Each row As DataGridViewRow In dgEditTerminal.Rows
                ' The sum covers the IST hours plus all three LZ values of every row.
                sum += DirectCast(row.Cells(2).Value, Double) + DirectCast(row.Cells(3).Value, Double) + DirectCast(row.Cells(4).Value, Double) + DirectCast(row.Cells(5).Value, Double)
            Next

            Dim Differenz As Double = Double.Parse(lblSumSoll.Text) - sum

            If Differenz > 0 Then
                Select Case dgEditTerminal.RowCount
                    ' Example: Soll 8, sum 7.5, so the difference is 0.5. The row's IST rises by
                    ' 0.5 and Ende moves from 16:00 to 16:30.
                    Case 1 'Bei 1 Zeile wird nur der neue Endzeitpunkt berechnet.
                        With dgEditTerminal.Rows(0)
                            .Cells(2).Value = CDbl(.Cells(2).Value) + Differenz
                            Dim newEndDate = Convert.ToDateTime(.Cells(9).Value.ToString & ":00")
                            newEndDate = newEndDate.AddMinutes(Differenz * 60)
                            .Cells(9).Value = newEndDate.ToString("HH:mm")
                        End With

                    ' Fills each gap to the next row's Beginn, and the last row takes the rest.
                    ' Example: a 1.5 h shortfall is 90 minutes. Rows 08:00–12:00 and 12:30–16:00:
                    ' the first gets the 30-minute gap and ends 12:30, the last gets 60 minutes
                    ' and ends 17:00.
                    Case Is > 1 'Bei mehr als 1 Zeile muss auf alle verfügbaren Zeilen verteilt werden
                        'kein Update notwendig, denn nachträgliches Stempeln einer Abwesenh. triggert einen Neuladevorgang, der die neuen Endzeiten berechnet.
                        Dim IstMinutes As Integer = CInt(Differenz * 60)

                        For iCurrentRow = 0 To dgEditTerminal.RowCount - 1
                            Dim DauerBis As Integer = 0

                            If iCurrentRow < dgEditTerminal.RowCount - 1 Then
                                Dim beginn = DateTime.Parse(dgEditTerminal.Rows(iCurrentRow).Cells(9).Value.ToString & ":00")
                                Dim ende = DateTime.Parse(dgEditTerminal.Rows(iCurrentRow + 1).Cells(8).Value.ToString & ":00")

                                DauerBis = CInt(DateDiff(DateInterval.Minute, beginn, ende))
                            Else
                                ' The last row has no following row, so a very large gap lets it
                                ' absorb the whole remainder.
                                DauerBis = 99999
                            End If

                            ' Rows that touch or overlap the next row (gap 0 or less) get nothing.
                            If DauerBis > 0 Then
                                Dim VergebenAktuell As Integer = 0

                                Select Case DauerBis
                                    Case Is <= IstMinutes
                                        VergebenAktuell = DauerBis
                                        IstMinutes -= DauerBis
                                    Case Is > IstMinutes
                                        VergebenAktuell = IstMinutes
                                        IstMinutes = 0
                                End Select

                                With dgEditTerminal.Rows(iCurrentRow)
                                    .Cells(2).Value = CDbl(.Cells(2).Value) + VergebenAktuell / 60
                                    Dim newEndDate = Convert.ToDateTime(.Cells(9).Value.ToString & ":00")
                                    newEndDate = newEndDate.AddMinutes(VergebenAktuell)
                                    .Cells(9).Value = newEndDate.ToString("HH:mm")
                                End With
                            End If
                        Next
                End Select
            End If
        End If

        dgEditTerminal.ClearSelection()
        CheckIfUpdateable()
        Finally
            IsFormRefreshing = False
        End Try
    End Sub

    ''' <summary>
    ''' Scans the rows in grid order. The first Dirty row means edited. At the first Delete row the
    ''' answer is whether that row came from the database (ID &gt; 0). Ok and Not_saveable rows are
    ''' skipped.
    ''' </summary>
    Private Function CheckIfEdited() As Boolean
        For Each z As DataGridViewRow In dgEditTerminal.Rows
            Select Case CType(CInt(z.Cells(enDG.Updated).Value), Updated)
                Case Updated.Dirty
                    Return True
                Case Updated.Delete
                    Return CInt(z.Cells(enDG.ID).Value) > 0
            End Select
        Next

        Return False
    End Function

    ''' <summary>
    ''' Enables Update from the edit fields, enables Save from IsNotEditedYet and the row states,
    ''' and rewrites the Soll/Ist/Diff labels and the daily maximum-hours balloon.
    ''' </summary>
    Private Sub CheckIfUpdateable()
        Dim dbl_Begin As Double
        Dim dbl_End As Double
        Dim dbl_IST As Double

        ' In whole-day mode only a full-day Grund beyond the first list entry is needed.
        If ckWholeDay.Checked Then
            If cbGrundFullDay.SelectedIndex > 0 Then
                tscmdUpdate.Enabled = True
            Else
                tscmdUpdate.Enabled = False
            End If
        Else
            dbl_IST = 0.0
            ' Otherwise the range must give a positive IST and a job or Grund beyond the first
            ' list entry. Example: lblIST "0,00" leaves Update disabled.
            If Double.TryParse(lblIST.Text, dbl_IST) AndAlso (cbGrund.SelectedIndex > 0 Or cbTaetigkeit.SelectedIndex > 0) AndAlso dbl_IST > 0.0 Then
                tscmdUpdate.Enabled = True
            Else
                tscmdUpdate.Enabled = False
            End If
        End If

        tscmdSave.Enabled = Not IsNotEditedYet

        For Each z As DataGridViewRow In dgEditTerminal.Rows
            ' Rows whose State is None are skipped.
            If z.State = DataGridViewElementStates.None Then Continue For
            ' Any other row still Not_saveable blocks saving. This covers blank rows from
            ' CreateNewRow and whole-day Turnus rows until UpdateCurrentRow marks them Dirty.
            If CInt(z.Cells(enDG.Updated).Value) = 0 Then
                tscmdSave.Enabled = False
            End If
        Next

        dbl_Begin = 0
        dbl_End = 0

        ' dbl_Begin collects the Ist sum (IST plus LZ) and dbl_End collects the IST hours of
        ' non-Bereitschaft rows for the daily maximum check.
        For Each z As DataGridViewRow In dgEditTerminal.Rows
            Select Case CType(CInt(z.Cells(enDG.Updated).Value), Updated)
                Case Updated.Not_saveable, Updated.Delete
                    Continue For
                ' Only Ok and Dirty reach here, because Not_saveable and Delete are filtered out
                ' above.
                Case Is > 0
                    Dim j As Job = JobList.ById(CInt(z.Cells(enDG.TaetigkeitID).Value))
                    ' Row filter on the full-day Grund table. Example: Grund 4 with the company
                    ' option set gives "ID>0 AND ID=4 AND Ist_IstZeit=1".
                    Dim sk As String = "ID>0 AND ID=" & CInt(z.Cells(enDG.GrundID).Value)

                    If Settings.Settings.Companys(CompanyId).TagessummenNurIstZeiten Then
                        sk &= " AND " & Query.Mitarbeiter.mdlQuery_Mitarbeiter.enGetIstGruende.Ist_IstZeit.ToString & "=1"
                    End If

                    ' A row counts if its job exists and is not Allin, or if its Grund matches the
                    ' filter.
                    If Not (j Is Nothing OrElse j.Allin) OrElse dtISTGrundFullDay.Select(sk).Count > 0 Then
                        If Not z.Cells(3).Value Is Nothing Then dbl_Begin += z.Cells(3).Value.ToString.ToDouble
                        If Not z.Cells(4).Value Is Nothing Then dbl_Begin += z.Cells(4).Value.ToString.ToDouble
                        If Not z.Cells(5).Value Is Nothing Then dbl_Begin += z.Cells(5).Value.ToString.ToDouble

                        dbl_Begin += z.Cells(2).Value.ToString.ToDouble

                        Dim bereitschaft As Boolean = False
                        If j IsNot Nothing Then bereitschaft = j.Bereitschaft
                        If bereitschaft = False Then dbl_End += z.Cells(2).Value.ToString.ToDouble
                    End If
            End Select
        Next

        ' Diff is Ist minus Soll. Example: Soll 8 and Ist 7.5 give a negative value, whose "-"
        ' turns the label red below.
        lblSumSoll.Text = Format(dbSumSoll, "F2")
        lblSumIst.Text = Format(dbl_Begin, "F2")
        lblSumDiff.Text = Format((dbl_Begin - (dbSumSoll)), "F2")

        ' The balloon is evaluated only while it is not already flagged as shown, so it does not
        ' flicker on every recalculation.
        If Not BalloonDayWarningShown Then
            If KVItem.IsMaxHourOnDay(dbl_End) Then
                lblSumIst.ShowBalloonTip(KVItem.MaxTimeOnDay_Text, "Warnung", BalloonTip.ICON.WARNING)
                BalloonDayWarningShown = True
            Else
                lblSumIst.HideBalloonTip
                BalloonDayWarningShown = False
            End If
        End If

        If InStr(lblSumDiff.Text, "-") > 0 Then
            lblSumDiff.ForeColor = Color.Red
        Else
            lblSumDiff.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Sets every cell's back color. The CellPainting handler blends the selection color with it.
    ''' </summary>
    Private Sub ColorizeDataGridViewRow(r As DataGridViewRow, c As Color)
        For Each dgvc As DataGridViewCell In r.Cells
            dgvc.Style.BackColor = c
        Next
    End Sub

    ''' <summary>
    ''' Reports a conflict when dTime lies strictly inside another row's period, or when the typed
    ''' Beginn–Ende range encloses that period. Only other rows still Ok are compared, and only
    ''' times of day are compared, because everything is moved onto DateTime.MinValue.
    ''' </summary>
    Private Function AlreadyUsedTime(dTime As DateTime, Optional bWithWarning As Boolean = True) As Boolean
        Dim txtBeginn As String = Me.txtBeginn.Text.ToTimeShort
        Dim txtEnde As String = Me.txtEnde.Text.ToTimeShort
        Dim LB As Date
        Dim HB As Date
        Dim TXTOK As Boolean = False

        ' The enclosing check is possible only when both text boxes hold a valid short time.
        If txtBeginn <> "" And txtEnde <> "" Then
            LB = DateTime.MinValue + Convert.ToDateTime(txtBeginn + ":00").TimeOfDay
            HB = DateTime.MinValue + Convert.ToDateTime(txtEnde + ":00").TimeOfDay
            TXTOK = True
        End If

        dTime = DateTime.MinValue + dTime.TimeOfDay

        AlreadyUsedTime = False

        ' Without a current row there is nothing to exclude, so no conflict is reported.
        If dgEditTerminal.RowCount > 0 AndAlso dgEditTerminal.CurrentRow IsNot Nothing Then
            For Each tmr As DataGridViewRow In dgEditTerminal.Rows
                If tmr.Index <> dgEditTerminal.CurrentRow.Index Then
                    If CInt(tmr.Cells(14).Value) = 1 Then
                        Dim slb As Date = CDate(tmr.Cells(8).Value)
                        Dim shb As Date = CDate(tmr.Cells(9).Value)

                        ' Example with a row 09:00–12:00: 10:00 is inside, but 09:00 equals the
                        ' start and is left to the enclosing check.
                        If slb < dTime AndAlso shb > dTime Then
                            AlreadyUsedTime = True
                            If bWithWarning Then ShowError("Eingegebene Zeit innerhalb eines anderen Zeitraumes.",, 5000)
                        ElseIf TXTOK = True AndAlso LB <= slb AndAlso Not HB < shb Then
                            AlreadyUsedTime = True
                            If bWithWarning Then ShowError("Eingegebene Zeit überschneidet sich mit einer Anderen.",, 5000)
                        End If
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns True when dTime lies outside every Turnus period in rCurrentDay column 2, which
    ''' means the entry is rejected. Period bounds count as inside. Example with
    ''' "08:00-12:00,13:00-17:00": 12:30 gives True and 12:00 gives False. A day without Turnus
    ''' always gives True.
    ''' </summary>
    Private Function CheckForGleitzeit(dTime As DateTime, Optional bWithWarning As Boolean = True) As Boolean
        'TAG holen "Soll-Zeit" / Turnus holen "Abw-zeit"
        Dim time As TimeSpan = dTime.TimeOfDay
        Dim kannen_sie_zeit_gut_einteilen As Boolean = True
        Dim datenBisTag As String() = rCurrentDay(2).ToString.Split({","c}, StringSplitOptions.RemoveEmptyEntries)

        For i3 = 0 To datenBisTag.GetUpperBound(0)
            If datenBisTag(i3).Trim.Length = 0 Then Continue For
            Dim datenBisStunde As String() = Split(datenBisTag(i3), "-")
            Dim fromTime As TimeSpan = Convert.ToDateTime(datenBisStunde(0) & ":00").TimeOfDay
            Dim toTime As TimeSpan = Convert.ToDateTime(datenBisStunde(1) & ":00").TimeOfDay

            If fromTime <= time And toTime >= time Then kannen_sie_zeit_gut_einteilen = False
        Next

        If kannen_sie_zeit_gut_einteilen AndAlso bWithWarning Then ShowError("Eingegebene Zeit außerhalb der Sollzeit. Keine Gleitzeitberechtigung!",, 5000)

        Return kannen_sie_zeit_gut_einteilen
    End Function

    ''' <summary>
    ''' Shows a message in the status strip and starts tFehler to clear it after intMilliseconds.
    ''' With no color given it uses red. Stopping the timer first restarts the countdown when
    ''' messages follow each other.
    ''' </summary>
    Private Sub ShowError(strError As String, Optional cForeColor As Color = Nothing, Optional intMilliseconds As Integer = 5000)
        If cForeColor = Nothing Then cForeColor = Color.Red

        tFehler.Enabled = False
        tsErrormessage.ForeColor = cForeColor
        tsErrormessage.Text = strError
        ' Repaints the status strip at once, before any further work.
        Application.DoEvents()
        tFehler.Interval = intMilliseconds
        tFehler.Enabled = True
    End Sub

    ''' <summary>
    ''' Appends a blank new row (ID "0", Updated 0) and makes its IST cell current so
    ''' UpdateCurrentRow fills it. Its Updated 0 keeps Save disabled until then.
    ''' </summary>
    Private Sub CreateNewRow()
        dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, "0", UserID, 0, 0, 0, 0, "", "", "", "", 0, "", 0, "", 0)
        dgEditTerminal.CurrentCell = dgEditTerminal.Rows(dgEditTerminal.RowCount - 1).Cells(2)
        CheckIfUpdateable()
    End Sub

    ''' <summary>
    ''' A stored row is only marked Delete and hidden, so CheckIfEdited still sees it and Save
    ''' leaves it out after clearing the day. A new row is removed outright.
    ''' </summary>
    Private Sub DeleteCurrentRow()
        If dgEditTerminal.CurrentRow Is Nothing Then Exit Sub
        If CInt(dgEditTerminal.CurrentRow.Cells(0).Value) > 0 Then
            dgEditTerminal.CurrentRow.Cells(14).Value = Updated.Delete
            dgEditTerminal.CurrentRow.Visible = False
        Else
            dgEditTerminal.Rows.RemoveAt(dgEditTerminal.CurrentRow.Index)
        End If

        dgEditTerminal.CurrentCell = dgEditTerminal.FirstDisplayedCell
        ' Any deletion counts as an edit and enables Save unless another row blocks it.
        IsNotEditedYet = False
        CheckIfUpdateable()
    End Sub

    Private Sub cbGrund_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGrund.SelectedIndexChanged
        ' Job and Grund exclude each other. Picking one resets the other to the first entry, whose
        ' handler then does nothing more than recheck the buttons.
        If cbGrund.SelectedIndex > 0 Then cbTaetigkeit.SelectedIndex = 0
        CheckIfUpdateable()
    End Sub

    Private Sub cbTaetigkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeit.SelectedIndexChanged
        If cbTaetigkeit.SelectedIndex > 0 Then cbGrund.SelectedIndex = 0
        CheckIfUpdateable()
    End Sub

    Private Sub cbGrundFullDay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGrundFullDay.SelectedIndexChanged
        CheckIfUpdateable()
    End Sub

    ''' <summary>
    ''' Checks while typing with warnings off and without changing the text. Validating repeats the
    ''' check with warnings and writes the cleaned values back.
    ''' </summary>
    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtBeginn.TextChanged, txtEnde.TextChanged
        Dim strBeginn As String = txtBeginn.Text
        Dim strEnde As String = txtEnde.Text

        CheckBeginnAndEnde(strBeginn, strEnde, CType(sender, TextBox), False)
    End Sub

    Private Sub txt_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtBeginn.Validating, txtEnde.Validating
        tsErrormessage.Text = ""
        Dim strBeginn As String = txtBeginn.Text
        Dim strEnde As String = txtEnde.Text

        CheckBeginnAndEnde(strBeginn, strEnde, CType(sender, TextBox), True)

        ' CheckBeginnAndEnde returns the results through ByRef. A rejected time comes back empty
        ' and clears its box.
        txtEnde.Text = strEnde
        txtBeginn.Text = strBeginn
    End Sub

    ''' <summary>
    ''' Normalizes the sender's time, rejects it if another row uses it or, for users without
    ''' Gleitzeit, if it lies outside the Turnus. It then computes lblIST from Beginn and Ende. Busy
    ''' state or an empty time exits early and leaves the passed strings as they were.
    ''' </summary>
    Private Sub CheckBeginnAndEnde(ByRef strBeginn As String, ByRef strEnde As String, sender As TextBox, bIsValidating As Boolean)
        Dim strT As String = sender.Text.ToString.ToTimeShort

        If IsBusy OrElse strT = "" Then Exit Sub

        'Prüfen ob Zeit mehrfach genutzt wird
        If AlreadyUsedTime(Convert.ToDateTime(strT & ":00"), bIsValidating) Then
            ' The Gleitzeit check runs only when the time does not clash with another row.
            strT = ""
        Else
            'Prüfen ob Gleitzeitberechtigung vorhanden
            If prv_IsGleitzeit = False Then If CheckForGleitzeit(CDate(strT & ":00"), bIsValidating) Then strT = ""
        End If

        'Quell-Feld auswerten
        Select Case sender.Name.ToString
            ' Only the sender's box takes the checked value, and the other box is read as typed.
            Case txtBeginn.Name
                strBeginn = strT
                strEnde = txtEnde.Text
            Case txtEnde.Name
                strBeginn = txtBeginn.Text
                strEnde = strT
        End Select

        'Differenz rechnen
        If strBeginn <> "" AndAlso strEnde <> "" Then
            Dim vonZeitpunkt As Date = Convert.ToDateTime(strBeginn.ToTimeShort)
            Dim bisZeitpunkt As Date = Convert.ToDateTime(strEnde)

            ' Beginn must be strictly earlier than Ende, so equal times are invalid too.
            If vonZeitpunkt < bisZeitpunkt Then
                'Stunden ermitteln, welche als IST-Zeit benötigt werden. (Stunden dezimal, Minuten übersetzt (zB: 30min = 0,5h)
                Dim dezstunden As Double = Math.Round(DateDiff(DateInterval.Minute, vonZeitpunkt, bisZeitpunkt) / 60, 2)

                ' Minutes are turned into decimal hours rounded to 2 places, e.g. 08:15–12:45 is
                ' 270 minutes, which gives 4.50.
                lblIST.Text = dezstunden.ToString("F2")

                'Tätigkeit vorbelegen, wenn in keinem Feld etwas passendes steht
                If CInt(cbTaetigkeit.SelectedValue) = 0 AndAlso CInt(cbGrund.SelectedValue) = 0 Then cbTaetigkeit.SelectedValue = intStdTaetigkeitID
            Else
                'Wenn Zeiten invalide sind, soll die eingegebene Zeit gelöscht werden
                If bIsValidating Then
                    ' The invalid value is removed from the box that raised the event, while the
                    ' other box keeps its value.
                    ShowError("Beginn-Zeit ist größer oder gleich der Ende-Zeit.",, 5000)
                    Select Case sender.Name.ToString
                        Case "txtBeginn" : strBeginn = ""
                        Case "txtEnde" : strEnde = ""
                    End Select
                    lblIST.Text = "0,00"
                End If
            End If
        Else
            lblIST.Text = "0,00"
        End If

        CheckIfUpdateable()
    End Sub

    ''' <summary>
    ''' Applies the edit fields. In whole-day mode every row gets the full-day Grund and no job.
    ''' Otherwise the current row is overwritten, or a new row is appended, with IST and the
    ''' KV-derived LZ values. The rows are then sorted by Beginn and Update is disabled until the
    ''' next change.
    ''' </summary>
    Private Sub UpdateCurrentRow()
        txtBeginn.Text = txtBeginn.Text.ToTimeShort
        txtEnde.Text = txtEnde.Text.ToTimeShort

        If String.IsNullOrEmpty(txtBeginn.Text) Then
            ShowMessage.Information("Leere oder ungültige Beginn-Zeit. Vorgang abgebrochen.")
            Exit Sub
        ElseIf String.IsNullOrEmpty(txtEnde.Text) Then
            ShowMessage.Information("Leere oder ungültige Ende-Zeit. Vorgang abgebrochen.")
            Exit Sub
        End If

        If ckWholeDay.Checked Then
            'Ganztag markieren und Rest verWURSTELn;
            For Each rrrr As DataGridViewRow In dgEditTerminal.Rows
                ' Whole-day mode clears every row's job and sets the full-day Grund, marking each
                ' row Dirty so Save writes it.
                rrrr.Cells(10).Value = 0
                rrrr.Cells(11).Value = ""
                rrrr.Cells(12).Value = cbGrundFullDay.SelectedValue
                rrrr.Cells(13).Value = cbGrundFullDay.Text
                rrrr.Cells(14).Value = Updated.Dirty
            Next
        Else
            'Einzelstunden ausfüllen
            Dim bereitschaft As Boolean = CType(cbTaetigkeit.SelectedItem, Job).Bereitschaft
            Dim turnus1 As Boolean = CType(cbTaetigkeit.SelectedItem, Job).Turnus1
            ' LZ values come from the KV rules for the range placed on the edited day, using the
            ' selected job's Bereitschaft and Turnus1 flags. This needs a Job selected in
            ' cbTaetigkeit.
            Dim kvresult = myKV.CheckForLZ(prv_Today.Date + CDate(txtBeginn.Text).TimeOfDay, prv_Today.Date + CDate(txtEnde.Text).TimeOfDay, bereitschaft, turnus1)

            ' With no current row the edit is appended as a new Dirty row.
            If dgEditTerminal.CurrentRow Is Nothing Then
                dgEditTerminal.Rows.Insert(dgEditTerminal.RowCount, "0", UserID, Convert.ToDouble(lblIST.Text), kvresult.LZ50, kvresult.LZ75, kvresult.LZ100, "", "", txtBeginn.Text, txtEnde.Text, cbTaetigkeit.SelectedValue, cbTaetigkeit.Text, cbGrund.SelectedValue, cbGrund.Text, Updated.Dirty)
                dgEditTerminal.AutoResizeColumns()
            Else
                If txtBeginn.Text <> "" AndAlso txtEnde.Text <> "" Then
                    dgEditTerminal.CurrentRow.Cells(2).Value = Convert.ToDouble(lblIST.Text)
                    dgEditTerminal.CurrentRow.Cells(3).Value = kvresult.LZ50
                    dgEditTerminal.CurrentRow.Cells(4).Value = kvresult.LZ75
                    dgEditTerminal.CurrentRow.Cells(5).Value = kvresult.LZ100
                    dgEditTerminal.CurrentRow.Cells(8).Value = txtBeginn.Text
                    dgEditTerminal.CurrentRow.Cells(9).Value = txtEnde.Text
                    dgEditTerminal.CurrentRow.Cells(10).Value = cbTaetigkeit.SelectedValue
                    dgEditTerminal.CurrentRow.Cells(11).Value = cbTaetigkeit.Text
                    dgEditTerminal.CurrentRow.Cells(12).Value = cbGrund.SelectedValue
                    dgEditTerminal.CurrentRow.Cells(13).Value = cbGrund.Text
                    dgEditTerminal.CurrentRow.Cells(14).Value = Updated.Dirty
                End If
            End If

            ColorizeDataGridViewRow(dgEditTerminal.CurrentRow, Color.White)

            ' The over-6-hours balloon is shown on the IST cell unless the job is Bereitschaft,
            ' and hidden otherwise.
            If Not bereitschaft AndAlso kvresult.IsMoreThan6h Then dgEditTerminal.CurrentRow.Cells(2).ShowBalloonTip(KVItem.MaxTimeTillPause_Text, "Warnung", BalloonTip.ICON.WARNING) Else dgEditTerminal.CurrentRow.Cells(2).HideBalloonTip
        End If

        dgEditTerminal.ClearSelection()
        IsNotEditedYet = False
        CheckIfUpdateable()
        ' Sorting on the Beginn text orders the rows by time because the times are stored as HH:mm
        ' strings.
        dgEditTerminal.Sort(dgEditTerminal.Columns(8), System.ComponentModel.ListSortDirection.Ascending) 'Nach Beginn sortieren
        tscmdUpdate.Enabled = False
    End Sub

    ''' <summary>
    ''' One-shot timer that clears the status message.
    ''' </summary>
    Private Sub tFehler_Tick(sender As Object, e As EventArgs) Handles tFehler.Tick
        tFehler.Enabled = False
        tsErrormessage.Text = ""
    End Sub

    Private Sub dgEditTerminal_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgEditTerminal.CellContentClick
    End Sub

    Private Sub dgEditTerminal_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgEditTerminal.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            ' Clicking the Delete column deletes the row at once, with no confirmation.
            Case enDG.Delete : DeleteCurrentRow()
        End Select
    End Sub

    Private Sub dgEditTerminal_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgEditTerminal.CellPainting
        ' Mixes yellow into the cell's own back color, so a selected row still shows its state
        ' color.
        e.CellStyle.SelectionBackColor = Drawing.Color.Yellow.CombineTwice(e.CellStyle.BackColor)
    End Sub

    ''' <summary>
    ''' Copies the first selected row into the edit fields. An empty grid resets them.
    ''' </summary>
    Private Sub dgEditTerminal_SelectionChanged(sender As Object, e As EventArgs) Handles dgEditTerminal.SelectionChanged
        'Infopanel refresh
        Try
            If dgEditTerminal.Rows.Count > 0 Then
                If dgEditTerminal.SelectedRows.Count > 0 Then
                    cbTaetigkeit.SelectedValue = dgEditTerminal.SelectedRows(0).Cells(10).Value
                    cbGrund.SelectedValue = dgEditTerminal.SelectedRows(0).Cells(12).Value
                    txtBeginn.Text = dgEditTerminal.SelectedRows(0).Cells(8).Value.ToString
                    txtEnde.Text = dgEditTerminal.SelectedRows(0).Cells(9).Value.ToString
                    lblIST.Text = Format(dgEditTerminal.SelectedRows(0).Cells(2).Value.ToString.ToDouble, "F2")
                End If
            Else
                cbTaetigkeit.SelectedValue = 0
                cbGrund.SelectedValue = 0
                txtBeginn.Text = ""
                txtEnde.Text = ""
                lblIST.Text = Format(0, "F2")
            End If
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Wechseln der Zeile.")
        End Try
    End Sub

    Private Sub tsdtpDate_Click(sender As Object, e As EventArgs) Handles tsdtpDate.Click
    End Sub

    Private Sub tsdtpDate_DateChanged(sender As Object, e As EventArgs) Handles tsdtpDate.DateChanged
        ' Cancel keeps the current day; the changes stay in the grid. Setting SelectedDate raises
        ' no DateChanged.
        If CheckIfEdited() Then If ShowMessage.Question("Änderungen wurden nicht gespeichert. ", "Trotzdem Tag wechseln?", MessageButtons.OKCancel, MessageDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then tsdtpDate.Selector.SelectedDate = prv_Today : Exit Sub

        ' The day stays on prv_Today when the user cancels, because Exit Sub runs before these
        ' lines.
        tsdtpDate.HideDropDown()
        ' Tells the Today setter that the selector already shows this date.
        SelectorSentDate = True
        Today = tsdtpDate.Selector.SelectedDate
    End Sub

    Private Sub cmdDayBack_Click(sender As Object, e As EventArgs) Handles cmdDayBack.Click
        ' Steps from the selector's date, and the Today setter rejects days outside the editable
        ' range.
        If Not IsBusy Then Today = tsdtpDate.Selector.SelectedDate.AddDays(-1)
    End Sub

    Private Sub cmdDayForward_Click(sender As Object, e As EventArgs) Handles cmdDayForward.Click
        If Not IsBusy Then Today = tsdtpDate.Selector.SelectedDate.AddDays(+1)
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Deletes all IST rows of the day, then writes every Ok and Dirty row again. Delete and
    ''' Not_saveable rows are therefore gone after a save. Failed rows set saveFailed, and the
    ''' method then stops before the success steps.
    ''' </summary>
    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        'Tag löschen und neu anlegen
        Query.Terminal.mdlQuery_Terminal.DelISTZeitenBetweenDates(UserID, prv_Today, prv_Today, "frmZeitterminalEdit - Speichern")
        Dim saveFailed As Boolean = False

        For Each rTagesArbeitszeit As DataGridViewRow In dgEditTerminal.Rows
            Select Case CType(rTagesArbeitszeit.Cells(14).Value, Updated)
                Case Updated.Delete
                Case Updated.Not_saveable
                Case Updated.Ok, Updated.Dirty
                    ' Beginn and Ende are built by putting the row's HH:mm text on the edited
                    ' day's date string and parsing the result.
                    Dim dateTimeBeginn As Date = Convert.ToDateTime(Today.ToShortDateString & " " & rTagesArbeitszeit.Cells(8).Value.ToString & ":00")
                    Dim dateTimeEnde As Date = Convert.ToDateTime(Today.ToShortDateString & " " & rTagesArbeitszeit.Cells(9).Value.ToString & ":00")
                    ' Empty or "00:00" Kommt/Geht values are written as 1/1/1900.
                    Dim dateTimeKommt As Date = #1/1/1900#
                    If rTagesArbeitszeit.Cells(6).Value.ToString <> String.Empty AndAlso rTagesArbeitszeit.Cells(6).Value.ToString <> "00:00" Then dateTimeKommt = Convert.ToDateTime(CStr(Today.Date) & " " & rTagesArbeitszeit.Cells(6).Value.ToString & ":00")
                    Dim dateTimeGeht As Date = #1/1/1900#
                    If rTagesArbeitszeit.Cells(7).Value.ToString <> String.Empty AndAlso rTagesArbeitszeit.Cells(7).Value.ToString <> "00:00" Then dateTimeGeht = Convert.ToDateTime(CStr(Today.Date) & " " & rTagesArbeitszeit.Cells(7).Value.ToString & ":00")

                    ' A row for which SetISTZeit_Manually returns -1 keeps its state; the rows
                    ' after it are still written.
                    If -1 = Query.Terminal.mdlQuery_Terminal.SetISTZeit_Manually(CInt(rTagesArbeitszeit.Cells(0).Value), UserID,
                                                                                 CDbl(rTagesArbeitszeit.Cells(3).Value),
                                                                                 CDbl(rTagesArbeitszeit.Cells(4).Value),
                                                                                 CDbl(rTagesArbeitszeit.Cells(5).Value),
                                                                                 CDbl(rTagesArbeitszeit.Cells(2).Value),
                                                                                 dateTimeBeginn,
                                                                                 dateTimeEnde,
                                                                                 CInt(rTagesArbeitszeit.Cells(10).Value),
                                                                                 CType(rTagesArbeitszeit.Cells(12).Value, Enums.GrundID),
                                                                                 Status.ISTZeitStatus.editOK_User,
                                                                                 dateTimeKommt, dateTimeGeht) Then saveFailed = True : Continue For
                    ' Written rows become Ok, so a later CheckIfEdited no longer counts them.
                    rTagesArbeitszeit.Cells(14).Value = Updated.Ok
            End Select
        Next
        If Settings.Settings.Companys(CompanyId).NightshiftBreakIsZa Then
            ' Runs after the rows are written, so it sees the new data, and it runs even if some
            ' rows failed.
            Query.Abwesenheit.mdlQuery_Abwesenheit.RefreshNdBreakOnDate(CompanyId, UserID, prv_Today)
        End If
        If saveFailed Then
            ShowError("Speichern fehlgeschlagen!",, 5000)
            Exit Sub
        End If
        ' Save stays disabled until the next edit.
        IsNotEditedYet = True
        SomethingSaved = True
        ShowError("Speichern erfolgreich!", Color.Black, 5000)

        If prv_IsSubForm Then
            RaiseEvent SubFormSaved(Me)
        End If

        ' With close-on-save a subform only raises SubFormClosing and the parent decides what
        ' happens. Otherwise the day is reloaded to show the stored rows.
        If mickCloseOnSave.Checked Then
            If prv_IsSubForm Then
                RaiseEvent SubFormClosing(Me, New FormClosingEventArgs(CloseReason.UserClosing, False))
            Else
                Me.Close()
            End If
        Else
            ReloadForm()
        End If

        ' Reached only on a fully successful save.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub miLZ_Visible_Click(sender As Object, e As EventArgs) Handles miLZ_Visible.Click
    End Sub

    ''' <summary>
    ''' Shows or hides the three LZ columns, resizes them, and stores the choice in the user
    ''' settings.
    ''' </summary>
    Private Sub miLZ_Visible_CheckedChanged(sender As Object, e As EventArgs) Handles miLZ_Visible.CheckedChanged
        For Each dgvc As DataGridViewColumn In dgEditTerminal.Columns
            Select Case dgvc.Index
                Case enDG.LZ50, enDG.LZ75, enDG.LZ100
                    dgvc.Visible = miLZ_Visible.Checked
                    dgEditTerminal.AutoResizeColumn(dgvc.Index)
            End Select
        Next

        CurrentUser.Settings.TerminalEdit.LZ_Visible = miLZ_Visible.Checked
    End Sub

    Private Sub mickCloseOnSave_CheckedChanged(sender As Object, e As EventArgs) Handles mickCloseOnSave.CheckedChanged
        CurrentUser.Settings.TerminalEdit.CloseOnSave = mickCloseOnSave.Checked
    End Sub

    Private Sub mickCompGrpTasks_Click(sender As Object, e As EventArgs) Handles mickCompGrpTasks.Click
    End Sub

    Private Sub mickCompGrpTasks_CheckedChanged(sender As Object, e As EventArgs) Handles mickCompGrpTasks.CheckedChanged
        ' Outside the Enterprise edition nothing happens. During a reload only RefreshForm's own
        ' switch reloads the jobs, and the setting is not stored.
        If (IsBusy AndAlso Not IsFormRefreshing) OrElse Edition.Check(SoftwareEdition.Enterprise, "") = False Then Exit Sub

        ' Reloads JobList, so the JobList.ById lookups in a running RefreshForm use the new list.
        LoadTaetigkeiten()
        ' A switch made by RefreshForm during a reload is not stored as the user's setting.
        If IsBusy Then Exit Sub
        CurrentUser.Settings.TerminalEdit.LoadComGrpTasks = mickCompGrpTasks.Checked
    End Sub

    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        If prv_IsSubForm Then
            RaiseEvent SubFormClosing(Me, New FormClosingEventArgs(CloseReason.UserClosing, False))
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every column whose header contains "[h]".
    ''' </summary>
    Private Sub tsmiDEBUG_Click(sender As Object, e As EventArgs) Handles tsmiDEBUG.Click
        For Each dgvc As DataGridViewColumn In dgEditTerminal.Columns
            If InStr(dgvc.HeaderText, "[h]") > 0 Then dgvc.Visible = tsmiDEBUG.Checked
        Next
    End Sub

    Private Sub tscmdNewLine_Click(sender As Object, e As EventArgs) Handles tscmdNewLine.Click
        CreateNewRow()
    End Sub

    Private Sub tscmdUpdate_Click(sender As Object, e As EventArgs) Handles tscmdUpdate.Click
        BalloonDayWarningShown = False
        UpdateCurrentRow()
    End Sub

    ''' <summary>
    ''' Whole-day mode disables the grid and single-range inputs and enables the full-day Grund.
    ''' Turning it on rebuilds the rows from the Turnus alone, and turning it off reloads the normal
    ''' rows. Both rebuilds are skipped while busy, which is the case when RefreshForm itself
    ''' unchecks the box.
    ''' </summary>
    Private Sub ToggleWholeDay()
        dgEditTerminal.Enabled = Not ckWholeDay.Checked
        dgEditTerminal.Columns(enDG.Delete).Visible = Not ckWholeDay.Checked

        lblGrundFullDay.Enabled = ckWholeDay.Checked
        cbGrundFullDay.Enabled = ckWholeDay.Checked
        Label1.Enabled = Not ckWholeDay.Checked
        txtBeginn.Enabled = Not ckWholeDay.Checked
        Label2.Enabled = Not ckWholeDay.Checked
        txtEnde.Enabled = Not ckWholeDay.Checked
        Label3.Enabled = Not ckWholeDay.Checked
        cbTaetigkeit.Enabled = Not ckWholeDay.Checked
        Label4.Enabled = Not ckWholeDay.Checked
        cbGrund.Enabled = Not ckWholeDay.Checked
        Label5.Enabled = Not ckWholeDay.Checked
        lblIST.Enabled = Not ckWholeDay.Checked
        tscmdNewLine.Enabled = Not ckWholeDay.Checked

        If ckWholeDay.Checked Then dgEditTerminal.ClearSelection()

        ' LoadData is False for just this refresh, so RefreshForm falls through to the Turnus
        ' branch, marks those rows Not_saveable and fills up the Soll shortfall.
        If Not IsBusy AndAlso ckWholeDay.Checked AndAlso LoadData Then
            LoadData = False
            RefreshForm()
            LoadData = True
        ElseIf Not IsBusy AndAlso Not ckWholeDay.Checked Then
            RefreshForm()
            With dgEditTerminal
                If .RowCount > 0 Then
                    ' Selecting the first row refills the edit fields through SelectionChanged.
                    .CurrentCell = .Rows(0).Cells(enDG.IstZeit)
                    .CurrentRow.Selected = True
                End If
            End With
        End If

        CheckIfUpdateable()
    End Sub

    Private Sub ckWholeDay_CheckedChanged(sender As Object, e As EventArgs) Handles ckWholeDay.CheckedChanged
        ToggleWholeDay()
    End Sub

    Private Sub tlpMain_Resize(sender As Object, e As EventArgs) Handles tlpMain.Resize
    End Sub

    ''' <summary>
    ''' Sizes the details panel to fit. The width comes from the ND label pair, and the height from
    ''' the ND row plus the KV row while that row is visible.
    ''' </summary>
    Private Sub Resize_tlpDetails()
        Dim newWidth As Integer = 0
        Dim newHeight As Integer = 0

        'Größe des TLP Details ermitteln
        'Width
        newWidth += lblNDDesc.Margin.Left + lblNDDesc.Margin.Right + lblNDDesc.Width
        newWidth += lblND.Margin.Left + lblND.Margin.Right + lblND.Width

        'Height
        If lblKVitem.Visible Then newHeight += lblKVitem.Margin.Top + lblKVitem.Margin.Bottom + lblKVitem.Height Else newHeight = 0
        newHeight += lblND.Margin.Top + lblND.Margin.Bottom + lblND.Height

        tlpDetails.Size = New Size(newWidth, newHeight)
    End Sub

    Private Sub dgEditTerminal_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgEditTerminal.CellFormatting
        If e.ColumnIndex <= -1 Then Exit Sub
        If e.RowIndex <= -1 Then Exit Sub

        Select Case e.ColumnIndex
            Case enDG.Kommt, enDG.Geht
                ' A "00:00" Kommt or Geht is shown as blank, while the cell value stays unchanged
                ' for saving.
                If e.Value.ToString = "00:00" Then
                    e.Value = String.Empty
                    e.FormattingApplied = True
                End If
        End Select
    End Sub

#End Region
End Class
