''' <summary>
''' Small busy window with a text and a running bar, shown by DBActions while a statement or a
''' reconnect takes long, and by AnimationControls.Create.
''' </summary>
Public Class frmWaiting
    Inherits Form

    Friend ReadOnly lblDescription As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly barRunning As New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 14, .Style = ProgressBarStyle.Marquee}

    Public Sub New(Description As String)
        FormBorderStyle = FormBorderStyle.FixedSingle
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 70)
        Padding = New Padding(8)
        lblDescription.Text = Description
        Controls.Add(lblDescription)
        Controls.Add(barRunning)
    End Sub
End Class
