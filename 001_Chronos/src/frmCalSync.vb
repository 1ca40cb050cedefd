' Lets the current user get and copy a calendar link built from a stored per-user token. On load
' the token is read for UserID. The Token setter is the one place that switches the link label
' between a create prompt and the URL, and shows or hides the copy controls. Clicking the link
' creates a token or copies the URL, judged by the label text.
Imports Base.ColorTable
Imports Base.ShowMessage
Imports Chronos.Config
Imports Chronos.Query.Mitarbeiter

Public Class frmCalSync

    Private Const CreateLink = "Neuen Link erstellen"

    Private prv_Token As String
    Public Property Token As String
        Get
            Return prv_Token
        End Get
        Set(value As String)
            prv_Token = value

            ' An empty token means none is stored, so the label shows CreateLink text, which the
            ' link-click handler compares against.
            If value = String.Empty Then
                llblLink.Text = CreateLink
                lblCopyHint.Visible = False
                tscmdCopyLink.Visible = False
            Else
                llblLink.Text = URL_Scripts_iCal(prv_Token)
                lblCopyHint.Visible = True
                tscmdCopyLink.Visible = True
            End If

        End Set
    End Property
    Private Sub frmCalSync_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsHead.BackColor = Background.Form_Light
        UsernameLabel = tslblUsername

        Token = mdlQuery_Mitarbeiter.GetToken(UserID)
    End Sub

    Private Sub tscmdCreateLink_Click(sender As Object, e As EventArgs) Handles tscmdCreateLink.Click
        Dim max_tries As Integer = 3

        ' Up to three tokens are tried. An existing one clears Token and retries, so three
        ' collisions leave Token empty and trigger the message.
        For i As Integer = 1 To max_tries
            Dim strToken As String = Chronos.Token.GenerateMd5Token()

            If GetTokenExists(strToken) = False Then
                SetToken(UserID, strToken)
                Token = strToken

                Exit For
            Else
                Token = String.Empty
            End If
        Next

        If Token = String.Empty Then
            ShowMessage.Information("3 Fehlversuche beim Erstellen eines Tokens. Bitte erneuert probieren.")
        End If

    End Sub

    Private Sub llblLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblLink.LinkClicked
        If llblLink.Text = CreateLink Then
            tscmdCreateLink.PerformClick()
        Else
            tscmdCopyLink.PerformClick()
        End If
    End Sub

    Private Sub tscmdCopyLink_Click(sender As Object, e As EventArgs) Handles tscmdCopyLink.Click
        Clipboard.SetText(llblLink.Text)
    End Sub

    Private Sub tscmdDoku_Click(sender As Object, e As EventArgs) Handles tscmdDoku.Click
        Process.Start(URL_iCal_Desc)
    End Sub
End Class
