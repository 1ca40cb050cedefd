' Reads and edits a tree stored in nested-set form, where each node carries LFT and RGT bounds and
' a Level. Each SQL command receives the name of the tree's table as a Varchar parameter value, so
' one set of commands serves several tree tables. GetNestedSet fills a NewDT-built table, while
' SetNode and DelNode return the non-query helper's Boolean.
Imports Base

Namespace Query.NestedSet
Module mdlQuery_NestedSet

	''' <summary>Nested Set auslesen</summary>
	Enum enGetNestedSet
		ID
		LFT
		RGT
		Name
		Level
	End Enum
	Public Function GetNestedSet(strTable As String) As DataTable
		' Ergebnistabelle erzeugen
		Dim DataT As DataTable
		DataT = NewDT.NestedSet.mdlNewDT_NestedSet.GetNestedSet
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.NestedSet.GetNestedSet,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("@Table", Database.DBDataType.Varchar, strTable)
			' Command ausführen
			DBActions.ExecReaderAsync(Command, DataT, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
		Return DataT
	End Function

	''' <summary>Nested Set Eintrag setzen. Anlegen oder ändern.</summary>
	Public Function SetNode(strTable As String, intRGT As Integer, strNodeName As String) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.NestedSet.SetNode,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("Table", Database.DBDataType.Varchar, strTable)
			' The node is given only by an RGT value and its name. No ID is sent, so the position
			' within the tree is all that locates the write.
			Command.AddParameter("RGT", Database.DBDataType.Bigint, intRGT)
			Command.AddParameter("NodeName", Database.DBDataType.Varchar, strNodeName)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

	''' <summary>Nested Set Eintrag löschen</summary>
	Public Function DelNode(strTable As String, intLFT As Integer, intRGT As Integer) As Boolean
		' Command vorbereiten
		Using Command As New Database.DBCommand(CSQLCmd.NestedSet.DelNode,
												  Database.Connection)
			' Parameter zuweisen
			Command.AddParameter("Table", Database.DBDataType.Varchar, strTable)
			' Both bounds are passed. In the nested-set layout the interval from LFT to RGT spans
			' the node and all of its descendants.
			Command.AddParameter("LFT", Database.DBDataType.Bigint, intLFT)
			Command.AddParameter("RGT", Database.DBDataType.Bigint, intRGT)
			' Command ausführen
			Return DBActions.ExecNonQueryAsync(Command, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Using
	End Function

End Module
End Namespace
