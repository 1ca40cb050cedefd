' Runs the import and anomaly tabs of the real-time booking form. The import grids carry an
' overlay combo box that edits an entry's activity: its id goes in the column to the left and its
' name in the cell. DoImport turns each selected entry into a manual actual-time booking, with
' optional break rounding and an automatic break split, and then takes the saved entries off the
' grid. DoDeleteImport discards entries instead. On the anomaly tab, a row click opens one reused
' edit subform in the lower split panel, and saving there removes that user's anomalies for the
' day.
Imports Base
Imports Base.AnimationControls
Imports Chronos.Extensions
Imports Chronos.GUI.mdlnterface
Imports Chronos.Query.Terminal.mdlQuery_Terminal
Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit
Imports Chronos.SharedComponents
Imports Chronos.Query.Assistent

Partial Public Class frmEchtzeitverwaltung
    Inherits ATFormEx

    ''' <summary>
    ''' Moves the single activity combo box over the activity cell of the entered row. Entering any
    ''' other cell, or a header, only hides it.
    ''' </summary>
    Private Sub dgImport_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgImport.CellEnter
        cbTaetigkeit.Visible = False
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Return

        Select Case dgImport.Columns(e.ColumnIndex).Name
            Case cTaetigkeit.Name
                ' The activity id is kept in the column directly left of the activity name, so
                ' that column must stay in that position. An empty id is written back as 0, which
                ' means no activity, so the later import check sees a value.
                If dgImport.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value IsNot Nothing Then
                    cbTaetigkeit.SelectedValue = DirectCast(dgImport.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value, Integer)
                Else
                    dgImport.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = 0

                    cbTaetigkeit.SelectedValue = 0
                End If

                cbTaetigkeit.Size = dgImport.Rows(e.RowIndex).Cells(e.ColumnIndex).Size

                ' The cell rectangle is relative to the grid, so the grid's location is added to
                ' place the combo box in the coordinates of the grid's container.
                Dim Rec = dgImport.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                cbTaetigkeit.Location = New Point(Rec.Left + dgImport.Location.X, Rec.Top + dgImport.Location.Y)
                cbTaetigkeit.Visible = True
                cbTaetigkeit.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The overlay does not follow the cell when the grid scrolls, so it is hidden until a cell is
    ''' entered again.
    ''' </summary>
    Private Sub dgImport_Scroll(sender As Object, e As ScrollEventArgs) Handles dgImport.Scroll
        cbTaetigkeit.Visible = False
    End Sub

    Private Sub dgImportFilter_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgImportFilter.CellContentClick

    End Sub

    ''' <summary>
    ''' Same overlay logic as dgImport_CellEnter, but for the filter grid, where the activity column
    ''' is matched by index rather than by name.
    ''' </summary>
    Private Sub dgImportFilter_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgImportFilter.CellEnter
        cbTaetigkeitFilter.Visible = False
        ' Visible is cleared before SelectedValue is set below, so the SelectedIndexChanged
        ' handler ignores these programmatic changes.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Return

        Select Case e.ColumnIndex
            Case cTaetigkeitFilter.Index
                If dgImportFilter.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value IsNot Nothing Then
                    cbTaetigkeitFilter.SelectedValue = DirectCast(dgImportFilter.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value, Integer)
                Else
                    dgImportFilter.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = 0

                    cbTaetigkeitFilter.SelectedValue = 0
                End If

                cbTaetigkeitFilter.Size = dgImportFilter.Rows(e.RowIndex).Cells(e.ColumnIndex).Size

                Dim Rec = dgImportFilter.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                cbTaetigkeitFilter.Location = New Point(Rec.Left + dgImportFilter.Location.X, Rec.Top + dgImportFilter.Location.Y)
                cbTaetigkeitFilter.Visible = True
                cbTaetigkeitFilter.Focus()
        End Select
    End Sub

    Private Sub dgImportFilter_Scroll(sender As Object, e As ScrollEventArgs) Handles dgImportFilter.Scroll
        cbTaetigkeitFilter.Visible = False
    End Sub

    Private Sub tscmdImport_Click(sender As Object, e As EventArgs) Handles tscmdImport.Click
        DoImport(dgImport)
    End Sub

    ''' <summary>
    ''' Imports the checked entries of either import grid. The grid's DataSource must be a
    ''' SortableBindingList of EchtzeitImport, or the cast throws and the outer handler reports it.
    ''' </summary>
    Private Sub DoImport(dg As DataGridView)
        Try
            ' Commits any pending checkbox or cell edit so the Selected flags read below are
            ' current.
            dg.EndEdit()

            Dim SelectedEchtzeitImports As List(Of EchtzeitImport)
            Dim mydt As SortableBindingList(Of EchtzeitImport)

            Dim intTotal As Integer
            Dim blnAnyNoActivities As Boolean = False
            Dim myList As New List(Of EchtzeitImport)

            mydt = CType(dg.DataSource, SortableBindingList(Of EchtzeitImport))
            SelectedEchtzeitImports = (From i In mydt Where i.Selected).ToList
            intTotal = SelectedEchtzeitImports.Count
            If Not SelectedEchtzeitImports.Any Then
                ShowMessage.Information("Keine Daten zum Importieren ausgewählt.")
                Return
            End If

            ' Button2 is the default, so pressing Enter cancels the import.
            If Windows.Forms.DialogResult.Yes <> ShowMessage.Question("Ausgewählten Elemente: " & intTotal, "Möchten Sie diese jetzt importieren?", MessageButtons.YesNo, MessageDefaultButton.Button2) Then
                Return
            End If

            ' The busy flag is reset in Finally on every exit after this point, including errors.
            Me.TabImportIsBusy = True

            Dim blnAskAllDates As Boolean = False
            Dim blnStopOnError As Boolean = False
            Dim cijk As Integer = 0

            For Each MyImport In SelectedEchtzeitImports
                cijk += 1
                SetText(Me, String.Format("{0} von {1} importiert.", cijk, intTotal))
                ' The activity check below reads the entry only after these post operations have
                ' run.
                MyImport.DoPostOperations(myPostOperations, myJobs, myKV)
                ' Entries without an activity are unchecked and stay in the grid, and a single
                ' notice covers all of them after the loop.
                If MyImport.TaetigkeitId = 0 Then
                    MyImport.Selected = False
                    blnAnyNoActivities = True
                Else
                    Try
                        Dim SetISTZeit_Manually_Dto As SetISTZeit_ManuallyDto = New SetISTZeit_ManuallyDto(MyImport)

                        ' Break rounding: the latest time in column 9 of the user's actual times
                        ' that day that lies before the new Beginn counts as the previous
                        ' check-in. If there is none, it stays at MinValue, whose hour 0 skips
                        ' rounding.
                        If Settings.Companys(CompanyId).IsPauseRunden30 OrElse Settings.Companys(CompanyId).IsPauseRunden60 Then
                            Dim DSetISTZeiten As DataTable = GetISTZeitenBetweenDates(MyImport.UserId, MyImport.Datum, MyImport.Datum)
                            Dim LastCheckIn As DateTime = Date.MinValue

                            For Each DRIZ As DataRow In DSetISTZeiten.Rows
                                If CDate(DRIZ.Item(9)) < SetISTZeit_Manually_Dto.Beginn Then
                                    If CDate(DRIZ.Item(9)) > LastCheckIn Then LastCheckIn = CDate(DRIZ.Item(9))
                                End If
                            Next

                            ' Rounding only applies when that check-in falls between 11:00 and
                            ' 14:59.
                            If LastCheckIn.Hour < 11 OrElse LastCheckIn.Hour > 14 Then
                                'Nichts tun!

                            Else
                                Dim blnAdded As Boolean = False
                                Dim DiffTimeSpan As TimeSpan = SetISTZeit_Manually_Dto.Beginn - LastCheckIn
                                ' The 60-minute rule is tried first. For a check-in at 12:10 and a
                                ' Beginn at 12:58 the gap is 48 minutes, so Beginn becomes 13:10.
                                ' With only the 30-minute rule, 12:10 and a Beginn at 12:35 give
                                ' 25 minutes, so Beginn becomes 12:40. Gaps outside 45–59 or 23–29
                                ' minutes are left unchanged.
                                If Settings.Companys(CompanyId).IsPauseRunden60 AndAlso DiffTimeSpan.TotalMinutes < 60 AndAlso DiffTimeSpan.TotalMinutes >= 45 Then
                                    SetISTZeit_Manually_Dto.Beginn = LastCheckIn.AddMinutes(60)
                                    blnAdded = True

                                ElseIf Settings.Companys(CompanyId).IsPauseRunden30 AndAlso DiffTimeSpan.TotalMinutes < 30 AndAlso DiffTimeSpan.TotalMinutes >= 23 Then
                                    SetISTZeit_Manually_Dto.Beginn = LastCheckIn.AddMinutes(30)
                                    blnAdded = True
                                End If
                            End If
                        End If

                        Dim SetISTZeit_Manually_Dto_AutomPause As SetISTZeit_ManuallyDto = Nothing
                        Dim blnAutomPausenAbzugImport As Boolean = False
                        ' With an automatic break, the booking is split in two. The copy keeps the
                        ' original Ende and becomes the second part, and the gap between the two
                        ' parts is AutomPauseDuration.
                        If MyImport.AutomPause > 0 Then
                            SetISTZeit_Manually_Dto_AutomPause = SetISTZeit_Manually_Dto.Copy
                            ' The split point depends on the end time minus six hours. Ende 20:00
                            ' gives 14:00, hour 14 > 12, so the first part ends at 14:00 and the
                            ' second starts at 14:00 plus AutomPauseDuration. Ende 17:00 gives
                            ' 11:00, so the split is at 12:00. Both lie on the day of Beginn.
                            If (SetISTZeit_Manually_Dto.Ende.AddHours(-6).Hour > 12) Then
                                SetISTZeit_Manually_Dto.Ende = SetISTZeit_Manually_Dto.Beginn.Date + TimeSpan.FromHours(14)
                                SetISTZeit_Manually_Dto_AutomPause.Beginn = SetISTZeit_Manually_Dto_AutomPause.Beginn.Date + TimeSpan.FromHours(14) + MyImport.AutomPauseDuration
                            Else
                                SetISTZeit_Manually_Dto.Ende = SetISTZeit_Manually_Dto.Beginn.Date + TimeSpan.FromHours(12)
                                SetISTZeit_Manually_Dto_AutomPause.Beginn = SetISTZeit_Manually_Dto_AutomPause.Beginn.Date + TimeSpan.FromHours(12) + MyImport.AutomPauseDuration
                            End If
                            ' A split point outside the booking (a late or night shift, or an end
                            ' before 12:00) gives way to the middle of the booking.
                            If SetISTZeit_Manually_Dto.Ende <= SetISTZeit_Manually_Dto.Beginn OrElse SetISTZeit_Manually_Dto.Ende >= SetISTZeit_Manually_Dto_AutomPause.Ende Then
                                ' Midpoint case: Beginn 22:00 and Ende 06:00 the next day give a
                                ' split point at 12:00 on the Beginn day, before Beginn. The first
                                ' part then ends at 02:00 and the second begins at 02:00 plus the
                                ' break.
                                SetISTZeit_Manually_Dto.Ende = SetISTZeit_Manually_Dto.Beginn.AddTicks((SetISTZeit_Manually_Dto_AutomPause.Ende - SetISTZeit_Manually_Dto.Beginn).Ticks \ 2)
                                SetISTZeit_Manually_Dto_AutomPause.Beginn = SetISTZeit_Manually_Dto.Ende + MyImport.AutomPauseDuration
                            End If

                            ' If the break pushes the second part's start past its end, only the
                            ' first part is saved.
                            If SetISTZeit_Manually_Dto_AutomPause.Ende < SetISTZeit_Manually_Dto_AutomPause.Beginn Then
                                SetISTZeit_Manually_Dto_AutomPause = Nothing
                            End If
                            blnAutomPausenAbzugImport = True
                        End If

                        SetISTZeit_Manually_Dto.UpdateByKV(myKV, myJobs)
                        ' The first part is saved before the second. If the second save fails, the
                        ' loop stops before the entry is marked imported or queued for removal.
                        If SetISTZeit_Manually_Dto.Save() Then
                            If SetISTZeit_Manually_Dto_AutomPause IsNot Nothing Then
                                SetISTZeit_Manually_Dto_AutomPause.UpdateByKV(myKV, myJobs)
                                If SetISTZeit_Manually_Dto_AutomPause.Save Then

                                Else
                                    blnStopOnError = True
                                    Exit For

                                End If
                            End If

                            If Settings.Companys(CompanyId).NightshiftBreakIsZa Then RefreshNdBreakOnDate(CompanyId, SetISTZeit_Manually_Dto.MitarbeiterID, SetISTZeit_Manually_Dto.Beginn.Date)
                            ' The source bookings get the imp_ok status, and the entry is
                            ' collected so it can be removed from the grid after the loop.
                            MyImport.DelEchtzeitBuchungen(Status.Import.imp_ok)
                            myList.Add(MyImport)
                        Else
                            blnStopOnError = True
                            Exit For

                        End If

                    Catch ex As MySqlSignalException
                        ' Error code 1644 is handled as an overlap with existing times. The user
                        ' can skip all further overlaps ("Ja, alle"), skip only this one, or
                        ' cancel the rest of the import. Once "Ja, alle" is chosen, later
                        ' overlapping entries are skipped without a prompt.
                        Select Case ex.ErrorCode
                            Case "1644"
                                If Not blnAskAllDates Then
                                    Dim strVorname As String = String.Empty
                                    Dim strDatum As String = String.Empty

                                    ' The name and date are added to the prompt only when the grid
                                    ' has at least as many rows as entries processed so far.
                                    If dg.Rows.Count >= cijk Then
                                        strVorname = String.Format(" von {0} {1}", MyImport.Vorname, MyImport.Nachname)
                                        strDatum = String.Format(" am {0:dd.MM.yyyy}", MyImport.Datum)
                                    End If

                                    Select Case ShowMessage.Question(String.Format("Die zu importierenden Zeiten{0}{1} überschneiden sich mit bereits Existierenden.", strVorname, strDatum), "Möchten Sie diese überspringen?", MessageButtons.YesNoCancel, MessageDefaultButton.Button1, MessageImage.Exclamation, "Ja, alle", "Nur diese", "Abbrechen")
                                        Case Windows.Forms.DialogResult.Yes
                                            blnAskAllDates = True
                                        Case Windows.Forms.DialogResult.No

                                        Case Windows.Forms.DialogResult.Cancel
                                            ' Cancel leaves the loop without setting
                                            ' blnStopOnError, so the final message reports a
                                            ' normal completion.
                                            Exit For

                                    End Select
                                Else

                                End If

                            Case Else


                        End Select


                    Catch ex As Exception
                        ' Any other error ends the whole loop. Entries already saved are still
                        ' removed from the grid below.
                        ShowMessage.Exception(ex, "Fehler beim Importieren der Ist-Zeit. Import abgebrochen.")
                        blnStopOnError = True
                        Exit For

                    End Try

                End If

            Next

            ' Only entries whose saves succeeded leave the bound list. Skipped, failed and
            ' activity-less entries remain visible.
            myList.ForEach(Sub(i) mydt.Remove(i))

            If blnAnyNoActivities Then ShowMessage.Information("Eine oder mehrere Buchungen haben keine Tätigkeit zugeordnet und wurden nicht importiert.")

            If blnStopOnError Then
                ShowMessage.Information("Import mit Fehlern abgeschlossen.")

            Else
                ShowMessage.Information("Import abgeschlossen.")
            End If

        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Importieren. Restlichen Vorgänge abgebrochen.")

        Finally
            Me.TabImportIsBusy = False

        End Try
    End Sub

    Private Sub tscmdDelete_Click(sender As Object, e As EventArgs) Handles tscmdDelete.Click
        DoDeleteImport(dgImport)
    End Sub

    ''' <summary>
    ''' Discards the checked entries of either import grid. Each one's source bookings get the
    ''' imp_cancel status, and the entry is removed from the bound list.
    ''' </summary>
    Private Sub DoDeleteImport(dg As DataGridView)
        Try
            dg.EndEdit()

            Dim SelectedEchtzeitImports As List(Of EchtzeitImport)
            Dim MyDT As SortableBindingList(Of EchtzeitImport)

            MyDT = CType(dg.DataSource, SortableBindingList(Of EchtzeitImport))
            SelectedEchtzeitImports = (From i In MyDT Where i.Selected).ToList

            If Not SelectedEchtzeitImports.Any Then
                ShowMessage.Information("Keine Daten zum Löschen ausgewählt.")
                Return
            End If

            If Windows.Forms.DialogResult.Yes <> ShowMessage.Question("Ausgewählten Elemente: " & SelectedEchtzeitImports.Count, "Möchten Sie diese jetzt löschen?", MessageButtons.YesNo, MessageDefaultButton.Button2) Then
                Return
            End If

            Me.TabImportIsBusy = True

            SetText(Me, "Lösche Buchungen...")
            ' Drawing is suspended so the grid does not repaint after each removal.
            dg.SuspendDrawing()
            Dim cijk As Integer = 0
            SelectedEchtzeitImports.ForEach(
                Sub(singleImport)
                    singleImport.DelEchtzeitBuchungen(Status.Import.imp_cancel)
                    MyDT.Remove(singleImport)
                End Sub)
            dg.ResumeDrawing()

            ShowMessage.Information("Löschen abgeschlossen.")

        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Löschen. Restlichen Vorgänge abgebrochen.")

        Finally
            Me.TabImportIsBusy = False

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the checked anomalies: their bookings are deleted with their status, and they are
    ''' removed from AnomaliesData.
    ''' </summary>
    Private Sub tscmdDelete_A_Click(sender As Object, e As EventArgs) Handles tscmdDelete_A.Click
        Try
            Dim SelectedEchtzeitAnomalie As List(Of EchtzeitAnomalie)

            SelectedEchtzeitAnomalie = (From a In AnomaliesData Where a.Selected).ToList

            If SelectedEchtzeitAnomalie.Any AndAlso Windows.Forms.DialogResult.Yes = ShowMessage.Question($"Ausgewählten Elemente: {SelectedEchtzeitAnomalie.Count}", "Möchten Sie diese jetzt löschen?", MessageButtons.YesNo, MessageDefaultButton.Button2) Then
                Me.TabAnomaliesIsBusy = True

                SetText(Me, "Lösche Buchungen...")

                ' Resetting intOldRow_A makes the CellClick call below reload the subform even if
                ' the current row index is unchanged.
                intOldRow_A = -1
                dgAnomalies.SuspendDrawing()
                Try
                    SelectedEchtzeitAnomalie.ForEach(
                        Sub(singleImport)
                            DelEchtzeitBuchung(singleImport.KoID + singleImport.GeID, singleImport.Status)
                            AnomaliesData.Remove(singleImport)
                        End Sub)
                Finally
                    dgAnomalies.ResumeDrawing()
                End Try

                If dgAnomalies.CurrentCell IsNot Nothing Then
                    ' The name column is passed because a click on the action column would
                    ' collapse the panel instead of showing the row.
                    Call dgAnomalies_CellClick(dgAnomalies, New DataGridViewCellEventArgs(cNachname_A.Index, dgAnomalies.CurrentCell.RowIndex))
                End If
            End If

        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Löschen der Anomalien.")

        Finally
            Me.TabAnomaliesIsBusy = False

        End Try
    End Sub

    ''' <summary>
    ''' Closing the embedded subform only collapses its panel. The form instance is kept for reuse
    ''' by dgAnomalies_CellClick.
    ''' </summary>
    Private Sub fSubForm_A_SubFormClosing(sender As Object, e As FormClosingEventArgs)
        scAnomalies.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' After a save in the subform, every anomaly of the same user and day counts as resolved, and
    ''' each one is deleted and removed from the list.
    ''' </summary>
    Private Sub fSubForm_A_SubFormSaved(sender As Object)
        If AnomaliesData.Any Then
            Dim anomals = (From a In AnomaliesData Where a.UID = fSubForm_A.UserID AndAlso a.Datum = fSubForm_A.Today).ToList
            If anomals.Any Then
                anomals.ForEach(
                        Sub(a)
                            DelEchtzeitBuchung(a.GeID + a.KoID, a.Status)
                            AnomaliesData.Remove(a)
                        End Sub)
                intOldRow_A = -1
            End If
            ' The current row is re-clicked so the subform shows the row now under the cursor.
            ' With no current cell the (-1, -1) arguments make CellClick return without change.
            If intOldRow_A = -1 Then
                Dim eee As DataGridViewCellEventArgs
                If dgAnomalies.CurrentCell Is Nothing Then
                    eee = New DataGridViewCellEventArgs(-1, -1)
                Else
                    With dgAnomalies.CurrentCell
                        eee = New DataGridViewCellEventArgs(.ColumnIndex, .RowIndex)
                    End With
                End If
                dgAnomalies_CellClick(dgAnomalies, eee)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Responds only when the row changes or the panel is collapsed, so repeated clicks on the open
    ''' row do nothing. The subform is created once and then only gets new user, name, day and
    ''' company values.
    ''' </summary>
    Private Sub dgAnomalies_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAnomalies.CellClick
        If e.RowIndex > -1 AndAlso (intOldRow_A <> e.RowIndex Or scAnomalies.Panel2Collapsed) Then
            intOldRow_A = e.RowIndex

            Using New WaitCursor
                If e.ColumnIndex <> cAktion_A.Index AndAlso dgAnomalies.CurrentRow IsNot Nothing Then
                    Dim RowItem As EchtzeitAnomalie = CType(dgAnomalies.CurrentRow.DataBoundItem, EchtzeitAnomalie)

                    If fSubForm_A Is Nothing Then
                        fSubForm_A = New frmZeitterminalEdit(RowItem.UID, Me.CompanyId)
                        fSubForm_A.SubFormMe()
                        AddHandler fSubForm_A.SubFormClosing, AddressOf fSubForm_A_SubFormClosing
                        AddHandler fSubForm_A.SubFormSaved, AddressOf fSubForm_A_SubFormSaved
                        scAnomalies.Panel2.Controls.Add(fSubForm_A)
                        ' The splitter handler runs once after the subform is added so the lower
                        ' panel gets the subform's height from the start.
                        scAnomalies_SplitterMoved(Me, New SplitterEventArgs(0, 0, 0, 0))
                    End If

                    fSubForm_A.CompanyId = Me.CompanyId
                    fSubForm_A.UserID = RowItem.UID
                    fSubForm_A.Username = RowItem.Vorname & " " & RowItem.Nachname
                    fSubForm_A.Today = RowItem.Datum
                    scAnomalies.Panel2Collapsed = False
                Else
                    scAnomalies.Panel2Collapsed = True
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Keeps the current row in view after the grid shrinks, for example when the lower panel
    ''' opens.
    ''' </summary>
    Private Sub dgAnomalies_Resize(sender As Object, e As EventArgs) Handles dgAnomalies.Resize
        If dgAnomalies.CurrentCell IsNot Nothing AndAlso Not dgAnomalies.CurrentCell.Displayed Then dgAnomalies.FirstDisplayedCell = dgAnomalies.CurrentCell
    End Sub

    Private Sub tscmdEdit_A_Click(sender As Object, e As EventArgs) Handles tscmdEdit_A.Click
        Try
            Me.TabAnomaliesIsBusy = True
            Call OpenSubform_ZTEdit()
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Öffnen des Tages in Anomalien.")
        Finally
            Me.TabAnomaliesIsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the lower panel at least as tall as the embedded subform: a splitter moved too low is
    ''' pushed back up by the subform height plus the splitter width and margins.
    ''' </summary>
    Private Sub scAnomalies_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles scAnomalies.SplitterMoved
        If fSubForm_A IsNot Nothing Then
            If scAnomalies.SplitterDistance < scAnomalies.ClientSize.Height - fSubForm_A.Height Then
                scAnomalies.SplitterDistance = scAnomalies.Height - fSubForm_A.Height - scAnomalies.SplitterWidth - scAnomalies.Margin.Bottom - scAnomalies.Margin.Top
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the current anomaly's day in its own MDI child window rather than in the split panel,
    ''' and locks this form until that window closes.
    ''' </summary>
    Private Sub OpenSubform_ZTEdit()
        If dgAnomalies.CurrentRow IsNot Nothing Then
            Try
                Dim currentItem As EchtzeitAnomalie = CType(dgAnomalies.CurrentRow.DataBoundItem, EchtzeitAnomalie)
                Dim fSub As New frmZeitterminalEdit(currentItem.UID, Me.CompanyId) With {.CompanyId = Me.CompanyId, .Today = currentItem.Datum, .Username = currentItem.Vorname & " " & currentItem.Nachname}
                AddHandler fSub.FormClosed, AddressOf SubformClosed

                MDIParent.OpenMDIChild(fSub)

                Me.LockForm()
                SubformShown = True

            Catch ex As Exception
                ' If opening fails, the lock and the SubformShown flag are undone here. Otherwise
                ' SubformClosed undoes them when the child closes.
                Me.UnlockForm()
                SubformShown = False
                ShowMessage.Exception(ex, "Detailansicht des Tages konnte nicht geöffnet werden.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Attached to each separate edit window opened by OpenSubform_ZTEdit. It unlocks this form and
    ''' brings it back to the front.
    ''' </summary>
    Private Sub SubformClosed(sender As Object, e As FormClosedEventArgs)
        Me.UnlockForm()
        SubformShown = False
        Me.Activate()
    End Sub

    Private Sub txcmdImportFilter_Click(sender As Object, e As EventArgs) Handles txcmdImportFilter.Click
        DoImport(dgImportFilter)
    End Sub

    Private Sub txcmdDeleteFilter_Click(sender As Object, e As EventArgs) Handles txcmdDeleteFilter.Click
        DoDeleteImport(dgImportFilter)
    End Sub

    Private Sub cbTaetigkeitFilter_LostFocus(sender As Object, e As EventArgs) Handles cbTaetigkeitFilter.LostFocus
        cbTaetigkeitFilter.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the chosen activity into the current filter-grid row: the id goes in the left column
    ''' and the displayed name in the activity cell.
    ''' </summary>
    Private Sub cbTaetigkeitFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeitFilter.SelectedIndexChanged
        Dim cTMP As DataGridViewCell = dgImportFilter.CurrentCell
        ' The Visible check skips the selection changes made while the overlay is hidden, such as
        ' the preset in dgImportFilter_CellEnter.
        If cTMP IsNot Nothing AndAlso cbTaetigkeitFilter.Visible Then
            dgImportFilter(cTMP.ColumnIndex - 1, cTMP.RowIndex).Value = cbTaetigkeitFilter.SelectedValue
            cTMP.Value = cbTaetigkeitFilter.Text

            ' The column is resized to fit the new name, and the combo box is resized to match the
            ' cell again.
            dgImportFilter.AutoResizeColumn(cTMP.ColumnIndex)
            cbTaetigkeitFilter.Size = cTMP.Size

            ' The shared end-edit handler is then called for the Beginn column of the same row.
            Call dgImport_AND_dgImportFilter_CellEndEdit(dgImportFilter, New DataGridViewCellEventArgs(cBeginnFilter.Index, dgImportFilter.CurrentCell.RowIndex))
        End If
    End Sub

End Class
