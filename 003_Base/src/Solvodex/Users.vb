' Loads every row of the UsersSql query into User objects, using either the configured connection
' string or one the caller passes in.
Imports MySql.Data.MySqlClient
Imports Base.Database45

Namespace Solvodex
Public Class Users

    Public Shared Async Function GetAllUsers() As Task(Of List(Of User))
        Return Await GetAllUsers(ConnectionString.ConnectionString.ToString)
    End Function

    Public Shared Async Function GetAllUsers(connStr As String) As Task(Of List(Of User))
        Dim lsUser As New List(Of User)
        ' Opening the reader runs the query synchronously; only fetching the rows uses ReadAsync.
        ' The Using block disposes the reader after the last row.
        Using rData As MySqlDataReader = MySqlHelper.ExecuteReader(connStr, UsersSql.GetAllUsers)
            While Await rData.ReadAsync
                lsUser.Add(New User With {
                           .Id = rData.GetInt32("Userid"),
                           .Nachname = rData.GetString("Nachname"),
                           .Vorname = rData.GetString("Vorname"),
                           .CompanyNr = rData.GetInt32("CompanyNr"),
                           .Nick = rData.GetString("Nick")
                           })
            End While

        End Using
        Return lsUser
    End Function

End Class
End Namespace
