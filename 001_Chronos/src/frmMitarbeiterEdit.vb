Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter

''' <summary>
''' Master data of one employee (Mitarbeiter › Neu/Bearbeiten): person, employment, login, picture
''' and the stored fingerprints. UserID 0 creates a new employee; the save sets UserID to its number.
''' </summary>
Public Class frmMitarbeiterEdit

    ''' <summary>
    ''' The loaded row, Nothing for a new employee. The vacation and settlement settings the window
    ''' does not show are saved back as they were loaded.
    ''' </summary>
    Private drMember As DataRow
    ''' <summary>Picture to store on save; an empty array removes it. Only used when changed.</summary>
    Private prv_Image As Byte()
    ''' <summary>
    ''' Set by the picture load and delete buttons and cleared by ReloadForm; the save writes or
    ''' deletes the picture only when this is True, so an untouched picture is never rewritten.
    ''' </summary>
    Private prv_ImageChanged As Boolean
    ''' <summary>
    ''' Each entry starts with the finger type before the first "_". The list keeps the same order
    ''' as lbFingerprints, which is what lets the delete button remove by the selected index.
    ''' </summary>
    Private prv_Fingerprints As New List(Of String)
    ''' <summary>
    ''' Only when this is set does the save hand the whole list to SetFingerprints, replacing what
    ''' is stored for the employee.
    ''' </summary>
    Private prv_FingerprintsChanged As Boolean

    ''' <summary>Index = finger type of the fingerprint reader (1 left thumb … 10 right little finger).</summary>
    Private Shared ReadOnly FingerNames As String() = {"", "Daumen links", "Zeigefinger links", "Mittelfinger links", "Ringfinger links", "Kleiner Finger links",
                                                       "Daumen rechts", "Zeigefinger rechts", "Mittelfinger rechts", "Ringfinger rechts", "Kleiner Finger rechts"}

#Region "Initialisation"

    ''' <summary>
    ''' The combo boxes are filled before ReloadForm runs, so the SelectedValue assignments there
    ''' can find the stored IDs.
    ''' </summary>
    Private Sub frmMitarbeiterEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        CompanyIDLabel = tslblFirmaID

        FillCB.Anrede(cbAnrede)
        FillCB.MATitel(cbTitel, True, CompanyId)
        FillCB.Funktion(cbFunktion, True, CompanyId)
        FillCB.Abteilung(cbAbteilung, True, CompanyId)
        FillCB.Taetigkeit(cbTaetigkeit, CompanyId)
        ' The department combo is only hidden when departments are not activated; its current
        ' value is still passed to SetMember on save.
        lblAbteilung.Visible = Settings.Settings.Companys(CompanyId).ActivateDepartments
        cbAbteilung.Visible = lblAbteilung.Visible
        ' Fingerprints only matter where the company clocks in with the fingerprint reader.
        lblFingerprints.Visible = Settings.Settings.Companys(CompanyId).UseSGFingerprint
        lbFingerprints.Visible = lblFingerprints.Visible
        cmdFingerprintDel.Visible = lblFingerprints.Visible

        ReloadForm()
    End Sub

    Public Sub ReloadForm()
        Using New WaitCursor
            ' An empty result leaves drMember as Nothing, and the form then runs the new-employee
            ' branch below.
            Dim dt As DataTable = GetMember(UserID)
            drMember = If(dt.HasRows, dt.Rows(0), Nothing)
            ' Archiving needs both an existing row and the archive right.
            tscmdArchivieren.Visible = drMember IsNot Nothing AndAlso CurrentUser.Rights.HasRight(Rights.Member.DoArchive)
            ' Both flags are cleared on every reload, so pending picture or fingerprint edits are
            ' discarded along with the other entries.
            prv_ImageChanged = False
            prv_FingerprintsChanged = False

            ' New employee: entry date is today, birth and exit dates are set unticked, and all
            ' other fields keep their designer values. Exit Sub still disposes the WaitCursor
            ' because it leaves through the Using block.
            If drMember Is Nothing Then
                Text = "Neuer Mitarbeiter"
                SetDate(dtpEintritt, Now.Date)
                SetDate(dtpGeburtsdatum, #1/1/1900#)
                SetDate(dtpAustritt, #1/1/1900#)
                cmdFarbe.BackColor = Color.White
                ckURLAutoCalc.Checked = True
                Exit Sub
            End If

            Dim r As DataRow = drMember
            Text = $"Mitarbeiter: {r(enGetMember.Vorname)} {r(enGetMember.Nachname)}"
            cbAnrede.SelectedValue = CInt(r(enGetMember.AnredeID))
            cbTitel.SelectedValue = CInt(r(enGetMember.TitelID))
            txtVorname.Text = r(enGetMember.Vorname).ToString
            txtNachname.Text = r(enGetMember.Nachname).ToString
            txtKuerzel.Text = r(enGetMember.Kuerzel).ToString
            txtExterneMAID.Text = r(enGetMember.ExterneMAID).ToString
            txtAdresse1.Text = r(enGetMember.Adresse1).ToString
            txtAdresse2.Text = r(enGetMember.Adresse2).ToString
            ' The postcode is stored as a number with 0 for none; the save converts the text back
            ' with ToInt32.
            txtPLZ.Text = If(CInt(r(enGetMember.PLZ)) = 0, "", r(enGetMember.PLZ).ToString)
            txtOrt.Text = r(enGetMember.Ort).ToString
            txtEmail.Text = r(enGetMember.Email).ToString
            txtMobil.Text = r(enGetMember.Mobil).ToString
            SetDate(dtpGeburtsdatum, CDate(r(enGetMember.Geburtsdatum)))
            txtVersNr.Text = r(enGetMember.VersNr).ToString

            cbFunktion.SelectedValue = CInt(r(enGetMember.FunktionID))
            cbAbteilung.SelectedValue = CInt(r(enGetMember.AbteilungID))
            cbTaetigkeit.SelectedValue = CInt(r(enGetMember.TaetigkeitID))
            SetDate(dtpEintritt, CDate(r(enGetMember.EintrittsDatum)))
            SetDate(dtpAustritt, CDate(r(enGetMember.AustrittsDatum)))
            ' The colour is stored as an ARGB integer and restored from it here.
            cmdFarbe.BackColor = Color.FromArgb(CInt(r(enGetMember.Farbe)))
            txtLohnverrMAID.Text = If(CInt(r(enGetMember.LohnverrMAID)) = 0, "", r(enGetMember.LohnverrMAID).ToString)
            ' The flags are stored as integers, and only the value 1 ticks the box.
            ckGleitzeit.Checked = CInt(r(enGetMember.IsGleitzeit)) = 1
            ckAutoBook.Checked = CInt(r(enGetMember.IsAutoBook)) = 1
            ckURLAutoCalc.Checked = CInt(r(enGetMember.URL_ISAutoCalc)) = 1
            txtNotes.Text = r(enGetMember.Notes).ToString

            txtBenutzername.Text = r(enGetMember.Benutzername).ToString
            ' The password does not come from the member row but from its own query.
            txtPasswort.Text = GetPasswort(UserID)
            ckGesperrt.Checked = CInt(r(enGetMember.IsLockedOut)) = 1

            ' TryCast yields Nothing when the column holds no byte array, and ToImage then shows
            ' no picture.
            picBild.Image = ToImage(TryCast(r(enGetMember.Image), Byte()))
            prv_Fingerprints = GetFingerprints(UserID)
            ShowFingerprints()
        End Using
    End Sub

#End Region

#Region "Form Functions"

    ''' <summary>1.1.1900 is the program's empty date: the picker is then unticked.</summary>
    Private Shared Sub SetDate(dtp As DateTimePicker, value As Date)
        ' For example 1.1.1900 or any earlier date leaves the picker unticked and its Value
        ' unchanged, while 2.3.2020 ticks it and shows that date.
        dtp.Checked = value > #1/1/1900#
        If dtp.Checked Then dtp.Value = value
    End Sub

    Private Shared Function GetDate(dtp As DateTimePicker) As Date
        ' Only the date part is returned, so a picker value with a time of day is saved without
        ' it.
        Return If(dtp.Checked, dtp.Value.Date, #1/1/1900#)
    End Function

    ''' <summary>Without a stored picture the query gives a placeholder that is no image.</summary>
    Private Shared Function ToImage(data As Byte()) As Image
        ' Arrays shorter than two bytes are treated as no picture without trying to decode them;
        ' FromStream raises ArgumentException for data that is not an image.
        If data Is Nothing OrElse data.Length < 2 Then Return Nothing
        Try
            Return Image.FromStream(New IO.MemoryStream(data))
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>A setting of the loaded row that the window does not show, or def for a new employee.</summary>
    Private Function Kept(col As enGetMember, def As Object) As Object
        ' DBNull also falls back to def, so the CInt and CDate conversions in the save do not fail
        ' on empty columns.
        If drMember Is Nothing OrElse IsDBNull(drMember(col)) Then Return def
        Return drMember(col)
    End Function

    Private Sub ShowFingerprints()
        lbFingerprints.Items.Clear()
        For Each fp As String In prv_Fingerprints
            ' The text before the first "_" is read as the finger type. Type 7 shows as
            ' "Zeigefinger rechts"; 0 or 11 lie outside the names and show as "Finger 0" or
            ' "Finger 11".
            Dim type As Integer = fp.Split("_"c)(0).ToInt32
            lbFingerprints.Items.Add(If(type > 0 AndAlso type < FingerNames.Length, FingerNames(type), "Finger " & type))
        Next
    End Sub

    Private Sub cmdFingerprintDel_Click(sender As Object, e As EventArgs) Handles cmdFingerprintDel.Click
        ' SelectedIndex is -1 when nothing is selected.
        If lbFingerprints.SelectedIndex < 0 Then Exit Sub
        prv_Fingerprints.RemoveAt(lbFingerprints.SelectedIndex)
        prv_FingerprintsChanged = True
        ShowFingerprints()
    End Sub

    Private Sub cmdBildLaden_Click(sender As Object, e As EventArgs) Handles cmdBildLaden.Click
        Using dlg As New OpenFileDialog With {.Filter = "Bilder|*.jpg;*.jpeg;*.png;*.bmp;*.gif", .Title = "Bild des Mitarbeiters"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The file's bytes are kept as read, so the stored picture keeps the file's own
            ' format.
            Dim data As Byte() = IO.File.ReadAllBytes(dlg.FileName)
            Dim img As Image = ToImage(data)
            ' An unreadable file leaves the shown picture, prv_Image and the change flag
            ' untouched.
            If img Is Nothing Then
                ShowMessage.Information("Die Datei ist kein lesbares Bild.")
                Exit Sub
            End If
            picBild.Image = img
            prv_Image = data
            prv_ImageChanged = True
        End Using
    End Sub

    Private Sub cmdBildLoeschen_Click(sender As Object, e As EventArgs) Handles cmdBildLoeschen.Click
        picBild.Image = Nothing
        ' An empty array rather than Nothing, so the save's Length check can run and lead to
        ' DelMemberPic.
        prv_Image = New Byte() {}
        prv_ImageChanged = True
    End Sub

    Private Sub cmdFarbe_Click(sender As Object, e As EventArgs) Handles cmdFarbe.Click
        Using dlg As New ColorDialog With {.Color = cmdFarbe.BackColor, .FullOpen = True}
            ' Cancelling keeps the old colour; the save reads the colour from the button's
            ' BackColor.
            If dlg.ShowDialog(Me) = DialogResult.OK Then cmdFarbe.BackColor = dlg.Color
        End Using
    End Sub

    Private Sub tscmdArchivieren_Click(sender As Object, e As EventArgs) Handles tscmdArchivieren.Click
        ' No is the default button. After archiving the form closes without saving any other
        ' edits.
        If DialogResult.Yes <> ShowMessage.Question($"{txtVorname.Text} {txtNachname.Text}", "Archivieren?", MessageButtons.YesNo, MessageDefaultButton.No) Then Exit Sub
        ArchiveMember(UserID, True)
        Close()
    End Sub

#End Region

#Region "Saving"

    Private Sub tscmdSpeichern_Click(sender As Object, e As EventArgs) Handles tscmdSpeichern.Click
        ' The last name is the only required field.
        If txtNachname.Text.Trim = String.Empty Then
            ShowMessage.Information("Bitte einen Nachnamen eingeben.")
            Exit Sub
        End If
        Dim benutzername As String = txtBenutzername.Text.Trim
        ' UserID is passed so the employee's own current username does not count as taken; an
        ' empty username skips the check.
        If benutzername <> String.Empty AndAlso GetUsernameInUse(CompanyId, UserID, benutzername) Then
            ShowMessage.Information($"Der Benutzername '{benutzername}' ist bereits vergeben.")
            Exit Sub
        End If

        Try
            Using New WaitCursor
                ' The unshown vacation and settlement settings go through Kept, so an existing
                ' employee keeps the loaded values and a new one gets 0 and 1.1.1900.
                Dim newId As Integer = SetMember(UserID, txtExterneMAID.Text.Trim, CInt(cbAnrede.SelectedValue), CInt(cbTitel.SelectedValue), txtKuerzel.Text.Trim,
                    txtNachname.Text.Trim, txtVorname.Text.Trim, CompanyId, CInt(cbTaetigkeit.SelectedValue), CInt(cbFunktion.SelectedValue), CInt(cbAbteilung.SelectedValue),
                    txtAdresse1.Text.Trim, txtAdresse2.Text.Trim, txtPLZ.Text.ToInt32, txtOrt.Text.Trim, txtEmail.Text.Trim, txtMobil.Text.Trim, GetDate(dtpGeburtsdatum),
                    txtVersNr.Text, GetDate(dtpEintritt), GetDate(dtpAustritt), ckGleitzeit.Checked.ToInt32, cmdFarbe.BackColor, benutzername, txtPasswort.Text,
                    ckGesperrt.CheckState, ckAutoBook.CheckState, ckURLAutoCalc.CheckState,
                    CType(CInt(Kept(enGetMember.URL_IsSechsteWoche, 0)), CheckState), CDate(Kept(enGetMember.URL_SechsteWoche, #1/1/1900#)),
                    CType(CInt(Kept(enGetMember.URL_IsSiebteWoche, 0)), CheckState), CDate(Kept(enGetMember.URL_SiebteWoche, #1/1/1900#)), CDate(Kept(enGetMember.URL_SiebteWocheEnde, #1/1/1900#)),
                    CType(CInt(Kept(enGetMember.URL_IsNeuerAnspruch, 0)), CheckState), CDate(Kept(enGetMember.URL_NeuerAnspruch, #1/1/1900#)), CInt(Kept(enGetMember.URL_MonateAliquot, 0)),
                    CType(CInt(Kept(enGetMember.IsAlternativeDRStart, 0)), CheckState), CDate(Kept(enGetMember.AlternativeDRStart, #1/1/1900#)),
                    txtLohnverrMAID.Text.ToInt32, txtNotes.Text)
                ' A result of zero or less counts as failure: the form stays open and neither
                ' picture nor fingerprints are written.
                If newId <= 0 Then
                    ShowMessage.Information("Der Mitarbeiter konnte nicht gespeichert werden.")
                    Exit Sub
                End If
                ' UserID takes the returned number before the picture and fingerprints are
                ' written, so for a new employee they are stored under the new number.
                UserID = newId

                If prv_ImageChanged Then
                    ' A picture set through the load button is stored, while the delete button's
                    ' empty array removes it.
                    If prv_Image.Length > 0 Then SetMemberPic(UserID, prv_Image) Else DelMemberPic(UserID)
                End If
                If prv_FingerprintsChanged Then SetFingerprints(UserID, prv_Fingerprints)
            End Using
            ' The form closes only after all writes have returned; any exception shows a message
            ' and leaves the form open with its entries.
            Close()
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Speichern des Mitarbeiters.")
        End Try
    End Sub

#End Region

End Class
