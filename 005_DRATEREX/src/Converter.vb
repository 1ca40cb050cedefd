Imports System.IO

''' <summary>
''' Resources kept in the code as Base64 text. Friend, so DRATEREX's own calls to Converter reach it
''' before System.Converter while callers outside keep System.Converter.
''' </summary>
Friend NotInheritable Class Converter
    Private Sub New()
    End Sub

    ''' <summary>Decodes a Base64 PNG/BMP/JPEG into an Image.</summary>
    Public Shared Function ImageFromBase64(base64 As String) As Image
        Dim bytes = Convert.FromBase64String(base64)
        ' The stream stays open: GDI+ reads from it for the lifetime of the image.
        Return Image.FromStream(New MemoryStream(bytes))
    End Function
End Class
