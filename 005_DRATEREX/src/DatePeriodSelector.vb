''' <summary>
''' Wraps two month calendars, one for a period's start and one for its end, and keeps them in order
''' and within a maximum span in days. User picks arrive through the DateSelected handlers. These
''' ignore a repeat of the last seen date, pull the other calendar along when the pair crosses, and
''' trim the opposite end to MaxDatePeriod. They then raise StartDateChanged or EndDateChanged. The
''' Start and End setters apply the same ordering rule, record the value as the last seen date and
''' raise RefreshText.
''' </summary>
Public Class DatePeriodSelector

    ''' <summary>
    ''' Last date each calendar was known to hold. The DateSelected handlers compare against it, so
    ''' reselecting the same day raises no event.
    ''' </summary>
    Private prv_lastStart As DateTime = DateTime.MinValue
    Private prv_lastEnd As DateTime = DateTime.MinValue
    Private prv_maxdateperiod As Integer = 365

    Public Event StartDateChanged(sender As Object, e As EventArgs)
    Public Event EndDateChanged(sender As Object, e As EventArgs)
    Public Event RefreshText(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Reads the start calendar's selection through Clockworks.MakeStartOfDay. A write that passes
    ''' the end moves End up to it; End's own ordering check then finds the pair equal, so the two
    ''' setters do not recurse, though RefreshText fires once from each.
    ''' </summary>
    Public Property Start As DateTime
        Get
            Return Clockworks.MakeStartOfDay(clndr_start.SelectionStart)
        End Get
        Set(value As DateTime)
            clndr_start.SelectionStart = value
            prv_lastStart = value
            If DateTime.Compare(clndr_start.SelectionStart, clndr_end.SelectionStart) > 0 Then
                [End] = clndr_start.SelectionStart
            End If
            RaiseEvent RefreshText(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Mirror of Start: it reads through Clockworks.MakeEndOfDay, and a write earlier than the
    ''' start pulls Start back to it.
    ''' </summary>
    Public Property [End] As DateTime
        Get
            Return Clockworks.MakeEndOfDay(clndr_end.SelectionStart)
        End Get
        Set(value As DateTime)
            clndr_end.SelectionStart = value
            prv_lastEnd = value
            If DateTime.Compare(clndr_start.SelectionStart, clndr_end.SelectionStart) > 0 Then
                Start = clndr_end.SelectionStart
            End If
            RaiseEvent RefreshText(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property MaxDatePeriod As Integer
        Get
            Return prv_maxdateperiod
        End Get
        Set(value As Integer)
            prv_maxdateperiod = value
            ' Only End is trimmed here. With a 45-day span and a new maximum of 30, End moves back
            ' 15 days, and EndDateChanged fires only when that happens.
            Dim days As Long = DateDiff(DateInterval.Day, Start, [End])
            If days > value Then [End] = [End].AddDays(value - days) : RaiseEvent EndDateChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Seeds the last-seen dates from the calendars' initial selections, so picking the day
        ' already shown is ignored.
        prv_lastStart = clndr_start.SelectionStart
        prv_lastEnd = clndr_end.SelectionStart

        ' Define all resources
        pic_arrow.Image = Converter.ImageFromBase64("iVBORw0KGgoAAAANSUhEUgAAACAAAAAgCAYAAABzenr0AAAABHNCSVQICAgIfAhkiAAABHpJREFUWIXtln9oVWUYxz/ve85x3mTqps4UM1MLin6XLucoKhMtCcv6Q4oyIygMQjcjCcKgosj+kUQjLITlD6SFGGWsabM23HIq5q/QzZlTN5vatru7e36879sf95x5d93mnOBfe+C5z8s953m+3/N9nvO+BwZt0AZoBUW2mVFsPXe9deT1JE8ee+fGwmJ7JSAGWsMaaOItBXLlh699a8eTrY8wtW563my97dxv+Nda57oUkFIwv3Dx0AWPvTEnlnD25b/LhBtKwFMuR5uruGdqvvP6vPdvH2ZlHywotmfcMAJaBySDOEebKhk5Yrh8+4WPckYNH1tesMxa1N8aPQ5PQZFtEHT2mWmIffrWdxxoLMNTLsZoxmRPZExsEpvL1iTrmw5/Pb5BLd26FTUgAh8sXotlOUgkQggEAqIYZkph8+epH/G1i9YKgyY7azRTRj9IeU1psvrozj1JGcyv/YzW3gjYvVMz7D6xCSmsLhdCpJG5LIXWGm0M2ihaOk7TnrzAow/NHToqZ2zhz1Wb/8pfLp+s/tw93hNMrzOgjMJXHr72CLSHr118lVoHeCg8dBiV8FDCRZG63u5eoObUdiZOuM1+ac6SCcOcrNqZRfZT10TAGJ0CUx6+cvG1G4KELnwC4aGEjxY+Cpe438LFZCPnO05yrq2O3cc34Vlx8eq8d7JzRuRtm7ncWdrvFmitCLSHQCKlxBZWiq+UYf8FygR0eJdoS7aQ8NvRSqGVSXNo/ruBO/Km8/LcJbFtFSUfU3x8VuWq4JmrEvC1S8Jrw5I2juMQaIMJFEYFBMbF1XE8lcAIAIO0CWcEUj8aYwxGQ6A9PO2iTSCAKf1SIOG109RWj5BgORLLFli2QNoCaQmkBOmk3gmDwGiDjsCFASPACO4e/wR5scls2bGus7X94urKVcGKqxHoNhfSEkgrjLbACqOUAhHeaQwYHSlgAIMtYjw86Vn8uDbfl23oTHR0vlm9Wm0CTF8ERPp/Qqb2eynDp47Au1QQIQGD0eGTA8OcXKbd/Dz1J+uCipqyttZGs+DQZlVL6vBT6SQyCch0BV58YEUXUKSCkCn5hUz1u+zMl/iBi1apmmNiE7k392kq9+72Dh6prTv1R7DwTA1nw7rhJF/eHXtqgQBYu+WTHi51t+IlK7AcgQ6H79bs+5gUy2f7L6XJhtMNO49sVMvaW4in1yVj980kYABd9UUwHBgCOKGnrx3AKSy2KxBkWZZAG4u7Rj5OzB1HSekG999/Lq6p/UatA/ywZrp3OxsyCejQFRCEbCPvIthVRAiGZt3E/bmzuHS205T8tD5x7lhy6bEf1K4wP3KVtu5zCEkDvkKZtEIWgC2GMC1nIfv37wt2/f5rS+M+/crJcnUiA9xPi1d8MfVEwABeCBgBB+G9FtEgCYzyoayi3D1wZO/B+h3+oqbD/JdBNIou9Hws9+dj0r4CHGRBkX0hL3ec33T+bMmh9eq9eJyAyy2MSPu9AfelQKZFUkaz0PWqNjc3Ld+zWn1F9wGLVBu0QeuX/Q/MEx4pyYpYiQAAAABJRU5ErkJggg==")
    End Sub

    Private Sub clndr_start_DateChanged(sender As Object, e As DateRangeEventArgs) Handles clndr_start.DateChanged
    End Sub

    Private Sub clndr_start_DateSelected(sender As Object, e As DateRangeEventArgs) Handles clndr_start.DateSelected
        If DateTime.Compare(clndr_start.SelectionStart, prv_lastStart) = 0 Then Return
        If DateTime.Compare(clndr_start.SelectionStart, clndr_end.SelectionStart) > 0 Then [End] = clndr_start.SelectionStart
        ' Trims the end side. With a maximum of 365 and a 400-day span, End moves back 35 days to
        ' the limit.
        Dim days As Long = DateDiff(DateInterval.Day, Start, [End])
        If days > prv_maxdateperiod Then
            [End] = [End].AddDays(prv_maxdateperiod - days)
        End If
        RaiseEvent StartDateChanged(Me, EventArgs.Empty)
        ' Updated after the event is raised. The End setter above has already recorded prv_lastEnd
        ' if it moved the end calendar.
        prv_lastStart = clndr_start.SelectionStart
    End Sub

    Private Sub clndr_end_DateChanged(sender As Object, e As DateRangeEventArgs) Handles clndr_end.DateChanged
    End Sub

    Private Sub clndr_end_DateSelected(sender As Object, e As DateRangeEventArgs) Handles clndr_end.DateSelected
        If DateTime.Compare(clndr_end.SelectionStart, prv_lastEnd) = 0 Then Return
        If DateTime.Compare(clndr_start.SelectionStart, clndr_end.SelectionStart) > 0 Then Start = clndr_end.SelectionStart
        Dim days As Long = DateDiff(DateInterval.Day, Start, [End])
        If days > prv_maxdateperiod Then
            ' Here (maximum - days) is negative, so multiplying by -1 moves Start later. A 400-day
            ' span with a maximum of 365 shifts Start forward 35 days.
            Start = Start.AddDays((prv_maxdateperiod - days) * -1)
        End If
        RaiseEvent EndDateChanged(Me, EventArgs.Empty)
        prv_lastEnd = clndr_end.SelectionStart
    End Sub

End Class
