Imports Base.Database

''' <summary>
''' Administration › Server Einstellungen: die Verbindung zur Datenbank, die Betriebs-Nr und der
''' Treiber aus der Einstellungsdatei (mdlConfig). Speichern schreibt die Datei und baut die
''' Verbindung mit den neuen Werten neu auf.
''' </summary>
Public Class frmAdminSettings

    Private Sub frmAdminSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        cbSSLMode.DataSource = [Enum].GetValues(GetType(ConnStr.ConnStr.SSLModes))
        cbDriver.DataSource = {Base.DriverTypes.AdoNET, Base.DriverTypes.ODBC}

        txtHost.Text = ConnStr.ConnStr.Host
        nudPort.Value = ConnStr.ConnStr.Port
        txtDB.Text = ConnStr.ConnStr.DB
        txtUser.Text = ConnStr.ConnStr.User
        cbSSLMode.SelectedItem = ConnStr.ConnStr.SSLMode
        nudCompanyID.Value = ConnStr.ConnStr.CompanyID
        cbDriver.SelectedItem = Base.Database.Database.DriverType
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ConnStr.ConnStr.Host = txtHost.Text.Trim
        ConnStr.ConnStr.Port = CInt(nudPort.Value)
        ConnStr.ConnStr.DB = txtDB.Text.Trim
        ConnStr.ConnStr.User = txtUser.Text.Trim
        ' Ein leeres Passwortfeld lässt das bisherige Passwort stehen.
        If txtPwd.Text.Length > 0 Then ConnStr.ConnStr.Pwd = txtPwd.Text
        ConnStr.ConnStr.SSLMode = CType(cbSSLMode.SelectedItem, ConnStr.ConnStr.SSLModes)
        ConnStr.ConnStr.CompanyID = CInt(nudCompanyID.Value)
        Base.Database.Database.DriverType = CType(cbDriver.SelectedItem, Base.DriverTypes)
        Try
            mdlConfig.SaveIni()
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Die Einstellungsdatei konnte nicht geschrieben werden.")
            Exit Sub
        End Try
        Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()
        txtPwd.Clear()
        Base.ShowMessage.ShowMessage.Information("Die Servereinstellungen wurden gespeichert.")
    End Sub

End Class
