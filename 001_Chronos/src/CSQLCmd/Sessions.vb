' Keeps one sessions row per computer name and firm. SetSession looks up that row's ID; when there
' is none, @ID stays 0, because SELECT INTO leaves it unchanged. It then upserts the row with the
' current connection ID and login time and returns the row's ID. A computer that logs in again
' therefore reuses its existing row. SetSession_User and DelSession act on that returned ID, so
' SetSession runs first.
Namespace CSQLCmd
Friend Class Sessions

    'Set a new Session or update an existing one
    Public Shared ReadOnly SetSession As String = "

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


        "

    'Update the user-ID when the User change
    Public Shared ReadOnly SetSession_User As String = "

set @SessionID=?;
set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE sessions
SET
    mitarbeiterid=@MitarbeiterID
WHERE id=@SessionID;

        "

    'Delete the Session-Row
    Public Shared ReadOnly DelSession As String = "

set @SessionID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM sessions WHERE id=@SessionID;

        "


End Class
End Namespace
