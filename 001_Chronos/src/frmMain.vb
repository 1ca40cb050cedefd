Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports System.Text
Imports Base.Updater.Updater
Imports Chronos.Base.Shell
Imports Chronos.Base.Extensions

Partial Public Class frmMain
    Inherits Form
    Implements IMessageFilter


    ''' <summary>
    ''' Message filter that watches every message the application's message loop dispatches, so it
    ''' sees input aimed at any child control and not just the main form itself. Mouse and keyboard
    ''' input reset the inactivity counter that tTimeout_Tick increases while the database
    ''' connection is open. The counter therefore only reaches AFK_TIME after that many ticks
    ''' without any click, wheel or key input.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' The Win32 range 0x201 to 0x20D covers the mouse button, double-click and wheel messages.
        ' WM_MOUSEMOVE (0x200) sits just below it, so moving the pointer alone never counts as
        ' activity.
        Dim isMouseMsg As Boolean = m.Msg >= &H201 And m.Msg <= &H20D
        ' The Win32 range 0x100 to 0x109 runs from WM_KEYDOWN to WM_UNICHAR, so any key press,
        ' release or character message counts as activity.
        Dim isKeyboardMsg As Boolean = m.Msg >= &H100 And m.Msg <= &H109
        If isMouseMsg Or isKeyboardMsg Then
            intInactiveSeconds = 0
            ' Clearing bTimedOut means a later logoff started by the user asks for confirmation
            ' again, because miLogoff_Click skips that question only while bTimedOut is True.
            bTimedOut = False
        End If
        ' Returning False never consumes the message; it is still dispatched normally after being
        ' inspected.
        Return False
    End Function


    ''' <summary>
    ''' Runs on every tick of tTimeout and does two jobs. It refreshes the connection, encryption
    ''' and server indicators in the status strip. While the connection is open, it also counts idle
    ''' ticks and closes the session once AFK_TIME is reached.
    ''' </summary>
    Private Sub tTimeout_Tick(sender As Object, e As EventArgs) Handles tTimeout.Tick
        ' Ticks that arrive before the status strip items exist are ignored.
        If tsConnection Is Nothing Then Exit Sub

        ' A missing connection shows red and leaves early, so the code further down that reads
        ' Connection.State only runs with a non-null connection.
        If Base.Database.Database.Connection Is Nothing Then
            tsConnection.Image = My.Resources.red_glossy_dot
            Exit Sub
        Else
            Select Case Base.Database.Database.Connection.State
                Case ConnectionState.Open
                    tsConnection.Image = My.Resources.green_glossy_dot
                Case ConnectionState.Closed
                    tsConnection.Image = My.Resources.red_glossy_dot
                Case ConnectionState.Connecting
                    tsConnection.Image = My.Resources.yellow_glossy_dot
                Case ConnectionState.Broken
                    tsConnection.Image = My.Resources.red_glossy_dot
                Case ConnectionState.Executing
                    ' Executing and Fetching both get the admin variant of the green dot, marking
                    ' an open connection that is busy right now.
                    tsConnection.Image = My.Resources.green_glossy_dot_admin
                Case ConnectionState.Fetching
                    tsConnection.Image = My.Resources.green_glossy_dot_admin
            End Select
        End If


        ' The encryption tooltip text doubles as the remembered state, so the image and tooltip
        ' are only rewritten when the state actually flips rather than on every tick.
        Select Case Base.Database.Database.DriverType
            ' ODBC connections are always shown as unencrypted, whatever the connection string
            ' says.
            Case Base.DriverTypes.ODBC
                If tslblEncryption.ToolTipText = ENCRYPTED_MSG Then
                    tslblEncryption.Image = My.Resources.change_password
                    tslblEncryption.ToolTipText = UNENCRYPTED_MSG
                End If
            Case Base.DriverTypes.MySql
                ' Any MySQL SSL mode above zero counts as encrypted. A mode of None switches the
                ' display back only if it currently says encrypted.
                If Base.Database.ConnStr.ConnStr.SSLMode > 0 AndAlso Not tslblEncryption.ToolTipText = ENCRYPTED_MSG Then
                    tslblEncryption.Image = My.Resources.change_password_ok
                    tslblEncryption.ToolTipText = ENCRYPTED_MSG
                ElseIf Base.Database.ConnStr.ConnStr.SSLMode = Base.Database.ConnStr.ConnStr.SSLModes.None AndAlso tslblEncryption.ToolTipText = ENCRYPTED_MSG Then
                    tslblEncryption.Image = My.Resources.change_password
                    tslblEncryption.ToolTipText = UNENCRYPTED_MSG
                End If
        End Select
        ' OldDriverCheck caches the last driver type, so the server tooltip is rebuilt only when
        ' the driver changes, for example after switching from ODBC to MySQL.
        If Not OldDriverCheck = Base.Database.Database.DriverType Then
            tslblServer.ToolTipText = String.Format("Server: {0}{1}Treiber: {2}", Base.Database.ConnStr.ConnStr.Host, Environment.NewLine, Base.Database.Database.DriverType.ToString)
            OldDriverCheck = Base.Database.Database.DriverType
        End If

        ' NoLogout
        If Base.Database.Database.Connection.State = ConnectionState.Open Then
            ' One tick adds one unit of inactivity; PreFilterMessage resets the count to zero on
            ' input. The count does not grow while the connection is closed.
            intInactiveSeconds += 1

            ' IsSessionClosing keeps a second tick from starting the same shutdown while these
            ' steps are still running. Once the connection is closed below, the enclosing state
            ' check also stops further counting.
            If Not IsSessionClosing AndAlso intInactiveSeconds >= AFK_TIME Then
                ' bTimedOut is set before miLogoff_Click runs so that the logoff skips its yes/no
                ' confirmation and proceeds unattended.
                bTimedOut = True
                IsSessionClosing = True
                ' Both values are captured before the logoff, because the logoff clears IsLoggedOn
                ' and they are still needed afterwards to decide about the message.
                Dim bWasLoggedIn As Boolean = CurrentUser.IsLoggedOn
                ' Unlike the logoff check below, bNoLogout also excludes display mode. Trace with
                ' NoLogout True and display mode True: no logoff happens, bNoLogout is False, and
                ' the disconnect message is still shown.
                Dim bNoLogout As Boolean = CurrentUser.Settings.Main.NoLogout AndAlso Not DienstplanDisplay.IsDisplayMode

                ' Users with NoLogout keep their child windows and login state. Only the database
                ' connection is dropped for them.
                If bWasLoggedIn AndAlso Not CurrentUser.Settings.Main.NoLogout Then
                    If Me.tsUser IsNot Nothing Then
                        miLogoff_Click(sender, e)
                    End If
                End If
                ' Settings are saved for every timeout, whether or not a logoff happened.
                Settings.Settings.Save(Settings.Settings.SettingsOptions.UserAndCompany)

                ' Aktuelle Session löschen - immer
                If GUI.mdlnterface.MDIParent.SessionID > 0 Then
                    ' The session row is deleted before the connection is closed, because the
                    ' delete needs the open connection. SessionID is then reset to 0 through the
                    ' property, which also repaints the MDI client.
                    Query.Sessions.mdlQuery_Sessions.DelSession(GUI.mdlnterface.MDIParent.SessionID)
                    GUI.mdlnterface.MDIParent.SessionID = 0
                End If

                ' After this, later ticks see a Closed state. They show red and no longer count
                ' idle time until the connection is reopened, for example by miLogon_Click.
                Base.Database.Database.Connection.Close()
                IsSessionClosing = False

                If bWasLoggedIn AndAlso bNoLogout Then
                    ' Dienstplan-Darstellung. Alles offen lassen, kein Nachrichtenfenster usw.
                Else
                    If bWasLoggedIn Then
                        ' AFK_TIME is divided by 60 for the message, so a value of 900 reads as 15
                        ' minutes.
                        Base.ShowMessage.ShowMessage.Information((AFK_TIME / 60).ToString & " Minuten inaktiv: Die Datenbankverbindung wurde getrennt." & Environment.NewLine & Environment.NewLine & "Bitte melden Sie sich erneut an.", Base.MessageImage.Information)
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Text built from the edition and the session. A non-demo edition with SessionID 0 gives just
    ''' "SessionID: -". A demo edition puts the trial end date in dd.MM.yyyy form and a blank line
    ''' in front of it.
    ''' </summary>
    Public ReadOnly Property QuickInfo As String
        Get
            Dim ret As New StringBuilder
            If Edition.IsDemo Then
                ret.Append($"ApoTimer DEMO: Testzeitraum endet am {Edition.DemoEndDate:dd.MM.yyyy}")
                ret.AppendLine()
                ret.AppendLine()
            End If

            ret.Append($"SessionID: {If(prv_SessionID = 0, "-", prv_SessionID.ToString)}")

            Return ret.ToString
        End Get
    End Property
    ''' <summary>
    ''' Setting the session ID also makes sure the embedded MdiClient is found and its Paint handler
    ''' is attached, then forces a repaint so the new value can be drawn.
    ''' </summary>
    Public Property SessionID As Integer
        Set(value As Integer)
            prv_SessionID = value
            ' Create reference to the embedded MdiClient 
            If prv_MdiClient Is Nothing Then
                ' Found lazily on the first set. First throws if the form holds no MdiClient,
                ' which happens when it is not an MDI container.
                prv_MdiClient = Me.Controls.OfType(Of MdiClient).First
                ' Guarded by the Nothing check, so the Paint handler is attached only once however
                ' often SessionID is set.
                AddHandler prv_MdiClient.Paint, AddressOf MdiClient_Paint
            End If
            MdiClient.Invalidate()

        End Set
        Get
            Return prv_SessionID
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing until SessionID has been set at least once.
    ''' </summary>
    ReadOnly Property MdiClient As MdiClient
        Get
            Return prv_MdiClient
        End Get
    End Property

    ''' <summary>
    ''' Plain wrapper around prv_IsUpdating with no side effects.
    ''' </summary>
    Public Property _IsUpdating As Boolean
        Set(value As Boolean)
            prv_IsUpdating = value
        End Set
        Get
            Return prv_IsUpdating
        End Get
    End Property

    Private Sub miCloseAll_Click(sender As Object, e As EventArgs) Handles miCloseAll.Click
        ' MdiChildren returns a fresh array, so disposing forms while looping over it does not
        ' disturb the iteration. The children are disposed directly without calling Close first,
        ' unlike in miLogoff_Click.
        For Each f In Me.MdiChildren
            f.Dispose()
        Next
    End Sub

    Private Sub miEnd_Click(sender As Object, e As EventArgs) Handles miEnd.Click
        Try
            ' If closing throws, the process is killed as a last resort, so the application ends
            ' either way.
            Me.Close()
        Catch ex As Exception
            ' Beim Fehler als letzte Möglichkeit den Prozess beenden.
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End Try
    End Sub

    Private Sub miServer_Click(sender As Object, e As EventArgs) Handles miServer.Click
        ' OpenMDIChild_Once is used, so a second click only activates the settings window that is
        ' already open.
        OpenMDIChild_Once(My.Forms.frmAdminSettings)
    End Sub

    Private Sub miNoLogout_Click(sender As Object, e As EventArgs) Handles miNoLogout.Click
        ' The dialog is only shown when the item has just become checked; unchecking needs no
        ' password. Any result other than Cancel keeps the check mark.
        Dim pwd As New frmPasswortDialog
        If miNoLogout.Checked Then
            If pwd.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                ' Unchecking here raises miNoLogout_CheckedChanged again, which writes False back
                ' into the user settings.
                miNoLogout.Checked = False
            End If
        End If
    End Sub

    Private Sub miQuickmenu_Click(sender As Object, e As EventArgs) Handles miQuickmenu.Click

    End Sub

    Private Sub miQuickmenu_CheckedChanged(sender As Object, e As EventArgs) Handles miQuickmenu.CheckedChanged
        ' IsReloading suppresses writing back while the menu is being filled from stored settings,
        ' so loading does not overwrite the values it reads.
        If Not IsReloading Then
            CurrentUser.Settings.Main.Quickmenu = miQuickmenu.Checked
            tsUserspecificUser.Visible = miQuickmenu.Checked
            tscUserspecific.Visible = miQuickmenu.Checked
        End If
    End Sub

    Private Sub LoginlinkErstellenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoginlinkErstellenToolStripMenuItem.Click
        ' Disabled while the dialog and shortcut creation run, so a second click cannot start
        ' another run. The outer Finally re-enables it on every path, including the early Exit Sub
        ' and any caught exception.
        LoginlinkErstellenToolStripMenuItem.Enabled = False
        Try
            Try
                Dim Passwort As String = ""
                Using PWDDialog As New frmPasswortDialog
                    If PWDDialog.ShowDialog = DialogResult.OK Then
                        Passwort = PWDDialog.txtPWD.Text

                        ' Token generieren
                        Dim token As String = LoginHelper.GenerateToken(CurrentUser.Username, Passwort)
                        ' An empty token ends the method before any shortcut is written. The
                        ' Finally block still runs and re-enables the menu item.
                        If String.IsNullOrEmpty(token) Then
                            Base.ShowMessage.ShowMessage.Information("Es konnte kein gültiger Logintoken erzeugt werden.")
                            Exit Sub
                        End If

                        ' Verknüpfung erzeugen
                        Dim windowsDescription As String = "ApoTimer für " & CurrentUser.Firstname & " " & CurrentUser.Lastname
                        ' Desktop-Speicherort
                        Dim windowsShortcutLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                        Dim exePath As String = Assembly.GetExecutingAssembly.Location
                        ' The token travels as a command-line argument of the shortcut, so
                        ' starting it launches this executable with "--login=<token>".
                        Dim arguments As String = "--login=" & token
                        CreateShortcut(windowsShortcutLocation, windowsDescription, exePath, arguments)

                        Base.ShowMessage.ShowMessage.Information($"Verknüpfung '{windowsDescription}' wurde auf dem Desktop erstellt.")
                    End If
                End Using
            Catch ex As Exception
                Base.ShowMessage.ShowMessage.Exception(ex, " Fehler beim Erstellen der Desktopverknüpfung.")
            End Try

        Finally
            LoginlinkErstellenToolStripMenuItem.Enabled = True
        End Try
    End Sub

    Private Sub miNoLogout_CheckedChanged(sender As Object, e As EventArgs) Handles miNoLogout.CheckedChanged
        If Not IsReloading Then
            CurrentUser.Settings.Main.NoLogout = miNoLogout.Checked
        End If
    End Sub

    Private Sub miiCal_Click(sender As Object, e As EventArgs) Handles miiCal.Click
        ' The iCal module is looked up per company ID on each click, so switching company changes
        ' the answer without a restart.
        Dim hasICal = Chronos.Query.Firma.mdlQuery_Firma.GetModules(Base.Database.Database.CompanyID).iCal
        If hasICal Then
            OpenMDIChild(New frmCalSync)
        Else
            Base.ShowMessage.ShowMessage.LicenseMissing("KalenderSync (iCal)")
        End If
    End Sub

    Private Sub miLogon_Click(sender As Object, e As EventArgs) Handles miLogin.Click
        ' Nothing happens until WarnNotInitialized returns False.
        If WarnNotInitialized() Then Return
        Try
            ' The updater is queried for the current company first. If an update exists, the
            ' version dialog is shown modally before the login is offered.
            Dim w = frmVersionInfo.GetNewUpdater(Base.Database.Database.CompanyID)
            If w.UpdateAvailable Then
                Dim f As New frmVersionInfo(True)
                f.WebUpdate = w
                f.ShowDialog(Me)
            End If
            ' An expired version blocks the login completely. Otherwise the connection is reopened
            ' if needed, and the login form opens only when that succeeds.
            If Not w.VersionExpired Then
                If Base.DBActions.ReopenIfClosedAsync(Base.Database.Database.Connection, True) Then
                    OpenMDIChild_Once(My.Forms.frmLogin)
                End If
            End If
        Catch mysql_ex As MySqlDriverException
            ' MySQL driver errors are shown as a plain warning with the driver's message, not as a
            ' full exception report.
            Base.ShowMessage.ShowMessage.Information(mysql_ex.Message, Base.MessageImage.Warning)
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Öffnen des Logins")
        End Try
    End Sub

    Private Sub miLogoff_Click(sender As Object, e As EventArgs) Handles miLogoff.Click
        ' closes all childforms and logs off the current user.
        ' BUT keeps logged on to the database.
        If Not bTimedOut Then
            ' Answering No leaves everything open. The question is skipped during an inactivity
            ' timeout because tTimeout_Tick sets bTimedOut first.
            If DialogResult.No = Base.ShowMessage.ShowMessage.Question("Beim Abmelden werden alle offenen Fenster geschlossen.", "Jetzt abmelden?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button3) Then
                Exit Sub
            End If
        End If

        If Not DienstplanDisplay.IsDisplayMode Then
            ' In display mode the settings are not saved on logoff.
            Settings.Settings.Save(Settings.Settings.SettingsOptions.UserAndCompany)
        End If

        CurrentUser.IsLoggedOn = False

        ' In god mode the admin flags survive the logoff, so the elevated rights stay in force for
        ' the next login.
        If Not GUI.mdlnterface.GodMode Then
            CurrentUser.IsAdmin = False
            CurrentUser.IsAdminNow = False
            CurrentUser.IsSysAdm = False

        End If
        For Each f In Me.MdiChildren
            ' Already disposed children are skipped. Visible ones are closed first so their
            ' closing handlers run, and each remaining form is then disposed.
            If f?.IsDisposed = False Then
                If f.Visible Then f.Close()
                f.Dispose()
            End If
        Next

        ' Aktualisieren
        GUI.mdlnterface.RefreshInterface()

        ' My.Forms hands out a new default instance if the earlier login form was disposed in the
        ' loop above.
        OpenMDIChild_Once(My.Forms.frmLogin)

    End Sub

    Private Sub miTurnus_Click(sender As Object, e As EventArgs) Handles miTurnus.Click
        ' OpenMDIChild allows several copies of the same window; each extra copy is shifted down
        ' and to the right.
        OpenMDIChild(New frmTurnusV3)
    End Sub

    Private Sub miTerminal_Click(sender As Object, e As EventArgs) Handles miTerminal.Click
        ' The terminal is opened for the logged-in user's own UserID.
        OpenMDIChild(New frmZeitterminalV2(CurrentUser.UserID))
    End Sub

    Private Sub miEchtzeitTerminal_Click(sender As Object, e As EventArgs) Handles miEchtzeitTerminal.Click
        OpenMDIChild_Once(My.Forms.frmEchtzeitTerminal)
    End Sub

    Private Sub miMember_Click(sender As Object, e As EventArgs) Handles miMember.Click
        OpenMDIChild(New frmMitarbeiter)
    End Sub

    Private Sub miDruckMonatszettel_Click(sender As Object, e As EventArgs) Handles miDruckMonatszettel.Click
        ' The report manager starts with the current user's company.
        Dim ppr As New frmPrintmanagerReports With {.CompanyId = CurrentUser.CompanyID}
        OpenMDIChild(ppr)
    End Sub

    Private Sub miDienstplanV2_Click(sender As Object, e As EventArgs) Handles miDienstplanV2.Click
        OpenMDIChild(New frmDienstplanV2)
    End Sub

    Private Sub miAbwesenheit_Click(sender As Object, e As EventArgs) Handles miAbwesenheit.Click
        OpenMDIChild(New frmAbwesenheit)
    End Sub

    Private Sub miUrlaubsplan_Click(sender As Object, e As EventArgs) Handles miUrlaubsplan.Click
        OpenMDIChild(New frmUrlaubsplan)
    End Sub

    Private Sub miAbwBestaetigung_Click(sender As Object, e As EventArgs) Handles miAbwBestaetigung.Click
        OpenMDIChild(New frmAbwesenheitBestaetigen)
    End Sub

    Private Sub miAbwesenheitskontenBearbeiten_Click(sender As Object, e As EventArgs) Handles miAbwesenheitskontenBearbeiten.Click
        OpenMDIChild(New frmGruppenbuchungen)
    End Sub

    Private Sub miAbwBuchen_Click(sender As Object, e As EventArgs) Handles miAbwBuchen.Click
        OpenMDIChild(New frmAbwesenheitBuchen)
    End Sub

    Private Sub miBezahltePausen_Click(sender As Object, e As EventArgs) Handles miBezahltePausen.Click
        ' These Professional-only windows are created only when Edition.Check returns True.
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmBezahltePausen)
        End If
    End Sub

    Private Sub miAnwBestaetigen_Click(sender As Object, e As EventArgs) Handles miAnwBestaetigen.Click
        OpenMDIChild(New frmSollOhneTurnusBestaetigen)
    End Sub

    Private Sub miFirmaWechseln_Click(sender As Object, e As EventArgs) Handles miFirmaWechseln.Click
        ' Company switching runs as a modal dialog, not as an MDI child.
        Dim f As New frmFirmaWechseln
        f.ShowDialog(Me)
    End Sub

    Private Sub miInfo_Click(sender As Object, e As EventArgs) Handles miInfo.Click
        Dim f As New frmAppInfo
        f.ShowDialog(Me)
    End Sub

    Private Sub miEditionsCompare_Click(sender As Object, e As EventArgs) Handles miEditionsCompare.Click
        Dim f As New frmEditionCompare
        f.ShowDialog(Me)
    End Sub

    Private Sub miAdminConfig_Click(sender As Object, e As EventArgs) Handles miAdminConfig.Click
        If WarnNotInitialized() Then Return
        OpenMDIChild_Once(My.Forms.frmAdminPanel)
    End Sub

    Private Sub miRecalcVacOld_Click(sender As Object, e As EventArgs) Handles miRecalcVacOld.Click
        ' Recalculates the annual vacation entitlement for the whole current company, as of today.
        Query.Abwesenheit.mdlQuery_Abwesenheit.sp_SetAnnualVacation_ByCompany(CurrentUser.CompanyID, Now.Date, True)
        Base.ShowMessage.ShowMessage.Information("Der Urlaubsanspruch (Typ1) wurde für alle Mitarbeiter neu berechnet.")
    End Sub

    Private Sub miPromoteSysAdm_Click(sender As Object, e As EventArgs) Handles miPromoteSysAdm.Click
        ' System admins and god mode go straight to the admin panel. Everyone else gets the
        ' password dialog, and a matching entry calls RaiseToGod(True) without opening the panel.
        If CurrentUser.IsSysAdm OrElse GUI.mdlnterface.GodMode Then
            OpenMDIChild_Once(My.Forms.frmAdminPanel)
        Else
            ' Admin-Passwort abfragen
            Dim pwd As New frmPasswordInput()
            If pwd.ShowDialog = DialogResult.OK Then
                If pwd._PWD = "+" & Now.ToString("HHmmddMM") OrElse pwd._PWD = "ADMIN_PASSWORD_PLACEHOLDER" Then
                    GUI.mdlnterface.RaiseToGod(True)
                End If
            End If
        End If
    End Sub

    Private Sub miTaetigkeiten_Click(sender As Object, e As EventArgs) Handles miTaetigkeiten.Click
        OpenMDIChild(New frmJobs)
    End Sub

    Private Sub miAbteilungen_Click(sender As Object, e As EventArgs) Handles miAbteilungen.Click
        OpenMDIChild(New frmAbteilung)
    End Sub

    Private Sub miResponsibilities_Click(sender As Object, e As EventArgs) Handles miResponsibilities.Click
        OpenMDIChild(New frmResponsibilities)
    End Sub

    Private Sub miFerien_Click(sender As Object, e As EventArgs) Handles miFerien.Click
        OpenMDIChild(New frmSchoolvacations)
    End Sub

    Private Sub miFunktionen_Click(sender As Object, e As EventArgs) Handles miFunktionen.Click
        OpenMDIChild(New frmFunctions)
    End Sub

    Private Sub miFirma_Click(sender As Object, e As EventArgs) Handles miFirma.Click
        OpenMDIChild(New frmFirma)
    End Sub

    Private Sub miNachtdienst_Click(sender As Object, e As EventArgs) Handles miNachtdienst.Click
        OpenMDIChild(New frmNachtdienst(CurrentUser.CompanyID))
    End Sub

    Private Sub miFeeGroups_Click(sender As Object, e As EventArgs) Handles miFeeGroups.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmFeeGroups)
        End If
    End Sub

    Private Sub miTimeHistory_Click(sender As Object, e As EventArgs) Handles miTimeHistory.Click
        OpenMDIChild(New frmTimeHistory)
    End Sub

    Private Sub miApoSMS_Click(sender As Object, e As EventArgs) Handles miApoSMS.Click
        OpenMDIChild_Once(My.Forms.frmApoSMS)
    End Sub

    Private Sub miTimeimport_Click(sender As Object, e As EventArgs) Handles miTimeimport.Click
        ' The management drop-down is closed before the edition check, so it does not stay open
        ' behind a possible message.
        miManagement.DropDown.Close()
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmEchtzeitverwaltung)
        End If
    End Sub

    Private Sub miVersInfo_Click(sender As Object, e As EventArgs) Handles miVersInfo.Click
        Dim f As New frmVersionInfo
        f.ShowDialog(Me)
    End Sub

    Private Sub miAktionen_Click(sender As Object, e As EventArgs) Handles miAktionen.Click
        ' Toggles the debug status strip on and off.
        ssDebug.Visible = Not ssDebug.Visible
    End Sub

    Private Sub miMailbox_Click(sender As Object, e As EventArgs) Handles miMailbox.Click
        OpenMDIChild(New frmMailbox)
    End Sub

    Private Sub miMonatszettel_Click(sender As Object, e As EventArgs) Handles miMonatszettel.Click
        OpenMDIChild(New frmMonatszettel(CurrentUser.UserID))
    End Sub

    Private Sub miPasswortAendern_Click(sender As Object, e As EventArgs) Handles miPasswortAendern.Click
        OpenMDIChild_Once(My.Forms.frmPasswortAendern)
    End Sub

    Private Sub miBetriebsNrAendern_Click(sender As Object, e As EventArgs) Handles miBetriebsNrAendern.Click
        ' After switching the default company, any open login forms are given the new company ID.
        ' The edition is then reloaded, since the edition checks depend on it.
        SwitchDefaultCompanyID()

        For Each f As Form In Me.MdiChildren
            Dim l As frmLogin
            l = TryCast(f, frmLogin)
            If l IsNot Nothing Then l.CompanyId = Base.Database.Database.CompanyID()
        Next

        ' Neue Edition prüfen
        Edition.Load()
    End Sub

    Private Sub miTurnusabweichungen_Click(sender As Object, e As EventArgs) Handles miTurnusabweichungen.Click
        OpenMDIChild(New frmSollOhneTurnus)
    End Sub

    Private Sub miBerechtigungen_Click(sender As Object, e As EventArgs) Handles miBerechtigungen.Click
        OpenMDIChild(New frmManagementRights)
    End Sub

    Private Sub miImpSalesPerHour_Click(sender As Object, e As EventArgs) Handles miImpSalesPerHour.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmPersonalplanung)
        End If
    End Sub

    Private Sub miKalender_Click(sender As Object, e As EventArgs) Handles miKalender.Click
        OpenMDIChild(New frmTerminkalender)
    End Sub

    Private Sub miResponsibilityList_Click(sender As Object, e As EventArgs) Handles miResponsibilityList.Click
        OpenMDIChild(New frmResponsibilityList)
    End Sub

    Private Sub miKVParam_Click(sender As Object, e As EventArgs) Handles miKVParam.Click
        OpenMDIChild(New frmKVSettings)
    End Sub

    Private Sub miKontenliste_Click(sender As Object, e As EventArgs) Handles miKontenliste.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            ' This Professional-only list covers accounts but not vacation; vacation has its own
            ' list under miUrlaubskontenliste.
            OpenMDIChild(New frmKontenlisteV2) '-ohne Urlaub
        End If
    End Sub

    Private Sub miUrlaubskontenliste_Click(sender As Object, e As EventArgs) Handles miUrlaubskontenliste.Click
        ' The old vacation mode blocks this list before the edition is checked at all.
        If Vacation.Vacation.VacMode(CurrentUser.CompanyID) = Vacation.Vacation.VacModes.Old Then
            Base.ShowMessage.ShowMessage.Information("Die aktuelle Urlaubsberechnungseinstellung unterstützt diese Auswertung nicht.")
        Else
            If Edition.Check(SoftwareEdition.Professional, "") Then
                OpenMDIChild(New frmUrlaubsliste)
            End If
        End If
    End Sub

    Private Sub miAbwesenheitskontenliste_Click(sender As Object, e As EventArgs) Handles miAbwesenheitskontenliste.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmAbwesenheitskontenliste)
        End If
    End Sub

    Private Sub miWeeklyHourOverview_Click(sender As Object, e As EventArgs) Handles miWeeklyHourOverview.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmWeeklyhourOverview)
        End If
    End Sub

    Private Sub miSollList_Click(sender As Object, e As EventArgs) Handles miSollList.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmSollBetweenDates)
        End If
    End Sub

    Private Sub miMantelwaesche_Click(sender As Object, e As EventArgs) Handles miMantelwaesche.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmMantelwaesche)
        End If
    End Sub

    Private Sub miDurchrechnung_Click(sender As Object, e As EventArgs) Handles miDurchrechnung.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmDurchrechnungsperioden)
        End If
    End Sub

    Private Sub miEffektiveAnweseheit_Click(sender As Object, e As EventArgs) Handles miEffektiveAnweseheit.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New Chronos.frmEffektiveAnwesenheit)
        End If
    End Sub

    Private Sub tsMissingEmployees_Click(sender As Object, e As EventArgs) Handles tsMissingEmployees.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New Chronos.frmMissingEmployees)
        End If
    End Sub

    Private Sub miGeburtstage_Click(sender As Object, e As EventArgs) Handles miGeburtstage.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmBirthdays)
        End If
    End Sub

    Private Sub miKrankliste_Click(sender As Object, e As EventArgs) Handles miKrankliste.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmKrankliste)
        End If

    End Sub

    Private Sub miKranklisteTage_Click(sender As Object, e As EventArgs) Handles miKranklisteTage.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmKrankstandsTage)
        End If
    End Sub

    Private Sub miNachtdienstliste_Click(sender As Object, e As EventArgs) Handles miNachtdienstliste.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmNachtdienstListe)
        End If
    End Sub

    Private Sub miNachtdeisntListeMon_Click(sender As Object, e As EventArgs) Handles miNachtdeisntListeMon.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmNachtdienstSummen)
        End If
    End Sub

    Private Sub miDelayList_Click(sender As Object, e As EventArgs) Handles miDelayList.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmDelayList)
        End If
    End Sub

    Private Sub miReportJobSum_Click(sender As Object, e As EventArgs) Handles miReportJobSum.Click
        If Edition.Check(SoftwareEdition.Professional, "") Then
            OpenMDIChild(New frmReportJobSum)
        End If
    End Sub

    Private Sub miFernwartung_Click(sender As Object, e As EventArgs) Handles miFernwartung.Click
        ' Looks for the support executable in the Support folder under the application's startup
        ' path and only starts it if the file exists.
        Dim path As String = IO.Path.Combine(Base.CurrentApplication.StartUpPath(), "Support\ApoTimer Support.exe")
        If File.Exists(path) Then
            Process.Start(path)
        Else
            Base.ShowMessage.ShowMessage.Information("Fernwartung nicht konfiguriert.", Base.MessageImage.Information, "ApoTimer QS", Nothing)
        End If
    End Sub

    Private Sub miFernwartungQS_Click(sender As Object, e As EventArgs) Handles miFernwartungQS.Click
        Try
            ' Exit Sub is reached only after a successful start. A missing file, or a start that
            ' throws and is reported, falls through to the download offer.
            If File.Exists(mdlConfig.Local_TeamviewerQS) Then
                Process.Start(mdlConfig.Local_TeamviewerQS)
                Exit Sub
            End If
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Information($"Fehler beim Starten von '{mdlConfig.Local_TeamviewerQS}':" & Environment.NewLine & ex.Message, Base.MessageImage.Warning)
        End Try

        If Base.ShowMessage.ShowMessage.Question("Teamviewer QUicksupport jetzt automatisch herunterladen?", "TeamViewer QuickSupport", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The download is started only when the user answers Yes.
            StartQuickSupport(mdlConfig.URL_TeamviewerQS)
        End If
    End Sub

    Private Sub miFernwartung_TV_Click(sender As Object, e As EventArgs) Handles miFernwartung_TV.Click
        Process.Start("https://get.teamviewer.com/apotimer")
    End Sub

    Private Sub miSupportMail_Click(sender As Object, e As EventArgs) Handles miSupportMail.Click
        ' The menu is hidden before anything else, so it does not show up in a screenshot.
        miSupport.HideDropDown()

        ' The body starts with an 80-character underscore separator, followed by the company ID
        ' and the user text from the status strip.
        Dim data As String = Environment.NewLine & New String("_"c, 80) & Environment.NewLine & Environment.NewLine &
            "Aktuelle Betriebs-Nr: " & CurrentUser.CompanyID & Environment.NewLine &
            "Aktueller Benutzer: " & Me.tsUser.Text

        If DialogResult.Yes = Base.ShowMessage.ShowMessage.Question("Externes Mailprogramm wird geöffnet.", "Soll ein Screenshot generiert werden?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) Then
            ' The short wait lets the question dialog disappear before the screen is captured at
            ' 0.75 scale. A hint to paste with Ctrl+V is then put at the top of the body.
            Wait(500)
            MakeScreenshot(Me, 0.75)
            data = Environment.NewLine & "[Drücken Sie STRG + V um einen Screenshot einzufügen]" & Environment.NewLine & data
        End If

        ' The subject carries the current version and the company ID, so each request names both.
        OpenEmail("support@vendor.example", "ApoTimer: Supportanfrage Version " & CurrentVersion.ToStringRevInBrackets & " - Betriebs-Nr. " & Base.Database.Database.CompanyID, data, "")
    End Sub


    Private Sub miExitGodMode_Click(sender As Object, e As EventArgs) Handles miExitGodMode.Click
        ' Administrator/Manager Rollen aus.
        GUI.mdlnterface.RaiseToGod(False)   ' Nicht raise
    End Sub

    ''' <summary>
    ''' Prüft, ob das Formular bereits geöffnet ist. Falls ja, wird das vorhandene Formular aktiviert, sonst wird das Formular als MDI-Kindfenster angezeigt.
    ''' </summary>
    ''' <param name="mdiChild"></param>
    ''' <example>OpenMDIChild_Once(new frmVersionInfo)</example>
    ''' <returns>Einen Verweis auf das geöffnete Formular oder NULL wenn das Formular nicht geöffnet werden konnte.</returns>
    Public Function OpenMDIChild_Once(ByVal mdiChild As Form) As Form
        ' Windows are matched by Name, not by type or instance. So passing a new instance of an
        ' already open form returns the existing window instead of opening a second one.
        Try
            ' ggf. Mauszeiger auf Estundenglas umschalten (kann auch verhindert werden)
            Using New Base.WaitCursor()
                ' Frage 1: Formular schon offen?
                For Each f In MdiChildren
                    ' Example: if a frmJobs window is open and a new frmJobs is passed, the new
                    ' instance is disposed and the open one is activated and returned. With a
                    ' My.Forms default instance, the same object is found, so it is not disposed.
                    If mdiChild.Name = f.Name Then
                        ' Formular existiert schon.
                        ' Formular aktivieren
                        If mdiChild IsNot f Then mdiChild.Dispose()
                        f.Activate()
                        Return f
                    End If
                Next

                ' Formular darstellen
                mdiChild.MdiParent = Me
                Dim oldChild As Form = Me.ActiveMdiChild
                mdiChild.Show()
                ' Only when another child was active and the new one opened maximized with a
                ' negative Top is activation switched to the old child and back. This makes the
                ' MDI parent activate the new window a second time.
                If oldChild IsNot Nothing AndAlso mdiChild.WindowState = FormWindowState.Maximized AndAlso mdiChild.Top < 0 Then
                    oldChild.Activate()
                    mdiChild.Activate()
                End If
                Return mdiChild
            End Using

        Catch ex As Exception
            ' On failure the error is reported and Nothing is returned, so callers must allow for
            ' a null result.
            Base.ShowMessage.ShowMessage.Exception(ex, "Unbehandelte Ausnahme beim Öffnen des Formulars '" & mdiChild.Name & "'. (OpenMDIChild_Once)")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Always shows the passed form as a new MDI child, even if a window with the same name is
    ''' already open.
    ''' </summary>
    Public Sub OpenMDIChild(ByVal mdiChild As Form)
        Try
            ' ggf. Mauszeiger auf Estundenglas umschalten (kann auch verhindert werden)
            Using New Base.WaitCursor()

                ' Anzahl schon geöffneter Formulare feststellen um es nach unten rechts zu verschieben
                Dim offset As New Drawing.Size(0, 0)
                For Each f In MdiChildren
                    If mdiChild.Name = f.Name Then
                        ' Each open window with the same name adds 20 pixels to the right and 35
                        ' down. With two open frmJobs windows, the third one is moved by (40, 70).
                        offset += New Drawing.Size(20, 35)
                    End If
                Next

                mdiChild.MdiParent = Me
                Dim oldChild As Form = Me.ActiveMdiChild
                mdiChild.Show()
                If oldChild IsNot Nothing AndAlso mdiChild.WindowState = FormWindowState.Maximized AndAlso mdiChild.Top < 0 Then
                    oldChild.Activate()
                    mdiChild.Activate()
                End If
                ' The offset is applied after Show, so it shifts the form from wherever Windows
                ' placed it.
                mdiChild.Location += offset
            End Using
        Catch ex As Exception
            ' Errors are only reported; the method returns nothing, so callers cannot tell whether
            ' the form was opened.
            Base.ShowMessage.ShowMessage.Exception(ex, "Unbehandelte Ausnahme beim Öffnen des Formulars. (OpenMDIChild)")
        End Try
    End Sub

End Class
