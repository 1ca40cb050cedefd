/*
 * Holds the SQL text for reading, upserting and soft-deleting rows of the Schoolvacation table.
 * Each string first binds every positional ? parameter to a MySQL user variable in a SET line. The
 * ### marker line that follows starts with #, so MySQL reads it as a comment, and the statements
 * after it use only the @variables. Callers must pass parameters in the order of the SET lines.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert Query-Constants
    /// Query-Methode: Query
    /// </summary>
    public static class Ferien
    {
        #region SQL-Query Constants Ferien

        /// <summary>
        /// Reads one row by ID. Unlike GetSchoolvacations it does not test geloschen, so a row
        /// marked by DelSchoolvacation is still returned here.
        /// </summary>
        public static readonly string GetSchoolvacation = Query.CRLF + Query.CRLF +
                                "set @VacID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    ID,
    FirmaID,
    Beginn,
    Ende,
    Kommentar,
    dateupdate
FROM Schoolvacation
WHERE ID=@VacID;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// Lists one firm's rows and keeps only those with geloschen=0, which hides rows
        /// soft-deleted by DelSchoolvacation.
        /// </summary>
        public static readonly string GetSchoolvacations = Query.CRLF + Query.CRLF +
                                "set @FirmaID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT  
    ID,
    FirmaID,
    Beginn,
    Ende,
    Kommentar,
    dateupdate
FROM Schoolvacation
WHERE FirmaID=@FirmaID AND geloschen=0;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// Takes five parameters in the order ID, FirmaID, Beginn, Ende, Kommentar. An existing ID
        /// is overwritten and dateupdate is set to the server's NOW() on insert and on update.
        /// geloschen is never written, so a deleted row stays hidden from the list.
        /// </summary>
        public static readonly string SetSchoolvacation = Query.CRLF + Query.CRLF +
                                @"SET @ID=?;" + Query.CRLF +
                                @"SET @FirmaID=?;" + Query.CRLF +
                                @"SET @Beginn=?;" + Query.CRLF +
                                @"SET @Ende=?;" + Query.CRLF +
                                @"SET @Kommentar=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"INSERT INTO Schoolvacation (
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
" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Soft-deletes by setting geloschen to 2 rather than removing the row. dateupdate is not
        /// changed.
        /// </summary>
        public static readonly string DelSchoolvacation = Query.CRLF + Query.CRLF +
                                "set @ID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"UPDATE Schoolvacation SET
        geloschen=2
WHERE ID=@ID;" + Query.CRLF +Query.CRLF + @"        ";
        #endregion
    }
}
