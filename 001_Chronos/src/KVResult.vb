''' <summary>
''' Ergebnis von KVItem.CheckForLZ für eine Arbeitszeit: Stunden (SZ), Lagezuschläge in Stunden je
''' Satz (50 %, 75 %, 100 %) und ob die Zeit mehr als 6 Stunden ohne Bereitschaft beträgt.
''' </summary>
Public Class KVResult
    Public Property LZ50 As Double
    Public Property LZ75 As Double
    Public Property LZ100 As Double
    Public Property SZ As Double
    Public Property IsMoreThan6h As Boolean

    Public Sub New(LZ50 As Double, LZ75 As Double, LZ100 As Double, SZ As Double)
        Me.LZ50 = LZ50
        Me.LZ75 = LZ75
        Me.LZ100 = LZ100
        Me.SZ = SZ
    End Sub
End Class
