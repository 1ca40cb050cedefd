' Provides the database access behind internal mail: messages, their receivers, read times, the
' Bestaetigt mark and each user's mail folders. Message methods use DBCommand and the DBActions
' helpers with statements from CSQLCmd.Mail. Folder methods run SQL held in this module directly
' through MySqlHelper on the ConnStr connection string. Saving a mail takes two steps: SetMail
' stores the message and yields its id, then SetMailReceivers adds one row per employee id for
' that mail. MailFolder objects track edits, and GetFolders and SetFolder reset that tracking
' after reading or saving.
Imports Base_ModDB = Base.Database
Imports Base_DBActions = Base.DBActions
Imports Base
Imports Base.Extensions

Namespace Query.Mail
    Public Module mdlQuery_Mail
#Region "Enums"

        ''' <summary>
        ''' Members of both enums are numbered from 0 in declaration order, so inserting or moving a
        ''' member shifts the value of every member after it.
        ''' </summary>
        Public Enum enGetMailReceivers

            f_Name
            ID
            MitarbeiterID
            Nachname
            Vorname
            GesehenCK
            Gesehen
            GelesenCK
            Gelesen
            BestaetigtCK
            Bestaetigt

        End Enum

        Public Enum enGetMail
            ID
            Sender_MitarbeiterID
            Von

            Empfaenger
            Betreff
            Body
            Important
            [ReadOnly]
            Empfangen
            IsOK
            DateOK
        End Enum
#End Region

        ''' <summary>
        ''' Lists a user's folders with Deleted=0, IsPosteingang folders first, and each group by
        ''' SortOrder.
        ''' </summary>
        Private ReadOnly GetFoldersSql As String =
        "

SELECT Id,Userid,Name,SortOrder,IsPosteingang
FROM mail_folder
WHERE Deleted=0
  AND UserId=@UserId 
ORDER BY IsPosteingang DESC,SortOrder;

"

        Private ReadOnly SetFolderSql As String =
        "

SET @NewSortOrder=IFNULL(IF(
        @SortOrder>0,
        @SortOrder,
        (SELECT MAX(SortOrder)+1 
        FROM mail_folder 
        WHERE UserId=@UserId 
        AND IsPosteingang=@IsPosteingang)
    ),1);


INSERT INTO mail_folder (Id,Userid,Name,SortOrder,IsPosteingang)
VALUES (
    @Id,
    @Userid,
    @Name,
    @NewSortOrder,
    @IsPosteingang
)
ON DUPLICATE KEY UPDATE
    Id=LAST_INSERT_ID(@Id),
    Name=@Name,
    SortOrder=@NewSortOrder
;

SELECT LAST_INSERT_ID();

"
        ''' <summary>
        ''' Soft delete: the row stays and only its flag is set, which GetFoldersSql and the
        ''' neighbour search in MoveFolderOrderSql filter out.
        ''' </summary>
        Private ReadOnly DelFolderSql As String =
        "

UPDATE mail_folder SET deleted=1
WHERE Id=@Id;

"

        Private ReadOnly MoveFolderOrderSql As String =
        "

/*
SET @FolderId=5;
SET @IncreaseSortOrder=0;
*/

SELECT SortOrder,UserId,IsPosteingang INTO @SortOrder,@UserId,@IsPosteingang
FROM mail_folder 
WHERE Id=@FolderId;

SET @OtherFolderId=
	IF(@IncreaseSortOrder=1,
		(SELECT Id
		FROM mail_folder 
		WHERE UserId=@UserId 
			AND IsPosteingang=@IsPosteingang
			AND SortOrder>@SortOrder
			AND Deleted=0
		ORDER BY sortorder LIMIT 1),
		(SELECT Id
		FROM mail_folder 
		WHERE UserId=@UserId 
			AND IsPosteingang=@IsPosteingang
			AND SortOrder<@SortOrder
			AND Deleted=0
		ORDER BY sortorder DESC LIMIT 1)
	)
;
	
SET @OtherSortOrder=(
	SELECT SortOrder
	FROM mail_folder 
	WHERE Id=@OtherFolderId
);

#Debugzwecke												
#SELECT @FolderId,@SortOrder,@OtherFolderId,@OtherSortOrder;
UPDATE mail_folder SET SortOrder=IFNULL(@OtherSortOrder,SortOrder) WHERE id=@FolderId;
UPDATE mail_folder SET SortOrder=@SortOrder WHERE id=@OtherFolderId;


"
        ''' <summary>
        ''' Starts from the table layout given by NewDT.Mail.GetMailReceivers and lets
        ''' ExecReaderAsync fill it with the receivers of one mail.
        ''' </summary>
        Public Function GetMailReceivers(intMailID As Integer) As DataTable

            Dim tbl As DataTable = NewDT.Mail.GetMailReceivers
            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.GetMailReceivers, Base_ModDB.Database.Connection)
                dbc.AddParameter("MailID", Base_ModDB.DBDataType.Int32, intMailID)
                Base_DBActions.ExecReaderAsync(dbc, tbl, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return tbl

        End Function

        ''' <summary>
        ''' Reuses one command for all receivers: the mail id is bound once, and only MitarbeiterID
        ''' changes before each execution. It stops at the first failed execution and returns False;
        ''' rows written for earlier receivers are not removed here. An empty list runs nothing and
        ''' returns True. The command's ID parameter is bound as 0.
        ''' </summary>
        Public Function SetMailReceivers(ID As Integer, intMailID As Integer, intMAID As List(Of Integer)) As Boolean

            Dim blnRes As Boolean
            blnRes = True

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.SetMailReceivers, Base_ModDB.Database.Connection)
                dbc.AddParameter("ID", Base_ModDB.DBDataType.Int32, 0)
                dbc.AddParameter("mail_nachrichtID", Base_ModDB.DBDataType.Int32, intMailID)
                dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, 0)
                For Each MAID As Integer In intMAID
                    dbc.SetParameter("MitarbeiterID", MAID)
                    If Not Base_DBActions.ExecNonQueryAsync(dbc, Reflection.MethodBase.GetCurrentMethod.Name) Then
                        blnRes = False
                        Exit For
                    End If
                Next MAID
            End Using

            Return blnRes

        End Function

        ''' <summary>
        ''' Marking as read stores the current local time, and marking as unread stores 1/1/1900 in
        ''' its place, so the column always receives a date.
        ''' </summary>
        Public Function SetMailRead(MailID As Integer, UserID As Integer, IsRead As Boolean) As Integer

            Dim intRes As Integer

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.SetMailRead, Base_ModDB.Database.Connection)
                dbc.AddParameter("MailID", Base_ModDB.DBDataType.Int32, MailID)
                dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, UserID)
                dbc.AddParameter("ReadDateTime", Base_ModDB.DBDataType.Timestamp, If(IsRead, Now, #1/1/1900#))
                Base_DBActions.ExecNonQueryAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return intRes

        End Function

        ''' <summary>
        ''' The Boolean IsPosteingang is sent as 1 or 0, and the current user's AutoMailReadOnOpen
        ''' setting is passed along, so CurrentUser.Settings must be available.
        ''' </summary>
        Public Function GetMail(intMailID As Integer, IsPosteingang As Boolean, intUserID As Integer) As DataTable

            Dim tblRes As DataTable = NewDT.Mail.GetMail()
            Dim intIsPosteingang As Integer = 0

            If IsPosteingang Then intIsPosteingang = 1

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.GetMail, Base_ModDB.Database.Connection)

                dbc.AddParameter("MailID", Base_ModDB.DBDataType.Int32, intMailID)
                dbc.AddParameter("IsPosteingang", Base_ModDB.DBDataType.Int32, intIsPosteingang)
                dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, intUserID)
                dbc.AddParameter("AutoMailReadOnOpen", Base_ModDB.DBDataType.Int32, If(CurrentUser.Settings.Mail.AutoMailReadOnOpen, 1, 0))
                Base_DBActions.ExecReaderAsync(dbc, tblRes, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return tblRes

        End Function
        ''' <summary>
        ''' Reads folders with MySqlHelper instead of DBCommand, using the ConnStr connection
        ''' string; IsPosteingang is True only when the column is exactly 1.
        ''' </summary>
        Public Function GetFolders(UserId As Integer) As SortableBindingList(Of MailFolder)

            Dim res As New SortableBindingList(Of MailFolder)

            Dim params As New Generic.List(Of MySql.Data.MySqlClient.MySqlParameter)
            params.AddWithValue("UserId", MySql.Data.MySqlClient.MySqlDbType.Int32, UserId)

            Using reader As MySql.Data.MySqlClient.MySqlDataReader = MySql.Data.MySqlClient.MySqlHelper.ExecuteReader(Base_ModDB.ConnStr.ConnStr.ConnectionString, GetFoldersSql, params.ToArray)
                While reader.Read
                    Dim itm = New MailFolder With {.Id = reader.GetInt32("Id"),
                    .UserId = reader.GetInt32("UserId"),
                    .Name = reader.GetString("Name"),
                    .SortOrder = reader.GetInt32("SortOrder"),
                    .IsPosteingang = reader.GetInt32("IsPosteingang") = 1
                    }
                    ' The setters run by the initializer mark the new item modified, so the flag
                    ' is reset here; otherwise every freshly loaded folder would look like an
                    ' unsaved edit.
                    itm.SetUnchanged()
                    res.Add(itm)
                End While
            End Using

            Return res
        End Function

        ''' <summary>
        ''' Saves the folder and copies the returned id back. Assigning Id can mark the item
        ''' modified again, so SetUnchanged runs afterwards. If the save yields no id, folder.Id
        ''' becomes 0.
        ''' </summary>
        Public Function SetFolder(folder As MailFolder) As MailFolder
            folder.Id = SetFolder(folder.Id, folder.UserId, folder.Name, folder.SortOrder, folder.IsPosteingang)
            folder.SetUnchanged()
            Return folder
        End Function
        ''' <summary>
        ''' Returns the id selected at the end of SetFolderSql. Only that final SELECT produces a
        ''' result set, so ExecuteScalar reads it. Its value is converted through its text form, and
        ''' a missing or unparsable value gives 0.
        ''' </summary>
        Public Function SetFolder(id As Integer, UserId As Integer, name As String, sortOrder As Integer, isPosteingang As Boolean) As Integer

            Dim params As New Generic.List(Of MySql.Data.MySqlClient.MySqlParameter)
            params.AddWithValue("Id", MySql.Data.MySqlClient.MySqlDbType.Int32, id)
            params.AddWithValue("UserId", MySql.Data.MySqlClient.MySqlDbType.Int32, UserId)
            params.AddWithValue("name", MySql.Data.MySqlClient.MySqlDbType.VarChar, name)
            params.AddWithValue("SortOrder", MySql.Data.MySqlClient.MySqlDbType.Int32, sortOrder)
            params.AddWithValue("isPosteingang", MySql.Data.MySqlClient.MySqlDbType.Int32, If(isPosteingang, 1, 0))

            Dim res As Object = MySql.Data.MySqlClient.MySqlHelper.ExecuteScalar(Base_ModDB.ConnStr.ConnStr.ConnectionString, SetFolderSql, params.ToArray)
            Dim outVal As Integer = 0
            If res IsNot Nothing AndAlso Integer.TryParse(res.ToString(), outVal) = True Then
                Return outVal
            End If

            Return 0
        End Function

        ''' <summary>
        ''' True when the UPDATE reports a row count above 0; an unknown id gives False.
        ''' </summary>
        Public Function DelFolder(id As Integer) As Boolean
            Dim params As New Generic.List(Of MySql.Data.MySqlClient.MySqlParameter)
            params.AddWithValue("Id", MySql.Data.MySqlClient.MySqlDbType.Int32, id)
            Return MySql.Data.MySqlClient.MySqlHelper.ExecuteNonQuery(Base_ModDB.ConnStr.ConnStr.ConnectionString, DelFolderSql, params.ToArray) > 0
        End Function

        ''' <summary>
        ''' IncreaseSortOrder is sent as 1 or 0 to pick the neighbour direction; True when
        ''' ExecuteNonQuery reports a count above 0.
        ''' </summary>
        Public Function MoveFolderOrder(id As Integer, IncreaseSortOrder As Boolean) As Boolean
            Dim params As New Generic.List(Of MySql.Data.MySqlClient.MySqlParameter)
            params.AddWithValue("FolderId", MySql.Data.MySqlClient.MySqlDbType.Int32, id)
            params.AddWithValue("IncreaseSortOrder", MySql.Data.MySqlClient.MySqlDbType.Int32, If(IncreaseSortOrder, 1, 0))
            Return MySql.Data.MySqlClient.MySqlHelper.ExecuteNonQuery(Base_ModDB.ConnStr.ConnStr.ConnectionString, MoveFolderOrderSql, params.ToArray) > 0
        End Function


        ''' <summary>
        ''' Stores the mail and, only when a positive id comes back, its receivers. A receiver
        ''' failure turns the result into -1. A result of 0 or below is passed on unchanged, and no
        ''' receivers are written.
        ''' </summary>
        Public Function SetMail(intMailID As Integer, strTopic As String, strBody As String, iBodySize As UInteger, intSenderMAID As Integer, intImportant As Integer, intReadOnly As Integer, MailReceivers As IEnumerable(Of Integer)) As Integer
            Dim Res = SetMail(intMailID, strTopic, strBody, iBodySize, intSenderMAID, intImportant, intReadOnly)
            If Res > 0 Then
                If Not SetMailReceivers(0, Res, MailReceivers.ToList) Then Return -1
            End If
            Return Res
        End Function


        ''' <summary>
        ''' Runs the SetMail statement as a scalar query; callers treat the value left in intRes as
        ''' the mail id. A failed execution returns -1. iBodySize is unsigned but bound as Int32.
        ''' </summary>
        Public Function SetMail(intMailID As Integer, strTopic As String, strBody As String, iBodySize As UInteger, intSenderMAID As Integer, intImportant As Integer, intReadOnly As Integer) As Integer

            Dim intRes As Integer = 0

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.SetMail, Base_ModDB.Database.Connection)
                dbc.AddParameter("ID", Base_ModDB.DBDataType.Int32, intMailID)
                dbc.AddParameter("Betreff", Base_ModDB.DBDataType.String, strTopic)
                dbc.AddParameter("Body", Base_ModDB.DBDataType.String, strBody)
                dbc.AddParameter("BodySize", Base_ModDB.DBDataType.Int32, iBodySize)
                dbc.AddParameter("Sender_MitarbeiterID", Base_ModDB.DBDataType.Int32, intSenderMAID)
                dbc.AddParameter("Important", Base_ModDB.DBDataType.Int32, intImportant)
                dbc.AddParameter("ReadOnly", Base_ModDB.DBDataType.Int32, intReadOnly)
                If Not Base_DBActions.ExecScalarAsync(dbc, intRes, "SetMail") Then
                    intRes = -1
                End If
            End Using

            Return intRes

        End Function

        ''' <summary>
        ''' Works like the receiver overload of SetMail, with two differences. The body size is the
        ''' character count of strBody, and any result of 0 or below becomes -1.
        ''' </summary>
        Public Function SaveMail(intMailID As Integer, strTopic As String, strBody As String, intSenderMAID As Integer, intImportant As Integer, intReadOnly As Integer, intReceivers As List(Of Integer)) As Integer
            Dim intRes As Integer = -1

            intRes = SetMail(intMailID, strTopic, strBody, CUInt(strBody.Length), intSenderMAID, intImportant, intReadOnly)
            If intRes <= 0 Then Return -1

            '-------- Erfasse die Empfänger -------
            If Not SetMailReceivers(0, intRes, intReceivers) Then
                Return -1
            End If

            Return intRes

        End Function


        ''' <summary>
        ''' Returns the success flag of ExecNonQueryAsync from inside the Using block; the command
        ''' is still disposed when the method returns.
        ''' </summary>
        Public Function SetBestaetigt(intMailID As Integer, intUID As Integer) As Boolean
            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.SetBestaetigt, Base_ModDB.Database.Connection)
                dbc.AddParameter("MailID", Base_ModDB.DBDataType.Int32, intMailID)
                dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, intUID)
                Return Base_DBActions.ExecNonQueryAsync(dbc, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using
        End Function

        ''' <summary>
        ''' Bindable folder row. Each setter acts only when the value really changes: it then marks
        ''' the item modified through BindingListItem and calls RaisePropertyChanged with the
        ''' property name. An unchanged assignment therefore neither flags an edit nor notifies
        ''' bound controls.
        ''' </summary>
        Public Class MailFolder : Inherits BindingListItem

            Private prv_Id As Integer
            Private prv_UserId As Integer
            Private prv_Name As String
            Private prv_SortOrder As Integer
            Private prv_IsPosteingang As Boolean

            Public Property Id As Integer
                Get
                    Return prv_Id
                End Get
                Set(value As Integer)
                    If Not prv_Id = value Then
                        prv_Id = value
                        MyBase.SetModified()
                        MyBase.RaisePropertyChanged("Id")
                    End If
                End Set
            End Property

            Public Property UserId As Integer
                Get
                    Return prv_UserId
                End Get
                Set(value As Integer)
                    If Not prv_UserId = value Then
                        prv_UserId = value
                        MyBase.SetModified()
                        MyBase.RaisePropertyChanged("UserId")
                    End If
                End Set
            End Property

            Public Property Name As String
                Get
                    Return prv_Name
                End Get
                Set(value As String)
                    ' VB's <> on strings treats Nothing and an empty string as equal, so replacing
                    ' Nothing with "" does not mark the folder modified.
                    If prv_Name <> value Then
                        prv_Name = value
                        MyBase.SetModified()
                        MyBase.RaisePropertyChanged("Name")
                    End If
                End Set
            End Property

            Public Property SortOrder As Integer
                Get
                    Return prv_SortOrder
                End Get
                Set(value As Integer)
                    If Not prv_SortOrder = value Then
                        prv_SortOrder = value
                        MyBase.SetModified()
                        MyBase.RaisePropertyChanged("SortOrder")
                    End If
                End Set
            End Property

            Public Property IsPosteingang As Boolean
                Get
                    Return prv_IsPosteingang
                End Get
                Set(value As Boolean)
                    If Not prv_IsPosteingang = value Then
                        prv_IsPosteingang = value
                        MyBase.SetModified()
                        MyBase.RaisePropertyChanged("IsPosteingang")
                    End If
                End Set
            End Property

        End Class
    End Module
End Namespace
