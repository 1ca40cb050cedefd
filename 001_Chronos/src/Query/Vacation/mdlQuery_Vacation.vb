Imports Base.Database
Imports Base.Database.Database
Imports Base.DBActions

Namespace Query.Vacation

    ''' <summary>
    ''' Abfragen der Urlaubsberechnung (Vacation.VacUserInfo / Vacation.Vacation). Die Spalten der
    ''' Tabellen entsprechen der Reihenfolge der Abfragen in CSQLCmd.Vacation, da die Aufrufer nach
    ''' Position lesen.
    ''' </summary>
    <HideModuleName()>
    Module mdlQuery_Vacation

        ''' <summary>Stammdaten des Mitarbeiters für die Urlaubsberechnung und Beginn/Wochenstunden seines ersten Turnus.</summary>
        Public Function GetVacUserInfo(UserId As Integer) As DataTable
            ' The table has 17 columns. The flag columns (URL_Is…) are typed Integer, not Boolean,
            ' so a reader gets the stored number.
            Dim dt As New DataTable
            With dt.Columns
                .Add("ID", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("FirmaID", GetType(Integer))
                .Add("EintrittsDatum", GetType(Date))
                .Add("AustrittsDatum", GetType(Date))
                .Add("URL_IsAutoCalc", GetType(Integer))
                .Add("URL_IsSechsteWoche", GetType(Integer))
                .Add("URL_SechsteWoche", GetType(Date))
                .Add("URL_IsSiebteWoche", GetType(Integer))
                .Add("URL_SiebteWoche", GetType(Date))
                .Add("URL_SiebteWocheEnde", GetType(Date))
                .Add("URL_IsNeuerAnspruch", GetType(Integer))
                .Add("URL_NeuerAnspruch", GetType(Date))
                .Add("URL_MonateAliquot", GetType(Integer))
                .Add("FirstT_Beginn", GetType(Date))
                .Add("FirstT_WS", GetType(Decimal))
            End With
            ' The command binds only MitarbeiterID. The table built above is handed to
            ' ExecReaderAsync and returned as the same instance.
            Using cmd As New DBCommand(CSQLCmd.Vacation.GetVacUserInfo, Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int, UserId)
                ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
            Return dt
        End Function

        ''' <summary>Alle Turnusse des Mitarbeiters (Beginn, Ende, Wochenstunden) nach Beginn.</summary>
        Public Function GetVacTurnusList(UserId As Integer, StartDate As Date) As DataTable
            Dim dt As New DataTable
            With dt.Columns
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                .Add("Wochenstunden", GetType(Decimal))
            End With
            ' This list and the maternity list share ReadByStartDate, which binds MitarbeiterID
            ' and StartDate.
            Return ReadByStartDate(CSQLCmd.Vacation.GetVacTurnusList, UserId, StartDate, dt, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        ''' <summary>Karenzen (GrundID 12), die am oder nach StartDate enden.</summary>
        Public Function GetVacMaternityLeaveList(UserId As Integer, StartDate As Date) As DataTable
            Dim dt As New DataTable
            With dt.Columns
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
            End With
            ' This table has only the two date columns, Beginn and Ende, in query order.
            Return ReadByStartDate(CSQLCmd.Vacation.GetVacMaternityLeaveList, UserId, StartDate, dt, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        Private Function ReadByStartDate(Sql As String, UserId As Integer, StartDate As Date, dt As DataTable, MethodName As String) As DataTable
            Using cmd As New DBCommand(Sql, Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int, UserId)
                ' StartDate is bound as a Date with its time removed. GetVacAccountRows instead
                ' binds its end bound as a DateTime at the last second of the day.
                cmd.AddParameter("StartDate", DBDataType.Date, StartDate.Date)
                ExecReaderAsync(cmd, dt, MethodName)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Buchungen des Urlaubskontos (RowType 1) und Urlaubskonsumation (RowType 2) bis
        ''' einschließlich EndDate, nach Datum.
        ''' </summary>
        Public Function GetVacAccountRows(UserId As Integer, EndDate As Date) As DataTable
            Dim dt As New DataTable
            With dt.Columns
                .Add("RowType", GetType(Integer))
                .Add("Tagesdatum", GetType(Date))
                .Add("Wert", GetType(Decimal))
                .Add("AbwKommentarID", GetType(Integer))
                .Add("ManKommentar", GetType(String))
            End With
            Using cmd As New DBCommand(CSQLCmd.Vacation.GetVacAccountRows, Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int, UserId)
                ' This gives the last second of the end day. For example, 31.12. 10:00 becomes
                ' 31.12. 00:00, then 01.01. 00:00, then 31.12. 23:59:59, so a <= comparison covers
                ' rows at any time on 31.12.
                cmd.AddParameter("EndDate", DBDataType.DateTime, EndDate.Date.AddDays(1).AddSeconds(-1))
                ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
            Return dt
        End Function

        ''' <summary>Geplanter Urlaubsverbrauch (negativ) zwischen StartDate und EndDate.</summary>
        Public Function GetVacFutureConsumption(UserId As Integer, StartDate As Date, EndDate As Date) As Decimal
            ' The result is 0 unless ExecScalarAsync writes a value into ret.
            Dim ret As Decimal = 0
            Using cmd As New DBCommand(CSQLCmd.Vacation.GetVacFutureConsumption, Connection)
                ' These parameter names (UID, BeginnC, EndeC) differ from the other queries and
                ' must match the names used in CSQLCmd.Vacation.GetVacFutureConsumption.
                cmd.AddParameter("UID", DBDataType.Int, UserId)
                cmd.AddParameter("BeginnC", DBDataType.Date, StartDate.Date)
                cmd.AddParameter("EndeC", DBDataType.Date, EndDate.Date)
                ExecScalarAsync(cmd, ret, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
            Return ret
        End Function

        Public Function GetIsVacAutoCalc(UserId As Integer) As Boolean
            ' The result is False unless ExecScalarAsync writes a value into ret.
            Dim ret As Boolean = False
            Using cmd As New DBCommand(CSQLCmd.Vacation.GetIsVacAutoCalc, Connection)
                cmd.AddParameter("UID", DBDataType.Int, UserId)
                ExecScalarAsync(cmd, ret, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
            Return ret
        End Function

        ''' <summary>Setzt das Datum der letzten automatischen Urlaubsberechnung auf gestern zurück.</summary>
        Public Function ResetRecalcDate(UserId As Integer) As Boolean
            Using cmd As New DBCommand(CSQLCmd.Vacation.ResetRecalcDate, Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int, UserId)
                ' The Return value comes straight from ExecNonQueryAsync. The Using block still
                ' disposes the command when Return leaves it.
                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function

    End Module

End Namespace
