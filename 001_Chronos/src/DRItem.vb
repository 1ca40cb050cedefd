Imports Base.Extensions

''' <summary>
''' Records one time entry: a date, its begin and end times of day, an hour count and an
''' IsBereitschaft flag. All values are fixed at construction and exposed read-only. The week number
''' is computed once from the date through the ToWeekNumber extension. CompareTo looks only at the
''' date, so two entries on the same day compare equal whatever their times.
''' </summary>
Public Class DRItem
    Implements IComparable(Of DRItem)

#Region "CONSTRUCTIONS"
    Public Sub New(date__ As Date, begin__ As TimeSpan, end__ As TimeSpan, hours__ As Decimal, isBereitschaft As Boolean)
        ' Dropping the time part lets DRWeek and DRDay match entries to days by plain date
        ' equality.
        prv_Date = date__.Date
        prv_Hours = hours__
        prv_Begin = begin__
        prv_End = end__
        prv_IsBereitschaft = isBereitschaft
        prv_WeekNumber = Me.Date.ToWeekNumber()
    End Sub
#End Region

#Region "PRIVATE FIELDS"
    Private prv_Date As Date
    Private prv_Begin, prv_End As TimeSpan
    Private prv_Hours As Decimal
    Private prv_IsBereitschaft As Boolean
    Private prv_WeekNumber As Integer
#End Region

#Region "PUBLIC PROPERTIES"
    Public ReadOnly Property [Date] As Date
        Get
            Return prv_Date
        End Get
    End Property
    Public ReadOnly Property Begin As TimeSpan
        Get
            Return prv_Begin
        End Get
    End Property
    Public ReadOnly Property [End] As TimeSpan
        Get
            Return prv_End
        End Get
    End Property
    Public ReadOnly Property Hours As Decimal
        Get
            Return prv_Hours
        End Get
    End Property
    Public ReadOnly Property IsBereitschaft As Boolean
        Get
            Return prv_IsBereitschaft
        End Get
    End Property
    Public ReadOnly Property WeekNumber As Integer
        Get
            Return prv_WeekNumber
        End Get
    End Property
#End Region

#Region "PUBLIC METHODS"
    Public Function CompareTo(other As DRItem) As Integer Implements IComparable(Of DRItem).CompareTo
        If other Is Nothing Then
            Return 1
        End If
        Return Me.Date.CompareTo(other.Date)
    End Function
#End Region
End Class
