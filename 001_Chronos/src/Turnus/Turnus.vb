Namespace Turnus

''' <summary>
''' Ein Turnus (Dienstplan-Rhythmus) eines Mitarbeiters mit seinen Zeilen, wie ihn
''' Query.Turnus.GetTurnusseBetweenDates liefert. End ist bei offenem Turnus weit in der Zukunft.
''' </summary>
Public Class TurnusItem
#Region "Properties"
    Public Property ID As Integer
    Public Property UserId As Integer
    Public Property Begin As Date
    Public Property [End] As Date
    ''' <summary>Wochen im Zyklus</summary>
    Public Property Rythmus As Integer
    Public Property WeeklyHours As Decimal
    Public Property IsWeeklyDiff As Boolean
    Public Property WeeklyDiff As Decimal
    Public Property UseWorkweeks As Integer
    Public Property KVItemID As Integer
    Public Property ExcludeLZ As Boolean
    Public Property Lines As New List(Of TurnusLine)
#End Region

#Region "constructor"
    Public Sub New(ID As Integer, UserId As Integer, Begin As Date, [End] As Date, Rythmus As Integer, WeeklyHours As Decimal, IsWeeklyDiff As Boolean, WeeklyDiff As Decimal, UseWorkweeks As Integer, KVItemID As Integer)
        Me.ID = ID
        Me.UserId = UserId
        Me.Begin = Begin
        Me.End = [End]
        Me.Rythmus = Rythmus
        Me.WeeklyHours = WeeklyHours
        Me.IsWeeklyDiff = IsWeeklyDiff
        Me.WeeklyDiff = WeeklyDiff
        Me.UseWorkweeks = UseWorkweeks
        Me.KVItemID = KVItemID
    End Sub
#End Region

#Region "methods"
    ''' <summary>Gilt dieser Turnus für den Mitarbeiter an diesem Tag (Beginn und Ende inklusive)?</summary>
    Public Function IsMatched(userId As Integer, day As Date) As Boolean
        Return Me.UserId = userId AndAlso day.Date >= Begin.Date AndAlso day.Date <= [End].Date
    End Function

    ''' <summary>
    ''' Die Zeilen dieses Turnus für einen Tag, gewählt wie in der Datenbank:
    ''' Turnuswoche = TURNUSWOCHE(Beginn, Rythmus, Tag) und Tag = TURNUSTAG(Tag).
    ''' </summary>
    Public Function GetTurnusLines(day As Date) As List(Of TurnusLine)
        Dim week As Integer = TurnusWoche(Begin, Rythmus, day)
        Dim weekDay As Integer = TurnusTag(day)
        Return Lines.Where(Function(l) l.Turnuswoche = week AndAlso l.Tag = weekDay).ToList
    End Function

    ''' <summary>TURNUSTAG: Montag = 1 … Sonntag = 7.</summary>
    Private Shared Function TurnusTag(day As Date) As Integer
        Return (CInt(day.DayOfWeek) + 6) Mod 7 + 1
    End Function

    ''' <summary>
    ''' TURNUSWOCHE: ganze Wochen ab dem Montag der Woche des Turnusbeginns, Rest nach Rythmus,
    ''' plus 1. Ein Rythmus von 0 ergibt in der Datenbank NULL, also keine Woche.
    ''' </summary>
    Private Shared Function TurnusWoche(begin As Date, rythmus As Integer, day As Date) As Integer
        If rythmus = 0 Then Return 0
        Dim days As Long = DateDiff(DateInterval.Day, begin.Date, day.Date) + TurnusTag(begin) - 1
        Return CInt(Math.Floor(days / 7) Mod rythmus) + 1
    End Function
#End Region
End Class

''' <summary>Eine Zeile (Dienst) eines Turnus an einem Wochentag einer Turnuswoche.</summary>
Public Class TurnusLine
    Implements ITimeItem

    Public Property ID As Integer
    Public Property Turnuswoche As Integer
    Public Property Weekorder As Integer
    ''' <summary>Montag = 1 … Sonntag = 7</summary>
    Public Property Tag As Integer
    Public Property Soll As Decimal
    Public Property LZ50 As Decimal
    Public Property LZ75 As Decimal
    Public Property LZ100 As Decimal
    Public Property Begin As TimeSpan Implements ITimeItem.Begin
    Public Property [End] As TimeSpan Implements ITimeItem.End
    Public Property JobID As Integer Implements ITimeItem.JobID
    ''' <summary>Turnuszeilen sind Arbeitszeit ohne Abwesenheitsgrund.</summary>
    Public Property AbsenceID As Enums.GrundID = Enums.GrundID.KeineAbwesenheit Implements ITimeItem.AbsenceID

    Public Sub New(ID As Integer, Turnuswoche As Integer, Weekorder As Integer, Tag As Integer, Soll As Decimal, LZ50 As Decimal, LZ75 As Decimal, LZ100 As Decimal, Begin As TimeSpan, [End] As TimeSpan, TaetigkeitID As Integer)
        Me.ID = ID
        Me.Turnuswoche = Turnuswoche
        Me.Weekorder = Weekorder
        Me.Tag = Tag
        Me.Soll = Soll
        Me.LZ50 = LZ50
        Me.LZ75 = LZ75
        Me.LZ100 = LZ100
        Me.Begin = Begin
        Me.End = [End]
        Me.JobID = TaetigkeitID
    End Sub
End Class

Public Module Turnus
    ''' <summary>
    ''' Der an einem Tag gültige Turnus: wie in der Datenbank der zuletzt begonnene, der den Tag
    ''' abdeckt (bei gleichem Beginn die höhere ID). Nothing, wenn keiner gilt.
    ''' </summary>
    Public Function GetTurnus(turnusse As List(Of TurnusItem), day As Date) As TurnusItem
        Return turnusse.Where(Function(t) day.Date >= t.Begin.Date AndAlso day.Date <= t.End.Date) _
                       .OrderByDescending(Function(t) t.Begin).ThenByDescending(Function(t) t.ID).FirstOrDefault
    End Function

    Public Function GetTurnusLines(item As TurnusItem, day As Date) As List(Of TurnusLine)
        Return item.GetTurnusLines(day)
    End Function
End Module

End Namespace
