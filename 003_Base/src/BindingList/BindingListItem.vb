Imports System.ComponentModel

''' <summary>
''' Base of the program's list items (jobs, absences, mail folders …). A new item starts as Added;
''' SetModified marks an unchanged item as Modified (an Added item stays Added), SetUnchanged is
''' called after loading or saving, SetDeleted after a delete.
''' </summary>
Public MustInherit Class BindingListItem : Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private prv_State As BindingListItemStates = BindingListItemStates.Added
    Public ReadOnly Property State As BindingListItemStates
        Get
            Return prv_State
        End Get
    End Property

    Private prv_Selected As Boolean
    ''' <summary>
    ''' Ticked in a list (e.g. a check column); not a data change, so the state stays.
    ''' </summary>
    Public Property Selected As Boolean
        Get
            Return prv_Selected
        End Get
        Set(value As Boolean)
            If prv_Selected = value Then Exit Property
            prv_Selected = value
            RaisePropertyChanged("Selected")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    Protected Sub SetModified()
        If prv_State = BindingListItemStates.Unchanged Then prv_State = BindingListItemStates.Modified
    End Sub

    Public Sub SetUnchanged()
        prv_State = BindingListItemStates.Unchanged
    End Sub

    Protected Sub SetDeleted()
        prv_State = BindingListItemStates.Deleted
    End Sub

End Class
