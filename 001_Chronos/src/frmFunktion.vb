Imports Base.Database
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter

Public Class frmFunktion


#Region " Declarations "

    ''' <summary>
    ''' Enumeration für Datagrid-Spaltenindex in dgFunktionen
    ''' </summary>
    Public Enum enDG
        ''' <summary>
        ''' These values must match the column order added to dgFunktionen in the designer.
        ''' FormClosing also uses them as column indexes into dtFunktionen_Clone rows, so the table
        ''' from GetFunktionen must keep Name at index 2 and Farbe at index 4.
        ''' </summary>
        ID = 0
        FirmaID = 1
        Name = 2
        MinAnz = 3
        intFarbe = 4
        Farbe = 5
    End Enum

    ''' <summary>
    ''' Aktuelle Einträge
    ''' </summary>
    ''' <remarks></remarks>
    Dim dtFunktionen As New DataTable

    Private dtFunktionen_Clone As New DataTable

#End Region 'Declarations

#Region " Form controls "

    ''' <summary>
    ''' Prüfen, ob es noch ungespeicherte Änderungen gibt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmFunktion_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim hasChanged As Boolean = False

        'Check for deleted items...
        If dtFunktionen.Rows.Count <> dtFunktionen_Clone.Rows.Count Then
            hasChanged = True
        Else
            'Check for changes
            Dim i As Integer = 0
            ' Grid rows are paired with snapshot rows through the position of their bound DataRow
            ' in dtFunktionen. Only Name and the colour value are compared here.
            For Each row As DataGridViewRow In dgFunktionen.Rows
                If row.IsNewRow = False Then
                    i = dtFunktionen.Rows.IndexOf(DirectCast(row.DataBoundItem, DataRowView).Row)
                    If row.Cells(enDG.Name).Value IsNot DBNull.Value Then
                        If row.Cells(enDG.Name).Value.ToString <> dtFunktionen_Clone.Rows(i)(enDG.Name).ToString Then
                            hasChanged = True
                            Exit For
                        End If
                    End If
                    If row.Cells(enDG.intFarbe).Value IsNot DBNull.Value Then
                        If IsDBNull(dtFunktionen_Clone.Rows(i)(enDG.intFarbe)) OrElse CInt(row.Cells(enDG.intFarbe).Value) <> CInt(dtFunktionen_Clone.Rows(i)(enDG.intFarbe)) Then
                            hasChanged = True
                            Exit For
                        End If
                    End If
                End If
                i += 1 'Index hochzählen
            Next
        End If

        If Not hasChanged = True Then
            Exit Sub
        End If

        ' Yes saves, which also reloads, and then closes. No closes without saving. Cancel keeps
        ' the form open.
        Select Case ShowMessage.SaveChanges()
            Case Windows.Forms.DialogResult.Yes
                tscmdSave_Click(sender, New System.EventArgs)
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Load form and format some controls
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmFunktion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light

        ssFooter.BackColor = Base.ColorTable.Background.Form_Light

        Me.CompanyIDLabel = tslblFirmaID
    End Sub

    ''' <summary>
    ''' Reload form when it's shown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmFunktion_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        ' With auto-generation off, only the designer columns are shown, bound through their
        ' DataPropertyName.
        dgFunktionen.AutoGenerateColumns = False
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Key Pressed (ESC)
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean 'Inherits Form
        ' Escape during an edit cancels that edit instead of closing the form. Returning True
        ' marks the key as handled.
        If keyData = Keys.Escape Then
            If Not dgFunktionen.IsCurrentCellInEditMode Then
                Me.Close()
            Else
                dgFunktionen.CancelEdit()
                dgFunktionen.EndEdit()
            End If
            Return True
        End If
        Return False
    End Function

#End Region 'Form controls

#Region " Methods "

    ''' <summary>
    ''' Refresh and load all data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReloadForm()
        Using New WaitCursor
            ' While this flag is set, CellValueChanged and CellClick return early, so loading
            ' values into the grid neither enables Save nor opens the colour dialog.
            Me.ATFormReloading = True
            'Remember gruid position!
            Using New RememberDGRow(dgFunktionen)
                dtFunktionen = GetFunktionen(Me.CompanyID)

                ' The snapshot is taken from the freshly loaded table before binding and is the
                ' baseline FormClosing compares against.
                dtFunktionen_Clone = DataTable_SelectRows(dtFunktionen, "")
                dgFunktionen.DataSource = dtFunktionen
            End Using 'RememberGridRow

            ' After a reload the grid matches the database, so there is nothing to save.
            tscmdSave.Enabled = False
            Me.ATFormReloading = False
        End Using 'WaitCursor
    End Sub

    ''' <summary>
    ''' Funktion nach dem verlassen der aktuellen Zelle aufrufen, um diverse Prüfungen vorzunehmen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgFunktionen.CellValidating
        ' The clamped text is written back into the editing control, so the committed MinAnz stays
        ' within 0 to 999. For example, "-7" is stored as 0.
        If dgFunktionen.CurrentCell.IsInEditMode Then
            Dim iValue As Integer
            Select Case e.ColumnIndex
                ' Column 3 is enDG.MinAnz.
                Case 3
                    iValue = e.FormattedValue.ToString().ToInt32()
                    Select Case iValue
                        Case Is < 0
                            iValue = 0
                        Case Is > 999
                            iValue = 999
                    End Select
                    dgFunktionen.EditingControl.Text = iValue.ToString
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Inline-Editing-Buttons; click 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFunktionen.CellContentClick

    End Sub

    ''' <summary>
    ''' Inline-Editing-Buttons; Click 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFunktionen.CellClick
        If ATFormReloading Then Exit Sub
        Select Case e.ColumnIndex
            Case 5
                If e.RowIndex < 0 Then Exit Sub
                If cdColor.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                With dgFunktionen.CurrentCell
                    .Style.BackColor = cdColor.Color
                    .Style.SelectionBackColor = cdColor.Color
                    ' The hidden intFarbe column is bound to Farbe, so the ARGB value written here
                    ' is what reaches the DataTable and tscmdSave_Click.
                    dgFunktionen.CurrentRow.Cells(enDG.intFarbe).Value = cdColor.Color.ToArgb

                    ' An ARGB value of 0 is the "no colour" marker, the same rule
                    ' DataBindingComplete applies when loading.
                    If cdColor.Color.ToArgb = 0 Then
                        'Kein FARBmuster einfügen
                        .Value = "keine Farbe"
                    Else
                        .Value = ""
                    End If
                End With
            Case 3
                ' A MinAnz of 0 hides or disables the count.
                tslblInfo.Text = "Min. Anz.: Mit 0 das Zählen ausblenden/deaktivieren."
        End Select

    End Sub

    ''' <summary>
    ''' Fehler/Warnungen werden unterdrückt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgFunktionen.CellPainting
        Dim sb As SolidBrush
        Dim sbFont As SolidBrush

        Dim IsSelected = (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected
        'Create the solid brush from the style's background color 
        'if not selected, otherwise, from the style's selection background color 
        sb = New SolidBrush(If(IsSelected, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor))
        sbFont = New SolidBrush(If(IsSelected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor))

        Dim p As New Pen(CType(sender, DataGridView).GridColor)
        ' If anything below throws, the exception is swallowed and e.Handled stays False, so the
        ' grid falls back to its default painting for that cell.
        Try
            ' Each cell draws its border one pixel up and left, so neighbouring borders overlap.
            ' For bounds (10,20,100,22): r2 is (9,19,100,22), rect is (10,20,98,20) and the text
            ' area r3 is (11,21,96,18).
            Dim r2 As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y - 1, e.CellBounds.Width, e.CellBounds.Height)
            Dim rect As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 2, e.CellBounds.Height - 2)
            Dim r3 As New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)

            e.Graphics.FillRectangle(sb, e.CellBounds)
            e.Graphics.DrawRectangle(p, r2)

            If IsSelected Then
                Using selPen As New Pen(Color.LightBlue, 1)
                    e.Graphics.DrawRectangle(selPen, rect)
                End Using
            End If

            If Not e.FormattedValue Is Nothing AndAlso e.FormattedValue.ToString.Length > 0 Then

                Using sf As New StringFormat()
                    sf.LineAlignment = StringAlignment.Center
                    sf.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(e.FormattedValue.ToString, e.CellStyle.Font, sbFont, r3, sf)
                End Using
            End If

            ' This stops the grid's own painting from drawing over the custom cell.
            e.Handled = True
        Catch ex As Exception
        Finally
            sb.Dispose()
            sbFont.Dispose()
            p.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Save button im toolstrip "aktivieren"
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFunktionen.CellValueChanged
        If ATFormReloading Then Exit Sub
        tscmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Application does not fire pending changes event to the data grid view until the control leaves edit mode.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Verwendung: e.g. Combos in Datagrids</remarks>
    Private Sub EndEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFunktionen.CurrentCellDirtyStateChanged
        If dgFunktionen.IsCurrentCellDirty Then
            ' Committing on the first dirty change raises CellValueChanged, which enables Save
            ' without the user having to leave the cell.
            dgFunktionen.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Formatieren der Zeile, vor der Bearbeitung
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgFunktionen.DataBindingComplete
        For i As Integer = 0 To dgFunktionen.Rows.Count - 1
            With dgFunktionen.Rows(i)
                ' Rows with a DBNull colour keep the default style. A colour of 0 is shown white
                ' and labelled, and any other value is read as ARGB, so -65536 becomes opaque red.
                If Not IsDBNull(.Cells(enDG.intFarbe).Value) Then
                    Dim FarbeWert As Color
                    If CInt(.Cells(enDG.intFarbe).Value) = 0 Then
                        FarbeWert = Color.White
                        .Cells(enDG.Farbe).Value = "keine Farbe"
                    Else
                        FarbeWert = Color.FromArgb(CInt(.Cells(enDG.intFarbe).Value))
                        .Cells(enDG.Farbe).Value = ""
                    End If
                    .Cells(enDG.Farbe).Style.BackColor = FarbeWert
                    .Cells(enDG.Farbe).Style.SelectionBackColor = FarbeWert
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Neu laden
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Funktion löschen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Löschen nur möglich, wenn keine Zuordnung zu einem Mitarbeiter vorhanden</remarks>
    Private Sub tscmdLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdLoeschen.Click
        If dgFunktionen.CurrentRow Is Nothing Then Exit Sub
        ' The new-row placeholder has no database record to delete.
        If dgFunktionen.CurrentRow.IsNewRow = True Then Exit Sub

        ' A DBNull ID is treated as 0.
        Dim inID As Integer = If(IsDBNull(dgFunktionen.CurrentRow.Cells(enDG.ID).Value), 0, DirectCast(dgFunktionen.CurrentRow.Cells(enDG.ID).Value, Integer))

        ' Deletion is refused while any employee still uses the function.
        If mdlQuery_Mitarbeiter.GetMemberByFunction_Count(inID) > 0 Then
            ShowMessage.Information("Die ausgewälte Funktion wird noch bei einem oder mehreren Mitarbeitern verwendet und kann daher nicht gelöscht werden.")
            Exit Sub
        End If

        ' The default button is the second one, so pressing Enter does not delete.
        If ShowMessage.Question("Möchten Sie die Funktion '" & dgFunktionen.CurrentRow.Cells(enDG.Name).Value.ToString & "' löschen?", "", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        'Jetzt löschen
        Using New RememberDGRow(Me.dgFunktionen)
            ' The delete runs against the database at once, not on Save, and the reload that
            ' follows replaces the grid with database state, so any unsaved edits in other rows
            ' are lost.
            mdlQuery_Mitarbeiter.DelFunktion(inID)

            ReloadForm()
        End Using
    End Sub

    ''' <summary>
    ''' Alle Änderungen übernehmen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdSave.Click
        ' The parameters are created once and their values are overwritten for each row.
        Using dbCmd = New DBCommand(CSQLCmd.Mitarbeiter.SetFunktionen, Database.Connection)
            '    IN pID Bigint(20), IN pFirmaID BigInt(20),
            '         IN pName varchar(250), IN pMinAnz int(3),
            '         IN pFarbe int(11), IN pLastUpdate timestamp(14))
            dbCmd.AddParameter("ID", DBDataType.BigInt, 0)
            dbCmd.AddParameter("FirmaID", DBDataType.BigInt, 0)
            dbCmd.AddParameter("Name", DBDataType.VarChar, "")
            dbCmd.AddParameter("MinAnz", DBDataType.BigInt, 0)
            dbCmd.AddParameter("Farbe", DBDataType.BigInt, 0)
            For Each row As DataGridViewRow In dgFunktionen.Rows
                ' Every named row is sent, whether it was changed or not. Rows with an empty or
                ' DBNull name are skipped and therefore never saved.
                If Not row.IsNewRow AndAlso Not IsDBNull(row.Cells(enDG.Name).Value) AndAlso row.Cells(enDG.Name).Value.ToString <> "" Then

                    'Set change parameters
                    dbCmd.SetParameter("ID", row.Cells(enDG.ID).Value)
                    ' The company always comes from the form, never from the row's FirmaID cell.
                    dbCmd.SetParameter("FirmaID", Me.CompanyID)
                    dbCmd.SetParameter("Name", row.Cells(enDG.Name).Value)
                    ' A DBNull MinAnz or colour is saved as 0.
                    If IsDBNull(row.Cells(enDG.MinAnz).Value) Then
                        dbCmd.SetParameter("MinAnz", 0)
                    Else
                        dbCmd.SetParameter("MinAnz", row.Cells(enDG.MinAnz).Value)
                    End If
                    If IsDBNull(row.Cells(enDG.intFarbe).Value) Then
                        dbCmd.SetParameter("Farbe", 0)
                    Else
                        dbCmd.SetParameter("Farbe", row.Cells(enDG.intFarbe).Value)
                    End If

                    'Execute Command
                    If Base.DBActions.ExecNonQueryAsync(dbCmd, "SetFunktionen") = False Then Exit For
                End If
            Next
        End Using

        'nochmal Neu laden..
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Fehler/Warnungen werden unterdrückt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgFunktionen_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgFunktionen.DataError
        ' Grid data errors raise neither a dialog nor an exception.
        e.ThrowException = False
    End Sub

#End Region 'Methods

End Class
