Imports System.IO

Partial Public Class frmMain

#Region "   Start"

    ''' <summary>
    ''' Vor dem Ende des Programmstarts (Verbindung, Edition, Sitzung) keine Anmeldung und keine
    ''' Admin-Konfiguration: meldet das und gibt True zurück.
    ''' </summary>
    Private Function WarnNotInitialized() As Boolean
        If IsInitialized Then Return False
        Base.ShowMessage.ShowMessage.Information("Das Programm wird noch gestartet. Bitte versuchen Sie es gleich noch einmal.")
        Return True
    End Function

    ''' <summary>
    ''' Schreibt die QuickInfo (Demo-Hinweis, SessionID) rechts unten in den Fensterhintergrund.
    ''' </summary>
    Private Sub MdiClient_Paint(sender As Object, e As PaintEventArgs)
        Dim client = DirectCast(sender, MdiClient)
        Dim size = TextRenderer.MeasureText(QuickInfo, Font)
        TextRenderer.DrawText(e.Graphics, QuickInfo, Font, New Point(client.ClientSize.Width - size.Width - 10, client.ClientSize.Height - size.Height - 10), SystemColors.GrayText)
    End Sub

    ''' <summary>
    ''' Aktionsleiste (Info › Aktionsleiste anzeigen/ausblenden): jede Zeile des Programmprotokolls
    ''' kommt oben in die Liste, die letzten 100 bleiben.
    ''' </summary>
    Friend Sub Zensavan_LineWritten(e As Base.Zensavan.LineWrittenEventArgs)
        If IsDisposed Then Return
        If InvokeRequired Then
            BeginInvoke(Sub() Zensavan_LineWritten(e))
            Return
        End If
        tscbDbg.Items.Insert(0, $"{Now:HH:mm:ss} {e.TypeAndText}")
        If tscbDbg.Items.Count > 100 Then tscbDbg.Items.RemoveAt(100)
        tscbDbg.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Die Einträge der Aktionsleiste, neueste zuerst, für Fehlerberichte.
    ''' </summary>
    Public Shared ReadOnly Property LastActions As String
        Get
            If GUI.mdlnterface.MDIParent Is Nothing Then Return String.Empty
            Return String.Join(Environment.NewLine, GUI.mdlnterface.MDIParent.tscbDbg.Items.Cast(Of Object))
        End Get
    End Property

#End Region

#Region "   Functions"

    ''' <summary>
    ''' Fragt die Vorgabe-Betriebs-Nr für die Anmeldung ab und speichert sie in der Einstellungsdatei.
    ''' </summary>
    Private Sub SwitchDefaultCompanyID()
        Dim r = Base.ShowMessage.ShowMessage.Inputbox("Neue Betriebs-Nr:", Base.MessageImage.Question, Base.Database.Database.CompanyID.ToString)
        Dim id As Integer
        If r.DialogResult = DialogResult.OK AndAlso Integer.TryParse(r.Result, id) AndAlso id > 0 Then
            Base.Database.ConnStr.ConnStr.CompanyID = id
            mdlConfig.SaveIni()
            GUI.mdlnterface.RefreshInterface()
        End If
    End Sub

    ''' <summary>
    ''' Legt in location eine Verknüpfung description auf exePath mit arguments an (Windows: .lnk,
    ''' sonst ein .desktop-Starter).
    ''' </summary>
    Private Sub CreateShortcut(location As String, description As String, exePath As String, arguments As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Dim shell As Object = CreateObject("WScript.Shell")
            Dim lnk As Object = shell.CreateShortcut(Path.Combine(location, description & ".lnk"))
            lnk.TargetPath = exePath
            lnk.Arguments = arguments
            lnk.Description = description
            lnk.WorkingDirectory = Path.GetDirectoryName(exePath)
            lnk.Save()
        Else
            Dim launcher = Path.Combine(location, description & ".desktop")
            Directory.CreateDirectory(location)
            File.WriteAllLines(launcher, {"[Desktop Entry]", "Type=Application", "Name=" & description, $"Exec=mono ""{exePath}"" {arguments}", "Path=" & Path.GetDirectoryName(exePath)})
        End If
    End Sub

    ''' <summary>
    ''' Öffnet eine neue Mail im Mailprogramm des Benutzers (mailto).
    ''' </summary>
    Private Sub OpenEmail(recipient As String, subject As String, body As String, attachment As String)
        Dim url = $"mailto:{recipient}?subject={Uri.EscapeDataString(subject)}&body={Uri.EscapeDataString(body)}"
        If Not String.IsNullOrEmpty(attachment) Then url &= "&attachment=" & Uri.EscapeDataString(attachment)
        Try
            Process.Start(url)
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Information("Es ist kein Mailprogramm eingerichtet." & Environment.NewLine & ex.Message, Base.MessageImage.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Lädt TeamViewer QuickSupport von url nach mdlConfig.Local_TeamviewerQS und startet es.
    ''' </summary>
    Private Sub StartQuickSupport(url As String)
        Try
            Using New Base.WaitCursor
                Directory.CreateDirectory(Path.GetDirectoryName(mdlConfig.Local_TeamviewerQS))
                Using wc As New Net.WebClient
                    wc.DownloadFile(url, mdlConfig.Local_TeamviewerQS)
                End Using
            End Using
            Process.Start(mdlConfig.Local_TeamviewerQS)
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Information($"TeamViewer QuickSupport konnte nicht von '{url}' geladen werden:" & Environment.NewLine & ex.Message, Base.MessageImage.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Die Schaltflächen des Schnellmenüs zeigen nur ihr Bild, unter der Maus auch ihren Text.
    ''' </summary>
    Private Sub UserspecificToolStripMouseEnter(sender As Object, e As EventArgs)
        DirectCast(sender, ToolStripItem).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
    End Sub

    Private Sub UserspecificToolStripMouseLeave(sender As Object, e As EventArgs)
        DirectCast(sender, ToolStripItem).DisplayStyle = ToolStripItemDisplayStyle.Image
    End Sub

#End Region

#Region "   Events"

    Private Sub miUserspecificUserTerminal_Click(sender As Object, e As EventArgs) Handles miUserspecificUserTerminal.Click
        CType(sender, ToolStripItem).Enabled = False
        miTerminal.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserTerminal_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserTerminal.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserTerminal_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserTerminal.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Ein Klick auf die Verbindungsanzeige baut eine getrennte Verbindung wieder auf.
    ''' </summary>
    Private Sub tsConnection_Click(sender As Object, e As EventArgs) Handles tsConnection.Click
        If Base.Database.Database.Connection.State <> ConnectionState.Open Then
            Base.DBActions.ReopenIfClosedAsync(Base.Database.Database.Connection, True)
        End If
    End Sub

    Private Sub tslblEncryption_Click(sender As Object, e As EventArgs) Handles tslblEncryption.Click
        Base.ShowMessage.ShowMessage.Information(tslblEncryption.ToolTipText & Environment.NewLine & Environment.NewLine & tslblServer.ToolTipText)
    End Sub

    Private Sub tsmiNewMails_Click(sender As Object, e As EventArgs) Handles tsmiNewMails.Click
        miMailbox.PerformClick()
    End Sub

    Private Sub tsmiNewRequestsAbsence_Click(sender As Object, e As EventArgs) Handles tsmiNewRequestsAbsence.Click
        miAbwBestaetigung.PerformClick()
    End Sub

    Private Sub tsmiNewRequestsDeviation_Click(sender As Object, e As EventArgs) Handles tsmiNewRequestsDeviation.Click
        miAnwBestaetigen.PerformClick()
    End Sub

#End Region

End Class
