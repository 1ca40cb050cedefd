' Handles the employee list's toolbar commands: refresh, creating a blank or copied employee,
' deleting, and switching between the active and archived lists with archive or restore. Creating
' from the active list first counts the active employees and, once there are 25 or more, asks
' Edition.Check for the Enterprise edition; if that check fails, the command stops. Delete,
' archive/restore and multi-copy finish with ReloadFormAsync so the grid shows the change. The
' archive checkbox chooses which list is shown and whether the shared button archives or restores.
Imports Base.Common
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter

Partial Public Class frmMitarbeiter
    Inherits ATFormEx

    Private Async Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Await ReloadFormAsync()

        ' The search text is cleared only after the reload has finished.
        Me.txtSearch.Text = ""

    End Sub
    Private Async Sub tscmdNew_ButtonClick(sender As Object, e As EventArgs) Handles tscmdNew.ButtonClick

        ' The limit check is skipped while the archive list is shown. The call passes id 0, while
        ' the copy paths pass the new clone's id.
        If Not Me.tsckArchiv.Checked AndAlso Await NonEnterpriseEmployeeLimitExceeded() Then Exit Sub

        Call OpenSubfrmMADetails(0)

    End Sub

    ''' <summary>
    ''' Returns True only when the count is at least 25 and Edition.Check returns False. With 24
    ''' employees it returns False without calling Edition.Check. With 25, the check is made with a
    ''' message quoting 25 active employees.
    ''' </summary>
    Private Async Function NonEnterpriseEmployeeLimitExceeded() As Task(Of Boolean)

        Dim employees = Await Chronos.DbContext.Employees.GetEmployees(CompanyId, 0, False, False)

        Dim employeeCount As Integer = employees.Count

        If employeeCount >= 25 AndAlso Not Edition.Check(SoftwareEdition.Enterprise, "Sie haben bereits " & employeeCount & " aktive Mitarbeiter.") Then
            Return True
        End If

        Return False

    End Function

    Private Async Sub tscmdNewCopyThis_Click(sender As Object, e As EventArgs) Handles tscmdNewCopyThis.Click

        If dgMembersList.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' The limit is checked only after a row has been selected, so clicking with no selection
        ' never runs the employee query.
        If Not Me.tsckArchiv.Checked AndAlso Await NonEnterpriseEmployeeLimitExceeded() = True Then Exit Sub

        Dim newMemberId As Integer

        newMemberId = CurrentEmployee.Id

        ' The wait cursor covers only the synchronous clone call.
        Using New Base.WaitCursor

            newMemberId = CloneMember(newMemberId, Me.CompanyId)

        End Using

        Call OpenSubfrmMADetails(newMemberId)

    End Sub

    Private Async Sub tscmdNewCopyFrom_Click(sender As Object, e As EventArgs) Handles tscmdNewCopyFrom.Click

        ' Unlike the other two creation commands, this one is refused outright in the archive
        ' view.
        If tsckArchiv.Checked Then
            Information("Funktion im Archiv nicht erlaubt.")
            Exit Sub
        End If

        If Await NonEnterpriseEmployeeLimitExceeded() Then Exit Sub

        Using mainUserList As New MemberListDialogV3(CompanyId, CurrentUser.CompanyGroupNr)

            If mainUserList.ShowDialog = DialogResult.OK Then

                Dim listOfTemplateMitarbeiter As List(Of Integer) = mainUserList.GetSelected
                Dim listCount = listOfTemplateMitarbeiter.Count
                Dim newMemberId As Integer = 0

                'Kopieren der ausgewählten Mitarbeiter
                Select Case listCount

                    Case 0

                        Information("Keine Mitarbeiter zum Kopieren ausgewählt.")

                    Case 1

                        ' With a single selection the clone opens in the details form; the form is
                        ' not reloaded.
                        newMemberId = CloneMember(listOfTemplateMitarbeiter.First, CompanyId)

                        Call OpenSubfrmMADetails(newMemberId)

                    Case Else

                        Select Case Question($"Es wurden {listOfTemplateMitarbeiter.Count} Mitarbeiter ausgewählt.", "Soll von jedem Ausgewählten eine Kopie in erstellt werden?", Base.MessageButtons.OKCancel, Base.MessageDefaultButton.OK)

                            Case DialogResult.OK

                                ' The limit is checked again after each clone. If there were 24
                                ' active employees, the first copy makes 25, and the loop stops
                                ' there when the Enterprise check fails. Copies already made are
                                ' kept.
                                For Each Mitarbeiter In listOfTemplateMitarbeiter

                                    CloneMember(Mitarbeiter, CompanyId)

                                    If Await NonEnterpriseEmployeeLimitExceeded() Then Exit For

                                Next

                                ' The multi-copy path reloads the list and opens no details form.
                                Await ReloadFormAsync()

                            Case Else
                        End Select
                End Select
            End If
        End Using
    End Sub


    Private Async Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        Dim mex As Exception
        'Zeitdaten eines Mitarbeiters löschen

        If Not (Me.Action_Deleting = True OrElse dgMembersList.RowCount <= 0) Then

            ' Action_Deleting is set before any await, so a second click during the confirmation
            ' or reload is ignored. Finally clears the flag even when DelMember throws.
            If dgMembersList.CurrentRow IsNot Nothing Then

                Me.Action_Deleting = True

                Try

                    'Sicherheitsprüfung / Nachfrage
                    If (CurrentUser.UserID = CurrentEmployee.Id) Then

                        ' An employee whose Id equals the logged-in UserID cannot be deleted; the
                        ' dialog only offers the joke message.
                        If DialogResult.Yes = Question("Sie können sich nicht selbst löschen.", "Soll stattdessen geflucht werden?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.No) Then
                            ' easteregg
                            Information("Verdammt nochmal!!", Base.MessageImage.Information, "Easteregg", Nothing)
                        End If

                    ElseIf DialogResult.Yes = Question("Mitarbeiter wird PERMAMENT aus allen Anzeigen entfernt und ist nicht mehr bearbeitbar.", "Möchten Sie dennoch fortfahren?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.No) Then
                        ' The delete and reload run only after the user answers Yes.
                        Call DelMember(CurrentEmployee.Id)
                        Await ReloadFormAsync()
                    End If


                Catch mex

                    Exception(mex, "Mitarbeiter konnte nicht gelöscht werden.")

                Finally

                    Me.Action_Deleting = False

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Wechselt zwischen aktiven und archivierten Mitarbeitern; die Schaltfläche daneben archiviert
    ''' bzw. stellt wieder her.
    ''' </summary>
    Private Async Sub tsckArchiv_Click(sender As Object, e As EventArgs) Handles tsckArchiv.Click
        ' The icon and button label are updated before the reload, so they already match the new
        ' view.
        tsckArchiv.Image = If(tsckArchiv.Checked, My.Resources.Resources.CheckedTrue, My.Resources.Resources.CheckedFalse)
        tscmdArchiv_Restore.Text = If(tsckArchiv.Checked, "&Wiederherstellen", "&Archivieren")
        Await ReloadFormAsync()
    End Sub

    Private Async Sub tscmdArchiv_Restore_Click(sender As Object, e As EventArgs) Handles tscmdArchiv_Restore.Click
        ' The flag blocks re-entry while the confirmation or reload is still pending.
        If Action_Archiving_Restoring OrElse dgMembersList.CurrentRow Is Nothing Then Exit Sub
        Action_Archiving_Restoring = True
        Try
            ' A checked box means the archived list is shown, so the button restores.
            ' ArchiveMember receives Not restore, which is True when archiving from the active
            ' list.
            Dim restore = tsckArchiv.Checked
            If DialogResult.Yes = Question($"{CurrentEmployee.Vorname} {CurrentEmployee.Nachname}", If(restore, "Aus dem Archiv wiederherstellen?", "Archivieren?"), Base.MessageButtons.YesNo, Base.MessageDefaultButton.No) Then
                ArchiveMember(CurrentEmployee.Id, Not restore)
                Await ReloadFormAsync()
            End If
        Catch ex As Exception
            Exception(ex, "Mitarbeiter konnte nicht archiviert/wiederhergestellt werden.")
        Finally
            Action_Archiving_Restoring = False
        End Try
    End Sub

End Class
