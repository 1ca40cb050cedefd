''' <summary>
''' Builds random identifiers from new GUIDs; the token form drops the hyphens, leaving 32
''' hexadecimal characters.
''' </summary>
Public Class Token
    Public Shared Function GenerateMd5Token() As String
        Return GenerateGuid.Replace("-", "")
    End Function

    Public Shared Function GenerateGuid() As String
        Return Guid.NewGuid.ToString
    End Function

End Class
