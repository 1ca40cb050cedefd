Imports Chronos.Query.Firma

''' <summary>
''' Programm › Betrieb wechseln: die Betriebe, die der Benutzer verwalten darf (GetFirmaWechseln);
''' der gewählte wird der aktuelle Betrieb der Sitzung.
''' </summary>
Public Class frmFirmaWechseln

    Private prv_dtData As DataTable

    Private Sub frmFirmaWechseln_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        dgFirmen.AutoGenerateColumns = False
        prv_dtData = mdlQuery_Firma.GetFirmaWechseln(CurrentUser.UserID)
        dgFirmen.DataSource = prv_dtData
        For Each r As DataGridViewRow In dgFirmen.Rows
            If CInt(r.Cells(cID.Index).Value) = CurrentUser.CompanyID Then dgFirmen.CurrentCell = r.Cells(cName.Index)
        Next
    End Sub

    Private Sub dgFirmen_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFirmen.CellDoubleClick
        If e.RowIndex >= 0 Then cmdWechseln.PerformClick()
    End Sub

    Private Sub cmdWechseln_Click(sender As Object, e As EventArgs) Handles cmdWechseln.Click
        If dgFirmen.CurrentRow Is Nothing Then Exit Sub
        Dim r = DirectCast(dgFirmen.CurrentRow.DataBoundItem, DataRowView).Row
        If SwitchTo(r) Then Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Schließt die offenen Fenster (sie gehören zum bisherigen Betrieb) und macht den Betrieb der
    ''' Zeile zum aktuellen: Rolle, Einstellungen, Edition, Menüs. Ein Betrieb mit abgelaufenem
    ''' Testzeitraum wird nicht gewählt.
    ''' </summary>
    Private Function SwitchTo(r As DataRow) As Boolean
        Dim id = CInt(r(mdlQuery_Firma.enGetFirmaWechseln.ID))
        If id = CurrentUser.CompanyID Then Return True
        If CInt(r(mdlQuery_Firma.enGetFirmaWechseln.IsDemoExpired)) = 1 Then
            Base.ShowMessage.ShowMessage.Information("Der Testzeitraum dieses Betriebs ist abgelaufen.", Base.MessageImage.Warning)
            Return False
        End If

        Dim main = GUI.mdlnterface.MDIParent
        If main IsNot Nothing Then
            ' Dispose wie Fenster › Alle schließen: Close übergeht Mono bei Fenstern, die dieser Dialog sperrt.
            For Each f In main.MdiChildren
                f.Dispose()
            Next
            If main.MdiChildren.Any(Function(f) f.Visible) Then Return False
        End If

        Settings.Settings.Save(Settings.Settings.SettingsOptions.UserAndCompany)
        CurrentUser.CompanyID = id
        CurrentUser.CompanyName = r(mdlQuery_Firma.enGetFirmaWechseln.Name).ToString
        CurrentUser.CompanyGroupNr = CInt(r(mdlQuery_Firma.enGetFirmaWechseln.FirmengruppeID))
        CurrentUser.IsAdminNow = CInt(r(mdlQuery_Firma.enGetFirmaWechseln.IsAdmin)) = 1
        Settings.Settings.Load(Settings.Settings.SettingsOptions.Company)
        Edition.Load()
        GUI.mdlnterface.RefreshInterface()
        Return True
    End Function

End Class
