' Runs the report queries of the Query.Auswertungen namespace and returns each result as a
' DataTable, or for GetLogins as a dictionary of counts per date. Every function follows the same
' path. It takes an empty table, either built column by column here or taken from
' Chronos.NewDT.Auswertungen. It binds any arguments to a DBCommand over the shared
' Database.Connection, using command text from CSQLCmd.Auswertungen. It then passes the command,
' the table and its own method name to DBActions.ExecReaderAsync and returns the table. Most enums
' here name, in order, the columns of the table that the like-named function builds; no state is
' kept between calls.
Imports Base
Imports Base.Database
Imports Base.Extensions

Namespace Query.Auswertungen
    Module mdlQuery_Auswertungen

#Region "ENUM's"

        Enum enGetEffektiveAnwesenheit
            mID
            Nachname
            Vorname
            Funktion
            Sum
        End Enum

        ''' <summary>
        ''' Member values 0 to 4 follow the column order that GetSollBetweenDates declares.
        ''' Converted to Integer, a member is that column's index, so reordering either side shifts
        ''' every later column.
        ''' </summary>
        Enum enGetSollBetweenDates
            mID
            Nachname
            Vorname
            Funktion
            Sum
        End Enum

        ''' <summary>
        ''' Follows the five columns of GetReportJobSum by position, from UserId at 0 to Sum at 4.
        ''' </summary>
        Enum enGetReportJobSum
            UserId
            Nachname
            Vorname
            Funktion
            Sum
        End Enum

        ''' <summary>
        ''' Pairs with the eight columns of GetNachtdienstBetweenDates by position only. The table's
        ''' headers, such as "ND Tage" and "BD Std bezahlt", differ from these member names, so only
        ''' the index links them.
        ''' </summary>
        Enum enGetNachtdienstBetweenDates
            UserID
            Nachname
            Vorname
            ND
            BD
            BDbez
            GebGrp
            GebAnz
        End Enum

        Enum enGetKrankliste
            mID
            Nachname
            Vorname
            Funktion
            Krank
            Arzt
            Pflegeurl
        End Enum

        ''' <summary>
        ''' Lines up by position with the eight columns of GetKrankenstandsTage, from Name at 0 to
        ''' the last day-count column at 7.
        ''' </summary>
        Enum enGetKrankenstandsTage
            Name
            Funktion
            Abteilung
            Von
            Bis
            KRK
            ARZ
            PFL
        End Enum

        ''' <summary>
        ''' Lines up by position with the nine columns of GetBezahltePausen; FunktionName at index 4
        ''' is the column headed "Funktion".
        ''' </summary>
        Enum enGetBezahltePausen
            UserId
            Nachname
            Vorname
            FunktionId
            FunktionName
            Beginn
            Ende
            TaetigkeitId
            GrundId
        End Enum

        ''' <summary>
        ''' Follows the nine columns of GetAbwesenheitskontenliste in order, ending with the two
        ''' Double sums KontenSum and IzSum.
        ''' </summary>
        Enum enGetAbwesenheitskontenliste
            mID
            Nachname
            Vorname
            Eintritt
            Austritt
            GrundID
            GrundName
            KontenSum
            IzSum
        End Enum

        ''' <summary>
        ''' Follows the eight columns of GetWeeklyHoursOverview by position; mID at 0 is the column
        ''' headed "ID".
        ''' </summary>
        Enum enGetWeeklyHoursOverview
            mID
            Nachname
            Vorname
            Eintritt
            Austritt
            Beginn
            Ende
            WS
        End Enum

        ''' <summary>
        ''' Follows the eleven columns of GetUrlaubsliste by position. NeuerUrlaub is "Neuer
        ''' Anspruch", UrlRest is "Rest Vorjahr(e)", UrlHeuer is "Heuer", UrlGesamt is "Gesamt" and
        ''' Unterschriften is "Unterschrift".
        ''' </summary>
        Enum enGetUrlaubsliste
            UserId
            Nachname
            Vorname
            Funktion
            NeuerUrlaub
            WS
            Wochen
            UrlRest
            UrlHeuer
            UrlGesamt
            Unterschriften
        End Enum

        Enum enGetKontenlisteV2
            mID
            Nachname
            Vorname
            Funktion
            NeuerUrlaub
            WS
            SumUrlaub
            SumUrl_Planned
            SumUrl_Total
            SumUrl_Aliq
            SumZeitausgleich
            Unterschriften
        End Enum

        Enum enGetKontenlisteV2_Sums
            Konto_URL
            Konto_URL_Planned
            Konto_URL_Aliq
            Konto_ZA
        End Enum

        Enum enGetDelayList
            Nachname
            Vorname
            Tagesdatum
            Beginn
            Bestaetigtum
            Diff
        End Enum

        ''' <summary>
        ''' Index 0 is the date and index 1 the count, the two columns GetLogins reads before
        ''' turning them into a dictionary.
        ''' </summary>
        Enum enGetLogins
            Tagesdatum
            Logins
        End Enum

        ''' <summary>
        ''' Follows the ten columns of GetBirthdays in order, from Nachname at 0 to Mobil at 9.
        ''' </summary>
        Enum enGetBirthdays
            Nachname
            Vorname
            Geburtsdatum
            Eintrittsdatum
            Austrittsdatum
            Jahre
            Adresse
            PLZ
            Ort
            Mobil
        End Enum

        ''' <summary>
        ''' Follows the four columns of GetResponsibilityList; Zustaendigkeiten is the column headed
        ''' "Zuständigkeiten".
        ''' </summary>
        Enum enGetResponsibilityList
            Nachname
            Vorname
            Funktion
            Zustaendigkeiten
        End Enum

#End Region

        ''' <summary>
        ''' Ermittelt die Daten für die effektive Anwesenheit pro Mitarbeiter
        ''' </summary>
        ''' <param name="intFirmaID">FirmaID</param>
        ''' <param name="dBeginn">Beginn</param>
        ''' <param name="dEnde">Ende</param>
        Public Function GetEffektiveAnwesenheit(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            ' The table arrives already shaped from Chronos.NewDT.Auswertungen, so its columns are
            ' defined there and not here.
            Dim dt As System.Data.DataTable = Chronos.NewDT.Auswertungen.GetEffektiveAnwesenheit

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetEffektiveAnwesenheit, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                ' Both bounds go through the Base.Extensions day helpers instead of being sent as
                ' given. The times of day carried in dBeginn and dEnde therefore do not set the
                ' range; the helpers do.
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetSollBetweenDates(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            ' The columns are declared before the query runs, so each value is read into a fixed
            ' type; Sum is a Double, which allows fractional totals.
            Dim dt As New DataTable

            With dt.Columns
                .Add("mID", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("Funktion", GetType(String))
                .Add("Sum", GetType(Double))
            End With

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetSollBetweenDates, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                ' The reader fills the table declared above, and the method name is handed along
                ' with the command.
                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetReportJobSum(CompanyId As Integer, dBeginn As Date, dEnde As Date, JobId As Integer) As System.Data.DataTable

            Dim dt As New DataTable

            With dt.Columns
                .Add("UserId", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("Funktion", GetType(String))
                .Add("Sum", GetType(Double))
            End With

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetReportJobSum, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, CompanyId)
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)
                ' JobId limits the sums to one activity and is bound as TaetigkeitId. CompanyId is
                ' sent under the same FirmaID name that the other range queries use.
                cmd.AddParameter("TaetigkeitId", DBDataType.Integer_4Byte, JobId)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetNachtdienstBetweenDates(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            Dim dt As New DataTable

            With dt.Columns
                .Add("UserID", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                ' Headers containing spaces serve as the visible column titles. They can only be
                ' reached by their exact text, or by position through
                ' enGetNachtdienstBetweenDates.
                .Add("ND Tage", GetType(Integer))
                .Add("BD Std", GetType(Integer))
                .Add("BD Std bezahlt", GetType(Integer))
                .Add("Gebührengruppe", GetType(String))
                .Add("Anzahl", GetType(Integer))
            End With

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetNachtdienstBetweenDates, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetKrankliste(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            Dim dt As System.Data.DataTable = Chronos.NewDT.Auswertungen.GetKrankliste

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetKrankliste, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetKrankenstandsTage(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            Dim dt As New DataTable

            With dt.Columns
                .Add("Name", GetType(String))
                .Add("Funktion", GetType(String))
                .Add("Abteilung", GetType(String))
                ' Von and Bis are typed Date, so each row carries the span itself next to the
                ' three Integer counts.
                .Add("Von", GetType(Date))
                .Add("Bis", GetType(Date))
                .Add("KRK", GetType(Integer))
                .Add("ARZ", GetType(Integer))
                .Add("PLF", GetType(Integer))
            End With

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetKrankenstandsTage, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, dBeginn.ToStartOfDay)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetBezahltePausen(CompanyID As Integer, Beginn As Date, Ende As Date, BeginnTime As TimeSpan, EndeTime As TimeSpan) As System.Data.DataTable

            Dim dt As New DataTable

            dt.Columns.Add("UserId", GetType(Integer))
            dt.Columns.Add("Nachname", GetType(String))
            dt.Columns.Add("Vorname", GetType(String))
            dt.Columns.Add("FunktionId", GetType(Integer))
            dt.Columns.Add("Funktion", GetType(String))
            dt.Columns.Add("Beginn", GetType(DateTime))
            dt.Columns.Add("Ende", GetType(DateTime))
            dt.Columns.Add("TaetigkeitId", GetType(Integer))
            dt.Columns.Add("GrundId", GetType(Integer))

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetBezahltePausen, Database.Connection)

                cmd.AddParameter("CompanyID", Base.Database.DBDataType.Integer_4Byte, CompanyID)
                ' The date part of each argument is combined with a separate time of day. For
                ' example, Beginn at 14:20 with BeginnTime 06:00 gives the same day at 06:00. A
                ' TimeSpan of 24 hours or more carries over into the following day.
                cmd.AddParameter("Beginn", Base.Database.DBDataType.DateTime_DateAndTime, Beginn.Date + BeginnTime)
                cmd.AddParameter("Ende", Base.Database.DBDataType.DateTime_DateAndTime, Ende.Date + EndeTime)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Ermittelt die Daten für die Abwesenheitskontenliste
        ''' </summary>
        ''' <param name="FirmaID">FirmaID</param>
        ''' <param name="Year">Jahr</param>
        Public Function GetAbwesenheitskontenliste(FirmaID As Integer, Year As Integer, ShowArchive As Boolean) As DataTable

            Dim dt As New DataTable

            With dt.Columns
                .Add("mID", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("Eintritt", GetType(Date))
                .Add("Austritt", GetType(Date))
                .Add("GrundID", GetType(Integer))
                .Add("GrundName", GetType(String))
                .Add("KontenSum", GetType(Double))
                .Add("IzSum", GetType(Double))
            End With

            Using SqlCmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetAbwesenheitskontenliste, Database.Connection)

                SqlCmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, FirmaID)
                ' For Year = Y the range runs from 1 January Y at 00:00 to the end of 31 December
                ' Y. A Year outside 1 to 9999 makes the Date constructor throw before any query
                ' runs.
                SqlCmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, New Date(Year, 1, 1))
                SqlCmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, New Date(Year, 12, 31).ToEndOfDay)
                ' The Boolean is sent as the Integer 1 or 0, not as a bit value.
                SqlCmd.AddParameter("ShowArchive", DBDataType.Integer_4Byte, If(ShowArchive, 1, 0))

                DBActions.ExecReaderAsync(SqlCmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetWeeklyHoursOverview(FirmaID As Integer, Year As Integer, showArchive As Boolean) As DataTable

            Dim dt As New DataTable

            With dt.Columns
                ' This first column is headed "ID", whereas the other year-based list uses "mID".
                .Add("ID", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("Eintritt", GetType(Date))
                .Add("Austritt", GetType(Date))
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                .Add("WS", GetType(Double))
            End With

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetWeeklyHoursOverview, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, FirmaID)
                ' Uses the same whole-year range as GetAbwesenheitskontenliste, so both reports
                ' cover identical periods for the same Year.
                cmd.AddParameter("Beginn", DBDataType.DateTime_DateAndTime, New Date(Year, 1, 1))
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, New Date(Year, 12, 31).ToEndOfDay)
                cmd.AddParameter("ShowArchive", DBDataType.Integer_4Byte, If(showArchive, 1, 0))

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetUrlaubsliste(intFirmaID As Integer, dStichtag As Date) As DataTable

            Dim dt As New DataTable

            With dt.Columns
                .Add("UserId", GetType(Integer))
                .Add("Nachname", GetType(String))
                .Add("Vorname", GetType(String))
                .Add("Funktion", GetType(String))
                .Add("Neuer Anspruch", GetType(Date))
                .Add("WS", GetType(Double))
                .Add("Wochen", GetType(Decimal))
                .Add("Rest Vorjahr(e)", GetType(Decimal))
                .Add("Heuer", GetType(Decimal))
                .Add("Gesamt", GetType(Decimal))
                ' A row that receives no value for the signature column holds an empty string
                ' instead of DBNull.
                .Add("Unterschrift", GetType(String)).DefaultValue = String.Empty
            End With

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetUrlaubsliste, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                ' The key date is sent date-only with its time stripped, so a value at 17:30
                ' behaves exactly like the same date at 00:00.
                cmd.AddParameter("Stichtag", DBDataType.Date_DateOnly, dStichtag.Date)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetKontenlisteV2(intFirmaID As Integer, dStichtag As Date, showArchive As Boolean) As System.Data.DataTable

            ' Unlike the year-based lists, this report is bounded by one key date and takes the
            ' archive switch as 1 or 0.
            Dim dt As System.Data.DataTable = Chronos.NewDT.Auswertungen.GetKontenlisteV2

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetKontenlisteV2, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("Stichtag", DBDataType.Date_DateOnly, dStichtag.Date)
                cmd.AddParameter("ShowArchive", DBDataType.Integer_4Byte, If(showArchive, 1, 0))

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetKontenlisteV2_Sums(intFirmaID As Integer, dStichtag As Date) As System.Data.DataTable

            Dim dt As System.Data.DataTable = Chronos.NewDT.Auswertungen.GetKontenlisteV2_Sums

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetKontenlisteV2_Sums, Database.Connection)

                ' intFirmaID is bound to the parameter MitarbeiterID and the key date, without its
                ' time, to CurrentDate.
                cmd.AddParameter("MitarbeiterID", DBDataType.Integer_4Byte, intFirmaID)
                cmd.AddParameter("CurrentDate", DBDataType.Date_DateOnly, dStichtag.Date)


                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetDelayList(intFirmaID As Integer, dBeginn As Date, dEnde As Date) As System.Data.DataTable

            Dim dt As System.Data.DataTable = Chronos.NewDT.Auswertungen.GetDelayList()

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetDelayList, Database.Connection)

                cmd.AddParameter("FirmaID", DBDataType.Integer_4Byte, intFirmaID)
                ' The start goes as a date-only value; the end is widened to the end of its day, so
                ' bookings confirmed on the last day of the range are listed.
                cmd.AddParameter("Beginn", DBDataType.Date_DateOnly, dBeginn.Date)
                cmd.AddParameter("Ende", DBDataType.DateTime_DateAndTime, dEnde.ToEndOfDay)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        ''' <summary>
        ''' Takes no arguments, so the command is sent without parameters. The two-column table
        ''' exists only as an intermediate step before the dictionary is built.
        ''' </summary>
        Public Function GetLogins() As Generic.Dictionary(Of Date, Integer)

            Dim dt As New DataTable

            dt.Columns.Add("Tagesdatum", GetType(Date))
            dt.Columns.Add("Logins", GetType(Integer))

            Using cmd As New Base.Database.DBCommand(CSQLCmd.Auswertungen.GetLogins, Database.Connection)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Dim d As New Generic.Dictionary(Of Date, Integer)

            For Each dr As DataRow In dt.Rows

                ' Column 0 becomes the key and column 1 the value. Two rows with an equal date
                ' make Dictionary.Add throw ArgumentException, and a DBNull in either column makes
                ' CDate or CInt throw.
                d.Add(CDate(dr(0)), CInt(dr(1)))

            Next

            Return d

        End Function

        Public Function GetBirthdays(companyID As Integer) As Data.DataTable

            Dim dt As New DataTable

            dt.Columns.Add("Nachname", GetType(String))
            dt.Columns.Add("Vorname", GetType(String))
            dt.Columns.Add("Geburtsdatum", GetType(Date))
            dt.Columns.Add("Eintrittsdatum", GetType(Date))
            dt.Columns.Add("Austrittsdatum", GetType(Date))
            dt.Columns.Add("Jahre", GetType(Integer))
            dt.Columns.Add("Adresse", GetType(String))
            dt.Columns.Add("PLZ", GetType(Integer))
            dt.Columns.Add("Ort", GetType(String))
            dt.Columns.Add("Mobil", GetType(String))

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetBirthdays, Database.Connection)

                ' Only the company filters this list; no date range is sent, so any year-dependent
                ' value such as Jahre comes from the query itself.
                cmd.AddParameter("CompanyID", DBDataType.Integer_4Byte, companyID)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

        Public Function GetResponsibilityList(companyID As Integer) As Data.DataTable

            Dim dt As New DataTable

            dt.Columns.Add("Nachname", GetType(String))
            dt.Columns.Add("Vorname", GetType(String))
            dt.Columns.Add("Funktion", GetType(String))
            dt.Columns.Add("Zuständigkeiten", GetType(String))

            Using cmd As New DBCommand(CSQLCmd.Auswertungen.GetResponsibilityList, Database.Connection)

                ' As with GetBirthdays, the company id is the sole parameter. The result holds one
                ' text column of responsibilities per listed person.
                cmd.AddParameter("CompanyID", DBDataType.Integer_4Byte, companyID)

                DBActions.ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return dt

        End Function

    End Module
End Namespace
