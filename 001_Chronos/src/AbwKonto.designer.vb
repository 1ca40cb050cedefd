<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AbwKonto
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsKonto = New System.Windows.Forms.ToolStrip()
        Me.tscmdUebertrag = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.dgKonto = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTagesdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAbwKommentarID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cManKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cbKontoname = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdStichtag = New System.Windows.Forms.ToolStripButton()
        Me.dsDate = New DRATEREX.DateSelectorItem()
        Me.tslblSaldo = New System.Windows.Forms.ToolStripLabel()
        Me.tslblSaldoDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsKonto.SuspendLayout()
        CType(Me.dgKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsKonto
        '
        Me.tsKonto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsKonto.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsKonto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdUebertrag, Me.ToolStripSeparator1, Me.tscmdNew, Me.tscmdEdit, Me.tscmdDel, Me.tscmdPrint})
        Me.tsKonto.Location = New System.Drawing.Point(0, 25)
        Me.tsKonto.Name = "tsKonto"
        Me.tsKonto.Size = New System.Drawing.Size(725, 25)
        Me.tsKonto.TabIndex = 4
        Me.tsKonto.Text = "ToolStrip1"
        '
        'tscmdUebertrag
        '
        Me.tscmdUebertrag.Image = My.Resources.ApoM_Icons.appointment_new
        Me.tscmdUebertrag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdUebertrag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdUebertrag.Name = "tscmdUebertrag"
        Me.tscmdUebertrag.Size = New System.Drawing.Size(146, 22)
        Me.tscmdUebertrag.Text = "&Übertrag festlegen"
        Me.tscmdUebertrag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdNew
        '
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(52, 22)
        Me.tscmdNew.Text = "&Neu"
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(96, 22)
        Me.tscmdEdit.Text = "&Bearbeiten"
        '
        'tscmdDel
        '
        Me.tscmdDel.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDel.Name = "tscmdDel"
        Me.tscmdDel.Size = New System.Drawing.Size(79, 22)
        Me.tscmdDel.Text = "&Löschen"
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(78, 22)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgKonto
        '
        Me.dgKonto.AllowUserToAddRows = False
        Me.dgKonto.AllowUserToDeleteRows = False
        Me.dgKonto.AllowUserToResizeRows = False
        Me.dgKonto.BackgroundColor = System.Drawing.Color.White
        Me.dgKonto.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgKonto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgKonto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cTagesdatum, Me.cAbwKommentarID, Me.cKommentar, Me.cManKommentar, Me.cWert})
        Me.dgKonto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgKonto.Location = New System.Drawing.Point(0, 50)
        Me.dgKonto.Margin = New System.Windows.Forms.Padding(0)
        Me.dgKonto.Name = "dgKonto"
        Me.dgKonto.ReadOnly = True
        Me.dgKonto.RowHeadersVisible = False
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgKonto.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgKonto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgKonto.Size = New System.Drawing.Size(725, 218)
        Me.dgKonto.TabIndex = 5
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cTagesdatum
        '
        Me.cTagesdatum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cTagesdatum.DataPropertyName = "Tagesdatum"
        Me.cTagesdatum.HeaderText = "Datum"
        Me.cTagesdatum.Name = "cTagesdatum"
        Me.cTagesdatum.ReadOnly = True
        Me.cTagesdatum.Width = 73
        '
        'cAbwKommentarID
        '
        Me.cAbwKommentarID.DataPropertyName = "KommentarID"
        Me.cAbwKommentarID.HeaderText = "ArtID"
        Me.cAbwKommentarID.Name = "cAbwKommentarID"
        Me.cAbwKommentarID.ReadOnly = True
        Me.cAbwKommentarID.Visible = False
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cKommentar.DataPropertyName = "Kommentar"
        Me.cKommentar.HeaderText = "Art"
        Me.cKommentar.MinimumWidth = 20
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.ReadOnly = True
        Me.cKommentar.Width = 50
        '
        'cManKommentar
        '
        Me.cManKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cManKommentar.DataPropertyName = "ManKommentar"
        Me.cManKommentar.HeaderText = "Kommentar"
        Me.cManKommentar.MinimumWidth = 25
        Me.cManKommentar.Name = "cManKommentar"
        Me.cManKommentar.ReadOnly = True
        '
        'cWert
        '
        Me.cWert.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cWert.DataPropertyName = "Wert"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "F2"
        Me.cWert.DefaultCellStyle = DataGridViewCellStyle4
        Me.cWert.HeaderText = "Wert"
        Me.cWert.Name = "cWert"
        Me.cWert.ReadOnly = True
        Me.cWert.Width = 62
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.cbKontoname, Me.ToolStripSeparator2, Me.tscmdStichtag, Me.dsDate, Me.tslblSaldo, Me.tslblSaldoDesc})
        Me.tsHead.Location = New System.Drawing.Point(0, 0)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(725, 25)
        Me.tsHead.TabIndex = 6
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(79, 22)
        Me.ToolStripLabel1.Text = "Kontoname"
        '
        'cbKontoname
        '
        Me.cbKontoname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKontoname.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cbKontoname.Name = "cbKontoname"
        Me.cbKontoname.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdStichtag
        '
        Me.tscmdStichtag.Image = My.Resources.Resources.CheckedFalse
        Me.tscmdStichtag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdStichtag.Name = "tscmdStichtag"
        Me.tscmdStichtag.Size = New System.Drawing.Size(78, 22)
        Me.tscmdStichtag.Text = "Stichtag"
        Me.tscmdStichtag.ToolTipText = "Stichtag:"
        '
        'dsDate
        '
        Me.dsDate.DateFormat = "dd.MM.yyyy"
        Me.dsDate.Image = My.Resources.ApoM_Icons.office_calendar
        Me.dsDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.dsDate.Name = "dsDate"
        Me.dsDate.Size = New System.Drawing.Size(108, 22)
        Me.dsDate.Text = "14.03.2019"
        Me.dsDate.Visible = False
        '
        'tslblSaldo
        '
        Me.tslblSaldo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslblSaldo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblSaldo.Name = "tslblSaldo"
        Me.tslblSaldo.Size = New System.Drawing.Size(38, 22)
        Me.tslblSaldo.Text = "0,00"
        Me.tslblSaldo.Visible = False
        '
        'tslblSaldoDesc
        '
        Me.tslblSaldoDesc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslblSaldoDesc.Name = "tslblSaldoDesc"
        Me.tslblSaldoDesc.Size = New System.Drawing.Size(83, 22)
        Me.tslblSaldoDesc.Text = "Kontosaldo:"
        Me.tslblSaldoDesc.Visible = False
        '
        'AbwKonto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.dgKonto)
        Me.Controls.Add(Me.tsKonto)
        Me.Controls.Add(Me.tsHead)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "AbwKonto"
        Me.Size = New System.Drawing.Size(725, 268)
        Me.tsKonto.ResumeLayout(False)
        Me.tsKonto.PerformLayout()
        CType(Me.dgKonto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsKonto As ToolStrip
    Friend WithEvents tscmdUebertrag As ToolStripButton
    Friend WithEvents dgKonto As DataGridView
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdNew As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tscmdDel As ToolStripButton
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cTagesdatum As DataGridViewTextBoxColumn
    Friend WithEvents cAbwKommentarID As DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As DataGridViewTextBoxColumn
    Friend WithEvents cManKommentar As DataGridViewTextBoxColumn
    Friend WithEvents cWert As DataGridViewTextBoxColumn
    Friend WithEvents tsHead As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents cbKontoname As ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tscmdStichtag As ToolStripButton
    Friend WithEvents dsDate As DRATEREX.DateSelectorItem
    Friend WithEvents tslblSaldo As ToolStripLabel
    Friend WithEvents tslblSaldoDesc As ToolStripLabel
End Class
