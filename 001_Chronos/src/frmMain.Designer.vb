<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

    Private Const AFK_TIME As Integer = 900
    Private intInactiveSeconds As Integer
    Private bTimedOut As Boolean
    Private OldDriverCheck As Base.DriverTypes
    Public IsReloading As Boolean
    Private IsSessionClosing As Boolean
    Private Const UNENCRYPTED_MSG As String = "Die aktuelle Verbindung ist unverschlüsselt."
    Private Const ENCRYPTED_MSG As String = "Die aktuelle Verbindung ist verschlüsselt."
    Private prv_SessionID As Integer
    Private prv_MdiClient As System.Windows.Forms.MdiClient
    Private prv_IsUpdating As Boolean
    Friend IsInitialized As Boolean
    Private prv_DisplayBusy As Boolean

    'Requird by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents miProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miLogoff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miServer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miManagement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTurnus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tsUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents miMember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miForms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAbwesenheit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miUrlaubsplan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAbwBestaetigung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFirmaWechseln As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPromoteSysAdm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miTaetigkeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFunktionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miManagementSplit1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFirma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miApoSMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miVersInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miMailbox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miMonatszettel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPasswortAendern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsConnection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tTimeout As System.Windows.Forms.Timer
    Friend WithEvents miBetriebsNrAendern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTurnusabweichungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDienstplanV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSupportMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miManagementSplit3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miBerechtigungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFernwartung_TV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsAktuellerBetrieb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents miNachtdienst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAnwBestaetigen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miKalender As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miManagementSplit2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miKontenliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miKVParam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNachtdienstliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDelayList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEchtzeitTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTimeimport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEditionsCompare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTaskplan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAdminConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSepGodMode As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miExitGodMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents miOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNoLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewMails As ToolStripNotifyButton
    Friend WithEvents tsSplitAdmin As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiNewRequestsDeviation As ToolStripNotifyButton
    Friend WithEvents tsmiNewRequestsAbsence As ToolStripNotifyButton
    Friend WithEvents miAbteilungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miKrankliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFerien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssDebug As StatusStrip
    Friend WithEvents tslblDbg As ToolStripStatusLabel
    Friend WithEvents tscbDbg As ToolStripComboBox
    Friend WithEvents miAktionen As ToolStripMenuItem
    Friend WithEvents tsMdiChilds As ToolStrip
    Friend WithEvents miDruckmanager As ToolStripMenuItem
    Friend WithEvents miDruckMonatszettel As ToolStripMenuItem
    Friend WithEvents tslblEncryption As ToolStripStatusLabel
    Friend WithEvents miAbwBuchen As ToolStripMenuItem
    Friend WithEvents miEffektiveAnweseheit As ToolStripMenuItem
    Friend WithEvents miTimeHistory As ToolStripMenuItem
    Friend WithEvents tslblServer As ToolStripStatusLabel
    Friend WithEvents miAbwesenheitskontenliste As ToolStripMenuItem
    Friend WithEvents miWeeklyHourOverview As ToolStripMenuItem
    Friend WithEvents miFeeGroups As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents miMantelwaesche As ToolStripMenuItem
    Friend WithEvents miFernwartungQS As ToolStripMenuItem
    Friend WithEvents miGeburtstage As ToolStripMenuItem
    Friend WithEvents miiCal As ToolStripMenuItem
    Friend WithEvents miNachtdeisntListeMon As ToolStripMenuItem
    Friend WithEvents miResponsibilities As ToolStripMenuItem
    Friend WithEvents miResponsibilityList As ToolStripMenuItem
    Friend WithEvents miBezahltePausen As ToolStripMenuItem
    Friend WithEvents miImportExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miImpSalesPerHour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsUserspecificUser As System.Windows.Forms.ToolStrip
    Friend WithEvents miUserspecificUserTerminal As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserMonatszettel As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserDienstplan As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserUrlaubsplan As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserTerminkalender As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscUserspecific As System.Windows.Forms.ToolStripContainer
    Friend WithEvents miUserspecificUserTurAbw As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserAbwesenheit As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUserspecificUserMitarbeiter As System.Windows.Forms.ToolStripButton
    Friend WithEvents miQuickmenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents miUrlaubskontenliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miRecalcVacOld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miKranklisteTage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miReportJobSum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMissingEmployees As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCalendarWidget As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAbwesenheitskontenBearbeiten As ToolStripMenuItem
    Friend WithEvents tsDienstplanDisplay As ToolStrip
    Friend WithEvents tslblDienstplanDisplayDesc As ToolStripLabel
    Friend WithEvents tscmdDienstplanDisplayAdd As ToolStripButton
    Friend WithEvents tscmdDienstplanDisplaySaveLayout As ToolStripButton
    Friend WithEvents tscmdDienstplanDisplayLoadLayout As ToolStripButton
    Friend WithEvents miSollList As ToolStripMenuItem
    Friend WithEvents miDurchrechnung As ToolStripMenuItem
    Friend WithEvents LoginlinkErstellenToolStripMenuItem As ToolStripMenuItem
End Class
