Imports Base.Extensions

''' <summary>
''' Groups DRItems into DRDays for the week that contains a given date, and keeps the week's hour
''' totals and ND count alongside the days. Add sends each item to the DRDay with the same date,
''' creating that day if needed. AddND flags a day. Because the totals are kept up to date step by
''' step, Clear resets them together with the day list. HasWeeklyRestTime walks the worked days,
''' including the first worked day of the following week, looking for a gap of at least 36 hours.
''' </summary>
Public Class DRWeek
    Implements IComparable(Of DRWeek)

#Region "CONSTRUCTIONS"
    Public Sub New(DayInWeek As Date)
        prv_Begin = DayInWeek.ToStartOfWeek
        ' End is cut to its date, while Begin is taken as ToStartOfWeek returns it.
        prv_End = DayInWeek.ToEndOfWeek.Date
        prv_WeekNumber = DayInWeek.ToWeekNumber()
        prv_DRDays = New List(Of DRDay)
    End Sub
#End Region

#Region "PRIVATE FIELDS"
    Private prv_Begin, prv_End As Date
    Private prv_WeekNumber As Integer
    Private prv_DRDays As List(Of DRDay)
    Private prv_TimeSum, prv_BDSum As Decimal
    Private prv_NDCount As Integer
#End Region

#Region "PUBLIC PROPERTIES"
    Public ReadOnly Property Begin As Date
        Get
            Return prv_Begin
        End Get
    End Property
    Public ReadOnly Property [End] As Date
        Get
            Return prv_End
        End Get
    End Property
    Public ReadOnly Property WeekNumber As Integer
        Get
            Return prv_WeekNumber
        End Get
    End Property
    Public ReadOnly Property DRDays As List(Of DRDay)
        Get
            Return prv_DRDays
        End Get
    End Property

    Public ReadOnly Property TimeSum As Decimal
        Get
            Return prv_TimeSum
        End Get
    End Property
    Public ReadOnly Property BDSum As Decimal
        Get
            Return prv_BDSum
        End Get
    End Property
    Public ReadOnly Property NDCount As Integer
        Get
            Return prv_NDCount
        End Get
    End Property
    Public ReadOnly Property TotalSum As Decimal
        Get
            Return Me.TimeSum + Me.BDSum + Me.NDCount * 14
        End Get
    End Property
#End Region

#Region "PUBLIC METHODS"
    Public Sub Add(dri As DRItem)
        Dim inserted As Boolean = False
        For Each drd In Me.DRDays
            ' The loop does not stop at a match, so every listed day with this date receives the
            ' item. Since a day is created only when none matches, there is normally just one.
            If drd.Date = dri.Date Then
                drd.Add(dri)
                inserted = True
            End If
        Next

        If Not inserted Then
            Dim drd As New DRDay(dri.Date)
            drd.Add(dri)
            Me.DRDays.Add(drd)
        End If

        ' The week totals repeat DRDay.Add's split, so they match the sum of the days only while
        ' items enter through this method.
        If dri.IsBereitschaft Then
            Me.prv_BDSum += dri.Hours
        Else
            Me.prv_TimeSum += dri.Hours
        End If
    End Sub
    Public Sub AddND(Day As Date)
        Dim inserted As Boolean = False

        ' A matching day is flagged in place. Otherwise a new empty day is created just to carry
        ' the flag.
        For Each drd In Me.DRDays
            If drd.Date = Day Then
                drd.SetND()
                inserted = True
            End If
        Next

        If Not inserted Then
            Dim drd As New DRDay(Day)
            drd.SetND()
            Me.DRDays.Add(drd)
        End If
        ' This counts calls, not distinct days, so flagging the same date twice adds 28 to
        ' TotalSum.
        Me.prv_NDCount += 1
    End Sub
    Public Function ContainsDate(day As Date) As Boolean
        Return day.Date.Between(Begin, Me.End)
    End Function
    Public Sub Clear()
        DRDays.Clear()
        prv_TimeSum = 0
        prv_BDSum = 0
        prv_NDCount = 0
    End Sub

    Public Function CompareTo(other As DRWeek) As Integer Implements IComparable(Of DRWeek).CompareTo
        If other Is Nothing Then
            Return 1
        End If
        Return Begin.CompareTo(other.Begin)
    End Function

    Public Function HasWeeklyRestTime(nextWeek As DRWeek) As Boolean
        ' A week with no days counts as having its rest.
        If DRDays.Count = 0 Then
            Return True
        End If
        Dim WeeklyRestTime As Decimal = 36
        ' Gaps are measured in list order, starting from the first listed day.
        Dim lasDay = DRDays.First
        Dim nextShiftDay As DRDay = Nothing


        For Each drd In DRDays
            ' Days with no hours and no ND flag are skipped, as is the day currently held as the
            ' previous one.
            If drd.TotalSum = 0 OrElse lasDay Is drd Then
                Continue For
            End If
            ' End minus next Begin is negative when there is a gap, and the sign flip makes it
            ' positive. For example, an end on Monday at 18:00 and a begin on Wednesday at 08:00
            ' give 38 hours, which returns True.
            Dim h As Double = (lasDay.End - drd.Begin).TotalHours * -1
            If h >= WeeklyRestTime Then
                Return True
            Else
                lasDay = drd
            End If
        Next

        If nextWeek IsNot Nothing Then
            ' Only the first worked day in the next week's list counts.
            For Each drd In nextWeek.DRDays
                If drd.TotalSum > 0 Then
                    nextShiftDay = drd
                    Exit For
                End If
            Next
        End If
        ' Without a following shift, the week is treated as rested.
        If nextShiftDay Is Nothing Then
            Return True
        End If
        ' This is the same gap calculation, carried across the week boundary from the last worked
        ' day found above.
        Dim x As Double = (lasDay.End - nextShiftDay.Begin).TotalHours * -1
        If x >= WeeklyRestTime Then
            Return True
        End If

        Return False
    End Function
#End Region

End Class
