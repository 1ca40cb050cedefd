Imports Microsoft.VisualBasic.ApplicationServices

Namespace My
    ' Für MyApplication sind folgende Ereignisse verfügbar:
    ' Startup: Wird beim Starten der Anwendung noch vor dem Erstellen des Startformulars ausgelöst.
    ' Shutdown: Wird nach dem Schließen aller Anwendungsformulare ausgelöst.
    ' UnhandledException: Wird bei einem Ausnahmefehler ausgelöst.
    ' StartupNextInstance: Wird beim Starten einer Einzelinstanzanwendung ausgelöst, wenn diese bereits aktiv ist.
    ' NetworkAvailabilityChanged: Wird beim Herstellen oder Trennen der Netzwerkverbindung ausgelöst.
    Partial Friend Class MyApplication

        Private Const LoginArgument As String = "--login="

        ''' <summary>
        ''' Programmstart vor dem Hauptfenster: Fehlerbehandlung, Einstellungsdatei, Datenbankverbindung,
        ''' Edition, Hauptfenster mit Sitzung und Autologin aus der Desktopverknüpfung. Sobald das
        ''' Hauptfenster zu sehen ist, öffnet es die Anmeldung.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
            Global.Chronos.UnhandledException.UnhandledExceptions.Initialize()

            If Not mdlConfig.LoadIni() Then
                Base.ShowMessage.ShowMessage.Information($"Die Einstellungsdatei '{mdlConfig.IniPath}' fehlt.", Base.MessageImage.Warning)
            End If
            Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()

            Dim main = My.Forms.frmMain
            GUI.mdlnterface.MDIParent = main
            Windows.Forms.Application.AddMessageFilter(main)
            AddHandler Base.Zensavan.LineWritten, AddressOf main.Zensavan_LineWritten
            Try
                Base.DBActions.ReopenIfClosedAsync(Base.Database.Database.Connection, True)
                Edition.Load()
                main.SessionID = Query.Sessions.SetSession()
                Query.Login.SetClientInfo(Base.Database.Database.CompanyID)
            Catch ex As Exception
                Base.ShowMessage.ShowMessage.Exception(ex, "Keine Verbindung zur Datenbank.")
            End Try
            GUI.mdlnterface.RefreshInterface()

            Dim token = e.CommandLine.FirstOrDefault(Function(a) a.StartsWith(LoginArgument, StringComparison.OrdinalIgnoreCase))
            If token IsNot Nothing Then My.Forms.frmLogin.AutoLoginString = token.Substring(LoginArgument.Length)

            main.IsInitialized = True
            AddHandler main.Shown, Sub() main.miLogin.PerformClick()
        End Sub

        ''' <summary>
        ''' Programmende: Einstellungen speichern und die Sitzung löschen, wie beim Abmelden und beim Timeout.
        ''' </summary>
        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Global.Chronos.Settings.Settings.Save(Global.Chronos.Settings.Settings.SettingsOptions.UserAndCompany)
            If GUI.mdlnterface.MDIParent.SessionID > 0 Then Query.Sessions.DelSession(GUI.mdlnterface.MDIParent.SessionID)
        End Sub

    End Class
End Namespace
