Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.miProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLogoff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPasswortAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFirmaWechseln = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBetriebsNrAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwesenheit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTurnusabweichungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTurnus = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMonatszettel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDienstplanV2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUrlaubsplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.miKalender = New System.Windows.Forms.ToolStripMenuItem()
        Me.miResponsibilityList = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTaskplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miMailbox = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEchtzeitTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwBestaetigung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAnwBestaetigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMember = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDruckmanager = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDruckMonatszettel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miManagementSplit1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miApoSMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwesenheitskontenliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWeeklyHourOverview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDurchrechnung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEffektiveAnweseheit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMissingEmployees = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGeburtstage = New System.Windows.Forms.ToolStripMenuItem()
        Me.miKontenliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUrlaubskontenliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miKrankliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miKranklisteTage = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMantelwaesche = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSollList = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNachtdienstliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNachtdeisntListeMon = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReportJobSum = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelayList = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwesenheitskontenBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwBuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBezahltePausen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTimeimport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTimeHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.miManagementSplit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNachtdienst = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFeeGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFunktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTaetigkeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbteilungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miResponsibilities = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFerien = New System.Windows.Forms.ToolStripMenuItem()
        Me.miManagementSplit3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miKVParam = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBerechtigungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImpSalesPerHour = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFirma = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFernwartungQS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFernwartung_TV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSupportMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.miForms = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.miiCal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNoLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.miQuickmenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPromoteSysAdm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditionsCompare = New System.Windows.Forms.ToolStripMenuItem()
        Me.miVersInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.miServer = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAdminConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecalcVacOld = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSepGodMode = New System.Windows.Forms.ToolStripSeparator()
        Me.miExitGodMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.tsUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsAktuellerBetrieb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblServer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblEncryption = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsConnection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.tsInfo = New System.Windows.Forms.ToolStrip()
        Me.tsSplitAdmin = New System.Windows.Forms.ToolStripSeparator()
        Me.ssDebug = New System.Windows.Forms.StatusStrip()
        Me.tslblDbg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tscbDbg = New System.Windows.Forms.ToolStripComboBox()
        Me.tsMdiChilds = New System.Windows.Forms.ToolStrip()
        Me.tsUserspecificUser = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.miUserspecificUserTerminal = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserTurAbw = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserAbwesenheit = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserMonatszettel = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserDienstplan = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserUrlaubsplan = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserTerminkalender = New System.Windows.Forms.ToolStripButton()
        Me.miCalendarWidget = New System.Windows.Forms.ToolStripButton()
        Me.miUserspecificUserMitarbeiter = New System.Windows.Forms.ToolStripButton()
        Me.tscUserspecific = New System.Windows.Forms.ToolStripContainer()
        Me.tsDienstplanDisplay = New System.Windows.Forms.ToolStrip()
        Me.tslblDienstplanDisplayDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdDienstplanDisplayAdd = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDienstplanDisplayLoadLayout = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDienstplanDisplaySaveLayout = New System.Windows.Forms.ToolStripButton()
        Me.tsmiNewMails = New ToolStripNotifyButton()
        Me.tsmiNewRequestsDeviation = New ToolStripNotifyButton()
        Me.tsmiNewRequestsAbsence = New ToolStripNotifyButton()
        Me.LoginlinkErstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.msMain.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.tsInfo.SuspendLayout()
        Me.ssDebug.SuspendLayout()
        Me.tsUserspecificUser.SuspendLayout()
        Me.tscUserspecific.TopToolStripPanel.SuspendLayout()
        Me.tscUserspecific.SuspendLayout()
        Me.tsDienstplanDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMain
        '
        Me.msMain.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msMain.GripMargin = New System.Windows.Forms.Padding(2)
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miProgram, Me.miUser, Me.miManagement, Me.miSupport, Me.miForms, Me.miOptions, Me.miHelp, Me.miSettings})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.MdiWindowListItem = Me.miForms
        Me.msMain.Name = "msMain"
        Me.msMain.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.msMain.Size = New System.Drawing.Size(1487, 26)
        Me.msMain.TabIndex = 1
        Me.msMain.Text = "MenuStrip1"
        '
        'miProgram
        '
        Me.miProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLogin, Me.miLogoff, Me.ToolStripMenuItem5, Me.miPasswortAendern, Me.miFirmaWechseln, Me.miBetriebsNrAendern, Me.ToolStripMenuItem2, Me.miEnd})
        Me.miProgram.Image = My.Resources.Resources.ApoTimer_Clock_4_trans_black
        Me.miProgram.Name = "miProgram"
        Me.miProgram.Size = New System.Drawing.Size(118, 22)
        Me.miProgram.Text = "&Programm"
        '
        'miLogin
        '
        Me.miLogin.Image = CType(resources.GetObject("miLogin.Image"), System.Drawing.Image)
        Me.miLogin.Name = "miLogin"
        Me.miLogin.ShortcutKeyDisplayString = "Strg+L"
        Me.miLogin.Size = New System.Drawing.Size(302, 22)
        Me.miLogin.Text = "&Anmelden"
        '
        'miLogoff
        '
        Me.miLogoff.Image = CType(resources.GetObject("miLogoff.Image"), System.Drawing.Image)
        Me.miLogoff.Name = "miLogoff"
        Me.miLogoff.ShortcutKeyDisplayString = "Strg+L"
        Me.miLogoff.Size = New System.Drawing.Size(302, 22)
        Me.miLogoff.Text = "A&bmelden"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(299, 6)
        '
        'miPasswortAendern
        '
        Me.miPasswortAendern.Image = CType(resources.GetObject("miPasswortAendern.Image"), System.Drawing.Image)
        Me.miPasswortAendern.Name = "miPasswortAendern"
        Me.miPasswortAendern.Size = New System.Drawing.Size(302, 22)
        Me.miPasswortAendern.Text = "&Passwort ändern"
        '
        'miFirmaWechseln
        '
        Me.miFirmaWechseln.Image = CType(resources.GetObject("miFirmaWechseln.Image"), System.Drawing.Image)
        Me.miFirmaWechseln.Name = "miFirmaWechseln"
        Me.miFirmaWechseln.ShortcutKeyDisplayString = "Strg+W"
        Me.miFirmaWechseln.Size = New System.Drawing.Size(302, 22)
        Me.miFirmaWechseln.Text = "&Betrieb wechseln"
        '
        'miBetriebsNrAendern
        '
        Me.miBetriebsNrAendern.Image = CType(resources.GetObject("miBetriebsNrAendern.Image"), System.Drawing.Image)
        Me.miBetriebsNrAendern.Name = "miBetriebsNrAendern"
        Me.miBetriebsNrAendern.ShortcutKeyDisplayString = "Strg+W"
        Me.miBetriebsNrAendern.Size = New System.Drawing.Size(302, 22)
        Me.miBetriebsNrAendern.Text = "Betriebs-Nr ändern"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(299, 6)
        '
        'miEnd
        '
        Me.miEnd.Image = My.Resources.ApoM_Icons.lever_off
        Me.miEnd.Name = "miEnd"
        Me.miEnd.ShortcutKeyDisplayString = "Strg+F4"
        Me.miEnd.Size = New System.Drawing.Size(302, 22)
        Me.miEnd.Text = "B&eenden"
        '
        'miUser
        '
        Me.miUser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miAbwesenheit, Me.miTurnusabweichungen, Me.miTurnus, Me.miMonatszettel, Me.ToolStripMenuItem3, Me.miDienstplanV2, Me.miUrlaubsplan, Me.miKalender, Me.miResponsibilityList, Me.miTaskplan, Me.ToolStripMenuItem1, Me.miMailbox, Me.miTerminal, Me.miEchtzeitTerminal})
        Me.miUser.Image = My.Resources.ApoM_Icons.system_user
        Me.miUser.Name = "miUser"
        Me.miUser.Size = New System.Drawing.Size(109, 22)
        Me.miUser.Text = "&Benutzer"
        '
        'miAbwesenheit
        '
        Me.miAbwesenheit.Image = My.Resources.Resources.red_glossy_dot
        Me.miAbwesenheit.Name = "miAbwesenheit"
        Me.miAbwesenheit.ShortcutKeyDisplayString = ""
        Me.miAbwesenheit.Size = New System.Drawing.Size(299, 22)
        Me.miAbwesenheit.Text = "Meine &Abwesenheiten"
        '
        'miTurnusabweichungen
        '
        Me.miTurnusabweichungen.Image = My.Resources.Resources.green_glossy_dot
        Me.miTurnusabweichungen.Name = "miTurnusabweichungen"
        Me.miTurnusabweichungen.Size = New System.Drawing.Size(299, 22)
        Me.miTurnusabweichungen.Text = "Meine Turnusab&weichungen"
        '
        'miTurnus
        '
        Me.miTurnus.Image = My.Resources.ApoM_Icons.software_update_available
        Me.miTurnus.Name = "miTurnus"
        Me.miTurnus.ShortcutKeyDisplayString = "Strg+T"
        Me.miTurnus.Size = New System.Drawing.Size(299, 22)
        Me.miTurnus.Text = "Mein &Turnus"
        '
        'miMonatszettel
        '
        Me.miMonatszettel.Image = My.Resources.ApoM_Icons.edit_paste
        Me.miMonatszettel.Name = "miMonatszettel"
        Me.miMonatszettel.ShortcutKeyDisplayString = "Strg+S"
        Me.miMonatszettel.Size = New System.Drawing.Size(299, 22)
        Me.miMonatszettel.Text = "Mein &Monatszettel"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(296, 6)
        '
        'miDienstplanV2
        '
        Me.miDienstplanV2.Image = My.Resources.ApoM_Icons.office_calendar_green
        Me.miDienstplanV2.Name = "miDienstplanV2"
        Me.miDienstplanV2.ShortcutKeyDisplayString = "Strg+D"
        Me.miDienstplanV2.Size = New System.Drawing.Size(299, 22)
        Me.miDienstplanV2.Text = "Dienstplan"
        '
        'miUrlaubsplan
        '
        Me.miUrlaubsplan.Image = My.Resources.ApoM_Icons.office_calendar_red
        Me.miUrlaubsplan.Name = "miUrlaubsplan"
        Me.miUrlaubsplan.ShortcutKeyDisplayString = "Strg+U"
        Me.miUrlaubsplan.Size = New System.Drawing.Size(299, 22)
        Me.miUrlaubsplan.Text = "&Urlaubsplan"
        '
        'miKalender
        '
        Me.miKalender.Image = My.Resources.ApoM_Icons.office_calendar_clock
        Me.miKalender.Name = "miKalender"
        Me.miKalender.ShortcutKeyDisplayString = "Strg+K"
        Me.miKalender.Size = New System.Drawing.Size(299, 22)
        Me.miKalender.Text = "Termin&kalender"
        '
        'miResponsibilityList
        '
        Me.miResponsibilityList.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miResponsibilityList.Name = "miResponsibilityList"
        Me.miResponsibilityList.Size = New System.Drawing.Size(299, 22)
        Me.miResponsibilityList.Text = "Liste der Zuständigkeiten"
        '
        'miTaskplan
        '
        Me.miTaskplan.Image = My.Resources.ApoM_Icons.office_calendar_book
        Me.miTaskplan.Name = "miTaskplan"
        Me.miTaskplan.Size = New System.Drawing.Size(299, 22)
        Me.miTaskplan.Text = "&Aufgabenliste"
        Me.miTaskplan.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(296, 6)
        '
        'miMailbox
        '
        Me.miMailbox.Image = My.Resources.ApoM_Icons.internet_mail
        Me.miMailbox.Name = "miMailbox"
        Me.miMailbox.ShortcutKeyDisplayString = "Strg+N"
        Me.miMailbox.Size = New System.Drawing.Size(299, 22)
        Me.miMailbox.Text = "&Nachrichten"
        '
        'miTerminal
        '
        Me.miTerminal.Image = My.Resources.Resources.Apps_clock
        Me.miTerminal.Name = "miTerminal"
        Me.miTerminal.ShortcutKeyDisplayString = "Strg+Z"
        Me.miTerminal.Size = New System.Drawing.Size(299, 22)
        Me.miTerminal.Text = "&Zeitterminal"
        '
        'miEchtzeitTerminal
        '
        Me.miEchtzeitTerminal.Image = My.Resources.ApoM_Icons.video_display
        Me.miEchtzeitTerminal.Name = "miEchtzeitTerminal"
        Me.miEchtzeitTerminal.Size = New System.Drawing.Size(299, 22)
        Me.miEchtzeitTerminal.Text = "&Ein- / Ausbuchen"
        '
        'miManagement
        '
        Me.miManagement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miAbwBestaetigung, Me.miAnwBestaetigen, Me.miMember, Me.miDruckmanager, Me.miManagementSplit1, Me.miApoSMS, Me.miReports, Me.miAbwesenheitskontenBearbeiten, Me.miAbwBuchen, Me.miBezahltePausen, Me.miTimeimport, Me.miManagementSplit2, Me.miNachtdienst, Me.miFeeGroups, Me.miFunktionen, Me.miTaetigkeiten, Me.miAbteilungen, Me.miResponsibilities, Me.miFerien, Me.miManagementSplit3, Me.miKVParam, Me.miBerechtigungen, Me.miImportExport, Me.miFirma})
        Me.miManagement.Image = My.Resources.ApoM_Icons.preferences_system
        Me.miManagement.Name = "miManagement"
        Me.miManagement.Size = New System.Drawing.Size(127, 22)
        Me.miManagement.Text = "&Verwaltung"
        '
        'miAbwBestaetigung
        '
        Me.miAbwBestaetigung.Image = CType(resources.GetObject("miAbwBestaetigung.Image"), System.Drawing.Image)
        Me.miAbwBestaetigung.Name = "miAbwBestaetigung"
        Me.miAbwBestaetigung.ShortcutKeyDisplayString = "Strg+B"
        Me.miAbwBestaetigung.Size = New System.Drawing.Size(447, 22)
        Me.miAbwBestaetigung.Text = "Abwesenheiten bestätigen/ablehnen"
        '
        'miAnwBestaetigen
        '
        Me.miAnwBestaetigen.Image = My.Resources.Resources.green_glossy_dot_admin
        Me.miAnwBestaetigen.Name = "miAnwBestaetigen"
        Me.miAnwBestaetigen.Size = New System.Drawing.Size(447, 22)
        Me.miAnwBestaetigen.Text = "Turnusabweichungen bestätigen/ablehnen"
        '
        'miMember
        '
        Me.miMember.Image = My.Resources.ApoM_Icons.system_users
        Me.miMember.Name = "miMember"
        Me.miMember.ShortcutKeyDisplayString = "Strg+R"
        Me.miMember.Size = New System.Drawing.Size(447, 22)
        Me.miMember.Text = "Mita&rbeiter"
        '
        'miDruckmanager
        '
        Me.miDruckmanager.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miDruckMonatszettel})
        Me.miDruckmanager.Image = My.Resources.ApoM_Icons.printer
        Me.miDruckmanager.Name = "miDruckmanager"
        Me.miDruckmanager.Size = New System.Drawing.Size(447, 22)
        Me.miDruckmanager.Text = "Druckmanager"
        '
        'miDruckMonatszettel
        '
        Me.miDruckMonatszettel.Image = My.Resources.ApoM_Icons.edit_paste
        Me.miDruckMonatszettel.Name = "miDruckMonatszettel"
        Me.miDruckMonatszettel.Size = New System.Drawing.Size(183, 22)
        Me.miDruckMonatszettel.Text = "Monatszettel"
        '
        'miManagementSplit1
        '
        Me.miManagementSplit1.Name = "miManagementSplit1"
        Me.miManagementSplit1.Size = New System.Drawing.Size(444, 6)
        '
        'miApoSMS
        '
        Me.miApoSMS.Image = My.Resources.ApoM_Icons.mail_forward
        Me.miApoSMS.Name = "miApoSMS"
        Me.miApoSMS.Size = New System.Drawing.Size(447, 22)
        Me.miApoSMS.Text = "A&poSMS"
        '
        'miReports
        '
        Me.miReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miAbwesenheitskontenliste, Me.miWeeklyHourOverview, Me.ToolStripMenuItem6, Me.miDurchrechnung, Me.miEffektiveAnweseheit, Me.tsMissingEmployees, Me.miGeburtstage, Me.miKontenliste, Me.miUrlaubskontenliste, Me.miKrankliste, Me.miKranklisteTage, Me.miMantelwaesche, Me.miSollList, Me.miNachtdienstliste, Me.miNachtdeisntListeMon, Me.miReportJobSum, Me.miDelayList})
        Me.miReports.Image = My.Resources.ApoM_Icons.folder_open
        Me.miReports.Name = "miReports"
        Me.miReports.Size = New System.Drawing.Size(447, 22)
        Me.miReports.Text = "A&uswertungen"
        '
        'miAbwesenheitskontenliste
        '
        Me.miAbwesenheitskontenliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miAbwesenheitskontenliste.Name = "miAbwesenheitskontenliste"
        Me.miAbwesenheitskontenliste.Size = New System.Drawing.Size(379, 22)
        Me.miAbwesenheitskontenliste.Text = "Abwesenheitskonten Jahresübersicht"
        '
        'miWeeklyHourOverview
        '
        Me.miWeeklyHourOverview.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miWeeklyHourOverview.Name = "miWeeklyHourOverview"
        Me.miWeeklyHourOverview.Size = New System.Drawing.Size(379, 22)
        Me.miWeeklyHourOverview.Text = "Dienstausmaß Jahresübersicht"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(376, 6)
        '
        'miDurchrechnung
        '
        Me.miDurchrechnung.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miDurchrechnung.Name = "miDurchrechnung"
        Me.miDurchrechnung.Size = New System.Drawing.Size(379, 22)
        Me.miDurchrechnung.Text = "&Durchrechnungsperioden"
        '
        'miEffektiveAnweseheit
        '
        Me.miEffektiveAnweseheit.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miEffektiveAnweseheit.Name = "miEffektiveAnweseheit"
        Me.miEffektiveAnweseheit.Size = New System.Drawing.Size(379, 22)
        Me.miEffektiveAnweseheit.Text = "Effektive Anwesenheit"
        '
        'tsMissingEmployees
        '
        Me.tsMissingEmployees.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.tsMissingEmployees.Name = "tsMissingEmployees"
        Me.tsMissingEmployees.Size = New System.Drawing.Size(379, 22)
        Me.tsMissingEmployees.Text = "Fehlende Mitarbeiter"
        '
        'miGeburtstage
        '
        Me.miGeburtstage.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miGeburtstage.Name = "miGeburtstage"
        Me.miGeburtstage.Size = New System.Drawing.Size(379, 22)
        Me.miGeburtstage.Text = "Geburtstage und Jubiläen"
        '
        'miKontenliste
        '
        Me.miKontenliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miKontenliste.Name = "miKontenliste"
        Me.miKontenliste.Size = New System.Drawing.Size(379, 22)
        Me.miKontenliste.Text = "&Kontenliste"
        '
        'miUrlaubskontenliste
        '
        Me.miUrlaubskontenliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miUrlaubskontenliste.Name = "miUrlaubskontenliste"
        Me.miUrlaubskontenliste.Size = New System.Drawing.Size(379, 22)
        Me.miUrlaubskontenliste.Text = "Urlaubskontenliste"
        '
        'miKrankliste
        '
        Me.miKrankliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miKrankliste.Name = "miKrankliste"
        Me.miKrankliste.Size = New System.Drawing.Size(379, 22)
        Me.miKrankliste.Text = "Krankenstände (Stunden)"
        '
        'miKranklisteTage
        '
        Me.miKranklisteTage.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miKranklisteTage.Name = "miKranklisteTage"
        Me.miKranklisteTage.Size = New System.Drawing.Size(379, 22)
        Me.miKranklisteTage.Text = "Krankenstände (Tage)"
        '
        'miMantelwaesche
        '
        Me.miMantelwaesche.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miMantelwaesche.Name = "miMantelwaesche"
        Me.miMantelwaesche.Size = New System.Drawing.Size(379, 22)
        Me.miMantelwaesche.Text = "Mantelwäsche berechnen"
        '
        'miSollList
        '
        Me.miSollList.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miSollList.Name = "miSollList"
        Me.miSollList.Size = New System.Drawing.Size(379, 22)
        Me.miSollList.Text = "Monatliche Sollstunden"
        '
        'miNachtdienstliste
        '
        Me.miNachtdienstliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miNachtdienstliste.Name = "miNachtdienstliste"
        Me.miNachtdienstliste.Size = New System.Drawing.Size(379, 22)
        Me.miNachtdienstliste.Text = "&Nachtdienste"
        '
        'miNachtdeisntListeMon
        '
        Me.miNachtdeisntListeMon.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miNachtdeisntListeMon.Name = "miNachtdeisntListeMon"
        Me.miNachtdeisntListeMon.Size = New System.Drawing.Size(379, 22)
        Me.miNachtdeisntListeMon.Text = "Nachtdienste (Summen pro Monat)"
        '
        'miReportJobSum
        '
        Me.miReportJobSum.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miReportJobSum.Name = "miReportJobSum"
        Me.miReportJobSum.Size = New System.Drawing.Size(379, 22)
        Me.miReportJobSum.Text = "Tätigkeitssummen"
        '
        'miDelayList
        '
        Me.miDelayList.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miDelayList.Name = "miDelayList"
        Me.miDelayList.Size = New System.Drawing.Size(379, 22)
        Me.miDelayList.Text = "&Verspätete Buchungen"
        '
        'miAbwesenheitskontenBearbeiten
        '
        Me.miAbwesenheitskontenBearbeiten.Image = My.Resources.Resources.red_glossy_dot_admin
        Me.miAbwesenheitskontenBearbeiten.Name = "miAbwesenheitskontenBearbeiten"
        Me.miAbwesenheitskontenBearbeiten.Size = New System.Drawing.Size(447, 22)
        Me.miAbwesenheitskontenBearbeiten.Text = "Gruppenbuchungen"
        '
        'miAbwBuchen
        '
        Me.miAbwBuchen.Image = My.Resources.Resources.red_glossy_dot_admin
        Me.miAbwBuchen.Name = "miAbwBuchen"
        Me.miAbwBuchen.Size = New System.Drawing.Size(447, 22)
        Me.miAbwBuchen.Text = "Bestätigte Abwesenheitsanträge nachbuchen"
        '
        'miBezahltePausen
        '
        Me.miBezahltePausen.Image = My.Resources.ApoM_Icons.user_log_out
        Me.miBezahltePausen.Name = "miBezahltePausen"
        Me.miBezahltePausen.Size = New System.Drawing.Size(447, 22)
        Me.miBezahltePausen.Text = "Bezahlte Pausen"
        '
        'miTimeimport
        '
        Me.miTimeimport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTimeHistory})
        Me.miTimeimport.Image = My.Resources.ApoM_Icons.appointments_new
        Me.miTimeimport.Name = "miTimeimport"
        Me.miTimeimport.Size = New System.Drawing.Size(447, 22)
        Me.miTimeimport.Text = "&Echtzeitverwaltung"
        '
        'miTimeHistory
        '
        Me.miTimeHistory.Image = My.Resources.ApoM_Icons.image_loading
        Me.miTimeHistory.Name = "miTimeHistory"
        Me.miTimeHistory.Size = New System.Drawing.Size(216, 22)
        Me.miTimeHistory.Text = "Buchungshistorie"
        '
        'miManagementSplit2
        '
        Me.miManagementSplit2.Name = "miManagementSplit2"
        Me.miManagementSplit2.Size = New System.Drawing.Size(444, 6)
        '
        'miNachtdienst
        '
        Me.miNachtdienst.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miNachtdienst.Name = "miNachtdienst"
        Me.miNachtdienst.Size = New System.Drawing.Size(447, 22)
        Me.miNachtdienst.Text = "Nacht&dienst"
        '
        'miFeeGroups
        '
        Me.miFeeGroups.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miFeeGroups.Name = "miFeeGroups"
        Me.miFeeGroups.Size = New System.Drawing.Size(447, 22)
        Me.miFeeGroups.Text = "Gebühr- und Zuschlagsgruppen"
        '
        'miFunktionen
        '
        Me.miFunktionen.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miFunktionen.Name = "miFunktionen"
        Me.miFunktionen.Size = New System.Drawing.Size(447, 22)
        Me.miFunktionen.Text = "&Funktionen"
        '
        'miTaetigkeiten
        '
        Me.miTaetigkeiten.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miTaetigkeiten.Name = "miTaetigkeiten"
        Me.miTaetigkeiten.Size = New System.Drawing.Size(447, 22)
        Me.miTaetigkeiten.Text = "&Tätigkeiten"
        '
        'miAbteilungen
        '
        Me.miAbteilungen.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miAbteilungen.Name = "miAbteilungen"
        Me.miAbteilungen.Size = New System.Drawing.Size(447, 22)
        Me.miAbteilungen.Text = "Abteilungen"
        '
        'miResponsibilities
        '
        Me.miResponsibilities.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miResponsibilities.Name = "miResponsibilities"
        Me.miResponsibilities.Size = New System.Drawing.Size(447, 22)
        Me.miResponsibilities.Text = "Zuständigkeiten"
        '
        'miFerien
        '
        Me.miFerien.Image = My.Resources.ApoM_Icons.weather_clear
        Me.miFerien.Name = "miFerien"
        Me.miFerien.Size = New System.Drawing.Size(447, 22)
        Me.miFerien.Text = "Ferien und schulfreie Tage"
        '
        'miManagementSplit3
        '
        Me.miManagementSplit3.Name = "miManagementSplit3"
        Me.miManagementSplit3.Size = New System.Drawing.Size(444, 6)
        Me.miManagementSplit3.Visible = False
        '
        'miKVParam
        '
        Me.miKVParam.Image = My.Resources.ApoM_Icons.applications_system
        Me.miKVParam.Name = "miKVParam"
        Me.miKVParam.Size = New System.Drawing.Size(447, 22)
        Me.miKVParam.Text = "&Arbeitszeit-Parameter"
        '
        'miBerechtigungen
        '
        Me.miBerechtigungen.Image = My.Resources.Resources.change_password_ok
        Me.miBerechtigungen.Name = "miBerechtigungen"
        Me.miBerechtigungen.Size = New System.Drawing.Size(447, 22)
        Me.miBerechtigungen.Text = "&Berechtigungen"
        '
        'miImportExport
        '
        Me.miImportExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miImpSalesPerHour})
        Me.miImportExport.Image = My.Resources.ApoM_Icons.mail_send_receive
        Me.miImportExport.Name = "miImportExport"
        Me.miImportExport.Size = New System.Drawing.Size(447, 22)
        Me.miImportExport.Text = "Importieren/Exportieren"
        '
        'miImpSalesPerHour
        '
        Me.miImpSalesPerHour.Image = My.Resources.ApoM_Icons.document_open
        Me.miImpSalesPerHour.Name = "miImpSalesPerHour"
        Me.miImpSalesPerHour.Size = New System.Drawing.Size(193, 22)
        Me.miImpSalesPerHour.Text = "Verkaufsdaten"
        '
        'miFirma
        '
        Me.miFirma.Image = My.Resources.ApoM_Icons.preferences_desktop
        Me.miFirma.Name = "miFirma"
        Me.miFirma.Size = New System.Drawing.Size(447, 22)
        Me.miFirma.Text = "Einstellungen"
        '
        'miSupport
        '
        Me.miSupport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFernwartung, Me.miFernwartungQS, Me.miFernwartung_TV, Me.ToolStripMenuItem8, Me.miSupportMail})
        Me.miSupport.Image = My.Resources.ApoM_Icons.dialog_information
        Me.miSupport.Name = "miSupport"
        Me.miSupport.Size = New System.Drawing.Size(99, 22)
        Me.miSupport.Text = "&Support"
        '
        'miFernwartung
        '
        Me.miFernwartung.Image = My.Resources.ApoM_Icons.network_transmit
        Me.miFernwartung.Name = "miFernwartung"
        Me.miFernwartung.Size = New System.Drawing.Size(379, 22)
        Me.miFernwartung.Text = "&Fernwartung (UVNC)"
        '
        'miFernwartungQS
        '
        Me.miFernwartungQS.Image = My.Resources.ApoM_Icons.network_transmit
        Me.miFernwartungQS.Name = "miFernwartungQS"
        Me.miFernwartungQS.Size = New System.Drawing.Size(379, 22)
        Me.miFernwartungQS.Text = "Fernwartung (QuickSupport)"
        '
        'miFernwartung_TV
        '
        Me.miFernwartung_TV.Image = My.Resources.ApoM_Icons.applications_internet
        Me.miFernwartung_TV.Name = "miFernwartung_TV"
        Me.miFernwartung_TV.Size = New System.Drawing.Size(379, 22)
        Me.miFernwartung_TV.Text = "Fernwartung (Download Teamviewer)"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(376, 6)
        '
        'miSupportMail
        '
        Me.miSupportMail.Image = CType(resources.GetObject("miSupportMail.Image"), System.Drawing.Image)
        Me.miSupportMail.Name = "miSupportMail"
        Me.miSupportMail.Size = New System.Drawing.Size(379, 22)
        Me.miSupportMail.Text = "&Serviceanfrage per Email"
        '
        'miForms
        '
        Me.miForms.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCloseAll})
        Me.miForms.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miForms.Name = "miForms"
        Me.miForms.Size = New System.Drawing.Size(97, 22)
        Me.miForms.Text = "&Fenster"
        '
        'miCloseAll
        '
        Me.miCloseAll.Name = "miCloseAll"
        Me.miCloseAll.Size = New System.Drawing.Size(190, 22)
        Me.miCloseAll.Text = "&Alle schließen"
        '
        'miOptions
        '
        Me.miOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miiCal, Me.miNoLogout, Me.miQuickmenu, Me.LoginlinkErstellenToolStripMenuItem})
        Me.miOptions.Image = My.Resources.ApoM_Icons.emblem_system
        Me.miOptions.Name = "miOptions"
        Me.miOptions.Size = New System.Drawing.Size(111, 22)
        Me.miOptions.Text = "Optionen"
        '
        'miiCal
        '
        Me.miiCal.Name = "miiCal"
        Me.miiCal.Size = New System.Drawing.Size(560, 22)
        Me.miiCal.Text = "Meinen Dienstplan mit meinem Smartphone/PC verknüpfen"
        '
        'miNoLogout
        '
        Me.miNoLogout.CheckOnClick = True
        Me.miNoLogout.Name = "miNoLogout"
        Me.miNoLogout.Size = New System.Drawing.Size(560, 22)
        Me.miNoLogout.Text = "Logout bei Timeout deaktivieren"
        '
        'miQuickmenu
        '
        Me.miQuickmenu.Checked = True
        Me.miQuickmenu.CheckOnClick = True
        Me.miQuickmenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miQuickmenu.Name = "miQuickmenu"
        Me.miQuickmenu.Size = New System.Drawing.Size(560, 22)
        Me.miQuickmenu.Text = "Schnellmenü aktivieren"
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPromoteSysAdm, Me.ToolStripMenuItem4, Me.miInfo, Me.miEditionsCompare, Me.miVersInfo, Me.miAktionen})
        Me.miHelp.Image = My.Resources.ApoM_Icons.help_browser
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(69, 22)
        Me.miHelp.Text = "&Info"
        '
        'miPromoteSysAdm
        '
        Me.miPromoteSysAdm.Image = My.Resources.ApoM_Icons.applications_system
        Me.miPromoteSysAdm.Name = "miPromoteSysAdm"
        Me.miPromoteSysAdm.ShortcutKeyDisplayString = "Strg+F12"
        Me.miPromoteSysAdm.Size = New System.Drawing.Size(408, 22)
        Me.miPromoteSysAdm.Text = "&Dalvifen Network"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(405, 6)
        '
        'miInfo
        '
        Me.miInfo.Image = CType(resources.GetObject("miInfo.Image"), System.Drawing.Image)
        Me.miInfo.Name = "miInfo"
        Me.miInfo.Size = New System.Drawing.Size(408, 22)
        Me.miInfo.Text = "&Über ApoTimer"
        '
        'miEditionsCompare
        '
        Me.miEditionsCompare.Image = My.Resources.ApoM_Icons.help_browser
        Me.miEditionsCompare.Name = "miEditionsCompare"
        Me.miEditionsCompare.Size = New System.Drawing.Size(408, 22)
        Me.miEditionsCompare.Text = "Editionen im Vergleich"
        '
        'miVersInfo
        '
        Me.miVersInfo.Image = My.Resources.ApoM_Icons.system_software_update
        Me.miVersInfo.Name = "miVersInfo"
        Me.miVersInfo.ShortcutKeyDisplayString = "Strg+F11"
        Me.miVersInfo.Size = New System.Drawing.Size(408, 22)
        Me.miVersInfo.Text = "&Versionsinfo && Neuinstallation"
        '
        'miAktionen
        '
        Me.miAktionen.Image = My.Resources.ApoM_Icons.network_wireless
        Me.miAktionen.Name = "miAktionen"
        Me.miAktionen.Size = New System.Drawing.Size(408, 22)
        Me.miAktionen.Text = "Aktionsleiste anzeigen/ausblenden"
        '
        'miSettings
        '
        Me.miSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miServer, Me.miAdminConfig, Me.miRecalcVacOld, Me.miSepGodMode, Me.miExitGodMode})
        Me.miSettings.Image = My.Resources.ApoM_Icons.video_display
        Me.miSettings.Name = "miSettings"
        Me.miSettings.Size = New System.Drawing.Size(156, 22)
        Me.miSettings.Text = "&Administration"
        '
        'miServer
        '
        Me.miServer.Image = My.Resources.ApoM_Icons.network_server
        Me.miServer.Name = "miServer"
        Me.miServer.Size = New System.Drawing.Size(298, 22)
        Me.miServer.Text = "&Server Einstellungen"
        '
        'miAdminConfig
        '
        Me.miAdminConfig.Image = My.Resources.ApoM_Icons.applications_system
        Me.miAdminConfig.Name = "miAdminConfig"
        Me.miAdminConfig.Size = New System.Drawing.Size(298, 22)
        Me.miAdminConfig.Text = "Admin-Konfiguration"
        '
        'miRecalcVacOld
        '
        Me.miRecalcVacOld.Name = "miRecalcVacOld"
        Me.miRecalcVacOld.Size = New System.Drawing.Size(298, 22)
        Me.miRecalcVacOld.Text = "Urlaub Typ1 neu berechnen"
        '
        'miSepGodMode
        '
        Me.miSepGodMode.Name = "miSepGodMode"
        Me.miSepGodMode.Size = New System.Drawing.Size(295, 6)
        '
        'miExitGodMode
        '
        Me.miExitGodMode.Image = My.Resources.ApoM_Icons.emblem_unreadable
        Me.miExitGodMode.Name = "miExitGodMode"
        Me.miExitGodMode.Size = New System.Drawing.Size(298, 22)
        Me.miExitGodMode.Text = "A&dminmodus beenden"
        '
        'ssMain
        '
        Me.ssMain.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsUser, Me.tsAktuellerBetrieb, Me.tslblServer, Me.tslblEncryption, Me.tsConnection})
        Me.ssMain.Location = New System.Drawing.Point(0, 538)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.ssMain.ShowItemToolTips = True
        Me.ssMain.Size = New System.Drawing.Size(1487, 23)
        Me.ssMain.SizingGrip = False
        Me.ssMain.TabIndex = 3
        Me.ssMain.Text = "StatusStrip1"
        '
        'tsUser
        '
        Me.tsUser.Image = My.Resources.ApoM_Icons.system_user
        Me.tsUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsUser.Name = "tsUser"
        Me.tsUser.Size = New System.Drawing.Size(709, 18)
        Me.tsUser.Spring = True
        Me.tsUser.Text = "Nicht angemeldet."
        Me.tsUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsUser.ToolTipText = "Zeigt den aktuell angemeldeten Benutzer an."
        '
        'tsAktuellerBetrieb
        '
        Me.tsAktuellerBetrieb.Name = "tsAktuellerBetrieb"
        Me.tsAktuellerBetrieb.Size = New System.Drawing.Size(709, 18)
        Me.tsAktuellerBetrieb.Spring = True
        Me.tsAktuellerBetrieb.ToolTipText = "Zeigt die Betriebs-Nr des aktuell aktiven Betriebs an."
        '
        'tslblServer
        '
        Me.tslblServer.Image = My.Resources.ApoM_Icons.network_server
        Me.tslblServer.Name = "tslblServer"
        Me.tslblServer.Size = New System.Drawing.Size(16, 18)
        '
        'tslblEncryption
        '
        Me.tslblEncryption.Image = My.Resources.Resources.change_password
        Me.tslblEncryption.Name = "tslblEncryption"
        Me.tslblEncryption.Size = New System.Drawing.Size(16, 18)
        '
        'tsConnection
        '
        Me.tsConnection.Image = My.Resources.Resources.red_glossy_dot
        Me.tsConnection.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsConnection.Name = "tsConnection"
        Me.tsConnection.Size = New System.Drawing.Size(16, 18)
        Me.tsConnection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsConnection.ToolTipText = "Zeigt den aktuellen Verbindungsstatus an."
        '
        'tTimeout
        '
        Me.tTimeout.Enabled = True
        Me.tTimeout.Interval = 1000
        '
        'tsInfo
        '
        Me.tsInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsInfo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNewMails, Me.tsSplitAdmin, Me.tsmiNewRequestsDeviation, Me.tsmiNewRequestsAbsence})
        Me.tsInfo.Location = New System.Drawing.Point(0, 67)
        Me.tsInfo.Name = "tsInfo"
        Me.tsInfo.Padding = New System.Windows.Forms.Padding(8, 2, 1, 2)
        Me.tsInfo.Size = New System.Drawing.Size(1487, 27)
        Me.tsInfo.TabIndex = 5
        Me.tsInfo.Text = "tsInfo"
        '
        'tsSplitAdmin
        '
        Me.tsSplitAdmin.Name = "tsSplitAdmin"
        Me.tsSplitAdmin.Size = New System.Drawing.Size(6, 23)
        '
        'ssDebug
        '
        Me.ssDebug.Font = New System.Drawing.Font("Consolas", 9.0!)
        Me.ssDebug.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblDbg, Me.tscbDbg})
        Me.ssDebug.Location = New System.Drawing.Point(0, 513)
        Me.ssDebug.Name = "ssDebug"
        Me.ssDebug.Size = New System.Drawing.Size(1487, 25)
        Me.ssDebug.SizingGrip = False
        Me.ssDebug.TabIndex = 7
        Me.ssDebug.Text = "StatusStrip1"
        '
        'tslblDbg
        '
        Me.tslblDbg.Image = My.Resources.ApoM_Icons.network_wireless
        Me.tslblDbg.Name = "tslblDbg"
        Me.tslblDbg.Size = New System.Drawing.Size(121, 20)
        Me.tslblDbg.Text = "Letzte Aktion:"
        '
        'tscbDbg
        '
        Me.tscbDbg.BackColor = System.Drawing.SystemColors.Control
        Me.tscbDbg.DropDownHeight = 440
        Me.tscbDbg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbDbg.Font = New System.Drawing.Font("Consolas", 9.0!)
        Me.tscbDbg.IntegralHeight = False
        Me.tscbDbg.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.tscbDbg.MaxDropDownItems = 15
        Me.tscbDbg.Name = "tscbDbg"
        Me.tscbDbg.Size = New System.Drawing.Size(1200, 22)
        '
        'tsMdiChilds
        '
        Me.tsMdiChilds.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.tsMdiChilds.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMdiChilds.Location = New System.Drawing.Point(0, 94)
        Me.tsMdiChilds.Name = "tsMdiChilds"
        Me.tsMdiChilds.Size = New System.Drawing.Size(1487, 25)
        Me.tsMdiChilds.TabIndex = 9
        Me.tsMdiChilds.Text = "ToolStrip1"
        '
        'tsUserspecificUser
        '
        Me.tsUserspecificUser.Dock = System.Windows.Forms.DockStyle.None
        Me.tsUserspecificUser.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsUserspecificUser.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.tsUserspecificUser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.miUserspecificUserTerminal, Me.miUserspecificUserTurAbw, Me.miUserspecificUserAbwesenheit, Me.miUserspecificUserMonatszettel, Me.miUserspecificUserDienstplan, Me.miUserspecificUserUrlaubsplan, Me.miUserspecificUserTerminkalender, Me.miCalendarWidget, Me.miUserspecificUserMitarbeiter})
        Me.tsUserspecificUser.Location = New System.Drawing.Point(0, 26)
        Me.tsUserspecificUser.Name = "tsUserspecificUser"
        Me.tsUserspecificUser.Size = New System.Drawing.Size(354, 40)
        Me.tsUserspecificUser.TabIndex = 11
        Me.tsUserspecificUser.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(86, 37)
        Me.ToolStripLabel1.Text = "Schnellmenü"
        '
        'miUserspecificUserTerminal
        '
        Me.miUserspecificUserTerminal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserTerminal.Image = My.Resources.ApoM_Icons.appointment_new
        Me.miUserspecificUserTerminal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserTerminal.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserTerminal.Name = "miUserspecificUserTerminal"
        Me.miUserspecificUserTerminal.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserTerminal.Text = "Zeitterminal"
        '
        'miUserspecificUserTurAbw
        '
        Me.miUserspecificUserTurAbw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserTurAbw.Image = My.Resources.Resources.green_glossy_dot
        Me.miUserspecificUserTurAbw.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserTurAbw.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserTurAbw.Name = "miUserspecificUserTurAbw"
        Me.miUserspecificUserTurAbw.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserTurAbw.Text = "Meine Abweichungen"
        '
        'miUserspecificUserAbwesenheit
        '
        Me.miUserspecificUserAbwesenheit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserAbwesenheit.Image = My.Resources.Resources.red_glossy_dot
        Me.miUserspecificUserAbwesenheit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserAbwesenheit.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserAbwesenheit.Name = "miUserspecificUserAbwesenheit"
        Me.miUserspecificUserAbwesenheit.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserAbwesenheit.Text = "Meine Abwesenheiten"
        '
        'miUserspecificUserMonatszettel
        '
        Me.miUserspecificUserMonatszettel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserMonatszettel.Image = My.Resources.ApoM_Icons.edit_paste
        Me.miUserspecificUserMonatszettel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserMonatszettel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserMonatszettel.Name = "miUserspecificUserMonatszettel"
        Me.miUserspecificUserMonatszettel.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserMonatszettel.Text = "Mein Monatszettel"
        '
        'miUserspecificUserDienstplan
        '
        Me.miUserspecificUserDienstplan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserDienstplan.Image = My.Resources.ApoM_Icons.office_calendar_green
        Me.miUserspecificUserDienstplan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserDienstplan.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserDienstplan.Name = "miUserspecificUserDienstplan"
        Me.miUserspecificUserDienstplan.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserDienstplan.Text = "Dienstplan"
        '
        'miUserspecificUserUrlaubsplan
        '
        Me.miUserspecificUserUrlaubsplan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserUrlaubsplan.Image = My.Resources.ApoM_Icons.office_calendar_red
        Me.miUserspecificUserUrlaubsplan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserUrlaubsplan.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserUrlaubsplan.Name = "miUserspecificUserUrlaubsplan"
        Me.miUserspecificUserUrlaubsplan.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserUrlaubsplan.Text = "Urlaubsplan"
        '
        'miUserspecificUserTerminkalender
        '
        Me.miUserspecificUserTerminkalender.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserTerminkalender.Image = My.Resources.ApoM_Icons.office_calendar_clock
        Me.miUserspecificUserTerminkalender.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserTerminkalender.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserTerminkalender.Name = "miUserspecificUserTerminkalender"
        Me.miUserspecificUserTerminkalender.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserTerminkalender.Text = "Terminkalender"
        '
        'miCalendarWidget
        '
        Me.miCalendarWidget.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miCalendarWidget.Image = My.Resources.ApoM_Icons.office_calendar
        Me.miCalendarWidget.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCalendarWidget.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miCalendarWidget.Name = "miCalendarWidget"
        Me.miCalendarWidget.Size = New System.Drawing.Size(32, 32)
        Me.miCalendarWidget.Text = "Kalenderwidget"
        '
        'miUserspecificUserMitarbeiter
        '
        Me.miUserspecificUserMitarbeiter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUserspecificUserMitarbeiter.Image = My.Resources.ApoM_Icons.system_users
        Me.miUserspecificUserMitarbeiter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUserspecificUserMitarbeiter.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.miUserspecificUserMitarbeiter.Name = "miUserspecificUserMitarbeiter"
        Me.miUserspecificUserMitarbeiter.Size = New System.Drawing.Size(32, 32)
        Me.miUserspecificUserMitarbeiter.Text = "Mitarbeiterverwaltung"
        Me.miUserspecificUserMitarbeiter.Visible = False
        '
        'tscUserspecific
        '
        Me.tscUserspecific.BottomToolStripPanelVisible = False
        '
        'tscUserspecific.ContentPanel
        '
        Me.tscUserspecific.ContentPanel.Size = New System.Drawing.Size(1487, 1)
        Me.tscUserspecific.Dock = System.Windows.Forms.DockStyle.Top
        Me.tscUserspecific.LeftToolStripPanelVisible = False
        Me.tscUserspecific.Location = New System.Drawing.Point(0, 26)
        Me.tscUserspecific.Name = "tscUserspecific"
        Me.tscUserspecific.RightToolStripPanelVisible = False
        Me.tscUserspecific.Size = New System.Drawing.Size(1487, 41)
        Me.tscUserspecific.TabIndex = 12
        Me.tscUserspecific.Text = "ToolStripContainer1"
        '
        'tscUserspecific.TopToolStripPanel
        '
        Me.tscUserspecific.TopToolStripPanel.Controls.Add(Me.tsDienstplanDisplay)
        '
        'tsDienstplanDisplay
        '
        Me.tsDienstplanDisplay.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDienstplanDisplay.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsDienstplanDisplay.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.tsDienstplanDisplay.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblDienstplanDisplayDesc, Me.tscmdDienstplanDisplayAdd, Me.tscmdDienstplanDisplayLoadLayout, Me.tscmdDienstplanDisplaySaveLayout})
        Me.tsDienstplanDisplay.Location = New System.Drawing.Point(3, 0)
        Me.tsDienstplanDisplay.Name = "tsDienstplanDisplay"
        Me.tsDienstplanDisplay.Size = New System.Drawing.Size(581, 40)
        Me.tsDienstplanDisplay.TabIndex = 0
        '
        'tslblDienstplanDisplayDesc
        '
        Me.tslblDienstplanDisplayDesc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblDienstplanDisplayDesc.Name = "tslblDienstplanDisplayDesc"
        Me.tslblDienstplanDisplayDesc.Size = New System.Drawing.Size(138, 37)
        Me.tslblDienstplanDisplayDesc.Text = "Anzeigen verwalten"
        '
        'tscmdDienstplanDisplayAdd
        '
        Me.tscmdDienstplanDisplayAdd.Image = My.Resources.ApoM_Icons.video_display
        Me.tscmdDienstplanDisplayAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDienstplanDisplayAdd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 7)
        Me.tscmdDienstplanDisplayAdd.Name = "tscmdDienstplanDisplayAdd"
        Me.tscmdDienstplanDisplayAdd.Size = New System.Drawing.Size(163, 32)
        Me.tscmdDienstplanDisplayAdd.Text = "Anzeige hinzufügen"
        '
        'tscmdDienstplanDisplayLoadLayout
        '
        Me.tscmdDienstplanDisplayLoadLayout.Image = My.Resources.ApoM_Icons.document_unarchive
        Me.tscmdDienstplanDisplayLoadLayout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDienstplanDisplayLoadLayout.Name = "tscmdDienstplanDisplayLoadLayout"
        Me.tscmdDienstplanDisplayLoadLayout.Size = New System.Drawing.Size(121, 37)
        Me.tscmdDienstplanDisplayLoadLayout.Text = "Layout laden"
        '
        'tscmdDienstplanDisplaySaveLayout
        '
        Me.tscmdDienstplanDisplaySaveLayout.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdDienstplanDisplaySaveLayout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDienstplanDisplaySaveLayout.Name = "tscmdDienstplanDisplaySaveLayout"
        Me.tscmdDienstplanDisplaySaveLayout.Size = New System.Drawing.Size(147, 37)
        Me.tscmdDienstplanDisplaySaveLayout.Text = "Layout speichern"
        '
        'tsmiNewMails
        '
        Me.tsmiNewMails.Image = My.Resources.ApoM_Icons.internet_mail
        Me.tsmiNewMails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiNewMails.Name = "tsmiNewMails"
        Me.tsmiNewMails.Notifytext_Plural = "neue Nachrichten"
        Me.tsmiNewMails.Notifytext_Singular = "neue Nachricht"
        Me.tsmiNewMails.ShowDropDownArrow = False
        Me.tsmiNewMails.Size = New System.Drawing.Size(149, 20)
        Me.tsmiNewMails.Text = "0 neue Nachrichten"
        Me.tsmiNewMails.Value = 0
        '
        'tsmiNewRequestsDeviation
        '
        Me.tsmiNewRequestsDeviation.Image = My.Resources.Resources.green_glossy_dot_admin
        Me.tsmiNewRequestsDeviation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiNewRequestsDeviation.Name = "tsmiNewRequestsDeviation"
        Me.tsmiNewRequestsDeviation.Notifytext_Plural = "Anträge (Turnusabweichungen)"
        Me.tsmiNewRequestsDeviation.Notifytext_Singular = "Antrag (Turnusabweichungen)"
        Me.tsmiNewRequestsDeviation.ShowDropDownArrow = False
        Me.tsmiNewRequestsDeviation.Size = New System.Drawing.Size(237, 20)
        Me.tsmiNewRequestsDeviation.Text = "0 Anträge (Turnusabweichungen)"
        Me.tsmiNewRequestsDeviation.Value = 0
        '
        'tsmiNewRequestsAbsence
        '
        Me.tsmiNewRequestsAbsence.Image = My.Resources.Resources.red_glossy_dot_admin
        Me.tsmiNewRequestsAbsence.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiNewRequestsAbsence.Name = "tsmiNewRequestsAbsence"
        Me.tsmiNewRequestsAbsence.Notifytext_Plural = "Anträge (Abwesenheiten)"
        Me.tsmiNewRequestsAbsence.Notifytext_Singular = "Antrag (Abwesenheiten)"
        Me.tsmiNewRequestsAbsence.ShowDropDownArrow = False
        Me.tsmiNewRequestsAbsence.Size = New System.Drawing.Size(201, 20)
        Me.tsmiNewRequestsAbsence.Text = "0 Anträge (Abwesenheiten)"
        Me.tsmiNewRequestsAbsence.Value = 0
        '
        'LoginlinkErstellenToolStripMenuItem
        '
        Me.LoginlinkErstellenToolStripMenuItem.Name = "LoginlinkErstellenToolStripMenuItem"
        Me.LoginlinkErstellenToolStripMenuItem.Size = New System.Drawing.Size(560, 22)
        Me.LoginlinkErstellenToolStripMenuItem.Text = "Loginlink erstellen"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1487, 561)
        Me.Controls.Add(Me.tsUserspecificUser)
        Me.Controls.Add(Me.ssDebug)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.tsMdiChilds)
        Me.Controls.Add(Me.tsInfo)
        Me.Controls.Add(Me.tscUserspecific)
        Me.Controls.Add(Me.msMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.msMain
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.tsInfo.ResumeLayout(False)
        Me.tsInfo.PerformLayout()
        Me.ssDebug.ResumeLayout(False)
        Me.ssDebug.PerformLayout()
        Me.tsUserspecificUser.ResumeLayout(False)
        Me.tsUserspecificUser.PerformLayout()
        Me.tscUserspecific.TopToolStripPanel.ResumeLayout(False)
        Me.tscUserspecific.TopToolStripPanel.PerformLayout()
        Me.tscUserspecific.ResumeLayout(False)
        Me.tscUserspecific.PerformLayout()
        Me.tsDienstplanDisplay.ResumeLayout(False)
        Me.tsDienstplanDisplay.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
