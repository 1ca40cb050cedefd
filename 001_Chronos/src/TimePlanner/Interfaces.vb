' Contracts of the time planner control. iWeek describes the shown date range, day span, margin
' and columns, and iWeekHeader adds header fonts, colors and style. iTimePlannerRow is one row
' with layered items and visibility and expand flags, and iTimePlannerItem is one item with start
' and end dates, subject, rectangle and kind. iTimePlanner joins the header contract with
' iWeekGrid and adds handlers for item clicks, hover, text edits and date changes, and for row
' clicks.
Namespace TimePlanner

    Interface iWeek
        Property DayCount() As Integer
        Property DayStart() As Integer
        Property DayEnd() As Integer
        Property CurrentDate() As DateTime
        Property LeftMargin() As Integer
        Property BorderColor() As Color
        Property Columns() As DataColumns
        Property DatesIntervalMode() As TimePlannerMode
    End Interface

    Interface iWeekHeader : Inherits iWeek
        Property HeaderColumnsFont() As Font
        Property HeaderDatesFont() As Font
        Property HeaderTimeUnitsFont() As Font
        Property HeaderBackgroundColor() As Color
        Property HeaderFillColor() As Color
        Property HeaderFillLeftMarginColor() As Color
        Property HeaderStyleMode() As HeaderStyle
    End Interface

    Interface iTimePlannerRow
        Property Name() As String
        Property LayerCount() As Integer
        Property Columns() As DataColumns
        Property BackColor() As Color
        Property Items() As TimePlannerItemCollection
        Property AncestorName() As String
        Property IsVisible() As Boolean
        Property IsExpanded() As Boolean
        Property IsCollapsible() As Boolean
    End Interface

    Interface iTimePlannerItem
        Property BackColor() As Color
        Property StartDate() As DateTime
        Property EndDate() As DateTime
        Property Subject() As String
        Property Rectangle() As Rectangle
        Property Name() As String
        Property ItemType() As TimePlannerItemType
    End Interface

    ''' <summary>
    ''' Declared on one line with colon separators. Every member is a Sub taking event args, and
    ''' only OnRowLeftColumnClick also receives the row number.
    ''' </summary>
    Friend Interface iTimePlanner : Inherits iWeekHeader, iWeekGrid : Sub OnItemDoubleClick(ByVal e As TimePlannerItemEventArgs) : Sub OnItemClick(ByVal e As TimePlannerItemEventArgs) : Sub OnItemDatesChanged(ByVal e As TimePlannerItemEventArgs) : Sub OnItemTextEdited(ByVal e As TimePlannerItemEventArgs) : Sub OnItemMouseHover(ByVal e As TimePlannerItemEventArgs) : Sub OnItemMouseLeave(ByVal e As TimePlannerItemEventArgs) : Sub OnRowClick(ByVal e As RowEventArgs) : Sub OnRowDoubleClick(ByVal e As RowEventArgs) : Sub OnRowLeftColumnClick(ByVal e As RowClickEventArgs, ByVal rowNumber As Integer) : End Interface

End Namespace
