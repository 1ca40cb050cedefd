''' <summary>
''' Pairs a display name with an integer value. Both can be set through the constructor or the
''' properties, and ToString renders them together for inspection.
''' </summary>
Public Class CCBoxItem
    Private val As Integer
    Public Property Value() As Integer
        Get
            Return val
        End Get
        Set(value As Integer)
            val = value
        End Set
    End Property

    Private m_name As String
    Public Property Name() As String
        Get
            Return m_name
        End Get
        Set(value As String)
            m_name = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(name As String, val As Integer)
        m_name = name
        Me.val = val
    End Sub

    Public Overrides Function ToString() As String
        ' For the name "A" and the value 3 this yields name: 'A', value: 3, not the bare name.
        Return String.Format("name: '{0}', value: {1}", m_name, val)
    End Function
End Class
