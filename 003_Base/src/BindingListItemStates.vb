''' <summary>
''' Bit flags for a list item's edit state, combinable because each value is a distinct bit.
''' </summary>
<Flags()> Public Enum BindingListItemStates
    Unchanged = 2
    Added = 4
    Deleted = 8
    Modified = 16
End Enum
