Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Chronos.Query.Login.mdlQuery_Login

''' <summary>
''' Keeps the logged-on user in shared fields, so a process has one current user at a time;
''' FillCurrentUser fills them at logon.
''' </summary>
Public NotInheritable Class CurrentUser
    Public Shared CompanyID As Integer = 0
    Public Shared UserID As Integer
    Public Shared ReadOnly Property LogUserId As Integer
        Get
            ' Name always contains the joining space, so Trim is what makes a user with no first
            ' and last name count as blank and yield 0.
            If String.IsNullOrEmpty(Name.Trim) Then
                Return 0
            Else
                ' The ID is looked up by full name on the first read and then cached; a lookup
                ' result of 0 is not cached, so it is retried on every read.
                If prv_LogUserId = 0 Then prv_LogUserId = GetLogUserId(Name)
                Return prv_LogUserId
            End If
        End Get
    End Property
    Private Shared prv_LogUserId As Integer = 0

    Public Shared Username As String
    Public Shared Lastname As String
    Public Shared Firstname As String

    ''' <summary>
    ''' FirmengruppenNr vom User
    ''' </summary>
    ''' <remarks>!Beim UserAdmin wird die Acessgroup verwendet!</remarks>
    Public Shared CompanyGroupNr As Integer
    ''' <summary>
    ''' Set to the same group as CompanyGroupNr at logon, so the logon group stays available if
    ''' CompanyGroupNr is reassigned later.
    ''' </summary>
    Public Shared CompanyGroupNr_FirstLogon As Integer

    Public Shared CompanyName As String

    Public Shared IsLoggedOn As Boolean
    Public Shared LoggedOnTime As Date

    Public Shared ReadOnly Property Name As String
        Get
            Return Firstname & " " & Lastname
        End Get
    End Property

    Public Shared Settings As New Settings.UserSettings

    Private Shared prv_IsAdminNow As Boolean
    ''' <summary>
    ''' A system administrator always reads true here, even after false was assigned; IsAdmin
    ''' behaves the same way.
    ''' </summary>
    Public Shared Property IsAdminNow As Boolean
        Get
            Return prv_IsAdminNow OrElse IsSysAdm
        End Get
        Set(value As Boolean)
            prv_IsAdminNow = value
        End Set
    End Property

    Private Shared prv_IsAdmin As Boolean
    Public Shared Property IsAdmin As Boolean
        Get
            Return prv_IsAdmin OrElse IsSysAdm
        End Get
        Set(value As Boolean)
            prv_IsAdmin = value
        End Set
    End Property

    Public Shared IsGleitzeit As Boolean
    Public Shared FunktionID As Integer
    Public Shared AllowFeeEdit As Boolean

    Private Shared prv_IsSysAdm As Boolean
    Public Shared Property IsSysAdm As Boolean
        Get
            ' GodMode makes IsSysAdm true, which in turn makes IsAdmin and IsAdminNow read true.
            Return prv_IsSysAdm OrElse GUI.mdlnterface.GodMode
        End Get
        Set
            prv_IsSysAdm = Value
        End Set
    End Property
    Public Shared Rights As UserRights

    Friend Shared Sub FillCurrentUser(Info As LoginInfo)
        IsLoggedOn = True
        LoggedOnTime = Now

        UserID = Info.UserId
        Username = Info.Benutzername
        Lastname = Info.Nachname
        Firstname = Info.Vorname

        IsGleitzeit = Info.IsGleitzeit
        FunktionID = Info.FunktionID
        AllowFeeEdit = Info.AllowFeeEdit

        CompanyID = Info.Companyid
        CompanyName = Info.Firmaname
        CompanyGroupNr = Info.FirmengruppeID
        CompanyGroupNr_FirstLogon = Info.FirmengruppeID

        IsAdmin = Info.IsAdmin
        IsAdminNow = Info.IsAdminNow
        IsSysAdm = Info.IsSysAdmin
        ' Rights is built from Info.IsAdmin, not from the IsAdmin property, so admins get 0 while
        ' a system administrator without the admin flag gets rights for UserID.
        Rights = New UserRights(If(Info.IsAdmin, 0, UserID))
    End Sub

End Class
