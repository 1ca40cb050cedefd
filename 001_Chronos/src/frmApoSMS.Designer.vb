<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApoSMS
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
        Me.lblHeadertext = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSMSBody = New System.Windows.Forms.Label()
        Me.txtPhonenumber = New System.Windows.Forms.TextBox()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.tsApoSMS = New System.Windows.Forms.ToolStrip()
        Me.tscmdSend = New System.Windows.Forms.ToolStripButton()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.tsApoSMS.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeadertext
        '
        Me.lblHeadertext.AutoSize = True
        Me.lblHeadertext.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadertext.Location = New System.Drawing.Point(10, 49)
        Me.lblHeadertext.Name = "lblHeadertext"
        Me.lblHeadertext.Size = New System.Drawing.Size(159, 29)
        Me.lblHeadertext.TabIndex = 75
        Me.lblHeadertext.Text = "SMS senden"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 14)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Telefonnummer"
        '
        'lblSMSBody
        '
        Me.lblSMSBody.AutoSize = True
        Me.lblSMSBody.Location = New System.Drawing.Point(12, 189)
        Me.lblSMSBody.Name = "lblSMSBody"
        Me.lblSMSBody.Size = New System.Drawing.Size(193, 14)
        Me.lblSMSBody.TabIndex = 80
        Me.lblSMSBody.Text = "SMS Text (0 von 150 Zeichen)"
        '
        'txtPhonenumber
        '
        Me.txtPhonenumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhonenumber.Location = New System.Drawing.Point(15, 147)
        Me.txtPhonenumber.MaxLength = 50
        Me.txtPhonenumber.Name = "txtPhonenumber"
        Me.txtPhonenumber.Size = New System.Drawing.Size(299, 22)
        Me.txtPhonenumber.TabIndex = 81
        '
        'txtBody
        '
        Me.txtBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBody.Location = New System.Drawing.Point(15, 206)
        Me.txtBody.MaxLength = 150
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(299, 189)
        Me.txtBody.TabIndex = 82
        '
        'tsApoSMS
        '
        Me.tsApoSMS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsApoSMS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsApoSMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdSend, Me.tscmdCancel})
        Me.tsApoSMS.Location = New System.Drawing.Point(0, 0)
        Me.tsApoSMS.Name = "tsApoSMS"
        Me.tsApoSMS.Size = New System.Drawing.Size(326, 39)
        Me.tsApoSMS.TabIndex = 83
        Me.tsApoSMS.Text = "ToolStrip1"
        '
        'tscmdSend
        '
        Me.tscmdSend.Image = My.Resources.ApoM_Icons.mail_forward
        Me.tscmdSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSend.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSend.Name = "tscmdSend"
        Me.tscmdSend.Size = New System.Drawing.Size(91, 36)
        Me.tscmdSend.Text = "&Senden"
        Me.tscmdSend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.tscmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Size = New System.Drawing.Size(110, 36)
        Me.tscmdCancel.Text = "&Abbrechen"
        Me.tscmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderColor.BackColor = System.Drawing.Color.White
        Me.lblHeaderColor.Location = New System.Drawing.Point(-5, -1)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(338, 118)
        Me.lblHeaderColor.TabIndex = 76
        '
        'frmApoSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 407)
        Me.Controls.Add(Me.tsApoSMS)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.txtPhonenumber)
        Me.Controls.Add(Me.lblSMSBody)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblHeadertext)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimizeBox = False
        Me.Name = "frmApoSMS"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ApoSMS"
        Me.tsApoSMS.ResumeLayout(False)
        Me.tsApoSMS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblHeadertext As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSMSBody As System.Windows.Forms.Label
    Friend WithEvents txtPhonenumber As System.Windows.Forms.TextBox
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents tsApoSMS As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblHeaderColor As System.Windows.Forms.Label
End Class
