''' <summary>
''' Period picker on one MonthCalendar. A picked day selects the whole week (Monday to Sunday) or
''' the whole month around it, as SelectionMode says, and raises DateChanged. Setting StartDate
''' keeps that day and ends the period one week or one month later; setting EndDate moves the end
''' only, pulling StartDate back a period when it would lie after it. Both setters and a change of
''' SelectionMode raise DateUpdated, not DateChanged.
''' </summary>
Public Class DateRangeSelector
    Inherits UserControl

    Public Enum MonthViewSelection
        Month
        Week
    End Enum

    Public Event DateChanged(sender As Object, e As EventArgs)
    Public Event DateUpdated(sender As Object, e As EventArgs)

    Private WithEvents clndr_range As MonthCalendar
    Private prv_start As Date
    Private prv_end As Date
    Private prv_selectionMode As MonthViewSelection = MonthViewSelection.Month

    Public Sub New()
        clndr_range = New MonthCalendar With {
            .Location = New Point(7, 7),
            .MaxSelectionCount = 31,
            .ShowTodayCircle = False}
        Controls.Add(clndr_range)
        Padding = New Padding(7)
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        BackColor = Color.Transparent

        Dim first = PeriodStartAround(Date.Today)
        SetRange(first, PeriodEnd(first))
    End Sub

    Public Property StartDate As Date
        Get
            Return prv_start
        End Get
        Set(value As Date)
            SetRange(value, PeriodEnd(value.Date))
            RaiseEvent DateUpdated(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return Clockworks.MakeEndOfDay(prv_end)
        End Get
        Set(value As Date)
            Dim first = prv_start
            If first > value.Date Then first = PeriodStartBefore(value.Date)
            SetRange(first, value)
            RaiseEvent DateUpdated(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>Whole weeks or whole months; a change keeps StartDate and ends the period anew.</summary>
    Public Property SelectionMode As MonthViewSelection
        Get
            Return prv_selectionMode
        End Get
        Set(value As MonthViewSelection)
            prv_selectionMode = value
            SetRange(prv_start, PeriodEnd(prv_start))
            RaiseEvent DateUpdated(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub SetRange(first As Date, last As Date)
        prv_start = first.Date
        prv_end = last.Date
        clndr_range.SelectionRange = New SelectionRange(prv_start, prv_end)
    End Sub

    Private Function PeriodStartAround(day As Date) As Date
        If prv_selectionMode = MonthViewSelection.Week Then
            Return day.Date.AddDays(-((CInt(day.DayOfWeek) + 6) Mod 7))
        End If
        Return New Date(day.Year, day.Month, 1)
    End Function

    Private Function PeriodEnd(first As Date) As Date
        If prv_selectionMode = MonthViewSelection.Week Then Return first.AddDays(6)
        Return first.AddMonths(1).AddDays(-1)
    End Function

    Private Function PeriodStartBefore(last As Date) As Date
        If prv_selectionMode = MonthViewSelection.Week Then Return last.AddDays(-6)
        Return last.AddDays(1).AddMonths(-1)
    End Function

    Private Sub clndr_range_DateSelected(sender As Object, e As DateRangeEventArgs) Handles clndr_range.DateSelected
        Dim first = PeriodStartAround(e.Start)
        Dim last = PeriodEnd(first)
        Dim changed = first <> prv_start OrElse last <> prv_end
        SetRange(first, last)
        If changed Then RaiseEvent DateChanged(Me, EventArgs.Empty)
    End Sub
End Class
