' Wraps the database commands for an employee's repeating deviations: saving the header, changing
' its state, deleting it, saving its time lines, and reading deviations back in several shapes.
' Each reader first builds an empty DataTable whose column order matches a companion enum, then
' ExecReaderAsync fills it, so callers can read a row by enum member instead of by column name.
' The two BetweenDates readers fold flat rows into RepDeviation objects, each holding
' RepDeviationLine children, and resolve jobs through Job.ByCompany. The date 1900-01-01 stands
' for "not confirmed" both when saving, where it becomes NULL, and when reading, where NULL
' becomes it again.
Imports Base.Database
Imports Base.Database.Database
Imports Base.DBActions
Imports Base.Extensions
Imports Base.ShowMessage

Namespace Query.Deviation_Rep

    ''' <summary>
    ''' Contains all necessary queries.
    ''' </summary>
    ''' <remarks></remarks>
    Module mdlQuery_Deviation_Rep

        ''' <summary>
        ''' Member order equals the column order that TblGetDeviation_Rep adds, so a member's
        ''' integer value is that column's index; add or reorder columns in both places together.
        ''' </summary>
        Public Enum enGetDeviation_Rep
            ID
            Start
            [Stop]
            SollArbeitszeit
            Beginn
            Ende
            TaetigkeitID
            Taetigkeit
            GrundID
            Grund
            Kommentar
            KommentarSichtbarkeit
            Repeat_Interval
            Status
        End Enum

        ''' <summary>
        ''' Saves a deviation header, including its confirmation dates, comment and visibility,
        ''' state, date range and repeat interval, and returns the Integer scalar the command
        ''' yields.
        ''' </summary>
        Public Function SetDeviation_Rep(ID As Integer,
                                    UID As Integer,
                                    MABestaetigt As Date,
                                    ChefBestaetigt As Date,
                                    Kommentar As String,
                                    KommentarSichtbarkeit As Enums.CommentVisibilityTypes,
                                    Sts As Chronos.Deviations.DeviationState,
                                    DateStart As Date,
                                    DateEnd As Date,
                                    RepeatIntervall As Integer) As Integer

            ' ret is handed to ExecScalarAsync and returned as is after the Using block; it starts
            ' at 0.
            Dim ret As Integer = 0

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.SetDeviation_Rep,
                                       Database.Connection)
                cmd.AddParameter("ID", DBDataType.Int32, ID)
                cmd.AddParameter("MitarbeiterID", DBDataType.Int32, UID)
                ' For example, passing New Date(1900, 1, 1) stores NULL in MABestaetigt, while any
                ' other date is stored unchanged; the same rule applies to ChefBestaetigt below.
                If MABestaetigt = New Date(1900, 1, 1) Then
                    cmd.AddParameter("MABestaetigt", DBDataType.DateTime, DBNull.Value)
                Else
                    cmd.AddParameter("MABestaetigt", DBDataType.DateTime, MABestaetigt)
                End If
                If ChefBestaetigt = New Date(1900, 1, 1) Then
                    cmd.AddParameter("ChefBestaetigt", DBDataType.DateTime, DBNull.Value)
                Else
                    cmd.AddParameter("ChefBestaetigt", DBDataType.DateTime, ChefBestaetigt)
                End If
                cmd.AddParameter("Kommentar", DBDataType.text, Kommentar)
                ' The visibility enum is sent as its integer value; Sts on the next line is given
                ' to the Int32 parameter as the enum itself.
                cmd.AddParameter("KommentarSichtbarkeit", DBDataType.Int32, CType(KommentarSichtbarkeit, Integer))
                cmd.AddParameter("Status", DBDataType.Int32, Sts)
                ' The range bounds have no sentinel check, unlike the confirmation dates, and are
                ' sent exactly as given.
                cmd.AddParameter("Date_Start", DBDataType.Date_, DateStart)
                cmd.AddParameter("Date_End", DBDataType.Date_, DateEnd)
                cmd.AddParameter("Repeat_Interval", DBDataType.Int32, RepeatIntervall)
                ' SetDeviation_Rep, SetDeviation_Rep_State and DelDeviation_Rep send the current
                ' user's LogUserId; the three line methods at the end of the module do not.
                cmd.AddParameter("LogUserId", DBDataType.Int32, CurrentUser.LogUserId)

                ' Each Exec call in this module receives the current method's name through
                ' reflection, so the name stays correct if the method is renamed.
                ExecScalarAsync(cmd, ret, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return ret
        End Function

        ''' <summary>
        ''' Changes a deviation's state; the two Boolean flags are passed on so the command can tell
        ''' whether each confirmation date is also to be updated.
        ''' </summary>
        Public Function SetDeviation_Rep_State(ID As Integer,
                                       Sts As Chronos.Deviations.DeviationState,
                                       ByVal UpdDate_MABestaetigt As Boolean,
                                       ByVal UpdDate_ChefBestaetigt As Boolean) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.SetDeviation_Rep_State,
                                       Connection)
                cmd.AddParameter("ID", DBDataType.Int32, ID)
                cmd.AddParameter("Sts", DBDataType.Int32, Sts)
                ' ToInt32 turns each Boolean flag into an integer before it is bound to an Int32
                ' parameter.
                cmd.AddParameter("UpdMABestaetigt", DBDataType.Int32, UpdDate_MABestaetigt.ToInt32)
                cmd.AddParameter("UpdChefBestaetigt", DBDataType.Int32, UpdDate_ChefBestaetigt.ToInt32)
                cmd.AddParameter("LogUserId", DBDataType.Int32, CurrentUser.LogUserId)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function

        ''' <summary>
        ''' Deletes the deviation with the given ID, passing the current user's LogUserId with it,
        ''' and returns the Boolean from ExecNonQueryAsync.
        ''' </summary>
        Public Function DelDeviation_Rep(ID As Integer) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.DelDeviation_Rep,
                                       Connection)
                cmd.AddParameter("ID", DBDataType.Int32, ID)
                cmd.AddParameter("LogUserId", DBDataType.Int32, CurrentUser.LogUserId)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function

        ''' <summary>
        ''' Builds the empty schema that GetDeviation_Rep fills; Beginn and Ende are held as strings
        ''' here, whereas the OnDate table holds them as Date.
        ''' </summary>
        Private Function TblGetDeviation_Rep() As DataTable

            Dim TblCommand As New DataTable

            With TblCommand.Columns

                .Add("ID", GetType(Integer))
                .Add("Start", GetType(Date))
                .Add("Stop", GetType(Date))
                .Add("SollArbeitszeit", GetType(Double))
                .Add("Beginn", GetType(String))
                .Add("Ende", GetType(String))
                'should be TimeSpan - not working 
                .Add("TaetigkeitID", GetType(Integer))
                .Add("Taetigkeit", GetType(String))
                .Add("GrundID", GetType(Integer))
                .Add("Grund", GetType(String))
                .Add("Kommentar", GetType(String))
                .Add("KommentarSichtbarkeit", GetType(Integer))
                .Add("Repeat_Interval", GetType(Integer))
                .Add("Status", GetType(Integer))

            End With

            Return TblCommand
        End Function

        ''' <summary>
        ''' Reads one deviation by ID into the table from TblGetDeviation_Rep; callers index its
        ''' rows with enGetDeviation_Rep.
        ''' </summary>
        Public Function GetDeviation_Rep(ID As Integer) As DataTable

            Dim TblCommand = TblGetDeviation_Rep()

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.GetDeviation_Rep,
                             Connection)

                cmd.AddParameter("@ID", DBDataType.Int32, ID)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Indexes into the table built by TblGetDeviation_Rep_OnDate; member order must stay equal
        ''' to its column order.
        ''' </summary>
        Public Enum enGetDeviation_Rep_OnDate
            MAID
            Beginn
            Ende
            TaetigkeitID
            IsBereitschaft
            IsTurnus1
            GrundID
            Status
        End Enum

        Private Function TblGetDeviation_Rep_OnDate() As DataTable

            Dim TblCommand As New DataTable

            With TblCommand.Columns

                .Add("MAID", GetType(Integer))
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                .Add("TaetigkeitID", GetType(Integer))
                .Add("IsBereitschaft", GetType(Integer))
                .Add("IsTurnus1", GetType(Integer))
                .Add("GrundID", GetType(Integer))
                .Add("Status", GetType(Integer))

            End With

            Return TblCommand
        End Function

        ''' <summary>
        ''' Reads the deviation data of one employee for a single day.
        ''' </summary>
        Public Function GetDeviation_Rep_OnDate(MAID As Integer, CurrentDate As Date) As DataTable

            Dim TblCommand = TblGetDeviation_Rep_OnDate()

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.GetDeviation_Rep_OnDate,
                             Connection)

                cmd.AddParameter("@MitarbeiterID", DBDataType.Int32, MAID)
                ' .Date drops the time, so for example a CurrentDate at 17:45 queries the same day
                ' as one at 00:00.
                cmd.AddParameter("@Datum", DBDataType.Date_, CurrentDate.Date)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Positions of the columns TblGetDeviation_Rep_List adds, in the same order.
        ''' </summary>
        Public Enum enGetDeviation_Rep_List
            ID
            Beginn
            Ende
            Zeiten
            Intervall
            Kommentar
            MABestaetigt
            ChefBestaetigt
            Status
            StatusFull
        End Enum

        ''' <summary>
        ''' Schema for the per-employee overview list; confirmation dates are Date columns, and
        ''' StatusFull sits next to the numeric Status.
        ''' </summary>
        Private Function TblGetDeviation_Rep_List() As DataTable


            'ID, Beginn, Ende, Zeiten, Intervall, Kommentar, MABestätigung, ChefBestätigung, Status, StatusFull

            Dim TblCommand As New DataTable

            With TblCommand.Columns

                .Add("ID", GetType(Integer))
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                'Achtung im command erst aufbereiten
                .Add("Zeiten", GetType(String))
                .Add("Intervall", GetType(Integer))
                .Add("Kommentar", GetType(String))
                .Add("MABestaetigt", GetType(Date))
                .Add("ChefBestaetigt", GetType(Date))
                .Add("Status", GetType(Integer))
                .Add("StatusFull", GetType(String))

            End With

            Return TblCommand
        End Function

        ''' <summary>
        ''' Lists the deviations of one employee, given as UID, in the layout of
        ''' enGetDeviation_Rep_List.
        ''' </summary>
        Public Function GetDeviation_Rep_List(UID As Integer) As DataTable

            Dim TblCommand = TblGetDeviation_Rep_List()

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.GetDeviation_Rep_List,
                             Connection)

                cmd.AddParameter("@MitarbeiterID", DBDataType.Int32, UID)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Column positions of the flat rows read by GetDeviationRepBetweenDates: each row carries
        ''' one line plus its deviation's header fields. Repeat_Intervall is index 14, which the
        ''' table names Intervall.
        ''' </summary>
        Public Enum enGetDeviationRepBetweenDates
            ID
            LineID

            Start
            [End]
            Time_Start
            Time_End

            JobID
            JobName

            IsBereitschaft
            AllIn
            IsTurnus1
            GrundID
            AbsenceIsIstZeit

            Repeat_Intervall

            Kommentar
            MABestaetigt
            ChefBestaetigt
            Status
        End Enum

        ''' <summary>
        ''' Returns one employee's deviations in a date range and state as RepDeviation objects,
        ''' each with its lines. The SQL is filtered by employee, range and state; CompanyId is used
        ''' only to load the job lookup.
        ''' </summary>
        Public Function GetDeviationRepBetweenDates(UID As Integer, CompanyId As Integer, Beginn As Date, Ende As Date, Status As Deviations.DeviationState) As List(Of Deviations.RepDeviation)

            ' The table is built inline, and its column order must match
            ' enGetDeviationRepBetweenDates because rows are read by index.
            Dim TblCommand = New DataTable

            With TblCommand.Columns
                .Add("ID", GetType(Integer))
                .Add("LineID", GetType(Integer))

                .Add("Start", GetType(Date))
                .Add("End", GetType(Date))

                .Add("Time_Start", GetType(TimeSpan))
                .Add("Time_End", GetType(TimeSpan))

                .Add("JobID", GetType(Integer))
                .Add("JobName", GetType(String))

                .Add("IsBereitschaft", GetType(Integer))
                .Add("AllIn", GetType(Integer))
                .Add("IsTurnus1", GetType(Integer))
                .Add("GrundID", GetType(Integer))
                .Add("AbsenceIsIstZeit", GetType(Integer))

                .Add("Intervall", GetType(Integer))

                .Add("Kommentar", GetType(String))
                .Add("MABestaetigt", GetType(Date))
                .Add("ChefBestaetigt", GetType(Date))
                .Add("Status", GetType(Integer))

            End With

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.GetDeviationRepBetweenDates,
                             Connection)

                cmd.AddParameter("@MitarbeiterID", DBDataType.Int32, UID)
                ' Beginn is cut to its date and Ende is passed through ToEndOfDay from its date,
                ' so both bounds are whole days whatever times the caller passes.
                cmd.AddParameter("@Beginn", DBDataType.DateTime, Beginn.Date)
                cmd.AddParameter("@Ende", DBDataType.DateTime, Ende.Date.ToEndOfDay)
                cmd.AddParameter("@Status", DBDataType.Int32, CInt(Status))

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            ' The company's jobs are loaded once, and each line's JobID is resolved through
            ' jobs.ById instead of through a query per row.
            Dim jobs = Job.ByCompany(CompanyId)
            Dim ReturnList As List(Of Deviations.RepDeviation) = New List(Of Deviations.RepDeviation)()

            ' Any exception while mapping rows is shown through ShowMessage.Exception, and the
            ' list is returned with the deviations added before the failure.
            Try

                ' With no rows the loop is skipped and an empty list is returned.
                If TblCommand.HasRows Then

                    ' RepId holds the previous row's ID, and a new RepDeviation starts only when
                    ' the ID changes. For example, rows with IDs 5, 5, 8 give two deviations, the
                    ' first with two lines. Rows of one deviation must therefore arrive next to
                    ' each other, or that ID yields several entries.
                    Dim RepId = 0
                    ' Rep Data
                    For Each Dr As DataRow In TblCommand.Rows

                        ' DirectCast needs a non-null Integer; a DBNull ID throws, and the Catch
                        ' block ends the mapping.
                        Dim Id = DirectCast(Dr.Item(enGetDeviationRepBetweenDates.ID), Integer)

                        If Not RepId = Id Then

                            ' Every deviation built here gets the UID parameter as its owner,
                            ' whereas the company variant reads MitarbeiterID from each row. Each
                            ' row, including the one that opened a deviation, then adds a line to
                            ' ReturnList.Last; AbsenceIsIstZeit becomes True only for the value 1.
                            RepId = Id

                            ' A NULL MABestaetigt or ChefBestaetigt becomes 1900-01-01, the same
                            ' "not confirmed" value SetDeviation_Rep turns into NULL.
                            ReturnList.Add(New Deviations.RepDeviation(Id,
                                                                       UID,
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.Start), Date),
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.[End]), Date),
                                                         If(IsDBNull(Dr.Item(enGetDeviationRepBetweenDates.MABestaetigt)), New Date(1900, 1, 1), DirectCast(Dr.Item(enGetDeviationRepBetweenDates.MABestaetigt), Date)),
                                                         If(IsDBNull(Dr.Item(enGetDeviationRepBetweenDates.ChefBestaetigt)), New Date(1900, 1, 1), DirectCast(Dr.Item(enGetDeviationRepBetweenDates.ChefBestaetigt), Date)),
                                                         Dr.Item(enGetDeviationRepBetweenDates.Kommentar).ToString,
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.Status), Deviations.DeviationState),
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.Repeat_Intervall), Integer)))

                        End If

                        'Line
                        ReturnList.Last.Lines.Add(New Deviations.RepDeviationLine(DirectCast(Dr.Item(enGetDeviationRepBetweenDates.LineID), Integer),
                                                         CType(Dr.Item(enGetDeviationRepBetweenDates.Time_Start), TimeSpan),
                                                         CType(Dr.Item(enGetDeviationRepBetweenDates.Time_End), TimeSpan),
                                                         jobs.ById(DirectCast(Dr.Item(enGetDeviationRepBetweenDates.JobID), Integer)),
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.GrundID), Enums.GrundID),
                                                         DirectCast(Dr.Item(enGetDeviationRepBetweenDates.AbsenceIsIstZeit), Integer) = 1))
                    Next

                End If

            Catch ex As Exception
                ' The message names GetDeviation_Rep_BetweenDates as the source.
                ShowMessage.Exception(ex, "Fehler beim Befüllen des Rückgabewertes von GetDeviation_Rep_BetweenDates.")
            End Try

            Return ReturnList
        End Function

        ''' <summary>
        ''' Same layout as enGetDeviationRepBetweenDates, but with MitarbeiterID inserted at index
        ''' 1, which shifts every later index by one.
        ''' </summary>
        Public Enum enGetDeviation_Rep_BetweenDatesCompany
            ID
            MitarbeiterID
            LineID

            Start
            [End]
            Time_Start
            Time_End

            JobID
            JobName

            IsBereitschaft
            AllIn
            IsTurnus1
            GrundID
            AbsenceIsIstZeit

            Repeat_Intervall

            Kommentar
            MABestaetigt
            ChefBestaetigt
            Status
        End Enum

        ''' <summary>
        ''' Returns the deviations of all employees of a company in a date range as RepDeviation
        ''' objects; Status defaults to 0 when omitted.
        ''' </summary>
        Public Function GetDeviation_Rep_BetweenDatesCompany(CompanyId As Integer, Beginn As Date, Ende As Date, Optional Status As Deviations.DeviationState = 0) As List(Of Deviations.RepDeviation)
            Dim TblCommand As DataTable = New DataTable()

            With TblCommand.Columns
                .Add("ID", GetType(Integer))
                .Add("MitarbeiterID", GetType(Integer))
                .Add("LineID", GetType(Integer))

                .Add("Start", GetType(Date))
                .Add("End", GetType(Date))

                .Add("Time_Start", GetType(TimeSpan))
                .Add("Time_End", GetType(TimeSpan))

                .Add("JobID", GetType(Integer))
                .Add("JobName", GetType(String))

                .Add("IsBereitschaft", GetType(Integer))
                .Add("AllIn", GetType(Integer))
                .Add("IsTurnus1", GetType(Integer))
                .Add("GrundID", GetType(Integer))
                .Add("AbsenceIsIstZeit", GetType(Integer))

                .Add("Intervall", GetType(Integer))

                .Add("Kommentar", GetType(String))
                .Add("MABestaetigt", GetType(Date))
                .Add("ChefBestaetigt", GetType(Date))
                .Add("Status", GetType(Integer))
            End With

            ' Here CompanyId is bound to the SQL; the range bounds are cut and widened to whole
            ' days as in the per-employee variant.
            Using cmd As DBCommand = New DBCommand(CSQLCmd.Deviation_Rep.GetDeviation_Rep_BetweenDatesCompany, Database.Connection)
                cmd.AddParameter("@CompanyId", DBDataType.Int32, CompanyId)
                cmd.AddParameter("@Beginn", DBDataType.DateTime, Beginn.Date)
                cmd.AddParameter("@Ende", DBDataType.DateTime, Ende.Date.ToEndOfDay)
                cmd.AddParameter("@Status", DBDataType.Int32, CInt(Status))
                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Dim jobs = Job.ByCompany(CompanyId)
            Dim ReturnList As List(Of Deviations.RepDeviation) = New List(Of Deviations.RepDeviation)()
            ' RepId is declared outside the Try so the Catch message can report the ID of the row
            ' being mapped; it is still 0 if the failure comes before the first row.
            Dim RepId As Integer = 0

            Try

                If TblCommand.HasRows Then
                    ' _RepId is the previous row's ID and RepId the current one; the grouping
                    ' works as in GetDeviationRepBetweenDates, so rows of one deviation must be
                    ' adjacent.
                    Dim _RepId = 0
                    ' Rep Data
                    For Each Dr As DataRow In TblCommand.Rows
                        RepId = DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.ID), Integer)

                        If Not _RepId = RepId Then
                            _RepId = RepId
                            ' A NULL MABestaetigt or ChefBestaetigt becomes 1900-01-01, the same
                            ' "not confirmed" value SetDeviation_Rep turns into NULL.
                            ReturnList.Add(New Deviations.RepDeviation(RepId, DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.MitarbeiterID), Integer), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Start), Date), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.[End]), Date), If(IsDBNull(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.MABestaetigt)), New Date(1900, 1, 1), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.MABestaetigt), Date)), If(IsDBNull(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.ChefBestaetigt)), New Date(1900, 1, 1), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.ChefBestaetigt), Date)), Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Kommentar).ToString(), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Status), Deviations.DeviationState), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Repeat_Intervall), Integer)))
                        End If

                        'Line
                        ReturnList.Last().Lines.Add(New Deviations.RepDeviationLine(DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.LineID), Integer), CType(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Time_Start), TimeSpan), CType(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.Time_End), TimeSpan), jobs.ById(DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.JobID), Integer)), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.GrundID), Enums.GrundID), DirectCast(Dr.Item(enGetDeviation_Rep_BetweenDatesCompany.AbsenceIsIstZeit), Integer) = 1))
                    Next
                End If
            Catch ex As Exception
                ' For example, a failing row of deviation 42 produces the message ending "(RepId:
                ' 42)".
                ShowMessage.Exception(ex, $"Fehler beim Befüllen des Rückgabewertes von GetDeviation_Rep_BetweenDates. (RepId: {RepId})")
            End Try

            Return ReturnList
        End Function

        ''' <summary>
        ''' Column positions for TblGetDeviation_Rep_CompList; unlike the per-employee list,
        ''' Intervall comes before Zeiten here.
        ''' </summary>
        Public Enum enGetDeviation_Rep_CompList
            ID
            MAID
            MAName
            Funktion
            Beginn
            Ende
            Intervall
            Zeiten
            Kommentar
            MABestaetigt
            ChefBestaetigt
            Status
            StatusFull
        End Enum

        ''' <summary>
        ''' Schema for the company-wide overview list, which adds employee ID, name and function
        ''' before the date range.
        ''' </summary>
        Private Function TblGetDeviation_Rep_CompList() As DataTable

            Dim TblCommand As New DataTable

            With TblCommand.Columns

                .Add("ID", GetType(Integer))

                .Add("MAID", GetType(Integer))
                .Add("MAName", GetType(String))
                .Add("Funktion", GetType(String))

                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                'Achtung im command erst aufbereiten
                .Add("Intervall", GetType(Integer))
                .Add("Zeiten", GetType(String))

                .Add("Kommentar", GetType(String))
                .Add("MABestaetigt", GetType(Date))
                .Add("ChefBestaetigt", GetType(Date))

                .Add("Status", GetType(Integer))
                .Add("StatusFull", GetType(String))

            End With

            Return TblCommand
        End Function

        ''' <summary>
        ''' Lists the deviations of every employee of one firm in the layout of
        ''' enGetDeviation_Rep_CompList.
        ''' </summary>
        Public Function GetDeviation_Rep_CompList(FirmaID As Integer) As DataTable
            Dim TblCommand = TblGetDeviation_Rep_CompList()

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.GetDeviation_Rep_CompList,
                             Connection)

                cmd.AddParameter("@FirmaID", DBDataType.Int32, FirmaID)

                ExecReaderAsync(cmd, TblCommand, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return TblCommand
        End Function

        ''' <summary>
        ''' Saves one time line of the deviation given by Sz_Deviation_RepID; although Time_Start
        ''' and Time_End are Date values, only their time of day is stored.
        ''' </summary>
        Public Function SetDeviation_Rep_Line(ID As Integer,
                                         Sz_Deviation_RepID As Integer,
                                         Time_Start As Date,
                                         Time_End As Date,
                                         TaetigkeitID As Integer,
                                         GrundID As Integer) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.SetDeviation_Rep_Line, Database.Connection)

                cmd.AddParameter("ID", DBDataType.Int32, ID)
                cmd.AddParameter("Sz_Deviation_RepID", DBDataType.Int32, Sz_Deviation_RepID)
                ' For example, a Time_Start at 07:30 on any day binds 07:30:00, and its date part
                ' is dropped.
                cmd.AddParameter("Time_Start", DBDataType.Time, Time_Start.TimeOfDay)
                cmd.AddParameter("Time_End", DBDataType.Time, Time_End.TimeOfDay)
                cmd.AddParameter("TaetigkeitID", DBDataType.Int32, TaetigkeitID)
                cmd.AddParameter("GrundID", DBDataType.Int32, GrundID)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function
        ''' <summary>
        ''' Takes the deviation's ID and binds it as Sz_Deviation_RepID, the same key that
        ''' SetDeviation_Rep_Line uses to attach its lines.
        ''' </summary>
        Public Function SetDeviation_Rep_LinesEditState(ID As Integer) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.SetDeviation_Rep_LinesEditState, Database.Connection)

                cmd.AddParameter("Sz_Deviation_RepID", DBDataType.Int32, ID)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function
        ''' <summary>
        ''' Uses the same Sz_Deviation_RepID key as SetDeviation_Rep_LinesEditState to address the
        ''' lines of one deviation.
        ''' </summary>
        Public Function DelDeviation_Rep_LinesInEditState(ID As Integer) As Boolean

            Using cmd As New DBCommand(CSQLCmd.Deviation_Rep.DelDeviation_Rep_LinesInEditState, Database.Connection)

                cmd.AddParameter("Sz_Deviation_RepID", DBDataType.Int32, ID)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function

    End Module

End Namespace
