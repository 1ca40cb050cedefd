''' <summary>
''' Lets the user step through days between MinimumDate and MaximumDate with six buttons and shows
''' the chosen day in a label. Every move goes through the CurrentDate setter, which strips the
''' time, updates the label and enables or disables the buttons. The step handlers cap each move at
''' the distance left to the bound, so one day or one week never carries the date past either limit.
''' </summary>
Public Class DateWalker

    Private tt As New ToolTip()

    ''' <summary>
    ''' The initializer writes the field directly, bypassing the setter, so the label and button
    ''' states come from this value only once CurrentDate is assigned.
    ''' </summary>
    Private prv_CurrentDate As Date = Now.Date
    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property CurrentDate() As Date
        Get
            Return prv_CurrentDate
        End Get
        Set(value As Date)
            prv_CurrentDate = value.Date
            lblDate.Text = prv_CurrentDate.Date.ToShortDateString
            ' Only exact equality with a bound disables buttons. Changing MinimumDate or
            ' MaximumDate does not refresh them; reassign CurrentDate to do that.
            Dim EQ As Boolean = prv_CurrentDate = Me.MinimumDate
            cmdGoFirst.Enabled = Not (EQ)
            cmdGojumpPrevious.Enabled = Not (EQ)
            cmdGoPrevious.Enabled = Not (EQ)
            EQ = prv_CurrentDate = Me.MaximumDate
            cmdGoLast.Enabled = Not (EQ)
            cmdGoJumpNext.Enabled = Not (EQ)
            cmdGoNext.Enabled = Not (EQ)
        End Set
    End Property

    Private prv_MinimumDate As Date = #1/1/1900#
    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property MinimumDate() As Date
        Get
            Return prv_MinimumDate
        End Get
        Set(value As Date)
            prv_MinimumDate = value.Date
        End Set
    End Property

    Private prv_MaximumDate As Date = DateTime.MaxValue.Date
    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property MaximumDate() As Date
        Get
            Return prv_MaximumDate
        End Get
        Set(value As Date)
            prv_MaximumDate = value.Date
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property DateFont() As Font
        Get
            Return lblDate.Font
        End Get
        Set(value As Font)
            lblDate.Font = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        tt.SetToolTip(Me.cmdGoFirst, "Zum ersten Tag springen")
        tt.SetToolTip(Me.cmdGojumpPrevious, "Woche zurückblättern")
        tt.SetToolTip(Me.cmdGoPrevious, "Tag zurückblättern")
        tt.SetToolTip(Me.cmdGoNext, "Tag vorblättern")
        tt.SetToolTip(Me.cmdGoJumpNext, "Woche vorblättern")
        tt.SetToolTip(Me.cmdGoLast, "Zum letzten Tag springen")
    End Sub

    Private Sub cmdGoFirst_Click(sender As Object, e As EventArgs) Handles cmdGoFirst.Click
        CurrentDate = MinimumDate
    End Sub

    Private Sub cmdGojumpPrevious_Click(sender As Object, e As EventArgs) Handles cmdGojumpPrevious.Click
        ' Example: minimum 1/1, current 1/4 gives DateDiff 3, Math.Min(3, 7) = 3, so the date
        ' lands on 1/1 instead of going past it. At the minimum the difference is 0 and nothing
        ' moves.
        Dim value As Long = Math.Min(DateDiff(DateInterval.Day, MinimumDate, CurrentDate), 7)
        CurrentDate = prv_CurrentDate.AddDays(-value)
    End Sub

    Private Sub cmdGoPrevious_Click(sender As Object, e As EventArgs) Handles cmdGoPrevious.Click
        ' If the current date lies below the minimum, DateDiff is negative, say -3, and
        ' subtracting it moves the date forward 3 days onto the minimum.
        Dim value As Long = Math.Min(DateDiff(DateInterval.Day, MinimumDate, CurrentDate), 1)
        CurrentDate = prv_CurrentDate.AddDays(-value)
    End Sub

    Private Sub cmdGoNext_Click(sender As Object, e As EventArgs) Handles cmdGoNext.Click
        Dim value As Long = Math.Min(DateDiff(DateInterval.Day, CurrentDate, MaximumDate), 1)
        CurrentDate = prv_CurrentDate.AddDays(value)
    End Sub

    Private Sub cmdGoJumpNext_Click(sender As Object, e As EventArgs) Handles cmdGoJumpNext.Click
        ' With the default maximum of DateTime.MaxValue the difference is huge, so the step is
        ' always 7.
        Dim value As Long = Math.Min(DateDiff(DateInterval.Day, CurrentDate, MaximumDate), 7)
        CurrentDate = prv_CurrentDate.AddDays(value)
    End Sub

    Private Sub cmdGoLast_Click(sender As Object, e As EventArgs) Handles cmdGoLast.Click
        CurrentDate = MaximumDate
    End Sub

End Class
