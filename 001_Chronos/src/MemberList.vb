' Shows a list of members in a grid bound to a DataTable, tracks whether that table holds unsaved
' edits, and reports each change of that state through DataChanged. The add button opens a
' selection dialog, marks every current row deleted, then adds the chosen members, undeleting rows
' whose original ID matches so that kept members count as unchanged. Callers read IDs or names
' from the remaining rows, then call AcceptChanges after saving or RejectChanges to revert; both
' clear the unsaved flag.
Imports System.ComponentModel
Imports ApoTime
Imports Base
Imports Chronos.NewDT.Mitarbeiter

Public Class MemberList
    Public Event DataChanged(UnsavedChanges As Boolean)
#Region "Allgemein"

    <PropertyTab()>
    Public Property Headertext As String
        Get
            Return tslblHeader.Text
        End Get
        Set(value As String)
            tslblHeader.Text = value
        End Set
    End Property

    Public Property FilterByRight As Integer = 0

    ''' <summary>
    ''' SelectedUIDs reads column 0 as an integer ID and SelectedUserNames reads columns 2 and 1, so
    ''' any table assigned through DataSource must keep that column order.
    ''' </summary>
    Private prv_dtData As DataTable = mdlNewDT_Mitarbeiter.GetMemberListDialog()
    Public Property DataSource As DataTable
        Get
            Return prv_dtData
        End Get
        Set(value As DataTable)
            ' A newly assigned table becomes the baseline: the flag is cleared even if the table
            ' already holds pending row changes.
            prv_dtData = value
            dgData.DataSource = prv_dtData
            prv_UnsavedChanges = False
            RaiseEvent DataChanged(prv_UnsavedChanges)
        End Set
    End Property


    Private prv_UnsavedChanges As Boolean = False
    Public ReadOnly Property UnsavedChanges As Boolean
        Get
            Return prv_UnsavedChanges
        End Get
    End Property

#End Region

    Public intFirmaID As Integer = CurrentUser.CompanyID

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        tsHeader.Renderer = New Base.ToolstripW10Renderer
        ' Columns come from the designer; without this, binding would add a column for every table
        ' field.
        dgData.AutoGenerateColumns = False
        dgData.DataSource = prv_dtData
    End Sub


    Public Sub AcceptChanges()
        prv_dtData.AcceptChanges()
        prv_UnsavedChanges = False
        RaiseEvent DataChanged(prv_UnsavedChanges)
    End Sub
    Public Sub RejectChanges()
        prv_dtData.RejectChanges()
        prv_UnsavedChanges = False
        RaiseEvent DataChanged(prv_UnsavedChanges)
    End Sub

    Public Function SelectedUIDs() As List(Of Integer)
        SelectedUIDs = New List(Of Integer)
        For Each dr As DataRow In DataSource.Rows
            ' Deleted rows have no current version, so reading their items would throw; "selected"
            ' here means every remaining row, not the grid selection.
            If dr.RowState = DataRowState.Deleted Then Continue For
            SelectedUIDs.Add(CInt(dr.Item(0)))
        Next
    End Function
    Public Function SelectedUserNames() As List(Of String)
        SelectedUserNames = New List(Of String)
        For Each dr As DataRow In DataSource.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            ' A row with column 1 "B" and column 2 "A" yields "A B".
            SelectedUserNames.Add(dr.Item(2).ToString & " " & dr.Item(1).ToString)
        Next
    End Function
    Private Sub tscmdAdd_Click(sender As Object, e As EventArgs) Handles tscmdAdd.Click
        Dim frmDialog As New MemberListDialog(intFirmaID)
        If prv_dtData.Rows.Count > 0 Then
            frmDialog.Selected = prv_dtData
        End If
        frmDialog.FilterByRight = FilterByRight
        If DialogResult.OK = frmDialog.ShowDialog(Me) Then
            ' Deleting an Added row removes it from the collection outright, so walking from the
            ' end keeps the remaining indexes valid.
            For intRow As Integer = prv_dtData.Rows.Count - 1 To 0 Step -1
                prv_dtData.Rows(intRow).Delete()
            Next

            For Each drSource As DataRow In frmDialog.Selected.Rows
                Dim blnRowAlreadyInList As Boolean = False
                For Each drTarget As DataRow In prv_dtData.Rows
                    If drTarget.RowState = DataRowState.Deleted Then
                        ' A deleted row only has an original version. If ID 5 was listed and is
                        ' chosen again, its row is restored rather than added twice, so it shows
                        ' no change.
                        If CInt(drTarget(0, DataRowVersion.Original)) = CInt(drSource(0)) Then
                            drTarget.RejectChanges()
                            blnRowAlreadyInList = True
                            Exit For
                        End If
                    End If
                Next

                If Not blnRowAlreadyInList Then
                    ' Copies source columns 0–4, 7 and 8 by position, skipping 5 and 6.
                    prv_dtData.Rows.Add(drSource(0), drSource(1), drSource(2), drSource(3), drSource(4), drSource(7), drSource(8))
                End If
            Next


            prv_UnsavedChanges = True
            Dim DiffTab = prv_dtData.GetChanges
            ' GetChanges returns Nothing when nothing changed, so choosing the same set again
            ' reports no unsaved changes.
            prv_UnsavedChanges = DiffTab IsNot Nothing AndAlso DiffTab.Rows.Count > 0
            RaiseEvent DataChanged(prv_UnsavedChanges)
        End If
        frmDialog.Dispose()
        dgData.AutoResizeColumns()
    End Sub

    Private Sub tscmdDel_Click(sender As Object, e As EventArgs) Handles tscmdDel.Click
        If dgData.SelectedRows.Count > 0 Then
            For Each dgRow As DataGridViewRow In dgData.SelectedRows
                ' Removing a bound grid row deletes the underlying DataRow; the flag is set
                ' without checking whether real changes remain.
                dgData.Rows.Remove(dgRow)
            Next
            prv_UnsavedChanges = True
            RaiseEvent DataChanged(prv_UnsavedChanges)
        End If
        dgData.AutoResizeColumns()
    End Sub


    Private Sub tscmdRejectChanges_Click(sender As Object, e As EventArgs) Handles tscmdRejectChanges.Click
        ' Same effect as the public RejectChanges method.
        prv_dtData.RejectChanges()
        prv_UnsavedChanges = False
        RaiseEvent DataChanged(prv_UnsavedChanges)
    End Sub

    Private Sub dgData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgData.CellContentClick

    End Sub
End Class
