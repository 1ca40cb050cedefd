<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSollOhneTurnusBestaetigen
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDeny = New System.Windows.Forms.ToolStripButton()
        Me.tscmdAccept = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCommentOnOK = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCommentOnCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcDeviations = New System.Windows.Forms.TabControl()
        Me.tpOnce = New System.Windows.Forms.TabPage()
        Me.dgOnce = New System.Windows.Forms.DataGridView()
        Me.cMAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWochentag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMABestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpRep = New System.Windows.Forms.TabPage()
        Me.dgRep = New System.Windows.Forms.DataGridView()
        Me.cRepMAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepIntervall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRepStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader.SuspendLayout()
        Me.tcDeviations.SuspendLayout()
        Me.tpOnce.SuspendLayout()
        CType(Me.dgOnce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRep.SuspendLayout()
        CType(Me.dgRep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.ToolStripSeparator1, Me.tscmdDeny, Me.tscmdAccept, Me.tslblFirmaID, Me.tsmiOptionen})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tscmdDeny
        '
        Me.tscmdDeny.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDeny.Image = My.Resources.ApoM_Icons.cancel
        Me.tscmdDeny.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdDeny.Name = "tscmdDeny"
        Me.tscmdDeny.Text = "Abl&ehnen"
        '
        'tscmdAccept
        '
        Me.tscmdAccept.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAccept.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdAccept.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdAccept.Name = "tscmdAccept"
        Me.tscmdAccept.Text = "&Bestätigen"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miComment})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Text = "&Optionen"
        '
        'miComment
        '
        Me.miComment.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickCommentOnOK, Me.mickCommentOnCancel})
        Me.miComment.Name = "miComment"
        Me.miComment.Text = "Kommentar bearbeiten..."
        '
        'mickCommentOnOK
        '
        Me.mickCommentOnOK.CheckOnClick = True
        Me.mickCommentOnOK.Name = "mickCommentOnOK"
        Me.mickCommentOnOK.Text = "...beim Bestätigen"
        '
        'mickCommentOnCancel
        '
        Me.mickCommentOnCancel.CheckOnClick = True
        Me.mickCommentOnCancel.Name = "mickCommentOnCancel"
        Me.mickCommentOnCancel.Text = "...beim Ablehnen"
        '
        'tcDeviations
        '
        Me.tcDeviations.Controls.Add(Me.tpOnce)
        Me.tcDeviations.Controls.Add(Me.tpRep)
        Me.tcDeviations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDeviations.Name = "tcDeviations"
        Me.tcDeviations.SelectedIndex = 0
        Me.tcDeviations.TabIndex = 0
        '
        'tpOnce
        '
        Me.tpOnce.Controls.Add(Me.dgOnce)
        Me.tpOnce.Name = "tpOnce"
        Me.tpOnce.Text = "Einmalig"
        Me.tpOnce.UseVisualStyleBackColor = True
        '
        'dgOnce
        '
        Me.dgOnce.AllowUserToAddRows = False
        Me.dgOnce.AllowUserToDeleteRows = False
        Me.dgOnce.AllowUserToResizeRows = False
        Me.dgOnce.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgOnce.BackgroundColor = System.Drawing.Color.White
        Me.dgOnce.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgOnce.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cMAName, Me.cFunktion, Me.cDatum, Me.cWochentag, Me.cZeiten, Me.cSumme, Me.cKommentar, Me.cMABestaetigt, Me.cStatusFull})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgOnce.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgOnce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOnce.MultiSelect = False
        Me.dgOnce.Name = "dgOnce"
        Me.dgOnce.ReadOnly = True
        Me.dgOnce.RowHeadersVisible = False
        Me.dgOnce.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgOnce.TabIndex = 0
        '
        'cMAName
        '
        Me.cMAName.DataPropertyName = "Name"
        Me.cMAName.HeaderText = "Mitarbeiter"
        Me.cMAName.Name = "cMAName"
        '
        'cFunktion
        '
        Me.cFunktion.DataPropertyName = "Funktion"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        '
        'cDatum
        '
        Me.cDatum.DataPropertyName = "Tagesdatum"
        Me.cDatum.DefaultCellStyle.Format = "d"
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.Name = "cDatum"
        '
        'cWochentag
        '
        Me.cWochentag.DataPropertyName = "Wochentag"
        Me.cWochentag.HeaderText = "Tag"
        Me.cWochentag.Name = "cWochentag"
        '
        'cZeiten
        '
        Me.cZeiten.DataPropertyName = "Zeiten"
        Me.cZeiten.HeaderText = "Zeiten"
        Me.cZeiten.Name = "cZeiten"
        '
        'cSumme
        '
        Me.cSumme.DataPropertyName = "SollArbeitszeit_SumTag"
        Me.cSumme.DefaultCellStyle.Format = "F2"
        Me.cSumme.HeaderText = "Std."
        Me.cSumme.Name = "cSumme"
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cKommentar.DataPropertyName = "Kommentar"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 100
        Me.cKommentar.Name = "cKommentar"
        '
        'cMABestaetigt
        '
        Me.cMABestaetigt.DataPropertyName = "MABestaetigt"
        Me.cMABestaetigt.HeaderText = "MA erstellt"
        Me.cMABestaetigt.Name = "cMABestaetigt"
        '
        'cStatusFull
        '
        Me.cStatusFull.DataPropertyName = "StatusFull"
        Me.cStatusFull.HeaderText = "Status"
        Me.cStatusFull.Name = "cStatusFull"
        '
        'tpRep
        '
        Me.tpRep.Controls.Add(Me.dgRep)
        Me.tpRep.Name = "tpRep"
        Me.tpRep.Text = "Zyklisch"
        Me.tpRep.UseVisualStyleBackColor = True
        '
        'dgRep
        '
        Me.dgRep.AllowUserToAddRows = False
        Me.dgRep.AllowUserToDeleteRows = False
        Me.dgRep.AllowUserToResizeRows = False
        Me.dgRep.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgRep.BackgroundColor = System.Drawing.Color.White
        Me.dgRep.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgRep.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cRepMAName, Me.cRepBeginn, Me.cRepEnde, Me.cRepIntervall, Me.cRepZeiten, Me.cRepKommentar, Me.cRepStatusFull})
        Me.dgRep.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgRep.MultiSelect = False
        Me.dgRep.Name = "dgRep"
        Me.dgRep.ReadOnly = True
        Me.dgRep.RowHeadersVisible = False
        Me.dgRep.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRep.TabIndex = 0
        '
        'cRepMAName
        '
        Me.cRepMAName.DataPropertyName = "MAName"
        Me.cRepMAName.HeaderText = "Mitarbeiter"
        Me.cRepMAName.Name = "cRepMAName"
        '
        'cRepBeginn
        '
        Me.cRepBeginn.DataPropertyName = "Beginn"
        Me.cRepBeginn.DefaultCellStyle.Format = "d"
        Me.cRepBeginn.HeaderText = "Beginn"
        Me.cRepBeginn.Name = "cRepBeginn"
        '
        'cRepEnde
        '
        Me.cRepEnde.DataPropertyName = "Ende"
        Me.cRepEnde.DefaultCellStyle.Format = "d"
        Me.cRepEnde.HeaderText = "Ende"
        Me.cRepEnde.Name = "cRepEnde"
        '
        'cRepIntervall
        '
        Me.cRepIntervall.DataPropertyName = "Intervall"
        Me.cRepIntervall.HeaderText = "Intervall (Tage)"
        Me.cRepIntervall.Name = "cRepIntervall"
        '
        'cRepZeiten
        '
        Me.cRepZeiten.DataPropertyName = "Zeiten"
        Me.cRepZeiten.HeaderText = "Zeiten"
        Me.cRepZeiten.Name = "cRepZeiten"
        '
        'cRepKommentar
        '
        Me.cRepKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cRepKommentar.DataPropertyName = "Kommentar"
        Me.cRepKommentar.HeaderText = "Kommentar"
        Me.cRepKommentar.MinimumWidth = 100
        Me.cRepKommentar.Name = "cRepKommentar"
        '
        'cRepStatusFull
        '
        Me.cRepStatusFull.DataPropertyName = "StatusFull"
        Me.cRepStatusFull.HeaderText = "Status"
        Me.cRepStatusFull.Name = "cRepStatusFull"
        '
        'frmSollOhneTurnusBestaetigen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 460)
        Me.Controls.Add(Me.tcDeviations)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.RibbonWithIcon
        Me.Image = My.Resources.ApoM_Icons.office_calendar_clock
        Me.MaximizeBox = True
        Me.Name = "frmSollOhneTurnusBestaetigen"
        Me.Text = "Turnusabweichungen verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tcDeviations, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tcDeviations.ResumeLayout(False)
        Me.tpOnce.ResumeLayout(False)
        CType(Me.dgOnce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRep.ResumeLayout(False)
        CType(Me.dgRep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdDeny As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdAccept As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents miComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickCommentOnOK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickCommentOnCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tcDeviations As System.Windows.Forms.TabControl
    Friend WithEvents tpOnce As System.Windows.Forms.TabPage
    Friend WithEvents dgOnce As System.Windows.Forms.DataGridView
    Friend WithEvents cMAName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cWochentag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cZeiten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSumme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMABestaetigt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cStatusFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpRep As System.Windows.Forms.TabPage
    Friend WithEvents dgRep As System.Windows.Forms.DataGridView
    Friend WithEvents cRepMAName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepBeginn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepEnde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepIntervall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepZeiten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepKommentar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRepStatusFull As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
