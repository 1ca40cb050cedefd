Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Base
Imports Base.Extensions

''' <summary>
''' Die Ereignisse der Steuerelemente: Zeitraum, Sortierung, Farbe und Filter, die Optionen, die
''' Zellen des Plans (Malen, Details, Kontextmenü) und der Druck.
''' </summary>
Partial Public Class frmDienstplanV2
    Inherits ATFormEx

#Region "Zeitraum"

    ''' <summary>
    ''' Blättert und beschriftet den Zeitraum (auch die Kopfzeile des Präsentations-Modus, mit der
    ''' Arbeitswoche, wenn die Firma Arbeitswochen führt) und lädt den Plan neu, außer während des
    ''' Ladens.
    ''' </summary>
    Private Sub ChangeShownTimePeriod(ByVal sender As Object)
        mdlPlanAnsicht.ChangeShownTimePeriod(sender, cbUnit, tsdpPeriod, lblKW)

        lblPresentationModeTimeFrame.Text = StartDate.ToString("dd.MM.yyyy") & " - " & EndDate.ToString("dd.MM.yyyy")
        lblPresentationModeHeaderLabel.Text = "Dienstplan " & lblKW.Text
        If MyWorkweek IsNot Nothing AndAlso MyWorkweek.IsActive AndAlso MyWorkweek.Rythmus > 0 Then
            Dim weeks As Long = DateDiff(DateInterval.Day, MyWorkweek.Begin.ToStartOfWeek, StartDate.ToStartOfWeek) \ 7
            lblPresentationModeHeaderLabel.Text &= String.Format(" (Arbeitswoche {0})", (weeks Mod MyWorkweek.Rythmus + MyWorkweek.Rythmus) Mod MyWorkweek.Rythmus + 1)
        End If

        If Not ATFormReloading Then ReloadForm()
    End Sub

    Private Sub tsdpPeriod_DateChanged(sender As Object, e As EventArgs) Handles tsdpPeriod.DateChanged
        tsdpPeriod.HideDropDown()
        ChangeShownTimePeriod(sender)
    End Sub

    Private Sub SetStartDate(day As Date)
        StartDate = day
        ChangeShownTimePeriod(Me)
    End Sub

    ''' <summary>
    ''' Zeigt die Woche (Einheit Stunde) bzw. den Monat (Einheit Tag) mit day, z.B. den Beginn einer
    ''' Abwesenheit.
    ''' </summary>
    Friend Sub LoadTimePeriod(day As Date)
        SetStartDate(If(cbUnit.SelectedIndex = enUnit.Day, day.ToStartOfMonth, day.ToStartOfWeek))
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

#End Region

#Region "Sortierung, Farbe, Filter"

    Private Function FillCB_Color(ByRef cb As ComboBox) As DataTable
        Dim DT As DataTable = Base.Extensions.EnumExtensions.ToDataTable(enColor.Funktion)
        With cb
            .DisplayMember = "Desc"
            .ValueMember = "ID"
            .DataSource = DT
            .SelectedValue = CurrentUser.Settings.Dienstplan.Color
        End With
        Return DT
    End Function

    ''' <summary>
    ''' ReloadForm sorts the freshly loaded rows through this handler, before the cell settings (CS,
    ''' by row index) are filled; a change by the user is saved and loads the plan again.
    ''' </summary>
    Private Sub cbSort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSort.SelectedIndexChanged
        If Not TypeOf cbSort.SelectedValue Is Integer Then Exit Sub
        If Not IsBusy Then
            CurrentUser.Settings.Dienstplan.Sort = CInt(cbSort.SelectedValue)
            ReloadForm()
            Exit Sub
        End If
        If dgDienstplan.RowCount = 0 Then Exit Sub

        ' The member name (e.g. Abt_Fkt_Name) gives the order of the three keys.
        Dim keyColumn As New Dictionary(Of String, Integer) From {{"Abt", enDG.Abteilung}, {"Fkt", enDG.Funktion}, {"Name", enDG.Name}}
        Dim keys As Integer() = CType(cbSort.SelectedValue, enSort).ToString.Split("_"c).Select(Function(k) keyColumn(k)).ToArray
        dgDienstplan.Sort(New GridRowComparer(enDG.fgID, enDG.fID, keys(0), keys(1), keys(2)))
    End Sub

    Private Sub cbColor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbColor.SelectedIndexChanged
        If IsBusy OrElse Not TypeOf cbColor.SelectedValue Is Integer Then Exit Sub
        CurrentUser.Settings.Dienstplan.Color = CInt(cbColor.SelectedValue)
        ReloadForm()
    End Sub

    ''' <summary>
    ''' The checked combo boxes report a tick by their text, before the tick itself is taken over;
    ''' so the filters are saved and the plan reloaded once the tick has been set.
    ''' </summary>
    Private Sub Filter_Changed(sender As Object, e As EventArgs) Handles ccbFunctionFilter.TextChanged, ccbFunctionFilter.SelectedIndexChanged,
                                                                         ccbDepartmentFilter.TextChanged, ccbDepartmentFilter.SelectedIndexChanged
        If IsBusy Then Exit Sub
        BeginInvoke(New MethodInvoker(Sub()
                                          CurrentUser.Settings.Dienstplan(CompanyId) = ccbFunctionFilter.GetCheckedValues.ToDelimitedString(";")
                                          If DeptActivated Then CurrentUser.Settings.Dienstplan.DepartmentFilter(CompanyId) = ccbDepartmentFilter.GetCheckedValues.ToDelimitedString(";")
                                      End Sub))
        QueueReload()
    End Sub

    Private Sub cmdEditGroups_Click(sender As Object, e As EventArgs) Handles cmdEditGroups.Click
        mgsGroups.Edit()
    End Sub

    Private Sub mgsGroups_EditableChanged(Editable As Boolean) Handles mgsGroups.EditableChanged
        cmdEditGroups.Visible = Editable
    End Sub

    Private Sub mgsGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mgsGroups.SelectedIndexChanged
        If IsBusy OrElse Not TypeOf mgsGroups.SelectedValue Is Integer Then Exit Sub
        CurrentUser.Settings.Dienstplan.GroupFilter(CompanyId) = Math.Max(0, CInt(mgsGroups.SelectedValue))
    End Sub

    Private Sub mgsGroups_GroupChanged(ID As Integer, UIDs As List(Of Integer)) Handles mgsGroups.GroupChanged
        If Not IsBusy Then QueueReload()
    End Sub

    ''' <summary>
    ''' Several changes raised by one action (a click checks an option and clicks it) give one reload,
    ''' after the action.
    ''' </summary>
    Private Sub QueueReload()
        If ReloadQueued Then Exit Sub
        ReloadQueued = True
        BeginInvoke(New MethodInvoker(Sub()
                                          ReloadQueued = False
                                          If Not IsDisposed Then ReloadForm()
                                      End Sub))
    End Sub

#End Region

#Region "Optionen"

    ''' <summary>
    ''' The view options: each is saved under its name in the user's roster settings and the plan is
    ''' drawn again.
    ''' </summary>
    Private Sub Options_Changed(sender As Object, e As EventArgs) Handles _
            mickAbsenceLetter.CheckedChanged, mickAbsenceLetter.Click, mickShortNames.CheckedChanged, mickShortNames.Click,
            mickShowForeignJobs.CheckedChanged, mickShowForeignJobs.Click, mickFarbverlauf.CheckedChanged, mickFarbverlauf.Click,
            mickMemberLetter.CheckedChanged, mickMemberLetter.Click, mickNachtdienst.CheckedChanged, mickNachtdienst.Click,
            mickNachtdienstDienste.CheckedChanged, mickNachtdienstDienste.Click, mickNachtdienstNextDay.CheckedChanged, mickNachtdienstNextDay.Click,
            mickMemos.CheckedChanged, mickMemos.Click, mickFuncSum.CheckedChanged, mickFuncSum.Click, mickFilEmptyWithZeros.CheckedChanged,
            mickJobSum.CheckedChanged, mickJobSum.Click, mickSumSplit.CheckedChanged, mickSumSplit.Click,
            mickShowTurnusOnAbsence.CheckedChanged, mickShowTurnusOnAbsence.Click, mickShowPlannedAbsences.CheckedChanged, mickShowPlannedAbsences.Click,
            mickShowEchtzeitStatus.CheckedChanged, mickShowEchtzeitStatus.Click, miShowDepartment.CheckedChanged, miShowDepartment.Click,
            miShowFunction.CheckedChanged, miShowFunction.Click, miShowSumHours.CheckedChanged, miShowSumHours.Click,
            tsAutoCheckDR.CheckedChanged, tsAutoCheckDR.Click
        If IsBusy Then Exit Sub

        With CurrentUser.Settings.Dienstplan
            .ShowNachtdienst = mickNachtdienst.Checked
            .ShowNachtdienstDienste = mickNachtdienstDienste.Checked
            .ShowNachtdienstOnNextDay = mickNachtdienstNextDay.Checked
            .UseGradient = mickFarbverlauf.Checked
            .ShowTurnusOnAbsence = mickShowTurnusOnAbsence.Checked
            .ShowPlannedAbsences = mickShowPlannedAbsences.Checked
            .FuncSum = mickFuncSum.Checked
            .JobSum = mickJobSum.Checked
            .SumSplit = mickSumSplit.Checked
            .FuncSumZeroFill = mickFilEmptyWithZeros.Checked
            .ShowEchtzeitStatus = mickShowEchtzeitStatus.Checked
            .ShortNames = mickShortNames.Checked
            .AbsenceLetter = mickAbsenceLetter.Checked
            .MemberLetter = mickMemberLetter.Checked
            .ShowForeignJobs = mickShowForeignJobs.Checked
            .PlannerNotes = mickMemos.Checked
            .ShowFunction = miShowFunction.Checked
            .ShowSumHours = miShowSumHours.Checked
            If DeptActivated Then .ShowDepartment = miShowDepartment.Checked
            .AutoCheckDR = tsAutoCheckDR.Checked
        End With

        ' The automatic working-time check changes nothing shown.
        If sender Is tsAutoCheckDR Then Exit Sub
        QueueReload()
    End Sub

    ''' <summary>
    ''' Mono ticks no item with a submenu on a click (Windows does), so these two are ticked here.
    ''' </summary>
    Private Sub OptionsWithSubmenu_Click(sender As Object, e As EventArgs) Handles mickMemos.Click, mickFuncSum.Click
        If Type.GetType("Mono.Runtime") IsNot Nothing Then DirectCast(sender, ToolStripMenuItem).Checked = Not DirectCast(sender, ToolStripMenuItem).Checked
    End Sub

    Private Sub miDayNoonEdit_CheckedChanged(sender As Object, e As EventArgs) Handles miDayNoonEdit.CheckedChanged
        dgDienstplan.Invalidate()
    End Sub

    ''' <summary>
    ''' Switching the lines on asks for the hours at which they are drawn ("12;18"); none switches
    ''' them off again.
    ''' </summary>
    Private Sub miDayNoonEdit_Click(sender As Object, e As EventArgs) Handles miDayNoonEdit.Click
        If Not miDayNoonEdit.Checked Then Exit Sub
        Dim input = ShowMessage.ShowMessage.Inputbox("Pausentrennlinie(n) nach Uhrzeit (Stunden, getrennt durch ';'):", MessageImage.Question, String.Join(";", DayNoon))
        If input.DialogResult <> DialogResult.OK Then
            miDayNoonEdit.Checked = False
            Exit Sub
        End If
        Dim hours As New List(Of Integer)
        For Each part In input.Result.Split({";"c, ","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim h As Integer
            If Integer.TryParse(part, h) AndAlso h >= 0 AndAlso h <= 24 AndAlso Not hours.Contains(h) Then hours.Add(h)
        Next
        DayNoon = hours
        CurrentUser.Settings.Dienstplan.DayNoon = hours
        miDayNoonEdit.Checked = hours.Count > 0
        ReloadForm()
    End Sub

    ''' <summary>
    ''' The hours of the day shown in the unit "Stunde", entered as "von-bis" (e.g. "7-19").
    ''' </summary>
    Private Sub miZeitbereich_Click(sender As Object, e As EventArgs) Handles miZeitbereich.Click
        Dim input = ShowMessage.ShowMessage.Inputbox("Angezeigter Zeitbereich (Stunden von-bis):", MessageImage.Question, DayStart & "-" & DayEnd)
        If input.DialogResult <> DialogResult.OK Then Exit Sub
        Dim parts = input.Result.Split("-"c)
        Dim von, bis As Integer
        If parts.Length <> 2 OrElse Not Integer.TryParse(parts(0), von) OrElse Not Integer.TryParse(parts(1), bis) OrElse von < 0 OrElse bis > 24 OrElse von >= bis Then
            ShowMessage.ShowMessage.Information("Bitte den Zeitbereich als zwei Stunden von 0 bis 24 angeben, z.B. 7-19.")
            Exit Sub
        End If
        DayStart = von
        DayEnd = bis
        CurrentUser.Settings.Dienstplan.DayStart = von
        CurrentUser.Settings.Dienstplan.DayEnd = bis
        ReloadForm()
    End Sub

    Private Sub mickMemosForeColor_Click(sender As Object, e As EventArgs) Handles mickMemosForeColor.Click
        Using cd As New ColorDialog With {.Color = MemofieldsForeColor}
            If cd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            MemofieldsForeColor = cd.Color
            CurrentUser.Settings.Dienstplan.PlannerNotesForeColor = cd.Color
        End Using
    End Sub

    Private Sub miCellDetailsOpt_Click(sender As Object, e As EventArgs) Handles miCellDetailsOpt1.Click, miCellDetailsOpt2.Click
        miCellDetailsOpt1.Checked = sender Is miCellDetailsOpt1
        miCellDetailsOpt2.Checked = sender Is miCellDetailsOpt2
        CurrentUser.Settings.Dienstplan.ShowCellDetails = If(miCellDetailsOpt1.Checked, Settings.ShowCellDetailsTypes.OnClick, Settings.ShowCellDetailsTypes.OnMouseOver)
    End Sub

    Private Sub miCellHighlight_Click(sender As Object, e As EventArgs) Handles miCellHighlightOff.Click, miCellHighlightRow.Click, miCellHighlightCol.Click
        HightlightMode = If(sender Is miCellHighlightRow, Settings.HighlightType.Horizontal, If(sender Is miCellHighlightCol, Settings.HighlightType.Vertical, Settings.HighlightType.None))
        miCellHighlightOff.Checked = sender Is miCellHighlightOff
        miCellHighlightRow.Checked = sender Is miCellHighlightRow
        miCellHighlightCol.Checked = sender Is miCellHighlightCol
        CurrentUser.Settings.Dienstplan.CellHighlightMode = HightlightMode
        dgDienstplan.Invalidate()
    End Sub

    ''' <summary>
    ''' The planner note of each day shown, in the memo colour, as saved.
    ''' </summary>
    Private Sub LoadDataTextboxes()
        Dim notes As New Dictionary(Of Date, String)
        For Each row As DataRow In Query.Dienstplan.mdlQuery_Dienstplan.GetPlannerNotes(CompanyId, StartDate, EndDate).Rows
            notes(CDate(row(Query.Dienstplan.mdlQuery_Dienstplan.enGetPlannerNotes.Datum)).Date) = row(Query.Dienstplan.mdlQuery_Dienstplan.enGetPlannerNotes.Text).ToString
        Next
        For Each header In ColumnHeaders
            Dim text As String = String.Empty
            notes.TryGetValue(header.DateTime.Date, text)
            header.DataTextbox.Text = text
            header.DataTextbox.AcceptChanges()
            header.DataTextbox.ForeColor = MemofieldsForeColor
        Next
    End Sub

#End Region

#Region "Zellen"

    ''' <summary>
    ''' Time cells are drawn from their CellSettings: the planned part (half or whole hour) in the
    ''' row or job colour, an absence or night duty as a bar at the bottom, a mark for a deviation,
    ''' the lines at the start of a day and at the break hours, and the highlighted row or column.
    ''' The Echtzeit column shows today's booking state as a dot.
    ''' </summary>
    Private Sub dgDienstplan_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgDienstplan.CellPainting
        If e.RowIndex < 0 OrElse e.RowIndex >= CS.Count Then Exit Sub

        If e.ColumnIndex = enDG.EchtzeitStatus Then
            e.PaintBackground(e.CellBounds, False)
            Dim uid = CInt(dgDienstplan.Rows(e.RowIndex).Cells(enDG.mID).Value)
            If uid > 0 Then
                Dim dot As Color = Color.Red
                Dim present As Boolean
                If EchtzeitStatus.TryGetValue(uid, present) Then dot = If(present, Color.LimeGreen, Color.Gold)
                Dim d = Math.Min(e.CellBounds.Width, e.CellBounds.Height) - 8
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                e.Graphics.FillEllipse(New SolidBrush(dot), e.CellBounds.Left + (e.CellBounds.Width - d) \ 2, e.CellBounds.Top + (e.CellBounds.Height - d) \ 2, d, d)
            End If
            e.Handled = True
            Exit Sub
        End If
        If e.ColumnIndex < enDG.AutoTablesBeginn OrElse e.ColumnIndex >= CS(e.RowIndex).Count Then Exit Sub

        Dim cell As CellSettings = CS(e.RowIndex)(e.ColumnIndex)
        Dim r As Rectangle = e.CellBounds
        Dim g As Graphics = e.Graphics
        g.FillRectangle(New SolidBrush(cell.ClearColor), r)

        ' The planned part: halves of an hour side by side, above the bar of an absence.
        Dim planned As CellSettings.CellPaintTypes = cell.CellPaintType And CellSettings.CellPaintTypes.Full
        If planned <> CellSettings.CellPaintTypes.Empty Then
            Dim area As New Rectangle(r.Left, r.Top, r.Width, If(cell.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom), r.Height * 2 \ 3, r.Height))
            If planned = CellSettings.CellPaintTypes.FirstHalf Then area.Width = r.Width \ 2
            If planned = CellSettings.CellPaintTypes.SecondHalf Then area = New Rectangle(r.Left + r.Width \ 2, area.Top, r.Width - r.Width \ 2, area.Height)
            Dim fill As Color = If(CType(cbColor.SelectedValue, enColor) = enColor.Taetigkeit AndAlso Not cell.JobColor.IsEmpty, cell.JobColor, cell.Color)
            If fill.IsEmpty OrElse fill.A = 0 Then fill = Color.Silver
            If mickFarbverlauf.Checked AndAlso area.Height > 0 AndAlso area.Width > 0 Then
                Using b As New LinearGradientBrush(area, fill, Color.FromArgb(fill.A, ControlPaint.LightLight(fill)), LinearGradientMode.Vertical)
                    g.FillRectangle(b, area)
                End Using
            Else
                g.FillRectangle(New SolidBrush(fill), area)
            End If
        End If

        If cell.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom) Then
            Dim bar As Color = Color.Gray
            Dim reason As IstGrund = Nothing
            If cell.IsNachtdienst Then
                bar = cell.Color
            ElseIf Not IsMaskAbsences AndAlso IstGruende IsNot Nothing AndAlso IstGruende.TryGetValue(cell.GrundId, reason) Then
                bar = reason.Farbe
            End If
            ' Absences still waiting for confirmation are drawn paler.
            If cell.AbwStatus = Absences.AbsenceState.Erstellt Then bar = Color.FromArgb(110, bar)
            g.FillRectangle(New SolidBrush(bar), r.Left, r.Bottom - r.Height \ 3, r.Width, r.Height \ 3)
        End If

        If cell.DeviationHourType <> CellSettings.DeviationTypes.None Then
            Dim mark = Math.Min(8, r.Height \ 2)
            g.FillPolygon(If(cell.DeviationHourType = CellSettings.DeviationTypes.Once, Brushes.DarkOrange, Brushes.DarkViolet),
                          {New Point(r.Left, r.Top), New Point(r.Left + mark, r.Top), New Point(r.Left, r.Top + mark)})
        End If

        Dim current As DataGridViewCell = dgDienstplan.CurrentCell
        If current IsNot Nothing AndAlso ((HightlightMode = Settings.HighlightType.Vertical AndAlso current.ColumnIndex = e.ColumnIndex) OrElse
                                          (HightlightMode = Settings.HighlightType.Horizontal AndAlso current.RowIndex = e.RowIndex)) Then
            g.FillRectangle(New SolidBrush(Color.FromArgb(45, SystemColors.Highlight)), r)
        End If

        e.Paint(r, DataGridViewPaintParts.Border)

        ' A new day, and the break lines of the hour view.
        Dim column As DataGridViewColumn = dgDienstplan.Columns(e.ColumnIndex)
        Dim prev As DataGridViewColumn = dgDienstplan.Columns(e.ColumnIndex - 1)
        If Not Equals(column.Tag, prev.Tag) Then g.DrawLine(Pens.DimGray, r.Left, r.Top, r.Left, r.Bottom - 1)
        Dim hour As Integer
        If miDayNoonEdit.Checked AndAlso cbUnit.SelectedIndex = enUnit.Hour AndAlso Integer.TryParse(column.HeaderText, hour) AndAlso DayNoon IsNot Nothing AndAlso DayNoon.Contains(hour) Then
            Using p As New Pen(Color.Red, 2)
                g.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom - 1)
            End Using
        End If

        If (e.State And DataGridViewElementStates.Selected) <> 0 Then
            Using p As New Pen(SystemColors.Highlight, 2)
                g.DrawRectangle(p, r.Left + 1, r.Top + 1, r.Width - 3, r.Height - 3)
            End Using
        End If

        TextRenderer.DrawText(g, If(e.FormattedValue, String.Empty).ToString, e.CellStyle.Font, r, e.CellStyle.ForeColor,
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Time cells and sums take the fore colour of their settings (red: missing staff, absence outside
    ''' the rota).
    ''' </summary>
    Private Sub dgDienstplan_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgDienstplan.CellFormatting
        If e.RowIndex < 0 OrElse e.RowIndex >= CS.Count OrElse e.ColumnIndex < enDG.AutoTablesBeginn OrElse e.ColumnIndex >= CS(e.RowIndex).Count Then Exit Sub
        e.CellStyle.ForeColor = CS(e.RowIndex)(e.ColumnIndex).ForeColor
        e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
    End Sub

    ''' <summary>
    ''' A right click takes the cell under the mouse as the current one, so the context menu works on
    ''' it; a click into the selected cells keeps them (new absence from several cells).
    ''' </summary>
    Private Sub dgDienstplan_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgDienstplan.CellMouseDown
        If e.Button <> MouseButtons.Right OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim cell = dgDienstplan.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If Not cell.Visible Then Exit Sub
        If cell.Selected Then
            Dim selection = dgDienstplan.SelectedCells.Cast(Of DataGridViewCell).ToList
            If dgDienstplan.CurrentCell IsNot cell Then dgDienstplan.CurrentCell = cell
            For Each c In selection
                c.Selected = True
            Next
        Else
            dgDienstplan.CurrentCell = cell
        End If
    End Sub

    Private Sub dgDienstplan_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDienstplan.CellClick, dgDienstplan.CellContentClick
        If miCellDetailsOpt1.Checked Then ShowCellDetails(e.RowIndex, e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' A double click on a time cell edits the deviation of that day, where the context menu offers
    ''' it.
    ''' </summary>
    Private Sub dgDienstplan_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDienstplan.CellDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < enDG.AutoTablesBeginn OrElse Not EditRights Then Exit Sub
        Dim check As New CancelEventArgs
        cmDatagrid_Opening(cmDatagrid, check)
        If Not check.Cancel AndAlso miPlanTurAbw.Available Then miPlanTurAbw.PerformClick()
    End Sub

    Private Sub dgDienstplan_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgDienstplan.CellEnter
        ' The highlighted row or column follows the current cell.
        If HightlightMode <> Settings.HighlightType.None Then dgDienstplan.Invalidate()
    End Sub

    ''' <summary>
    ''' The cell's tooltip (the grid shows none itself) and, with "bei Mausbewegung", its details.
    ''' </summary>
    Private Sub dgDienstplan_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgDienstplan.CellMouseEnter
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim cell = dgDienstplan.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If HoveredCell Is cell Then Exit Sub
        HoveredCell = cell
        If DRATEREX.HoverTip.Exists(dgDienstplan) Then DRATEREX.HoverTip.RemoveFrom(dgDienstplan)
        If cell.ToolTipText.Length > 0 AndAlso Not PresentationMode Then DRATEREX.HoverTip.AttachTo(dgDienstplan, cell.ToolTipText, DRATEREX.PriorityLevel.High)
        If miCellDetailsOpt2.Checked Then ShowCellDetails(e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub dgDienstplan_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgDienstplan.CellMouseLeave
        HoveredCell = Nothing
        If DRATEREX.HoverTip.Exists(dgDienstplan) Then DRATEREX.HoverTip.RemoveFrom(dgDienstplan)
        If miCellDetailsOpt2.Checked Then pDetails.Visible = False
    End Sub

    ''' <summary>
    ''' Employee, function and department, the slot and what is planned there, in pDetails.
    ''' </summary>
    Private Sub ShowCellDetails(rowIndex As Integer, columnIndex As Integer)
        If rowIndex < 0 OrElse rowIndex >= CS.Count OrElse columnIndex < enDG.AutoTablesBeginn OrElse CInt(dgDienstplan.Rows(rowIndex).Cells(enDG.mID).Value) <= 0 Then
            pDetails.Visible = False
            Exit Sub
        End If
        Dim row As DataGridViewRow = dgDienstplan.Rows(rowIndex)
        Dim cell As CellSettings = CS(rowIndex)(columnIndex)

        lblDetail_MAName.Text = row.Cells(enDG.Name).Value.ToString
        lblDetail_Funktion.Text = String.Join(" - ", {row.Cells(enDG.Funktion).Value, row.Cells(enDG.Abteilung).Value}.Select(Function(v) If(v, String.Empty).ToString).Where(Function(s) s.Length > 0))
        lblDetail_Zeit.Text = (dgDienstplan.Columns(columnIndex).HeaderCell.ToolTipText & Environment.NewLine & row.Cells(columnIndex).ToolTipText).Trim
        lblDetail_GrundName.Visible = cell.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom) AndAlso cell.GrundId > 1 AndAlso Not IsMaskAbsences
        If lblDetail_GrundName.Visible Then lblDetail_GrundName.Text = cell.AbwName

        Dim photo As Image = My.Resources.Resources.nouser
        Dim bytes = TryCast(row.Cells(enDG.Foto).Value, Byte())
        If bytes IsNot Nothing AndAlso bytes.Length > 0 Then
            Try
                photo = Image.FromStream(New IO.MemoryStream(bytes))
            Catch ex As ArgumentException
            End Try
        End If
        picDetail_Foto.Image = photo
        pDetails.Visible = True
    End Sub

#End Region

#Region "Kontextmenü"

    ''' <summary>The employee of the cell the context menu was opened on.</summary>
    Private ReadOnly Property CurrentEmployeeId As Integer
        Get
            Return CInt(dgDienstplan.CurrentRow.Cells(enDG.mID).Value)
        End Get
    End Property

    Private ReadOnly Property CurrentEmployeeName As String
        Get
            Return dgDienstplan.CurrentRow.Cells(enDG.Name).Value.ToString
        End Get
    End Property

    ''' <summary>The day of that cell (each time column carries its date in Tag).</summary>
    Private ReadOnly Property CurrentDay As Date
        Get
            Return CDate(dgDienstplan.Columns(dgDienstplan.CurrentCell.ColumnIndex).Tag).Date
        End Get
    End Property

    Private ReadOnly Property CurrentCellSettings As CellSettings
        Get
            Return CS(dgDienstplan.CurrentCell.RowIndex)(dgDienstplan.CurrentCell.ColumnIndex)
        End Get
    End Property

    ''' <summary>
    ''' After a dialog saved a change for the employee: the plan is loaded again and, with the
    ''' automatic check on, the employee's working time checked.
    ''' </summary>
    Private Sub Planned(uid As Integer, name As String, day As Date)
        ReloadForm()
        If tsAutoCheckDR.Checked Then CheckWorkingTime(uid, name, day, False)
    End Sub

    ''' <summary>
    ''' The working-time check (Durchrechnung) of the employee for the period around day, shown in
    ''' frmDRCheckResult: always, or (always = False) only if it finds warnings or errors.
    ''' </summary>
    Private Function CheckWorkingTime(uid As Integer, name As String, day As Date, always As Boolean) As Boolean
        If Not always AndAlso Not New Durchrechnung(uid, day).CheckForWarnings.Any(Function(m) m.Type <> DRMessageType.Information) Then Return False
        MDIParent.OpenMDIChild(New frmDRCheckResult(uid, name, day))
        Return True
    End Function

    ''' <summary>The employee's master data; the plan is loaded again when the window closes.</summary>
    Private Sub miMAInfo_Click(sender As Object, e As EventArgs) Handles miMAInfo.Click
        ' The rule of Verwaltung › Mitarbeiter: only with the right to manage or create this employee.
        If Not (CurrentUser.Rights.HasRightForUser(Rights.Member.Create, CurrentEmployeeId) OrElse CurrentUser.Rights.HasRightForUser(Rights.Member.Manage, CurrentEmployeeId)) Then
            ShowMessage.ShowMessage.Information("Sie haben keine Berechtigung, die Stammdaten dieses Mitarbeiters zu bearbeiten.")
            Exit Sub
        End If
        Dim f As New frmMitarbeiterEdit With {.UserID = CurrentEmployeeId, .CompanyId = CompanyId}
        AddHandler f.FormClosed, Sub() If Not IsDisposed Then ReloadForm()
        MDIParent.OpenMDIChild(f)
    End Sub

    Private Sub miAZCheck_Click(sender As Object, e As EventArgs) Handles miAZCheck.Click
        CheckWorkingTime(CurrentEmployeeId, CurrentEmployeeName, CurrentDay, True)
    End Sub

    ''' <summary>
    ''' Checks everyone shown for the period's start; the results with warnings are opened.
    ''' </summary>
    Private Sub tscmdAZCheck_Click(sender As Object, e As EventArgs) Handles tscmdAZCheck.Click
        Dim found As Integer = 0
        Using New WaitCursor
            For Each row In dgDienstplan.Rows.Cast(Of DataGridViewRow).Where(Function(r) CInt(r.Cells(enDG.mID).Value) > 0).ToList
                If CheckWorkingTime(CInt(row.Cells(enDG.mID).Value), row.Cells(enDG.Name).Value.ToString, StartDate, False) Then found += 1
            Next
        End Using
        If found = 0 Then ShowMessage.ShowMessage.Information("Die Arbeitszeitprüfung hat für die angezeigten Mitarbeiter keine Warnungen ergeben.")
    End Sub

    Private Sub miNewVacFromCells_Click(sender As Object, e As EventArgs) Handles miNewVacFromCells.Click
        ' The selected time cells of the employee's row give the days.
        Dim rowIndex = dgDienstplan.CurrentCell.RowIndex
        Dim days = dgDienstplan.SelectedCells.Cast(Of DataGridViewCell).
            Where(Function(c) c.RowIndex = rowIndex AndAlso c.ColumnIndex >= enDG.AutoTablesBeginn).
            Select(Function(c) CDate(dgDienstplan.Columns(c.ColumnIndex).Tag).Date).DefaultIfEmpty(CurrentDay).ToList
        Dim von = days.Min, bis = days.Max
        Dim uid = CurrentEmployeeId, name = CurrentEmployeeName
        Using f As New frmAbwesenheitEdit(0, uid, name, CompanyId)
            AddHandler f.Shown, Sub()
                                    f.dtpBeginn.Value = von
                                    f.dtpEnde.Value = bis
                                End Sub
            If f.ShowDialog(Me) = DialogResult.OK Then Planned(uid, name, von)
        End Using
    End Sub

    Private Sub miEditVac_Click(sender As Object, e As EventArgs) Handles miEditVac.Click
        Dim uid = CurrentEmployeeId, name = CurrentEmployeeName, day = CurrentDay
        Using f As New frmAbwesenheitEdit(CurrentCellSettings.CurrentAbsence.ID, uid, name, CompanyId)
            If f.ShowDialog(Me) = DialogResult.OK Then Planned(uid, name, day)
        End Using
    End Sub

    Private Sub miDelVac_Click(sender As Object, e As EventArgs) Handles miDelVac.Click
        Dim absence = Absences.Absence.Load(CurrentCellSettings.CurrentAbsence.ID)
        If absence Is Nothing OrElse Not ShowMessage.ShowMessage.ConfirmDelete() Then Exit Sub
        If absence.Delete(Name) Then Planned(CurrentEmployeeId, CurrentEmployeeName, CurrentDay)
    End Sub

    ''' <summary>The list of all absences of the employee.</summary>
    Private Sub miPlanVac_Click(sender As Object, e As EventArgs) Handles miPlanVac.Click
        Dim f As New frmAbwesenheit With {.UserID = CurrentEmployeeId, .Username = CurrentEmployeeName, .CompanyId = CompanyId}
        MDIParent.OpenMDIChild(f)
    End Sub

    Private Sub miPlanTurAbw_Click(sender As Object, e As EventArgs) Handles miPlanTurAbw.Click
        Dim uid = CurrentEmployeeId, name = CurrentEmployeeName, day = CurrentDay
        If frmSollOhneTurnus.OpenDevDialog(day, uid, name, CompanyId, True) = DialogResult.OK Then Planned(uid, name, day)
    End Sub

    Private Sub miDelTurAbw_Click(sender As Object, e As EventArgs) Handles miDelTurAbw.Click
        If ShowMessage.ShowMessage.ConfirmDelete() AndAlso Query.Turnus.mdlQuery_Turnus.DelSollOhneTurnus_OnDate(CurrentEmployeeId, CurrentDay) Then Planned(CurrentEmployeeId, CurrentEmployeeName, CurrentDay)
    End Sub

    Private Sub miPlanZylTurAbw_Click(sender As Object, e As EventArgs) Handles miPlanZylTurAbw.Click
        Dim uid = CurrentEmployeeId, name = CurrentEmployeeName, day = CurrentDay
        Dim devRep As TimePlanner.Data.DevRepItem = CurrentCellSettings.CurrentDevRep
        If frmSollOhneTurnus.OpenDevDialog(If(devRep Is Nothing, 0, devRep.ID), day, uid, name, CompanyId, True) = DialogResult.OK Then Planned(uid, name, day)
    End Sub

    Private Sub miDelZylTurAbw_Click(sender As Object, e As EventArgs) Handles miDelZylTurAbw.Click
        Dim devRep As TimePlanner.Data.DevRepItem = CurrentCellSettings.CurrentDevRep
        If devRep IsNot Nothing AndAlso ShowMessage.ShowMessage.ConfirmDelete() AndAlso Query.Deviation_Rep.mdlQuery_Deviation_Rep.DelDeviation_Rep(devRep.ID) Then Planned(CurrentEmployeeId, CurrentEmployeeName, CurrentDay)
    End Sub

    ''' <summary>
    ''' Assigns the employee the night duty of the day (a second click takes it back), as the time
    ''' sheet does.
    ''' </summary>
    Private Sub miSetNachtdienst_Click(sender As Object, e As EventArgs) Handles miSetNachtdienst.Click
        If Not Edition.Check(SoftwareEdition.Professional, "") Then Exit Sub
        Query.Nachtdienst.mdlQuery_Nachtdienst.SetNachtdienst_Dienst(CompanyId, CurrentEmployeeId, CurrentDay)
        ReloadForm()
    End Sub

    Private Sub miEditFees_Click(sender As Object, e As EventArgs) Handles miEditFees.Click
        If Not Edition.Check(SoftwareEdition.Professional, "") Then Exit Sub
        Using fFees As New frmFeeEdit
            fFees.CompanyId = CompanyId
            fFees.UserID = CurrentEmployeeId
            fFees.Username = CurrentEmployeeName
            fFees.dtpDate.Value = CurrentDay
            fFees.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The forecast of the employee's time balance up to the day of the cell.</summary>
    Private Sub miZeitsaldo_Click(sender As Object, e As EventArgs) Handles miZeitsaldo.Click
        Dim f As New frmZADetails With {.UserID = CurrentEmployeeId, .CompanyId = CompanyId, .Username = CurrentEmployeeName}
        f.tsckAuto.Checked = False
        f.tsdpDate.Enabled = True
        f.tsdpDate.Selector.SelectedDate = CurrentDay
        MDIParent.OpenMDIChild(f)
    End Sub

#End Region

#Region "Drucken"

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private PrintImage As Bitmap
    Private PrintedHeight As Integer
    Private PrintPageNumber As Integer

    Private Sub tscmdPrintExact_Click(sender As Object, e As EventArgs) Handles tscmdPrintExact.Click
        ' Disabled until the dialog closes, so only one print dialog is open at a time.
        tscmdPrintExact.Enabled = False
        PrinterAsync.PrintDocument.DefaultPageSettings.Landscape = True
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrintExact.Enabled = True
    End Sub

    ''' <summary>
    ''' The plan is printed exactly as it is drawn: the whole grid with its day labels and notes,
    ''' taken as one picture.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint
        PrinterAsync.PrintDocument.DocumentName = Text & " " & lblKW.Text
        PrintPageNumber = 0
        PrintedHeight = 0
        PrintImage?.Dispose()
        PrintImage = RenderPlan()
    End Sub

    Private Function RenderPlan() As Bitmap
        SaveAutoScroll()
        Dim oldHeight As Integer = dgDienstplan.Height
        Dim size As New Size(dgDienstplan.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Sum(Function(c) c.Width) + dgDienstplan.RowHeadersWidth + 2,
                             dgDienstplan.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + dgDienstplan.ColumnHeadersHeight + 2)
        dgDienstplan.Height = size.Height
        Dim bmp As New Bitmap(size.Width, size.Height)
        dgDienstplan.DrawToBitmap(bmp, New Rectangle(Point.Empty, size))
        For Each header In If(ColumnHeaders, New List(Of ColumnHeaderInfo))
            For Each c As Control In {CType(header.Label, Control), header.DataTextbox}
                If Not c.Visible Then Continue For
                Dim at As New Rectangle(c.Left - dgDienstplan.Left, c.Top - dgDienstplan.Top, c.Width, c.Height)
                If at.Right <= size.Width AndAlso at.Bottom <= size.Height Then c.DrawToBitmap(bmp, at)
            Next
        Next
        dgDienstplan.Height = oldHeight
        LoadAutoScroll()
        Return bmp
    End Function

    Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        PrintPageNumber += 1
        Dim area As RectangleF = e.MarginBounds
        Dim pos As New PointF(area.Left, area.Top)
        Dim gp As New GridPrinter With {.Font = New Font("Verdana", 8), .HeaderTextCenter = Text & Environment.NewLine & lblKW.Text, .HeaderTextRight = "Betriebs-Nr: " & CompanyId}
        gp.PrintHeaderAndFooter(area, pos, e, PrintPageNumber)

        ' Scaled to the page width (never enlarged); what does not fit goes on the next page.
        Dim scale As Single = Math.Min(1.0F, area.Width / PrintImage.Width)
        Dim sliceHeight As Integer = Math.Min(PrintImage.Height - PrintedHeight, CInt(Math.Floor((area.Bottom - pos.Y) / scale)))
        Dim k As Single = GridPrinter.TextScale(e.Graphics) ' Mono's printer places pictures in points
        e.Graphics.DrawImage(PrintImage, New RectangleF(pos.X * k, pos.Y * k, PrintImage.Width * scale * k, sliceHeight * scale * k),
                             New RectangleF(0, PrintedHeight, PrintImage.Width, sliceHeight), GraphicsUnit.Pixel)
        PrintedHeight += sliceHeight
        e.HasMorePages = PrintedHeight < PrintImage.Height
    End Sub

#End Region

End Class
