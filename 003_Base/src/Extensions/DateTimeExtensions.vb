Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports DRATEREX

Namespace Extensions
    ''' <summary>
    ''' Date rules of the program: weeks run Monday to Sunday, an end is the last second of its day
    ''' (23:59:59), ranges include both ends, holidays are the Austrian public holidays.
    ''' </summary>
    Public Module DateTimeExtensions

#Region "Start / End"
        <Extension>
        Public Function ToStartOfDay(d As Date) As Date
            Return Clockworks.MakeStartOfDay(d)
        End Function
        <Extension>
        Public Function ToEndOfDay(d As Date) As Date
            Return Clockworks.MakeEndOfDay(d)
        End Function
        <Extension>
        Public Function ToStartOfWeek(d As Date) As Date
            Return d.Date.AddDays(-((d.DayOfWeek + 6) Mod 7))
        End Function
        <Extension>
        Public Function ToEndOfWeek(d As Date) As Date
            Return d.ToStartOfWeek.AddDays(6).ToEndOfDay
        End Function
        <Extension>
        Public Function ToStartOfMonth(d As Date) As Date
            Return Clockworks.MakeStartOfMonth(d.Date)
        End Function
        <Extension>
        Public Function ToEndOfMonth(d As Date) As Date
            Return Clockworks.MakeEndOfDay(Clockworks.MakeEndOfMonth(d))
        End Function
        <Extension>
        Public Function ToStartOfQuarter(d As Date) As Date
            Return New Date(d.Year, ((d.Month - 1) \ 3) * 3 + 1, 1)
        End Function
        <Extension>
        Public Function ToEndOfQuarter(d As Date) As Date
            Return d.ToStartOfQuarter.AddMonths(2).ToEndOfMonth
        End Function
        <Extension>
        Public Function ToStartOfYear(d As Date) As Date
            Return New Date(d.Year, 1, 1)
        End Function
        <Extension>
        Public Function ToEndOfYear(d As Date) As Date
            Return New Date(d.Year, 12, 31).ToEndOfDay
        End Function
#End Region

#Region "Comparison"
        ''' <summary>Both bounds included.</summary>
        <Extension>
        Public Function Between(d As Date, first As Date, last As Date) As Boolean
            Return d >= first AndAlso d <= last
        End Function
        <Extension>
        Public Function Between(i As Integer, first As Integer, last As Integer) As Boolean
            Return i >= first AndAlso i <= last
        End Function
        ''' <summary>The range begin..[end] shares at least one moment with start2..end2 (ends included).</summary>
        <Extension>
        Public Function Overlaps(begin As Date, [end] As Date, start2 As Date, end2 As Date) As Boolean
            Return begin <= end2 AndAlso [end] >= start2
        End Function
        <Extension>
        Public Function Max(a As Date, b As Date) As Date
            Return Clockworks.Max(a, b)
        End Function
        <Extension>
        Public Function Min(a As Date, b As Date) As Date
            Return Clockworks.Min(a, b)
        End Function
        ''' <summary>Calendar days from d to other, both counted: the same day gives 1, a whole year 365 or 366.</summary>
        <Extension>
        Public Function CountDays(d As Date, other As Date) As Integer
            Return (other.Date - d.Date).Days + 1
        End Function
#End Region

#Region "Calendar"
        ''' <summary>ISO 8601 week number (the week with the year's first Thursday is week 1).</summary>
        <Extension>
        Public Function ToWeekNumber(d As Date) As Integer
            Dim thursday As Date = d.Date.AddDays(3 - (d.DayOfWeek + 6) Mod 7)
            Return (thursday.DayOfYear - 1) \ 7 + 1
        End Function
        <Extension>
        Public Function ToDayOfWeek(d As Date) As WeekDayDE
            Return CType((d.DayOfWeek + 6) Mod 7 + 1, WeekDayDE)
        End Function
        ''' <summary>The leap day, 29 February.</summary>
        <Extension>
        Public Function IsSchalttag(d As Date) As Boolean
            Return d.Month = 2 AndAlso d.Day = 29
        End Function
        ''' <summary>One of the four Saturdays up to and including 24 December.</summary>
        <Extension>
        Public Function IsWeihnachtsSamstag(d As Date) As Boolean
            Return d.DayOfWeek = DayOfWeek.Saturday AndAlso d.Date.Between(New Date(d.Year, 11, 27), New Date(d.Year, 12, 24))
        End Function
        ''' <summary>The date of day with the time of d.</summary>
        <Extension>
        Public Function SetDate(d As Date, day As Date) As Date
            Return day.Date + d.TimeOfDay
        End Function
        <Extension>
        Public Function ToMySQLFormat(d As Date) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
        <Extension>
        Public Function ToChronosDateString(d As Date) As String
            Return d.ToString("dd.MM.yyyy", CultureInfo.InvariantCulture)
        End Function
        <Extension>
        Public Function ToShortTimeString(t As TimeSpan) As String
            Return If(t < TimeSpan.Zero, "-", "") & t.Duration.ToString("hh\:mm")
        End Function
#End Region

#Region "Feiertage"
        Private ReadOnly Holidays As New Dictionary(Of Integer, Dictionary(Of Date, String))

        ''' <summary>German names of the Austrian public holidays of a year, by date.</summary>
        Private Function GetFeiertage(year As Integer) As Dictionary(Of Date, String)
            SyncLock Holidays
                If Not Holidays.ContainsKey(year) Then
                    ' Two holidays can fall on one day (Staatsfeiertag and Christi Himmelfahrt in 2008); the first name stands.
                    Holidays(year) = New PublicHoliday.AustriaPublicHoliday().GetHolidaysInDateRange(New Date(year, 1, 1), New Date(year, 12, 31)).
                        GroupBy(Function(h) h.HolidayDate.Date).ToDictionary(Function(g) g.Key, Function(g) g.First.Name)
                End If
                Return Holidays(year)
            End SyncLock
        End Function

        ''' <summary>
        ''' Name of the public holiday on this day, "" on other days. ShortName gives the narrow form in
        ''' which every word after the first is cut to its initial ("Mariä H.").
        ''' </summary>
        <Extension>
        Public Function GetFeiertag(d As Date, Optional ShortName As Boolean = False) As String
            Dim name As String = Nothing
            If Not GetFeiertage(d.Year).TryGetValue(d.Date, name) Then Return ""
            If Not ShortName Then Return name
            Dim words As String() = name.Split(" "c)
            Return String.Join(" ", {words(0)}.Concat(words.Skip(1).Select(Function(w) w(0) & ".")))
        End Function
        <Extension>
        Public Function IsFeiertag(d As Date) As Boolean
            Return GetFeiertage(d.Year).ContainsKey(d.Date)
        End Function
#End Region

    End Module
End Namespace
