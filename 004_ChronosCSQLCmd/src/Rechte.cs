/*
 * Holds MySQL command texts for admin groups, user groups and the links that tie admin groups to
 * managers, members and rights. Reads return a company's own rows together with rows stored under
 * FirmaID 0, which GetAdmGroups and GetGroups flag as IsReadOnly. Link tables are written one pair
 * at a time: set commands add a group/employee or group/right pair, and delete commands remove it.
 * The two ByManager queries find, for one employee, the members and rights of each admin group
 * that employee manages.
 */
using System;

namespace Chronos.CSQLCmd
{
    public static class Rechte
    {
        // ##############################################################
        // Administratoren-Gruppen
        // ##############################################################

        public static readonly string GetAdmGroups = @"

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

        ";

        /// <summary>
        /// Upsert by ID. DateCreate is written only when the row is new, while a match overwrites
        /// company, name, description, type and DateUpdate.
        /// </summary>
        public static readonly string SetAdmGroup = @"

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



        ";

        /// <summary>
        /// Removes the group and then its manager, member and right links, so no link rows for that
        /// group ID remain.
        /// </summary>
        public static readonly string DelAdmGroup = @"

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

        ";

        // ##############################################################
        // User_Gruppen
        // ##############################################################

        public static readonly string GetGroups = @"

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

        ";

        /// <summary>
        /// Same upsert as SetAdmGroup, without a group type, for usr_groups.
        /// </summary>
        public static readonly string SetGroup = @"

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



        ";

        /// <summary>
        /// Only the usr_groups row is removed; no other table is changed.
        /// </summary>
        public static readonly string DelGroup = @"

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

        ";

        // ##############################################################
        // Manager von Gruppen
        // ##############################################################

        public static readonly string GetManagersOfGroups = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.MitarbeiterID
FROM usradm_groups_man AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        ";

        /// <summary>
        /// If the pair collides with a unique key, the update branch writes the same values back,
        /// so repeating the call for a stored pair raises no duplicate error.
        /// </summary>
        public static readonly string SetManagersOfGroups = @"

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


        ";

        /// <summary>
        /// Removes one manager pair. A pair that is not stored leaves the table unchanged.
        /// </summary>
        public static readonly string DelManagersOfGroups = @"

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_man
WHERE UsrAdm_GroupsID=@GroupID AND MitarbeiterID=@UserID;

;

        ";

        // ##############################################################
        // Mitglieder von Gruppen
        // ##############################################################

        public static readonly string GetUsersOfGroups = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.MitarbeiterID
FROM usradm_groups_usr AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        ";

        /// <summary>
        /// Same insert-or-keep pattern as SetManagersOfGroups, for group members.
        /// </summary>
        public static readonly string SetUsersOfGroups = @"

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

        ";

        /// <summary>
        /// Removes only the given member pair.
        /// </summary>
        public static readonly string DelUsersOfGroups = @"

SET @GroupID=?;
SET @UserID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_usr
WHERE UsrAdm_GroupsID=@GroupID AND MitarbeiterID=@UserID;

;

        ";

        // ##############################################################
        // Rechte von Gruppen
        // ##############################################################

        public static readonly string GetRightsOfGroups = @"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    um.UsrAdm_GroupsID,
    um.UsrAdm_RightsID
FROM usradm_groups_rights AS um
JOIN usradm_groups AS u ON u.ID=um.UsrAdm_GroupsID
WHERE u.FirmaID=@FirmaID OR u.FirmaID=0;

;

        ";

        /// <summary>
        /// Same insert-or-keep pattern, for rights given to a group.
        /// </summary>
        public static readonly string SetRightsOfGroups = @"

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

        ";

        /// <summary>
        /// Removes one right from one group.
        /// </summary>
        public static readonly string DelRightsOfGroups = @"

SET @GroupID=?;
SET @RightID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM usradm_groups_rights
WHERE UsrAdm_GroupsID=@GroupID AND UsrAdm_RightsID=@RightID;

;

        ";

        // ##############################################################
        // Verfügbare Rechte
        // ##############################################################

        public static readonly string GetRightsList = @"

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

        ";

        /// <summary>
        /// Joins the groups the employee manages to their member rows. An employee who manages no
        /// group gets an empty result, and a member of two managed groups appears once per group.
        /// </summary>
        public static readonly string GetGroupMembersByManager = @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ugu.UsrAdm_GroupsID,
    ugu.MitarbeiterID
FROM usradm_groups_man AS ugm
JOIN usradm_groups_usr AS ugu ON ugm.usradm_groupsid=ugu.usradm_groupsid
WHERE ugm.MitarbeiterID=@MitarbeiterID;
;

        ";

        /// <summary>
        /// Same join as GetGroupMembersByManager, but it returns the rights of each managed group
        /// instead of its members.
        /// </summary>
        public static readonly string GetGroupRightsByManager = @"

SET @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    ugr.UsrAdm_GroupsID,
    ugr.UsrAdm_RightsID
FROM usradm_groups_man AS ugm
JOIN usradm_groups_rights AS ugr ON ugm.usradm_groupsid=ugr.usradm_groupsid
WHERE ugm.MitarbeiterID=@MitarbeiterID;

        ";




    }
}
