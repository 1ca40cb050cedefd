' Holds a one-off deviation of a member, adding a free-text comment and its visibility to the
' TimeItem data; Member.HasDevOnceOnDay matches it by the date of its begin.
Namespace TimePlanner.Data
Public Class DevOnceItem
    Inherits TimeItem

    Public Property Comment As String
    Public Property CommentVisibility As Enums.CommentVisibilityTypes
    Public Sub New(ByVal iUID As Integer, ByVal dBeginn As Date, ByVal dEnd As Date, ByVal iJobID As Integer, ByVal AbsenceID As Enums.GrundID, ByVal comment As String, ByVal commentVisibility As Enums.CommentVisibilityTypes)
        MyBase.New(iUID, dBeginn, dEnd, iJobID, AbsenceID)
        Me.Comment = comment
        Me.CommentVisibility = commentVisibility
    End Sub

End Class
End Namespace
