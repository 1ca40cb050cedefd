<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTerminkalender
    Inherits ATFormEx

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CalendarHighlightRange1 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim CalendarHighlightRange2 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim CalendarHighlightRange3 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim CalendarHighlightRange4 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim CalendarHighlightRange5 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim CalendarHighlightRange6 As System.Windows.Forms.Calendar.CalendarHighlightRange = New System.Windows.Forms.Calendar.CalendarHighlightRange()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTerminkalender))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickAutostart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowFeiertage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowBirthdays = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmCal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.miColorize = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSendReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pDlg = New System.Windows.Forms.PrintDialog()
        Me.pDoc = New System.Drawing.Printing.PrintDocument()
        Me.Cal = New System.Windows.Forms.Calendar.Calendar()
        Me.MV = New System.Windows.Forms.Calendar.MonthView()
        Me.tsActions = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tscbZeitspanne = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdColItem = New System.Windows.Forms.ToolStripSplitButton()
        Me.miRed = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.miYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miWhite = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNoColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdSendReminder = New System.Windows.Forms.ToolStripButton()
        Me.tsHeader.SuspendLayout()
        Me.cmCal.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.tsActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.tsmiOptionen, Me.tscmdPrint, Me.tscmdRefresh, Me.ToolStripSeparator3, Me.tscmdSave, Me.ToolStripSeparator1})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(1227, 39)
        Me.tsHeader.TabIndex = 81
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(133, 36)
        Me.tslblUsername.Text = "Silvio Berlusconi"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickAutostart, Me.mickShowFeiertage, Me.mickShowBirthdays})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickAutostart
        '
        Me.mickAutostart.CheckOnClick = True
        Me.mickAutostart.Name = "mickAutostart"
        Me.mickAutostart.Size = New System.Drawing.Size(298, 22)
        Me.mickAutostart.Text = "&Automatisch beim Anmelden öffnen"
        '
        'mickShowFeiertage
        '
        Me.mickShowFeiertage.Checked = True
        Me.mickShowFeiertage.CheckOnClick = True
        Me.mickShowFeiertage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowFeiertage.Name = "mickShowFeiertage"
        Me.mickShowFeiertage.Size = New System.Drawing.Size(298, 22)
        Me.mickShowFeiertage.Text = "Feiertage anzeigen"
        '
        'mickShowBirthdays
        '
        Me.mickShowBirthdays.Checked = True
        Me.mickShowBirthdays.CheckOnClick = True
        Me.mickShowBirthdays.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowBirthdays.Name = "mickShowBirthdays"
        Me.mickShowBirthdays.Size = New System.Drawing.Size(298, 22)
        Me.mickShowBirthdays.Text = "Geburtstage und Jubiläen anzeigen"
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(124, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'cmCal
        '
        Me.cmCal.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmCal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNew, Me.ToolStripMenuItem4, Me.miEdit, Me.miEditDetails, Me.miColorize, Me.ToolStripMenuItem5, Me.miSendReminder, Me.ToolStripMenuItem1, Me.miDel})
        Me.cmCal.Name = "cmCal"
        Me.cmCal.Size = New System.Drawing.Size(195, 154)
        '
        'miNew
        '
        Me.miNew.Image = My.Resources.ApoM_Icons.list_add
        Me.miNew.Name = "miNew"
        Me.miNew.Size = New System.Drawing.Size(194, 22)
        Me.miNew.Text = "Neuer Termin"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(191, 6)
        '
        'miEdit
        '
        Me.miEdit.Image = My.Resources.ApoM_Icons.edit_paste
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(194, 22)
        Me.miEdit.Text = "Titel bearbeiten"
        '
        'miEditDetails
        '
        Me.miEditDetails.Image = My.Resources.ApoM_Icons.edit
        Me.miEditDetails.Name = "miEditDetails"
        Me.miEditDetails.Size = New System.Drawing.Size(194, 22)
        Me.miEditDetails.Text = "Details bearbeiten"
        '
        'miColorize
        '
        Me.miColorize.Image = My.Resources.ApoM_Icons.applications_graphics
        Me.miColorize.Name = "miColorize"
        Me.miColorize.Size = New System.Drawing.Size(194, 22)
        Me.miColorize.Text = "Färben"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(191, 6)
        '
        'miSendReminder
        '
        Me.miSendReminder.Image = My.Resources.ApoM_Icons.mail_forward
        Me.miSendReminder.Name = "miSendReminder"
        Me.miSendReminder.Size = New System.Drawing.Size(194, 22)
        Me.miSendReminder.Text = "Erinnerung senden"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(191, 6)
        '
        'miDel
        '
        Me.miDel.Image = My.Resources.ApoM_Icons.edit_delete
        Me.miDel.Name = "miDel"
        Me.miDel.Size = New System.Drawing.Size(194, 22)
        Me.miDel.Text = "Löschen"
        '
        'ssMain
        '
        Me.ssMain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2})
        Me.ssMain.Location = New System.Drawing.Point(3, 537)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(1227, 23)
        Me.ssMain.SizingGrip = False
        Me.ssMain.TabIndex = 85
        Me.ssMain.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(303, 18)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "[F2] Betreff bearbeiten"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(303, 18)
        Me.ToolStripStatusLabel4.Spring = True
        Me.ToolStripStatusLabel4.Text = "[Doppelklick] Details bearbeiten"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(303, 18)
        Me.ToolStripStatusLabel3.Spring = True
        Me.ToolStripStatusLabel3.Text = "[Rechtsklick] Menü"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(303, 18)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = "[Entf] Löschen"
        '
        'pDlg
        '
        Me.pDlg.UseEXDialog = True
        '
        'Cal
        '
        Me.Cal.AutoScroll = True
        Me.Cal.BackColor = System.Drawing.SystemColors.Control
        Me.Cal.ContextMenuStrip = Me.cmCal
        Me.Cal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cal.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.Cal.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        CalendarHighlightRange1.DayOfWeek = System.DayOfWeek.Monday
        CalendarHighlightRange1.EndTime = System.TimeSpan.Parse("18:00:00")
        CalendarHighlightRange1.StartTime = System.TimeSpan.Parse("08:00:00")
        CalendarHighlightRange2.DayOfWeek = System.DayOfWeek.Tuesday
        CalendarHighlightRange2.EndTime = System.TimeSpan.Parse("18:00:00")
        CalendarHighlightRange2.StartTime = System.TimeSpan.Parse("08:00:00")
        CalendarHighlightRange3.DayOfWeek = System.DayOfWeek.Wednesday
        CalendarHighlightRange3.EndTime = System.TimeSpan.Parse("18:00:00")
        CalendarHighlightRange3.StartTime = System.TimeSpan.Parse("08:00:00")
        CalendarHighlightRange4.DayOfWeek = System.DayOfWeek.Thursday
        CalendarHighlightRange4.EndTime = System.TimeSpan.Parse("18:00:00")
        CalendarHighlightRange4.StartTime = System.TimeSpan.Parse("08:00:00")
        CalendarHighlightRange5.DayOfWeek = System.DayOfWeek.Friday
        CalendarHighlightRange5.EndTime = System.TimeSpan.Parse("18:00:00")
        CalendarHighlightRange5.StartTime = System.TimeSpan.Parse("08:00:00")
        CalendarHighlightRange6.DayOfWeek = System.DayOfWeek.Saturday
        CalendarHighlightRange6.EndTime = System.TimeSpan.Parse("12:00:00")
        CalendarHighlightRange6.StartTime = System.TimeSpan.Parse("08:00:00")
        Me.Cal.HighlightRanges = New System.Windows.Forms.Calendar.CalendarHighlightRange() {CalendarHighlightRange1, CalendarHighlightRange2, CalendarHighlightRange3, CalendarHighlightRange4, CalendarHighlightRange5, CalendarHighlightRange6}
        Me.Cal.ItemsTimeFormat = "HH:mm tt"
        Me.Cal.Location = New System.Drawing.Point(222, 94)
        Me.Cal.Name = "Cal"
        Me.Cal.Size = New System.Drawing.Size(1008, 443)
        Me.Cal.TabIndex = 87
        Me.Cal.TimeScale = System.Windows.Forms.Calendar.CalendarTimeScale.SixtyMinutes
        '
        'MV
        '
        Me.MV.ArrowsColor = System.Drawing.SystemColors.Window
        Me.MV.ArrowsSelectedColor = System.Drawing.Color.Gold
        Me.MV.DayBackgroundColor = System.Drawing.Color.Empty
        Me.MV.DayGrayedText = System.Drawing.SystemColors.GrayText
        Me.MV.DaySelectedBackgroundColor = System.Drawing.Color.LightBlue
        Me.MV.DaySelectedColor = System.Drawing.SystemColors.WindowText
        Me.MV.DaySelectedTextColor = System.Drawing.SystemColors.WindowText
        Me.MV.Dock = System.Windows.Forms.DockStyle.Left
        Me.MV.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.MV.ItemPadding = New System.Windows.Forms.Padding(2)
        Me.MV.Location = New System.Drawing.Point(3, 69)
        Me.MV.MaxSelectionCount = 35
        Me.MV.MonthTitleColor = System.Drawing.SystemColors.ActiveCaption
        Me.MV.MonthTitleColorInactive = System.Drawing.SystemColors.InactiveCaption
        Me.MV.MonthTitleTextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MV.MonthTitleTextColorInactive = System.Drawing.SystemColors.InactiveCaptionText
        Me.MV.Name = "MV"
        Me.MV.SelectionMode = System.Windows.Forms.Calendar.MonthView.MonthViewSelection.MonthView
        Me.MV.Size = New System.Drawing.Size(219, 468)
        Me.MV.TabIndex = 86
        Me.MV.Text = "MonthView1"
        Me.MV.TodayBorderColor = System.Drawing.Color.Maroon
        '
        'tsActions
        '
        Me.tsActions.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.tscbZeitspanne, Me.ToolStripSeparator6, Me.tscmdColItem, Me.tscmdSendReminder})
        Me.tsActions.Location = New System.Drawing.Point(222, 69)
        Me.tsActions.Name = "tsActions"
        Me.tsActions.Size = New System.Drawing.Size(1008, 25)
        Me.tsActions.TabIndex = 88
        Me.tsActions.Text = "ToolStrip1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(78, 22)
        Me.ToolStripLabel2.Text = "Zeitspanne"
        '
        'tscbZeitspanne
        '
        Me.tscbZeitspanne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbZeitspanne.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbZeitspanne.Items.AddRange(New Object() {"Woche", "2 Wochen", "Monat"})
        Me.tscbZeitspanne.Name = "tscbZeitspanne"
        Me.tscbZeitspanne.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdColItem
        '
        Me.tscmdColItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miRed, Me.miGreen, Me.miBlue, Me.miYellow, Me.ToolStripSeparator4, Me.miWhite, Me.miBlack, Me.ToolStripSeparator5, Me.miNoColor})
        Me.tscmdColItem.Enabled = False
        Me.tscmdColItem.Image = My.Resources.ApoM_Icons.applications_graphics
        Me.tscmdColItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdColItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdColItem.Name = "tscmdColItem"
        Me.tscmdColItem.Size = New System.Drawing.Size(83, 22)
        Me.tscmdColItem.Text = "Färben"
        Me.tscmdColItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miRed
        '
        Me.miRed.BackColor = System.Drawing.Color.Red
        Me.miRed.Name = "miRed"
        Me.miRed.Size = New System.Drawing.Size(161, 22)
        '
        'miGreen
        '
        Me.miGreen.BackColor = System.Drawing.Color.Green
        Me.miGreen.Name = "miGreen"
        Me.miGreen.Size = New System.Drawing.Size(161, 22)
        '
        'miBlue
        '
        Me.miBlue.BackColor = System.Drawing.Color.Blue
        Me.miBlue.Name = "miBlue"
        Me.miBlue.Size = New System.Drawing.Size(161, 22)
        '
        'miYellow
        '
        Me.miYellow.BackColor = System.Drawing.Color.Yellow
        Me.miYellow.Name = "miYellow"
        Me.miYellow.Size = New System.Drawing.Size(161, 22)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(158, 6)
        '
        'miWhite
        '
        Me.miWhite.BackColor = System.Drawing.Color.White
        Me.miWhite.Name = "miWhite"
        Me.miWhite.Size = New System.Drawing.Size(161, 22)
        '
        'miBlack
        '
        Me.miBlack.BackColor = System.Drawing.Color.Black
        Me.miBlack.Name = "miBlack"
        Me.miBlack.Size = New System.Drawing.Size(161, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(158, 6)
        '
        'miNoColor
        '
        Me.miNoColor.Name = "miNoColor"
        Me.miNoColor.Size = New System.Drawing.Size(161, 22)
        Me.miNoColor.Text = "Farbe löschen"
        '
        'tscmdSendReminder
        '
        Me.tscmdSendReminder.Enabled = False
        Me.tscmdSendReminder.Image = My.Resources.ApoM_Icons.mail_forward
        Me.tscmdSendReminder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSendReminder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSendReminder.Name = "tscmdSendReminder"
        Me.tscmdSendReminder.Size = New System.Drawing.Size(147, 22)
        Me.tscmdSendReminder.Text = "&Erinnerung senden"
        Me.tscmdSendReminder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmTerminkalender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1233, 563)
        Me.Controls.Add(Me.Cal)
        Me.Controls.Add(Me.tsActions)
        Me.Controls.Add(Me.MV)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssMain)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Small
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.office_calendar_clock
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(724, 527)
        Me.Name = "frmTerminkalender"
        Me.Text = "Terminkalender"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssMain, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.MV, 0)
        Me.Controls.SetChildIndex(Me.tsActions, 0)
        Me.Controls.SetChildIndex(Me.Cal, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.cmCal.ResumeLayout(False)
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.tsActions.ResumeLayout(False)
        Me.tsActions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents cmCal As ContextMenuStrip
    Friend WithEvents miEdit As ToolStripMenuItem
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents miDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEditDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miColorize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents MV As Windows.Forms.Calendar.MonthView
    Friend WithEvents Cal As Windows.Forms.Calendar.Calendar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents miNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mickAutostart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miSendReminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents pDlg As System.Windows.Forms.PrintDialog
    Friend WithEvents pDoc As Drawing.Printing.PrintDocument
    Friend WithEvents tsActions As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents tscbZeitspanne As ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tscmdColItem As ToolStripSplitButton
    Friend WithEvents miRed As ToolStripMenuItem
    Friend WithEvents miGreen As ToolStripMenuItem
    Friend WithEvents miBlue As ToolStripMenuItem
    Friend WithEvents miYellow As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents miWhite As ToolStripMenuItem
    Friend WithEvents miBlack As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents miNoColor As ToolStripMenuItem
    Friend WithEvents tscmdSendReminder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mickShowFeiertage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickShowBirthdays As System.Windows.Forms.ToolStripMenuItem
End Class
