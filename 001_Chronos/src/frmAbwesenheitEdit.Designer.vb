<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAbwesenheitEdit
    Inherits ATFormEx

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
        Me.components = New System.ComponentModel.Container()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblGrund = New System.Windows.Forms.Label()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker()
        Me.lblTage = New System.Windows.Forms.Label()
        Me.lblUrlaub = New System.Windows.Forms.Label()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.txtKommentar = New System.Windows.Forms.TextBox()
        Me.lblSichtbarkeit = New System.Windows.Forms.Label()
        Me.cbKomSichtbarkeit = New System.Windows.Forms.ComboBox()
        Me.ckAutoConfirm = New System.Windows.Forms.CheckBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tipInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblGrund)
        Me.pnlMain.Controls.Add(Me.cbGrund)
        Me.pnlMain.Controls.Add(Me.lblBeginn)
        Me.pnlMain.Controls.Add(Me.dtpBeginn)
        Me.pnlMain.Controls.Add(Me.lblEnde)
        Me.pnlMain.Controls.Add(Me.dtpEnde)
        Me.pnlMain.Controls.Add(Me.lblTage)
        Me.pnlMain.Controls.Add(Me.lblUrlaub)
        Me.pnlMain.Controls.Add(Me.lblKommentar)
        Me.pnlMain.Controls.Add(Me.txtKommentar)
        Me.pnlMain.Controls.Add(Me.lblSichtbarkeit)
        Me.pnlMain.Controls.Add(Me.cbKomSichtbarkeit)
        Me.pnlMain.Controls.Add(Me.ckAutoConfirm)
        Me.pnlMain.Controls.Add(Me.lblStatus)
        Me.pnlMain.Controls.Add(Me.cmdSpeichern)
        Me.pnlMain.Controls.Add(Me.cmdCancel)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.TabIndex = 0
        '
        'lblGrund
        '
        Me.lblGrund.AutoSize = True
        Me.lblGrund.Location = New System.Drawing.Point(12, 15)
        Me.lblGrund.Name = "lblGrund"
        Me.lblGrund.Text = "Grund"
        '
        'cbGrund
        '
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.Location = New System.Drawing.Point(130, 12)
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(270, 22)
        Me.cbGrund.TabIndex = 0
        '
        'lblBeginn
        '
        Me.lblBeginn.AutoSize = True
        Me.lblBeginn.Location = New System.Drawing.Point(12, 45)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Text = "Beginn"
        '
        'dtpBeginn
        '
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBeginn.Location = New System.Drawing.Point(130, 42)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.Size = New System.Drawing.Size(130, 22)
        Me.dtpBeginn.TabIndex = 1
        '
        'lblEnde
        '
        Me.lblEnde.AutoSize = True
        Me.lblEnde.Location = New System.Drawing.Point(12, 75)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Text = "Ende"
        '
        'dtpEnde
        '
        Me.dtpEnde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnde.Location = New System.Drawing.Point(130, 72)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.Size = New System.Drawing.Size(130, 22)
        Me.dtpEnde.TabIndex = 2
        '
        'lblTage
        '
        Me.lblTage.AutoSize = True
        Me.lblTage.Location = New System.Drawing.Point(127, 100)
        Me.lblTage.Name = "lblTage"
        '
        'lblUrlaub
        '
        Me.lblUrlaub.AutoSize = True
        Me.lblUrlaub.Location = New System.Drawing.Point(127, 120)
        Me.lblUrlaub.Name = "lblUrlaub"
        '
        'lblKommentar
        '
        Me.lblKommentar.AutoSize = True
        Me.lblKommentar.Location = New System.Drawing.Point(12, 163)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Text = "Kommentar"
        '
        'txtKommentar
        '
        Me.txtKommentar.Location = New System.Drawing.Point(130, 160)
        Me.txtKommentar.MaxLength = 255
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(270, 22)
        Me.txtKommentar.TabIndex = 3
        '
        'lblSichtbarkeit
        '
        Me.lblSichtbarkeit.AutoSize = True
        Me.lblSichtbarkeit.Location = New System.Drawing.Point(12, 193)
        Me.lblSichtbarkeit.Name = "lblSichtbarkeit"
        Me.lblSichtbarkeit.Text = "Sichtbarkeit"
        '
        'cbKomSichtbarkeit
        '
        Me.cbKomSichtbarkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKomSichtbarkeit.Location = New System.Drawing.Point(130, 190)
        Me.cbKomSichtbarkeit.Name = "cbKomSichtbarkeit"
        Me.cbKomSichtbarkeit.Size = New System.Drawing.Size(130, 22)
        Me.cbKomSichtbarkeit.TabIndex = 4
        '
        'ckAutoConfirm
        '
        Me.ckAutoConfirm.AutoSize = True
        Me.ckAutoConfirm.Location = New System.Drawing.Point(130, 220)
        Me.ckAutoConfirm.Name = "ckAutoConfirm"
        Me.ckAutoConfirm.TabIndex = 5
        Me.ckAutoConfirm.Text = "Sofort bestätigen"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 248)
        Me.lblStatus.Name = "lblStatus"
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpeichern.Location = New System.Drawing.Point(12, 275)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(120, 40)
        Me.cmdSpeichern.TabIndex = 6
        Me.cmdSpeichern.Text = "&Speichern"
        Me.cmdSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(280, 275)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 40)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmAbwesenheitEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 360)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Image = My.Resources.ApoM_Icons.weather_clear
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbwesenheitEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Abwesenheit"
        Me.Controls.SetChildIndex(Me.pnlMain, 0)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblGrund As System.Windows.Forms.Label
    Friend WithEvents cbGrund As System.Windows.Forms.ComboBox
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTage As System.Windows.Forms.Label
    Friend WithEvents lblUrlaub As System.Windows.Forms.Label
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents txtKommentar As System.Windows.Forms.TextBox
    Friend WithEvents lblSichtbarkeit As System.Windows.Forms.Label
    Friend WithEvents cbKomSichtbarkeit As System.Windows.Forms.ComboBox
    Friend WithEvents ckAutoConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cmdSpeichern As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tipInfo As System.Windows.Forms.ToolTip
End Class
