' Edits one employee's deviations from planned working time, either for a single day or as a
' repeating series between two dates at a fixed day interval, with each time span held as a row of
' dgTurnusAbw. Load prepares the lookups, and Shown calls ReloadForm, which fills the grid for the
' chosen mode and sets status, comment and read-only state. Edits flow through CellEndEdit, which
' derives hours and LZ values per row, and CalcSum, which totals the day and sets SomethingToSave
' for CheckIfSaveable. IsBusy is the shared gate: while it is true, most change handlers return
' early. Saving rewrites the day's rows or the series lines, and RefreshDataAfterConfirm can then
' book actual times.
Imports Base.Extensions
Imports Chronos.Enums
Imports Base
Imports Chronos.Query.Mitarbeiter
Imports Chronos.Query.Turnus
Imports Chronos.Query.Abwesenheit
Imports Chronos.Query.Deviation_Rep
Imports Chronos.Deviations
Imports Chronos.Query.Terminal
Imports Chronos.Extensions

''' <summary>
''' The constructor argument decides how a successful save ends. With True it only sets
''' DialogResult.OK, and with False the form closes only when the close-on-save menu option is
''' checked.
''' </summary>
Public Class frmSollOhneTurnusEdit

#Region "Constant and Structures"

    ''' <summary>
    ''' Column positions of dgTurnusAbw. Cells are reached both through these values and through raw
    ''' indexes 1 and 5 to 10, and Rows.Add fills string arrays by position, so the member order
    ''' must match the grid's column order. Its 12 names also size the row arrays built by the
    ''' template and split commands.
    ''' </summary>
    Enum enDG
        ID = 0
        SollArbeitszeit = 1
        LZ50 = 2
        LZ75 = 3
        LZ100 = 4
        Beginn = 5
        Ende = 6
        TaetigkeitID = 7
        Taetigkeit = 8
        GrundID = 9
        GrundName = 10
        DeleteButton = 11
    End Enum
    ''' <summary>
    ''' cbAppearance holds these integer values, and every handler casts SelectedValue back to this
    ''' enum to choose between the single-day and the repeating layout and logic.
    ''' </summary>
    Enum AppearanceMode
        <ComponentModel.Description("Einmalig")> Once = 1
        <ComponentModel.Description("Wiederholen")> Repeating = 2
    End Enum

#End Region


#Region "Variables and Properties"

    ''' <summary>
    ''' Reasons keyed by GrundID, used by CalcSum to read Ist_IstZeit. The Load handler replaces the
    ''' cache with a fresh dictionary for the current company.
    ''' </summary>
    Private prv_IstGrundList As Dictionary(Of GrundID, IstGrund)
    ''' <summary>
    ''' Loads on first access, except in the designer, where it returns whatever is already cached.
    ''' </summary>
    Private ReadOnly Property IstGrundList As Dictionary(Of GrundID, IstGrund)

        Get
            If Not Me.DesignMode Then
                If prv_IstGrundList Is Nothing Then prv_IstGrundList = GetIstGruendeAsDictionary(Me.CompanyId)
            End If
            Return prv_IstGrundList
        End Get
    End Property

    ''' <summary>
    ''' Filled only as a side effect of LoadTaetigkeiten, which also fills cbTaetigkeit.
    ''' </summary>
    Private prv_JobList As JobCollection
    ''' <summary>
    ''' If LoadTaetigkeiten fails, it shows the error and prv_JobList stays Nothing, so callers of
    ''' ById would then fail on a Nothing collection.
    ''' </summary>
    Private ReadOnly Property JobList As JobCollection

        Get
            If Not Me.DesignMode Then
                If prv_JobList Is Nothing Then Call LoadTaetigkeiten()
            End If
            Return prv_JobList
        End Get
    End Property
    ''' <summary>
    ''' dtGrund is the reason table returned while filling cbGrund. dtSoll holds the planned times
    ''' of the selected day, read by lblSoll and the template command. dtDeviation_Rep holds the
    ''' loaded series.
    ''' </summary>
    Private dtGrund As New DataTable
    Private dtSoll As New DataTable
    Private dtDeviation_Rep As New DataTable
    ''' <summary>
    ''' Job that CellEndEdit inserts when a row gets both times but neither a job nor a reason. A
    ''' value of 0 turns this off.
    ''' </summary>
    Private StdTaetigekeitID As Integer = 0
    ''' <summary>
    ''' Y is the row and X the column of the cell last entered. The combo SelectedIndexChanged
    ''' handlers write into row pCBEdit.Y, so CellEnter must update it before it sets a combo's
    ''' value.
    ''' </summary>
    Private pCBEdit As New Point


    ''' <summary>
    ''' Starts True so that handlers fired during construction and loading do nothing until Load
    ''' sets it to False.
    ''' </summary>
    Private prv_IsBusy As Boolean = True

    ''' <summary>
    ''' While busy, every editing control is disabled. When not busy, the options menu and date
    ''' picker come back, but editing controls come back only if the form is not ReadOnly. The
    ''' setter also refreshes the save button and attaches or removes the busy animation.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            Dim enabled = Not value AndAlso Not Me.ReadOnly
            miOptions.Enabled = Not value
            dtpDate.Enabled = Not value
            tscmdTurnusTemplate.Enabled = enabled
            tscmdSplitJobs.Enabled = enabled
            dtpBegin.Enabled = enabled
            dtpEnd.Enabled = enabled
            dgTurnusAbw.Enabled = enabled
            cbKomSichtbarkeit.Enabled = enabled
            txtKommentar.Enabled = enabled
            Call CheckIfSaveable()
            If value Then
                AnimationControls.AttachTo(Me)
            Else
                AnimationControls.RemoveFrom(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set after a successful save, so the caller can tell after the dialog closes whether data
    ''' changed.
    ''' </summary>
    Public SomethingSaved As Boolean = False
    Private ReadOnly prv_ForceCloseOnOK As Boolean = False

    ''' <summary>
    ''' Reloaded for the company in ReloadForm, which also sets its KVID. CheckForLZ on it turns a
    ''' begin and end time into the LZ50, LZ75 and LZ100 values of a row.
    ''' </summary>
    Private ReadOnly myKV As New KVItem

    ''' <summary>
    ''' Defaults to the logged-in user until a caller assigns another employee.
    ''' </summary>
    Private prv_UserId As Integer = CurrentUser.UserID
    Public Property UserId As Integer
        Get
            Return prv_UserId
        End Get
        Set(value As Integer)
            ' Assigning the employee also recomputes HasRightConfirm from the confirm or edit
            ' right for that employee, which shows and checks the auto-confirm box.
            prv_UserId = value
            tslblUsername.ToolTipText = "Mitarbeiter-Nr: " & prv_UserId.ToString
            Me.HasRightConfirm = CurrentUser.Rights.HasRightForUser(Rights.Deviation.Confirm, prv_UserId) OrElse
                CurrentUser.Rights.HasRightForUser(Rights.Deviation.Edit, prv_UserId)
        End Set
    End Property
    ''' <summary>
    ''' True with the deviation edit right, the absence edit right, or when the logged-in user is
    ''' editing their own times.
    ''' </summary>
    Public ReadOnly Property HasRightEdit As Boolean
        Get
            Return CurrentUser.Rights.HasRightForUser(Rights.Deviation.Edit, prv_UserId) OrElse
                    CurrentUser.Rights.HasRightForUser(Rights.Absence.Edit, prv_UserId) OrElse
                    CurrentUser.UserID = Me.UserId
        End Get
    End Property

    Private prv_HasRightConfirn As Boolean = False
    ''' <summary>
    ''' The setter both checks and shows ckAutoConfirm, so users with the right save as confirmed by
    ''' default unless they clear the box.
    ''' </summary>
    Public Property HasRightConfirm As Boolean
        Get
            Return prv_HasRightConfirn
        End Get
        Set(value As Boolean)
            prv_HasRightConfirn = value
            ckAutoConfirm.Checked = value
            ckAutoConfirm.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' True for every state except new, created and rejected. ReloadForm combines it with the
    ''' rights to decide ReadOnly. For example, an already confirmed entry opened by a user without
    ''' the confirm right becomes read-only.
    ''' </summary>
    ReadOnly Property NeedsConfirm As Boolean
        Get
            Return prv_Sts <> DeviationState.Neu AndAlso
               prv_Sts <> DeviationState.Erstellt AndAlso
               prv_Sts <> DeviationState.ChefAbgelehnt
        End Get

    End Property
    Private prv_ReadOnly As Boolean
    ''' <summary>
    ''' The setter only hides the toolbar commands, the new-row line, the row headers and the delete
    ''' column. Enabling is left to the IsBusy setter, which reads this flag, so ReadOnly must be
    ''' set before IsBusy turns False, as ReloadForm does in its Finally block.
    ''' </summary>
    Public Property [ReadOnly] As Boolean
        Get
            Return prv_ReadOnly
        End Get
        Set(value As Boolean)
            prv_ReadOnly = value
            tscmdTurnusTemplate.Available = Not value
            tscmdSplitJobs.Available = Not value
            dgTurnusAbw.AllowUserToAddRows = Not value
            dgTurnusAbw.RowHeadersVisible = Not value
            cDel.Visible = Not value
            If value Then dgTurnusAbw.ClearSelection()
        End Set
    End Property

    Private prv_TurAbw_RepID As Integer = 0
    ''' <summary>
    ''' Assigning any value, even 0, switches cbAppearance to Repeating and with it the layout. Data
    ''' is loaded only by a later ReloadForm, and only when the ID is positive.
    ''' </summary>
    Public Property _TurAbw_RepID As Integer
        Get
            Return prv_TurAbw_RepID
        End Get
        Set(value As Integer)
            prv_TurAbw_RepID = value
            Dim eMode As AppearanceMode = AppearanceMode.Repeating
            cbAppearance.SelectedValue = CInt(eMode)
        End Set
    End Property

    Private prv_Username As String
    Public Property Username As String
        Get
            Return Me.prv_Username
        End Get
        Set(value As String)
            Me.prv_Username = value
            tslblUsername.Text = Me.prv_Username
        End Set
    End Property

    Private prv_CompanyId As Integer = CurrentUser.CompanyID

    Public Property CompanyId As Integer
        Get
            Return prv_CompanyId
        End Get
        Set(value As Integer)
            prv_CompanyId = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor replaces this with the date part of dtpDate.
    ''' </summary>
    Private prv_CurrentDate As Date = #1/1/1900#
    ''' <summary>
    ''' Pushes the date into all three pickers but does not reload, so callers must call ReloadForm
    ''' afterwards.
    ''' </summary>
    Public Property _CurrentDate As Date
        Get
            Return prv_CurrentDate
        End Get
        Set(value As Date)
            prv_CurrentDate = value
            dtpDate.Value = value
            dtpBegin.Value = value
            dtpEnd.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Status of the loaded deviation. ReloadForm sets it from the stored row, and cmdSpeichern
    ''' sets it to created or confirmed before writing. NeedsConfirm and RefreshDataAfterConfirm
    ''' read it.
    ''' </summary>
    Private prv_Sts As Deviations.DeviationState = DeviationState.Erstellt

    ''' <summary>
    ''' Set only by CalcSum, true when any row has a job or reason, and cleared after saving.
    ''' CheckIfSaveable requires it.
    ''' </summary>
    Private SomethingToSave As Boolean

    Private Sub frmSollOhneTurnusEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

#End Region


#Region "Initialisation"

    ''' <summary>
    ''' The menu checks are restored from the user settings while IsBusy is still True, so the
    ''' handlers that write settings back skip the write. miLZ_Visible's handler has no such guard,
    ''' so if restoring changes its state it immediately resizes the form and toggles the LZ
    ''' columns.
    ''' </summary>
    Public Sub New(ForceCloseOnOK As Boolean)
        InitializeComponent()
        prv_ForceCloseOnOK = ForceCloseOnOK

        Me.miLZ_Visible.Checked = CurrentUser.Settings.TurAbwEdit.LZ_Visible
        Me.mickCloseOnSave.Checked = CurrentUser.Settings.TurAbwEdit.CloseOnSave
        Me.mickCompGrpTasks.Checked = CurrentUser.Settings.TurAbwEdit.LoadComGrpTasks

        ' Only the date part is kept, because the save and load queries take whole days.
        prv_CurrentDate = dtpDate.Value.Date
        ' The appearance combo is filled here. Its selection decides which layout
        ' cbAppearance_SelectedIndexChanged applies and which branch ReloadForm takes.
        Call FillCB.Enum(cbAppearance, ToDataTable(AppearanceMode.Once), False)
        cbKomSichtbarkeit.SelectedValue = 0
        Call FillCB.Enum(cbKomSichtbarkeit, ToDataTable(CommentVisibilityTypes.Private), False)

        ' Fills the 20 by 20 bitmap with transparent pixels. CellFormatting shows it in the delete
        ' column of the new row, so no delete icon appears there.
        Using g = Graphics.FromImage(transparentImage)
            g.FillRectangle(Brushes.Transparent, 0, 0, 20, 20)
        End Using
    End Sub

#Region "KeyDown Event"

    ''' <summary>
    ''' Escape closes the form, F2 runs the template command and F3 runs the split command.
    ''' </summary>
    Private Sub frmSollOhneTurnusEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.F2
                Call tscmdTurnusTemplate.PerformClick()
            Case Keys.F3
                Call tscmdSplitJobs.PerformClick()
        End Select
    End Sub

#End Region
    ''' <summary>
    ''' Enter or Tab is consumed and moves to the next grid cell when focus is in the grid, in one
    ''' of the two overlay combos, or in a grid text editing control. Any other key returns False,
    ''' so normal processing continues.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        '//FocusNextCell after enter key is pressed on datagridview
        If keyData = Keys.Enter Or keyData = Keys.Tab Then

            ' Controls are matched by name, so renaming cbGrund, cbTaetigkeit or dgTurnusAbw keeps
            ' this working only because their Name properties are read here.
            Dim name As String = Me.ActiveControl.Name
            Select Case name
                Case Is = cbGrund.Name,
                        cbTaetigkeit.Name,
                        dgTurnusAbw.Name
                    Call dgTurnusAbw_FocusNextCell()
                    Return True
                Case Else
                    If TypeOf Me.ActiveControl Is DataGridViewTextBoxEditingControl Then
                        Call dgTurnusAbw_FocusNextCell()
                        Return True
                    End If
            End Select
        Else
            Dim aName As String = Me.ActiveControl.Name
            Return False
        End If
        Return False
    End Function
    ''' <summary>
    ''' Steps one cell at a time up to the delete column. Refocusing the grid matters because the
    ''' move may start in an overlay combo that holds focus.
    ''' </summary>
    Private Sub dgTurnusAbw_FocusNextCell()
        Call FocusNextCell(dgTurnusAbw, 1, enDG.DeleteButton) '//go to next cell from left to right
        Call dgTurnusAbw.Focus()                           '//keep focus on dgTurnusAbw
    End Sub

#Region "Form Load Events"

    ''' <summary>
    ''' Runs once before the form is shown. It prepares the lookups, and the grid data itself is
    ''' loaded by ReloadForm from the Shown handler.
    ''' </summary>
    Private Sub frmSollOhneTurnusEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblHeaderColor.BackColor = ColorTable.Background.Form_Light
        lblHeaderText.BackColor = ColorTable.Background.Form_Light
        picHeaderImg.BackColor = ColorTable.Background.Form_Light
        tlpHeader.BackColor = ColorTable.Background.Form_Light

        tsHeader.Renderer = New ToolstripW10Renderer

        ' Without this, binding the query tables would append their columns to the grid and break
        ' the enDG positions.
        dgTurnusAbw.AutoGenerateColumns = False

        Try
            ' Default job for the employee, used when a timed row has neither job nor reason.
            StdTaetigekeitID = GetStdTaetigkeitID(prv_UserId)

            Call LoadTaetigkeiten()

            ' FillCB.ISTGrund fills the overlay combo and returns the reason table.
            dtGrund = FillCB.ISTGrund(cbGrund, prv_CompanyId, True, False, False)
            prv_IstGrundList = GetIstGruendeAsDictionary(Me.CompanyId)
            ' The date preview tooltip is only needed in repeating mode.
            If DirectCast(cbAppearance.SelectedValue, AppearanceMode) = AppearanceMode.Repeating Then
                Call RefreshIntervallList()
            End If
            ' Releases the controls, since IsBusy has been True since construction.
            IsBusy = False

        Catch ex As Exception
            ' Errors are swallowed only when the form was disposed during loading. Otherwise they
            ' are rethrown.
            If Not Me.IsDisposed Then Throw
            'if disposed then do nothing
        End Try
    End Sub

    Private Sub frmSollOhneTurnusEdit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the data load in ReloadForm blocks the UI thread.
        Me.Refresh()
        Call ReloadForm()
    End Sub
    ''' <summary>
    ''' The company-group menu option chooses the job source. Both FillCB calls fill cbTaetigkeit
    ''' and return the collection. RefreshJobNames then rewrites the job names already in the grid
    ''' from the new list.
    ''' </summary>
    Private Sub LoadTaetigkeiten()
        Try
            prv_JobList = If(mickCompGrpTasks.Checked,
                            FillCB.Taetigkeit_CompanyGroup(cbTaetigkeit, prv_CompanyId, True),
                            FillCB.Taetigkeit(cbTaetigkeit, prv_CompanyId, True)
                           )
            Call RefreshJobNames()
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Tätigkeiten konnten nicht geladen werden.")
        End Try
    End Sub

#End Region


#Region "Form Functions"

    ''' <summary>
    ''' In single-day mode it loads the KV, the planned times of the day for lblSoll and the
    ''' template, and the stored deviation rows. In repeating mode it loads the series when an ID is
    ''' set. It then decides ReadOnly, and the Finally block always ends the busy state.
    ''' </summary>
    Public Sub ReloadForm()
        Try
            IsBusy = True
            Select Case CType(cbAppearance.SelectedValue, AppearanceMode)
                Case AppearanceMode.Once
                    myKV.Reload(prv_CompanyId)
                    ' Columns read from this table are 0 for the KV ID, 5 for hours, 7 and 8 for
                    ' begin and end, and 9 for the job ID.
                    dtSoll = GetSollZeiten_OnDate(prv_UserId, prv_CurrentDate)
                    lblSoll.Text = "Tagessoll: "
                    If dtSoll.Rows.Count > 0 Then
                        myKV.KVID = DirectCast(dtSoll.Rows(0).Item(0), Integer)
                        For Each SollRow As DataRow In dtSoll.Rows
                            ' Two planned spans of 08:00-12:00 and 13:00-17:00 build "Tagessoll:
                            ' 08:00 - 12:00, 13:00 - 17:00, ", and the next line cuts the trailing
                            ' comma and space.
                            lblSoll.Text += Convert.ToDateTime(SollRow.Item(7).ToString).ToShortTimeString + " - " + Convert.ToDateTime(SollRow.Item(8).ToString).ToShortTimeString + ", "
                        Next
                        lblSoll.Text = Mid(lblSoll.Text, 1, lblSoll.Text.Length - 2)
                    Else
                        ' Without planned times the KV is looked up for the date directly.
                        myKV.KVID = GetKV_OnDate(prv_UserId, prv_CurrentDate)
                        lblSoll.Text += "kein Turnus"
                    End If
                    ' The KV labels are shown only when a KV was found, which means a positive ID.
                    lblKV.Visible = (myKV.KVID > 0)
                    lblKVItem.Visible = (myKV.KVID > 0)
                    lblKVItem.Text = myKV.Name


                    ' Columns read from this table are 8 for the day sum, 10 for the job ID, 14
                    ' for the comment, 15 for comment visibility and 16 for the status. The
                    ' day-level values come from the first row.
                    Dim tData As DataTable = GetSollOhneTurnus_OnDate(prv_UserId, prv_CurrentDate)
                    'Check if other company group task needs to be loaded
                    For Each r As DataRow In tData.Rows
                        ' A returned job with Id 0 means the stored job is not in the current
                        ' list. The whole company-group list is then loaded once, and the loop
                        ' ends.
                        Dim j As Job = JobList.ById(DirectCast(r.Item(10), Integer))
                        If j.Id = 0 Then
                            ' The CheckedChanged handler does nothing while busy, so the list is
                            ' loaded explicitly. The setting is not stored here.
                            mickCompGrpTasks.Checked = True
                            Call LoadTaetigkeiten()
                            Exit For
                        End If
                    Next
                    If mickCompGrpTasks.Checked Then Call RefreshJobNames()

                    dgTurnusAbw.DataSource = tData

                    If tData.Rows.Count > 0 Then
                        txtSollSumTag.Text = Convert.ToDouble(tData.Rows(0).Item(8)).ToString("F2")
                        txtKommentar.Text = tData.Rows(0).Item(14).ToString
                        ' The stored integer status is cast straight to DeviationState.
                        prv_Sts = DirectCast(tData.Rows(0).Item(16), DeviationState)
                        txtStatus.Text = prv_Sts.GetEnumDescription
                        dtpDate.Value = prv_CurrentDate
                        cbKomSichtbarkeit.SelectedValue = DirectCast(tData.Rows(0).Item(15), CommentVisibilityTypes)
                        ' Once stored rows exist, the mode can no longer be switched.
                        cbAppearance.Enabled = False
                    Else
                        ' With no stored rows the form starts as a new deviation. The grid is
                        ' still bound to the empty table so new rows can be entered.
                        txtSollSumTag.Text = "0,00"
                        txtKommentar.Text = ""
                        prv_Sts = DeviationState.Neu
                        txtStatus.Text = prv_Sts.GetEnumDescription
                    End If
                Case AppearanceMode.Repeating
                    ' A series ID of 0 in repeating mode loads nothing and leaves the grid as it
                    ' was.
                    If prv_TurAbw_RepID > 0 Then
                        dtDeviation_Rep = GetDeviation_Rep(prv_TurAbw_RepID)
                        If dtDeviation_Rep.HasRows Then
                            ' Series columns read are 1 and 2 for the date range, 12 for the
                            ' interval, 10 for the comment, 11 for comment visibility and 13 for
                            ' the status.
                            dtpBegin.Value = CDate(dtDeviation_Rep.Rows(0).Item(1)).Date
                            dtpEnd.Value = CDate(dtDeviation_Rep.Rows(0).Item(2)).Date
                            xnudIntervall.Value = DirectCast(dtDeviation_Rep.Rows(0).Item(12), Integer)
                            txtKommentar.Text = dtDeviation_Rep.Rows(0).Item(10).ToString
                            cbKomSichtbarkeit.SelectedValue = DirectCast(dtDeviation_Rep.Rows(0).Item(11), CommentVisibilityTypes)
                            prv_Sts = DirectCast(dtDeviation_Rep.Rows(0).Item(13), DeviationState)
                            txtStatus.Text = prv_Sts.GetEnumDescription
                            cbAppearance.Enabled = False
                        Else
                            dtpBegin.Value = Now.Date
                            dtpEnd.Value = Now.AddDays(1).Date
                            txtSollSumTag.Text = "0,00"
                            txtKommentar.Text = String.Empty
                            prv_Sts = Deviations.DeviationState.Neu
                            txtStatus.Text = prv_Sts.GetEnumDescription
                        End If
                        dgTurnusAbw.DataSource = dtDeviation_Rep
                        ' Recomputes SomethingToSave and the day total without touching the save
                        ' button, which the Finally block refreshes through IsBusy anyway.
                        Call CalcSum(False)
                    End If
            End Select
            ' A confirm right always allows editing. Without it the form is read-only when the
            ' state needs confirming or the user lacks the edit right.
            Me.ReadOnly = Not Me.HasRightConfirm AndAlso (Me.NeedsConfirm OrElse Not Me.HasRightEdit)
        Catch ex As Exception
            If Not Me.IsDisposed Then Throw
            'if disposed then do nothing
        Finally
            IsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Columns 7 and 8 are the job ID and job name. Names are rebuilt from the current JobList, and
    ''' IDs that are empty or unknown get an empty name.
    ''' </summary>
    Private Sub RefreshJobNames()
        For Each r As DataGridViewRow In dgTurnusAbw.Rows
            If (r.Cells(7).Value IsNot Nothing AndAlso
                Not IsDBNull(r.Cells(7).Value)) Then

                Dim j As Job = JobList.ById(CInt(r.Cells(7).Value))
                If j.Id > 0 Then
                    r.Cells(8).Value = j.Name
                Else
                    r.Cells(8).Value = String.Empty

                End If
            Else
                r.Cells(8).Value = String.Empty
            End If
        Next
    End Sub
    Private Sub dtpDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpDate.ValueChanged
        '//irgend ein bug mit dtp, datum wird zwar richtig angezeigt, ist aber dann nicht richtig am Tag bei ValueCHanged?!?
    End Sub
    ''' <summary>
    ''' Leaving the picker reloads only if the day actually changed. CloseUp and Enter reload
    ''' unconditionally.
    ''' </summary>
    Private Sub dtpDate_LostFocus(sender As Object, e As EventArgs) Handles dtpDate.LostFocus
        If _CurrentDate <> dtpDate.Value.Date Then
            prv_CurrentDate = dtpDate.Value.Date
            Call ReloadForm()
            Call CheckIfSaveable()
        End If
    End Sub
    Private Sub dtpDate_CloseUp(sender As Object, e As EventArgs) Handles dtpDate.CloseUp
        prv_CurrentDate = dtpDate.Value.Date
        Call ReloadForm()
        Call CheckIfSaveable()
    End Sub

    Private Sub dtpDate_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            prv_CurrentDate = dtpDate.Value.Date
            Call ReloadForm()
            Call CheckIfSaveable()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the range at least one day long. A begin on or after the end pushes the end to begin
    ''' plus one day. That change raises dtpEnd_ValueChanged, which then rebuilds the preview.
    ''' </summary>
    Private Sub dtpBegin_ValueChanged(sender As Object, e As EventArgs) Handles dtpBegin.ValueChanged
        If Not IsBusy Then
            If CDate(dtpBegin.Value) >= CDate(dtpEnd.Value) Then
                dtpEnd.Value = dtpBegin.Value.AddDays(1)
            Else
                Call RefreshIntervallList()
            End If
            Call CheckIfSaveable()
        End If
    End Sub

    ''' <summary>
    ''' The mirror rule applies here: an end on or before the begin pulls the begin to one day
    ''' before the end.
    ''' </summary>
    Private Sub dtpEnd_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnd.ValueChanged
        If Not IsBusy Then
            If CDate(dtpBegin.Value) >= CDate(dtpEnd.Value) Then
                dtpBegin.Value = dtpEnd.Value.AddDays(-1)
            Else
                Call RefreshIntervallList()
            End If
            Call CheckIfSaveable()
        End If
    End Sub

    ''' <summary>
    ''' Lists every date from the begin, stepping by the interval, as a hover text on
    ''' picIntervallList. Dates fill 20 slots, and after the 20th the index wraps to slot 0 and
    ''' appends, so each slot becomes a line of up to four dates. The loop stops after 80 dates,
    ''' which also ends it when the interval is 0.
    ''' </summary>
    Private Sub RefreshIntervallList()
        Try

            '//Vorschau Liste von Zyklischen Vertretern bilden
            Dim IntervalDate As Date = dtpBegin.Value.Date
            Dim MaxValue As Integer = 20
            Dim MaxRow As Integer = 4
            Dim List(MaxValue - 1) As String
            Dim cnt, itemindex As Integer

            ' The loop checks its condition at the end, so the begin date is always listed once.
            ' For example, begin Monday the 1st, interval 7 and end the 22nd give four dates in
            ' slots 0 to 3.
            Do
                List(itemindex) += "    " & IntervalDate.ToString("ddd, dd.MM.yyyy")
                IntervalDate = IntervalDate.AddDays(xnudIntervall.Value)
                cnt += 1

                If cnt >= MaxValue * MaxRow Then Exit Do
                itemindex += 1
                If itemindex >= MaxValue Then itemindex = 0
            Loop While IntervalDate <= dtpEnd.Value.Date '//dtpEnd selects the day BEFORE!!!!
            Dim ListText As String = "Abweichung am:" & Environment.NewLine
            For Each s As String In List
                ' Unused slots are Nothing, and filled slots are contiguous from 0, so the first
                ' empty one ends the list.
                If s Is Nothing Then Exit For
                ListText += Environment.NewLine & s.Trim
            Next
            DRATEREX.HoverTip.AttachTo(picIntervallList, ListText, DRATEREX.PriorityLevel.P3_Heigh)
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Intervallvorschau konnte nicht erzeugt werden.")
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "Saving"

    ''' <summary>
    ''' Writes the grid under the busy state. It removes or queries incomplete rows, stores the day
    ''' rows or the series depending on mode, and then closes according to the options. Every early
    ''' Exit Sub still passes through the Finally block that resets IsBusy.
    ''' </summary>
    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        Try

            IsBusy = True
            AnimationControls.SetText(Me, "Wird gespeichert...")

            Dim id As Integer = 0
            Dim DevDateTime As Date = Now
            Dim ConfirmDateTime As Date = #1/1/1900#
            ' Saving always resets the status to created, or to confirmed with the current time
            ' when auto-confirm is checked.
            prv_Sts = Deviations.DeviationState.Erstellt

            If ckAutoConfirm.Checked Then
                prv_Sts = Deviations.DeviationState.ChefBestaetigt
                ConfirmDateTime = Now
            End If

            '//"Leere" Zeilen enfernen bzw bei unvollständigen Zeilen nachfragen.
            Dim RemovePartialLines As Boolean = False
            ' Walks backwards so removing a row does not shift rows that are still to be visited.
            For iRow As Integer = dgTurnusAbw.Rows.Count - 1 To 0 Step -1
                Dim r As DataGridViewRow = dgTurnusAbw.Rows(iRow)
                Dim ValidRow As Boolean
                If r.Index <> dgTurnusAbw.NewRowIndex Then
                    ' A row needs text in begin and end and a nonzero job or reason ID. The
                    ' new-row line always counts as valid.
                    ValidRow = r.Cells(enDG.Beginn).Value?.ToString.Length > 0 AndAlso
                               r.Cells(enDG.Ende).Value?.ToString.Length > 0 AndAlso
                               ((CInt(r.Cells(enDG.TaetigkeitID).Value) <> 0 OrElse CInt(r.Cells(enDG.GrundID).Value) <> 0))
                Else
                    ValidRow = True
                End If
                If Not ValidRow Then
                    If Not RemovePartialLines Then
                        ' The question appears once. Yes removes this and every later incomplete
                        ' row. No aborts the save and leaves all rows in place.
                        If DialogResult.Yes = ShowMessage.ShowMessage.Question("Es wurden unvollständige Zeiten erfasst. Alle Zeilen müssen einen Beginn, Ende und entweder eine Tätigkeit oder einen Abwesenheitsgrund haben.", "Fortfahren, und nur vollständige Zeilen speichern?", MessageButtons.YesNo, MessageDefaultButton.Button1) Then
                            RemovePartialLines = True 'alles falsche löschen
                        Else
                            Exit Sub 'user hat sich anders entschieden und möchte eingeben
                        End If
                    End If
                    If RemovePartialLines Then dgTurnusAbw.Rows.Remove(r)
                End If
            Next
            ' RowCount includes the new-row line, so 1 or fewer means no data rows remain.
            If dgTurnusAbw.RowCount <= 1 Then
                ShowMessage.ShowMessage.Information("Bitte zuerst Zeiten erfassen, bevor gespeichert werden kann.")
                Exit Sub
            End If

            Select Case DirectCast(cbAppearance.SelectedValue, AppearanceMode)
                Case AppearanceMode.Once
                    '//Bestehende Turnusabweichungen löschen, und neu anlegen
                    Call DelSollOhneTurnus_OnDate(prv_UserId, dtpDate.Value.Date)
                    For Each r As DataGridViewRow In dgTurnusAbw.Rows
                        If r.Index <> dgTurnusAbw.NewRowIndex Then
                            Dim DeleteLine As Boolean = (r.Cells(enDG.Beginn).Value.ToString.Length > 0) AndAlso
                                                       (r.Cells(enDG.Ende).Value.ToString.Length > 0) AndAlso
                                                       ((CInt(r.Cells(enDG.TaetigkeitID).Value) > 0 Or
                                                       CInt(r.Cells(enDG.GrundID).Value) > 0))
                            If DeleteLine Then
                                ' Begin and end are sent as the date text plus the cell's time and
                                ' ":00", for example the date followed by "08:00:00". The same day
                                ' total from txtSollSumTag goes with every row.
                                Call SetSollOhneTurnus(CInt(r.Cells(enDG.ID).Value),
                                                       prv_UserId,
                                                       CDec(r.Cells(enDG.SollArbeitszeit).Value),
                                                       CDec(r.Cells(enDG.LZ50).Value),
                                                       CDec(r.Cells(enDG.LZ75).Value),
                                                       CDec(r.Cells(enDG.LZ100).Value),
                                            CDec(txtSollSumTag.Text),
                                            dtpDate.Value.Date & " " & r.Cells(enDG.Beginn).Value.ToString & ":00",
                                            dtpDate.Value.Date & " " & r.Cells(enDG.Ende).Value.ToString & ":00",
                                            CInt(r.Cells(enDG.TaetigkeitID).Value),
                                            CInt(r.Cells(enDG.GrundID).Value),
                                            DevDateTime,
                                            ConfirmDateTime,
                                            txtKommentar.Text.Trim,
                                            cbKomSichtbarkeit.SelectedValue,
                                            prv_Sts
                                               )
                            End If
                        End If
                    Next

                    Call frmSollOhneTurnusBestaetigen.SendNotificationDevOnce(Me.CompanyId, CurrentUser.UserID, Me.UserId, "Turnusabweichung erstellt/aktualisiert.", Me.dtpDate.Value)

                    '// Sofortbestätigen
                    Call Me.RefreshDataAfterConfirm()

                Case AppearanceMode.Repeating
                    ' For an existing series, its current lines are first marked as being edited.
                    ' Lines written below replace them, and afterwards only the lines still marked
                    ' are deleted.
                    Dim DeletePreLines As Boolean = (prv_TurAbw_RepID > 0)
                    If DeletePreLines Then Call SetDeviation_Rep_LinesEditState(prv_TurAbw_RepID)
                    ' Assigning the returned ID through the property also reselects Repeating in
                    ' cbAppearance.
                    Me._TurAbw_RepID = SetDeviation_Rep(prv_TurAbw_RepID, prv_UserId, DevDateTime, ConfirmDateTime,
                        txtKommentar.Text.Trim, cbKomSichtbarkeit.SelectedValue, prv_Sts,
                        dtpBegin.Value.Date, dtpEnd.Value.Date, CInt(xnudIntervall.Value))

                    ' Lines are written only when the series header was stored with a positive ID.
                    If prv_TurAbw_RepID > 0 Then
                        For Each r As DataGridViewRow In dgTurnusAbw.Rows
                            If r.Index <> dgTurnusAbw.NewRowIndex Then
                                Dim DeleteLine As Boolean = (r.Cells(enDG.Beginn).Value.ToString.Length > 0) AndAlso
                                                       (r.Cells(enDG.Ende).Value.ToString.Length > 0) AndAlso
                                                       ((CInt(r.Cells(enDG.TaetigkeitID).Value) > 0 Or
                                                       CInt(r.Cells(enDG.GrundID).Value) > 0))
                                If DeleteLine Then
                                    Call SetDeviation_Rep_Line(CInt(r.Cells(enDG.ID).Value),
                                                             prv_TurAbw_RepID,
                                                              r.Cells(enDG.Beginn).Value.ToString & ":00",
                                                              r.Cells(enDG.Ende).Value.ToString & ":00",
                                                              CInt(r.Cells(enDG.TaetigkeitID).Value),
                                                              CInt(r.Cells(enDG.GrundID).Value)
                                                             )
                                End If
                            End If
                        Next
                    End If
                    If DeletePreLines Then Call DelDeviation_Rep_LinesInEditState(prv_TurAbw_RepID)

            End Select
            SomethingToSave = False
            SomethingSaved = True

            ' Select Case True takes the first true case. With ForceCloseOnOK, setting
            ' DialogResult ends a modal dialog. Otherwise the form closes only if the
            ' close-on-save option is checked, and it stays open for further edits when neither
            ' applies.
            Select Case True
                Case prv_ForceCloseOnOK
                    Me.DialogResult = DialogResult.OK

                Case mickCloseOnSave.Checked
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Turnusabweichung.")
        Finally
            IsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs the booking step for an entry without showing a form. It builds a hidden instance for
    ''' the given employee and company, points it at the series ID or the day, reloads its data and
    ''' then disposes it. Load never runs on this instance, so only members that load lazily or
    ''' inside ReloadForm are filled.
    ''' </summary>
    Public Shared Sub RefreshDataAfterConfirm(companyId As Integer, userId As Integer, DevDate As Date, DevRepID As Integer, IsRep As Boolean)
        Dim frmDev As New frmSollOhneTurnusEdit(False) With {.UserId = userId, .CompanyId = companyId}

        '//Refreshdata
        If IsRep Then
            frmDev._TurAbw_RepID = DevRepID
        Else
            frmDev._CurrentDate = DevDate
        End If
        frmDev.ReloadForm()
        Call frmDev.RefreshDataAfterConfirm()
        frmDev.Dispose()
    End Sub

    ''' <summary>
    ''' Booking happens only when the status is confirmed and the user holds the confirm right.
    ''' Single-day entries dated today or earlier prompt the user: with existing actual times it
    ''' offers to replace them, and without any it offers to book the plan directly. Repeating
    ''' series never create actual times.
    ''' </summary>
    Private Sub RefreshDataAfterConfirm()
        Dim DidConfirm As Boolean
        If prv_Sts = DeviationState.ChefBestaetigt AndAlso
                HasRightConfirm Then
            DidConfirm = True
        End If
        Select Case DirectCast(cbAppearance.SelectedValue, AppearanceMode)

            '//-----------------------EINMALIG
            Case AppearanceMode.Once
                '// Bestehende ISTZeiten ersetzen durch Turnusabweichung?
                Dim dtDay = dtpDate.Value.Date
                If DidConfirm AndAlso dtDay <= Now.Date Then

                    Dim DeleteIstZeiten As Boolean = False
                    Dim dtIstZeiten = Chronos.Query.Terminal.mdlQuery_Terminal.GetISTZeitenBetweenDates(prv_UserId, dtpDate.Value.Date, dtpDate.Value.Date)
                    If dtIstZeiten.Rows.Count > 0 AndAlso (ShowMessage.ShowMessage.Question("Es wurden bereits Ist-Zeiten an diesem Tag erfasst.",
                                                                      "Sollen die bereits vorhandenen IST-Zeiten ersetzt werden?", MessageButtons.YesNo, MessageDefaultButton.Button1) = DialogResult.Yes) Then
                        ' Replacement goes ahead only when the delete call returns -1 or more.
                        ' Otherwise the plan is not booked.
                        If DelISTZeitenBetweenDates(prv_UserId, dtpDate.Value.Date, dtpDate.Value.Date, "TurAbweichungEdit - AutoReplace") > -1 Then
                            DeleteIstZeiten = True
                        End If
                    ElseIf dtIstZeiten.Rows.Count = 0 AndAlso
                            (ShowMessage.ShowMessage.Question("Turnusabweichung wurde in der Vergangenheit oder Heute erstellt.",
                                                "Soll die Planung auch gleich gebucht werden?", MessageButtons.YesNo, MessageDefaultButton.Button1) = DialogResult.Yes) Then
                        DeleteIstZeiten = True
                    End If

                    If DeleteIstZeiten Then

                        ' Books the day's deviation rows as actual times with a status set by the
                        ' boss. The night-shift break is recalculated only when the company
                        ' setting is on.
                        Call SetISTZeit_FromTurAbw_OnDay(prv_UserId, dtpDate.Value.Date, Status.ISTZeitStatus.autoOK_Chef)
                        If Settings.Settings.Companys(CompanyId).NightshiftBreakIsZa Then
                            Call RefreshNdBreakOnDate(prv_CompanyId, prv_UserId, dtpDate.Value.Date)
                        End If
                    End If
                End If


                '//-----------------------Repeating
            Case AppearanceMode.Repeating
                '// Bei Wiederholung -> Es gibt keine Istzeit-Verursacher
                '// -> Immer nur Soll-Zeit-Records erzeugen
        End Select
    End Sub


#Region "Sum, Enabled and Saveable Functions"

    ''' <summary>
    ''' Counts only rows that are not the new-row line and have a positive job or reason ID. Such a
    ''' row marks the form as having something to save. A row with neither, even with times, counts
    ''' as empty.
    ''' </summary>
    Private Sub CalcSum(Optional bCheckIfSaveable As Boolean = True)
        Dim SumTag As Double = 0
        Dim sumTagBereitschaft As Double = 0
        SomethingToSave = False
        For Each r As DataGridViewRow In dgTurnusAbw.Rows
            If (Not r.IsNewRow AndAlso
                r.Cells(enDG.TaetigkeitID).Value IsNot Nothing AndAlso
                r.Cells(enDG.GrundID).Value IsNot Nothing AndAlso
                r.Cells(enDG.SollArbeitszeit).Value IsNot Nothing AndAlso
                (r.Cells(enDG.TaetigkeitID).Value.ToString.ToInt32 > 0 Or
                        r.Cells(enDG.GrundID).Value.ToString.ToInt32 > 0)) Then
                SomethingToSave = True
                Dim grund As GrundID = CType(r.Cells(enDG.GrundID).Value, GrundID)
                ' With this company setting on, reason rows count only when their reason has
                ' Ist_IstZeit set.
                Dim countSumme As Boolean = Settings.Settings.Companys(CompanyId).TagessummenNurIstZeiten
                Select Case grund

                    ' Work rows with no reason count only when both times are set. They add hours
                    ' plus the three LZ values, so 4.00 hours with LZ50 0.50 adds 4.50 to the day.
                    Case GrundID.KeineAbwesenheit
                        If (r.Cells(enDG.Beginn).Value.ToString.Length > 0 AndAlso r.Cells(enDG.Ende).Value.ToString.Length > 0) Then
                            SumTag += r.Cells(enDG.SollArbeitszeit).Value.ToString.ToDouble
                            If r.Cells(enDG.LZ50).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ50).Value.ToString.ToDouble
                            End If
                            If r.Cells(enDG.LZ75).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ75).Value.ToString.ToDouble
                            End If
                            If r.Cells(enDG.LZ100).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ100).Value.ToString.ToDouble
                            End If

                            Dim j As Job = JobList.ById(CInt(r.Cells(enDG.TaetigkeitID).Value))
                            ' Only jobs whose Bereitschaft flag is false add their plain hours to
                            ' sumTagBereitschaft, which is the value checked against the daily
                            ' maximum.
                            If Not j.Bereitschaft Then
                                sumTagBereitschaft += r.Cells(enDG.SollArbeitszeit).Value.ToString.ToDouble

                            End If

                        End If
                    Case Else
                        If Not countSumme OrElse (countSumme AndAlso IstGrundList(grund).Ist_IstZeit) Then
                            SumTag += r.Cells(enDG.SollArbeitszeit).Value.ToString.ToDouble
                            If r.Cells(enDG.LZ50).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ50).Value.ToString.ToDouble
                            End If
                            If r.Cells(enDG.LZ75).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ75).Value.ToString.ToDouble
                            End If
                            If r.Cells(enDG.LZ100).Value IsNot Nothing Then
                                SumTag += r.Cells(enDG.LZ100).Value.ToString.ToDouble
                            End If
                        End If
                End Select

            End If
        Next

        txtSollSumTag.Text = SumTag.ToString("F2")

        ' Warns with a balloon when KVItem reports too many hours for the day. The total is still
        ' shown and saving is not blocked.
        If KVItem.IsMaxHourOnDay(sumTagBereitschaft) Then
            txtSollSumTag.ShowBalloonTip(KVItem.MaxTimeOnDay_Text, "Warnung", BalloonTip.ICON.WARNING)
        Else
            txtSollSumTag.HideBalloonTip
        End If
        ' ReloadForm passes False so loading does not change the save button.
        If bCheckIfSaveable Then CheckIfSaveable()
    End Sub

    ''' <summary>
    ''' Saving is possible only when not busy, the grid is enabled and some row has a job or reason.
    ''' Comment or visibility changes alone therefore never enable saving. The cancel button's label
    ''' and icon switch to match.
    ''' </summary>
    Public Sub CheckIfSaveable()
        If Not IsBusy AndAlso dgTurnusAbw.Enabled AndAlso SomethingToSave Then
            cmdCancel.Text = "&Abbrechen"
            cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
            cmdSpeichern.Enabled = True
        Else
            cmdCancel.Text = "&Beenden"
            cmdCancel.Image = My.Resources.ApoM_Icons.system_log_out
            cmdSpeichern.Enabled = False

        End If
    End Sub

#End Region
#End Region


#Region "Datagrid View Events"

    Private Sub dgTurnusAbw_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusAbw.CellContentClick
    End Sub

    ''' <summary>
    ''' Handles only the begin, end, job name and reason name columns. It normalizes time input,
    ''' fills in the default job, derives hours and LZ values, warns about long spans without a
    ''' pause and refreshes the sum. Both combo handlers also call it directly with the current
    ''' cell.
    ''' </summary>
    Private Sub dgTurnusAbw_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusAbw.CellEndEdit
        Try
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub   'e z.B. -1 wenn Mausklick in z.B. Header

            Dim s As String = ""

            '//ignore user input (delete/add inputted value) if null value to actual value
            If dgTurnusAbw.CurrentCell.Value Is Nothing Then
                s = ""
            Else
                s = dgTurnusAbw.CurrentCell.Value.ToString
            End If

            Select Case e.ColumnIndex
                Case enDG.Beginn, enDG.Ende, enDG.Taetigkeit, enDG.GrundName
                    Dim r As DataGridViewRow = dgTurnusAbw.CurrentRow
                    ' Only the two time columns are normalized through ToTimeShort. The name
                    ' columns are set by the overlay combos.
                    If e.ColumnIndex <> enDG.Taetigkeit AndAlso e.ColumnIndex <> enDG.GrundName Then
                        '//Validate Value input for Time
                        r.Cells(e.ColumnIndex).Value = s.ToTimeShort
                    End If

                    Dim j As New Job

                    If (r.Cells(enDG.Beginn).Value IsNot Nothing AndAlso
                        r.Cells(enDG.Ende).Value IsNot Nothing AndAlso
                        Not IsDBNull(r.Cells(enDG.Beginn).Value) AndAlso
                        Not IsDBNull(r.Cells(enDG.Ende).Value) AndAlso
                        r.Cells(enDG.Beginn).Value.ToString <> "" AndAlso
                        r.Cells(enDG.Ende).Value.ToString <> "") Then

                        ' Missing IDs become 0 so the CInt conversions below do not fail on
                        ' Nothing or DBNull.
                        If r.Cells(enDG.TaetigkeitID).Value Is Nothing OrElse IsDBNull(r.Cells(enDG.TaetigkeitID).Value) Then
                            r.Cells(enDG.TaetigkeitID).Value = 0
                        End If
                        If r.Cells(enDG.GrundID).Value Is Nothing OrElse IsDBNull(r.Cells(enDG.GrundID).Value) Then
                            r.Cells(enDG.GrundID).Value = 0
                        End If

                        j = JobList.ById(CInt(r.Cells(enDG.TaetigkeitID).Value))
                        Dim gID As Integer = CInt(r.Cells(enDG.GrundID).Value)
                        If e.ColumnIndex <> enDG.Taetigkeit Then
                            ' The default job is not inserted when the edit is in the job column
                            ' itself, so a job the user just cleared is not refilled.
                            If StdTaetigekeitID > 0 AndAlso j.Id = 0 AndAlso gID = 0 Then
                                'Adds Standart Taetigkeit on Rowupdate
                                j = JobList.ById(StdTaetigekeitID)
                                r.Cells(enDG.TaetigkeitID).Value = j.Id
                                r.Cells(enDG.Taetigkeit).Value = j.Name
                            End If
                        End If

                        ' Hours are the minutes between the times divided by 60, rounded to two
                        ' places. For example, 08:00 to 12:30 gives 270 minutes, which is 4.5
                        ' hours. A span across midnight such as 22:00 to 06:00 gives -16 and falls
                        ' into the reset branch.
                        Dim SollArbeitszeitDate As Double = CDbl(Format(DateDiff(DateInterval.Minute, CDate(r.Cells(enDG.Beginn).Value), CDate(r.Cells(enDG.Ende).Value)) / 60, "F"))
                        ' The LZ values are computed on the selected day's date plus each time.
                        ' The job's Bereitschaft and Turnus1 flags are passed along.
                        If SollArbeitszeitDate > 0 AndAlso (j.Id > 0 OrElse gID > 0) Then
                            Dim lzResult As KVResult = myKV.CheckForLZ(dtpDate.Value.Date + CDate(r.Cells(enDG.Beginn).Value).TimeOfDay, dtpDate.Value.Date + CDate(r.Cells(enDG.Ende).Value).TimeOfDay, j.Bereitschaft, j.Turnus1)
                            r.Cells(enDG.SollArbeitszeit).Value = SollArbeitszeitDate
                            r.Cells(enDG.LZ50).Value = lzResult.LZ50
                            r.Cells(enDG.LZ75).Value = lzResult.LZ75
                            r.Cells(enDG.LZ100).Value = lzResult.LZ100
                        Else
                            ' With no positive duration or no job or reason, the edited cell is
                            ' cleared and all hour values are zeroed.
                            dgTurnusAbw.CurrentCell.Value = ""
                            r.Cells(enDG.SollArbeitszeit).Value = 0
                            r.Cells(enDG.LZ50).Value = 0
                            r.Cells(enDG.LZ75).Value = 0
                            r.Cells(enDG.LZ100).Value = 0
                        End If

                        ' New rows get ID 0, which the save routines receive as the row's ID.
                        If IsDBNull(r.Cells(enDG.ID).Value) Then r.Cells(enDG.ID).Value = 0
                    Else
                        If r.Cells(enDG.SollArbeitszeit).Value IsNot Nothing Then r.Cells(enDG.SollArbeitszeit).Value = 0
                    End If
                    Dim cSoll = r.Cells(enDG.SollArbeitszeit)
                    ' Warns when a non-Bereitschaft row runs past the maximum time allowed before
                    ' a pause. If the times are incomplete, j is a new Job.
                    If Not j.Bereitschaft AndAlso KVItem.IsMaxHourTillPause(cSoll.Value) Then
                        cSoll.ShowBalloonTip(KVItem.MaxTimeTillPause_Text, "Warnung", BalloonTip.ICON.WARNING)
                    Else
                        cSoll.HideBalloonTip()
                    End If
                    Call CalcSum(True)
                    r = Nothing
            End Select

        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "CellEndEditException")
        End Try
    End Sub

    ''' <summary>
    ''' Filled with transparent pixels in the constructor and shown as the new row's delete icon.
    ''' </summary>
    Private ReadOnly transparentImage As New Bitmap(20, 20)

    ''' <summary>
    ''' Shows a hand cursor over the delete column of data rows. The cursor is assigned only when it
    ''' differs.
    ''' </summary>
    Private Sub dgTurnusAbw_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgTurnusAbw.CellMouseMove
        Select Case e.ColumnIndex
            Case enDG.DeleteButton
                If e.RowIndex = -1 OrElse dgTurnusAbw.Rows(e.RowIndex).IsNewRow Then
                    If dgTurnusAbw.Cursor <> Cursors.Default Then dgTurnusAbw.Cursor = Cursors.Default
                Else
                    If dgTurnusAbw.Cursor <> Cursors.Hand Then dgTurnusAbw.Cursor = Cursors.Hand
                End If
            Case Else
                If dgTurnusAbw.Cursor <> Cursors.Default Then dgTurnusAbw.Cursor = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' Data rows show the cancel icon in the delete column, and the new row shows the transparent
    ''' bitmap. FormattingApplied stops the grid from converting the value.
    ''' </summary>
    Private Sub dgTurnusAbw_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgTurnusAbw.CellFormatting
        Select Case e.ColumnIndex
            Case enDG.DeleteButton
                If Not e.RowIndex = dgTurnusAbw.NewRowIndex Then
                    e.Value = My.Resources.ApoM_Icons.cancel
                Else
                    ' Use transparent picture for last row.
                    If Not transparentImage Is Nothing Then
                        e.Value = transparentImage
                    End If
                End If
                e.FormattingApplied = True
        End Select
    End Sub

    ''' <summary>
    ''' Clicks on headers or the new row are ignored. A click in the delete column removes the
    ''' current row, and RowsRemoved then recalculates the sum.
    ''' </summary>
    Private Sub dgTurnusAbw_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusAbw.CellClick
        If e.RowIndex = -1 OrElse dgTurnusAbw.Rows(e.RowIndex).IsNewRow Then Exit Sub 'es wurde nicht auf Zellen geklickt
        Select Case e.ColumnIndex
            Case enDG.DeleteButton
                dgTurnusAbw.Rows.Remove(dgTurnusAbw.CurrentRow)
        End Select
    End Sub

    ''' <summary>
    ''' Remembers the entered cell and hides both overlay combos. When editable, it lays the
    ''' matching combo over a job name or reason name cell. The ID column directly to the left (7
    ''' for 8, 9 for 10) seeds the combo's selection, and an empty ID is written as 0.
    ''' </summary>
    Private Sub dgTurnusAbw_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusAbw.CellEnter
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub   'e z.B. -1 wenn Mausklick in z.B. Header

        '//Control Coordinates for remembering cell viewside
        pCBEdit.Y = e.RowIndex
        pCBEdit.X = e.ColumnIndex
        '//Hide Editbox
        cbTaetigkeit.Visible = False
        cbGrund.Visible = False

        If Me.ReadOnly Then Exit Sub

        If Not e.RowIndex = dgTurnusAbw.NewRowIndex Then
            Dim edArrCol As String = dgTurnusAbw.Columns(e.ColumnIndex).Name
            Select Case edArrCol
                Case cTaetigkeit.Name
                    '//Check if cell contains value
                    If dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value IsNot Nothing AndAlso
                             dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString.Length > 0 Then

                        Try
                            ' Any exception while selecting the stored job is reported with an
                            ' information message, and the cell stays as it is.
                            Dim val As Integer = dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString.ToInt32
                            cbTaetigkeit.SelectedValue = val
                        Catch ex As Exception
                            ShowMessage.ShowMessage.Information("Diese Tätigkeit ist nicht im aktuellen Betrieb enthalten. ")
                        End Try
                    Else
                        dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = 0
                        cbTaetigkeit.SelectedValue = 0
                    End If

                    '//CB Edit and CB Set Size and Location
                    cbTaetigkeit.Size = dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex).Size
                    ' The combo is sized to the cell and placed on its displayed rectangle, so it
                    ' covers the cell until it loses focus or the grid scrolls.
                    Dim CBRec As Rectangle = dgTurnusAbw.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    cbTaetigkeit.Location = CBRec.Location
                    cbTaetigkeit.Visible = True

                    Try
                        cbTaetigkeit.Focus()
                    Catch ex As Exception
                        MessageBox.Show("Auf cbTaetigkeit konnte kein Focus gesetzt werden.", "ApoTimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                Case cGrund.Name
                    '//Check if cell contains value
                    If dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value IsNot Nothing AndAlso
                                dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString.Length > 0 Then

                        ' The reason ID is selected as text, while the job combo uses an integer.
                        cbGrund.SelectedValue = dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString
                    Else
                        dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = 0
                        cbGrund.SelectedValue = 0
                    End If

                    '//CB Edit and CB Set Size and Location
                    cbGrund.Size = dgTurnusAbw.Rows(e.RowIndex).Cells(e.ColumnIndex).Size
                    Dim CBRec As Rectangle = dgTurnusAbw.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    cbGrund.Location = CBRec.Location
                    cbGrund.Visible = True

                    Try
                        cbGrund.Focus()
                    Catch ex As Exception
                        MessageBox.Show("Auf cbGrund konnte kein Focus gesetzt werden.", "ApoTimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Hides both overlay combos while scrolling, because they stay at their position while the
    ''' cells move.
    ''' </summary>
    Private Sub dgTurnusAbw_Scroll(sender As Object, e As ScrollEventArgs) Handles dgTurnusAbw.Scroll
        '//combobox muss ausgeblendet werden, da sie beim scrollen stehen bleibt
        cbTaetigkeit.Visible = False
        cbGrund.Visible = False
    End Sub

    '//recalc sum on delete Row
    Private Sub dgTurnusAbw_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgTurnusAbw.RowsRemoved
        Call CalcSum(True)
    End Sub

#End Region

#Region "Combobox and Datepicker"

    ''' <summary>
    ''' Left and Right both move on to the next cell, and marking the key handled keeps the arrows
    ''' from changing the combo's selection.
    ''' </summary>
    Private Sub cbTaetigkeit_KeyDown(sender As Object, e As KeyEventArgs) Handles cbTaetigkeit.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                Call dgTurnusAbw_FocusNextCell()
                e.Handled = True
            Case Keys.Right
                Call dgTurnusAbw_FocusNextCell()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Hides the overlay and returns focus to the grid so keyboard navigation continues there.
    ''' </summary>
    Private Sub cbTaetigkeit_LostFocus(sender As Object, e As EventArgs) Handles cbTaetigkeit.LostFocus
        cbTaetigkeit.Visible = False
        dgTurnusAbw.Focus()
    End Sub

    ''' <summary>
    ''' Writes the chosen job into the remembered row when the current cell is the job column. A job
    ''' with a positive ID clears the reason, so a row never keeps both. It then reruns CellEndEdit
    ''' for the current cell to recompute hours and LZ values.
    ''' </summary>
    Private Sub cbTaetigkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeit.SelectedIndexChanged
        If Not IsBusy Then

            Dim edArrCol As String = dgTurnusAbw.Columns(dgTurnusAbw.CurrentCell.ColumnIndex).Name
            If edArrCol = cTaetigkeit.Name Then
                '//Manipulate Cells
                Dim r As DataGridViewRow = dgTurnusAbw.Rows(pCBEdit.Y)
                Dim j As Job = CType(cbTaetigkeit.SelectedItem, Job)
                ' No selection writes DBNull and an empty name.
                If j Is Nothing Then
                    r.Cells(7).Value = DBNull.Value
                    r.Cells(8).Value = String.Empty
                Else
                    r.Cells(7).Value = j.Id
                    r.Cells(8).Value = j.Name

                End If
                If j IsNot Nothing AndAlso j.Id > 0 Then
                    r.Cells(9).Value = 0
                    r.Cells(10).Value = ""
                End If
                r = Nothing
            End If

            '//+Sum and Astent Neustart if needed
            Call dgTurnusAbw_CellEndEdit(dgTurnusAbw, New DataGridViewCellEventArgs(dgTurnusAbw.CurrentCell.ColumnIndex, dgTurnusAbw.CurrentCell.RowIndex))
            Call CalcSum(True)
        End If
    End Sub

    Private Sub cbGrund_KeyDown(sender As Object, e As KeyEventArgs) Handles cbGrund.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                Call dgTurnusAbw_FocusNextCell()
                e.Handled = True
            Case Keys.Right
                Call dgTurnusAbw_FocusNextCell()
                e.Handled = True
        End Select
    End Sub

    Private Sub cbGrund_LostFocus(sender As Object, e As EventArgs) Handles cbGrund.LostFocus
        cbGrund.Visible = False
        dgTurnusAbw.Focus()
    End Sub

    ''' <summary>
    ''' A positive reason clears the job, which keeps a job and a reason apart in the same row. The
    ''' reason ID is stored, or DBNull when nothing is selected, together with the combo's display
    ''' text. CellEndEdit and CalcSum then refresh the row and the total.
    ''' </summary>
    Private Sub cbGrund_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGrund.SelectedIndexChanged
        If Not IsBusy Then
            Dim edArrCol As String = dgTurnusAbw.Columns(dgTurnusAbw.CurrentCell.ColumnIndex).Name
            If edArrCol = cGrund.Name Then
                '//Manipulate Cells
                Dim r As DataGridViewRow = dgTurnusAbw.Rows(pCBEdit.Y)
                If CInt(cbGrund.SelectedValue) > 0 Then
                    r.Cells(7).Value = 0
                    r.Cells(8).Value = ""
                End If
                r.Cells(9).Value = If(cbGrund.SelectedValue, DBNull.Value)
                r.Cells(10).Value = cbGrund.Text
                r = Nothing
            End If

            '//+Sum and Astent Neustart if needed
            Call dgTurnusAbw_CellEndEdit(dgTurnusAbw, New DataGridViewCellEventArgs(dgTurnusAbw.CurrentCell.ColumnIndex, dgTurnusAbw.CurrentCell.RowIndex))
            Call CalcSum(True)
        End If
    End Sub

#End Region

#Region "Menu Events"

    Private Sub miLZ_Visible_Click(sender As Object, e As EventArgs) Handles miLZ_Visible.Click
    End Sub

    ''' <summary>
    ''' Shows or hides the three LZ columns and widens or narrows the form by 165 pixels, which is 3
    ''' times 55, before storing the choice in the user settings.
    ''' </summary>
    Private Sub miLZ_Visible_CheckedChanged(sender As Object, e As EventArgs) Handles miLZ_Visible.CheckedChanged
        For Each c As DataGridViewColumn In dgTurnusAbw.Columns
            Select Case c.Index
                Case enDG.LZ50, enDG.LZ75, enDG.LZ100
                    c.Visible = miLZ_Visible.Checked
                    dgTurnusAbw.AutoResizeColumn(c.Index)
            End Select
        Next
        If miLZ_Visible.Checked Then
            Me.Width += 55 * 3
        Else
            Me.Width -= 55 * 3
        End If
        CurrentUser.Settings.TurAbwEdit.LZ_Visible = miLZ_Visible.Checked

    End Sub

    ''' <summary>
    ''' The setting is stored only for user changes, not for values restored while busy.
    ''' </summary>
    Private Sub mickCloseOnSave_CheckedChanged(sender As Object, e As EventArgs) Handles mickCloseOnSave.CheckedChanged
        If Not IsBusy Then CurrentUser.Settings.TurAbwEdit.CloseOnSave = mickCloseOnSave.Checked
    End Sub

    Private Sub mickCompGrpTasks_Click(sender As Object, e As EventArgs) Handles mickCompGrpTasks.Click
    End Sub

    ''' <summary>
    ''' Switching the job source reloads the list and stores the choice only when the edition check
    ''' passes. If it fails, the menu stays toggled while the list is unchanged.
    ''' </summary>
    Private Sub mickCompGrpTasks_CheckedChanged(sender As Object, e As EventArgs) Handles mickCompGrpTasks.CheckedChanged
        If Not IsBusy Then
            If Edition.Check(SoftwareEdition.Enterprise, "") Then
                Call LoadTaetigkeiten()
                CurrentUser.Settings.TurAbwEdit.LoadComGrpTasks = mickCompGrpTasks.Checked
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the grid with one unbound row per planned span of the day from dtSoll. Each row
    ''' gets ID 0, the planned hours, begin and end, the planned job with its name, freshly computed
    ''' LZ values and no reason. This is possible only after ReloadForm filled dtSoll in single-day
    ''' mode.
    ''' </summary>
    Private Sub tscmdTurnusTemplate_Click(sender As Object, e As EventArgs) Handles tscmdTurnusTemplate.Click
        Try
            ' The grid is unbound first, because rows of a data-bound grid cannot be cleared or
            ' added directly.
            If dgTurnusAbw.DataSource IsNot Nothing Then dgTurnusAbw.DataSource = Nothing
            dgTurnusAbw.Rows.Clear()
            If dtSoll.Rows.Count > 0 Then
                For Each SollRow As DataRow In dtSoll.Rows
                    ' The upper bound of the 12 enum names is 11, so the array has one string per
                    ' column in enDG order.
                    Dim DGRow(System.Enum.GetNames(GetType(enDG)).GetUpperBound(0)) As String
                    DGRow(0) = "0"
                    DGRow(enDG.SollArbeitszeit) = Convert.ToDouble(SollRow.Item(5)).ToString("F2")
                    DGRow(enDG.Beginn) = Convert.ToDateTime(SollRow.Item(7).ToString).ToShortTimeString
                    DGRow(enDG.Ende) = Convert.ToDateTime(SollRow.Item(8).ToString).ToShortTimeString
                    Dim j As Job = JobList.ById(CInt(SollRow.Item(9)))
                    Dim LZ As KVResult = myKV.CheckForLZ(dtpDate.Value.Date + CDate(DGRow(enDG.Beginn)).TimeOfDay, dtpDate.Value.Date + CDate(DGRow(enDG.Ende)).TimeOfDay, j)
                    DGRow(enDG.LZ50) = LZ.LZ50.ToString("F2")
                    DGRow(enDG.LZ75) = LZ.LZ75.ToString("F2")
                    DGRow(enDG.LZ100) = LZ.LZ100.ToString("F2")
                    DGRow(enDG.TaetigkeitID) = j.Id.ToString
                    DGRow(enDG.Taetigkeit) = j.Name
                    DGRow(enDG.GrundID) = "0"
                    DGRow(enDG.GrundName) = ""
                    dgTurnusAbw.Rows.Add(DGRow)
                Next
            End If
            Call CalcSum(True)
        Catch ex As Exception
            MessageBox.Show("Unbehandelte Ausnahme beim Erstellen der Turnusvorlage." & Environment.NewLine & Environment.NewLine & ex.Message, "ApoTimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtKommentar_TextChanged(sender As Object, e As EventArgs) Handles txtKommentar.TextChanged
        If Not IsBusy Then Call CheckIfSaveable()
    End Sub

    ''' <summary>
    ''' A new interval changes the preview dates, so the hover list is rebuilt.
    ''' </summary>
    Private Sub xnudIntervall_ValueChanged(sender As Object, e As EventArgs) Handles xnudIntervall.ValueChanged
        If Not IsBusy Then
            Call RefreshIntervallList()
            Call CheckIfSaveable()
        End If
    End Sub

    ''' <summary>
    ''' Switches the layout between a single date with planned times, LZ columns and template
    ''' command, and a date range with interval and preview. In repeating mode the title shows the
    ''' series ID, and the LZ columns and their menu item are turned off. This handler has no IsBusy
    ''' guard, so it also runs when _TurAbw_RepID is assigned.
    ''' </summary>
    Private Sub cbAppearance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAppearance.SelectedIndexChanged

        Select Case DirectCast(cbAppearance.SelectedValue, AppearanceMode)
            Case AppearanceMode.Once
                Me.Text = "Turnusabweichung"
                lblDate.Visible = True
                dtpDate.Visible = True
                lblBegin.Visible = False
                dtpBegin.Visible = False
                lblEnd.Visible = False
                dtpEnd.Visible = False
                lblIntervall.Visible = False
                lblIntervallDay.Visible = False
                xnudIntervall.Visible = False
                picIntervallList.Visible = False
                miLZ_Visible.Enabled = True
                If miLZ_Visible.Checked Then
                    cLZ50.Visible = True
                    cLZ75.Visible = True
                    cLZ100.Visible = True
                End If
                lblSoll.Visible = True
                tscmdTurnusTemplate.Visible = True
                lblKV.ForeColor = ColorTable.Foreground.Textbox_Normal
                lblKV.Text = "KV laut Turnus:"
                lblKVItem.Visible = True
            Case AppearanceMode.Repeating
                Me.Text = "Zyklische Turnusabweichung (ID: " & prv_TurAbw_RepID & ")"
                lblDate.Visible = False
                dtpDate.Visible = False
                lblBegin.Visible = True
                dtpBegin.Visible = True
                lblEnd.Visible = True
                dtpEnd.Visible = True
                lblIntervall.Visible = True
                lblIntervallDay.Visible = True
                xnudIntervall.Visible = True
                picIntervallList.Visible = True
                miLZ_Visible.Enabled = False
                cLZ50.Visible = False
                cLZ75.Visible = False
                cLZ100.Visible = False
                lblSoll.Visible = False
                tscmdTurnusTemplate.Visible = False
                lblKV.ForeColor = ColorTable.Foreground.Textbox_Error
                lblKV.Text = "KV kann unterschiedlich sein!"
                lblKVItem.Visible = False
        End Select

    End Sub

    Private Sub cbKomSichtbarkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKomSichtbarkeit.SelectedIndexChanged
        If Not IsBusy Then Call CheckIfSaveable()

    End Sub

    Private Sub ckAutoConfirm_CheckedChanged(sender As Object, e As EventArgs) Handles ckAutoConfirm.CheckedChanged
        If Not IsBusy Then Call CheckIfSaveable()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from its rows, copying short rows and splitting long job rows around a
    ''' break. EndEdit commits the value being edited first. Rows without begin or end are skipped,
    ''' so they disappear when the grid is refilled.
    ''' </summary>
    Private Sub tscmdSplitJobs_Click(sender As Object, e As EventArgs) Handles tscmdSplitJobs.Click
        dgTurnusAbw.EndEdit()

        Using New WaitCursor
            tscmdSplitJobs.Enabled = False

            Dim rowlist As New List(Of String())
            For Each r As DataGridViewRow In dgTurnusAbw.Rows
                ' The new-row line is the last row, so reaching it ends the walk.
                If r.IsNewRow Then Exit For

                Dim NewRow(System.Enum.GetNames(GetType(enDG)).GetUpperBound(0)) As String
                Dim JobID As Integer = CInt(r.Cells(enDG.TaetigkeitID).Value)
                Dim JobCurrent As Job = JobList.ById(JobID)

                ' Rows of 6 hours or less, and rows without a job such as absences, are copied.
                ' Job rows get LZ values recomputed, and reason rows keep their reason.
                If (CDec(r.Cells(enDG.SollArbeitszeit).Value) <= 6 OrElse JobID = 0) Then
                    'Wenn JobID 0 (Abwesenheiten, Arbeitszeitkonto uä. nicht splitten)

                    NewRow(enDG.ID) = "0"
                    NewRow(enDG.SollArbeitszeit) = r.Cells(1).Value?.ToString
                    NewRow(enDG.Beginn) = r.Cells(5).Value?.ToString
                    NewRow(enDG.Ende) = r.Cells(6).Value?.ToString

                    If NewRow(enDG.Beginn) = String.Empty OrElse NewRow(enDG.Ende) = String.Empty Then Continue For

                    If JobID > 0 Then

                        ' ":00" is appended so the stored hour-and-minute text converts to a full
                        ' time before it is added to the selected date.
                        Dim lz = myKV.CheckForLZ(dtpDate.Value.Date + CDate(NewRow(enDG.Beginn) & ":00").TimeOfDay, dtpDate.Value.Date + CDate(NewRow(enDG.Ende) & ":00").TimeOfDay, JobCurrent)

                        NewRow(enDG.LZ50) = lz.LZ50.ToString("F2")
                        NewRow(enDG.LZ75) = lz.LZ75.ToString("F2")
                        NewRow(enDG.LZ100) = lz.LZ100.ToString("F2")
                        NewRow(enDG.TaetigkeitID) = JobCurrent.Id.ToString
                        NewRow(enDG.Taetigkeit) = JobCurrent.Name
                        NewRow(enDG.GrundID) = "0"
                        NewRow(enDG.GrundName) = ""
                    Else
                        NewRow(enDG.TaetigkeitID) = "0"
                        NewRow(enDG.Taetigkeit) = ""
                        NewRow(enDG.GrundID) = r.Cells(enDG.GrundID).Value.ToString

                        NewRow(enDG.GrundName) = r.Cells(enDG.GrundName).Value.ToString

                    End If

                    rowlist.Add(NewRow)

                Else
                    Dim Line1(System.Enum.GetNames(GetType(enDG)).GetUpperBound(0)) As String
                    Dim Line2(System.Enum.GetNames(GetType(enDG)).GetUpperBound(0)) As String
                    NewRow(enDG.ID) = "0"
                    NewRow(enDG.Beginn) = r.Cells(5).Value?.ToString
                    NewRow(enDG.Ende) = r.Cells(6).Value?.ToString

                    If NewRow(enDG.Beginn) = String.Empty OrElse NewRow(enDG.Ende) = String.Empty Then Continue For

                    Dim dtBegin = dtpDate.Value.Date + CDate(NewRow(enDG.Beginn)).TimeOfDay
                    Dim dtEnd = dtpDate.Value.Date + CDate(NewRow(enDG.Ende)).TimeOfDay
                    ' The first part lasts half the rounded total hours, capped at 6. For example,
                    ' 08:00 to 18:00 gives 10 \ 2 = 5, so the parts are 08:00-13:00, a 30-minute
                    ' break-job row from 13:00 to 13:30, and 13:30-18:00. A span from 07:00 to
                    ' 21:00 caps at 6 hours and splits at 13:00.
                    Dim HoursBefore As Integer = Math.Min(CInt((dtEnd - dtBegin).TotalHours) \ 2, 6)
                    Dim newSplitEnd = dtBegin.AddHours(HoursBefore)
                    Dim secondSplitEnd = newSplitEnd.AddMinutes(30)

                    NewRow(enDG.GrundID) = "0"
                    NewRow(enDG.GrundName) = ""

                    NewRow(enDG.Beginn) = dtBegin.ToString("HH:mm")
                    NewRow(enDG.Ende) = newSplitEnd.ToString("HH:mm")
                    NewRow(enDG.SollArbeitszeit) = (newSplitEnd - dtBegin).TotalHours.ToString("F2")
                    Dim lz = myKV.CheckForLZ(dtBegin, newSplitEnd, JobCurrent)
                    NewRow(enDG.LZ50) = lz.LZ50.ToString("F2")
                    NewRow(enDG.LZ75) = lz.LZ75.ToString("F2")
                    NewRow(enDG.LZ100) = lz.LZ100.ToString("F2")
                    NewRow(enDG.TaetigkeitID) = JobCurrent.Id.ToString
                    NewRow(enDG.Taetigkeit) = JobCurrent.Name

                    ' NewRow is reused for every part, so each finished part is copied into its
                    ' own array before the next part overwrites the shared values.
                    NewRow.CopyTo(Line1, 0)
                    rowlist.Add(Line1)
                    ' The 30-minute middle row is added only when the company has a break job
                    ' configured. Without one, the third part still starts 30 minutes after the
                    ' first part ends.
                    If Settings.Settings.Companys(CompanyId).SplitterJob > 0 Then
                        Dim Splitter As Job = JobList.ById(Settings.Settings.Companys(CompanyId).SplitterJob)
                        NewRow(enDG.Beginn) = newSplitEnd.ToString("HH:mm")
                        NewRow(enDG.Ende) = secondSplitEnd.ToString("HH:mm")
                        NewRow(enDG.SollArbeitszeit) = (secondSplitEnd - newSplitEnd).TotalHours.ToString("F2")
                        lz = myKV.CheckForLZ(newSplitEnd, secondSplitEnd, Splitter)
                        NewRow(enDG.LZ50) = lz.LZ50.ToString("F2")
                        NewRow(enDG.LZ75) = lz.LZ75.ToString("F2")
                        NewRow(enDG.LZ100) = lz.LZ100.ToString("F2")
                        NewRow(enDG.TaetigkeitID) = Splitter.Id.ToString
                        NewRow(enDG.Taetigkeit) = Splitter.Name

                        NewRow.CopyTo(Line2, 0)
                        rowlist.Add(Line2)
                    End If

                    NewRow(enDG.Beginn) = secondSplitEnd.ToString("HH:mm")
                    NewRow(enDG.Ende) = dtEnd.ToString("HH:mm")
                    NewRow(enDG.SollArbeitszeit) = (dtEnd - secondSplitEnd).TotalHours.ToString("F2")
                    lz = myKV.CheckForLZ(secondSplitEnd, dtEnd, JobCurrent)
                    NewRow(enDG.LZ50) = lz.LZ50.ToString("F2")
                    NewRow(enDG.LZ75) = lz.LZ75.ToString("F2")
                    NewRow(enDG.LZ100) = lz.LZ100.ToString("F2")
                    NewRow(enDG.TaetigkeitID) = JobCurrent.Id.ToString
                    NewRow(enDG.Taetigkeit) = JobCurrent.Name

                    rowlist.Add(NewRow)
                End If
            Next
            ' The grid must be unbound before Rows.Clear, because a data-bound grid does not allow
            ' clearing its rows directly.
            If dgTurnusAbw.DataSource IsNot Nothing Then dgTurnusAbw.DataSource = Nothing

            dgTurnusAbw.Rows.Clear()
            rowlist.ForEach(Sub(row As String()) dgTurnusAbw.Rows.Add(row))

            Call CalcSum(True)
            ' The command is disabled during the rebuild and enabled again afterwards. An
            ' exception before this line would leave it disabled.
            tscmdSplitJobs.Enabled = True
        End Using
    End Sub


#End Region


End Class
