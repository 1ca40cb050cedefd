' Builds empty tables for night duty: the configuration row, a list of manual dates, and assigned
' duties per company, employee and date, with or without names.
Namespace NewDT.Nachtdienst
Module mdlNewDT_Nachtdienst


    ''' <summary>
    ''' Every column apart from Beginn and DateUpdate is an Integer, including the group numbers
    ''' MyGrp and MaxGrp and the WD and WECombine fields.
    ''' </summary>
    Function GetNachtdienst() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("FirmaID", GetType(Integer))
            .Add("NachtdienstType", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("MyGrp", GetType(Integer))
            .Add("MaxGrp", GetType(Integer))
            .Add("AmountDays", GetType(Integer))
            .Add("DiffDays", GetType(Integer))
            .Add("WDTag", GetType(Integer))
            .Add("WDTagSo", GetType(Integer))
            .Add("WECombine", GetType(Integer))
            .Add("DateUpdate", GetType(Date))
        End With

        Return dt
    End Function

    Function GetNDManuell() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("Datum", GetType(Date))
        End With

        Return dt
    End Function

    Function GetNachtdienst_Dienste() As DataTable
        Dim dt As New DataTable

        With dt.Columns
            .Add("FirmaID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
            .Add("Datum", GetType(Date))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Adds Nachname, Vorname and Planung between MitarbeiterID and Datum, so Datum is at index 5
    ''' here but index 2 in GetNachtdienst_Dienste. Code that handles both tables should read it by
    ''' name.
    ''' </summary>
    Function GetNachtdienst_Dienste_WithNames() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("FirmaID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
            .Add("Nachname", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("Planung", GetType(String))
            .Add("Datum", GetType(Date))
        End With

        Return dt
    End Function


End Module
End Namespace
