/*
 * Holds two statements with no SET header: one reads server status values and one reads the
 * database server's clock.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert Query-Constants
    /// Query-Methode: Query
    /// </summary>
    public static class ServerVariables
    {
        #region SQL-Query Constants ServerVariables
        /// <summary>
        /// The single ? is the LIKE pattern itself, so % wildcards can match several status rows at
        /// once.
        /// </summary>
        public static readonly string GetValue = Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SHOW STATUS LIKE ?;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Returns the database server's current time, not the client's.
        /// </summary>
        public static readonly string Now = Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT Now();" + Query.CRLF + Query.CRLF + @"        ";
        #endregion
    }
}
