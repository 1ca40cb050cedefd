/*
 * SQL scripts that read and upsert key/value settings, per employee in usr_settings and per
 * company in firma_settings. Each script first assigns its positional ? parameters to session
 * variables in order, then a marker line separates that header from the statement.
 */
namespace Chronos.CSQLCmd
{
    public static class Settings
    {
        /// <summary>
        /// Takes one parameter, the employee ID, and returns all of that employee's Key/Value rows.
        /// </summary>
        public static readonly string GetSettings = @"

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    `Key`,
    Value
FROM usr_settings
WHERE MitarbeiterID=@MitarbeiterID;

        ";

        /// <summary>
        /// Parameters bind in the order employee, key, value; an insert that hits an existing
        /// unique key overwrites Value instead of failing.
        /// </summary>
        public static readonly string SetSettings = @"

set @MitarbeiterID=?;
set @Key=?;
set @Value=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO usr_settings (
        MitarbeiterID,
        `Key`,
        Value
    ) 
    VALUES (
        @MitarbeiterID,
        @Key,
        @Value
    ) 
ON DUPLICATE KEY UPDATE 
        Value=@Value;

        ";

        /// <summary>
        /// Company counterpart of GetSettings, taking the company ID as its single parameter.
        /// </summary>
        public static readonly string GetSettings_Comp = @"

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    `Key`,
    Value
FROM firma_settings
WHERE FirmaID=@FirmaID;

        ";

        /// <summary>
        /// Same upsert per company; the table is written firma_settings here, exactly as it is
        /// read, which matters where table names are case-sensitive.
        /// </summary>
        public static readonly string SetSettings_Comp = @"

set @FirmaID=?;
set @Key=?;
set @Value=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO firma_settings (
        FirmaID,
        `Key`,
        Value
    ) 
    VALUES (
        @FirmaID,
        @Key,
        @Value
    ) 
ON DUPLICATE KEY UPDATE 
        Value=@Value;

        ";
    }
}
