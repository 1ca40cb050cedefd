' Holds the MySQL command texts for permission administration. They manage admin groups, plain
' user groups, and the links that attach managers, member users and rights to admin groups. Reads
' return a firm's own rows together with the shared rows stored under FirmaID 0, and the group
' lists mark those shared rows as IsReadOnly. Each text copies its positional ? parameters into
' user variables in the order of its SET lines.
Namespace CSQLCmd
Friend Class Rechte

#Region "Admin-Group"
    ''' <summary>
    ''' Only rows with visible=1 are listed; IsReadOnly is 1 exactly when the row belongs to FirmaID
    ''' 0.
    ''' </summary>
    Public Shared ReadOnly GetAdmGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ID,
    Name,
    Beschreibung,
    GroupType,
    IF(firmaid=0,1,0) AS IsReadOnly
FROM usradm_groups
WHERE (firmaid=@FirmaID OR firmaid=0) AND visible=1;

;

        "

    ''' <summary>
    ''' Upserts by ID. DateCreate is written only on insert, because the update branch leaves it
    ''' untouched.
    ''' </summary>
    Public Shared ReadOnly SetAdmGroup As String = "

SET @ID=?;
SET @FirmaID=?;
SET @Name=?;
SET @Beschreibung=?;
SET @GroupType=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO usradm_groups (
    ID,
    FirmaID,
    Name,
    Beschreibung,
    GroupType,
    DateUpdate,
    DateCreate
) 
VALUES (
    @ID,
    @FirmaID,
    @Name,
    @Beschreibung,
    @GroupType,
    NOW(),
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FIrmaID,
    Name=@Name,
    Beschreibung=@Beschreibung,
    GroupType=@GroupType,
    DateUpdate=NOW();



        "

    ''' <summary>
    ''' Hard-deletes the group together with its manager, member and rights links, running the four
    ''' deletes in sequence within one command text.
    ''' </summary>
    Public Shared ReadOnly DelAdmGroup As String = "

SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups
WHERE id=@ID;

DELETE FROM usradm_groups_man
WHERE UsrAdm_GroupsID=@ID;

DELETE FROM usradm_groups_usr
WHERE UsrAdm_GroupsID=@ID;

DELETE FROM usradm_groups_rights
WHERE UsrAdm_GroupsID=@ID;

        "
#End Region

    ''' <summary>
    ''' Works like GetAdmGroups but reads usr_groups, which has no GroupType.
    ''' </summary>
    Public Shared ReadOnly GetGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ID,
    Name,
    Beschreibung,
    IF(firmaid=0,1,0) AS IsReadOnly
FROM usr_groups
WHERE (firmaid=@FirmaID OR firmaid=0) AND visible=1;

;

        "

    Public Shared ReadOnly SetGroup As String = "

SET @ID=?;
SET @FirmaID=?;
SET @Name=?;
SET @Beschreibung=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###


INSERT INTO usr_groups (
    ID,
    FirmaID,
    Name,
    Beschreibung,
    DateUpdate,
    DateCreate
) 
VALUES (
    @ID,
    @FirmaID,
    @Name,
    @Beschreibung,
    NOW(),
    NOW()
) 
ON DUPLICATE KEY UPDATE 
    FirmaID=@FIrmaID,
    Name=@Name,
    Beschreibung=@Beschreibung,
    DateUpdate=NOW();



        "

    ''' <summary>
    ''' Deletes only the group row itself.
    ''' </summary>
    Public Shared ReadOnly DelGroup As String = "

SET @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usr_groups
WHERE id=@ID;
#THIS TABLES DO NOT EXIST
#DELETE FROM usr_groups_man
#WHERE UsrAdm_GroupsID=@ID;
#DELETE FROM usr_groups_usr
#WHERE UsrAdm_GroupsID=@ID;
#DELETE FROM usradm_groups_rights
#WHERE UsrAdm_GroupsID=@GroupID AND UsrAdm_RightsID=@RightID;

        "


#Region "ManagersOfGroups"
    ''' <summary>
    ''' Returns group and manager pairs for the firm's groups and the shared groups.
    ''' </summary>
    Public Shared ReadOnly GetManagersOfGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.MitarbeiterID
FROM usradm_groups_man AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        "

    ''' <summary>
    ''' Adds one manager link; a duplicate-key collision becomes an update that rewrites the same
    ''' values instead of an error.
    ''' </summary>
    Public Shared ReadOnly SetManagersOfGroups As String = "

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO usradm_groups_man (
    UsrAdm_GroupsID,
    MitarbeiterID
) 
VALUES (
    @GroupID,
    @UserID
) 
ON DUPLICATE KEY UPDATE 
    UsrAdm_GroupsID=@GroupID,
    MitarbeiterID=@UserID;


        "

    ''' <summary>
    ''' Removes exactly one group and employee pair.
    ''' </summary>
    Public Shared ReadOnly DelManagersOfGroups As String = "

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_man 
WHERE UsrAdm_GroupsID=@GroupID AND MitarbeiterID=@UserID;



        "
#End Region

#Region "UsersOfGroups"
    Public Shared ReadOnly GetUsersOfGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.MitarbeiterID
FROM usradm_groups_usr AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        "

    ''' <summary>
    ''' Adds one member link; a duplicate key becomes a same-value update, so adding a member again
    ''' does not fail.
    ''' </summary>
    Public Shared ReadOnly SetUsersOfGroups As String = "

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO usradm_groups_usr (
    UsrAdm_GroupsID,
    MitarbeiterID
) 
VALUES (
    @GroupID,
    @UserID
) 
ON DUPLICATE KEY UPDATE 
    UsrAdm_GroupsID=@GroupID,
    MitarbeiterID=@UserID;

        "

    Public Shared ReadOnly DelUsersOfGroups As String = "

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_usr
WHERE UsrAdm_GroupsID=@GroupID AND MitarbeiterID=@UserID;

;

        "
#End Region

#Region "RightsOfGroups"
    ''' <summary>
    ''' Returns group and right pairs for the firm's groups and the shared groups.
    ''' </summary>
    Public Shared ReadOnly GetRightsOfGroups As String = "

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.UsrAdm_RightsID
FROM usradm_groups_rights AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        "

    ''' <summary>
    ''' Adds one right to a group; a duplicate key becomes a same-value update rather than an error.
    ''' </summary>
    Public Shared ReadOnly SetRightsOfGroups As String = "

SET @GroupID=?;
SET @RightID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO usradm_groups_rights (
    UsrAdm_GroupsID,
    UsrAdm_RightsID
) 
VALUES (
    @GroupID,
    @RightID
) 
ON DUPLICATE KEY UPDATE 
    UsrAdm_GroupsID=@GroupID,
    UsrAdm_RightsID=@RightID;

        "

    Public Shared ReadOnly DelRightsOfGroups As String = "

SET @GroupID=?;
SET @RightID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_rights
WHERE UsrAdm_GroupsID=@GroupID AND UsrAdm_RightsID=@RightID;

;

        "
#End Region

#Region "RightsList"
    ''' <summary>
    ''' Example for the sort: 'Plan.Edit' sorts under 'Plan.', and a key without a dot sorts under
    ''' an empty string, so it comes first.
    ''' </summary>
    Public Shared ReadOnly GetRightsList As String = "

SELECT
    ID,
    `Key`,
    Name
FROM usradm_rights 
WHERE Visible=1
#Beim Sortieren schneide letzten String nach dem Punkt ab und
#sortiere nach dem Anzeigenamen.
ORDER BY REPLACE(`Key`,IF(INSTR(`Key`,'.')>0,SUBSTRING_INDEX(`Key`,'.',-1),''),''),Name;

;

        "
#End Region

    ''' <summary>
    ''' Lists every member of each group the given employee manages; a member of two such groups
    ''' appears once per group.
    ''' </summary>
    Public Shared ReadOnly GetGroupMembersByManager As String = "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ugu.UsrAdm_GroupsID,
    ugu.MitarbeiterID
FROM usradm_groups_man AS ugm
JOIN usradm_groups_usr AS ugu ON ugm.usradm_groupsid=ugu.usradm_groupsid
WHERE ugm.MitarbeiterID=@MitarbeiterID;
;

        "

    ''' <summary>
    ''' Lists the rights of each group the given employee manages, one row for each group and right
    ''' pair.
    ''' </summary>
    Public Shared ReadOnly GetGroupRightsByManager As String = "

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ugr.UsrAdm_GroupsID,
    ugr.UsrAdm_RightsID
FROM usradm_groups_man AS ugm
JOIN usradm_groups_rights AS ugr ON ugm.usradm_groupsid=ugr.usradm_groupsid
WHERE ugm.MitarbeiterID=@MitarbeiterID;

        "

End Class
End Namespace
