Imports System.ComponentModel

''' <summary>
''' BindingList that a DataGridView can sort by clicking a column header: the items are ordered by
''' the bound property (IComparable values, Nothing first; otherwise by their text).
''' </summary>
Public Class SortableBindingList(Of T) : Inherits BindingList(Of T)

    Private prv_IsSorted As Boolean
    Private prv_SortProperty As PropertyDescriptor
    Private prv_SortDirection As ListSortDirection

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The items are copied, so the list does not wrap (and cannot change) the one passed in.
    ''' </summary>
    Public Sub New(list As IList(Of T))
        MyBase.New(New List(Of T)(list))
    End Sub

    Public Sub RemoveRange(items As IEnumerable(Of T))
        For Each x As T In items.ToList
            Remove(x)
        Next
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore As Boolean
        Get
            Return prv_IsSorted
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
        Get
            Return prv_SortProperty
        End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
        Get
            Return prv_SortDirection
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim items = CType(Me.Items, List(Of T))
        Dim sign As Integer = If(direction = ListSortDirection.Ascending, 1, -1)
        ' A stable sort keeps the previous order among equal values.
        Dim sorted = items.Select(Function(x, i) New With {.Item = x, .Index = i}).ToList
        sorted.Sort(Function(a, b)
                        Dim c = CompareValues(prop.GetValue(a.Item), prop.GetValue(b.Item)) * sign
                        Return If(c <> 0, c, a.Index.CompareTo(b.Index))
                    End Function)
        items.Clear()
        items.AddRange(sorted.Select(Function(s) s.Item))
        prv_SortProperty = prop
        prv_SortDirection = direction
        prv_IsSorted = True
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides Sub RemoveSortCore()
        prv_IsSorted = False
        prv_SortProperty = Nothing
    End Sub

    Private Shared Function CompareValues(a As Object, b As Object) As Integer
        If a Is Nothing OrElse IsDBNull(a) Then Return If(b Is Nothing OrElse IsDBNull(b), 0, -1)
        If b Is Nothing OrElse IsDBNull(b) Then Return 1
        If TypeOf a Is IComparable AndAlso a.GetType Is b.GetType Then Return DirectCast(a, IComparable).CompareTo(b)
        Return String.Compare(a.ToString, b.ToString, StringComparison.CurrentCulture)
    End Function

End Class
