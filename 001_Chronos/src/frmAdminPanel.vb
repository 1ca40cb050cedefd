Imports Base
Imports Chronos.Query.Firma
Imports Chronos.Query.Firma.mdlQuery_Firma

''' <summary>
''' Administration › Admin-Konfiguration (und Info › Adminmodus): alle Betriebe mit Edition,
''' Vertragsart, Demo- und Rechnungsdaten, Modulen und Sperre; neue Betriebe, Administratoren je
''' Betrieb, letzte Anmeldungen und Firmengruppen. Gespeichert wird, was eingegeben ist; Edition.Load
''' liest es für den aktuellen Betrieb neu.
''' </summary>
Public Class frmAdminPanel

    ''' <summary>Vertragsart eines Betriebs (firma_adinfo.ContractType, Namen in firma_adinfo_status).</summary>
    Public Enum enContractType
        ''' <summary>
        ''' Demo and Vertrag are the only members, so a company with no stored contract type shows
        ''' up in ShowCompany as 0, gets its own extra "Vertragsart 0" entry in the combo, and is
        ''' saved back as 0.
        ''' </summary>
        <ComponentModel.Description("Demo")> Demo = 1
        <ComponentModel.Description("Vertrag")> Vertrag = 2
    End Enum

    ''' <summary>
    ''' Holds the company table from the last ReloadForm; it is replaced on every reload and is what
    ''' dgFirmen is bound to.
    ''' </summary>
    Private prv_dtFirmen As DataTable

#Region "Fenster"
    Private Sub frmAdminPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        ' Display and value members are set before DataSource so the combo binds to the Name/ID
        ' and Desc/ID columns from the start.
        cbEdition.DisplayMember = "Name"
        cbEdition.ValueMember = "ID"
        cbEdition.DataSource = SoftwareEdition.Trial.ToDataTable
        cbContractType.DisplayMember = "Desc"
        cbContractType.ValueMember = "ID"
        cbContractType.DataSource = enContractType.Demo.ToDataTable
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        Using New WaitCursor()
            ' Reading the selected ID before rebinding matters because a new DataSource resets the
            ' current row; the loop below then reselects that company by ID. On the first load
            ' nothing is current yet, so this gives 0.
            Dim selected = SelectedCompanyId()
            prv_dtFirmen = GetFirmaList()
            dgFirmen.DataSource = prv_dtFirmen
            For Each r As DataGridViewRow In dgFirmen.Rows
                ' The loop runs over all rows without stopping, and only the row with the
                ' remembered ID becomes current. Setting CurrentCell needs the NameIntern column
                ' to be visible.
                If CInt(r.Cells(enGetFirmaList.ID).Value) = selected Then dgFirmen.CurrentCell = r.Cells(enGetFirmaList.NameIntern)
            Next
            ' One line per contract type as "type: count", for example "2: 14".
            lblStatistic.Text = String.Join(Environment.NewLine, GetFirmaStatistic.Rows.Cast(Of DataRow).Select(Function(r) $"{r(enGetFirmaStatistic.ContractType)}: {r(enGetFirmaStatistic.Count)}"))
            dgAdmins.DataSource = GetAdmins()
            dgLoginLog.DataSource = GetLoginLog()
            dgGruppen.DataSource = GetFirmenGruppeList()
            ' Called directly so the details match the freshly loaded rows even when the
            ' reselection raises no SelectionChanged.
            ShowCompany()
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub
#End Region

#Region "Betriebe"
    Private Function SelectedCompany() As DataRow
        ' No current row means an empty grid or no selection; callers treat this as "no company".
        If dgFirmen.CurrentRow Is Nothing Then Return Nothing
        Return DirectCast(dgFirmen.CurrentRow.DataBoundItem, DataRowView).Row
    End Function

    Private Function SelectedCompanyId() As Integer
        Dim r = SelectedCompany()
        ' 0 means no company is selected, and cmdSave_Click stops on it.
        Return If(r Is Nothing, 0, CInt(r(enGetFirmaList.ID)))
    End Function

    Private Sub dgFirmen_SelectionChanged(sender As Object, e As EventArgs) Handles dgFirmen.SelectionChanged
        ShowCompany()
    End Sub

    ''' <summary>Zeigt die Lizenzdaten des gewählten Betriebs; leere Daten als nicht angehakt.</summary>
    Private Sub ShowCompany()
        Dim r = SelectedCompany()
        ' The detail fields are disabled while nothing is selected, so they cannot be edited
        ' against no company.
        tlpDetails.Enabled = r IsNot Nothing
        If r Is Nothing Then Exit Sub
        lblCompany.Text = $"{r(enGetFirmaList.ID)} {r(enGetFirmaList.Name)}"
        cbEdition.SelectedValue = CInt(r(enGetFirmaList.Edition))
        Dim contract = If(IsDBNull(r(enGetFirmaList.ContractType)), 0, CInt(r(enGetFirmaList.ContractType)))
        Dim types = DirectCast(cbContractType.DataSource, DataTable)
        ' Eine Vertragsart, die die Aufzählung nicht kennt, bleibt wählbar und wird unverändert gespeichert.
        If types.Select("ID=" & contract).Length = 0 Then types.Rows.Add(contract, contract.ToString, $"Vertragsart {contract}")
        cbContractType.SelectedValue = contract
        ShowDate(dtpInstallDate, r(enGetFirmaList.InstallDate))
        ShowDate(dtpDemoEndDate, r(enGetFirmaList.DemoEndDate))
        ShowDate(dtpInvoiceStart, r(enGetFirmaList.InvoiceStartDate))
        ShowDate(dtpInvoiceEnd, r(enGetFirmaList.InvoiceEndDate))
        txtWaWi.Text = r(enGetFirmaList.WaWi).ToString
        txtComment.Text = r(enGetFirmaList.Comment).ToString
        ckiCal.Checked = IsOn(r(enGetFirmaList.mod_iCal))
        ckPlannerDisplay.Checked = IsOn(r(enGetFirmaList.mod_PlannerDisplay))
        ckGantner.Checked = IsOn(r(enGetFirmaList.mod_Gantner))
        ckInstantMessenger.Checked = IsOn(r(enGetFirmaList.mod_InstantMessenger))
        ckLocked.Checked = IsOn(r(enGetFirmaList.IsLockedOut))
    End Sub

    ''' <summary>
    ''' Only the value 1 counts as on; DBNull, 0 or any other number such as 2 leave the box
    ''' unticked.
    ''' </summary>
    Private Shared Function IsOn(v As Object) As Boolean
        Return Not IsDBNull(v) AndAlso CInt(v) = 1
    End Function

    Private Shared Sub ShowDate(dtp As DateTimePicker, v As Object)
        ' An unchecked picker stands for "no date"; its Value is left unchanged.
        dtp.Checked = Not IsDBNull(v)
        If dtp.Checked Then dtp.Value = CDate(v)
    End Sub

    Private Shared Function ReadDate(dtp As DateTimePicker) As Date
        ' For Date, Nothing is the type's default value (01.01.0001), not a database null.
        Return If(dtp.Checked, dtp.Value.Date, Nothing)
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim id = SelectedCompanyId()
        If id = 0 Then Exit Sub
        ' Turns each checkbox into 1 or 0, the same values IsOn reads back.
        Dim flag = Function(ck As CheckBox) If(ck.Checked, 1, 0)
        Try
            SetFirmaAdInfo(id, ReadDate(dtpInstallDate), ReadDate(dtpDemoEndDate), ReadDate(dtpInvoiceStart), ReadDate(dtpInvoiceEnd),
                           txtComment.Text.Trim, CInt(cbContractType.SelectedValue), txtWaWi.Text.Trim, CInt(cbEdition.SelectedValue),
                           flag(ckiCal), flag(ckPlannerDisplay), flag(ckGantner), flag(ckInstantMessenger))
            ' The lock is written in a second call; if SetFirmaAdInfo throws, the lock is not
            ' written.
            SetFirmaLock(id, flag(ckLocked))
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Betriebsdaten.")
        End Try
        ' Betrifft es den Betrieb, mit dem das Programm arbeitet, gilt die neue Edition sofort.
        If id = If(CurrentUser.IsLoggedOn, CurrentUser.CompanyID, Base.Database.Database.CompanyID) Then Edition.Load()
        ' This runs after a failed save too, so the form shows what is stored again and unsaved
        ' input is dropped.
        ReloadForm()
    End Sub

    Private Sub tscmdNewCompany_Click(sender As Object, e As EventArgs) Handles tscmdNewCompany.Click
        Using f As New frmNewCompany
            ' Cancelling leaves the Sub before ReloadForm, so only an attempted creation reloads
            ' the lists.
            If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim fid As Integer
            ' The Betriebs-Nr must parse as a positive integer; otherwise nothing is sent.
            If Not Integer.TryParse(f.txtFID.Text, fid) OrElse fid <= 0 Then
                ShowMessage.ShowMessage.Information("Bitte eine gültige Betriebs-Nr angeben.")
                Exit Sub
            End If
            ' sf_NeueFirma gibt die neue Betriebs-Nr zurück, sonst den Grund, warum keine angelegt wurde.
            Dim result = SetNewFirma(f.txtFG.Text, fid, f.txtNameIntern.Text, f.txtName.Text)
            ' Success is detected by string equality, e.g. fid 42 expects "42"; any other text is
            ' shown as the reason, and an empty result gets a generic message.
            If result <> fid.ToString Then
                ShowMessage.ShowMessage.Information(If(String.IsNullOrEmpty(result), "Der Betrieb konnte nicht angelegt werden.", result), MessageImage.Warning)
            End If
        End Using
        ReloadForm()
    End Sub
#End Region

#Region "Administratoren"
    Private Sub cmdAddAdmin_Click(sender As Object, e As EventArgs) Handles cmdAddAdmin.Click
        ' A zero in either field counts as not filled in, and no call is made.
        If nudAdminId.Value = 0 OrElse nudAdminFirma.Value = 0 Then Exit Sub
        SetAdmin(CInt(nudAdminId.Value), CInt(nudAdminFirma.Value))
        ReloadForm()
    End Sub

    Private Sub cmdDelAdmin_Click(sender As Object, e As EventArgs) Handles cmdDelAdmin.Click
        If dgAdmins.CurrentRow Is Nothing Then Exit Sub
        Dim r = DirectCast(dgAdmins.CurrentRow.DataBoundItem, DataRowView).Row
        ' Button2 makes No the default, so pressing Enter keeps the administrator.
        If ShowMessage.ShowMessage.Question($"{r(enGetAdmins.Vorname)} {r(enGetAdmins.Nachname)} ist dann nicht mehr Administrator von Betrieb {r(enGetAdmins.FirmaID)}.", "Administrator entfernen?", MessageButtons.YesNo, MessageDefaultButton.Button2) = DialogResult.Yes Then
            ' Admin and company ID together identify which assignment is removed, since the same
            ' person can be listed for several companies.
            DelAdmin(CInt(r(enGetAdmins.AdminId)), CInt(r(enGetAdmins.FirmaID)))
            ReloadForm()
        End If
    End Sub
#End Region

End Class
