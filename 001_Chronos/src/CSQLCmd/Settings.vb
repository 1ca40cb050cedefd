Namespace CSQLCmd
    ''' <summary>
    ''' The ? placeholders are bound by position into the session variables, so parameters must be
    ''' passed in the order of the set lines, e.g. MitarbeiterID, Key, Value. Saving overwrites only
    ''' if the table has a unique key over ID and Key, and Key stays backquoted because it is a
    ''' reserved word.
    ''' </summary>
    Friend Class Settings
        ''' <summary>Holt die Einstellungen eines Elements aus der Datenbank (usr_settings)</summary>
        Public Shared ReadOnly GetSettings As String =
        "

set @MitarbeiterID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    `Key`,
    Value
FROM usr_settings
WHERE MitarbeiterID=@MitarbeiterID;

        "
        ''' <summary>Speichert EInstellungen eines Elements in die Datenbank (usr_settings)</summary>
        Public Shared ReadOnly SetSettings As String =
        "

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

        "

        ''' <summary>Holt die Einstellungen eines Elements aus der Datenbank (firma_settings)</summary>
        Public Shared ReadOnly GetSettings_Comp As String =
        "

set @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
    `Key`,
    Value
FROM firma_settings
WHERE FirmaID=@FirmaID;

        "
        ''' <summary>Speichert EInstellungen eines Elements in die Datenbank (firma_settings)</summary>
        Public Shared ReadOnly SetSettings_Comp As String =
        "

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

        "
    End Class

End Namespace
