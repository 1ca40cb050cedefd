''' <summary>
''' Info › Über: Programm, Version, Edition des Betriebs und Datenbankserver.
''' </summary>
Public Class frmAppInfo

    Private Sub frmAppInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        lblProduct.Text = CurrentApplication.Name()
        lblInfo.Text = String.Join(Environment.NewLine,
            $"Version: {Base.Updater.Updater.CurrentVersion.ToStringRevInBrackets}",
            $"Edition: {EditionText()}",
            $"Betriebs-Nr.: {If(CurrentUser.IsLoggedOn, CurrentUser.CompanyID, Base.Database.Database.CompanyID)}",
            $"Server: {Base.Database.ConnStr.ConnStr.Host}:{Base.Database.ConnStr.ConnStr.Port} ({Base.Database.ConnStr.ConnStr.DB})")
    End Sub

    ''' <summary>
    ''' Die Edition des Betriebs, bei einem Demovertrag mit dessen Ende.
    ''' </summary>
    Friend Shared Function EditionText() As String
        Dim txt = Edition.Current.ToString
        If Edition.IsDemo Then txt &= $" (Demo bis {Edition.DemoEndDate:dd.MM.yyyy})"
        Return txt
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
