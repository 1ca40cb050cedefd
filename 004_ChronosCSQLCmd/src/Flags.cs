/*
 * Holds SQL text that reads and writes date-valued flags, one set per employee (usr_flags_date)
 * and one per firm (firma_flags_date). Each flag is found by its owner ID and Flag name. Setting a
 * flag inserts it or replaces Value on a duplicate key. The positional parameters are bound
 * through SET lines before the # comment marker, so callers pass them in that order.
 */
using System;

namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert wiederverwendete Objekte
    /// Query-Methode: Query
    /// </summary>
    public static class Flags
    {
        #region SQL-Query Constants Flags
        /// <summary>
        /// Two parameters, UID then Flag. It returns no row when the flag was never set, so callers
        /// must handle an empty result.
        /// </summary>
        public static readonly string GetUserFlag_Date = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @UID=?;" + Query.CRLF +
                                @"SET @Flag=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT
    Value
FROM usr_flags_date
WHERE MitarbeiterID=@UID AND Flag=@Flag;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// Three parameters: UID, Flag, Value. On a duplicate key only Value is overwritten, so a
        /// second call with the same UID and Flag replaces the date instead of adding a row.
        /// </summary>
        public static readonly string SetUserFlag_Date = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @UID=?;" + Query.CRLF +
                                @"SET @Flag=?;" + Query.CRLF +
                                @"SET @Value=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"INSERT INTO usr_flags_date
	(MitarbeiterID,
	Flag,
	Value)
VALUES
	(@UID,
	@Flag,
	@Value
	)
ON DUPLICATE KEY UPDATE
	Value=@Value
;
" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Same lookup as GetUserFlag_Date but keyed by firm: FID then Flag, and no row if unset.
        /// </summary>
        public static readonly string GetCompanyFlag_Date = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @FID=?;" + Query.CRLF +
                                @"SET @Flag=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"SELECT
    Value
FROM firma_flags_date
WHERE FirmaID=@FID AND Flag=@Flag;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// Firm version of the upsert; parameters are FID, Flag, Value, and a repeated FID and Flag
        /// pair overwrites Value.
        /// </summary>
        public static readonly string SetCompanyFlag_Date = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                @"SET @FID=?;" + Query.CRLF +
                                @"SET @Flag=?;" + Query.CRLF +
                                @"SET @Value=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"INSERT INTO firma_flags_date
	(FirmaID,
	Flag,
	Value)
VALUES
	(@FID,
	@Flag,
	@Value
	)
ON DUPLICATE KEY UPDATE
	Value=@Value
;
" + Query.CRLF + Query.CRLF + @"        ";
        #endregion
    }
}
