' Login dialog that checks a user's credentials against the database and then runs the start-up
' work of a session. cmdLogin_Click is the one path through it: it checks the demo edition, looks
' up the login info, verifies the password and compares client and server clocks. It then loads
' the current user and settings, runs the automatic bookings and interface imports, may switch the
' database driver, and closes the form. The Shown handler and the Enter key in the password box
' both lead into that handler, and IsBusy locks the inputs while it runs.
Option Explicit On
Option Strict On
Imports Base.Extensions

Public Class frmLogin
    Inherits ATFormEx

    ''' <summary>
    ''' Backing field for IsBusy; the property setter, not this field, must be used so that the
    ''' controls follow the state.
    ''' </summary>
    Private prv_IsBusy As Boolean

    ''' <summary>
    ''' While True, both buttons and both text boxes are disabled so a second login cannot start
    ''' during the long start-up work; the Finally block of cmdLogin_Click sets it back to False.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            cmdLogin.Enabled = Not value
            cmdCancel.Enabled = Not value
            txtPassword.Enabled = Not value
            txtUsername.Enabled = Not value
        End Set
    End Property

    ''' <summary>
    ''' Stored credentials handed in before the form is shown; when non-empty, the Shown handler
    ''' logs in with them automatically.
    ''' </summary>
    Public Property AutoLoginString As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' Gives CompanyId a value before anyone is logged in, because GetLoginInfo needs it; after
        ' a successful login it is replaced by the user's own company.
        CompanyId = Base.Database.Database.CompanyID()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    Private Sub frmLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs in Shown rather than Load so the form is visible before the automatic login starts
        ' and its messages appear.
        If Not String.IsNullOrEmpty(AutoLoginString) Then
            Try
                ' LoginHelper parses the string; an ArgumentException from it is shown as a plain
                ' message, and any other exception is shown with its details.
                Dim helper As New LoginHelper(AutoLoginString)
                txtUsername.Text = helper.Username
                txtPassword.Text = helper.Password

                ' PerformClick runs cmdLogin_Click synchronously, so every check of a manual login
                ' also applies here.
                cmdLogin.PerformClick()
            Catch ex As ArgumentException
                Base.ShowMessage.Information(ex.Message)
            Catch ex As Exception
                Base.ShowMessage.Exception(ex, "Fehler beim Laden der gespeicherten Logininformationen.")
            End Try
        End If
    End Sub


    Private Sub frmLogin_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter moves focus to the next control; it is suppressed everywhere except in the
        ' password box, where txtPassword_KeyDown starts the login.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If DirectCast(sender, Form).ActiveControl.Name = "txtPassword" Then
                'OK
            Else
                e.SuppressKeyPress = True
            End If
            SelectNextControl(ActiveControl, True, True, True, False)
        End If
    End Sub

    Private Sub cmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
        ' An expired demo stops the login before any database work is done.
        If Edition.IsDemoOutDated Then
            Base.ShowMessage.Information("Ihre Demoversion ist abgelaufen." & Environment.NewLine & Environment.NewLine &
                                    "Bitte wenden Sie sich an den MivaRex-Support per Mail an service@timetracking.example oder per Telefon unter 01/555 0100.")
            Return
        End If

        ' The reminder appears from five days before the end date. Example: the end date is 3 days
        ' away, so diff = 3 and the text reads "in 3 Tagen"; 0 and 1 get "heute" and "morgen".
        If Edition.IsDemo AndAlso Now.Date.AddDays(5) >= Edition.DemoEndDate Then 'Demotext 5 Tage vor ablauf einblenden
            Dim diff As Int32 = (Edition.DemoEndDate - Now.Date).Days
            Dim sDif As String
            Select Case diff
                Case 0
                    sDif = "heute"
                Case 1
                    sDif = "morgen"
                Case Else
                    sDif = $"in {diff} Tagen"
            End Select

            Base.ShowMessage.Information($"ERINNERUNG: Ihre Demoversion läuft {sDif}, am {Edition.DemoEndDate:dd.MM.yy}, ab.")
        End If

        ' The wait cursor is restored when the Using block ends, including on every early Exit
        ' Sub.
        Using New Base.WaitCursor

            IsBusy = True
            pbStatus.Step = 1
            pbStatus.Value = 0
            ' Maximum 10 matches the ten PerformStep calls on the full path. When the automatic
            ' bookings are skipped, only seven steps run and the bar stops short of full before it
            ' is hidden.
            pbStatus.Maximum = 10
            lblStatus.Visible = True
            pbStatus.Visible = True

            Try


                lblStatus.Text = "Authentifizierung..."
                lblStatus.Refresh()
                pbStatus.PerformStep()
                If txtUsername.Text.Trim.Length = 0 Then
                    Base.ShowMessage.Information("Kein Benutzername angegeben.")
                    Exit Sub
                End If
                ' A Nothing result covers an unknown user name, and its message is the same as for
                ' a wrong password, so the two cases look alike to the user.
                Dim li As Query.Login.LoginInfo = Query.Login.GetLoginInfo(txtUsername.Text, CompanyId)
                If li Is Nothing Then
                    Base.ShowMessage.Information("Benutzername nicht vorhanden oder Passwort falsch.")
                    Exit Sub
                End If

                ' GodMode lets a locked account through this check and also through the password
                ' check below.
                If li.IsLockedOut AndAlso Not GUI.mdlnterface.GodMode Then
                    Base.ShowMessage.Information("Benutzer gesperrt." & Environment.NewLine & Environment.NewLine &
                                            "Entweder hatten Sie zuviele Fehlversuche oder Ihr Konto wurde administrativ gesperrt." & Environment.NewLine &
                                            "Wenden Sie sich bitte an Ihren Administrator.")
                    Exit Sub
                End If

                ' ConfirmPassword checks the typed password against the user's id and salt from
                ' the login info.
                If LoginHelper.ConfirmPassword(li.UserId, txtPassword.Text, li.PwdSalt) OrElse GUI.mdlnterface.GodMode Then

                    lblStatus.Text = "Zeitsynchronisierung..."
                    lblStatus.Refresh()
                    pbStatus.PerformStep()

                    ' The server time comes from the login info. A gap of more than 70 minutes
                    ' either way blocks the login; more than 10 only warns. Example: server 12:00
                    ' and client 13:15 gives 13:10 < 13:15, so it is blocked; client 12:30 gives
                    ' 12:10 < 12:30, so it only warns.
                    If li.ServerTimeStamp. _
                            AddMinutes(70) < Now OrElse li.ServerTimeStamp. _
                            AddMinutes(-70) > Now Then 'Uhrzeit stark abweichend - blocken
                        Base.ShowMessage.Information(String.Format("Die Computerzeit weicht zu stark von der aktuellen Uhrzeit ab." & Environment.NewLine & Environment.NewLine &
                                                "Computerzeit: {0}" & Environment.NewLine &
                                                "Serverzeit:      {1}" & Environment.NewLine & Environment.NewLine &
                                                "Korrigieren Sie die Uhrzeit bevor Sie eich anmelden.",
                                                Now.ToString,
                                                li.ServerTimeStamp.ToString), Base.MessageImage.Warning)
                        Exit Sub
                    End If

                    If li.ServerTimeStamp. _
        AddMinutes(10) < Now OrElse li.ServerTimeStamp. _
        AddMinutes(-10) > Now Then 'Uhrzeit leicht abweichend - warnen
                        Base.ShowMessage.Information(String.Format("Die Computerzeit weicht von der aktuellen Uhrzeit ab." & Environment.NewLine & Environment.NewLine &
                                                "Computerzeit: {0}" & Environment.NewLine &
                                                "Serverzeit:      {1}",
                                                Now.ToString,
                                                li.ServerTimeStamp.ToString), Base.MessageImage.Warning)
                    End If

                    lblStatus.Text = "Lade Einstellungen..."
                    lblStatus.Refresh()
                    pbStatus.PerformStep()
                    ' Order matters here. CurrentUser must be filled before CompanyId and UserID
                    ' are taken from it, and Settings must be loaded for that company before the
                    ' interface refresh and LoadInfo read them.
                    CurrentUser.FillCurrentUser(li)
                    CompanyId = CurrentUser.CompanyID
                    UserID = CurrentUser.UserID
                    Settings.Load(Settings.SettingsOptions.UserAndCompany)
                    GUI.mdlnterface.RefreshInterface()
                    LoadInfo()

                    lblStatus.Text = "Aktualisiere Daten..."
                    lblStatus.Refresh()
                    pbStatus.PerformStep()
                    Query.Login.SetLastLogin()

                    ' A session row is linked to the user only when the parent window holds a
                    ' session id greater than zero.
                    If GUI.mdlnterface.MDIParent.SessionID > 0 Then Query.Sessions.SetSession_User(GUI.mdlnterface.MDIParent.SessionID, CurrentUser.UserID)

                    ' The warning only uses the length of the typed password, under 6 characters.
                    ' The change dialog is pre-filled with the old password so the user only types
                    ' the new one.
                    If Not GUI.mdlnterface.GodMode AndAlso Settings.Companys(CompanyId).WarnInsecurePasswords AndAlso txtPassword.Text.Length < 6 Then
                        If Base.ShowMessage.Question("Sie haben Ihr Passwort noch nie geändert oder es ist nicht sicher.", "Möchten Sie das Passwort jetzt ändern?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2, Base.MessageImage.Question) = Windows.Forms.DialogResult.Yes Then
                            Using frm As New frmPasswortAendern
                                frm.txtOldPWD.Text = txtPassword.Text
                                frm.ActiveControl = frm.txtNewPWD
                                frm.ShowDialog(Me)
                            End Using
                        End If
                    End If

                    Dim dateAutoBookLock As Date = Query.Flags.GetCompanyFlag_Date(CompanyId, Query.Flags.CompanyFlags.AutoBookLock)
                    Dim dateNow As Date = Query.ServerVariables.Now

                    ' The company flag works as a shared lock between logins. The flag is stamped
                    ' with the server time before the bookings start, so another login within 10
                    ' minutes skips them. Example: flag 08:00, server 08:05 means skip; server
                    ' 08:11 means run.
                    If dateAutoBookLock.AddMinutes(10) < dateNow Then
                        Query.Flags.SetCompanyFlag_Date(CompanyId, Query.Flags.CompanyFlags.AutoBookLock, dateNow)

                        Select Case Settings.Companys(CompanyId).ErfassungsArt
                            Case TimeWalker.ErfassungsArt.Ganztags
                                lblStatus.Text = "Buche Anwesenheiten..."
                                lblStatus.Refresh()
                                pbStatus.PerformStep()
                                TimeWalker.AutoBook.AutoBookFromEchtzeiterfassung(CompanyId)
                            Case Else
                                ' Without whole-day capture this step is dropped, and Maximum
                                ' shrinks by one so the remaining steps still fill the bar.
                                pbStatus.Maximum -= 1
                        End Select

                        lblStatus.Text = "Buche Abwesenheiten..."
                        lblStatus.Refresh()
                        pbStatus.PerformStep()
                        Absences.AutoBook(CompanyId)

                        lblStatus.Text = "Buche automatische MA..."
                        lblStatus.Refresh()
                        pbStatus.PerformStep()
                        ' The callback updates the status label for each processed user while the
                        ' bookings run.
                        TimeWalker.AutoBook.AutoBookUsers(CompanyId, AddressOf AutoBook_ProgressChanged)
                    End If

                    If Settings.Companys(CompanyId).GatActive Then
                        lblStatus.Text = "Gantner imporieren..."
                        lblStatus.Refresh()
                        pbStatus.PerformStep()

                        ' Import is called again and again with a one-second pause until it
                        ' returns False. The Else branch still advances the bar so the step count
                        ' stays the same whether the import runs or not.
                        Do While Schnittstellen.Gantner.Gantner.Import(CompanyId, True)
                            Threading.Thread.Sleep(1000)
                        Loop
                    Else
                        lblStatus.Refresh()
                        pbStatus.PerformStep()
                    End If

                    If Settings.Companys(CompanyId).DorActive Then
                        lblStatus.Text = "Dormakaba imporieren..."
                        lblStatus.Refresh()
                        pbStatus.PerformStep()

                        Do While Schnittstellen.Dormakaba.Dormakaba.Import(CompanyId, True)
                            Threading.Thread.Sleep(1000)
                        Loop
                    Else
                        lblStatus.Refresh()
                        pbStatus.PerformStep()
                    End If


                    lblStatus.Text = "Finalisieren..."
                    lblStatus.Refresh()
                    pbStatus.PerformStep()

                    ' NetConnectorTest is a small state machine kept in the company settings.
                    ' Empty leads to a connection test that sets "OK" or "Error". "OK" leads to a
                    ' switch to the AdoNET driver. Any other value, such as "Error" or "Using
                    ' AdoNET", does nothing more.
                    If Settings.Companys(CompanyId).NetConnectorTest = String.Empty Then
                        If Base.DBActions.TestNetConnection(Base.Database.ConnStr.ConnectionString(Base.DriverTypes.AdoNET)) = True Then
                            Settings.Companys(CompanyId).NetConnectorTest = "OK"
                        Else
                            Settings.Companys(CompanyId).NetConnectorTest = "Error"
                        End If
                    End If

                    If Settings.Companys(CompanyId).NetConnectorTest = "OK, but Error saving ini" Then
                    ElseIf Settings.Companys(CompanyId).NetConnectorTest = "OK" Then
                        Try
                            ' The ini is saved, the driver is switched and the open connection is
                            ' replaced by a new one of the new type, and then the ini is saved
                            ' again. If any of this throws, the driver type falls back to ODBC and
                            ' the state records that failure, so the switch is not tried again.
                            mdlConfig.SaveIni()
                            Base.Database.Database.DriverType = Base.DriverTypes.AdoNET
                            Base.Database.Database.Connection.Close()
                            Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection
                            mdlConfig.SaveIni()
                            Settings.Companys(CompanyId).NetConnectorTest = "Using AdoNET"
                        Catch ex As Exception
                            Base.Database.Database.DriverType = Base.DriverTypes.ODBC
                            Settings.Companys(CompanyId).NetConnectorTest = "Still ODBC - Error saving ini"
                        End Try


                    End If

                    GUI.mdlnterface.AutostartChildForms()

                    ' Closing the form is the only success exit; every other path leaves it open
                    ' for another try.
                    Me.Close()
                Else
                    Base.ShowMessage.Information("Benutzername nicht vorhanden oder Passwort falsch.")
                    Exit Sub
                End If

            Catch ex As Exception
                Base.ShowMessage.Exception(ex, "Fehler beim Anmelden ('" & lblStatus.Text & "')")
            Finally
                ' Finally runs on every exit, including the early Exit Sub returns. It unlocks the
                ' inputs, hides the progress display and clears the password, and it leaves the
                ' user name selected for retyping.
                IsBusy = False
                lblStatus.Visible = False
                pbStatus.Visible = False
                txtUsername.SelectAll()
                txtUsername.Focus()
                txtPassword.Text = ""
            End Try
        End Using


    End Sub

    ''' <summary>
    ''' Shows progress as processed/total users with the current date, for example "Bestätige MA
    ''' 3/20 - &lt;date&gt;...". Each callback sleeps 100 ms so the label can be read, which adds
    ''' that time per call to the login.
    ''' </summary>
    Private Sub AutoBook_ProgressChanged(sender As Object, e As TimeWalker.AutoBook.AutoBookProgressChangedEventArgs)
        lblStatus.Text = "Bestätige MA " & e.ProgressedUserCount.ToString & "/" & e.TotalUserCount.ToString & " - " & e.CurrentDate.ToShortDateString & "..."
        lblStatus.Refresh()
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Fills the pending-request counters on the parent window. Each counter is filled only when
    ''' its item is available, and for users who are not admins it counts only the requests of users
    ''' they may confirm.
    ''' </summary>
    Private Sub LoadInfo()
        If GUI.mdlnterface.MDIParent.tsmiNewMails.Available = True Then
            GUI.mdlnterface.MDIParent.tsmiNewMails.Value = Mails.mMails.GetUnreadMailCount(CurrentUser.UserID)
        End If

        If GUI.mdlnterface.MDIParent.tsmiNewRequestsAbsence.Available = True Then
            Dim AbsenceList As DataTable = Query.Abwesenheit.GetAbwesenheitenList(CurrentUser.CompanyID, Absences.AbsenceState.Erstellt)
            Dim AdminUserList As List(Of Integer) = CurrentUser.Rights.GetUserlistByRight(Rights.Absence.Confirm)

            ' The loop walks backwards so that removing row i does not shift the rows not yet
            ' visited.
            For i As Int32 = AbsenceList.Rows.Count - 1 To 0 Step -1
                Dim DataRow As DataRow = AbsenceList.Rows(i)

                If CurrentUser.IsAdminNow = False Then
                    ' Column index 4 holds the user id that is looked up in the list of users
                    ' whose absences the current user may confirm.
                    If AdminUserList.IndexOf(CInt(DataRow(4))) = -1 Then
                        AbsenceList.Rows.Remove(DataRow)
                    End If
                End If
            Next

            If AbsenceList.HasRows Then
                GUI.mdlnterface.MDIParent.tsmiNewRequestsAbsence.Value = AbsenceList.Rows.Count
            Else
                GUI.mdlnterface.MDIParent.tsmiNewRequestsAbsence.Value = 0
            End If

        End If

        If GUI.mdlnterface.MDIParent.tsmiNewRequestsDeviation.Available = True Then
            ' The deviation counter adds two sources, and both are filtered against the same
            ' deviation-confirm user list: the first by column 0 and the second by column 1.
            Dim SollOhneTurnusList As DataTable = Query.Turnus.GetSollOhneTurnus_ChefList(CurrentUser.CompanyID)
            Dim AdminUserList As List(Of Integer) = CurrentUser.Rights.GetUserlistByRight(Rights.Deviation.Confirm)

            For i As Int32 = SollOhneTurnusList.Rows.Count - 1 To 0 Step -1
                Dim DataRow As DataRow = SollOhneTurnusList.Rows(i)

                If CurrentUser.IsAdminNow = False Then
                    If AdminUserList.IndexOf(CInt(DataRow(0))) = -1 Then
                        SollOhneTurnusList.Rows.Remove(DataRow)
                    End If
                End If
            Next

            Dim DeviationList As DataTable = Query.Deviation_Rep.GetDeviation_Rep_CompList(CurrentUser.CompanyID)
            For i As Int32 = DeviationList.Rows.Count - 1 To 0 Step -1
                Dim DataRow As DataRow = DeviationList.Rows(i)

                If CurrentUser.IsAdminNow = False Then
                    If AdminUserList.IndexOf(CInt(DataRow(1))) = -1 Then
                        DeviationList.Rows.Remove(DataRow)
                    End If
                End If
            Next

            GUI.mdlnterface.MDIParent.tsmiNewRequestsDeviation.Value = SollOhneTurnusList.Rows.Count +
                                                       DeviationList.Rows.Count
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtPassword_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPassword.KeyDown
        ' Enter in the password box starts the login directly, without waiting for the form's
        ' KeyDown handling.
        If e.KeyCode = Keys.Enter Then
            cmdLogin_Click(sender, New EventArgs)
        End If
    End Sub

    Private Sub txtPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPassword.KeyPress
        ' Marking the Enter character as handled keeps it from reaching the password box after
        ' KeyDown has already acted on the key.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
        End If
    End Sub

End Class
