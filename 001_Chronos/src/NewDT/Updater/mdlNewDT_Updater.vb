Namespace NewDT.Updater
Module mdlNewDT_Updater

    ''' <summary>
    ''' Returns a new DataTable that has columns but no rows, so callers add rows themselves; the
    ''' version columns are typed Integer, so values set in them must convert to Integer.
    ''' </summary>
    Function GetVersions() As DataTable
        Dim dt As DataTable = New DataTable

        With dt.Columns
            .Add("Major", GetType(Integer))
            .Add("Minor", GetType(Integer))
            .Add("Release", GetType(Integer))
            .Add("Build", GetType(Integer))

            ' A second four-part Integer group with the min prefix, in the same order as the first
            ' group.
            .Add("minMajor", GetType(Integer))
            .Add("minMinor", GetType(Integer))
            .Add("minRelease", GetType(Integer))
            .Add("minBuild", GetType(Integer))

            ' Unless set, both columns hold DBNull in new rows.
            .Add("Changelog", GetType(String))
            .Add("DateUpdate", GetType(Date))
        End With

        Return dt

    End Function

End Module
End Namespace
