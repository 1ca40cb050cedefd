''' <summary>
''' The dialog behind ShowMessage.Information, Question and Exception. ShowMessage fills picture,
''' texts and buttons, then calls SizeForm.
''' </summary>
Public Class frmMsgForm
    Private Const MaxTextWidth As Integer = 520

    ''' <summary>
    ''' Played when the dialog appears.
    ''' </summary>
    Public Property Sound As System.Media.SystemSound

    ''' <summary>
    ''' Seconds after which the dialog closes by itself with cmd1's result; 0 keeps it open.
    ''' </summary>
    Public Property MessageTimeout As Integer

    ''' <summary>
    ''' The exception an exception dialog reports.
    ''' </summary>
    Public Property Exception As Exception

    Public Property PrintButtonVisible As Boolean
        Get
            Return cmdPrint.Visible
        End Get
        Set(value As Boolean)
            cmdPrint.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Fits the dialog to its texts and visible buttons.
    ''' </summary>
    Public Sub SizeForm()
        Dim fmt = TextFormatFlags.WordBreak
        lblText.Size = TextRenderer.MeasureText(lblText.Text, lblText.Font, New Size(MaxTextWidth, Integer.MaxValue), fmt) + New Size(4, 4)
        lblQuestion.Visible = lblQuestion.Text.Length > 0
        lblQuestion.Location = New Point(lblText.Left, lblText.Bottom + 10)
        lblQuestion.Size = If(lblQuestion.Visible, TextRenderer.MeasureText(lblQuestion.Text, lblQuestion.Font, New Size(MaxTextWidth, Integer.MaxValue), fmt) + New Size(4, 4), Size.Empty)

        Dim contentBottom = Math.Max(picImage.Bottom, If(lblQuestion.Visible, lblQuestion.Bottom, lblText.Bottom)) + 16
        Dim width = Math.Max(280, Math.Max(Math.Max(lblText.Right, lblQuestion.Right) + 16, flpButtons.GetPreferredSize(Size.Empty).Width + 24))
        flpButtons.SetBounds(12, contentBottom, width - 24, 32)
        rtxtStacktrace.SetBounds(12, flpButtons.Bottom + 6, width - 24, rtxtStacktrace.Height)
        ClientSize = New Size(width, If(ckErrDetails.Checked, rtxtStacktrace.Bottom, flpButtons.Bottom) + 10)
    End Sub

    Private Sub ckErrDetails_CheckedChanged(sender As Object, e As EventArgs) Handles ckErrDetails.CheckedChanged
        rtxtStacktrace.Visible = ckErrDetails.Checked
        SizeForm()
    End Sub

    Private Sub frmMsgForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Sound IsNot Nothing Then Sound.Play()
        If MessageTimeout > 0 Then
            tmrTimeout.Interval = MessageTimeout * 1000
            tmrTimeout.Start()
        End If
    End Sub

    Private Sub tmrTimeout_Tick(sender As Object, e As EventArgs) Handles tmrTimeout.Tick
        tmrTimeout.Stop()
        DialogResult = cmd1.DialogResult
    End Sub

    ''' <summary>
    ''' Prints title, message and stack trace on one page.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Using doc As New Printing.PrintDocument With {.DocumentName = Text}, dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
            AddHandler doc.PrintPage, Sub(s As Object, pe As Printing.PrintPageEventArgs)
                                          pe.Graphics.DrawString(Text & Environment.NewLine & Environment.NewLine & lblText.Text &
                                                                 Environment.NewLine & Environment.NewLine & rtxtStacktrace.Text,
                                                                 Font, Brushes.Black, pe.MarginBounds)
                                      End Sub
            If dlg.ShowDialog(Me) = DialogResult.OK Then doc.Print()
        End Using
    End Sub
End Class
