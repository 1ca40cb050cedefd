' Holds one absence of a member: its record ID, state, comment and comment visibility on top of
' the TimeItem owner, begin, end and reason. Its End is widened through ToEndOfDay, and
' Member.HasAbsenceOnDay compares dates against that widened end.
Imports Base.Extensions.DateTimeExtensions
Imports Chronos.Absences

Namespace TimePlanner.Data
Public Class AbsenceItem
    Inherits TimeItem
#Region "Properties"
    Private prv_ID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return prv_ID
        End Get
    End Property
    Private prv_Status As Chronos.Absences.AbsenceState
    ''' <summary>
    ''' Shadows, not overrides: code that holds the item as a TimeItem reads the unadjusted stored
    ''' end, so only AbsenceItem-typed access sees the end-of-day value.
    ''' </summary>
    Public Shadows ReadOnly Property [End]() As Date
        Get
            Return MyBase.End.ToEndOfDay
        End Get
    End Property
    Public Property Status As AbsenceState
        Get
            Return prv_Status
        End Get
        Set(value As AbsenceState)
            prv_Status = value
        End Set
    End Property

    Private prv_Comment As String
    Public Property Comment As String
        Get
            Return prv_Comment
        End Get
        Set(value As String)
            prv_Comment = value
        End Set
    End Property
    Private prv_CommentVisibility As Enums.CommentVisibilityTypes
    Public Property CommentVisibility As Enums.CommentVisibilityTypes
        Get
            Return prv_CommentVisibility
        End Get
        Set(value As Enums.CommentVisibilityTypes)
            prv_CommentVisibility = value
        End Set
    End Property
#End Region

    Public Sub New(ByVal iID As Integer, ByVal iUID As Integer, ByVal dBeginn As Date, ByVal dEnd As Date, ByVal iAbsenceID As Enums.GrundID, ByVal comment As String, ByVal commentVisibility As Enums.CommentVisibilityTypes, ByVal status As AbsenceState)
        ' The job ID is always 0 for an absence; the reason goes into AbsenceReasonID.
        MyBase.New(iUID, dBeginn, dEnd, 0, iAbsenceID)
        prv_ID = iID
        prv_Comment = comment
        prv_CommentVisibility = commentVisibility
        prv_Status = status
    End Sub
End Class
End Namespace
