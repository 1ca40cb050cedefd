' Shows a version-information form that asks a web updater for the update status, then fills
' labels, link boxes and a change log and colours a status message. Construction leaves the form
' fully transparent; the Shown handler builds or reuses the updater, fills the controls and fades
' the form in, and closing fades it out. The install button hides the form and runs download,
' settings save and install in order. After a successful install it ends the session and
' terminates the process.
Imports System.ComponentModel
Imports Base.Extensions
Imports Base.Updater

Public Class frmVersionInfo

  ''' <summary>
  ''' Each style selects one text and background colour pair in ColorLabel.
  ''' </summary>
  Private Enum ColorStyle
    OK = 0
    Information = 1
    Exception = 2
    [Error] = 3
  End Enum

  Private ReadOnly colOK_Text As Color = ControlPaint.Dark(Color.Green, 0.05F)
  Private ReadOnly colOK_Backcolor As Color = Color.LightGreen
  Private ReadOnly colInformation_Text As Color = ControlPaint.Dark(Color.Blue, 0.05F)
  Private ReadOnly colInformation_Backcolor As Color = Color.LightBlue
  ''' <summary>
  ''' The text is darkened by 0.5 rather than 0.05 because its background is the same yellow and
  ''' would otherwise hide it.
  ''' </summary>
  Private ReadOnly colException_Text As Color = ControlPaint.Dark(Color.Yellow, 0.5F)
  Private ReadOnly colException_Backcolor As Color = Color.Yellow
  Private ReadOnly colError_Text As Color = ControlPaint.Dark(Color.Red, 0.05F)
  Private ReadOnly colError_Backcolor As Color = ColorTranslator.FromHtml("#F5A9BC")

  ''' <summary>
  ''' Set only by the second constructor; it changes the skip button's wording and hides reinstall
  ''' for development builds.
  ''' </summary>
  Private ReadOnly Startup As Boolean = False

  Private prv_WebUpdate As WebUpdater

  ''' <summary>
  ''' Sets both colours from the fixed pair for the chosen style; a value outside the enum leaves
  ''' the label unchanged.
  ''' </summary>
  Private Sub ColorLabel(ByRef l As RoundedLabel, c As ColorStyle)
    Select Case c
      Case ColorStyle.OK
        l.ForeColor = colOK_Text
        l.BackgroundColor = colOK_Backcolor
      Case ColorStyle.Information
        l.ForeColor = colInformation_Text
        l.BackgroundColor = colInformation_Backcolor
      Case ColorStyle.Exception
        l.ForeColor = colException_Text
        l.BackgroundColor = colException_Backcolor
      Case ColorStyle.Error
        l.ForeColor = colError_Text
        l.BackgroundColor = colError_Backcolor
    End Select
  End Sub

  Public Sub New()
    InitializeComponent()
    ' Starts invisible so the form can fade in from Me_Shown once its content is filled.
    Me.Opacity = 0
  End Sub

  Public Sub New(startUp As Boolean)
    InitializeComponent()
    Me.Startup = startUp
    Me.Opacity = 0
  End Sub

  Private Sub frmVersionInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.Escape
        Close()
      Case Keys.Enter
        ' Enter acts like clicking the install button, so it runs the same hide-and-update path.
        tscmdInstallUpdate.PerformClick()
    End Select
  End Sub

  ''' <summary>
  ''' Builds an updater for one company from the configured script URL and download host, then
  ''' applies overrides at once so the status is read with them.
  ''' </summary>
  Public Shared Function GetNewUpdater(companyId As Integer) As WebUpdater
    Dim u As New WebUpdater(companyId) With {
        .WebServiceURL = mdlConfig.URL_PhpScript_GetVewVersion,
        .Host = mdlConfig.Http_Host_DownloadVersion
      }
    u.CheckSetOverWrites()
    Return u
  End Function

  Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    lblMessage.Text = "Frage Server nach neuer Version..."
    lblminVersion.Text = "..."
    lblNewVersion.Text = "..."
    lblCurVersion.Text = Base.CurrentApplication.VersionStringShort(False)

    ' A caller may assign WebUpdate before showing the form; otherwise one is created here for the
    ' current database's company.
    If WebUpdate Is Nothing Then
      WebUpdate = GetNewUpdater(Base.Database.Database.CompanyID())
    End If

    WebUpdate.ShowRetryOnFailureDialog = True

    ' Each known state sets the install and skip captions and the message colour; any other state,
    ' such as no result, is shown as unverified and offers repair.
    Select Case WebUpdate.UpdateStatus
      Case UpdateState.UpdateOptional

        tscmdInstallUpdate.Text = "&Update Installieren"
        tscmdSkipUpdate.Text = "&Überspringen (Nicht Empfohlen)"
        tscmdSkipUpdate.Image = My.Resources.ApoM_Icons.go_jump
        lblMessage.Text = "Ein optionales Update ist verfügbar. "
        ColorLabel(lblMessage, ColorStyle.Information)

      Case UpdateState.UpdateRequired
        tscmdInstallUpdate.Text = "&Update Installieren"
        tscmdSkipUpdate.Text = "&Weiter (Anmelden nicht möglich)"
        tscmdSkipUpdate.Image = My.Resources.ApoM_Icons.go_next
        lblMessage.Text = "ApoTimer benötigt ein Update. "
        ColorLabel(lblMessage, ColorStyle.Exception)

      Case UpdateState.DevVersion
        tscmdInstallUpdate.Text = "&Neu Installieren"
        ' At startup a development build offers no reinstall, leaving only the continue button.
        tscmdInstallUpdate.Visible = Not Startup
        tscmdSkipUpdate.Text = "&Weiter (Anmelden nicht möglich)"
        tscmdSkipUpdate.Image = My.Resources.ApoM_Icons.go_next
        lblMessage.Text = "Dies ist eine Entwicklerversion. "
        ColorLabel(lblMessage, ColorStyle.Information)

      Case UpdateState.NoUpdate
        tscmdInstallUpdate.Text = "&Neu Installieren"
        lblMessage.Text = "ApoTimer ist auf dem neuesten Stand. "
        ColorLabel(lblMessage, ColorStyle.OK)

      Case Else
        lblMessage.Text = "Versionsstatus konnte nicht verifiziert werden."
        tscmdInstallUpdate.Text = "&Reparieren"
        ColorLabel(lblMessage, ColorStyle.Error)

    End Select

    ' Outside startup the skip button always closes the form, replacing any caption set by the
    ' state above.
    If Startup = False Then
      tscmdSkipUpdate.Text = "&Schließen"
      tscmdSkipUpdate.Image = My.Resources.ApoM_Icons.system_log_out
    End If

    ' Replaces the placeholder and the version set earlier with the values from the updater.
    lblCurVersion.Text = Updater.CurrentVersion().ToStringRevInBrackets
    lblNewVersion.Text = WebUpdate.UpdateVersion.ToStringRevInBrackets
    lblminVersion.Text = WebUpdate.MinVersion.ToStringRevInBrackets

    'Updatepfad anzeigen
    If WebUpdate.UpdateStatus = UpdateState.NoResult Then
      rtxtDirectLink.Text = $"Manueller Download unter: {Environment.NewLine}{mdlConfig.URL_App_DownloadLastVersion}"
    ElseIf Not WebUpdate.FullApplicationName.Length = 0 Then
      rtxtDirectLink.Text = $"Manueller Download unter: {Environment.NewLine}https://www.product-site.example/ftp/installer/apotimer/{WebUpdate.FullApplicationName}"
    Else
      rtxtDirectLink.Text = ""
    End If
    ' Selecting everything applies centring to all lines, and then moving the caret to the end
    ' clears the selection.
    rtxtDirectLink.SelectAll()
    rtxtDirectLink.SelectionAlignment = HorizontalAlignment.Center
    rtxtDirectLink.SelectionStart = rtxtDirectLink.Text.Length

    'Mobile Website anzeigen
    rtxtMobileWebsite.Text = $"Mobile Webseite, optimiert für Android und iPhone:{Environment.NewLine}https://app.product-site.example"
    rtxtMobileWebsite.SelectAll()
    rtxtMobileWebsite.SelectionAlignment = HorizontalAlignment.Center
    rtxtMobileWebsite.SelectionStart = 0
    rtxtMobileWebsite.SelectionLength = 0

    'Changes anzeigen
    If WebUpdate.Changes.Length = 0 Then
      rtxtInfo.Text = "Keine Versionsbeschreibung verfügbar."
    Else
      rtxtInfo.Text = WebUpdate.Changes
    End If

    Dim start As Integer = 0
    Dim [end] As Integer = 0
    Dim LINE_COUNT = rtxtInfo.Lines.Count

    'Version hervorheben
    For i As Integer = 0 To LINE_COUNT
      [end] = rtxtInfo.GetFirstCharIndexFromLine(i + 1)
      If [end] < 0 Then [end] = rtxtInfo.Text.Length
      rtxtInfo.SelectionStart = start
      rtxtInfo.SelectionLength = [end] - start
      If rtxtInfo.SelectedText.StartsWith("Version") Then
        ' The new font keeps the existing style flags and adds bold.
        rtxtInfo.SelectionFont = New Font(rtxtInfo.SelectionFont, rtxtInfo.SelectionFont.Style Or FontStyle.Bold)
      End If
      start = [end]
    Next

    ' Clears the selection so no line shows as highlighted.
    rtxtInfo.SelectionStart = 0
    rtxtInfo.SelectionLength = 0
    Me.FadeIn(0.25)
  End Sub

  ''' <summary>
  ''' Lets a caller pass in a prepared updater that Me_Shown then reuses.
  ''' </summary>
  Public Property WebUpdate As WebUpdater
    Get
      Return prv_WebUpdate
    End Get
    Set(value As WebUpdater)
      prv_WebUpdate = value
    End Set
  End Property

  Private Sub frmVersionInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Me.FadeOut(0.25)
  End Sub

  Private Sub frmVersionInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
    'BackColor
    lblHeaderColor.BackColor = Base.ColorTable.Background.Form_Light
    lblHeadertext.BackColor = Base.ColorTable.Background.Form_Light
    tsVersInfo.BackColor = Base.ColorTable.Background.Form_Light
    rtxtDirectLink.BackColor = Base.ColorTable.Background.Form_Light
    rtxtMobileWebsite.BackColor = Base.ColorTable.Background.Form_Light
    ' The change log uses the dark background; the header, toolbar and link boxes use the light
    ' one.
    rtxtInfo.BackColor = Base.ColorTable.Background.Form_Dark

    rtxtDirectLink.SelectAll()
    rtxtDirectLink.SelectionAlignment = HorizontalAlignment.Center
    rtxtDirectLink.SelectionStart = rtxtDirectLink.Text.Length
  End Sub

  Private Sub tscmdSkipUpdate_Click(sender As Object, e As EventArgs) Handles tscmdSkipUpdate.Click
    Close()
  End Sub

  Private Sub tscmdInstallUpdate_Click(sender As Object, e As EventArgs) Handles tscmdInstallUpdate.Click
    ' Disabling the button stops repeated clicks. DoEvents lets the hidden form repaint before the
    ' blocking download starts.
    tscmdInstallUpdate.Enabled = False
    Cursor = Cursors.AppStarting
    Visible = False
    Application.DoEvents()
    LaunchUpdate()
  End Sub

  Private Sub LaunchUpdate()
    ' Settings are saved only after a successful download, and installing happens only after that.
    ' If the download fails, nothing else runs. The server's reply may name another download host
    ' and login: they apply now that the reply is read.
    WebUpdate.CheckSetOverWrites()
    ' Nothing after this runs unless the download reports Success.
    If WebUpdate.DownloadUpdate() = DownloadResult.Success Then
      Settings.Settings.Save(Settings.Settings.SettingsOptions.UserAndCompany)
      If WebUpdate.InstallUpdate() Then
        Try
          ' The session is deleted while SessionID still holds its value; only afterwards is it
          ' set to 0 and the connection closed.
          Query.Sessions.mdlQuery_Sessions.DelSession(GUI.mdlnterface.MDIParent.SessionID)
          GUI.mdlnterface.MDIParent._IsUpdating = True
          GUI.mdlnterface.MDIParent.SessionID = 0
          Base.Database.Database.Connection?.Close()
        Catch ex As Exception
        Finally
          End
        End Try
      End If
    End If
  End Sub

  Private Sub tscmdHomepage_Click(sender As Object, e As EventArgs) Handles tscmdHomepage.Click
    ' Opens the product homepage by handing the address to Process.Start.
    Process.Start("https://www.product-site.example")
  End Sub

  Private Sub rtxtDirectLink_TextChanged(sender As Object, e As EventArgs) Handles rtxtDirectLink.TextChanged

  End Sub

  Private Sub rtxtDirectLink_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtxtDirectLink.LinkClicked
    ' Opens the clicked link text through Process.Start; the mobile website box below does the
    ' same.
    Process.Start(e.LinkText)
  End Sub

  Private Sub rtxtMobileWebsite_TextChanged(sender As Object, e As EventArgs) Handles rtxtMobileWebsite.TextChanged

  End Sub

  Private Sub rtxtMobileWebsite_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtxtMobileWebsite.LinkClicked
    Process.Start(e.LinkText)
  End Sub
End Class
