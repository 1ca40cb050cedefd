Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Chronos.Query.Turnus.mdlQuery_Turnus

''' <summary>
''' Turnus › Neu › Vorlage einfügen: wählt den Turnus eines Mitarbeiters des Betriebs (_FirmaID), dessen
''' Zeilen der Aufrufer nach OK über _TurnusID als neuen Turnus übernimmt.
''' </summary>
Public Class frmTurnusTemplate

    ''' <summary>
    ''' Set _FirmaID before the form is shown, because Load reads it to fetch the employees of that
    ''' company.
    ''' </summary>
    Public Property _FirmaID As Integer
    ''' <summary>
    ''' Assigned only in cmdOK_Click, so the caller should read it only after DialogResult is OK.
    ''' </summary>
    Public Property _TurnusID As Integer

    Private Sub frmTurnusTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        dgTurnusse.AutoGenerateColumns = False

        Dim dtMembers As DataTable = GetMemberListDialog(_FirmaID)
        ' An expression column joins last and first name with a space; the combo shows it, sorted
        ' by last name and then first name.
        dtMembers.Columns.Add("Name", GetType(String), "Nachname + ' ' + Vorname")
        dtMembers.DefaultView.Sort = "Nachname, Vorname"
        cbMitarbeiter.DisplayMember = "Name"
        cbMitarbeiter.ValueMember = "ID"
        ' The data source is set after DisplayMember and ValueMember, so the selection change it
        ' raises finds the ID as the value and loads that employee's list.
        cbMitarbeiter.DataSource = dtMembers.DefaultView
    End Sub

    Private Sub cbMitarbeiter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMitarbeiter.SelectedIndexChanged
        ' Any value that is not an Integer, such as Nothing when no employee is selected, empties
        ' the grid.
        If TypeOf cbMitarbeiter.SelectedValue Is Integer Then
            dgTurnusse.DataSource = GetTurnusList(CInt(cbMitarbeiter.SelectedValue))
        Else
            dgTurnusse.DataSource = Nothing
        End If
        ' An employee with no Turnus leaves no current row, which keeps OK disabled.
        cmdOK.Enabled = dgTurnusse.CurrentRow IsNot Nothing
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If dgTurnusse.CurrentRow Is Nothing Then Exit Sub
        _TurnusID = DirectCast(dgTurnusse.CurrentRow.DataBoundItem, TurnusHeader).Id
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgTurnusse_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusse.CellDoubleClick
        ' A RowIndex of -1 is the header row, so only data cells act as OK.
        If e.RowIndex >= 0 Then cmdOK.PerformClick()
    End Sub

End Class
