' Highlight direction, where -1 means none, and the event that shows cell details.
Namespace Settings
    Public Enum HighlightType
        None = -1
        Horizontal = 0
        Vertical = 1
    End Enum

    Public Enum ShowCellDetailsTypes
        OnClick
        OnMouseOver
    End Enum
End Namespace
