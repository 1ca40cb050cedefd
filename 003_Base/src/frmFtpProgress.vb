''' <summary>
''' Progress of an FTP download; FTP sets file name and size, then the bytes received so far.
''' </summary>
Public Class frmFtpProgress
    Inherits Form

    Private ReadOnly lblFile As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly barProgress As New ProgressBar With {.Dock = DockStyle.Top, .Height = 18}
    Private ReadOnly lblProgress As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleRight}
    Private prv_FileSize As Integer
    Private prv_DownloadedLength As Integer

    Public Sub New()
        Text = "Download"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 82)
        Padding = New Padding(8)
        ' Docked top in reverse order: the last added stands on top.
        Controls.Add(lblProgress)
        Controls.Add(barProgress)
        Controls.Add(lblFile)
    End Sub

    Public Property _Filename As String
        Get
            Return lblFile.Text
        End Get
        Set(value As String)
            lblFile.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Total bytes.
    ''' </summary>
    Public Property _FileSize As Integer
        Get
            Return prv_FileSize
        End Get
        Set(value As Integer)
            prv_FileSize = value
            ShowProgress()
        End Set
    End Property

    ''' <summary>
    ''' Bytes received so far.
    ''' </summary>
    Public Property _DownloadedLength As Integer
        Get
            Return prv_DownloadedLength
        End Get
        Set(value As Integer)
            prv_DownloadedLength = value
            ShowProgress()
        End Set
    End Property

    Private Sub ShowProgress()
        barProgress.Maximum = Math.Max(1, prv_FileSize)
        barProgress.Value = Math.Min(barProgress.Maximum, Math.Max(0, prv_DownloadedLength))
        lblProgress.Text = String.Format("{0:N0} von {1:N0} KB", prv_DownloadedLength \ 1024, prv_FileSize \ 1024)
        If Visible Then Refresh()
    End Sub
End Class
