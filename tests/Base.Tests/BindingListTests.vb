Imports System.ComponentModel
Imports Xunit

Public Class BindingListTests

    ' Written like the program's items (Job, Absence): setter → SetModified → RaisePropertyChanged.
    Private Class Item : Inherits BindingListItem
        Private prv_Name As String
        Public Property Name As String
            Get
                Return prv_Name
            End Get
            Set(value As String)
                If prv_Name = value Then Exit Property
                prv_Name = value
                SetModified()
                RaisePropertyChanged("Name")
            End Set
        End Property
        Public Property Datum As Date?
        Public Sub Delete()
            SetDeleted()
        End Sub
    End Class

    <Fact>
    Public Sub ItemStateFollowsLoadEditSaveAndDelete()
        Dim itm As New Item
        Dim changed As New List(Of String)
        AddHandler itm.PropertyChanged, Sub(s, e) changed.Add(e.PropertyName)

        ' A new item stays Added while it is filled, so it is inserted on save.
        itm.Name = "Frühdienst"
        Assert.Equal(BindingListItemStates.Added, itm.State)
        ' Loaded or saved: unchanged until the next edit.
        itm.SetUnchanged()
        itm.Name = "Frühdienst"
        Assert.Equal(BindingListItemStates.Unchanged, itm.State)
        itm.Name = "Spätdienst"
        Assert.Equal(BindingListItemStates.Modified, itm.State)
        itm.Selected = True
        itm.Delete()
        Assert.Equal(BindingListItemStates.Deleted, itm.State)
        Assert.Equal({"Name", "Name", "Selected"}, changed)
    End Sub

    ' A grid sorts through IBindingList.ApplySort when a column header is clicked.
    <Fact>
    Public Sub SortsByTheClickedColumnBothWays()
        Dim list As New SortableBindingList(Of Item)({New Item With {.Name = "b", .Datum = #3/1/2024#},
                                                      New Item With {.Name = "c"},
                                                      New Item With {.Name = "a", .Datum = #1/1/2024#}})
        Dim props = TypeDescriptor.GetProperties(GetType(Item))
        Dim sortable As IBindingList = list

        sortable.ApplySort(props("Name"), ListSortDirection.Ascending)
        Assert.Equal({"a", "b", "c"}, list.Select(Function(i) i.Name))
        Assert.True(sortable.IsSorted)

        ' Empty values first when ascending, last when descending.
        sortable.ApplySort(props("Datum"), ListSortDirection.Descending)
        Assert.Equal({"b", "a", "c"}, list.Select(Function(i) i.Name))

        list.RemoveRange(list.Where(Function(i) i.Datum Is Nothing))
        Assert.Equal({"b", "a"}, list.Select(Function(i) i.Name))
    End Sub
End Class
