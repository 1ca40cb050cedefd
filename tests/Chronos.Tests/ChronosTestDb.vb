Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>Tests that share Base's connection settings and the rows they write run one at a time.</summary>
<CollectionDefinition("chronos_test", DisableParallelization:=True)>
Public Class ChronosTestDbCollection
End Class

''' <summary>The local test database chronos_test (user chronos) on the ADO.NET driver.</summary>
Friend Module ChronosTestDb
    Sub Use()
        Base.Database.ConnStr.ConnStr.Host = "127.0.0.1"
        Base.Database.ConnStr.ConnStr.Port = 3306
        Base.Database.ConnStr.ConnStr.DB = "chronos_test"
        Base.Database.ConnStr.ConnStr.User = "chronos"
        Base.Database.ConnStr.ConnStr.Pwd = "chronos"
        Base.Database.Database.DriverType = Base.DriverTypes.AdoNET
        Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()
    End Sub

    ''' <summary>Runs test SQL; @p0, @p1 … take the values.</summary>
    Function Exec(sql As String, ParamArray values() As Object) As Object
        Dim ps = values.Select(Function(v, i) New MySqlParameter("@p" & i, v)).ToArray()
        Return MySqlHelper.ExecuteScalar(Base.Database.ConnStr.ConnStr.ConnectionString(Base.DriverTypes.AdoNET), sql, ps)
    End Function
End Module
