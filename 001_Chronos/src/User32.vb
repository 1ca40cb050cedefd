' Exposes two user32.dll functions through P/Invoke, one for sending window messages and one for
' creating windows. The private constructor keeps the class from being instantiated, so callers
' use the shared declarations directly.
Imports System.Runtime.InteropServices

Friend NotInheritable Class User32
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Returns the new window handle, or IntPtr.Zero when creation fails.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CreateWindowEx")>
    Public Shared Function CreateWindowEx(ByVal dwExStyle As UInteger, ByVal lpClassName As String, ByVal lpWindowName As String, ByVal dwStyle As UInteger, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As IntPtr, ByVal hMenu As IntPtr, ByVal hInstance As IntPtr, LPVOIDlpParam As IntPtr) As IntPtr
    End Function

    Private Sub New()
    End Sub
End Class
