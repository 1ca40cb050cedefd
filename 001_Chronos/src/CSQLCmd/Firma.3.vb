Namespace CSQLCmd
Partial Friend Class Firma

End Class
End Namespace
