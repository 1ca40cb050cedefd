' Provides empty tables for rights administration: groups, links from groups to managers, users
' and rights, the list of rights, and per-manager views of group members and rights. Each link
' table is two Integer columns pairing UsrAdm_GroupsID with either MitarbeiterID or
' UsrAdm_RightsID.
Namespace NewDT.Rechte
Module mdlNewDT_Rechte

    Function GetAdmGroups() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("Beschreibung", GetType(String))
            .Add("GroupType", GetType(Integer))
            .Add("IsReadOnly", GetType(Integer))
        End With

        ' Defaults are set by column name, so reordering the Add calls above does not move them,
        ' and NewRow then yields a placeholder group.
        dt.Columns("ID").DefaultValue = 0
        dt.Columns("Name").DefaultValue = "<Neue Gruppe>"
        dt.Columns("Beschreibung").DefaultValue = "Neue Gruppenbeschreibung."
        ' RightGroupType.Manager is an enum value placed in an Integer column, so rows hold its
        ' underlying number.
        dt.Columns("GroupType").DefaultValue = RightGroupType.Manager
        dt.Columns("IsReadOnly").DefaultValue = 0

        Return dt
    End Function

    ''' <summary>
    ''' Same as GetAdmGroups but without GroupType and without defaults, so new rows start with
    ''' DBNull in every column.
    ''' </summary>
    Function GetGroups() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("Beschreibung", GetType(String))
            .Add("IsReadOnly", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetManagersOfGroups() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("UsrAdm_GroupsID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetUsersOfGroups() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("UsrAdm_GroupsID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetRightsOfGroups() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("UsrAdm_GroupsID", GetType(Integer))
            .Add("UsrAdm_RightsID", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetRightsList() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("Key", GetType(String))
            .Add("Name", GetType(String))

        End With

        Return dt
    End Function


    ''' <summary>
    ''' Same two columns as GetManagersOfGroups and GetUsersOfGroups, just as
    ''' GetGroupRightsByManager matches GetRightsOfGroups.
    ''' </summary>
    Function GetGroupMembersByManager() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("UsrAdm_GroupsID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
        End With

        Return dt
    End Function

    Function GetGroupRightsByManager() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("UsrAdm_GroupsID", GetType(Integer))
            .Add("UsrAdm_RightsID", GetType(Integer))
        End With

        Return dt
    End Function

End Module
End Namespace
