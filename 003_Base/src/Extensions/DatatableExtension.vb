Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module DatatableExtension
        ''' <summary>The table exists and has at least one row.</summary>
        <Extension>
        Public Function HasRows(dt As DataTable) As Boolean
            Return dt IsNot Nothing AndAlso dt.Rows.Count > 0
        End Function
        ''' <summary>The table exists and holds added, changed or deleted rows.</summary>
        <Extension>
        Public Function HasChanges(dt As DataTable) As Boolean
            Return dt IsNot Nothing AndAlso dt.GetChanges() IsNot Nothing
        End Function
        ''' <summary>The rows of the table, none for Nothing (as GetChanges gives when nothing changed).</summary>
        <Extension>
        Public Function TryRows(dt As DataTable) As IEnumerable(Of DataRow)
            If dt Is Nothing Then Return Enumerable.Empty(Of DataRow)()
            Return dt.Rows.Cast(Of DataRow)()
        End Function
        ''' <summary>One T per row; writable properties are filled from the columns of the same name (case ignored), DBNull skipped.</summary>
        <Extension>
        Public Function ToSortableBindingListOfClass(Of T As New)(dt As DataTable) As SortableBindingList(Of T)
            Dim properties = GetType(T).GetProperties()
            Dim itrans As New IndexTranslator(dt, properties)
            Dim list As New SortableBindingList(Of T)
            For Each row As DataRow In dt.Rows
                Dim item As New T
                For Each kv In itrans.IndexDictionary
                    If Not row.IsNull(kv.Value) Then properties(kv.Key).SetValue(item, CTypeDynamic(row(kv.Value), properties(kv.Key).PropertyType))
                Next
                list.Add(item)
            Next
            Return list
        End Function
    End Module
End Namespace
