' Represents one stored absence of a user and keeps it in step with the sollzeiten_abwesend table.
' Load and Reload fill an instance through ReadReader from a query that also joins the reason, the
' confirming employee's names and the creator and updater names. Save writes it back in one
' insert-or-update and takes over the new id. Editable setters mark the item modified and raise
' change events, and changing Begin or End first recomputes Sollzeit from a query. Save and Delete
' can mail the absence's user through SendNotification, and instances sort by Begin, then End.
Imports MySql.Data.MySqlClient
Imports Base
Imports Base.Database.ConnStr
Imports Chronos.Query
Imports Chronos.Settings
Imports Chronos.Enums
Imports Base.Extensions

Namespace Absences
''' <summary>
''' Change tracking comes from BindingListItem: setters call SetModified, while ReadReader and Save
''' end with SetUnchanged, so an item counts as unchanged right after loading or saving.
''' </summary>
Public Class Absence

    Inherits BindingListItem
    Implements IComparable(Of Absence)

#Region "Properties"
    Public ReadOnly Property Id As Integer
        Get
            Return prv_Id
        End Get
    End Property

    Public Property UserID As Integer
        Get
            Return prv_UserID
        End Get
        Set(value As Integer)
            ' Each setter returns early on an equal value, so reassigning the current value
            ' neither marks the item modified nor raises an event.
            If prv_UserID = value Then Exit Property
            prv_UserID = value
            SetModified()
            RaisePropertyChanged("UserID")
        End Set
    End Property

    Public Property Begin As Date
        Get
            Return prv_Begin
        End Get
        Set(value As Date)
            If prv_Begin = value Then Exit Property
            prv_Begin = value
            ' The new value is stored before CalcSollzeit runs, because that query reads Begin and
            ' End. The UserID setter does not recompute, so Sollzeit reflects the UserID in place
            ' when Begin or End last changed.
            CalcSollzeit()
            SetModified()
            RaisePropertyChanged("Begin")
        End Set
    End Property

    Public Property [End] As Date
        Get
            Return prv_End
        End Get
        Set(value As Date)
            If prv_End = value Then Exit Property
            prv_End = value
            CalcSollzeit()
            SetModified()
            RaisePropertyChanged("End")
        End Set
    End Property

    ''' <summary>
    ''' Set only by CalcSollzeit or from the SumSoll column in ReadReader; Save writes it back as
    ''' SumSoll.
    ''' </summary>
    Public ReadOnly Property Sollzeit As Decimal
        Get
            Return prv_Sollzeit
        End Get
    End Property

    Public ReadOnly Property DiffDays As Integer
        Get
            Return CountDays(Begin, [End])
        End Get
    End Property

    ''' <summary>
    ''' Asks the query module for the user's target-time sum between Begin and End. Only when the
    ''' result differs does it store it, mark the item modified and raise Sollzeit. Being public, a
    ''' caller can refresh it after changing UserID.
    ''' </summary>
    Public Sub CalcSollzeit()
        Dim dblerg As Decimal = Chronos.Query.Mitarbeiter.GetMA_SollSumBetweenDates(prv_UserID, Begin, [End])
        If prv_Sollzeit = dblerg Then Exit Sub
        prv_Sollzeit = dblerg
        SetModified()
        RaisePropertyChanged("Sollzeit")
    End Sub

    Public Property AbsenceID As GrundID
        Get
            Return prv_AbsenceID
        End Get
        Set(value As GrundID)
            If prv_AbsenceID = value Then Exit Property
            prv_AbsenceID = value
            SetModified()
            RaisePropertyChanged("AbsenceID")
            ' AbsenceName is derived from AbsenceID, so bound views need its change event too.
            RaisePropertyChanged("AbsenceName")
        End Set
    End Property

    Public ReadOnly Property AbsenceName As String
        Get
            Return AbsenceID.GetEnumDescription
        End Get
    End Property

    ''' <summary>
    ''' Filled on load by comparing Ist_ISTZeit from the joined istgrund row with 1; Save passes no
    ''' value for it.
    ''' </summary>
    Public Property IsIstZeit As Boolean
        Get
            Return prv_IsIstZeit
        End Get
        Set(value As Boolean)
            If prv_IsIstZeit = value Then Exit Property
            prv_IsIstZeit = value
            SetModified()
            RaisePropertyChanged("IsIstZeit")
        End Set
    End Property

    Public Property UserConfirmed As Date
        Get
            Return prv_UserConfirmed
        End Get
        Set(value As Date)
            If prv_UserConfirmed = value Then Exit Property
            prv_UserConfirmed = value
            SetModified()
            RaisePropertyChanged("UserConfirmed")
        End Set
    End Property

    Public Property AdminConfirmed As Date
        Get
            Return prv_AdminConfirmed
        End Get
        Set(value As Date)
            If prv_AdminConfirmed = value Then Exit Property
            prv_AdminConfirmed = value
            SetModified()
            RaisePropertyChanged("AdminConfirmed")
        End Set
    End Property

    ''' <summary>
    ''' This and the two name properties are filled only by ReadReader. The names arrive as empty
    ''' strings through IFNULL when no mitarbeiter row matches ChefBestaetigtUserId.
    ''' </summary>
    Public ReadOnly Property AdminConfirmedUserId As Integer
        Get
            Return prv_AdminConfirmedUserId
        End Get
    End Property
    Public ReadOnly Property AdminConfirmedVorname As String
        Get
            Return prv_AdminConfirmedVorname
        End Get
    End Property
    Public ReadOnly Property AdminConfirmedNachname As String
        Get
            Return prv_AdminConfirmedNachname
        End Get
    End Property

    Public ReadOnly Property AdminConfirmedName As String
        Get
            ' With both names empty the result is a single space, not an empty string.
            Return AdminConfirmedVorname & " " & AdminConfirmedNachname
        End Get
    End Property

    Public Property Comment As String
        Get
            Return prv_Comment
        End Get
        Set(value As String)
            If prv_Comment = value Then Exit Property
            prv_Comment = value
            SetModified()
            RaisePropertyChanged("Comment")
        End Set
    End Property

    Public Property CommentVisibility As CommentVisibilityTypes
        Get
            Return prv_CommentVisibility
        End Get
        Set(value As CommentVisibilityTypes)
            If prv_CommentVisibility = value Then Exit Property
            prv_CommentVisibility = value
            SetModified()
            RaisePropertyChanged("CommentVisibility")
        End Set
    End Property


    Public Property Status As AbsenceState
        Get
            Return prv_Status
        End Get
        Set(value As AbsenceState)
            If prv_Status = value Then Exit Property
            prv_Status = value
            SetModified()
            RaisePropertyChanged("Status")
            RaisePropertyChanged("StatusName")
        End Set
    End Property

    Public ReadOnly Property StatusName As String
        Get
            Return Me.Status.GetEnumDescription
        End Get
    End Property

    Public ReadOnly Property NameUpdate As String
        Get
            Return prv_NameUpdate
        End Get
    End Property
    Public ReadOnly Property DateUpdate As Date
        Get
            Return prv_DateUpdate
        End Get
    End Property
    Public ReadOnly Property NameCreate As String
        Get
            Return prv_NameCreate
        End Get
    End Property
    Public ReadOnly Property DateCreate As Date
        Get
            Return prv_DateCreate
        End Get
    End Property

    ''' <summary>
    ''' Example: creator name C and updater name U give 'Erstellt von C', 'um &lt;DateCreate&gt;.',
    ''' a blank line, then 'Zuletzt bearbeitet von U', 'um &lt;DateUpdate&gt;.'. A name that came
    ''' back empty from IFNULL skips its block; with both empty the result is empty.
    ''' </summary>
    Public ReadOnly Property CreateAndUpdateText As String
        Get
            Dim result As String = String.Empty
            If Not String.IsNullOrEmpty(NameCreate) Then
                result &= $"Erstellt von {NameCreate}" & Environment.NewLine &
                          $"um {DateCreate}."
            End If
            If Not String.IsNullOrEmpty(NameUpdate) Then
                If Not String.IsNullOrEmpty(result) Then result &= Environment.NewLine & Environment.NewLine
                result &= $"Zuletzt bearbeitet von {NameUpdate}" & Environment.NewLine &
                           $"um {DateUpdate}."
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Fields are set directly, so no events fire and Sollzeit stays 0 until Begin, End or
    ''' CalcSollzeit runs the query. Begin and End default to today at midnight, UserConfirmed to
    ''' the current time including the clock. Id stays 0, which makes Save insert.
    ''' </summary>
    Public Sub New()
        prv_Begin = Now.Date
        prv_End = Now.Date
        prv_Comment = String.Empty
        prv_UserConfirmed = Now
    End Sub

#End Region

#Region "Methoden"
    Private prv_Id As Integer
    Private prv_UserID As Integer
    Private prv_Begin As Date
    Private prv_End As Date
    Private prv_Sollzeit As Decimal
    Private prv_AbsenceID As GrundID
    Private prv_IsIstZeit As Boolean

    Private prv_UserConfirmed As Date
    Private prv_AdminConfirmed As Date
    Private prv_AdminConfirmedUserId As Integer
    Private prv_AdminConfirmedVorname As String
    Private prv_AdminConfirmedNachname As String

    Private prv_Comment As String
    Private prv_CommentVisibility As CommentVisibilityTypes
    Private prv_Status As AbsenceState

    Private prv_NameUpdate As String
    Private prv_DateUpdate As Date
    Private prv_NameCreate As String
    Private prv_DateCreate As Date

    ''' <summary>
    ''' Copies one reader row into an existing item through its private fields, bypassing setters,
    ''' so no events fire and Sollzeit is taken as stored rather than recomputed. Integer columns
    ''' convert implicitly to the GrundID, CommentVisibilityTypes and AbsenceState enums. The column
    ''' names must match the aliases of the query in Reload.
    ''' </summary>
    Public Shared Function ReadReader(r As MySqlDataReader, item As Absence) As Absence
        item.prv_Id = r.GetInt32("Id")
        item.prv_UserID = r.GetInt32("MitarbeiterId")
        item.prv_Begin = r.GetDateTime("Beginn")
        item.prv_End = r.GetDateTime("Ende")
        item.prv_AbsenceID = r.GetInt32("GrundId")
        item.prv_IsIstZeit = r.GetInt32("Ist_ISTZeit") = 1
        item.prv_UserConfirmed = r.GetDateTime("MABestaetigt")
        item.prv_AdminConfirmed = r.GetDateTime("ChefBestaetigt")
        item.prv_AdminConfirmedUserId = r.GetInt32("ChefBestaetigtUserId")
        item.prv_AdminConfirmedVorname = r.GetString("ChefBestaetigtVorname")
        item.prv_AdminConfirmedNachname = r.GetString("ChefBestaetigtNachname")
        item.prv_Sollzeit = r.GetDecimal("SumSoll")
        item.prv_Comment = r.GetString("Kommentar")
        item.prv_CommentVisibility = r.GetInt32("KommentarSichtbarkeit")
        item.prv_Status = r.GetInt32("Status")
        item.prv_NameUpdate = r.GetString("NameUpdate")
        item.prv_DateUpdate = r.GetDateTime("DateUpdate")
        item.prv_NameCreate = r.GetString("NameCreate")
        item.prv_DateCreate = r.GetDateTime("DateCreate")
        item.SetUnchanged()
        Return item
    End Function

    ''' <summary>
    ''' Creates an item holding only the id and lets Reload fill it; returns Nothing when no row has
    ''' that id.
    ''' </summary>
    Friend Shared Function Load(id As Integer) As Absence
        Dim a As Absence = New Absence With {.prv_Id = id}
        If a.Reload() Then Return a Else Return Nothing
    End Function

    ''' <summary>
    ''' Changes the stored status by id only; no loaded instance is touched, which the instance
    ''' overload below handles on success.
    ''' </summary>
    Public Shared Function SetStatus(id As Integer, newStatus As AbsenceState, sender As String) As Boolean
        Return Query.Abwesenheit.mdlQuery_Abwesenheit.SetAbwesenheitStatus(id, newStatus, sender)
    End Function

    ''' <summary>
    ''' Returns False and leaves every field as it was when no row matches Id; otherwise all fields
    ''' are overwritten and the item is marked unchanged.
    ''' </summary>
    Public Function Reload() As Boolean

        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("AbwID", MySqlDbType.Int32, Me.Id)
        ' LEFT JOINs keep the absence row even when no reason, confirming employee or log user row
        ' matches.
        Using r As MySqlDataReader = SqlHelper.ExecuteReader(ConnStr.ConnectionString(DriverTypes.MySql), "

/*
SET @AbwID=?;
*/

SELECT 
	s.ID,
	s.MitarbeiterID, 
	s.Beginn, 
	s.Ende, 
	ig.Ist_ISTZeit,
	s.MABestaetigt, 
	s.ChefBestaetigt,
	s.ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    s.SumSoll,
	s.GrundID, 
	s.Kommentar,
    s.KommentarSichtbarkeit,
	s.Status,
    IFNULL(lu.Name,'') NameUpdate,
    s.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    s.DateCreate 
FROM sollzeiten_abwesend as s
LEFT JOIN istgrund ig ON s.GrundID =ig.Id 
LEFT JOIN mitarbeiter m2 ON m2.Id = s.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = s.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = s.loguser_Creator 
WHERE s.id=@AbwID;


", parameters.ToArray)
            If r.Read Then ReadReader(r, Me) Else Return False
        End Using
        Return True
    End Function


    Public Function IsOnDate(currentDate As Date) As Boolean
        ' The time part of currentDate is dropped before the Between check, while Begin and End
        ' are used as stored.
        Return currentDate.Date.Between(Begin, [End])
    End Function
    Public Function IsBetweenDates(currentStartDate As Date, currentEndDate As Date) As Boolean
        ' Tests whether Begin to End overlaps the given range; only the given dates lose their
        ' time parts.
        Return Begin.Overlaps([End], currentStartDate.Date, currentEndDate.Date)
    End Function

    Public Function Delete(sender As String) As Boolean
        ' Success means the query module reported exactly 1.
        Dim ret As Boolean = Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit.DelAbwesenheit(Id, sender) = 1
        SendNotification("Abwesenheit wurde gelöscht.")
        Return ret
    End Function
    Public Function Save() As Boolean
        ' Only dates are compared, so a same-day absence passes. Example: Begin on the 5th at
        ' 14:00 and End on the 5th at 08:00 both count as the 5th and the save goes ahead.
        If Begin.Date > [End].Date Then Throw New Exception("Beginndatum der Abwesenheit ist größer als das Enddatum.")

        Dim parameters As New List(Of MySqlParameter)
        parameters.AddWithValue("Id", MySqlDbType.Int32, Me.Id)
        parameters.AddWithValue("MitarbeiterID", MySqlDbType.Int32, Me.UserID)
        ' Begin and End are stored without their time parts, whatever the properties hold.
        parameters.AddWithValue("Beginn", MySqlDbType.DateTime, Me.Begin.Date)
        parameters.AddWithValue("Ende", MySqlDbType.DateTime, Me.End.Date)
        parameters.AddWithValue("MABestaetigt", MySqlDbType.DateTime, Me.UserConfirmed)
        parameters.AddWithValue("ChefBestaetigt", MySqlDbType.DateTime, Me.AdminConfirmed)
        ' Always the current user's id. On insert the SQL stores it only when the saved status is
        ' 2, and 0 otherwise.
        parameters.AddWithValue("ChefBestaetigtUserId", MySqlDbType.Int32, CurrentUser.UserID)
        parameters.AddWithValue("SumSoll", MySqlDbType.Decimal, Me.Sollzeit)

        'Tab 3
        parameters.AddWithValue("GrundID", MySqlDbType.Int32, CInt(Me.AbsenceID))
        parameters.AddWithValue("Kommentar", MySqlDbType.VarChar, Me.Comment)
        parameters.AddWithValue("KommentarSichtbarkeit", MySqlDbType.Int32, CInt(Me.CommentVisibility))
        parameters.AddWithValue("Status", MySqlDbType.Int32, CInt(Me.Status))

        ' On insert this id fills both loguser_Creator and loguser_Updater; on update only
        ' loguser_Updater changes, so the creator stays.
        parameters.AddWithValue("loguserId", MySqlDbType.Int32, CurrentUser.LogUserId)
        ' Id 0 inserts, any other Id updates through ON DUPLICATE KEY. In the update part, the
        ' ChefBestaetigtUserId assignment must stay above status=@Status. MySQL applies
        ' assignments left to right, so Status there still holds the old value and the confirmer
        ' is kept from the first confirmation. For a new row the returned id is the one this
        ' insert got.
        Dim AbwId As Integer = SqlHelper.ExecuteScalar(ConnStr.ConnectionString(DriverTypes.MySql), "

/*
set @ID=?;
set @MitarbeiterID=?;
set @Beginn=?;
set @Ende=?;
set @MABestaetigt=?;
set @ChefBestaetigt=?;
set @ChefBestaetigtUserId=?;
set @SumSoll=?;

set @GrundID=?;
set @Kommentar=?;
set @KommentarSichtbarkeit=?;
set @Status=?;
set @loguserId=?;
*/

INSERT INTO sollzeiten_abwesend (
    ID,
    mitarbeiterid,
    beginn,
    ende,
    mabestaetigt,
    ChefBestaetigt,
    ChefBestaetigtUserId,
    SumSoll,

    grundid,
    Kommentar,
    KommentarSichtbarkeit,
    status,
    loguser_Updater,
    dateupdate,
    loguser_Creator,
    datecreate
) 
VALUES (
    @ID,
    @MitarbeiterID,
    @Beginn,
    @Ende,
    @MABestaetigt,
    @ChefBestaetigt,
    IF(@Status=2,@ChefBestaetigtUserId,0),
    @SumSoll,

    @GrundID,
    @Kommentar,
    @KommentarSichtbarkeit,
    @Status,
    @loguserId,
    NOW(),
    @loguserId,
    NOW()
    ) 
ON DUPLICATE KEY UPDATE 
    ID=@ID,
    mitarbeiterid=@MitarbeiterID,
    beginn=@Beginn,
    ende=@Ende,
    mabestaetigt=@MABestaetigt,
    ChefBestaetigt=@ChefBestaetigt,
    #Nur updaten, wenn Status 2 frisch gesetzt wird
    ChefBestaetigtUserId=IF(Status<2 AND @Status=2,@ChefBestaetigtUserId,ChefBestaetigtUserId),
    SumSoll=@SumSoll,

    grundid=@GrundID,
    Kommentar=@Kommentar,
    KommentarSichtbarkeit=@KommentarSichtbarkeit,
    status=@Status,
    loguser_Updater=@loguserId,
    dateupdate=NOW()
;

SELECT IF(@ID=0,LAST_INSERT_ID(),@ID) AS AbwID;

", parameters.ToArray)

        ' For an update the query returns @ID, so the id is unchanged; a new row's id is taken
        ' only when positive.
        If AbwId > 0 Then prv_Id = AbwId

        SetUnchanged()
        SendNotification("Abwesenheit wurde erstellt/aktualisiert.")
        Return AbwId > 0
    End Function

    ''' <summary>
    ''' Returns without a mail when the current user's company has planner notifications off, or
    ''' when the current user is the absence's own user. Only changes made by someone else reach the
    ''' user.
    ''' </summary>
    Public Sub SendNotification(BodyText As String)
        If Not Companys(CurrentUser.CompanyID).NotifyPlannerChanges Then Exit Sub
        If CurrentUser.UserID = UserID Then Exit Sub
        ' Dates join through their default string conversion, so the subject reads '<reason>:
        ' <Begin> - <End>' in the current culture's format, times included.
        Dim topic As String = AbsenceName & ": " & Begin & " - " & [End]
        Dim txt As String = BodyText & Environment.NewLine & Environment.NewLine &
                            "Grund:" & vbTab & vbTab & AbsenceName & Environment.NewLine &
                            "Beginn:" & vbTab & Begin & Environment.NewLine &
                            "Ende:" & vbTab & vbTab & [End]
        ' The comment line is appended only for a non-empty comment; tabs align the values under
        ' their labels.
        If Me.Comment <> String.Empty Then
            txt &= Environment.NewLine & "Kommentar:" & vbTab & Me.Comment
        End If
        Query.Mail.mdlQuery_Mail.SetMail(0, topic, txt, txt.Length, CurrentUser.UserID, 0, 0, {UserID})

    End Sub


    ''' <summary>
    ''' Updates the stored status through the shared overload with this item's Id, then assigns
    ''' Status only on success. That assignment goes through the setter, so the item is marked
    ''' modified and raises Status and StatusName though the database already holds the value.
    ''' </summary>
    Public Function SetStatus(newStatus As AbsenceState, sender As String) As Boolean
        Dim retVal As Boolean = SetStatus(Id, newStatus, sender)
        If retVal Then Status = newStatus
        Return retVal
    End Function

    ''' <summary>
    ''' Orders by Begin, then by End for equal begins; Nothing sorts before any item. Example: two
    ''' absences both beginning on the 3rd and ending on the 5th and the 4th compare by End, so the
    ''' one ending on the 4th comes first.
    ''' </summary>
    Public Function CompareTo(other As Absence) As Integer Implements IComparable(Of Absence).CompareTo
        If other Is Nothing Then Return 1
        If Begin = other.Begin Then
            Return [End].CompareTo(other.End)
        End If
        Return Begin.CompareTo(other.Begin)
    End Function
#End Region
End Class

End Namespace
