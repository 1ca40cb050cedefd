<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMitarbeiterEdit
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tscmdArchivieren = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpPerson = New System.Windows.Forms.TabPage()
        Me.tpAnstellung = New System.Windows.Forms.TabPage()
        Me.tpLogin = New System.Windows.Forms.TabPage()
        Me.lblAnrede = New System.Windows.Forms.Label()
        Me.cbAnrede = New System.Windows.Forms.ComboBox()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.cbTitel = New System.Windows.Forms.ComboBox()
        Me.lblVorname = New System.Windows.Forms.Label()
        Me.txtVorname = New System.Windows.Forms.TextBox()
        Me.lblNachname = New System.Windows.Forms.Label()
        Me.txtNachname = New System.Windows.Forms.TextBox()
        Me.lblKuerzel = New System.Windows.Forms.Label()
        Me.txtKuerzel = New System.Windows.Forms.TextBox()
        Me.lblExterneMAID = New System.Windows.Forms.Label()
        Me.txtExterneMAID = New System.Windows.Forms.TextBox()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.txtAdresse1 = New System.Windows.Forms.TextBox()
        Me.txtAdresse2 = New System.Windows.Forms.TextBox()
        Me.lblPLZ = New System.Windows.Forms.Label()
        Me.txtPLZ = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblMobil = New System.Windows.Forms.Label()
        Me.txtMobil = New System.Windows.Forms.TextBox()
        Me.lblGeburtsdatum = New System.Windows.Forms.Label()
        Me.dtpGeburtsdatum = New System.Windows.Forms.DateTimePicker()
        Me.lblVersNr = New System.Windows.Forms.Label()
        Me.txtVersNr = New System.Windows.Forms.TextBox()
        Me.txtOrt = New System.Windows.Forms.TextBox()
        Me.picBild = New System.Windows.Forms.PictureBox()
        Me.cmdBildLaden = New System.Windows.Forms.Button()
        Me.cmdBildLoeschen = New System.Windows.Forms.Button()
        Me.lblFunktion = New System.Windows.Forms.Label()
        Me.cbFunktion = New System.Windows.Forms.ComboBox()
        Me.lblAbteilung = New System.Windows.Forms.Label()
        Me.cbAbteilung = New System.Windows.Forms.ComboBox()
        Me.lblTaetigkeit = New System.Windows.Forms.Label()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.lblEintritt = New System.Windows.Forms.Label()
        Me.dtpEintritt = New System.Windows.Forms.DateTimePicker()
        Me.lblAustritt = New System.Windows.Forms.Label()
        Me.dtpAustritt = New System.Windows.Forms.DateTimePicker()
        Me.lblFarbe = New System.Windows.Forms.Label()
        Me.cmdFarbe = New System.Windows.Forms.Button()
        Me.lblLohnverrMAID = New System.Windows.Forms.Label()
        Me.txtLohnverrMAID = New System.Windows.Forms.TextBox()
        Me.ckGleitzeit = New System.Windows.Forms.CheckBox()
        Me.ckAutoBook = New System.Windows.Forms.CheckBox()
        Me.ckURLAutoCalc = New System.Windows.Forms.CheckBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblBenutzername = New System.Windows.Forms.Label()
        Me.txtBenutzername = New System.Windows.Forms.TextBox()
        Me.lblPasswort = New System.Windows.Forms.Label()
        Me.txtPasswort = New System.Windows.Forms.TextBox()
        Me.ckGesperrt = New System.Windows.Forms.CheckBox()
        Me.lblFingerprints = New System.Windows.Forms.Label()
        Me.lbFingerprints = New System.Windows.Forms.ListBox()
        Me.cmdFingerprintDel = New System.Windows.Forms.Button()
        Me.tsHeader.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.tpPerson.SuspendLayout()
        Me.tpAnstellung.SuspendLayout()
        Me.tpLogin.SuspendLayout()
        CType(Me.picBild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdSpeichern, Me.tscmdArchivieren, Me.tslblFirmaID})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdSpeichern
        '
        Me.tscmdSpeichern.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSpeichern.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSpeichern.Name = "tscmdSpeichern"
        Me.tscmdSpeichern.Text = "&Speichern"
        '
        'tscmdArchivieren
        '
        Me.tscmdArchivieren.Image = My.Resources.ApoM_Icons.pack_into
        Me.tscmdArchivieren.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdArchivieren.Name = "tscmdArchivieren"
        Me.tscmdArchivieren.Text = "&Archivieren"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tpPerson)
        Me.tcMain.Controls.Add(Me.tpAnstellung)
        Me.tcMain.Controls.Add(Me.tpLogin)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.TabIndex = 0
        '
        'tpPerson
        '
        Me.tpPerson.Controls.Add(Me.lblAnrede)
        Me.tpPerson.Controls.Add(Me.cbAnrede)
        Me.tpPerson.Controls.Add(Me.lblTitel)
        Me.tpPerson.Controls.Add(Me.cbTitel)
        Me.tpPerson.Controls.Add(Me.lblVorname)
        Me.tpPerson.Controls.Add(Me.txtVorname)
        Me.tpPerson.Controls.Add(Me.lblNachname)
        Me.tpPerson.Controls.Add(Me.txtNachname)
        Me.tpPerson.Controls.Add(Me.lblKuerzel)
        Me.tpPerson.Controls.Add(Me.txtKuerzel)
        Me.tpPerson.Controls.Add(Me.lblExterneMAID)
        Me.tpPerson.Controls.Add(Me.txtExterneMAID)
        Me.tpPerson.Controls.Add(Me.lblAdresse)
        Me.tpPerson.Controls.Add(Me.txtAdresse1)
        Me.tpPerson.Controls.Add(Me.txtAdresse2)
        Me.tpPerson.Controls.Add(Me.lblPLZ)
        Me.tpPerson.Controls.Add(Me.txtPLZ)
        Me.tpPerson.Controls.Add(Me.lblEmail)
        Me.tpPerson.Controls.Add(Me.txtEmail)
        Me.tpPerson.Controls.Add(Me.lblMobil)
        Me.tpPerson.Controls.Add(Me.txtMobil)
        Me.tpPerson.Controls.Add(Me.lblGeburtsdatum)
        Me.tpPerson.Controls.Add(Me.dtpGeburtsdatum)
        Me.tpPerson.Controls.Add(Me.lblVersNr)
        Me.tpPerson.Controls.Add(Me.txtVersNr)
        Me.tpPerson.Controls.Add(Me.txtOrt)
        Me.tpPerson.Controls.Add(Me.picBild)
        Me.tpPerson.Controls.Add(Me.cmdBildLaden)
        Me.tpPerson.Controls.Add(Me.cmdBildLoeschen)
        Me.tpPerson.Name = "tpPerson"
        Me.tpPerson.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPerson.Text = "Person"
        Me.tpPerson.UseVisualStyleBackColor = True
        '
        'tpAnstellung
        '
        Me.tpAnstellung.Controls.Add(Me.lblFunktion)
        Me.tpAnstellung.Controls.Add(Me.cbFunktion)
        Me.tpAnstellung.Controls.Add(Me.lblAbteilung)
        Me.tpAnstellung.Controls.Add(Me.cbAbteilung)
        Me.tpAnstellung.Controls.Add(Me.lblTaetigkeit)
        Me.tpAnstellung.Controls.Add(Me.cbTaetigkeit)
        Me.tpAnstellung.Controls.Add(Me.lblEintritt)
        Me.tpAnstellung.Controls.Add(Me.dtpEintritt)
        Me.tpAnstellung.Controls.Add(Me.lblAustritt)
        Me.tpAnstellung.Controls.Add(Me.dtpAustritt)
        Me.tpAnstellung.Controls.Add(Me.lblFarbe)
        Me.tpAnstellung.Controls.Add(Me.cmdFarbe)
        Me.tpAnstellung.Controls.Add(Me.lblLohnverrMAID)
        Me.tpAnstellung.Controls.Add(Me.txtLohnverrMAID)
        Me.tpAnstellung.Controls.Add(Me.ckGleitzeit)
        Me.tpAnstellung.Controls.Add(Me.ckAutoBook)
        Me.tpAnstellung.Controls.Add(Me.ckURLAutoCalc)
        Me.tpAnstellung.Controls.Add(Me.lblNotes)
        Me.tpAnstellung.Controls.Add(Me.txtNotes)
        Me.tpAnstellung.Name = "tpAnstellung"
        Me.tpAnstellung.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAnstellung.Text = "Anstellung"
        Me.tpAnstellung.UseVisualStyleBackColor = True
        '
        'tpLogin
        '
        Me.tpLogin.Controls.Add(Me.lblBenutzername)
        Me.tpLogin.Controls.Add(Me.txtBenutzername)
        Me.tpLogin.Controls.Add(Me.lblPasswort)
        Me.tpLogin.Controls.Add(Me.txtPasswort)
        Me.tpLogin.Controls.Add(Me.ckGesperrt)
        Me.tpLogin.Controls.Add(Me.lblFingerprints)
        Me.tpLogin.Controls.Add(Me.lbFingerprints)
        Me.tpLogin.Controls.Add(Me.cmdFingerprintDel)
        Me.tpLogin.Name = "tpLogin"
        Me.tpLogin.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLogin.Text = "Anmeldung"
        Me.tpLogin.UseVisualStyleBackColor = True
        '
        'lblAnrede
        '
        Me.lblAnrede.AutoSize = True
        Me.lblAnrede.Location = New System.Drawing.Point(12, 18)
        Me.lblAnrede.Name = "lblAnrede"
        Me.lblAnrede.Text = "Anrede"
        '
        'cbAnrede
        '
        Me.cbAnrede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAnrede.Location = New System.Drawing.Point(140, 15)
        Me.cbAnrede.Name = "cbAnrede"
        Me.cbAnrede.Size = New System.Drawing.Size(100, 22)
        Me.cbAnrede.TabIndex = 1
        '
        'lblTitel
        '
        Me.lblTitel.AutoSize = True
        Me.lblTitel.Location = New System.Drawing.Point(12, 46)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Text = "Titel"
        '
        'cbTitel
        '
        Me.cbTitel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTitel.Location = New System.Drawing.Point(140, 43)
        Me.cbTitel.Name = "cbTitel"
        Me.cbTitel.Size = New System.Drawing.Size(100, 22)
        Me.cbTitel.TabIndex = 2
        '
        'lblVorname
        '
        Me.lblVorname.AutoSize = True
        Me.lblVorname.Location = New System.Drawing.Point(12, 74)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Text = "Vorname"
        '
        'txtVorname
        '
        Me.txtVorname.Location = New System.Drawing.Point(140, 71)
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(220, 22)
        Me.txtVorname.TabIndex = 3
        '
        'lblNachname
        '
        Me.lblNachname.AutoSize = True
        Me.lblNachname.Location = New System.Drawing.Point(12, 102)
        Me.lblNachname.Name = "lblNachname"
        Me.lblNachname.Text = "Nachname"
        '
        'txtNachname
        '
        Me.txtNachname.Location = New System.Drawing.Point(140, 99)
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.Size = New System.Drawing.Size(220, 22)
        Me.txtNachname.TabIndex = 4
        '
        'lblKuerzel
        '
        Me.lblKuerzel.AutoSize = True
        Me.lblKuerzel.Location = New System.Drawing.Point(12, 130)
        Me.lblKuerzel.Name = "lblKuerzel"
        Me.lblKuerzel.Text = "Kürzel"
        '
        'txtKuerzel
        '
        Me.txtKuerzel.Location = New System.Drawing.Point(140, 127)
        Me.txtKuerzel.Name = "txtKuerzel"
        Me.txtKuerzel.Size = New System.Drawing.Size(80, 22)
        Me.txtKuerzel.TabIndex = 5
        '
        'lblExterneMAID
        '
        Me.lblExterneMAID.AutoSize = True
        Me.lblExterneMAID.Location = New System.Drawing.Point(12, 158)
        Me.lblExterneMAID.Name = "lblExterneMAID"
        Me.lblExterneMAID.Text = "Personalnummer"
        '
        'txtExterneMAID
        '
        Me.txtExterneMAID.Location = New System.Drawing.Point(140, 155)
        Me.txtExterneMAID.Name = "txtExterneMAID"
        Me.txtExterneMAID.Size = New System.Drawing.Size(120, 22)
        Me.txtExterneMAID.TabIndex = 6
        '
        'lblAdresse
        '
        Me.lblAdresse.AutoSize = True
        Me.lblAdresse.Location = New System.Drawing.Point(12, 186)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Text = "Adresse"
        '
        'txtAdresse1
        '
        Me.txtAdresse1.Location = New System.Drawing.Point(140, 183)
        Me.txtAdresse1.Name = "txtAdresse1"
        Me.txtAdresse1.Size = New System.Drawing.Size(220, 22)
        Me.txtAdresse1.TabIndex = 7
        '
        'txtAdresse2
        '
        Me.txtAdresse2.Location = New System.Drawing.Point(140, 211)
        Me.txtAdresse2.Name = "txtAdresse2"
        Me.txtAdresse2.Size = New System.Drawing.Size(220, 22)
        Me.txtAdresse2.TabIndex = 8
        '
        'lblPLZ
        '
        Me.lblPLZ.AutoSize = True
        Me.lblPLZ.Location = New System.Drawing.Point(12, 242)
        Me.lblPLZ.Name = "lblPLZ"
        Me.lblPLZ.Text = "PLZ / Ort"
        '
        'txtPLZ
        '
        Me.txtPLZ.Location = New System.Drawing.Point(140, 239)
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(60, 22)
        Me.txtPLZ.TabIndex = 9
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(12, 270)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Text = "E-Mail"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(140, 267)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(220, 22)
        Me.txtEmail.TabIndex = 10
        '
        'lblMobil
        '
        Me.lblMobil.AutoSize = True
        Me.lblMobil.Location = New System.Drawing.Point(12, 298)
        Me.lblMobil.Name = "lblMobil"
        Me.lblMobil.Text = "Mobil"
        '
        'txtMobil
        '
        Me.txtMobil.Location = New System.Drawing.Point(140, 295)
        Me.txtMobil.Name = "txtMobil"
        Me.txtMobil.Size = New System.Drawing.Size(220, 22)
        Me.txtMobil.TabIndex = 11
        '
        'lblGeburtsdatum
        '
        Me.lblGeburtsdatum.AutoSize = True
        Me.lblGeburtsdatum.Location = New System.Drawing.Point(12, 326)
        Me.lblGeburtsdatum.Name = "lblGeburtsdatum"
        Me.lblGeburtsdatum.Text = "Geburtsdatum"
        '
        'dtpGeburtsdatum
        '
        Me.dtpGeburtsdatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpGeburtsdatum.ShowCheckBox = True
        Me.dtpGeburtsdatum.Location = New System.Drawing.Point(140, 323)
        Me.dtpGeburtsdatum.Name = "dtpGeburtsdatum"
        Me.dtpGeburtsdatum.Size = New System.Drawing.Size(130, 22)
        Me.dtpGeburtsdatum.TabIndex = 12
        '
        'lblVersNr
        '
        Me.lblVersNr.AutoSize = True
        Me.lblVersNr.Location = New System.Drawing.Point(12, 354)
        Me.lblVersNr.Name = "lblVersNr"
        Me.lblVersNr.Text = "SV-Nummer"
        '
        'txtVersNr
        '
        Me.txtVersNr.Location = New System.Drawing.Point(140, 351)
        Me.txtVersNr.Name = "txtVersNr"
        Me.txtVersNr.Size = New System.Drawing.Size(120, 22)
        Me.txtVersNr.TabIndex = 13
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(205, 239)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(155, 22)
        Me.txtOrt.TabIndex = 14
        '
        'picBild
        '
        Me.picBild.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBild.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBild.Location = New System.Drawing.Point(390, 15)
        Me.picBild.Name = "picBild"
        Me.picBild.Size = New System.Drawing.Size(140, 160)
        Me.picBild.TabIndex = 15
        '
        'cmdBildLaden
        '
        Me.cmdBildLaden.Location = New System.Drawing.Point(390, 180)
        Me.cmdBildLaden.Name = "cmdBildLaden"
        Me.cmdBildLaden.Size = New System.Drawing.Size(140, 28)
        Me.cmdBildLaden.TabIndex = 16
        Me.cmdBildLaden.Text = "Bild laden..."
        Me.cmdBildLaden.UseVisualStyleBackColor = True
        '
        'cmdBildLoeschen
        '
        Me.cmdBildLoeschen.Location = New System.Drawing.Point(390, 212)
        Me.cmdBildLoeschen.Name = "cmdBildLoeschen"
        Me.cmdBildLoeschen.Size = New System.Drawing.Size(140, 28)
        Me.cmdBildLoeschen.TabIndex = 17
        Me.cmdBildLoeschen.Text = "Bild entfernen"
        Me.cmdBildLoeschen.UseVisualStyleBackColor = True
        '
        'lblFunktion
        '
        Me.lblFunktion.AutoSize = True
        Me.lblFunktion.Location = New System.Drawing.Point(12, 18)
        Me.lblFunktion.Name = "lblFunktion"
        Me.lblFunktion.Text = "Funktion"
        '
        'cbFunktion
        '
        Me.cbFunktion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFunktion.Location = New System.Drawing.Point(140, 15)
        Me.cbFunktion.Name = "cbFunktion"
        Me.cbFunktion.Size = New System.Drawing.Size(220, 22)
        Me.cbFunktion.TabIndex = 18
        '
        'lblAbteilung
        '
        Me.lblAbteilung.AutoSize = True
        Me.lblAbteilung.Location = New System.Drawing.Point(12, 46)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Text = "Abteilung"
        '
        'cbAbteilung
        '
        Me.cbAbteilung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAbteilung.Location = New System.Drawing.Point(140, 43)
        Me.cbAbteilung.Name = "cbAbteilung"
        Me.cbAbteilung.Size = New System.Drawing.Size(220, 22)
        Me.cbAbteilung.TabIndex = 19
        '
        'lblTaetigkeit
        '
        Me.lblTaetigkeit.AutoSize = True
        Me.lblTaetigkeit.Location = New System.Drawing.Point(12, 74)
        Me.lblTaetigkeit.Name = "lblTaetigkeit"
        Me.lblTaetigkeit.Text = "Std. Tätigkeit"
        '
        'cbTaetigkeit
        '
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.Location = New System.Drawing.Point(140, 71)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(220, 22)
        Me.cbTaetigkeit.TabIndex = 20
        '
        'lblEintritt
        '
        Me.lblEintritt.AutoSize = True
        Me.lblEintritt.Location = New System.Drawing.Point(12, 102)
        Me.lblEintritt.Name = "lblEintritt"
        Me.lblEintritt.Text = "Eintritt"
        '
        'dtpEintritt
        '
        Me.dtpEintritt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEintritt.ShowCheckBox = True
        Me.dtpEintritt.Location = New System.Drawing.Point(140, 99)
        Me.dtpEintritt.Name = "dtpEintritt"
        Me.dtpEintritt.Size = New System.Drawing.Size(130, 22)
        Me.dtpEintritt.TabIndex = 21
        '
        'lblAustritt
        '
        Me.lblAustritt.AutoSize = True
        Me.lblAustritt.Location = New System.Drawing.Point(12, 130)
        Me.lblAustritt.Name = "lblAustritt"
        Me.lblAustritt.Text = "Austritt"
        '
        'dtpAustritt
        '
        Me.dtpAustritt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpAustritt.ShowCheckBox = True
        Me.dtpAustritt.Location = New System.Drawing.Point(140, 127)
        Me.dtpAustritt.Name = "dtpAustritt"
        Me.dtpAustritt.Size = New System.Drawing.Size(130, 22)
        Me.dtpAustritt.TabIndex = 22
        '
        'lblFarbe
        '
        Me.lblFarbe.AutoSize = True
        Me.lblFarbe.Location = New System.Drawing.Point(12, 158)
        Me.lblFarbe.Name = "lblFarbe"
        Me.lblFarbe.Text = "Farbe"
        '
        'cmdFarbe
        '
        Me.cmdFarbe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFarbe.Location = New System.Drawing.Point(140, 155)
        Me.cmdFarbe.Name = "cmdFarbe"
        Me.cmdFarbe.Size = New System.Drawing.Size(60, 22)
        Me.cmdFarbe.TabIndex = 23
        '
        'lblLohnverrMAID
        '
        Me.lblLohnverrMAID.AutoSize = True
        Me.lblLohnverrMAID.Location = New System.Drawing.Point(12, 186)
        Me.lblLohnverrMAID.Name = "lblLohnverrMAID"
        Me.lblLohnverrMAID.Text = "Lohnverr.-Nr."
        '
        'txtLohnverrMAID
        '
        Me.txtLohnverrMAID.Location = New System.Drawing.Point(140, 183)
        Me.txtLohnverrMAID.Name = "txtLohnverrMAID"
        Me.txtLohnverrMAID.Size = New System.Drawing.Size(120, 22)
        Me.txtLohnverrMAID.TabIndex = 24
        '
        'ckGleitzeit
        '
        Me.ckGleitzeit.AutoSize = True
        Me.ckGleitzeit.Location = New System.Drawing.Point(140, 211)
        Me.ckGleitzeit.Name = "ckGleitzeit"
        Me.ckGleitzeit.TabIndex = 25
        Me.ckGleitzeit.Text = "Gleitzeit"
        '
        'ckAutoBook
        '
        Me.ckAutoBook.AutoSize = True
        Me.ckAutoBook.Location = New System.Drawing.Point(140, 236)
        Me.ckAutoBook.Name = "ckAutoBook"
        Me.ckAutoBook.TabIndex = 26
        Me.ckAutoBook.Text = "Automatisch buchen"
        '
        'ckURLAutoCalc
        '
        Me.ckURLAutoCalc.AutoSize = True
        Me.ckURLAutoCalc.Location = New System.Drawing.Point(140, 261)
        Me.ckURLAutoCalc.Name = "ckURLAutoCalc"
        Me.ckURLAutoCalc.TabIndex = 27
        Me.ckURLAutoCalc.Text = "Urlaubsanspruch automatisch berechnen"
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(12, 289)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Text = "Notizen"
        '
        'txtNotes
        '
        Me.txtNotes.Multiline = True
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Location = New System.Drawing.Point(140, 286)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(380, 80)
        Me.txtNotes.TabIndex = 28
        '
        'lblBenutzername
        '
        Me.lblBenutzername.AutoSize = True
        Me.lblBenutzername.Location = New System.Drawing.Point(12, 18)
        Me.lblBenutzername.Name = "lblBenutzername"
        Me.lblBenutzername.Text = "Benutzername"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.Location = New System.Drawing.Point(140, 15)
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.Size = New System.Drawing.Size(220, 22)
        Me.txtBenutzername.TabIndex = 29
        '
        'lblPasswort
        '
        Me.lblPasswort.AutoSize = True
        Me.lblPasswort.Location = New System.Drawing.Point(12, 46)
        Me.lblPasswort.Name = "lblPasswort"
        Me.lblPasswort.Text = "Passwort"
        '
        'txtPasswort
        '
        Me.txtPasswort.UseSystemPasswordChar = True
        Me.txtPasswort.Location = New System.Drawing.Point(140, 43)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.Size = New System.Drawing.Size(220, 22)
        Me.txtPasswort.TabIndex = 30
        '
        'ckGesperrt
        '
        Me.ckGesperrt.AutoSize = True
        Me.ckGesperrt.Location = New System.Drawing.Point(140, 71)
        Me.ckGesperrt.Name = "ckGesperrt"
        Me.ckGesperrt.TabIndex = 31
        Me.ckGesperrt.Text = "Anmeldung gesperrt"
        '
        'lblFingerprints
        '
        Me.lblFingerprints.AutoSize = True
        Me.lblFingerprints.Location = New System.Drawing.Point(12, 99)
        Me.lblFingerprints.Name = "lblFingerprints"
        Me.lblFingerprints.Text = "Fingerabdrücke"
        '
        'lbFingerprints
        '
        Me.lbFingerprints.Location = New System.Drawing.Point(140, 96)
        Me.lbFingerprints.Name = "lbFingerprints"
        Me.lbFingerprints.Size = New System.Drawing.Size(220, 100)
        Me.lbFingerprints.TabIndex = 32
        '
        'cmdFingerprintDel
        '
        Me.cmdFingerprintDel.Location = New System.Drawing.Point(140, 202)
        Me.cmdFingerprintDel.Name = "cmdFingerprintDel"
        Me.cmdFingerprintDel.Size = New System.Drawing.Size(100, 28)
        Me.cmdFingerprintDel.TabIndex = 33
        Me.cmdFingerprintDel.Text = "Entfernen"
        Me.cmdFingerprintDel.UseVisualStyleBackColor = True
        '
        'frmMitarbeiterEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 500)
        Me.Controls.Add(Me.tcMain)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.RibbonWithIcon
        Me.Image = My.Resources.ApoM_Icons.system_user
        Me.Name = "frmMitarbeiterEdit"
        Me.Text = "Mitarbeiter"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tcMain, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tcMain.ResumeLayout(False)
        Me.tpPerson.ResumeLayout(False)
        Me.tpPerson.PerformLayout()
        Me.tpAnstellung.ResumeLayout(False)
        Me.tpAnstellung.PerformLayout()
        Me.tpLogin.ResumeLayout(False)
        Me.tpLogin.PerformLayout()
        CType(Me.picBild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdArchivieren As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents tpPerson As System.Windows.Forms.TabPage
    Friend WithEvents tpAnstellung As System.Windows.Forms.TabPage
    Friend WithEvents tpLogin As System.Windows.Forms.TabPage
    Friend WithEvents lblAnrede As System.Windows.Forms.Label
    Friend WithEvents cbAnrede As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents cbTitel As System.Windows.Forms.ComboBox
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents txtVorname As System.Windows.Forms.TextBox
    Friend WithEvents lblNachname As System.Windows.Forms.Label
    Friend WithEvents txtNachname As System.Windows.Forms.TextBox
    Friend WithEvents lblKuerzel As System.Windows.Forms.Label
    Friend WithEvents txtKuerzel As System.Windows.Forms.TextBox
    Friend WithEvents lblExterneMAID As System.Windows.Forms.Label
    Friend WithEvents txtExterneMAID As System.Windows.Forms.TextBox
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    Friend WithEvents txtAdresse1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAdresse2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLZ As System.Windows.Forms.Label
    Friend WithEvents txtPLZ As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblMobil As System.Windows.Forms.Label
    Friend WithEvents txtMobil As System.Windows.Forms.TextBox
    Friend WithEvents lblGeburtsdatum As System.Windows.Forms.Label
    Friend WithEvents dtpGeburtsdatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblVersNr As System.Windows.Forms.Label
    Friend WithEvents txtVersNr As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents picBild As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBildLaden As System.Windows.Forms.Button
    Friend WithEvents cmdBildLoeschen As System.Windows.Forms.Button
    Friend WithEvents lblFunktion As System.Windows.Forms.Label
    Friend WithEvents cbFunktion As System.Windows.Forms.ComboBox
    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents cbAbteilung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTaetigkeit As System.Windows.Forms.Label
    Friend WithEvents cbTaetigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents lblEintritt As System.Windows.Forms.Label
    Friend WithEvents dtpEintritt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAustritt As System.Windows.Forms.Label
    Friend WithEvents dtpAustritt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFarbe As System.Windows.Forms.Label
    Friend WithEvents cmdFarbe As System.Windows.Forms.Button
    Friend WithEvents lblLohnverrMAID As System.Windows.Forms.Label
    Friend WithEvents txtLohnverrMAID As System.Windows.Forms.TextBox
    Friend WithEvents ckGleitzeit As System.Windows.Forms.CheckBox
    Friend WithEvents ckAutoBook As System.Windows.Forms.CheckBox
    Friend WithEvents ckURLAutoCalc As System.Windows.Forms.CheckBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblBenutzername As System.Windows.Forms.Label
    Friend WithEvents txtBenutzername As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents txtPasswort As System.Windows.Forms.TextBox
    Friend WithEvents ckGesperrt As System.Windows.Forms.CheckBox
    Friend WithEvents lblFingerprints As System.Windows.Forms.Label
    Friend WithEvents lbFingerprints As System.Windows.Forms.ListBox
    Friend WithEvents cmdFingerprintDel As System.Windows.Forms.Button
End Class
