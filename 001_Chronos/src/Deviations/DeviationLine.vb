' Models single and repeating time deviations per user, and gives extension helpers that filter
' them by day. A DeviationLine holds one dated time span with a job or absence reason, surcharge
' amounts, confirmation dates and a state, and ToHeaderList groups such lines into Deviation
' headers. A RepDeviation holds a date range, a repeat interval in days and RepDeviationLine
' entries that carry the time spans. GetDeviationRep picks the repeating deviations that fall on a
' given day and keeps one per user. IsOnDate and FirstOccurenceBetweenDates find occurrences by
' counting whole days from Start.
Imports System.Runtime.CompilerServices
Imports Base.Extensions
Namespace Deviations
Public Class DeviationLine
    Implements ITimeItem
#Region "Properties"
    Public Property ID As Integer
    Public Property UserId As Integer
    ''' <summary>SZ</summary>
    Public Property SZ() As Decimal
    Public Property LZ50 As Decimal
    Public Property LZ75 As Decimal
    Public Property LZ100 As Decimal
    ''' <summary>Tag</summary>
    Public Property Day As Date

    Public Property Begin As TimeSpan Implements ITimeItem.Begin
    Public Property [End] As TimeSpan Implements ITimeItem.End
    Private prv_JobID As Integer
    ''' <summary>
    ''' While a Job is attached, the value is read from and written to Job.Id, so setting JobID
    ''' changes that Job object. Without a Job, the value is kept in prv_JobID. Attaching a Job
    ''' later hides any value stored there before.
    ''' </summary>
    Public Property JobID() As Integer Implements ITimeItem.JobID
        Get
            Return If(Job Is Nothing, prv_JobID, Job.Id)
        End Get
        Set(ByVal value As Integer)
            If Job Is Nothing Then prv_JobID = value Else Job.Id = value
        End Set
    End Property
    Public Property Job As Job
    Public Property AbsenceID As Enums.GrundID Implements ITimeItem.AbsenceID
    Public Property AbsenceIsIstZeit() As Boolean

    Public Property UserConfirmed As Date
    Public Property AdminConfirmed As Date
    Public Property Comment As String
    Public Property State As DeviationState

    ''' <summary>
    ''' Three states count as confirmed. A pending user delete request still counts as confirmed,
    ''' and every other state counts as unconfirmed.
    ''' </summary>
    Public ReadOnly Property IsConfirmed As Boolean
        Get
            Return State = DeviationState.ChefBestaetigt OrElse State = DeviationState.Gebucht OrElse State = DeviationState.UserDelRequest
        End Get
    End Property

#End Region

#Region "constructors"
    ''' <summary>
    ''' Day comes only from the date part of begin, and the date part of end is dropped. A span from
    ''' 22:00 on one day to 02:00 on the next is stored as Begin 22:00 and End 02:00 on the first
    ''' day.
    ''' </summary>
    Public Sub New(ByVal id As Integer, userID As Integer, ByVal sz As Decimal, ByVal lz50 As Decimal, ByVal lz75 As Decimal, ByVal lz100 As Decimal, ByVal begin As DateTime, ByVal [end] As DateTime, job As Job, absenceID As Enums.GrundID, absenceIsIstZeit As Boolean, userConfirmed As Date, adminConfirmed As Date, comment As String, state As DeviationState)
        Me.ID = id
        Me.UserId = userID
        Me.SZ = sz
        Me.LZ50 = lz50
        Me.LZ75 = lz75
        Me.LZ100 = lz100
        Me.Day = begin.Date
        Me.Begin = begin.TimeOfDay
        Me.End = [end].TimeOfDay
        Me.Job = job
        Me.AbsenceID = absenceID
        Me.AbsenceIsIstZeit = absenceIsIstZeit
        Me.UserConfirmed = userConfirmed
        Me.AdminConfirmed = adminConfirmed
        Me.Comment = comment
        me.State = state
    End Sub    
#End Region

#Region "ITimeItem implementation"
    Public Function IsOnDate(currentDate As Date) As Boolean
        Return Me.Day.Date = currentDate.Date
    End Function

    ''' <summary>
    ''' Both bounds are cut to midnight before comparing. A reversed range returns False without
    ''' calling Between.
    ''' </summary>
    Public Function IsBetweenDates(currentStartDate As Date, currentEndDate As Date) As Boolean
        currentStartDate = currentStartDate.Date
        currentEndDate = currentEndDate.Date
        If currentStartDate > currentEndDate Then Return False
        Return (Me.Day.Date).Between(currentStartDate, currentEndDate)
    End Function

#End Region

End Class

Module Deviations
    <Extension>
    Public Function ToHeaderList(lines As IEnumerable(Of DeviationLine)) As List(Of Deviation)

        ' The group key joins UserId with the default string form of Day, so lines of the same
        ' user on the same day land in one Deviation.
        Return lines.GroupBy(Function(l) String.Format("{0}{1}", l.UserId, l.Day)).Select(Function(g) New Deviation() With {
            .Lines = g.ToList
        }).ToList
    End Function
    ''' <summary>Returns a list of Deviations for today</summary>
    ''' <param name="Deviations">The deviation list</param>
    ''' <param name="Today">The day of the deviation</param>
    ''' <returns>A list of deviations for once day</returns>
    <Extension()> _
    Public Function GetDeviation(Deviations As List(Of DeviationLine), Today As Date) As List(Of DeviationLine)
        Dim l As New List(Of DeviationLine)
        For Each d As DeviationLine In Deviations
            ' Today is cut to its date, but d.Day is compared as stored. This matches because the
            ' constructor sets Day from begin.Date, which is midnight.
            If Today.Date = d.Day Then l.Add(d)
        Next

        Return l
    End Function
    ''' <summary>Has deviations</summary>
    <Extension()> _
    Public Function HasItems(Deviations As List(Of DeviationLine)) As Boolean
        ' Returns False for Nothing as well as for an empty list, so callers need no separate null
        ' check.
        Return Deviations IsNot Nothing AndAlso Deviations.Count > 0
    End Function

#Region "reps"
    ''' <summary>Returns a list of Deviations for today</summary>
    ''' <param name="DeviationsRep">The repeating deviation list</param>
    ''' <param name="Today">The day of the deviation</param>
    ''' <returns>A list of deviations for once day</returns>
    <Extension()> _
    Public Function GetDeviationRep(DeviationsRep As List(Of RepDeviation), Today As Date) As List(Of RepDeviation)
        Dim devis As New List(Of RepDeviation)
        For Each d As RepDeviation In DeviationsRep
            ' A repeating deviation matches when Today lies in its range and the day count since
            ' Start is a multiple of Repeat_Intervall. With Start on a Monday and an interval of
            ' 7, every Monday in the range matches. An interval of 0 makes Mod throw a
            ' DivideByZeroException.
            If Today.Date.Between(d.Start, d.End) AndAlso DateDiff(DateInterval.Day, d.Start, Today) Mod d.Repeat_Intervall = 0 Then devis.Add(d)
        Next

        'jetzt pro user nur die letzte abwesenheit verwdenen
        Dim hash As New Dictionary(Of Integer, RepDeviation)
        ' Keeps one entry per user. When two match the same day, the one with the later Start
        ' replaces the earlier one. On equal Start, the first one met stays.
        For Each d In devis
            Dim found As RepDeviation = Nothing
            If hash.TryGetValue(d.UserID, found) Then
                'liegt im selben brereich -> nimm die spätere von beiden 
                If d.Start > found.Start Then
                    hash(d.UserID) = d
                End If
            Else
                hash.Add(d.UserID, d)
            End If
        Next

        Dim l As New List(Of RepDeviation)
        For Each pair In hash
            l.Add(pair.Value)
        Next

        Return l
    End Function


    ''' <summary>Returns a list of Deviations for today</summary>
    ''' <param name="DeviationsRep">The repeating deviation list</param>
    ''' <param name="Today">The day of the deviation</param>
    ''' <returns>A list of deviations for once day</returns>
    <Extension()> _
    Public Function GetDeviationRep(DeviationsRep As List(Of RepDeviation), Today As Date, UserID As Integer) As RepDeviation

        ' Goes through the per-user filter above, so it returns that user's matching deviation
        ' with the latest Start, or Nothing if none matches.
        Dim l = GetDeviationRep(DeviationsRep, Today)

        For Each d In l
            If d.UserID = UserID Then Return d
        Next

        Return Nothing
    End Function

    ''' <summary>Has deviations</summary>
    <Extension()> _
    Public Function HasItems(Deviations As List(Of RepDeviation)) As Boolean
        ' Same contract as the DeviationLine overload: Nothing and empty both give False.
        Return Deviations IsNot Nothing AndAlso Deviations.Any
    End Function

#End Region


End Module


''' <summary>Represents a repeating Deviation</summary>
Public Class RepDeviation
#Region "properties"
    Public Property ID As Integer
    Public Property UserID As Integer
    Public Property Start As Date
    Public Property [End] As Date
    Public Property UserConfirmed As Date
    Public Property AdminConfirmed As Date
    Public Property Comment As String
    Public Property State As DeviationState
    ''' <summary>Every nth day</summary>
    Public Property Repeat_Intervall As Integer

    ''' <summary>
    ''' Starts as an empty list, so a new instance never has Nothing here unless it is reassigned.
    ''' </summary>
    Public Property Lines As New List(Of RepDeviationLine)

#End Region

#Region "constructor"

    Public Sub New(ID As Integer, UserID As Integer, Start As Date, [End] As Date, UserConfirmed As Date, AdminConfirmed As Date, Comment As String, State As DeviationState, Repeat_Intervall As Integer)
        Me.ID = ID
        Me.UserID = UserID
        Me.Start = Start
        Me.End = [End]
        Me.UserConfirmed = UserConfirmed
        Me.AdminConfirmed = AdminConfirmed
        Me.Comment = Comment
        Me.State = State
        Me.Repeat_Intervall = Repeat_Intervall
    End Sub

#End Region

#Region "methods"
    ''' <summary>iempots the between dates. checks if any day is kompatible for this deviation</summary>
    ''' <param name="currentDate">The current date.</param>
    ''' <returns>System.Boolean.</returns>
    Public Function IsOnDate(ByVal currentDate As Date) As Boolean
        Dim d = currentDate.Date
        ' The Start day always matches. A later day matches when its distance from Start in days
        ' divides evenly by Repeat_Intervall. With Start on the 3rd and an interval of 2, the 5th
        ' gives 2 Mod 2 = 0, so True, and the 6th gives 3 Mod 2 = 1, so False. Days before Start
        ' never match. End is not checked here.
        Return d >= Start AndAlso (d = Start OrElse (d - Start).TotalDays Mod Repeat_Intervall = 0)
    End Function

    ''' <summary>iempots the between dates. checks if any day is kompatible for this deviation</summary>
    ''' <param name="currentStartDate">The current start date.</param>
    ''' <param name="currentEndDate">The current end date.</param>
    ''' <returns>System.Boolean.</returns>
    Public Function IsBetweenDates(currentStartDate As Date, currentEndDate As Date) As Boolean
        ' A Date cannot be Nothing, so "no occurrence" comes back as the default Date. Any real
        ' occurrence differs from it.
        Return FirstOccurenceBetweenDates(currentStartDate, currentEndDate) <> Nothing
    End Function

    ''' <summary>Returns the first day where this rep item will occur between the two dates o nothing</summary>
    Public Function FirstOccurenceBetweenDates(currentStartDate As Date, currentEndDate As Date) As Date
        currentStartDate = currentStartDate.Date
        currentEndDate = currentEndDate.Date

        'fail early
        If currentStartDate > [End] OrElse
         currentEndDate < Start Then Return Nothing

        Dim currentDay = currentStartDate
        If currentDay > currentEndDate Then Return Nothing
 
        ' Scans one day at a time from the range start. The first day IsOnDate accepts is
        ' returned, and the cost grows with the length of the range.
        While currentDay <= currentEndDate
            If IsOnDate(currentDay) Then Return currentDay
            currentDay = currentDay.AddDays(1)
        End While

        Return Nothing
    End Function
#End Region
End Class

''' <summary>
''' Holds one time span of a repeating deviation, with either a job or an absence reason.
''' </summary>
Public Class RepDeviationLine

    Public Sub New(ID As Integer, Begin As TimeSpan, [End] As TimeSpan, job As Job, AbsenceID As Enums.GrundID, absenceIsIstZeit As Boolean)
        Me.ID = ID
        Me.Begin = Begin
        Me.End = [End]
        Me.Job = job
        Me.AbsenceID = AbsenceID
        Me.AbsenceIsIstZeit = absenceIsIstZeit
    End Sub

    Public Property ID As Integer
    Public Property Begin As TimeSpan
    Public Property [End] As TimeSpan
    Public ReadOnly Property JobID() As Integer
        Get
            ' Reads 0 when no Job is attached, and it has no setter to store an ID without a Job.
            Return If(Job Is Nothing, 0, Job.Id)
        End Get
    End Property
    ''' <summary>
    ''' A public field rather than a property, so JobID always reflects whatever Job is currently
    ''' assigned.
    ''' </summary>
    Public Job As Job
    Public Property AbsenceID As Enums.GrundID
    Public Property AbsenceIsIstZeit() As Boolean
    Public Property Comment As String
    Public Property State As DeviationState
    ''' <summary>Every nth day</summary>
    Public Property Repeat_Intervall As Integer
End Class
End Namespace
