<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchoolvacationEdit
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
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.picHeaderImg = New System.Windows.Forms.PictureBox()
        Me.txtKommentar = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSpeichern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdSpeichern, 2)
        Me.cmdSpeichern.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpeichern.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpeichern.Location = New System.Drawing.Point(13, 121)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(120, 45)
        Me.cmdSpeichern.TabIndex = 45
        Me.cmdSpeichern.Text = "&Speichern"
        Me.cmdSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(165, 121)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 45)
        Me.cmdCancel.TabIndex = 44
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 14)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Ende"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 14)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Beginn"
        '
        'dtpBeginn
        '
        Me.dtpBeginn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.dtpBeginn, 2)
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBeginn.Location = New System.Drawing.Point(152, 13)
        Me.dtpBeginn.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.Size = New System.Drawing.Size(133, 22)
        Me.dtpBeginn.TabIndex = 55
        '
        'dtpEnde
        '
        Me.dtpEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.dtpEnde, 2)
        Me.dtpEnde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnde.Location = New System.Drawing.Point(152, 41)
        Me.dtpEnde.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.Size = New System.Drawing.Size(133, 22)
        Me.dtpEnde.TabIndex = 56
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHeaderText.Location = New System.Drawing.Point(36, 18)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(156, 18)
        Me.lblHeaderText.TabIndex = 62
        Me.lblHeaderText.Text = "Ferientage planen"
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(298, 48)
        Me.lblHeaderColor.TabIndex = 63
        '
        'picHeaderImg
        '
        Me.picHeaderImg.Image = My.Resources.ApoM_Icons.weather_clear
        Me.picHeaderImg.Location = New System.Drawing.Point(12, 18)
        Me.picHeaderImg.Name = "picHeaderImg"
        Me.picHeaderImg.Size = New System.Drawing.Size(18, 18)
        Me.picHeaderImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHeaderImg.TabIndex = 64
        Me.picHeaderImg.TabStop = False
        '
        'txtKommentar
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtKommentar, 3)
        Me.txtKommentar.Location = New System.Drawing.Point(13, 88)
        Me.txtKommentar.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtKommentar.MaxLength = 250
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(272, 22)
        Me.txtKommentar.TabIndex = 65
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 66)
        Me.Label6.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(79, 22)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "Kommentar"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoScrollMargin = New System.Drawing.Size(15, 15)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSpeichern, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpBeginn, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpEnde, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtKommentar, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 48)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(298, 179)
        Me.TableLayoutPanel1.TabIndex = 69
        '
        'frmSchoolvacationEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 227)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.picHeaderImg)
        Me.Controls.Add(Me.lblHeaderText)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchoolvacationEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Abwesenheit"
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSpeichern As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents lblHeaderColor As System.Windows.Forms.Label
    Friend WithEvents picHeaderImg As System.Windows.Forms.PictureBox
    Friend WithEvents txtKommentar As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
