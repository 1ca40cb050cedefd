' Shows a list of users in a grid with a checkbox column so the operator can pick which ones to
' import, and hands the checked bound items back to the caller. The data is supplied through the
' constructor or the DataSource property and is bound only when the form is first shown. Every
' change to a checkbox value refreshes the footer counter. The caller checks DialogResult after
' the dialog closes, then calls GetSelected.
Imports Base
Imports Base.Extensions

Public Class frmMitarbeiterImporter
    Public Property CompanyId As Integer

    Private prv_DataSource As IEnumerable(Of Base.IUser)
    Public Property DataSource As IEnumerable(Of Base.IUser)
        Get
            Return prv_DataSource
        End Get
        Set(value As IEnumerable(Of Base.IUser))
            prv_DataSource = value
        End Set
    End Property

    Public Sub New(companyId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        Me.CompanyId = companyId
        ' The window icon is derived from the image on the toolstrip description label.
        Icon = tslblDesc.Image.ToIcon
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Chains to the other constructor so InitializeComponent runs before the data is stored.
    ''' </summary>
    Public Sub New(companyid As Integer, data As IEnumerable(Of Base.IUser))
        Me.New(companyid)
        prv_DataSource = data

    End Sub

    Private Sub frmMitarbeiterImporter_Load(sender As Object, e As EventArgs) Handles Me.Load
        BackColor = ColorTable.Background.Form_Light
        tsEmpfaenger.BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light
        ' Only the designer-defined columns are shown; this must be set before binding happens in
        ' Shown.
        dgMitarbeiter.AutoGenerateColumns = False
    End Sub
    Private Sub frmMitarbeiterImporter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Binding happens here, so a DataSource assigned after construction but before showing is
        ' still used; later assignments are not rebound.
        dgMitarbeiter.DataSource = DataSource
        UpdateRowCount()
    End Sub

    ''' <summary>
    ''' A checkbox cell whose Value is Nothing converts to False and is not counted. The total comes
    ''' from DataSource, or 0 if it is Nothing. For example, 3 of 10 checked gives "3 von 10
    ''' ausgewählt."
    ''' </summary>
    Private Sub UpdateRowCount()
        Dim nCount As Integer = 0
        For Each row As DataGridViewRow In dgMitarbeiter.Rows
            If row.Cells(cChecked.Index).Value Then
                nCount += 1
            End If
        Next

        tslblCount.Text = String.Format("{0} von {1} ausgewählt.", nCount, If(DataSource?.Count, 0))
    End Sub
    Private Sub tscmdOK_Click(sender As Object, e As EventArgs) Handles tscmdOK.Click
        ' Commits a pending checkbox edit so GetSelected sees it after the dialog closes.
        dgMitarbeiter.EndEdit()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        dgMitarbeiter.EndEdit()
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub miSelectAll_Click(sender As Object, e As EventArgs) Handles miSelectAll.Click
        ' Each assignment raises CellValueChanged, so the counter updates row by row.
        dgMitarbeiter.EndEdit()
        For Each row As DataGridViewRow In dgMitarbeiter.Rows
            row.Cells(cChecked.Index).Value = True
        Next
    End Sub
    Private Sub miUnselectAll_Click(sender As Object, e As EventArgs) Handles miUnselectAll.Click
        dgMitarbeiter.EndEdit()
        For Each row As DataGridViewRow In dgMitarbeiter.Rows
            row.Cells(cChecked.Index).Value = False
        Next
    End Sub
    Private Sub miInvertSelectAll_Click(sender As Object, e As EventArgs) Handles miInvertSelectAll.Click
        dgMitarbeiter.EndEdit()
        For Each row As DataGridViewRow In dgMitarbeiter.Rows
            ' CBool turns Nothing into False, so unset cells become checked.
            row.Cells(cChecked.Index).Value = Not CBool(row.Cells(cChecked.Index).Value)
        Next
    End Sub
    Private Sub dgMitarbeiter_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellContentClick
        ' An index of -1 means a header was clicked.
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub

        If e.ColumnIndex = cChecked.Index Then
            ' A checkbox click stays an uncommitted edit until EndEdit, so committing here makes
            ' CellValueChanged fire and the count update immediately.
            dgMitarbeiter.EndEdit()
        End If
    End Sub

    Private Sub dgMitarbeiter_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellClick
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub
        ' Clicking the swap column exchanges Nachname and Vorname in the current row, which
        ' CellClick has already moved to the clicked row. A Nothing value stays Nothing.
        If e.ColumnIndex = cSwitchNames.Index Then
            Dim swap As String = dgMitarbeiter.CurrentRow.Cells(cNachname.Index).Value?.ToString()
            dgMitarbeiter.CurrentRow.Cells(cNachname.Index).Value = dgMitarbeiter.CurrentRow.Cells(cVorname.Index).Value?.ToString()
            dgMitarbeiter.CurrentRow.Cells(cVorname.Index).Value = swap
        End If
    End Sub

    Private Sub dgMitarbeiter_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellValueChanged
        UpdateRowCount()
    End Sub

    Public Function GetSelected() As List(Of Base.IUser)
        Return GetSelected(Of Base.IUser)()
    End Function

    ''' <summary>
    ''' DirectCast throws if a bound item is not a T. Results keep the grid's row order.
    ''' </summary>
    Public Function GetSelected(Of T)() As List(Of T)
        Dim retValue As New List(Of T)
        For Each row As DataGridViewRow In dgMitarbeiter.Rows
            If row.Cells(cChecked.Index).Value Then
                retValue.Add(DirectCast(row.DataBoundItem, T))
            End If
        Next
        Return retValue
    End Function
End Class
