' Supplies column layouts for evaluation reports. Each function returns a new, empty DataTable,
' and the per-person layouts begin with mID, Nachname, Vorname and Funktion.
Namespace NewDT.Auswertungen
Module mdlNewDT_Auswertungen

    Function GetEffektiveAnwesenheit() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("mID", GetType(Integer))
            .Add("Nachname", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("Funktion", GetType(String))
            .Add("Sum", GetType(Double))
        End With

        Return dt
    End Function

    Function GetKrankliste() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("mID", GetType(Integer))
            .Add("Nachname", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("Funktion", GetType(String))
            ' Krank, Arzt and Pflegeurl are Doubles, so fractional amounts are kept.
            .Add("Krank", GetType(Double))
            .Add("Arzt", GetType(Double))
            .Add("Pflegeurl", GetType(Double))
        End With

        Return dt
    End Function

    Function GetKontenlisteV2() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("mID", GetType(Integer))
            .Add("Nachname", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("Funktion", GetType(String))
            ' URL Anspruch holds a Date, while the other URL columns hold Doubles. Names
            ' containing spaces or parentheses must be wrapped in brackets inside DataTable.Select
            ' filters or column expressions.
            .Add("URL Anspruch", GetType(Date))
            .Add("WS", GetType(Double))
            .Add("URL", GetType(Double))
            .Add("URL (geplant)", GetType(Double))
            .Add("URL (Rest)", GetType(Double))
            .Add("URL (aliq)", GetType(Double))
            .Add("ZA Saldo (h)", GetType(Double))
            ' The String.Empty default gives new rows an empty string instead of DBNull when
            ' Unterschriften is not set.
            .Add("Unterschriften", GetType(String)).DefaultValue = String.Empty
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Totals layout of four Doubles whose names differ from the matching per-person columns, for
    ''' example URL_Planned against URL (geplant).
    ''' </summary>
    Function GetKontenlisteV2_Sums() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("URL", GetType(Double))
            .Add("URL_Planned", GetType(Double))
            .Add("URL_Aliq", GetType(Double))
            .Add("Saldo (h)", GetType(Double))
        End With

        Return dt
    End Function

    Function GetDelayList() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("Nachname", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("Datum", GetType(Date))
            ' Beginn and the Diff column are TimeSpan values, a time of day or a duration, not
            ' full Dates.
            .Add("Beginn", GetType(TimeSpan))
            .Add("Bestätigt am", GetType(Date))
            .Add("Diff (hh:mm:ss)", GetType(TimeSpan))
        End With

        Return dt
    End Function

End Module
End Namespace
