Namespace Query.Flags
Module mdlQuery_Flags

	Public Enum UserFlags
		' Flag bekommt "True", wenn Urlaub für Mitarbeiter dieses Jahr ermittelt wurde
		VacCalced
		' Datum der letzten automatischen Buchung durch den Server
		LastAutoBook
	End Enum

	Public Function GetUserFlag_Date(UID As Integer, Flag As UserFlags) As DateTime
		' Starts as the default DateTime (DateTime.MinValue) and is returned as it stands if the
		' call assigns nothing to it.
		Dim Result As DateTime
		' Command vorbereiten
		Using Command = New Base.Database.DBCommand(CSQLCmd.Flags.GetUserFlag_Date, Base.Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("@UID", Base.Database.DBDataType.Bigint, UID)
			' The member name, not its number, is sent as the flag key, so renaming a member of
			' UserFlags changes which stored flag is read or written.
			Command.AddParameter("@Flag", Base.Database.DBDataType.String, Flag.ToString)
			' Command ausführen
			Base.DBActions.ExecScalarAsync(Command, Result, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return Result
	End Function

	''' <summary>Fähnchen des Users auf Datum-Wert setzen.</summary>
	Public Function SetUserFlag_Date(UID As Integer, Flag As UserFlags, value As DateTime) As Boolean
		' Command vorbereiten
		Using Command = New Base.Database.DBCommand(CSQLCmd.Flags.SetUserFlag_Date, Base.Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("UID", Base.Database.DBDataType.Bigint, UID)
			Command.AddParameter("Flag", Base.Database.DBDataType.String, Flag.ToString)
			' Sent as Timestamp, so unlike the date-only parameters elsewhere the time of day is
			' kept.
			Command.AddParameter("Value", Base.Database.DBDataType.Timestamp, value)
			' Command ausführen
			Return Base.DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

#Region "Firmen-Flags"

	Public Enum CompanyFlags
		''' <summary>
		''' Members are sent by name through ToString, so their spelling, AutoAbsnce included, must
		''' stay as it is to keep matching stored rows.
		''' </summary>
		AutoAbsnce
		AutoBookLock
	End Enum

	Public Function GetCompanyFlag_Date(FID As Integer, Flag As CompanyFlags) As DateTime
		Dim Result As DateTime
		' Command vorbereiten
		Using Command = New Base.Database.DBCommand(CSQLCmd.Flags.GetCompanyFlag_Date, Base.Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FID", Base.Database.DBDataType.Bigint, FID)
			Command.AddParameter("Flag", Base.Database.DBDataType.String, Flag.ToString)
			' Command ausführen
			Base.DBActions.ExecScalarAsync(Command, Result, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return Result
	End Function

	''' <summary>Fähnchen der Firma auf Datum-Wert setzen.</summary>
	Public Function SetCompanyFlag_Date(FID As Integer, Flag As CompanyFlags, value As DateTime) As Boolean
		' Command vorbereiten
		Using Command = New Base.Database.DBCommand(CSQLCmd.Flags.SetCompanyFlag_Date, Base.Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("FID", Base.Database.DBDataType.Bigint, FID)
			Command.AddParameter("Flag", Base.Database.DBDataType.String, Flag.ToString)
			' Timestamp keeps the time of day of value.
			Command.AddParameter("Value", Base.Database.DBDataType.Timestamp, value)
			' Command ausführen
			Return Base.DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

#End Region

End Module
End Namespace
