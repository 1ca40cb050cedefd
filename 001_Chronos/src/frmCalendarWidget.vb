''' <summary>
''' Runs the calendar form on a new STA thread with its own message loop. After half a second, the
''' window titled Kalender is activated if that thread is still running. Start errors are shown as a
''' message, and Escape closes the form.
''' </summary>
Public Class frmCalendarWidget
    Public Shared Sub StartNewInstance()
        Try
            Dim T As New System.Threading.Thread(AddressOf Run)
            T.SetApartmentState(Threading.ApartmentState.STA)
            T.Start()
            System.Threading.Thread.Sleep(500)
            If T.ThreadState = System.Threading.ThreadState.Running Then AppActivate("Kalender")
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Kalenderwidget konnte nicht gestartet werden.")
        End Try
    End Sub
    Private Shared Sub Run()
        Dim w As New frmCalendarWidget
        Application.Run(w)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.Close()
            Return True
        Else
            Return False
        End If
    End Function

End Class
