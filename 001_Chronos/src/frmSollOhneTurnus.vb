' Shows one user's target-time deviations in two grids: one-time deviations keyed by date, and
' repeating deviations keyed by ID. ReloadForm fills both grids from the query modules and
' post-processes their rows. The filter handlers, the edit and delete commands and the print
' handlers all read the tables and grid selection it leaves behind. IsBusy raises ATFormReloading,
' so filter changes made during a reload are ignored. The two SelectionChanged handlers keep at
' most one grid selected, and the commands use that to decide which grid they act on.
Imports Base
Imports Base.Extensions

''' <summary>
''' Formular zur Anzeige von Soll-Zeiten ohne Turnus.
''' </summary>
Friend Class frmSollOhneTurnus
    '''<summary>
    ''' hold the lastet sollOhneTurnus dataTable
    '''</summary>
    Dim dtSollOhneTurnusList As System.Data.DataTable
    ''' <summary>
    ''' Table bound to the repeating-deviations grid; it is replaced on every reload, and the status
    ''' filter of the repeating grid works on its DefaultView.
    ''' </summary>
    Dim dtDeviation_Rep As DataTable
    ''' <summary>
    ''' Underlined font for the "?" cells of the difference column; it is created on first use and
    ''' then reused on every formatting call, not built per cell.
    ''' </summary>
    Private UnderlineFont As Font


    Private prv_IsBusy As Boolean
    ''' <summary>
    ''' Busy flag for long operations. Setting it also sets ATFormReloading, so the filter
    ''' TextChanged handlers do nothing during a reload. It disables refresh, new, edit and delete,
    ''' and shows or removes the animation overlay.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value

            Me.ATFormReloading = value
            tscmdRefresh.Enabled = Not value
            tscmdNew.Enabled = Not value
            tscmdEdit.Enabled = Not value
            tscmdLoeschen.Enabled = Not value

            If value Then
                AnimationControls.AttachTo(Me)
            Else
                AnimationControls.RemoveFrom(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prepares both grids and restores the saved status filters. It runs before the first reload,
    ''' so the checked values are in place when ReloadForm applies the one-time filter.
    ''' </summary>
    Private Sub frmSollOhneTurnus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        Me.tsHeader.BackColor = Base.ColorTable.Background.Form_Light

        Me.dgSollzeiten.AutoGenerateColumns = False
        Me.dgSollzeitenZyklisch.AutoGenerateColumns = False

        tsOnetimeDeviation.Renderer = New Base.ToolstripW10Renderer()
        tsPeriodicDeviation.Renderer = tsOnetimeDeviation.Renderer

        Me.UsernameLabel = tslblUsername
        kbDetails.CompanyId = Me.CompanyId
        kbDetails.UserId = Me.UserID

        ' Both status boxes are filled from the DeviationState enum as a table and filter on the
        ' Status column of the one-time list query.
        FillCCB.mdlFillCCB.Enum(tsccbStatus_OnetimeDeviation.CheckedComboBox, Deviations.DeviationState.Erstellt.ToDataTable, FillCCB.mdlFillCCB.CheckedComboboxDisplayMemer.Desc, False)
        tsccbStatus_OnetimeDeviation.CheckedComboBox.FilterColumnName = Query.Turnus.mdlQuery_Turnus.enGetSollOhneTurnus_List.Status.ToString

        Dim StatusFilter$ = CurrentUser.Settings.SollOhneTurnus.StatusFilter
        ' The saved filter is a ";"-joined list of state values, as written by the TextChanged
        ' handlers; an empty setting leaves the box as filled.
        If StatusFilter.Length > 0 Then tsccbStatus_OnetimeDeviation.SetCheckedValues(StatusFilter.ToListOfInt)


        FillCCB.mdlFillCCB.Enum(Me.tsccbStatus_RepeatingDeviation.CheckedComboBox, Deviations.DeviationState.Erstellt.ToDataTable, FillCCB.mdlFillCCB.CheckedComboboxDisplayMemer.Desc, False)
        Me.tsccbStatus_RepeatingDeviation.CheckedComboBox.FilterColumnName = Query.Turnus.mdlQuery_Turnus.enGetSollOhneTurnus_List.Status.ToString

        Dim StatusFilter_Rep$ = CurrentUser.Settings.SollOhneTurnus.StatusFilter_Rep
        If StatusFilter_Rep <> [String].Empty Then Me.tsccbStatus_RepeatingDeviation.SetCheckedValues(StatusFilter_Rep.ToListOfInt)


    End Sub
    ''' <summary>
    ''' Handles the Shown event of the frmSollohneTurnus control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub frmSollOhneTurnus_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Repaints the form before the reload blocks the UI thread, so the window appears drawn
        ' while data loads.
        Refresh()
        ReloadForm()
    End Sub
    ''' <summary>
    ''' Liest alle Soll-Zeiten ohne Turnus ein und zeigt diese an.
    ''' </summary>
    Public Sub ReloadForm()
        ' Reloads both tables and restores the row the user had selected. The wait cursor and
        ' IsBusy stay on until the Finally block, even when loading throws.
        Using New WaitCursor()
            Try
                IsBusy = True

                ' The one-time grid counts as active when it has selected rows; otherwise the
                ' repeating grid is remembered. The SelectionChanged handlers keep at most one
                ' grid selected.
                Dim ActiveGrid As DataGridView = If(dgSollzeiten.SelectedRows.Count > 0, dgSollzeiten, dgSollzeitenZyklisch)
                Using New RememberDGRow(ActiveGrid)
                    dtSollOhneTurnusList = Query.Turnus.mdlQuery_Turnus.GetSollOhneTurnus_List(Me.UserID)

                    dgSollzeiten.DataSource = dtSollOhneTurnusList
                    ' Fills derived columns after binding. For each row, column 10 gets the text
                    ' of the state in column 9, and column 2 gets the weekday abbreviation of the
                    ' date in column 1 (current culture).
                    For Each dr As DataRow In dtSollOhneTurnusList.Rows

                        Dim Status = DirectCast(dr(9), Deviations.DeviationState)
                        dr(10) = Status.GetEnumDescription

                        dr(2) = Convert.ToDateTime(dr(1)).Date.ToString("ddd")

                        ' A date of 1 Jan 1900 in column 8 becomes DBNull, so the cell shows empty
                        ' instead of that date.
                        If CType(dr(8), Date).Date = New Date(1900, 1, 1) Then
                            dr(8) = DBNull.Value
                        End If
                    Next
                    ' The one-time status filter is applied again because the table is new on
                    ' every reload.
                    dtSollOhneTurnusList.DefaultView.RowFilter = tsccbStatus_OnetimeDeviation.CreateFilter

                    ResizeGrid(dgSollzeiten)

                    dgSollzeiten.ClearSelection()

                    dtDeviation_Rep = Query.Deviation_Rep.mdlQuery_Deviation_Rep.GetDeviation_Rep_List(Me.UserID)
                    dgSollzeitenZyklisch.DataSource = dtDeviation_Rep
                    ' Same post-processing for the repeating table, one column to the left: the
                    ' state is in 8, its text goes to 9, and the 1900 date check uses column 7.
                    ' DBNull is tested first here.
                    For Each dr As DataRow In dtDeviation_Rep.Rows

                        Dim Status = DirectCast(dr(8), Deviations.DeviationState)
                        dr(9) = Status.GetEnumDescription

                        If Not IsDBNull(dr(7)) AndAlso CType(dr(7), Date).Date = New Date(1900, 1, 1) Then
                            dr(7) = DBNull.Value
                        End If
                    Next
                    ResizeGrid(dgSollzeitenZyklisch)

                    dgSollzeitenZyklisch.ClearSelection()

                End Using

                Dim t = kbDetails.Reload()

            Catch ex As Exception
                ShowMessage.ShowMessage.Exception(ex, "Fehler beim Laden des Formulars.")

            Finally
                Me.IsBusy = False
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Sizes columns, then rows, then columns again, so column widths are fitted after the row
    ''' heights have settled.
    ''' </summary>
    Private Sub ResizeGrid(dg As DataGridView)
        dg.AutoResizeColumns()
        dg.AutoResizeRows()
        dg.AutoResizeColumns()
    End Sub

#Region "Controls"
#Region "Einmalige Abweichungen"
    Private Sub dgSollzeiten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeiten.CellContentClick

    End Sub

    ''' <summary>
    ''' Header cells report index -1; those are skipped so that only data cells open the editor.
    ''' </summary>
    Private Sub dgSollzeiten_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeiten.CellDoubleClick
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
        EditSelectedEntry()
    End Sub

    ''' <summary>
    ''' Formats the one-time grid. Date columns use the short date format "d". The difference column
    ''' shows "?" as a link-styled cell on 24 and 31 December. On other days it shows red for
    ''' negative values, empty for zero, and green with a sign for positive values (1.5 becomes
    ''' "+1.50", separator per culture).
    ''' </summary>
    Private Sub dgSollzeiten_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgSollzeiten.CellFormatting
        Dim CurrentDate = CType(dgSollzeiten.Rows(e.RowIndex).Cells(cDatum.Index).Value, Date).Date
        Select Case e.ColumnIndex
            Case cDatum.Index, cMABestaetigt.Index, cChefBestaetigt.Index
                e.CellStyle.Format = "d"
            Case cDiff.Index
                If (CurrentDate.Month = 12 AndAlso (CurrentDate.Day = 24 OrElse CurrentDate.Day = 31)) Then
                    e.Value = "?"
                    If UnderlineFont Is Nothing Then UnderlineFont = New Font(e.CellStyle.Font, FontStyle.Underline)
                    e.CellStyle.Font = UnderlineFont
                    e.CellStyle.ForeColor = Base.ColorTable.Foreground.Textbox_Link
                Else
                    Dim isOK As Decimal = CDec(e.Value)
                    Select Case isOK
                        Case Is < 0
                            e.CellStyle.ForeColor = Base.ColorTable.Foreground.Textbox_Error
                        Case 0
                            e.Value = ""
                        Case Is > 0
                            e.CellStyle.ForeColor = Base.ColorTable.Foreground.Textbox_OK
                            e.Value = "+" & isOK.ToString("F2")
                    End Select
                End If
        End Select
    End Sub

    Private Sub dgSollzeiten_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeiten.CellMouseEnter
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        ' The date of the hovered row decides whether the 24/31 December hint is shown for the
        ' difference column.
        Dim CurrentDate = CType(dgSollzeiten.Rows(e.RowIndex).Cells(cDatum.Index).Value, Date).Date
        Select Case e.ColumnIndex
            Case cDiff.Index
                If (CurrentDate.Month = 12 AndAlso (CurrentDate.Day = 24 OrElse CurrentDate.Day = 31)) Then
                    DRATEREX.HoverTip.AttachTo(dgSollzeiten, "Am 24.12. und 31.12. ist bedingt durch mögliche" & Environment.NewLine & "KV Anpassungen keine Differenz-Vorschau verfügbar.", DRATEREX.PriorityLevel.High)
                End If
            ' For the status column, builds a tooltip from the bound row. Columns 14/15 are used
            ' as creator and time, and 12/13 as last editor and time. The creator block comes
            ' first, with a blank line before the editor block; nothing is attached if both names
            ' are empty.
            Case cStatusFull.Index
                Dim CurRow = DirectCast(Me.dgSollzeiten.Rows(e.RowIndex).DataBoundItem, DataRowView)
                Dim lcmUser = CurRow(12).ToString
                Dim lcmDate = CDate(CurRow(13))
                Dim ccmUser = CurRow(14).ToString
                Dim ccmDate = CDate(CurRow(15))

                Dim txt$ = String.Empty

                If Not String.IsNullOrEmpty(ccmUser) Then
                    txt &= String.Format("Erstellt von {0}", ccmUser) & Environment.NewLine &
                        String.Format("um {0}.", ccmDate)
                End If

                If Not String.IsNullOrEmpty(lcmUser) Then
                    If Not String.IsNullOrEmpty(txt) Then txt &= Environment.NewLine & Environment.NewLine

                    txt &= String.Format("Zuletzt bearbeitet von {0}", lcmUser) & Environment.NewLine &
                        String.Format("um {0}.", lcmDate)
                End If

                If Not String.IsNullOrEmpty(txt) Then
                    DRATEREX.HoverTip.AttachTo(dgSollzeiten, txt, DRATEREX.PriorityLevel.High)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Removes the hover tip only for the two columns that attach one on enter.
    ''' </summary>
    Private Sub dgSollzeiten_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeiten.CellMouseLeave
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Select Case e.ColumnIndex
            Case cDiff.Index, cStatusFull.Index
                DRATEREX.HoverTip.RemoveFrom(dgSollzeiten)
        End Select
    End Sub

    Private Sub dgSollzeiten_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgSollzeiten.DataError
        ShowMessage.ShowMessage.Exception(e.Exception, "Column: " & dgSollzeiten.Columns(e.ColumnIndex).Name)
    End Sub


    Private Sub dgSollzeiten_GotFocus(sender As Object, e As EventArgs) Handles dgSollzeiten.GotFocus

    End Sub

    ''' <summary>
    ''' Clears the other grid when this one gets a selection, so delete, edit and reload can tell
    ''' which grid is meant.
    ''' </summary>
    Private Sub dgSollzeiten_SelectionChanged(sender As Object, e As EventArgs) Handles dgSollzeiten.SelectionChanged
        If dgSollzeiten.SelectedRows.Count > 0 Then
            dgSollzeitenZyklisch.ClearSelection()
        End If

    End Sub
    Private Sub dgSollzeiten_Sorted(sender As Object, e As EventArgs) Handles dgSollzeiten.Sorted
        ResizeGrid(dgSollzeiten)
    End Sub

    ''' <summary>
    ''' Opens the selected entry for edit.
    ''' </summary>
    Public Sub EditSelectedEntry()
        Dim CanEdit As Boolean
        If Not dgSollzeiten.CurrentRow Is Nothing Then
            Dim Dev As DataGridViewRow = dgSollzeiten.CurrentRow

            Dim DevState = DirectCast(Dev.Cells(Me.cStatus.Index).Value, Deviations.DeviationState)
            Dim isAssistent = CurrentUser.Rights.HasRightForUser(21, Me.UserID)

            If Not (Not isAssistent AndAlso DevState <> Deviations.DeviationState.Erstellt) OrElse
               DevState = Deviations.DeviationState.ChefAbgelehnt Then
                CanEdit = True
            ElseIf Not isAssistent AndAlso DevState = Deviations.DeviationState.ChefBestaetigt Then
                ShowMessage.ShowMessage.Information("Die Abweichung wurde bereits bestätigt." & Environment.NewLine &
                                 "Für Änderungswünsche diese zuerst löschen.")
            ElseIf Not isAssistent AndAlso DevState = Deviations.DeviationState.UserDelRequest Then
                ShowMessage.ShowMessage.Information("Offene Löschanfrage kann nicht bearbeitet werden." & Environment.NewLine &
                                 "Die Löschanfrage muss erst bestätigt werden.")
            End If

            If CanEdit Then
                ' One-time deviations are addressed by their date, not by an ID.
                Dim Datum As Date = DirectCast(Dev.Cells(cDatum.Index).Value, Date).Date
                OpenSubFormOnce(Datum)
            End If

        End If
    End Sub
#End Region
#Region "regelmäßige Abweichungen"
    Private Sub dgSollzeitenZyklisch_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeitenZyklisch.CellContentClick

    End Sub
    Private Sub dgSollzeitenZyklisch_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSollzeitenZyklisch.CellDoubleClick
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
        EditSelectedEntry_Rep()
    End Sub


    Private Sub dgSollzeitenZyklisch_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgSollzeitenZyklisch.CellFormatting
        Select Case e.ColumnIndex
            Case cBeginnzyk.Index, cEndezyk.Index, cMABestaetigtzyk.Index, cChefBestaetigtzyk.Index
                e.CellStyle.Format = "d"
                Return
        End Select
    End Sub

    Private Sub dgSollzeitenZyklisch_SelectionChanged(sender As Object, e As EventArgs) Handles dgSollzeitenZyklisch.SelectionChanged
        If dgSollzeitenZyklisch.SelectedRows.Count > 0 Then
            dgSollzeiten.ClearSelection()
        End If

    End Sub
    Private Sub dgSollzeitenZyklisch_Sorted(sender As Object, e As EventArgs) Handles dgSollzeitenZyklisch.Sorted
        ResizeGrid(dgSollzeitenZyklisch)
    End Sub

    ''' <summary>
    ''' Opens the selected entry for edit.
    ''' </summary>
    Public Sub EditSelectedEntry_Rep()
        Dim CanEdit As Boolean
        If Not dgSollzeitenZyklisch.CurrentRow Is Nothing Then
            Dim Dev As DataGridViewRow = dgSollzeitenZyklisch.CurrentRow

            Dim DevState = DirectCast(Dev.Cells(Me.cStatusIDzyk.Index).Value, Deviations.DeviationState)
            Dim isAssistent = CurrentUser.Rights.HasRightForUser(21, Me.UserID)

            If Not (Not isAssistent AndAlso DevState <> Deviations.DeviationState.Erstellt) OrElse
               DevState = Deviations.DeviationState.ChefAbgelehnt Then
                CanEdit = True
            ElseIf Not isAssistent AndAlso DevState = Deviations.DeviationState.ChefBestaetigt Then
                ShowMessage.ShowMessage.Information("Die Abweichung wurde bereits bestätigt." & Environment.NewLine &
                                 "Für Änderungswünsche diese zuerst löschen.")
            ElseIf Not isAssistent AndAlso DevState = Deviations.DeviationState.UserDelRequest Then
                ShowMessage.ShowMessage.Information("Offene Löschanfrage kann nicht bearbeitet werden." & Environment.NewLine &
                                 "Die Löschanfrage muss erst bestätigt werden.")
            End If

            If CanEdit Then
                Dim ID As Integer = DirectCast(Dev.Cells(cIDzyk.Index).Value, Integer)
                OpenSubFormRep(ID)
            End If
        End If
    End Sub
#End Region
#End Region
#Region "Toolstrip"
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub
    ''' <summary>
    ''' Deletes or requests deletion for the current row of whichever grid has a selection, with the
    ''' one-time grid checked first. Rows the user may edit (right 21, Erstellt or ChefAbgelehnt)
    ''' are deleted after confirmation. Other rows only get their state set to UserDelRequest. Rows
    ''' already in that state get a notice.
    ''' </summary>
    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        Dim isAssistent = CurrentUser.Rights.HasRightForUser(21, Me.UserID)
        If dgSollzeiten.SelectedRows.Count > 0 AndAlso Not dgSollzeiten.CurrentRow Is Nothing Then
            Dim Dev As DataGridViewRow = dgSollzeiten.CurrentRow
            Dim DevState = DirectCast(Dev.Cells(cStatus.Index).Value, Deviations.DeviationState)
            Dim DevDate = CType(Dev.Cells(cDatum.Index).Value, Date)

            If Not (Not isAssistent AndAlso DevState <> Deviations.DeviationState.Erstellt) OrElse
               DevState = Deviations.DeviationState.ChefAbgelehnt Then

                ' The grid row is removed only when both the confirmation and the database delete
                ' succeed.
                If ShowMessage.ShowMessage.ConfirmDelete() AndAlso
               Query.Turnus.mdlQuery_Turnus.DelSollOhneTurnus_OnDate(Me.UserID, DevDate) Then
                    dgSollzeiten.Rows.Remove(Dev)

                    ' This branch can reach ChefBestaetigt, UserDelRequest or Gebucht only when
                    ' the user holds right 21. If the date is today or earlier and the user
                    ' agrees, AutoBook runs in DeleteBookedDays mode for that single day.
                    Select Case DevState
                        Case Deviations.DeviationState.ChefBestaetigt, Deviations.DeviationState.UserDelRequest, Deviations.DeviationState.Gebucht
                            If DevDate <= Now.Date AndAlso
                           ShowMessage.ShowMessage.Question("Turnusabweichung in der Vergangenheit oder heute gelöscht.",
                                         "Soll die Änderung in den Monatszettel übernommen werden?",
                                         MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.None) = DialogResult.Yes Then
                                Dim ab As New TimeWalker.AutoBook(Me.CompanyId, Me.UserID, DevDate.Date, DevDate.Date)
                                ab.Start(TimeWalker.AutoBook.BookModes.DeleteBookedDays)
                            End If
                    End Select
                End If

            ElseIf DevState <> Deviations.DeviationState.UserDelRequest Then
                'Status auf UserDelRequested setzen
                If ShowMessage.ShowMessage.ConfirmDelete() AndAlso
               Query.Turnus.mdlQuery_Turnus.SetSollOhneTurnus_Status(Me.UserID,
                                                                     DevDate,
                                                                     Deviations.DeviationState.UserDelRequest,
                                                                     Name) Then
                    ' Updates the state id and its text in the grid directly instead of reloading,
                    ' so the row reflects the request at once.
                    Dev.Cells(cStatus.Index).Value = Deviations.DeviationState.UserDelRequest
                    Dev.Cells(cStatusFull.Index).Value = Deviations.DeviationState.UserDelRequest.GetEnumDescription
                End If

            Else
                ShowMessage.ShowMessage.Information("Löschantrag wurde bereits gestellt. Bitte warten, bis dieser bestätigt oder abgelehnt wird.")
            End If

        ElseIf dgSollzeitenZyklisch.SelectedRows.Count > 0 AndAlso Not dgSollzeitenZyklisch.CurrentRow Is Nothing Then
            Dim Dev As DataGridViewRow = dgSollzeitenZyklisch.CurrentRow
            Dim DevState = DirectCast(Dev.Cells(cStatusIDzyk.Index).Value, Deviations.DeviationState)
            Dim DevID = DirectCast(Dev.Cells(cIDzyk.Index).Value, Integer)

            If Not (Not isAssistent AndAlso DevState <> Deviations.DeviationState.Erstellt) OrElse
                DevState = Deviations.DeviationState.ChefAbgelehnt Then

                ' The repeating deviation is deleted by its ID; there is no AutoBook step in this
                ' branch.
                If ShowMessage.ShowMessage.ConfirmDelete AndAlso
                   Query.Deviation_Rep.mdlQuery_Deviation_Rep.DelDeviation_Rep(DevID) Then
                    dgSollzeitenZyklisch.Rows.Remove(Dev)
                End If
            Else
                If DevState <> Deviations.DeviationState.UserDelRequest Then
                    If ShowMessage.ShowMessage.ConfirmDelete AndAlso
                   Query.Deviation_Rep.mdlQuery_Deviation_Rep.SetDeviation_Rep_State(DevID, Deviations.DeviationState.UserDelRequest, False, False) Then
                        Dev.Cells(cStatusIDzyk.Index).Value = Deviations.DeviationState.UserDelRequest
                        Dev.Cells(cStatuszyk.Index).Value = Deviations.DeviationState.UserDelRequest.GetEnumDescription
                    End If
                Else
                    ShowMessage.ShowMessage.Information("Löschantrag wurde bereits gestellt. Bitte warten, bis dieser bestätigt oder abgelehnt wird.")
                End If
            End If

        End If
    End Sub
#End Region

    Private Sub tscmdNew_ButtonClick(sender As Object, e As EventArgs) Handles tscmdNew.ButtonClick
        ' New one-time deviation starting on today's date.
        OpenSubFormOnce(Now.Date)
    End Sub

    Private Sub tscmdNewRep_Click(sender As Object, e As EventArgs) Handles tscmdNewRep.Click
        ' The new button for repeating deviations passes ID 0.
        OpenSubFormRep(0)
    End Sub

    Private Sub OpenSubFormRep(DevRepID As Integer)
        ' Repeating entries carry this fixed date into the dialog; the ID is what the edit form
        ' works from.
        OpenSubForm(DevRepID, New DateTime(1753, 1, 1), True)
    End Sub
    Private Sub OpenSubFormOnce(DevDate As Date)
        OpenSubForm(0, DevDate, False)
    End Sub
    ''' <summary>
    ''' Public entry for a one-time deviation on a date, usable without an instance of this form.
    ''' </summary>
    Public Shared Function OpenDevDialog(DevDate As Date, UserId As Integer, UserName As String, CompanyId As Integer, CloseOnOK As Boolean) As DialogResult
        Return OpenDevDialog(0, DevDate, False, UserId, UserName, CompanyId, CloseOnOK)
    End Function
    ''' <summary>
    ''' Public entry for a repeating deviation, with today as the date.
    ''' </summary>
    Public Shared Function OpenDevDialog(DevRepID As Integer, UserId As Integer, UserName As String, CompanyId As Integer, CloseOnOK As Boolean) As DialogResult
        Return OpenDevDialog(DevRepID, Now.Date, True, UserId, UserName, CompanyId, CloseOnOK)
    End Function
    Public Shared Function OpenDevDialog(DevRepID As Integer, defaultDate As Date, UserId As Integer, UserName As String, CompanyId As Integer, CloseOnOK As Boolean) As DialogResult
        Return OpenDevDialog(DevRepID, defaultDate, True, UserId, UserName, CompanyId, CloseOnOK)
    End Function
    ''' <summary>
    ''' Builds the edit dialog and shows it modally. Both kinds set _CurrentDate; only repeating
    ''' deviations also set _TurAbw_RepID.
    ''' </summary>
    Private Shared Function OpenDevDialog(DevRepID As Integer, DevDate As Date, IsRepDev As Boolean, UserId As Integer, UserName As String, CompanyId As Integer, CloseOnOK As Boolean) As DialogResult

        Dim SubForm = New frmSollOhneTurnusEdit(CloseOnOK) With {
                        .UserId = UserId,
                        .Username = UserName,
                        .CompanyId = CompanyId}
        If IsRepDev Then
            SubForm._CurrentDate = DevDate
            SubForm._TurAbw_RepID = DevRepID
        Else
            SubForm._CurrentDate = DevDate
        End If

        Return SubForm.ShowDialog()

    End Function
    ''' <summary>
    ''' Shows the edit dialog under the busy overlay and reloads both grids only when it returns OK.
    ''' Errors name the repeating or one-time kind.
    ''' </summary>
    Private Sub OpenSubForm(DevRepID As Integer, DevDate As Date, IsRep As Boolean)

        Try
            IsBusy = True
            AnimationControls.SetText(Me, "Öffne Dialog...")

            If OpenDevDialog(DevRepID, DevDate, IsRep, Me.UserID, Me.Username, Me.CompanyId, True) = Windows.Forms.DialogResult.OK Then _
                ReloadForm()

        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, String.Format("Fehler beim Öffnen der {0}Turnusabweichung.", If(IsRep, "zyklischen ", "")))
        Finally
            IsBusy = False
        End Try

    End Sub
    ''' <summary>
    ''' Edits in whichever grid holds the selection, checking the one-time grid first; with no
    ''' selection it does nothing.
    ''' </summary>
    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If dgSollzeiten.SelectedRows.Count > 0 Then
            EditSelectedEntry()
        ElseIf dgSollzeitenZyklisch.SelectedRows.Count > 0 Then
            EditSelectedEntry_Rep()
        End If

    End Sub

    Private Sub tsccbStatus_OnetimeDeviation_Click(sender As Object, e As EventArgs) Handles tsccbStatus_OnetimeDeviation.Click

    End Sub
    ''' <summary>
    ''' Re-filters the one-time grid and saves the checked states as a ";"-joined list, which Load
    ''' reads back. It is skipped while ATFormReloading is set, so filling the box does not
    ''' overwrite the saved filter.
    ''' </summary>
    Private Sub tsccbStatus_OnetimeDeviation_TextChanged(sender As Object, e As EventArgs) Handles tsccbStatus_OnetimeDeviation.TextChanged
        If Me.ATFormReloading Then Return

        dtSollOhneTurnusList.DefaultView.RowFilter = tsccbStatus_OnetimeDeviation.CreateFilter
        ResizeGrid(dgSollzeiten)
        CurrentUser.Settings.SollOhneTurnus.StatusFilter = tsccbStatus_OnetimeDeviation.GetCheckedValues.ToDelimitedString(";")
    End Sub
    Private Sub tsccbStatus_RepeatingDeviation_Click(sender As Object, e As EventArgs) Handles tsccbStatus_RepeatingDeviation.Click

    End Sub
    ''' <summary>
    ''' Counterpart for the repeating grid, saved under StatusFilter_Rep.
    ''' </summary>
    Private Sub tsccbStatus_RepeatingDeviation_TextChanged(sender As Object, e As EventArgs) Handles tsccbStatus_RepeatingDeviation.TextChanged
        If Me.ATFormReloading Then Return
        dtDeviation_Rep.DefaultView.RowFilter = tsccbStatus_RepeatingDeviation.CreateFilter
        ResizeGrid(dgSollzeitenZyklisch)
        CurrentUser.Settings.SollOhneTurnus.StatusFilter_Rep = tsccbStatus_RepeatingDeviation.GetCheckedValues.ToDelimitedString(";")
    End Sub
#Region "Print Async"

    ''' <summary>
    ''' Print dialog owned by this form; its events drive the handlers below.
    ''' </summary>
    Dim WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button stays disabled until the dialog closes, so a second dialog cannot be opened
        ' at the same time.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private gpReport As GridPrinter
    Private gpReportZyklisch As GridPrinter

    Private PrintFont As Font = New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    ''' <summary>
    ''' Resets the page state at the start of each print job, so the grid printers are built again
    ''' from the current grids.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub
    ''' <summary>
    ''' Prints the one-time grid first, across as many pages as it needs, then the repeating grid
    ''' below it. Header and footer come from the one-time printer on every page. After any grid
    ''' sets HasMorePages the handler returns, and the next page continues where it stopped.
    ''' </summary>
    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage

        If Not IsPrintCalced Then
            IsPrintCalced = True

            ' Setup the print objects (we must pass them the PrintPageEventArgs e because it
            ' contains the graphics object as well as the printable area within the margins.
            gpReport = New GridPrinter(Me.dgSollzeiten, e.Graphics, PrintFont) With {
                .HeaderTextCenter = Me.Text & Environment.NewLine & "Turnusabweichungen am " & Now.ToShortDateString,
                .HeaderTextRight = "BetriebsNr: " & CompanyId & Environment.NewLine & "MA: " & Me.Username
            }

            ' The repeating printer exists only if that grid had rows on the first page. The later
            ' RowCount check relies on this.
            If dgSollzeitenZyklisch.RowCount > 0 Then
                gpReportZyklisch = New GridPrinter(Me.dgSollzeitenZyklisch, e.Graphics, PrintFont)
            End If

        End If

        PageNumber += 1

        Dim PrintBounds As RectangleF = e.MarginBounds
        Dim cp As New System.Drawing.PointF(PrintBounds.Left, PrintBounds.Top)

        gpReport.PrintHeaderAndFooter(PrintBounds, cp, e, PageNumber)

        gpReport.AutoScaleToPage(PrintBounds, cp, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(cp, PrintBounds, e)

            If e.HasMorePages Then Return
        End If

        If dgSollzeitenZyklisch.RowCount > 0 Then

            If Not Me.gpReportZyklisch.PrintFinished Then
                ' A 10-unit gap separates the repeating grid from the end of the one-time grid.
                cp.Y += 10
                gpReportZyklisch.AutoScaleToPage(PrintBounds, cp, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

                gpReportZyklisch.PrintGrid(cp, PrintBounds, e)

                If e.HasMorePages Then Return
            End If

        End If

    End Sub
#End Region
End Class
