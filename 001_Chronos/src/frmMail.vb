Imports System.Drawing.Printing
Imports System.Text
Imports Base
Imports Base.Extensions
Imports ShowMessage = Base.ShowMessage.ShowMessage

''' <summary>
''' Drives one window for writing, replying to, forwarding and reading internal messages. Assigning
''' DisplayMode runs SetMailMode, which switches the fields between editable and locked, shows or
''' hides toolbar buttons and pre-fills subject, body and recipients for the compose modes. In Lesen
''' mode the stored message is loaded only by ReloadForm, which runs on Shown and uses prv_MailID,
''' prv_bIsPosteingang and UserID, so callers set those before the form is shown. ReloadForm also
''' fills drCurrMail, which the reply modes read afterwards. Recipients are kept in
''' prv_dtEmpfaenger, and sending stores the body as RTF through SaveMail.
''' </summary>
Public Class frmMail
    Inherits ATFormEx

    #Region "Constants"
    ''' <summary>
    ''' Limit on the body. It is set as rtxtBody.MaxLength on load and shown in the footer, but the
    ''' check before sending compares it with the RTF length, so formatting markup counts against
    ''' it.
    ''' </summary>
    Private Const MAX_BODY_LENGTH As Integer = 20480
    ''' <summary>
    ''' Enforced only when sending. The prefill constructor instead cuts the subject to
    ''' txtBetreff.MaxLength.
    ''' </summary>
    Private Const MAX_SUBJECT_LENGTH As Integer = 255
    #End Region

    #Region "Variables"
    ''' <summary>
    ''' Row of the loaded message, read by column index: 1 sender user id, 2 sender name, 3
    ''' recipient text, 4 subject, 5 body, 6 and 7 flags, 8 date text, 9 confirmation flag, 10
    ''' confirmation time. Only ReloadForm's read path assigns it, and the reply modes read columns
    ''' 1 and 2 from it.
    ''' </summary>
    Private drCurrMail As DataRow
    ''' <summary>
    ''' Starts as NotSet, so the first assignment of any real mode differs from it and runs
    ''' SetMailMode.
    ''' </summary>
    Private prv_DisplayMode As Mails.MailDisplayMode = Mails.MailDisplayMode.NotSet
    Private prv_Type As Mails.MailTypes = Mails.MailTypes.Undeleted
    ''' <summary>
    ''' Chooses the mailbox that GetMail and SetMailType address. It also decides whether the
    ''' confirm button or the read-confirmation check is offered.
    ''' </summary>
    Private prv_bIsPosteingang As Boolean = False
    ''' <summary>
    ''' A value of 0 means no stored message. Compose modes reset it to 0, and a send overwrites it
    ''' with the SaveMail result.
    ''' </summary>
    Private prv_MailID As Integer = 0
    ''' <summary>
    ''' SetEmpfaenger reads columns 4 and 3 of each row for display, and sending reads column 2 as
    ''' the recipient user id.
    ''' </summary>
    Private prv_dtEmpfaenger As New DataTable 'enthält empfängerliste
    ''' <summary>
    ''' Set only after SaveMail returns something other than -1. FormClosing uses it to skip the
    ''' unsent-message prompt and to cancel the close when a send started from that prompt did not
    ''' succeed.
    ''' </summary>
    Private bSaveingSuccessfull As Boolean = False
    Private SubformShown As Boolean = False 'set true to block UserId query if other subform is shown

    ''' <summary>
    ''' True while RefreshFormatToolbar copies the selection's formatting into the toolbar. The
    ''' font, size and colour handlers exit while it is set, so syncing the toolbar does not write
    ''' formatting back into the text.
    ''' </summary>
    Private RefreshFormat As Boolean
    #End Region

    #Region "Properties"
    ''' <summary>
    ''' The setter calls SetMailMode only when the value changes, so assigning the current mode
    ''' again leaves the form as it is.
    ''' </summary>
    Public Property DisplayMode() As Mails.MailDisplayMode
        Get
            Return prv_DisplayMode
        End Get
        Set(ByVal value As Mails.MailDisplayMode)
            If prv_DisplayMode <> value Then
                prv_DisplayMode = value
                SetMailMode()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every assignment relabels the archive button through SetMailGeloschen, even when the value
    ''' is unchanged.
    ''' </summary>
    Public Property Type() As Mails.MailTypes
        Get
            Return prv_Type
        End Get
        Set(ByVal value As Mails.MailTypes)
            prv_Type = value
            SetMailGeloschen()
        End Set
    End Property

    Public Property _bIsPosteingang() As Boolean
        Get
            Return prv_bIsPosteingang
        End Get
        Set(ByVal value As Boolean)
            prv_bIsPosteingang = value
        End Set
    End Property

    Public Property _MailID() As Integer
        Get
            Return prv_MailID
        End Get
        Set(ByVal value As Integer)
            prv_MailID = value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the table through this property also rebuilds the recipient text box. Code that
    ''' writes prv_dtEmpfaenger directly leaves the text box unchanged.
    ''' </summary>
    Public Property _dtEmpfaenger() As DataTable
        Get
            Return prv_dtEmpfaenger
        End Get
        Set(ByVal value As DataTable)
            prv_dtEmpfaenger = value
            SetEmpfaenger()
        End Set
    End Property

    ''' <summary>
    ''' Joins column 4, a space and column 3 of each row, with "; " after every entry, then drops
    ''' the last two characters. For example, rows (col4 "A", col3 "B") and (col4 "C", col3 "D")
    ''' give "A B; C D; ", which is trimmed to "A B; C D". An empty table leaves an empty box.
    ''' </summary>
    Private Sub SetEmpfaenger()
        txtEmpfaenger.Text = ""
        If prv_dtEmpfaenger.Rows.Count > 0 Then
            For Each r As DataRow In prv_dtEmpfaenger.Rows
                txtEmpfaenger.Text += r(4).ToString & " " & r(3).ToString & "; "
            Next
        End If
        If txtEmpfaenger.Text.Length > 2 Then
            txtEmpfaenger.Text = Mid(txtEmpfaenger.Text, 1, txtEmpfaenger.Text.Length - 2)
        End If
    End Sub

    ''' <summary>
    ''' In the compose modes, editing is enabled, the recipient table is replaced by the one from
    ''' GetMailReceivers, and a mode-specific prefill follows. The shared tail then hides the
    ''' read-only commands and resets the id, inbox flag and type, so the form no longer refers to
    ''' the stored message. Lesen only locks the fields; the content comes from ReloadForm.
    ''' </summary>
    Private Sub SetMailMode()
        Select Case prv_DisplayMode
            Case Mails.MailDisplayMode.Neu, Mails.MailDisplayMode.Antworten, Mails.MailDisplayMode.AllenAntworten, Mails.MailDisplayMode.Weiterleiten
                txtBetreff.ReadOnly = False
                txtBetreff.BackColor = ColorTable.Background.Form_Light
                rtxtBody.ReadOnly = False
                cmdEmpfaengerHinzufuegen.Visible = True
                picMember.Visible = True
                tsFormatMail.Enabled = True
                prv_dtEmpfaenger = Chronos.NewDT.Mail.mdlNewDT_Mail.GetMailReceivers()
                txtEmpfaenger.Text = ""
                miImportant.Enabled = True
                ' The read-only option can be changed only for a brand-new message. Replies and
                ' forwards keep the checked state loaded from the original, and that state decides
                ' whether the quote is protected.
                miReadOnly.Enabled = False
                Select Case prv_DisplayMode
                    Case Mails.MailDisplayMode.Neu
                        txtBetreff.Text = ""
                        rtxtBody.Text = ""
                        Me.Text = "Neue Nachricht"
                        Me.Image = My.Resources.ApoM_Icons.mail_message_new
                        miReadOnly.Enabled = True
                        txtBetreff.Focus()
                    Case Mails.MailDisplayMode.Antworten, Mails.MailDisplayMode.AllenAntworten
                        ' Column 1 of the loaded row is the sender's user id. A value of 0 or less
                        ' adds no recipient and clears the recipient box.
                        Dim iUserID As Integer = CInt(drCurrMail(1))
                        Dim strVorname As String = String.Empty
                        Dim strNachname As String = String.Empty
                        If iUserID > 0 Then
                            ' Splits at the first space: "A B C" gives first name "A" and last
                            ' name "B C". A name without a space goes entirely into the last name.
                            Dim strFullname As String = drCurrMail(2).ToString            '"Vorname Nachname"
                            If strFullname.IndexOf(" "c) > -1 Then
                                strVorname = strFullname.Substring(0, strFullname.IndexOf(" "c))
                                strNachname = strFullname.Substring(strFullname.IndexOf(" "c) + 1)
                            Else
                                If strFullname <> String.Empty Then strNachname = strFullname
                            End If

                            Chronos.NewDT.Mail.mdlNewDT_Mail.GetMailReceivers_AddRow(prv_dtEmpfaenger, iUserID, strNachname, strVorname)
                            ' At this point txtAbsender still shows the original sender, because
                            ' it is overwritten with the current user only after this Select.
                            txtEmpfaenger.Text = txtAbsender.Text
                        Else
                            txtEmpfaenger.Text = String.Empty
                        End If
                        If prv_DisplayMode = Mails.MailDisplayMode.AllenAntworten Then
                            ' _MailID still holds the original id here, because it is reset only
                            ' at the end of this branch. Every recipient of the original except
                            ' the original sender's user id is added, so the sender does not
                            ' appear twice.
                            Dim lstReceiver As List(Of Mails.ContactReceiver) = Mails.ContactReceiver.GetList(_MailID)
                            For Each receiver As Mails.ContactReceiver In lstReceiver
                                If receiver.UserId <> iUserID Then
                                    Chronos.NewDT.Mail.mdlNewDT_Mail.GetMailReceivers_AddRow(prv_dtEmpfaenger, receiver.UserId, receiver.Nachname, receiver.Vorname)
                                    txtEmpfaenger.Text += ";" & receiver.Vorname & " " & receiver.Nachname
                                End If
                            Next
                            ' Each added name is prefixed with ";", so when the sender part is
                            ' empty the text starts with ";". That leading separator is removed
                            ' here.
                            txtEmpfaenger.Text = txtEmpfaenger.Text.TrimStart(";"c)
                        End If

                        ' The prefix is added to the current subject, so replying to a reply gives
                        ' "AW: AW: ...".
                        txtBetreff.Text = "AW: " & txtBetreff.Text
                        ' The selection formatting at position 0 is reset first, so the separator
                        ' line is inserted with default colours, left alignment, no bullet and the
                        ' base font, instead of taking the format of the quoted text's first
                        ' character.
                        rtxtBody.SelectionStart = 0
                        rtxtBody.SelectionLength = 0
                        rtxtBody.SelectionColor = ColorTable.Foreground.Textbox_Normal
                        rtxtBody.SelectionBackColor = ColorTable.Background.Textbox_Normal
                        rtxtBody.SelectionAlignment = HorizontalAlignment.Left
                        rtxtBody.SelectionBullet = False
                        rtxtBody.SelectionFont = rtxtBody.Font
                        ' Inserts a newline, 40 underscores and two newlines above the quoted
                        ' original. The caret stays at position 0 for the reply.
                        rtxtBody.SelectedText = System.Environment.NewLine & New String("_"c, 40) & System.Environment.NewLine & System.Environment.NewLine
                        ' When the original was marked read-only, everything from index 1 on,
                        ' meaning the separator and the quote, is protected. Index 0, the first
                        ' newline, stays editable so the reply can be typed above it. Attempts to
                        ' edit the protected part raise rtxtBody_Protected.
                        If miReadOnly.Checked Then
                            rtxtBody.SelectionStart = 1
                            rtxtBody.SelectionLength = rtxtBody.Text.Length
                            rtxtBody.SelectionProtected = True
                        End If
                        rtxtBody.SelectionStart = 0
                        rtxtBody.SelectionLength = 0

                        Me.Text = BetreffKurz() & " beantworten"
                        Me.Image = My.Resources.ApoM_Icons.mail_reply_sender
                        rtxtBody.Focus()
                    Case Mails.MailDisplayMode.Weiterleiten
                        ' A forward keeps the recipient table from GetMailReceivers without adding
                        ' anyone. The body preparation is the same as for a reply.
                        txtBetreff.Text = "WG: " & txtBetreff.Text

                        rtxtBody.SelectionStart = 0
                        rtxtBody.SelectionLength = 0
                        rtxtBody.SelectionColor = ColorTable.Foreground.Textbox_Normal
                        rtxtBody.SelectionBackColor = ColorTable.Background.Textbox_Normal
                        rtxtBody.SelectionAlignment = HorizontalAlignment.Left
                        rtxtBody.SelectionBullet = False
                        rtxtBody.SelectionFont = rtxtBody.Font
                        rtxtBody.SelectedText = System.Environment.NewLine & New String("_"c, 40) & System.Environment.NewLine & System.Environment.NewLine
                        If miReadOnly.Checked Then
                            rtxtBody.SelectionStart = 1
                            rtxtBody.SelectionLength = rtxtBody.Text.Length
                            rtxtBody.SelectionProtected = True
                        End If
                        rtxtBody.SelectionStart = 0
                        rtxtBody.SelectionLength = 0

                        Me.Text = BetreffKurz() & " weiterleiten"
                        Me.Image = My.Resources.ApoM_Icons.mail_forward
                        rtxtBody.Focus()

                End Select
                ' Clears the undo history so the inserted prefill cannot be undone as if it were a
                ' user edit.
                rtxtBody.ClearUndo()
                miUndo.Enabled = False
                miRedo.Enabled = False

                txtAbsender.Text = CurrentUser.Firstname & " " & CurrentUser.Lastname
                tscmdMailSend.Visible = True
                tscmdMailNew.Visible = False
                tscmdMailReply.Visible = False
                tscmdMailReplyAll.Visible = False
                tscmdMailForward.Visible = False
                tscmdMailArchive.Visible = False
                tscmdMailDelete.Visible = False
                tscmdMailCheck.Visible = False
                tssPrint.Visible = False
                cmdBestaetigt.Visible = False

                ' The reset comes after the prefill because reply-all still needs _MailID above.
                ' After it, sending creates a new message rather than touching the original.
                prv_MailID = 0
                prv_bIsPosteingang = False
                prv_Type = Mails.MailTypes.Undeleted

            Case Mails.MailDisplayMode.Lesen
                txtBetreff.ReadOnly = True
                txtBetreff.BackColor = ColorTable.Background.Label_Normal
                rtxtBody.ReadOnly = True
                tsFormatMail.Enabled = False
                cmdEmpfaengerHinzufuegen.Visible = False
                picMember.Visible = False
                ' The read-confirmation check is offered only when the message did not come from
                ' the inbox. Because this reads prv_bIsPosteingang, the flag must be set before
                ' DisplayMode becomes Lesen.
                tscmdMailCheck.Visible = Not prv_bIsPosteingang

        End Select
    End Sub

    ''' <summary>
    ''' Only Undeleted and Archived change the label. Any other type leaves the archive button text
    ''' as it was.
    ''' </summary>
    Private Sub SetMailGeloschen()
        Select Case prv_Type
            Case Mails.MailTypes.Undeleted
                tscmdMailArchive.Text = "Archivieren"
            Case Mails.MailTypes.Archived
                tscmdMailArchive.Text = "Wiederherstellen"
        End Select
    End Sub

    ''' <summary>
    ''' Prompts only in the compose modes, when subject, recipients or body is non-empty and the
    ''' message was not sent. Yes runs the send handler and keeps the form open unless that send
    ''' succeeded. No closes and discards the text. Cancel keeps the form open.
    ''' </summary>
    Private Sub frmMail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case prv_DisplayMode
            Case Mails.MailDisplayMode.Neu, Mails.MailDisplayMode.Antworten, Mails.MailDisplayMode.AllenAntworten, Mails.MailDisplayMode.Weiterleiten
                If (txtBetreff.Text.Length <> 0) Or (txtEmpfaenger.Text.Length <> 0) Or (rtxtBody.Text.Length <> 0) Then
                    If Not bSaveingSuccessfull Then
                        Select Case ShowMessage.Question("Nachricht wurde nicht gesendet.", "Möchten Sie nun senden?", MessageButtons.YesNoCancel, MessageDefaultButton.Button1)
                            Case Windows.Forms.DialogResult.Yes
                                tscmdMailSend_Click(sender, EventArgs.Empty)
                                e.Cancel = Not bSaveingSuccessfull
                            Case Windows.Forms.DialogResult.Cancel
                                e.Cancel = True
                        End Select
                    End If
                End If
        End Select
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Designer constructor. The mode stays NotSet until the caller assigns one.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        txtAbsender.BackColor = ColorTable.Background.Label_Normal
        txtEmpfaenger.BackColor = ColorTable.Background.Label_Normal
        rtxtBody.AllowDrop = True
        ControlExtension.AddCopyPasteContextMenu(rtxtBody)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Opens a pre-filled new message. DisplayMode is set to Neu before filling, because
    ''' SetMailMode for Neu clears subject and body. The body is loaded as RTF when GetDataFormat
    ''' detects rich text, and as plain text otherwise.
    ''' </summary>
    Public Sub New(ByVal strBetreff As String, Optional strBody As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        txtAbsender.BackColor = ColorTable.Background.Label_Normal
        txtEmpfaenger.BackColor = ColorTable.Background.Label_Normal
        rtxtBody.AllowDrop = True
        ControlExtension.AddCopyPasteContextMenu(rtxtBody)
        DisplayMode = Mails.MailDisplayMode.Neu

        txtBetreff.Text = strBetreff.Cut(txtBetreff.MaxLength)
        If strBody.GetDataFormat = StringExtensions.DataFormats.RichText Then
            rtxtBody.Rtf = strBody
        Else
            rtxtBody.Text = strBody
        End If

    End Sub
#End Region

#Region "Form"
    ''' <summary>
    ''' The "Zeichen" footer text is temporary; rtxtBody_TextChanged replaces it with the size
    ''' display on the first change. The three admin buttons appear only for system administrators.
    ''' </summary>
    Private Sub frmMail_Load(sender As Object, e As EventArgs) Handles Me.Load
        rtxtBody.MaxLength = MAX_BODY_LENGTH
        ssTextLength.Text = "Zeichen: 0/" & MAX_BODY_LENGTH
        tscmdLoadMail.Visible = CurrentUser.IsSysAdm
        tscmdAdminMailIDIncrease.Visible = CurrentUser.IsSysAdm
        tscmdAdminMailIDDecrease.Visible = CurrentUser.IsSysAdm

        tsMail.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light

        tsFormatMail.Renderer = New ToolstripW10Renderer
        ' Selecting these entries raises the SelectedIndexChanged handlers. RefreshFormat is False
        ' at this point, so those handlers also apply size 9 and Verdana to the current selection
        ' when it has a single font.
        tscbFormatFontsize.SelectedIndex = tscbFormatFontsize.FindStringExact("9")
        tscbFormatFont.SelectedIndex = tscbFormatFont.FindStringExact("Verdana")

        Me.Show()
    End Sub

    ''' <summary>
    ''' Loading is deferred to Shown, so the window is painted before the wait cursor and the query
    ''' run.
    ''' </summary>
    Private Sub frmMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ReloadForm()
        txtBetreff.Focus()
    End Sub


    Private Sub frmMail_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Escape is ignored while ReloadForm runs.
        If ATFormReloading Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Only Lesen with a positive id loads anything. For other modes this only clears the undo
    ''' history. The toolbar is disabled and ATFormReloading is set for the duration, and the
    ''' Finally block restores both even after the early Exit Sub.
    ''' </summary>
    Private Sub ReloadForm()
        Try
            Using New WaitCursor
                tsMail.Enabled = False
                ATFormReloading = True
                ' Restores the normal font, because an earlier load of a message with no sender
                ' name may have set the sender box to italic.
                If txtAbsender.Font IsNot Me.Font Then txtAbsender.Font = Me.Font

                Select Case prv_DisplayMode
                    Case Mails.MailDisplayMode.Lesen
                        If prv_MailID > 0 Then
                            Dim tblData As DataTable = Query.Mail.mdlQuery_Mail.GetMail(prv_MailID, prv_bIsPosteingang, UserID)
                            If tblData.HasRows = False Then
                                ShowMessage.Information("MailID " & prv_MailID.ToString & " not found.")
                                ' Falls back to a new, empty message. The nested ReloadForm call
                                ' then finds Neu and only clears the undo state, and its Finally
                                ' block resets the flags as well.
                                DisplayMode = Mails.MailDisplayMode.Neu
                                ReloadForm()
                                Exit Sub
                            Else
                                drCurrMail = tblData.Rows(0)
                                With drCurrMail
                                    txtAbsender.Text = .Item(2).ToString
                                    If txtAbsender.Text = String.Empty Then
                                        txtAbsender.Text = "ApoTimer System"
                                        txtAbsender.Font = New Font(txtAbsender.Font, FontStyle.Italic)
                                    End If
                                    txtEmpfaenger.Text = drCurrMail(3).ToString
                                    txtBetreff.Text = .Item(4).ToString
                                    ' Columns 6 and 7 hold integers that are cast straight to
                                    ' CheckState (0 Unchecked, 1 Checked, 2 Indeterminate).
                                    miImportant.CheckState = CType(CInt(.Item(6)), CheckState)
                                    miReadOnly.CheckState = CType(CInt(.Item(7)), CheckState)
                                    ' The stored body may be RTF or plain text, so its format is
                                    ' detected on every load.
                                    If CStr(.Item(5).ToString).GetDataFormat = StringExtensions.DataFormats.RichText Then
                                        rtxtBody.Rtf = CStr(.Item(5).ToString)
                                    Else
                                        rtxtBody.Text = CStr(.Item(5).ToString)
                                    End If

                                    ' The title has the form quoted subject, " vom ", date text.
                                    ' The print header later splits on " vom ".
                                    Me.Text = BetreffKurz() & " vom " & .Item(8).ToString

                                    ' Column 9 is the confirmation state. With 0, inbox messages
                                    ' get the confirm button. With 1, the button is hidden and
                                    ' inbox messages show the time from column 10. Other values
                                    ' change neither control.
                                    Select Case Convert.ToInt16(.Item(9))
                                        Case 0
                                            cmdBestaetigt.Visible = prv_bIsPosteingang
                                        Case 1
                                            cmdBestaetigt.Visible = False
                                            lblBestaetigt.Visible = prv_bIsPosteingang
                                            Dim dtMail As Date = CDate(.Item(10))
                                            ' Formatting as "dd.MM.yyyy--HH:mm:ss" and replacing
                                            ' "--" with a newline puts the date and the time on
                                            ' separate lines between "Am" and "bestätigt.".
                                            lblBestaetigt.Text = "Am" & Environment.NewLine & Replace(dtMail.ToString("dd.MM.yyyy--HH:mm:ss"), "--", Environment.NewLine) & Environment.NewLine & "bestätigt."
                                    End Select
                                End With
                                ' The stored recipients replace the table without SetEmpfaenger,
                                ' so the recipient box keeps the text from column 3.
                                prv_dtEmpfaenger = Query.Mail.mdlQuery_Mail.GetMailReceivers(prv_MailID)
                            End If
                        End If
                End Select
                rtxtBody.ClearUndo()
                miUndo.Enabled = False
                miRedo.Enabled = False
            End Using

        Catch ex As ObjectDisposedException
            ' An ObjectDisposedException is swallowed only when the form itself was disposed
            ' during the reload. Otherwise it is rethrown.
            If Not Me.IsDisposed Then Throw
        Catch ex As Exception

            ShowMessage.Exception(ex, "Fehler bei frmMail.ReloadForm()")
        Finally

            ATFormReloading = False
            tsMail.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Used in window titles. A subject longer than 30 characters is cut: a 40-character subject
    ''' becomes a quote mark, its first 30 characters, "..." and a closing quote mark. Shorter
    ''' subjects are just quoted.
    ''' </summary>
    Private Function BetreffKurz() As String
        Dim intMaxLength As Integer = 30
        If txtBetreff.Text.Length > intMaxLength Then
            Return """" & Mid(txtBetreff.Text, 1, intMaxLength) & "..."""
        Else
            Return """" & txtBetreff.Text & """"
        End If
    End Function

    ''' <summary>
    ''' Gives the three header boxes equal left and right margins: width equals form width minus
    ''' twice the left offset. For example, a 600-pixel form with X = 80 gives 440.
    ''' </summary>
    Private Sub frmMail_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        txtAbsender.Width = Me.Width - txtAbsender.Location.X * 2
        txtEmpfaenger.Width = Me.Width - txtEmpfaenger.Location.X * 2
        txtBetreff.Width = Me.Width - txtBetreff.Location.X * 2

    End Sub

#End Region

#Region "Buttons"
    ''' <summary>
    ''' Passes the current table to the selection dialog. On OK, the property setter replaces the
    ''' table and redraws the recipient text. On Cancel nothing changes.
    ''' </summary>
    Private Sub cmdEmpfaengerHinzufuegen_Click(sender As Object, e As EventArgs) Handles cmdEmpfaengerHinzufuegen.Click
        Using frmEmpf As New frmEmpfaengerAuswahl() With {._FirmaID = CurrentUser.CompanyID, ._dtEmpfaenger = prv_dtEmpfaenger}
            If frmEmpf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _dtEmpfaenger = frmEmpf.GetEmpfaengerListe
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The label and button change only when SetBestaetigt returns True. The label shows the local
    ''' time of the click, not a value read back from storage.
    ''' </summary>
    Private Sub cmdBestaetigt_Click(sender As Object, e As EventArgs) Handles cmdBestaetigt.Click
        If Query.Mail.mdlQuery_Mail.SetBestaetigt(prv_MailID, UserID) = True Then
            lblBestaetigt.Text = "Am" & Environment.NewLine & Replace(Now.ToString("dd.MM.yyyy--HH:mm:ss"), "--", Environment.NewLine) & Environment.NewLine & "bestätigt."
            lblBestaetigt.Visible = True
            cmdBestaetigt.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: recipients present, subject length, RTF size, and then a confirmation
    ''' for an empty subject. The button is disabled while this runs and re-enabled on every path,
    ''' including after a failed save.
    ''' </summary>
    Private Sub tscmdMailSend_Click(sender As Object, e As EventArgs) Handles tscmdMailSend.Click
        Using New WaitCursor
            ' FormClosing also calls this handler directly. If the button is disabled or the
            ' edition check fails, nothing is sent and bSaveingSuccessfull stays False, so that
            ' close is cancelled.
            If tscmdMailSend.Enabled AndAlso Edition.Check(SoftwareEdition.Professional, "") Then

                tscmdMailSend.Enabled = False

                If prv_dtEmpfaenger.HasRows = False Then
                    ShowMessage.Information("Kein Empfänger vorhanden.")
                ElseIf txtBetreff.Text.Length > MAX_SUBJECT_LENGTH Then
                    ShowMessage.Information("Der Betreff überschreitet " & MAX_SUBJECT_LENGTH & " Zeichen. Bitte kürzen um Nachricht zu senden.")
                ElseIf rtxtBody.Rtf.Length > MAX_BODY_LENGTH Then
                    ShowMessage.Information("Die maximale Größe wurde überschritten. Bitte beachten Sie die maximale Größenangabe in der Fußzeile.")
                ElseIf txtBetreff.Text.Trim.Length = 0 AndAlso ShowMessage.Question("Es wurde kein Betreff angegeben.", " Trotzdem senden?", MessageButtons.YesNo, MessageDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    'not sent without subject
                Else
                    Dim lstEmpfaenger As New List(Of Integer)

                    For Each r As DataRow In prv_dtEmpfaenger.Rows()
                        ' Column 2 of every recipient row must hold a boxed Integer for DirectCast
                        ' to succeed. This loop runs outside the Try block below.
                        lstEmpfaenger.Add(DirectCast(r.Item(2), Integer))
                    Next

                    Try
                        ' Sends the trimmed subject and the RTF body, with the two flags as
                        ' CheckState integers. A return value of -1 means not every recipient
                        ' received the message, and the form stays open.
                        prv_MailID = Query.Mail.mdlQuery_Mail.SaveMail(0, txtBetreff.Text.Trim(), rtxtBody.Rtf, UserID, CInt(miImportant.CheckState), CInt(miReadOnly.CheckState), lstEmpfaenger)
                        If prv_MailID = -1 Then
                            ShowMessage.Information("Nachricht konnte nicht an alle Empfänger geschickt werden.")
                        Else
                            bSaveingSuccessfull = True
                            Me.Close()
                        End If
                    Catch ex As Exception
                        ShowMessage.Exception(ex, "Nachricht konnte nicht gesendet werden.")

                    End Try
                End If
                tscmdMailSend.Enabled = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' These commands are visible only outside the compose modes, because SetMailMode hides them in
    ''' every compose mode.
    ''' </summary>
    Private Sub tscmdMailNew_Click(sender As Object, e As EventArgs) Handles tscmdMailNew.Click
        DisplayMode = Mails.MailDisplayMode.Neu
    End Sub

    Private Sub tscmdMailReply_Click(sender As Object, e As EventArgs) Handles tscmdMailReply.Click
        DisplayMode = Mails.MailDisplayMode.Antworten
    End Sub

    Private Sub tscmdMailForward_Click(sender As Object, e As EventArgs) Handles tscmdMailForward.Click
        DisplayMode = Mails.MailDisplayMode.Weiterleiten
    End Sub

    ''' <summary>
    ''' Toggles between Undeleted and Archived in the inbox (1) or the other mailbox (0). For any
    ''' other type nothing is stored, but the form still closes.
    ''' </summary>
    Private Sub tscmdMailArchive_Click(sender As Object, e As EventArgs) Handles tscmdMailArchive.Click
        Select Case prv_Type
            Case Mails.MailTypes.Undeleted
                Mails.mMails.SetMailType(prv_MailID, Mails.MailTypes.Archived, CType(If(prv_bIsPosteingang, 1, 0), Mails.MailBoxTypes), UserID)
            Case Mails.MailTypes.Archived
                Mails.mMails.SetMailType(prv_MailID, Mails.MailTypes.Undeleted, CType(If(prv_bIsPosteingang, 1, 0), Mails.MailBoxTypes), UserID)
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' Marks the message as Deleted in the mailbox chosen by the inbox flag, then closes the form.
    ''' </summary>
    Private Sub tscmdMailDelete_Click(sender As Object, e As EventArgs) Handles tscmdMailDelete.Click
        Mails.mMails.SetMailType(prv_MailID, Mails.MailTypes.Deleted, CType(If(prv_bIsPosteingang, 1, 0), Mails.MailBoxTypes), UserID)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the read-confirmation view as a non-modal MDI child, with the current recipients and
    ''' subject. SubformClosed brings this form back to the front when that view closes.
    ''' </summary>
    Private Sub tscmdMailCheck_Click(sender As Object, e As EventArgs) Handles tscmdMailCheck.Click
        Dim frmFreigabe As New frmLesebestaetigung() With {._dtEmpfaenger = prv_dtEmpfaenger, ._Betreff = Me.txtBetreff.Text}
        AddHandler frmFreigabe.FormClosed, AddressOf SubformClosed
        GUI.MDIParent.OpenMDIChild(frmFreigabe)
        SubformShown = True
    End Sub

    Private Sub SubformClosed(sender As Object, e As Windows.Forms.FormClosedEventArgs) 'set subform show = false and set focus to mail properties
        SubformShown = False
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Prints a temporary copy so the on-screen body is not changed. At position 0, an italic block
    ''' with sender and recipients is inserted, and then, after it, a bold subject line. The
    ''' printout therefore reads sender, recipients, subject, body.
    ''' </summary>
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        Using rtb As New RichTextBox
            rtb.Rtf = rtxtBody.Rtf
            rtb.SelectionStart = 0
            rtb.SelectionLength = 0
            rtb.SelectionColor = ColorTable.Foreground.Textbox_Normal
            rtb.SelectionBackColor = ColorTable.Background.Textbox_Normal
            rtb.SelectionAlignment = HorizontalAlignment.Left
            rtb.SelectionBullet = False
            rtb.SelectionFont = New Font(rtxtBody.Font, FontStyle.Italic)
            rtb.SelectedText = vbCrLf & "Absender:" & vbTab & txtAbsender.Text.Trim & vbCrLf & vbCrLf & "Empfänger:" & vbTab & txtEmpfaenger.Text.Trim & vbCrLf & vbCrLf
            rtb.SelectionColor = ColorTable.Foreground.Textbox_Normal
            rtb.SelectionBackColor = ColorTable.Background.Textbox_Normal
            rtb.SelectionAlignment = HorizontalAlignment.Left
            rtb.SelectionBullet = False
            rtb.SelectionFont = New Font(rtxtBody.Font, FontStyle.Bold)
            rtb.SelectedText = "Betreff:" & vbTab & txtBetreff.Text & vbCrLf & vbCrLf & vbCrLf

            Dim rtbdoc As New Rtf.RichTextBoxDocument(rtb)
            ' Looks for "[" after the last " vom " in the title. When one is found, the header
            ' uses the title up to the character before the bracket and moves "vom ..." onto its
            ' own line. For example, '"X" vom D [Y]' becomes '"X"', a newline, and 'vom D'.
            ' Otherwise the whole title is used.
            Dim iKlammer As Integer = Me.Text.IndexOf("[", Me.Text.LastIndexOf(" vom ") + 1)
            If iKlammer > 0 Then
                rtbdoc.Header = "Dalvifen Network" & vbCrLf & "ApoTimer" & vbTab & "Interne Nachricht" & vbCrLf & Me.Text.Substring(0, iKlammer - 1).Replace(" vom", vbCrLf & "vom")
            Else
                rtbdoc.Header = "Dalvifen Network" & vbCrLf & "ApoTimer" & vbTab & "Interne Nachricht" & vbCrLf & Me.Text

            End If
            ' Uses today's short date and the current long time.
            rtbdoc.Footer = String.Format("Gedruckt am {0}, {1}" & vbTab & vbTab & "Seite [page] von [pages]", Date.Today.ToShortDateString, Date.Now.ToLongTimeString)
            Using previewDlg As New Rtf.PrintPreview.RichPrintPreviewDialog
                previewDlg.Document = rtbdoc
                previewDlg.ShowDialog(Me)
            End Using
        End Using
    End Sub
#End Region

#Region "RichTextbox"
    ''' <summary>
    ''' Reverses the encoding from rtxtBody_DragDrop: "%20" becomes a space again, and a leading
    ''' "file:" is removed before the path is started. Both branches ask for confirmation before
    ''' Process.Start.
    ''' </summary>
    Private Sub rtxtBody_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtxtBody.LinkClicked
        Dim strLink As String = e.LinkText.Replace("%20", " ")

        If strLink.StartsWith("file:") Then 'file wird nur von Text hinzugefügt
            strLink = strLink.Substring(5)
            If ShowMessage.Question(strLink, "Externe Links könnten gefährlich sein. Diesen Link wirklich öffnen?", MessageButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Process.Start(strLink)
            End If
        Else
            If ShowMessage.Question(strLink, "Externe Links könnten gefährlich sein. Diesen Link wirklich öffnen?", MessageButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Process.Start(strLink)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each dropped path goes on its own line as "file:" plus the path with spaces replaced by
    ''' "%20", so the box can treat it as one link. For example, "C:\A B\c.txt" becomes
    ''' "file:C:\A%20B\c.txt".
    ''' </summary>
    Private Sub rtxtBody_DragDrop(sender As Object, e As DragEventArgs) Handles rtxtBody.DragDrop
        Dim aryFiles() As String = CType(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())

        If aryFiles.Count > 0 Then
            Dim sb As New StringBuilder
            For Each file As String In aryFiles
                sb.AppendLine("file:" & file.Replace(" ", "%20"))
            Next

            rtxtBody.SelectedText = sb.ToString
        End If
    End Sub
    Private Sub rtxtBody_DragEnter(sender As Object, e As DragEventArgs) Handles rtxtBody.DragEnter
        ' Only file drops get the Copy effect, so other data cannot be dropped and DragDrop always
        ' receives a file list.
        If e.Data.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Runs when an edit touches the protected quote, and shows a three-second tip next to the
    ''' caret. If the first character is protected, a newline is inserted at index 0 and
    ''' unprotected, so there is always an editable line above the quote. The user's selection is
    ''' then restored.
    ''' </summary>
    Private Sub rtxtBody_Protected(sender As Object, e As EventArgs) Handles rtxtBody.Protected
        ttTip.Show("Der Text der vorherigen Nachricht ist schreibgeschützt.", rtxtBody, rtxtBody.GetPositionFromCharIndex(rtxtBody.SelectionStart) + New Size(15, 15), 3000)
        ttTip.Show("Der Text der vorherigen Nachricht ist schreibgeschützt.", rtxtBody, rtxtBody.GetPositionFromCharIndex(rtxtBody.SelectionStart) + New Size(15, 15), 3000)

        Dim index As Integer = rtxtBody.SelectionStart
        Dim length As Integer = rtxtBody.SelectionLength
        rtxtBody.SelectionStart = 0
        rtxtBody.SelectionLength = 1
        If rtxtBody.SelectionProtected Then
            rtxtBody.SelectionLength = 0
            rtxtBody.SelectedText = Environment.NewLine
            rtxtBody.SelectionStart = 0
            rtxtBody.SelectionLength = 1

            rtxtBody.SelectionProtected = False
        End If
        rtxtBody.SelectionStart = index
        rtxtBody.SelectionLength = length
    End Sub
#End Region

#Region "ssFooter"

    ''' <summary>
    ''' Shows the RTF size against the limit, plus the plain character count, and keeps the undo and
    ''' redo items in step with the box.
    ''' </summary>
    Private Sub rtxtBody_TextChanged(sender As Object, e As EventArgs) Handles rtxtBody.TextChanged
        ssTextLength.Text = "Größe: " & rtxtBody.Rtf.Length.ToByteUnit & " / " & MAX_BODY_LENGTH.ToByteUnit & " (Text: " & rtxtBody.Text.Length & ")"
        miUndo.Enabled = rtxtBody.CanUndo
        miRedo.Enabled = rtxtBody.CanRedo
    End Sub
#End Region

#Region "RichTextBox Format Toolbar"

    Private Sub rtxtBody_SelectionChanged(sender As Object, e As EventArgs) Handles rtxtBody.SelectionChanged
        RefreshFormatToolbar()
    End Sub

    ''' <summary>
    ''' Mirrors the selection's style, alignment and bullet into the toolbar. SelectionFont is
    ''' Nothing when the selection mixes fonts, and then the style items keep their previous state.
    ''' The two catch blocks swallow only errors that occur after the form was disposed.
    ''' </summary>
    Private Sub RefreshFormatToolbar()
        RefreshFormat = True
        Try
            If rtxtBody.SelectionFont IsNot Nothing Then
                miFormatBold.Checked = rtxtBody.SelectionFont.Style.HasFlag(FontStyle.Bold)
                miFormatItalic.Checked = rtxtBody.SelectionFont.Style.HasFlag(FontStyle.Italic)
                miFormatUnderline.Checked = rtxtBody.SelectionFont.Style.HasFlag(FontStyle.Underline)
                miFormatStroke.Checked = rtxtBody.SelectionFont.Style.HasFlag(FontStyle.Strikeout)
            End If

            miAlignLeft.Checked = (rtxtBody.SelectionAlignment = HorizontalAlignment.Left)
            miAlignCenter.Checked = (rtxtBody.SelectionAlignment = HorizontalAlignment.Center)
            miAlignRight.Checked = (rtxtBody.SelectionAlignment = HorizontalAlignment.Right)

            miFormatListBullet.Checked = rtxtBody.SelectionBullet
        Catch nullEx As NullReferenceException
            Zensavan.WriteLine(String.Format("frmMail.RefreshFormatToolbar() (Me.Disposed={0}): ", Me.IsDisposed) & nullEx.Message, Zensavan.LineTypes.Warning)
            If Not Me.IsDisposed Then
                Throw
            End If

            'do nothing, selection null or form disposed
        Catch odEx As ObjectDisposedException
            Zensavan.WriteLine(String.Format("frmMail.RefreshFormatToolbar() (Me.Disposed={0}): ", Me.IsDisposed) & odEx.Message, Zensavan.LineTypes.Warning)
            If Not Me.IsDisposed Then
                Throw
            End If
            'do nothing
        End Try
        RefreshFormat = False

    End Sub

    Private Sub miFormatRegular_Click(sender As Object, e As EventArgs) Handles miFormatRegular.Click
        ' Uses the control's base font, so a Regular reset also drops any font name or size set on
        ' the selection.
        rtxtBody.SelectionFont = New Font(rtxtBody.Font, FontStyle.Regular)
        RefreshFormatToolbar()
    End Sub

    Private Sub miFormatBold_Click(sender As Object, e As EventArgs) Handles miFormatBold.Click
        If rtxtBody.SelectionFont Is Nothing Then Exit Sub
        ' Xor flips only the bold bit. For example, Bold Or Italic Xor Bold gives Italic. The same
        ' pattern is used for italic, underline and strikeout below.
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont, (rtxtBody.SelectionFont.Style Xor FontStyle.Bold))
        RefreshFormatToolbar()
    End Sub

    Private Sub miFormatItalic_Click(sender As Object, e As EventArgs) Handles miFormatItalic.Click
        If rtxtBody.SelectionFont Is Nothing Then Exit Sub
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont, (rtxtBody.SelectionFont.Style Xor FontStyle.Italic))
        RefreshFormatToolbar()
    End Sub

    Private Sub miFormatUnderline_Click(sender As Object, e As EventArgs) Handles miFormatUnderline.Click
        If rtxtBody.SelectionFont Is Nothing Then Exit Sub
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont, (rtxtBody.SelectionFont.Style Xor FontStyle.Underline))
        RefreshFormatToolbar()
    End Sub

    Private Sub miFormatStroke_Click(sender As Object, e As EventArgs) Handles miFormatStroke.Click
        If rtxtBody.SelectionFont Is Nothing Then Exit Sub
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont, (rtxtBody.SelectionFont.Style Xor FontStyle.Strikeout))
        RefreshFormatToolbar()
    End Sub

    Private Sub tscbFormatFont_Click(sender As Object, e As EventArgs) Handles tscbFormatFont.Click

    End Sub

    ''' <summary>
    ''' SelectedIndexChanged and DropDownClosed both apply the chosen font, keeping the selection's
    ''' size and style. An error while creating the font is reported to the user.
    ''' </summary>
    Private Sub tscbFormatFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbFormatFont.SelectedIndexChanged
        Try
            If RefreshFormat OrElse rtxtBody.SelectionFont Is Nothing Then Exit Sub
            rtxtBody.SelectionFont = New Font(tscbFormatFont.SelectedItem.ToString, rtxtBody.SelectionFont.Size, rtxtBody.SelectionFont.Style)
        Catch ex As Exception
            ShowMessage.Exception(ex, "Schriftart wurde nicht gefunden.")
        End Try
    End Sub

    Private Sub tscbFormatFont_DropDownClosed(sender As Object, e As EventArgs) Handles tscbFormatFont.DropDownClosed
        Try
            If RefreshFormat OrElse rtxtBody.SelectionFont Is Nothing Then Exit Sub
            rtxtBody.SelectionFont = New Font(tscbFormatFont.SelectedItem.ToString, rtxtBody.SelectionFont.Size, rtxtBody.SelectionFont.Style)
        Catch ex As Exception
            ShowMessage.Exception(ex, "Schriftart wurde nicht gefunden.")
        End Try

    End Sub

    Private Sub tscbFormatFontsize_Click(sender As Object, e As EventArgs) Handles tscbFormatFontsize.Click

    End Sub

    Private Sub tscbFormatFontsize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbFormatFontsize.SelectedIndexChanged
        If RefreshFormat OrElse rtxtBody.SelectionFont Is Nothing Then Exit Sub
        ' Takes the size from the selected entry, so "9" gives 9.0, and keeps the selection's font
        ' name and style.
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont.Name, CSng(tscbFormatFontsize.SelectedItem), rtxtBody.SelectionFont.Style)
    End Sub

    Private Sub tscbFormatFontsize_DropDownClosed(sender As Object, e As EventArgs) Handles tscbFormatFontsize.DropDownClosed
        If RefreshFormat OrElse rtxtBody.SelectionFont Is Nothing Then Exit Sub
        rtxtBody.SelectionFont = New Font(rtxtBody.SelectionFont.Name, CSng(tscbFormatFontsize.SelectedItem), rtxtBody.SelectionFont.Style)
    End Sub

    Private Sub miAlignLeft_Click(sender As Object, e As EventArgs) Handles miAlignLeft.Click
        rtxtBody.SelectionAlignment = HorizontalAlignment.Left
        RefreshFormatToolbar()
    End Sub

    Private Sub miAlignCenter_Click(sender As Object, e As EventArgs) Handles miAlignCenter.Click
        rtxtBody.SelectionAlignment = HorizontalAlignment.Center
        RefreshFormatToolbar()
    End Sub

    Private Sub miAlignRight_Click(sender As Object, e As EventArgs) Handles miAlignRight.Click
        rtxtBody.SelectionAlignment = HorizontalAlignment.Right
        RefreshFormatToolbar()
    End Sub

    ''' <summary>
    ''' A click on the button part reapplies the colour already chosen. The SelectedColorChanged
    ''' handler applies a newly picked colour, except while the toolbar is syncing.
    ''' </summary>
    Private Sub miForecolor_ButtonClick(sender As Object, e As EventArgs) Handles miForecolor.ButtonClick
        rtxtBody.SelectionColor = miForecolor.Color

    End Sub

    Private Sub miForecolor_SelectedColorChanged(sender As Object, e As EventArgs) Handles miForecolor.SelectedColorChanged
        If RefreshFormat Then Exit Sub
        rtxtBody.SelectionColor = miForecolor.Color
    End Sub


    Private Sub miBackcolor_ButtonClick(sender As Object, e As EventArgs) Handles miBackcolor.ButtonClick
        rtxtBody.SelectionBackColor = miBackcolor.Color
    End Sub

    Private Sub miBackcolor_SelectedColorChanged(sender As Object, e As EventArgs) Handles miBackcolor.SelectedColorChanged
        If RefreshFormat Then Exit Sub
        rtxtBody.SelectionBackColor = miBackcolor.Color
    End Sub

    Private Sub miFormatListBullet_Click(sender As Object, e As EventArgs) Handles miFormatListBullet.Click
        ' Toggles the bullet for the selected paragraphs, then syncs the toolbar check mark.
        rtxtBody.SelectionBullet = Not rtxtBody.SelectionBullet
        RefreshFormatToolbar()
    End Sub

    Private Sub miUndo_Click(sender As Object, e As EventArgs) Handles miUndo.Click
        rtxtBody.Undo()
    End Sub

    Private Sub miRedo_Click(sender As Object, e As EventArgs) Handles miRedo.Click
        rtxtBody.Redo()
    End Sub

    Private Sub tscmdLoadMail_ButtonClick(sender As Object, e As EventArgs) Handles tscmdLoadMail.ButtonClick
        ' Admin tool. The entered text is converted with ToInt32, and SysAdminLoadMail ignores
        ' results of 0 or less.
        Dim boxResult As InputBoxResult = ShowMessage.Inputbox("Insert MailID (Integer):")
        If boxResult.DialogResult = Windows.Forms.DialogResult.OK Then
            SysAdminLoadMail(boxResult.Result.ToInt32)
        End If
    End Sub

    Private Sub tscmdAdminMailIDDecrease_ButtonClick(sender As Object, e As EventArgs) Handles tscmdAdminMailIDDecrease.ButtonClick
        ' Steps from the current id. Starting at 1, this gives 0, which SysAdminLoadMail ignores.
        SysAdminLoadMail(prv_MailID - 1)
    End Sub

    Private Sub tscmdAdminMailIDIncrease_ButtonClick(sender As Object, e As EventArgs) Handles tscmdAdminMailIDIncrease.ButtonClick
        SysAdminLoadMail(prv_MailID + 1)
    End Sub

    ''' <summary>
    ''' Sets id, inbox flag, user and type before switching to Lesen, because SetMailMode reads the
    ''' inbox flag. ReloadForm is called explicitly, since the setter does nothing when the form is
    ''' already in Lesen.
    ''' </summary>
    Private Sub SysAdminLoadMail(MailID As Integer)
        If MailID > 0 Then
            _MailID = MailID
            _bIsPosteingang = True
            UserID = CurrentUser.UserID
            Type = Mails.MailTypes.Undeleted
            DisplayMode = Mails.MailDisplayMode.Lesen
            ReloadForm()
        End If
    End Sub
#End Region

    Private Sub tscmdMailReplyAll_Click(sender As Object, e As EventArgs) Handles tscmdMailReplyAll.Click
        DisplayMode = Mails.MailDisplayMode.AllenAntworten
    End Sub
End Class
