Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module ListExtensions
        <Extension>
        Public Function ToDelimitedString(Of T)(items As IEnumerable(Of T), separator As String) As String
            ' Nothing gives "" instead of the exception String.Join throws for a null sequence;
            ' each item is written with its ToString.
            If items Is Nothing Then Return ""
            Return String.Join(separator, items)
        End Function
        <Extension>
        Public Function ToBase64(bytes As Byte()) As String
            Return Convert.ToBase64String(bytes)
        End Function
        ''' <summary>The picture stored in the bytes (any format GDI+ reads), Nothing for no bytes.</summary>
        <Extension>
        Public Function FromBinary(bytes As Byte()) As Image
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Using ms As New MemoryStream(bytes)
                ' The image is copied into a new Bitmap because an image read from a stream needs
                ' that stream to stay open, and ms is disposed when the Using ends.
                Return New Bitmap(Image.FromStream(ms))
            End Using
        End Function
        ''' <summary>The picture as PNG bytes, Nothing for no picture.</summary>
        <Extension>
        Public Function ToBinary(img As Image) As Byte()
            If img Is Nothing Then Return Nothing
            Using ms As New MemoryStream
                ' Always PNG, whatever format the image came from, so FromBinary can read it back.
                img.Save(ms, Imaging.ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Function
    End Module
End Namespace
