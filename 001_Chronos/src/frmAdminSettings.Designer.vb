<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAdminSettings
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
        Me.tlpSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudPort = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDB = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbSSLMode = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudCompanyID = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbDriver = New System.Windows.Forms.ComboBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.tlpSettings.SuspendLayout()
        CType(Me.nudPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCompanyID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpSettings
        '
        Me.tlpSettings.ColumnCount = 2
        Me.tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 220.0!))
        Me.tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettings.Controls.Add(Me.Label1, 0, 0)
        Me.tlpSettings.Controls.Add(Me.txtHost, 1, 0)
        Me.tlpSettings.Controls.Add(Me.Label2, 0, 1)
        Me.tlpSettings.Controls.Add(Me.nudPort, 1, 1)
        Me.tlpSettings.Controls.Add(Me.Label3, 0, 2)
        Me.tlpSettings.Controls.Add(Me.txtDB, 1, 2)
        Me.tlpSettings.Controls.Add(Me.Label4, 0, 3)
        Me.tlpSettings.Controls.Add(Me.txtUser, 1, 3)
        Me.tlpSettings.Controls.Add(Me.Label5, 0, 4)
        Me.tlpSettings.Controls.Add(Me.txtPwd, 1, 4)
        Me.tlpSettings.Controls.Add(Me.Label6, 0, 5)
        Me.tlpSettings.Controls.Add(Me.cbSSLMode, 1, 5)
        Me.tlpSettings.Controls.Add(Me.Label7, 0, 6)
        Me.tlpSettings.Controls.Add(Me.nudCompanyID, 1, 6)
        Me.tlpSettings.Controls.Add(Me.Label8, 0, 7)
        Me.tlpSettings.Controls.Add(Me.cbDriver, 1, 7)
        Me.tlpSettings.Location = New System.Drawing.Point(12, 40)
        Me.tlpSettings.Name = "tlpSettings"
        Me.tlpSettings.RowCount = 8
        Me.tlpSettings.Size = New System.Drawing.Size(480, 224)
        Me.tlpSettings.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Host"
        '
        'txtHost
        '
        Me.txtHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHost.Name = "txtHost"
        Me.txtHost.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Port"
        '
        'nudPort
        '
        Me.nudPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudPort.Name = "nudPort"
        Me.nudPort.TabIndex = 2
        Me.nudPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Datenbank"
        '
        'txtDB
        '
        Me.txtDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDB.Name = "txtDB"
        Me.txtDB.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Benutzer"
        '
        'txtUser
        '
        Me.txtUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUser.Name = "txtUser"
        Me.txtUser.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Passwort (leer = unverändert)"
        '
        'txtPwd
        '
        Me.txtPwd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.TabIndex = 5
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Verschlüsselung"
        '
        'cbSSLMode
        '
        Me.cbSSLMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbSSLMode.Name = "cbSSLMode"
        Me.cbSSLMode.TabIndex = 6
        Me.cbSSLMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Betriebs-Nr"
        '
        'nudCompanyID
        '
        Me.nudCompanyID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nudCompanyID.Name = "nudCompanyID"
        Me.nudCompanyID.TabIndex = 7
        Me.nudCompanyID.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Treiber"
        '
        'cbDriver
        '
        Me.cbDriver.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbDriver.Name = "cbDriver"
        Me.cbDriver.TabIndex = 8
        Me.cbDriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cmdSave
        '
        Me.cmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(378, 272)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(114, 36)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'frmAdminSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 320)
        Me.Controls.Add(Me.tlpSettings)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ToolWindow
        Me.Image = My.Resources.ApoM_Icons.network_server
        Me.Name = "frmAdminSettings"
        Me.Text = "Server Einstellungen"
        Me.tlpSettings.ResumeLayout(False)
        Me.tlpSettings.PerformLayout()
        CType(Me.nudPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCompanyID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpSettings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDB As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbSSLMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudCompanyID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDriver As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
End Class
