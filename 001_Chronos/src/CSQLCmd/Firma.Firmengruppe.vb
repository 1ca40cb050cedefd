' Returns every company group with address and phone, sorted by name, and takes no parameters.
Namespace CSQLCmd
Partial Friend Class Firma

    Public Shared ReadOnly GetFirmengruppeList As String =
"

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT  
    ID,
    Name,
    Adresse1,
    Adresse2,
    PLZ,
    Ort,
    Telefon
FROM firmengruppe
ORDER BY Name;

        "


End Class
End Namespace
