''' <summary>
''' Event data pairing a week number with a DataTable, both set by the constructor.
''' </summary>
Public Class WeekCopyEventArgs
    Inherits EventArgs

    Public WeekNr As Integer
    Public Data As DataTable

    Public Sub New(ByVal Week As Integer, ByVal DT As DataTable)
        WeekNr = Week
        Data = DT
    End Sub
End Class
