Imports Base.Extensions
Imports Xunit

Public Class DateTimeExtensionsTests

    ' Weeks run Monday to Sunday; ends are the last second of the day.
    <Fact>
    Public Sub WeekMonthQuarterYearBounds()
        ' Sunday 17 March 2024 is the last day of its Monday-to-Sunday week, so the start lies six
        ' days back, on 11 March at midnight.
        Dim sunday As New Date(2024, 3, 17, 15, 30, 0)
        Assert.Equal(New Date(2024, 3, 11), sunday.ToStartOfWeek())
        Assert.Equal(New Date(2024, 3, 17, 23, 59, 59), New Date(2024, 3, 11).ToEndOfWeek())
        Assert.Equal(New Date(2024, 2, 1), New Date(2024, 2, 10, 8, 0, 0).ToStartOfMonth())
        ' 2024 is a leap year, so February ends on the 29th.
        Assert.Equal(New Date(2024, 2, 29, 23, 59, 59), New Date(2024, 2, 10).ToEndOfMonth())
        ' May lies in the second quarter, which runs from April to June.
        Assert.Equal(New Date(2024, 4, 1), New Date(2024, 5, 10).ToStartOfQuarter())
        Assert.Equal(New Date(2024, 6, 30, 23, 59, 59), New Date(2024, 5, 10).ToEndOfQuarter())
        Assert.Equal(New Date(2024, 12, 31, 23, 59, 59), New Date(2024, 5, 10).ToEndOfYear())
        Assert.Equal(WeekDayDE.So, sunday.ToDayOfWeek())
        ' Both ends are counted: the leap year 2024 gives 366, not the 365-day difference.
        Assert.Equal(366, New Date(2024, 1, 1).CountDays(New Date(2024, 12, 31)))
    End Sub

    ' ISO weeks: the turn of the year belongs to the week of its Thursday.
    <Theory>
    <InlineData(2024, 12, 30, 1)>
    <InlineData(2021, 1, 3, 53)>
    <InlineData(2026, 1, 1, 1)>
    <InlineData(2024, 6, 12, 24)>
    Public Sub WeekNumbers(y As Integer, m As Integer, d As Integer, week As Integer)
        ' Monday 30 December 2024 is in week 1 because that week's Thursday is 2 January 2025;
        ' Sunday 3 January 2021 is in week 53 of 2020.
        Assert.Equal(week, New Date(y, m, d).ToWeekNumber())
    End Sub

    ' Austrian public holidays of 2025 (Easter Sunday 20 April) by their German names.
    <Fact>
    Public Sub HolidaysOfAYear()
        Dim found As New List(Of String)
        ' Range(0, 365) covers every day of 2025, which is not a leap year.
        For Each day In Enumerable.Range(0, 365).Select(Function(i) New Date(2025, 1, 1).AddDays(i))
            If day.IsFeiertag() Then found.Add(day.ToString("dd.MM.") & " " & day.GetFeiertag())
        Next
        Assert.Equal({"01.01. Neujahr", "06.01. Heilige Drei Könige", "21.04. Ostermontag", "01.05. Staatsfeiertag",
                      "29.05. Christi Himmelfahrt", "09.06. Pfingstmontag", "19.06. Fronleichnam", "15.08. Mariä Himmelfahrt",
                      "26.10. Nationalfeiertag", "01.11. Allerheiligen", "08.12. Mariä Empfängnis", "25.12. Christtag", "26.12. Stefanitag"}, found)
        ' True asks for the short form of the name; the time of day does not stop the date from
        ' matching.
        Assert.Equal("Mariä H.", New Date(2025, 8, 15, 10, 0, 0).GetFeiertag(True))
        Assert.Equal("", New Date(2025, 4, 22).GetFeiertag())
        Assert.True(New Date(2024, 4, 1).IsFeiertag()) ' Ostermontag 2024
        ' When two holidays fall on one day, the name returned is Staatsfeiertag.
        Assert.Equal("Staatsfeiertag", New Date(2008, 5, 1).GetFeiertag()) ' also Christi Himmelfahrt 2008
    End Sub

End Class
