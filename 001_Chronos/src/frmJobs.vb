' Edits the jobs (Tätigkeiten) of the current company. A grid and a set of detail controls are
' bound to one DataTable loaded by GetTaetigkeiten, so selecting a grid row shows that row's
' fields in the controls. For the advanced minimum-staffing mode, an hour-by-weekday table is
' rebuilt from the current job's text column 9 whenever the grid's current row changes, and is
' written back into that column after each cell edit. Saving checks names, sends each added or
' modified row to SetTaetigkeit and then reloads. Load must build the hour table before Shown
' triggers the first reload, because the row-change handler reads that table.
Imports Base
Imports Base.Extensions
Imports Chronos.Enumerations
Imports Chronos.FillCB
Imports Chronos.Query.Mitarbeiter
Imports Chronos.Query.Terminal
Imports Chronos.Query.Turnus

Public Class frmJobs : Inherits ATFormEx

    ''' <summary>
    ''' Holds the rows loaded by ReloadForm, and every reload replaces it with a new table. The
    ''' close prompt, the delete path and the save loop all decide what to do from its GetChanges.
    ''' </summary>
    Private dtJobs As DataTable
    ''' <summary>
    ''' Cell indexes of the dgJobs columns, so the order must match the grid's column order.
    ''' intFarbe holds an ARGB integer, and the Farbe cell is only painted from that value.
    ''' </summary>
    Public Enum enDG
        ID
        intFarbe
        Farbe
        Name
    End Enum
    ''' <summary>
    ''' Field positions inside one semicolon-separated line of the advanced text: the hour label
    ''' first, then the counts for Monday to Sunday.
    ''' </summary>
    Public Enum enDG_AdvAnz
        Zeit
        Mo
        Di
        Mi
        [Do]
        Fr
        Sa
        So
    End Enum

    Private Sub frmTaetigkeit_FormClosing(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.FormClosingEventArgs) _
      Handles Me.FormClosing

        ' Pending cell and row edits are committed first, so the GetChanges check below also sees
        ' them.
        dgJobs.EndEdit()
        If dgJobs.CurrentRow IsNot Nothing Then
            DirectCast(dgJobs.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

        ' No closes the form and drops the edits, while Cancel keeps the form open.
        If dtJobs.GetChanges.HasRows Then
            Select Case ShowMessage.SaveChanges
                Case DialogResult.Yes
                    tscmdSave_Click(tscmdSave, EventArgs.Empty)
                    ' A successful save ends in ReloadForm, which loads a new table with no
                    ' changes. If changes are still there, the save was stopped by a missing name
                    ' or by an error, so the form stays open.
                    If dtJobs.GetChanges.HasRows Then e.Cancel = True
                Case DialogResult.No
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Applies the form colors and fills the mode combo. It also builds the hour table before any
    ''' data is loaded.
    ''' </summary>
    Private Sub frmTaetigkeit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        tsHeader.BackColor = ColorTable.Background.Form_Light
        BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light

        CompanyIDLabel = tslblFirmaID

        dgJobs.HighlightIgnoreCols = {enDG.Farbe}
        ' Fills the combo's items from the MinAnzMode enum. BindDatatable binds SelectedValue to
        ' the job's mode column later, so the items must exist first.
        mdlMySQL.Enum(cbMinAnzMode, EnumExtensions.ToDataTable(TimeWalker.MinAnzMode.Off), False)
        dgMinAnzAdvanced.AutoGenerateColumns = False
        cTime.DefaultCellStyle.BackColor = ColorTable.Background.DatagridCell_Disabled

        ' Must run before the first ReloadForm, because dgJobs_CurrentRowChanged casts
        ' dgMinAnzAdvanced.DataSource to DataTable and loops over its rows.
        CreateMinAnzAdvTable()
    End Sub

    Private Sub frmTaetigkeit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Paints the form completely before the reload runs under the wait cursor.
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()

        Using New WaitCursor

            ' The flag and the disabled buttons stay set for the whole reload. Any exception is
            ' caught and shown, so the buttons and the flag below are always reset.
            ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdSave.Enabled = False

            Try
                Using grememberdg As New RememberDGRow(dgJobs)
                    dgJobs.AutoGenerateColumns = False
                    dtJobs = GetTaetigkeiten(CompanyId)
                    dgJobs.DataSource = dtJobs
                End Using

                ' Bindings have to be redone because dtJobs is a new table each time, and the old
                ' bindings still point to the previous one.
                BindDatatable()
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Aktualisieren des Formulars.")
            End Try

            tscmdRefresh.Enabled = True
            tscmdSave.Enabled = True
            ATFormReloading = False

        End Using

    End Sub

    Private Sub BindDatatable()

        If dtJobs IsNot Nothing Then
            ' Clearing first matters because WinForms throws when a second binding is added for a
            ' property that is already bound, and reloads call this method again and again.
            txtName.DataBindings.Clear()
            txtKurz.DataBindings.Clear()
            ckBereitschaft.DataBindings.Clear()
            ckJobForceColor.DataBindings.Clear()
            ckJobShow.DataBindings.Clear()
            ckKurzPrint.DataBindings.Clear()
            ckAllIn.DataBindings.Clear()
            ckIgnoreOverlap.DataBindings.Clear()
            ckTurnus1.DataBindings.Clear()
            ckShowKurzInPlaner.DataBindings.Clear()
            cbMinAnzMode.DataBindings.Clear()
            nudMinAnz.DataBindings.Clear()

            ' The controls bind to the same DataTable object as dgJobs, so they share its position
            ' and follow the grid's current row. OnPropertyChanged writes each change into the row
            ' at once, not only on validation.
            txtName.DataBindings.Add("Text", dtJobs, enGetTaetigkeiten.Name.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            txtKurz.DataBindings.Add("Text", dtJobs, enGetTaetigkeiten.Kurz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckBereitschaft.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.Bereitschaft.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckJobForceColor.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.ForceColor.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckJobShow.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.Visible.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckKurzPrint.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.ShowKurz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckAllIn.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.AllIn.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckIgnoreOverlap.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.IgnoreOverlap.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckTurnus1.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.Turnus1.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckShowKurzInPlaner.DataBindings.Add("CheckState", dtJobs, enGetTaetigkeiten.ShowKurzInPlaner.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            cbMinAnzMode.DataBindings.Add("SelectedValue", dtJobs, enGetTaetigkeiten.MinAnzMode.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            nudMinAnz.DataBindings.Add("Value", dtJobs, enGetTaetigkeiten.MinAnz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
        End If
    End Sub

    Private Sub dgJobs_CurrentRowChanged(sender As Object, e As EventArgs) Handles dgJobs.CurrentRowChanged
        Dim previewColor As Color = Color.White

        If dgJobs.CurrentRow IsNot Nothing Then
            ' A null, DBNull, non-numeric or zero color leaves the preview white. Any other value
            ' is read as an ARGB integer.
            If dgJobs.CurrentRow.Cells(enDG.intFarbe).Value IsNot Nothing Then
                Dim FarbIDint = 0
                Dim cFarbe As DataGridViewCell

                cFarbe = dgJobs.CurrentRow.Cells(enDG.intFarbe)
                If cFarbe IsNot Nothing AndAlso cFarbe.Value IsNot Nothing AndAlso _
                    Not IsDBNull(cFarbe.Value) AndAlso Integer.TryParse(cFarbe.Value.ToString, FarbIDint) AndAlso _
                        FarbIDint <> 0 Then
                    previewColor = Color.FromArgb(FarbIDint)
                End If
            End If

            ' Columns 7, 8 and 9 of the job row are read by position: the first hour, the last
            ' hour and the advanced text. They must match the column order returned by
            ' GetTaetigkeiten.
            Dim drv As DataRowView = dgJobs.CurrentRow.DataBoundItem
            txtMinAnzAdvancedFrom.Text = drv(7).ToString.ToTimeShort
            txtMinAnzAdvancedTo.Text = drv(8).ToString.ToTimeShort
            Dim MinAnzAdv As String = drv(9).ToString
            ' The text holds one line per hour in the format written by
            ' dgMinAnzAdvanced_CellValidated, for example "08:00;2;2;2;2;2;0;0". Empty text gives
            ' a single empty line that matches no hour, so every row is reset.
            Dim MinAnzAdvSplit() As String = Split(MinAnzAdv, Environment.NewLine)
            Dim dt As DataTable
            dt = CType(dgMinAnzAdvanced.DataSource, DataTable)
            For Each dr As DataRow In dt.Rows
                Dim IsInside As Boolean = False
                Dim cTimeColName As String = dr.Item(cTime.Index).ToString
                For Each row As String In MinAnzAdvSplit
                    Dim Linesplit As String() = row.Split(CType(";", Char))
                    ' When a line starts with the row's label, fields 1 to 7 go into Mo to So. In
                    ' the example, row "08:00" gets 2,2,2,2,2,0,0. Each line must therefore have
                    ' at least eight fields.
                    If Linesplit(enDG_AdvAnz.Zeit).Trim = cTimeColName Then
                        'gefunden - anzeigen und werte auch eintragen
                        For i = 1 To dt.Columns.Item("So").Ordinal
                            dr.Item(i) = Linesplit(i)
                        Next
                        dr.Item(dt.Columns.Item("Visible").Ordinal) = 1
                        IsInside = True
                    End If
                Next
                'hier wurde kein Text gefunden - Wert zurücksetzen (falls nötig)
                If IsInside = False Then
                    ' Runs up to and including Visible, so the counts and the visibility flag are
                    ' all cleared.
                    For i = 1 To dt.Columns.Item("Visible").Ordinal
                        dr.Item(i) = 0
                    Next
                End If
            Next

            ' Visibility is then worked out again from the hour range, whatever was set above, and
            ' the RowFilter shows only the rows it marks.
            RefreshMinAnzAdvGridLines()
        End If

        ' Farbvorschau erstellen
        cmdColor.BackColor = previewColor
    End Sub

    ''' <summary>
    ''' Runs after every rebind and paints each row's Farbe cell from its intFarbe value, using
    ''' white for zero or non-numeric values.
    ''' </summary>
    Private Sub dgJobs_DataBindingComplete(ByVal sender As Object, ByVal e As  _
        System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
            Handles dgJobs.DataBindingComplete

        For Each dgr As DataGridViewRow In dgJobs.Rows
            Dim rowColor As Color = Color.White

            If dgr.Cells(enDG.intFarbe).Value IsNot Nothing Then
                Dim IntFarbe = 0
                If Integer.TryParse(dgr.Cells(enDG.intFarbe).Value.ToString, IntFarbe) Then
                    If IntFarbe <> 0 Then
                        rowColor = Color.FromArgb(IntFarbe)
                    End If
                End If

                dgr.Cells(enDG.Farbe).Style.BackColor = rowColor
                ' The selection color is set to the same value, so a selected row still shows its
                ' job color.
                dgr.Cells(enDG.Farbe).Style.SelectionBackColor = rowColor
            End If
        Next
    End Sub

    Private Sub tscmdAdd_Click(sender As Object, e As EventArgs) Handles tscmdAdd.Click
        ' The new row only exists in dtJobs until the next save. Its ID is treated as 0 by the
        ' delete path.
        dtJobs.Rows.Add(dtJobs.NewRow)
        dgJobs.SelectLastRow
        txtName.Focus()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ' Moving the focus to the label takes it away from the bound editors. ReloadForm then
        ' replaces the table and drops unsaved edits without asking.
        lblNameDesc.Focus()
        ReloadForm()
    End Sub

    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click

        ' The new-row placeholder and an empty selection are ignored.
        If dgJobs.CurrentRow Is Nothing OrElse dgJobs.CurrentRow.IsNewRow Then Return

        ' DBNull, which means a row that was never saved, becomes 0. The usage checks and the
        ' branch for unsaved rows rely on this.
        Dim id As Integer = If(IsDBNull(dgJobs.CurrentRow.Cells(enDG.ID).Value), 0, DirectCast(dgJobs.CurrentRow.Cells(enDG.ID).Value, Integer))

        ' The form refuses to delete when the grid shows fewer than three rows. With two rows, for
        ' example, nothing is deleted.
        If dgJobs.RowCount < 3 Then
            ShowMessage.Information("Mindestens eine Tätigkeit muss vorhanden sein. Wenn Sie diese löschen möchten, erstellen Sie zuerst eine neue Tätigkeit, oder wählen für die Ausgewählte einen neuen Namen.")
            Return
        End If

        ' A job still used in a rotation (Turnus) or in actual times (IST) is never deleted.
        ' Either count above zero stops the delete.
        If GetTurnuslinesByJob_Count(id) > 0 Then
            ShowMessage.Information("Die ausgewählte Tätigkeit wird noch in einem oder mehreren Turnussen verwendet und kann daher nicht gelöscht werden.")
            Return
        End If

        If GetIstByJob_Count(id) > 0 Then
            ShowMessage.Information("Die ausgewählte Tätigkeit wird noch in einer oder mehreren IST-Zeiten verwendet und kann daher nicht gelöscht werden.")
            Return
        End If

        If DialogResult.Yes = ShowMessage.Question("Möchten Sie die Tätigkeit '" & dgJobs.CurrentRow.Cells(enDG.Name).Value.ToString & "' löschen?", "", MessageButtons.YesNo, MessageDefaultButton.No) Then

            Using New RememberDGRow(dgJobs)

                ' Nur in der GridView löschen, da Add allein nicht ausreicht.
                If id = 0 Then
                    ' An unsaved row needs no database call. The Return inside Using still
                    ' disposes the RememberDGRow.
                    dgJobs.Rows.Remove(dgJobs.CurrentRow)
                    Return
                End If

                Dim drDel As DataRow = DirectCast(dgJobs.CurrentRow.DataBoundItem, DataRowView).Row
                ' The job is deleted in the database at once, without waiting for Save.
                DelTaetigkeit(id)
                If dtJobs.GetChanges.HasRows Then
                    ' Other jobs have unsaved edits, so only the deleted row is taken out of the table.
                    ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
                    dgJobs.CurrentCell = Nothing
                    ' Delete followed by AcceptChanges detaches the row, so it does not appear in
                    ' the next GetChanges.
                    drDel.Delete()
                    drDel.AcceptChanges()
                Else
                    ReloadForm()
                End If

            End Using

        End If
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click

        ' Taking the focus from the detail controls lets their bound values reach the row before
        ' saving.
        lblNameDesc.Focus()

        dgMinAnzAdvanced.EndEdit()
        Dim oldCurrent As DataGridViewCell = dgMinAnzAdvanced.CurrentCell
        ' Clearing the current cell and setting it again forces the cell to validate.
        ' dgMinAnzAdvanced_CellValidated then writes the latest hour counts into column 9 before
        ' the rows are read.
        dgMinAnzAdvanced.CurrentCell = Nothing
        dgMinAnzAdvanced.CurrentCell = oldCurrent
        If dgMinAnzAdvanced.CurrentRow IsNot Nothing Then
            DirectCast(dgMinAnzAdvanced.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If
        dgJobs.EndEdit()
        If dgJobs.CurrentRow IsNot Nothing Then
            DirectCast(dgJobs.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

        Using New WaitCursor

            tscmdSave.Enabled = False
            tscmdRefresh.Enabled = False

            Try

                For Each dr As DataGridViewRow In dgJobs.Rows
                    ' A blank or whitespace-only name stops the save, and that row becomes
                    ' current. An empty second row, for example, gives the message "Tätigkeit
                    ' Nummer 2".
                    If Not dr.Cells(enDG.Name).Value.ToString.Trim.Length > 0 Then
                        ShowMessage.Information("Tätigkeit Nummer " & (dr.Index + 1).ToString & " hat keinen Namen. Speichern abgebrochen.")
                        If dgJobs.CurrentCell IsNot Nothing Then dgJobs.CurrentCell = dr.Cells(dgJobs.CurrentCell.ColumnIndex)
                        txtName.Focus()
                        txtName.SelectAll()
                        ' Returning inside Try still runs Finally, so the buttons are enabled
                        ' again. ReloadForm is skipped, so the edits are kept.
                        Return
                    End If
                Next

                If dtJobs.GetChanges.HasRows Then
                    ' Each colour channel comes from Random.Next(0, 255), so it lies between 0 and
                    ' 254, and alpha is always 255.
                    Dim rand = New Random()
                    For Each dr As DataRow In dtJobs.GetChanges.Rows
                        Select Case dr.RowState
                            Case DataRowState.Added, DataRowState.Modified
                                ' Only added rows whose color column 10 is still 0 get a random
                                ' color. The value is written into the copy returned by
                                ' GetChanges, and the displayed table receives it through the
                                ' reload.
                                If dr.RowState = DataRowState.Added AndAlso CType(dr(10), Integer) = 0 Then
                                    Dim newColor As Color = Color.FromArgb(255, rand.Next(0, 255), rand.Next(0, 255), rand.Next(0, 255))
                                    dr(10) = newColor.ToArgb
                                End If

                                ' Columns are passed by position, with CompanyId in place of
                                ' column 1. Integer flags equal to 1 become True, and any other
                                ' value becomes False.
                                SetTaetigkeit(CType(dr(0), Integer), CompanyId,
                                              dr(2).ToString, dr(3).ToString,
                                              CType(dr(4), Integer) = 1,
                                              CType(dr(5), TimeWalker.MinAnzMode),
                                              CType(dr(6), Integer),
                                              CType(dr(7), TimeSpan), CType(dr(8), TimeSpan),
                                              dr(9).ToString,
                                              CType(dr(10), Integer),
                                              CType(dr(11), Integer) = 1,
                                              CType(dr(12), Integer) = 1,
                                              CType(dr(13), Integer) = 1,
                                              CType(dr(14), Integer) = 1,
                                              CType(dr(15), Integer) = 1,
                                              CType(dr(16), Integer) = 1,
                                              CType(dr(17), Integer) = 1,
                                              CType(dr(18), Integer) = 1)

                        End Select
                    Next
                End If
            Catch ex As Exception
                ' Returning here skips ReloadForm, so the unsaved rows stay. A pending close is
                ' then cancelled, because changes remain.
                ShowMessage.Exception(ex, "Fehler beim Speichern der Tätigkeiten.")
                Return
            Finally
                tscmdSave.Enabled = True
                tscmdRefresh.Enabled = True
            End Try

        End Using

        ' Runs only after a successful save, because a failed save returns above.
        ReloadForm()
    End Sub

    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click

        ' The chosen color is stored as an ARGB integer in the intFarbe cell, which writes it into
        ' the bound row. The Farbe cell is painted to match.
        If DialogResult.OK = cdColor.ShowDialog(Me) Then

            cmdColor.BackColor = cdColor.Color
            dgJobs.CurrentRow.Cells(enDG.intFarbe).Value = cdColor.Color.ToArgb
            dgJobs.CurrentRow.Cells(enDG.Farbe).Style.BackColor = cdColor.Color
            dgJobs.CurrentRow.Cells(enDG.Farbe).Style.SelectionBackColor = cdColor.Color

            ' ARGB 0 is the value the grid treats as no color, so the button text says so.
            If cdColor.Color.ToArgb = 0 Then
                cmdColor.Text = "keine Farbe"
            Else
                cmdColor.Text = ""
            End If
        End If

    End Sub

    Private Sub txtMinAnzAdvancedFrom_TextChanged(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedFrom.TextChanged

    End Sub

    Private Sub txtMinAnzAdvancedFrom_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMinAnzAdvancedFrom.Validating
        ' Only whole hours are kept. If ToTimeShort gives "20:30" while the last hour is "17:00",
        ' the result is min(20, 17) = 17, so the field becomes "17:00". Text that cannot be parsed
        ' cancels validation, and the focus stays in the field.
        Dim parsed As String = txtMinAnzAdvancedFrom.Text.ToTimeShort
        Dim Time As TimeSpan = New TimeSpan()
        If parsed.Length > 0 AndAlso TimeSpan.TryParse(parsed & ":00", Time) Then
            Dim newTime As Integer = Time.Hours
            newTime = Math.Min(newTime, TimeSpan.Parse(txtMinAnzAdvancedTo.Text).Hours)
            txtMinAnzAdvancedFrom.Text = newTime.ToString.PadLeft(2, "0"c) & ":00"
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMinAnzAdvancedFrom_Validated(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedFrom.Validated
        If dgJobs.CurrentRow IsNot Nothing Then
            Dim drv As DataRowView = dgJobs.CurrentRow.DataBoundItem
            ' Writes the adjusted hour into column 7. Recomputing the grid lines then hides hours
            ' that are now outside the range.
            drv(7) = txtMinAnzAdvancedFrom.Text
            RefreshMinAnzAdvGridLines()
        End If
    End Sub

    Private Sub txtMinAnzAdvancedTo_TextChanged(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedTo.TextChanged

    End Sub

    Private Sub txtMinAnzAdvancedTo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMinAnzAdvancedTo.Validating
        ' The mirror of the first-hour check, using Max. A last hour of "06:00" with a first hour
        ' of "08:00" becomes "08:00", so the range never runs backwards.
        Dim parsed As String = txtMinAnzAdvancedTo.Text.ToTimeShort
        Dim Time As TimeSpan = New TimeSpan()
        If parsed.Length > 0 AndAlso TimeSpan.TryParse(parsed & ":00", Time) Then
            Dim newTime As Integer = Time.Hours
            newTime = Math.Max(newTime, TimeSpan.Parse(txtMinAnzAdvancedFrom.Text).Hours)
            txtMinAnzAdvancedTo.Text = newTime.ToString.PadLeft(2, "0"c) & ":00"
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMinAnzAdvancedTo_Validated(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedTo.Validated
        If dgJobs.CurrentRow IsNot Nothing Then
            Dim drv As DataRowView = dgJobs.CurrentRow.DataBoundItem
            ' Writes into column 8, then recomputes which hour rows are visible.
            drv(8) = txtMinAnzAdvancedTo.Text
            RefreshMinAnzAdvGridLines()
        End If
    End Sub

    ''' <summary>
    ''' Marks an hour as visible when it lies within the range, counting both ends. For the range
    ''' 08:00 to 12:00, the five rows 08:00 to 12:00 are shown.
    ''' </summary>
    Private Sub RefreshMinAnzAdvGridLines()
        If dgJobs.CurrentRow IsNot Nothing Then
            Dim dt As DataTable = CType(dgMinAnzAdvanced.DataSource, DataTable)
            Dim timeFrom As TimeSpan = CType(CType(dgJobs.CurrentRow.DataBoundItem, DataRowView)(7), TimeSpan)
            Dim timeTo As TimeSpan = CType(CType(dgJobs.CurrentRow.DataBoundItem, DataRowView)(8), TimeSpan)
            For Each dr As DataRow In dt.Rows
                Dim time As TimeSpan = TimeSpan.Parse(dr("Zeit").ToString & ":00")
                dr("Visible") = If(time >= timeFrom AndAlso time <= timeTo, 1, 0)
            Next
        End If
    End Sub

    Private Sub CreateMinAnzAdvTable()
        ' The column order is a contract. Zeit is 0, Mo to So are 1 to 7 and Visible is 8, and the
        ' loops over ordinals in the row-change and cell handlers depend on it.
        Dim dt = New DataTable
        dt.Columns.Add("Zeit", GetType(System.String))
        dt.Columns.Add("Mo", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Di", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Mi", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Do", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Fr", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Sa", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("So", GetType(Int32)).DefaultValue = 0
        dt.Columns.Add("Visible", GetType(Int32)).DefaultValue = 0
        'Datatable füllen mit Zeiten
        For i = 0 To 23
            Dim dr = dt.NewRow
            dr("Zeit") = i.ToString.PadLeft(2, "0"c) & ":00"
            dt.Rows.Add(dr)
        Next
        ' The filter is set on DefaultView, and a grid bound to the table shows that view, so only
        ' rows with Visible = 1 are displayed.
        dt.DefaultView.RowFilter = "Visible = 1"
        dgMinAnzAdvanced.DataSource = dt
    End Sub

    ''' <summary>
    ''' Set while ckBereitschaft_CheckedChanged changes the check boxes itself, so a nested
    ''' CheckedChanged event skips the logic.
    ''' </summary>
    Private ckBereitschaftCheckedChanging As Boolean = False

    Private Sub cbMinAnzMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMinAnzMode.SelectedIndexChanged
        Dim Modus As TimeWalker.MinAnzMode = CType(cbMinAnzMode.SelectedValue, TimeWalker.MinAnzMode)
        ' Only shows a message when the edition check fails. The selected mode is kept anyway.
        If Modus = TimeWalker.MinAnzMode.Personaldata AndAlso Not Edition.CheckSilent(SoftwareEdition.Professional) Then
            ShowMessage.Information("Automatische Besetzung anhand Personaldaten benötigt ApoTimer Professional und die anonymisierten Verkaufsdaten Ihres Warenwirtschaftsprogramms.")
        End If
        ' Simple and Personaldata both use the single number field, with different captions.
        ' Advanced uses the hour range and the grid instead.
        lblMinAnzDesc.Visible = (Modus = TimeWalker.MinAnzMode.Simple OrElse Modus = TimeWalker.MinAnzMode.Personaldata)
        nudMinAnz.Visible = (Modus = TimeWalker.MinAnzMode.Simple OrElse Modus = TimeWalker.MinAnzMode.Personaldata)
        If Modus = TimeWalker.MinAnzMode.Simple Then
            lblMinAnzDesc.Text = "Mindestanzahl"
        ElseIf Modus = TimeWalker.MinAnzMode.Personaldata Then
            lblMinAnzDesc.Text = "Verkäufe pro MA"
        End If
        lblMinAnzAdvDesc.Visible = (Modus = TimeWalker.MinAnzMode.Advanced)
        lblMinAnzAdvDesc2.Visible = (Modus = TimeWalker.MinAnzMode.Advanced)
        txtMinAnzAdvancedFrom.Visible = (Modus = TimeWalker.MinAnzMode.Advanced)
        txtMinAnzAdvancedTo.Visible = (Modus = TimeWalker.MinAnzMode.Advanced)
        dgMinAnzAdvanced.Visible = (Modus = TimeWalker.MinAnzMode.Advanced)
    End Sub

    Private Sub dgMinAnzAdvanced_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMinAnzAdvanced.CellContentClick

    End Sub

    Private Sub dgMinAnzAdvanced_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgMinAnzAdvanced.CellValidating
        Select Case e.ColumnIndex
            Case cMo.Index, cDi.Index, cMi.Index, cDo.Index, cFr.Index, cSa.Index, cSo.Index
                Dim valInt As Integer = 0
                ' A missing, non-numeric, zero or negative entry is replaced with "0" in the
                ' editor. An entry of "abc" or "-3" becomes 0, while "5" is kept. Validation is
                ' never cancelled.
                If Integer.TryParse(e.FormattedValue.ToString, valInt) AndAlso valInt > 0 Then
                    'gültig - nichts zu tun
                Else
                    If dgMinAnzAdvanced.EditingControl IsNot Nothing Then
                        dgMinAnzAdvanced.EditingControl.Text = "0"
                    End If
                End If
        End Select
    End Sub

    Private Sub dgMinAnzAdvanced_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgMinAnzAdvanced.CellValidated
        If dgJobs.CurrentRow IsNot Nothing Then
            Dim value As String = String.Empty
            Dim dt As DataTable = CType(dgMinAnzAdvanced.DataSource, DataTable)
            For Each dr As DataRow In dt.Rows
                ' Hidden hours are left out of the text. Narrowing the range and then editing a
                ' cell therefore drops the counts of the hidden hours.
                If CInt(dr.Item(dt.Columns.Item("Visible").Ordinal)) = 0 Then 'Visibletest
                Else
                    If value.Length > 0 Then
                        value &= Environment.NewLine
                    End If
                    Dim valueRow As String = String.Empty
                    ' Builds "Zeit;Mo;...;So", for example "08:00;2;2;2;2;2;0;0". The lines are
                    ' joined with Environment.NewLine, which is the format
                    ' dgJobs_CurrentRowChanged splits.
                    For i = 0 To dt.Columns.Item("So").Ordinal
                        If valueRow.Length > 0 Then
                            valueRow &= ";"
                        End If
                        valueRow &= dr(i).ToString
                    Next
                    value &= valueRow
                End If
            Next
            CType(dgJobs.CurrentRow.DataBoundItem, DataRowView).Item(9) = value
        End If
    End Sub

    Private Sub ckBereitschaft_CheckedChanged(sender As Object, e As EventArgs) Handles ckBereitschaft.CheckedChanged
        If Not ckBereitschaftCheckedChanging Then
            ckBereitschaftCheckedChanging = True
            ' Unchecking Bereitschaft also unchecks Turnus1. Turnus1 is then enabled only while
            ' Bereitschaft is checked.
            If Not ckBereitschaft.Checked AndAlso ckTurnus1.Checked Then
                ckTurnus1.Checked = False
                ckBereitschaft.Checked = False
            End If
            ckBereitschaftCheckedChanging = False
        End If
        ckTurnus1.Enabled = ckBereitschaft.Checked
    End Sub

    Private Sub ckTurnus1_CheckedChanged(sender As Object, e As EventArgs) Handles ckTurnus1.CheckedChanged

    End Sub

    Private Sub ckAllIn_CheckedChanged(sender As Object, e As EventArgs) Handles ckAllIn.CheckedChanged
        If dgJobs.CurrentRow Is Nothing Then Return
        Dim drv As DataRowView = CType(dgJobs.CurrentRow.DataBoundItem, DataRowView)
        ' While AllIn is checked, the payout box is forced on and cannot be changed.
        ckPayoutLZ.Enabled = Not ckAllIn.Checked
        If Not ckPayoutLZ.Checked AndAlso ckAllIn.Checked Then ckPayoutLZ.Checked = True
    End Sub

    Private Sub ckPayoutLZ_CheckedChanged(sender As Object, e As EventArgs) Handles ckPayoutLZ.CheckedChanged

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
    End Sub

    Private Sub txtName_LostFocus(sender As Object, e As EventArgs) Handles txtName.LostFocus
        If dgJobs.CurrentRow Is Nothing Then Return
        Dim drv As DataRowView = CType(dgJobs.CurrentRow.DataBoundItem, DataRowView)
        ' Ending the row edit when the name box loses focus commits the name to the row. The grid
        ' then shows it, and GetChanges includes it.
        drv.EndEdit()
    End Sub

    Private Sub txtKurz_TextChanged(sender As Object, e As EventArgs) Handles txtKurz.TextChanged
        ' When the short name is empty, the example in the check box caption uses the text "BSP".
        Dim tKurz As String = If(String.IsNullOrEmpty(txtKurz.Text), "BSP", txtKurz.Text)
        ckKurzPrint.Text = String.Format("'Kurz' in IST-Spalte anzeigen (z.B. 8:00-12:00 [{0}])", tKurz)
    End Sub
End Class
