' Holds the SQL for one company's school vacations: read one by ID, list the current ones, upsert,
' and soft-delete by setting geloschen to 2. Each string's SET lines bind the positional ?
' parameters to session variables, in that order.
Namespace CSQLCmd
Friend Class Ferien

    ''' <summary>
    ''' Reads the row by ID without checking geloschen, so a vacation marked by DelSchoolvacation is
    ''' still returned here.
    ''' </summary>
    Public Shared ReadOnly GetSchoolvacation As String =
"

set @VacID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ID,
    FirmaID,
    Beginn,
    Ende,
    Kommentar,
    dateupdate
FROM schoolvacation
WHERE ID=@VacID;

        "


    ''' <summary>
    ''' Lists only rows with geloschen=0, which hides those marked by DelSchoolvacation.
    ''' </summary>
    Public Shared ReadOnly GetSchoolvacations As String =
"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ID,
    FirmaID,
    Beginn,
    Ende,
    Kommentar,
    dateupdate
FROM schoolvacation
WHERE FirmaID=@FirmaID AND geloschen=0;

        "



    ''' <summary>
    ''' Parameters in order: ID, FirmaID, Beginn, Ende, Kommentar. On a key clash the existing row
    ''' is updated and geloschen is left as it was.
    ''' </summary>
    Public Shared ReadOnly SetSchoolvacation As String =
"

SET @ID=?;
SET @FirmaID=?;
SET @Beginn=?;
SET @Ende=?;
SET @Kommentar=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO schoolvacation (
        ID,
        FirmaID,
        Beginn,
        Ende,
        Kommentar,
        dateupdate
    ) 
    VALUES (
        @ID,
        @FirmaID,
        @Beginn,
        @Ende,
        @Kommentar,
        NOW()
    ) 

ON DUPLICATE KEY UPDATE 
        FirmaID=@FirmaID,
        Beginn=@Beginn,
        Ende=@Ende,
        Kommentar=@Kommentar,
        dateupdate=NOW();


        "


    Public Shared ReadOnly DelSchoolvacation As String =
"

set @ID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE schoolvacation SET
        geloschen=2
WHERE ID=@ID;

        "


End Class
End Namespace
