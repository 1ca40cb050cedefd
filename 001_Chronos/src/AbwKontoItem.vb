' Holds one row of the abwkonten table as a bindable item whose editable properties raise change
' notifications only when a value really differs. GetItem and Reload fill the item by Id through a
' parameterised MySQL query and hand the reader to ReadReader. ReadReader writes straight into the
' private fields and then marks the item unchanged, so loading does not count as an edit. Save and
' Delete pass the current values to the shared SetKontoValue and DelKontoValue helpers and turn
' their returned counts into a Boolean.
Option Explicit On
Option Strict On
Imports Chronos.Query.SqlHelper
Imports Chronos.Query.Abwesenheit
Imports Base.Extensions.MySqlParameterExtensions
Public Class AbwKontoItem : Inherits Base.BindingListItem
	Private prv_Id As Integer
	Private prv_UserId As Integer
	Private prv_TurnusId As Integer
	Private prv_GrundId As Enums.GrundID
	Private prv_Tagesdatum As DateTime
	Private prv_Wert As Decimal
	Private prv_AbwKommentarId As Absences.AbwKommentarId
	Private prv_ManKommentar As String
	Private prv_Deleted As Boolean
	Private prv_DateCalc As DateTime
	Private prv_DateUpdate As DateTime
	Private prv_DateCreate As DateTime

	''' <summary>
	''' If no row matches the Id, the item keeps that Id with every other field at its default, and
	''' ManKommentar stays empty as set by the constructor.
	''' </summary>
	Public Shared Function GetItem(ByVal Id As Integer) As AbwKontoItem
		Dim _item As New AbwKontoItem With {.prv_Id = Id}
		_item.Reload()
		Return _item
	End Function

	''' <summary>
	''' Fields are assigned directly, so no PropertyChanged events fire during loading. SetUnchanged
	''' runs only after every column is read. Columns are looked up by name, so extra columns in the
	''' query, such as Id_Head, are ignored.
	''' </summary>
	Public Shared Function ReadReader(ByVal r As MySql.Data.MySqlClient.MySqlDataReader, ByVal item As AbwKontoItem) As AbwKontoItem
		item.prv_Id = r.GetInt32("Id")
		item.prv_UserId = r.GetInt32("UserId")
		item.prv_TurnusId = r.GetInt32("TurnusId")
		item.prv_GrundId = CType(r.GetInt32("GrundId"), Enums.GrundID)
		' The time of day is dropped here, so loaded values follow the same day-only rule as the
		' setter.
		item.prv_Tagesdatum = r.GetDateTime("Tagesdatum").Date
		item.prv_Wert = r.GetDecimal("Wert")
		item.prv_AbwKommentarId = CType(r.GetInt32("AbwKommentarId"), Absences.AbwKommentarId)
		item.prv_ManKommentar = r.GetString("ManKommentar")
		' Only a stored value of exactly 1 counts as deleted; any other number reads as not
		' deleted.
		item.prv_Deleted = (r.GetInt32("Deleted") = 1)
		item.prv_DateCalc = r.GetDateTime("DateCalc")
		item.prv_DateUpdate = r.GetDateTime("DateUpdate")
		item.prv_DateCreate = r.GetDateTime("DateCreate")
		item.SetUnchanged()
		Return item
	End Function

	Public ReadOnly Property Id() As Integer
		Get
			Return prv_Id
		End Get
	End Property
	Public Property UserId() As Integer
		Get
			Return prv_UserId
		End Get
		Set(ByVal value As Integer)
			If prv_UserId <> value Then
				prv_UserId = value
				RaisePropertyChanged("UserId")
			End If
		End Set
	End Property
	Public ReadOnly Property TurnusId() As Integer
		Get
			Return prv_TurnusId
		End Get
	End Property
	Public Property GrundId() As Enums.GrundID
		Get
			Return prv_GrundId
		End Get
		Set(ByVal value As Enums.GrundID)
			If prv_GrundId <> value Then
				prv_GrundId = value
				RaisePropertyChanged("GrundId")
			End If
		End Set
	End Property
	Public Property Tagesdatum() As DateTime
		Get
			Return prv_Tagesdatum
		End Get
		Set(ByVal value As DateTime)
			' The comparison uses the date part, so a new value on the same day at a different
			' time changes nothing and raises no event.
			If prv_Tagesdatum <> value.Date Then
				prv_Tagesdatum = value.Date
				RaisePropertyChanged("Tagesdatum")
			End If
		End Set
	End Property
	Public Property Wert() As Decimal
		Get
			Return prv_Wert
		End Get
		Set(ByVal value As Decimal)
			If prv_Wert <> value Then
				prv_Wert = value
				RaisePropertyChanged("Wert")
			End If
		End Set
	End Property
	Public Property AbwKommentarId() As Absences.AbwKommentarId
		Get
			Return prv_AbwKommentarId
		End Get
		Set(ByVal value As Absences.AbwKommentarId)
			If prv_AbwKommentarId <> value Then
				prv_AbwKommentarId = value
				RaisePropertyChanged("AbwKommentarId")
			End If
		End Set
	End Property
	Public Property ManKommentar() As String
		Get
			Return prv_ManKommentar
		End Get
		Set(ByVal value As String)
			' VB string comparison treats Nothing and an empty string as equal, so switching
			' between them raises no event.
			If prv_ManKommentar <> value Then
				prv_ManKommentar = value
				RaisePropertyChanged("ManKommentar")
			End If
		End Set
	End Property
	Public ReadOnly Property Deleted() As Boolean
		Get
			Return prv_Deleted
		End Get
	End Property
	Public ReadOnly Property DateCalc() As DateTime
		Get
			Return prv_DateCalc
		End Get
	End Property
	Public ReadOnly Property DateUpdate() As DateTime
		Get
			Return prv_DateUpdate
		End Get
	End Property
	Public ReadOnly Property DateCreate() As DateTime
		Get
			Return prv_DateCreate
		End Get
	End Property

	Public Sub New()
		prv_ManKommentar = String.Empty
	End Sub

	Public Sub Reload()
		Reload(Id)
	End Sub

	''' <summary>
	''' When the query returns no row, the fields keep their earlier values rather than being
	''' cleared.
	''' </summary>
	Private Sub Reload(ByVal Id As Integer)
		Dim params As New List(Of MySql.Data.MySqlClient.MySqlParameter)
		params.AddWithValue("Id", MySql.Data.MySqlClient.MySqlDbType.Int32, Id)
		Using r As MySql.Data.MySqlClient.MySqlDataReader = ExecuteReader(Base.Database.ConnStr.ConnStr.ConnectionString(Base.DriverTypes.MYSQL), "" & vbNewLine &
"" & vbNewLine &
"" & vbNewLine &
"/*" & vbNewLine &
"SET @Id=1;" & vbNewLine &
"*/" & vbNewLine &
"" & vbNewLine &
"SELECT" & vbNewLine &
"    a.Id," & vbNewLine &
"    a.Id_Head," & vbNewLine &
"    a.MitarbeiterID UserId," & vbNewLine &
"    a.TurnusId," & vbNewLine &
"    a.GrundId," & vbNewLine &
"    a.Tagesdatum," & vbNewLine &
"    a.Wert," & vbNewLine &
"    a.AbwKommentarId," & vbNewLine &
"    a.ManKommentar," & vbNewLine &
"    a.Geloschen Deleted," & vbNewLine &
"    a.DateCalc," & vbNewLine &
"    a.DateUpdate," & vbNewLine &
"    a.DateCreate " & vbNewLine &
"FROM abwkonten a" & vbNewLine &
"WHERE Id=@Id;" & vbNewLine &
"" & vbNewLine &
"" & vbNewLine &
"", params.ToArray)
			If r.Read Then
				ReadReader(r, Me)
			End If
		End Using
	End Sub

	Public Function Save() As Boolean
		' Wert is passed on as a Double, and any positive count from the helper means success. The
		' item is not reloaded afterwards, so Id and the date fields keep their old values.
		Return SetKontoValue(Id, UserId, GrundId, Tagesdatum, CDbl(Wert), AbwKommentarId, ManKommentar, 0) > 0
	End Function

	Public Function Delete() As Boolean
		' The flag is overwritten by the outcome, so a delete that affects no rows sets Deleted to
		' False even if it was True before.
		prv_Deleted = (DelKontoValue(Id) > 0)
		Return Deleted
	End Function

End Class
