<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMassenerfassung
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
        Me.picHeaderImg = New System.Windows.Forms.PictureBox()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.radDelete = New System.Windows.Forms.RadioButton()
        Me.radAbwesend = New System.Windows.Forms.RadioButton()
        Me.radAnwesend = New System.Windows.Forms.RadioButton()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker()
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.bwWork = New System.ComponentModel.BackgroundWorker()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.pHeader = New System.Windows.Forms.Panel()
        Me.pbProgress = New Chronos.ProgressBarX()
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tsHeader.SuspendLayout()
        Me.pHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'picHeaderImg
        '
        Me.picHeaderImg.Image = My.Resources.ApoM_Icons.appointments_new
        Me.picHeaderImg.Location = New System.Drawing.Point(12, 7)
        Me.picHeaderImg.Name = "picHeaderImg"
        Me.picHeaderImg.Size = New System.Drawing.Size(24, 24)
        Me.picHeaderImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHeaderImg.TabIndex = 66
        Me.picHeaderImg.TabStop = False
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHeaderText.Location = New System.Drawing.Point(42, 11)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(149, 18)
        Me.lblHeaderText.TabIndex = 65
        Me.lblHeaderText.Text = "Massenerfassung"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.pbProgress, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox2, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.radDelete, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.radAbwesend, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.radAnwesend, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBeginn, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblEnde, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdOK, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpEnde, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpBeginn, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox1, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbGrund, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 66)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(367, 321)
        Me.TableLayoutPanel1.TabIndex = 67
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TextBox2.Location = New System.Drawing.Point(337, 209)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(18, 22)
        Me.TextBox2.TabIndex = 69
        Me.TextBox2.Visible = False
        '
        'radDelete
        '
        Me.radDelete.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radDelete.AutoSize = True
        Me.radDelete.Location = New System.Drawing.Point(12, 211)
        Me.radDelete.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.radDelete.Name = "radDelete"
        Me.radDelete.Size = New System.Drawing.Size(117, 18)
        Me.radDelete.TabIndex = 70
        Me.radDelete.Text = "Zeiten löschen"
        Me.radDelete.UseVisualStyleBackColor = True
        '
        'radAbwesend
        '
        Me.radAbwesend.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radAbwesend.AutoSize = True
        Me.radAbwesend.Location = New System.Drawing.Point(12, 183)
        Me.radAbwesend.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.radAbwesend.Name = "radAbwesend"
        Me.radAbwesend.Size = New System.Drawing.Size(103, 18)
        Me.radAbwesend.TabIndex = 69
        Me.radAbwesend.Text = "Abwesend..."
        Me.radAbwesend.UseVisualStyleBackColor = True
        '
        'radAnwesend
        '
        Me.radAnwesend.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radAnwesend.AutoSize = True
        Me.radAnwesend.Checked = True
        Me.radAnwesend.Location = New System.Drawing.Point(12, 155)
        Me.radAnwesend.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.radAnwesend.Name = "radAnwesend"
        Me.radAnwesend.Size = New System.Drawing.Size(164, 18)
        Me.radAnwesend.TabIndex = 68
        Me.radAnwesend.TabStop = True
        Me.radAnwesend.Text = "Arbeitszeit bestätigen"
        Me.radAnwesend.UseVisualStyleBackColor = True
        '
        'lblBeginn
        '
        Me.lblBeginn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblBeginn.AutoSize = True
        Me.lblBeginn.Location = New System.Drawing.Point(12, 101)
        Me.lblBeginn.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(50, 14)
        Me.lblBeginn.TabIndex = 0
        Me.lblBeginn.Text = "Beginn"
        '
        'lblEnde
        '
        Me.lblEnde.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEnde.AutoSize = True
        Me.lblEnde.Location = New System.Drawing.Point(12, 129)
        Me.lblEnde.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(39, 14)
        Me.lblEnde.TabIndex = 1
        Me.lblEnde.Text = "Ende"
        '
        'cmdOK
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdOK, 2)
        Me.cmdOK.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.cmdOK.Location = New System.Drawing.Point(12, 263)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(12)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(142, 41)
        Me.cmdOK.TabIndex = 80
        Me.cmdOK.Text = "Übernehmen"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.Location = New System.Drawing.Point(220, 263)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(12)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(135, 41)
        Me.cmdCancel.TabIndex = 81
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Location = New System.Drawing.Point(35, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 12, 3, 12)
        Me.Label1.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 70)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Mit der Massenerfassung können Sie größere Zeiträume mit dem im Turnus hinterlegt" &
    "en Zeiten bestätigen. Nachträgliche Änderungen an ausgewählten Tagen sind natürli" &
    "ch auf dem üblichen Wege möglich."
        '
        'dtpEnde
        '
        Me.dtpEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.dtpEnde, 2)
        Me.dtpEnde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnde.Location = New System.Drawing.Point(220, 125)
        Me.dtpEnde.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.dtpEnde.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.Size = New System.Drawing.Size(135, 22)
        Me.dtpEnde.TabIndex = 3
        '
        'dtpBeginn
        '
        Me.dtpBeginn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.dtpBeginn, 2)
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBeginn.Location = New System.Drawing.Point(220, 97)
        Me.dtpBeginn.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.dtpBeginn.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.Size = New System.Drawing.Size(135, 22)
        Me.dtpBeginn.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TextBox1.Location = New System.Drawing.Point(337, 153)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(18, 22)
        Me.TextBox1.TabIndex = 68
        Me.TextBox1.Visible = False
        '
        'cbGrund
        '
        Me.cbGrund.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbGrund, 2)
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.Enabled = False
        Me.cbGrund.FormattingEnabled = True
        Me.cbGrund.Location = New System.Drawing.Point(220, 181)
        Me.cbGrund.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(135, 22)
        Me.cbGrund.TabIndex = 75
        '
        'bwWork
        '
        Me.bwWork.WorkerReportsProgress = True
        Me.bwWork.WorkerSupportsCancellation = True
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername})
        Me.tsHeader.Location = New System.Drawing.Point(0, 0)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(367, 25)
        Me.tsHeader.TabIndex = 74
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(130, 22)
        Me.tslblUsername.Text = "Michael Jackson"
        Me.tslblUsername.ToolTipText = "ma"
        '
        'pHeader
        '
        Me.pHeader.Controls.Add(Me.picHeaderImg)
        Me.pHeader.Controls.Add(Me.lblHeaderText)
        Me.pHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pHeader.Location = New System.Drawing.Point(0, 25)
        Me.pHeader.Name = "pHeader"
        Me.pHeader.Size = New System.Drawing.Size(367, 41)
        Me.pHeader.TabIndex = 75
        '
        'pbProgress
        '
        Me.pbProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.pbProgress, 3)
        Me.pbProgress.Location = New System.Drawing.Point(12, 237)
        Me.pbProgress.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(343, 11)
        Me.pbProgress.TabIndex = 69
        Me.pbProgress.Visible = False
        '
        'frmMassenerfassung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(367, 387)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pHeader)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimizeBox = False
        Me.Name = "frmMassenerfassung"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Massenerfassung"
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.pHeader.ResumeLayout(False)
        Me.pHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picHeaderImg As System.Windows.Forms.PictureBox
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radAbwesend As System.Windows.Forms.RadioButton
    Friend WithEvents radAnwesend As System.Windows.Forms.RadioButton
    Friend WithEvents cbGrund As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents radDelete As System.Windows.Forms.RadioButton
    Friend WithEvents bwWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents pbProgress As Chronos.ProgressBarX
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pHeader As System.Windows.Forms.Panel
End Class
