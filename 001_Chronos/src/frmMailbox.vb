' Shows the current user's inbox in the mvPosteingang mail view and wires the toolbar to it for
' refreshing, archiving or restoring, deleting and composing mails. The view is configured and
' first loaded in Shown, and each later action ends in a Reload so the list matches the change.
' The ATFormReloading flag is shared state: while it is True, toggling the auto-read option is not
' written to the user settings. Closing the form pushes the unread count to the parent window's
' new-mails indicator.
Imports Chronos.Mails
Imports Chronos.GUI
Imports Base

Public Class frmMailbox

#Region "Form Control"
    Private Sub frmMailbox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The unread count is recomputed on close so the parent's indicator reflects mails read
        ' here, but only when that indicator is available.
        If GUI.MDIParent.tsmiNewMails.Available Then GUI.MDIParent.tsmiNewMails.Value = mMails.GetUnreadMailCount(CurrentUser.UserID)
    End Sub
#End Region

#Region "Sub/Function"
    Private Sub frmMailbox_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Header-Workaround, da das Verwenden einer gestylten Toolstrip "Das Fenser arg in seiner Breite benachteiligt"...
        tsHeader.BackColor = ColorTable.Background.Form_Light

        ' GUI-Controls formatieren
        tsPosteingang.Renderer = New ToolstripW10Renderer
        ' Name des CurrentUsers anzeigen
        UsernameLabel = tslblUsername
        ' UserSettings für Gelesen Setzungen kopieren
        mickAutoMailReadOnOpen.Checked = CurrentUser.Settings.Mail.AutoMailReadOnOpen

        tsHeader.AllowMerge = False
    End Sub

    Private Sub frmMailbox_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Refresh()
        tsPosteingang.BackColor = ColorTable.Background.Form_Light

        ' The user, box type and folder display are set before the first Reload so that the
        ' initial load already uses them.
        mvPosteingang.UserId = UserID
        mvPosteingang.MailBoxType = MailBoxTypes.Inbox
        mvPosteingang.ShowFolders = True
        mvPosteingang.Reload()

        ' From here on, toggling the auto-read option is written to the user settings.
        ATFormReloading = False
    End Sub

    Private Sub tscmdRefreshMails_Click(sender As Object, e As EventArgs) Handles tscmdRefreshMails.Click
        ' The flag is raised around the reload so no settings write happens during it.
        ATFormReloading = True

        mvPosteingang.Reload()

        ATFormReloading = False
    End Sub

    Private Sub tscmdArchiv_Click(sender As Object, e As EventArgs) Handles tscmdArchiv.Click
        ' One button serves both modes: in the archive view it restores the selection, otherwise
        ' it archives it.
        If tsckArchivPosteingang.Checked Then
            mvPosteingang.RestoreSelected()
        Else
            mvPosteingang.ArchiveSelected()
        End If
    End Sub

    Private Sub tscmdDeleteMail_Click(sender As Object, e As EventArgs) Handles tscmdDeleteMail.Click
        mvPosteingang.DeleteSelected()
    End Sub

    Private Sub tscmdNewMail_Click(sender As Object, e As EventArgs) Handles tscmdNewMail.Click
        Dim newMail As frmMail = mdlMail.NewMail(UserID)
        ' The list is reloaded when the compose window closes.
        AddHandler newMail.FormClosed, AddressOf RefreshOnClientClosed
    End Sub

    Private Sub RefreshOnClientClosed(sender As Object, e As FormClosedEventArgs)
        mvPosteingang.Reload()
    End Sub

    Private Sub tsckArchivPosteingang_Click(sender As Object, e As EventArgs) Handles tsckArchivPosteingang.Click
        If tsckArchivPosteingang.Checked Then
            ' Archivierten Mails anzeigen
            tscmdArchiv.Text = "Wiederherstellen"
            tscmdArchiv.Image = My.Resources.ApoM_Icons.document_unarchive
            mvPosteingang.MailType = MailTypes.Archived
            tsckArchivPosteingang.Image = My.Resources.CheckedTrue
        Else
            ' Archivierte Mails nicht anzeigen
            tscmdArchiv.Text = "Archivieren"
            tscmdArchiv.Image = My.Resources.ApoM_Icons.document_open
            mvPosteingang.MailType = MailTypes.Undeleted
            tsckArchivPosteingang.Image = My.Resources.CheckedFalse
        End If

        ' The new filter only takes effect after this reload.
        mvPosteingang.Reload()
    End Sub

    Private Sub mickAutoMailReadOnOpen_Click(sender As Object, e As EventArgs) Handles mickAutoMailReadOnOpen.Click
    End Sub

    Private Sub mickAutoMailReadOnOpen_CheckedChanged(sender As Object, e As EventArgs) Handles mickAutoMailReadOnOpen.CheckedChanged
        'Checkwert in die UserSettings übertragen
        If Not ATFormReloading Then CurrentUser.Settings.Mail.AutoMailReadOnOpen = mickAutoMailReadOnOpen.Checked
    End Sub
#End Region

End Class
