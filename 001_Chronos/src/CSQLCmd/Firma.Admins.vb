' Lists, removes and adds rows in the admin table, each linking an employee to a company they
' administer.
Namespace CSQLCmd
Partial Friend Class Firma

    ''' <summary>
    ''' Takes no parameters and skips employees with geloschen 2 or higher. A nonzero geloschen
    ''' appends ' (Archiv)' to the surname. NameIntern comes from the employee's own company, not
    ''' AdminFirmaID.
    ''' </summary>
    Public Shared ReadOnly GetAdmins As String =
"

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
	AdminFirmaID FIrmaID,
    m.Id,
	m.Vorname,
	CONCAT(m.Nachname,IF(m.geloschen=0,'',' (Archiv)')),
	f.NameIntern,
	a.DateCreate  
FROM admin a
JOIN mitarbeiter m ON m.id=a.MitarbeiterID 
JOIN firma f ON f.id=m.FirmaID 
WHERE m.geloschen < 2
ORDER BY m.Nachname
;

        "


    ''' <summary>
    ''' Parameters: admin company ID first, then employee ID, the same order SetAdmin uses.
    ''' </summary>
    Public Shared ReadOnly DelAdmin As String =
"


SET @AdminFirmaId=?;
SET @AdminId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

DELETE FROM admin 
WHERE AdminFirmaId = @AdminFirmaId AND MitarbeiterId=@AdminId
;

        "


    Public Shared ReadOnly SetAdmin As String =
"


SET @AdminFirmaId=?;
SET @AdminId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

INSERT INTO admin SET 
    AdminFirmaId = @AdminFirmaId, 
    MitarbeiterId=@AdminId
;

        "


End Class
End Namespace
