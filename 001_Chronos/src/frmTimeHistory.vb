' Shows a company's employees next to their archived time-stamp imports, and lets system
' administrators restore bookings from that archive. ReloadForm fetches both tables and drops
' archive rows whose employee is not in the member list. It then links the remaining rows to the
' members through a DataRelation on ID and MAID. Because bsTimeStamps is chained to bsMember
' through that relation, the lower grid shows the selected employee's rows. Load only styles and
' configures the grids, and data is loaded on Shown and on each refresh.
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter
Imports Chronos.Query.Terminal

Public Class frmTimeHistory

    ''' <summary>
    ''' Parent binding source; bsTimeStamps is chained to it, so moving the member selection changes
    ''' the child list.
    ''' </summary>
    Private bsMember As New BindingSource
    Private bsTimeStamps As New BindingSource
    Private Sub frmTimeHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        ssMember.BackColor = Me.BackColor
        ssTime.BackColor = Me.BackColor

        Me.CompanyIDLabel = tslblFirmaID

        dgMember.HighlightColor = Base.ColorTable.Background.Form_Dark
        dgTimeData.HighlightColor = dgMember.HighlightColor

        dgMember.AutoGenerateColumns = False
        dgTimeData.AutoGenerateColumns = False

        ' The restore button and its separator are visible only to system administrators.
        tscmdRestore.Visible = CurrentUser.IsSysAdm
        tsSplitter.Visible = CurrentUser.IsSysAdm

    End Sub

    Private Sub frmTimeHistory_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Painting first lets the form appear before the data load blocks the UI thread.
        Me.Refresh()
        ReloadForm()

    End Sub

    Private Sub ReloadForm()
        ' Disabled during the load so a click cannot start a second reload; enabled again after
        ' the wait cursor is disposed.
        tscmdRefresh.Enabled = False

        Using New Base.WaitCursor

            Dim DS As New DataSet

            Dim dtMember As DataTable = GetMemberList(Me.CompanyId, False, False)
            dtMember.TableName = "Members"
            DS.Tables.Add(dtMember)
            sslblMember.Text = "Anzahl: " & dtMember.Rows.Count

            Dim dtTimeStamps As DataTable = GetImportArchive(Me.CompanyId)

            ' Walks backwards so that removing a row never shifts rows not yet visited.
            ' blnWasFound is True when the MAID has no member, which marks the row for removal,
            ' and the member lookup runs only when MAID differs from the previous row. Example:
            ' MAIDs 5, 5, 7 with members {5}: the 7 row is removed, the first 5 row is checked and
            ' kept, and the second 5 row reuses that result.
            Dim LastMAID As Integer = -1
            Dim blnWasFound As Boolean = True
            For I As Integer = dtTimeStamps.Rows.Count - 1 To 0 Step -1
                Dim drTS As DataRow = dtTimeStamps.Rows(I)
                Dim MAID As Integer = CInt(drTS(1))
                If MAID <> LastMAID Then
                    blnWasFound = True
                    LastMAID = MAID
                    For Each drMA As DataRow In dtMember.Rows
                        Dim TestMAID As Integer = CInt(drMA(0))
                        If TestMAID = LastMAID Then
                            blnWasFound = False
                            Exit For
                        End If
                    Next
                End If
                If blnWasFound Then dtTimeStamps.Rows.Remove(drTS)
            Next

            dtTimeStamps.TableName = "TimeStamps"
            DS.Tables.Add(dtTimeStamps)

            ' Adding the relation creates a foreign key constraint, so every remaining MAID must
            ' match a member ID, which the filter above ensures.
            Dim relMitarbeiterTimeStamps As New DataRelation("Member_TimeStamps", _
                                                             DS.Tables("Members").Columns("ID"), _
                                                             DS.Tables("TimeStamps").Columns("MAID"))

            DS.Relations.Add(relMitarbeiterTimeStamps)

            bsMember.DataSource = DS
            bsMember.DataMember = "Members"
            ' Using the relation name as DataMember makes this a child list of the current member
            ' row.
            bsTimeStamps.DataSource = bsMember
            bsTimeStamps.DataMember = "Member_TimeStamps"
            ' The grids are bound once their sources hold the tables: Mono's DataGridView joins its
            ' columns to the fields only when DataSource is set, not when the source changes later.
            dgMember.DataSource = bsMember
            dgTimeData.DataSource = bsTimeStamps
            ' Counts the time stamps of whichever member is current right after binding.
            sslblTime.Text = "Anzahl: " & dgTimeData.RowCount

            dgMember.AutoResizeColumns()
            dgTimeData.AutoResizeColumns()

        End Using

        tscmdRefresh.Enabled = True

    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub dgMember_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMember.CellContentClick
    End Sub

    Private Sub dgMember_SelectionChanged(sender As Object, e As EventArgs) Handles dgMember.SelectionChanged
        ' The child list has already followed the new selection, so its row count belongs to the
        ' new member.
        sslblTime.Text = "Anzahl: " & dgTimeData.RowCount
    End Sub

    Private Sub tscmdRestore_Click(sender As Object, e As EventArgs) Handles tscmdRestore.Click
        Try
            Dim dgMemberRow As DataGridViewRow = dgMember.CurrentRow
            ' Column 0 of the member row is read as the MAID, as in the filter in ReloadForm.
            Dim drv As DataRowView = CType(dgMemberRow.DataBoundItem, DataRowView)
            If drv IsNot Nothing Then
                Dim MAID As Integer = CInt(drv(0))
                Using dlg As New VonBisDialog("Gewünschten Zeitraum zum wiederherstellen wählen:")
                    If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Runs only when the dialog returns OK. Any exception from the row lookup
                        ' or the restore reaches the Catch and is shown to the user.
                        RestoreFromImportArchive(MAID, dlg.Beginn, dlg.Ende)
                        ShowMessage.Information("Buchungen wiederhergestellt.")
                    End If
                End Using

            End If
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Wiederherstellen von Buchungen aus der History.")
        End Try
    End Sub
End Class
