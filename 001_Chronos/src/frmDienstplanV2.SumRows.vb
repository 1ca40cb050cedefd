' Adds summary rows to the duty-plan grid. For each day column, these rows count how many employee
' cells are filled per function or per job, and they flag counts below a required minimum.
' AddSumRows first creates one grid row and one CellSettings list for each selected SumItem. It
' then tallies the employee rows into a dictionary keyed by row type, name and column, and finally
' writes values, colors and tooltips into the sum rows and refills the sum filter list.
' HeaderToolTipToDateTime turns a column header tooltip into the date used to look up each
' minimum. The sum rows share CS with the employee rows, so CS has to stay index-aligned with the
' grid's rows.
Imports System.ComponentModel
Imports Base
Imports Base.Extensions
Imports Chronos.TimeWalker

Partial Public Class frmDienstplanV2
    Inherits ATFormEx


    ''' <summary>
    ''' Does nothing unless function or job sums are switched on and the grid already has rows,
    ''' because the last existing row supplies the ID and sort value that every new sum row copies.
    ''' </summary>
    Private Sub AddSumRows()
        Dim startindex As Integer = dgDienstplan.RowCount
        If (mickFuncSum.Checked OrElse mickJobSum.Checked) AndAlso startindex > 0 Then
            Dim firstID As Integer = dgDienstplan.Rows(startindex - 1).Cells(enDG.fgID).Value.ToString.ToInt32
            ' Places the sum rows just after the last row; for example, an fID of 12 gives 12.4.
            Dim firstOrder As Double = dgDienstplan.Rows(startindex - 1).Cells(enDG.fID).Value.ToString.ToInt32 + 0.4
            ' Holds four counters per sum row and column: the scheduled left and right half, and
            ' the original-rota left and right half, keyed like "FuncSum_Name_7_L" and
            ' "Original_FuncSum_Name_7_L".
            Dim sumValues As New Dictionary(Of String, Integer)
            Dim clearcolor As Color = ColorTable.Background.Datagrid_HeaderCell_Light.Light
            If mickFuncSum.Checked OrElse mickJobSum.Checked Then
                For Each S In SumItems
                    ' An item gets no row if its minimum mode is Off, or if the checkboxes and the
                    ' function filter do not select it. Setting BoundDataGridRow to Nothing keeps
                    ' the later loops from writing into a row left over from an earlier run.
                    If S.MinAnzMode = MinAnzMode.Off Then
                        S.BoundDataGridRow = Nothing
                        Continue For
                    ElseIf (mickJobSum.Checked AndAlso S.RowType = CellSettings.RowTypes.JobSum) _
                        OrElse (mickFuncSum.Checked AndAlso S.RowType = CellSettings.RowTypes.FuncSum _
                                AndAlso ccbFunctionFilter.GetValueChecked(S.ID)) Then
                    Else
                        S.BoundDataGridRow = Nothing
                        Continue For
                    End If
                    dgDienstplan.Rows.Add()
                    S.BoundDataGridRow = dgDienstplan.Rows(dgDienstplan.RowCount - 1)
                    S.Empty = True
                    ' The new list is looked up later by row index, so before this Add CS must
                    ' hold exactly one list per existing grid row.
                    CS.Add(New List(Of CellSettings))
                    ' The loop runs up to and including ColumnCount, one entry more than there are
                    ' columns. Dictionary.Add throws if two sum items share a row type and name,
                    ' because their keys would collide.
                    For i As Integer = 0 To dgDienstplan.ColumnCount
                        Dim sumCell As New CellSettings With {.ClearColor = clearcolor, .RowType = S.RowType}
                        CS.Last.Add(sumCell)
                        Dim Title As String = String.Format("{0}_{1}_{2}", sumCell.RowType.ToString, S.Name, i)
                        sumValues.Add(Title & "_L", 0)
                        sumValues.Add(Title & "_R", 0)
                        sumValues.Add("Original_" & Title & "_L", 0)
                        sumValues.Add("Original_" & Title & "_R", 0)
                    Next
                    For Each SR As DataGridViewCell In S.BoundDataGridRow.Cells
                        SR.Style.BackColor = clearcolor
                        SR.Style.Font = New Drawing.Font(SR.InheritedStyle.Font, FontStyle.Regular)
                        CS(S.BoundDataGridRow.Index).Item(SR.ColumnIndex).Color = clearcolor
                        CS(S.BoundDataGridRow.Index).Item(SR.ColumnIndex).JobColor = clearcolor
                    Next
                    S.BoundDataGridRow.Cells(enDG.fgID).Value = firstID
                    S.BoundDataGridRow.Cells(enDG.fID).Value = firstOrder
                    S.BoundDataGridRow.Cells(enDG.mFarbe).Value = 0
                    S.BoundDataGridRow.Cells(enDG.Foto).Value = New Byte(-1) {}
                    ' An mID of 0 marks this as a sum row, so the tally loop below, which only
                    ' reads rows with mID > 0, never counts it.
                    S.BoundDataGridRow.Cells(enDG.mID).Value = 0
                    Select Case S.MinAnzMode
                        Case MinAnzMode.Simple
                            ' Simple mode shows one fixed minimum, fetched without a date; the
                            ' other modes look up the minimum per column further down.
                            S.BoundDataGridRow.Cells(enDG.Name).Value = "Minimum: " & S.GetMinAnz(Nothing).ToString
                        Case MinAnzMode.Advanced, MinAnzMode.Personaldata
                            S.BoundDataGridRow.Cells(enDG.Name).Value = "Summen:"
                    End Select
                    If S.RowType = CellSettings.RowTypes.JobSum Then
                        ' The "[T]" prefix tells a job sum apart from a function sum with the same
                        ' name.
                        S.BoundDataGridRow.Cells(enDG.Funktion).Value = "[T]" & S.Name
                    Else
                        S.BoundDataGridRow.Cells(enDG.Funktion).Value = S.Name
                    End If
                Next
            End If

            Dim CRow As String
            ' Tally pass: every employee cell adds to the counters of its row's function and of
            ' the job(s) stored in the cell.
            For Each R As DataGridViewRow In dgDienstplan.Rows
                If CInt(R.Cells(enDG.mID).Value) > 0 Then
                    CRow = R.Cells(enDG.Funktion).Value.ToString
                    For index As Integer = enDG.AutoTablesBeginn To dgDienstplan.ColumnCount - 1
                        Dim CC As CellSettings = CS(R.Index).Item(index)
                        ' When a cell has no right-half job, its left job is counted for both
                        ' halves.
                        Dim FunctionCellName As String = String.Format("{0}_{1}_{2}", CellSettings.RowTypes.FuncSum.ToString, CRow, index)
                        Dim JobCellNameL As String = String.Format("{0}_{1}_{2}", CellSettings.RowTypes.JobSum.ToString, CC.JobName_L, index)
                        Dim JobCellNameR As String = JobCellNameL
                        If CC.JobName_R <> String.Empty Then
                            JobCellNameR = String.Format("{0}_{1}_{2}", CellSettings.RowTypes.JobSum.ToString, CC.JobName_R, index)
                        End If

                        ' Select Case True takes the first flag that matches, so a Full cell is
                        ' never also counted as a half. For example, a Full cell with left job
                        ' "Kasse" and no right job raises both JobSum_Kasse_<col>_L and
                        ' JobSum_Kasse_<col>_R by one.
                        If Not CC.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom) Then 'Bottom gehört zur Zeile darüber
                            Select Case True
                                Case CC.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Full)
                                    ' ContainsKey limits counting to names that received a sum row
                                    ' in this run; the _L and _R keys were always added together.
                                    If mickFuncSum.Checked AndAlso sumValues.ContainsKey(FunctionCellName & "_L") Then
                                        sumValues(FunctionCellName & "_L") += 1
                                        sumValues(FunctionCellName & "_R") += 1

                                    End If
                                    If mickJobSum.Checked AndAlso sumValues.ContainsKey(JobCellNameL & "_L") Then
                                        sumValues(JobCellNameL & "_L") += 1
                                    End If
                                    If mickJobSum.Checked AndAlso sumValues.ContainsKey(JobCellNameR & "_R") Then
                                        sumValues(JobCellNameR & "_R") += 1
                                    End If
                                Case CC.CellPaintType.HasFlag(CellSettings.CellPaintTypes.FirstHalf)
                                    If mickFuncSum.Checked AndAlso sumValues.ContainsKey(FunctionCellName & "_L") Then
                                        sumValues(FunctionCellName & "_L") += 1
                                    End If
                                    If mickJobSum.Checked AndAlso sumValues.ContainsKey(JobCellNameL & "_L") Then
                                        sumValues(JobCellNameL & "_L") += 1
                                    End If
                                Case CC.CellPaintType.HasFlag(CellSettings.CellPaintTypes.SecondHalf)
                                    If mickFuncSum.Checked AndAlso sumValues.ContainsKey(FunctionCellName & "_R") Then
                                        sumValues(FunctionCellName & "_R") += 1
                                    End If
                                    If mickJobSum.Checked AndAlso sumValues.ContainsKey(JobCellNameR & "_R") Then
                                        sumValues(JobCellNameR & "_R") += 1
                                    End If
                            End Select
                        End If

                        ' The original rota is tallied only for function sums, and unlike the
                        ' scheduled counts it ignores the Bottom flag.
                        Select Case True
                            Case CC.CellPaintTypeOriginalTurnus.HasFlag(CellSettings.CellPaintTypes.Full)
                                If mickFuncSum.Checked AndAlso sumValues.ContainsKey("Original_" & FunctionCellName & "_L") Then
                                    sumValues("Original_" & FunctionCellName & "_L") += 1
                                    sumValues("Original_" & FunctionCellName & "_R") += 1
                                End If
                            Case CC.CellPaintTypeOriginalTurnus.HasFlag(CellSettings.CellPaintTypes.FirstHalf)
                                If mickFuncSum.Checked AndAlso sumValues.ContainsKey("Original_" & FunctionCellName & "_L") Then
                                    sumValues("Original_" & FunctionCellName & "_L") += 1
                                End If
                            Case CC.CellPaintTypeOriginalTurnus.HasFlag(CellSettings.CellPaintTypes.SecondHalf)
                                If mickFuncSum.Checked AndAlso sumValues.ContainsKey("Original_" & FunctionCellName & "_R") Then
                                    sumValues("Original_" & FunctionCellName & "_R") += 1
                                End If
                        End Select
                    Next
                End If
            Next
            ' Output pass: converts each bound sum row's counters into a cell value, a color and a
            ' tooltip.
            For index As Integer = enDG.AutoTablesBeginn To dgDienstplan.ColumnCount - 1
                For Each S As SumItem In SumItems
                    If S.BoundDataGridRow IsNot Nothing AndAlso S.BoundDataGridRow.Index > -1 _
                           AndAlso ((mickJobSum.Checked AndAlso S.RowType = CellSettings.RowTypes.JobSum) _
                           OrElse (mickFuncSum.Checked AndAlso S.RowType = CellSettings.RowTypes.FuncSum)) Then
                        Dim C As DataGridViewCell = S.BoundDataGridRow.Cells.Item(index)
                        Dim SName As String = String.Format("{0}_{1}_{2}", S.RowType.ToString, S.Name, index)
                        Dim iLValue As Integer = sumValues(SName & "_L")
                        Dim iRValue As Integer = sumValues(SName & "_R")
                        ' Without split display, the shown count is the weaker half; for example,
                        ' 3 in the left half and 2 in the right gives 2.
                        Dim iValue As Integer = Math.Min(sumValues(SName & "_L"), sumValues(SName & "_R"))

                        ' Empty stays True only while every column of the row has zero in both
                        ' halves. The final step uses it to decide whether the item appears in the
                        ' sum filter list.
                        If S.Empty Then
                            S.Empty = (iLValue + iRValue) = 0
                        End If

                        Dim currentDate As DateTime = HeaderToolTipToDateTime(dgDienstplan.Columns(C.ColumnIndex).HeaderCell.ToolTipText)
                        Dim minCount As Integer = S.GetMinAnz(currentDate)
                        Dim salesCount As Integer = 0
                        If S.MinAnzMode = MinAnzMode.Personaldata Then
                            ' In Personaldata mode the stored number becomes a divisor of hourly
                            ' sales. For example, 25 sales with a stored value of 10 give
                            ' Ceiling(2.5) = 3. No sales, or a stored 0, gives 0.
                            salesCount = GetSalesPerHour(currentDate)
                            If salesCount > 0 AndAlso minCount <> 0 Then
                                minCount = CType(Math.Ceiling(salesCount / minCount), Integer)
                            Else
                                minCount = 0
                            End If
                        End If
                        ' A minimum of -1 is never marked red, and it gets the "Stündl. Grenze!"
                        ' line instead of a minimum line.
                        If minCount = -1 OrElse minCount <= iValue Then
                            CS(C.RowIndex).Item(index).ForeColor = Color.Black
                        Else
                            CS(C.RowIndex).Item(index).ForeColor = Color.Red
                        End If
                        ' A function sum of zero stays blank unless zero-filling is on. An
                        ' Advanced-mode row with no minimum stays blank when the count that would
                        ' be displayed is zero.
                        If S.RowType = CellSettings.RowTypes.FuncSum AndAlso Not mickFilEmptyWithZeros.Checked AndAlso iValue = 0 Then
                            C.Value = String.Empty
                        ElseIf S.MinAnzMode = MinAnzMode.Advanced AndAlso minCount = 0 _
                                    AndAlso ((Not mickSumSplit.Checked AndAlso iValue = 0) _
                                             OrElse (mickSumSplit.Checked AndAlso (iLValue + iRValue) = 0)) Then
                            C.Value = String.Empty
                        Else
                            If mickSumSplit.Checked Then
                                C.Value = iLValue.ToString & Environment.NewLine & iRValue.ToString
                            Else
                                C.Value = iValue.ToString
                            End If
                            Dim Msg As String = S.Name.ToUpper & If(S.RowType = CellSettings.RowTypes.FuncSum, " (Funktion)  ", " (Tätigkeit) ")
                            ' Both type suffixes and all three row labels are 13 characters long,
                            ' so spacecount equals the name length and the numbers line up under
                            ' the end of the header. For "KASSE" it is 5, which gives 18-character
                            ' lines. In split mode the header gains 8 characters and each line
                            ' gains 4 padding plus a 4-wide right column, which is also 8.
                            Dim spacecount As Integer = Math.Max(0, Msg.Length - 13)
                            If mickSumSplit.Checked Then
                                Msg += "  VM  NM"
                            End If
                            Msg += Environment.NewLine

                            If mickSumSplit.Checked Then
                                spacecount += 4
                            End If

                            Msg += Environment.NewLine & "Eingeteilt:  " & iLValue.ToString.PadLeft(spacecount)
                            If mickSumSplit.Checked Then
                                Msg += iRValue.ToString.PadLeft(4)
                            End If

                            If S.RowType = CellSettings.RowTypes.FuncSum Then
                                ' Shows the original-rota counts next to the scheduled ones, but
                                ' only for function sums, since only those were tallied.
                                Dim iOriLValue As Integer = sumValues("Original_" & SName & "_L")
                                Dim iOriRValue As Integer = sumValues("Original_" & SName & "_R")
                                Dim iOriValue As Integer = Math.Min(iOriLValue, iOriRValue)
                                If mickSumSplit.Checked Then
                                    Msg += Environment.NewLine & "Ursprünglich:" & iOriLValue.ToString.PadLeft(spacecount) & iOriRValue.ToString.PadLeft(4)
                                Else
                                    Msg += Environment.NewLine & "Ursprünglich:" & iOriValue.ToString.PadLeft(spacecount)
                                End If
                            End If

                            If minCount > -1 Then
                                If mickSumSplit.Checked Then
                                    Msg += Environment.NewLine & "Min.Benötigt:" & minCount.ToString.PadLeft(spacecount) & minCount.ToString.PadLeft(4)
                                Else
                                    Msg += Environment.NewLine & "Min.Benötigt:" & minCount.ToString.PadLeft(spacecount)
                                End If
                                If S.MinAnzMode = MinAnzMode.Personaldata Then
                                    ' Personaldata tooltips also show the sales figure the minimum
                                    ' was derived from.
                                    Msg += Environment.NewLine & "(Basierend auf " & salesCount.ToString & If(salesCount = 1, " Verkauf", " Verkäufen") & ")"
                                End If
                            Else
                                Msg += Environment.NewLine & "Stündl. Grenze!"
                            End If
                            C.ToolTipText = Msg
                        End If
                    End If
                Next
            Next
            ' Sum rows follow each item's own Visible flag, which is set outside this method.
            For Each S As SumItem In SumItems
                If S.BoundDataGridRow IsNot Nothing Then
                    S.BoundDataGridRow.Visible = S.Visible
                End If
            Next

            ' Assumes dgSumFilter is bound to a BindingList(Of SumItem); clearing and refilling it
            ' updates the filter grid so that it lists only items with at least one count.
            Dim fltlist As BindingList(Of SumItem) = dgSumFilter.DataSource
            fltlist.Clear()

            For Each S In SumItems
                If Not S.Empty Then
                    fltlist.Add(S)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' The tooltip layout depends on the selected unit: index 0 ends the date at " - ", and index 1
    ''' ends it at ", ". DateTime.Parse uses the current culture and throws if the remaining text is
    ''' not a date.
    ''' </summary>
    Private Function HeaderToolTipToDateTime(value As String) As DateTime
        Dim result As String = String.Empty
        Select Case cbUnit.SelectedIndex
            Case 0
                ' The cut position is taken from the tooltip before its commas are removed.
                result = value.Replace(",", "").Cut(value.IndexOf(" - "))
            Case 1
                result = value.Cut(value.IndexOf(", "))
        End Select
        Return DateTime.Parse(result)
    End Function

End Class
