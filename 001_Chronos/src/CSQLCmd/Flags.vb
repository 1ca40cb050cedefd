' Reads and upserts date values stored under a Flag, per employee in usr_flags_date and per
' company in firma_flags_date.
Namespace CSQLCmd
Friend Class Flags


    ''' <summary>
    ''' Parameters: employee ID, then Flag. Returns no row when the flag was never set.
    ''' </summary>
    Public Shared ReadOnly GetUserFlag_Date As String =
"


SET @UID=?;
SET @Flag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Value
FROM usr_flags_date
WHERE MitarbeiterID=@UID AND Flag=@Flag;

        "


    ''' <summary>
    ''' Parameters: employee ID, Flag, Value. On a key clash only Value is replaced.
    ''' </summary>
    Public Shared ReadOnly SetUserFlag_Date As String =
"


SET @UID=?;
SET @Flag=?;
SET @Value=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO usr_flags_date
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


        "


    ''' <summary>
    ''' The company counterpart of GetUserFlag_Date, taking the company ID first.
    ''' </summary>
    Public Shared ReadOnly GetCompanyFlag_Date As String =
"


SET @FID=?;
SET @Flag=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    Value
FROM firma_flags_date
WHERE FirmaID=@FID AND Flag=@Flag;

        "


    ''' <summary>
    ''' Same parameter order and key-clash behaviour as SetUserFlag_Date, with the company ID in
    ''' place of the employee ID.
    ''' </summary>
    Public Shared ReadOnly SetCompanyFlag_Date As String =
"


SET @FID=?;
SET @Flag=?;
SET @Value=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO firma_flags_date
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


        "


End Class
End Namespace
