Imports Base.Database
Imports MySql.Data.MySqlClient
Imports Xunit

Public Class DBDataTypeTests

    ' The program names the parameter types by many aliases (one per target type here); each must
    ' reach the MySqlDbType of the member it stands for, and TimeStamp and Binary must be mapped at all.
    <Theory>
    <InlineData(DBDataType.Int32, MySqlDbType.Int32)>
    <InlineData(DBDataType.String, MySqlDbType.VarChar)>
    <InlineData(DBDataType._char, MySqlDbType.VarChar)>
    <InlineData(DBDataType.SQ_DATETIME, MySqlDbType.DateTime)>
    <InlineData(DBDataType.dtzTimeStamp, MySqlDbType.Timestamp)>
    <InlineData(DBDataType.Datum, MySqlDbType.Date)>
    <InlineData(DBDataType.DateAsTime, MySqlDbType.Time)>
    <InlineData(DBDataType.ByteArray, MySqlDbType.Blob)>
    Public Sub AliasesMapToTheirMySqlType(type As DBDataType, expected As MySqlDbType)
        Using cmd As New DBCommand("SELECT ?", New DBConnection(DriverTypes.AdoNET))
            cmd.AddParameter("p", type, Nothing)
            Assert.Equal(expected, cmd.NETCom.Parameters("p").MySqlDbType)
        End Using
    End Sub

End Class
