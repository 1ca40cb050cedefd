' Builds empty, typed DataTable layouts for absence data. Each function creates a new table, adds
' named columns with fixed .NET types in a set order, and returns it without rows. No state is
' shared between calls, so each caller can add rows or columns to its own table without affecting
' another. Code that fills or reads these tables depends on the exact column names and types, and
' the DataTable rejects an assigned value that cannot be converted to its column's type.
Namespace NewDT.Abwesenheit
Module mdlNewDT_Abwesenheit


    ''' <summary>
    ''' Puts group (fg_), company (f_) and person (m_) columns next to the sz_ range, reason, status
    ''' and ig_ columns in one flat row, so every row repeats its group and company.
    ''' </summary>
    Function GetVacationBetweenDatesCompanyGroup() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("fg_ID", GetType(Integer))
            .Add("fg_Name", GetType(String))
            .Add("f_ID", GetType(Integer))
            .Add("f_Name", GetType(String))
            .Add("m_ID", GetType(Integer))
            ' This column is named Nachame, while the other tables in these modules use Nachname,
            ' so readers must look it up by exactly this spelling.
            .Add("Nachame", GetType(String))
            .Add("Vorname", GetType(String))
            .Add("m_Farbe", GetType(Integer))
            .Add("sz_Beginn", GetType(Date))
            .Add("sz_Ende", GetType(Date))
            .Add("sz_GrundID", GetType(Integer))
            .Add("sz_Status", GetType(Integer))
            .Add("ig_Name", GetType(String))
            .Add("ig_Zeichen", GetType(String))
            ' sz_MABestaetigt is a Date, so an entry without that date can only hold DBNull, which
            ' the column accepts because AllowDBNull is true by default.
            .Add("sz_MABestaetigt", GetType(Date))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Has only four Double columns, two Konto and two Planned, and no ID or date column, so rows
    ''' can be told apart only by their position.
    ''' </summary>
    Function GetAbwesenheitsblockByMA() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("Konto_URL", GetType(Double))
            .Add("Konto_ZA", GetType(Double))
            .Add("Planned_URL", GetType(Double))
            .Add("Planned_ZA", GetType(Double))

        End With

        Return dt
    End Function

    ''' <summary>
    ''' Per-person absence list whose total column is SumSoll, while
    ''' GetAbwesenheitenListByMA_UntilDate names the Double column at the same position Sollzeit, so
    ''' reading code shared by both must pick the name per table.
    ''' </summary>
    Function GetAbwesenheitenListByMA() As DataTable ' Alle Zahlen sind in Tagen
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("ID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("Kommentar", GetType(String))
            .Add("SumSoll", GetType(Double))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("GrundID", GetType(Integer))
            .Add("Grund", GetType(String))
            .Add("Status", GetType(Integer))
            .Add("StatusFull", GetType(String))
            ' Urlaubskonto and Gleitzeitkonto exist here and in the _UntilDate layout but not in
            ' the _BetweenDates one.
            .Add("Urlaubskonto", GetType(Double))
            .Add("Gleitzeitkonto", GetType(Double))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Works on dt.Columns without a local variable, but apart from Sollzeit it gives the same
    ''' order and types as GetAbwesenheitenListByMA.
    ''' </summary>
    Function GetAbwesenheitenListByMA_UntilDate() As DataTable ' Alle Zahlen sind in Tagen
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("Kommentar", GetType(String))
            .Add("Sollzeit", GetType(Double))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("GrundID", GetType(Integer))
            .Add("Grund", GetType(String))
            .Add("Status", GetType(Integer))
            .Add("StatusFull", GetType(String))
            .Add("Urlaubskonto", GetType(Double))
            .Add("Gleitzeitkonto", GetType(Double))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Has the same first eleven columns as GetAbwesenheitenListByMA and stops at StatusFull, so
    ''' reading Urlaubskonto or Gleitzeitkonto from one of its rows throws because those columns do
    ''' not exist.
    ''' </summary>
    Function GetAbwesenheitenListByMA_BetweenDates() As DataTable ' Alle Zahlen sind in Tagen
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("ID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("Kommentar", GetType(String))
            .Add("SumSoll", GetType(Double))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("GrundID", GetType(Integer))
            .Add("Grund", GetType(String))
            .Add("Status", GetType(Integer))
            .Add("StatusFull", GetType(String))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Flat listing of absence entries by company group, company and person, with both confirmation
    ''' dates, the reason and comment, and StatusID next to its text form StatusFull.
    ''' </summary>
    Function GetAbwesenheitenList() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("fg_ID", GetType(Integer))
            .Add("fg_Name", GetType(String))
            .Add("f_ID", GetType(Integer))
            .Add("f_Name", GetType(String))
            .Add("m_ID", GetType(Integer))
            .Add("m_Name", GetType(String))
            ' Funktion sits at index 6, and GetAbwesenheitenList_ChefBuchen leaves it out, so from
            ' sz_ID onward every ordinal there is one lower than here.
            .Add("Funktion", GetType(String))
            .Add("sz_ID", GetType(Integer))
            .Add("sz_Beginn", GetType(Date))
            .Add("sz_Ende", GetType(Date))
            .Add("sz_MABestaetigt", GetType(Date))
            .Add("sz_ChefBestaetigt", GetType(Date))
            .Add("sz_GrundID", GetType(Integer))
            .Add("sz_Grund", GetType(String))
            .Add("sz_Kommentar", GetType(String))
            .Add("StatusID", GetType(Integer))
            .Add("StatusFull", GetType(String))
            .Add("ig_Zeichen", GetType(String))
        End With

        Return dt
    End Function

    Function GetAbwesenheitenList_ChefBuchen() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("fg_ID", GetType(Integer))
            .Add("fg_Name", GetType(String))
            .Add("f_ID", GetType(Integer))
            .Add("f_Name", GetType(String))
            .Add("m_ID", GetType(Integer))
            .Add("m_Name", GetType(String))
            .Add("sz_ID", GetType(Integer))
            .Add("sz_Beginn", GetType(Date))
            .Add("sz_Ende", GetType(Date))
            .Add("sz_MABestaetigt", GetType(Date))
            .Add("sz_ChefBestaetigt", GetType(Date))
            .Add("sz_GrundID", GetType(Integer))
            .Add("sz_Grund", GetType(String))
            .Add("sz_Kommentar", GetType(String))
            .Add("StatusID", GetType(Integer))
            .Add("StatusFull", GetType(String))
            .Add("ig_Zeichen", GetType(String))
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Account-entry layout with one Double Wert per Tagesdatum, a KommentarID with its text, and a
    ''' separate ManKommentar string.
    ''' </summary>
    Function GetAbwKonto() As DataTable
        Dim dt As DataTable = New DataTable
        Dim col As DataColumnCollection = dt.Columns

        With col
            .Add("ID", GetType(Integer))
            .Add("Tagesdatum", GetType(Date))
            .Add("KommentarID", GetType(Integer))
            .Add("Kommentar", GetType(String))
            .Add("ManKommentar", GetType(String))
            .Add("Wert", GetType(Double))
        End With

        Return dt
    End Function


End Module
End Namespace
