' Describes a deviation that repeats every Intervall days between IntervallBegin and IntervallEnd
' within a fixed time-of-day window. The base begin and end carry those times on the
' IntervallBegin date, the indexed Begin and End move them onto a requested date, and IsOnDate
' tests whether a date is one of the repeats.
Imports Base.Extensions.DateTimeExtensions

Namespace TimePlanner.Data
Public Class DevRepItem
    Inherits TimeItem
    Private prv_ID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return prv_ID
        End Get
    End Property
    Private prv_Intervall As Integer
    Public ReadOnly Property Intervall() As Integer
        Get
            Return prv_Intervall
        End Get
    End Property
    Private prv_IntervallBegin As Date
    Public ReadOnly Property IntervallBegin() As Date
        Get
            Return prv_IntervallBegin
        End Get
    End Property
    Private prv_IntervallEnd As Date
    Public ReadOnly Property IntervallEnd() As Date
        Get
            Return prv_IntervallEnd
        End Get
    End Property
    ''' <summary>
    ''' Default property, so item(d) yields the begin time placed on date d via SetDate; it shadows
    ''' the parameterless base Begin.
    ''' </summary>
    Public Shadows Default ReadOnly Property Begin(ByVal CurrDate As Date) As Date
        Get
            Return MyBase.Begin.SetDate(CurrDate)
        End Get
    End Property
    Public Shadows ReadOnly Property [End](ByVal CurrDate As Date) As Date
        Get
            Return MyBase.[End].SetDate(CurrDate)
        End Get
    End Property

    Public Property Comment As String
    Public Property CommentVisibility As Enums.CommentVisibilityTypes
    Public Sub New(ByVal iID As Integer, ByVal iUID As Integer, ByVal iIntervall As Integer, ByVal dintervallBeginn As Date, ByVal dIntervallEnd As Date, ByVal tBeginn As TimeSpan, ByVal tEnd As TimeSpan, ByVal iJobID As Integer, ByVal iAbsenceID As Enums.GrundID, ByVal comment As String, ByVal commentVisibility As Enums.CommentVisibilityTypes)
        ' The end is built on the same date as the begin, with no next-day roll-over, so an end
        ' time before the begin time gives an end earlier than the begin.
        MyBase.New(iUID, New Date(dintervallBeginn.Year, dintervallBeginn.Month, dintervallBeginn.Day, tBeginn.Hours, tBeginn.Minutes, tBeginn.Seconds), New Date(dintervallBeginn.Year, dintervallBeginn.Month, dintervallBeginn.Day, tEnd.Hours, tEnd.Minutes, tEnd.Seconds), iJobID, iAbsenceID)
        prv_IntervallBegin = dintervallBeginn
        prv_IntervallEnd = dIntervallEnd
        prv_Intervall = iIntervall
        prv_ID = iID
        Me.Comment = comment
        Me.CommentVisibility = commentVisibility
    End Sub
    Public Function IsOnDate(ByVal dDate As Date) As Boolean
        If dDate.Date.Between(prv_IntervallBegin, prv_IntervallEnd) Then
            ' The count runs from dDate to the interval start, so inside the range it is zero or
            ' negative; Mod keeps the sign and gives 0 only for exact multiples. With Intervall 7
            ' from the 1st, the 15th gives -14 Mod 7 = 0 (True) and the 10th gives -9 Mod 7 = -2
            ' (False). An Intervall of 0 throws DivideByZeroException.
            Dim TageDazwischen As Integer = DateDiff(DateInterval.Day, dDate.Date, prv_IntervallBegin.Date)
            Dim tTest As Integer = TageDazwischen Mod prv_Intervall
            Return tTest = 0
        Else
            Return False
        End If
    End Function
End Class
End Namespace
