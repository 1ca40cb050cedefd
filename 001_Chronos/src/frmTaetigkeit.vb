' Edits the current company's list of activities in a data-bound grid and writes the list back to
' the database one row at a time. ReloadForm fetches the table, takes a second copy as a snapshot
' and binds the grid. It does this with ATFormReloading set, so the click and value-change
' handlers ignore what binding writes into the cells. A colour is stored as an ARGB integer in
' column 3 and shown as the background of column 4. When the form closes, the grid is compared
' with the snapshot to decide whether to offer saving; deleting and saving both end by reloading.
Imports Base.ShowMessage
Public Class frmTaetigkeit
    Inherits ATFormEx

    ''' <summary>
    ''' Members take the values 0 to 11 in the same order as the grid column indices that the
    ''' handlers below use directly, such as 3 for the colour integer and 4 for the painted colour
    ''' cell.
    ''' </summary>
    Enum enDG
        ID
        FirmaID
        Name
        intFarbe
        Farbe
        Kurz
        ShowKurz
        MinAnz
        ForceColor
        Visible
        Bereitschaft
        AllIn
    End Enum

    ''' <summary>
    ''' Table bound to the grid; ReloadForm replaces it on every reload, so edits made in the grid
    ''' land here.
    ''' </summary>
    Private dtTaetigkeiten As New DataTable
    ''' <summary>
    ''' Snapshot taken in ReloadForm right after the fetch; FormClosing reads it at other column
    ''' positions than the grid (10, 3, 6, 12).
    ''' </summary>
    Private dtTaetigkeiten_Clone As New DataTable

    Private Sub frmTaetigkeit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Changed As Boolean = False

        ' Adding or deleting a row changes the bound table's count, so that alone counts as a
        ' change without comparing any cells.
        If dtTaetigkeiten.Rows.Count <> dtTaetigkeiten_Clone.Rows.Count Then
            Changed = True


        Else

            ' Rows are matched by position, so grid row i is compared with snapshot row i; the
            ' check stops at the first difference.
            Dim iCount As Integer = 0
            For Each dgRow As DataGridViewRow In dgTaetigkeiten.Rows
                If Not dgRow.IsNewRow Then
                    ' Only the name, the hidden color value, Kurz, MinAnz and Visible are compared,
                    ' each against snapshot columns 2, 10, 3, 6 and 12; a DBNull cell counts as
                    ' unchanged.
                    If dgRow.Cells(2).Value IsNot DBNull.Value Then
                        If dgRow.Cells(2).Value.ToString <> dtTaetigkeiten_Clone.Rows(iCount).Item(2).ToString Then
                            Changed = True
                            Exit For
                        End If
                    End If
                    If dgRow.Cells(3).Value IsNot DBNull.Value Then
                        If CInt(dgRow.Cells(3).Value) <> CInt(dtTaetigkeiten_Clone.Rows(iCount).Item(10)) Then
                            Changed = True
                            Exit For
                        End If
                    End If
                    If dgRow.Cells(5).Value IsNot DBNull.Value Then
                        If dgRow.Cells(5).Value.ToString <> dtTaetigkeiten_Clone.Rows(iCount).Item(3).ToString Then
                            Changed = True
                            Exit For
                        End If
                    End If
                    If dgRow.Cells(7).Value IsNot DBNull.Value Then
                        If CInt(dgRow.Cells(7).Value) <> CInt(dtTaetigkeiten_Clone.Rows(iCount).Item(6)) Then
                            Changed = True
                            Exit For
                        End If
                    End If
                    If dgRow.Cells(9).Value IsNot DBNull.Value Then
                        If CInt(dgRow.Cells(9).Value) <> CInt(dtTaetigkeiten_Clone.Rows(iCount).Item(12)) Then
                            Changed = True
                            Exit For
                        End If
                    End If
                End If
                ' The new-row placeholder also advances the index, but it is last, so no real row
                ' is matched against a wrong snapshot row.
                iCount += 1
            Next
        End If

        If Changed = True Then
            ' Yes saves through the Save handler, which also reloads before the form closes; No
            ' closes without saving; Cancel keeps the form open.
            Select Case ShowMessage.SaveChanges()
                Case Windows.Forms.DialogResult.Yes
                    tscmdSave_Click(sender, New System.EventArgs)

                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select

        End If

    End Sub


    Private Sub frmTaetigkeit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        Me.ssFooter.BackColor = Base.ColorTable.Background.Form_Light
        ' The base form is given the footer label to use for the company ID.
        Me.CompanyIDLabel = Me.tslblFirmaID
    End Sub


    Private Sub frmTaetigkeit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The form paints first, then the data loads under the wait cursor, so the window does not
        ' appear blank while the query runs.
        Me.Refresh()
        Me.ReloadForm()
    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the form only when no cell is being edited; during an edit it discards the
        ' edit instead, and in both cases the key is reported as handled.
        If keyData = Keys.Escape Then  'Shortcut für Close als ESC definiert
            If Not Me.dgTaetigkeiten.IsCurrentCellInEditMode Then
                Me.Close()
            Else
                Me.dgTaetigkeiten.CancelEdit()
                Me.dgTaetigkeiten.EndEdit()
            End If
            Return True
        End If
    End Function


    Private Sub ReloadForm()
        Using New WaitCursor
            ' While this is set, CellClick and CellValueChanged do nothing, so the colour cells
            ' written by DataBindingComplete during binding do not enable Save.
            Me.ATFormReloading = True

            Using dgV As New RememberDGRow(Me.dgTaetigkeiten)
                ' Only the designer columns are used, which keeps the fixed column indices the
                ' handlers rely on.
                Me.dgTaetigkeiten.AutoGenerateColumns = False
                Me.dtTaetigkeiten = Query.Mitarbeiter.GetTaetigkeiten(Me.CompanyID)
                Me.dtTaetigkeiten_Clone = mdlPubFunc.DataTable_SelectRows(Me.dtTaetigkeiten, "")
                Me.dgTaetigkeiten.DataSource = Me.dtTaetigkeiten
            End Using
            ' Name is set to Fill only while the other columns auto-size, then set back to NotSet
            ' so it keeps the computed width without following later grid resizes.
            Me.cName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.dgTaetigkeiten.AutoResizeColumns()
            Me.cName.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet

            ' Right after a reload the grid matches the database, so there is nothing to save yet.
            Me.tscmdSave.Enabled = False

            Me.ATFormReloading = False
        End Using
    End Sub


    Private Sub dgTaetigkeiten_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaetigkeiten.CellClick
        If Not Me.ATFormReloading Then
            Select Case e.ColumnIndex
                ' Column 4 shows the colour; RowIndex >= 0 skips the header. The chosen colour is
                ' stored as ARGB in column 3, for example pure red gives -65536, and that write
                ' raises CellValueChanged, which enables Save.
                Case 4
                    If e.RowIndex >= 0 AndAlso Me.cdColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        With Me.dgTaetigkeiten.CurrentCell
                            .Style.BackColor = Me.cdColor.Color
                            .Style.SelectionBackColor = Me.cdColor.Color
                            Me.dgTaetigkeiten.CurrentRow.Cells(3).Value = Me.cdColor.Color.ToArgb
                            ' An ARGB value of 0 gets the same "keine Farbe" label that
                            ' DataBindingComplete gives to a stored 0.
                            If Me.cdColor.Color.ToArgb = 0 Then
                                .Value = "keine Farbe"
                            Else
                                .Value = ""
                            End If
                        End With
                    End If
                Case 7
                    ' Shows the hint that a minimum count of 0 hides or turns off counting.
                    Me.tslblInfo.Text = "Min. Anz.: Mit 0 das Zählen ausblenden/deaktivieren."
            End Select
        End If
    End Sub


    Private Sub dgTaetigkeiten_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgTaetigkeiten.CellPainting
        Select Case e.ColumnIndex
            ' These columns keep the grid's default painting; every other cell, headers included,
            ' since RowIndex is not checked, is drawn by hand below.
            Case 6, 8, 9, 10, 11

            Case Else
                Dim bSelected As Boolean = (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected
                Using backColorBrush As New SolidBrush(If(bSelected, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor)), _
                      foreColorBrush As New SolidBrush(If(bSelected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor)), _
                      penGridColor As New Pen(CType(sender, DataGridView).GridColor)
                    Try
                        ' The frame is moved up and left by one pixel so it lines up with the grid
                        ' lines; the selection frame and text area are inset inside it.
                        Dim MainRectangle As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y - 1, e.CellBounds.Width, e.CellBounds.Height)
                        Dim SelectionRectangle As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 2, e.CellBounds.Height - 2)
                        Dim TextRectangle As New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)

                        'Zellhintergrund zeichnen
                        e.Graphics.FillRectangle(backColorBrush, e.CellBounds)

                        'Zellrahmen zeichnen
                        e.Graphics.DrawRectangle(penGridColor, MainRectangle)

                        'Auswahlrahmen zeichnen
                        If bSelected Then
                            Using penSelectedColor As New Pen(Color.LightBlue, 1)
                                e.Graphics.DrawRectangle(penSelectedColor, SelectionRectangle)
                            End Using
                        End If

                        'Zellinhalt zeichnen
                        If e.FormattedValue IsNot Nothing AndAlso e.FormattedValue.ToString.Length > 0 Then
                            Dim sf As New StringFormat
                            sf.LineAlignment = StringAlignment.Center
                            sf.Alignment = StringAlignment.Near
                            e.Graphics.DrawString(e.FormattedValue.ToString, e.CellStyle.Font, foreColorBrush, TextRectangle, sf)
                        End If

                        'Das Painting ist abgeschlossen
                        e.Handled = True
                    Catch ex As Exception

                    End Try
                End Using
        End Select
    End Sub


    Private Sub dgTaetigkeiten_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaetigkeiten.CellValueChanged
        If Not Me.ATFormReloading Then
            ' Every committed edit enables Save, even when the value was set back to its original,
            ' because nothing is compared at this point.
            Me.tscmdSave.Enabled = True
        End If
    End Sub


    Private Sub EndEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTaetigkeiten.CurrentCellDirtyStateChanged
        If Me.dgTaetigkeiten.IsCurrentCellDirty Then
            ' Commits on every dirty change, so a checkbox toggle reaches the bound row and raises
            ' CellValueChanged without the user leaving the cell.
            Me.dgTaetigkeiten.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub


    Private Sub dgTaetigkeiten_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgTaetigkeiten.DataBindingComplete
        For rIndex As Integer = 0 To Me.dgTaetigkeiten.Rows.Count - 1
            With Me.dgTaetigkeiten.Rows(rIndex)
                ' A row whose colour is DBNull keeps the default look. A stored 0 is painted white
                ' and labelled "keine Farbe"; any other value, such as -65536, paints that ARGB
                ' colour (red) with no text.
                If Not IsDBNull(.Cells(3).Value) Then
                    Dim cBack As Color
                    If CInt(.Cells(3).Value) = 0 Then
                        cBack = Color.White
                        .Cells(4).Value = "keine Farbe"
                    Else
                        cBack = Drawing.Color.FromArgb(CInt(.Cells(3).Value))
                        .Cells(4).Value = ""
                    End If
                    .Cells(4).Style.BackColor = cBack
                    .Cells(4).Style.SelectionBackColor = cBack
                End If
            End With
        Next
    End Sub


    Private Sub tscmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdRefresh.Click
        ' Reloads from the database and drops unsaved grid edits without asking.
        Me.ReloadForm()
    End Sub


    Private Sub tscmdLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdLoeschen.Click
        If Me.dgTaetigkeiten.CurrentRow Is Nothing OrElse Me.dgTaetigkeiten.CurrentRow.IsNewRow Then

        Else
            ' A row that has not been saved yet has a DBNull ID, and the usage checks then run
            ' with 0.
            Dim iJobID As Integer = If(IsDBNull(Me.dgTaetigkeiten.CurrentRow.Cells(0).Value), 0, DirectCast(Me.dgTaetigkeiten.CurrentRow.Cells(0).Value, Integer))
            ' RowCount includes the new-row placeholder when it is shown, so in that case a count
            ' below 3 leaves at most one real activity, which must not be deleted.
            If Me.dgTaetigkeiten.RowCount < 3 Then
                ShowMessage.Information("Mindestens eine Tätigkeit muss vorhanden sein. Wenn Sie diese löschen möchten, erstellen Sie zuerst eine neue Tätigkeit, oder wählen für die Ausgewählte einen neuen Namen.")
            ElseIf Query.Turnus.GetTurnuslinesByJob_Count(iJobID) > 0 Then
                ShowMessage.Information("Die ausgewählte Tätigkeit wird noch in einem oder mehreren Turnussen verwendet und kann daher nicht gelöscht werden.")
            ElseIf Query.Terminal.GetIstByJob_Count(iJobID) > 0 Then
                ShowMessage.Information("Die ausgewählte Tätigkeit wird noch in einer oder mehreren IST-Zeiten verwendet und kann daher nicht gelöscht werden.")
            Else
                ' No is the default button, so pressing Enter does not delete.
                If Windows.Forms.DialogResult.Yes = ShowMessage.Question("Möchten Sie die Tätigkeit '" & Me.dgTaetigkeiten.CurrentRow.Cells(2).Value.ToString & "' löschen?", "", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) Then
                    Using dgV As New RememberDGRow(Me.dgTaetigkeiten)
                        ' The delete goes straight to the database and the reload follows, which
                        ' also discards any other unsaved edits in the grid.
                        Query.Mitarbeiter.DelTaetigkeit(iJobID)
                        Me.ReloadForm()
                    End Using
                End If
            End If
        End If
    End Sub


    Private Sub tscmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdSave.Click
        ' One command is built with all parameters added once, using placeholder values; each row
        ' then only overwrites those values and runs the command.
        Using DBCmd As New Base.Database.DBCommand(CSQLCmd.Mitarbeiter.SetTaetigkeiten, Base.Database.Database.Connection)
            DBCmd.AddParameter("ID", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("FirmaID", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("Name", Base.Database.DBDataType.Varchar, "")
            DBCmd.AddParameter("Kurz", Base.Database.DBDataType.Varchar, "")
            DBCmd.AddParameter("ShowKurz", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("MinAnz", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("Farbe", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("ForceCOlor", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("Visible", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("Bereitschaft", Base.Database.DBDataType.Integer, 0)
            DBCmd.AddParameter("AllIn", Base.Database.DBDataType.Integer, 0)
            For Each dgRow As DataGridViewRow In Me.dgTaetigkeiten.Rows
                ' Rows without a name and the new-row placeholder are skipped and not written.
                If Not dgRow.IsNewRow AndAlso Not IsDBNull(dgRow.Cells(2).Value) AndAlso dgRow.Cells(2).Value.ToString <> "" Then
                    DBCmd.SetParameter("ID", dgRow.Cells(0).Value)
                    DBCmd.SetParameter("FirmaID", Me.CompanyID)
                    DBCmd.SetParameter("Name", dgRow.Cells(2).Value.ToString)
                    DBCmd.SetParameter("Kurz", dgRow.Cells(5).Value.ToString)
                    ' DBNull checkbox-style values are sent as 0, except Visible, which defaults
                    ' to 1, so a row with no value set stays visible.
                    DBCmd.SetParameter("ShowKurz", If(IsDBNull(dgRow.Cells(6).Value), 0, dgRow.Cells(6).Value))
                    DBCmd.SetParameter("MinAnz", If(IsDBNull(dgRow.Cells(7).Value), 0, dgRow.Cells(7).Value))
                    DBCmd.SetParameter("Farbe", If(IsDBNull(dgRow.Cells(3).Value), 0, dgRow.Cells(3).Value))
                    DBCmd.SetParameter("ForceColor", If(IsDBNull(dgRow.Cells(8).Value), 0, dgRow.Cells(8).Value))
                    DBCmd.SetParameter("Visible", If(IsDBNull(dgRow.Cells(9).Value), 1, dgRow.Cells(9).Value))
                    DBCmd.SetParameter("Bereitschaft", If(IsDBNull(dgRow.Cells(10).Value), 0, dgRow.Cells(10).Value))
                    DBCmd.SetParameter("AllIn", If(IsDBNull(dgRow.Cells(11).Value), 0, dgRow.Cells(11).Value))
                    ' The first failed execution stops the loop; rows already written stay
                    ' written, and the rows after it are not sent.
                    If Base.DBActions.ExecNonQueryAsync(DBCmd, "SetTaetigkeiten") = False Then Exit For
                End If
            Next
        End Using
        ' The reload runs even after a failure, so unsaved grid edits are replaced by what the
        ' database now holds.
        Me.ReloadForm()
    End Sub

End Class
