' Typed access to user settings kept in one dictionary of string values whose keys look like
' "Section\Name". UserSettings creates one section object per area over that same dictionary, so a
' value written through any section is visible at once through Data and every other section. Each
' section reads through the ParentSettings TryGet helpers, which leave a per-property default
' untouched when a key is missing or unparsable. Writes go through SetValue, which updates
' existing entries in place or adds new ones. GetAutostartList scans the same dictionary for keys
' flagged for autostart.
Imports Chronos.Settings
Imports Base.Extensions

Namespace Settings

  Public Class UserSettings

    ''' <summary>
    ''' Single store shared by all section objects; keys are "Section\Name" strings, and each
    ''' SettingsDetails carries the string Value and an IsDirty flag that SetValue raises.
    ''' </summary>
    Public Data As Dictionary(Of String, SettingsDetails)

    ''' <summary>
    ''' These fields are typed views created in Initialize over the Data reference, not copies, so
    ''' replacing Data afterwards would leave them pointing at the old dictionary.
    ''' </summary>
    Public Main As MainSettings
    Public Turnus As TurnusSettings
    Public Echtzeitverwaltung As EchtzeitverwaltungSettings
    Public TerminalEdit As TerminalEditSettings
    Public Terminal As TerminalSettings
    Public Monatszettel As MonatszettelSettings
    Public Dienstplan As DienstplanSettings
    Public Urlaubsplan As UrlaubsplanSettings
    Public Kalender As KalenderSettings
    Public Reports As ReportsSettings
    Public TurAbwEdit As TurAbwEditSettings
    Public Abwesenheit As AbwesenheitSettings
    Public Mitarbeiter As MitarbeiterSettings
    Public SollOhneTurnus As SollOhneTurnusSettings
    Public Mail As MailSettings


    ''' <summary>
    ''' Starts with an empty dictionary, so every getter returns its class default until a setter
    ''' adds the key.
    ''' </summary>
    Public Sub New()
      Data = New Dictionary(Of String, SettingsDetails)
      Initialize()
    End Sub

    ''' <summary>
    ''' Adopts the caller's dictionary by reference, so setters on the sections add or modify
    ''' entries in that caller-owned dictionary.
    ''' </summary>
    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      Data = dicData
      Initialize()
    End Sub

    ''' <summary>
    ''' Must run after Data is assigned; otherwise every section would be built over Nothing and the
    ''' first getter would throw.
    ''' </summary>
    Private Sub Initialize()
      Main = New MainSettings(Data)
      Turnus = New TurnusSettings(Data)
      Echtzeitverwaltung = New EchtzeitverwaltungSettings(Data)
      TerminalEdit = New TerminalEditSettings(Data)
      Terminal = New TerminalSettings(Data)
      Monatszettel = New MonatszettelSettings(Data)
      Dienstplan = New DienstplanSettings(Data)
      Urlaubsplan = New UrlaubsplanSettings(Data)
      Kalender = New KalenderSettings(Data)
      Reports = New ReportsSettings(Data)
      TurAbwEdit = New TurAbwEditSettings(Data)
      Abwesenheit = New AbwesenheitSettings(Data)
      Mitarbeiter = New MitarbeiterSettings(Data)
      SollOhneTurnus = New SollOhneTurnusSettings(Data)
      Mail = New MailSettings(Data)
    End Sub

    ''' <summary>
    ''' Builds the names of areas to open at startup from every key containing "\autostart"
    ''' (case-insensitive) whose value contains "true", and adds "Terminal" if no terminal autostart
    ''' key exists at all.
    ''' </summary>
    Public Function GetAutostartList() As List(Of String)

      'liste erzeugen
      Dim lstList As New List(Of String)
      Dim bGotTerminalKey As Boolean = False

      ' Any exception while scanning, for example ToLower on a Value that is Nothing, yields an
      ' empty list rather than a partial one.
      Try
        For Each item In Data
          ' Value matching is a substring test, so "True" matches but "1" does not, unlike
          ' TryGetBoolean; e.g. "Terminal\Autostart" = "True" qualifies while "Terminal\Autostart"
          ' = "False" does not.
          If item.Key.ToLower.Contains("\autostart") AndAlso item.Value.Value.ToLower.Contains("true") Then
            ' Echtzeitverwaltung\AutoStart_MissingEmployees maps to the name "MissingEmployees"
            ' instead of its section prefix.
            If item.Key.ToLower.EndsWith("AutoStart_MissingEmployees".ToLower) Then
              lstList.Add("MissingEmployees")
            Else
              ' Takes the text before the first backslash, e.g. "Terminal\Autostart" gives
              ' "Terminal"; a key starting with a backslash would give an empty string.
              lstList.Add(item.Key.Substring(0, item.Key.IndexOf("\")))
            End If
          End If
          ' Set whenever the key exists, whatever its value, so an explicit "False" suppresses the
          ' fallback below.
          If item.Key.ToLower.Contains("terminal\autostart") Then
            bGotTerminalKey = True
          End If
        Next item

        'Terminal in der Autostartliste immer bereitstellen, wenn nicht config vorhanden
        If Not bGotTerminalKey Then
          ' Matches TerminalSettings.Autostart defaulting to True when the key is absent; if the
          ' key is present and true, Terminal was already added by the loop, so it appears once.
          lstList.Add("Terminal")
        End If

      Catch ex As Exception
        ' Discards anything collected before the failure.
        lstList = New List(Of String)
      End Try

      Return lstList
    End Function

  End Class
  ''' <summary>
  ''' Base for section classes: holds the shared dictionary and offers TryGet helpers that return
  ''' True only when the key exists and (except for strings and integers) the value parses; on False
  ''' the ByRef target is left unchanged, which is how callers keep their defaults.
  ''' </summary>
  Public MustInherit Class ParentSettings

    Private Data As Dictionary(Of String, SettingsDetails)

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      Data = dicData
    End Sub

    ''' <summary>
    ''' Returns the raw stored string with no conversion; True whenever the key exists.
    ''' </summary>
    Protected Function TryGetString(ByVal strKey As String, ByRef strValue As String) As Boolean
      Dim settdeDetail As SettingsDetails = Nothing
      If Data.TryGetValue(strKey, settdeDetail) Then
        strValue = settdeDetail.Value
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Returns True whenever the key exists; conversion is left entirely to the ToInt32 extension
    ''' from Base.Extensions.
    ''' </summary>
    Protected Function TryGetInteger(ByVal strKey As String, ByRef intValue As Integer) As Boolean
      Dim settdeDetail As SettingsDetails = Nothing
      If Data.TryGetValue(strKey, settdeDetail) Then
        intValue = settdeDetail.Value.ToInt32
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Accepts only "true"/"1" and "false"/"0", case-insensitive; any other stored text returns
    ''' False and leaves bReturn as it was.
    ''' </summary>
    Protected Function TryGetBoolean(ByVal strKey As String, ByRef bReturn As Boolean) As Boolean
      Dim settdeDetail As SettingsDetails = Nothing
      If Data.TryGetValue(strKey, settdeDetail) Then
        Select Case settdeDetail.Value.ToLower
          Case "true", "1"
            bReturn = True
            Return True
          Case "false", "0"
            bReturn = False
            Return True
        End Select
      End If
      Return False
    End Function

    ''' <summary>
    ''' Needs a non-empty value containing a comma; "10,20" gives Point(10, 20), and parts after the
    ''' second are ignored.
    ''' </summary>
    Protected Function TryGetPoint(ByVal strKey As String, ByRef pReturn As Point) As Boolean
      Dim settdeDetail As SettingsDetails = Nothing
      If Data.TryGetValue(strKey, settdeDetail) Then
        If settdeDetail.Value.Length > 0 AndAlso InStr(settdeDetail.Value, ",") > 0 Then
          Dim strSplit() As String = Split(settdeDetail.Value, ",")
          pReturn = New Point(strSplit(0).ToInt32, strSplit(1).ToInt32)
          Return True
        End If
      End If
      Return False
    End Function

    ''' <summary>
    ''' IsDate guards Convert.ToDateTime, and both use the current culture, as does
    ''' DateTime.ToString in the setters, so stored dates read back under the same culture.
    ''' </summary>
    Protected Function TryGetDateTime(ByVal strKey As String, ByRef dReturn As DateTime) As Boolean
      Dim settdeDetail As SettingsDetails = Nothing
      If Data.TryGetValue(strKey, settdeDetail) Then
        If settdeDetail.Value.Length > 0 AndAlso IsDate(settdeDetail.Value) Then
          dReturn = Convert.ToDateTime(settdeDetail.Value)
          Return True
        End If
      End If
      Return False
    End Function

    ''' <summary>
    ''' Existing entries are changed in place and marked dirty; a new key is added with True as the
    ''' second SettingsDetails argument.
    ''' </summary>
    Protected Sub SetValue(ByVal strKey As String, strValue As String)
      If Data.ContainsKey(strKey) Then
        Data(strKey).Value = strValue
        Data(strKey).IsDirty = True
      Else
        Data.Add(strKey, New SettingsDetails(strValue, True))
      End If
    End Sub

  End Class

  ''' <summary>
  ''' Each getter passes its private field ByRef, so a stored value that parses overwrites the field
  ''' and is then returned; if the key is missing or unparsable, the field's last value, initially
  ''' the default below, is returned.
  ''' </summary>
  Public Class MainSettings
    Inherits ParentSettings

    Private prv_NoLogout As Boolean = False
    Private prv_Quickmenu As Boolean = True

    Public Property NoLogout As Boolean
      Get
        TryGetBoolean("Main\NoLogout", prv_NoLogout)
        Return prv_NoLogout
      End Get
      Set(value As Boolean)
        ' Boolean.ToString writes "True" or "False", which TryGetBoolean reads back because it
        ' lowercases before matching.
        SetValue("Main\NoLogout", value.ToString)
      End Set
    End Property
    Public Property Quickmenu As Boolean
      Get
        TryGetBoolean("Main\Quickmenu", prv_Quickmenu)
        Return prv_Quickmenu
      End Get
      Set(value As Boolean)
        SetValue("Main\Quickmenu", value.ToString)
      End Set
    End Property

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  ''' <summary>
  ''' One flag under the "Turnus" prefix, default False.
  ''' </summary>
  Public Class TurnusSettings
    Inherits ParentSettings

    Private prv_LZ_Visible As Boolean = False

    Public Property LZ_Visible As Boolean
      Get
        TryGetBoolean("Turnus\LZ_Visible", prv_LZ_Visible)
        Return prv_LZ_Visible
      End Get
      Set(value As Boolean)
        SetValue("Turnus\LZ_Visible", value.ToString)
      End Set
    End Property

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  ''' <summary>
  ''' One flag under the "Mail" prefix, default True when the key is absent.
  ''' </summary>
  Public Class MailSettings
    Inherits ParentSettings

    Private prv_AutoMailReadOnOpen As Boolean = True

    Public Property AutoMailReadOnOpen As Boolean
      Get
        TryGetBoolean("Mail\AutoMailReadOnOpen", prv_AutoMailReadOnOpen)
        Return prv_AutoMailReadOnOpen
      End Get
      Set(value As Boolean)
        SetValue("Mail\AutoMailReadOnOpen", value.ToString)
      End Set
    End Property


    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  ''' <summary>
  ''' Flags under the "Echtzeitverwaltung" prefix, all defaulting to False.
  ''' </summary>
  Public Class EchtzeitverwaltungSettings
    Inherits ParentSettings

    Private prv_LZ_Visible As Boolean = False
    Private prv_ShowAnomaliesToday As Boolean = False
    Private prv_AutoStart_MissingEmployees As Boolean = False

    Public Property LZ_Visible As Boolean
      Get
        TryGetBoolean("Echtzeitverwaltung\LZ_Visible", prv_LZ_Visible)
        Return prv_LZ_Visible
      End Get
      Set(value As Boolean)
        SetValue("Echtzeitverwaltung\LZ_Visible", value.ToString)
      End Set
    End Property
    Public Property ShowAnomaliesToday As Boolean
      Get
        TryGetBoolean("Echtzeitverwaltung\ShowAnomaliesToday", prv_ShowAnomaliesToday)
        Return prv_ShowAnomaliesToday
      End Get
      Set(value As Boolean)
        SetValue("Echtzeitverwaltung\ShowAnomaliesToday", value.ToString)
      End Set
    End Property

    ''' <summary>
    ''' Its key contains "\AutoStart" and ends with "AutoStart_MissingEmployees", so setting it True
    ''' makes GetAutostartList report "MissingEmployees".
    ''' </summary>
    Public Property AutoStart_MissingEmployees As Boolean
      Get
        TryGetBoolean("Echtzeitverwaltung\AutoStart_MissingEmployees", prv_AutoStart_MissingEmployees)
        Return prv_AutoStart_MissingEmployees
      End Get
      Set(value As Boolean)
        SetValue("Echtzeitverwaltung\AutoStart_MissingEmployees", value.ToString)
      End Set
    End Property

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  ''' <summary>
  ''' Flags under the "TerminalEdit" prefix, all defaulting to False.
  ''' </summary>
  Public Class TerminalEditSettings
    Inherits ParentSettings

    Private prv_LZ_Visible As Boolean = False
    Private prv_CloseOnSave As Boolean = False
    Private prv_LoadComGrpTasks As Boolean = False

    Public Property LZ_Visible As Boolean
      Get
        TryGetBoolean("TerminalEdit\LZ_Visible", prv_LZ_Visible)
        Return prv_LZ_Visible
      End Get
      Set(value As Boolean)
        SetValue("TerminalEdit\LZ_Visible", value.ToString)
      End Set
    End Property
    Public Property CloseOnSave As Boolean
      Get
        TryGetBoolean("TerminalEdit\CloseOnSave", prv_CloseOnSave)
        Return prv_CloseOnSave
      End Get
      Set(value As Boolean)
        SetValue("TerminalEdit\CloseOnSave", value.ToString)
      End Set
    End Property
    Public Property LoadComGrpTasks As Boolean
      Get
        TryGetBoolean("TerminalEdit\LoadComGrpTasks", prv_LoadComGrpTasks)
        Return prv_LoadComGrpTasks
      End Get
      Set(value As Boolean)
        SetValue("TerminalEdit\LoadComGrpTasks", value.ToString)
      End Set
    End Property

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  Public Class TerminalSettings
    Inherits ParentSettings

    Private prv_Autostart As Boolean = True
    Private prv_KWVisible As Boolean = False
    Private prv_DayVisible As Boolean = False

    ''' <summary>
    ''' Same key that GetAutostartList checks; its True default matches that method adding
    ''' "Terminal" when the key is missing.
    ''' </summary>
    Public Property Autostart As Boolean
      Get
        TryGetBoolean("Terminal\Autostart", prv_Autostart)
        Return prv_Autostart
      End Get
      Set(value As Boolean)
        SetValue("Terminal\Autostart", value.ToString)
      End Set
    End Property

    Public Property KWVisible As Boolean
      Get
        TryGetBoolean("Terminal\KWVisible", prv_KWVisible)
        Return prv_KWVisible
      End Get
      Set(value As Boolean)
        SetValue("Terminal\KWVisible", value.ToString)
      End Set
    End Property

    Public Property DayVisible As Boolean
      Get
        TryGetBoolean("Terminal\DayVisible", prv_DayVisible)
        Return prv_DayVisible
      End Get
      Set(value As Boolean)
        SetValue("Terminal\DayVisible", value.ToString)
      End Set
    End Property

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

  End Class

  ''' <summary>
  ''' Every key in this class uses the "Stundenzettel" prefix, not the class name, so keys in Data
  ''' must carry that prefix to be found.
  ''' </summary>
  Public Class MonatszettelSettings
    Inherits ParentSettings

    Private prv_Diff2Visible As Boolean = False
    Private prv_DiffNegPosVisible As Boolean = False
    Private prv_KWVisible As Boolean = False
    Private prv_VacPerDayVisible As Boolean = False
    Private prv_BuchungslisteDrucken As Boolean = True
    Private prv_NewPageAfterSignature As Boolean = False
    Private prv_PrintFooterTimeStamp As Boolean = True
    Private prv_SollzeitenVisible As Boolean = True
    Private prv_BuchungenVisible As Boolean = True
    Private prv_NDVisible As Boolean = False
    Private prv_KorrVisible As Boolean = False
    Private prv_IsRememberMonth As Boolean = False
    Private prv_WarnEmptyDays As Boolean = False
    Private prv_RemMonthPerUser As Boolean = False
    Private prv_ShowComments As Boolean = False
    Private prv_ShowSumWoche As Boolean = False
    Private prv_ShowOverflowRow As Boolean = False
    Private prv_StateColors As Boolean = False
    ''' <summary>
    ''' Captured once when the section is constructed, so RememberMonth returns that construction
    ''' time until a parsable date is stored.
    ''' </summary>
    Private prv_RememberMonth As DateTime = Now
    Private prv_SumBlockMode As Integer = 0

    Public Sub New(ByVal dicData As Dictionary(Of String, SettingsDetails))
      MyBase.New(dicData)
    End Sub

    Public Property Diff2Visible As Boolean
      Get
        TryGetBoolean("Stundenzettel\Diff2Visible", prv_Diff2Visible)
        Return prv_Diff2Visible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\Diff2Visible", value.ToString)
      End Set
    End Property

    Public Property DiffNegPosVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\DiffNegPosVisible", prv_DiffNegPosVisible)
        Return prv_DiffNegPosVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\DiffNegPosVisible", value.ToString)
      End Set
    End Property

    Public Property KWVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\KWVisible", prv_KWVisible)
        Return prv_KWVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\KWVisible", value.ToString)
      End Set
    End Property

    Public Property VacPerDayVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\VacPerDayVisible", prv_VacPerDayVisible)
        Return prv_VacPerDayVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\VacPerDayVisible", value.ToString)
      End Set
    End Property

    Public Property BuchungslisteDrucken As Boolean
      Get
        TryGetBoolean("Stundenzettel\BuchungslisteDrucken", prv_BuchungslisteDrucken)
        Return prv_BuchungslisteDrucken
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\BuchungslisteDrucken", value.ToString)
      End Set
    End Property

    Public Property NewPageAfterSignature As Boolean
      Get
        TryGetBoolean("Stundenzettel\NewPageAfterSignature", prv_NewPageAfterSignature)
        Return prv_NewPageAfterSignature
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\NewPageAfterSignature", value.ToString)
      End Set
    End Property

    Public Property PrintFooterTimeStamp As Boolean
      Get
        TryGetBoolean("Stundenzettel\PrintFooterTimeStamp", prv_PrintFooterTimeStamp)
        Return prv_PrintFooterTimeStamp
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\PrintFooterTimeStamp", value.ToString)
      End Set
    End Property

    Public Property SollzeitenVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\SollzeitenVisible", prv_SollzeitenVisible)
        Return prv_SollzeitenVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\SollzeitenVisible", value.ToString)
      End Set
    End Property

    Public Property BuchungenVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\BuchungenVisible", prv_BuchungenVisible)
        Return prv_BuchungenVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\BuchungenVisible", value.ToString)
      End Set
    End Property

    Public Property NDVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\NDVisible", prv_NDVisible)
        Return prv_NDVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\NDVisible", value.ToString)
      End Set
    End Property

    Public Property KorrVisible As Boolean
      Get
        TryGetBoolean("Stundenzettel\KorrVisible", prv_KorrVisible)
        Return prv_KorrVisible
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\KorrVisible", value.ToString)
      End Set
    End Property

    Public Property IsRememberMonth As Boolean
      Get
        TryGetBoolean("Stundenzettel\IsRememberMonth", prv_IsRememberMonth)
        Return prv_IsRememberMonth
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\IsRememberMonth", value.ToString)
      End Set
    End Property

    Public Property WarnEmptyDays As Boolean
      Get
        TryGetBoolean("Stundenzettel\WarnEmptyDays", prv_WarnEmptyDays)
        Return prv_WarnEmptyDays
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\WarnEmptyDays", value.ToString)
      End Set
    End Property

    Public Property RemMonthPerUser As Boolean
      Get
        TryGetBoolean("Stundenzettel\RemMonthPerUser", prv_RemMonthPerUser)
        Return prv_RemMonthPerUser
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\RemMonthPerUser", value.ToString)
      End Set
    End Property

    Public Property ShowComments As Boolean
      Get
        TryGetBoolean("Stundenzettel\ShowComments", prv_ShowComments)
        Return prv_ShowComments
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\ShowComments", value.ToString)
      End Set
    End Property

    Public Property ShowSumWoche As Boolean
      Get
        TryGetBoolean("Stundenzettel\ShowSumWoche", prv_ShowSumWoche)
        Return prv_ShowSumWoche
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\ShowSumWoche", value.ToString)
      End Set
    End Property

    Public Property ShowOverflowRow As Boolean
      Get
        TryGetBoolean("Stundenzettel\ShowOverflowRow", prv_ShowOverflowRow)
        Return prv_ShowOverflowRow
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\ShowOverflowRow", value.ToString)
      End Set
    End Property

    Public Property StateColors As Boolean
      Get
        TryGetBoolean("Stundenzettel\StateColors", prv_StateColors)
        Return prv_StateColors
      End Get
      Set(value As Boolean)
        SetValue("Stundenzettel\StateColors", value.ToString)
      End Set
    End Property

    ''' <summary>
    ''' Falls back to prv_RememberMonth, which holds either construction time or the last date read
    ''' successfully.
    ''' </summary>
    Public Property RememberMonth As DateTime
      Get
        TryGetDateTime("Stundenzettel\RememberMonth", prv_RememberMonth)
        Return prv_RememberMonth
      End Get
      Set(value As DateTime)
        ' Stores the full date and time text from DateTime.ToString, not only the month.
        SetValue("Stundenzettel\RememberMonth", value.ToString)
      End Set
    End Property

    ''' <summary>
    ''' Per-user variant keyed by appending the id, e.g. UID 5 reads and writes
    ''' "Stundenzettel\RememberMonth_5".
    ''' </summary>
    Public Property RememberMonth(ByVal UID As Integer) As DateTime
      Get
        ' Unlike the parameterless property, the fallback is the time of each get, so repeated
        ' reads of a missing key return different values.
        Dim dReturn As DateTime = Now
        TryGetDateTime("Stundenzettel\RememberMonth_" & UID, dReturn)
        Return dReturn
      End Get
      Set(value As DateTime)
        SetValue("Stundenzettel\RememberMonth_" & UID, value.ToString)
      End Set
    End Property

    ''' <summary>
    ''' Stored as the integer's string form; reading trusts the ToInt32 extension for any text
    ''' stored under the key.
    ''' </summary>
    Public Property SumBlockMode As Integer
      Get
        TryGetInteger("Stundenzettel\SumBlockMode", prv_SumBlockMode)
        Return prv_SumBlockMode
      End Get
      Set(value As Integer)
        SetValue("Stundenzettel\SumBlockMode", value.ToString)
      End Set
    End Property

   End Class

End Namespace
