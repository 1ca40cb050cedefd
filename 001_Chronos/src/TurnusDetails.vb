' Shows and edits one week of a rota as a seven-row grid, one row per day, where each row holds
' fixed day columns and repeated shift slots of nine columns: record ID, working time, three
' surcharge values, begin, end, job ID and job name. SetWeek and SetDay load DataRows into the
' slots through SetData, and GetWeek turns the slots back into a table of the same schema. Edits
' run through CellEndEdit, which asks the parent form's KVItem for working time and surcharges;
' CalcDaySum and CalcWeekSum then rebuild the day and week totals. In edit mode a combo box floats
' over the job-name cells for picking the job. Copy, paste, switch and total changes are raised as
' events for the parent form, which Load stores as MyParent and which surcharge calculation needs.
Imports System.ComponentModel
Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Extensions

Public Class TurnusDetails

#Region "frmTemplate Interface / Überlagerungen"
    ''' <summary>
    ''' Number of shift slots (groups of nine columns) now in the grid. It starts at 1, grows
    ''' through AddDetailColumns to at most 10, and shrinks through DelDetailColumns to no less than
    ''' 1. Every per-slot loop runs C from 1 to this value.
    ''' </summary>
    Private intMaxColumns As Integer = 1

    ''' <summary>
    ''' Set in Load only when the hosting form is a frmTurnusV3. RefreshWeekLZ, CellEndEdit and
    ''' miWeekSwitch_Click read its KVItem, ckExcludeLZ or nudRythm, so those paths need it set.
    ''' </summary>
    Private MyParent As frmTurnusV3

    ''' <summary>
    ''' Raised by CalcWeekSum each time the week total in tstxtWeekDays is rewritten, so listeners
    ''' can read WeekSum.
    ''' </summary>
    Public Event SollUpdated(sender As TurnusDetails, e As EventArgs)
    ''' <summary>
    ''' Raised on every text change of the work-week box, including the rewrite done by its
    ''' Validating handler.
    ''' </summary>
    Public Event WeekNrUpdated(sender As TurnusDetails, e As EventArgs)
    ''' <summary>
    ''' The copy, paste and switch events carry data or a day or week number only. This control
    ''' keeps no clipboard and leaves storing or applying the data to the handler.
    ''' </summary>
    Public Event Copy_Week(sender As TurnusDetails, e As WeekCopyEventArgs)
    Public Event Copy_Day(sender As TurnusDetails, e As DayCopyEventArgs)
    Public Event Paste_Week(sender As TurnusDetails)
    Public Event Paste_Day(sender As TurnusDetails, intTargetDay As Integer)
    Public Event Switch_Week(sender As TurnusDetails, e As WeekSwitchEventArgs)

    ''' <summary>
    ''' Column indexes of the designer columns. Slot 1 sits among the day columns (ID,
    ''' SollArbeitszeit, LZ_*, Beginn, Ende, TaetigkeitID, TaetigkeitFull). SetData writes slot 1 by
    ''' these indexes, while other code reaches it by names such as cWorkingTime_1, so these values
    ''' must stay in step with the designer's column order.
    ''' </summary>
    Enum enDG
        ID = 0
        Tag = 1
        TagFull = 2
        ''' <summary>
        ''' Day total: working time plus all surcharges. CalcDaySum writes it, and CalcWeekSum and
        ''' GetWeek read it as cell 3.
        ''' </summary>
        SZSum = 3
        SumLZ_50 = 4
        SumLZ_75 = 5
        SumLZ_100 = 6
        SollArbeitszeit = 7
        LZ_50 = 8
        LZ_75 = 9
        LZ_100 = 10
        Beginn = 11
        Ende = 12
        TaetigkeitID = 13
        TaetigkeitFull = 14
        MaxColumns = 15
    End Enum

    ''' <summary>
    ''' Integer flag that reads 1 when the work-week box is shown and 0 otherwise; any assigned
    ''' value other than 1 hides it.
    ''' </summary>
    Public Property WorkweekVisible As Integer
        Get
            Return If(tstxtWorkweeknumber.Visible, 1, 0)
        End Get
        Set(value As Integer)
            tstxtWorkweeknumber.Visible = (value = 1)
            tslblWorkweeknumber.Visible = (value = 1)
            tssWorkweeknumber.Visible = (value = 1)
            ' Reassigning the week number reruns WriteTitle, whose label text depends on this
            ' visibility.
            Me.Turnusweek = Me.prv_TurnusWeek
        End Set
    End Property
    Private prv_MaxWorkweek As Integer
    Public Property MaxWorkweek As Integer
        Get
            Return prv_MaxWorkweek
        End Get
        Set(value As Integer)
            prv_MaxWorkweek = value
            ' Limits the typed digits to the digit count of the maximum, e.g. 52 gives MaxLength
            ' 2. The value itself is capped in the Validating handler.
            tstxtWorkweeknumber.MaxLength = value.ToString.Length
        End Set
    End Property

    Private prv_TurnusID As Integer
    Public Property TurnusID As Integer
        Get
            Return prv_TurnusID
        End Get
        Set(value As Integer)
            prv_TurnusID = value
        End Set
    End Property

    Public ReadOnly Property WeekSum As Double
        Get
            ' Parses back the text that CalcWeekSum formatted with F2; both use the current
            ' culture, so the round trip matches.
            Return Convert.ToDouble(tstxtWeekDays.Text)
        End Get
    End Property

    Private prv_TurnusWeek As Integer
    Public Property Turnusweek As Integer
        Set(value As Integer)
            prv_TurnusWeek = value
            WriteTitle()
        End Set
        Get
            Return prv_TurnusWeek
        End Get
    End Property
    Private prv_CalendarWeek As Integer
    Public Property CalendarWeek As Integer
        Set(value As Integer)
            prv_CalendarWeek = value
            WriteTitle()
        End Set
        Get
            Return prv_CalendarWeek
        End Get
    End Property

    ''' <summary>
    ''' Builds the header label. With the work-week box shown, week 3 and calendar week 12, it reads
    ''' "Arbeitswoche 3 (KW 12)". A calendar week of 0 or less drops the KW part, and a hidden box
    ''' gives "Woche 3".
    ''' </summary>
    Private Sub WriteTitle()
        If Me.WorkweekVisible = 1 Then
            tslblWeeknumber.Text = "Arbeitswoche"
        Else
            tslblWeeknumber.Text = "Woche"
        End If

        tslblWeeknumber.Text &= String.Format(" {0}", prv_TurnusWeek.ToString)

        If prv_CalendarWeek > 0 Then
            tslblWeeknumber.Text &= String.Format(" (KW {0})", prv_CalendarWeek.ToString)
        End If
    End Sub

    Private prv_JobList As JobCollection
    Public Property JobList As JobCollection
        Get
            Return prv_JobList
        End Get
        Set(value As JobCollection)
            prv_JobList = value
            ' Refills the job combo box from the new list. Every job lookup by ID in this control
            ' goes through this list, so it must be set before data is loaded or edited.
            Chronos.FillCB.mdlMySQL.Taetigkeit(cbTaetigkeit, prv_JobList, False)
        End Set
    End Property

    Private prv_StdTaetigkeitID As Integer
    ''' <summary>
    ''' Default job ID that CellEndEdit puts into a slot that has begin and end times but no job
    ''' yet; a value of 0 or less turns this off.
    ''' </summary>
    Public Property StdTaetigkeitID As Integer
        Get
            Return prv_StdTaetigkeitID
        End Get
        Set(value As Integer)
            prv_StdTaetigkeitID = value
        End Set
    End Property

    ''' <summary>
    ''' Edit mode is the grid's own ReadOnly flag inverted, so it also reflects any direct change to
    ''' dgTurnusdetails.ReadOnly.
    ''' </summary>
    Public Property EditMode() As Boolean
        Get
            Return dgTurnusdetails.ReadOnly = False
        End Get
        Set(ByVal Value As Boolean)
            dgTurnusdetails.ReadOnly = Not Value
            ' The designer's ReadOnly on the columns (Beginn, Ende, ...) gives way to the grid's
            ' mode; .NET drops it under the read-only grid, Mono would keep it.
            For Each col As DataGridViewColumn In dgTurnusdetails.Columns
                col.ReadOnly = False
            Next
            ' Only the day total and the day name stay locked, together with the job-name columns
            ' below, which are filled through the floating combo box rather than typed.
            dgTurnusdetails.Columns(enDG.SZSum).ReadOnly = True
            dgTurnusdetails.Columns(enDG.TagFull).ReadOnly = True

            For Each col As DataGridViewColumn In dgTurnusdetails.Columns
                Dim tmpColName As String = col.Name
                If tmpColName.StartsWith("cJobFull_") Then col.ReadOnly = True
            Next

            dgTurnusdetails.Columns(enDG.TaetigkeitFull).ReadOnly = True

            ' These toolbar and menu items follow edit mode. EditRights also sets cmDG.Enabled, so
            ' whichever of the two setters runs last decides it.
            Me.tscmdAddCol.Enabled = Value
            Me.tscmdDelCol.Enabled = Value
            Me.tsmiAktion.Enabled = Value
            Me.cmDG.Enabled = Value

            ' Leaving and re-entering the current cell fires CellEnter again. When that cell is a
            ' job-name cell, this puts the combo box over it now that editing is allowed.
            If Value Then
                Dim xCell As DataGridViewCell = dgTurnusdetails.CurrentCell

                dgTurnusdetails.CurrentCell = Nothing
                dgTurnusdetails.CurrentCell = xCell
            End If
            Me.tstxtWorkweeknumber.Enabled = Value
        End Set
    End Property

    Private prv_EditRights As Boolean = False
    Public Property EditRights As Boolean
        Get
            Return prv_EditRights
        End Get
        Set(value As Boolean)
            ' Rights decide the visibility of the column and clear-week commands, while EditMode
            ' only enables or disables them, so hidden items stay hidden in edit mode.
            prv_EditRights = value
            Me.tscmdAddCol.Visible = value
            Me.tscmdDelCol.Visible = value
            Me.tsmiClearWeek.Visible = value
            Me.cmDG.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Return and Tab move to the next cell via FocusNextCell while the grid, a cell editor or the
    ''' job combo box has focus. Every other key, and these keys elsewhere, return False without
    ''' being handled here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.Return OrElse keyData = Keys.Tab) AndAlso (dgTurnusdetails.Focused OrElse (dgTurnusdetails.CurrentCell IsNot Nothing AndAlso dgTurnusdetails.CurrentCell.IsInEditMode) OrElse cbTaetigkeit.Focused) Then
            dgTurnusdetails.FocusNextCell(7)

            ' Rückgabe muss True sein, damit beim Drücken der "Tab" keine Systemsounds erzeugt werden !!!
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' Turnusweek is set before JobList and the default job, and its setter runs WriteTitle at
    ''' once. Grid rows are not built here but in Load through ClearWeek.
    ''' </summary>
    Public Sub New(TurnusID As Integer, TurnusWeek As Integer, StdTaetigkeitID As Integer, Taetigkeiten As JobCollection)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.TurnusID = TurnusID
        Me.Turnusweek = TurnusWeek
        Me.JobList = Taetigkeiten
        Me.dgTurnusdetails.HighlightColor = ColorTable.Background.Form_Dark
        Me.prv_StdTaetigkeitID = StdTaetigkeitID
        Me.tsHeader.Renderer = New ToolstripW10Renderer
    End Sub

    Private Sub TurnusDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The button that toggles hidden columns is shown only to system administrators.
        Me.tscmdTesting.Visible = CurrentUser.IsSysAdm

        ' Without a frmTurnusV3 host, MyParent stays Nothing and the user is only informed; the
        ' control still finishes loading.
        If TypeOf (Me.ParentForm) Is frmTurnusV3 Then
            MyParent = CType(Me.ParentForm, frmTurnusV3)
        Else
            ShowMessage.Information("frmTurnusV3 - Parentobjekt von Turnusdetails konnte nicht gefunden werden. Einige Funktionen stehen Ihnen nicht zur Verfüghung.", MessageImage.Information)
        End If
        ' ClearWeek builds the seven day rows that the other methods index as rows 0 to 6.
        Call ClearWeek()

        dgTurnusdetails.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Resets the grid to one slot and seven empty days. Each row gets ID 0, day number 1 to 7, the
    ''' long day name and a day total of "0,00" text. The week total is then recomputed and
    ''' SollUpdated raised.
    ''' </summary>
    Public Sub ClearWeek()
        dgTurnusdetails.Rows.Clear()

        ' Strips appended slot groups one at a time. DelDetailColumns lowers intMaxColumns, which
        ' ends the loop at 1. The rows are cleared first, and CalcDaySum does nothing while
        ' RowCount is 0.
        While intMaxColumns > 1
            Call DelDetailColumns()
        End While

        For i As Integer = 1 To 7
            dgTurnusdetails.Rows.Add(New Object() {0, i, i.ToDayLong, "0,00"})
        Next

        dgTurnusdetails.AutoResizeColumns()

        ' The rows added above carry no weekend shading yet, so it is reapplied.
        ColorDataGrid()

        Call CalcWeekSum()

    End Sub
    ''' <summary>
    ''' ClearWeek runs first, so days and slots that have no entry in the table end up empty instead
    ''' of keeping the previous week's values.
    ''' </summary>
    Public Sub SetWeek(dtTurnusWeek As DataTable)

        ClearWeek()
        SetData(dtTurnusWeek)

    End Sub
    ''' <summary>
    ''' Turns the grid back into the Turnus table schema, one DataRow per filled slot. With
    ''' bKeepRecordIDs False every row gets record ID 0, which is how the copy commands call it.
    ''' </summary>
    Public Function GetWeek(Optional bKeepRecordIDs As Boolean = True) As DataTable

        Dim dtTurnusWeek As DataTable = NewDT.Turnus.GetTurnusse
        Dim intArbeitstag As Integer = 0

        For Wochentag As Integer = 0 To 6
            ' Every slot of every day is visited, but only slots passing the test below become
            ' rows, so a day with nothing entered yields no row at all.
            For C As Integer = 1 To intMaxColumns
                With dgTurnusdetails.Rows(Wochentag)
                    Dim NewRow As DataRow = dtTurnusWeek.NewRow
                    NewRow(0) = prv_TurnusID
                    ' Column 12 takes the typed work week when its box is shown, else the rota
                    ' week. Column 13 always holds the rota week, and column 14 the day 1 to 7.
                    If Me.tstxtWorkweeknumber.Visible = True Then
                        NewRow(12) = Me.tstxtWorkweeknumber.Text
                    Else
                        NewRow(12) = prv_TurnusWeek
                    End If
                    NewRow(13) = prv_TurnusWeek
                    NewRow(14) = Wochentag + 1
                    ' Column 19 copies the day total, so every row of one day carries the same
                    ' total.
                    NewRow(19) = dgTurnusdetails.Rows(Wochentag).Cells(3).Value

                    If bKeepRecordIDs AndAlso Convert.ToInt32(.Cells("cID_" & C).Value) > 0 Then
                        NewRow(11) = .Cells("cID_" & C).Value
                    Else
                        NewRow(11) = 0
                    End If

                    ' A slot counts only with working time above 0 and a job ID above 0. Begin and
                    ' end are stored as the TimeOfDay of the cell's time, so a cell read as 07:30
                    ' gives a TimeSpan of 7.5 hours.
                    If Convert.ToDouble(.Cells("cWorkingTime_" & C).Value) > 0 _
                        AndAlso Convert.ToInt32(.Cells("cJob_" & C).Value) > 0 Then

                        NewRow(15) = .Cells("cWorkingTime_" & C).Value
                        NewRow(16) = .Cells("cLZ50_" & C).Value
                        NewRow(17) = .Cells("cLZ75_" & C).Value
                        NewRow(18) = .Cells("cLZ100_" & C).Value
                        NewRow(20) = Convert.ToDateTime(.Cells("cBegin_" & C).Value).TimeOfDay
                        NewRow(21) = Convert.ToDateTime(.Cells("cEnd_" & C).Value).TimeOfDay
                        NewRow(22) = Convert.ToInt32(.Cells("cJob_" & C).Value)

                        dtTurnusWeek.Rows.Add(NewRow)

                    End If
                End With
            Next

        Next

        Return dtTurnusWeek
    End Function
    ''' <summary>
    ''' Recomputes the three surcharge values of every filled slot from its begin, end, weekday and
    ''' job flags through the parent's KVItem.CheckForLZ. It leaves working time untouched, then
    ''' rebuilds each day's totals.
    ''' </summary>
    Public Sub RefreshWeekLZ()
        For Wochentag As Integer = 0 To 6
            For C As Integer = 1 To intMaxColumns
                Dim thisRow As DataGridViewRow = dgTurnusdetails.Rows(Wochentag)

                If Convert.ToDouble(thisRow.Cells("cWorkingTime_" & C).Value) > 0 _
                    AndAlso Convert.ToInt32(thisRow.Cells("cJob_" & C).Value) > 0 Then

                    Dim ERG As KVResult

                    ' Bereitschaft and Turnus1 stay False when the job ID is not found in JobList.
                    Dim Bereitschaft As Boolean
                    Dim Turnus1 As Boolean

                    If CDbl(thisRow.Cells("cJob_" & C).Value) > 0 Then
                        Dim thisTaetigkeit As Job = prv_JobList.ById(CInt(thisRow.Cells("cJob_" & C).Value))

                        If thisTaetigkeit IsNot Nothing Then

                            Bereitschaft = thisTaetigkeit.Bereitschaft
                            Turnus1 = thisTaetigkeit.Turnus1

                        End If

                    End If

                    ' Wochentag + 1 turns grid row 0 to 6 into the day number 1 to 7 that is cast
                    ' to WeekDayDE.
                    ERG = MyParent.KVItem.CheckForLZ(CDate(thisRow.Cells("cBegin_" & C).Value).TimeOfDay,
                                                CDate(thisRow.Cells("cEnd_" & C).Value).TimeOfDay,
                                                CType(Wochentag + 1, Base.WeekDayDE), Bereitschaft, Turnus1)

                    ' With the parent's exclude box checked, every slot keeps zero surcharges, so
                    ' the day totals drop to plain working time.
                    If MyParent.ckExcludeLZ.Checked Then
                        thisRow.Cells("cLZ50_" & C).Value = 0
                        thisRow.Cells("cLZ75_" & C).Value = 0
                        thisRow.Cells("cLZ100_" & C).Value = 0
                    Else
                        thisRow.Cells("cLZ50_" & C).Value = ERG.LZ50
                        thisRow.Cells("cLZ75_" & C).Value = ERG.LZ75
                        thisRow.Cells("cLZ100_" & C).Value = ERG.LZ100
                    End If

                End If

            Next

            ' Runs once per day after all its slots; through CalcWeekSum this also raises
            ' SollUpdated seven times.
            Call CalcDaySum(Wochentag)
        Next
    End Sub
    ''' <summary>
    ''' Sets every slot's record ID to 0 in all rows, so a later GetWeek with kept IDs gives the
    ''' same IDs as GetWeek(False). Slots are found by probing cID_1, cID_2 and so on until a name
    ''' is missing. An exception is shown in a message box and returns False; otherwise the result
    ''' is True.
    ''' </summary>
    Public Function MakeTemplate() As Boolean

        Try
            For Each xRow As DataGridViewRow In dgTurnusdetails.Rows
                Dim C As Integer = 1
                While Not dgTurnusdetails.Columns(String.Concat("cID_", CStr(C))) Is Nothing

                    xRow.Cells(String.Concat("cID_", CStr(C))).Value = 0

                    C += 1
                End While

            Next


        Catch ex As Exception
            MessageBox.Show(String.Concat("Unbehandelte Ausnahme beim Vorbereiten des Templates in Woche ", prv_TurnusWeek, ".",
                                          Environment.NewLine, Environment.NewLine,
                                          ex.Message),
                                          "ApoTimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' intTargetDay runs from 1 to 7. The row is replaced by a fresh one at the same index, which
    ''' drops all slot values at once. The week total is not recomputed here; miDayDel_Click and
    ''' SetDay (through SetData) take care of that.
    ''' </summary>
    Public Sub ClearDay(intTargetDay As Integer)
        dgTurnusdetails.Rows.RemoveAt(intTargetDay - 1)
        dgTurnusdetails.Rows.Insert(intTargetDay - 1, New Object() {0, intTargetDay, intTargetDay.ToDayLong, "0,00"})

        ' The inserted row has no weekend shading yet, so the shading is reapplied.
        ColorDataGrid()
    End Sub
    Public Sub SetDay(dtTurnusDay As DataTable, intTargetDay As Integer)
        ClearDay(intTargetDay)
        SetData(dtTurnusDay, intTargetDay)
    End Sub
    ''' <summary>
    ''' Shows or hides the day surcharge-sum columns, matched by the name prefix cSumLZ. Mid is
    ''' 1-based, so these are the first six characters.
    ''' </summary>
    Public Sub LZ_Visible(IsVisible As Boolean)

        For Each c As DataGridViewColumn In dgTurnusdetails.Columns
            If Mid(c.Name, 1, 6) = "cSumLZ" Then
                c.Visible = IsVisible
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes table rows into the grid, keeping a slot counter per day in colNum so that a day's
    ''' entries fill consecutive slots in table order. With intDayToInsert 0 each row's day comes
    ''' from column 14; otherwise all rows go to that one day. Afterwards RefreshWeekLZ recomputes
    ''' all surcharges and day totals from the loaded times, replacing the sums written here.
    ''' </summary>
    Private Sub SetData(dtData As DataTable, Optional intDayToInsert As Integer = 0)
        ' One counter per day index 0 to 6 (the array has eight entries), each starting at slot 1.
        Dim colNum As Integer() = New Integer(7) {}
        colNum = {1, 1, 1, 1, 1, 1, 1, 1}

        Dim intRowToInsert As Integer = intDayToInsert - 1
        Dim oldRowIndex As Integer = 0
        Dim bMaxHrPause As Boolean = False
        For Each xRow As DataRow In dtData.Rows
            'Wochentag ist optional. Wenn dieser 0 ist, dann wird der Tag aus der Tabelle ausgelesen 
            'und in die entsprechende Zeile der DG geschrieben.
            'Wenn ein Wochentag <> 0 übergeben wird, dann steht die Quelltabelle nur für diesen
            'Ziel-Wochentag zur Verfügung. Eine Aufteilung auf die Wochentage unterbleibt.
            If intDayToInsert = 0 Then intRowToInsert = CInt(xRow(14)) - 1

            ' bMaxHrPause is reset only when the target day changes, so within a day it holds the
            ' result for the latest shift.
            If intRowToInsert <> oldRowIndex Then
                oldRowIndex = intRowToInsert
                bMaxHrPause = False
            End If

            With dgTurnusdetails.Rows(intRowToInsert)

                ' Slot 1 takes a shift only if it begins before 12:00. Otherwise the counter is
                ' bumped and the shift goes into slot 2 or later, so a day whose only entry starts
                ' at 14:00 leaves slot 1 empty and fills the slot-2 columns.
                If colNum(intRowToInsert) = 1 Then 'ID,TagNr,SZ
                    If CType(xRow(20), TimeSpan).Hours < 12 Then
                        .Cells(enDG.ID).Value = xRow(11)
                        .Cells(enDG.SollArbeitszeit).Value = xRow(15)

                        ' KVItem.IsMaxHourTillPause judges this shift's working time alone; the
                        ' flag drives the balloon warning further down.
                        bMaxHrPause = KVItem.IsMaxHourTillPause(CDbl(xRow(15)))

                        .Cells(enDG.LZ_50).Value = xRow(16)
                        .Cells(enDG.LZ_75).Value = xRow(17)
                        .Cells(enDG.LZ_100).Value = xRow(18)
                        ' Slot 1 seeds the day surcharge sums and later slots add to them below;
                        ' RefreshWeekLZ rewrites them at the end.
                        If CDbl(xRow(16)) > 0 Then .Cells(enDG.SumLZ_50).Value = xRow(16)
                        If CDbl(xRow(17)) > 0 Then .Cells(enDG.SumLZ_75).Value = xRow(17)
                        If CDbl(xRow(18)) > 0 Then .Cells(enDG.SumLZ_100).Value = xRow(18)

                        .Cells(enDG.SZSum).Value = CDbl(xRow(19))
                        .Cells(enDG.Beginn).Value = xRow(20).ToString.ToTimeShort
                        .Cells(enDG.Ende).Value = xRow(21).ToString.ToTimeShort
                        .Cells(enDG.TaetigkeitID).Value = xRow(22)
                        .Cells(enDG.TaetigkeitFull).Value = prv_JobList.ById(CInt(xRow(22))).Name

                    Else
                        colNum(intRowToInsert) += 1
                    End If
                End If

                If colNum(intRowToInsert) > 1 Then
                    ' Slot groups are appended on demand, one per call, so a counter one past
                    ' intMaxColumns gets its columns before its cells are addressed.
                    ' AddDetailColumns stops adding at 10 slots.
                    If colNum(intRowToInsert) > intMaxColumns Then AddDetailColumns()

                    'Arbeitszeit,Lohnzuschläge,Beginn,Ende,Tätigkeit
                    .Cells("cID_" & colNum(intRowToInsert)).Value = xRow(11)
                    .Cells("cWorkingTime_" & colNum(intRowToInsert)).Value = xRow(15)

                    bMaxHrPause = KVItem.IsMaxHourTillPause(CDbl(xRow(15)))

                    .Cells("cLZ50_" & colNum(intRowToInsert)).Value = xRow(16)
                    .Cells("cLZ75_" & colNum(intRowToInsert)).Value = xRow(17)
                    .Cells("cLZ100_" & colNum(intRowToInsert)).Value = xRow(18)

                    If CDbl(xRow(16)) > 0 Then .Cells(enDG.SumLZ_50).Value = CDbl(.Cells(enDG.SumLZ_50).Value) + CDbl(xRow(16))
                    If CDbl(xRow(17)) > 0 Then .Cells(enDG.SumLZ_75).Value = CDbl(.Cells(enDG.SumLZ_75).Value) + CDbl(xRow(17))
                    If CDbl(xRow(18)) > 0 Then .Cells(enDG.SumLZ_100).Value = CDbl(.Cells(enDG.SumLZ_100).Value) + CDbl(xRow(18))

                    .Cells("cBegin_" & colNum(intRowToInsert)).Value = xRow(20).ToString.ToTimeShort
                    .Cells("cEnd_" & colNum(intRowToInsert)).Value = xRow(21).ToString.ToTimeShort
                    .Cells("cJob_" & colNum(intRowToInsert)).Value = xRow(22)
                    .Cells("cJobFull_" & colNum(intRowToInsert)).Value = prv_JobList.ById(CInt(xRow(22))).Name

                End If

                ' Hinweis auf Max.Arbeitszeit bis zur Fensterzeit anzeigen
                Dim oCell As DataGridViewCell = .Cells("cWorkingTime_" & colNum(intRowToInsert))
                ' In edit mode, a shift over the pause limit shows a warning on its working-time
                ' cell. In every other case any tip on that cell is hidden.
                If EditMode AndAlso bMaxHrPause Then
                    If EditMode Then
                        oCell.ShowBalloonTip(KVItem.MaxTimeTillPause_Text, "Warnung", BalloonTip.ICON.WARNING)
                    Else
                        If oCell.Style.ForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error
                        If oCell.Style.SelectionForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.SelectionForeColor = ColorTable.Foreground.DatagridCell_Error
                    End If
                Else
                    oCell.HideBalloonTip

                End If

                ' Hinweis auf Max.Arbeitszeit pro Tag anzeigen
                oCell = .Cells(enDG.SZSum)
                ' The day-limit warning on the total cell is checked only when this shift raised
                ' no pause warning, and it uses the day total currently in that cell.
                If EditMode AndAlso Not bMaxHrPause Then
                    If KVItem.IsMaxHourOnDay(CDbl(oCell.Value)) Then
                        If EditMode Then
                            oCell.ShowBalloonTip(KVItem.MaxTimeOnDay_Text, "Warnung", BalloonTip.ICON.WARNING)
                        Else
                            If oCell.Style.ForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error
                            If oCell.Style.SelectionForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.SelectionForeColor = ColorTable.Foreground.DatagridCell_Error
                        End If
                    Else
                        oCell.HideBalloonTip
                    End If
                End If
            End With

            ' Advances this day's counter after every row. Entries at 07:00 then 13:00 fill slots
            ' 1 and 2, while 13:00 then 07:00 fill slots 2 and 3, because the first entry skipped
            ' slot 1.
            colNum(intRowToInsert) += 1
        Next
        ' Surcharges are recomputed from begin, end and job, so the stored LZ values are replaced
        ' by the current calculation, or zeroed by the parent's exclude box.
        RefreshWeekLZ()

        dgTurnusdetails.AutoResizeColumn(enDG.SZSum)
        CalcWeekSum()

    End Sub
    ''' <summary>
    ''' Tints every cell of the sixth and seventh day rows by combining its column's default
    ''' background with a light red. Cells added later by new columns or rows need this to run
    ''' again.
    ''' </summary>
    Private Sub ColorDataGrid()
        Dim Cell As DataGridViewCell
        Dim Col As DataGridViewColumn

        For i As Integer = 6 To 7

            For Each Cell In dgTurnusdetails.Rows(i - 1).Cells
                Col = dgTurnusdetails.Columns(Cell.ColumnIndex)

                Cell.Style.BackColor = Col.DefaultCellStyle.BackColor.Combine(Color.FromArgb(255, 205, 205))
            Next

        Next

    End Sub
    ''' <summary>
    ''' Appends one slot as nine columns cloned from the slot-1 designer columns and renamed with
    ''' the new number, so the third slot gets cID_3 through cJobFull_3. Headers marked [H] belong
    ''' to the columns that the test button toggles. Once 10 slots exist, it does nothing.
    ''' </summary>
    Private Sub AddDetailColumns()

        If intMaxColumns < 10 Then
            intMaxColumns += 1

            Dim newColumns(8) As DataGridViewColumn
            newColumns(0) = CType(cID_1.Clone, DataGridViewColumn)
            newColumns(0).Frozen = False
            newColumns(0).Name = "cID_" & intMaxColumns
            newColumns(0).HeaderText = "[H]ID " & intMaxColumns

            newColumns(1) = CType(cWorkingTime_1.Clone, DataGridViewColumn)
            newColumns(1).Frozen = False
            newColumns(1).Name = "cWorkingTime_" & intMaxColumns
            newColumns(1).HeaderText = "[H]SZ " & intMaxColumns

            newColumns(2) = CType(cLZ50_1.Clone, DataGridViewColumn)
            newColumns(2).Frozen = False
            newColumns(2).Name = "cLZ50_" & intMaxColumns
            newColumns(2).HeaderText = "[H]LZ50 " & intMaxColumns

            newColumns(3) = CType(cLZ75_1.Clone, DataGridViewColumn)
            newColumns(3).Frozen = False
            newColumns(3).Name = "cLZ75_" & intMaxColumns
            newColumns(3).HeaderText = "[H]LZ75 " & intMaxColumns

            newColumns(4) = CType(cLZ100_1.Clone, DataGridViewColumn)
            newColumns(4).Frozen = False
            newColumns(4).Name = "cLZ100_" & intMaxColumns
            newColumns(4).HeaderText = "[H]LZ100 " & intMaxColumns

            newColumns(5) = CType(cBegin_1.Clone, DataGridViewColumn)
            newColumns(5).Name = "cBegin_" & intMaxColumns
            newColumns(5).HeaderText = "Beginn " & intMaxColumns

            newColumns(6) = CType(cEnd_1.Clone, DataGridViewColumn)
            newColumns(6).Name = "cEnd_" & intMaxColumns
            newColumns(6).HeaderText = "Ende " & intMaxColumns

            newColumns(7) = CType(cJob_1.Clone, DataGridViewColumn)
            newColumns(7).Name = "cJob_" & intMaxColumns
            newColumns(7).HeaderText = "[H]Tätigkeit " & intMaxColumns

            newColumns(8) = CType(cJobFull_1.Clone, DataGridViewColumn)
            newColumns(8).Name = "cJobFull_" & intMaxColumns
            newColumns(8).HeaderText = "Tätigkeit " & intMaxColumns

            ' Adding the nine columns together keeps cJob_n directly left of cJobFull_n, which the
            ' combo box handlers rely on. The slot also ends the grid, which DelDetailColumns
            ' relies on when it removes the last nine columns.
            dgTurnusdetails.Columns.AddRange(newColumns)

            dgTurnusdetails.AutoResizeColumns()

            ColorDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Removes the last slot by dropping the nine right-most columns; at one slot it removes
    ''' nothing. Day totals are recomputed in both cases, so a removed slot's hours also leave the
    ''' sums.
    ''' </summary>
    Private Sub DelDetailColumns()
        If intMaxColumns > 1 Then
            intMaxColumns -= 1

            For offset As Integer = 0 To 8
                dgTurnusdetails.Columns.RemoveAt(dgTurnusdetails.ColumnCount - 1)
            Next

        End If

        For i As Integer = 0 To 6
            CalcDaySum(i)
        Next

    End Sub
    ''' <summary>
    ''' Sums column 3 (the day totals) of all rows into tstxtWeekDays with two decimals, then raises
    ''' SollUpdated. Days of 8 and 7.5 and five empty days give 15.5, shown as F2.
    ''' </summary>
    Private Sub CalcWeekSum()
        Dim aSum As Double = 0

        For Each row As DataGridViewRow In dgTurnusdetails.Rows
            aSum += CDbl(row.Cells(3).Value)
        Next

        tstxtWeekDays.Text = aSum.ToString("F2")


        RaiseEvent SollUpdated(Me, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Rebuilds one day's figures from its slots. Surcharge sums are written as F2 text, or left
    ''' empty when zero, and the day total is working time plus all three surcharges. Slots of 4.5
    ''' and 3 hours with 0.5 at LZ50 give a total of 8 and an LZ50 sum of 0.50, and the day limit is
    ''' then checked against 7.5.
    ''' </summary>
    Private Sub CalcDaySum(RowIndex As Integer)
        If dgTurnusdetails.RowCount > 0 Then

            Dim XWorkTime As Double = 0 'SUM(Arbeitszeit) von Tag
            Dim XLZ_50 As Double = 0 'SUM(LZ_50) von Tag
            Dim XLZ_75 As Double = 0
            Dim XLZ_100 As Double = 0
            Dim bMaxHrPause As Boolean = False

            For C As Integer = 1 To intMaxColumns
                ' Each slot column is looked up by name and skipped if missing; Nothing or empty
                ' cell values add nothing.
                If Not dgTurnusdetails.Columns("cWorkingTime_" & C) Is Nothing Then
                    Dim CCell As DataGridViewCell = dgTurnusdetails.Rows(RowIndex).Cells("cWorkingTime_" & C)
                    If Not CCell.Value Is Nothing AndAlso CCell.Value.ToString.Length > 0 Then
                        Dim dblWorkTime As Double = CDbl(CCell.Value)
                        XWorkTime += dblWorkTime
                        ' This fixed 6-hour test on a single slot flags the pause warning for the
                        ' whole day. It is separate from KVItem.IsMaxHourTillPause, which SetData
                        ' uses.
                        If dblWorkTime > 6 Then bMaxHrPause = True
                    End If
                End If

                Dim thisJob As Job = prv_JobList.ById(CInt(dgTurnusdetails.Rows(RowIndex).Cells("cJob_" & C).Value))

                If Not dgTurnusdetails.Columns("cLZ50_" & C) Is Nothing Then
                    Dim CCell As DataGridViewCell = dgTurnusdetails.Rows(RowIndex).Cells("cLZ50_" & C)
                    If Not CCell.Value Is Nothing AndAlso CCell.Value.ToString.Length > 0 Then
                        XLZ_50 += CDbl(CCell.Value)
                    End If
                End If

                If Not dgTurnusdetails.Columns("cLZ75_" & C) Is Nothing Then
                    Dim CCell As DataGridViewCell = dgTurnusdetails.Rows(RowIndex).Cells("cLZ75_" & C)
                    If Not CCell.Value Is Nothing AndAlso CCell.Value.ToString.Length > 0 Then
                        XLZ_75 += CDbl(CCell.Value)
                    End If
                End If

                If Not dgTurnusdetails.Columns("cLZ100_" & C) Is Nothing Then
                    Dim CCell As DataGridViewCell = dgTurnusdetails.Rows(RowIndex).Cells("cLZ100_" & C)
                    If Not CCell.Value Is Nothing AndAlso CCell.Value.ToString.Length > 0 Then
                        XLZ_100 += CDbl(CCell.Value)
                    End If
                End If

            Next

            If XLZ_50 > 0 Then
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_50).Value = XLZ_50.ToString("F2")
            Else
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_50).Value = ""
            End If
            If XLZ_75 > 0 Then
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_75).Value = XLZ_75.ToString("F2")
            Else
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_75).Value = ""
            End If
            If XLZ_100 > 0 Then
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_100).Value = XLZ_100.ToString("F2")
            Else
                dgTurnusdetails.Rows(RowIndex).Cells(enDG.SumLZ_100).Value = ""
            End If

            Dim oCell As DataGridViewCell = dgTurnusdetails(enDG.SZSum, RowIndex)
            ' Outside edit mode, the warning appears as the error colour on the total cell instead
            ' of a balloon.
            If bMaxHrPause Then
                If EditMode Then
                    oCell.ShowBalloonTip(KVItem.MaxTimeTillPause_Text, "Warnung", BalloonTip.ICON.WARNING)
                Else
                    If oCell.Style.ForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error
                    If oCell.Style.SelectionForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.SelectionForeColor = ColorTable.Foreground.DatagridCell_Error
                End If
            Else
                oCell.HideBalloonTip
            End If

            oCell.Value = XWorkTime + XLZ_50 + XLZ_75 + XLZ_100
            ' The day limit is tested only when there is no pause warning, and it is tested on
            ' working time alone, not on the total that includes surcharges.
            If Not bMaxHrPause Then
                ' Hinweis auf Max.Arbeitszeit pro Tag anzeigen
                If KVItem.IsMaxHourOnDay(XWorkTime) Then
                    If EditMode Then
                        oCell.ShowBalloonTip(KVItem.MaxTimeOnDay_Text, "Warnung", BalloonTip.ICON.WARNING)
                    Else
                        If oCell.Style.ForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error
                        If oCell.Style.SelectionForeColor <> ColorTable.Foreground.DatagridCell_Error Then oCell.Style.SelectionForeColor = ColorTable.Foreground.DatagridCell_Error
                    End If
                Else
                    oCell.HideBalloonTip
                End If
            End If
            dgTurnusdetails.AutoResizeColumn(enDG.SZSum)
            ' Every day recalculation also refreshes the week total and raises SollUpdated.
            CalcWeekSum()
        End If
    End Sub

    ''' <summary>
    ''' Splits a column name at underscores: "cBegin_3" returns "cBegin" and sets intColNum to 3. A
    ''' name without an underscore comes back whole and leaves intColNum as passed. The part after
    ''' the first underscore must convert with CInt.
    ''' </summary>
    Private Function GetColumnName(iColumnIndex As Integer, Optional ByRef intColNum As Integer = 0) As String
        Dim aColName() As String = Split(dgTurnusdetails.Columns(iColumnIndex).Name, "_")
        Dim sColName As String = dgTurnusdetails.Columns(iColumnIndex).Name

        If aColName.GetUpperBound(0) > 0 Then
            sColName = aColName(0)
            intColNum = CInt(aColName(1))
        End If

        Return sColName
    End Function

    ''' <summary>
    ''' Left and Right leave the floating job combo box for the neighbouring cell instead of
    ''' changing the selection.
    ''' </summary>
    Private Sub cbTaetigkeit_KeyDown(sender As Object, e As KeyEventArgs) Handles cbTaetigkeit.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                dgTurnusdetails.FocusLastCell(7)
                e.Handled = True

            Case Keys.Right
                dgTurnusdetails.FocusNextCell(7)
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Mirrors the combo box choice into the slot: the job ID goes into the column just left of the
    ''' current cell (cJob_n beside cJobFull_n), and the name goes into the current cell.
    ''' CellEndEdit is then called directly, because the job's Bereitschaft and Turnus1 flags feed
    ''' the surcharge calculation.
    ''' </summary>
    Private Sub cbTaetigkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeit.SelectedIndexChanged
        Dim xCell As DataGridViewCell = dgTurnusdetails.CurrentCell

        If (Not xCell Is Nothing) AndAlso cbTaetigkeit.Visible = True Then
            Me.dgTurnusdetails(xCell.ColumnIndex - 1, xCell.RowIndex).Value = Me.cbTaetigkeit.SelectedValue
            xCell.Value = Me.cbTaetigkeit.Text

            dgTurnusdetails.AutoResizeColumn(xCell.ColumnIndex)
            ' Autosizing may have widened the cell, so the combo box is resized to match it.
            Me.cbTaetigkeit.Size = xCell.Size

            dgTurnusdetails_CellEndEdit(dgTurnusdetails, New DataGridViewCellEventArgs(dgTurnusdetails.CurrentCell.ColumnIndex, dgTurnusdetails.CurrentCell.RowIndex))

        End If
    End Sub

    Private Sub tscmdAddCol_Click(sender As Object, e As EventArgs) Handles tscmdAddCol.Click
        Call AddDetailColumns()
    End Sub
    Private Sub tscmdDelCol_Click(sender As Object, e As EventArgs) Handles tscmdDelCol.Click
        Call DelDetailColumns()
    End Sub

    ''' <summary>
    ''' Caps the typed work week at MaxWorkweek, so 60 with a maximum of 52 becomes 52; there is no
    ''' lower bound here. Rewriting the text raises TextChanged and therefore WeekNrUpdated.
    ''' </summary>
    Private Sub tstxtWorkweeknumber_Validating(sender As Object, e As CancelEventArgs) Handles tstxtWorkweeknumber.Validating
        Dim intTmp As Integer = tstxtWorkweeknumber.Text.ToInt32
        If intTmp > prv_MaxWorkweek Then
            intTmp = prv_MaxWorkweek
        End If

        tstxtWorkweeknumber.Text = intTmp.ToString
    End Sub
    ''' <summary>
    ''' Toggles every column whose header contains [H]. That includes the ID, working-time,
    ''' surcharge and job-ID clones of appended slots, and any designer columns marked the same way.
    ''' </summary>
    Private Sub tscmdTesting_Click(sender As Object, e As EventArgs) Handles tscmdTesting.Click

        For Each c As DataGridViewColumn In dgTurnusdetails.Columns
            If InStr(c.HeaderText, "[H]") > 0 Then
                c.Visible = Not c.Visible
            End If
        Next

    End Sub

    Private Sub dgTurnusdetails_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusdetails.CellContentClick
    End Sub
    ''' <summary>
    ''' In edit mode on a begin or end cell, Delete empties the cell and reruns CellEndEdit, so the
    ''' slot is recalculated or cleared. Backspace opens the editor with empty text instead of
    ''' deleting one character.
    ''' </summary>
    Private Sub dgTurnusdetails_KeyUp(sender As Object, e As KeyEventArgs) Handles dgTurnusdetails.KeyUp
        If Me.EditMode AndAlso dgTurnusdetails.CurrentCell IsNot Nothing Then
            Dim xCell As DataGridViewCell = dgTurnusdetails.CurrentCell

            Dim intColNum As Integer = 0
            Dim strColName As String = GetColumnName(xCell.ColumnIndex, intColNum)

            If strColName <> "cBegin" AndAlso strColName <> "cEnd" Then Exit Sub

            Select Case e.KeyCode
                Case Keys.Delete
                    xCell.Value = ""

                    dgTurnusdetails_CellEndEdit(sender, New DataGridViewCellEventArgs(xCell.ColumnIndex, xCell.RowIndex))

                Case Keys.Back
                    dgTurnusdetails.BeginEdit(True)
                    dgTurnusdetails.EditingControl.Text = ""

            End Select

        End If
    End Sub
    Private Sub dgTurnusdetails_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusdetails.CellDoubleClick
        dgTurnusdetails.BeginEdit(True)
    End Sub
    ''' <summary>
    ''' The combo box sits at fixed coordinates over a cell and does not follow scrolling, so it is
    ''' hidden.
    ''' </summary>
    Private Sub dgTurnusdetails_Scroll(sender As Object, e As ScrollEventArgs) Handles dgTurnusdetails.Scroll
        cbTaetigkeit.Visible = False
    End Sub
    ''' <summary>
    ''' In edit mode, a job-name cell gets the combo box laid over it, preselected with the job ID
    ''' from the cell to its left; a slot without a job ID gets 0 written there first. Any other
    ''' cell, or read-only mode, hides the combo box.
    ''' </summary>
    Private Sub dgTurnusdetails_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusdetails.CellEnter
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub

        If EditMode Then
            Dim intColNum As Integer = 0
            Dim strColName As String = GetColumnName(e.ColumnIndex, intColNum)

            If strColName = "cJobFull" Then
                ' Tätigkeit
                If dgTurnusdetails.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value IsNot Nothing Then
                    cbTaetigkeit.SelectedValue = CInt(dgTurnusdetails.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value)
                Else
                    dgTurnusdetails.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = 0
                    cbTaetigkeit.SelectedValue = 0
                End If
                Me.cbTaetigkeit.Size = dgTurnusdetails.Rows(e.RowIndex).Cells(e.ColumnIndex).Size

                ' The display rectangle is relative to the grid, so the grid's Location is added.
                ' This places the box correctly only when it shares the grid's container.
                Dim xLeft As Rectangle = dgTurnusdetails.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                Me.cbTaetigkeit.Location = New Point(xLeft.Left + dgTurnusdetails.Location.X, xLeft.Top + dgTurnusdetails.Location.Y)

                Me.cbTaetigkeit.Visible = True
                cbTaetigkeit.Focus()
            Else
                cbTaetigkeit.Visible = False
            End If
        Else
            cbTaetigkeit.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' A right-click makes the clicked cell current, so the context menu's day commands act on the
    ''' clicked day.
    ''' </summary>
    Private Sub dgTurnusdetails_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgTurnusdetails.CellMouseDown
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            If e.Button = MouseButtons.Right Then
                With Me.dgTurnusdetails
                    .CurrentCell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recalculates one slot after its begin, end or job changed; other columns and read-only mode
    ''' are ignored. The combo box and Delete handlers also call it directly. It works on
    ''' CurrentCell and CurrentRow, so e supplies only the column name, the slot number and the day
    ''' index for CalcDaySum.
    ''' </summary>
    Private Sub dgTurnusdetails_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgTurnusdetails.CellEndEdit
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub

        Dim strCurrentCellValue As String

        If Not dgTurnusdetails.ReadOnly Then
            If dgTurnusdetails.CurrentCell.Value Is Nothing Then
                strCurrentCellValue = ""
            Else
                strCurrentCellValue = dgTurnusdetails.CurrentCell.Value.ToString
            End If

            Dim intColNum As Integer = 0
            Dim strColName As String = GetColumnName(e.ColumnIndex, intColNum)


            If strColName <> "cBegin" AndAlso strColName <> "cEnd" AndAlso strColName <> "cJobFull" Then Exit Sub

            Dim cCurrentCell As DataGridViewCell = dgTurnusdetails.CurrentCell
            Dim cBegin As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cBegin_" & intColNum)
            Dim cEnd As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cEnd_" & intColNum)
            Dim cSZ As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cWorkingTime_" & intColNum)
            Dim cLZ50 As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cLZ50_" & intColNum)
            Dim cLZ75 As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cLZ75_" & intColNum)
            Dim cLZ100 As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cLZ100_" & intColNum)
            Dim cJobID As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cJob_" & intColNum)
            Dim cJobFull As DataGridViewCell = dgTurnusdetails.CurrentRow.Cells("cJobFull_" & intColNum)
            Dim SummeBerechnen As Boolean = True

            ' Begin and end text is normalised through ToTimeShort before being read as dates
            ' below.
            If strColName <> "cJobFull" Then
                cCurrentCell.Value = strCurrentCellValue.ToTimeShort
            End If

            ' Only a slot with both times gets a result; when no job is chosen yet, the default
            ' job fills in.
            If Not cBegin.Value Is Nothing _
                AndAlso Not cEnd.Value Is Nothing _
                AndAlso cBegin.Value.ToString.Length > 0 _
                AndAlso cEnd.Value.ToString.Length > 0 Then

                If cJobID.Value Is Nothing Then
                    cJobID.Value = 0
                End If

                'Vorgabetätigkeit kleben, wenn noch nichts ausgewählt ist
                If Me.prv_StdTaetigkeitID > 0 AndAlso CInt(cJobID.Value) = 0 Then
                    cJobID.Value = prv_StdTaetigkeitID
                    cJobFull.Value = prv_JobList.ById(prv_StdTaetigkeitID).Name
                End If

                Dim ERG As KVResult

                Dim Bereitschaft As Boolean
                Dim Turnus1 As Boolean

                If CInt(cJobID.Value) > 0 Then
                    Dim jItem As Job = prv_JobList.ById(CInt(cJobID.Value))

                    If jItem IsNot Nothing Then
                        Bereitschaft = jItem.Bereitschaft
                        Turnus1 = jItem.Turnus1
                    End If
                End If

                ' The weekday comes from cell 1, the day number 1 to 7 that ClearWeek writes.
                ERG = MyParent.KVItem.CheckForLZ(CDate(cBegin.Value).TimeOfDay,
                                                 CDate(cEnd.Value).TimeOfDay,
                                                 CType(CInt(dgTurnusdetails.CurrentRow.Cells(1).Value), WeekDayDE), Bereitschaft, Turnus1)

                'Daten in DataGridView ablegen
                If ERG.SZ > 0 Then
                    ' Working time is stored only when a job is set. With no default job and no
                    ' job chosen, SummeBerechnen stays True, and the slot's time and surcharges
                    ' are zeroed below until a job is picked.
                    If CDbl(cJobID.Value) > 0 Then
                        cSZ.Value = ERG.SZ
                        If Not MyParent Is Nothing AndAlso MyParent.ckExcludeLZ.Checked Then
                            cLZ50.Value = 0
                            cLZ75.Value = 0
                            cLZ100.Value = 0
                        Else
                            cLZ50.Value = ERG.LZ50
                            cLZ75.Value = ERG.LZ75
                            cLZ100.Value = ERG.LZ100
                        End If
                        SummeBerechnen = False
                    End If
                Else
                    ' A result of 0 or less blanks the cell just edited, leaving the slot
                    ' incomplete.
                    cCurrentCell.Value = ""
                End If

            Else

                ' With both times empty the job is removed as well, so GetWeek and the sums skip
                ' the slot. With only one time empty, the job is kept.
                If (cBegin.Value Is Nothing OrElse cBegin.Value.ToString.Length = 0) AndAlso (cEnd.Value Is Nothing OrElse cEnd.Value.ToString.Length = 0) Then
                    'Tätigkeit entfernen, wenn Beginn/Ende leer sind
                    cJobID.Value = Nothing
                    cJobFull.Value = Nothing
                End If

            End If

            ' Any path that did not store a fresh result zeroes the slot, but only if the
            ' working-time cell already holds a value.
            If SummeBerechnen Then
                If Not cSZ.Value Is Nothing Then
                    cSZ.Value = 0
                    cLZ50.Value = 0
                    cLZ75.Value = 0
                    cLZ100.Value = 0
                End If
            End If

            Call CalcDaySum(e.RowIndex)

        End If
    End Sub

    ''' <summary>
    ''' The context menu opens only in edit mode.
    ''' </summary>
    Private Sub cmDG_Opening(sender As Object, e As CancelEventArgs) Handles cmDG.Opening
        If Not Me.EditMode Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Labels the copy entry with the current day's name. Without a current cell, both day entries
    ''' are disabled.
    ''' </summary>
    Private Sub cmDG_Opened(sender As Object, e As EventArgs) Handles cmDG.Opened
        With dgTurnusdetails
            If .CurrentCell IsNot Nothing Then
                Me.miDayCopy.Text = "Tag kopieren" & " (" & (.CurrentCell.RowIndex + 1).ToDayLong & ")"
            Else
                Me.miDayCopy.Text = "Tag kopieren"
                Me.miDayPaste.Enabled = False
            End If
            Me.miDayCopy.Enabled = (.CurrentCell IsNot Nothing)
        End With
    End Sub
    ''' <summary>
    ''' Copies the current day as rows from GetWeek(False), filtered on tt_tag to that day number,
    ''' so the copy carries record ID 0. The Copy_Day handler decides where it is kept.
    ''' </summary>
    Private Sub miDayCopy_Click(sender As Object, e As EventArgs) Handles miDayCopy.Click

        Dim dtWeek As DataTable = Me.GetWeek(False)

        With dgTurnusdetails
            If .CurrentCell IsNot Nothing Then
                'Wochentag auffiltern und Tag kopieren
                dtWeek = DataTable_SelectRows(dtWeek, "tt_tag=" & (.CurrentCell.RowIndex + 1))

                Dim evDayCopy As New DayCopyEventArgs(.CurrentCell.RowIndex + 1, dtWeek)
                RaiseEvent Copy_Day(Me, evDayCopy)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Only the target day number 1 to 7 is passed on; nothing is applied to the grid here.
    ''' </summary>
    Private Sub miDayPaste_Click(sender As Object, e As EventArgs) Handles miDayPaste.Click

        With dgTurnusdetails
            If .CurrentCell IsNot Nothing Then
                RaiseEvent Paste_Day(Me, .CurrentCell.RowIndex + 1)
            End If
        End With

    End Sub
    ''' <summary>
    ''' ClearDay does not touch the week total, so it is recomputed here once the row is replaced.
    ''' </summary>
    Private Sub miDayDel_Click(sender As Object, e As EventArgs) Handles miDayDel.Click

        Dim iTagNr As Integer

        With dgTurnusdetails
            If .CurrentCell IsNot Nothing Then
                iTagNr = .CurrentCell.RowIndex + 1

                'Tag löschen
                Call ClearDay(iTagNr)

                CalcWeekSum()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Passes the rota week number and all filled slots, with record ID 0, to the Copy_Week
    ''' handler.
    ''' </summary>
    Private Sub miWeekCopy_Click(sender As Object, e As EventArgs) Handles miWeekCopy.Click
        Dim evWeekCopy As New WeekCopyEventArgs(prv_TurnusWeek, Me.GetWeek(False))

        RaiseEvent Copy_Week(Me, evWeekCopy)
    End Sub
    ''' <summary>
    ''' Toolbar entries call the matching context-menu handlers, so both routes behave the same.
    ''' </summary>
    Private Sub tsmiWeekCopy_Click(sender As Object, e As EventArgs) Handles tsmiWeekCopy.Click
        miWeekCopy_Click(sender, e)
    End Sub
    Private Sub miWeekPaste_Click(sender As Object, e As EventArgs) Handles miWeekPaste.Click
        RaiseEvent Paste_Week(Me)
    End Sub
    Private Sub tsmiWeekPaste_Click(sender As Object, e As EventArgs) Handles tsmiWeekPaste.Click
        miWeekPaste_Click(sender, e)
    End Sub
    Private Sub miWeekDel_Click(sender As Object, e As EventArgs) Handles miWeekDel.Click
        Call ClearWeek()
    End Sub
    Private Sub tsmiClearWeek_Click(sender As Object, e As EventArgs) Handles tsmiClearWeek.Click
        miWeekDel_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Asks for a target rota week and raises Switch_Week only for a different week between 1 and
    ''' the parent's nudRythm value. With a rhythm of 4 in week 2, an entry of 2 is refused as
    ''' identical, 3 raises the event, and 5 or 0 is reported missing. The first Case wins, so the
    ''' identical-week check comes before the range check.
    ''' </summary>
    Private Sub miWeekSwitch_Click(sender As Object, e As EventArgs) Handles miWeekSwitch.Click

        Dim inp As InputBoxResult = ShowMessage.Inputbox("Bitte die Zielwochennummer eingeben (NICHT die Arbeitswoche!):", MessageImage.Question, "", 2, "Wochen tauschen")
        If inp.DialogResult = DialogResult.OK Then
            Dim intTargetWeek As Integer = inp.Result.ToInt32

            Select Case intTargetWeek
                Case prv_TurnusWeek
                    ShowMessage.Information("Zielwoche und Quellwoche identisch. ")

                Case 1 To CInt(MyParent.nudRythm.Value)
                    RaiseEvent Switch_Week(Me, New WeekSwitchEventArgs(prv_TurnusWeek, intTargetWeek))

                Case Else
                    ShowMessage.Information("Zielwoche " & intTargetWeek.ToString & " nicht vorhanden. ")
            End Select
        End If
    End Sub
    Private Sub tsmiWeekSwitch_Click(sender As Object, e As EventArgs) Handles tsmiWeekSwitch.Click
        miWeekSwitch_Click(sender, e)
    End Sub
    Private Sub tstxtWorkweeknumber_Click(sender As Object, e As EventArgs) Handles tstxtWorkweeknumber.Click

    End Sub
    ''' <summary>
    ''' Fires on every keystroke and on programmatic rewrites, so listeners also see partial
    ''' numbers.
    ''' </summary>
    Private Sub tstxtWorkweeknumber_TextChanged(sender As Object, e As EventArgs) Handles tstxtWorkweeknumber.TextChanged
        RaiseEvent WeekNrUpdated(Me, New System.EventArgs)

    End Sub
End Class
