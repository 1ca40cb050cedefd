<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswortAendern
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPasswortAendern))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOldPWD = New System.Windows.Forms.TextBox()
        Me.txtNewPWD = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNewPWD2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHeadertext = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Altes Passwort"
        '
        'txtOldPWD
        '
        Me.txtOldPWD.Location = New System.Drawing.Point(124, 127)
        Me.txtOldPWD.MaxLength = 250
        Me.txtOldPWD.Name = "txtOldPWD"
        Me.txtOldPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPWD.Size = New System.Drawing.Size(129, 22)
        Me.txtOldPWD.TabIndex = 1
        '
        'txtNewPWD
        '
        Me.txtNewPWD.Location = New System.Drawing.Point(124, 155)
        Me.txtNewPWD.MaxLength = 250
        Me.txtNewPWD.Name = "txtNewPWD"
        Me.txtNewPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPWD.Size = New System.Drawing.Size(129, 22)
        Me.txtNewPWD.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Neues Passwort"
        '
        'txtNewPWD2
        '
        Me.txtNewPWD2.Location = New System.Drawing.Point(124, 184)
        Me.txtNewPWD2.MaxLength = 250
        Me.txtNewPWD2.Name = "txtNewPWD2"
        Me.txtNewPWD2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPWD2.Size = New System.Drawing.Size(129, 22)
        Me.txtNewPWD2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 187)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "...wiederholen"
        '
        'lblHeadertext
        '
        Me.lblHeadertext.AutoSize = True
        Me.lblHeadertext.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadertext.Location = New System.Drawing.Point(14, 48)
        Me.lblHeadertext.Name = "lblHeadertext"
        Me.lblHeadertext.Size = New System.Drawing.Size(211, 29)
        Me.lblHeadertext.TabIndex = 6
        Me.lblHeadertext.Text = "Passwort ändern"
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(139, 223)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(114, 44)
        Me.cmdCancel.TabIndex = 65
        Me.cmdCancel.Text = "&A&bbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpeichern.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpeichern.Location = New System.Drawing.Point(11, 223)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(114, 44)
        Me.cmdSpeichern.TabIndex = 64
        Me.cmdSpeichern.Text = "&Speichern"
        Me.cmdSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.BackColor = System.Drawing.Color.White
        Me.lblHeaderColor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(265, 118)
        Me.lblHeaderColor.TabIndex = 66
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(96, 100)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(256, 256)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 67
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(93, 279)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(299, 84)
        Me.Label4.TabIndex = 68
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(266, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(177, 231)
        Me.Label5.TabIndex = 69
        '
        'frmPasswortAendern
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(265, 281)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblHeadertext)
        Me.Controls.Add(Me.txtNewPWD2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNewPWD)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtOldPWD)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSpeichern)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(281, 316)
        Me.Name = "frmPasswortAendern"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Passwort ändern"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOldPWD As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPWD As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNewPWD2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblHeadertext As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSpeichern As System.Windows.Forms.Button
    Friend WithEvents lblHeaderColor As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
