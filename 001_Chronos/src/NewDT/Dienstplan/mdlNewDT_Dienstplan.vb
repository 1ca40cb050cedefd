' Provides empty table layouts for the duty plan and for dated planner notes, with each call
' building a new DataTable.
Namespace NewDT.Dienstplan
Module mdlNewDT_Dienstplan

    Function GetDienstplanV2() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("Tagesdatum", GetType(Date))
            .Add("MitarbeiterID", GetType(Integer))
            ' Sollzeiten and every ID column except MitarbeiterID and IsAbwesend_GrundID are
            ' Strings, so their values arrive as text and must be parsed before any numeric use.
            .Add("Sollzeiten", GetType(String))
            .Add("TaetigkeitenID", GetType(String))
            .Add("IsAbwesend_GrundID", GetType(Integer))
            .Add("IsAbwesend_Grund", GetType(String))
            .Add("IsTurAbw", GetType(Integer))
            .Add("TurAbw_Zeiten", GetType(String))
            .Add("TurAbw_TaetigkeitID", GetType(String))
            .Add("TurAbw_GrundID", GetType(String))
            .Add("DevRep_Zeiten", GetType(String))
            .Add("DevRep_TaetigkeitID", GetType(String))
            .Add("DevRep_GrundID", GetType(String))
        End With

        Return dt
    End Function

    Function GetPlannerNotes() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("Datum", GetType(Date))
            .Add("Text", GetType(String))
        End With

        Return dt
    End Function

End Module
End Namespace
