' Defines empty calendar item tables with start and end times, Integer colour and pattern fields,
' a subject, a body and last-editor details.
Namespace NewDT.Terminkalender
Module mdlNewDT_Terminkalender

    Function GetItems() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("StartTime", GetType(Date))
            ' EndTime is a separate Date column, and nothing in this table requires it to follow
            ' StartTime.
            .Add("EndTime", GetType(Date))
            .Add("ARGB", GetType(Integer))
            .Add("Subject", GetType(String))
            .Add("PatternStyle", GetType(Integer))
            .Add("PatternARGB", GetType(Integer))
            .Add("LastEditorID", GetType(Integer))
            .Add("LastEditorName", GetType(String))
            .Add("Body", GetType(String))
            .Add("DateUpdate", GetType(Date))
        End With

        Return dt
    End Function


    ''' <summary>
    ''' Has the same columns, order and types as GetItems but is built separately, so rows from one
    ''' can be imported into the other by column name.
    ''' </summary>
    Function GetItemsByFG() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("StartTime", GetType(Date))
            .Add("EndTime", GetType(Date))
            .Add("ARGB", GetType(Integer))
            .Add("Subject", GetType(String))
            .Add("PatternStyle", GetType(Integer))
            .Add("PatternARGB", GetType(Integer))
            .Add("LastEditorID", GetType(Integer))
            .Add("LastEditorName", GetType(String))
            .Add("Body", GetType(String))
            .Add("DateUpdate", GetType(Date))
        End With

        Return dt
    End Function

End Module
End Namespace
