Imports Chronos.Turnus
Imports Xunit

''' <summary>
''' Which rota line applies on a day, as TimeWalker and Durchrechnung ask it: the rota begun last
''' that covers the day, and in it the lines of TURNUSWOCHE(Beginn, Rythmus, day) and TURNUSTAG(day)
''' (weeks counted from the Monday of the rota's first week, Monday = 1).
''' </summary>
Public Class TurnusTests

    ' Two-week rota from Wednesday 03.01.2024 (its weeks start on Monday 01.01.), left open as
    ' Ende NULL leaves it; from Monday 15.01.2024 a one-week rota replaces it.
    Private Shared Function Rotas() As List(Of TurnusItem)
        Dim twoWeeks As New TurnusItem(1, 7, #1/3/2024#, #1/3/2074#, 2, 38.5D, False, 0D, 0, 0)
        twoWeeks.Lines.Add(New TurnusLine(11, 1, 0, 1, 4D, 0D, 0D, 0D, New TimeSpan(8, 0, 0), New TimeSpan(12, 0, 0), 5))
        twoWeeks.Lines.Add(New TurnusLine(12, 1, 0, 3, 8D, 0D, 0D, 0D, New TimeSpan(8, 0, 0), New TimeSpan(16, 0, 0), 5))
        twoWeeks.Lines.Add(New TurnusLine(13, 2, 1, 1, 8D, 0D, 0D, 0D, New TimeSpan(12, 0, 0), New TimeSpan(20, 0, 0), 6))
        Dim oneWeek As New TurnusItem(2, 7, #1/15/2024#, #1/15/2074#, 1, 20D, False, 0D, 0, 0)
        oneWeek.Lines.Add(New TurnusLine(21, 1, 0, 1, 8D, 0D, 0D, 0D, New TimeSpan(7, 0, 0), New TimeSpan(15, 0, 0), 5))
        Return New List(Of TurnusItem) From {twoWeeks, oneWeek}
    End Function

    Private Shared Function LinesOn(day As Date) As String
        Dim t As TurnusItem = Turnus.GetTurnus(Rotas(), day)
        If t Is Nothing Then Return "-"
        Return t.ID & ":" & String.Join(",", Turnus.GetTurnusLines(t, day).Select(Function(l) l.ID))
    End Function

    <Fact>
    Public Sub TwoWeekRotaAcrossRotaChange()
        Assert.Equal("-", LinesOn(#1/2/2024#))       ' before the first rota
        Assert.Equal("1:12", LinesOn(#1/3/2024#))    ' week 1, Wednesday
        Assert.Equal("1:13", LinesOn(#1/8/2024#))    ' week 2, Monday
        Assert.Equal("1:", LinesOn(#1/10/2024#))     ' week 2 has no Wednesday line
        Assert.Equal("1:", LinesOn(#1/14/2024#))     ' Sunday
        Assert.Equal("2:21", LinesOn(#1/15/2024#))   ' the later rota wins although the first is still open
        Assert.Equal("2:21", LinesOn(#1/22/2024#))
        Assert.Equal("2:21", LinesOn(#1/29/2024#))
    End Sub

    <Fact>
    Public Sub MatchesOnlyItsUserWithinItsDates()
        Dim t = Rotas()(0)
        t.End = #1/14/2024#
        Assert.True(t.IsMatched(7, #1/14/2024#))
        Assert.False(t.IsMatched(7, #1/15/2024#))
        Assert.False(t.IsMatched(8, #1/8/2024#))
    End Sub
End Class
