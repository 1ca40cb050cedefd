Imports Base
Imports Chronos.Query.Firma
Imports Chronos.Query.Firma.mdlQuery_Firma

''' <summary>
''' Verwaltung › Einstellungen: Stammdaten des Betriebs, ApoSMS-Zugang, Arbeitswoche und die
''' Toleranzen der Echtzeiterfassung (GetFirma/SetFirma), dazu die Optionen des Betriebs (CompanySettings).
''' </summary>
Public Class frmFirma

    ''' <summary>
    ''' ReloadForm loads this row. Save writes back from it the fields this form does not edit
    ''' (Farbe, FG_ID, Token), and save does nothing while it is Nothing.
    ''' </summary>
    Private prv_Firma As DataRow

    Private Sub frmFirma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        Me.CompanyIDLabel = Me.tslblFirmaID
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        Dim dt = GetFirma(CompanyId)
        ' If the company has no row, the controls keep their values and prv_Firma stays as it was.
        ' On the first load that means Nothing, so save exits at once.
        If dt.Rows.Count = 0 Then Exit Sub
        prv_Firma = dt.Rows(0)
        Dim r = prv_Firma
        txtShort.Text = r(enGetFirma.Short).ToString
        txtName.Text = r(enGetFirma.Name).ToString
        txtAdr1.Text = r(enGetFirma.Adr1).ToString
        txtAdr2.Text = r(enGetFirma.Adr2).ToString
        txtPLZ.Text = r(enGetFirma.PLZ).ToString
        txtOrt.Text = r(enGetFirma.Ort).ToString
        txtTelefon.Text = r(enGetFirma.Telefon).ToString
        ' A NumericUpDown throws ArgumentOutOfRangeException for a value outside its
        ' Minimum..Maximum, so stored values must fit the ranges set on these controls.
        nudEditDaysUser.Value = CInt(r(enGetFirma.AnzAditTage_User))
        nudEditDaysAdmin.Value = CInt(r(enGetFirma.AnzAditTage_Admin))
        ' Flags are stored as integers: 1 shows checked, and any other value, e.g. 0 or 2, shows
        ' unchecked.
        ckAliquotOnCreate.Checked = CInt(r(enGetFirma.URL_AliquotOnCreate)) = 1
        ' Das Passwort steht verschlüsselt in der Tabelle; GetApoSMSLogin liest es entschlüsselt.
        Dim sms = GetApoSMSLogin(CompanyId)
        ' The first row is read without a check, so GetApoSMSLogin must return a row for the
        ' company.
        txtApoSMS_User.Text = sms.Rows(0)(enGetApoSMSLogin.ApoSMS_User).ToString
        txtApoSMS_Pwd.Text = sms.Rows(0)(enGetApoSMSLogin.ApoSMS_Pwd).ToString
        ckWorkweek.Checked = CInt(r(enGetFirma.ww_IsAktiv)) = 1
        dtpWorkweekBeginn.Value = CDate(r(enGetFirma.ww_Beginn))
        nudWorkweekRythmus.Value = CInt(r(enGetFirma.ww_Rythmus))
        nudPreCheckIn.Value = CInt(r(enGetFirma.Deviation_PreCheckIn))
        nudPostCheckIn.Value = CInt(r(enGetFirma.Deviation_PostCheckIn))
        nudPreCheckOut.Value = CInt(r(enGetFirma.Deviation_PreCheckOut))
        nudPostCheckOut.Value = CInt(r(enGetFirma.Deviation_PostCheckOut))
        ' The property grid edits the company's settings object directly. Its changes are written
        ' by the Save call in tscmdSave_Click.
        pgOptionen.SelectedObject = Settings.Settings.Companys(CompanyId)
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        If prv_Firma Is Nothing Then Exit Sub
        Dim plz As Integer
        ' TryParse leaves plz at 0 when the text is not a whole number, e.g. an empty box or
        ' "A-1010" is saved as 0.
        Integer.TryParse(txtPLZ.Text.Trim, plz)
        Try
            ' Check boxes are sent as 1/0 and the NumericUpDown decimals are cast to Integer. The
            ' ApoSMS password goes as the text box shows it.
            SetFirma(CompanyId, txtShort.Text, txtName.Text, txtAdr1.Text, txtAdr2.Text, plz, txtOrt.Text, txtTelefon.Text,
                     CInt(prv_Firma(enGetFirma.Farbe)), CInt(prv_Firma(enGetFirma.FG_ID)),
                     txtApoSMS_User.Text, txtApoSMS_Pwd.Text,
                     CInt(nudEditDaysUser.Value), CInt(nudEditDaysAdmin.Value), If(ckAliquotOnCreate.Checked, 1, 0),
                     prv_Firma(enGetFirma.Token).ToString,
                     If(ckWorkweek.Checked, 1, 0), dtpWorkweekBeginn.Value, CInt(nudWorkweekRythmus.Value),
                     CInt(nudPreCheckIn.Value), CInt(nudPostCheckIn.Value), CInt(nudPreCheckOut.Value), CInt(nudPostCheckOut.Value))
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Betriebsdaten.")
        End Try
        ' This runs after the Try block, so the company settings are saved whether or not SetFirma
        ' threw.
        Settings.Settings.Companys(CompanyId).Save()
        ' The session's company name and the interface change only when the edited company is the
        ' user's current one.
        If CompanyId = CurrentUser.CompanyID Then
            CurrentUser.CompanyName = txtName.Text.Trim
            GUI.mdlnterface.RefreshInterface()
        End If
        ReloadForm()
    End Sub

End Class
