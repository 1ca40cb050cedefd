Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.GUI.mdlnterface
Imports Chronos.Query.Abwesenheit
Imports Chronos.Query.Mail

''' <summary>
''' Lists absence requests and deletion requests the current user may approve, and handles approval,
''' rejection and notification.
''' </summary>
Public Class frmAbwesenheitBestaetigen
    ''' <summary>Spalten im Grid</summary>
    Public Enum enDG
        ''' <summary>
        ''' Must match the column order in the designer's Columns.AddRange, since cells are read by
        ''' these indexes.
        ''' </summary>
        ID
        MAName
        Funktion
        Beginn
        Ende
        GrundID
        Grund
        Kommentar
        MABestaetigt
        ChefBestaetigt
        Status
        StatusFull
    End Enum

    ''' <summary>Spalten in DataView</summary>
    ''' <remarks>Nicht Identisch zu DataGrid!</remarks>
    Public Enum enDV
        ''' <summary>
        ''' Must match the column order returned by GetAbwesenheitenList; used on DataRowView, not
        ''' on grid cells.
        ''' </summary>
        fg_ID
        fg_Name
        f_ID
        f_Name
        m_ID
        m_Name
        Funktion
        sz_ID
        sz_Beginn
        sz_Ende
        sz_MABestaetigt
        sz_ChefBestaetigt
        sz_GrundID
        ig_Grund
        sz_Kommentar
        sz_Status
        StatusFull
        ig_Zeichen
    End Enum

    'Für Operationen auf den Daten des Grid
    Dim dv As New DataView

    ''' <summary>
    ''' Wird vor dem Schliessen aufgerufen
    ''' </summary>
    Private Sub frmAbwesenheitBestaetigen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmAbwesenheitBestaetigen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        CompanyIDLabel = tslblFirmaID

        mickCommentOnOK.Checked = CurrentUser.Settings.Abwesenheit.CommentOnOK
        mickCommentOnCancel.Checked = CurrentUser.Settings.Abwesenheit.CommentOnCancel
    End Sub

    Private Sub frmAbwesenheitBestaetigen_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Paints the form before the blocking data load.
        Me.Refresh()

        'AutoGenerateColumns auf False stellen, da Spalten manuell erstellt werden wegen Formatierung.
        dgVacBestaetigen.AutoGenerateColumns = False

        ' Must run after AutoGenerateColumns = False, or binding would add a grid column for every
        ' extra table column.
        ReloadForm()
    End Sub

    Public Sub ReloadForm()
        Using New WaitCursor

            'ATFormReloading = True setzen, um gegenseitiges laden von Daten zu unterbinden
            ATFormReloading = True
            Try

            tscmdRefresh.Enabled = False

            Dim dt As DataTable = GetAbwesenheitenList(CompanyId, Chronos.Absences.AbsenceState.Erstellt)

            'Tabelle bereinigen, danach bleiben nur Sachen über, die man wirklich sehen soll und auch freigeben kann
            Dim avColWhitelistIDs As List(Of Integer) = CurrentUser.Rights.GetUserlistByRight(Rights.Absence.Confirm)

            ' Runs backwards because rows are removed inside the loop; a forward loop would skip
            ' the row after each removal.
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = dt.Rows(i)

                ' Column 4 is m_ID (see enDV). Admins see every row; other users only see
                ' employees whose IDs come back for the dpAbwesenheitFreigeben right.
                If Not CurrentUser.IsAdminNow AndAlso avColWhitelistIDs.IndexOf(CInt(row(4))) = -1 Then
                    dt.Rows.Remove(row)
                Else
                    'Wenn 01.01.1900, dann ist es das Null Datum und kann auf DBNull gesetzt werden, um Anzeige in DataGrid zu vereinfachen.
                    If Convert.ToDateTime(row(11)).Date = #1/1/1900# Then
                        ' Column 11 is sz_ChefBestaetigt; 01.01.1900 means "not confirmed yet" and
                        ' is shown as an empty cell.
                        row(11) = DBNull.Value
                    End If

                    'Status nun enum:
                    Dim enStatus As Absences.AbsenceState = CType(CInt(row(15)), Absences.AbsenceState)
                    ' Column 15 holds the numeric status and column 16 (StatusFull) gets its enum
                    ' description as display text.
                    row(16) = enStatus.GetEnumDescription()
                End If
            Next

            ' The grid binds through the table's DefaultView, so this sort is what the user sees.
            dt.DefaultView.Sort = "sz_Beginn desc"
            dgVacBestaetigen.DataSource = dt

            'Waagrecht scrollbare Spalten definieren.
            dgVacBestaetigen.Columns(3).MinimumWidth = 100
            ' Columns 3 and 4 are Beginn and Ende (enDG).
            dgVacBestaetigen.Columns(4).MinimumWidth = 100

            'Autosize
            dgVacBestaetigen.AutoResizeColumns()

            ' Counts the rows left after filtering, so the menu badge matches what this user can
            ' act on.
            If MDIParent.tsmiNewRequestsAbsence.Available Then MDIParent.tsmiNewRequestsAbsence.Value = dgVacBestaetigen.RowCount

            Finally
            tscmdRefresh.Enabled = True

            'ATFormReloading setzen, das die Daten nun wieder in jedem Fall, auf Änderung reagiert
            ATFormReloading = False
            End Try
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdAccept_Click(sender As Object, e As EventArgs) Handles tscmdAccept.Click

        'Nur wenn Row markiert wurde.
        If dgVacBestaetigen.CurrentRow Is Nothing Then Exit Sub

        'Je nach Bestätigungsstatus.
        Select Case DirectCast(dgVacBestaetigen.CurrentRow.Cells(enDG.Status).Value, Absences.AbsenceState)
            ' A new request is confirmed; the manager may edit the comment first if that option is
            ' checked.
            Case Absences.AbsenceState.Erstellt
                'Vorbereiten was geändert werden soll.
                Dim Kommentar As String = dgVacBestaetigen.CurrentRow.Cells(enDG.Kommentar).Value.ToString

                'Soll der Chef einen Kommentar eingeben können?
                If mickCommentOnOK.Checked Then
                    Dim ibr As InputBoxResult = ShowMessage.Inputbox(
                            "Klicken Sie OK um die Abwesenheit zu bestätigen." & Environment.NewLine &
                            Environment.NewLine &
                            "Vorm Absenden der Bestätigung können Sie das Kommentar anpassen:",
                            MessageImage.Question, Kommentar, 50)

                    ' Cancelling the input box leaves the request unchanged.
                    If ibr.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        Kommentar = ibr.Result.Trim
                    Else
                        Exit Sub 'Falls der Chef nicht auf Ok geklickt hat
                    End If

                    'neuer Kommentar in dgv übernehmen
                    dgVacBestaetigen.CurrentRow.Cells(enDG.Kommentar).Value = Kommentar
                End If

                'Änderungen speichern.
                Dim rc As Integer = SetAbwesenheitStatusMitKommentar(
                            CType(dgVacBestaetigen.CurrentRow.Cells(enDG.ID).Value, Integer),
                            Absences.AbsenceState.ChefBestaetigt, Kommentar, Me.Name)

                'Prüfen ob es geklappt hat.
                If rc > -1 Then
                    'Jetzt Data im Kalender automatisch updaten.
                    Dim dvr As DataRowView
                    ' Must be read before ReloadForm, which replaces the DataSource and the
                    ' current row.
                    dvr = DirectCast(dgVacBestaetigen.CurrentRow.DataBoundItem, DataRowView)
                    frmAbwesenheitEdit.RefreshDataAfterConfirm(DirectCast(dvr(enDV.sz_ID), Integer), CompanyId, DirectCast(dvr(enDV.m_ID), Integer), dvr(enDV.m_Name).ToString, Absences.AbsenceState.ChefBestaetigt)

                    'Benachrichtigung versenden.
                    SendNotification("Abwesenheitsantrag wurde bestätigt.")

                    'Aktualisieren.
                    ReloadForm()
                End If

            ' A deletion request is only carried out after an explicit Yes; the default button is
            ' No.
            Case Absences.AbsenceState.UserDelRequest
                'Jedes mal nachfragen ob der SuUser das löschen soll.
                If DialogResult.Yes <> ShowMessage.Question("Dies ist eine Löschanfrage vom Benutzer.",
                        "Abwesenheit wirklich entfernen?", MessageButtons.YesNo,
                        MessageDefaultButton.Button2, MessageImage.Question) Then Exit Sub

                If DelAbwesenheit(CType(dgVacBestaetigen.CurrentRow.Cells(enDG.ID).Value, Integer), Me.Name) > -1 Then
                    ' SendNotification reads the current row, so it has to run before ReloadForm.
                    SendNotification("Löschung des Abwesenheitsantrags wurde bestätigt.")
                    ReloadForm()
                End If
        End Select
    End Sub

    Private Sub SendNotification(BodyText As String)

        ' No message is sent when the company has request notifications switched off.
        If Not Settings.Settings.Companys(CompanyId).NotifyRequestChanges Then Exit Sub

        ' Uses the row's current values, so an edited comment is already in sz_Kommentar.
        Dim dvr As DataRowView = DirectCast(dgVacBestaetigen.CurrentRow.DataBoundItem, DataRowView)
        Dim AbsenceGrund As String = dvr(enDV.ig_Grund).ToString
        Dim AbsenceFrom As String = CDate(dvr(enDV.sz_Beginn)).ToShortDateString
        Dim AbsenceTo As String = CDate(dvr(enDV.sz_Ende)).ToShortDateString
        Dim AbsenceKommentar As String = dvr(enDV.sz_Kommentar).ToString
        Dim RecipientID As Integer = CInt(dvr(enDV.m_ID))
        ' Shape is "<Grund>: <Beginn> - <Ende>", with dates in the current culture's short format.
        Dim Subject As String = AbsenceGrund & ": " & AbsenceFrom & " - " & AbsenceTo
        Dim Body As String = BodyText & Environment.NewLine & Environment.NewLine &
                             "Grund:" & vbTab & vbTab & AbsenceGrund & Environment.NewLine &
                             "Beginn:" & vbTab & AbsenceFrom & Environment.NewLine &
                             "Ende:" & vbTab & vbTab & AbsenceTo
        'Kommentar nur hinzufügen, wenn ausgefüllt
        If AbsenceKommentar <> String.Empty Then Body &= Environment.NewLine & "Kommentar:" & vbTab & AbsenceKommentar

        ' The recipient is the employee who owns the absence; the sender is the logged-in user.
        SetMail(0, Subject, Body, CUInt(Body.Length), UserID, 0, 0, {RecipientID})

    End Sub

    Private Sub tscmdDeny_Click(sender As Object, e As EventArgs) Handles tscmdDeny.Click

        'Nur wenn Row markiert wurde.
        If dgVacBestaetigen.CurrentRow Is Nothing Then Exit Sub

        'Je nach Bestätigungsstatus.
        Select Case DirectCast(dgVacBestaetigen.CurrentRow.Cells(enDG.Status).Value, Absences.AbsenceState)
            Case Absences.AbsenceState.Erstellt
                'Vorbereiten was geändert werden soll.
                Dim Kommentar As String = dgVacBestaetigen.CurrentRow.Cells(enDG.Kommentar).Value.ToString

                'Soll der Chef einen Kommentar eingeben können?
                If mickCommentOnCancel.Checked Then
                    Dim ibr As InputBoxResult = ShowMessage.Inputbox(
                            "Klicken Sie OK um die Abwesenheit abzulehnen." & Environment.NewLine &
                            Environment.NewLine &
                            "Vorm Ablehnen können Sie das Kommentar anpassen:",
                            MessageImage.Question, Kommentar, 50)

                    ' Cancelling the input box leaves the request unchanged.
                    If ibr.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        Kommentar = ibr.Result.Trim
                    Else
                        Exit Sub 'Falls der Chef nicht auf Ok geklickt hat
                    End If

                    'neuer Kommentar in dgv übernehmen
                    dgVacBestaetigen.CurrentRow.Cells(enDG.Kommentar).Value = Kommentar
                End If

                'Änderungen speichern.
                Dim rc As Integer = SetAbwesenheitStatusMitKommentar(
                            CType(dgVacBestaetigen.CurrentRow.Cells(enDG.ID).Value, Integer),
                            Absences.AbsenceState.ChefAbgelehnt, Kommentar, Me.Name)

                'Prüfen ob es geklappt hat.
                If rc > -1 Then
                    'Benachrichtigung versenden.
                    SendNotification("Abwesenheitsantrag wurde abgelehnt.")

                    'Aktualisieren.
                    ReloadForm()
                End If

            ' Rejecting a deletion request puts the absence back to ChefBestaetigt, as if no
            ' request had been made.
            Case Absences.AbsenceState.UserDelRequest
                'Hier wird keine Löschung vorgenommen, diese muss manuell passieren.
                '
                'Hier muss sicher gestellt werden das alles wie vorher bleibt.
                'Dazu wird der Status Wieder auf den unteren Status zurück gesetzt, für die Erfassung im DP, als hätte es keine Löschanfrage gegeben.
                If SetAbwesenheitStatus(CType(dgVacBestaetigen.CurrentRow.Cells(enDG.ID).Value, Integer),
                        Absences.AbsenceState.ChefBestaetigt, Me.Name) Then

                    'Benachrichtigung versenden.
                    SendNotification("Löschung des Abwesenheitsantrags wurde abgelehnt.")

                    'Aktualisieren.
                    ReloadForm()
                End If
        End Select
    End Sub

    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
    End Sub

    Private Sub mickCommentOnOK_Click(sender As Object, e As EventArgs) Handles mickCommentOnOK.Click
    End Sub

    Private Sub mickCommentOnOK_CheckedChanged(sender As Object, e As EventArgs) Handles mickCommentOnOK.CheckedChanged
        ' Only saved when not reloading, so the setting is changed only by the user clicking the
        ' item.
        If Not ATFormReloading Then CurrentUser.Settings.Abwesenheit.CommentOnOK = mickCommentOnOK.Checked
    End Sub

    Private Sub mickCommentOnCancel_Click(sender As Object, e As EventArgs) Handles mickCommentOnCancel.Click

    End Sub

    Private Sub mickCommentOnCancel_CheckedChanged(sender As Object, e As EventArgs) Handles mickCommentOnCancel.CheckedChanged
        ' Only saved when not reloading, so the setting is changed only by the user clicking the
        ' item.
        If Not ATFormReloading Then CurrentUser.Settings.Abwesenheit.CommentOnCancel = mickCommentOnCancel.Checked
    End Sub

    Private Sub tscmdOpenDP_Click(sender As Object, e As EventArgs) Handles tscmdOpenDP.Click
        ' Ignores clicks while the grid is being reloaded and the current row may be stale.
        If ATFormReloading Then Exit Sub
        If dgVacBestaetigen.CurrentRow Is Nothing Then Exit Sub

        Using New WaitCursor
            ' Disabled while the roster opens so a second click cannot open another window.
            tscmdOpenDP.Enabled = False

            Try
                'Nur Abwesenheit ansehen.
                Dim f As New frmDienstplanV2 With {.CompanyId = CompanyId}
                ' DirectCast needs a Date in the cell; any other value throws and ends up in the
                ' Catch.
                Dim Date0 As Date = DirectCast(dgVacBestaetigen.CurrentRow.Cells(enDG.Beginn).Value, Date)
                f.LoadTimePeriod(Date0)
                MDIParent.OpenMDIChild(f)
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Öffnen der Abw. im DP.")
            End Try

            ' Reached even after an exception, because the Catch handles it.
            tscmdOpenDP.Enabled = True
        End Using

    End Sub
End Class
