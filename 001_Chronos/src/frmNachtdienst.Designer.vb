<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNachtdienst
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
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cbType = New System.Windows.Forms.ComboBox()
        Me.gbSchema = New System.Windows.Forms.GroupBox()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker()
        Me.lblMaxGrp = New System.Windows.Forms.Label()
        Me.nudMaxGrp = New System.Windows.Forms.NumericUpDown()
        Me.lblMyGrp = New System.Windows.Forms.Label()
        Me.nudMyGrp = New System.Windows.Forms.NumericUpDown()
        Me.lblAmountDays = New System.Windows.Forms.Label()
        Me.nudAmountDays = New System.Windows.Forms.NumericUpDown()
        Me.gbManuell = New System.Windows.Forms.GroupBox()
        Me.dtpManuell = New System.Windows.Forms.DateTimePicker()
        Me.cmdAddManuell = New System.Windows.Forms.Button()
        Me.cmdDelManuell = New System.Windows.Forms.Button()
        Me.lbManuell = New System.Windows.Forms.ListBox()
        Me.mcPreview = New System.Windows.Forms.MonthCalendar()
        Me.tsHeader.SuspendLayout()
        Me.gbSchema.SuspendLayout()
        Me.gbManuell.SuspendLayout()
        CType(Me.nudMaxGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMyGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAmountDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 0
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
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(12, 80)
        Me.lblType.Name = "lblType"
        Me.lblType.Text = "Nachtdienst"
        '
        'cbType
        '
        Me.cbType.Location = New System.Drawing.Point(120, 77)
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(180, 22)
        Me.cbType.TabIndex = 1
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'gbSchema
        '
        Me.gbSchema.Controls.Add(Me.lblBeginn)
        Me.gbSchema.Controls.Add(Me.dtpBeginn)
        Me.gbSchema.Controls.Add(Me.lblMaxGrp)
        Me.gbSchema.Controls.Add(Me.nudMaxGrp)
        Me.gbSchema.Controls.Add(Me.lblMyGrp)
        Me.gbSchema.Controls.Add(Me.nudMyGrp)
        Me.gbSchema.Controls.Add(Me.lblAmountDays)
        Me.gbSchema.Controls.Add(Me.nudAmountDays)
        Me.gbSchema.Location = New System.Drawing.Point(12, 110)
        Me.gbSchema.Name = "gbSchema"
        Me.gbSchema.Size = New System.Drawing.Size(300, 150)
        Me.gbSchema.TabIndex = 2
        Me.gbSchema.TabStop = False
        Me.gbSchema.Text = "Schema"
        '
        'lblBeginn
        '
        Me.lblBeginn.AutoSize = True
        Me.lblBeginn.Location = New System.Drawing.Point(10, 28)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Text = "Beginn der Gruppe 1"
        '
        'dtpBeginn
        '
        Me.dtpBeginn.Location = New System.Drawing.Point(170, 25)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.Size = New System.Drawing.Size(120, 22)
        Me.dtpBeginn.TabIndex = 0
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'lblMaxGrp
        '
        Me.lblMaxGrp.AutoSize = True
        Me.lblMaxGrp.Location = New System.Drawing.Point(10, 58)
        Me.lblMaxGrp.Name = "lblMaxGrp"
        Me.lblMaxGrp.Text = "Anzahl Gruppen"
        '
        'nudMaxGrp
        '
        Me.nudMaxGrp.Location = New System.Drawing.Point(170, 55)
        Me.nudMaxGrp.Name = "nudMaxGrp"
        Me.nudMaxGrp.Size = New System.Drawing.Size(60, 22)
        Me.nudMaxGrp.TabIndex = 1
        Me.nudMaxGrp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxGrp.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'lblMyGrp
        '
        Me.lblMyGrp.AutoSize = True
        Me.lblMyGrp.Location = New System.Drawing.Point(10, 88)
        Me.lblMyGrp.Name = "lblMyGrp"
        Me.lblMyGrp.Text = "Eigene Gruppe"
        '
        'nudMyGrp
        '
        Me.nudMyGrp.Location = New System.Drawing.Point(170, 85)
        Me.nudMyGrp.Name = "nudMyGrp"
        Me.nudMyGrp.Size = New System.Drawing.Size(60, 22)
        Me.nudMyGrp.TabIndex = 2
        Me.nudMyGrp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMyGrp.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'lblAmountDays
        '
        Me.lblAmountDays.AutoSize = True
        Me.lblAmountDays.Location = New System.Drawing.Point(10, 118)
        Me.lblAmountDays.Name = "lblAmountDays"
        Me.lblAmountDays.Text = "Tage je Dienst"
        '
        'nudAmountDays
        '
        Me.nudAmountDays.Location = New System.Drawing.Point(170, 115)
        Me.nudAmountDays.Name = "nudAmountDays"
        Me.nudAmountDays.Size = New System.Drawing.Size(60, 22)
        Me.nudAmountDays.TabIndex = 3
        Me.nudAmountDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAmountDays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'gbManuell
        '
        Me.gbManuell.Controls.Add(Me.dtpManuell)
        Me.gbManuell.Controls.Add(Me.cmdAddManuell)
        Me.gbManuell.Controls.Add(Me.cmdDelManuell)
        Me.gbManuell.Controls.Add(Me.lbManuell)
        Me.gbManuell.Location = New System.Drawing.Point(12, 270)
        Me.gbManuell.Name = "gbManuell"
        Me.gbManuell.Size = New System.Drawing.Size(300, 200)
        Me.gbManuell.TabIndex = 3
        Me.gbManuell.TabStop = False
        Me.gbManuell.Text = "Zusätzliche Nachtdienste"
        '
        'dtpManuell
        '
        Me.dtpManuell.Location = New System.Drawing.Point(10, 25)
        Me.dtpManuell.Name = "dtpManuell"
        Me.dtpManuell.Size = New System.Drawing.Size(120, 22)
        Me.dtpManuell.TabIndex = 0
        Me.dtpManuell.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'cmdAddManuell
        '
        Me.cmdAddManuell.Image = My.Resources.ApoM_Icons.list_add
        Me.cmdAddManuell.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddManuell.Location = New System.Drawing.Point(140, 25)
        Me.cmdAddManuell.Name = "cmdAddManuell"
        Me.cmdAddManuell.Size = New System.Drawing.Size(150, 26)
        Me.cmdAddManuell.Text = "&Hinzufügen"
        Me.cmdAddManuell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddManuell.UseVisualStyleBackColor = True
        '
        'cmdDelManuell
        '
        Me.cmdDelManuell.Image = My.Resources.ApoM_Icons.edit_delete
        Me.cmdDelManuell.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelManuell.Location = New System.Drawing.Point(140, 55)
        Me.cmdDelManuell.Name = "cmdDelManuell"
        Me.cmdDelManuell.Size = New System.Drawing.Size(150, 26)
        Me.cmdDelManuell.Text = "&Entfernen"
        Me.cmdDelManuell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDelManuell.UseVisualStyleBackColor = True
        '
        'lbManuell
        '
        Me.lbManuell.IntegralHeight = False
        Me.lbManuell.Location = New System.Drawing.Point(10, 55)
        Me.lbManuell.Name = "lbManuell"
        Me.lbManuell.Size = New System.Drawing.Size(120, 135)
        Me.lbManuell.TabIndex = 3
        '
        'mcPreview
        '
        Me.mcPreview.CalendarDimensions = New System.Drawing.Size(1, 3)
        Me.mcPreview.Location = New System.Drawing.Point(324, 77)
        Me.mcPreview.MaxSelectionCount = 1
        Me.mcPreview.Name = "mcPreview"
        Me.mcPreview.TabIndex = 4
        '
        'frmNachtdienst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 560)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.cbType)
        Me.Controls.Add(Me.gbSchema)
        Me.Controls.Add(Me.gbManuell)
        Me.Controls.Add(Me.mcPreview)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ToolWindow
        Me.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.Name = "frmNachtdienst"
        Me.Text = "Nachtdienst"
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.gbSchema.ResumeLayout(False)
        Me.gbSchema.PerformLayout()
        Me.gbManuell.ResumeLayout(False)
        CType(Me.nudMaxGrp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMyGrp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAmountDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents gbSchema As System.Windows.Forms.GroupBox
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMaxGrp As System.Windows.Forms.Label
    Friend WithEvents nudMaxGrp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMyGrp As System.Windows.Forms.Label
    Friend WithEvents nudMyGrp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAmountDays As System.Windows.Forms.Label
    Friend WithEvents nudAmountDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbManuell As System.Windows.Forms.GroupBox
    Friend WithEvents dtpManuell As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdAddManuell As System.Windows.Forms.Button
    Friend WithEvents cmdDelManuell As System.Windows.Forms.Button
    Friend WithEvents lbManuell As System.Windows.Forms.ListBox
    Friend WithEvents mcPreview As System.Windows.Forms.MonthCalendar
End Class
