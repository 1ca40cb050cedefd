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

    ''' <summary>Sina Selbst (login selbst21 / Selbst2025) in company 1 with a pattern of 08:00-12:00 on every day since 06.01.2020, made anew.</summary>
    Sub AddSelbst(uid As Integer)
        Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0; DELETE FROM turnus WHERE MitarbeiterID=@p0; DELETE FROM mitarbeiter WHERE ID=@p0", uid)
        Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, TaetigkeitID, FunktionID, AbteilungID, EintrittsDatum, Benutzername, Passwort, PwdSalt, PwdHash) VALUES (@p0, 1, 'Selbst', 'Sina', 1, 2, 1, '2020-01-01', 'selbst21', 'x', 'c2FsejIx', TO_BASE64(UNHEX(SHA2(CONCAT('Selbst2025', FROM_BASE64('c2FsejIx')), 256))))", uid)
        AddPattern(uid, 4, "08:00", "12:00")
    End Sub

    ''' <summary>A one-week pattern for uid since 06.01.2020: hours on every day, from von to bis.</summary>
    Sub AddPattern(uid As Integer, hours As Integer, von As String, bis As String)
        Dim rota = Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2020-01-06', 1, @p1); SELECT LAST_INSERT_ID();", uid, hours * 7)
        Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT @p0, 1, seq, @p1, @p2, @p3, 1 FROM seq_1_to_7", rota, hours, von, bis)
    End Sub
End Module
