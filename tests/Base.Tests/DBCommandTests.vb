Imports Base.Database
Imports Xunit

Public Class DBCommandTests
    ' The shape of the program's CSQLCmd texts: ODBC binds '?' into session variables in a header,
    ' the ADO.NET connector gets only what follows the header marker.
    Private Const HeaderSql As String = "
set @Wert=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

/* Kommentar */
SELECT @Wert + 1;
"

    <Fact>
    Public Sub AdoNetCommandDropsOdbcHeaderAndComments()
        Using cmd As New DBCommand(HeaderSql, New DBConnection(DriverTypes.AdoNET))
            cmd.AddParameter("Wert", DBDataType.Int, 41)
            Assert.Equal("SELECT @Wert + 1;", cmd.NETCom.CommandText.Trim())
        End Using
    End Sub

    ' Statements with '?' are left out of the ADO.NET text until the parameters are known, then
    ' each '?' becomes the next parameter's name.
    <Fact>
    Public Sub QuestionMarkStatementsReturnWithParameterNames()
        Using cmd As New DBCommand("UPDATE t SET a=? WHERE id=?;SELECT 1", New DBConnection(DriverTypes.AdoNET))
            Assert.Equal("SELECT 1;", cmd.NETCom.CommandText.Trim())
            cmd.AddParameter("A", DBDataType.Int, 1)
            cmd.AddParameter("ID", DBDataType.Int, 2)
            cmd.ReplaceUndefinedVarsWithDefinedVars()
            Assert.Equal("UPDATE t SET a=@A WHERE id=@ID;SELECT 1", cmd.NETCom.CommandText.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionStringForBothDrivers()
        TestSetup.UseTestDatabase()
        Try
            Database.Database.DriverType = DriverTypes.ODBC
            Assert.Equal("DRIVER={MySQL ODBC 3.51 Driver};SERVER=127.0.0.1;PORT=3306;DATABASE=chronos_test;USER=chronos;PASSWORD=chronos;OPTION=69224488",
                         ConnStr.ConnStr.ConnectionString(DriverTypes.ODBC))

            Database.Database.DriverType = DriverTypes.AdoNET
            Database.Database.UsePooling = False
            Dim net As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder(ConnStr.ConnStr.ConnectionString())
            Assert.Equal({"127.0.0.1", "3306", "chronos_test", "chronos", "chronos", "True", "False"},
                         {net.Server, net.Port.ToString, net.Database, net.UserID, net.Password, net.AllowUserVariables.ToString, net.Pooling.ToString})
        Finally
            Database.Database.UsePooling = True
        End Try
        Assert.Throws(Of MySqlDriverTypeException)(Function() ConnStr.ConnStr.ConnectionString(DriverTypes.NotSet))
    End Sub
End Class
