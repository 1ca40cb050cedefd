' Dialog for creating, editing or deleting a company's member group. When shown, it loads the
' company's full member list once. If a group ID was given, it then loads the group's name and
' member IDs and filters the full list down to those members for the list control. Saving writes
' the group header first, then replays the list's pending row changes as per-member inserts or
' deletes. The ATFormReloading flag stops refresh and delete from running while a reload is in
' progress.
Imports Base.Extensions

Public Class frmMemberGroup

    ''' <summary>
    ''' Zero means the group is not saved yet. The constructor sets it, a missing group resets it,
    ''' and each save replaces it with the ID the query returns.
    ''' </summary>
    Private prv_ID As Integer
    Public ReadOnly Property ID As Integer
        Get
            Return prv_ID
        End Get
    End Property

    Private dtMemberList As DataTable

    Public Sub New()
        InitializeComponent()

        Call Construct()
    End Sub

    Public Sub New(ByVal iID As Integer)
        prv_ID = iID

        InitializeComponent()

        Call Construct()
    End Sub

    Private Sub Construct()
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light

        Me.CompanyIDLabel = tslblFirmaID

        If ID > 0 Then
            Me.Text = "Gruppe bearbeiten"
        Else
            Me.Text = "Gruppe erstellen"
        End If
    End Sub

    Private Sub frmMemberGroup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        mlMember.intFirmaID = CompanyId

        ' Must be loaded before ReloadForm, because ReloadForm builds the displayed list by
        ' filtering this table.
        dtMemberList = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberListDialog(CompanyId)

        If ID > 0 Then ReloadForm()

        Me.ATFormReloading = False
    End Sub

    Private Sub ReloadForm()
        tscmdRefresh.Enabled = False
        tscmdSave.Enabled = False

        Using New Base.WaitCursor
            Me.ATFormReloading = True

            If ID > 0 Then
                Dim dtMember_Headline As DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberGroup(ID)

                If dtMember_Headline.HasRows Then
                    Dim dr As DataRow = dtMember_Headline.Rows(0)

                    TextBox1.Text = dr(2).ToString
                    Dim dtMember_Members As DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberGroup_Members(ID)

                    mlMember.DataSource = GetMemberListPart(dtMemberList, dtMember_Members)

                    Me.Text = "Gruppe bearbeiten"
                Else
                    ' The stored group no longer exists, so the form falls back to create mode and
                    ' the next save creates a new group.
                    prv_ID = 0
                    TextBox1.Text = ""
                    mlMember.DataSource = New DataTable

                    Me.Text = "Gruppe erstellen"
                End If
            Else
                mlMember.DataSource = New DataTable

                Me.Text = "Gruppe erstellen"
            End If

            Me.ATFormReloading = False
        End Using

        tscmdRefresh.Enabled = True
        tscmdSave.Enabled = True
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        ' The header is saved first so that ID holds the returned group ID before the member rows
        ' below are written against it.
        prv_ID = Query.Mitarbeiter.mdlQuery_Mitarbeiter.SetMemberGroup(ID, CompanyId, TextBox1.Text)

        Dim dtChanges As DataTable = mlMember.DataSource.GetChanges

        If Not IsNothing(dtChanges) AndAlso dtChanges.Rows.Count > 0 Then
            For Each dr As DataRow In dtChanges.Rows
                Select Case dr.RowState
                    Case DataRowState.Deleted
                        ' A deleted row only exposes its original version; reading the current
                        ' value would throw.
                        Query.Mitarbeiter.mdlQuery_Mitarbeiter.DelMemberGroup_Member(ID, dr(0, DataRowVersion.Original))
                    Case DataRowState.Modified, DataRowState.Added
                        Query.Mitarbeiter.mdlQuery_Mitarbeiter.SetMemberGroup_Members(ID, dr(0))
                End Select
            Next

            ' Without this, saving a second time would resend the same inserts and deletes.
            mlMember.AcceptChanges()
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        If Not Me.ATFormReloading Then
            Call Me.ReloadForm()
        End If
    End Sub

    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        If Not Me.ATFormReloading Then
            If Me.ID = 0 Then
                Base.ShowMessage.ShowMessage.Information("Gruppe wurde noch nicht gespeichert.")
            Else
                If Base.ShowMessage.ShowMessage.ConfirmDelete("Sie sind im Begriff die gesamte Gruppe zu entfernen!") Then
                    Using New Base.WaitCursor
                        Query.Mitarbeiter.mdlQuery_Mitarbeiter.DelMemberGroup(Me.ID)

                        ' Abort, rather than the OK used by save, lets the caller tell a removal
                        ' from a save.
                        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns copies of the member rows whose column 0 matches column 1 of a filter row, in filter
    ''' order. For example, filter IDs 7 then 3 give member 7 then member 3; IDs with no member are
    ''' skipped.
    ''' </summary>
    Private Function GetMemberListPart(ByVal dtMemberList As DataTable, ByVal dtFilter As DataTable) As DataTable
        Dim dtReturn As DataTable = dtMemberList.Clone

        For Each drFilter As DataRow In dtFilter.Rows
            For Each drMember As DataRow In dtMemberList.Rows
                If CInt(drFilter(1)) = CInt(drMember(0)) Then
                    dtReturn.ImportRow(drMember)

                    Exit For
                End If
            Next
        Next

        ' Marks the imported rows as unchanged, so GetChanges at save reports only later user
        ' edits.
        dtReturn.AcceptChanges()

        Return dtReturn
    End Function
End Class
