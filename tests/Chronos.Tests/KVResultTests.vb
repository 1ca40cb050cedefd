Imports Xunit

''' <summary>KVItem.CheckForLZ gives the hours, the surcharges and the 6-hour flag of a shift as a KVResult.</summary>
Public Class KVResultTests

    ''' <summary>
    ''' One row with Id 1 on the schema of NewDT.KV.GetKVItems, with KVID set to that Id; columns
    ''' not set stay empty.
    ''' </summary>
    Private Shared Function AfternoonKV() As KVItem
        ' Afternoon surcharge 50 % from 18:00 to 20:00, 100 % from 20:00 to 06:00.
        Dim kv As New KVItem With {.dtData = NewDT.KV.GetKVItems()}
        Dim row = kv.dtData.NewRow()
        row("Id") = 1
        row("LZ_NM_Beginn") = #1/1/2000 6:00:00 PM#
        row("LZ_NM_Ende") = #1/1/2000 8:00:00 PM#
        row("LZ_NM") = 0.5
        row("LZ_20bis6_SoFT") = 1
        kv.dtData.Rows.Add(row)
        kv.KVID = 1
        Return kv
    End Function

    <Fact>
    Public Sub DayOverSixHours()
        ' Tuesday 09.01.2024, 12:00 to 20:30.
        Dim r As KVResult = AfternoonKV().CheckForLZ(#1/9/2024 12:00:00 PM#, #1/9/2024 8:30:00 PM#, False, False)
        ' 8.5 hours in all. 18:00–20:00 is 2 h × 0.5 = 1.0, 20:00–20:30 is 0.5 h × 1 = 0.5, and
        ' nothing falls at 75 %.
        Assert.Equal(8.5, r.SZ)
        Assert.Equal(1.0, r.LZ50)
        Assert.Equal(0.0, r.LZ75)
        Assert.Equal(0.5, r.LZ100)
        Assert.True(r.IsMoreThan6h)
    End Sub

    <Fact>
    Public Sub SixHoursAndStandbyAreNotOverSix()
        Dim kv = AfternoonKV()
        ' Exactly six hours, 08:00–14:00, is not more than six.
        Assert.False(kv.CheckForLZ(#1/9/2024 8:00:00 AM#, #1/9/2024 2:00:00 PM#, False, False).IsMoreThan6h)
        ' Eight hours with both flags True are still not over six, and they give LZ50 4.0, half of
        ' 8, though no hour lies in either window.
        Dim standby = kv.CheckForLZ(#1/9/2024 8:00:00 AM#, #1/9/2024 4:00:00 PM#, True, True)
        Assert.False(standby.IsMoreThan6h)
        Assert.Equal(4.0, standby.LZ50)
    End Sub
End Class
