''' <summary>
''' Event data that pairs a day number with a DataTable, both held in public fields.
''' </summary>
Public Class DayCopyEventArgs
    Inherits EventArgs
    Public DayNr As Integer
    Public Data As Data.DataTable

    Public Sub New(ByVal Day As Integer, ByVal DT As Data.DataTable)
        Me.DayNr = Day
        Me.Data = DT
    End Sub
End Class
