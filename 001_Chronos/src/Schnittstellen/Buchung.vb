' Holds one booking of a user at a point in time, built either from typed values or from raw
' strings whose timestamp is parsed from one of two layouts.
Namespace Schnittstellen
Public Class Buchung
    Public Property DateTime As Date
    Public Property UserID As Integer
    Public Property ExtUserID As Integer
    Public Property KoGe As Integer

    Public Sub New(userID As Integer, extUserID As Integer, dateTime As Date)
        Me.UserID = userID
        Me.ExtUserID = extUserID
        Me.DateTime = dateTime
    End Sub

    ''' <summary>
    ''' Parse eintrag to datetime: Possible: yyyy.MM.dd.HH.mm.ss or yyyyMMddHHmmss
    ''' </summary>
    ''' <param name="userID"></param>
    ''' <param name="extUserID"></param>
    ''' <param name="dateTime"></param>
    Public Sub New(userID As String, extUserID As String, dateTime As String)
        ' IDs that do not parse stay 0 instead of raising an error.
        Me.UserID = 0
        Integer.TryParse(userID, Me.UserID)
        Me.ExtUserID = 0
        Integer.TryParse(extUserID, Me.ExtUserID)

        ' Six dot-separated numbers are read as year, month, day, hour, minute and second. Fewer
        ' parts, or parts that are not numbers or are out of range, raise an exception that quotes
        ' the input.
        If dateTime.Contains(".") Then
            Dim splt() As String = dateTime.Split(CChar("."))
            Try
                Me.DateTime = New DateTime(Integer.Parse(splt(0)), Integer.Parse(splt(1)), Integer.Parse(splt(2)), Integer.Parse(splt(3)), Integer.Parse(splt(4)), Integer.Parse(splt(5)))
            Catch ex As Exception
                Throw New Exception("Ungültiges Datumsformat (" & dateTime & ").", ex)
            End Try

        ElseIf dateTime.Length = 14 Then
            Try
                Me.DateTime = New DateTime(Integer.Parse(dateTime.Substring(0, 4)), Integer.Parse(dateTime.Substring(4, 2)), Integer.Parse(dateTime.Substring(6, 2)), Integer.Parse(dateTime.Substring(8, 2)), Integer.Parse(dateTime.Substring(10, 2)), Integer.Parse(dateTime.Substring(12, 2)))
            Catch ex As Exception
                Throw New Exception("Ungültiges Datumsformat (" & dateTime & ").", ex)
            End Try

        End If
    End Sub
End Class
End Namespace
