''' <summary>
''' Event data pairing a week number with a target week number, both set by the constructor.
''' </summary>
Public Class WeekSwitchEventArgs
    Inherits EventArgs

    Public WeekNr As Integer
    Public TargetWeekNr As Integer

    Public Sub New(ByVal Week As Integer, ByVal TargetWeek As Integer)
        WeekNr = Week
        TargetWeekNr = TargetWeek
    End Sub
End Class
