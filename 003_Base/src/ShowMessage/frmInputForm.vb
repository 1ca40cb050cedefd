''' <summary>
''' The dialog behind ShowMessage.Inputbox: a text, one input line, OK (cmd2) and Abbrechen (cmd1).
''' </summary>
Public Class frmInputForm
    Public Property MaxLength As Integer
        Get
            Return txtInput.MaxLength
        End Get
        Set(value As Integer)
            txtInput.MaxLength = value
        End Set
    End Property

    ''' <summary>
    ''' The text entered.
    ''' </summary>
    Public ReadOnly Property Result As String
        Get
            Return txtInput.Text
        End Get
    End Property

    ''' <summary>
    ''' Fits the dialog to its text; the input line and the buttons follow below it.
    ''' </summary>
    Public Sub SizeForm()
        lblText.Size = TextRenderer.MeasureText(lblText.Text, lblText.Font, New Size(400, Integer.MaxValue), TextFormatFlags.WordBreak) + New Size(4, 4)
        Dim width = Math.Max(340, lblText.Right + 16)
        txtInput.SetBounds(lblText.Left, Math.Max(picImage.Bottom, lblText.Bottom) + 10, width - lblText.Left - 12, txtInput.Height)
        cmd1.Location = New Point(width - 12 - cmd1.Width, txtInput.Bottom + 14)
        cmd2.Location = New Point(cmd1.Left - 6 - cmd2.Width, cmd1.Top)
        ClientSize = New Size(width, cmd1.Bottom + 12)
    End Sub
End Class
