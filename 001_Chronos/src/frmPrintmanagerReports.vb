' Lets the user pick a month range and a list of employees, prints one monthly sheet per employee
' and month, and mails the resulting PDFs to the matching employees. The print button locks the
' form and shows the print dialog from a helper thread. It then hands a snapshot of the selection
' to a BackgroundWorker, whose loop reloads and silently prints each sheet while reporting
' progress back to the UI thread. PrintCancelled is shared by the cancel button, the dialog and
' the completion handler, and is reset after each run. The mail button scans the source folder for
' sheet PDFs and sends each one only when its file name names exactly one employee with a valid
' address.
Imports Base.Extensions
Imports Base.ShowMessage
Imports System.Threading

Public Class frmPrintmanagerReports

    ''' <summary>
    ''' Set by the cancel button, or by closing the print dialog without OK. The print button reads
    ''' it after the dialog thread ends, and it is reset to False at the end of each print attempt
    ''' and on completion.
    ''' </summary>
    Private PrintCancelled As Boolean = False

    Private Sub frmPrintmanagerReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        lblMonthCount.BackColor = Base.ColorTable.Background.Label_Normal
        lblUserCount.BackColor = Base.ColorTable.Background.Label_Normal
        lblMonthProgress.BackColor = Base.ColorTable.Background.Label_Normal
        lblUserProgress.BackColor = Base.ColorTable.Background.Label_Normal

        CompanyIDLabel = tslblFirmaID
        ' Both ends of the range are moved to the first of their month so DateChanged counts whole
        ' calendar months; the change handlers below do the same on every edit.
        tsdpsDateWindow.Selector.Start = tsdpsDateWindow.Selector.Start.ToStartOfMonth()
        tsdpsDateWindow.Selector.End = tsdpsDateWindow.Selector.End.ToStartOfMonth()
        DateChanged()

        lblUserCount.Text = mlUsers.dgData.Rows.Count.ToString()

        ' A default is filled in only when the folder box is empty, so an existing path is kept;
        ' the default is a subfolder of the user's Documents folder.
        If String.IsNullOrEmpty(txtQuellordner.Text) Then
            Dim Personal = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            txtQuellordner.Text = System.IO.Path.Combine(Personal, "ApoTimer", "Monatszettel")
        End If

        mlUsers.FilterByRight = 101
    End Sub

    ''' <summary>
    ''' Covers both phases: before the worker runs, the flag makes the print button unlock the form
    ''' instead of starting; while it runs, CancelAsync is picked up by the loop after the current
    ''' sheet.
    ''' </summary>
    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        PrintCancelled = True
        If bwPrintLoop.IsBusy Then
            bwPrintLoop.CancelAsync()
        End If
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Total sheets are months times employees, e.g. 3 months and 4 employees give 12; a zero
        ' in either count stops here.
        Dim TotalDocCount = lblMonthCount.Text.ToInt32() * lblUserCount.Text.ToInt32()
        If TotalDocCount = 0 Then
            ShowMessage.Information("Zuerst Mitarbeiter zur Liste hinzufügen, für die die Monatszettel gedruckt werden sollen.")
            Exit Sub
        End If

        If Edition.Check(SoftwareEdition.Professional, "") = True Then
            Select Case ShowMessage.Question("Es werden insgesamt " & TotalDocCount.ToString() & " Monatszettel gedruckt.", "Druck jetzt starten?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.No)
                Case DialogResult.Yes
                    'Seite sperren, damit nicht elemente verändert werden können
                    tscmdPrint.Visible = False
                    tscmdCancel.Visible = True
                    tsdpsDateWindow.Enabled = False
                    mlUsers.Enabled = False

                    ' Print-Dialog als neuen thread erstellen, damit Applicaiton nicht einfriert
                    Dim PrintThread = New Thread(AddressOf ShowPrintDialog) With {.IsBackground = True}
                    ' ShowPrintDialog marshals back to this UI thread with Invoke, so the wait
                    ' loop below pumps messages with DoEvents; that lets the Invoke run while the
                    ' UI thread waits for the helper thread to end.
                    PrintThread.Start()
                    Do While PrintThread.IsAlive
                        Thread.Sleep(100)
                        Application.DoEvents()
                    Loop

                    ' True here when the dialog was not closed with OK, or when the cancel button
                    ' was pressed while the dialog was open.
                    If PrintCancelled = True Then
                        'Seite entsperren
                        tscmdPrint.Visible = True
                        tscmdCancel.Visible = False
                        tsdpsDateWindow.Enabled = True
                        mlUsers.Enabled = True
                    Else
                        'seite wurde nicht canceled und subpropgramm kann gestartet werden
                        pbUser.Maximum = lblUserCount.Text.ToInt32()
                        pbMonth.Maximum = lblMonthCount.Text.ToInt32()
                        pbUser.Value = 0
                        pbMonth.Value = 0
                        pbUser.Visible = True
                        pbMonth.Visible = True
                        lblUserProgress.Text = "0 von " & lblUserCount.Text
                        lblMonthProgress.Text = "0 von " & lblMonthCount.Text
                        lblUserProgress.Visible = True
                        lblMonthProgress.Visible = True
                        tscmdCancel.Visible = True
                        tscmdPrint.Visible = False

                        ' IDs, names, month count and start month are read here on the UI thread
                        ' and passed as a snapshot, so the worker does not touch the list control;
                        ' names are matched to IDs by position.
                        bwPrintLoop.RunWorkerAsync(New WorkerArgs(
                            pDlg,
                            mlUsers.SelectedUIDs(),
                            mlUsers.SelectedUserNames(),
                            lblMonthCount.Text.ToInt32(),
                            tsdpsDateWindow.Selector.Start))
                    End If

                    ' Reset after either branch so the next click starts without a stale cancel.
                    PrintCancelled = False
            End Select
        End If
    End Sub

    Private Sub bwPrintLoop_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPrintLoop.DoWork
        Dim Args As WorkerArgs = e.Argument
        ' The force-PDF option switches the shared dialog's settings to print to file. That
        ' setting then drives the folder creation, the per-sheet file names and the final message.
        If ckForcePDF.Checked = True Then
            pDlg.PrinterSettings.PrintToFile = True
        End If

        If pDlg.PrinterSettings.PrintToFile = True Then
            If System.IO.Directory.Exists(txtQuellordner.Text) = False Then
                System.IO.Directory.CreateDirectory(txtQuellordner.Text)
            End If
        End If

        Dim iUser As Integer
        Try
            For Each UID In Args.UIDs
                ' Each employee gets one sheet form, disposed by Using after all months or when
                ' Exit Sub leaves on cancel. The user name comes from the same position in
                ' Usernames as the first occurrence of the UID.
                Using F As New frmMonatszettel(UID) With {.Username = Args.Usernames(Args.UIDs.IndexOf(UID))}
                iUser += 1

                ' Month i is the start month plus i, e.g. a start in January with MonthCount 3
                ' prints January, February and March.
                For i = 0 To Args.MonthCount - 1
                    F.dsMonth.Selector.SelectedDate = Args.MonthStart.AddMonths(i)
                    F.ReloadForm(True)
                    ' Printing must wait until the reload has finished, or the sheet would show
                    ' the previous month. F was built on this thread, so its account block reports
                    ' its end to this thread's message queue, which the wait pumps.
                    Do While F.IsReloading = True
                        Thread.Sleep(100)
                        Application.DoEvents()
                    Loop

                    Threading.Thread.Sleep(200)
                    If pDlg.PrinterSettings.PrintToFile = True Then
                        Dim FileName As String = System.IO.Path.Combine(txtQuellordner.Text, F.CreatePrintDocumentName & ".pdf")
                        ' An existing file of the same name is deleted first so each run replaces
                        ' that sheet.
                        If System.IO.File.Exists(FileName) Then
                            System.IO.File.Delete(FileName)
                        End If

                        pDlg.PrinterSettings.PrintFileName = FileName
                    End If

                    F.SilentPrint(pDlg)
                    ' The percentage argument is not read; the handler uses only UserState, e.g. 2
                    ' users and 3 months report (1,1),(1,2),(1,3),(2,1),(2,2),(2,3).
                    bwPrintLoop.ReportProgress(1, New WorkerProgArgs(iUser, i + 1))

                    ' Checked only after a sheet has been printed, so a pending cancel still lets
                    ' the current sheet finish.
                    If bwPrintLoop.CancellationPending = True Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Next
                End Using
            Next

            ' The result carries only whether output went to files, so the completion handler can
            ' offer to open the folder.
            e.Result = New WorkerCompleted With {
                .PrintToFile = pDlg.PrinterSettings.PrintToFile
            }
        Catch ex As Exception
            ' Rethrowing makes the BackgroundWorker hand the exception to RunWorkerCompleted as
            ' e.Error.
            Throw
        End Try
    End Sub

    Private Sub bwPrintLoop_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwPrintLoop.ProgressChanged
        Dim Progress As WorkerProgArgs = e.UserState
        lblUserProgress.Text = Progress.iUser.ToString() & " von " & lblUserCount.Text.ToString()
        lblMonthProgress.Text = Progress.iMonth.ToString() & " von " & lblMonthCount.Text.ToString()

        ' Value may not exceed Maximum. When the count has reached the maximum, the maximum is
        ' raised by one so the value can step to count+1 and back, and then the maximum is
        ' restored; otherwise the value simply steps to count+1 and back to count.
        If pbUser.Maximum = Progress.iUser Then
            pbUser.Maximum = Progress.iUser + 1
            pbUser.Value = Progress.iUser + 1
            pbUser.Value = Progress.iUser
            pbUser.Maximum = Progress.iUser
        Else
            pbUser.Value = Progress.iUser + 1
            pbUser.Value = Progress.iUser
        End If

        ' Same stepping for the month bar, whose count restarts at 1 for each employee, so its
        ' value also goes back down.
        If pbMonth.Maximum = Progress.iMonth Then
            pbMonth.Maximum = Progress.iMonth + 1
            pbMonth.Value = Progress.iMonth + 1
            pbMonth.Value = Progress.iMonth
            pbMonth.Maximum = Progress.iMonth
        Else
            pbMonth.Value = Progress.iMonth + 1
            pbMonth.Value = Progress.iMonth
        End If
    End Sub

    Private Sub bwPrintLoop_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrintLoop.RunWorkerCompleted
        'Seite entsperren
        mlUsers.Enabled = True
        pbUser.Visible = False
        pbMonth.Visible = False
        lblUserProgress.Visible = False
        lblMonthProgress.Visible = False
        tscmdCancel.Visible = False
        tscmdPrint.Visible = True
        tsdpsDateWindow.Enabled = True
        mlUsers.Enabled = True
        PrintCancelled = False

        ' Error is checked before Cancelled, and both before Result, because reading Result after
        ' an error or a cancellation throws.
        If e.Error IsNot Nothing Then
            ShowMessage.Exception(e.Error, "Fehler beim Drucken.")
        ElseIf e.Cancelled = True Then
            ShowMessage.Information("Druck von Benutzer abgebrochen.")
        Else
            If e.Result IsNot Nothing AndAlso (DirectCast(e.Result, WorkerCompleted)).PrintToFile = True Then
                If ShowMessage.Question("PDFs wurden erstellt.", "Verzeichnis nun anzeigen?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Yes) = DialogResult.Yes Then
                    ' Opens the folder through the shell's default handler for a directory path.
                    Process.Start(txtQuellordner.Text)
                End If
            Else
                ShowMessage.Information("Alle Elemente wurden gedruckt.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the helper thread started by the print button. There InvokeRequired is True, so the
    ''' method re-enters itself on the UI thread, where the modal dialog is shown owned by the form.
    ''' </summary>
    Private Sub ShowPrintDialog()
        If Me.InvokeRequired = True Then
            Dim d As New ShowPrintDialogDelegate(AddressOf ShowPrintDialog)
            Me.Invoke(d)
        Else
            If pDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Else
                ' Any result other than OK counts as cancel; OK leaves the flag as it was.
                PrintCancelled = True
            End If
        End If
    End Sub

#Region "DateSelector"

    Private Sub tsdpsDateWindow_StartDateChanged(sender As Object, e As EventArgs) Handles tsdpsDateWindow.StartDateChanged
        tsdpsDateWindow.Selector.Start = tsdpsDateWindow.Selector.Start.ToStartOfMonth()
        tsdpsDateWindow.HideDropDown()
        DateChanged()
    End Sub

    Private Sub tsdpsDateWindow_EndDateChanged(sender As Object, e As EventArgs) Handles tsdpsDateWindow.EndDateChanged
        tsdpsDateWindow.Selector.End = tsdpsDateWindow.Selector.End.ToStartOfMonth()
        tsdpsDateWindow.HideDropDown()
        DateChanged()
    End Sub

    Private Sub DateChanged()
        ' DateDiff counts month boundaries, so with both dates on the first of the month, January
        ' to March gives 2, plus 1 for the inclusive range = 3.
        lblMonthCount.Text = (DateDiff(DateInterval.Month, tsdpsDateWindow.Selector.Start, tsdpsDateWindow.Selector.End) + 1).ToString
    End Sub

#End Region

    Private Sub mlUsers_DataChanged(UnsavedChanges As Boolean) Handles mlUsers.DataChanged
        ' Keeps the user count, which the print button multiplies by the month count, in step with
        ' the list rows.
        lblUserCount.Text = mlUsers.dgData.Rows.Count.ToString()
    End Sub

    Private Sub tscmdHelp_Click(sender As Object, e As EventArgs) Handles tscmdHelp.Click
        ShowMessage.Information(
            "1. Datumsbereich auswählen, welche Monate gedruckt werden sollen." &
            Environment.NewLine &
            "2. Mitarbeiter zur Liste hinzufügen. (grünes Plus-Zeichen)" &
            Environment.NewLine &
            "3. Drucken klicken.")
    End Sub

    Private Sub cmdEditQuellOrdner_Click(sender As Object, e As EventArgs) Handles cmdEditQuellOrdner.Click
        Dim F As New FolderBrowserDialog With {.ShowNewFolderButton = False}
        If F.ShowDialog() = DialogResult.OK Then
            txtQuellordner.Text = F.SelectedPath
            GetPdfFiles()
        End If
    End Sub

    ''' <summary>
    ''' Returns the full paths of sheet PDFs in the source folder and shows their count in
    ''' lblDocsFound as a side effect; a missing folder gives an empty list and 0.
    ''' </summary>
    Private Function GetPdfFiles() As List(Of String)
        Dim lst As New List(Of String)

        If Not System.IO.Directory.Exists(txtQuellordner.Text) Then
            lblDocsFound.Text = lst.Count.ToString()
            Return lst
        End If

        Dim Files As String() = System.IO.Directory.GetFiles(txtQuellordner.Text)
        For Each FileName In Files
            Dim Name = System.IO.Path.GetFileName(FileName)
            ' The extension test ignores case and the prefix test does not, so only names
            ' beginning exactly with that prefix count.
            If Name.ToLower().EndsWith(".pdf") AndAlso Name.StartsWith("Monatszettel") Then
                lst.Add(FileName)
            End If
        Next

        lblDocsFound.Text = lst.Count.ToString()
        Return lst
    End Function

    Private Sub cmdSendMails_Click(sender As Object, e As EventArgs) Handles cmdSendMails.Click
        Dim lstAttachements = GetPdfFiles()
        If lstAttachements.Count = 0 Then
            ShowMessage.Information("Keine Dateien zum Versenden gefunden.")
            Exit Sub
        End If
        cmdSendMails.Enabled = False

        Using New Base.WaitCursor
            Try
                'Mitarbeiter-Liste aus datenbank holen
                Dim dtMembers = Query.Mitarbeiter.GetMemberList(CompanyId, False, False)
                Dim lstPerson As New List(Of Receiver)
                ' Columns 8, 9 and 10 are read by position; the two name columns are joined with
                ' one space, and the result must appear exactly like that in a file name.
                For Each Member As DataRow In dtMembers.Rows
                    lstPerson.Add(New Receiver(fullName:=Member.Item(8).ToString & " " & Member.Item(9).ToString,
                                               email:=Member.Item(10).ToString))
                Next

                'attachements überprüfen und versenden, wenn eindeutig
                Dim SuccessSend = 0
                Dim TotalSend = lstAttachements.Count
                'Einträge durchgehen beginend mit hinterstem (leichter zu Entfernen)
                For iEnumerator = lstAttachements.Count - 1 To 0 Step -1
                    Dim Attachment = lstAttachements(iEnumerator)
                    Dim AttachFilename = System.IO.Path.GetFileName(lstAttachements(iEnumerator))
                    Dim MailFound = False
                    Dim MailAddress = String.Empty

                    'alle mitarbeiter durchsuchen ob filename den Namen enthält
                    For Each Receiver As Receiver In lstPerson
                        ' Receivers without a valid address are skipped before matching, so they
                        ' neither match a file nor make it ambiguous.
                        If Receiver.Email.IsEmail = False Then Continue For

                        ' This is a substring match: with employees 'Anna Berg' and 'Anna
                        ' Bergmann', a file naming 'Anna Bergmann' contains both names. The second
                        ' hit resets MailFound, so that file is not sent.
                        If AttachFilename.Contains(Receiver.FullName) = True Then
                            If MailFound = False Then
                                MailFound = True
                                MailAddress = Receiver.Email
                            Else
                                'Mehrere gefunden, Suche beenden, den weitersuchen ist sinnlos
                                MailFound = False
                                Exit For
                            End If
                        End If
                    Next

                    If MailFound = True AndAlso MailAddress.IsEmail() = True Then
                        'Mail versenden
                        Try
                            ' A failed send is reported per file and the loop goes on; the file
                            ' stays in the list and is not counted.
                            SendMail(MailAddress, Attachment)
                            SuccessSend += 1
                            lstAttachements.RemoveAt(iEnumerator)
                        Catch ex As Exception
                            ShowMessage.Exception(ex, String.Format("Mail an '{0}' konnte nicht gesendet werden.", MailAddress))
                        End Try
                    End If
                Next

                ' TotalSend was taken before any removal, so it is the number of files found.
                If SuccessSend = TotalSend Then
                    ShowMessage.Information("Alle Emails wurden erfolgreich versendet.")
                Else
                    Dim msg = SuccessSend.ToString() & " von " & TotalSend.ToString() & " Emails wurden erfolgreich versendet."
                    ' After the loop, the list holds every file not sent, whether unmatched,
                    ' ambiguous or failed, and the summary names each one.
                    If lstAttachements.Count > 0 Then
                        msg &= Environment.NewLine & Environment.NewLine &
                            "Folgende Dateien konnten keinem, oder mehr Mitarbeitern zugeordnet werden und wurden nicht gesendet:" & Environment.NewLine
                        For Each Datei In lstAttachements
                            msg &= Environment.NewLine & System.IO.Path.GetFileName(Datei)
                        Next
                    End If
                    ShowMessage.Information(msg)
                End If
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Versenden der Emails.")
            End Try
        End Using

        ' Reached after the Using block whether sending succeeded or the outer Catch reported an
        ' error.
        cmdSendMails.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds one message per file, with the file name as subject and the file as attachment, and
    ''' leaves delivery to Base.Email.SendMail.
    ''' </summary>
    Private Sub SendMail(Mailaddress As String, Attachment As String)
        Dim MailMsg As New Net.Mail.MailMessage
        MailMsg.From = New Net.Mail.MailAddress("noreply@timesheets.example")
        MailMsg.To.Add(Mailaddress)
        MailMsg.Subject = System.IO.Path.GetFileName(Attachment)
        MailMsg.Body = "Der Monatszettel wurde automatisch von ApoTimer versandt. Bitte antworten Sie nicht auf diese Mail. "
        MailMsg.Attachments.Add(New Net.Mail.Attachment(Attachment))
        Base.Email.SendMail(MailMsg)
    End Sub

#Region "Child"

    ''' <summary>
    ''' Snapshot of the selection passed through RunWorkerAsync; UIDs and Usernames are parallel
    ''' lists in the same order.
    ''' </summary>
    Private Class WorkerArgs
        Friend Dlg As PrintDialog
        Friend UIDs As List(Of Integer)
        Friend Usernames As List(Of String)
        Friend MonthCount As Integer
        Friend MonthStart As Date

        Public Sub New(d As PrintDialog, u As List(Of Integer), un As List(Of String), m As Integer, ms As DateTime)
            Dlg = d
            UIDs = u
            Usernames = un
            MonthCount = m
            MonthStart = ms
        End Sub
    End Class

    ''' <summary>
    ''' Progress payload with 1-based counts; the constructor takes the user count first, the
    ''' reverse of the field order.
    ''' </summary>
    Private Class WorkerProgArgs
        Friend iMonth As Integer
        Friend iUser As Integer

        Public Sub New(u As Integer, m As Integer)
            iMonth = m
            iUser = u
        End Sub
    End Class

    ''' <summary>
    ''' Result object set by DoWork and read in RunWorkerCompleted.
    ''' </summary>
    Private Class WorkerCompleted
        Public Property PrintToFile As Boolean
    End Class

    ''' <summary>
    ''' One candidate recipient built from the member list; only FullName and Email take part in
    ''' matching.
    ''' </summary>
    Private Class Receiver
        Public FullName As String
        Public Email As String
        Public Attachments As List(Of String)

        Public Sub New(fullName As String, email As String)
            Me.FullName = fullName
            Me.Email = email
            Me.Attachments = New List(Of String)
        End Sub
    End Class

    ''' <summary>
    ''' Lets ShowPrintDialog pass itself to Invoke when called from the helper thread.
    ''' </summary>
    Public Delegate Sub ShowPrintDialogDelegate()

#End Region
End Class
