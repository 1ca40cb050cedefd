' Common base for shift pattern entries, absences and deviations, carrying the member UID, begin,
' end, job ID and absence reason. All of these are fixed at construction and read-only.
Namespace TimePlanner.Data
Public Class TimeItem
    Private prv_UID As Integer
    Public ReadOnly Property UID() As Integer
        Get
            Return prv_UID
        End Get
    End Property
    Private prv_Begin As Date
    Public ReadOnly Property Begin() As Date
        Get
            Return prv_Begin
        End Get
    End Property
    Private prv_End As Date
    Public ReadOnly Property [End]() As Date
        Get
            Return prv_End
        End Get
    End Property
    Private prv_JobID As Integer
    Public ReadOnly Property JobID() As Integer
        Get
            Return prv_JobID
        End Get
    End Property
    Private prv_AbsenceReasonID As Enums.GrundID
    Public ReadOnly Property AbsenceReasonID As Enums.GrundID
        Get
            Return prv_AbsenceReasonID
        End Get
    End Property
    ''' <summary>
    ''' Day is taken from the constructor's begin and never updated, so subclasses that shadow End
    ''' or project Begin onto other dates leave it at the original begin date.
    ''' </summary>
    Private prv_Day As Date
    Public ReadOnly Property Day() As Date
        Get
            Return prv_Day
        End Get
    End Property
    Public Sub New(ByVal iUID As Integer, ByVal dBegin As Date, ByVal dEnd As Date, ByVal iJobID As Integer, ByVal AbsenceID As Enums.GrundID)
        prv_UID = iUID
        prv_Begin = dBegin
        prv_End = dEnd
        prv_JobID = iJobID
        prv_AbsenceReasonID = AbsenceID
        prv_Day = dBegin.Date
    End Sub
End Class
End Namespace
