Imports Base
Imports Chronos.Query.KV.mdlQuery_KV

''' <summary>
''' Verwaltung › Arbeitszeit-Parameter: die Kollektivvertrags-Vorlagen des Betriebs (kvitems). Links
''' die Vorlagen, rechts ihre Werte mit der Beschreibung aus enGetKVitems; die gemeinsamen Vorlagen
''' (Betriebs-Nr 0) sind schreibgeschützt.
''' </summary>
Public Class frmKVSettings

    ''' <summary>
    ''' The company's templates, bound to lbKV through the DefaultView. Edits go straight into these
    ''' rows, and GetChanges drives both saving and the closing prompt.
    ''' </summary>
    Private prv_dtData As DataTable

    ''' <summary>Die Spalten, die bearbeitet werden (Bezeichnung bis LZ_Sa_beforeChristmas).</summary>
    Private Shared ReadOnly EditColumns As enGetKVitems() =
        [Enum].GetValues(GetType(enGetKVitems)).Cast(Of enGetKVitems).
        Where(Function(c) c >= enGetKVitems.Bezeichnung AndAlso c <= enGetKVitems.LZ_Sa_beforeChristmas).ToArray

    Private Sub frmKVSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        Me.CompanyIDLabel = Me.tslblFirmaID
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Yes saves through the toolbar button, Cancel keeps the form open, and No closes and drops
    ''' the edits.
    ''' </summary>
    Private Sub frmKVSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If prv_dtData IsNot Nothing AndAlso prv_dtData.GetChanges IsNot Nothing Then
            Select Case ShowMessage.ShowMessage.SaveChanges
                Case DialogResult.Yes : tscmdSave.PerformClick()
                Case DialogResult.Cancel : e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub ReloadForm()
        Using New WaitCursor()
            prv_dtData = GetKVitems(CompanyId)
            ' AcceptChanges marks the loaded rows Unchanged, so GetChanges later holds only the
            ' user's edits.
            prv_dtData.AcceptChanges()
            ' DisplayMember takes the enum member's name, so the table's column must have that
            ' name.
            lbKV.DisplayMember = enGetKVitems.Bezeichnung.ToString
            lbKV.DataSource = prv_dtData.DefaultView
            ' This shows the values of whichever template is selected after binding.
            ShowItem()
        End Using
    End Sub

    Private ReadOnly Property CurrentItem As DataRow
        Get
            ' This is Nothing when no template is selected; otherwise it is the DataRow behind the
            ' list item.
            Return If(lbKV.SelectedItem Is Nothing, Nothing, DirectCast(lbKV.SelectedItem, DataRowView).Row)
        End Get
    End Property

    ''' <summary>Zeigt die Werte der gewählten Vorlage, je Spalte eine Zeile.</summary>
    Private Sub ShowItem()
        ' The flag stops dgParams_CellValueChanged from writing the values being filled back into
        ' the row.
        Me.ATFormReloading = True
        dgParams.Rows.Clear()
        Dim r = CurrentItem
        If r IsNot Nothing Then
            ' Templates with ReadOnly = 1 get read-only grid rows, so their values cannot be typed
            ' over.
            Dim locked = CInt(r(enGetKVitems.ReadOnly)) = 1
            For Each c In EditColumns
                ' There is one grid row per entry in EditColumns: the caption is the enum
                ' description and the value is formatted. Tag keeps the column so CellValueChanged
                ' knows which field to write.
                Dim i = dgParams.Rows.Add(c.GetEnumDescription, FormatValue(r(c)))
                dgParams.Rows(i).Tag = c
                dgParams.Rows(i).ReadOnly = locked
            Next
        End If
        Me.ATFormReloading = False
    End Sub

    Private Shared Function FormatValue(v As Object) As String
        If IsDBNull(v) Then Return String.Empty
        ' Date columns carry only a time of day: a stored value of 07:30 on any day shows as
        ' "07:30".
        If TypeOf v Is Date Then Return CDate(v).ToString("HH:mm")
        Return v.ToString
    End Function

    ''' <summary>
    ''' Wandelt den eingegebenen Text in den Typ der Spalte (Zeiten als hh:mm); False, wenn das
    ''' nicht geht. Eine leere Zeit ist DBNull.
    ''' </summary>
    Private Shared Function ParseValue(text As String, t As Type, ByRef value As Object) As Boolean
        ' Nothing becomes an empty string before trimming.
        text = If(text, String.Empty).Trim
        If t Is GetType(Date) Then
            Dim ts As TimeSpan
            If text.Length = 0 Then value = DBNull.Value : Return True
            ' Times from 00:00 up to just below 24:00 are accepted and placed on the day of
            ' Date.MinValue, e.g. "7:30" gives 07:30 on that day. "24:00" and "-1:00" fail.
            If TimeSpan.TryParse(text, ts) AndAlso ts >= TimeSpan.Zero AndAlso ts < TimeSpan.FromDays(1) Then value = Date.MinValue.Add(ts) : Return True
            Return False
        ElseIf t Is GetType(Double) Then
            Dim d As Double
            ' Double.TryParse and Integer.TryParse use the current culture. A failure leaves the
            ' row value unchanged.
            If Double.TryParse(text, d) Then value = d : Return True
            Return False
        ElseIf t Is GetType(Integer) Then
            Dim i As Integer
            If Integer.TryParse(text, i) Then value = i : Return True
            Return False
        End If
        ' Any other column type takes the trimmed text as it is.
        value = text
        Return True
    End Function

    Private Sub lbKV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbKV.SelectedIndexChanged
        ShowItem()
    End Sub

    Private Sub dgParams_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgParams.CellValueChanged
        ' Only edits in the value column are handled, and not while ShowItem is filling the grid.
        If Me.ATFormReloading OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> cValue.Index Then Exit Sub
        Dim r = CurrentItem
        If r Is Nothing Then Exit Sub
        Dim c = CType(dgParams.Rows(e.RowIndex).Tag, enGetKVitems)
        Dim cell = dgParams.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim value As Object = Nothing
        ' The target type comes from the DataTable column. For example, "abc" in a Double column
        ' keeps the old value and marks the cell with an error.
        If ParseValue(CStr(cell.Value), prv_dtData.Columns(c).DataType, value) Then
            ' Writing into the row marks it Modified, or leaves it Added, and the save loop picks
            ' it up there.
            r(c) = value
            cell.ErrorText = String.Empty
        Else
            cell.ErrorText = "Ungültiger Wert."
        End If
    End Sub

    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click
        ' A new template gets only the company id. Its other fields start at the column defaults,
        ' and selecting the last list item shows it for editing.
        Dim r = prv_dtData.NewRow
        r(enGetKVitems.FirmaID) = CompanyId
        prv_dtData.Rows.Add(r)
        lbKV.SelectedIndex = lbKV.Items.Count - 1
    End Sub

    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        Dim r = CurrentItem
        If r Is Nothing Then Exit Sub
        ' Shared templates are protected here as well as by the read-only grid rows.
        If CInt(r(enGetKVitems.ReadOnly)) = 1 Then
            ShowMessage.ShowMessage.Information("Diese Vorlage ist schreibgeschützt.")
            Exit Sub
        End If
        ' Delete marks the row Deleted, or drops it if it was never saved. The view then no longer
        ' lists it, and ShowItem refreshes for the new selection.
        r.Delete()
        ShowItem()
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        ' EndEdit commits the cell being typed, so CellValueChanged writes it into the row before
        ' GetChanges is read.
        dgParams.EndEdit()
        Try
            ' Added and modified templates go to SetKVitem as whole rows. Deleted ones go by the
            ' Id from their Original version, because their current values cannot be read.
            For Each dr As DataRow In prv_dtData.GetChanges.TryRows
                Select Case dr.RowState
                    Case DataRowState.Added, DataRowState.Modified
                        SetKVitem(dr)
                    Case DataRowState.Deleted
                        DelKVitem(CInt(dr(enGetKVitems.Id, DataRowVersion.Original)))
                End Select
            Next
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Arbeitszeit-Parameter.")
        End Try
        ' Reloading reads the stored state again and drops anything left unsaved.
        ReloadForm()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

End Class
