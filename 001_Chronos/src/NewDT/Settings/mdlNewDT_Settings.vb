' Returns an empty table of string Key and Value pairs, so values of any kind are stored as text.
Namespace NewDT.Settings
Module mdlNewDT_Settings

    Public Function GetSettings() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("Key", GetType(String))
            .Add("Value", GetType(String))
        End With

        Return dt
    End Function


End Module
End Namespace
