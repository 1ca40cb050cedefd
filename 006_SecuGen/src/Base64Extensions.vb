Imports System.IO
Imports System.Runtime.CompilerServices

''' <summary>
''' Base64 fields of the stored fingerprint strings.
''' </summary>
Friend Module Base64Extensions
	<Extension>
	Public Function ToByteArray(base64 As String) As Byte()
		Return Convert.FromBase64String(base64)
	End Function

	<Extension>
	Public Function Base64ToImage(base64 As String) As Image
		' The stream stays open: GDI+ reads from it for the lifetime of the image.
		Return Image.FromStream(New MemoryStream(Convert.FromBase64String(base64)))
	End Function

	<Extension>
	Public Function ToBase64Png(img As Image) As String
		Using ms As New MemoryStream()
			img.Save(ms, Imaging.ImageFormat.Png)
			Return Convert.ToBase64String(ms.ToArray())
		End Using
	End Function
End Module
