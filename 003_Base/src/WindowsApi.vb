' Wraps two user32 calls. One reads the active window; the other makes a window's title bar and/or
' taskbar button flash by filling a FLASHWINFO structure and passing it to FlashWindowEx.
Imports System.Runtime.InteropServices

Public Class WindowsApi
    Declare Function GetActiveWindow Lib "user32" Alias "GetActiveWindow" () As IntPtr

    Private Declare Function FlashWindowEx Lib "User32" (ByRef fwInfo As FLASHWINFO) As Boolean

    ''' <summary>
    ''' Field order and types follow the native FLASHWINFO layout, because the structure is passed
    ''' by reference to user32.
    ''' </summary>
    Structure FLASHWINFO
        Public cbSize As UInt32
        Public hwnd As IntPtr
        Public dwFlags As FlashWindowFlags
        Public uCount As UInt32
        Public dwTimeout As UInt32
    End Structure
    Public Enum FlashWindowFlags As UInteger
        FLASHW_STOP = 0
        FLASHW_CAPTION = 1
        FLASHW_TRAY = 2
        FLASHW_ALL = 3
        FLASHW_TIMER = 4
        FLASHW_TIMERNOFG = 12
    End Enum

    Public Shared Function IsActiveWindow(ByVal hwnd As Integer) As Boolean
        Return hwnd = GetActiveWindow()
    End Function
    ''' <summary>
    ''' Flashes both the title bar and the taskbar button until the window comes to the foreground:
    ''' the flags are 1 Or 2 Or 12, which gives 15.
    ''' </summary>
    Public Shared Function FlashWindow(ByRef handle As IntPtr) As Boolean
        Return FlashWindow(handle, True, True, 0)
    End Function
    Public Shared Function FlashWindow(ByRef handle As IntPtr, FlashTitleBar As Boolean, FlashTray As Boolean) As Boolean
        Return FlashWindow(handle, FlashTitleBar, FlashTray, 0)
    End Function
    Public Shared Function FlashWindow(ByRef handle As IntPtr, FlashTitleBar As Boolean, FlashTray As Boolean, FlashCount As Integer) As Boolean
        ' A zero handle returns False without calling the API.
        If (handle = Nothing) Then Return False
        Try
            Dim _fwinfo As New FLASHWINFO
            _fwinfo.hwnd = handle
            If FlashTitleBar Then _fwinfo.dwFlags = _fwinfo.dwFlags Or FlashWindowFlags.FLASHW_CAPTION
            If FlashTray Then _fwinfo.dwFlags = _fwinfo.dwFlags Or FlashWindowFlags.FLASHW_TRAY
            _fwinfo.uCount = FlashCount
            ' With no count, FLASHW_TIMERNOFG keeps the window flashing until it is brought to the
            ' foreground. For example, FlashCount 3 with only FlashTitleBar set gives flags 1 and
            ' three flashes.
            If FlashCount = 0 Then _fwinfo.dwFlags = _fwinfo.dwFlags Or FlashWindowFlags.FLASHW_TIMERNOFG
            _fwinfo.dwTimeout = 0
            ' cbSize must carry the marshalled size of the structure for the API to accept it.
            _fwinfo.cbSize = Marshal.SizeOf(_fwinfo)
            Return FlashWindowEx(_fwinfo)

        Catch
            Return False
        End Try
    End Function
End Class
