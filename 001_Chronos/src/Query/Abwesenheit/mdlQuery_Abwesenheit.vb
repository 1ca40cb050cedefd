' Wraps the commands in Chronos.CSQLCmd.Abwesenheit in typed functions that all share
' Database.Connection. Each function builds a DBCommand, binds its arguments as named parameters,
' and runs it through ExecReaderAsync, ExecScalarAsync or ExecNonQueryAsync, passing its own name
' obtained by reflection. Reader functions pass in a DataTable from the matching NewDT.Abwesenheit
' factory and return it. Scalar and non-query functions return a local that starts at its type's
' default, so 0 or False comes back if the call leaves it unset. Status changes and deletions
' stamp rows with ids read from CurrentUser at call time.
Option Explicit On

Imports Base.Extensions.DateTimeExtensions
Imports Base.Extensions
Imports Base.Database
Imports Chronos.Absences
Imports Base.DBActions

Namespace Query.Abwesenheit

#Region "ENUM"

    ''' <summary>
    ''' Holds only the enums. The Partial blocks further down add the query and command functions to
    ''' this same module.
    ''' </summary>
    Module mdlQuery_Abwesenheit

        ''' <summary>
        ''' Has no explicit values, so its four members count up from 0: Konto_URL is 0 and
        ''' Planned_ZA is 3.
        ''' </summary>
        Public Enum enGetAbwesenheitsblockByMA
            Konto_URL
            Konto_ZA
            Planned_URL
            Planned_ZA
        End Enum

        ''' <summary>
        ''' Members count up from 0 in declaration order, so sz_Beginn is 8 and sz_MABestaetigt is
        ''' 14. Inserting or reordering a member shifts every later value.
        ''' </summary>
        Public Enum enGetVacationBetweenDatesCompanyGroup
            fg_ID
            fg_Name
            f_ID
            f_Name
            m_ID
            Nachname
            Vorname
            m_Farbe
            sz_Beginn
            sz_Ende
            sz_GrundID
            sz_Status
            ig_Name
            ig_Zeichen
            sz_MABestaetigt
        End Enum

        ''' <summary>
        ''' Shares its first eleven members, ID (0) through StatusFull (10), with
        ''' enGetAbwesenheitenListByMA_BetweenDates. It adds Urlaubskonto (11) and Gleitzeitkonto
        ''' (12), which the between-dates enum lacks.
        ''' </summary>
        Public Enum enGetAbwesenheitenListByMA
            ID
            Beginn
            Ende
            Kommentar
            SumSoll
            MABestaetigt
            ChefBestaetigt
            GrundID
            GrundName
            Status
            StatusFull
            Urlaubskonto
            Gleitzeitkonto
        End Enum

        Public Enum enGetAbwesenheitenListByMA_BetweenDates
            ID
            Beginn
            Ende
            Kommentar
            SumSoll
            MABestaetigt
            ChefBestaetigt
            GrundID
            GrundName
            Status
            StatusFull
        End Enum

        ''' <summary>
        ''' Differs from enGetAbwesenheitenList_ChefBuchen only by Funktion at 6, so every later
        ''' member here is one higher. For example, sz_ID is 7 here but 6 there, and ig_Zeichen is
        ''' 17 versus 16, so values of the two enums cannot be swapped.
        ''' </summary>
        Public Enum enGetAbwesenheitenList
            fg_ID
            fg_Name
            f_ID
            f_Name
            m_ID
            m_Name
            Funktion
            sz_ID
            sz_Beginn
            sz_Ende
            sz_MABestaetigt
            sz_ChefBestaetigt
            sz_GrundID
            sz_Grund
            sz_Kommentar
            st_Status
            StatusFull_Empty
            ig_Zeichen
        End Enum

        Public Enum enGetAbwesenheitenList_ChefBuchen
            fg_ID
            fg_Name
            f_ID
            f_Name
            m_ID
            m_Name
            sz_ID
            sz_Beginn
            sz_Ende
            sz_MABestaetigt
            sz_ChefBestaetigt
            sz_GrundID
            sz_Grund
            sz_Kommentar
            st_Status
            StatusFull_Empty
            ig_Zeichen
        End Enum

        ''' <summary>
        ''' Six members, ID (0) through Wert (5), named like the GetAbwKonto query and its NewDT
        ''' table.
        ''' </summary>
        Public Enum enGetAbwKonto
            ID
            Tagesdatum
            KommentarID
            Kommentar
            ManKommentar
            Wert
        End Enum

    End Module

#End Region

#Region "SELECT"

    Partial Module mdlQuery_Abwesenheit

#Region "GET DataTable"

        ''' <summary>
        ''' Stichtag is bound as a plain date with its time part cut off, so any time on the same
        ''' day gives the same result for a MitarbeiterID.
        ''' </summary>
        Public Function GetAbwesenheitsblockByMA(MitarbeiterID As Integer, [Stichtag] As Date) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwesenheitsblockByMA

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitsblockByMA, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, MitarbeiterID)
                cmd.AddParameter("Stichtag", DBDataType.Datum, [Stichtag].Date)

                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Unlike the other range queries, Beginn and Ende are sent as NVarChar text, not DateTime.
        ''' The start date becomes 'yyyy-MM-dd 00:00:00' and the end date 'yyyy-MM-dd 23:59:59'. A
        ''' start at 14:30 on one day and an end at 08:00 four days later therefore cover all five
        ''' days in full.
        ''' </summary>
        Public Function GetVacationBetweenDatesCompanyGroup(f_ID As Integer, dStart As Date, dEnde As Date) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetVacationBetweenDatesCompanyGroup

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetVacationBetweenDatesCompanyGroup, Database.Connection)

                cmd.AddParameter("f_ID", DBDataType.M_ID, f_ID)
                cmd.AddParameter("Beginn", DBDataType.NVarChar, dStart.Date.ToString("yyyy-MM-dd") & " 00:00:00")
                cmd.AddParameter("Ende", DBDataType.NVarChar, dEnde.Date.ToString("yyyy-MM-dd") & " 23:59:59")

                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Takes only a MitarbeiterID with no date bound. GetAbwesenheitenListByMA_BetweenDates is
        ''' the range-limited counterpart, and its enum has two fewer members.
        ''' </summary>
        Public Function GetAbwesenheitenListByMA(ByVal intUserID As Integer) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwesenheitenListByMA

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitenListByMA, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intUserID)
                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Overload that passes 0 as ExcludeAbwID.
        ''' </summary>
        Public Function GetAbwesenheitExists_BetweenDates(ByVal intUserID As Integer, ByVal Beginn As DateTime, ByVal Ende As DateTime) As Boolean
            Return GetAbwesenheitExists_BetweenDates(intUserID, Beginn, Ende, 0)
        End Function

        ''' <summary>
        ''' Beginn and Ende are widened with ToStartOfDay and ToEndOfDay before binding.
        ''' ExcludeAbwID is bound as an extra id alongside the range, and the scalar result is read
        ''' straight into a Boolean.
        ''' </summary>
        Public Function GetAbwesenheitExists_BetweenDates(ByVal intUserID As Integer, ByVal Beginn As DateTime, ByVal Ende As DateTime, ExcludeAbwID As Integer) As Boolean

            Dim bRet As Boolean

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitExists_BetweenDates, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intUserID)
                cmd.AddParameter("Beginn", DBDataType.DateTime, Beginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime, Ende.ToEndOfDay)
                cmd.AddParameter("ExcludeAbwID", DBDataType.M_ID, ExcludeAbwID)
                Call ExecScalarAsync(cmd, bRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return bRet

        End Function

        ''' <summary>
        ''' Same parameters as GetAbwesenheitExists_BetweenDates minus ExcludeAbwID, but it reads
        ''' rows into the NewDT table instead of a scalar.
        ''' </summary>
        Public Function GetAbwesenheitenListByMA_BetweenDates(ByVal intUserID As Integer, ByVal Beginn As DateTime, ByVal Ende As DateTime) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwesenheitenListByMA_BetweenDates

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitenListByMA_BetweenDates, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intUserID)
                cmd.AddParameter("Beginn", DBDataType.DateTime, Beginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime, Ende.ToEndOfDay)
                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' intStatus is an AbsenceState bound with the M_ID type, so its underlying integer value
        ''' goes to the command together with FirmaID.
        ''' </summary>
        Public Function GetAbwesenheitenList(ByVal intFirmaID As Integer, ByVal intStatus As AbsenceState) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwesenheitenList

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitenList, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.M_ID, intFirmaID)
                cmd.AddParameter("Status", DBDataType.M_ID, intStatus)
                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Counterpart of GetAbwesenheitenList that takes only FirmaID and has no Status parameter.
        ''' </summary>
        Public Function GetAbwesenheitenList_ChefBuchen(ByVal intFirmaID As Integer) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwesenheitenList_ChefBuchen

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwesenheitenList_ChefBuchen, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.M_ID, intFirmaID)
                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

#End Region

    End Module

#End Region

#Region "EXEC"

    Partial Module mdlQuery_Abwesenheit

#Region "NonQuery"

        ''' <summary>
        ''' Uses the two-argument ExecNonQueryAsync overload and returns its result as this
        ''' function's Boolean. The parameter names here carry an @ prefix, unlike most calls in
        ''' this file, and Beginn and Ende are cut to dates.
        ''' </summary>
        Public Function SetVacLinesInEditmode(ByVal intUID As Integer, ByVal dBeginn As Date, ByVal dEnde As Date) As Boolean

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.SetVacLinesInEditmode, Database.Connection)

                cmd.AddParameter("@MitarbeiterID", DBDataType.M_ID, intUID)
                cmd.AddParameter("@Beginn", DBDataType.Datum, dBeginn.Date)
                cmd.AddParameter("@Ende", DBDataType.Datum, dEnde.Date)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Using
        End Function

        ''' <summary>
        ''' Same parameter set and call shape as SetVacLinesInEditmode, over the same MitarbeiterID
        ''' and date range, but run against DelVacLinesInEditmode.
        ''' </summary>
        Public Function DelVacLinesInEditmode(ByVal intUID As Integer, ByVal dBeginn As Date, ByVal dEnde As Date) As Boolean

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.DelVacLinesInEditmode, Database.Connection)

                cmd.AddParameter("@MitarbeiterID", DBDataType.M_ID, intUID)
                cmd.AddParameter("@Beginn", DBDataType.Datum, dBeginn.Date)
                cmd.AddParameter("@Ende", DBDataType.Datum, dEnde.Date)

                Return ExecNonQueryAsync(cmd, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Using
        End Function

        ''' <summary>
        ''' Records the change under CurrentUser.LogUserId.
        ''' </summary>
        Public Function SetAbwesenheitStatus(ByVal VacID As Integer, ByVal St As AbsenceState, ByVal strSenderApp As String) As Boolean
            Return SetAbwesenheitStatus(VacID, St, strSenderApp, CurrentUser.LogUserId)
        End Function

        ''' <summary>
        ''' When SupressLogUserChange is True, -1 is sent as the log user id instead of
        ''' CurrentUser.LogUserId. Passing a Boolean selects this overload; passing an Integer
        ''' selects the next one.
        ''' </summary>
        Public Function SetAbwesenheitStatus(ByVal VacID As Integer, ByVal St As AbsenceState, ByVal strSenderApp As String, SupressLogUserChange As Boolean) As Boolean
            Return SetAbwesenheitStatus(VacID, St, strSenderApp, If(SupressLogUserChange, -1, CurrentUser.LogUserId))
        End Function

        ''' <summary>
        ''' Returns True only when ExecNonQueryAsync leaves exactly 1 in intRet; 0 and any value
        ''' above 1 both give False. ChefBestaetigtUserId is always CurrentUser.UserID, whatever
        ''' logUserid is. Aktion_log reads '&lt;strSenderApp&gt; - setze Status
        ''' &lt;St.ToString&gt;', where St.ToString yields the member name, or the number for an
        ''' undefined value.
        ''' </summary>
        Public Function SetAbwesenheitStatus(ByVal VacID As Integer, ByVal St As AbsenceState, ByVal strSenderApp As String, logUserid As Integer) As Boolean

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.SetAbwesenheitStatus, Database.Connection)

                cmd.AddParameter("AbwID", DBDataType.M_ID, VacID)
                cmd.AddParameter("Status", DBDataType.M_ID, St)
                cmd.AddParameter("ChefBestaetigtUserId", DBDataType.M_ID, CurrentUser.UserID)
                cmd.AddParameter("Aktion_log", DBDataType.NVarChar, strSenderApp & " - setze Status " & St.ToString)
                cmd.AddParameter("LogUserid", DBDataType.M_ID, logUserid)

                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            SetAbwesenheitStatus = (intRet = 1)

        End Function

        ''' <summary>
        ''' Same bindings as SetAbwesenheitStatus plus Kommentar. It always logs with
        ''' CurrentUser.LogUserId and returns intRet unchanged instead of testing it for 1, so
        ''' callers must interpret the count themselves.
        ''' </summary>
        Public Function SetAbwesenheitStatusMitKommentar(ByVal VacID As Integer, ByVal St As AbsenceState, ByVal Kommentar As String, ByVal strSenderApp As String) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.SetAbwesenheitStatusMitKommentar, Database.Connection)

                cmd.AddParameter("AbwID", DBDataType.M_ID, VacID)
                cmd.AddParameter("Status", DBDataType.M_ID, St)
                cmd.AddParameter("Kommentar", DBDataType.NVarChar, Kommentar)
                cmd.AddParameter("ChefBestaetigtUserId", DBDataType.M_ID, CurrentUser.UserID)
                cmd.AddParameter("Aktion_log", DBDataType.NVarChar, strSenderApp & " - setze Status " & St.ToString)
                cmd.AddParameter("LogUserId", DBDataType.M_ID, CurrentUser.LogUserId)

                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            SetAbwesenheitStatusMitKommentar = intRet

        End Function

        ''' <summary>
        ''' Returns intRet as reported, not reduced to a Boolean. Aktion_log is strSenderName with '
        ''' - geloschen' appended, stamped with CurrentUser.LogUserId.
        ''' </summary>
        Public Function DelAbwesenheit(ByVal VacID As Integer, ByVal strSenderName As String) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.DelAbwesenheit, Database.Connection)

                cmd.AddParameter("ID", DBDataType.M_ID, VacID)
                cmd.AddParameter("Aktion_log", DBDataType.NVarChar, strSenderName & " - geloschen")
                cmd.AddParameter("LogUserid", DBDataType.M_ID, CurrentUser.LogUserId)
                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            DelAbwesenheit = intRet

        End Function

        ''' <summary>
        ''' Writes one value for a MitarbeiterID, GrundID and day. ID and IdHead (0 when omitted)
        ''' are passed through as given. Tagesdatum loses its time part and dWert is bound as
        ''' Decimal. Mid cuts strManKommentar to its first 50 characters, so a 60-character text
        ''' sends characters 1 to 50 and an empty text sends an empty string.
        ''' </summary>
        Public Function SetKontoValue(ByVal ID As Integer, ByVal MitarbeiterID As Integer, ByVal GrundID As Enums.GrundID, ByVal Tagesdatum As Date, ByVal dWert As Double, ByVal AbwKommentarID As AbwKommentarId, Optional ByVal strManKommentar As String = "", Optional IdHead As Integer = 0) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.SetKontoValue, Database.Connection)

                cmd.AddParameter("ID", DBDataType.M_ID, ID)
                cmd.AddParameter("Id_Head", DBDataType.M_ID, IdHead)
                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, MitarbeiterID)
                cmd.AddParameter("GrundID", DBDataType.M_ID, GrundID)
                cmd.AddParameter("Tagesdatum", DBDataType.Datum, Tagesdatum.Date)
                cmd.AddParameter("Wert", DBDataType.Decimal, dWert)
                cmd.AddParameter("AbwKommentarID", DBDataType.M_ID, AbwKommentarID)
                cmd.AddParameter("ManKommentar", DBDataType.NVarChar, Mid(strManKommentar, 1, 50))
                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            SetKontoValue = intRet

        End Function

        ''' <summary>
        ''' Treats any intRet of 0 or more as success, so a run that reports no affected rows still
        ''' returns True. Only a negative value gives False.
        ''' </summary>
        Public Function RefreshNdBreakOnDate(CompanyId As Integer, UserId As Integer, CurrentDate As Date) As Boolean
            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.RefreshNdBreakOnDate, Database.Connection)
                cmd.AddParameter("CompanyId", DBDataType.M_ID, CompanyId)
                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, UserId)
                cmd.AddParameter("CurrentDate", DBDataType.Datum, CurrentDate.Date)
                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Using

            ' Shown only when a debugger is attached, after the command and regardless of its
            ' result; the date is formatted dd.MM.yy.
            If System.Diagnostics.Debugger.IsAttached Then
                Base.ShowMessage.ShowMessage.Information(String.Format("DEBUGINFO: Nachdienstpausen am {0:dd.MM.yy} wurden für Benutzer {1} aktualisiert. (BetriebsNr: {2})", CurrentDate, UserId, CompanyId))
            End If

            Return intRet > -1
        End Function

        ''' <summary>
        ''' Returns intRet as reported for the given ID.
        ''' </summary>
        Public Function DelKontoValue(ByVal ID As Integer) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.DelKontoValue, Database.Connection)

                cmd.AddParameter("ID", DBDataType.M_ID, ID)
                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            DelKontoValue = intRet

        End Function

        ''' <summary>
        ''' ForceUpdate is turned into 1 or 0 and bound with the M_ID type. The command used is the
        ''' _V3 variant.
        ''' </summary>
        Function sp_SetAnnualVacation(UID As Integer, CurrentDate As Date, Optional ForceUpdate As Boolean = False) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.sp_SetAnnualVacation_V3, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, UID)
                cmd.AddParameter("CurrentDate", DBDataType.Datum, CurrentDate.Date)

                Dim iForceUpdate As Integer = 0
                If ForceUpdate = True Then iForceUpdate = 1
                cmd.AddParameter("ForceUpdate", DBDataType.M_ID, iForceUpdate)

                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            sp_SetAnnualVacation = intRet

        End Function

        ''' <summary>
        ''' Counterpart of sp_SetAnnualVacation: FirmaID replaces MitarbeiterID, with the same date
        ''' and ForceUpdate handling against the _V3 command.
        ''' </summary>
        Function sp_SetAnnualVacation_ByCompany(FirmaID As Integer, CurrentDate As Date, Optional ForceUpdate As Boolean = False) As Integer

            Dim intRet As Integer = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.sp_SetAnnualVacation_ByCompany_V3, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.M_ID, FirmaID)
                cmd.AddParameter("CurrentDate", DBDataType.Datum, CurrentDate.Date)

                Dim iForceUpdate As Integer = 0
                If ForceUpdate = True Then iForceUpdate = 1
                cmd.AddParameter("ForceUpdate", DBDataType.M_ID, iForceUpdate)

                Call ExecNonQueryAsync(cmd, intRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            sp_SetAnnualVacation_ByCompany = intRet

        End Function

#End Region

    End Module

#End Region

#Region "FUNC"

    Partial Module mdlQuery_Abwesenheit

        ''' <summary>
        ''' Result holder for GetAbwKontoBetweenDates. When no value is found, both fields keep
        ''' their defaults, Date.MinValue and 0.
        ''' </summary>
        Public Class GetAbwKontoBetweenDatesArgs
            Public LastDate As Date
            Public Value As Decimal
        End Class

        ''' <summary>
        ''' Builds its own two-column table instead of using a NewDT factory, reads only the first
        ''' row, and fills args only when that row's Value is not DBNull. Start and Ende are bound
        ''' as DateTime but cut to midnight. Ende therefore marks the start of the last day, unlike
        ''' the ToEndOfDay bounds used elsewhere in this file.
        ''' </summary>
        Public Function GetAbwKontoBetweenDates(UserID As Integer, GrundID As Enums.GrundID, Start As Date, Ende As Date) As GetAbwKontoBetweenDatesArgs

            Dim args As New GetAbwKontoBetweenDatesArgs
            Dim dt As New DataTable

            With dt.Columns
                .Add("LastDate", GetType(Date))
                .Add("Value", GetType(Decimal))
            End With

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwKontoBetweenDates, Database.Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, UserID)
                cmd.AddParameter("GrundID", DBDataType.M_ID, CInt(GrundID))
                cmd.AddParameter("Start", DBDataType.DateTime, Start.Date)
                cmd.AddParameter("Ende", DBDataType.DateTime, Ende.Date)

                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Using

            ' Only Value is tested for DBNull; LastDate from the same row goes straight through
            ' CDate.
            If dt.HasRows AndAlso Not IsDBNull(dt.Rows(0)("Value")) Then
                args.LastDate = CDate(dt.Rows(0)("LastDate"))
                args.Value = CDec(dt.Rows(0)("Value"))
            End If

            Return args

        End Function

        ''' <summary>
        ''' Date.MinValue stands for no Stichtag and sends DBNull. Any other Stichtag is widened
        ''' with ToEndOfDay.
        ''' </summary>
        Public Function GetAbwKonto(ByVal intUserID As Integer, ByVal intGrundID As Integer, ByVal Stichtag As DateTime) As DataTable

            Dim dt As DataTable = NewDT.Abwesenheit.GetAbwKonto

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwKonto, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intUserID)
                cmd.AddParameter("GrundID", DBDataType.M_ID, intGrundID)
                If Stichtag = Date.MinValue Then
                    cmd.AddParameter("Stichtag", DBDataType.DateTime, DBNull.Value)
                Else
                    cmd.AddParameter("Stichtag", DBDataType.DateTime, Stichtag.ToEndOfDay)
                End If

                Call ExecReaderAsync(cmd, dt, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' The default parameter value is a sentinel: when it is passed or omitted, today's date is
        ''' used instead. The result is read as Decimal.
        ''' </summary>
        Function GetAbwKontoSaldo(ByVal intUserID As Integer, ByVal intGrundID As Integer, Optional ByVal dStichtag As Date = #1/1/1900#) As Decimal

            If dStichtag = #1/1/1900# Then dStichtag = Now.Date

            Dim dRet As Decimal = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbwKontoSaldo, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intUserID)
                cmd.AddParameter("GrundID", DBDataType.M_ID, intGrundID)
                cmd.AddParameter("Stichtag", DBDataType.DateTime, dStichtag.Date)

                Call ExecScalarAsync(cmd, dRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            Return dRet

        End Function

        ''' <summary>
        ''' Takes only a MitarbeiterID and returns the scalar as a Double.
        ''' </summary>
        Public Function GetAbschlussAustritt(ByVal UID As Integer) As Double

            Dim dRet As Double = 0

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetAbschlussAustritt, Database.Connection)
                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, UID)
                Call ExecScalarAsync(cmd, dRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Using

            Return dRet

        End Function

#End Region

#Region "GET Value"

        ''' <summary>
        ''' Binds CurrentDate without its time part and returns the scalar as a Double through the
        ''' function-name assignment.
        ''' </summary>
        Public Function GetVacSaldoUntilDay(intMAID As Integer, CurrentDate As Date) As Double

            Dim dRet As Double

            Using cmd As DBCommand = New DBCommand(Chronos.CSQLCmd.Abwesenheit.GetVacSaldoUntilDay, Database.Connection)

                cmd.AddParameter("MitarbeiterID", DBDataType.M_ID, intMAID)
                cmd.AddParameter("CurrentDate", DBDataType.Datum, CurrentDate.Date)

                Call ExecScalarAsync(cmd, dRet, System.Reflection.MethodInfo.GetCurrentMethod.Name)

            End Using

            GetVacSaldoUntilDay = dRet

        End Function

#End Region

    End Module

End Namespace
