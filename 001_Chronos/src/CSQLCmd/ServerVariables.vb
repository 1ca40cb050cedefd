' Reads one server status variable through a SHOW STATUS LIKE pattern and reads the server's
' current time.
Namespace CSQLCmd
Friend Class ServerVariables

    Public Shared ReadOnly GetValue As String = "

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SHOW STATUS LIKE ?;

        "

    Public Shared ReadOnly Now As String = "

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT Now();

        "

End Class
End Namespace
