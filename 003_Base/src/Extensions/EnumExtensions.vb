Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module EnumExtensions
        ''' <summary>
        ''' The Description attribute of the member (of any member with this value, for aliases), else
        ''' the member's name.
        ''' </summary>
        <Extension>
        Public Function GetEnumDescription(value As [Enum]) As String
            If value Is Nothing Then Return ""
            Dim fields = value.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).
                Where(Function(f) f.GetValue(Nothing).Equals(value)).ToList()
            For Each f In fields
                Dim attr = CType(Attribute.GetCustomAttribute(f, GetType(DescriptionAttribute)), DescriptionAttribute)
                If attr IsNot Nothing Then Return attr.Description
            Next
            Return If(fields.Count > 0, fields(0).Name, value.ToString())
        End Function

        ''' <summary>
        ''' All values of the enum type of value, one row each: ID (Integer), Name, Desc (description),
        ''' in declaration order; aliases of an earlier member are left out.
        ''' </summary>
        <Extension>
        Public Function ToDataTable(value As [Enum]) As DataTable
            Dim dt As New DataTable(value.GetType().Name)
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Desc", GetType(String))
            Dim seen As New HashSet(Of Integer)
            For Each f In value.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                Dim e As [Enum] = CType(f.GetValue(Nothing), [Enum])
                If seen.Add(Convert.ToInt32(e)) Then dt.Rows.Add(Convert.ToInt32(e), f.Name, e.GetEnumDescription())
            Next
            Return dt
        End Function

        ''' <summary>All bits of flag are set in value.</summary>
        <Extension>
        Public Function HasFlag(value As [Enum], flag As [Enum]) As Boolean
            Dim f As Long = Convert.ToInt64(flag)
            Return (Convert.ToInt64(value) And f) = f
        End Function

        <Extension>
        Public Function ToListSortDirection(order As SortOrder) As ListSortDirection
            Return If(order = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
        End Function
    End Module
End Namespace
