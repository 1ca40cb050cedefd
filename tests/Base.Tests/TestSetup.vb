Imports Xunit

' The tests share Base's module state (driver, connection settings) and WinForms dialogs: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSetup
    ''' <summary>
    ''' Points Base at the local test database (chronos_test, user chronos) on the ADO.NET driver.
    ''' </summary>
    Sub UseTestDatabase()
        Database.ConnStr.ConnStr.Host = "127.0.0.1"
        Database.ConnStr.ConnStr.Port = 3306
        Database.ConnStr.ConnStr.DB = "chronos_test"
        Database.ConnStr.ConnStr.User = "chronos"
        Database.ConnStr.ConnStr.Pwd = "chronos"
        Database.Database.DriverType = DriverTypes.AdoNET
        Database.Database.Connection = Database.Database.CreateNewConnection()
    End Sub

    ''' <summary>
    ''' Runs show (which blocks in ShowDialog) and answers the first dialog of type T it opens.
    ''' </summary>
    Function Answer(Of T As Form, R)(show As Func(Of R), answerDialog As Action(Of T)) As R
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If frm Is Nothing Then Return
                                 tmr.Stop()
                                 answerDialog(frm)
                             End Sub
        tmr.Start()
        Try
            Return show()
        Finally
            tmr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The visible button with this text, as the user sees it.
    ''' </summary>
    Function ButtonWithText(parent As Control, text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Visible AndAlso c.Text = text Then Return DirectCast(c, Button)
            Dim inner = ButtonWithText(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module
