' Adds the monthly timesheet form's column enums, helper types and the handlers for its menus,
' toolbar, context menu and date selector. Most handlers check ATFormReloading, so that control
' changes made while the form reloads don't save settings or start another reload. View options
' are saved in CurrentUser.Settings.Monatszettel. Editing paths first check the date with
' EditAllowed, then open child forms. When a child form closes, SubformClosed clears SubformShown
' and reloads. A grid row counts as a day row only when its Datum cell holds a value.
Imports Chronos.GUI.mdlnterface
Imports Base
Imports Base.Extensions
Imports Chronos.Query
Imports Chronos.Query.Nachtdienst
Imports Chronos.Query.Mitarbeiter
Imports Dalvifen

Partial Public Class frmMonatszettel
   Inherits ATFormEx


#Region "public Properties, Methods, Events and Types"


    ''' <summary>
    ''' Holds a user id and a start and end date together in one object.
    ''' </summary>
    Private Class KontoBlockEventArgs
        Public intUID As Integer
        Public StartDate As Date
        Public EndDate As Date


        Public Sub New(iUID As Integer, startDate As Date, endDate As Date)
            intUID = iUID
            Me.StartDate = startDate
            Me.EndDate = endDate
        End Sub
    End Class

    ''' <summary>
    ''' Member values are used directly as dgZeittafel cell indices, as in Cells(enDG.Datum) with
    ''' Datum = 1, so the member order must match the grid's column order.
    ''' </summary>
    Enum enDG
        KW
        Datum
        Wochentag

        Soll_Arbeitszeit
        Soll_Summe

        IST_Arbeitszeit
        Echtzeit
        IST_Summe

        Differenz
        DifferenzTimeSpan
        Diff_Pos
        Diff_Neg
        Urlaub_Summe

        ND
        Korr
        Kommentar

        WochSum
    End Enum

    ''' <summary>
    ''' Column indices of dgAbwKonten; CellFormatting compares e.ColumnIndex against these values,
    ''' so Saldo must stay at index 3 to get the bold font.
    ''' </summary>
    Enum enDG_KontoBlock
        Konto
        Uebertrag
        Ist ' Stichtag-Kontostand (Ist)
        Saldo ' Stichtag-Kontostand (Übertrag + Ist)
        Buchungen
    End Enum


    ''' <summary>
    ''' The guard stops a reload that restores the checkbox from settings from writing the setting
    ''' back and reloading again.
    ''' </summary>
    Private Sub mickShowOverflowRow_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowOverflowRow.CheckedChanged
        If Not ATFormReloading Then
            CurrentUser.Settings.Monatszettel.ShowOverflowRow = mickShowOverflowRow.Checked
            ReloadForm(True)
        End If
    End Sub
    Private Sub mickVacPerDay_Click(sender As Object, e As EventArgs) Handles mickVacPerDay.Click

    End Sub
    ''' <summary>
    ''' Visibility is set even during reload, so a restored setting still shows or hides the column;
    ''' only saving the setting is skipped.
    ''' </summary>
    Private Sub mickVacPerDay_CheckedChanged(sender As Object, e As EventArgs) Handles mickVacPerDay.CheckedChanged
        cVacPerDay.Visible = mickVacPerDay.Checked
        If Not ATFormReloading Then
            CurrentUser.Settings.Monatszettel.VacPerDayVisible = mickVacPerDay.Checked
        End If
    End Sub
    Private Sub mickSollzeiten_Click(sender As Object, e As EventArgs) Handles mickSollzeiten.Click

    End Sub
    ''' <summary>
    ''' Nothing happens during initialization; after that, visibility always follows the checkbox
    ''' and saving only runs outside a reload.
    ''' </summary>
    Private Sub mickSollzeiten_CheckedChanged(sender As Object, e As EventArgs) Handles mickSollzeiten.CheckedChanged
        If Not IsInitializing Then
            cSollZeiten.Visible = mickSollzeiten.Checked
            If Not ATFormReloading Then
                CurrentUser.Settings.Monatszettel.SollzeitenVisible = mickSollzeiten.Checked
            End If
        End If
    End Sub
    Private Sub miEditDay_Click(sender As Object, e As EventArgs) Handles miEditDay.Click
        If prv_EditRights Then
            EditDay()
        End If
    End Sub
    Private Sub miSetNachtdienst_Click(sender As Object, e As EventArgs) Handles miSetNachtdienst.Click
        SetNachtdienst()
    End Sub
    Private Sub miEditFees_Click(sender As Object, e As EventArgs) Handles miEditFees.Click
        OpenFeesDialog()
    End Sub
    ''' <summary>
    ''' Only the Professional edition gets this. Errors from the query, or from reading the current
    ''' row's date, are reported and the form is not reloaded.
    ''' </summary>
    Private Sub SetNachtdienst()
        If Edition.Check(SoftwareEdition.Professional, "") Then
            Try
                mdlQuery_Nachtdienst.SetNachtdienst_Dienst(CompanyId, UserID, CDate(dgZeittafel.CurrentRow.Cells(enDG.Datum).Value))
                ReloadForm(False)
            Catch ex As Exception
                Base.ShowMessage.ShowMessage.Exception(ex, "Unbehandelte Ausnahme beim Setzen des Nachtdienstes.")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Non-day rows are ignored here, so GetDateFromRow never returns its empty default on this
    ''' path.
    ''' </summary>
    Private Sub EditDay()
        If CurrentRowIsDayRow() Then
            EditDay(GetDateFromRow)
        End If
    End Sub
    ''' <summary>
    ''' The edit form opens as a non-modal MDI child. The form reloads later in SubformClosed when
    ''' that window closes, not here.
    ''' </summary>
    Private Sub EditDay(dCurrentDate As Date)
        If EditAllowed(dCurrentDate) Then
            Dim fEdit As New frmZeitterminalEdit(UserID, CompanyId)
            fEdit.Today = dCurrentDate.Date
            fEdit.CompanyId = CompanyId
            fEdit.Username = Username
            AddHandler fEdit.FormClosed, AddressOf SubformClosed
            MDIParent.OpenMDIChild(fEdit)

            SubformShown = True
        End If
    End Sub
    ''' <summary>
    ''' Shared FormClosed handler for every child form opened in this file; it reloads fully and
    ''' brings this form back to the front.
    ''' </summary>
    Private Sub SubformClosed(sender As Object, e As FormClosedEventArgs)
        SubformShown = False
        ReloadForm(True)
        Activate()
    End Sub


    Private Sub dsMonth_Click(sender As Object, e As EventArgs) Handles dsMonth.Click

    End Sub
    ''' <summary>
    ''' Picking a date closes the selector's dropdown and reloads the data for the new month.
    ''' </summary>
    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles dsMonth.DateChanged
        If Not ATFormReloading Then
            dsMonth.HideDropDown()
            ReloadForm(True)
        End If
    End Sub
    ''' <summary>
    ''' The month is saved per user only when remembering is on and the per-user item is both
    ''' available and checked. If remembering is on without that, one global month is saved. If
    ''' remembering is off, nothing is saved.
    ''' </summary>
    Private Sub dsMonth_TextChanged(sender As Object, e As EventArgs) Handles dsMonth.TextChanged
        If Not ATFormReloading Then
            If mickRememberMonth.Checked AndAlso mickRemMonthPerUser.Available AndAlso mickRemMonthPerUser.Checked Then
                CurrentUser.Settings.Monatszettel.RememberMonth(UserID) = dsMonth.Selector.SelectedDate
            ElseIf mickRememberMonth.Checked Then
                CurrentUser.Settings.Monatszettel.RememberMonth = dsMonth.Selector.SelectedDate
            End If
        End If
    End Sub
    ''' <summary>
    ''' AddMonths clamps the day to the target month, so 31 March minus one month gives the last day
    ''' of February.
    ''' </summary>
    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        dsMonth.Selector.SelectedDate = dsMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm(True)
    End Sub
    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        dsMonth.Selector.SelectedDate = dsMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm(True)
    End Sub


    ''' <summary>
    ''' Only the Saldo column is bolded; a new Font built from the grid's default row font is made
    ''' on each formatting call.
    ''' </summary>
    Private Sub dgAbwKonten_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgAbwKonten.CellFormatting
        Select Case e.ColumnIndex
            Case enDG_KontoBlock.Saldo
                e.CellStyle.Font = New Drawing.Font(dgAbwKonten.RowsDefaultCellStyle.Font, dgAbwKonten.RowsDefaultCellStyle.Font.Style Or FontStyle.Bold)
        End Select


    End Sub
    Private Sub dgAbwKonten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwKonten.CellContentClick

    End Sub
    ''' <summary>
    ''' The grid is disabled while handling so repeated double clicks can't open more windows; it is
    ''' enabled again after the WaitCursor block. The bound row is taken from CurrentRow, not from
    ''' e.RowIndex, and its first column is cast to the GrundID shown in the account form. The form
    ''' is opened before its properties are set, then RefreshKonto loads the data.
    ''' </summary>
    Private Sub dgAbwKonten_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwKonten.CellDoubleClick
        ' Edit Konto
        If dgAbwKonten.Enabled Then
            If dgAbwKonten.DataSource IsNot Nothing Then
                If e.RowIndex >= 0 Then
                    dgAbwKonten.Enabled = False

                    Using New WaitCursor
                        If CType(dgAbwKonten.DataSource, DataTable).HasRows Then
                            Dim drv = CType(dgAbwKonten.CurrentRow.DataBoundItem, DataRowView)
                            Dim f As New frmAbwKonto(UserID, Username, CompanyId)
                            MDIParent.OpenMDIChild(f)
                            f._GrundID = CType(CInt(drv(0)), Enums.GrundID)
                            f.ReadOnly = Not prv_EditRights
                            f.RefreshKonto()

                            SubformShown = True
                            AddHandler f.FormClosed, AddressOf SubformClosed

                        End If
                    End Using

                    dgAbwKonten.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The radio buttons below map one to one to these values and set SumBlockMode.
    ''' </summary>
    Enum SumBlockModes
        <ComponentModel.Description("Diesen Monat")> WholeMonth
        <ComponentModel.Description("Bis Heute")> UntilNow
        <ComponentModel.Description("Bis Gestern")> UntilYesterday
    End Enum

    ''' <summary>
    ''' Radio buttons in a group raise CheckedChanged for both the cleared and the newly checked
    ''' button, so each handler acts only when its button becomes checked.
    ''' </summary>
    Private Sub radWholeMonth_CheckedChanged(sender As Object, e As EventArgs) Handles radWholeMonth.CheckedChanged
        If Not ATFormReloading AndAlso radWholeMonth.Checked Then
            SumBlockMode = SumBlockModes.WholeMonth
        End If
    End Sub
    Private Sub radUntilNow_CheckedChanged(sender As Object, e As EventArgs) Handles radUntilNow.CheckedChanged
        If Not ATFormReloading AndAlso radUntilNow.Checked Then
            SumBlockMode = SumBlockModes.UntilNow
        End If
    End Sub
    Private Sub radUntilYesterday_CheckedChanged(sender As Object, e As EventArgs) Handles radUntilYesterday.CheckedChanged
        If Not ATFormReloading AndAlso radUntilYesterday.Checked Then
            SumBlockMode = SumBlockModes.UntilYesterday
        End If
    End Sub


#End Region
#Region "ToolStrip"
    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If prv_EditRights Then
            EditDay()
        End If
    End Sub
    Private Sub tscmdNachtdienst_Click(sender As Object, e As EventArgs) Handles tscmdNachtdienst.Click
        SetNachtdienst()
    End Sub
    Private Sub tscmdFees_Click(sender As Object, e As EventArgs) Handles tscmdFees.Click
        OpenFeesDialog()
    End Sub
    ''' <summary>
    ''' Professional edition only. The date comes from the current day row, or today's date if there
    ''' is none, and must pass EditAllowed. The dialog is modal and disposed by Using, and the form
    ''' reloads only if the dialog reports that it saved something.
    ''' </summary>
    Private Sub OpenFeesDialog()
        If Edition.Check(SoftwareEdition.Professional, "") Then

            ' With no current day row, fees default to today.
            Dim feeDate As Date = Now.Date
            If dgZeittafel.CurrentRow IsNot Nothing AndAlso CurrentRowIsDayRow() Then
                feeDate = CDate(dgZeittafel.CurrentRow.Cells(enDG.Datum).Value)
            End If

            If EditAllowed(feeDate) Then
                Using fFees As New frmFeeEdit
                    fFees.CompanyId = CompanyId
                    fFees.UserID = UserID
                    fFees.Username = Username

                    fFees.dtpDate.Value = feeDate
                    fFees.ShowDialog(Me)

                    If fFees.SomethingSaved Then
                        ReloadForm(False)
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the file dialog ends the export without querying anything.
    ''' </summary>
    Private Sub miExportCSV_Click(sender As Object, e As EventArgs) Handles miExportCSV.Click

        Dim targetfile As String = String.Empty
        Using sv As New SaveFileDialog
            sv.DefaultExt = ".csv"
            If sv.ShowDialog = DialogResult.OK Then
                targetfile = sv.FileName
            Else : Exit Sub
            End If
        End Using

        Try
            Using New WaitCursor
                Dim csv As New Text.StringBuilder

                ' The data is queried again for the current date window rather than read from the
                ' grid; column 0 holds the date, column 1 the Soll lines and column 3 the Ist
                ' lines, each separated by line feeds.
                Dim dtStundenzettel = mdlQuery_Mitarbeiter.GetStundenzettel(UserID, DateWindowStart, DateWindowEnd)

                csv.AppendLine("Datum;" & "Wochentag;" & "Soll-Beginn;" & "Soll-Ende;" & "Soll-Minuten;" & "Taetigkeit/Grund;" & "Ist-Beginn;" & "Ist-Ende;" & "Ist-Minuten;" & "Taetigkeit/Grund")
                For Each dr As DataRow In dtStundenzettel.Rows

                    Dim sollRows = Split(dr(1).ToString, vbLf)
                    Dim istRows = Split(dr(3).ToString, vbLf)
                    ' One CSV line is written per Soll/Ist line pair, as many as the longer list
                    ' has. Split of an empty cell gives one empty element, so each day gives at
                    ' least one line.
                    Dim rowCnt = Math.Max(sollRows.Count, istRows.Count)

                    For row = 1 To rowCnt
                        Dim line As String = String.Empty
                        line &= CDate(dr(0)).ToString("dd.MM.yyyy")
                        line &= ";" & CDate(dr(0)).ToString("ddd")

                        ' Each entry must be at least 13 characters long: start at 0–4, end at
                        ' 8–12, and optional text from index 14. Example: "08:00 - 16:30 Büro"
                        ' gives 08:00, 16:30, 510 minutes and the text Büro. Shorter or missing
                        ' entries give four empty fields, so every line keeps the header's ten
                        ' fields.
                        If sollRows.Count >= row AndAlso sollRows(row - 1).Length >= 13 Then
                            Dim sollVon = sollRows(row - 1).Substring(0, 5)
                            line &= ";" & sollVon
                            Dim sollBis = sollRows(row - 1).Substring(8, 5)
                            line &= ";" & sollBis
                            ' Minutes are end minus start; an end earlier than the start gives a
                            ' negative value.
                            line &= ";" & (TimeSpan.Parse(sollBis & ":00") - TimeSpan.Parse(sollVon & ":00")).TotalMinutes
                            line &= ";"
                            If sollRows(row - 1).Length > 13 Then line &= sollRows(row - 1).Substring(14)
                        Else
                            line &= ";;;;"
                        End If

                        If istRows.Count >= row AndAlso istRows(row - 1).Length >= 13 Then
                            Dim istVon = istRows(row - 1).Substring(0, 5)
                            line &= ";" & istVon
                            Dim istBis = istRows(row - 1).Substring(8, 5)
                            line &= ";" & istBis
                            line &= ";" & (TimeSpan.Parse(istBis & ":00") - TimeSpan.Parse(istVon & ":00")).TotalMinutes
                            line &= ";"
                            If istRows(row - 1).Length > 13 Then line &= istRows(row - 1).Substring(14)
                        Else
                            line &= ";;;;"
                        End If

                        csv.AppendLine(line)


                    Next
                Next

                System.IO.File.WriteAllText(targetfile, csv.ToString)
            End Using
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Monatszettel-Export fehlgeschlagen.")
            ' A failed export returns here, so the question about opening the file is only asked
            ' after a successful write.
            Exit Sub
        End Try

        Try
            ' The second button is the default, so pressing Enter declines opening the file; the
            ' file then opens with the program assigned to its extension.
            If Base.ShowMessage.ShowMessage.Question("Export erfolgreich.", "Datei jetzt öffnen?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) = DialogResult.Yes Then
                Process.Start(targetfile)
            End If
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Monatszettel-Export-Datei konnte nicht geöffnet werden.")
        End Try

    End Sub

    Private Sub mickSumWoche_Click(sender As Object, e As EventArgs) Handles mickSumWoche.Click

    End Sub
    ''' <summary>
    ''' Saving the setting and setting column visibility are skipped during a reload; otherwise the
    ''' grid reloads with ReloadForm(False).
    ''' </summary>
    Private Sub mickSumWoche_CheckedChanged(sender As Object, e As EventArgs) Handles mickSumWoche.CheckedChanged
        If Not ATFormReloading Then
            CurrentUser.Settings.Monatszettel.ShowSumWoche = mickSumWoche.Checked
            cWochSum.Visible = mickSumWoche.Checked
            ReloadForm(False)
        End If
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' A date is editable from today minus prv_EditDays up to today. Example: with prv_EditDays = 7
    ''' and today the 10th, the 3rd is allowed, the 2nd is rejected, and the 11th is rejected as a
    ''' future date. Each rejection shows a message.
    ''' </summary>
    Private Function EditAllowed(d As Date) As Boolean

        Dim dCurrentDate = d
        If dCurrentDate > Now.Date Then
            Base.ShowMessage.ShowMessage.Information("Der Tag liegt in der Zukunft, und kann noch nicht geändert werden. ")
            Return False
        ElseIf dCurrentDate < Now.AddDays(prv_EditDays * -1).Date Then
            Base.ShowMessage.ShowMessage.Information("Der Tag liegt zu weit in der Vergangenheit, und darf nicht mehr geändert werden. " & Environment.NewLine & Environment.NewLine & "Der Administrator kann den bearbeitbaren Zeitraum anpassen.")
            Return False
        End If

        Return True
    End Function
#End Region
#Region "MenuItems"

    ''' <summary>
    ''' Creates a Zeitausgleich entry for the current row's date. This item lives in the context
    ''' menu, which opens only on day rows, so the date cell has a value here. A full reload follows
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub miAddManCorr_Click(sender As Object, e As EventArgs) Handles miAddManCorr.Click
        Dim newEntry = New AbwKonto With {
                .UserID = UserID,
                .GrundID = Enums.GrundID.Zeitausgleich
        }
        Dim dCurrentDate = CDate(dgZeittafel.CurrentRow.Cells(enDG.Datum).Value)

        If newEntry.ShowDialogNewManKorr(dCurrentDate) = System.Windows.Forms.DialogResult.OK Then
            ReloadForm(True)
            Activate()
        End If
    End Sub

    ''' <summary>
    ''' Opens the Zeitausgleich account; it is read-only for users without edit rights, and the form
    ''' reloads when it closes.
    ''' </summary>
    Private Sub miShowManCorr_Click(sender As Object, e As EventArgs) Handles miShowManCorr.Click
        Dim f As New frmAbwKonto(UserID, Username, CompanyId)
        MDIParent.OpenMDIChild(f)
        f._GrundID = Enums.GrundID.Zeitausgleich
        f.ReadOnly = Not prv_EditRights
        f.RefreshKonto()

        SubformShown = True
        AddHandler f.FormClosed, AddressOf SubformClosed
    End Sub

#End Region


    ''' <summary>
    ''' Cancelling here keeps every context-menu action away from rows without a date.
    ''' </summary>
    Private Sub cmDatagrid_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmDatagrid.Opening
        If Not CurrentRowIsDayRow() Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' A row counts as a day row when its Datum cell is neither Nothing nor DBNull.
    ''' </summary>
    Private Function CurrentRowIsDayRow() As Boolean
        Dim dgCell = dgZeittafel.CurrentRow.Cells(enDG.Datum)
        Return (dgCell.Value IsNot Nothing AndAlso Not IsDBNull(dgCell.Value))
    End Function
    ''' <summary>
    ''' For non-day rows this returns Nothing, which is Date.MinValue; callers check
    ''' CurrentRowIsDayRow first.
    ''' </summary>
    Private Function GetDateFromRow() As Date
        Dim dgCell = dgZeittafel.CurrentRow.Cells(enDG.Datum)
        If (dgCell.Value IsNot Nothing AndAlso Not IsDBNull(dgCell.Value)) Then
            Return CDate(dgCell.Value)
        Else
            Return Nothing
        End If
    End Function


End Class
