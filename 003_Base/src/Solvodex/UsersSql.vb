' Lists users not marked deleted, with CompanyNr taken from the main/CompanyNumber parameter or 0.
' When first and last name are both blank, the name is split at its first space: "ab cd" gives
' Nachname "ab", Vorname " cd".
Namespace Solvodex
Friend Class UsersSql
    Public Shared GetAllUsers As String = <a><![CDATA[

SET @CompanyNr=CONVERT(IFNULL((SELECT value FROM param WHERE section='main' AND NAME='CompanyNumber'),0), SIGNED);

SELECT
	u.userid,
	
	IF(TRIM(CONCAT(u.Vorname,u.Nachname))='',
		IF(INSTR(u.name,' ')>1,
			SUBSTR(u.name,1,INSTR(u.name,' ')-1),
			u.name
		),
		u.Nachname
	) Nachname,
	
	IF(TRIM(CONCAT(u.Vorname,u.Nachname))='',
		SUBSTR(u.name,INSTR(u.name,' ')),
		u.Vorname
	) Vorname,
	
	u.name,
	@CompanyNr CompanyNr,
	u.nick
FROM set_user u
WHERE u.deleted=0;

]]></a>.Value

End Class
End Namespace
