/*
 * Holds MySQL command texts that keep one session row per computer name and company. SetSession
 * creates or refreshes that row and returns its ID, which SetSession_User and DelSession then take
 * as their session parameter.
 */
namespace Chronos.CSQLCmd
{
    public static class Sessions
    {
        public static readonly string SetSession = @"

SET @MitarbeiterID=?;
SET @FirmaID=?;
SET @Computername=?;
SET @AppVersion=?;
SET @Screenresolution=?;
SET @Processor=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#CALL z_sp_CheckAllSessions;
SET @ID=0;
SELECT ID INTO @ID FROM sessions as ss WHERE ss.computername=@computername AND ss.FirmaID=@FirmaID LIMIT 1;

INSERT INTO sessions (
        ID,
        ConnectionID,
        MitarbeiterID,
        FirmaID,
        Computername,
        AppVersion,
        Screenresolution,
        Processor,
        LoginZeit
    ) 
    VALUES (
        @ID,
        Connection_ID(),
        @MitarbeiterID,
        @FirmaID,
        @Computername,
        @AppVersion,
        @Screenresolution,
        @Processor,
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 

        ConnectionID=Connection_ID(),
        MitarbeiterID=@MitarbeiterID,
        FirmaID=@FirmaID,
        Computername=@Computername,
        AppVersion=@AppVersion,
        Screenresolution=@Screenresolution,
        Processor=@Processor,
        LoginZeit=NOW();

SELECT ID FROM sessions WHERE computername=@computername AND FirmaID=@FirmaID LIMIT 1;


        ";

        public static readonly string SetSession_User = @"

set @SessionID=?;
set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sessions
SET
    mitarbeiterid=@MitarbeiterID
WHERE id=@SessionID;

        ";

        public static readonly string DelSession = @"

set @SessionID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM sessions WHERE id=@SessionID;

        ";


    }
}
