Imports Base_ModDB = Base.Database
Imports Base_DBActions = Base.DBActions

Namespace Mails
''' <summary>
''' State of a user's mails: archived/deleted, unread count, folder. A received mail changes for
''' this receiver only, a sent mail for its sender only.
''' </summary>
Public Module mMails

    Public Function SetMailType(MailID As Integer, MailType As MailTypes, MailBoxType As MailBoxTypes, UserID As Integer) As Boolean
        Dim sql = If(MailBoxType = MailBoxTypes.Inbox, CSQLCmd.Mail.ChangeMailType_Posteingang, CSQLCmd.Mail.ChangeMailType_Gesendet)
        Using dbc As New Base_ModDB.DBCommand(sql, Base_ModDB.Database.Connection)
            dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, UserID)
            dbc.AddParameter("mail_NachrichtID", Base_ModDB.DBDataType.Int32, MailID)
            dbc.AddParameter("NewMailType", Base_ModDB.DBDataType.Int32, CInt(MailType))
            Return Base_DBActions.ExecNonQueryAsync(dbc, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

    ''' <summary>
    ''' Unread mails in the user's inbox, archived and deleted ones left out.
    ''' </summary>
    Public Function GetUnreadMailCount(UserID As Integer) As Integer
        Dim intRes As Integer = 0
        Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Mail.GetNewMailCount, Base_ModDB.Database.Connection)
            dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, UserID)
            Base_DBActions.ExecScalarAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return intRes
    End Function

    ''' <summary>
    ''' Moves a mail into one of the user's folders; folder 0 takes it back out of any folder.
    ''' </summary>
    Public Function SetMailFolderId(MailID As Integer, MailBoxType As MailBoxTypes, UserID As Integer, FolderId As Integer) As Boolean
        Dim sql = If(MailBoxType = MailBoxTypes.Inbox, CSQLCmd.Mail.SetMailFolderId_Posteingang, CSQLCmd.Mail.SetMailFolderId_Gesendet)
        Using dbc As New Base_ModDB.DBCommand(sql, Base_ModDB.Database.Connection)
            dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, UserID)
            dbc.AddParameter("mail_NachrichtID", Base_ModDB.DBDataType.Int32, MailID)
            dbc.AddParameter("FolderId", Base_ModDB.DBDataType.Int32, FolderId)
            Return Base_DBActions.ExecNonQueryAsync(dbc, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

End Module
End Namespace
