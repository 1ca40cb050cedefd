''' <summary>
''' Declares the GDI BitBlt function, which copies a pixel rectangle from one device context to
''' another, and the SRCCOPY raster-operation code to pass as dwRop.
''' </summary>
Class Win32
    Public Declare Auto Function BitBlt Lib "gdi32.dll" (
      ByVal hdcDest As IntPtr,
      ByVal nXDest As Integer,
      ByVal nYDest As Integer,
      ByVal nWidth As Integer,
      ByVal nHeight As Integer,
      ByVal hdcSrc As IntPtr,
      ByVal nXSrc As Integer,
      ByVal nYSrc As Integer,
      ByVal dwRop As Integer) As Boolean
    Public Const SRCCOPY As Integer = 13369376
End Class
