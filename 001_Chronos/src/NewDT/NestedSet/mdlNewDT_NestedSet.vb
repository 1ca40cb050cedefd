' Returns an empty table for nested-set nodes, each with integer LFT and RGT bounds, a Name and an
' integer Level.
Namespace NewDT.NestedSet
Module mdlNewDT_NestedSet

    Function GetNestedSet() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("LFT", GetType(Integer))
            .Add("RGT", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("Level", GetType(Integer))
        End With

        Return dt
    End Function


End Module
End Namespace
