' Holds one company's settings as string pairs keyed "Section\Name" and exposes each one as a
' typed property. Load fills an in-memory dictionary from the company settings query for
' CompanyID. Every getter reads that dictionary through the TryGet helpers and falls back to a
' default when the key is missing or cannot be parsed. Every setter goes through SetValue, which
' updates the dictionary and records the change in a second, pending dictionary that only Save
' writes back to storage. So Load must run before getters can see stored values, and Save must run
' after setters for changes to persist. Some setters also switch MDIParent menu items on or off.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Base.Extensions
Imports Base.Calendar
Imports Base.Computer
Imports Chronos.GUI

Namespace Settings
Public Class CompanySettings
    ''' <summary>
    ''' Cache of every loaded or assigned setting for this company, keyed "Section\Name" with the
    ''' raw stored string as value. Load and SetValue write it; all getters read only from here,
    ''' never from storage directly.
    ''' </summary>
    ReadOnly dicSettings_Comp As New Dictionary(Of String, String)
    ''' <summary>
    ''' Pending changes not yet written by Save. Holds the same key format as the cache, and each
    ''' key appears once with its latest value. It is cleared only after a successful write.
    ''' </summary>
    ReadOnly dicSettingsToSave_Comp As New Dictionary(Of String, String)

    ''' <summary>
    ''' Stored as its integer value (0, 1 or 2) through CInt in the setter; the Description
    ''' attributes carry the German text shown for each choice.
    ''' </summary>
    Enum PartnerLinkRights
        <Description("alle")> Everyone = 0
        <Description("nur Admins")> OnlyAdmins = 1
        <Description("keinen")> Noone = 2
    End Enum

    ''' <summary>
    ''' Set once in the constructor. It selects which company's rows Load and Save exchange with the
    ''' settings query, and which entry of Settings.Companys ShowRealTime consults.
    ''' </summary>
    ReadOnly Property CompanyID As Integer

#Region "General"
    ''' <summary>
    ''' Default returned until a parseable Absence\Vac2StartDate is read. Because TryGetDatetime
    ''' writes through ByRef, the first successful read replaces this field and later reads start
    ''' from the stored value.
    ''' </summary>
    Dim prv_Vac2StartDate As DateTime = New DateTime(599266080000000000)
    ''' <summary>
    ''' The getter parses the stored text as date and time parts, and the setter writes it back
    ''' through ToMySQLFormat. That format must stay readable by TryGetDatetime, or reads fall back
    ''' to the last cached value.
    ''' </summary>
    Property Vac2StartDate As Date
        Get
            TryGetDatetime("Absence\Vac2StartDate", prv_Vac2StartDate)

            Return prv_Vac2StartDate
        End Get
        Set(value As Date)
            SetValue("Absence\Vac2StartDate", value.ToMySQLFormat())
        End Set
    End Property

    ''' <summary>
    ''' Two keys are read in order, so Absence\VacMode wins over Absence\VacCalcType when both
    ''' exist, and 0 is returned when neither does. The setter writes only Absence\VacMode, so after
    ''' any assignment the older key no longer affects the result.
    ''' </summary>
    Property VacMode_Till2020 As Chronos.Vacation.Vacation.VacModes
        Get
            Dim iValue As Int32 = 0
            TryGetInteger("Absence\VacCalcType", iValue)
            TryGetInteger("Absence\VacMode", iValue)
            Return iValue
        End Get
        Set(value As Chronos.Vacation.Vacation.VacModes)
            SetValue("Absence\VacMode", CInt(value).ToString())
        End Set
    End Property
    ''' <summary>
    ''' Like most plain properties below, the getter keeps this field as its fallback and overwrites
    ''' it whenever the key is present, so the default matters only until the first successful read.
    ''' </summary>
    Dim prv_Kontenreset As Integer = 1
    Property Kontenreset As Integer
        Get
            TryGetInteger("Absence\Kontenreset", prv_Kontenreset)

            Return prv_Kontenreset
        End Get
        Set(value As Integer)
            SetValue("Absence\Kontenreset", value.ToString)
        End Set
    End Property

    Dim prv_AnomalieFilter As Integer = 0
    Property AnomalieFilter As Integer
        Get
            TryGetInteger("General\AnomalieFilter", prv_AnomalieFilter)

            Return prv_AnomalieFilter
        End Get
        Set(value As Integer)
            SetValue("General\AnomalieFilter", value.ToString)
        End Set
    End Property

    Dim prv_ForceCalcTrunkYear As Integer = 0
    Property ForceCalcTrunkYear As Integer
        Get
            TryGetInteger("Absence\ForceCalcTrunkYear", prv_ForceCalcTrunkYear)

            Return prv_ForceCalcTrunkYear
        End Get
        Set(value As Integer)
            SetValue("Absence\ForceCalcTrunkYear", value.ToString)
        End Set
    End Property

    Dim prv_RefPoint As Integer = 0
    Property RefPoint As Integer
        Get
            TryGetInteger("General\RefPoint", prv_RefPoint)

            Return prv_RefPoint
        End Get
        Set(value As Integer)
            SetValue("General\RefPoint", value.ToString)
        End Set
    End Property
    Dim prv_RefPoint_PreCheckIn As Integer = 0
    Property RefPoint_PreCheckIn As Integer
        Get
            TryGetInteger("General\RefPoint_PreCheckIn", prv_RefPoint_PreCheckIn)

            Return prv_RefPoint_PreCheckIn
        End Get
        Set(value As Integer)
            SetValue("General\RefPoint_PreCheckIn", value.ToString)
        End Set
    End Property
    Dim prv_RefPoint_PostCheckIn As Integer = 0
    Property RefPoint_PostCheckIn As Integer
        Get
            TryGetInteger("General\RefPoint_PostCheckIn", prv_RefPoint_PostCheckIn)

            Return prv_RefPoint_PostCheckIn
        End Get
        Set(value As Integer)
            SetValue("General\RefPoint_PostCheckIn", value.ToString)
        End Set
    End Property
    Dim prv_RefPoint_PreCheckOut As Integer = 0
    Property RefPoint_PreCheckOut As Integer
        Get
            TryGetInteger("General\RefPoint_PreCheckOut", prv_RefPoint_PreCheckOut)

            Return prv_RefPoint_PreCheckOut
        End Get
        Set(value As Integer)
            SetValue("General\RefPoint_PreCheckOut", value.ToString)
        End Set
    End Property
    Dim prv_RefPoint_PostCheckOut As Integer = 0
    Property RefPoint_PostCheckOut As Integer
        Get
            TryGetInteger("General\RefPoint_PostCheckOut", prv_RefPoint_PostCheckOut)

            Return prv_RefPoint_PostCheckOut
        End Get
        Set(value As Integer)
            SetValue("General\RefPoint_PostCheckOut", value.ToString)
        End Set
    End Property
#End Region

#Region "Security"
    ''' <summary>
    ''' Kept ReadOnly and copied into a local in the getter, so the Medium default is never
    ''' overwritten and a missing key always yields Medium.
    ''' </summary>
    ReadOnly prv_UsernameStrength As Chronos.Obsidian.Obsidian.SecurityStrength = Chronos.Obsidian.Obsidian.SecurityStrength.Medium
    ''' <summary>
    ''' The stored value is an integer cast back to the enum. A stored number outside the enum's
    ''' defined members is returned unchecked.
    ''' </summary>
    Property UsernameStrength As Chronos.Obsidian.Obsidian.SecurityStrength
        Get
            Dim i As Integer = prv_UsernameStrength
            TryGetInteger("Security\UsernameStrength", i)
            Return i
        End Get
        Set(value As Chronos.Obsidian.Obsidian.SecurityStrength)
            SetValue("Security\UsernameStrength", CInt(value).ToString)
        End Set
    End Property
    ReadOnly prv_PasswordStrength As Chronos.Obsidian.Obsidian.SecurityStrength = Chronos.Obsidian.Obsidian.SecurityStrength.Medium
    Property PasswordStrength As Chronos.Obsidian.Obsidian.SecurityStrength
        Get
            Dim i As Integer = prv_PasswordStrength
            TryGetInteger("Security\PasswordStrength", i)
            Return i
        End Get
        Set(value As Chronos.Obsidian.Obsidian.SecurityStrength)
            SetValue("Security\PasswordStrength", CInt(value).ToString)
        End Set
    End Property
#End Region

#Region "Schoolvacations"
    Dim prv_VacJob As Integer = 0
    Property VacJob As Integer
        Get
            TryGetInteger("Schoolvacations\VacJob", prv_VacJob)

            Return prv_VacJob
        End Get
        Set(value As Integer)
            SetValue("Schoolvacations\VacJob", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Default Up is used when neither round-mode key below holds a value.
    ''' </summary>
    ReadOnly prv_VacOffsetRoundMode As Base.Extensions.RoundType = RoundType.Up
    ''' <summary>
    ''' The getter reads Schoolvacations\VacOffsetRoundMode and then Vacation\VacOffsetRoundMode, so
    ''' the Vacation key overrides the other when both exist. The setter writes only the Vacation
    ''' key, which therefore decides the value from then on.
    ''' </summary>
    Property VacOffsetRoundMode As Base.Extensions.RoundType
        Get
            Dim i As Integer = prv_VacOffsetRoundMode
            TryGetInteger("Schoolvacations\VacOffsetRoundMode", i)
            ' Wegen Übertragung aus Vacation\VacOffsetRoundMode
            TryGetInteger("Vacation\VacOffsetRoundMode", i)
            Return i
        End Get
        Set(value As Base.Extensions.RoundType)
            SetValue("Vacation\VacOffsetRoundMode", CInt(value).ToString)
        End Set
    End Property

    Dim prv_VacRoundMode As Integer = 0
    Property VacRoundMode As Integer
        Get
            TryGetInteger("Vacation\VacRoundMode", prv_VacRoundMode)

            Return prv_VacRoundMode
        End Get
        Set(value As Integer)
            ' Passing an Integer selects the Integer overload of SetValue, which stores its
            ' ToString, so this matches the explicit ToString used in the other setters.
            SetValue("Vacation\VacRoundMode", value)
        End Set
    End Property
#End Region

#Region "Mail"
    ''' <summary>
    ''' Birthday mail receivers. The value is stored as the enum's integer and falls back to Noone
    ''' when the key is missing.
    ''' </summary>
    ReadOnly prv_NotifyBirthday As NotificationsReceivers = NotificationsReceivers.Noone
    Property NotifyBirthday As NotificationsReceivers
        Get
            Dim i As Integer = prv_NotifyBirthday
            TryGetInteger("Mail\NotifyBirthday", i)
            Return i
        End Get
        Set(value As NotificationsReceivers)
            SetValue("Mail\NotifyBirthday", CInt(value).ToString)
        End Set
    End Property

    Dim prv_NotifyBirthdayOffSet As Integer = 0
    ''' <summary>
    ''' The offset is stored as an integer string through the Integer overload of SetValue. Negative
    ''' values are not rejected here.
    ''' </summary>
    Property NotifyBirthdayOffSet As Integer
        Get
            TryGetInteger("Mail\NotifyBirthdayOffSet", prv_NotifyBirthdayOffSet)

            Return prv_NotifyBirthdayOffSet
        End Get
        Set(value As Integer)
            SetValue("Mail\NotifyBirthdayOffSet", value)
        End Set
    End Property

    ''' <summary>
    ''' The setter passes the Boolean itself, so the Boolean overload stores "1" or "0" rather than
    ''' "True"/"False"; TryGetBoolean reads either form.
    ''' </summary>
    Dim prv_NotifyBirthdaySMS As Boolean = False
    Property NotifyBirthdaySMS As Boolean
        Get
            TryGetBoolean("SMS\NotifyBirthdaySMS", prv_NotifyBirthdaySMS)

            Return prv_NotifyBirthdaySMS
        End Get
        Set(value As Boolean)
            SetValue("SMS\NotifyBirthdaySMS", value)
        End Set
    End Property

    ReadOnly prv_NotifyAnniversary As NotificationsReceivers = NotificationsReceivers.Noone
    Property NotifyAnniversary As NotificationsReceivers
        Get
            ' Starts from prv_NotifyBirthday, so a missing Mail\NotifyAnniversary key returns that
            ' field's value.
            Dim i As Integer = prv_NotifyBirthday
            TryGetInteger("Mail\NotifyAnniversary", i)
            Return i
        End Get
        Set(value As NotificationsReceivers)
            SetValue("Mail\NotifyAnniversary", CInt(value).ToString)
        End Set
    End Property

    Dim prv_NotifyAnniversaryOffSet As Integer = 0
    Property NotifyAnniversaryOffSet As Integer
        Get
            TryGetInteger("Mail\NotifyAnniversaryOffSet", prv_NotifyAnniversaryOffSet)

            Return prv_NotifyAnniversaryOffSet
        End Get
        Set(value As Integer)
            SetValue("Mail\NotifyAnniversaryOffSet", value)
        End Set
    End Property

    Dim prv_NotifyAnniversarySMS As Boolean = False
    Property NotifyAnniversarySMS As Boolean
        Get
            TryGetBoolean("SMS\NotifyAnniversarySMS", prv_NotifyAnniversarySMS)

            Return prv_NotifyAnniversarySMS
        End Get
        Set(value As Boolean)
            SetValue("SMS\NotifyAnniversarySMS", value)
        End Set
    End Property

    Dim prv_NotifyMissingEmployeesSMS As Boolean = False
    Property NotifyMissingEmployeesSMS As Boolean
        Get
            TryGetBoolean("SMS\NotifyMissingEmployeesSMS", prv_NotifyMissingEmployeesSMS)

            Return prv_NotifyMissingEmployeesSMS
        End Get
        Set(value As Boolean)
            SetValue("SMS\NotifyMissingEmployeesSMS", value)
        End Set
    End Property

    ''' <summary>
    ''' Kept as one raw string. The getter neither splits nor validates the list, so any parsing of
    ''' the ids is left to the caller.
    ''' </summary>
    Dim prv_NotifySMSUserIds As String = String.Empty
    Property NotifySMSUserIds As String
        Get
            TryGetString("SMS\NotifySMSUserIds", prv_NotifySMSUserIds)

            Return prv_NotifySMSUserIds
        End Get
        Set(value As String)
            SetValue("SMS\NotifySMSUserIds", value)
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from its stored key, SMS\BlockNotifySMSForMissingEmployees.
    ''' Renaming the key string would orphan values that are already stored.
    ''' </summary>
    Dim prv_BlockNotifySMSForMissingEmployeeIds As String = String.Empty
    Property BlockNotifySMSForMissingEmployeeIds As String
        Get
            TryGetString("SMS\BlockNotifySMSForMissingEmployees", prv_BlockNotifySMSForMissingEmployeeIds)

            Return prv_BlockNotifySMSForMissingEmployeeIds
        End Get
        Set(value As String)
            SetValue("SMS\BlockNotifySMSForMissingEmployees", value)
        End Set
    End Property

    ''' <summary>
    ''' The setter stores "True"/"False" via ToString, unlike the SMS flags above that store
    ''' "1"/"0". Both read back the same, but SetValue treats "1" and "True" as different strings
    ''' and would record a change.
    ''' </summary>
    Dim prv_prv_NotifyPlannerChanges As Boolean = False
    Property NotifyPlannerChanges As Boolean
        Get
            TryGetBoolean("Mail\NotifyPlannerChanges", prv_prv_NotifyPlannerChanges)

            Return prv_prv_NotifyPlannerChanges
        End Get
        Set(value As Boolean)
            SetValue("Mail\NotifyPlannerChanges", value.ToString)
        End Set
    End Property
    Dim prv_prv_NotifyRequestChanges As Boolean = False
    Property NotifyRequestChanges As Boolean
        Get
            TryGetBoolean("Mail\NotifyRequestChanges", prv_prv_NotifyRequestChanges)

            Return prv_prv_NotifyRequestChanges
        End Get
        Set(value As Boolean)
            SetValue("Mail\NotifyRequestChanges", value.ToString)
        End Set
    End Property
#End Region

#Region "Partnerlink"
    ''' <summary>
    ''' An Integer field rather than the enum type. The getter copies it into a local, so Everyone
    ''' (0) stays the fallback whenever the key is missing.
    ''' </summary>
    ReadOnly prv_ActivatePartnerLinkVacPlanner As Integer = PartnerLinkRights.Everyone
    Property ActivatePartnerLinkVacPlanner As PartnerLinkRights
        Get
            Dim i As Integer = prv_ActivatePartnerLinkVacPlanner
            TryGetInteger("Partnerlink\ActivatePartnerLinkVacPlanner", i)
            Return i
        End Get
        Set(value As PartnerLinkRights)
            SetValue("Partnerlink\ActivatePartnerLinkVacPlanner", CInt(value).ToString)
        End Set
    End Property
#End Region

#Region "Automation"
    Dim prv_SplitterJob As Integer = 0
    Property SplitterJob As Integer
        Get
            TryGetInteger("Automation\SplitterJob", prv_SplitterJob)

            Return prv_SplitterJob
        End Get
        Set(value As Integer)
            SetValue("Automation\SplitterJob", value.ToString)
        End Set
    End Property
#End Region

#Region "General"
    ''' <summary>
    ''' Besides storing the flag, the setter shows or hides the departments menu item on MDIParent
    ''' right away, so assigning this property needs that form to be reachable.
    ''' </summary>
    Dim prv_ActivateDepartments As Boolean = False
    Property ActivateDepartments As Boolean
        Get
            TryGetBoolean("General\ActivateDepartments", prv_ActivateDepartments)

            Return prv_ActivateDepartments
        End Get
        Set(value As Boolean)
            SetValue("General\ActivateDepartments", value.ToString)
            MDIParent.miAbteilungen.Available = value
        End Set
    End Property

    ''' <summary>
    ''' One flag drives two MDIParent menu items, and both are shown or hidden together in the
    ''' setter.
    ''' </summary>
    Dim prv_ActivateResponsibilities As Boolean = False
    Property ActivateResponsibilities As Boolean
        Get
            TryGetBoolean("General\ActivateResponsibilities", prv_ActivateResponsibilities)

            Return prv_ActivateResponsibilities
        End Get
        Set(value As Boolean)
            SetValue("General\ActivateResponsibilities", value.ToString)
            MDIParent.miResponsibilities.Available = value
            MDIParent.miResponsibilityList.Available = value
        End Set
    End Property

    Dim prv_URL_AliquotOnCreate As Boolean = False
    Property URL_AliquotOnCreate As Boolean
        Get
            TryGetBoolean("Absence\URL_AliquotOnCreate", prv_URL_AliquotOnCreate)

            Return prv_URL_AliquotOnCreate
        End Get
        Set(value As Boolean)
            SetValue("Absence\URL_AliquotOnCreate", value.ToString)
        End Set
    End Property

    Dim prv_VacValueClosedIsHalfDays As Boolean = False
    Property VacValueClosedIsHalfDays As Boolean
        Get
            TryGetBoolean("Absence\VacValueClosedIsHalfDays", prv_VacValueClosedIsHalfDays)

            Return prv_VacValueClosedIsHalfDays
        End Get
        Set(value As Boolean)
            SetValue("Absence\VacValueClosedIsHalfDays", value.ToString)
        End Set
    End Property

    Dim prv_URL_AliquotSixthWeek As Integer = 0
    Property URL_AliquotSixthWeek As Integer
        Get
            TryGetInteger("Absence\URL_AliquotSixthWeek", prv_URL_AliquotSixthWeek)

            Return prv_URL_AliquotSixthWeek
        End Get
        Set(value As Integer)
            SetValue("Absence\URL_AliquotSixthWeek", value.ToString)
        End Set
    End Property

    Dim prv_BlockTerminalConfirm As Boolean = False
    Property BlockTerminalConfirm As Boolean
        Get
            TryGetBoolean("General\BlockTerminalConfirm", prv_BlockTerminalConfirm)

            Return prv_BlockTerminalConfirm
        End Get
        Set(value As Boolean)
            SetValue("General\BlockTerminalConfirm", value.ToString)
        End Set
    End Property

    Dim prv_BlockTerminalEdit As Boolean = True
    Property BlockTerminalEdit As Boolean
        Get
            TryGetBoolean("General\BlockTerminalEdit", prv_BlockTerminalEdit)

            Return prv_BlockTerminalEdit
        End Get
        Set(value As Boolean)
            SetValue("General\BlockTerminalEdit", value.ToString)
        End Set
    End Property

    Dim prv_BlockTerminalDel As Boolean = True
    Property BlockTerminalDel As Boolean
        Get
            TryGetBoolean("General\BlockTerminalDel", prv_BlockTerminalDel)

            Return prv_BlockTerminalDel
        End Get
        Set(value As Boolean)
            SetValue("General\BlockTerminalDel", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The getter does not use this field: its local starts at 0, so a missing key returns the enum
    ''' member with value 0.
    ''' </summary>
    ReadOnly prv_ErfassungsArt As TimeWalker.ErfassungsArt = TimeWalker.ErfassungsArt.Deaktiviert
    Property ErfassungsArt As TimeWalker.ErfassungsArt
        Get
            Dim i As Integer
            TryGetInteger("General\ErfassungsArt", i)
            Return CType(i, TimeWalker.ErfassungsArt)
        End Get
        Set(value As TimeWalker.ErfassungsArt)
            SetValue("General\ErfassungsArt", CInt(value).ToString)
            ' The time import menu item is available only when the new mode is Echtzeit; any other
            ' mode hides it.
            MDIParent.miTimeimport.Available = value = TimeWalker.ErfassungsArt.Echtzeit
        End Set
    End Property

    Dim prv_ShowRealTime As Boolean = False
    ''' <summary>
    ''' Parameterized property. Unless IgnoreDependencies is True, it first asks the
    ''' Settings.Companys entry for this CompanyID whether EchtZeitenAusblenden is set, and if so it
    ''' returns False without reading General\ShowRealTime. The setter stores the flag no matter
    ''' what argument is passed.
    ''' </summary>
    Property ShowRealTime(ByVal IgnoreDependencies As Boolean) As Boolean
        Get
            If Not IgnoreDependencies AndAlso Settings.Companys(CompanyID).EchtZeitenAusblenden Then Return False
            TryGetBoolean("General\ShowRealTime", prv_ShowRealTime)

            Return prv_ShowRealTime
        End Get
        Set(value As Boolean)
            SetValue("General\ShowRealTime", value.ToString)
        End Set
    End Property

    Dim prv_UseSGFingerprint As Boolean = False
    Property UseSGFingerprint As Boolean
        Get
            TryGetBoolean("General\UseSGFingerprint", prv_UseSGFingerprint)

            ' The stored flag counts only when ErfassungsArt is not 0. With a capture mode of 0
            ' this returns False even if the flag is stored as True.
            Return CInt(ErfassungsArt) <> 0 AndAlso prv_UseSGFingerprint
        End Get
        Set(value As Boolean)
            SetValue("General\UseSGFingerprint", value.ToString)
        End Set
    End Property
    Dim prv_RunSGFingerprintAsAdmin As Boolean = False
    Property RunSGFingerprintAsAdmin As Boolean
        Get
            TryGetBoolean("General\RunSGFingerprintAsAdmin", prv_RunSGFingerprintAsAdmin)

            Return prv_RunSGFingerprintAsAdmin
        End Get
        Set(value As Boolean)
            SetValue("General\RunSGFingerprintAsAdmin", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Stored as an integer, not a boolean: only exactly 1 yields True. A missing key leaves the
    ''' local at 0, so the result is False, and the field is refreshed from that on every read.
    ''' </summary>
    Dim prv_AbsenceHasLZ As Boolean = False
    Property AbsenceHasLZ As Boolean
        Get
            Dim iValue As Int32 = 0
            TryGetInteger("Absence\AbsenceHasLZ", iValue)
            prv_AbsenceHasLZ = (iValue = 1)

            Return prv_AbsenceHasLZ
        End Get
        Set(value As Boolean)
            ' Writes "1" or "0" so the integer parse in the getter can read it back. Storing
            ' "True" here would parse through ToInt32 instead.
            Dim iValue As Int32 = If(value, 1, 0)
            SetValue("Absence\AbsenceHasLZ", iValue.ToString)
        End Set
    End Property

    Dim prv_IsEZTerminal As Boolean = False
    Property IsEZTerminal As Boolean
        Get
            TryGetBoolean("General\IsEZTerminal", prv_IsEZTerminal)

            Return prv_IsEZTerminal
        End Get
        Set(value As Boolean)
            SetValue("General\IsEZTerminal", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Same integer-as-flag scheme as AbsenceHasLZ: the getter recomputes the field from a local
    ''' that starts at 0, so only a stored 1 gives True.
    ''' </summary>
    Dim prv_IsPauseRunden30 As Boolean = False
    Property IsPauseRunden30 As Boolean
        Get
            Dim iValue As Int32 = 0
            TryGetInteger("General\IsPauseRunden30", iValue)
            prv_IsPauseRunden30 = (iValue = 1)

            Return prv_IsPauseRunden30
        End Get
        Set(value As Boolean)
            Dim iValue As Int32 = If(value, 1, 0)
            SetValue("General\IsPauseRunden30", iValue.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Same integer-as-flag scheme as IsPauseRunden30, under its own key General\IsPauseRunden60.
    ''' </summary>
    Dim prv_IsPauseRunden60 As Boolean = False
    Property IsPauseRunden60 As Boolean
        Get
            Dim iValue As Int32 = 0
            TryGetInteger("General\IsPauseRunden60", iValue)
            prv_IsPauseRunden60 = (iValue = 1)

            Return prv_IsPauseRunden60
        End Get
        Set(value As Boolean)
            Dim iValue As Int32 = If(value, 1, 0)
            SetValue("General\IsPauseRunden60", iValue.ToString)
        End Set
    End Property
#End Region

#Region "Absence"
    Dim prv_IsVac2StartDate As Boolean = False
    Property IsVac2StartDate As Boolean
        Get
            TryGetBoolean("Absence\IsVac2StartDate", prv_IsVac2StartDate)

            Return prv_IsVac2StartDate
        End Get
        Set(value As Boolean)
            SetValue("Absence\IsVac2StartDate", value.ToString)
        End Set
    End Property
#End Region

#Region "Testing"
    ''' <summary>
    ''' The property name differs from both the field and the key Testing\VacCalcType1; callers use
    ''' TestVacCalcType.
    ''' </summary>
    Dim prv_VacCalcType1 As Boolean = False
    Property TestVacCalcType As Boolean
        Get
            TryGetBoolean("Testing\VacCalcType1", prv_VacCalcType1)

            Return prv_VacCalcType1
        End Get
        Set(value As Boolean)
            SetValue("Testing\VacCalcType1", value.ToString)
        End Set
    End Property
#End Region

#Region "SysAdmin"
    ''' <summary>
    ''' Stored as an integer and exposed as a Boolean: only a stored 1 gives True, and the last
    ''' parsed integer stays cached in this field.
    ''' </summary>
    Dim prv_EchtZeitenAusblenden As Integer = 0
    Property EchtZeitenAusblenden As Boolean
        Get
            TryGetInteger("SysAdmin\EchtZeitenAusblenden", prv_EchtZeitenAusblenden)

            Return (prv_EchtZeitenAusblenden = 1)
        End Get
        Set(value As Boolean)
            SetValue("SysAdmin\EchtZeitenAusblenden", If(value, 1, 0).ToString)
            ' Hiding real times also hides the time history menu item on MDIParent; turning the
            ' flag off shows it again.
            MDIParent.miTimeHistory.Available = Not value
        End Set
    End Property
#End Region

#Region "Vacation"
    ''' <summary>
    ''' Same read-only data is mapped below, True to FullYear_WithClosing and otherwise
    ''' Normal_WithClosing. The property has no setter.
    ''' </summary>
    <Obsolete>
    ReadOnly prv_Vac2RecalcClosedYear As Chronos.Vacation.Vacation.VacTypes = Chronos.Vacation.Vacation.VacTypes.Normal_WithClosing
    <Obsolete>
    ReadOnly Property Vac2RecalcClosedYear As Chronos.Vacation.Vacation.VacTypes
        Get
            Dim bCheck As Boolean = False
            TryGetBoolean("Absence\Vac2RecalcClosedYear", bCheck)

            If bCheck Then Return Chronos.Vacation.Vacation.VacTypes.FullYear_WithClosing
            Return Chronos.Vacation.Vacation.VacTypes.Normal_WithClosing
        End Get
    End Property

    ''' <summary>
    ''' The getter rebuilds this field on each read, so its initializer is not what a missing key
    ''' returns.
    ''' </summary>
    Dim prv_VacTypeBefore2021 As Chronos.Vacation.Vacation.VacTypes = Chronos.Vacation.Vacation.VacTypes.Normal_WithClosing
    Property VacTypeBefore2021 As Chronos.Vacation.Vacation.VacTypes
        Get
            Dim bCheck As Boolean = False
            ' Fallback chain: the legacy boolean Absence\Vac2RecalcClosedYear becomes 1 or 0, and
            ' Absence\VacType overrides it when present. With neither key the result is the enum
            ' member with value 0; a stored VacType of 3 returns member 3 whatever the boolean
            ' holds.
            TryGetBoolean("Absence\Vac2RecalcClosedYear", bCheck)

            Dim iValue As Int32 = If(bCheck, 1, 0)
            TryGetInteger("Absence\VacType", iValue)
            prv_VacTypeBefore2021 = iValue


            Return prv_VacTypeBefore2021
        End Get
        Set(value As Chronos.Vacation.Vacation.VacTypes)
            SetValue("Absence\VacType", CInt(value).ToString)
        End Set
    End Property

    Dim prv_VacTypeAfter2021 As Chronos.Vacation.Vacation.VacTypes = Chronos.Vacation.Vacation.VacTypes.FullYear_WithoutClosing
    Property VacTypeAfter2021 As Chronos.Vacation.Vacation.VacTypes
        Get
            ' Unlike the field above, this one is its own fallback and is overwritten with each
            ' read, so FullYear_WithoutClosing applies only until a stored value is seen.
            Dim iValue As Int32 = prv_VacTypeAfter2021
            TryGetInteger("Absence\VacTypeAfter2021", iValue)
            prv_VacTypeAfter2021 = iValue
            Return prv_VacTypeAfter2021
        End Get
        Set(value As Chronos.Vacation.Vacation.VacTypes)
            SetValue("Absence\VacTypeAfter2021", CInt(value).ToString)
        End Set
    End Property

#End Region

#Region "SCs"
    Dim prv_BookAbsenceIgnoresTimeRestriction As Boolean = False
    Property BookAbsenceIgnoresTimeRestriction As Boolean
        Get
            TryGetBoolean("General\BookAbsenceIgnoresTimeRestriction", prv_BookAbsenceIgnoresTimeRestriction)

            Return prv_BookAbsenceIgnoresTimeRestriction
        End Get
        Set(value As Boolean)
            SetValue("General\BookAbsenceIgnoresTimeRestriction", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Read from the Zeitterminal section rather than General, and it defaults to True when the key
    ''' is missing.
    ''' </summary>
    Dim prv_TagessummenNurIstZeiten As Boolean = True
    Property TagessummenNurIstZeiten As Boolean
        Get
            TryGetBoolean("Zeitterminal\TagessummenNurIstZeiten", prv_TagessummenNurIstZeiten)

            Return prv_TagessummenNurIstZeiten
        End Get
        Set(value As Boolean)
            SetValue("Zeitterminal\TagessummenNurIstZeiten", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Read-only and initialized to True; nothing in this class assigns either value or reads it
    ''' from the settings dictionary.
    ''' </summary>
    ReadOnly Property AutoBook As Boolean = True
    ReadOnly Property AutoClose As Boolean = True
#End Region

    Dim prv_MaskAbsences As Boolean = False
    Property MaskAbsences As Boolean
        Get
            TryGetBoolean("Absence\MaskAbsences", prv_MaskAbsences)

            Return prv_MaskAbsences
        End Get
        Set(value As Boolean)
            SetValue("Absence\MaskAbsences", value.ToString)
        End Set
    End Property

    Dim prv_PositiveAbsenceValues As Boolean = False
    Property PositiveAbsenceValues As Boolean
        Get
            TryGetBoolean("Absence\PositiveAbsenceValues", prv_PositiveAbsenceValues)

            Return prv_PositiveAbsenceValues
        End Get
        Set(value As Boolean)
            SetValue("Absence\PositiveAbsenceValues", value.ToString)
        End Set
    End Property

    Dim prv_NightshiftBreakIsZa As Boolean = False
    Property NightshiftBreakIsZa As Boolean
        Get
            TryGetBoolean("Absence\NightshiftBreakIsZa", prv_NightshiftBreakIsZa)

            Return prv_NightshiftBreakIsZa
        End Get
        Set(value As Boolean)
            SetValue("Absence\NightshiftBreakIsZa", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The True initializer is replaced on every read: the local starts at 0, so a missing key
    ''' gives False, and only a stored 1 gives True.
    ''' </summary>
    Dim prv_RespectFTG As Boolean = True
    Property RespectFTG As Boolean
        Get
            Dim iValue As Int32 = 0
            TryGetInteger("General\RespectFTG", iValue)
            prv_RespectFTG = (iValue = 1)

            Return prv_RespectFTG
        End Get
        Set(value As Boolean)
            Dim iValue As Int32 = If(value, 1, 0)
            SetValue("General\RespectFTG", iValue.ToString)
        End Set
    End Property

    Dim prv_ActivateFeeGroups As Boolean = False
    Property ActivateFeeGroups As Boolean
        Get
            TryGetBoolean("General\ActivateFeeGroups", prv_ActivateFeeGroups)

            Return prv_ActivateFeeGroups
        End Get
        Set(value As Boolean)
            SetValue("General\ActivateFeeGroups", value.ToString)
        End Set
    End Property

    Dim prv_WarnInsecurePasswords As Boolean = True
    Property WarnInsecurePasswords As Boolean
        Get
            TryGetBoolean("Security\WarnInsecurePasswords", prv_WarnInsecurePasswords)

            Return prv_WarnInsecurePasswords
        End Get
        Set(value As Boolean)
            SetValue("Security\WarnInsecurePasswords", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly default copied into a local, so a missing Security\UpdateMode always yields None.
    ''' </summary>
    ReadOnly prv_UpdateMode As Base.Updater.WebUpdater.UpdateModes = Base.Updater.WebUpdater.UpdateModes.None
    Property UpdateMode As Base.Updater.WebUpdater.UpdateModes
        Get
            Dim i As Integer = prv_UpdateMode
            TryGetInteger("Security\UpdateMode", i)
            Return i
        End Get
        Set(value As Base.Updater.WebUpdater.UpdateModes)
            SetValue("Security\UpdateMode", CInt(value).ToString)
        End Set
    End Property

#Region "exp Interfaces"
    Dim prv_GatActive As Boolean = False
    Property GatActive As Boolean
        Get
            TryGetBoolean("Interfaces\GatActive", prv_GatActive)

            Return prv_GatActive
        End Get
        Set(value As Boolean)
            SetValue("Interfaces\GatActive", value.ToString)
        End Set
    End Property

    Dim prv_DorActive As Boolean = False
    Property DorActive As Boolean
        Get
            TryGetBoolean("Interfaces\DorActive", prv_DorActive)

            Return prv_DorActive
        End Get
        Set(value As Boolean)
            SetValue("Interfaces\DorActive", value.ToString)
        End Set
    End Property

    Dim prv_NetConnectorTest As String = String.Empty
    Property NetConnectorTest As String
        Get
            ' The key includes Computer.Name, so each machine keeps its own value under the same
            ' company settings, and a machine only sees the value stored under its own name.
            TryGetString("Debug\NetConnectorTest_" & Computer.Name, prv_NetConnectorTest)

            Return prv_NetConnectorTest
        End Get
        Set(value As String)
            SetValue("Debug\NetConnectorTest_" & Computer.Name, value)
        End Set
    End Property
#End Region

#Region "imp Interfaces"
    Dim prv_GatImportPath As String = String.Empty
    Property GatImportPath As String
        Get
            TryGetString("Interfaces\GatImportPath", prv_GatImportPath)

            Return prv_GatImportPath
        End Get
        Set(value As String)
            SetValue("Interfaces\GatImportPath", value)
        End Set
    End Property

    Dim prv_GatExportPath As String = String.Empty
    Property GatExportPath As String
        Get
            TryGetString("Interfaces\GatExportPath", prv_GatExportPath)

            Return prv_GatExportPath
        End Get
        Set(value As String)
            SetValue("Interfaces\GatExportPath", value)
        End Set
    End Property

    ''' <summary>
    ''' Default file path used until Interfaces\DorImportPath holds a value. The text is passed on
    ''' unchecked, so the file may not exist.
    ''' </summary>
    Dim prv_DorImportPath As String = "C:\CYDETOR\trans\Booking.dat"
    Property DorImportPath As String
        Get
            TryGetString("Interfaces\DorImportPath", prv_DorImportPath)

            Return prv_DorImportPath
        End Get
        Set(value As String)
            SetValue("Interfaces\DorImportPath", value)
        End Set
    End Property

    ''' <summary>
    ''' Same fallback rule as the import path, for the export file.
    ''' </summary>
    Dim prv_DorExportPath As String = "C:\CYDETOR\trans\Personal.dat"
    Property DorExportPath As String
        Get
            TryGetString("Interfaces\DorExportPath", prv_DorExportPath)

            Return prv_DorExportPath
        End Get
        Set(value As String)
            SetValue("Interfaces\DorExportPath", value)
        End Set
    End Property
#End Region

#Region "Bezahlte Pause"
    Dim prv_BezahltePauseAktiv As Boolean = False
    Property BezahltePauseAktiv As Boolean
        Get
            TryGetBoolean("BezahltePause\Aktiv", prv_BezahltePauseAktiv)

            Return prv_BezahltePauseAktiv
        End Get
        Set(value As Boolean)
            SetValue("BezahltePause\Aktiv", value.ToString)
            MDIParent.miBezahltePausen.Available = value
        End Set
    End Property
#End Region

#Region "Echtzeit Properties"
    ''' <summary>
    ''' Enables the no-rounding window described by EZ_NoRoundFrom and EZ_NoRoundTo. The flag and
    ''' the times are stored independently.
    ''' </summary>
    Dim prv_EZ_NoRound As Boolean = False
    Property EZ_NoRound As Boolean
        Get
            TryGetBoolean("Echtzeit\NoRound", prv_EZ_NoRound)

            Return prv_EZ_NoRound
        End Get
        Set(value As Boolean)
            SetValue("Echtzeit\NoRound", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Holds the last parsed time of day; it starts as TimeSpan.Zero.
    ''' </summary>
    Dim prv_EZ_NoRoundFrom As TimeSpan
    Property EZ_NoRoundFrom As TimeSpan
        Get
            Dim strValue As String = "00:00"
            TryGetString("Echtzeit\NoRoundFrom", strValue)
            ' TimeSpan.TryParse sets its output to TimeSpan.Zero when parsing fails, so an
            ' unreadable stored string yields 00:00, as a missing key does through the "00:00"
            ' default.
            TimeSpan.TryParse(strValue, prv_EZ_NoRoundFrom)

            Return prv_EZ_NoRoundFrom
        End Get
        Set(value As TimeSpan)
            ' TimeSpan.ToString writes the form hours:minutes:seconds, for example "06:30:00" for
            ' six and a half hours, which TryParse in the getter reads back unchanged.
            SetValue("Echtzeit\NoRoundFrom", value.ToString)
        End Set
    End Property
    Dim prv_EZ_NoRoundTo As TimeSpan
    Property EZ_NoRoundTo As TimeSpan
        Get
            ' Same parse path as EZ_NoRoundFrom: a missing or unparseable value ends up as
            ' TimeSpan.Zero.
            Dim strValue As String = "00:00"
            TryGetString("Echtzeit\NoRoundTo", strValue)
            TimeSpan.TryParse(strValue, prv_EZ_NoRoundTo)

            Return prv_EZ_NoRoundTo
        End Get
        Set(value As TimeSpan)
            SetValue("Echtzeit\NoRoundTo", value.ToString)
        End Set
    End Property
    Dim prv_EZ_DynamicPause As Boolean = False
    Property EZ_DynamicPause As Boolean
        Get
            TryGetBoolean("Echtzeit\DynamicPause", prv_EZ_DynamicPause)

            Return prv_EZ_DynamicPause
        End Get
        Set(value As Boolean)
            SetValue("Echtzeit\DynamicPause", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so calendar rights stay deactivated until a stored "False" or "0" is
    ''' loaded.
    ''' </summary>
    Dim prv_DeactivateCalRights As Boolean = True
    Property DeactivateCalRights As Boolean
        Get
            TryGetBoolean("Rights\DeactivateCalRights", prv_DeactivateCalRights)

            Return prv_DeactivateCalRights
        End Get
        Set(value As Boolean)
            SetValue("Rights\DeactivateCalRights", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Kept as raw "HH:mm" text; unlike the Echtzeit times it is not parsed here, so callers must
    ''' handle malformed values.
    ''' </summary>
    Dim prv_BezahltePauseBeginn As String = "08:15"
    Property BezahltePauseBeginn As String
        Get
            TryGetString("BezahltePause\Beginn", prv_BezahltePauseBeginn)

            Return prv_BezahltePauseBeginn
        End Get
        Set(value As String)
            SetValue("BezahltePause\Beginn", value)
        End Set
    End Property

    Dim prv_BezahltePauseEnde As String = "11:45"
    Property BezahltePauseEnde As String
        Get
            TryGetString("BezahltePause\Ende", prv_BezahltePauseEnde)

            Return prv_BezahltePauseEnde
        End Get
        Set(value As String)
            SetValue("BezahltePause\Ende", value)
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so this is 0 until a stored id is read.
    ''' </summary>
    Dim prv_BezahltePauseTaetigkeitId As Integer
    Property BezahltePauseTaetigkeitId As Integer
        Get
            TryGetInteger("BezahltePause\TaetigkeitId", prv_BezahltePauseTaetigkeitId)

            Return prv_BezahltePauseTaetigkeitId
        End Get
        Set(value As Integer)
            SetValue("BezahltePause\TaetigkeitId", value.ToString)
        End Set
    End Property

    Dim prv_BezahltePauseMaxMinutes As Integer = 10
    Property BezahltePauseMaxMinutes As Integer
        Get
            TryGetInteger("BezahltePause\MaxMinutes", prv_BezahltePauseMaxMinutes)

            Return prv_BezahltePauseMaxMinutes
        End Get
        Set(value As Integer)
            SetValue("BezahltePause\MaxMinutes", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Integer-backed flag: a stored 1 gives True, and the setter writes "1" or "0" to match.
    ''' </summary>
    Dim prv_AutoCalcPause30 As Integer = 0
    Property AutoCalcPause30 As Boolean
        Get
            TryGetInteger("Echtzeit\AutoCalcPause30", prv_AutoCalcPause30)

            Return prv_AutoCalcPause30 = 1
        End Get
        Set(value As Boolean)
            SetValue("Echtzeit\AutoCalcPause30", If(value, 1, 0).ToString)
        End Set
    End Property

    Dim prv_AutoCalcPause45 As Integer = 0
    Property AutoCalcPause45 As Boolean
        Get
            TryGetInteger("Echtzeit\AutoCalcPause45", prv_AutoCalcPause45)

            Return prv_AutoCalcPause45 = 1
        End Get
        Set(value As Boolean)
            SetValue("Echtzeit\AutoCalcPause45", If(value, 1, 0).ToString)
        End Set
    End Property

    ''' <summary>
    ''' Plain integer tolerance, stored and returned unchanged; no range is enforced.
    ''' </summary>
    Dim prv_AutoCalcPauseToleranz30 As Integer = 0
    Property AutoCalcPauseToleranz30 As Integer
        Get
            TryGetInteger("Echtzeit\AutoCalcPauseToleranz30", prv_AutoCalcPauseToleranz30)

            Return prv_AutoCalcPauseToleranz30
        End Get
        Set(value As Integer)
            SetValue("Echtzeit\AutoCalcPauseToleranz30", value.ToString)
        End Set
    End Property

    Dim prv_AutoCalcPauseToleranz45 As Integer = 0
    Property AutoCalcPauseToleranz45 As Integer
        Get
            TryGetInteger("Echtzeit\AutoCalcPauseToleranz45", prv_AutoCalcPauseToleranz45)

            Return prv_AutoCalcPauseToleranz45
        End Get
        Set(value As Integer)
            SetValue("Echtzeit\AutoCalcPauseToleranz45", value.ToString)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Only records the company id. No settings are read until Load is called, so getters return
    ''' their defaults before then.
    ''' </summary>
    Sub New(ByVal CompID As Integer)
        _CompanyID = CompID
    End Sub

    ''' <summary>
    ''' Merges the rows for CompanyID into the cache. Keys absent from the result keep any earlier
    ''' cached value, and pending unsaved changes are left in dicSettingsToSave_Comp even when a
    ''' loaded row overwrites the cached copy.
    ''' </summary>
    Sub Load()
        Dim odt As DataTable = Query.Settings.mdlQuery_Settings.GetSettings_Comp(CompanyID)

        ' Column 0 is taken as the key and column 1 as the value, both converted with ToString, so
        ' a null value turns into its string form.
        For Each odr As DataRow In odt.Rows
            ' Duplicate keys are allowed in the result: a later row overwrites an earlier one
            ' instead of throwing on Add.
            If dicSettings_Comp.ContainsKey(odr(0).ToString()) Then
                dicSettings_Comp(odr(0).ToString()) = odr(1).ToString
            Else
                dicSettings_Comp.Add(odr(0).ToString, odr(1).ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends only the pending changes, not the whole cache. With nothing pending, no query is
    ''' issued at all.
    ''' </summary>
    Sub Save()
        If dicSettingsToSave_Comp.Count > 0 Then
            ' Pending entries are cleared only when SetSettings_Comp returns True. On False they
            ' stay queued, so the next Save sends them again, together with anything set in
            ' between.
            If Query.Settings.mdlQuery_Settings.SetSettings_Comp(CompanyID, dicSettingsToSave_Comp) Then
                dicSettingsToSave_Comp.Clear()
            End If
        End If
    End Sub

#Region "Get functions"
    ''' <summary>
    ''' Leaves strValue untouched and returns False when the key is missing, which is what lets each
    ''' getter pass its default field ByRef as the fallback.
    ''' </summary>
    Private Function TryGetString(ByVal strKey As String, ByRef strValue As String) As Boolean
        Dim strReturn As String = ""
        If dicSettings_Comp.TryGetValue(strKey, strReturn) Then
            strValue = strReturn

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' The conversion relies on the ToInt32 string extension. The result is written whenever the
    ''' key exists, so the parse outcome of that extension decides the value for non-numeric text.
    ''' </summary>
    Private Function TryGetInteger(ByVal strKey As String, ByRef intValue As Integer) As Boolean
        Dim strReturn As String = ""
        If dicSettings_Comp.TryGetValue(strKey, strReturn) Then
            intValue = strReturn.ToInt32()

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Accepts "True"/"1" and "False"/"0", the two forms that the setters write.
    ''' </summary>
    Private Function TryGetBoolean(ByVal strKey As String, ByRef bReturn As Boolean) As Boolean
        Dim strReturn As String = ""
        If dicSettings_Comp.TryGetValue(strKey, strReturn) Then
            ' The comparison is case-sensitive, so "true" or "TRUE" falls to Case Else.
            Select Case strReturn
                Case "True", "1"
                    bReturn = True

                    Return True
                Case "False", "0"
                    bReturn = False

                    Return True
                ' Unrecognized text counts as a failed read: the caller's value is not changed, so
                ' it keeps its default or previously cached state.
                Case Else
                    Return False
            End Select
        End If

        Return False
    End Function

    ''' <summary>
    ''' Expects "x,y", so "12,34" gives Point(12, 34). A value without a comma returns False and
    ''' leaves pReturn unchanged.
    ''' </summary>
    Private Function TryGetPoint(ByVal strKey As String, ByRef pReturn As Point) As Boolean
        Dim strReturn As String = ""
        If dicSettings_Comp.TryGetValue(strKey, strReturn) Then
            If strReturn.Length > 0 AndAlso InStr(strReturn, ",") > 0 Then
                Dim aryReturn() As String = Split(strReturn, ",")
                pReturn = New Point(aryReturn(0).ToInt32, aryReturn(1).ToInt32)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Parses "year-month-day hour:minute:second" by splitting first on the space, then on "-" and
    ''' ":", and builds the DateTime from the first three numbers of each part.
    ''' </summary>
    Private Function TryGetDatetime(ByVal strKey As String, ByRef pReturn As DateTime) As Boolean
        Dim strReturn As String = ""
        If dicSettings_Comp.TryGetValue(strKey, strReturn) Then
            If strReturn.Length > 0 Then
                Dim aryReturn() As String = Split(strReturn, " ")
                ' Text without a space, such as a date alone, is rejected here, and the caller
                ' keeps its previous value.
                If aryReturn.Length < 2 Then Return False
                Dim aryDate() As String = Split(aryReturn(0), "-")
                Dim aryTime() As String = Split(aryReturn(1), ":")
                ' Fewer than three date or three time parts is rejected; extra parts beyond the
                ' third are ignored.
                If aryDate.Length < 3 OrElse aryTime.Length < 3 Then Return False
                ' Throws if the numbers are out of range for a DateTime, for example month 13 or
                ' hour 24, since the constructor validates each component.
                pReturn = New DateTime(aryDate(0).ToInt32, aryDate(1).ToInt32, aryDate(2).ToInt32, aryTime(0).ToInt32, aryTime(1).ToInt32, aryTime(2).ToInt32)
                Return True
            End If
        End If

        Return False
    End Function
#End Region

#Region "Set functions"
    ''' <summary>
    ''' Integer values are stored as their decimal text, which TryGetInteger reads back.
    ''' </summary>
    Private Sub SetValue(ByVal strKey As String, ByVal value As Integer)
        SetValue(strKey, value.ToString)
    End Sub
    ''' <summary>
    ''' Booleans passed without ToString land here and are stored as "1" or "0".
    ''' </summary>
    Private Sub SetValue(ByVal strKey As String, ByVal value As Boolean)
        SetValue(strKey, If(value, 1, 0).ToString)
    End Sub
    ''' <summary>
    ''' Updates the cache first and then marks the key as pending. Because the cache is updated at
    ''' once, a getter called before Save already returns the new value.
    ''' </summary>
    Private Sub SetValue(ByVal strKey As String, ByVal strValue As String)
        If dicSettings_Comp.ContainsKey(strKey) Then
            Dim strTemp As String = String.Empty
            If dicSettings_Comp.TryGetValue(strKey, strTemp) Then
                ' Assigning the identical string is a no-op and does not mark the key pending. The
                ' comparison is on text, so "True" replacing a stored "1" still counts as a
                ' change.
                If strTemp = strValue Then
                    Exit Sub
                End If
            End If
            dicSettings_Comp(strKey) = strValue
        Else
            dicSettings_Comp.Add(strKey, strValue)
        End If

        ' Repeated assignments before Save keep a single pending entry holding the latest value,
        ' so Save writes each key once.
        If dicSettingsToSave_Comp.ContainsKey(strKey) Then
            dicSettingsToSave_Comp(strKey) = strValue
        Else
            dicSettingsToSave_Comp.Add(strKey, strValue)
        End If
    End Sub
#End Region

End Class
End Namespace
