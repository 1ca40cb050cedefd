' Planner view span, time unit, header look, and the kinds of item that planner rows hold, with
' None first.
Namespace TimePlanner
    Public Enum TimePlannerMode
        Daily
        Weekly
    End Enum

    Public Enum TimeUnit
        Hours
        Days
    End Enum

    Public Enum HeaderStyle
        Aqua
        Simple
    End Enum

    Public Enum TimePlannerItemType
        None
        Turnus
        Deviation_Repeating
        Absence
        Deviation_Once
    End Enum

End Namespace
