' Registers handlers for exceptions that escape the AppDomain or the WinForms UI thread and
' reports both through the shared message dialog with the same prefix. Initialize must run once at
' startup. Test triggers a division by zero to exercise the handlers.
Imports System.Windows.Forms.Application
Imports System.Threading.ThreadExceptionEventArgs
Imports System.Threading

Namespace UnhandledException
<HideModuleName>
Friend Module UnhandledExceptions
	Public Sub Initialize()
		With AppDomain.CurrentDomain
			AddHandler .UnhandledException, AddressOf ExHandler
		End With

		AddHandler Windows.Forms.Application.ThreadException, AddressOf ThreadExHandler
	End Sub

	Private Sub ExHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
		Dim ex As Exception = CType(e.ExceptionObject, Exception)
		Base.ShowMessage.ShowMessage.Exception(ex, "Unbehandelte Ausnahme: " & ex.Message, -1)
	End Sub

	Private Sub ThreadExHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
		Base.ShowMessage.ShowMessage.Exception(e.Exception, "Unbehandelte Ausnahme: " & e.Exception.Message, -1)
	End Sub

	Public Sub Test()
		Dim zero As Integer = 0
		Dim five As Integer = 5

		' Integer division by zero throws DivideByZeroException.
		five \= zero
	End Sub
End Module
End Namespace
