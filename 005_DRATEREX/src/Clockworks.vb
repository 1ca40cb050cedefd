''' <summary>
''' Shared date helpers; every parse uses the one culture set up in the shared constructor.
''' </summary>
Public NotInheritable Class Clockworks

    ''' <summary>Possible intervals.</summary>
    Public Enum Interval
        ''' <summary>One calendar year.</summary>
        Year
        ''' <summary>One calendar month.</summary>
        Month
        ''' <summary>Seven days.</summary>
        Week
        ''' <summary>24 hours.</summary>
        Day
        ''' <summary>60 minutes.</summary>
        Hour
        ''' <summary>60 seconds.</summary>
        Minute
        ''' <summary>1000 milliseconds.</summary>
        Second
        ''' <summary>Smallest possible interval.</summary>
        Millisecond
    End Enum

    ''' <summary>Representation of the weekdays.</summary>
    <Flags()>
    Public Enum Day
        ''' <summary>Blind choice.</summary>
        None = 0
        ''' <summary>Monday.</summary>
        Monday = 2
        ''' <summary>Tuesday.</summary>
        Tuesday = 4
        ''' <summary>Wednessday.</summary>
        Wednesday = 8
        ''' <summary>Thursday.</summary>
        Thursday = 16
        ''' <summary>Frday.</summary>
        Friday = 32
        ''' <summary>Saturday.</summary>
        Saturday = 64
        ''' <summary>Sunday.</summary>
        Sunday = 128
        ''' <summary>May the first beeing with you.</summary>
        WorkWeek = Day.Monday + Day.Tuesday + Day.Wednesday + Day.Thursday + Day.Friday
        ''' <summary>May the first beeing always with you.</summary>
        Week = Day.WorkWeek + Day.Saturday + Day.Sunday
        ''' <summary>Its the game, baby.</summary>
        Everyday = Day.Week
        ''' <summary>Tidy Saturdays and beer showers.</summary>
        Weekend = Day.Saturday + Day.Sunday
    End Enum

    ''' <summary>Used string that represent that there is no value in a date.</summary>
    Public Shared ReadOnly EmptyDateString As String = "---"

    ''' <summary>Format for shortinput.</summary>
    Private Shared ReadOnly DateParsingFiftyFiftyRules As System.Globalization.CultureInfo
    ''' <summary>STatic constructor.</summary>
    Shared Sub New()
        ' A new culture instance is needed because the shared invariant culture is read-only, and
        ' its calendar's TwoDigitYearMax cannot be set.
        DateParsingFiftyFiftyRules = New Globalization.CultureInfo(Globalization.CultureInfo.InvariantCulture.Name, True)
        ' Two-digit years fall in a 100-year window ending 50 years ahead: with the current year
        ' Y, "yy" maps into Y-49 to Y+50. The window is fixed when the type is first used and does
        ' not move while the process keeps running.
        DateParsingFiftyFiftyRules.Calendar.TwoDigitYearMax = (System.DateTime.Today.Year + 50)
    End Sub
    ''' <summary>Private default constructor -- this class cannot be instantiated.</summary>
    Private Sub New()
        ' Nop.
    End Sub

    ''' <summary>Adds the given amount of <paramref name="interval" /> to <paramref name="value" />.</summary>
    ''' <param name="value">The value the time should be added to.</param>
    ''' <param name="interval">The unit of the <paramref name="intervalValue" />.</param>
    ''' <param name="intervalValue">The amount of <paramref name="interval" /> that should be added to the <paramref name="value" />.</param>
    ''' <returns>The summed up datetime.</returns>
    ''' <remarks>If <paramref name="interval" /> is less than <see cref="Interval.Day" />, the value returned by <see cref="DateTime.TimeOfDay" /> may change.</remarks>
    Public Shared Function AddInterval(ByVal value As DateTime, ByVal interval As Interval, ByVal intervalValue As Integer) As DateTime
        ' An undefined Interval returns the input unchanged.
        Select Case interval
            Case Clockworks.Interval.Year
                Return value.AddYears(intervalValue)
            Case Clockworks.Interval.Month
                ' Year and month steps clamp to the last valid day: 31 January plus one month
                ' gives 28 or 29 February.
                Return value.AddMonths(intervalValue)
            Case Clockworks.Interval.Week
                Return value.AddDays(intervalValue * 7)
            Case Clockworks.Interval.Day
                Return value.AddDays(intervalValue)
            Case Clockworks.Interval.Hour
                Return value.AddHours(intervalValue)
            Case Clockworks.Interval.Minute
                Return value.AddMinutes(intervalValue)
            Case Clockworks.Interval.Second
                Return value.AddSeconds(intervalValue)
            Case Clockworks.Interval.Millisecond
                Return value.AddMilliseconds(intervalValue)
            Case Else
                Return value
        End Select
    End Function
    ''' <summary>Translates the weekday value returned by <see cref="DateTime.DayOfWeek"/> into the locally defined value returned by <see cref="DRATEREX.Clockworks.Day"/>.</summary>
    ''' <param name="dayOfWeek">The value returned by <see cref="DateTime.DayOfWeek"/> that needs to be converted into another representation.</param>
    ''' <returns>The converted value.</returns>
    Public Shared Function DayOfWeekToDay(dayOfWeek As DayOfWeek) As DRATEREX.Clockworks.Day

        ' Sunday would give 2^0 = 1, which is no member of Day, so it is mapped to 128 here.
        If (dayOfWeek = System.DayOfWeek.Sunday) Then
            Return DRATEREX.Clockworks.Day.Sunday
        Else
            ' DayOfWeek runs from Sunday 0 to Saturday 6, so 2 raised to it gives the flag: Monday
            ' 1 gives 2, Wednesday 3 gives 8, Saturday 6 gives 64.
            Return CType(System.Convert.ToInt32(System.Math.Pow(2, (CInt(dayOfWeek)))), DRATEREX.Clockworks.Day)
        End If

    End Function
    ''' <summary>Parses the date to string if it is not empty, otherwise returns <see cref="EmptyDateString" />.</summary>
    ''' <param name="value">The date that should be parsed.</param>
    ''' <param name="format">The format of the date string.</param>
    ''' <returns>The parsed date or <see cref="EmptyDateString" /> if it is the empty date.</returns>
    Public Shared Function FormatIfNotEmpty(value As DateTime?, format As String) As String
        Return DRATEREX.Clockworks.FormatIfNotEmpty(value, format, DRATEREX.Clockworks.EmptyDateString)
    End Function
    ''' <summary>Parses the date to string if it is not empty, otherwise returns <see cref="EmptyDateString" />.</summary>
    ''' <param name="value">The date that should be parsed.</param>
    ''' <param name="format">The format of the date string.</param>
    ''' <returns>The parsed date or <paramref name="emptyDateString"/> if it is the empty date.</returns>
    Public Shared Function FormatIfNotEmpty(value As DateTime?, format As String, emptyDateString As String) As String
        ' Dates.Empty and Date.MinValue also count as no date, so a real value of 1970-01-01 00:00
        ' shows as the empty text.
        If (value.HasValue = False OrElse
            value.Value = Dates.Empty OrElse
            value.Value = Date.MinValue) Then Return emptyDateString

        Return value.Value.ToString(format)
    End Function
    ''' <summary>Creates a DateTime from format and the input string.</summary>
    ''' <param name="input">The string that should be parsed to datetime.</param>
    ''' <param name="format">The format the datestring is given in.</param>
    ''' <returns>Nothing if <paramref name="input" /> is empty, a <see cref="DateTime" /> from <paramref name="format" /> otherwise.</returns>
    ''' <exception cref="System.ArgumentNullException">If <param name="input" /> is given but <paramref name="format" /> is either null or empty.</exception>
    Public Shared Function FromInput(input As String, format As String) As DateTime?
        ' Empty input returns before the format is checked, so a missing format only throws when
        ' there is text to parse.
        If (System.String.IsNullOrEmpty(input)) Then Return New DateTime?

        If (System.String.IsNullOrEmpty(format)) Then Throw New ArgumentNullException("format")

        Dim date1 As DateTime
        ' The match is exact, with no extra whitespace allowed. Two-digit years use the shared
        ' window, and a mismatch yields Nothing rather than an exception.
        If Date.TryParseExact(input, format, DRATEREX.Clockworks.DateParsingFiftyFiftyRules, Globalization.DateTimeStyles.None, date1) Then
            'Success
            Return New DateTime?(date1)
        Else
            'Fail :(
            Return New DateTime?()
        End If
    End Function
    ''' <summary>Parses user input into a DateTime.</summary>
    ''' <param name="input">The string to parse.</param>
    ''' <returns>The parsed DateTime or nothing if parse failed or input is empty.</returns>
    Public Shared Function FromShortInput(ByVal input As String) As DateTime?
        If (System.String.IsNullOrEmpty(input)) Then Return Nothing

        input = input.Trim()
        If (input = "H" OrElse
            input = "h") Then
            'Today, me :)
            Return New DateTime?(Date.Today)
        ElseIf (input.StartsWith("+") OrElse
            input.StartsWith("-")) Then
            ' A lone sign is no offset. Integer.TryParse accepts the sign, so "+3" is three days
            ' ahead and "-7" a week back. Text that fails to parse falls through to the layouts
            ' below with the sign kept.
            If (input.Length > 1) Then
                Dim integer1 As Integer = 0
                If (Integer.TryParse(input, integer1)) Then
                    Return New DateTime?(Date.Today.AddDays(integer1))
                End If
            End If
        End If

        Dim parseFormat As String = System.String.Empty
        ' Layouts by trimmed length. Month-only layouts give day 1, and every layout gives
        ' midnight. Lengths outside 3 to 8 leave the format empty, so the result is Nothing.
        Select Case input.Length
            Case 3
                ' A one-digit month is padded: "325" becomes "0325", month 3 of two-digit year 25.
                input = "0" & input
                parseFormat = "MMyy"
            Case 4
                parseFormat = "MMyy"
            Case 5
                ' Digits around a dot are month and year, e.g. "03.25". Any other five characters
                ' are read with a one-digit day, so "10325" becomes "010325", 1 March of year 25.
                If (System.Text.RegularExpressions.Regex.IsMatch(input, "^[0-9]{2}\.[0-9]{2}$")) Then
                    parseFormat = "MM.yy"
                Else
                    input = "0" & input
                    parseFormat = "ddMMyy"
                End If
            Case 6
                Dim [integer] As Integer
                ' The middle two digits pick the layout. Above 12 they cannot be a month, so
                ' "032040" reads as month 03 of the year 2040. Otherwise "150340" is day 15, month
                ' 03, two-digit year 40. Non-digits there leave the format empty and the result is
                ' Nothing.
                If (Integer.TryParse(input.Substring(2, 2), [integer])) Then
                    If ([integer] > 12) Then
                        parseFormat = "MMyyyy"
                    Else
                        parseFormat = "ddMMyy"
                    End If
                End If
            Case 7
                ' The same split with a four-digit year: "03.2040" is month and year, while
                ' "1032040" is padded to "01032040".
                If (System.Text.RegularExpressions.Regex.IsMatch(input, "^[0-9]{2}\.[0-9]{4}$")) Then
                    parseFormat = "MM.yyyy"
                Else
                    input = "0" & input
                    parseFormat = "ddMMyyyy"
                End If
            Case 8
                parseFormat = "ddMMyyyy"
        End Select

        Dim date1 As DateTime
        If ((Not System.String.IsNullOrEmpty(parseFormat)) AndAlso
            Date.TryParseExact(input, parseFormat, DRATEREX.Clockworks.DateParsingFiftyFiftyRules, Globalization.DateTimeStyles.None, date1)) Then
            'Success
            Return New DateTime?(date1)
        End If

        'Else fail :(
        Return Nothing
    End Function
    ''' <summary>Gets the number of seconds that have passed since 1970-01-01 00:00:00.Now.</summary>
    ''' <returns>The timestamp in seconds.</returns>
    Public Shared Function GetUnixTimestamp() As Int32
        ' DateTime.Now is local time, and subtraction ignores Kind, so this counts local
        ' wall-clock seconds.
        Return DRATEREX.Clockworks.GetUnixTimestamp(DateTime.Now)
    End Function
    ''' <summary>Gets the number of seconds that have passed since 1970-01-01 00:00:00.Now.</summary>
    ''' <returns>The timestamp in seconds.</returns>
    Public Shared Function GetUnixTimestamp(ByVal forThis As DateTime) As Int32
        Dim subtrahend As TimeSpan = (forThis - DRATEREX.Dates.UnixEpoch)
        ' Convert.ToInt32 rounds to nearest with ties to even (2.5 s gives 2). It throws
        ' OverflowException beyond the Int32 range, about 68 years either side of the epoch.
        Return System.Convert.ToInt32(subtrahend.TotalSeconds)
    End Function
    ''' <summary>Makes the given <paramref name="input"/> the end of its day.</summary>
    ''' <param name="input">The datetime that should be converted.</param>
    ''' <returns>The converted datetime.</returns>
    Public Shared Function MakeEndOfDay(ByVal input As DateTime) As DateTime
        ' The result is 23:59:59 with no fraction, so 23:59:59.500 on that day compares greater.
        Return DRATEREX.Clockworks.SetTime(input,
                                     System.DateTime.MaxValue.Hour,
                                     System.DateTime.MaxValue.Minute,
                                     System.DateTime.MaxValue.Second)
    End Function
    ''' <summary>Makes the given <paramref name="input"/> the end of its month.</summary>
    ''' <param name="input">The datetime that should be converted.</param>
    ''' <returns>The converted datetime.</returns>
    Public Shared Function MakeEndOfMonth(ByVal input As DateTime) As DateTime
        ' Only the day moves and the time of day is kept; pair this with MakeEndOfDay for the
        ' month's last second. February of a leap year gives 29.
        Return New DateTime(input.Year,
                            input.Month,
                            DateTime.DaysInMonth(input.Year, input.Month),
                            input.Hour,
                            input.Minute,
                            input.Second)
    End Function
    ''' <summary>Makes the given <paramref name="input"/> the start of its day.</summary>
    ''' <param name="input">The datetime that should be converted.</param>
    ''' <returns>The converted datetime.</returns>
    Public Shared Function MakeStartOfDay(input As DateTime) As DateTime
        Return SetTime(input, 0, 0, 0)
    End Function
    ''' <summary>Makes the given <paramref name="input"/> the start of its month.</summary>
    ''' <param name="input">The datetime that should be converted.</param>
    ''' <returns>The converted datetime.</returns>
    Public Shared Function MakeStartOfMonth(ByVal input As DateTime) As DateTime
        Return New DateTime(input.Year,
                            input.Month,
                            1,
                            input.Hour,
                            input.Minute,
                            input.Second)
    End Function
    ''' <summary>Calculates the maximum of the given <see cref="DateTime">DateTimes</see>.</summary>
    ''' <param name="a">The first DateTime.</param>
    ''' <param name="b">The potentially smaller DateTime.</param>
    ''' <returns>The bigger DateTime.</returns>
    Public Shared Function Max(a As DateTime, b As DateTime) As DateTime
        ' On a tie b is returned. Equality ignores Kind, so a and b may still differ there.
        If (a > b) Then Return a
        Return b
    End Function
    ''' <summary>Calculates the maximum of the given <see cref="DateTime">DateTimes</see>.</summary>
    ''' <param name="a">The first DateTime.</param>
    ''' <param name="b">The potentially smaller DateTime.</param>
    ''' <returns>The bigger DateTime.</returns>
    Public Shared Function Max(a As DateTime?, b As DateTime?) As DateTime?
        If (Not a.HasValue) Then Return b
        If (Not b.HasValue) Then Return a

        Return Clockworks.Max(a.Value, b.Value)
    End Function
    ''' <summary>Calculates the minimum of the given <see cref="DateTime">DateTimes</see>.</summary>
    ''' <param name="a">The first DateTime.</param>
    ''' <param name="b">The potentially smaller DateTime.</param>
    ''' <returns>The smaller DateTime.</returns>
    Public Shared Function Min(a As DateTime, b As DateTime) As DateTime
        If (a < b) Then Return a
        Return b
    End Function
    ''' <summary>Calculates the minimum of the given <see cref="DateTime">DateTimes</see>.</summary>
    ''' <param name="a">The first DateTime.</param>
    ''' <param name="b">The potentially smaller DateTime.</param>
    ''' <returns>The smaller DateTime.</returns>
    Public Shared Function Min(a As DateTime?, b As DateTime?) As DateTime?
        If (Not a.HasValue) Then Return b
        If (Not b.HasValue) Then Return a

        Return Clockworks.Min(a.Value, b.Value)
    End Function
    ''' <summary>Returns the first value that is not null and not the default DateTime.</summary>
    ''' <param name="dates">An array containing the values to test.</param>
    ''' <returns>The first non null and non default value or nothing. When the list is empty nothing is returned.</returns>
    Public Shared Function NonNull(ByVal ParamArray dates() As DateTime?) As DateTime?
        ' Skips Nothing, MinValue and MaxValue but not Dates.Empty. Passing Nothing as the whole
        ' array throws NullReferenceException.
        For Each date_test As DateTime? In dates
            If ((date_test IsNot Nothing AndAlso
                date_test <> DateTime.MinValue) AndAlso
                date_test <> DateTime.MaxValue) Then
                Return date_test
            End If
        Next

        Return New DateTime?
    End Function
    ''' <summary>Returns a date that is the first of the given year.</summary>
    ''' <param name="year">The year for which you want to get the first.</param>
    ''' <returns>The date.</returns>
    Public Shared Function NewYearsDay(year As Integer) As DateTime
        Return New DateTime(year, 1, 1, 0, 0, 0)
    End Function
    ''' <summary>Returns a date that is the last of the given year.</summary>
    ''' <param name="year">The year for which you want to get the last.</param>
    ''' <returns>The date.</returns>
    Public Shared Function NewYearsEve(ByVal year As Integer) As DateTime
        Return New DateTime(year, 12, 31, 23, 59, 59)
    End Function
    ''' <summary>Sets the time values of the given DateTime.</summary>
    ''' <param name="input">The date on which the timestate should be forced.</param>
    ''' <param name="hour">The hour value.</param>
    ''' <param name="minute">The minute value.</param>
    ''' <param name="second">The second value.</param>
    ''' <returns>The converted DateTime.</returns>
    Public Shared Function SetTime(ByVal input As DateTime, ByVal hour As Integer, ByVal minute As Integer, ByVal second As Integer) As DateTime
        ' The new DateTime drops the fraction of a second and has Kind Unspecified. An hour,
        ' minute or second out of range throws ArgumentOutOfRangeException.
        Return New DateTime(input.Year, input.Month, input.Day, hour, minute, second)
    End Function
End Class

''' <summary>
''' Fixed midnight dates with Kind Unspecified. Empty and UnixEpoch hold the same value, so a check
''' against one also matches the other.
''' </summary>
Public NotInheritable Class Dates
    ''' <summary>Represents an empty <see cref="DateTime"/> in the database. Avoids delimiter issues when updating tables with empty DateTimes.</summary>
    ''' <Remarks>If you think of it, this is the UNIX epoche.</Remarks>
    Private Shared ReadOnly _empty As Date = New Date(1970, 1, 1)
    ''' <summary>Represents an empty <see cref="DateTime"/> in the database. Avoids delimiter issues when updating tables with empty DateTimes.</summary>
    ''' <Remarks>If you think of it, this is the UNIX epoche.</Remarks>
    Public Shared ReadOnly Property Empty() As Date
        Get
            Return _empty
        End Get
    End Property
    ''' <summary>Represents the first date the €-currency was introduced.</summary>
    Private Shared ReadOnly _euroIntroduction As New Date(2002, 1, 1)
    ''' <summary>
    ''' Represents the very first 1st of January of 2000 AD of our era.
    ''' </summary>
    Private Shared ReadOnly _startMillenium As New Date(2000, 1, 1)
    ''' <summary>The unix epoch.</summary>
    Private Shared ReadOnly _unixEpoch As New Date(1970, 1, 1)
    ''' <summary>Represents the first date the €-currency was introduced.</summary>
    Public Shared ReadOnly Property EuroIntroduction() As Date
        Get
            Return _euroIntroduction
        End Get
    End Property
    ''' <summary>
    ''' Represents the very first 1st of January of 2000 AD of our era.
    ''' </summary>
    Public Shared ReadOnly Property StartMillenium() As Date
        Get
            Return _startMillenium
        End Get
    End Property
    ''' <summary>Represents the unis <see cref="DateTime">epoch</see>.</summary>
    ''' <Remarks>Same as <see cref="Dates.Empty"/>.</Remarks>
    Public Shared ReadOnly Property UnixEpoch() As Date
        Get
            Return Dates._unixEpoch
        End Get
    End Property
    ''' <summary>Private default constructor -- this class cannot be instantiated.</summary>
    Private Sub New()
        ' Nop.
    End Sub

    ''' <summary>Gets the number of seconds that have passed since 1970-01-01 00:00:00:0000.</summary>
    ''' <returns>The timestamp in seconds.</returns>
    Public Shared Function GetUnixTimestamp() As Int32
        ' This follows the same rules as Clockworks.GetUnixTimestamp: local wall-clock seconds,
        ' rounded, and it overflows past the Int32 range.
        Return System.Convert.ToInt32((DateTime.Now - Dates.UnixEpoch).TotalSeconds)
    End Function
End Class
