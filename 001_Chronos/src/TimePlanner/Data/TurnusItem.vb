' Represents one planned shift of a member on a given day, with no absence reason, plus the latest
' allowed end times for 24 and 31 December.
Namespace TimePlanner.Data
Public Class TurnusItem
    Inherits TimeItem

#Region "Properties"
    Private prv_Day2412 As TimeSpan
    Public ReadOnly Property Day2412() As TimeSpan
        Get
            Return prv_Day2412
        End Get
    End Property
    Private prv_Day3112 As TimeSpan
    Public ReadOnly Property Day3112() As TimeSpan
        Get
            Return prv_Day3112
        End Get
    End Property
    ''' <summary>
    ''' On 24 or 31 December the end is capped at Day plus the matching time. A shift ending at
    ''' 20:00 on 24 December with a Day2412 of 14:00 ends at 14:00, while an earlier end is kept. On
    ''' other days the stored end is used.
    ''' </summary>
    Public Shadows ReadOnly Property [End]() As Date
        Get
            If Day.Month = 12 AndAlso Day.Day = 24 Then
                Dim rDataEndes2412 As Date = Day + Day2412
                If MyBase.End > rDataEndes2412 Then Return rDataEndes2412
            End If
            If Day.Month = 12 AndAlso Day.Day = 31 Then
                Dim rDataEndes3112 As Date = Day + Day3112
                If MyBase.End > rDataEndes3112 Then Return rDataEndes3112
            End If
            Return MyBase.End
        End Get
    End Property

#End Region

    Public Sub New(ByVal iUID As Integer, ByVal dDay As Date, ByVal tBeginn As TimeSpan, ByVal tEnd As TimeSpan, ByVal iJobID As Integer, ByVal tDay2412 As TimeSpan, ByVal tDay3112 As TimeSpan)
        ' Begin and end both use dDay; an end time earlier than the begin time is moved to
        ' the next day.
        MyBase.New(iUID, New Date(dDay.Year, dDay.Month, dDay.Day, tBeginn.Hours, tBeginn.Minutes, tBeginn.Seconds), New Date(dDay.Year, dDay.Month, dDay.Day, tEnd.Hours, tEnd.Minutes, tEnd.Seconds).AddDays(If(tEnd < tBeginn, 1, 0)), iJobID, Enums.GrundID.KeineAbwesenheit)
        prv_Day2412 = tDay2412
        prv_Day3112 = tDay3112

    End Sub

End Class
End Namespace
