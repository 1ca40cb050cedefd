' Loads employees of a company and company group from a MySQL database into a sortable binding
' list. The Boolean overload turns its archive flag into an archive state and calls the
' state-based overload. That overload opens a connection and binds four parameters to the
' member-list query. It then reads each row by column position into an Employee and marks that
' employee unchanged.
Imports Base
Imports Base.Database
Imports Base.Extensions
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Namespace DbContext

	Public Class Employees

		''' <summary>
		''' These values are bound as integers to the IsArchive parameter, so All is sent as -1,
		''' ACTIVE as 0 and Archived as 1.
		''' </summary>
		Public Enum ArchivState
			All = -1
			ACTIVE = 0
			Archived = 1
		End Enum

		Public Shared Async Function GetEmployees(ByVal companyId As Integer, companyGroudId As Integer, ByVal WithImages As Boolean, ByVal isArchive As Boolean) As Task(Of SortableBindingList(Of Employee))
			' True selects Archived and False selects ACTIVE, so All can only be requested through
			' the other overload.
			Return Await GetEmployees(companyId, companyGroudId, WithImages, If(isArchive, ArchivState.Archived, ArchivState.ACTIVE))
		End Function

		Public Shared Async Function GetEmployees(ByVal companyId As Integer, companyGroudId As Integer, ByVal WithImages As Boolean, ByVal state As ArchivState) As Task(Of SortableBindingList(Of Employee))

			Dim list As New SortableBindingList(Of Employee)

			Using conn As MySqlConnection = Await Base.Database.Database.CreateAndOpenNewConnectionAsync
				Using Cmd As New MySqlCommand(DbContextAll.TrimUnnamedParams(CSQLCmd.Mitarbeiter.GetMemberList), conn)

					Base.Database45.Database45.AddMySqlParamWithValue(Cmd, "FirmaID", MySqlDbType.Int32, companyId)
					Base.Database45.Database45.AddMySqlParamWithValue(Cmd, "FirmengruppeID", MySqlDbType.Int32, companyGroudId)
					' The Boolean is sent as 1 or 0 because the parameter is typed Int32.
					Base.Database45.Database45.AddMySqlParamWithValue(Cmd, "WithImages", MySqlDbType.Int32, If(WithImages, 1, 0))
					Base.Database45.Database45.AddMySqlParamWithValue(Cmd, "IsArchive", MySqlDbType.Int32, state)

					Using odr As DbDataReader = Await Cmd.ExecuteReaderAsync
						While Await odr.ReadAsync
							' Fields are read by ordinal, so their positions must match the
							' query's column order; ordinal 4 is never read. For the photo, a byte
							' array whose first byte is the character "0" yields Nothing, and any
							' other array goes through FromBinary.
							list.Add(New Employee With {
							       .Id = odr.GetInt32(0),
							       .ExterneId = odr.GetString(1),
							       .CompanyId = odr.GetInt32(2),
							       .Benutzername = odr.GetString(5),
							       .Farbe = Color.FromArgb(odr.GetInt32(3)),
							       .Titel = odr.GetString(6),
							       .Kuerzel = odr.GetString(7),
							       .Nachname = odr.GetString(8),
							       .Vorname = odr.GetString(9),
							       .Email = odr.GetString(10),
							       .FunktionFarbe = Color.FromArgb(odr.GetInt32(11)),
							       .FunktionId = odr.GetInt32(12),
							       .FunktionName = odr.GetString(13),
							       .AbteilungId = odr.GetInt32(14),
							       .AbteilungName = odr.GetString(15),
							       .FirmaName = odr.GetString(16),
							       .AutoTaetigkeitName = odr.GetString(17),
							       .LastLogon = odr.GetDateTime(18),
							       .IsLockedOut = odr.GetInt32(19) = 1,
							       .IsAutoBook = odr.GetInt32(20) = 1,
							       .Foto = If(DirectCast(odr.Item(21), Byte()) IsNot Nothing AndAlso DirectCast(odr.Item(21), Byte()).First = Asc("0"c), Nothing, DirectCast(odr.Item(21), Byte()).FromBinary),
							       .Eintritt = odr.GetDateTime(22),
							       .IsAlternativeDRStart = odr.GetInt32(23) = 1,
							       .AlternativeDRStart = odr.GetDateTime(24),
							       .Austritt = odr.GetDateTime(25),
							       .Geloschen = CType(odr.GetInt32(26), EmployeeState)
							       })
							' Runs on each employee right after the initializer has set all of its
							' properties.
							list.Last.SetUnchanged()
						End While
					End Using
				End Using
			End Using

			' The list is empty when no rows match.
			Return list
		End Function
	End Class

End Namespace
