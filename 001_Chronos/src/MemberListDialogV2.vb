''' <summary>
''' The employee picker of MemberListV2: MemberListDialog with the selection handed in and out as a
''' list of employee IDs instead of a table.
''' </summary>
Public Class MemberListDialogV2
    Inherits MemberListDialog

    Public Sub New(companyId As Integer)
        MyBase.New(companyId)
    End Sub

    ''' <summary>
    ''' Ticks exactly these employees; IDs that are not in the company's list are ignored.
    ''' </summary>
    Public Sub SetSelected(ids As List(Of Integer))
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        For Each id As Integer In ids
            dt.Rows.Add(id)
        Next
        Selected = dt
    End Sub

    ''' <summary>
    ''' The ticked employees that the right filter leaves visible.
    ''' </summary>
    Public Function GetSelected() As List(Of Integer)
        Return Selected.Rows.Cast(Of DataRow).Select(Function(r) CInt(r.Item(0))).ToList
    End Function

End Class
