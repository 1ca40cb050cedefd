<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFirma
    Inherits Chronos.ATFormEx

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tcBetriebsstamm = New System.Windows.Forms.TabControl()
        Me.tStammdaten = New System.Windows.Forms.TabPage()
        Me.tlpStammdaten = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtShort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAdr1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAdr2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPLZ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOrt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTelefon = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudEditDaysUser = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudEditDaysAdmin = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ckAliquotOnCreate = New System.Windows.Forms.CheckBox()
        Me.tApoSMS = New System.Windows.Forms.TabPage()
        Me.tlpApoSMS = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtApoSMS_User = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtApoSMS_Pwd = New System.Windows.Forms.TextBox()
        Me.tArbeitswoche = New System.Windows.Forms.TabPage()
        Me.tlpArbeitswoche = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ckWorkweek = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dtpWorkweekBeginn = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nudWorkweekRythmus = New System.Windows.Forms.NumericUpDown()
        Me.tEchtzeit = New System.Windows.Forms.TabPage()
        Me.tlpEchtzeit = New System.Windows.Forms.TableLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudPreCheckIn = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nudPostCheckIn = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nudPreCheckOut = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.nudPostCheckOut = New System.Windows.Forms.NumericUpDown()
        Me.tOptionen = New System.Windows.Forms.TabPage()
        Me.pgOptionen = New System.Windows.Forms.PropertyGrid()
        Me.tsHeader.SuspendLayout()
        Me.tcBetriebsstamm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Text = "&Speichern"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'tcBetriebsstamm
        Me.tcBetriebsstamm.Controls.Add(Me.tStammdaten)
        Me.tcBetriebsstamm.Controls.Add(Me.tApoSMS)
        Me.tcBetriebsstamm.Controls.Add(Me.tArbeitswoche)
        Me.tcBetriebsstamm.Controls.Add(Me.tEchtzeit)
        Me.tcBetriebsstamm.Controls.Add(Me.tOptionen)
        Me.tcBetriebsstamm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBetriebsstamm.Name = "tcBetriebsstamm"
        Me.tcBetriebsstamm.SelectedIndex = 0
        Me.tcBetriebsstamm.TabIndex = 0
        '
        'tStammdaten
        '
        Me.tStammdaten.Controls.Add(Me.tlpStammdaten)
        Me.tStammdaten.Name = "tStammdaten"
        Me.tStammdaten.Padding = New System.Windows.Forms.Padding(6)
        Me.tStammdaten.Text = "Stammdaten"
        Me.tStammdaten.UseVisualStyleBackColor = True
        '
        'tlpStammdaten
        '
        Me.tlpStammdaten.ColumnCount = 2
        Me.tlpStammdaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.tlpStammdaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpStammdaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpStammdaten.Name = "tlpStammdaten"
        Me.tlpStammdaten.RowCount = 10
        Me.tlpStammdaten.Size = New System.Drawing.Size(560, 280)
        Me.tlpStammdaten.Controls.Add(Me.Label1, 0, 0)
        Me.tlpStammdaten.Controls.Add(Me.txtShort, 1, 0)
        Me.tlpStammdaten.Controls.Add(Me.Label2, 0, 1)
        Me.tlpStammdaten.Controls.Add(Me.txtName, 1, 1)
        Me.tlpStammdaten.Controls.Add(Me.Label3, 0, 2)
        Me.tlpStammdaten.Controls.Add(Me.txtAdr1, 1, 2)
        Me.tlpStammdaten.Controls.Add(Me.Label4, 0, 3)
        Me.tlpStammdaten.Controls.Add(Me.txtAdr2, 1, 3)
        Me.tlpStammdaten.Controls.Add(Me.Label5, 0, 4)
        Me.tlpStammdaten.Controls.Add(Me.txtPLZ, 1, 4)
        Me.tlpStammdaten.Controls.Add(Me.Label6, 0, 5)
        Me.tlpStammdaten.Controls.Add(Me.txtOrt, 1, 5)
        Me.tlpStammdaten.Controls.Add(Me.Label7, 0, 6)
        Me.tlpStammdaten.Controls.Add(Me.txtTelefon, 1, 6)
        Me.tlpStammdaten.Controls.Add(Me.Label8, 0, 7)
        Me.tlpStammdaten.Controls.Add(Me.nudEditDaysUser, 1, 7)
        Me.tlpStammdaten.Controls.Add(Me.Label9, 0, 8)
        Me.tlpStammdaten.Controls.Add(Me.nudEditDaysAdmin, 1, 8)
        Me.tlpStammdaten.Controls.Add(Me.Label10, 0, 9)
        Me.tlpStammdaten.Controls.Add(Me.ckAliquotOnCreate, 1, 9)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Kurzname"
        '
        'txtShort
        '
        Me.txtShort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtShort.Name = "txtShort"
        Me.txtShort.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Name = "txtName"
        Me.txtName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Adresse"
        '
        'txtAdr1
        '
        Me.txtAdr1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Adresse 2"
        '
        'txtAdr2
        '
        Me.txtAdr2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "PLZ"
        '
        'txtPLZ
        '
        Me.txtPLZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Ort"
        '
        'txtOrt
        '
        Me.txtOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Telefon"
        '
        'txtTelefon
        '
        Me.txtTelefon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Bearbeitbare Tage (Mitarbeiter)"
        '
        'nudEditDaysUser
        '
        Me.nudEditDaysUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudEditDaysUser.Name = "nudEditDaysUser"
        Me.nudEditDaysUser.TabIndex = 7
        Me.nudEditDaysUser.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Bearbeitbare Tage (Administrator)"
        '
        'nudEditDaysAdmin
        '
        Me.nudEditDaysAdmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudEditDaysAdmin.Name = "nudEditDaysAdmin"
        Me.nudEditDaysAdmin.TabIndex = 8
        Me.nudEditDaysAdmin.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Urlaub bei Anlage aliquot"
        '
        'ckAliquotOnCreate
        '
        Me.ckAliquotOnCreate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckAliquotOnCreate.Name = "ckAliquotOnCreate"
        Me.ckAliquotOnCreate.TabIndex = 9
        '
        'tApoSMS
        '
        Me.tApoSMS.Controls.Add(Me.tlpApoSMS)
        Me.tApoSMS.Name = "tApoSMS"
        Me.tApoSMS.Padding = New System.Windows.Forms.Padding(6)
        Me.tApoSMS.Text = "ApoSMS"
        Me.tApoSMS.UseVisualStyleBackColor = True
        '
        'tlpApoSMS
        '
        Me.tlpApoSMS.ColumnCount = 2
        Me.tlpApoSMS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.tlpApoSMS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpApoSMS.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpApoSMS.Name = "tlpApoSMS"
        Me.tlpApoSMS.RowCount = 2
        Me.tlpApoSMS.Size = New System.Drawing.Size(560, 56)
        Me.tlpApoSMS.Controls.Add(Me.Label11, 0, 0)
        Me.tlpApoSMS.Controls.Add(Me.txtApoSMS_User, 1, 0)
        Me.tlpApoSMS.Controls.Add(Me.Label12, 0, 1)
        Me.tlpApoSMS.Controls.Add(Me.txtApoSMS_Pwd, 1, 1)
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Benutzer"
        '
        'txtApoSMS_User
        '
        Me.txtApoSMS_User.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtApoSMS_User.Name = "txtApoSMS_User"
        Me.txtApoSMS_User.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Passwort"
        '
        'txtApoSMS_Pwd
        '
        Me.txtApoSMS_Pwd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtApoSMS_Pwd.Name = "txtApoSMS_Pwd"
        Me.txtApoSMS_Pwd.TabIndex = 1
        Me.txtApoSMS_Pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'tArbeitswoche
        '
        Me.tArbeitswoche.Controls.Add(Me.tlpArbeitswoche)
        Me.tArbeitswoche.Name = "tArbeitswoche"
        Me.tArbeitswoche.Padding = New System.Windows.Forms.Padding(6)
        Me.tArbeitswoche.Text = "Arbeitswoche"
        Me.tArbeitswoche.UseVisualStyleBackColor = True
        '
        'tlpArbeitswoche
        '
        Me.tlpArbeitswoche.ColumnCount = 2
        Me.tlpArbeitswoche.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.tlpArbeitswoche.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpArbeitswoche.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpArbeitswoche.Name = "tlpArbeitswoche"
        Me.tlpArbeitswoche.RowCount = 3
        Me.tlpArbeitswoche.Size = New System.Drawing.Size(560, 84)
        Me.tlpArbeitswoche.Controls.Add(Me.Label13, 0, 0)
        Me.tlpArbeitswoche.Controls.Add(Me.ckWorkweek, 1, 0)
        Me.tlpArbeitswoche.Controls.Add(Me.Label14, 0, 1)
        Me.tlpArbeitswoche.Controls.Add(Me.dtpWorkweekBeginn, 1, 1)
        Me.tlpArbeitswoche.Controls.Add(Me.Label15, 0, 2)
        Me.tlpArbeitswoche.Controls.Add(Me.nudWorkweekRythmus, 1, 2)
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Arbeitswoche aktiv"
        '
        'ckWorkweek
        '
        Me.ckWorkweek.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckWorkweek.Name = "ckWorkweek"
        Me.ckWorkweek.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label14.AutoSize = True
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Beginn"
        '
        'dtpWorkweekBeginn
        '
        Me.dtpWorkweekBeginn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpWorkweekBeginn.Name = "dtpWorkweekBeginn"
        Me.dtpWorkweekBeginn.TabIndex = 1
        Me.dtpWorkweekBeginn.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Rhythmus (Wochen)"
        '
        'nudWorkweekRythmus
        '
        Me.nudWorkweekRythmus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudWorkweekRythmus.Name = "nudWorkweekRythmus"
        Me.nudWorkweekRythmus.TabIndex = 2
        Me.nudWorkweekRythmus.Maximum = New Decimal(New Integer() {52, 0, 0, 0})
        '
        'tEchtzeit
        '
        Me.tEchtzeit.Controls.Add(Me.tlpEchtzeit)
        Me.tEchtzeit.Name = "tEchtzeit"
        Me.tEchtzeit.Padding = New System.Windows.Forms.Padding(6)
        Me.tEchtzeit.Text = "Echtzeiterfassung"
        Me.tEchtzeit.UseVisualStyleBackColor = True
        '
        'tlpEchtzeit
        '
        Me.tlpEchtzeit.ColumnCount = 2
        Me.tlpEchtzeit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.tlpEchtzeit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpEchtzeit.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpEchtzeit.Name = "tlpEchtzeit"
        Me.tlpEchtzeit.RowCount = 4
        Me.tlpEchtzeit.Size = New System.Drawing.Size(560, 112)
        Me.tlpEchtzeit.Controls.Add(Me.Label16, 0, 0)
        Me.tlpEchtzeit.Controls.Add(Me.nudPreCheckIn, 1, 0)
        Me.tlpEchtzeit.Controls.Add(Me.Label17, 0, 1)
        Me.tlpEchtzeit.Controls.Add(Me.nudPostCheckIn, 1, 1)
        Me.tlpEchtzeit.Controls.Add(Me.Label18, 0, 2)
        Me.tlpEchtzeit.Controls.Add(Me.nudPreCheckOut, 1, 2)
        Me.tlpEchtzeit.Controls.Add(Me.Label19, 0, 3)
        Me.tlpEchtzeit.Controls.Add(Me.nudPostCheckOut, 1, 3)
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Kommen früher (Minuten)"
        '
        'nudPreCheckIn
        '
        Me.nudPreCheckIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudPreCheckIn.Name = "nudPreCheckIn"
        Me.nudPreCheckIn.TabIndex = 0
        Me.nudPreCheckIn.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Kommen später (Minuten)"
        '
        'nudPostCheckIn
        '
        Me.nudPostCheckIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudPostCheckIn.Name = "nudPostCheckIn"
        Me.nudPostCheckIn.TabIndex = 1
        Me.nudPostCheckIn.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Gehen früher (Minuten)"
        '
        'nudPreCheckOut
        '
        Me.nudPreCheckOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudPreCheckOut.Name = "nudPreCheckOut"
        Me.nudPreCheckOut.TabIndex = 2
        Me.nudPreCheckOut.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label19.AutoSize = True
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Gehen später (Minuten)"
        '
        'nudPostCheckOut
        '
        Me.nudPostCheckOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudPostCheckOut.Name = "nudPostCheckOut"
        Me.nudPostCheckOut.TabIndex = 3
        Me.nudPostCheckOut.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        '
        'tOptionen
        '
        Me.tOptionen.Controls.Add(Me.pgOptionen)
        Me.tOptionen.Name = "tOptionen"
        Me.tOptionen.Text = "Optionen"
        Me.tOptionen.UseVisualStyleBackColor = True
        '
        'pgOptionen
        '
        Me.pgOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgOptionen.Name = "pgOptionen"
        '
        'frmFirma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 420)
        Me.Controls.Add(Me.tcBetriebsstamm)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ToolWindow
        Me.Image = My.Resources.ApoM_Icons.go_home
        Me.Name = "frmFirma"
        Me.Text = "Einstellungen des Betriebs"
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tcBetriebsstamm, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tcBetriebsstamm.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tcBetriebsstamm As System.Windows.Forms.TabControl
    Friend WithEvents tStammdaten As System.Windows.Forms.TabPage
    Friend WithEvents tlpStammdaten As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtShort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAdr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdr2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPLZ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTelefon As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudEditDaysUser As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudEditDaysAdmin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ckAliquotOnCreate As System.Windows.Forms.CheckBox
    Friend WithEvents tApoSMS As System.Windows.Forms.TabPage
    Friend WithEvents tlpApoSMS As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtApoSMS_User As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtApoSMS_Pwd As System.Windows.Forms.TextBox
    Friend WithEvents tArbeitswoche As System.Windows.Forms.TabPage
    Friend WithEvents tlpArbeitswoche As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ckWorkweek As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpWorkweekBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nudWorkweekRythmus As System.Windows.Forms.NumericUpDown
    Friend WithEvents tEchtzeit As System.Windows.Forms.TabPage
    Friend WithEvents tlpEchtzeit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents nudPreCheckIn As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents nudPostCheckIn As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents nudPreCheckOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents nudPostCheckOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents tOptionen As System.Windows.Forms.TabPage
    Friend WithEvents pgOptionen As System.Windows.Forms.PropertyGrid
End Class
