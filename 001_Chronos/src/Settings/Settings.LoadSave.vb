' Loads and saves user and company settings, chosen by a flag mask. User settings are read as
' key/value rows into a freshly created CurrentUser.Settings object. Company settings are kept in
' a private list with one cached object per company ID, which is created on first request. Saving
' sends only dirty user entries and clears their flags once the store call succeeds; it also saves
' every cached company object.
Imports System.Xml.XPath
Imports System.Xml.Serialization

Namespace Settings
''' <summary>
''' Modul für Einstellungen
''' </summary>
Friend Module Settings

    <Flags()>
    Public Enum SettingsOptions As Integer
        User = 1
        Company = 2

        ''' <summary>
        ''' Combines both bits, with value 3, so one call enters both branches.
        ''' </summary>
        UserAndCompany = User Or Company
    End Enum

    ''' <summary>
    ''' Cache filled only through Companys(Integer), which returns an existing entry before adding a
    ''' new one.
    ''' </summary>
    Private prv_Companys As New List(Of CompanySettings)


#Region "Main Functions"

    ''' <summary>
    ''' Laden der Einstellungen
    ''' </summary>
    Public Sub Load(opt As SettingsOptions)

        If opt.HasFlag(SettingsOptions.User) Then

            '--> Benutzer - Einstellungen
            CurrentUser.Settings = New UserSettings

            Dim dt As DataTable = Chronos.Query.Settings.mdlQuery_Settings.GetSettings(CurrentUser.UserID)

            For Each dr As DataRow In dt.Rows
                ' Column 0 holds the key and column 1 the value; for rows (A,1),(A,2), A ends as
                ' "2". Loaded entries start not dirty.
                If CurrentUser.Settings.Data.ContainsKey(dr(0).ToString()) Then

                    CurrentUser.Settings.Data(dr(0).ToString()) = New SettingsDetails(dr(1).ToString())

                Else

                    CurrentUser.Settings.Data.Add(dr(0).ToString(), New SettingsDetails(dr(1).ToString()))

                End If
            Next

        End If

        ' Loads only the current user's company, creating its cache entry if needed.
        If opt.HasFlag(SettingsOptions.Company) Then

            '--> Firmen - Einstellungen
            Companys(CurrentUser.CompanyID).Load()

        End If

    End Sub

    Public Sub Save(opt As SettingsOptions)

        If opt.HasFlag(SettingsOptions.User) Then

            '--> User - Einstellungen
            If CurrentUser.IsLoggedOn AndAlso CurrentUser.Settings.Data.Count > 0 Then

                Dim dict As New Dictionary(Of String, String)

                For Each kvp As KeyValuePair(Of String, SettingsDetails) In CurrentUser.Settings.Data
                    ' If nothing changed, an empty dictionary is still passed to the store.
                    If kvp.Value.IsDirty Then dict.Add(kvp.Key, kvp.Value.Value)
                Next

                If Chronos.Query.Settings.mdlQuery_Settings.SetSettings(CurrentUser.UserID, dict) Then

                    For Each kvp As KeyValuePair(Of String, SettingsDetails) In CurrentUser.Settings.Data
                        ' Flags are cleared only when SetSettings returns True, so a failed save
                        ' keeps them for the next attempt.
                        If kvp.Value.IsDirty Then kvp.Value.IsDirty = False
                    Next

                End If

            End If

        End If

        ' Saves every cached company, not only the current user's.
        If opt.HasFlag(SettingsOptions.Company) Then

            '--> Firmen - Einstellungen
            For Each item In prv_Companys

                item.Save()

            Next
        End If

    End Sub

#End Region

    ' MARK: Methods

    Public Function Companys(FirmaID As Integer) As CompanySettings
        ' Nothing for an Integer is 0, so only zero is rejected; negative IDs pass.
        If FirmaID = Nothing Then Throw New ArgumentOutOfRangeException("FirmaID", "Must be greater than '0'. (Settings.Companys)")

        For Each item In prv_Companys
            If item.CompanyID = FirmaID Then
                Return item
            End If
        Next

        Dim obj As New CompanySettings(FirmaID)

        prv_Companys.Add(obj)
        Return obj
    End Function
    ''' <summary>
    ''' Returns the live list, so changes by callers alter what Save iterates.
    ''' </summary>
    Public Function Companys() As List(Of CompanySettings)
        Return prv_Companys
    End Function

End Module
End Namespace
