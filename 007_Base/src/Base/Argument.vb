' Holds one name/value pair built by Helper.ParseArguments, such as a switch letter with its value
' or a positional "Value0" entry; both strings are fixed at construction.
Namespace Base
    Public Class Argument
        Private prv_name As String = String.Empty
        Private prv_value As String = String.Empty

        Public Sub New(ByVal name As String, ByVal value As String)
            Me.prv_name = name
            Me.prv_value = value
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return Me.prv_name
            End Get
        End Property

        Public ReadOnly Property Value() As String
            Get
                Return Me.prv_value
            End Get
        End Property
    End Class
End Namespace
