' Loads the current company's time-terminal import records and shows them in three grids: imports,
' anomalies and unallocated days. It also wires the menus, tabs and grid events that act on those
' records. On Shown, ReloadForm fetches the import rows and then the shift schedules and
' deviations from the earliest import date to today. It attaches both to each row, applies
' rounding and post operations, and moves rows below the anomaly duration threshold into a
' separate filter grid. The IsBusy property and its three per-tab counterparts toggle the busy
' animation, lock controls and rebuild tab captions with row counts from prefixes captured in
' Shown. Cell edits recompute a row through the shared KVItem, which Shown reloads before the
' first ReloadForm.
#Region "Imports"

Imports System.ComponentModel
Imports System.Text
Imports Chronos.GUI.mdlnterface.MDIParent
Imports Chronos.Query.Terminal
Imports Chronos.Query.Turnus
Imports Chronos.Reporting.RP
Imports Chronos.Settings.Settings
Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Base.Zensavan
#End Region

Partial Public Class frmEchtzeitverwaltung
    Inherits ATFormEx

#Region "Controls"

#End Region

#Region "Properties"

    ''' <summary>
    ''' The getter reads only ATFormReloading, which the menu, edit and settings handlers check so
    ''' they ignore input during a reload. The setter fans out to all three tab flags, so each one
    ''' attaches or removes the animation and refreshes its caption count.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return ATFormReloading
        End Get
        Set(value As Boolean)
            ATFormReloading = value
            TabImportIsBusy = value
            TabAnomaliesIsBusy = value
            TabUnallocatedIsBusy = value

            tscmdRefresh.Enabled = Not value
        End Set
    End Property

    ''' <summary>
    ''' The caption count covers both import grids. For example, 12 rows in dgImport and 3 in
    ''' dgImportFilter give the prefix followed by " (15)". Edit buttons, filter buttons and the
    ''' main grid stay disabled while busy.
    ''' </summary>
    Public Property TabImportIsBusy As Boolean
        Get
            Return prv_TabImportIsBusy
        End Get
        Set(value As Boolean)
            prv_TabImportIsBusy = value
            If value Then
                Base.AnimationControls.AttachTo(Me)
            Else
                Base.AnimationControls.RemoveFrom(Me)
            End If

            tscmdImport.Enabled = Not value
            tscmdDelete.Enabled = Not value

            dgImport.Enabled = Not value
            txcmdImportFilter.Enabled = Not value
            txcmdDeleteFilter.Enabled = Not value
            tImport.Text = TabImportPrefix & String.Format(" ({0})", dgImport.RowCount + dgImportFilter.RowCount)
        End Set
    End Property

    ''' <summary>
    ''' Locks the anomalies toolbar while busy and rebuilds the tab caption from its prefix plus the
    ''' anomaly grid's current row count.
    ''' </summary>
    Public Property TabAnomaliesIsBusy As Boolean
        Get
            Return prv_TabAnomaliesIsBusy
        End Get
        Set(value As Boolean)
            prv_TabAnomaliesIsBusy = value
            If value Then
                Base.AnimationControls.AttachTo(Me)
            Else
                Base.AnimationControls.RemoveFrom(Me)
            End If

            tsAnomalies.Enabled = Not value
            tAnomalies.Text = TabAnomalienPrefix & String.Format(" ({0})", dgAnomalies.RowCount)
        End Set
    End Property

    ''' <summary>
    ''' Locks the unallocated toolbar while busy and rebuilds the tab caption from its prefix plus
    ''' the unallocated grid's current row count.
    ''' </summary>
    Public Property TabUnallocatedIsBusy As Boolean
        Get
            Return prv_TabUnallocatedIsBusy
        End Get
        Set(value As Boolean)
            prv_TabUnallocatedIsBusy = value
            If value Then
                Base.AnimationControls.AttachTo(Me)
            Else
                Base.AnimationControls.RemoveFrom(Me)
            End If

            tsUnallocated.Enabled = Not value
            tUnallocated.Text = TabUnallocatedPrefix & String.Format(" ({0})", dgUnallocated.RowCount)
        End Set
    End Property

#End Region

#Region "Variablen"

    ''' <summary>
    ''' Shared per-company KVItem. It is reloaded in Shown and passed to DoPostOperations during a
    ''' reload and to UpdateByKV after cell edits, so it must be loaded before ReloadForm first
    ''' runs.
    ''' </summary>
    Private myKV As New KVItem


#End Region

#Region "Form"

    ''' <summary>
    ''' Restores the user's saved view options after the designer controls exist. Assigning Checked
    ''' can raise CheckedChanged, which toggles the LZ columns to match.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        miLZ_Visible.Checked = CurrentUser.Settings.Echtzeitverwaltung.LZ_Visible
        mickShowAnomaliesToday.Checked = CurrentUser.Settings.Echtzeitverwaltung.ShowAnomaliesToday
        ' The anomalies split view starts with its second panel hidden.
        scAnomalies.Panel2Collapsed = True
    End Sub

#Region "FormLoad"

    ''' <summary>
    ''' Styles the form and loads the data that every later reload depends on. This covers the
    ''' post-operation settings, the rounding tooltip text, the job list, and which import menu
    ''' entries the company may use.
    ''' </summary>
    Private Sub frmEchtzeitverwaltung_Load(sender As Object, e As EventArgs) Handles Me.Load
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        ' One renderer instance is shared by all four toolstrips so they look identical.
        tsImport.Renderer = New ToolstripW10Renderer()

        tsImportFilter.Renderer = tsImport.Renderer
        tsAnomalies.Renderer = tsImport.Renderer
        tsUnallocated.Renderer = tsImport.Renderer

        '--- Vorgänge auf die Datensätze laden
        myPostOperations = PostOperations.Load(CompanyId)

        ' Builds the tooltip shown over the begin/end status columns. Each enum entry becomes one
        ' line with its name left-aligned in 16 characters, followed by " - " and its description.
        Using myDT As DataTable = EnumExtensions.ToDataTable(RundungsArt.Keine)
            Dim stb As New StringBuilder

            For Each Z As DataRow In myDT.Rows
                stb.AppendLine(String.Format("{0,-16} - {1}", Z("Name"), Z("Desc")))
            Next

            RundungsToolTip = stb.ToString
        End Using

        ' The parent import entries appear if either interface is active, while each sub-entry
        ' depends only on its own company flag.
        Dim importActive As Boolean = Companys(CompanyId).GatActive OrElse Companys(CompanyId).DorActive
        miImport.Available = importActive
        miSplitImport.Available = importActive

        miImportGat.Available = Companys(CompanyId).GatActive
        miImportDor.Available = Companys(CompanyId).DorActive

        CompanyIDLabel = tslblFirmaID

        ' The edition decides whether jobs come from the whole company group or just this company.
        ' The resulting myJobs feeds both combo boxes, post operations and ById lookups after
        ' edits.
        If Edition.CompanyLinkActive Then
            myJobs = FillCB.mdlMySQL.Taetigkeit_CompanyGroup(cbTaetigkeit, CompanyId, False)
        Else
            myJobs = FillCB.mdlMySQL.Taetigkeit(cbTaetigkeit, CompanyId, False)
        End If

        With cbTaetigkeitFilter
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .DataSource = myJobs.Jobs
            .AutosizeDropDownWidth
        End With

        ' The filter panel stays hidden until ReloadForm finds rows that fall below the threshold.
        scImport.Panel1Collapsed = True
    End Sub

#End Region

#Region "FormShow"

    ''' <summary>
    ''' Refresh paints the form first so it is visible during the long load. The tab prefixes are
    ''' captured here, before any busy setter appends " (n)"; capturing them later would nest counts
    ''' in the captions.
    ''' </summary>
    Private Sub frmEchtzeitverwaltung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()

        TabImportPrefix = tImport.Text
        TabAnomalienPrefix = tAnomalies.Text
        TabUnallocatedPrefix = tUnallocated.Text

        ' Must precede ReloadForm, because post operations and later edits read from myKV.
        myKV.Reload(CompanyId)

        ' Only the designer-defined columns are shown; bound properties do not create extra
        ' columns.
        dgImport.AutoGenerateColumns = False
        dgImportFilter.AutoGenerateColumns = False
        dgAnomalies.AutoGenerateColumns = False
        dgUnallocated.AutoGenerateColumns = False

        ReloadForm()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds all three grids from the database. Each step is timed by the reporter, and its
    ''' report becomes the refresh button tooltip. Any exception is shown to the user, and Finally
    ''' always clears IsBusy so the controls unlock again.
    ''' </summary>
    Private Sub ReloadForm()
        Try
            Using New WaitCursor
                Using rp As New Zensavan.ReloadReporter

                    IsBusy = True

                    '--- Import:
                    ImportData = GetImport(CompanyId)

                    ' The schedule and deviation queries span from the earliest import date to
                    ' today. For example, imports from three days ago give a three-day-old start,
                    ' and with no imports the range is just today.
                    Dim MinDate As Date = Now.Date
                    If ImportData.Any Then MinDate = ImportData.Min(Function(d) d.Datum)

                    rp.ReportLine("ImportData", ImportData.Count)

                    '--- Turnusse:
                    Dim myTurnusse = Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(CompanyId, Query.Turnus.mdlQuery_Turnus.IdType.CompanyId, MinDate, Now.Date)
                    rp.ReportLine("Turnusse", myTurnusse.Count)

                    '--- Abweichungen:
                    Dim myDeviations = Deviations.Deviations.ToHeaderList(GetDeviationsBetweenDatesCompany(CompanyId, MinDate, Now.Date, 0))
                    rp.ReportLine("Abweichungen", myDeviations.Count)

                    '--- Nachbereitung:
                    ImportFilterData = New SortableBindingList(Of EchtzeitImport)

                    ' Progress text is updated at most about every 100 ms, so label repainting
                    ' does not slow the per-row loop.
                    Dim i As Integer = 0
                    Dim mytime As Date = Now
                    Base.AnimationControls.SetText(Me, "Nachbearbeitung...")
                    ' Each row receives the first schedule and deviation whose IsMatched accepts
                    ' its user and date, then is rounded and post-processed in that order before
                    ' it is classified.
                    For Each rowItem As EchtzeitImport In ImportData
                        i += 1
                        If mytime.AddMilliseconds(100) < Now Then
                            Base.AnimationControls.SetText(Me, String.Format("Nachbearbeitung... ({0}/{1})", i, ImportData.Count))
                            mytime = Now
                        End If

                        '--- Turnus hinzufügen
                        rowItem.Turnus = myTurnusse.Find(Function(t) t.IsMatched(rowItem.UserId, rowItem.Datum))

                        '--- Abweichung hinzufügen
                        rowItem.Deviation = myDeviations.Find(Function(t) t.IsMatched(rowItem.UserId, rowItem.Datum))

                        '--- Rundungen
                        rowItem.DoRoundingOperations(myPostOperations)
                        rowItem.DoPostOperations(myPostOperations, myJobs, myKV)

                        ' Dividing by 60 puts the filter value on the SZ scale; VB's "/" keeps the
                        ' fraction, so a filter of 30 becomes 0.5. A row with SZ 0.25 then goes
                        ' unselected into the filter list.
                        If rowItem.SZ < (myPostOperations.AnomalieFilter / 60) Then
                            rowItem.Selected = False
                            ImportFilterData.Add(rowItem)
                        ElseIf rowItem.Taetigkeit.Bereitschaft AndAlso KVItem.IsMaxHourTillPause(rowItem.SZ) Then
                            rowItem.Selected = False
                        Else
                            rowItem.Selected = True
                        End If
                    Next
                    rp.ReportLine("Nachbearbeitung")

                    '--- Befüllung:
                    Base.AnimationControls.SetText(Me, "Befülle Ansicht...")
                    Me.Refresh()
                    ' Filtered rows are removed from ImportData so each row appears in exactly one
                    ' grid. The filter panel is shown only when it has rows.
                    If ImportFilterData.Any Then
                        ImportData.RemoveRange(ImportFilterData)
                        ImportFilterData.Reverse()
                        rp.ReportLine("Filtere Zeitspannenfilter")

                        dgImportFilter.DataSource = ImportFilterData
                        scImport.Panel1Collapsed = False
                    Else
                        scImport.Panel1Collapsed = True
                    End If
                    dgImport.DataSource = ImportData
                    rp.ReportLine("Befülle Import + Zeitspannenfilter")

                    '--- Anomalienansicht laden:
                    Base.AnimationControls.SetText(Me, "Lade Anomalien...")
                    AnomaliesData = GetAnomalies(CompanyId)
                    ' When today's anomalies are not wanted they are removed. ToList takes a
                    ' snapshot first, so the list is not modified while the query enumerates it.
                    If Not mickShowAnomaliesToday.Checked Then
                        AnomaliesData.Where(Function(a) a.Datum = Now.Date).ToList.ForEach(Sub(a) AnomaliesData.Remove(a))
                    End If
                    dgAnomalies.DataSource = AnomaliesData
                    rp.ReportLine("Anomalien", AnomaliesData.Count)

                    '--- Unzugeordnete laden:
                    Base.AnimationControls.SetText(Me, "Lade Unzugeordnete...")
                    UnallocatedData = GetUnallocated(CompanyId)
                    dgUnallocated.DataSource = UnallocatedData
                    rp.ReportLine("Unzugeordnete", UnallocatedData.Count)

                    '--- Spalten anpassen:
                    Base.AnimationControls.SetText(Me, "Spaltenbreiten anpassen...")
                    ' The autosize flags are reset, then the tab handler is called directly so the
                    ' visible tab's grid is sized now. The other grids are sized the first time
                    ' their tab is selected.
                    DGImpCols_IsAutosized = False
                    DGUnaCols_IsAutosized = False
                    DGAnoCols_IsAutosized = False
                    tcMain_SelectedIndexChanged(Me, New EventArgs)
                    rp.ReportLine("Spaltenbreiten anpassen")


                    tscmdRefresh.ToolTipText = rp.GetReport
                End Using
            End Using

        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler bei Methode ReloadForm()")
        Finally
            IsBusy = False
        End Try
    End Sub

#End Region

#Region "Menü"

    ''' <summary>
    ''' Runs the first interface's import, unless a reload is in progress. The import menu and
    ''' refresh stay locked and the notice label is shown meanwhile. The form reloads only when
    ''' Import returns True.
    ''' </summary>
    Private Sub miImportGat_Click(sender As Object, e As EventArgs) Handles miImportGat.Click
        Using New WaitCursor
            If ATFormReloading Then Exit Sub
            miImport.Enabled = False
            tscmdRefresh.Enabled = False

            lblDatenimport.Visible = True
            lblDatenimport.BringToFront()

            If Schnittstellen.Gantner.Gantner.Import(CompanyId, False) Then
                ReloadForm()
            End If

            lblDatenimport.Visible = False

            tscmdRefresh.Enabled = True
            miImport.Enabled = True
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as the other import entry, using the second interface. Its True result triggers a
    ''' full ReloadForm.
    ''' </summary>
    Private Sub miImportDor_Click(sender As Object, e As EventArgs) Handles miImportDor.Click
        Using New WaitCursor
            If ATFormReloading Then Exit Sub
            miImport.Enabled = False
            tscmdRefresh.Enabled = False

            lblDatenimport.Visible = True
            lblDatenimport.BringToFront()

            If Schnittstellen.Dormakaba.Dormakaba.Import(CompanyId, False) Then
                ReloadForm()
            End If

            lblDatenimport.Visible = False

            tscmdRefresh.Enabled = True
            miImport.Enabled = True
        End Using
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Manual refresh repeats the full ReloadForm, which is the same path Shown and a successful
    ''' import take.
    ''' </summary>
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

#End Region

    ''' <summary>
    ''' Edits the day of the current filter-grid row in a modal dialog. On OK, every filter row for
    ''' that user and date has its bookings deleted with cancel status and is removed. ToList
    ''' snapshots the matches before removal, and the caption count is then recomputed.
    ''' </summary>
    Private Sub tscmdEditDay_Click(sender As Object, e As EventArgs) Handles tscmdEditDay.Click
        If ATFormReloading Then Exit Sub

        If dgImportFilter.CurrentRow Is Nothing Then Exit Sub
        Dim thisItem As EchtzeitImport = dgImportFilter.CurrentRow.DataBoundItem

        Select Case ZeitterminalEditDialog(thisItem.UserId, thisItem.Vorname & " " & thisItem.Nachname, thisItem.Datum)
            Case System.Windows.Forms.DialogResult.OK
                ImportFilterData.Where(Function(i) i.UserId = thisItem.UserId AndAlso i.Datum = thisItem.Datum).ToList.ForEach(Sub(i)

                                                                                                                                    i.DelEchtzeitBuchungen(Status.Import.imp_cancel)
                                                                                                                                    ImportFilterData.Remove(i)

                                                                                                                                End Sub)

                tImport.Text = TabImportPrefix & " (" & (dgImport.RowCount + dgImportFilter.RowCount) & ")"
        End Select
    End Sub

    ''' <summary>
    ''' Modal variant of the day editor, set to close on save. The Using block disposes the form
    ''' after ShowDialog returns its result.
    ''' </summary>
    Public Function ZeitterminalEditDialog(UserId As Integer, username As String, CurrentDate As Date) As DialogResult
        Using myItem As New frmZeitterminalEdit(UserId, CompanyId) With {
            .Today = CurrentDate,
            .Username = username
        }
            myItem.mickCloseOnSave.Checked = True

            Return myItem.ShowDialog
        End Using
    End Function

#Region "Taetigkeit"

    ''' <summary>
    ''' The job combo acts as an overlay editor for the job cell and is hidden once it loses focus.
    ''' </summary>
    Private Sub cbTaetigkeit_LostFocus(sender As Object, e As EventArgs) Handles cbTaetigkeit.LostFocus
        cbTaetigkeit.Visible = False
    End Sub

    ''' <summary>
    ''' The Visible check keeps programmatic value changes made while the combo is hidden from
    ''' changing the row. A real pick stores the job id, resolves the job object and resizes the
    ''' column and combo. It then calls CellEndEdit with the begin column index so UpdateByKV
    ''' recomputes the row.
    ''' </summary>
    Private Sub cbTaetigkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeit.SelectedIndexChanged
        '--- Wird doppelt abgesetzt, wenn per Software verändert wird.
        If dgImport.CurrentRow Is Nothing Then Exit Sub
        Dim myImportRow As EchtzeitImport = dgImport.CurrentRow.DataBoundItem
        Dim myCell As DataGridViewCell = dgImport.CurrentRow.Cells(cTaetigkeit.Index)

        If myImportRow IsNot Nothing _
            AndAlso cbTaetigkeit.Visible Then
            myImportRow.TaetigkeitId = CType(cbTaetigkeit.SelectedValue, Integer)
            myImportRow.Taetigkeit = myJobs.ById(myImportRow.TaetigkeitId)

            dgImport.AutoResizeColumn(myCell.ColumnIndex)

            cbTaetigkeit.Size = myCell.Size
            dgImport_AND_dgImportFilter_CellEndEdit(dgImport, New DataGridViewCellEventArgs(cBeginn.Index, dgImport.CurrentCell.RowIndex))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Asks for confirmation before opening the interface description link through the shell. Only
    ''' Yes opens it.
    ''' </summary>
    Private Sub tscmdtracktime_Click(sender As Object, e As EventArgs) Handles tscmdtracktime.Click
        Select Case ShowMessage.Question("ApoTimer möchte einen Internetlink öffnen.", "Möchten Sie fortfahren?", MessageButtons.YesNo, MessageDefaultButton.Button3)
            Case System.Windows.Forms.DialogResult.Yes
                System.Diagnostics.Process.Start(URL_tracktime_InterfaceDesc)
            Case Else
        End Select
    End Sub

#Region "ToolStripmenuItem"

    Private Sub miLZ_Visible_Click(sender As Object, e As EventArgs) Handles miLZ_Visible.Click

    End Sub

    ''' <summary>
    ''' The LZ columns are toggled together in both import grids and resized only when shown. The
    ''' user setting is saved only when no reload is running.
    ''' </summary>
    Private Sub miLZ_Visible_CheckedChanged(sender As Object, e As EventArgs) Handles miLZ_Visible.CheckedChanged
        cLZ50.Visible = miLZ_Visible.Checked
        cLZ75.Visible = miLZ_Visible.Checked
        cLZ100.Visible = miLZ_Visible.Checked

        cLZ50Filter.Visible = miLZ_Visible.Checked
        cLZ75Filter.Visible = miLZ_Visible.Checked
        cLZ100Filter.Visible = miLZ_Visible.Checked

        If miLZ_Visible.Checked Then
            dgImport.AutoResizeColumn(cLZ50.Index)
            dgImport.AutoResizeColumn(cLZ75.Index)
            dgImport.AutoResizeColumn(cLZ100.Index)

            dgImportFilter.AutoResizeColumn(cLZ50Filter.Index)
            dgImportFilter.AutoResizeColumn(cLZ75Filter.Index)
            dgImportFilter.AutoResizeColumn(cLZ100Filter.Index)
        End If

        If ATFormReloading Then Exit Sub
        CurrentUser.Settings.Echtzeitverwaltung.LZ_Visible = miLZ_Visible.Checked
    End Sub

#End Region

#Region "Tabs"

    ''' <summary>
    ''' Each grid is autosized only the first time its tab is selected after a reload, because
    ''' ReloadForm resets the flags. The filter grid is sized only when it is visible.
    ''' </summary>
    Private Sub tcMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcMain.SelectedIndexChanged
        Select Case tcMain.SelectedTab.Name
            '--- Import
            Case tImport.Name
                If Not DGImpCols_IsAutosized Then dgImport.AutoResizeColumns()
                If Not DGImpCols_IsAutosized AndAlso dgImportFilter.Visible Then dgImportFilter.AutoResizeColumns()
                DGImpCols_IsAutosized = True

            '--- Anomalienansicht
            Case tAnomalies.Name
                If Not DGUnaCols_IsAutosized Then dgAnomalies.AutoResizeColumns()
                DGUnaCols_IsAutosized = True

            '--- Unzugeordnete Tage
            Case tUnallocated.Name
                If Not DGAnoCols_IsAutosized Then dgUnallocated.AutoResizeColumns()
                DGAnoCols_IsAutosized = True

            Case Else

        End Select
    End Sub

#End Region

#Region "OpenTagbearbeiten"

    ''' <summary>
    ''' Non-modal variant of the day editor, opened as an MDI child. SubformClosed is hooked to its
    ''' FormClosed event.
    ''' </summary>
    Private Sub OpenTagBearbeiten(userId As Integer, userName As String, CurrentDate As Date)
        Dim myItem As New frmZeitterminalEdit(userId, CompanyId) With {
            .CompanyId = CompanyId,
            .Today = CurrentDate,
            .Username = userName
        }
        AddHandler myItem.FormClosed, AddressOf SubformClosed

        MDIParent.OpenMDIChild(myItem)
    End Sub

#End Region

#Region "Dg_Allgemein"

    ''' <summary>
    ''' The current cell gets a lighter selection color than the rest of its selected row so it
    ''' stands out.
    ''' </summary>
    Private Sub dg_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgImport.CellFormatting,
                                                                                                        dgImportFilter.CellFormatting,
                                                                                                        dgAnomalies.CellFormatting

        If Not TypeOf (sender) Is DataGridView Then Exit Sub
        With DirectCast(sender, DataGridView)
            If .CurrentCell IsNot Nothing Then
                If e.RowIndex = .CurrentCell.RowIndex And e.ColumnIndex = .CurrentCell.ColumnIndex Then
                    e.CellStyle.SelectionBackColor = .DefaultCellStyle.SelectionBackColor.Lighter
                Else
                    e.CellStyle.SelectionBackColor = .DefaultCellStyle.SelectionBackColor
                End If
            End If

            ' Only dgImport matches the inner name check, so only its SZ cells are colored: red
            ' when the row needs a pause, normal otherwise.
            If sender.Equals(dgImport) OrElse sender.Equals(dgImportFilter) Then
                If e.RowIndex > -1 Then
                    Dim Z As EchtzeitImport = .Rows(e.RowIndex).DataBoundItem

                    Select Case .Name
                        Case dgImport.Name
                            Select Case e.ColumnIndex
                                Case cSZ.Index
                                    '--- Wenns genug ist, in Rot machen:
                                    If Z.PauseNeeded Then
                                        e.CellStyle.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                                    Else
                                        e.CellStyle.ForeColor = ColorTable.Foreground.Textbox_Normal
                                    End If
                            End Select
                    End Select
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reacts only to the begin, end and job columns. Clearing begin resets it to Kommt, and
    ''' clearing end resets it to Geht.
    ''' </summary>
    Private Sub dgImport_AND_dgImportFilter_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgImport.CellEndEdit,
                                                                                                                 dgImportFilter.CellEndEdit
        If e.RowIndex < 0 Then Exit Sub

        Dim mydg As DataGridView = sender
        Dim dgImportRow As EchtzeitImport = mydg.Rows(e.RowIndex).DataBoundItem
        Dim changedCell As DataGridViewCell = mydg.Rows(e.RowIndex).Cells(e.ColumnIndex)

        Select Case e.ColumnIndex
            Case cBeginn.Index, cEnde.Index, cTaetigkeit.Index

                Select Case e.ColumnIndex
                    Case cBeginn.Index
                        '--- Wenn Zelle geleert wird, auf 'kommt' zurücksetzen
                        If changedCell Is Nothing OrElse changedCell.Value.ToString.IsEmpty Then
                            dgImportRow.Beginn = dgImportRow.Kommt
                        End If
                    Case cEnde.Index
                        '--- Wenn Zelle geleert wird, auf 'geht' zurücksetzen
                        If changedCell Is Nothing OrElse changedCell.Value.ToString.IsEmpty Then
                            dgImportRow.Ende = dgImportRow.Geht
                        End If
                End Select


                ' The row is recomputed only when both times are positive. If begin is not before
                ' end, the column being edited reverts to its terminal value; for example,
                ' entering end 07:30 against begin 08:00 resets Ende to Geht.
                If dgImportRow.Beginn > TimeSpan.Zero AndAlso dgImportRow.Ende > TimeSpan.Zero Then
                    If dgImportRow.Beginn >= dgImportRow.Ende Then
                        Select Case mydg.CurrentCell.ColumnIndex
                            Case cBeginn.Index
                                dgImportRow.Beginn = dgImportRow.Kommt
                            Case cEnde.Index
                                dgImportRow.Ende = dgImportRow.Geht
                        End Select
                    End If
                    dgImportRow.UpdateByKV(myKV)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell in either import grid opens that row's user and day in the
    ''' non-modal MDI editor. Header clicks are ignored.
    ''' </summary>
    Private Sub dgImport_AND_dgImportFilter_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgImport.CellDoubleClick,
                                                                                                                     dgImportFilter.CellDoubleClick
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub

        Dim dgRow As EchtzeitImport = DirectCast(sender, DataGridView).Rows(e.RowIndex).DataBoundItem

        OpenTagBearbeiten(dgRow.UserId, dgRow.Vorname & " " & dgRow.Nachname, dgRow.Datum)
    End Sub

    ''' <summary>
    ''' Hover tips depend on the column: status columns show the rounding legend, the
    ''' automatic-pause column shows its enum description, and any other column removes the tip.
    ''' </summary>
    Private Sub dgImport_AND_dgImportFilter_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgImportFilter.CellMouseEnter,
                                                                                                                     dgImport.CellMouseEnter

        If e.RowIndex = -1 Then Exit Sub

        Dim mydg As DataGridView = DirectCast(sender, DataGridView)
        Dim myItem As EchtzeitImport = mydg.Rows(e.RowIndex).DataBoundItem
        Select Case e.ColumnIndex
            Case cBSts.Index, cESts.Index
                DRATEREX.HoverTip.AttachTo(mydg, RundungsToolTip, DRATEREX.PriorityLevel.Medium)
            Case cAutoPause.Index
                DRATEREX.HoverTip.AttachTo(mydg, myItem.AutomPause.GetEnumDescription, DRATEREX.PriorityLevel.Medium)
            Case Else
                DRATEREX.HoverTip.RemoveFrom(mydg)
        End Select
    End Sub
#End Region

#Region "Dg_Import"

#Region "Automatik"
#End Region

#Region "ContextMenu"
#End Region

#Region "Buttons"
#End Region

    Private Sub dgImport_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgImport.CellContentClick

    End Sub
#End Region

#Region "Anomalies (Grid)"
#End Region

End Class
