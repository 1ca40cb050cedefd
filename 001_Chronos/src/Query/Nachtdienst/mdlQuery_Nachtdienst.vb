' Wraps the SQL commands for night duty planning: company settings, manually chosen planning weeks
' and their edit flag, stored duties per employee and day, and fee groups with per-employee fee
' counts. Every method opens a DBCommand on the shared connection, binds its arguments and hands
' it to the reader or non-query helper, and the Using block disposes the command when that helper
' returns. Read methods return the table they passed in, taken from a NewDT builder or, for the
' fee queries, built here with typed columns and defaults. Write methods return the helper's
' Boolean, and SetNachtdienst_Dienst also triggers an absence refresh when the company setting
' asks for it.
Imports Base
Imports Base.Extensions

Namespace Query.Nachtdienst
Module mdlQuery_Nachtdienst


	''' <summary>NachtDienst auslesen</summary>
	Enum enGetNachtdienst
		ID
		FirmaID
		NachtdienstType
		Beginn
		MyGrp
		MaxGrp
		AmountDays
		DiffDays
		WDTag
		WDTagSo
		WECombine
		DateUpdate
	End Enum
	Public Function GetNachtdienst(intFirmaID As Integer) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.Nachtdienst.mdlNewDT_Nachtdienst.GetNachtdienst
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetNachtdienst, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("@FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	''' <summary>NachtdienstEinstellung setzen. Anlegen oder ändern.</summary>
	Public Function SetNachtdienst(
		intID As Integer,
		intFirmaID As Integer,
		intNachtdienstType As Integer,
		dBeginn As DateTime,
		iMyGrp As Integer,
		iMaxGrp As Integer,
		iAmountDays As Integer,
		iDiffDays As Integer,
		iWDTag As Integer,
		iWDTagSo As Integer,
		iWECombine As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.SetNachtdienst, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, intID)
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Every numeric setting is passed through unchanged as Bigint. No range or consistency
			' check, such as MyGrp against MaxGrp or negative day counts, is made before the
			' write.
			Command.AddParameter("NachtdienstType", Database.DBDataType.Bigint, intNachtdienstType)
			Command.AddParameter("Beginn", Database.DBDataType.Date, dBeginn.Date)
			Command.AddParameter("MyGrp", Database.DBDataType.Bigint, iMyGrp)
			Command.AddParameter("MaxGrp", Database.DBDataType.Bigint, iMaxGrp)
			Command.AddParameter("AmountDays", Database.DBDataType.Bigint, iAmountDays)
			Command.AddParameter("DiffDays", Database.DBDataType.Bigint, iDiffDays)
			Command.AddParameter("WDTag", Database.DBDataType.Bigint, iWDTag)
			Command.AddParameter("WDTagSo", Database.DBDataType.Bigint, iWDTagSo)
			Command.AddParameter("WECombine", Database.DBDataType.Bigint, iWECombine)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	Enum enGetNDManuell
		Datum
	End Enum
	''' <summary>
	''' Returns the company's manually set planning dates; enGetNDManuell names its single field
	''' Datum.
	''' </summary>
	Public Function GetNDManuell(intFirmaID As Integer) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.Nachtdienst.mdlNewDT_Nachtdienst.GetNDManuell
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetNDManuell, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("@FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	''' <summary>Neue Woche zur Planung festlegen.</summary>
	Public Function SetNDManuell(intFirmaID As Integer, dDate As DateTime) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.SetNDManuell, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' The planned week is stored by day only, so whatever time part dDate carries is
			' dropped.
			Command.AddParameter("Datum", Database.DBDataType.Date, dDate.Date)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>Neue Woche zur Planung wieder löschen.</summary>
	Public Function DelNDManuell(intFirmaID As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.DelNDManuell, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>
	''' Kennzeichen für Editiervorgang NachtdienstTermin ON
	''' </summary>
	Public Function SetNDManuell_EditModeON(intFirmaID As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.SetNDManuell_EditModeON, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function
	''' <summary>
	''' Kennzeichen für Editiervorgang NachtdienstTermin OFF
	''' </summary>
	Public Function SetNDManuell_EditModeOFF(intFirmaID As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.SetNDManuell_EditModeOFF, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

#Region "Dienste speichern"

#Region "Auslesen"

	Enum enGetNachtdienst_Dienste
		FirmaID
		MitarbeiterID
		Datum
	End Enum
	Public Function GetNachtdienst_Dienste(intFirmaID As Integer, Beginn As DateTime, Ende As DateTime) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.Nachtdienst.mdlNewDT_Nachtdienst.GetNachtdienst_Dienste
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetNachtdienst_Dienste,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Both bounds are reduced to their calendar day before binding, so the times of day on
			' Beginn and Ende have no effect on the range that is sent.
			Command.AddParameter("Beginn", Database.DBDataType.Date, Beginn.Date)
			Command.AddParameter("Ende", Database.DBDataType.Date, Ende.Date)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	Enum enGetNachtdienst_Dienste_WithNames
		FirmaID
		MitarbeiterID
		Nachname
		Vorname
		Planung
		Datum
	End Enum
	''' <summary>
	''' Uses the same company and day-range filter as GetNachtdienst_Dienste but its own NewDT table
	''' and SQL text. Its companion enum lists Nachname, Vorname and Planung beside the three fields
	''' of the plain variant.
	''' </summary>
	Public Function GetNachtdienst_Dienste_WithNames(intFirmaID As Integer, Beginn As DateTime, Ende As DateTime) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.Nachtdienst.mdlNewDT_Nachtdienst.GetNachtdienst_Dienste_WithNames
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetNachtdienst_Dienste_WithNames,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("@FirmaID", Database.DBDataType.Bigint, intFirmaID)
			Command.AddParameter("@Beginn", Database.DBDataType.Date, Beginn.Date)
			Command.AddParameter("@Ende", Database.DBDataType.Date, Ende.Date)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

#End Region

#Region "ändern/löschen"

	''' <summary>NachtdienstTermin setzen. Anlegen oder ändern.</summary>
	Public Function SetNachtdienst_Dienst(
		intFID As Integer,
		intMID As Integer,
		dCurrentDate As DateTime) As Boolean
		' Result starts as False and is replaced only by the write's outcome. That value is what
		' the method returns, even though more work follows the write.
		Dim Result As Boolean = False
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.SetNachtdienst_Dienst,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFID)
			Command.AddParameter("MitarbeiterID", Database.DBDataType.Bigint, intMID)
			' Only the calendar day of dCurrentDate is bound here, while the unmodified value is
			' passed to RefreshNdBreakOnDate below.
			Command.AddParameter("CurrentDate", Database.DBDataType.Date, dCurrentDate.Date)
			' Command ausführen
			Result = DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)

		End Using
		' The Abwesenheit refresh runs after the write command has been disposed and whenever the
		' company's NightshiftBreakIsZa setting is on, whether or not the write reported success.
		' The returned value reflects the write alone. The setting is looked up in
		' Settings.Companys by company ID.
		If Chronos.Settings.Settings.Companys(intFID).NightshiftBreakIsZa Then
			Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit.RefreshNdBreakOnDate(intFID, intMID, dCurrentDate)
		End If
		Return Result
	End Function

#End Region

#End Region

#Region "Zusatzgebühren"

#Region "Fee Groups"

	''' <summary>
	''' Member values match the column positions built in GetFeeGroups: ID = 0, Kurz = 1, Name = 2.
	''' </summary>
	Enum enGetFeeGroups
		ID
		Kurz
		Name
	End Enum

	''' <summary>
	''' Unlike the NewDT-based reads, this builds the table here with three typed columns in enum
	''' order and then fills it for the company.
	''' </summary>
	Public Function GetFeeGroups(intFirmaID As Integer) As DataTable

		' Ereignistabelle erzeugen
		Dim Result As New DataTable
		' Spalten hinzufügen
		With Result.Columns
			.Add("ID", GetType(Integer))
			.Add("Kurz", GetType(String))
			.Add("Name", GetType(String))
		End With
		' Standardwerte
		Result.Columns("ID").DefaultValue = 0
		' Because of these defaults, rows created on this table, for example a new group added by
		' a caller, start with 0 and empty strings instead of DBNull.
		Result.Columns("Kurz").DefaultValue = String.Empty
		Result.Columns("Name").DefaultValue = String.Empty
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetFeeGroups, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, Result, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		' Ergebnis akzeptieren
		Result.AcceptChanges()

		' AcceptChanges above marks every loaded row Unchanged, so GetChanges on the returned
		' table reports only edits made afterwards. The fee value tables below are returned
		' without that call, so their loaded rows keep whatever state the reader helper left.
		Return Result
	End Function

	''' <summary>
	''' Writes one fee group keyed by ID for company FirmaID. Kurz and Name are bound with the
	''' String type, not the Varchar type used for strings in other modules.
	''' </summary>
	Public Function SetFeeGroup(
		ID As Integer,
		FirmaID As Integer,
		Kurz As String,
		Name As String) As Boolean
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Nachtdienst.SetFeeGroup, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, ID)
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, FirmaID)
			Command.AddParameter("Kurz", Database.DBDataType.String, Kurz)
			Command.AddParameter("Name", Database.DBDataType.String, Name)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>
	''' Only the group ID is bound, so the owning company plays no part in this delete.
	''' </summary>
	Public Function DelFeeGroup(ID As Integer) As Boolean
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Nachtdienst.DelFeeGroup, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, ID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

#End Region

#Region "Fee Values"

	''' <summary>
	''' Member values match the column positions built in GetFeeValues, from gID = 0 through Anzahl
	''' = 4.
	''' </summary>
	Enum enGetFeeValues
		gID
		Kurz
		Name
		gmID
		Anzahl
	End Enum

	''' <summary>
	''' Builds the result inline, setting each default on the DataColumn that Columns.Add returns.
	''' The command then binds the company, the employee and the calendar day of [Date].
	''' </summary>
	Public Function GetFeeValues(FirmaID As Integer, UID As Integer, [Date] As DateTime) As DataTable

		' Ereignistabelle erzeugen
		Dim Result As New DataTable
		' Spalten hinzufügen
		With Result.Columns
			.Add("gID", GetType(Integer)).DefaultValue = 0
			.Add("Kurz", GetType(String)).DefaultValue = String.Empty
			.Add("Name", GetType(String)).DefaultValue = String.Empty
			.Add("gmID", GetType(Integer)).DefaultValue = 0
			.Add("Anzahl", GetType(Integer)).DefaultValue = 0
		End With
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetFeeValues, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, FirmaID)
			Command.AddParameter("MitarbeiterID", Database.DBDataType.Bigint, UID)
			' [Date] is reduced to its day, so calls made for 08:00 and 20:00 on the same day send
			' the same Datum.
			Command.AddParameter("Datum", Database.DBDataType.Date, [Date].Date)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, Result, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using

		Return Result
	End Function

	''' <summary>
	''' TaxGrpID, MitarbeiterID, the day and the count Anzahl are bound as given. Anzahl is not
	''' range-checked here, so a zero or negative count reaches the SQL unchanged.
	''' </summary>
	Public Function SetFeeValue(
		ID As Integer,
		TaxGrpID As Integer,
		MitarbeiterID As Integer,
		[Date] As DateTime,
		Anzahl As Integer) As Boolean
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Nachtdienst.SetFeeValue, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, ID)
			Command.AddParameter("TaxGrpID", Database.DBDataType.Bigint, TaxGrpID)
			Command.AddParameter("MitarbeiterID", Database.DBDataType.Bigint, MitarbeiterID)
			Command.AddParameter("Datum", Database.DBDataType.Date, [Date].Date)
			Command.AddParameter("Anzahl", Database.DBDataType.Bigint, Anzahl)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	Public Function DelFeeValue(ID As Integer) As Boolean
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Nachtdienst.DelFeeValue, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, ID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>
	''' Member values match the column positions built in GetFeeValuesInMonth: gID = 0, Kurz = 1,
	''' Name = 2, Anzahl = 3.
	''' </summary>
	Enum enGetFeeValuesInMonth
		gID
		Kurz
		Name
		Anzahl
	End Enum
	''' <summary>Liefert die Anzahl der Dienst je Rufbereitschaftsgruppe bezogen auf die Werte je Monat</summary>
	Public Function GetFeeValuesInMonth(
		ByVal FirmaID As Integer,
		ByVal UID As Integer,
		ByVal Month As Date) As DataTable

		Dim Result As New DataTable
		' Spalten hinzufügen
		With Result.Columns
			.Add("gID", GetType(Integer)).DefaultValue = 0
			.Add("Kurz", GetType(String)).DefaultValue = String.Empty
			.Add("Name", GetType(String)).DefaultValue = String.Empty
			.Add("Anzahl", GetType(Integer)).DefaultValue = 0
		End With
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Nachtdienst.GetFeeValuesInMonth,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, FirmaID)
			Command.AddParameter("MitarbeiterID", Database.DBDataType.Bigint, UID)
			' Both window bounds come from the Base.Extensions helpers applied to Month, so a
			' caller passes a single date rather than two bounds. Both bounds are bound here with
			' the Date type.
			Command.AddParameter("Beginn", Database.DBDataType.Date, Month.ToStartOfMonth)
			Command.AddParameter("Ende", Database.DBDataType.Date, Month.ToEndOfMonth.ToEndOfDay)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, Result, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return Result

	End Function

	''' <summary>
	''' Nachtdienst = 0 and Bereitschaftsdienst = 1 line up by position with the columns
	''' Nachtdienste and Bereitschaft built in GetNdBdInMonth.
	''' </summary>
	Enum enGetNdBdInMonth
		Nachtdienst
		Bereitschaftsdienst
	End Enum

	Public Function GetNdBdInMonth(
		ByVal FirmaID As Integer,
		ByVal UID As Integer,
		ByVal Month As Date) As DataTable

		Dim dtResult As New DataTable
		' Spalten hinzufügen
		With dtResult.Columns
			.Add("Nachtdienste", GetType(Integer)).DefaultValue = 0
			' Bereitschaft is a Double while Nachtdienste is an Integer, so only the second column
			' can hold fractional values.
			.Add("Bereitschaft", GetType(Double)).DefaultValue = 0
		End With
		' Command vorbereiten
		Using cmdQuery As New Database.DBCommand(CSQLCmd.Nachtdienst.GetNdBdInMonth,
												  Database.Connection)
			' Parameter zuweisen
			cmdQuery.AddParameter("FirmaID", Database.DBDataType.Bigint, FirmaID)
			cmdQuery.AddParameter("MitarbeiterID", Database.DBDataType.Bigint, UID)
			cmdQuery.AddParameter("Beginn", Database.DBDataType.Date, Month.ToStartOfMonth)
			' Here Ende is bound as Timestamp, not Date as in GetFeeValuesInMonth, so the time
			' part produced by ToEndOfDay is passed on to the query.
			cmdQuery.AddParameter("Ende", Database.DBDataType.Timestamp, Month.ToEndOfMonth.ToEndOfDay)
			' Command ausführen
			DBActions.ExecReaderAsync(cmdQuery, dtResult, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return dtResult

	End Function

#End Region

#End Region

End Module
End Namespace
