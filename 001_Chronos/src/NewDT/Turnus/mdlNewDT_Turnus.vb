' Provides empty DataTable schemas for turnus data: headers (open headers, lists and a single
' header), per-day turnus lines, a flattened header-plus-line table, a V2 list, and target times
' recorded without a turnus. Each function only adds columns and returns a new empty table. The
' line tables hold Beginn and Ende in three different types (String, DateTime, TimeSpan), so code
' that moves values between them must convert.
Namespace NewDT.Turnus

Module mdlNewDT_Turnus

    ''' <summary>
    ''' Unlike GetTurnusList and GetTurnusHeader, this header layout includes Ende but not
    ''' Wochenstunden.
    ''' </summary>
    Public Function GetOpenTurnusHeaders() As DataTable
        Dim dtTurnuse As New DataTable
        With dtTurnuse.Columns
            .Add("ID", GetType(System.Int32))
            .Add("Beginn", GetType(System.DateTime))
            .Add("Ende", GetType(System.DateTime))
            .Add("Rythmus", GetType(System.Int32))
        End With

        Return dtTurnuse
    End Function

#Region "Userwise"
    ''' <summary>
    ''' Holds ID, Beginn, Rythmus and Wochenstunden. GetTurnusHeader repeats these four columns in
    ''' the same order and adds one more.
    ''' </summary>
    Public Function GetTurnusList() As DataTable

        Dim dtList As New DataTable
        With dtList.Columns
            .Add("ID", GetType(System.Int32))
            .Add("Beginn", GetType(System.DateTime))
            .Add("Rythmus", GetType(System.Int32))
            .Add("Wochenstunden", GetType(System.Double))


        End With

        Return dtList
    End Function

    ''' <summary>
    ''' Beginn and Ende are strings in this one-week layout, whereas GetTurnusDetails uses DateTime
    ''' and GetTurnusLinesFromTurnus uses TimeSpan. Sollarbeitszeit and its day sum are Double.
    ''' </summary>
    Public Function GetTurnusLinesOneWeek() As System.Data.DataTable
        Dim dtWeek As New System.Data.DataTable


        With dtWeek.Columns
            .Add("ID", GetType(System.Int32)) '' Zeitenreihen ID

            .Add("TurnusID", GetType(System.Int32))
            .Add("TurnusWoche", GetType(System.Int32))
            .Add("Tag", GetType(System.Int32))
            .Add("Sollarbeitszeit", GetType(System.Double))
            .Add("Sollarbeitszeit_SumTag", GetType(System.Double))
            .Add("Beginn", GetType(System.String))
            .Add("Ende", GetType(System.String))

            .Add("TaetigkeitID", GetType(System.Int32))
        End With

        Return dtWeek

    End Function

    ''' <summary>
    ''' Has the same columns as GetTurnusLinesOneWeek, but SollArbeitszeit is spelled with a capital
    ''' A and Beginn/Ende are DateTime. Copying between the two tables therefore requires converting
    ''' the time values.
    ''' </summary>
    Public Function GetTurnusDetails() As DataTable
        Dim dtList As New DataTable
        With dtList.Columns

            .Add("ID", Type.GetType("System.Int32"))
            .Add("TurnusID", Type.GetType("System.Int32"))
            .Add("TurnusWoche", Type.GetType("System.Int32"))

            .Add("Tag", Type.GetType("System.Int32"))

            .Add("SollArbeitszeit", Type.GetType("System.Double"))
            .Add("SollArbeitszeit_SumTag", Type.GetType("System.Double"))
            .Add("Beginn", Type.GetType("System.DateTime"))

            .Add("Ende", Type.GetType("System.DateTime"))

            .Add("TaetigkeitID", Type.GetType("System.Int32"))

        End With


        Return dtList

    End Function
#End Region

    ''' <summary>
    ''' Holds the four GetTurnusList columns plus a DateTime column whose name is literally
    ''' "DateTime".
    ''' </summary>
    Public Function GetTurnusHeader() As DataTable

        Dim dtTurnus As New DataTable

        With dtTurnus.Columns
            .Add("ID", GetType(System.Int32))
            .Add("Beginn", GetType(System.DateTime))
            .Add("Rythmus", GetType(System.Int32))
            .Add("Wochenstunden", GetType(System.Double))
            .Add("DateTime", GetType(System.DateTime))
        End With

        Return dtTurnus
    End Function
    ''' <summary>
    ''' Lines are keyed by ID and TurnusID, with Beginn and Ende as TimeSpan and no day-sum column,
    ''' unlike GetTurnusLinesOneWeek and GetTurnusDetails.
    ''' </summary>
    Public Function GetTurnusLinesFromTurnus() As DataTable

        Dim dtTurnus As New DataTable
        With dtTurnus.Columns
            .Add("ID", GetType(System.Int32))
            .Add("TurnusID", GetType(System.Int32))
            .Add("Turnuswoche", GetType(System.Int32))
            .Add("Tag", GetType(System.Int32))
            .Add("Sollarbeitszeit", GetType(System.Double))
            .Add("Beginn", GetType(System.TimeSpan))
            .Add("Ende", GetType(System.TimeSpan))
            .Add("TaetigkeitID", GetType(System.Int32))
        End With

        Return dtTurnus

    End Function

    ''' <summary>
    ''' This flattened layout puts header fields (t_ prefix) and line fields (tt_ prefix) into one
    ''' row, so a single row carries a header together with one of its lines. The prefixes keep the
    ''' two ID, Beginn and Ende columns apart. t_Beginn and t_Ende are DateTime, while tt_Beginn and
    ''' tt_Ende are TimeSpan.
    ''' </summary>
    Public Function GetTurnusse() As System.Data.DataTable

        Dim dtTurnusse As New System.Data.DataTable
        With dtTurnusse.Columns
            .Add("t_ID", GetType(System.Int32))
            .Add("t_Beginn", GetType(System.DateTime))
            .Add("t_Ende", GetType(System.DateTime))

            .Add("t_Rythmus", GetType(System.Int32))
            .Add("t_Wochenstunden", GetType(System.Double))

            .Add("t_IsWeeklyDiff", GetType(System.Int32))
            .Add("t_WeeklyDiff", GetType(System.Double))

            .Add("t_UseWorkweeks", GetType(System.Int32))
            .Add("t_DateUpdate", GetType(System.DateTime))

            .Add("t_KVitem", GetType(System.Int32))

            .Add("t_ExcludeLZ", GetType(System.Int32))

            '' TT
            .Add("tt_ID", GetType(System.Int32))
            .Add("tt_Turnuswoche", GetType(System.Int32))
            .Add("tt_Weekorder", GetType(System.Int32))
            .Add("tt_Tag", GetType(System.Int32))
            .Add("tt_Sollarbeitszeit", GetType(System.Double))
            .Add("tt_LZ50", GetType(System.Double))
            .Add("tt_LZ75", GetType(System.Double))
            .Add("tt_LZ100", GetType(System.Double))
            .Add("tt_Sollarbeitszeit_SumTag", GetType(System.Double))
            .Add("tt_Beginn", GetType(System.TimeSpan))
            .Add("tt_Ende", GetType(System.TimeSpan))
            .Add("tt_TaetigkeitID", GetType(System.Int32))
        End With

        Return dtTurnusse
    End Function


    ''' <summary>
    ''' This V2 list has no ID column. It holds Beginn, Wochenstunden, KV as a string, Rythmus, and
    ''' an Int32 Detailzeilen value.
    ''' </summary>
    Public Function GetTurnuslist_V2() As DataTable
        Dim dtTurnus As New DataTable
        With dtTurnus.Columns
            .Add("Beginn", GetType(System.DateTime))
            .Add("Wochenstunden", GetType(System.Double))
            .Add("KV", GetType(System.String))
            .Add("Rythmus", GetType(System.Int32))
            .Add("Detailzeilen", GetType(System.Int32))
        End With

        Return dtTurnus

    End Function

    ''' <summary>
    ''' The hour values SollArbeitszeit_SumTag, Pause, Netto_SumTag and Diff are Decimal here,
    ''' whereas GetSollOhneTurnus_ChefList uses Double for SollArbeitszeit_SumTag, so moving values
    ''' between the two converts types. Confirmation dates, the status code and text, a comment, and
    ''' create/update audit columns follow.
    ''' </summary>
    Public Function GetSollOhneTurnus_List() As DataTable
        Dim dtList As New DataTable

        With dtList.Columns
            .Add("ID", Type.GetType("System.Int32"))

            .Add("Tagesdatum", GetType(System.DateTime))
            .Add("Wochentag", GetType(System.String))
            .Add("Zeiten", GetType(System.String))

            .Add("SollArbeitszeit_SumTag", GetType(System.Decimal))

            .Add("Pause", GetType(System.Decimal))
            .Add("Netto_SumTag", GetType(System.Decimal))

            .Add("MABestaetigt", GetType(System.DateTime))
            .Add("ChefBestaetigt", GetType(System.DateTime))
            .Add("Status", GetType(System.Int32))
            .Add("StatusFull", GetType(System.String))
            .Add("Kommentar", GetType(System.String))

            .Add("NameUpdate", GetType(System.String)) 'NameUpdate
            .Add("DateUpdate", GetType(System.DateTime)) 'DateUpdate
            .Add("NameCreate", GetType(System.String)) 'NameCreate
            .Add("DateCreate", GetType(System.DateTime)) 'DateCreate


            .Add("Diff", GetType(System.Decimal))
        End With

        Return dtList

    End Function

    ''' <summary>
    ''' MitarbeiterID, Name and Funktion are placed in front of the day columns. Pause,
    ''' Netto_SumTag, Diff and the create/update audit columns of GetSollOhneTurnus_List are left
    ''' out.
    ''' </summary>
    Public Function GetSollOhneTurnus_ChefList() As DataTable
        Dim dtHoursMember As New DataTable

        With dtHoursMember.Columns
            .Add("MitarbeiterID", GetType(System.Int32)) ' 0


            .Add("Name", GetType(System.String))
            .Add("Funktion", GetType(System.String))

            .Add("Tagesdatum", GetType(System.DateTime))
            .Add("Wochentag", GetType(System.String))

            .Add("Zeiten", GetType(System.String))
            .Add("SollArbeitszeit_SumTag", GetType(System.Double))

            .Add("Kommentar", GetType(System.String))

            .Add("MABestaetigt", GetType(System.DateTime))
            .Add("ChefBestaetigt", GetType(System.DateTime))
            .Add("Status", GetType(System.Int32))
            .Add("StatusFull", GetType(System.String))

        End With

        Return dtHoursMember

    End Function

#Region "Turnus"

#End Region

#Region "Turnus - Grundmuster"

#End Region

#Region "Terminal_Turnus"

#End Region

#Region "HolidayChart"

#End Region



End Module


End Namespace
