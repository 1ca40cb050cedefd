' Edits the list of employee functions for the current company: a grid of functions with bound
' detail controls for name, short name, colour, staffing mode and an hourly per-weekday minimum
' table. Load builds the 24-hour helper table, and Shown then calls ReloadForm, which fetches the
' table, binds the grid and rebinds the detail controls. Selecting a function unpacks its stored
' hourly string into the helper table. Editing the helper table or the from/to hours packs it back
' into the function row. Save commits pending edits, checks names, writes each added or modified
' row through SetFunktion and reloads; Delete removes a row from the database at once.
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter
Imports Chronos.TimeWalker
Imports System.ComponentModel

Public Class frmFunctions
    Inherits ATFormEx

    ''' <summary>
    ''' Table from GetFunktionen for the current company, replaced on every reload. The grid and all
    ''' detail controls bind to it, and its pending changes decide whether closing asks to save.
    ''' </summary>
    Private dtFunctions As DataTable

    ''' <summary>
    ''' Positions of the function grid's columns, used as cell indexes.
    ''' </summary>
    Public Enum enDG
        ID
        intFarbe
        Farbe
        Name
    End Enum

    ''' <summary>
    ''' Same order as the columns CreateMinAnzAdvTable adds: the hour text, then one count per
    ''' weekday from Monday to Sunday.
    ''' </summary>
    Public Enum enDG_AdvAnz
        Zeit
        Mo
        Di
        Mi
        [Do]
        Fr
        Sa
        So
    End Enum

    ''' <summary>
    ''' DataRowView holds typed values as a proposed version until EndEdit, so both ends are
    ''' committed before GetChanges is checked. If Yes is chosen and changes remain afterwards, the
    ''' close is cancelled. That happens when the save stopped on a missing name or failed.
    ''' </summary>
    Private Sub frmFunctions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        dgFunctions.EndEdit()
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If
        If dtFunctions.GetChanges().HasRows() Then
            Select Case ShowMessage.SaveChanges()
                Case System.Windows.Forms.DialogResult.Yes
                    tscmdSave_Click(tscmdSave, EventArgs.Empty)
                    If dtFunctions.GetChanges().HasRows() Then e.Cancel = True

                Case System.Windows.Forms.DialogResult.No

                Case System.Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The helper table must exist before any row becomes current, because
    ''' dgFunctions_CurrentRowChanged casts dgMinAnzAdvanced.DataSource to a DataTable. Load runs
    ''' before Shown, and ReloadForm only runs from Shown.
    ''' </summary>
    Private Sub frmFunctions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        ssFooter.BackColor = Base.ColorTable.Background.Form_Light
        Me.CompanyIDLabel = tslblFirmaID
        dgFunctions.HighlightIgnoreCols = New Integer() {enDG.Farbe}

        FillCB.mdlMySQL.[Enum](cbMinAnzMode, TimeWalker.MinAnzMode.Off.ToDataTable(), False)
        dgMinAnzAdvanced.AutoGenerateColumns = False
        cTime.DefaultCellStyle.BackColor = Base.ColorTable.Background.DatagridCell_Disabled
        CreateMinAnzAdvTable()
    End Sub

    ''' <summary>
    ''' Paints the form before the blocking reload so it does not appear blank while data loads.
    ''' </summary>
    Private Sub frmFunctions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Buttons are disabled and ATFormReloading is set for the whole reload. The Catch only shows
    ''' the error, so the buttons and flag are always reset afterwards.
    ''' </summary>
    Private Sub ReloadForm()
        Using New Base.WaitCursor
            Me.ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdSave.Enabled = False
            ckAllowFeeEdit.Visible = Settings.Settings.Companys(CompanyId).ActivateFeeGroups
            Try
                Using New RememberDGRow(dgFunctions)
                    dgFunctions.AutoGenerateColumns = False
                    dtFunctions = mdlQuery_Mitarbeiter.GetFunktionen(CompanyId)
                    dgFunctions.DataSource = dtFunctions
                End Using
                ' Detail controls are rebound after the grid so they follow the newly loaded table
                ' rather than the one it replaced.
                BindDatatable()

            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Aktualisieren des Formulars.")
            End Try
            tscmdRefresh.Enabled = True
            tscmdSave.Enabled = True
            Me.ATFormReloading = False
        End Using
    End Sub

    ''' <summary>
    ''' Clears every binding before adding it again, because a control cannot hold two bindings for
    ''' the same property. Each binding writes back on every property change, so edits reach the row
    ''' before focus leaves the control.
    ''' </summary>
    Private Sub BindDatatable()
        If dtFunctions IsNot Nothing Then
            txtName.DataBindings.Clear()
            txtKurz.DataBindings.Clear()
            ckKurzPrint.DataBindings.Clear()
            cbMinAnzMode.DataBindings.Clear()
            nudMinAnz.DataBindings.Clear()
            ckAllowFeeEdit.DataBindings.Clear()

            txtName.DataBindings.Add("Text", dtFunctions, enGetFunktionen.Name.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            txtKurz.DataBindings.Add("Text", dtFunctions, enGetFunktionen.Kurz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckKurzPrint.DataBindings.Add("CheckState", dtFunctions, enGetFunktionen.ShowKurz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            cbMinAnzMode.DataBindings.Add("SelectedValue", dtFunctions, enGetFunktionen.MinAnzMode.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            nudMinAnz.DataBindings.Add("Value", dtFunctions, enGetFunktionen.MinAnz.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            ckAllowFeeEdit.DataBindings.Add("Checked", dtFunctions, enGetFunktionen.AllowFeeEdit.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
        End If
    End Sub

    ''' <summary>
    ''' Runs on each selection change. It sets the colour button from the hidden integer colour and
    ''' fills the 24-hour helper table from column 9, using column 7 as the start hour and column 8
    ''' as the end hour.
    ''' </summary>
    Private Sub dgFunctions_CurrentRowChanged(sender As Object, e As EventArgs) Handles dgFunctions.CurrentRowChanged
        Dim cBack As Color = Color.White

        Dim tRow As DataGridViewRow = dgFunctions.CurrentRow
        If ((tRow IsNot Nothing)) Then
            If tRow.Cells(enDG.intFarbe).Value IsNot Nothing Then
                Dim intColor As Integer = 0
                Dim tCell As DataGridViewCell = tRow.Cells(enDG.intFarbe)
                ' A null, DBNull, unparsable or zero colour keeps the button white.
                If tCell IsNot Nothing AndAlso tCell.Value IsNot Nothing AndAlso Not IsDBNull(tCell.Value) AndAlso Int32.TryParse(tCell.Value.ToString, intColor) AndAlso intColor <> 0 Then
                    cBack = Color.FromArgb(intColor)
                End If
            End If

            Dim dr As DataRowView = DirectCast(tRow.DataBoundItem, DataRowView)


            txtMinAnzAdvancedFrom.Text = dr(7).ToString.ToTimeShort
            txtMinAnzAdvancedTo.Text = dr(8).ToString.ToTimeShort

            Dim strMinAnzAdvanced As String = dr(9).ToString
            ' Column 9 holds one line per hour, "hour;Mo;Di;Mi;Do;Fr;Sa;So". For example,
            ' "08:00;2;0;0;0;0;0;0" puts 2 into Monday at 08:00.
            Dim sStrMinAnzAdvanced() As String = Split(strMinAnzAdvanced, Environment.NewLine)
            Dim dtMinAnzAdv As DataTable = DirectCast(dgMinAnzAdvanced.DataSource, DataTable)
            For Each row As DataRow In dtMinAnzAdv.Rows
                Dim bFoundTime As Boolean = False
                Dim strTime As String = row(cTime.Index).ToString
                For Each strMinAnzAdvancedRow As String In sStrMinAnzAdvanced
                    Dim sStrMinAnzAdvancedRow() As String = strMinAnzAdvancedRow.Split(";"c)

                    Dim tTime As String = sStrMinAnzAdvancedRow(0).Trim
                    If tTime = strTime Then
                        ' Copies the seven weekday values by position into columns 1 through So,
                        ' and marks the hour as shown.
                        For i As Integer = 1 To dtMinAnzAdv.Columns("So").Ordinal
                            row(i) = sStrMinAnzAdvancedRow(i)
                        Next
                        row(dtMinAnzAdv.Columns("Visible").Ordinal) = 1
                        bFoundTime = True
                    End If
                Next

                ' Hours missing from the stored string are zeroed, and the zeroing includes
                ' Visible.
                If Not bFoundTime Then
                    For i As Integer = 1 To dtMinAnzAdv.Columns("Visible").Ordinal
                        row(i) = 0
                    Next
                End If
            Next

            ' Visible is then recomputed from the from/to range, so that range decides which hours
            ' are shown.
            RefreshMinAnzAdvGridLines()
        End If

        cmdColor.BackColor = cBack
    End Sub

    ''' <summary>
    ''' Paints each row's Farbe cell with its integer ARGB colour, for example -16776961 gives
    ''' opaque blue. Zero, or text that does not parse such as a DBNull value, leaves the cell
    ''' white. Selection colour is set too, so the swatch stays visible on the selected row.
    ''' </summary>
    Private Sub dgFunctions_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgFunctions.DataBindingComplete
        For Each row As DataGridViewRow In dgFunctions.Rows
            Dim cBack As Color = Color.White

            If row.Cells(enDG.intFarbe).Value IsNot Nothing Then
                Dim intColor As Integer = 0
                If Int32.TryParse(row.Cells(enDG.intFarbe).Value.ToString, intColor) Then
                    If intColor <> 0 Then
                        cBack = Color.FromArgb(intColor)
                    End If
                End If
                row.Cells(enDG.Farbe).Style.BackColor = cBack
                row.Cells(enDG.Farbe).Style.SelectionBackColor = cBack
            End If
        Next
    End Sub

    ''' <summary>
    ''' The new row takes the table's column defaults and has no ID, so on save it is sent with ID
    ''' 0. Focus goes to the name box because save refuses unnamed rows.
    ''' </summary>
    Private Sub tscmdAdd_Click(sender As Object, e As EventArgs) Handles tscmdAdd.Click
        Dim tRow As DataRow

        tRow = dtFunctions.NewRow
        dtFunctions.Rows.Add(tRow)
        dgFunctions.SelectLastRow()
        txtName.Focus()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ' Focus is taken off the bound editors so their validation and LostFocus handlers commit
        ' before the table is replaced.
        lblNameDesc.Focus()
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Deletion goes straight to the database and does not wait for Save. A function still assigned
    ''' to any employee is refused. For a row never saved, the DBNull ID becomes 0.
    ''' </summary>
    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        If ((dgFunctions.CurrentRow IsNot Nothing)) AndAlso (Not dgFunctions.CurrentRow.IsNewRow) Then
            Dim intFunktion_ID As Integer = (If(IsDBNull(dgFunctions.CurrentRow.Cells(enDG.ID).Value), 0, CInt(dgFunctions.CurrentRow.Cells(enDG.ID).Value)))
            If mdlQuery_Mitarbeiter.GetMemberByFunction_Count(intFunktion_ID) > 0 Then
                ShowMessage.Information("Die ausgewälte Funktion wird noch bei einem oder mehreren Mitarbeitern verwendet und kann daher nicht gelöscht werden.")
            Else
                If System.Windows.Forms.DialogResult.Yes = ShowMessage.Question("Möchten Sie die Funktion '" & dgFunctions.CurrentRow.Cells(enDG.Name).Value.ToString() & "' löschen?", "", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) Then
                    Using New RememberDGRow(dgFunctions)
                        Dim drDel As DataRow = CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView).Row
                        mdlQuery_Mitarbeiter.DelFunktion(intFunktion_ID)
                        If dtFunctions.GetChanges().HasRows() Then
                            ' Other roles have unsaved edits, so only the deleted row is taken out of the table.
                            ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
                            dgFunctions.CurrentCell = Nothing
                            drDel.Delete()
                            ' Delete on a row that was never saved detaches it at once. Only a
                            ' previously saved row reaches Deleted and needs AcceptChanges to
                            ' leave the pending changes.
                            If drDel.RowState = DataRowState.Deleted Then drDel.AcceptChanges()
                        Else
                            ReloadForm()
                        End If
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus, helper-grid and row commits run before anything is read. Unsaved edits stay in the
    ''' table until ReloadForm replaces them after a successful write.
    ''' </summary>
    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        lblNameDesc.Focus()

        dgMinAnzAdvanced.EndEdit()
        Dim currentCell As DataGridViewCell = dgMinAnzAdvanced.CurrentCell
        ' Clearing and restoring the current cell ends the helper grid's edit and raises its cell
        ' validation. dgMinAnzAdvanced_CellValidated then repacks the hourly string into column 9
        ' before it is saved.
        dgMinAnzAdvanced.CurrentCell = Nothing
        dgMinAnzAdvanced.CurrentCell = currentCell

        If ((dgMinAnzAdvanced.CurrentRow IsNot Nothing)) Then
            CType(dgMinAnzAdvanced.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

        dgFunctions.EndEdit()
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

        Using New Base.WaitCursor
            tscmdSave.Enabled = False
            tscmdRefresh.Enabled = False
            Try
                ' Checks every row before writing any. The first unnamed row is selected and the
                ' method leaves. That Exit Sub still runs the Finally, so the buttons come back
                ' on.
                For Each dr As DataGridViewRow In dgFunctions.Rows
                    If dr.Cells(enDG.Name).Value.ToString.Trim.Length = 0 Then
                        ShowMessage.Information("Funktion Nummer " & (dr.Index + 1).ToString & " hat keinen Namen. Speichern abgebrochen.")
                        If ((dgFunctions.CurrentCell IsNot Nothing)) Then
                            dgFunctions.CurrentCell = dr.Cells(dgFunctions.CurrentCell.ColumnIndex)
                        End If
                        txtName.Focus()
                        txtName.SelectAll()
                        Exit Sub
                    End If
                Next

                If ((dgFunctions.CurrentRow IsNot Nothing)) Then
                    CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView).EndEdit()
                End If

                If dtFunctions.GetChanges().HasRows() Then
                    ' Only Added and Modified rows are written here. Deleted rows have already
                    ' been removed from the database by tscmdLoeschen_Click.
                    For Each dr As DataRow In dtFunctions.GetChanges.Rows
                        Select Case dr.RowState
                            Case DataRowState.Added, DataRowState.Modified
                                Dim tRandom As Random
                                Dim tColor As Color
                                ' A new row without a colour, whether DBNull or 0, gets a random
                                ' opaque colour. Each channel is drawn from Random.Next(0, 255),
                                ' whose upper bound is exclusive.
                                If dr.RowState = DataRowState.Added AndAlso (IsDBNull(dr(10)) OrElse CInt(dr(10)) = 0) Then
                                    tRandom = New Random
                                    tColor = Color.FromArgb(255, tRandom.Next(0, 255), tRandom.Next(0, 255), tRandom.Next(0, 255))
                                    dr(10) = tColor.ToArgb
                                End If

                                ' Column positions passed in order: 0 is the ID, with 0 for new
                                ' rows. Columns 2 and 3 are the names, 4 is the short-name flag, 5
                                ' is the mode, 6 is the count, 7 and 8 are the from/to times, 9 is
                                ' the hourly string, 10 is the colour and 11 is the fee-edit flag.
                                ' The flags are true only when the value is 1.
                                mdlQuery_Mitarbeiter.SetFunktion(If(IsDBNull(dr(0)), 0, CInt(dr(0))),
                                                                 CompanyId,
                                                                 dr(2).ToString,
                                                                 dr(3).ToString,
                                                                 CInt(dr(4)) = 1,
                                                                 CType(dr(5), TimeWalker.MinAnzMode),
                                                                 CInt(dr(6)),
                                                                 CType(If(IsDBNull(dr(7)), New TimeSpan, dr(7)), TimeSpan),
                                                                 CType(If(IsDBNull(dr(8)), New TimeSpan, dr(8)), TimeSpan),
                                                                 CStr(dr(9)),
                                                                 CInt(dr(10)),
                                                                 CInt(dr(11)) = 1)

                        End Select
                    Next

                End If
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Speichern der Funktionen.")
                Exit Sub
            Finally
                tscmdSave.Enabled = True
                tscmdRefresh.Enabled = True
            End Try
        End Using

        ' Replaces the table with fresh data from the database after a save. A failed save and the
        ' early Exit Sub for a missing name skip this and keep the edits.
        ReloadForm()
    End Sub

    ''' <summary>
    ''' The chosen colour is written as ARGB into the hidden intFarbe cell, which marks the row
    ''' modified. The Farbe swatch is repainted directly instead of waiting for DataBindingComplete.
    ''' </summary>
    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        If dgFunctions.CurrentRow IsNot Nothing AndAlso System.Windows.Forms.DialogResult.OK = cdColor.ShowDialog(Me) Then
            cmdColor.BackColor = cdColor.Color
            dgFunctions.CurrentRow.Cells(enDG.intFarbe).Value = cdColor.Color.ToArgb
            dgFunctions.CurrentRow.Cells(enDG.Farbe).Style.BackColor = cdColor.Color
            dgFunctions.CurrentRow.Cells(enDG.Farbe).Style.SelectionBackColor = cdColor.Color
            ' ToArgb is 0 only for fully transparent black, the value the rest of the form treats
            ' as no colour.
            If ((cdColor.Color.ToArgb = 0)) Then
                cmdColor.Text = "keine Farbe"
            Else
                cmdColor.Text = ""
            End If
        End If
    End Sub

#Region "Mindestanzahl Advanced"

    Private Sub txtMinAnzAdvancedFrom_TextChanged(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedFrom.TextChanged

    End Sub

    ''' <summary>
    ''' Rounds the start to a whole hour and clamps it to no later than the end box's hour. For
    ''' example, a start of 09:00 with "06:00" in the end box becomes "06:00". Empty or unparsable
    ''' text cancels validation, which keeps the focus in the box.
    ''' </summary>
    Private Sub txtMinAnzAdvancedFrom_Validating(sender As Object, e As CancelEventArgs) Handles txtMinAnzAdvancedFrom.Validating
        Dim sTime As String = txtMinAnzAdvancedFrom.Text.ToTimeShort.ToString
        Dim timeTo As TimeSpan = Nothing
        If sTime.Length > 0 AndAlso TimeSpan.TryParse(sTime & ":00", timeTo) Then
            Dim intHours As Integer = timeTo.Hours
            ' Reads the other box directly. An end box that TimeSpan.TryParse does not accept
            ' leaves the start unclamped.
            Dim timeOther As TimeSpan
            If TimeSpan.TryParse(txtMinAnzAdvancedTo.Text, timeOther) Then intHours = Math.Min(intHours, timeOther.Hours)

            txtMinAnzAdvancedFrom.Text = intHours.ToString.PadLeft(2, "0"c) & ":00"
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the start in column 7 and re-filters the hourly grid to the new range.
    ''' </summary>
    Private Sub txtMinAnzAdvancedFrom_Validated(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedFrom.Validated
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            Dim dr As DataRowView = DirectCast(dgFunctions.CurrentRow.DataBoundItem, DataRowView)
            dr(7) = txtMinAnzAdvancedFrom.Text

            RefreshMinAnzAdvGridLines()
        End If
    End Sub

    Private Sub txtMinAnzAdvancedTo_TextChanged(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedTo.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors the start box: rounds to a whole hour and clamps the end to no earlier than the
    ''' start's hour. For example, an end of 05:00 with "08:00" as the start becomes "08:00".
    ''' </summary>
    Private Sub txtMinAnzAdvancedTo_Validating(sender As Object, e As CancelEventArgs) Handles txtMinAnzAdvancedTo.Validating
        Dim sTime As String = txtMinAnzAdvancedTo.Text.ToTimeShort.ToString
        Dim timeTo As TimeSpan = Nothing
        If sTime.Length > 0 AndAlso TimeSpan.TryParse(sTime & ":00", timeTo) Then
            Dim intHours As Integer = timeTo.Hours
            Dim timeOther As TimeSpan
            If TimeSpan.TryParse(txtMinAnzAdvancedFrom.Text, timeOther) Then intHours = Math.Max(intHours, timeOther.Hours)

            txtMinAnzAdvancedTo.Text = intHours.ToString.PadLeft(2, "0"c) & ":00"
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the end in column 8 and re-filters the hourly grid.
    ''' </summary>
    Private Sub txtMinAnzAdvancedTo_Validated(sender As Object, e As EventArgs) Handles txtMinAnzAdvancedTo.Validated
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            Dim dr As DataRowView = DirectCast(dgFunctions.CurrentRow.DataBoundItem, DataRowView)
            dr(8) = txtMinAnzAdvancedTo.Text

            RefreshMinAnzAdvGridLines()
        End If
    End Sub

    ''' <summary>
    ''' Sets Visible for each hour inside the inclusive from/to range. The table's RowFilter then
    ''' hides the rest. For example, 08:00 to 18:00 shows 11 rows. With DBNull in both columns, only
    ''' 00:00 is shown.
    ''' </summary>
    Private Sub RefreshMinAnzAdvGridLines()
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            Dim dt As DataTable = DirectCast(dgMinAnzAdvanced.DataSource, DataTable)

            Dim drv As DataRowView = CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView)
            Dim tsFrom As TimeSpan = CType(If(IsDBNull(drv(7)), New TimeSpan, drv(7)), TimeSpan)
            Dim tsTo As TimeSpan = CType(If(IsDBNull(drv(8)), New TimeSpan, drv(8)), TimeSpan)

            For Each row As DataRow In dt.Rows
                Dim tsTime As TimeSpan = TimeSpan.Parse(row("Zeit").ToString & ":00")
                row("Visible") = If(tsTime >= tsFrom AndAlso tsTime <= tsTo, 1, 0)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Builds the fixed 24-row helper table, "00:00" through "23:00", with all weekday counts and
    ''' Visible defaulting to 0. The grid shows it through DefaultView, so only rows with Visible =
    ''' 1 appear.
    ''' </summary>
    Private Sub CreateMinAnzAdvTable()
        Dim dt As New DataTable
        dt.Columns.Add("Zeit", GetType(String))
        dt.Columns.Add("Mo", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Di", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Mi", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Do", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Fr", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Sa", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("So", GetType(Integer)).DefaultValue = 0
        dt.Columns.Add("Visible", GetType(Integer)).DefaultValue = 0

        For i As Integer = 0 To 24 - 1
            Dim row As DataRow = dt.NewRow
            row("Zeit") = i.ToString.PadLeft(2, "0"c) & ":00"
            dt.Rows.Add(row)
        Next

        dt.DefaultView.RowFilter = "Visible = 1"
        Me.dgMinAnzAdvanced.DataSource = dt
    End Sub

    ''' <summary>
    ''' Shows the controls that belong to the selected mode. Simple and Personaldata share the
    ''' number box under different labels, and Advanced shows the time range and hourly grid.
    ''' Personaldata without the required edition only shows a notice and stays selected.
    ''' </summary>
    Private Sub cbMinAnzMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMinAnzMode.SelectedIndexChanged
        Dim tAnzMode As MinAnzMode = CType(cbMinAnzMode.SelectedValue, MinAnzMode)

        If tAnzMode = MinAnzMode.Personaldata AndAlso Not Edition.CheckSilent(SoftwareEdition.Professional) Then
            ShowMessage.Information("Automatische Besetzung anhand Personaldaten benötigt ApoTimer Professional und die anonymisierten Verkaufsdaten Ihres Warenwirtschaftsprogramms.")
        End If

        lblMinAnzDesc.Visible = tAnzMode = MinAnzMode.Simple OrElse tAnzMode = MinAnzMode.Personaldata
        nudMinAnz.Visible = tAnzMode = MinAnzMode.Simple OrElse tAnzMode = MinAnzMode.Personaldata
        If tAnzMode = MinAnzMode.Simple Then
            lblMinAnzDesc.Text = "Mindestanzahl"
        ElseIf tAnzMode = MinAnzMode.Personaldata Then
            lblMinAnzDesc.Text = "Verkäufe pro MA"
        End If
        lblMinAnzAdvDesc.Visible = tAnzMode = MinAnzMode.Advanced
        lblMinAnzAdvDesc2.Visible = tAnzMode = MinAnzMode.Advanced
        txtMinAnzAdvancedFrom.Visible = tAnzMode = MinAnzMode.Advanced
        txtMinAnzAdvancedTo.Visible = tAnzMode = MinAnzMode.Advanced
        dgMinAnzAdvanced.Visible = tAnzMode = MinAnzMode.Advanced
    End Sub

    Private Sub dgMinAnzAdvanced_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMinAnzAdvanced.CellContentClick

    End Sub

    ''' <summary>
    ''' Weekday cells accept only positive whole numbers. Anything else, such as "-3", "abc" or an
    ''' empty value, is replaced by "0" in the editor instead of blocking the edit.
    ''' </summary>
    Private Sub dgMinAnzAdvanced_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgMinAnzAdvanced.CellValidating
        Select Case e.ColumnIndex
            Case cMo.Index, cDi.Index, cMi.Index, cDo.Index, cFr.Index, cSa.Index, cSo.Index
                Dim value As Integer = Nothing
                If Not (Int32.TryParse(e.FormattedValue.ToString, value) AndAlso value > 0) Then
                    If dgMinAnzAdvanced.EditingControl IsNot Nothing Then
                        dgMinAnzAdvanced.EditingControl.Text = "0"
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Packs the visible hours into column 9 of the current function as lines of "hour;Mo;…;So",
    ''' joined by new lines. For example, 08:00 with Monday 2 becomes "08:00;2;0;0;0;0;0;0". Hours
    ''' hidden by the range are left out, so their counts are lost from the stored string.
    ''' </summary>
    Private Sub dgMinAnzAdvanced_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgMinAnzAdvanced.CellValidated
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            Dim strMinAnzAdvanced As String = String.Empty
            Dim dt As DataTable = DirectCast(dgMinAnzAdvanced.DataSource, DataTable)
            For Each row As DataRow In dt.Rows
                If CInt(row(dt.Columns("Visible").Ordinal)) = 0 Then Continue For
                If strMinAnzAdvanced.Length > 0 Then strMinAnzAdvanced &= Environment.NewLine
                Dim strMinAnzRow As String = String.Empty
                For i As Integer = 0 To dt.Columns("So").Ordinal
                    If strMinAnzRow.Length > 0 Then strMinAnzRow &= ";"
                    strMinAnzRow &= row(i).ToString
                Next
                strMinAnzAdvanced &= strMinAnzRow

            Next
            CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView)(9) = strMinAnzAdvanced

        End If
    End Sub
#End Region

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged

    End Sub

    ''' <summary>
    ''' Commits the row when focus leaves the name box, so the edit already counts in GetChanges and
    ''' in the grid's Name cell.
    ''' </summary>
    Private Sub txtName_LostFocus(sender As Object, e As EventArgs) Handles txtName.LostFocus
        If ((dgFunctions.CurrentRow IsNot Nothing)) Then
            CType(dgFunctions.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

    End Sub
End Class
