' Reports the newest sessions_log row per company and computer, taking the highest ID as newest.
' Tage is the number of days since that login.
Namespace CSQLCmd
Partial Friend Class Firma

    Public Shared ReadOnly GetLoginLog As String =
"

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	FirmaID,
	Computername,
	AppVersion,
    DATEDIFF(CURDATE(),loginzeit) Tage,
	Loginzeit
FROM (
	SELECT
		MAX(ID) ID
	FROM
	sessions_log
	WHERE FirmaID>0
	GROUP BY FirmaID,Computername
	) s
JOIN sessions_log s2 ON s.Id = s2.iD
ORDER BY FirmaID, Loginzeit DESC;

        "


End Class
End Namespace
