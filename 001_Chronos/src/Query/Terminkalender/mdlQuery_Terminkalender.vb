' Loads calendar entries as Windows.Forms.Calendar items and writes or deletes them one at a time.
' Each getter fills a table shaped by NewDT's Terminkalender definitions and hands it to
' ConvertToCalenderItem, which builds the items against the supplied calendar. The table is
' filtered by employee ID, by FGID, or by FGID within a date range. SetItem and DelItem accept
' either a CalendarItem or its raw fields and return the integer the non-query call leaves in a
' local that starts at 0. Base.Extensions supplies HasRows, ToStartOfDay and ToEndOfDay used here.
Imports Base.Extensions

Namespace Query.Terminkalender
Module mdlQuery_Terminkalender

#Region "Helper Sub/Func"


    ''' <summary>
    ''' Column ordinals read by ConvertToCalenderItem. Their order must match the column order of
    ''' the loaded table, since rows are read by position; only ARGB is read by name.
    ''' </summary>
    Private Enum enGetItems
        ID
        StartTime
        EndTime
        ARGB
        Subject
        PatternStyle
        PatternARGB
        LastEditor_MitarbeiterID
        LastEditor_Name
        Body
        DateUpdate

    End Enum

    Private Enum enGetItemsByFG
        USE_enGetItems
    End Enum

    ''' <summary>
    ''' Builds one CalendarItem per row, attached to the given calendar. Start, end and subject go
    ''' to the constructor, and the rest is set afterwards.
    ''' </summary>
    Private Function ConvertToCalenderItem(ByVal calendar As Windows.Forms.Calendar.Calendar,
                       ByVal dt As DataTable) As List(Of Windows.Forms.Calendar.CalendarItem)

        Dim result As New List(Of Windows.Forms.Calendar.CalendarItem)

        ' An empty table gives an empty list, never Nothing.
        If dt.HasRows Then
            For Each _Row As DataRow In dt.Rows

                Dim CalenderItem As Windows.Forms.Calendar.CalendarItem = _
                    New Windows.Forms.Calendar.CalendarItem(calendar,
                                                            Convert.ToDateTime(_Row(enGetItems.StartTime)),
                                                            Convert.ToDateTime(_Row(enGetItems.EndTime)),
                                                            _Row(enGetItems.Subject).ToString)

                With CalenderItem
                    .ItemID = _Row(enGetItems.ID)
                    .Body = _Row(enGetItems.Body).ToString
                    .LastEditorID = _Row(enGetItems.LastEditor_MitarbeiterID)
                    .LastEditor = _Row(enGetItems.LastEditor_Name).ToString
                    ' PatternStyle is stored as the HatchStyle number and cast back. PatternARGB
                    ' goes through Color.FromArgb, so -16776961 becomes opaque blue (A=255, R=0,
                    ' G=0, B=255).
                    .Pattern = CType(_Row(enGetItems.PatternStyle), System.Drawing.Drawing2D.HatchStyle)
                    .PatternColor = System.Drawing.Color.FromArgb(_Row(enGetItems.PatternARGB))
                    .DateUpdate = CDate(_Row(enGetItems.DateUpdate))
                    .inDatabase = True
                    .IsSaved = True
                End With

                ' An ARGB of 0 leaves the item's colours as constructed. Any other value is
                ' applied through ApplyColor, and the same colour is given to ForeColor.Invert_BW.
                If CInt(_Row("ARGB")) <> 0 Then
                    CalenderItem.ApplyColor(System.Drawing.Color.FromArgb(CInt(_Row("ARGB"))))
                    CalenderItem.ForeColor.Invert_BW(System.Drawing.Color.FromArgb(CInt(_Row("ARGB"))))
                End If

                result.Add(CalenderItem)
            Next
        End If

        Return result
    End Function

#End Region


    Public Function GetItems(ByVal calendar As Windows.Forms.Calendar.Calendar,
                             ByVal inMitarbeiterID As Integer) As List(Of Windows.Forms.Calendar.CalendarItem)

        ' The empty table comes pre-shaped from NewDT; the reader fills it, and
        ' ConvertToCalenderItem then reads its columns by position.
        Dim dt As DataTable = NewDT.Terminkalender.mdlNewDT_Terminkalender.GetItems

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Terminkalender.GetItems, Base.Database.Database.Connection)
            cmd.AddParameter("MitarbeiterID", Base.Database.DBDataType.Int32, inMitarbeiterID)

            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return ConvertToCalenderItem(calendar, dt)
    End Function

    Public Function GetItemsByFG(ByVal calendar As Windows.Forms.Calendar.Calendar,
                                 ByVal FGID As Integer) As List(Of Windows.Forms.Calendar.CalendarItem)

        Dim dt As DataTable = NewDT.Terminkalender.mdlNewDT_Terminkalender.GetItemsByFG

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Terminkalender.GetItemsByFG, Base.Database.Database.Connection)
            cmd.AddParameter("FirmengruppeID", Base.Database.DBDataType.Int32, FGID)

            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return ConvertToCalenderItem(calendar, dt)
    End Function

    ''' <summary>
    ''' Same as the two-argument overload, but it uses the between-dates command and adds StartDate
    ''' and EndDate parameters.
    ''' </summary>
    Public Function GetItemsByFG(ByVal calendar As Windows.Forms.Calendar.Calendar,
                                 ByVal FGID As Integer,
                                 ByVal startDate As Date,
                                 ByVal endDate As Date) As List(Of Windows.Forms.Calendar.CalendarItem)

        Dim dt As DataTable = NewDT.Terminkalender.mdlNewDT_Terminkalender.GetItemsByFG

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Terminkalender.GetItemsByFGBetweenDates, Base.Database.Database.Connection)
            cmd.AddParameter("FirmengruppeID", Base.Database.DBDataType.Int32, FGID)
            cmd.AddParameter("StartDate", Base.Database.DBDataType.DateTime, startDate.ToStartOfDay())
            cmd.AddParameter("EndDate", Base.Database.DBDataType.DateTime, endDate.ToEndOfDay())

            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return ConvertToCalenderItem(calendar, dt)
    End Function


    Public Function SetItem(ByVal calItem As Windows.Forms.Calendar.CalendarItem) As Integer
        ' Flattens the item into the fields that ConvertToCalenderItem reads back:
        ' BackgroundColor.ToArgb fills ARGB, Text fills Subject, and the Pattern enum is sent as
        ' its integer.
        Return SetItem(calItem.ItemID, calItem.StartDate, calItem.EndDate,
                       calItem.BackgroundColor.ToArgb, calItem.Text, CInt(calItem.Pattern),
                       calItem.PatternColor.ToArgb, calItem.LastEditorID, calItem.Body, calItem.DateUpdate)

    End Function
    ''' <summary>
    ''' iARBG carries the item's background ARGB; a value of 0 reads back as no colour in
    ''' ConvertToCalenderItem.
    ''' </summary>
    Public Function SetItem(ByVal iID As Integer,
                            ByVal dStartDate As Date,
                            ByVal dEndDate As Date,
                            ByVal iARBG As Integer,
                            ByVal strSubject As String,
                            ByVal iPatternStyle As Integer,
                            ByVal iPatternARGB As Integer,
                            ByVal iUID_LastEditor As Integer,
                            ByVal strBody As String,
                            ByVal dDateUpdate As Date) As Integer

        Dim result As Integer = 0

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Terminkalender.SetItem, Base.Database.Database.Connection)

            cmd.AddParameter("ID", Base.Database.DBDataType.Int32, iID)
            cmd.AddParameter("StartTime", Base.Database.DBDataType.DateTime, dStartDate)
            cmd.AddParameter("EndTime", Base.Database.DBDataType.DateTime, dEndDate)
            cmd.AddParameter("ARGB", Base.Database.DBDataType.Int32, iARBG)
            cmd.AddParameter("Subject", Base.Database.DBDataType.String, strSubject)
            cmd.AddParameter("PatternStyle", Base.Database.DBDataType.Int32, iPatternStyle)
            cmd.AddParameter("PatternARGB", Base.Database.DBDataType.Int32, iPatternARGB)
            cmd.AddParameter("lastEditor_MitarbeiterID", Base.Database.DBDataType.Int32, iUID_LastEditor)
            cmd.AddParameter("Body", Base.Database.DBDataType.String, strBody)
            cmd.AddParameter("DateUpdate", Base.Database.DBDataType.DateTime, dDateUpdate)

            ' ExecNonQueryAsync receives result to fill; if it leaves it untouched, the method
            ' returns 0.
            Base.DBActions.ExecNonQueryAsync(cmd, result, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return result
    End Function

    Public Function DelItem(ByVal calItem As Windows.Forms.Calendar.CalendarItem) As Integer
        ' Only the item's ID is used; every other field is ignored for deletion.
        Return DelItem(calItem.ItemID)
    End Function
    Public Function DelItem(ByVal iID As Integer) As Integer
        Dim RetVal As Integer = 0

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Terminkalender.DelItem, Base.Database.Database.Connection)
            cmd.AddParameter("ItemID", Base.Database.DBDataType.Int32, iID)
            ' As in SetItem, RetVal stays 0 unless the call fills it.
            Base.DBActions.ExecNonQueryAsync(cmd, RetVal, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return RetVal
    End Function
End Module
End Namespace
