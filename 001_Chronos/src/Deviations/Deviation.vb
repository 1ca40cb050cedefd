' Groups deviation lines under the user and day taken from the first line, which IsMatched
' compares.
Namespace Deviations
Public Class Deviation
    Public ReadOnly Property UserId As Integer
        Get
            Return Lines.First.UserId
        End Get
    End Property

    Public ReadOnly Property Day As Date
        Get
            Return Lines.First.Day
        End Get
    End Property

    Public Property Lines As New List(Of DeviationLine)

    Public Function IsMatched(userId As Integer, day As Date) As Boolean
        ' Compares date parts only, ignoring time of day; with no lines, First throws.
        Return Me.UserId = userId AndAlso Me.Day.Date = day.Date
    End Function

End Class
End Namespace
