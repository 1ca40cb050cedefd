' Builds empty tables for school vacation records with ID, FirmaID, a Beginn/Ende range, a comment
' and DateChange.
Namespace NewDT.Ferien
Module mdlNewDT_Ferien

    Function GetSchoolvacation() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("FirmaID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("Kommentar", GetType(String))
            .Add("DateChange", GetType(Date))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Has the same columns, order and types as GetSchoolvacation, but the two are built
    ''' separately, so a change to one layout does not reach the other.
    ''' </summary>
    Function GetSchoolvacations() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("FirmaID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("Kommentar", GetType(String))
            .Add("DateChange", GetType(Date))
        End With

        Return dt
    End Function

End Module
End Namespace
