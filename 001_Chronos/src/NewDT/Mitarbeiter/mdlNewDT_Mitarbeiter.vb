' Creates empty DataTable schemas for the employee area: member lists for dialogs and grids, a
' monthly time-sheet account block, combobox lists, and catalogues of Funktionen, Taetigkeiten and
' Abteilungen. Each function only defines columns and returns a new table with no rows, which
' callers fill. GetCBList_Funktionen extends the base GetCBList table. GetFunktionen and
' GetTaetigkeiten set column defaults, so rows from NewRow start with usable values instead of
' DBNull.
Namespace NewDT.Mitarbeiter
Module mdlNewDT_Mitarbeiter
#Region "Mitarbeiter - Grundmuster"
    ''' <summary>
    ''' The dialog list holds an ID, the name parts, and id/name pairs for Funktion, Abteilung and
    ''' Firma. The Checked column defaults to 0, so a row made by NewRow starts at 0 unless it is
    ''' set.
    ''' </summary>
    Public Function GetMemberListDialog() As DataTable
        Dim dtList As New DataTable
        With dtList
            .Columns.Add("ID", Type.GetType("System.Int32"))
            .Columns.Add("Nachname", Type.GetType("System.String"))
            .Columns.Add("Vorname", Type.GetType("System.String"))
            .Columns.Add("FunktionID", Type.GetType("System.Int32"))
            .Columns.Add("FunktionName", Type.GetType("System.String"))
            .Columns.Add("AbteilungID", Type.GetType("System.Int32"))
            .Columns.Add("AbteilungName", Type.GetType("System.String"))
            .Columns.Add("FirmaID", Type.GetType("System.Int32"))
            .Columns.Add("FirmaName", Type.GetType("System.String"))
            .Columns.Add("Checked", Type.GetType("System.Int32"))
            .Columns.Item("Checked").DefaultValue = 0
        End With

        Return dtList
    End Function
    ''' <summary>
    ''' Some column names contain spaces and an umlaut ("Std. Tätigkeit", "Letzter Login", "Login
    ''' gesperrt"), so any code that reads them by name must use that exact text. Foto is typed as a
    ''' byte array through Type.GetType("System.Byte[]").
    ''' </summary>
    Public Function GetMemberList() As DataTable
        '''''' =============================================================
        '''''' VERÄNDERUNGEN HIER MÜSSEN IN CTRLMITARBEITER übertragen werden
        '''''' =============================================================
        Dim dtList As New DataTable


        With dtList.Columns
            .Add("ID", GetType(System.Int32))
            .Add("ExtID", GetType(System.String))
            .Add("FirmaID", GetType(System.Int32))

            .Add("intFarbe", GetType(System.Int32))
            .Add("Farbe", GetType(System.String))

            .Add("Benutzername", GetType(System.String))
            .Add("Titel", GetType(System.String))
            .Add("Kuerzel", GetType(System.String))

            .Add("Nachname", GetType(System.String))
            .Add("Vorname", GetType(System.String))
            .Add("Email", GetType(System.String))

            .Add("FarbeFunktion", GetType(System.Int32))
            .Add("FunktionID", GetType(System.Int32))
            .Add("Funktion", GetType(System.String))

            .Add("AbteilungID", GetType(System.Int32))
            .Add("Abteilung", GetType(System.String))

            .Add("Firma", GetType(System.String))

            .Add("Std. Tätigkeit", GetType(System.String))
            .Add("Letzter Login", GetType(System.DateTime))
            .Add("Login gesperrt", GetType(System.Int32))
            .Add("isAutoBook", GetType(System.Int32))
            .Add("Foto", Type.GetType("System.Byte[]"))

            .Add("Eintritt", GetType(System.DateTime))
            .Add("IsAlternativeDRStart", GetType(System.Int32))
            .Add("AlternativeDRStart", GetType(System.DateTime))
            .Add("Austritt", GetType(System.DateTime))
            .Add("Geloschen", GetType(System.Int32))
        End With

        Return dtList
    End Function
    ''' <summary>
    ''' Column 0, f_Name, sits ahead of the columns that the inline note marks as the real row. The
    ''' rest reuse column names and types from GetMemberList, including the spaced names such as
    ''' "Std. Tätigkeit".
    ''' </summary>
    Public Function GetMemberList_FG() As DataTable
        Dim dtList As New DataTable

        With dtList.Columns
            .Add("f_Name", Type.GetType("System.String")) '                  0 Name Funktionsgruppe
            '' ---- REAL ROW
            .Add("ID", Type.GetType("System.Int32"))
            .Add("intFarbe", Type.GetType("System.Int32"))
            .Add("Farbe", Type.GetType("System.String"))
            .Add("Nachname", Type.GetType("System.String"))
            .Add("Vorname", Type.GetType("System.String"))
            .Add("FarbeFunktion", Type.GetType("System.Int32"))
            .Add("Funktion", Type.GetType("System.String"))

            .Add("Abteilung", Type.GetType("System.String"))

            .Add("Std. Tätigkeit", Type.GetType("System.String"))
            .Add("Letzter Login", GetType(System.DateTime))
            .Add("Login gesperrt", GetType(System.Int32))
        End With

        Return dtList
    End Function
#End Region

    ''' <summary>
    ''' This day-by-day schema places turnus fields (t_Beginn, t_Rythmus, SplitWeekNr,
    ''' Turnuswoche_Calc, Turnustag, Turnuswoche) next to target, actual and difference columns.
    ''' TagesSoll, ISTZeit, TagesIST and TagesDiff are strings, not numeric types, so they cannot be
    ''' summed without parsing.
    ''' </summary>
    Public Function GetMA_ISTMonatszettel_OLD() As DataTable

        Dim dt As New DataTable
        With dt.Columns
            .Add("Tagesdatum", GetType(System.DateTime))

            .Add("DayFull", GetType(System.String))

            .Add("t_Beginn", GetType(System.DateTime))
            .Add("t_Beginn_DayOfWeek", GetType(System.Int32))

            .Add("t_Rythmus", GetType(System.Int32))
            .Add("SplitWeekNr", GetType(System.Int32))
            .Add("Turnuswoche_Calc", GetType(System.Int32))

            .Add("DateDiff", GetType(System.Int32))
            .Add("Turnustag", GetType(System.Int32))
            .Add("Turnuswoche", GetType(System.Int32))

            .Add("Turnuszeit", GetType(System.String))

            .Add("TagesSoll", GetType(System.String))
            .Add("ISTZeit", GetType(System.String))
            .Add("TagesIST", GetType(System.String))

            .Add("TagesDiff", GetType(System.String))

        End With

        Return dt

    End Function

#Region "Monatsstundenzettel - Grundmuster"
    ''' <summary>
    ''' GrundID and Konto identify the account row. Uebertrag, IST, Saldo and Buchungen are stored
    ''' as strings rather than numbers.
    ''' </summary>
    Public Function GetStundenzettel_KontoBlock() As DataTable
        Dim dt As New DataTable
        With dt.Columns
            .Add("GrundID", Type.GetType("System.Int32"))
            .Add("Konto", Type.GetType("System.String"))

            .Add("Uebertrag", Type.GetType("System.String"))
            .Add("IST", Type.GetType("System.String"))
            .Add("Saldo", Type.GetType("System.String"))
            .Add("Buchungen", Type.GetType("System.String"))
        End With

        Return dt
    End Function
#End Region

#Region "Kombobox"

    ''' <summary>
    ''' The minimal ID/Name pair serves as a combobox source. GetCBList_Funktionen builds on this
    ''' table, so these two columns must stay at positions 0 and 1.
    ''' </summary>
    Public Function GetCBList() As DataTable


        Dim dt As New DataTable
        With dt.Columns
            .Add("ID", Type.GetType("System.Int32"))
            .Add("Name", Type.GetType("System.String"))

        End With
        Return dt
    End Function
    ''' <summary>
    ''' Takes the base ID/Name table and appends MinAnz and Color, giving columns ID, Name, MinAnz
    ''' and Color at positions 0 to 3.
    ''' </summary>
    Public Function GetCBList_Funktionen() As DataTable
        Dim dtList As DataTable = GetCBList()


        'Color
        'Minmumanzahl
        dtList.Columns.Add("MinAnz", Type.GetType("System.Int32"))
        dtList.Columns.Add("Color", Type.GetType("System.Int32"))

        Return dtList
    End Function

#End Region

#Region "Function"


    ''' <summary>
    ''' Nearly every column gets a default, so a row from NewRow starts with ID and FirmaID 0, empty
    ''' Kurz and MinAnzAdvanced, zero flags, and a MinAnzAdvancedFrom/To window of 07:00 to 19:00.
    ''' Only Name has no default and starts as DBNull. Columns.Add returns the new DataColumn, which
    ''' is why DefaultValue can be set on the same line.
    ''' </summary>
    Public Function GetFunktionen() As DataTable
        Dim dtData As New DataTable
        With dtData.Columns
            .Add("ID", GetType(System.Int32)).DefaultValue = 0
            .Add("FirmaID", GetType(System.Int32)).DefaultValue = 0

            .Add("Name", GetType(System.String))

            .Add("Kurz", GetType(System.String)).DefaultValue = String.Empty
            .Add("ShowKurz", GetType(System.Int32)).DefaultValue = 0


            .Add("MinAnzMode", GetType(System.Int32)).DefaultValue = 0

            .Add("MinAnz", GetType(System.Int32)).DefaultValue = 0

            .Add("MinAnzAdvancedFrom", GetType(System.TimeSpan)).DefaultValue = New System.TimeSpan(7, 0, 0)
            .Add("MinAnzAdvancedTo", GetType(System.TimeSpan)).DefaultValue = New System.TimeSpan(19, 0, 0)
            .Add("MinAnzAdvanced", GetType(System.String)).DefaultValue = String.Empty

            .Add("Farbe", GetType(System.Int32)).DefaultValue = 0
            .Add("AllowFeeEdit", GetType(System.Int32)).DefaultValue = 0
        End With

        Return dtData
    End Function

#End Region

    ''' <summary>
    ''' This schema shares its first columns and the same 07:00 to 19:00 window with GetFunktionen,
    ''' but FirmaID has no default here and starts as DBNull, and AllowFeeEdit is absent. Among the
    ''' added Int32 flags, only Visible defaults to 1 and the rest default to 0. A NewRow therefore
    ''' needs both Name and FirmaID set before code reads them as values.
    ''' </summary>
    Public Function GetTaetigkeiten() As DataTable
        Dim dtData As New DataTable
        With dtData.Columns
            .Add("ID", GetType(System.Int32)).DefaultValue = 0
            .Add("FirmaID", GetType(System.Int32))

            .Add("Name", GetType(System.String))

            .Add("Kurz", GetType(System.String)).DefaultValue = String.Empty
            .Add("ShowKurz", GetType(System.Int32)).DefaultValue = 0


            .Add("MinAnzMode", GetType(System.Int32)).DefaultValue = 0

            .Add("MinAnz", GetType(System.Int32)).DefaultValue = 0

            .Add("MinAnzAdvancedFrom", GetType(System.TimeSpan)).DefaultValue = New System.TimeSpan(7, 0, 0)
            .Add("MinAnzAdvancedTo", GetType(System.TimeSpan)).DefaultValue = New System.TimeSpan(19, 0, 0)
            .Add("MinAnzAdvanced", GetType(System.String)).DefaultValue = String.Empty

            .Add("Farbe", GetType(System.Int32)).DefaultValue = 0
            .Add("ForceColor", GetType(System.Int32)).DefaultValue = 0

            .Add("Visible", GetType(System.Int32)).DefaultValue = 1
            .Add("Bereitschaft", GetType(System.Int32)).DefaultValue = 0

            .Add("AllIn", GetType(System.Int32)).DefaultValue = 0

            .Add("PayoutLZ", GetType(System.Int32)).DefaultValue = 0

            .Add("IgnoreOverlap", GetType(System.Int32)).DefaultValue = 0

            .Add("Turnus1", GetType(System.Int32)).DefaultValue = 0
            .Add("ShowKurzInPlaner", GetType(System.Int32)).DefaultValue = 0
        End With

        Return dtData
    End Function

#Region "Chefs"

    ''' <summary>
    ''' Holds ID, FirmaID, Name and an Int32 Farbe. Unlike GetFunktionen and GetTaetigkeiten it sets
    ''' no defaults, so unset cells in new rows are DBNull.
    ''' </summary>
    Public Function GetAbteilungen() As DataTable
        Dim dtData As New DataTable
        With dtData.Columns
            .Add("ID", GetType(System.Int32))
            .Add("FirmaID", GetType(System.Int32))
            .Add("Name", GetType(System.String))
            .Add("Farbe", GetType(System.Int32))
        End With

        Return dtData
    End Function
#End Region

End Module
End Namespace
