<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTermin
    Inherits System.Windows.Forms.Form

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
        Me.picHeaderImg = New System.Windows.Forms.PictureBox()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.txtDateUpdate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.sslblMaxTextLength = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdCol = New System.Windows.Forms.Button()
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssMain.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picHeaderImg
        '
        Me.picHeaderImg.Image = My.Resources.ApoM_Icons.office_calendar
        Me.picHeaderImg.Location = New System.Drawing.Point(11, 18)
        Me.picHeaderImg.Name = "picHeaderImg"
        Me.picHeaderImg.Size = New System.Drawing.Size(18, 18)
        Me.picHeaderImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHeaderImg.TabIndex = 86
        Me.picHeaderImg.TabStop = False
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.Location = New System.Drawing.Point(35, 18)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(123, 18)
        Me.lblHeaderText.TabIndex = 84
        Me.lblHeaderText.Text = "Termin planen"
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(696, 48)
        Me.lblHeaderColor.TabIndex = 85
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdSpeichern, 2)
        Me.cmdSpeichern.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpeichern.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.cmdSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpeichern.Location = New System.Drawing.Point(3, 299)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(131, 41)
        Me.cmdSpeichern.TabIndex = 25
        Me.cmdSpeichern.Text = "&Übernehmen"
        Me.cmdSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(558, 299)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(117, 41)
        Me.cmdCancel.TabIndex = 30
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 14)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Beginn"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(453, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 14)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Ende"
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "dd.MM.yyyy, HH:mm"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(82, 3)
        Me.dtpStartTime.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtpStartTime.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(169, 22)
        Me.dtpStartTime.TabIndex = 5
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEndTime.CustomFormat = "dd.MM.yyyy, HH:mm"
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(499, 3)
        Me.dtpEndTime.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtpEndTime.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(176, 22)
        Me.dtpEndTime.TabIndex = 10
        '
        'txtDateUpdate
        '
        Me.txtDateUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDateUpdate.Enabled = False
        Me.txtDateUpdate.Location = New System.Drawing.Point(498, 271)
        Me.txtDateUpdate.Name = "txtDateUpdate"
        Me.txtDateUpdate.Size = New System.Drawing.Size(177, 22)
        Me.txtDateUpdate.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(384, 275)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 14)
        Me.Label3.TabIndex = 94
        Me.Label3.Text = "letzte Änderung"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 14)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Betreff"
        '
        'txtSubject
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtSubject, 2)
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Location = New System.Drawing.Point(82, 31)
        Me.txtSubject.MaxLength = 100
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(410, 22)
        Me.txtSubject.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 14)
        Me.Label5.TabIndex = 98
        Me.Label5.Text = "Details"
        '
        'txtBody
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtBody, 3)
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.Location = New System.Drawing.Point(82, 60)
        Me.txtBody.MaxLength = 1000
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.TableLayoutPanel1.SetRowSpan(Me.txtBody, 2)
        Me.txtBody.Size = New System.Drawing.Size(593, 205)
        Me.txtBody.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 14)
        Me.Label6.TabIndex = 100
        Me.Label6.Text = "Bearbeiter"
        '
        'txtEditor
        '
        Me.txtEditor.Enabled = False
        Me.txtEditor.Location = New System.Drawing.Point(82, 271)
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.Size = New System.Drawing.Size(169, 22)
        Me.txtEditor.TabIndex = 35
        '
        'ssMain
        '
        Me.ssMain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblMaxTextLength})
        Me.ssMain.Location = New System.Drawing.Point(0, 409)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(696, 22)
        Me.ssMain.SizingGrip = False
        Me.ssMain.TabIndex = 101
        Me.ssMain.Text = "StatusStrip1"
        '
        'sslblMaxTextLength
        '
        Me.sslblMaxTextLength.Name = "sslblMaxTextLength"
        Me.sslblMaxTextLength.Size = New System.Drawing.Size(197, 17)
        Me.sslblMaxTextLength.Text = "Benutzte Zeichen: 0 von 1000"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpStartTime, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSpeichern, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDateUpdate, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtEditor, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpEndTime, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSubject, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBody, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCol, 3, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 60)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(678, 343)
        Me.TableLayoutPanel1.TabIndex = 102
        '
        'cmdCol
        '
        Me.cmdCol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCol.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCol.Location = New System.Drawing.Point(498, 31)
        Me.cmdCol.Name = "cmdCol"
        Me.cmdCol.Size = New System.Drawing.Size(177, 23)
        Me.cmdCol.TabIndex = 101
        Me.cmdCol.Text = "Farbe wählen..."
        Me.cmdCol.UseVisualStyleBackColor = True
        '
        'frmTermin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 431)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.picHeaderImg)
        Me.Controls.Add(Me.lblHeaderText)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(546, 322)
        Me.Name = "frmTermin"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Termindetails"
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picHeaderImg As PictureBox
    Friend WithEvents lblHeaderText As Label
    Friend WithEvents lblHeaderColor As Label
    Friend WithEvents cmdSpeichern As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dtpStartTime As DateTimePicker
    Friend WithEvents dtpEndTime As DateTimePicker
    Friend WithEvents txtDateUpdate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSubject As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtBody As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEditor As TextBox
    Friend WithEvents ssMain As StatusStrip
    Friend WithEvents sslblMaxTextLength As ToolStripStatusLabel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents cmdCol As Button
End Class
