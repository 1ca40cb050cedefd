Imports System.ComponentModel

Public Enum ApoSMSReturnCode
    NoError = 0
    LoginFailed = 1
    ReceiverEmpty = 2
    MessageEmpty = 3
    ''' <summary>
    ''' UserLockedOut sits at 99, apart from the consecutive codes 0 to 3.
    ''' </summary>
    UserLockedOut = 99
End Enum

Public Enum DRMessageType
    Information = 0
    Warning = 1
    Exception = 2
End Enum

''' <summary>
''' No member has the value 0, so a default-initialised DrUnit matches neither unit.
''' </summary>
Public Enum DrUnit
    <Description("Woche")> Week = 1
    <Description("Monat")> Month = 2
End Enum

Public Enum EmployeeState
    ACTIVE = 0
    Archived = 1
    Deleted = 2
End Enum

Public Enum NotificationsReceivers
    <Description("Aus")> Noone = 0
    <Description("an Jeden")> Everyone = 1
    <Description("an Admins")> AdminsOnly = 2
End Enum

Public Enum RightGroupType
    <Description("Verwaltergruppe")> Manager = 1
    <Description("Benutzergruppe")> User = 2
End Enum

Public Interface ITimeItem
    Property Begin As TimeSpan
    ''' <summary>
    ''' End is bracketed because it is a Visual Basic keyword.
    ''' </summary>
    Property [End] As TimeSpan
    Property JobID As Integer
    Property AbsenceID As Enums.GrundID
End Interface
