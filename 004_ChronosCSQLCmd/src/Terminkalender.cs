/*
 * Holds the SQL text for calendar items. Items are listed by firm group, found either from an
 * employee or given directly. An item's group is the group of the firm of its last editor. Items
 * are upserted with a caller-supplied DateUpdate and deleted by ID. The parameter order follows
 * the SET lines before the # comment marker.
 */
namespace Chronos.CSQLCmd
{
    /// <summary>
    /// Definiert Query-Constants
    /// Query-Methode: Query
    /// </summary>
    public static class Terminkalender
    {
        #region SQL-Query Constants Terminkalender

        public static readonly string GetItems = Query.CRLF + Query.CRLF +
                                "SET @MitarbeiterID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"#Ermittle FirmengruppenID des Mitarbeiters
SET @FirmengruppeID=0;
SELECT
      FirmengruppeID INTO @FirmengruppeID
FROM mitarbeiter AS m
JOIN firma AS f ON f.id=m.firmaid
WHERE m.id=@mitarbeiterid;

#Zeite alle Termine der Firmengruppe an
SELECT
    ci.ID,
    StartTime,
    EndTime,
    ARGB,
    Subject,
    PatternStyle,
    PatternARGB,
    LastEditor_MitarbeiterID,
    CONCAT(m.Vorname,' ',m.Nachname) AS LastEditor_Name,
    Body,
    ci.DateUpdate
FROM cal_item AS ci
JOIN mitarbeiter AS m ON LastEditor_MitarbeiterID=m.id
JOIN firma as f ON m.firmaid=f.id
WHERE f.firmengruppeid=@FirmengruppeID;

;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Same item list as GetItems, but the caller passes the firm group ID directly, so the
        /// employee lookup step is skipped.
        /// </summary>
        public static readonly string GetItemsByFG = Query.CRLF +
                                Query.CRLF +
                                Query.CRLF +
                                "SET @FirmengruppeID=?;" + Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"#Zeite alle Termine der Firmengruppe an
SELECT
    ci.ID,
    StartTime,
    EndTime,
    ARGB,
    Subject,
    PatternStyle,
    PatternARGB,
    LastEditor_MitarbeiterID,
    CONCAT(m.Vorname,' ',m.Nachname) AS LastEditor_Name,
    Body,
    ci.DateUpdate
FROM cal_item AS ci
JOIN mitarbeiter AS m ON LastEditor_MitarbeiterID=m.id
JOIN firma as f ON m.firmaid=f.id
WHERE f.firmengruppeid=@FirmengruppeID;

;" + Query.CRLF + Query.CRLF + @"        ";
        /// <summary>
        /// Removes the row outright; unlike the soft deletes elsewhere, it sets no flag and leaves
        /// nothing behind.
        /// </summary>
        public static readonly string DelItem = Query.CRLF + Query.CRLF +
                                "SET @ItemID=?;" +Query.CRLF + Query.CRLF +
                                "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF + Query.CRLF +
@"DELETE FROM cal_item
WHERE id=@ItemID;" + Query.CRLF +Query.CRLF + @"        ";
        /// <summary>
        /// Takes ten parameters in SET order, ending with DateUpdate, which comes from the caller
        /// instead of NOW(). The update branch overwrites LastEditor_MitarbeiterID. Because the
        /// list queries select by the editor's firm group, a new editor can move the item to
        /// another group's list.
        /// </summary>
        public static readonly string SetItem = Query.CRLF +
                                Query.CRLF +
                                @"SET @ID=?;" + Query.CRLF +
                                @"SET @StartTime=?;" + Query.CRLF +
                                @"SET @EndTime=?;" + Query.CRLF +
                                @"SET @ARGB=?;" + Query.CRLF +
                                @"SET @Subject=?;" + Query.CRLF +
                                @"SET @PatternStyle=?;" + Query.CRLF +
                                @"SET @PatternARGB=?;" + Query.CRLF +
                                @"SET @LastEditor_MitarbeiterID=?;" + Query.CRLF +
                                @"SET @Body=?;" + Query.CRLF +
                                @"SET @DateUpdate=?;" +Query.CRLF + Query.CRLF +
"###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" + Query.CRLF +@"
" + Query.CRLF +
@"
INSERT INTO cal_item (
    ID,
    StartTime,
    EndTime,
    ARGB,
    Subject,
    PatternStyle,
    PatternARGB,
    LastEditor_MitarbeiterID,
    Body,
    DateUpdate
) 
VALUES (
    @ID,
    @StartTime,
    @EndTime,
    @ARGB,
    @Subject,
    @PatternStyle,
    @PatternARGB,
    @LastEditor_MitarbeiterID,
    @Body,
    @DateUpdate
) 
ON DUPLICATE KEY UPDATE 
    StartTime=@StartTime,
    EndTime=@EndTime,
    ARGB=@ARGB,
    Subject=@Subject,
    PatternStyle=@PatternStyle,
    PatternARGB=@PatternARGB,
    LastEditor_MitarbeiterID=@LastEditor_MitarbeiterID,
    Body=@Body,
    DateUpdate=@DateUpdate

;" + Query.CRLF + Query.CRLF + @"        ";
        #endregion
    }
}
