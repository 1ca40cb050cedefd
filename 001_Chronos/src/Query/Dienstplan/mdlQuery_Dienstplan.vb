' Wraps the database commands behind a company's duty roster: roster rows, one planner note per
' day, and hourly sales figures. Each method binds the company and a date range to a command from
' CSQLCmd.Dienstplan, then either fills a DataTable through ExecReaderAsync or runs
' ExecNonQueryAsync. GetSalesPerHour also turns its table into a dictionary keyed by the start of
' each hour.
Imports Base.Database
Imports Base.Database.Database
Imports Base.DBActions
Imports Base.Extensions

Namespace Query.Dienstplan

    ''' <summary>
    ''' Contains all necessary queries.
    ''' </summary>
    ''' <remarks></remarks>
    <HideModuleName()>
    Module mdlQuery_Dienstplan

        Enum enDienstplanV2_CompGroupTasks
            [USE_enDienstplanV2]
        End Enum

        Enum enGetDienstplanV2

            Tagesdatum
            MitarbeiterID
            Sollzeiten

            TaetigkeitenID
            IsAbwesend_GrundID
            IsAbwesend_GrundName

            IsTurAbw
            TurAbw_Zeiten
            TurAbw_TaetigkeitID
            TurAbw_GrundID

            DevRep_Zeiten
            DevRep_TaetigkeitID
            DevRep_GrundID

        End Enum

        Enum enGetPlannerNotes
            Datum
            Text
        End Enum

        ''' <summary>
        ''' The Obsolete attribute makes every caller get a compiler warning. Both bounds are cut to
        ''' their date, so Ende is passed as midnight at the start of its day.
        ''' </summary>
        <Obsolete("Wird nicht mehr genutzt?")>
        Public Function GetDienstplanV2(FirmaID As Integer, dBeginn As Date, dEnde As Date) As DataTable
            Dim TblCommand = NewDT.Dienstplan.GetDienstplanV2()

            Using cmd As New DBCommand(CSQLCmd.Dienstplan.GetDienstplanV2,
                             Connection)

                cmd.AddParameter("FirmaID", DBDataType.Int32, FirmaID)
                cmd.AddParameter("Beginn", DBDataType.DateTime, dBeginn.Date)
                cmd.AddParameter("Ende", DBDataType.DateTime, dEnde.Date)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Fills a table from the same NewDT.Dienstplan.GetDienstplanV2 factory as GetDienstplanV2,
        ''' so both results share one column layout. Here the query is also filtered by
        ''' MitarbeiterID, and the bounds are widened with ToStartOfDay and ToEndOfDay.
        ''' </summary>
        Public Function DienstplanV2_CompGroupTasks(FirmaID As Integer, MitarbeiterID As Integer, dBeginn As Date, dEnde As Date) As DataTable
            Dim TblCommand = NewDT.Dienstplan.GetDienstplanV2()

            Using cmd As New DBCommand(CSQLCmd.Dienstplan.DienstplanV2_CompGroupTasks,
                             Connection)

                cmd.AddParameter("FirmaID", DBDataType.Int32, FirmaID)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int32, MitarbeiterID)
                cmd.AddParameter("Beginn", DBDataType.DateTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime, dEnde.ToEndOfDay)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Stores the note text for one firm and day. Leading and trailing spaces are trimmed
        ''' first, and a Nothing Text throws before the command is built.
        ''' </summary>
        Public Function SetPlannerNote(FirmaID As Integer, Datum As Date, Text As String) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Dienstplan.SetPlannerNote,
                             Connection)

                cmd.AddParameter("FirmaID", DBDataType.Int32, FirmaID)
                ' Only the date part is bound, so any time of day on the same date addresses the
                ' same note.
                cmd.AddParameter("Date", DBDataType.DateTime, Datum.Date)
                cmd.AddParameter("Value", DBDataType.Text, Text.Trim())

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

        End Function

        ''' <summary>
        ''' Reads the planner notes of a firm between two dates, with both bounds cut to their date.
        ''' </summary>
        Public Function GetPlannerNotes(FirmaID As Integer, Beginn As Date, Ende As Date) As DataTable

            Dim TblCommand = NewDT.Dienstplan.GetPlannerNotes

            Using cmd As New DBCommand(CSQLCmd.Dienstplan.GetPlannerNotes,
                             Connection)

                cmd.AddParameter("@FirmaID", DBDataType.Int32, FirmaID)
                cmd.AddParameter("@Beginn", DBDataType.Date_, Beginn.Date)
                cmd.AddParameter("@Ende", DBDataType.Date_, Ende.Date)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Returns sales amounts per hour for a firm, keyed by the date plus the hour.
        ''' </summary>
        Public Function GetSalesPerHour(FirmaID As Integer, Beginn As Date, Ende As Date) As Dictionary(Of Date, Integer)

            Dim TblCommand = New DataTable

            With TblCommand.Columns
                .Add("Date", GetType(DateTime))
                .Add("Hour", GetType(Integer))
                .Add("Amount", GetType(Integer))
            End With

            Using cmd As New DBCommand(CSQLCmd.Dienstplan.GetSalesPerHour,
                             Connection)

                cmd.AddParameter("@FirmaID", DBDataType.Int32, FirmaID)
                cmd.AddParameter("@Beginn", DBDataType.Date_, Beginn.Date)
                cmd.AddParameter("@Ende", DBDataType.Date_, Ende.Date)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Dim _return As New Dictionary(Of Date, Integer)

            For Each dr As DataRow In TblCommand.Rows
                ' For example, a row with Date at midnight, Hour 14 and Amount 3 becomes the key
                ' for 14:00 on that day with value 3. A second row for the same date and hour
                ' makes Dictionary.Add throw an ArgumentException, which nothing here catches.
                _return.Add(CDate(dr("Date")).AddHours(DirectCast(dr("Hour"), Integer)), DirectCast(dr("Amount"), Integer))
            Next

            Return _return
        End Function

    End Module
End Namespace
