<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbwesenheitBestaetigen
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbwesenheitBestaetigen))
        Me.dgVacBestaetigen = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrundID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMABestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChefBestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDeny = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdAccept = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCommentOnOK = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCommentOnCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdOpenDP = New System.Windows.Forms.ToolStripButton()
        CType(Me.dgVacBestaetigen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgVacBestaetigen
        '
        Me.dgVacBestaetigen.AllowUserToAddRows = False
        Me.dgVacBestaetigen.AllowUserToDeleteRows = False
        Me.dgVacBestaetigen.AllowUserToResizeRows = False
        Me.dgVacBestaetigen.BackgroundColor = System.Drawing.Color.White
        Me.dgVacBestaetigen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgVacBestaetigen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgVacBestaetigen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cMAName, Me.cFunktion, Me.cBeginn, Me.cEnde, Me.cGrundID, Me.cGrund, Me.cKommentar, Me.cMABestaetigt, Me.cChefBestaetigt, Me.cStatus, Me.cStatusFull})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgVacBestaetigen.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgVacBestaetigen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgVacBestaetigen.Location = New System.Drawing.Point(3, 69)
        Me.dgVacBestaetigen.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.dgVacBestaetigen.Name = "dgVacBestaetigen"
        Me.dgVacBestaetigen.ReadOnly = True
        Me.dgVacBestaetigen.RowHeadersVisible = False
        Me.dgVacBestaetigen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgVacBestaetigen.Size = New System.Drawing.Size(928, 355)
        Me.dgVacBestaetigen.TabIndex = 70
        '
        'cID
        '
        Me.cID.DataPropertyName = "sz_ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cMAName
        '
        Me.cMAName.DataPropertyName = "m_Name"
        Me.cMAName.HeaderText = "Mitarbeiter"
        Me.cMAName.Name = "cMAName"
        Me.cMAName.ReadOnly = True
        '
        'cFunktion
        '
        Me.cFunktion.DataPropertyName = "Funktion"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "sz_Beginn"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "sz_Ende"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        '
        'cGrundID
        '
        Me.cGrundID.DataPropertyName = "sz_GrundID"
        Me.cGrundID.HeaderText = "GrundID"
        Me.cGrundID.Name = "cGrundID"
        Me.cGrundID.ReadOnly = True
        Me.cGrundID.Visible = False
        '
        'cGrund
        '
        Me.cGrund.DataPropertyName = "sz_Grund"
        Me.cGrund.HeaderText = "Grund"
        Me.cGrund.Name = "cGrund"
        Me.cGrund.ReadOnly = True
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cKommentar.DataPropertyName = "sz_Kommentar"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 100
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.ReadOnly = True
        '
        'cMABestaetigt
        '
        Me.cMABestaetigt.DataPropertyName = "sz_MABestaetigt"
        Me.cMABestaetigt.HeaderText = "MA erstellt"
        Me.cMABestaetigt.Name = "cMABestaetigt"
        Me.cMABestaetigt.ReadOnly = True
        '
        'cChefBestaetigt
        '
        Me.cChefBestaetigt.DataPropertyName = "sz_ChefBestaetigt"
        Me.cChefBestaetigt.HeaderText = "Chef bestätigt"
        Me.cChefBestaetigt.Name = "cChefBestaetigt"
        Me.cChefBestaetigt.ReadOnly = True
        '
        'cStatus
        '
        Me.cStatus.DataPropertyName = "StatusID"
        Me.cStatus.HeaderText = "StatusID"
        Me.cStatus.Name = "cStatus"
        Me.cStatus.ReadOnly = True
        Me.cStatus.Visible = False
        '
        'cStatusFull
        '
        Me.cStatusFull.DataPropertyName = "StatusFull"
        Me.cStatusFull.HeaderText = "Status"
        Me.cStatusFull.Name = "cStatusFull"
        Me.cStatusFull.ReadOnly = True
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.ToolStripSeparator1, Me.tscmdDeny, Me.tscmdLoeschen, Me.tscmdEdit, Me.tscmdAccept, Me.tslblFirmaID, Me.tsmiOptionen, Me.ToolStripSeparator2, Me.tscmdOpenDP})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(928, 39)
        Me.tsHeader.TabIndex = 87
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(124, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdDeny
        '
        Me.tscmdDeny.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDeny.Image = My.Resources.ApoM_Icons.cancel
        Me.tscmdDeny.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdDeny.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdDeny.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDeny.Name = "tscmdDeny"
        Me.tscmdDeny.Size = New System.Drawing.Size(102, 36)
        Me.tscmdDeny.Text = "Abl&ehnen"
        Me.tscmdDeny.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdLoeschen
        '
        Me.tscmdLoeschen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoeschen.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdLoeschen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdLoeschen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoeschen.Name = "tscmdLoeschen"
        Me.tscmdLoeschen.Size = New System.Drawing.Size(95, 36)
        Me.tscmdLoeschen.Text = "&Löschen"
        Me.tscmdLoeschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdLoeschen.Visible = False
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(207, 36)
        Me.tscmdEdit.Text = "&Bearbeiten [DEAKTIVIERT]"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdEdit.Visible = False
        '
        'tscmdAccept
        '
        Me.tscmdAccept.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAccept.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdAccept.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdAccept.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdAccept.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAccept.Name = "tscmdAccept"
        Me.tscmdAccept.Size = New System.Drawing.Size(111, 36)
        Me.tscmdAccept.Text = "&Bestätigen"
        Me.tscmdAccept.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Beispiel GmbH"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miComment})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miComment
        '
        Me.miComment.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickCommentOnOK, Me.mickCommentOnCancel})
        Me.miComment.Name = "miComment"
        Me.miComment.Size = New System.Drawing.Size(231, 22)
        Me.miComment.Text = "Kommentar bearbeiten..."
        '
        'mickCommentOnOK
        '
        Me.mickCommentOnOK.CheckOnClick = True
        Me.mickCommentOnOK.Name = "mickCommentOnOK"
        Me.mickCommentOnOK.Size = New System.Drawing.Size(219, 22)
        Me.mickCommentOnOK.Text = "...nach dem Bestätigen"
        '
        'mickCommentOnCancel
        '
        Me.mickCommentOnCancel.CheckOnClick = True
        Me.mickCommentOnCancel.Name = "mickCommentOnCancel"
        Me.mickCommentOnCancel.Size = New System.Drawing.Size(219, 22)
        Me.mickCommentOnCancel.Text = "...nach dem Ablehnen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdOpenDP
        '
        Me.tscmdOpenDP.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdOpenDP.Image = My.Resources.ApoM_Icons.office_calendar_green
        Me.tscmdOpenDP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdOpenDP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdOpenDP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdOpenDP.Name = "tscmdOpenDP"
        Me.tscmdOpenDP.Size = New System.Drawing.Size(174, 36)
        Me.tscmdOpenDP.Text = "Im Dienstplan öffnen"
        Me.tscmdOpenDP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmAbwesenheitBestaetigen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 427)
        Me.Controls.Add(Me.dgVacBestaetigen)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.RibbonWithIcon
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.Resources.red_glossy_dot_admin
        Me.MaximizeBox = True
        Me.Name = "frmAbwesenheitBestaetigen"
        Me.Text = "Abwesenheiten verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.dgVacBestaetigen, 0)
        CType(Me.dgVacBestaetigen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgVacBestaetigen As DataGridView
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tscmdDeny As ToolStripButton
    Friend WithEvents tscmdAccept As ToolStripButton
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents miComment As ToolStripMenuItem
    Friend WithEvents mickCommentOnOK As ToolStripMenuItem
    Friend WithEvents mickCommentOnCancel As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tscmdOpenDP As ToolStripButton
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cMAName As DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cGrundID As DataGridViewTextBoxColumn
    Friend WithEvents cGrund As DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As DataGridViewTextBoxColumn
    Friend WithEvents cMABestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cChefBestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cStatus As DataGridViewTextBoxColumn
    Friend WithEvents cStatusFull As DataGridViewTextBoxColumn
End Class
