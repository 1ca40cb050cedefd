' Treats all abwkonten rows sharing one Id_Head as a single group booking, with one reason, day,
' value and manual comment applied to several users. Items maps each member's user id to that
' user's row id, and header values come from the first row read into an empty item.
' GetItemsByCompany and Reload fill items through ReadReader. Save writes each member through
' SetKontoValue under the same head, and Delete sets geloschen to 2 on all rows of the head;
' reading takes only rows with geloschen 0.
Imports Base
Imports Base.Database.ConnStr
Imports Base.Extensions
Imports Chronos.Enums
Imports Chronos.Query
Imports MySql.Data.MySqlClient

Public Class AbwKontoGroupItem
    Inherits BindingListItem
#Region "Properties"
    ''' <summary>
    ''' 0 until saved; Save treats any IdHead above 0 as an existing group and otherwise draws a new
    ''' one.
    ''' </summary>
    Private prv_IdHead As Integer
    Private prv_TurnusId As Integer
    Private prv_GrundId As GrundID
    Private prv_Tagesdatum As Date


    Private prv_Wert As Decimal
    ''' <summary>
    ''' Passed with every member row in Save, so all rows of a group carry the same comment kind.
    ''' </summary>
    Private Const AbwKommentarId As Absences.AbwKommentarId = Absences.AbwKommentarId.Gruppenbuchung
    Private prv_ManKommentar As String = String.Empty
    Private prv_DateCalc As Date
    Private prv_DateUpdate As Date
    Private prv_DateCreate As Date
    ReadOnly Property IdHead() As Integer
        Get
            Return prv_IdHead
        End Get
    End Property

    ReadOnly Property TurnusId() As Integer
        Get
            Return prv_TurnusId
        End Get
    End Property

    Property GrundId() As GrundID
        Get
            Return prv_GrundId
        End Get
        Set(ByVal value As GrundID)
            If prv_GrundId = value Then Exit Property
            prv_GrundId = value
            RaisePropertyChanged("GrundId")
        End Set
    End Property
    Property Tagesdatum() As Date
        Get
            Return prv_Tagesdatum
        End Get
        Set(ByVal value As Date)
            ' Only the date part is kept, so assigning the same day with another time is a no-op.
            If prv_Tagesdatum = value.Date Then Exit Property
            prv_Tagesdatum = value.Date
            RaisePropertyChanged("Tagesdatum")
        End Set
    End Property

    ''' <summary>
    ''' Returns the item even when no row has that head; Items is then empty and every header field
    ''' except IdHead keeps its default.
    ''' </summary>
    Public Shared Function GetItem(IdHead As Integer) As AbwKontoGroupItem
        Dim tmp As New AbwKontoGroupItem With {.prv_IdHead = IdHead}
        tmp.Reload()
        Return tmp
    End Function
    ''' <summary>
    ''' Rows come sorted by Id_Head, so each group's rows are contiguous and a new item starts
    ''' whenever the head changes. Example: heads 5, 5, 7 yield two items, the first with two users.
    ''' </summary>
    Public Shared Function GetItemsByCompany(companyId As Integer) As SortableBindingList(Of AbwKontoGroupItem)
        Dim tmp As New SortableBindingList(Of AbwKontoGroupItem)

        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("CompanyId", MySqlDbType.Int32, companyId)
        Using r As MySqlDataReader = SqlHelper.ExecuteReader(ConnStr.ConnectionString(DriverTypes.MySql), "


/*
SET @CompanyId=1;
*/


SELECT
    a.Id,
    a.Id_Head,
    a.MitarbeiterID UserId,
    a.TurnusId,
    a.GrundId,
    a.Tagesdatum,
    a.Wert,
    a.AbwKommentarId,
    a.ManKommentar,
    a.Geloschen Deleted,
    a.DateCalc,
    a.DateUpdate,
    a.DateCreate 
FROM mitarbeiter m 
JOIN abwkonten a ON m.Id = a.MitarbeiterID 
WHERE a.Id_Head > 0 
    AND m.FirmaID = @CompanyId
    AND a.AbwKommentarId = 102 # GRUPPENBUCHUNG
    AND a.geloschen = 0
ORDER BY a.Id_Head;


", parameters.ToArray)
            ' The placeholder has IdHead 0 while the query returns only heads above 0, so the
            ' first row always starts a new group and the placeholder is never added.
            Dim Group As New AbwKontoGroupItem
            Do While r.Read
                If Group.IdHead <> r.GetInt32("Id_Head") Then
                    Group = New AbwKontoGroupItem With {.prv_IdHead = r.GetInt32("Id_Head")}
                    tmp.Add(Group)
                End If
                ReadReader(r, Group)
            Loop
        End Using
        Return tmp
    End Function
    ''' <summary>
    ''' Header fields come only from the first row read into an empty item; later rows just add
    ''' their user. A user already in Items makes Dictionary.Add throw; Reload clears Items before
    ''' reading.
    ''' </summary>
    Private Shared Function ReadReader(r As MySqlDataReader, item As AbwKontoGroupItem) As AbwKontoGroupItem
        If item.Items.Count = 0 Then
            item.prv_IdHead = r.GetInt32("Id_Head")
            item.prv_TurnusId = r.GetInt32("TurnusId")
            item.prv_GrundId = r.GetInt32("GrundId")
            item.prv_Tagesdatum = r.GetDateTime("Tagesdatum").Date

            item.prv_Wert = r.GetDecimal("Wert")

            item.prv_ManKommentar = r.GetString("ManKommentar")
            item.prv_DateCalc = r.GetDateTime("DateCalc")
            item.prv_DateUpdate = r.GetDateTime("DateUpdate")
            item.prv_DateCreate = r.GetDateTime("DateCreate")
        End If
        item.Items.Add(r.GetInt32("UserId"), r.GetInt32("Id"))
        item.SetUnchanged()
        Return item
    End Function
    Property Wert() As Decimal
        Get

            Return prv_Wert
        End Get
        Set(ByVal value As Decimal)
            If prv_Wert = value Then Exit Property

            prv_Wert = value
            RaisePropertyChanged("Wert")
        End Set
    End Property

    Property ManKommentar() As String
        Get
            Return prv_ManKommentar
        End Get
        Set(ByVal value As String)
            If prv_ManKommentar = value Then Exit Property
            prv_ManKommentar = value
            RaisePropertyChanged("ManKommentar")
        End Set
    End Property
    ReadOnly Property DateCalc() As Date
        Get
            Return prv_DateCalc
        End Get
    End Property
    ReadOnly Property DateUpdate() As Date
        Get
            Return prv_DateUpdate
        End Get
    End Property
    ReadOnly Property DateCreate() As Date
        Get
            Return prv_DateCreate
        End Get
    End Property
    ReadOnly Property UserCount As Integer
        Get
            Return Items.Count
        End Get
    End Property
    ReadOnly Property UserList As List(Of Integer)
        Get
            ' Returns a new list of user ids, so changing it leaves the group untouched.
            Return Items.Keys.ToList
        End Get
    End Property
    ''' <summary>
    ''' Key is the user id, value the abwkonten row id; a user can appear only once per group.
    ''' </summary>
    Private ReadOnly Items As Dictionary(Of Integer, Integer)
#End Region

#Region "Methoden"
    Public Sub New()
        Items = New Dictionary(Of Integer, Integer)
    End Sub
    Public Sub AddItem(userId As Integer, id As Integer)
        ' Dictionary.Add throws when the user is already a member.
        Items.Add(userId, id)
    End Sub
    Public Sub DeleteItem(userId As Integer)
        Items.Remove(userId)
    End Sub
    ''' <summary>
    ''' Matches on the row id stored as value, not on the user key. The loop runs over a ToList
    ''' copy, because removing entries while enumerating the dictionary itself would throw.
    ''' </summary>
    Public Sub DeleteItemByUser(Id As Integer)
        For Each Item As KeyValuePair(Of Integer, Integer) In Items.ToList()
            If Item.Value = Id Then
                Items.Remove(Item.Key)
            End If
        Next
    End Sub

    Public Sub Reload()
        Reload(IdHead)
    End Sub
    Private Sub Reload(idHead As Integer)
        ' Cleared first so ReadReader takes the header again from the first row and meets no users
        ' already present.
        Items.Clear()
        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("IdHead", MySqlDbType.Int32, idHead)

        Using r As MySqlDataReader = SqlHelper.ExecuteReader(ConnStr.ConnectionString(DriverTypes.MySql), "


/*
SET @IdHead=1;
*/

SELECT
    a.Id,
    a.Id_Head,
    a.MitarbeiterID UserId,
    a.TurnusId,
    a.GrundId,
    a.Tagesdatum,
    a.Wert,
    a.AbwKommentarId,
    a.ManKommentar,
    a.Geloschen Deleted,
    a.DateCalc,
    a.DateUpdate,
    a.DateCreate 
FROM abwkonten a
WHERE Id_Head=@IdHead
    AND a.geloschen = 0;


", parameters.ToArray)
            Do While r.Read
                ReadReader(r, Me)
            Loop
        End Using
    End Sub
    ''' <summary>
    ''' Always returns True. Example for existing head 5: all its rows are flagged 3, each current
    ''' member is written under head 5, then rows still flagged 3 are set to 2. A new group gets the
    ''' highest Id_Head plus 1, or 1 on an empty table.
    ''' </summary>
    Public Function Save() As Boolean
        Dim UpdateMode As Boolean = IdHead > 0
        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("IdHead", MySqlDbType.Int32, IdHead)

        If UpdateMode Then
            SqlHelper.ExecuteNonQuery(ConnStr.ConnectionString(DriverTypes.MySql), "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=3
WHERE Id_Head=@IdHead;

", parameters.ToArray)
        End If

        If Not UpdateMode Then
            prv_IdHead = SqlHelper.ExecuteScalar(ConnStr.ConnectionString(DriverTypes.MySql), "


SELECT
    IFNULL(MAX(Id_Head),0) + 1 Id_Head
FROM abwkonten a;


", Nothing)
        End If
        For Each Item As KeyValuePair(Of Integer, Integer) In Items
            ' The row id and user id come from Items; the rest are the shared header values.
            Query.Abwesenheit.mdlQuery_Abwesenheit.SetKontoValue(Item.Value, Item.Key, GrundId, Tagesdatum, Wert, AbwKommentarId, ManKommentar, IdHead)
        Next

        If UpdateMode Then
            SqlHelper.ExecuteNonQuery(ConnStr.ConnectionString(DriverTypes.MySql), "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=2
WHERE Id_Head=@IdHead AND geloschen=3;

", parameters.ToArray)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Only database rows change; Items and IdHead stay as they are, and True is returned whatever
    ''' the update affected.
    ''' </summary>
    Public Function Delete() As Boolean
        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("IdHead", MySqlDbType.Int32, IdHead)
        SqlHelper.ExecuteNonQuery(ConnStr.ConnectionString(DriverTypes.MySql), "


/*
SET @IdHead=1;
*/

UPDATE abwkonten 
    SET geloschen=2
WHERE Id_Head=@IdHead;

", parameters.ToArray)
        Return True
    End Function

#End Region
End Class
