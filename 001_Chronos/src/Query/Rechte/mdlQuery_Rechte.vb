' Runs the database commands for rights administration: admin groups, user groups, and the link
' tables that tie groups to managers, members and rights, plus two lookups keyed by an employee
' ID. Each Get function takes an empty table from mdlNewDT_Rechte and binds its parameters to a
' DBCommand built from the matching sqlRechte text on the shared Database.Connection.
' ExecReaderAsync then fills that table, and the function returns it. Each Set and Del function
' binds its values and returns the Boolean from ExecNonQueryAsync. The enums name table columns,
' and some commands reuse their member names as parameter names.
Imports Base
Imports Base.Database
Imports Base.DBActions
Imports Base.Extensions
Imports System.Reflection
Imports Chronos.NewDT.Rechte
Imports sqlRechte = Chronos.CSQLCmd.Rechte

Namespace Query.Rechte
Friend Module mdlQuery_Rechte


#Region "Admin Group"

    ''' <summary>
    ''' The member order serves as the column ordinal in SetAdmGroup, so ID is column 0 and
    ''' GroupType is column 3. The member names also become parameter names. Reordering or renaming
    ''' members therefore changes both. IsReadOnly is never sent.
    ''' </summary>
    Enum enGetAdmGroups
        ID
        Name
        Beschreibung
        GroupType
        IsReadOnly
    End Enum

    Public Function GetAdmGroups(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetAdmGroups()
        Using Cmd As New DBCommand(sqlRechte.GetAdmGroups, Database.Connection)
            Cmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        Return oDT
    End Function

    ''' <summary>
    ''' Reads the row by enum ordinal, not by column name, so r must have the column layout of the
    ''' GetAdmGroups table. The firm comes from the argument rather than from the row.
    ''' </summary>
    Public Function SetAdmGroup(intFirmaID As Integer, r As DataRow) As Boolean
        Using Cmd As New DBCommand(sqlRechte.SetAdmGroup, Database.Connection)

            Cmd.AddParameter(enGetAdmGroups.ID.ToString, DBDataType.Int, r.Item(enGetAdmGroups.ID))
            Cmd.AddParameter("FirmaID", DBDataType.Int, intFirmaID)

            ' Name is passed through Cut(30) and Beschreibung through Cut(100) before binding.
            ' SetGroup binds its strings without this step.
            Cmd.AddParameter(enGetAdmGroups.Name.ToString, DBDataType.Text, r.Item(enGetAdmGroups.Name).ToString.Cut(30))
            Cmd.AddParameter(enGetAdmGroups.Beschreibung.ToString, DBDataType.Text, r.Item(enGetAdmGroups.Beschreibung).ToString.Cut(100))
            ' CInt throws on DBNull, so a row whose GroupType is empty fails here before any
            ' command runs.
            Cmd.AddParameter(enGetAdmGroups.GroupType.ToString, DBDataType.Int, CInt(r.Item(enGetAdmGroups.GroupType)))

            ' Returning inside the Using block still disposes the command.
            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

    ''' <summary>
    ''' Binds only the ID and returns the helper's Boolean.
    ''' </summary>
    Public Function DelAdmGroup(intID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.DelAdmGroup, Database.Connection)
            Cmd.AddParameter(enGetAdmGroups.ID.ToString, DBDataType.Int, intID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)
        End Using
    End Function
#End Region

#Region "Usr Adm Groups"

    ''' <summary>
    ''' Used only for ToString parameter names in SetGroup and DelGroup. IsReadOnly is never bound.
    ''' </summary>
    Enum enGetGroups
        ID
        Name
        Beschreibung
        IsReadOnly
    End Enum

    Public Function GetGroups(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetGroups()

        Using Cmd As New DBCommand(sqlRechte.GetGroups, Database.Connection)
            Cmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        Return oDT
    End Function

    ''' <summary>
    ''' Takes plain values instead of a DataRow, so the caller supplies the ID and the firm.
    ''' </summary>
    Public Function SetGroup(intID As Integer, intFirmaID As Integer, strName As String, strBeschreibung As String) As Boolean
        Using Cmd As New DBCommand(sqlRechte.SetGroup, Database.Connection)

            Cmd.AddParameter(enGetGroups.ID.ToString, DBDataType.Int, intID)
            Cmd.AddParameter("FirmaID", DBDataType.Int, intFirmaID)
            Cmd.AddParameter(enGetGroups.Name.ToString, DBDataType.Text, strName)
            Cmd.AddParameter(enGetGroups.Beschreibung.ToString, DBDataType.Text, strBeschreibung)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

    Public Function DelGroup(intID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.DelGroup, Database.Connection)
            Cmd.AddParameter(enGetGroups.ID.ToString, DBDataType.Int, intID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)
        End Using
    End Function


#End Region

#Region "Managers Of Groups"
    ''' <summary>
    ''' Columns of the link table between groups and managing employees.
    ''' </summary>
    Enum enGetManagersOfGroups
        UsrAdm_GroupsID
        MitarbeiterID
    End Enum

    ''' <summary>
    ''' Returns every group-to-manager pair for the firm, filled into the table from
    ''' mdlNewDT_Rechte.
    ''' </summary>
    Public Function GetManagersOfGroups(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetManagersOfGroups()
        Using Cmd As New DBCommand(sqlRechte.GetManagersOfGroups, Database.Connection)
            Cmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        Return oDT
    End Function

    ''' <summary>
    ''' The pair is bound as GroupID and UserID. These are literal names, not taken from the enum.
    ''' </summary>
    Public Function SetManagersOfGroups(intGroupID As Integer, intUserID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.SetManagersOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, intGroupID)
            Cmd.AddParameter("UserID", DBDataType.Int, intUserID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

    ''' <summary>
    ''' Uses the ExecNonQueryAsync overload that also receives intAffRows, which starts at -1. The
    ''' function returns only the Boolean.
    ''' </summary>
    Public Function DelManagersOfGroups(GroupID As Integer, UserID As Integer) As Boolean
        Dim intAffRows As Integer = -1

        Using Cmd As New DBCommand(sqlRechte.DelManagersOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, GroupID)
            Cmd.AddParameter("UserID", DBDataType.Int, UserID)

            Return ExecNonQueryAsync(Cmd, intAffRows, MethodBase.GetCurrentMethod.Name)
        End Using
    End Function
#End Region

#Region "Users of Groups"
    ''' <summary>
    ''' Same two columns as enGetManagersOfGroups, but for the group membership table.
    ''' </summary>
    Enum enGetUsersOfGroups
        UsrAdm_GroupsID
        MitarbeiterID
    End Enum

    ''' <summary>
    ''' Returns the membership pairs for the firm.
    ''' </summary>
    Public Function GetUsersOfGroups(intFirmaID As Integer) As DataTable

        Dim oDT = mdlNewDT_Rechte.GetUsersOfGroups()
        Using Cmd As New DBCommand(sqlRechte.GetUsersOfGroups, Database.Connection)
            Cmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        Return oDT
    End Function

    ''' <summary>
    ''' Adds one group membership for the pair.
    ''' </summary>
    Public Function SetUsersOfGroups(intGroupID As Integer, intUserID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.SetUsersOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, intGroupID)
            Cmd.AddParameter("UserID", DBDataType.Int, intUserID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

    ''' <summary>
    ''' Removes one group membership for the pair, using the overload without a row count.
    ''' </summary>
    Public Function DelUsersOfGroups(GroupID As Integer, UserID As Integer) As Boolean

        Using Cmd As New DBCommand(sqlRechte.DelUsersOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, GroupID)
            Cmd.AddParameter("UserID", DBDataType.Int, UserID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

#End Region

#Region "Rights"
    ''' <summary>
    ''' Columns of the rights list, with Key kept apart from the display Name.
    ''' </summary>
    Enum enGetRightsList
        ID
        Key
        Name
    End Enum

    ''' <summary>
    ''' Binds no parameter, unlike the other Get functions.
    ''' </summary>
    Public Function GetRightsList() As DataTable
        Dim oDT = mdlNewDT_Rechte.GetRightsList()
        Using Cmd As New DBCommand(sqlRechte.GetRightsList, Database.Connection)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using
        Return oDT
    End Function

    ''' <summary>
    ''' Pairs a group ID with a right ID.
    ''' </summary>
    Enum enGetRightsOfGroups
        UsrAdm_GroupsID
        UsrAdm_RightsID
    End Enum
    ''' <summary>
    ''' Returns the group-to-right pairs for the firm.
    ''' </summary>
    Public Function GetRightsOfGroups(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetRightsOfGroups()

        Using Cmd As New DBCommand(sqlRechte.GetRightsOfGroups, Database.Connection)
            Cmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using

        Return oDT
    End Function

    ''' <summary>
    ''' Grants one right to one group via the pair bound as GroupID and RightID.
    ''' </summary>
    Public Function SetRightsOfGroups(intGroupID As Integer, intRightID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.SetRightsOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, intGroupID)
            Cmd.AddParameter("RightID", DBDataType.Int, intRightID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

    ''' <summary>
    ''' Removes the pair given by the same two bindings as SetRightsOfGroups.
    ''' </summary>
    Public Function DelRightsOfGroups(intGroupID As Integer, intRightID As Integer) As Boolean
        Using Cmd As New DBCommand(sqlRechte.DelRightsOfGroups, Database.Connection)
            Cmd.AddParameter("GroupID", DBDataType.Int, intGroupID)
            Cmd.AddParameter("RightID", DBDataType.Int, intRightID)

            Return ExecNonQueryAsync(Cmd, MethodBase.GetCurrentMethod.Name)

        End Using
    End Function

#End Region

#Region "Rechte-Prüfung"
    ''' <summary>
    ''' Same column layout as enGetUsersOfGroups.
    ''' </summary>
    Enum enGetGroupMembersByManager
        UsrAdm_GroupsID
        MitarbeiterID
    End Enum

    ''' <summary>
    ''' Same column layout as enGetRightsOfGroups.
    ''' </summary>
    Enum enGetGroupRightsByManager
        UsrAdm_GroupsID
        UsrAdm_RightsID
    End Enum

    Public Function GetGroupMembersByManager(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetGroupMembersByManager()
        Using Cmd As New DBCommand(sqlRechte.GetGroupMembersByManager, Database.Connection)
            Cmd.AddParameter("@MitarbeiterID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using
        Return oDT
    End Function

    Public Function GetGroupRightsByManager(intFirmaID As Integer) As DataTable
        Dim oDT = mdlNewDT_Rechte.GetGroupRightsByManager()
        Using Cmd As New DBCommand(sqlRechte.GetGroupRightsByManager, Database.Connection)
            Cmd.AddParameter("@MitarbeiterID", DBDataType.Int, intFirmaID)
            ExecReaderAsync(Cmd, oDT, MethodBase.GetCurrentMethod.Name)
        End Using
        Return oDT
    End Function


#End Region

End Module
End Namespace
