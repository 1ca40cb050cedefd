' Reads, writes and deletes school vacation periods through predefined SQL commands on the shared
' database connection. The two read methods take an empty table from the NewDT builders, bind one
' Bigint key (a vacation ID or a company ID) and pass the command and table to the reader helper,
' then return that same table object. The write and delete methods bind their arguments and return
' the Boolean reported by the non-query helper. Each command is disposed by its Using block once
' the helper call returns.
Imports Base

Namespace Query.Ferien
Module mdlQuery_Ferien
	''' <summary>Ferien auslesen</summary>
	Enum enGetSchoolvacation
		ID
		FirmaID
		Beginn
		Ende
		Kommentar
		DateUpdate
	End Enum
	Public Function GetSchoolvacation(VacID As Integer) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		' The empty table comes from the matching NewDT builder, so the result's columns are
		' defined there and not in this method.
		DataT = NewDT.Ferien.mdlNewDT_Ferien.GetSchoolvacation
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Ferien.GetSchoolvacation, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("VacID", Database.DBDataType.Bigint, VacID)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	''' <summary>Alle Ferien einer Firma laden</summary>
	Enum enGetSchoolvacations
		ID
		FirmaID
		Beginn
		Ende
		Kommentar
		DateUpdate
	End Enum
	Public Function GetSchoolvacations(FirmaID As Integer) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.Ferien.mdlNewDT_Ferien.GetSchoolvacations
		' Command vorbereiten
		Using Command = New Database.DBCommand(CSQLCmd.Ferien.GetSchoolvacations, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, FirmaID)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	''' <summary>Ferien setzen. Anlegen oder ändern.</summary>
	Public Function SetSchoolvacation(intID As Integer, intFirmaID As Integer, Beginn As DateTime, Ende As DateTime,
									  Kommentar As String) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Ferien.SetSchoolvacation, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, intID)
			Command.AddParameter("FirmaID", Database.DBDataType.Bigint, intFirmaID)
			' Only the calendar day of Beginn and Ende is sent, so a time such as 14:30 becomes
			' midnight of that day. No check here keeps Beginn from falling after Ende.
			Command.AddParameter("Beginn", Database.DBDataType.Date, Beginn.Date)
			Command.AddParameter("Ende", Database.DBDataType.Date, Ende.Date)
			Command.AddParameter("Kommentar", Database.DBDataType.Varchar, Kommentar)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>Ferien löschen.</summary>
	Public Function DelSchoolvacation(intID As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.Ferien.DelSchoolvacation, Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("ID", Database.DBDataType.Bigint, intID)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function
End Module
End Namespace
