Imports Base.Database
Imports Base.Database.Database
Imports Base.DBActions

Namespace Query.DienstplanV3

    ''' <summary>
    ''' Sollzeiten (Turnus), Abwesenheiten und Abweichungen einer Firma oder eines Mitarbeiters für
    ''' einen Zeitraum, wie sie TimePlanner.Data liest. Die Spalten der Tabellen entsprechen der
    ''' Reihenfolge der Abfragen in CSQLCmd.DienstplanV3.
    ''' </summary>
    <HideModuleName()>
    Module mdlQuery_DienstplanV3

        ''' <summary>Status geplanter Abwesenheiten (Erstellt) kommen nur mit ShowPlannedAbsences dazu.</summary>
        Private Const AbsenceStates As String = "2,10,99"
        ''' <summary>
        ''' GetAbsence passes one of these two lists to CSQLCmd.DienstplanV3.GetAbsence, which uses
        ''' it to build the command text; this list adds state 1 to the other.
        ''' </summary>
        Private Const AbsenceStatesPlanned As String = "1,2,10,99"

#Region "Firma"
        ''' <summary>
        ''' The company-level reads bind the id as FirmaID. Each call builds a fresh empty table
        ''' with NewTurnus, NewAbsence and so on, so the calls never share a table.
        ''' </summary>
        Public Function GetTurnus(CompanyId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetTurnus, "FirmaID", CompanyId, StartDate, EndDate, NewTurnus, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        ''' <summary>
        ''' Only this read takes ShowPlannedAbsences, and the flag only selects which state list
        ''' goes into the command text.
        ''' </summary>
        Public Function GetAbsence(CompanyId As Integer, StartDate As Date, EndDate As Date, ShowPlannedAbsences As Boolean) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetAbsence(If(ShowPlannedAbsences, AbsenceStatesPlanned, AbsenceStates)), "FirmaID", CompanyId, StartDate, EndDate, NewAbsence, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        Public Function GetDevOnce(CompanyId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetDevOnce, "FirmaID", CompanyId, StartDate, EndDate, NewDevOnce, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        Public Function GetDevRep(CompanyId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetDevRep, "FirmaID", CompanyId, StartDate, EndDate, NewDevRep, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function
#End Region

#Region "Mitarbeiter"
        ''' <summary>
        ''' The employee-level reads use the same table layouts as the company reads, but bind the
        ''' id as UID.
        ''' </summary>
        Public Function GetTurnusByUID(UserId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetTurnusByUID, "UID", UserId, StartDate, EndDate, NewTurnus, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        ''' <summary>
        ''' This read has no ShowPlannedAbsences flag, so its state filter lies wholly in
        ''' CSQLCmd.DienstplanV3.GetAbsenceByUID.
        ''' </summary>
        Public Function GetAbsenceByUID(UserId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetAbsenceByUID, "UID", UserId, StartDate, EndDate, NewAbsence, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        Public Function GetDevOnceByUID(UserId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetDevOnceByUID, "UID", UserId, StartDate, EndDate, NewDevOnce, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function

        Public Function GetDevRepByUID(UserId As Integer, StartDate As Date, EndDate As Date) As DataTable
            Return Read(CSQLCmd.DienstplanV3.GetDevRepByUID, "UID", UserId, StartDate, EndDate, NewDevRep, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Function
#End Region

        ''' <summary>Alle Abfragen nehmen Id, Beginn und Ende; Beginn und Ende als ganze Tage.</summary>
        Private Function Read(Sql As String, IdName As String, Id As Integer, StartDate As Date, EndDate As Date, dt As DataTable, MethodName As String) As DataTable
            ' This is the one helper behind all eight reads. The table passed in is the table
            ' returned, after ExecReaderAsync has been given it to fill.
            Using cmd As New DBCommand(Sql, Connection)
                cmd.AddParameter(IdName, DBDataType.Int, Id)
                ' .Date drops the time: 03.05. 14:30 is bound as 03.05. 00:00 for both Beginn and
                ' Ende. The SQL comparison decides whether rows later on the end day are included.
                cmd.AddParameter("Beginn", DBDataType.DateTime, StartDate.Date)
                cmd.AddParameter("Ende", DBDataType.DateTime, EndDate.Date)
                ExecReaderAsync(cmd, dt, MethodName)
            End Using
            Return dt
        End Function

#Region "Tabellen"
        Private Function NewTable(ParamArray Columns() As Object) As DataTable
            Dim dt As New DataTable
            ' The arguments are read in pairs, a name at i and a Type at i+1. The list must have
            ' an even length, or Columns(i+1) runs past the end.
            For i As Integer = 0 To Columns.Length - 1 Step 2
                dt.Columns.Add(CStr(Columns(i)), DirectCast(Columns(i + 1), Type))
            Next
            Return dt
        End Function

        Private Function NewTurnus() As DataTable
            ' The Turnus layout has eight columns. Beginn, Ende, Day2412 and Day3112 are TimeSpans
            ' (time of day), while Tagesdatum holds the date.
            Return NewTable("MitarbeiterID", GetType(Integer), "Tagesdatum", GetType(Date), "Beginn", GetType(TimeSpan), "Ende", GetType(TimeSpan),
                            "TaetigkeitID", GetType(Integer), "Feiertag", GetType(String), "Day2412", GetType(TimeSpan), "Day3112", GetType(TimeSpan))
        End Function

        Private Function NewAbsence() As DataTable
            ' Absences have full Date values for Beginn and Ende, plus the Status column that the
            ' state lists filter on.
            Return NewTable("ID", GetType(Integer), "MitarbeiterID", GetType(Integer), "Beginn", GetType(Date), "Ende", GetType(Date), "GrundID", GetType(Integer),
                            "Kommentar", GetType(String), "KommentarSichtbarkeit", GetType(Integer), "Status", GetType(Integer))
        End Function

        Private Function NewDevOnce() As DataTable
            ' One-off deviations have no ID column, unlike absences and repeating deviations.
            Return NewTable("MitarbeiterID", GetType(Integer), "Beginn", GetType(Date), "Ende", GetType(Date), "TaetigkeitID", GetType(Integer), "GrundID", GetType(Integer),
                            "Kommentar", GetType(String), "KommentarSichtbarkeit", GetType(Integer))
        End Function

        Private Function NewDevRep() As DataTable
            ' Repeating deviations have a date range (Date_Start, Date_End), a Repeat_Interval,
            ' and daily times as TimeSpans.
            Return NewTable("ID", GetType(Integer), "MitarbeiterID", GetType(Integer), "Date_Start", GetType(Date), "Date_End", GetType(Date), "Repeat_Interval", GetType(Integer),
                            "Time_Start", GetType(TimeSpan), "Time_End", GetType(TimeSpan), "TaetigkeitID", GetType(Integer), "GrundID", GetType(Integer),
                            "Kommentar", GetType(String), "KommentarSichtbarkeit", GetType(Integer))
        End Function
#End Region

    End Module

End Namespace
