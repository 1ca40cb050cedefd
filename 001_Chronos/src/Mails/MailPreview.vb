Imports Base_ModDB = Base.Database
Imports Base_DBActions = Base.DBActions

Namespace Mails
''' <summary>
''' One line of a user's mail list (inbox or sent), as Mailview shows it.
''' </summary>
Public Class MailPreview
    Public Property Id As Integer
    Public Property MailBoxType As MailBoxTypes
    ''' <summary>UserId 0 is the system sender.</summary>
    Public Property Sender As ContactReceiver
    Public Property SenderName As String
    Public Property ReceiversString As String
    Public Property Subject As String
    Public Property Important As Boolean
    Public Property IsRead As Boolean
    Public Property DateCreate As Date
    ''' <summary>The user whose list this is: Delete, Archive and Restore act for him.</summary>
    Private UserId As Integer

    ''' <summary>
    ''' The user's received (Inbox) or sent (Outbox) mails of one MailTypes state in one folder
    ''' (0 = in no folder), newest first. Listing the inbox marks all received mails as seen.
    ''' </summary>
    Public Shared Function GetList(MailBoxType As MailBoxTypes, UserID As Integer, MailType As MailTypes, FolderId As Integer) As SortableBindingList(Of MailPreview)
        Dim tbl As DataTable = NewDT.Mail.GetPosteingangOrGesendet()
        Using dbc As New Base_ModDB.DBCommand(If(MailBoxType = MailBoxTypes.Inbox, CSQLCmd.Mail.GetPosteingang, CSQLCmd.Mail.GetGesendet), Base_ModDB.Database.Connection)
            dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, UserID)
            dbc.AddParameter("Mailtyp", Base_ModDB.DBDataType.Int32, CInt(MailType))
            dbc.AddParameter("FolderId", Base_ModDB.DBDataType.Int32, FolderId)
            Base_DBActions.ExecReaderAsync(dbc, tbl, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Dim res As New SortableBindingList(Of MailPreview)
        For Each r As DataRow In tbl.Rows
            res.Add(New MailPreview With {
                .Id = CInt(r("ID")),
                .MailBoxType = MailBoxType,
                .Sender = New ContactReceiver With {.UserId = CInt(r("Sender_MitarbeiterID"))},
                .SenderName = r("Von").ToString,
                .ReceiversString = r("Empfaenger").ToString,
                .Subject = r("Betreff").ToString,
                .Important = CInt(r("Important")) <> 0,
                .IsRead = CInt(r("IsRead")) <> 0,
                .DateCreate = CDate(r("DateCreate")),
                .UserId = UserID})
        Next
        Return res
    End Function

    Public Sub Delete()
        mMails.SetMailType(Id, MailTypes.Deleted, MailBoxType, UserId)
    End Sub

    Public Sub Archive()
        mMails.SetMailType(Id, MailTypes.Archived, MailBoxType, UserId)
    End Sub

    Public Sub Restore()
        mMails.SetMailType(Id, MailTypes.Undeleted, MailBoxType, UserId)
    End Sub
End Class
End Namespace
