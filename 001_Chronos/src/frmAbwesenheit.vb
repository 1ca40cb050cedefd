' Shows one user's absences in a grid, filtered by a checked status list that is saved in the user
' settings. It lets the user create, edit, delete or request deletion of an absence, depending on
' its status and on whether the current user has edit rights over this user. Data flows from
' Absences.GetByUserId into myAbsences, is reversed, and DoFilter then copies the entries whose
' status is checked into myAbsences_Filtered, which the grid is bound to. ReloadForm is the shared
' refresh path after load, after an edit dialog returns OK and after deletions; IsBusy brackets
' it. Printing copies the kbDetails labels into a hidden grid and prints it, optionally followed
' by the absence grid, across PrintDialogAsync page events.
Imports DRATEREX
Imports Base
Imports Base.ATForm
Imports Base.Extensions
Imports ShowMessage = Base.ShowMessage.ShowMessage

Public Class frmAbwesenheit
    Inherits ATFormEx
    ''' <summary>
    ''' Full, unfiltered list for UserId, replaced on every reload; DoFilter only reads from it.
    ''' </summary>
    Private myAbsences As List(Of Absences.Absence) = New List(Of Absences.Absence)
    ''' <summary>
    ''' ReadOnly so the same instance stays the grid's data source; DoFilter clears and refills its
    ''' contents instead of replacing it.
    ''' </summary>
    Private ReadOnly myAbsences_Filtered As SortableBindingList(Of Absences.Absence) = New SortableBindingList(Of Absences.Absence)()
    ''' <summary>
    ''' Created on the first print, added hidden to the form's controls and reused by later prints.
    ''' </summary>
    Private dgPrintData As DataGridView

    ''' <summary>
    ''' Set once in Load from the current user's Absence.Edit right for UserId; the edit and delete
    ''' paths use it to decide which status changes are allowed.
    ''' </summary>
    Private prv_HasManageRights As Boolean = False

    Public ReadOnly Property HasManageRights As Boolean
        Get
            Return prv_HasManageRights
        End Get
    End Property

    Private prv_IsBusy As Boolean
    ''' <summary>
    ''' Wenn Busy -> Deaktiviert die Toolstripbuttons
    ''' </summary>
    ''' <returns></returns>
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(ByVal value As Boolean)
            prv_IsBusy = value
            ' Disabling the header toolstrip blocks every toolbar action while a reload runs, and
            ' ATFormReloading receives the same flag.
            Me.tsHeader.Enabled = Not value
            ATFormReloading = value
        End Set
    End Property

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.dgAbwesenheit.AutoGenerateColumns = False
    End Sub

    Private Sub frmAbwesenheit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = ColorTable.Background.Form_Light
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        UsernameLabel = tslblUsername

        ' Computed only at load time; RowChanged queries the same right again each time instead of
        ' using this cached value.
        prv_HasManageRights = CurrentUser.Rights.HasRightForUser(Rights.Absence.Edit, UserId)

        kbDetails.CompanyId = CompanyId
        kbDetails.UserId = UserId

        'Filter füllen
        ' The saved filter is read first: each tick of the filler below saves the filter anew.
        Dim strEnumItem As String = CurrentUser.Settings.Abwesenheit.StatusFilter()
        ' Fills the status check list from the table built from AbsenceState, using each item's
        ' description as display text.
        FillCCB.mdlFillCCB.[Enum](ccbStatusFilter, Absences.AbsenceState.Erstellt.ToDataTable(), FillCCB.mdlFillCCB.CheckedComboboxDisplayMemer.Desc, False)
        ccbStatusFilter.FilterColumnName = Query.Abwesenheit.enGetAbwesenheitenListByMA.Status.ToString()
        ' An empty saved string keeps the filler's own check state; otherwise the ";"-joined ints
        ' written by ccbStatusFilter_TextChanged are parsed back and checked.
        If strEnumItem.Length > 0 Then ccbStatusFilter.SetCheckedValues(strEnumItem.ToListOfInt())
    End Sub

    Private Sub frmAbwesenheit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the blocking first load starts.
        Me.Refresh()
        dgAbwesenheit.DataSource = myAbsences_Filtered
        ' Guarded because Sort needs the column to be present; DoFilter later reapplies whichever
        ' sort the grid reports.
        If dgAbwesenheit.ColumnCount > 0 Then dgAbwesenheit.Sort(cBeginn, System.ComponentModel.ListSortDirection.Descending)
        ReloadForm(True)
        dgAbwesenheit.Focus()
    End Sub
    ''' <summary>
    ''' ReloadBlock = True also reloads kbDetails. A NullReferenceException or
    ''' ObjectDisposedException is swallowed only when the form is already disposed, and rethrown
    ''' otherwise. Any other exception is shown as a message that includes ReloadBlock and UserId.
    ''' Finally always clears IsBusy.
    ''' </summary>
    Public Overloads Sub ReloadForm(ReloadBlock As Boolean)
        Try
            Using New WaitCursor()
                ' Because IsBusy stays True until Finally, the TextChanged events that rebinding
                ' may raise do not trigger a second filter pass or save the settings.
                IsBusy = True
                Using rememberDGRow = New Chronos.RememberDGRow(dgAbwesenheit)
                    myAbsences = Absences.Absences.GetByUserId(UserId)
                    ' Reverses the order returned by GetByUserId; any active grid sort is applied
                    ' on top of this order by DoFilter.
                    myAbsences.Reverse()
                    'Termine in DataGrid eintragen
                    DoFilter()
                    dgAbwesenheit.AutoResizeColumns()
                    tscmdEdit.Enabled = dgAbwesenheit.RowCount > 0
                    tscmdLoeschen.Enabled = dgAbwesenheit.RowCount > 0

                    If ReloadBlock Then Call kbDetails.Reload()
                    If dgAbwesenheit.CurrentRow IsNot Nothing Then
                        ' IsBusy is still True here, so RowChanged only sets the button states and
                        ' skips the background Sollzeit recalculation.
                        RowChanged(dgAbwesenheit.CurrentRow.Index)
                    End If
                End Using
            End Using
        Catch nex As NullReferenceException
            If Not Me.IsDisposed Then Throw
        Catch dex As ObjectDisposedException
            If Not Me.IsDisposed Then Throw
        Catch ex As Exception
            ShowMessage.Exception(ex, $"Fehler bei {Me.Name}.ReloadForm({ReloadBlock}). (UID={UserId})")
        Finally
            IsBusy = False
        End Try
    End Sub
    ''' <summary>
    ''' ID = 0 opens the dialog for a new absence. For any other ID, the absence whose status is
    ''' checked comes from the grid's current row, not from the ID, so a current row must exist.
    ''' Ignored while busy.
    ''' </summary>
    Public Sub OpenSubfrmABWDetails(ID As Integer)

        If IsBusy Then Exit Sub
        If ID = 0 Then
            Using myDialog As New frmAbwesenheitEdit(ID, UserId, Username, CompanyId)
                If myDialog.ShowDialog(Me) = DialogResult.OK Then Call ReloadForm(True)
            End Using
        Else
            Dim aktABW = DirectCast(Me.dgAbwesenheit.CurrentRow.DataBoundItem, Chronos.Absences.Absence)
            Dim bEdit As Boolean
            ' True when the user has manage rights, or the status is Erstellt or ChefAbgelehnt.
            ' For example, a non-manager with ChefBestaetigt gets Not(True AndAlso True) = False
            ' and status ≠ ChefAbgelehnt, so the first ElseIf message appears. A non-manager with
            ' any other status gets neither a dialog nor a message.
            If Not (Not Me.HasManageRights AndAlso aktABW.Status <> Chronos.Absences.AbsenceState.Erstellt) OrElse aktABW.Status = Chronos.Absences.AbsenceState.ChefAbgelehnt Then
                bEdit = True
            ElseIf Not Me.HasManageRights AndAlso aktABW.Status = Chronos.Absences.AbsenceState.ChefBestaetigt Then
                ShowMessage.Information("Die Abwesenheit wurde bereits bestätigt." & Environment.NewLine & "Für Änderungswünsche eine neue Abwesenheit erstellen und für diese eine Löschanfrage erstellen.")
            ElseIf Not Me.HasManageRights AndAlso aktABW.Status = Chronos.Absences.AbsenceState.UserDelRequest Then
                ShowMessage.Information("Offene Löschanfrage kann nicht bearbeitet werden." & Environment.NewLine & "Für Änderungswünsche eine neue Abwesenheit erstellen.")
            End If
            If bEdit Then
                ' A Gebucht absence opens only after an explicit Yes; the default button is No.
                If aktABW.Status <> Chronos.Absences.AbsenceState.Gebucht OrElse DialogResult.Yes = ShowMessage.Question("Die Abwesenheit wurde bereits gebucht.", "Trotzdem bearbeiten?", MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Attention) Then
                    Using myDialog As New frmAbwesenheitEdit(ID, UserId, Username, CompanyId)
                        If myDialog.ShowDialog(Me) = DialogResult.OK Then Call ReloadForm(True)
                    End Using
                End If
            End If
        End If
    End Sub

    Private Sub dgAbwesenheit_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwesenheit.CellContentClick
    End Sub
    Private Sub dgAbwesenheit_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwesenheit.CellDoubleClick
        ' Ignores double-clicks on header cells, where the row or column index is -1.
        If e.RowIndex = -1 OrElse e.ColumnIndex = -1 Then Exit Sub
        If Me.dgAbwesenheit.CurrentRow IsNot Nothing Then
            Dim aktABW = DirectCast(Me.dgAbwesenheit.CurrentRow.DataBoundItem, Chronos.Absences.Absence)
            OpenSubfrmABWDetails(aktABW.Id)
        End If
    End Sub
    Private Sub dgAbwesenheit_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgAbwesenheit.CellFormatting
        Select Case e.ColumnIndex
            Case cBeginn.Index, cEnde.Index, cMABestaetigt.Index, cChefBestaetigt.Index
                ' 1900-01-01 marks an empty date in these four columns and is shown as a blank
                ' cell by setting the value to DBNull.
                If CDate(e.Value) = #1/1/1900# Then
                    e.Value = DBNull.Value
                End If
        End Select
    End Sub
    Private Sub dgAbwesenheit_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwesenheit.RowEnter
        RowChanged(e.RowIndex)
    End Sub
    ''' <summary>
    ''' Disables both buttons first, then enables them when the absence is not Gebucht or the
    ''' current user holds Absence.Edit for UserId. When not busy, it recalculates Sollzeit on a
    ''' thread-pool task.
    ''' </summary>
    Private Sub RowChanged(rowIndex As Integer)
        'Datagridrow enter
        tscmdEdit.Enabled = False
        tscmdLoeschen.Enabled = False
        ' Skips row indexes past the end of the grid, so no bound item is read for them.
        If rowIndex <= dgAbwesenheit.RowCount - 1 Then
            Dim akt As Absences.Absence = DirectCast(dgAbwesenheit.Rows(rowIndex).DataBoundItem, Absences.Absence)
            If akt.Status <> Absences.AbsenceState.Gebucht OrElse CurrentUser.Rights.HasRightForUser(Rights.Absence.Edit, UserId) Then
                tscmdEdit.Enabled = True
                tscmdLoeschen.Enabled = True
            End If
            If IsBusy Then Exit Sub
            ' The task writes to the grid-bound object and saves it only if Sollzeit changed, so
            ' entering the same row again causes no write when nothing differs. Failures are
            ' logged with frmMain.LastActions; if logging itself fails, the original exception is
            ' rethrown inside the task, which nothing awaits.
            Task.Run(Sub()
                         Try
                             Dim oldSollZeit = akt.Sollzeit
                             akt.CalcSollzeit()
                             If oldSollZeit <> akt.Sollzeit Then
                                 akt.Save()
                             End If
                         Catch ex As Exception
                             Try
                                 Chronos.Query.Firma.SetException(CompanyId, UserId, $"Fehler bei CalcSollzeit({akt.Id})", ex.ToString, frmMain.LastActions)
                             Catch ex2 As Exception
                                 Throw ex
                             End Try
                         End Try
                     End Sub)
        End If
    End Sub

    Private Sub dgAbwesenheit_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwesenheit.CellMouseEnter
        If e.RowIndex = -1 OrElse e.ColumnIndex = -1 Then Exit Sub
        Select Case e.ColumnIndex
            Case cStatusFull.Index
                Dim akt As Absences.Absence = DirectCast(dgAbwesenheit.Rows(e.RowIndex).DataBoundItem, Absences.Absence)
                ' The hover tip is attached only for the status column and only when there is
                ' text; CellMouseLeave removes it for the same column.
                If Not String.IsNullOrEmpty(akt.CreateAndUpdateText) Then HoverTip.AttachTo(dgAbwesenheit, akt.CreateAndUpdateText, PriorityLevel.Normal)
        End Select
    End Sub

    Private Sub dgAbwesenheit_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwesenheit.CellMouseLeave
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case cStatusFull.Index
                HoverTip.RemoveFrom(dgAbwesenheit)
        End Select
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm(True)
    End Sub
    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If Me.dgAbwesenheit.CurrentRow IsNot Nothing Then
            Dim aktABW = DirectCast(Me.dgAbwesenheit.CurrentRow.DataBoundItem, Chronos.Absences.Absence)
            OpenSubfrmABWDetails(aktABW.Id)
        End If
    End Sub
    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click
        OpenSubfrmABWDetails(0)
    End Sub
    ''' <summary>
    ''' Erstellt and ChefAbgelehnt may always be deleted. For ChefBestaetigt, a non-manager can only
    ''' turn the absence into a UserDelRequest after confirming. UserDelRequest and Gebucht are
    ''' deletable by managers only. Any other status leaves bDel False.
    ''' </summary>
    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        If Me.dgAbwesenheit.CurrentRow IsNot Nothing Then
            Dim aktABW = DirectCast(Me.dgAbwesenheit.CurrentRow.DataBoundItem, Chronos.Absences.Absence)
            Dim bDel As Boolean
            Select Case aktABW.Status
                Case Chronos.Absences.AbsenceState.ChefAbgelehnt, Chronos.Absences.AbsenceState.Erstellt
                    bDel = True
                Case Chronos.Absences.AbsenceState.ChefBestaetigt
                    If Me.HasManageRights Then
                        bDel = True
                    Else
                        If ShowMessage.ConfirmDelete Then aktABW.SetStatus(Chronos.Absences.AbsenceState.UserDelRequest, "frmAbwesenheit")
                        dgAbwesenheit.AutoResizeColumns()
                    End If
                Case Chronos.Absences.AbsenceState.UserDelRequest
                    If Me.HasManageRights Then
                        bDel = True
                    Else
                        ShowMessage.Information("Löschantrag wurde bereits gestellt. Bitte warten, bis dieser bestätigt oder abgelehnt wird.")
                    End If
                Case Chronos.Absences.AbsenceState.Gebucht
                    If Me.HasManageRights Then bDel = True
            End Select
            If bDel Then
                ' Non-Gebucht absences use the standard delete confirmation. Gebucht skips it and
                ' instead needs a Yes to the question below, whose default button is No.
                If aktABW.Status <> Chronos.Absences.AbsenceState.Gebucht AndAlso Not ShowMessage.ConfirmDelete Then Exit Sub
                If aktABW.Status <> Chronos.Absences.AbsenceState.Gebucht OrElse DialogResult.Yes = ShowMessage.Question("Die Abwesenheit wurde bereits gebucht.", "Trotzdem löschen?", MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Attention) Then
                    If aktABW.Delete(Me.Name) Then
                        ' Reads the status of the in-memory object after Delete succeeds. For
                        ' booked, confirmed or requested absences, the range is cut at today. For
                        ' example, an absence from day 3 to day 10 deleted on day 6 becomes days 3
                        ' to 6. AutoBook then removes booked days only if the user agrees. An
                        ' absence starting after today skips the question.
                        Select Case aktABW.Status
                            Case Chronos.Absences.AbsenceState.Gebucht, Chronos.Absences.AbsenceState.ChefBestaetigt, Chronos.Absences.AbsenceState.UserDelRequest
                                Dim von = aktABW.Begin
                                Dim bis = aktABW.End
                                If bis > Now.Date Then bis = Now.Date
                                If von <= Now.Date AndAlso
                                ShowMessage.Question("Abwesenheit in der Vergangenheit oder heute gelöscht.", "Soll die Änderung in den Monatszettel übernommen werden?", MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Info) = DialogResult.Yes Then
                                    Dim autoBook As New TimeWalker.AutoBook(CompanyId, UserId, von, bis)
                                    autoBook.Start(TimeWalker.AutoBook.BookModes.DeleteBookedDays)
                                End If
                        End Select
                        ' Reloads only after a successful Delete. The deletion-request branch
                        ' above changes the status without reloading.
                        ReloadForm(True)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub ccbStatusFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ccbStatusFilter.SelectedIndexChanged
    End Sub
    Private Sub ccbStatusFilter_TextChanged(sender As Object, e As EventArgs) Handles ccbStatusFilter.TextChanged
        If IsBusy Then Exit Sub
        Call DoFilter()
        ' TextChanged is the handler that reacts to check changes; it is skipped during reloads.
        ' The checked values are saved as ";"-joined ints, which Load reads back.
        CurrentUser.Settings.Abwesenheit.StatusFilter = CType(ccbStatusFilter.GetCheckedValues(), IEnumerable(Of Integer)).ToDelimitedString(";")
    End Sub

    ''' <summary>
    ''' Rebuilds the bound list from myAbsences, keeping only entries whose status is checked; an
    ''' empty check list gives an empty grid. Setting DataSource to Nothing and back forces the grid
    ''' to rebind. The sort column and direction the grid reports are then reapplied.
    ''' </summary>
    Private Sub DoFilter()
        'Daten Filtern
        myAbsences_Filtered.Clear()
        Dim myStati = ccbStatusFilter.GetCheckedValues()
        For Each abw In myAbsences.FindAll(Function(f) myStati.Contains(f.Status))
            myAbsences_Filtered.Add(abw)
        Next

        ' DataGridView aktualisieren
        dgAbwesenheit.DataSource = Nothing
        dgAbwesenheit.DataSource = myAbsences_Filtered
        If dgAbwesenheit.SortedColumn IsNot Nothing Then _
             dgAbwesenheit.Sort(dgAbwesenheit.SortedColumn, If(dgAbwesenheit.SortOrder = SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
    End Sub



    ''' <summary>
    ''' PrinterAsync raises the print events. gpReport prints the summary grid dgPrintData, and
    ''' gpReportDetails prints the absence grid, but only when PrintDetails is True.
    ''' </summary>
    Private WithEvents PrinterAsync As PrintDialogAsync = New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private gpReportDetails As GridPrinter
    Private PrintDetails As Boolean = False
    Private ReadOnly PrintFont As Font = New Font("Verdana", 8)
    Private pCellPadding As SizeF = New SizeF(8, 4)
    Private PageNumber As Integer
    ''' <summary>
    ''' Makes PrintPage create both GridPrinters once per job, using the first page's Graphics;
    ''' BeginPrint resets it along with PageNumber.
    ''' </summary>
    Private IsPrintCalced As Boolean = False

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Refuses to print while kbDetails is still loading, because the summary rows are copied
        ' from its labels.
        If Me.kbDetails.IsReloading Then
            ShowMessage.Information("Warten Sie, bis der Kontenblock fertig geladen wurde. Versuchen Sie es danach bitte nocheinmal.")
            Exit Sub
        End If
        ' Stays disabled until PrintDialogClosed re-enables it, which prevents a second dialog
        ' from opening.
        Me.tscmdPrint.Enabled = False
        If dgPrintData Is Nothing Then
            dgPrintData = New DataGridView() With {.ReadOnly = True, .AllowUserToAddRows = False, .Visible = False}
            dgPrintData.Columns.Add("cDesc", "")
            dgPrintData.Columns.Add("cKonto", "Konto")
            dgPrintData.Columns("cKonto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgPrintData.Columns.Add("cGeplant", "Geplant")
            dgPrintData.Columns("cGeplant").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgPrintData.Columns.Add("cOffen", "Offen")
            dgPrintData.Columns("cOffen").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgPrintData.Columns.Add("cVorUrl", "Vorauss. Url")
            dgPrintData.Columns("cVorUrl").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.Controls.Add(dgPrintData)
        End If
        dgPrintData.Rows.Clear()
        ' Fills five columns in the first row; the second row leaves the last column empty.
        dgPrintData.Rows.Add(kbDetails.lblURLDesc.Text, kbDetails.lblUrlaubKonto.Text, kbDetails.lblUrlaubGeplant.Text, kbDetails.lblUrlaubRest.Text, kbDetails.lblAliqFuture.Text)
        dgPrintData.Rows.Add(kbDetails.lblZADesc.Text, kbDetails.lblZeitausgleichKonto.Text, kbDetails.lblZeitausgleichGeplant.Text, kbDetails.lblZeitausgleichRest.Text, "")
        ' Yes, the default button, prints the summary only; No also prints the absence grid.
        PrintDetails = ShowMessage.Question("Abwesenheiten werden ausgedruckt.", "Nur Urlaub und ZA Übersicht drucken?", MessageButtons.YesNo, MessageDefaultButton.Button1) = DialogResult.No
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        Me.tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub
    ''' <summary>
    ''' Each call draws one page. The header and footer appear on every page, and the summary grid
    ''' prints first. While the summary needs more pages, the method returns with HasMorePages set.
    ''' Once the summary is finished, the details grid continues 10 units lower on the same page. On
    ''' later pages it starts at the margin origin, because gpReport already reports PrintFinished.
    ''' </summary>
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgPrintData, e.Graphics, PrintFont) With {.HeaderTextCenter = Me.Text & Environment.NewLine & "Kontostände am " & Now().ToShortDateString, .HeaderTextRight = "BetriebsNr: " & CompanyId & Environment.NewLine & "MA: " & Username}
            If PrintDetails Then gpReportDetails = New GridPrinter(dgAbwesenheit, e.Graphics, PrintFont)
        End If
        PageNumber += 1 ' make it a page counter
        Dim MarginBounds As RectangleF = e.MarginBounds
        Dim PageOrigin As PointF = New PointF(MarginBounds.Left, MarginBounds.Top)
        gpReport.PrintHeaderAndFooter(MarginBounds, PageOrigin, e, PageNumber)
        gpReport.AutoScaleToPage(MarginBounds, PageOrigin, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(PageOrigin, MarginBounds, e)
            If e.HasMorePages Then Return
            ' Move PageOrigin Down since there is extra vertical space
            ' between the report and the below data.
            If PrintDetails Then PageOrigin.Y += 10
        End If
        ' When gpReportDetails is Nothing, ?. makes the comparison Nothing, which counts as False,
        ' so the block is skipped.
        If PrintDetails AndAlso gpReportDetails?.PrintFinished = False Then
            gpReportDetails.AutoScaleToPage(MarginBounds, PageOrigin, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
            gpReportDetails.PrintGrid(PageOrigin, MarginBounds, e)
            If e.HasMorePages Then Return
        End If
    End Sub
End Class
