' Wraps the database commands for Turnus headers, their day lines, days planned without a Turnus,
' and deviations. Each function builds a DBCommand from a CSQLCmd.Turnus text on the shared
' Database.Connection and binds its parameters. It then runs the command through DBActions and
' returns a DataTable, a scalar, a success flag or a typed list. Where a function builds its
' result columns locally, the enum above it lists those columns in the same order, so a member's
' value is the column index. The row-mapping functions read columns by position, so table layouts
' and conversions must stay in step, and SetTurnusLinesV3 expects input rows laid out like the
' GetTurnusse table.
Imports Base
Imports Base.Database
Imports Base.Extensions
Imports Chronos.NewDT
Imports Chronos.Deviations
Imports Chronos.Turnus
Imports Enums
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Math

Namespace Query.Turnus
''' <summary>
''' The module keeps no state between calls. Every function opens its own command and disposes it
''' through Using before returning.
''' </summary>
Module mdlQuery_Turnus

    ''' <summary>
    ''' These are the column names the GetOpenTurnusHeaders result is read by, with implicit values
    ''' ID 0, Beginn 1, Ende 2 and Rythmus 3.
    ''' </summary>
    Public Enum enGetOpenTurnusHeaders
        ID
        Beginn
        Ende
        Rythmus
    End Enum

    ''' <summary>
    ''' Starts from the schema table supplied by mdlNewDT_Turnus and hands it to the reader call to
    ''' fill. The caller therefore gets that column set even when no row matches the user.
    ''' </summary>
    Public Function GetOpenTurnusHeaders(ByVal MitarbeiterID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetOpenTurnusHeaders

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetOpenTurnusHeaders, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, MitarbeiterID)
            ' Every DBActions call in this module also receives the name of the current method,
            ' taken at run time by reflection.
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    Public Enum enGetTurnusDetails
        ID
        TurnusID
        TurnusWoche
        Tag
        SollArbeitszeit
        SollArbeitszeit_SumTag
        Beginn
        Ende
        TaetigkeitID
    End Enum
    ''' <summary>
    ''' Reads all lines stored for one Turnus ID. An ID with no lines yields the empty schema table,
    ''' not Nothing.
    ''' </summary>
    Public Function GetTurnusLinesFromTurnus(ByVal intTurnusID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusLinesFromTurnus

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusLinesFromTurnus, Base.Database.Database.Connection)
            cDBCmd.AddParameter("TurnusID", DBDataType.SQ_INTEGER, intTurnusID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Member order matches the columns built in GetSollZeiten_OnDate, so KVitem is 0, Beginn is 7
    ''' and IsTurnus1 is 11.
    ''' </summary>
    Public Enum enGetSollZeiten_OnDate
        KVitem
        ID
        TurnusID
        Turnuswoche
        Tag
        Sollarbeitszeit
        Sollarbeitszeit_SumTag
        Beginn
        Ende
        TaetigkeitID
        IsBereitschaft
        IsTurnus1
    End Enum
    ''' <summary>
    ''' Builds its schema locally instead of taking it from mdlNewDT_Turnus. Beginn and Ende are
    ''' TimeSpan columns and the flags IsBereitschaft and IsTurnus1 are Integer, so the query must
    ''' deliver values compatible with these types.
    ''' </summary>
    Public Function GetSollZeiten_OnDate(ByVal intMitarbeiterID As Integer, ByVal dCurrentDate As Date) As DataTable
        Dim retDT As New DataTable
        With retDT.Columns
            .Add("KVitem", GetType(Integer))
            .Add("ID", GetType(Integer))
            .Add("TurnusID", GetType(Integer))
            .Add("Turnuswoche", GetType(Integer))
            .Add("Tag", GetType(Integer))
            .Add("Sollarbeitszeit", GetType(Double))
            .Add("Sollarbeitszeit_SumTag", GetType(Double))
            .Add("Beginn", GetType(TimeSpan))
            .Add("Ende", GetType(TimeSpan))
            .Add("TaetigkeitID", GetType(Integer))
            .Add("IsBereitschaft", GetType(Integer))
            .Add("IsTurnus1", GetType(Integer))
        End With

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetSollZeiten_OnDate, Base.Database.Database.Connection)
            cDBCmd.AddParameter("MitarbeiterID", DBDataType.SQ_INTEGER, intMitarbeiterID)
            ' Only the date part is bound, so calls at 08:00 and at 14:30 on the same day query
            ' the same day.
            cDBCmd.AddParameter("CurrentDate", DBDataType.SQ_DATETIME, dCurrentDate.Date)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
            ' Returning inside Using still disposes the command before control leaves the
            ' function.
            Return retDT
        End Using
    End Function

    Public Enum enGetTurnusHeader
        ID
        Beginn
        Rythmus
        Wochenstunden
        DateUpdate
    End Enum
    Public Function GetTurnusHeader(ByVal intTurnusID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusHeader

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusHeader, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@ID", DBDataType.SQ_INTEGER, intTurnusID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Lists the columns of the GetTurnusList result, and GetTurnusList reads them by these same
    ''' positions 0 to 3.
    ''' </summary>
    Public Enum enGetTurnusList
        ID
        Beginn
        Rythmus
        Wochenstunden
    End Enum
    ''' <summary>
    ''' This is the typed form of one GetTurnusList row, with properties in the same order as
    ''' enGetTurnusList.
    ''' </summary>
    Public Class TurnusHeader
        Public Property Id As Integer
        Public Property Beginn As Date
        Public Property Rythmus As Integer
        Public Property Wochenstunden As Decimal
    End Class
    ''' <summary>
    ''' Copies each result row into a TurnusHeader by position: column 0 to Id, 1 to Beginn, 2 to
    ''' Rythmus, 3 to Wochenstunden. With no matching rows the function returns an empty list, never
    ''' Nothing.
    ''' </summary>
    Public Function GetTurnusList(ByVal UID As Integer) As List(Of TurnusHeader)
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusList
        Dim retList As New List(Of TurnusHeader)

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusList, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, UID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)

            If retDT.HasRows Then
                For Each MyDataRow As DataRow In retDT.Rows
                    ' CInt, CDate and CDec throw on DBNull. A row with a missing value therefore
                    ' ends the call with an exception instead of returning a list.
                    retList.Add(New TurnusHeader With {.Id = CInt(MyDataRow(0)),
                                                       .Beginn = CDate(MyDataRow(1)),
                                                       .Rythmus = CInt(MyDataRow(2)),
                                                       .Wochenstunden = CDec(MyDataRow(3))})
                Next
            End If
        End Using
        Return retList
    End Function

    ''' <summary>
    ''' Lists the V2 columns Beginn 0, Wochenstunden 1, KV 2, Rythmus 3 and Detailzeilen 4. The
    ''' order differs from enGetTurnusList, so the two enums cannot be swapped.
    ''' </summary>
    Public Enum enGetTurnusList_V2
        Beginn
        Wochenstunden
        KV
        Rythmus
        Detailzeilen
    End Enum
    ''' <summary>
    ''' Returns the V2 list as a DataTable in the mdlNewDT_Turnus schema instead of mapping rows to
    ''' TurnusHeader objects.
    ''' </summary>
    Public Function GetTurnusList_V2(ByVal intUID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnuslist_V2

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusList_V2, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' retVal starts at 0 and is handed to the scalar call, and the scalar result for the job
    ''' becomes the return value.
    ''' </summary>
    Public Function GetTurnuslinesByJob_Count(ByVal JobID As Integer) As Integer
        Dim retVal As Integer = 0

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnuslinesByJob_Count, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@JobID", DBDataType.SQ_INTEGER, JobID)
            DBActions.ExecScalarAsync(cDBCmd, retVal, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retVal
    End Function

    Public Enum enGetTurnusLinesOneWeek
        ID
        TurnusID
        Turnuswoche
        Tag
        SollArbeitszeit
        SollArbeitszeit_SumTag
        Beginn
        Ende
        TaetigkeitID
    End Enum
    ''' <summary>
    ''' Narrows the lines to one week number of the Turnus. Both the Turnus ID and the week are
    ''' bound as integers.
    ''' </summary>
    Public Function GetTurnusLinesOneWeek(ByVal intTurnusID As Integer, ByVal intTurnusWoche As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusLinesOneWeek

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusLinesOneWeek, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@TurnusID", DBDataType.SQ_INTEGER, intTurnusID)
            cDBCmd.AddParameter("@Turnuswoche", DBDataType.SQ_INTEGER, intTurnusWoche)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Follows the same scalar pattern as GetTurnuslinesByJob_Count: TurnusID starts at 0 and the
    ''' scalar for the user is returned.
    ''' </summary>
    Public Function GetActualTurnusHeaderID(ByVal intUID As Integer) As Integer
        Dim TurnusID As Integer = 0

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetActualTurnusHeaderID, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            DBActions.ExecScalarAsync(cDBCmd, TurnusID, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return TurnusID
    End Function

    ''' <summary>
    ''' Runs the delete command for the Turnus lines and passes DeleteHeader as an integer flag, so
    ''' the same command can also cover the header.
    ''' </summary>
    Public Sub DelOldTurnusDetails(ByVal intTurnusID As Integer, Optional ByVal DeleteHeader As Boolean = False)
        Dim iDeleteHeader As Integer = 0

        ' The command takes an integer, so True becomes 1 and the default False stays 0.
        If DeleteHeader Then iDeleteHeader = 1

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.DelOldTurnus, Base.Database.Database.Connection)
            cDBCmd.AddParameter("TurnusID", DBDataType.SQ_INTEGER, intTurnusID)
            cDBCmd.AddParameter("DeleteHeader", DBDataType.SQ_INTEGER, iDeleteHeader)
            DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Sub

    ''' <summary>
    ''' Header fields carry the prefix t_ at positions 0 to 10 and line fields carry tt_ at 11 to
    ''' 22. SetTurnusLinesV3 reads its input rows at these positions, for example tt_Tag at 14 and
    ''' tt_Ende at 21.
    ''' </summary>
    Public Enum enGetTurnusse
        t_ID
        t_Beginn
        t_Ende
        t_Rythmus
        t_Wochenstunden
        t_IsWeeklyDiff
        t_WeeklyDiff
        t_UseWorkweeks
        t_DateUpdate
        t_KVitem
        t_ExcludeLZ
        tt_ID
        tt_Turnuswoche
        tt_Weekorder
        tt_Tag
        tt_SollArbeitszeit
        tt_LZ50
        tt_LZ75
        tt_LZ100
        tt_SollArbeitszeit_SumTag
        tt_Beginn
        tt_Ende
        tt_TaetigkeitID
    End Enum
    ''' <summary>
    ''' Fills the combined header-and-line schema from mdlNewDT_Turnus for one user. Callers read it
    ''' by enGetTurnusse positions.
    ''' </summary>
    Public Function GetTurnusse(ByVal intUID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusse

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnusse, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' This enum matches enGetTurnusse at 0, 9, 10 and from 11 on. It places t_UserId at 1 and
    ''' shifts the other header fields through t_UseWorkweeks, at 2 to 8, one place later, and it
    ''' has no t_DateUpdate. Both enums keep tt_ID at 11 and tt_TaetigkeitID at 22.
    ''' </summary>
    Public Enum enGetTurnusseBetweenDates
        t_ID
        t_UserId
        t_Beginn
        t_Ende
        t_Rythmus
        t_Wochenstunden
        t_IsWeeklyDiff
        t_WeeklyDiff
        t_UseWorkweeks
        t_KVitem
        t_ExcludeLZ
        tt_ID
        tt_Turnuswoche
        tt_Weekorder
        tt_Tag
        tt_SollArbeitszeit
        tt_LZ50
        tt_LZ75
        tt_LZ100
        tt_SollArbeitszeit_SumTag
        tt_Beginn
        tt_Ende
        tt_TaetigkeitID
    End Enum
    ''' <summary>
    ''' IdType says what the Id argument of GetTurnusseBetweenDates means. It is sent as its
    ''' ordinal, 0 for UserId and 1 for CompanyId.
    ''' </summary>
    Public Enum IdType
        UserId
        CompanyId
    End Enum
    ''' <summary>
    ''' Reads flat rows that each pair a Turnus header with one of its lines for a user or a company
    ''' between two dates. It folds them into TurnusItem objects, each holding its TurnusLine list.
    ''' The locally built schema fixes the column types the row mapping below relies on.
    ''' </summary>
    Public Function GetTurnusseBetweenDates(Id As Integer, Type As IdType, Begin As Date, [End] As Date) As List(Of TurnusItem)
        Dim retDt As New DataTable
        With retDt.Columns
            .Add("t_ID", GetType(Integer))
            .Add("t_UserId", GetType(Integer))
            .Add("t_Beginn", GetType(Date))
            .Add("t_Ende", GetType(Date))
            .Add("t_Rythmus", GetType(Integer))
            .Add("t_Wochenstunden", GetType(Double))
            .Add("t_IsWeeklyDiff", GetType(Integer))
            .Add("t_WeeklyDiff", GetType(Double))
            .Add("t_UseWorkweeks", GetType(Integer))
            .Add("t_KVitem", GetType(Integer))
            .Add("t_ExcludeLZ", GetType(Integer))
            .Add("tt_ID", GetType(Integer))
            .Add("tt_Turnuswoche", GetType(Integer))
            .Add("tt_Weekorder", GetType(Integer))
            .Add("tt_Tag", GetType(Integer))
            .Add("tt_Sollarbeitszeit", GetType(Double))
            .Add("tt_LZ50", GetType(Double))
            .Add("tt_LZ75", GetType(Double))
            .Add("tt_LZ100", GetType(Double))
            .Add("tt_Sollarbeitszeit_SumTag", GetType(Double))
            .Add("tt_Beginn", GetType(TimeSpan))
            .Add("tt_Ende", GetType(TimeSpan))
            .Add("tt_TaetigkeitID", GetType(Integer))
        End With

        Using cmd As New DBCommand(CSQLCmd.Turnus.GetTurnusseBetweenDates, Database.Connection)
            cmd.AddParameter("@Id", DBDataType.SQ_INTEGER, Id)
            ' Type goes out as its enum integer, so the query receives 0 for UserId and 1 for
            ' CompanyId.
            cmd.AddParameter("@IdType", DBDataType.SQ_INTEGER, Type)
            ' Both bounds are cut to midnight. Unlike the deviation queries, the end date is not
            ' passed through ToEndOfDay.
            cmd.AddParameter("@Beginn", DBDataType.SQ_DATETIME, Begin.Date)
            cmd.AddParameter("@Ende", DBDataType.SQ_DATETIME, [End].Date)

            DBActions.ExecReaderAsync(cmd, retDt, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Dim retList As New List(Of TurnusItem)
        ' Any failed conversion stops the loop at that row. The message is shown and the
        ' exception is passed on to the caller, so no partial list is returned.
        Try
            If retDt.HasRows Then
                ' actId holds the header ID of the item added last, so rows must arrive grouped by
                ' t_ID. IDs 5, 5, 7 give two items with two lines and one line, while 5, 7, 5
                ' would give three items. Because actId starts at 0, a first row with t_ID 0 adds
                ' no item, and retList.Last then throws on the empty list.
                Dim actId As Integer = 0
                For Each row As DataRow In retDt.Rows
                    Dim tempId As Integer = DirectCast(row(0), Integer)
                    If actId <> tempId Then
                        actId = tempId
                        ' The header flags arrive as Integer and become Boolean by comparison with
                        ' 1, so only 1 is True. ExcludeLZ is set through the object initializer
                        ' instead of the constructor.
                        retList.Add(New TurnusItem(tempId, CInt(row(1)), CDate(row(2)), CDate(row(3)), CInt(row(4)), CDec(row(5)), CInt(row(6)) = 1, CDec(row(7)), CInt(row(8)), CInt(row(9))) With {.ExcludeLZ = CInt(row(10)) = 1})
                    End If
                    ' Every row adds one line to the item added last, including the row that just
                    ' opened a new header.
                    retList.Last.Lines.Add(New TurnusLine(CInt(row(11)), CInt(row(12)), CInt(row(13)), CInt(row(14)), CDec(row(15)), CDec(row(16)), CDec(row(17)), CDec(row(18)), CType(row(20), TimeSpan), CType(row(21), TimeSpan), CInt(row(22))))
                Next
            End If
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Befüllen des Rückgabewertes von GetTurnusseBetweenDates.")
            Throw
        End Try

        Return retList
    End Function

    ''' <summary>
    ''' This enum holds only a marker member. GetTurnus_MAKopie returns the GetTurnusse schema, so
    ''' its columns are read with enGetTurnusse.
    ''' </summary>
    Public Enum enGetTurnus_MAKopie
        PLEASE_USE_enGetTurnusse_INSTEAD
    End Enum
    Public Function GetTurnus_MAKopie(ByVal intUID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetTurnusse

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetTurnus_MAKopie, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@TurnusID", DBDataType.SQ_INTEGER, intUID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Writes a Turnus header from the given values and returns the scalar the command yields, read
    ''' as an Integer ID. intRetTurnusID starts at 0 before the scalar call.
    ''' </summary>
    Public Function SetTurnusHeaderV3(ByVal intTurnusID As Integer, ByVal intMitarbeiterID As Integer, ByVal Beginn As DateTime, ByVal intRythmus As Integer, ByVal dWS As Double, ByVal IsWeeklyDiff As Integer, ByVal WeeklyDiff As Decimal, ByVal UseWorkweeks As Boolean, ByVal KVitem As Integer, ByVal ExcludeLZ As Boolean) As Integer
        Dim intRetTurnusID As Integer = 0

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetTurnusHeaderV3, Base.Database.Database.Connection)
            cDBCmd.AddParameter("TurnusID", DBDataType.SQ_INTEGER, intTurnusID)
            cDBCmd.AddParameter("MitarbeiterID", DBDataType.SQ_INTEGER, intMitarbeiterID)
            ' Only the date part of Beginn is bound, so any time of day is dropped.
            cDBCmd.AddParameter("Beginn", DBDataType.SQ_DATETIME, Beginn.Date)
            cDBCmd.AddParameter("Rythmus", DBDataType.SQ_INTEGER, intRythmus)
            cDBCmd.AddParameter("Wochenstunden", DBDataType.SQ_DOUBLE, dWS)
            cDBCmd.AddParameter("IsWeeklyDiff", DBDataType.SQ_INTEGER, IsWeeklyDiff)
            ' WeeklyDiff is a Decimal but is bound with the double type, as dWS is.
            cDBCmd.AddParameter("WeeklyDiff", DBDataType.SQ_DOUBLE, WeeklyDiff)
            ' Convert.ToInt16 maps True to 1 and False to 0, the same encoding that ExcludeLZ gets
            ' two lines below through If.
            cDBCmd.AddParameter("UseWorkweeks", DBDataType.SQ_INTEGER, Convert.ToInt16(UseWorkweeks))
            cDBCmd.AddParameter("KVitem", DBDataType.SQ_INTEGER, KVitem)
            cDBCmd.AddParameter("ExcludeLZ", DBDataType.SQ_INTEGER, If(ExcludeLZ, 1, 0))
            DBActions.ExecScalarAsync(cDBCmd, intRetTurnusID, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return intRetTurnusID
    End Function

    ''' <summary>
    ''' Runs one command for the user and returns the Boolean result of ExecNonQueryAsync directly.
    ''' </summary>
    Public Function SetTurnusEnds(ByVal intUID As Integer) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetTurnusEnds, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

    ''' <summary>
    ''' Writes each row of dt as one Turnus line. It uses a single command whose parameters are
    ''' declared once with placeholder values and overwritten for each row. Input rows must follow
    ''' the enGetTurnusse layout, with the header ID at 0 and the tt_ values at 11 to 22, and the
    ''' other columns are ignored. An empty table writes nothing and returns True.
    ''' </summary>
    Public Function SetTurnusLinesV3(dt As DataTable) As Boolean
        Dim blnRet As Boolean = True
        Dim intNumAffected As Integer

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetTurnusLinesV3, Base.Database.Database.Connection)
            ' The placeholders only fix each parameter's name and type, and the loop replaces
            ' every value before the first execution. Beginn and Ende start as DBNull with the
            ' time type.
            cDBCmd.AddParameter("ID", DBDataType.SQ_INTEGER, 0)
            cDBCmd.AddParameter("TurnusID", DBDataType.SQ_INTEGER, 0)
            cDBCmd.AddParameter("Turnuswoche", DBDataType.SQ_INTEGER, 0)
            cDBCmd.AddParameter("WeekOrder", DBDataType.SQ_INTEGER, 0)
            cDBCmd.AddParameter("Tag", DBDataType.SQ_INTEGER, 0)
            cDBCmd.AddParameter("Sollarbeitszeit", DBDataType.SQ_DOUBLE, 0)
            cDBCmd.AddParameter("LZ50", DBDataType.SQ_DOUBLE, 0)
            cDBCmd.AddParameter("LZ75", DBDataType.SQ_DOUBLE, 0)
            cDBCmd.AddParameter("LZ100", DBDataType.SQ_DOUBLE, 0)
            cDBCmd.AddParameter("Sollarbeitszeit_SumTag", DBDataType.SQ_DOUBLE, 0)
            cDBCmd.AddParameter("Beginn", DBDataType.SQ_TIME, DBNull.Value)
            cDBCmd.AddParameter("Ende", DBDataType.SQ_TIME, DBNull.Value)
            cDBCmd.AddParameter("TaetigkeitID", DBDataType.SQ_INTEGER, 0)

            For Each drLine As DataRow In dt.Rows
                cDBCmd.SetParameter("ID", drLine.Item(11))
                cDBCmd.SetParameter("TurnusID", drLine.Item(0))
                cDBCmd.SetParameter("Turnuswoche", drLine.Item(12))
                cDBCmd.SetParameter("WeekOrder", drLine.Item(13))
                cDBCmd.SetParameter("Tag", drLine.Item(14))
                cDBCmd.SetParameter("Sollarbeitszeit", drLine.Item(15))
                cDBCmd.SetParameter("LZ50", drLine.Item(16))
                cDBCmd.SetParameter("LZ75", drLine.Item(17))
                cDBCmd.SetParameter("LZ100", drLine.Item(18))
                cDBCmd.SetParameter("Sollarbeitszeit_SumTag", drLine.Item(19))
                cDBCmd.SetParameter("Beginn", drLine.Item(20))
                cDBCmd.SetParameter("Ende", drLine.Item(21))
                cDBCmd.SetParameter("TaetigkeitID", drLine.Item(22))

                ' intNumAffected receives the row count of this execution and is checked right
                ' after it.
                DBActions.ExecNonQueryAsync(cDBCmd, intNumAffected, System.Reflection.MethodInfo.GetCurrentMethod().Name)
                ' A count of zero or less means the line was not written, so the loop stops at
                ' that row and the function returns False. Rows written before it stay written,
                ' because nothing here undoes them. For a failing Tag 3 in Woche 2, the message
                ' ends in (Tag 3, Woche 2) (SetTurnusLinesV3).
                If intNumAffected <= 0 Then
                    Base.ShowMessage.ShowMessage.Information("Tag konnte nicht geschrieben werden. (Tag " & cDBCmd.GetParameter("Tag").ToString & ", Woche " & cDBCmd.GetParameter("Turnuswoche").ToString & ") (SetTurnusLinesV3)", MessageImage.Information)
                    blnRet = False
                    Exit For
                End If
            Next
        End Using

        Return blnRet
    End Function

    ''' <summary>
    ''' Returns the scalar the query yields for the user on that calendar day, read as an Integer.
    ''' The time of CurrentDate is dropped before binding.
    ''' </summary>
    Public Function GetKV_OnDate(ByVal intUID As Integer, ByVal CurrentDate As DateTime) As Integer
        Dim retKV As Integer = 0

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetKV_OnDate, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            cDBCmd.AddParameter("@CurrentDate", DBDataType.SQ_DATETIME, CurrentDate.Date)
            DBActions.ExecScalarAsync(cDBCmd, retKV, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retKV
    End Function

    ''' <summary>
    ''' Works like SetTurnusEnds: one command per user, whose Boolean result is returned directly.
    ''' </summary>
    Public Function SetTurnusDiffLines(ByVal intUID As Integer) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetTurnusDiffLines, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

    ''' <summary>
    ''' These are the column names of the GetSollOhneTurnus_List result, from ID at 0 to Diff at 16.
    ''' </summary>
    Public Enum enGetSollOhneTurnus_List
        ID
        Tagesdatum
        Wochentag
        Zeiten
        SZ_SumTag
        Pause
        Netto_SumTag
        MABestaetigt
        ChefBestaetigt
        Status
        StatusFull
        Kommentar
        NameUpdate
        DateUpdate
        NameCreate
        DateCreate
        Diff
    End Enum
    ''' <summary>
    ''' Reads the user's days entered without a Turnus into the list schema from mdlNewDT_Turnus.
    ''' </summary>
    Public Function GetSollOhneTurnus_List(ByVal UID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetSollOhneTurnus_List

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetSollOhneTurnus_List, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, UID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Positions match the columns built in GetSollOhneTurnus_OnDate even where the names differ.
    ''' SZ is column 4, named SollArbeitszeit there, and SZ_SumTag is column 8.
    ''' </summary>
    Public Enum enGetSollOhneTurnus_OnDate
        ID
        Tagesdatum
        Beginn
        Ende
        SZ
        LZ50
        LZ75
        LZ100
        SZ_SumTag
        Pause
        TaetigkeitID
        TaetigkeitName
        GrundID
        GrundName
        Kommentar
        KommentarSichtbarkeit
        Status
    End Enum
    ''' <summary>
    ''' Beginn and Ende are String columns here, while GetSollZeiten_OnDate uses TimeSpan, so these
    ''' values arrive as text.
    ''' </summary>
    Public Function GetSollOhneTurnus_OnDate(ByVal intUID As Integer, ByVal dCurrentDate As Date) As DataTable
        Dim retDT As New DataTable
        With retDT.Columns
            .Add("ID", GetType(Integer))
            .Add("Tagesdatum", GetType(Date))
            .Add("Beginn", GetType(String))
            .Add("Ende", GetType(String))
            .Add("SollArbeitszeit", GetType(Double))
            .Add("LZ50", GetType(Double))
            .Add("LZ75", GetType(Double))
            .Add("LZ100", GetType(Double))
            .Add("SollArbeitszeit_SumTag", GetType(Double))
            .Add("Pause", GetType(Double))
            .Add("TaetigkeitID", GetType(Integer))
            .Add("Taetigkeit", GetType(String))
            .Add("GrundID", GetType(Integer))
            .Add("Grund", GetType(String))
            .Add("Kommentar", GetType(String))
            .Add("KommentarSichtbarkeit", GetType(Integer))
            .Add("Status", GetType(Integer))
        End With

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetSollOhneTurnus_OnDate, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            cDBCmd.AddParameter("@CurrentDate", DBDataType.SQ_DATETIME, dCurrentDate.Date)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Deletes the user's entry for that calendar day and passes CurrentUser.LogUserId for the
    ''' acting user. It returns the non-query result.
    ''' </summary>
    Public Function DelSollOhneTurnus_OnDate(ByVal intUID As Integer, ByVal CurrentDate As DateTime) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.DelSollOhneTurnus_OnDate, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            cDBCmd.AddParameter("@CurrentDate", DBDataType.SQ_DATETIME, CurrentDate.Date)
            cDBCmd.AddParameter("@LogUserId", DBDataType.SQ_INTEGER, CurrentUser.LogUserId)
            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

    ''' <summary>
    ''' Member order equals the columns built in GetDeviationsBetweenDates, from ID at 0 through
    ''' Kommentar at 18.
    ''' </summary>
    Public Enum enGetDeviationsBetweenDates
        ID
        MitarbeiterID
        Beginn
        Ende
        SollArbeitszeit
        LZ50
        LZ75
        LZ100
        JobID
        JobName
        IsBereitschaft
        AllIn
        IsTurnus1
        GrundID
        AbsenceIsIstzeit
        MABestaetigt
        ChefBestaetigt
        Status
        Kommentar
    End Enum
    ''' <summary>
    ''' Reads the user's deviation rows in a date range and maps each one to a DeviationLine. Each
    ''' line's job is resolved from the jobs of the company group. companyId serves only that lookup
    ''' and is not sent to the query. Status defaults to 0 and is bound as its integer.
    ''' </summary>
    Public Function GetDeviationsBetweenDates(UID As Integer, companyId As Integer, Beginn As Date, Ende As Date, Optional Status As DeviationState = 0) As List(Of DeviationLine)
        Dim retDt As New DataTable
        With retDt.Columns
            .Add("ID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("SollArbeitszeit", GetType(Double))
            .Add("LZ50", GetType(Double))
            .Add("LZ75", GetType(Double))
            .Add("LZ100", GetType(Double))
            .Add("JobID", GetType(Integer))
            .Add("JobName", GetType(String))
            .Add("IsBereitschaft", GetType(Integer))
            .Add("AllIn", GetType(Integer))
            .Add("IsTurnus1", GetType(Integer))
            .Add("GrundID", GetType(Integer))
            .Add("AbsenceIsIstzeit", GetType(Integer))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("Status", GetType(Integer))
            .Add("Kommentar", GetType(String))
        End With

        Using cmd As New DBCommand(CSQLCmd.Turnus.GetDeviationsBetweenDates, Database.Connection)
            cmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, UID)
            cmd.AddParameter("@Beginn", DBDataType.SQ_DATETIME, Beginn.Date)
            ' The end date is cut to midnight and then passed through ToEndOfDay, while the start
            ' keeps its midnight value.
            cmd.AddParameter("@Ende", DBDataType.SQ_DATETIME, [Ende].Date.ToEndOfDay)
            cmd.AddParameter("@Status", DBDataType.SQ_INTEGER, CInt(Status))

            DBActions.ExecReaderAsync(cmd, retDt, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        ' Jobs are loaded once before the loop, so each row's JobID in column 8 is resolved with
        ' jc.ById without another query. Columns 9 to 12 are not passed to DeviationLine.
        Dim jc As JobCollection = Job.ByCompanyGroup(companyId)
        Dim retList As New List(Of DeviationLine)
        Try
            If retDt.HasRows Then
                For Each row As DataRow In retDt.Rows
                    ' DirectCast needs the exact boxed type. A DBNull in either confirmation date
                    ' (15, 16) or any other cast column makes this row throw.
                    retList.Add(New DeviationLine(DirectCast(row(0), Integer), DirectCast(row(1), Integer), CDec(row(4)), CDec(row(5)), CDec(row(6)), CDec(row(7)), DirectCast(row(2), Date), DirectCast(row(3), Date), jc.ById(DirectCast(row(8), Integer)), DirectCast(row(13), GrundID), DirectCast(row(14), Integer) = 1, DirectCast(row(15), Date), DirectCast(row(16), Date), row(18).ToString, DirectCast(row(17), DeviationState)))
                Next
            End If
        Catch ex As Exception
            ' Errors while filling are shown and then passed on to the caller.
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Befüllen des Rückgabewertes von GetDeviationsBetweenDates.")
            Throw
        End Try

        Return retList
    End Function

    ''' <summary>
    ''' The layout is identical to enGetDeviationsBetweenDates, because both functions build the
    ''' same 19 columns.
    ''' </summary>
    Public Enum enGetDeviationsBetweenDatesCompany
        ID
        MitarbeiterID
        Beginn
        Ende
        SollArbeitszeit
        LZ50
        LZ75
        LZ100
        JobID
        JobName
        IsBereitschaft
        AllIn
        IsTurnus1
        GrundID
        AbsenceIsIstzeit
        MABestaetigt
        ChefBestaetigt
        Status
        Kommentar
    End Enum
    ''' <summary>
    ''' This is the company-wide variant. It filters by CompanyID instead of a user and takes jobs
    ''' from Job.ByCompany instead of the company group.
    ''' </summary>
    Public Function GetDeviationsBetweenDatesCompany(CompanyID As Integer, Beginn As Date, Ende As Date, Optional Status As DeviationState = 0) As List(Of DeviationLine)
        Dim retDt As New DataTable
        With retDt.Columns
            .Add("ID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("SollArbeitszeit", GetType(Double))
            .Add("LZ50", GetType(Double))
            .Add("LZ75", GetType(Double))
            .Add("LZ100", GetType(Double))
            .Add("JobID", GetType(Integer))
            .Add("JobName", GetType(String))
            .Add("IsBereitschaft", GetType(Integer))
            .Add("AllIn", GetType(Integer))
            .Add("IsTurnus1", GetType(Integer))
            .Add("GrundID", GetType(Integer))
            .Add("AbsenceIsIstzeit", GetType(Integer))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("Status", GetType(Integer))
            .Add("Kommentar", GetType(String))
        End With

        Using cmd As New DBCommand(CSQLCmd.Turnus.GetDeviationsBetweenDatesCompany, Database.Connection)
            cmd.AddParameter("@CompanyID", DBDataType.SQ_INTEGER, CompanyID)
            cmd.AddParameter("@Beginn", DBDataType.SQ_DATETIME, Beginn.Date)
            cmd.AddParameter("@Ende", DBDataType.SQ_DATETIME, [Ende].Date.ToEndOfDay)
            cmd.AddParameter("@Status", DBDataType.SQ_INTEGER, CInt(Status))

            DBActions.ExecReaderAsync(cmd, retDt, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        ' The same CompanyID drives both the query and the job lookup.
        Dim jc As JobCollection = Job.ByCompany(CompanyID)
        Dim retList As New List(Of DeviationLine)
        Try
            If retDt.HasRows Then
                For Each row As DataRow In retDt.Rows
                    ' CDate and CType(CInt(...)) convert where the per-user variant unboxes
                    ' directly. A DBNull in a date column still throws.
                    retList.Add(New DeviationLine(DirectCast(row(0), Integer), DirectCast(row(1), Integer), CDec(row(4)), CDec(row(5)), CDec(row(6)), CDec(row(7)), CDate(row(2)), CDate(row(3)), jc.ById(DirectCast(row(8), Integer)), CType(CInt(row(13)), GrundID), DirectCast(row(14), Integer) = 1, CDate(row(15)), CDate(row(16)), row(18).ToString, DirectCast(row(17), DeviationState)))
                Next
            End If
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Befüllen des Rückgabewertes von GetDeviationsBetweenDatesCompany.")
            Throw
        End Try

        Return retList
    End Function

    ''' <summary>
    ''' Writes one day without a Turnus for the user with all of its values and passes
    ''' CurrentUser.LogUserId. Unlike the reading functions, it binds Beginn and Ende with their
    ''' time parts.
    ''' </summary>
    Public Function SetSollOhneTurnus(ByVal intSollID As Integer, ByVal intUID As Integer, ByVal dblAZ As Double, ByVal dLZ50 As Double, ByVal dLZ75 As Double, ByVal dLZ100 As Double, ByVal dblSZSumTag As Double, ByVal dBeginn As DateTime, ByVal dEnde As DateTime, ByVal intTaetigkeitID As Integer, ByVal intGrundID As Integer, ByVal dMABestaetigt As Date, ByVal dChefBestaetigt As Date, ByVal strKommentar As String, KommentarSichtbarkeit As CommentVisibilityTypes, Sts As DeviationState) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetSollOhneTurnus, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@ID", DBDataType.SQ_INTEGER, intSollID)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, intUID)
            cDBCmd.AddParameter("@SollArbeitszeit", DBDataType.SQ_DOUBLE, dblAZ)
            ' The LZ arguments are already Double, so CDbl leaves them unchanged.
            cDBCmd.AddParameter("@LZ50", DBDataType.SQ_DOUBLE, CDbl(dLZ50))
            cDBCmd.AddParameter("@LZ75", DBDataType.SQ_DOUBLE, CDbl(dLZ75))
            cDBCmd.AddParameter("@LZ100", DBDataType.SQ_DOUBLE, CDbl(dLZ100))
            cDBCmd.AddParameter("@SollArbeitszeit_SumTag", DBDataType.SQ_DOUBLE, dblSZSumTag)
            cDBCmd.AddParameter("@Beginn", DBDataType.SQ_DATETIME, dBeginn)
            cDBCmd.AddParameter("@Ende", DBDataType.SQ_DATETIME, dEnde)
            cDBCmd.AddParameter("@TaetigkeitID", DBDataType.SQ_INTEGER, intTaetigkeitID)
            cDBCmd.AddParameter("@GrundID", DBDataType.SQ_INTEGER, intGrundID)
            cDBCmd.AddParameter("@MABestaetigt", DBDataType.SQ_DATETIME, dMABestaetigt)
            cDBCmd.AddParameter("@ChefBestaetigt", DBDataType.SQ_DATETIME, dChefBestaetigt)
            cDBCmd.AddParameter("@Kommentar", DBDataType.SQ_VARCHAR, strKommentar)
            ' KommentarSichtbarkeit is bound as its integer value, while Sts, two lines below, is
            ' handed over as the enum itself.
            cDBCmd.AddParameter("@KommentarSichtbarkeit", DBDataType.SQ_INTEGER, CInt(KommentarSichtbarkeit))
            cDBCmd.AddParameter("@Status", DBDataType.SQ_INTEGER, Sts)
            cDBCmd.AddParameter("@LogUserId", DBDataType.SQ_INTEGER, CurrentUser.LogUserId)

            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

    Public Enum enGetSollOhneTurnus_ChefList
        MitarbeiterID
        Name
        Funktion
        Tagesdatum
        Wochentag
        Zeiten
        SZ_SumTag
        Kommentar
        MABestaetigt
        ChefBestaetigt
        Status
        StatusFull
    End Enum
    Public Function GetSollOhneTurnus_ChefList(ByVal FirmaID As Integer) As DataTable
        Dim retDT As DataTable = NewDT.Turnus.mdlNewDT_Turnus.GetSollOhneTurnus_ChefList

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.GetSollOhneTurnus_ChefList, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@FirmaID", DBDataType.SQ_INTEGER, FirmaID)
            DBActions.ExecReaderAsync(cDBCmd, retDT, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using

        Return retDT
    End Function

    ''' <summary>
    ''' Sets the status of the user's day and binds a log text built from the sender name and the
    ''' status name. A sender X with a status member named Y gives "X - setze Status Y", and a Sts
    ''' value with no enum member prints as its number.
    ''' </summary>
    Public Function SetSollOhneTurnus_Status(ByVal MitarbeiterID As Integer, ByVal dTagesdatum As Date, ByVal Sts As DeviationState, ByVal strSenderName As String) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetSollOhneTurnus_Status, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, MitarbeiterID)
            ' The day is bound with the date type after its time part is removed.
            cDBCmd.AddParameter("@Tagesdatum", DBDataType.SQ_DATE, dTagesdatum.Date)
            cDBCmd.AddParameter("@Status", DBDataType.SQ_INTEGER, Sts)
            cDBCmd.AddParameter("Aktion_log", DBDataType.SQ_VARCHAR, strSenderName & " - setze Status " & Sts.ToString)
            cDBCmd.AddParameter("@LogUserId", DBDataType.SQ_INTEGER, CurrentUser.LogUserId)

            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

    ''' <summary>
    ''' Works like SetSollOhneTurnus_Status but also binds a comment, and it builds the log text the
    ''' same way.
    ''' </summary>
    Public Function SetSollOhneTurnus_StatusMitKommentar(ByVal MitarbeiterID As Integer, ByVal strKommentar As String, ByVal dTagesdatum As Date, Sts As DeviationState, ByVal strSenderName As String) As Boolean

        Using cDBCmd As New Base.Database.DBCommand(CSQLCmd.Turnus.SetSollOhneTurnus_StatusMitKommentar, Base.Database.Database.Connection)
            cDBCmd.AddParameter("@MitarbeiterID", DBDataType.SQ_INTEGER, MitarbeiterID)
            cDBCmd.AddParameter("@Tagesdatum", DBDataType.SQ_DATE, dTagesdatum.Date)
            cDBCmd.AddParameter("@Status", DBDataType.SQ_INTEGER, Sts)
            cDBCmd.AddParameter("@Kommentar", DBDataType.SQ_VARCHAR, strKommentar)
            cDBCmd.AddParameter("Aktion_log", DBDataType.SQ_VARCHAR, strSenderName & " - setze Status " & Sts.ToString)
            cDBCmd.AddParameter("@LogUserid", DBDataType.SQ_INTEGER, CurrentUser.LogUserId)

            Return DBActions.ExecNonQueryAsync(cDBCmd, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Using
    End Function

End Module
End Namespace
