Imports Base
Imports Chronos.Query.Mitarbeiter

''' <summary>
''' Picks employees of every company of a company group, e.g. as templates to copy into the current
''' company (Mitarbeiter › Kopieren von...).
''' </summary>
Public Class MemberListDialogV3

    Private WithEvents dtMembers As DataTable

    Public Sub New(companyId As Integer, groupNr As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.CompanyId = companyId
        dgMitarbeiter.AutoGenerateColumns = False
        dtMembers = mdlQuery_Mitarbeiter.GetMemberList_FG(groupNr)
        ' Rows come without a tick column; every row starts unticked.
        dtMembers.Columns.Add("Checked", GetType(Integer)).DefaultValue = 0
        For Each row As DataRow In dtMembers.Rows
            row("Checked") = 0
        Next
        dtMembers.DefaultView.Sort = "f_Name, Nachname, Vorname"
    End Sub

    ''' <summary>
    ''' The IDs of the ticked employees, whatever the search filter shows.
    ''' </summary>
    Public Function GetSelected() As List(Of Integer)
        Return dtMembers.Select("Checked=1").Select(Function(r) CInt(r("ID"))).ToList
    End Function

    Private Sub MemberListDialogV3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light
        dgMitarbeiter.DataSource = dtMembers
        Update_RowCount()
    End Sub

    Private Sub tscmdOK_Click(sender As Object, e As EventArgs) Handles tscmdOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub dgMitarbeiter_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgMitarbeiter.CurrentCellDirtyStateChanged
        ' A tick is taken over at once, so the count follows without leaving the cell.
        If dgMitarbeiter.IsCurrentCellDirty Then dgMitarbeiter.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dtMembers_ColumnChanged(sender As Object, e As DataColumnChangeEventArgs) Handles dtMembers.ColumnChanged
        ' Ends the row's edit so that Select already sees the new tick.
        e.Row.EndEdit()
        Update_RowCount()
    End Sub

    Private Sub Update_RowCount()
        tslblCount.Text = dtMembers.Select("Checked=1").Length & " von " & dtMembers.Rows.Count & " ausgewählt."
    End Sub

    Private Sub tstxtSearch_TextChanged(sender As Object, e As EventArgs) Handles tstxtSearch.TextChanged
        ' Wildcards and brackets are taken literally and quotes doubled, as in MemberListDialog.
        Dim sbSearch As New System.Text.StringBuilder()
        For Each c As Char In tstxtSearch.Text
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sbSearch.Append("[").Append(c).Append("]")
                Case "'"c
                    sbSearch.Append("''")
                Case Else
                    sbSearch.Append(c)
            End Select
        Next
        dtMembers.DefaultView.RowFilter = String.Format("Nachname LIKE '{0}%' OR Vorname LIKE '{0}%' OR Funktion LIKE '{0}%' OR f_Name LIKE '{0}%'", sbSearch.ToString())
    End Sub

End Class
