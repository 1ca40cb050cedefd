Imports System.Windows.Forms


Public Class ProgressBarX
    Inherits ProgressBar

    'Increments Value by Step, if it reaches the maximum increase the maximum by Step
    Public Overloads Sub PerformStep()

        If Value + ([Step] * 2) <= Maximum Then
            Value = Value + ([Step] * 2)
            Value = Value - ([Step])
        ElseIf Value + [Step] < Maximum Then
            Value = Value + [Step]
        ElseIf Value + [Step] = Maximum Then
            Maximum = Maximum + [Step]
            Value = Value + ([Step] * 2)
            Value = Value - ([Step])
        Else
            Value = Maximum
        End If
    End Sub
End Class
