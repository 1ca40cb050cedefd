<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSollOhneTurnus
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSollOhneTurnus))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdNewRep = New System.Windows.Forms.ToolStripMenuItem()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.dgSollzeiten = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWeekday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSZ_SumTag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPause = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMABestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChefBestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsOnetimeDeviation = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tsccbStatus_OnetimeDeviation = New Chronos.ToolStripCheckedComboBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.dgSollzeitenZyklisch = New System.Windows.Forms.DataGridView()
        Me.cIDzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginnzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEndezyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cZeitenzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIntervall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentarzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMABestaetigtzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChefBestaetigtzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusIDzyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatuszyk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsPeriodicDeviation = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsccbStatus_RepeatingDeviation = New Chronos.ToolStripCheckedComboBox()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.kbDetails = New Chronos.KontoBlock()
        Me.tsHeader.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.dgSollzeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsOnetimeDeviation.SuspendLayout()
        CType(Me.dgSollzeitenZyklisch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsPeriodicDeviation.SuspendLayout()
        Me.tlpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tscmdLoeschen, Me.tscmdEdit, Me.tslblUsername, Me.tscmdNew})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(928, 39)
        Me.tsHeader.TabIndex = 87
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(36, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(112, 36)
        Me.tscmdEdit.Text = "&Bearbeiten"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(112, 36)
        Me.tslblUsername.Text = "Eddie Murphy"
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdNewRep})
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(80, 36)
        Me.tscmdNew.Text = "&Neu"
        '
        'tscmdNewRep
        '
        Me.tscmdNewRep.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNewRep.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNewRep.Name = "tscmdNewRep"
        Me.tscmdNewRep.Size = New System.Drawing.Size(177, 38)
        Me.tscmdNewRep.Text = "Neu (zyklisch)"
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(3, 143)
        Me.scMain.Name = "scMain"
        Me.scMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.dgSollzeiten)
        Me.scMain.Panel1.Controls.Add(Me.tsOnetimeDeviation)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.dgSollzeitenZyklisch)
        Me.scMain.Panel2.Controls.Add(Me.tsPeriodicDeviation)
        Me.scMain.Size = New System.Drawing.Size(928, 469)
        Me.scMain.SplitterDistance = 296
        Me.scMain.TabIndex = 88
        '
        'dgSollzeiten
        '
        Me.dgSollzeiten.AllowUserToAddRows = False
        Me.dgSollzeiten.AllowUserToDeleteRows = False
        Me.dgSollzeiten.AllowUserToResizeRows = False
        Me.dgSollzeiten.BackgroundColor = System.Drawing.Color.White
        Me.dgSollzeiten.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgSollzeiten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgSollzeiten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cDatum, Me.cWeekday, Me.cZeiten, Me.cSZ_SumTag, Me.cDiff, Me.cPause, Me.cKommentar, Me.cMABestaetigt, Me.cChefBestaetigt, Me.cStatus, Me.cStatusFull})
        Me.dgSollzeiten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSollzeiten.Location = New System.Drawing.Point(0, 27)
        Me.dgSollzeiten.MultiSelect = False
        Me.dgSollzeiten.Name = "dgSollzeiten"
        Me.dgSollzeiten.ReadOnly = True
        Me.dgSollzeiten.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgSollzeiten.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgSollzeiten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSollzeiten.Size = New System.Drawing.Size(928, 269)
        Me.dgSollzeiten.TabIndex = 4
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cDatum
        '
        Me.cDatum.DataPropertyName = "Tagesdatum"
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        '
        'cWeekday
        '
        Me.cWeekday.DataPropertyName = "Wochentag"
        Me.cWeekday.HeaderText = "Tag"
        Me.cWeekday.Name = "cWeekday"
        Me.cWeekday.ReadOnly = True
        Me.cWeekday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cZeiten
        '
        Me.cZeiten.DataPropertyName = "Zeiten"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cZeiten.DefaultCellStyle = DataGridViewCellStyle2
        Me.cZeiten.HeaderText = "Zeiten"
        Me.cZeiten.MinimumWidth = 30
        Me.cZeiten.Name = "cZeiten"
        Me.cZeiten.ReadOnly = True
        '
        'cSZ_SumTag
        '
        Me.cSZ_SumTag.DataPropertyName = "SollArbeitszeit_SumTag"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "F2"
        Me.cSZ_SumTag.DefaultCellStyle = DataGridViewCellStyle3
        Me.cSZ_SumTag.FillWeight = 80.0!
        Me.cSZ_SumTag.HeaderText = "Σ Tag"
        Me.cSZ_SumTag.Name = "cSZ_SumTag"
        Me.cSZ_SumTag.ReadOnly = True
        Me.cSZ_SumTag.Width = 80
        '
        'cDiff
        '
        Me.cDiff.DataPropertyName = "Diff"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "F2"
        Me.cDiff.DefaultCellStyle = DataGridViewCellStyle4
        Me.cDiff.HeaderText = "Diff"
        Me.cDiff.Name = "cDiff"
        Me.cDiff.ReadOnly = True
        '
        'cPause
        '
        Me.cPause.DataPropertyName = "Pause"
        DataGridViewCellStyle5.Format = "N2"
        Me.cPause.DefaultCellStyle = DataGridViewCellStyle5
        Me.cPause.HeaderText = "Pause"
        Me.cPause.Name = "cPause"
        Me.cPause.ReadOnly = True
        Me.cPause.Visible = False
        '
        'cKommentar
        '
        Me.cKommentar.DataPropertyName = "Kommentar"
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cKommentar.DefaultCellStyle = DataGridViewCellStyle6
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 60
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.ReadOnly = True
        '
        'cMABestaetigt
        '
        Me.cMABestaetigt.DataPropertyName = "MABestaetigt"
        Me.cMABestaetigt.HeaderText = "MA bestätigt"
        Me.cMABestaetigt.Name = "cMABestaetigt"
        Me.cMABestaetigt.ReadOnly = True
        '
        'cChefBestaetigt
        '
        Me.cChefBestaetigt.DataPropertyName = "ChefBestaetigt"
        Me.cChefBestaetigt.HeaderText = "Chef bestätigt"
        Me.cChefBestaetigt.Name = "cChefBestaetigt"
        Me.cChefBestaetigt.ReadOnly = True
        '
        'cStatus
        '
        Me.cStatus.DataPropertyName = "Status"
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
        'tsOnetimeDeviation
        '
        Me.tsOnetimeDeviation.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsOnetimeDeviation.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsOnetimeDeviation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.tsccbStatus_OnetimeDeviation, Me.ToolStripLabel3})
        Me.tsOnetimeDeviation.Location = New System.Drawing.Point(0, 0)
        Me.tsOnetimeDeviation.Name = "tsOnetimeDeviation"
        Me.tsOnetimeDeviation.Size = New System.Drawing.Size(928, 27)
        Me.tsOnetimeDeviation.TabIndex = 3
        Me.tsOnetimeDeviation.Text = "ToolStrip3"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(188, 24)
        Me.ToolStripLabel2.Text = "Einmalige Abweichungen"
        '
        'tsccbStatus_OnetimeDeviation
        '
        Me.tsccbStatus_OnetimeDeviation.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsccbStatus_OnetimeDeviation.Name = "tsccbStatus_OnetimeDeviation"
        Me.tsccbStatus_OnetimeDeviation.Size = New System.Drawing.Size(175, 24)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(81, 24)
        Me.ToolStripLabel3.Text = "Statusfilter"
        '
        'dgSollzeitenZyklisch
        '
        Me.dgSollzeitenZyklisch.AllowUserToAddRows = False
        Me.dgSollzeitenZyklisch.AllowUserToDeleteRows = False
        Me.dgSollzeitenZyklisch.AllowUserToResizeRows = False
        Me.dgSollzeitenZyklisch.BackgroundColor = System.Drawing.Color.White
        Me.dgSollzeitenZyklisch.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgSollzeitenZyklisch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgSollzeitenZyklisch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cIDzyk, Me.cBeginnzyk, Me.cEndezyk, Me.cZeitenzyk, Me.cIntervall, Me.cKommentarzyk, Me.cMABestaetigtzyk, Me.cChefBestaetigtzyk, Me.cStatusIDzyk, Me.cStatuszyk})
        Me.dgSollzeitenZyklisch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSollzeitenZyklisch.Location = New System.Drawing.Point(0, 27)
        Me.dgSollzeitenZyklisch.MultiSelect = False
        Me.dgSollzeitenZyklisch.Name = "dgSollzeitenZyklisch"
        Me.dgSollzeitenZyklisch.ReadOnly = True
        Me.dgSollzeitenZyklisch.RowHeadersVisible = False
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.dgSollzeitenZyklisch.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgSollzeitenZyklisch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSollzeitenZyklisch.Size = New System.Drawing.Size(928, 142)
        Me.dgSollzeitenZyklisch.TabIndex = 5
        '
        'cIDzyk
        '
        Me.cIDzyk.DataPropertyName = "ID"
        Me.cIDzyk.HeaderText = "ID"
        Me.cIDzyk.Name = "cIDzyk"
        Me.cIDzyk.ReadOnly = True
        Me.cIDzyk.Visible = False
        '
        'cBeginnzyk
        '
        Me.cBeginnzyk.DataPropertyName = "Beginn"
        Me.cBeginnzyk.HeaderText = "Von"
        Me.cBeginnzyk.Name = "cBeginnzyk"
        Me.cBeginnzyk.ReadOnly = True
        '
        'cEndezyk
        '
        Me.cEndezyk.DataPropertyName = "Ende"
        Me.cEndezyk.HeaderText = "Bis"
        Me.cEndezyk.Name = "cEndezyk"
        Me.cEndezyk.ReadOnly = True
        Me.cEndezyk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cZeitenzyk
        '
        Me.cZeitenzyk.DataPropertyName = "Zeiten"
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cZeitenzyk.DefaultCellStyle = DataGridViewCellStyle8
        Me.cZeitenzyk.HeaderText = "Zeiten"
        Me.cZeitenzyk.MinimumWidth = 30
        Me.cZeitenzyk.Name = "cZeitenzyk"
        Me.cZeitenzyk.ReadOnly = True
        '
        'cIntervall
        '
        Me.cIntervall.DataPropertyName = "Intervall"
        Me.cIntervall.HeaderText = "Intervall"
        Me.cIntervall.Name = "cIntervall"
        Me.cIntervall.ReadOnly = True
        '
        'cKommentarzyk
        '
        Me.cKommentarzyk.DataPropertyName = "Kommentar"
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cKommentarzyk.DefaultCellStyle = DataGridViewCellStyle9
        Me.cKommentarzyk.HeaderText = "Kommentar"
        Me.cKommentarzyk.MinimumWidth = 60
        Me.cKommentarzyk.Name = "cKommentarzyk"
        Me.cKommentarzyk.ReadOnly = True
        '
        'cMABestaetigtzyk
        '
        Me.cMABestaetigtzyk.DataPropertyName = "MABestaetigt"
        Me.cMABestaetigtzyk.HeaderText = "MA bestätigt"
        Me.cMABestaetigtzyk.Name = "cMABestaetigtzyk"
        Me.cMABestaetigtzyk.ReadOnly = True
        '
        'cChefBestaetigtzyk
        '
        Me.cChefBestaetigtzyk.DataPropertyName = "ChefBestaetigt"
        Me.cChefBestaetigtzyk.HeaderText = "Chef bestätigt"
        Me.cChefBestaetigtzyk.Name = "cChefBestaetigtzyk"
        Me.cChefBestaetigtzyk.ReadOnly = True
        '
        'cStatusIDzyk
        '
        Me.cStatusIDzyk.DataPropertyName = "Status"
        Me.cStatusIDzyk.HeaderText = "StatusID"
        Me.cStatusIDzyk.Name = "cStatusIDzyk"
        Me.cStatusIDzyk.ReadOnly = True
        Me.cStatusIDzyk.Visible = False
        '
        'cStatuszyk
        '
        Me.cStatuszyk.DataPropertyName = "StatusFull"
        Me.cStatuszyk.HeaderText = "Status"
        Me.cStatuszyk.Name = "cStatuszyk"
        Me.cStatuszyk.ReadOnly = True
        '
        'tsPeriodicDeviation
        '
        Me.tsPeriodicDeviation.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsPeriodicDeviation.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPeriodicDeviation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsccbStatus_RepeatingDeviation, Me.ToolStripLabel4})
        Me.tsPeriodicDeviation.Location = New System.Drawing.Point(0, 0)
        Me.tsPeriodicDeviation.Name = "tsPeriodicDeviation"
        Me.tsPeriodicDeviation.Size = New System.Drawing.Size(928, 27)
        Me.tsPeriodicDeviation.TabIndex = 0
        Me.tsPeriodicDeviation.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(185, 24)
        Me.ToolStripLabel1.Text = "Zyklische Abweichungen"
        '
        'tsccbStatus_RepeatingDeviation
        '
        Me.tsccbStatus_RepeatingDeviation.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsccbStatus_RepeatingDeviation.Name = "tsccbStatus_RepeatingDeviation"
        Me.tsccbStatus_RepeatingDeviation.Size = New System.Drawing.Size(175, 24)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(81, 24)
        Me.ToolStripLabel4.Text = "Statusfilter"
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpHeader.ColumnCount = 2
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.Controls.Add(Me.kbDetails, 0, 0)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(3, 69)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 1
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(928, 74)
        Me.tlpHeader.TabIndex = 89
        '
        'kbDetails
        '
        Me.kbDetails.AutoSize = True
        Me.kbDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.kbDetails.CompanyId = 0
        Me.kbDetails.Location = New System.Drawing.Point(4, 3)
        Me.kbDetails.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.kbDetails.Name = "kbDetails"
        Me.kbDetails.Size = New System.Drawing.Size(304, 68)
        Me.kbDetails.TabIndex = 0
        Me.kbDetails.UserId = 0
        '
        'frmSollOhneTurnus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 615)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog_Green
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.Resources.green_glossy_dot
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(545, 304)
        Me.Name = "frmSollOhneTurnus"
        Me.Text = "Turnusabweichungen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpHeader, 0)
        Me.Controls.SetChildIndex(Me.scMain, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel1.PerformLayout()
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.Panel2.PerformLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        CType(Me.dgSollzeiten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsOnetimeDeviation.ResumeLayout(False)
        Me.tsOnetimeDeviation.PerformLayout()
        CType(Me.dgSollzeitenZyklisch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsPeriodicDeviation.ResumeLayout(False)
        Me.tsPeriodicDeviation.PerformLayout()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents dgSollzeiten As DataGridView
    Friend WithEvents tsOnetimeDeviation As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents tsPeriodicDeviation As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents dgSollzeitenZyklisch As DataGridView
    Friend WithEvents tsccbStatus_OnetimeDeviation As ToolStripCheckedComboBox
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents tsccbStatus_RepeatingDeviation As ToolStripCheckedComboBox
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents tscmdNew As ToolStripSplitButton
    Friend WithEvents tscmdNewRep As ToolStripMenuItem
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents cIDzyk As DataGridViewTextBoxColumn
    Friend WithEvents cBeginnzyk As DataGridViewTextBoxColumn
    Friend WithEvents cEndezyk As DataGridViewTextBoxColumn
    Friend WithEvents cZeitenzyk As DataGridViewTextBoxColumn
    Friend WithEvents cIntervall As DataGridViewTextBoxColumn
    Friend WithEvents cKommentarzyk As DataGridViewTextBoxColumn
    Friend WithEvents cMABestaetigtzyk As DataGridViewTextBoxColumn
    Friend WithEvents cChefBestaetigtzyk As DataGridViewTextBoxColumn
    Friend WithEvents cStatusIDzyk As DataGridViewTextBoxColumn
    Friend WithEvents cStatuszyk As DataGridViewTextBoxColumn
    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents kbDetails As KontoBlock
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cDatum As DataGridViewTextBoxColumn
    Friend WithEvents cWeekday As DataGridViewTextBoxColumn
    Friend WithEvents cZeiten As DataGridViewTextBoxColumn
    Friend WithEvents cSZ_SumTag As DataGridViewTextBoxColumn
    Friend WithEvents cDiff As DataGridViewTextBoxColumn
    Friend WithEvents cPause As DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As DataGridViewTextBoxColumn
    Friend WithEvents cMABestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cChefBestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cStatus As DataGridViewTextBoxColumn
    Friend WithEvents cStatusFull As DataGridViewTextBoxColumn
End Class
