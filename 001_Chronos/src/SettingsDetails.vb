''' <summary>
''' Holds one setting's string value and a dirty flag; the two shorter constructors leave IsDirty
''' False.
''' </summary>
Public Class SettingsDetails

    Friend Value As String
    Friend IsDirty As Boolean

    Friend Sub New()
        Me.New(String.Empty)
    End Sub
    Friend Sub New(v As String)
        Me.Value = v
    End Sub
    Friend Sub New(v As String, dirty As Boolean)
        Me.Value = v
        Me.IsDirty = dirty
    End Sub

End Class
