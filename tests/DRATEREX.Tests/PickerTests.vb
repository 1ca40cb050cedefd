Imports System.Reflection
Imports Xunit

' WinForms controls: one test at a time (run under xvfb-run -a).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PickerTests

    ' A user's pick: the calendar's DateSelected, as a click raises it.
    Private Shared Sub Pick(cal As MonthCalendar, day As Date)
        cal.SelectionStart = day
        GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(cal, {New DateRangeEventArgs(day, day)})
    End Sub

    Private Shared Function Calendars(c As Control) As MonthCalendar()
        Return c.Controls.OfType(Of MonthCalendar)().ToArray()
    End Function

    <Fact>
    Public Sub PeriodSelectorKeepsStartBeforeEndAndWithinMaxPeriod()
        Dim item As New DatePeriodSelectorItem With {.MaxDatePeriod = 30}
        Dim sel = item.Selector
        Dim clndrStart = Calendars(sel).Single(Function(c) c.Name = "clndr_start")
        Dim clndrEnd = Calendars(sel).Single(Function(c) c.Name = "clndr_end")
        Dim raised As New List(Of String)
        AddHandler item.StartDateChanged, Sub() raised.Add("start")
        AddHandler item.EndDateChanged, Sub() raised.Add("end")

        sel.Start = #3/1/2024# : sel.End = #3/10/2024#
        ' A start after the end pulls the end along.
        Pick(clndrStart, #3/20/2024#)
        Assert.Equal(#3/20/2024#, sel.Start)
        Assert.Equal(#3/20/2024#, sel.End.Date)
        ' An end 60 days on keeps its place and the start follows to 30 days before it.
        Pick(clndrEnd, #5/19/2024#)
        Assert.Equal(#4/19/2024#, sel.Start)
        ' A start 60 days back keeps its place and the end is trimmed.
        Pick(clndrStart, #2/19/2024#)
        Assert.Equal(#3/20/2024#, sel.End.Date)
        ' An end before the start pulls the start back.
        Pick(clndrEnd, #2/1/2024#)
        Assert.Equal(#2/1/2024#, sel.Start)
        Assert.Equal({"start", "end", "start", "end"}, raised)
        Assert.Equal("01.02.2024 - 01.02.2024", item.Text)

        ' A smaller maximum cuts the end of the period already chosen.
        sel.End = #3/31/2024#
        item.MaxDatePeriod = 10
        Assert.Equal(#2/11/2024#, sel.End.Date)
    End Sub

    <Fact>
    Public Sub RangeSelectorPicksWholeWeekOrMonth()
        Dim item As New DateRangeSelectorItem
        Dim sel = item.Selector
        Dim cal = Calendars(sel).Single()
        Dim changes = 0
        AddHandler item.DateChanged, Sub() changes += 1

        sel.SelectionMode = DateRangeSelector.MonthViewSelection.Week
        Pick(cal, #3/14/2024#) ' a Thursday
        Assert.Equal(#3/11/2024#, sel.StartDate)
        Assert.Equal(#3/17/2024 11:59:59 PM#, sel.EndDate)
        Assert.Equal("11.03.2024 - 17.03.2024", item.Text)
        ' Another day of the same week changes nothing.
        Pick(cal, #3/16/2024#)
        Assert.Equal(1, changes)

        sel.SelectionMode = DateRangeSelector.MonthViewSelection.Month
        Pick(cal, #2/14/2024#)
        Assert.Equal(#2/1/2024#, sel.StartDate)
        Assert.Equal(#2/29/2024#, sel.EndDate.Date)
        Assert.Equal("01.02.2024 - 29.02.2024", item.Text)
        Assert.Equal(2, changes)
    End Sub

    ' The program sets StartDate (Urlaubsplan, Dienstplan) and reads the period's end.
    <Fact>
    Public Sub RangeSelectorStartDateSetsOnePeriod()
        Dim item As New DateRangeSelectorItem
        Dim sel = item.Selector
        Dim changes = 0
        AddHandler item.DateChanged, Sub() changes += 1

        sel.SelectionMode = DateRangeSelector.MonthViewSelection.Month
        sel.StartDate = #4/15/2024#
        Assert.Equal(#5/14/2024#, sel.EndDate.Date)
        Assert.Equal("15.04.2024 - 14.05.2024", item.Text)

        sel.SelectionMode = DateRangeSelector.MonthViewSelection.Week
        Assert.Equal(#4/21/2024#, sel.EndDate.Date)
        ' An end before the start pulls the start back one period.
        sel.EndDate = #4/10/2024#
        Assert.Equal(#4/4/2024#, sel.StartDate)
        Assert.Equal(0, changes)
    End Sub

    <Fact>
    Public Sub FromShortInputReadsItsDocumentedLayouts()
        Dim today = Date.Today
        Dim cases As New Dictionary(Of String, Date) From {
            {" h ", today}, {"+3", today.AddDays(3)}, {"-7", today.AddDays(-7)},
            {"325", #3/1/2025#}, {"0325", #3/1/2025#}, {"03.25", #3/1/2025#}, {"10325", #3/1/2025#},
            {"032040", #3/1/2040#}, {"150340", #3/15/2040#}, {"03.2040", #3/1/2040#},
            {"1032040", #3/1/2040#}, {"15032040", #3/15/2040#}}
        For Each c In cases
            Assert.Equal(Of Date?)(c.Value, Clockworks.FromShortInput(c.Key))
        Next
        For Each bad In {"", "+", "12", "ab1234", "320325", "123456789"}
            Assert.Null(Clockworks.FromShortInput(bad))
        Next
    End Sub

End Class
