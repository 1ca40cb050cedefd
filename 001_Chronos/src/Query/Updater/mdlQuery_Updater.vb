' Fetches version rows for one release type into a table laid out by NewDT's GetVersions.
Namespace Query.Updater
Module mdlQuery_Updater

    ''' <summary>
    ''' Column ordinals of that table: the current version parts, then the minimum version parts,
    ''' then Changelog and DateUpdate.
    ''' </summary>
    Public Enum enGetVersions
        Major
        Minor
        Release
        Build
        minMajor
        minMinor
        minRelease
        minBuild
        Changelog
        DateUpdate
    End Enum

    Public Function GetVersions(ByVal strReleaseType As String) As DataTable

        Dim dt As DataTable = NewDT.Updater.mdlNewDT_Updater.GetVersions

        Dim sql As String = CSQLCmd.Updater.GetVersions

        Using cmd As New Base.Database.DBCommand(sql, Base.Database.Database.Connection)
            cmd.AddParameter("ReleaseType", Base.Database.DBDataType.String, strReleaseType)
            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return dt
    End Function
End Module
End Namespace
