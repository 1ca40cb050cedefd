' SQL text used by Params: one query that reads a value by computer name, section and name, and
' one statement that writes it.
Imports MySql.Data.MySqlClient

Namespace Solvodex
Friend Class ParamsSql

    ''' <summary>
    ''' The XML literal with CDATA lets the SQL span several lines, and .Value yields its raw text.
    ''' </summary>
    Public Shared GetParam As String = <a><![CDATA[

/*
SET @Computername=?;
SET @Section=?;
SET @Name=?;
*/

SELECT
    value
FROM
    param
WHERE
    computername = @Computername
AND
    section = @Section
AND
    name = @Name;

]]></a>.Value

    Public Shared SaveParam As String = <a><![CDATA[

/*
SET @Computername=?;
SET @Section=?;
SET @Name=?;
SET @Value=?;
*/

REPLACE INTO
    param
SET
    computername = @Computername,
    section = @Section,
    name = @Name,
    value = @Value,
    dateupdate = NOW()

]]></a>.Value

End Class
End Namespace
