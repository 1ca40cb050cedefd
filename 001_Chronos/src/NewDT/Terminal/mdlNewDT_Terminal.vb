' Defines empty DataTable schemas for terminal time data and for importing clock records: actual
' times between dates, a combobox list, a per-day target and deviation layout, and import,
' archive, anomaly and unallocated-stamp tables. Each function only adds columns and returns a new
' table without rows or defaults, so unset cells are DBNull. The import-side tables carry times in
' different forms: TimeSpan in GetImport, strings in GetAnomalies, and one DateTime Zeitstempel in
' GetImportArchive and GetUnallocated.
Namespace NewDT.Terminal

Module mdlNewDT_Terminal


#Region "Terminal"

#Region "Grundmuster"
    ''' <summary>
    ''' Each row belongs to a MitarbeiterID. ISTZeit and the LZ50, LZ75 and LZ100 values are Double,
    ''' and Kommt/Geht and Beginn/Ende are separate DateTime pairs. MABestaetigt and ChefBestaetigt
    ''' are DateTime columns rather than Int32 flags.
    ''' </summary>
    Public Function GetISTZeitenBetweenDates() As DataTable
        Dim dtList As New DataTable
        With dtList.Columns
            '' ---- REAL ROW
            .Add("ID", GetType(System.Int32))
            .Add("MitarbeiterID", GetType(System.Int32))

            .Add("LZ50", GetType(System.Double))
            .Add("LZ75", GetType(System.Double))
            .Add("LZ100", GetType(System.Double))

            .Add("ISTZeit", GetType(System.Double))
            .Add("Kommt", GetType(System.DateTime))
            .Add("Geht", GetType(System.DateTime))
            .Add("Beginn", GetType(System.DateTime))
            .Add("Ende", GetType(System.DateTime))
            .Add("TaetigkeitID", GetType(System.Int32))
            .Add("MABestaetigt", GetType(System.DateTime))
            .Add("ChefBestaetigt", GetType(System.DateTime))
            .Add("GrundID", GetType(System.Int32))
            .Add("Status", GetType(System.Int32))
        End With

        Return dtList
    End Function
#End Region


#Region "Kombobox"

    ''' <summary>
    ''' Builds its own table with the ID/Name layout and adds ISTIstZeit and Visible as Int32
    ''' columns.
    ''' </summary>
    Public Function GetCBList_ISTZeit() As DataTable

        Dim dt As New DataTable
        With dt.Columns
            .Add("ID", Type.GetType("System.Int32"))
            .Add("Name", Type.GetType("System.String"))
            .Add("ISTIstZeit", Type.GetType("System.Int32"))
            .Add("Visible", Type.GetType("System.Int32"))
        End With
        Return dt
    End Function

#End Region

    ''' <summary>
    ''' The per-day layout has three groups: planned values (SollZeiten to SollSum_Tag, positions 2
    ''' to 8), turnus deviations (TurAbw_, starting at position 9 as noted), and DevRep_ entries,
    ''' followed by Nachtdienst. Within the first two groups, only the day sums SollSum_Tag and
    ''' TurAbw_SollSumTag are Double. The time lists, ids and LZ values are strings, and any
    ''' arithmetic on them requires parsing.
    ''' </summary>
    Public Function Get_Soll_SollAbw_OnDay() As DataTable

        Dim dt As New DataTable
        With dt.Columns
            .Add("Tagesdatum", GetType(System.DateTime))
            .Add("KVitem", GetType(System.Int32))

            .Add("SollZeiten", GetType(System.String))
            .Add("SollTaetigkeitID", GetType(System.String))
            .Add("SollSum", GetType(System.String))
            .Add("LZ50", GetType(System.String))
            .Add("LZ75", GetType(System.String))
            .Add("LZ100", GetType(System.String))
            .Add("SollSum_Tag", GetType(System.Double))

            .Add("TurAbw_Zeiten", GetType(System.String)) '9

            .Add("TurAbw_TaetigkeitID", GetType(System.String))
            .Add("TurAbw_GrundID", GetType(System.String))

            .Add("TurAbw_SollSum", GetType(System.String))
            .Add("TurAbw_LZ50", GetType(System.String))
            .Add("TurAbw_LZ75", GetType(System.String))
            .Add("TurAbw_LZ100", GetType(System.String))
            .Add("TurAbw_SollSumTag", GetType(System.Double))

            .Add("DevRep_Zeiten", GetType(System.String))
            .Add("DevRep_TaetigkeitID", GetType(System.String))
            .Add("DevRep_GrundID", GetType(System.String))

            .Add("Nachtdienst", GetType(System.Int32))

        End With


        Return dt

    End Function

#End Region '' EndOf Terminal

#Region "Import"
    Public Function GetImportArchive() As DataTable
        Dim dtArchive As New DataTable

        With dtArchive.Columns
            .Add("ID", GetType(System.Int32))
            .Add("MAID", GetType(System.Int32))
            .Add("Zeitstempel", GetType(System.DateTime))
        End With

        Return dtArchive
    End Function
    ''' <summary>
    ''' Import rows carry KoId and GeId, a UserId with its name parts, and the
    ''' CompanyStdTaetigkeitId. Kommt, Beginn, Geht and Ende are TimeSpan values, kept apart from
    ''' the DateTime Datum column.
    ''' </summary>
    Public Function GetImport() As DataTable

        Dim dtImport As New DataTable

        With dtImport.Columns
            .Add("KoId", GetType(System.Int32))
            .Add("GeId", GetType(System.Int32))
            .Add("UserId", GetType(System.Int32))
            .Add("Nachname", GetType(System.String))
            .Add("Vorname", GetType(System.String))
            .Add("CompanyStdTaetigkeitId", GetType(System.Int32))
            .Add("Datum", GetType(System.DateTime))
            .Add("Kommt", GetType(System.TimeSpan))
            .Add("Beginn", GetType(System.TimeSpan))
            .Add("Geht", GetType(System.TimeSpan))
            .Add("Ende", GetType(System.TimeSpan))
        End With

        Return dtImport
    End Function


    ''' <summary>
    ''' These columns are spelled KoID, GeID and UID, unlike the KoId, GeId and UserId in GetImport.
    ''' Kommt and Geht are strings here, and Status holds an Int32 code next to its StatusFull text.
    ''' </summary>
    Public Function GetAnomalies() As DataTable
        Dim dtAnomalies As New DataTable

        With dtAnomalies.Columns
            .Add("KoID", GetType(System.Int32))
            .Add("GeID", GetType(System.Int32))
            .Add("UID", GetType(System.Int32))
            .Add("Nachname", GetType(System.String))
            .Add("Vorname", GetType(System.String))
            .Add("Datum", GetType(System.DateTime))
            .Add("Kommt", GetType(System.String))
            .Add("Geht", GetType(System.String))
            .Add("KoGe", GetType(System.Int32))
            .Add("Status", GetType(System.Int32))
            .Add("StatusFull", GetType(System.String))
        End With


        Return dtAnomalies
    End Function

    ''' <summary>
    ''' Each unallocated stamp pairs a string ExterneMAID with an Int32 MitarbeiterID and adds one
    ''' DateTime Zeitstempel, a KoGe value and a StatusId.
    ''' </summary>
    Public Function GetUnallocated() As DataTable

        Dim dtUnallocated As New DataTable

        With dtUnallocated.Columns
            .Add("ID", GetType(System.Int32))
            .Add("ExterneMAID", GetType(System.String))
            .Add("MitarbeiterID", GetType(System.Int32))
            .Add("Zeitstempel", GetType(System.DateTime))
            .Add("KoGe", GetType(System.Int32))
            .Add("StatusId", GetType(System.Int32))
        End With

        Return dtUnallocated
    End Function
#End Region

End Module
End Namespace
