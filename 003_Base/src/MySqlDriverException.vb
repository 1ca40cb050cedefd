' Signals an uninitialised MySQL driver; every constructor starts with the fixed offline message
' and puts any given message on a new line after it.
Imports System.Environment

Public Class MySqlDriverException
	Inherits Exception

	Public Sub New()
		MyBase.New("MySql-Treiber nicht initialisiert. Sie sind offline.")
	End Sub

	Public Sub New(message As String)
		MyBase.New("MySql-Treiber nicht initialisiert. Sie sind offline." & NewLine & message)
	End Sub

	Public Sub New(message As String, inner As Exception)
		MyBase.New("MySql-Treiber nicht initialisiert. Sie sind offline." & NewLine & message, inner)
	End Sub
End Class
