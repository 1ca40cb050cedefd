' Loads and saves key/value settings, once per employee and once per company. The getters fill a
' table laid out by NewDT's GetSettings definition. The setters reuse one command for every
' dictionary entry, stop at the first failed write and then empty the caller's dictionary.
Namespace Query.Settings
Module mdlQuery_Settings

    ''' <summary>
    ''' Ordinals Key = 0 and Value = 1, named after the two columns of the GetSettings table.
    ''' </summary>
    Public Enum enGetSettings
        Key
        Value
    End Enum

    Public Function GetSettings(ByVal inMitarbeiterID As Integer) As DataTable

        Dim dt As DataTable = NewDT.Settings.mdlNewDT_Settings.GetSettings

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Settings.GetSettings, Base.Database.Database.Connection)
            cmd.AddParameter("MitarbeiterID", Base.Database.DBDataType.Int32, inMitarbeiterID)
            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return dt
    End Function

    Public Function SetSettings(ByVal MitarbeiterID As Integer, ByRef dic As Dictionary(Of String, String)) As Boolean

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Settings.SetSettings, Base.Database.Database.Connection)
            cmd.AddParameter("MitarbeiterID", Base.Database.DBDataType.Int32, MitarbeiterID)
            ' Placeholders so both parameters exist; SetParameter replaces their values for each
            ' entry while the same command is reused.
            cmd.AddParameter("Key", Base.Database.DBDataType.String, "")
            cmd.AddParameter("Value", Base.Database.DBDataType.String, "")

            For Each item As KeyValuePair(Of String, String) In dic
                cmd.SetParameter("Key", item.Key)
                cmd.SetParameter("Value", item.Value)

                ' The function's own name is its return variable; with an empty dictionary the
                ' loop never runs and the result stays False.
                SetSettings = Base.DBActions.ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod().Name)

                If Not SetSettings Then Exit For
            Next

            ' Runs whether or not a write failed. If the second of five entries fails, the first
            ' has already been written and the other four are gone from the caller's dictionary.
            dic.Clear()

            Return SetSettings
        End Using
    End Function

#Region "Comp"

    Public Enum enGetSettings_Comp
        Key
        Value
    End Enum

    Public Function GetSettings_Comp(ByVal intFirmaID As Integer) As DataTable

        ' Reuses the per-employee layout, so enGetSettings_Comp ordinals line up with
        ' enGetSettings.
        Dim dt As DataTable = NewDT.Settings.mdlNewDT_Settings.GetSettings

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Settings.GetSettings_Comp, Base.Database.Database.Connection)
            cmd.AddParameter("FirmaID", Base.Database.DBDataType.Int32, intFirmaID)
            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return dt
    End Function

    Public Function SetSettings_Comp(ByVal intFirmaID As Integer, ByRef dic As Dictionary(Of String, String)) As Boolean

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Settings.SetSettings_Comp, Base.Database.Database.Connection)

            cmd.AddParameter("FirmaID", Base.Database.DBDataType.Int32, intFirmaID)
            cmd.AddParameter("Key", Base.Database.DBDataType.String, "")
            cmd.AddParameter("Value", Base.Database.DBDataType.String, "")

            For Each item As KeyValuePair(Of String, String) In dic
                cmd.SetParameter("Key", item.Key)
                cmd.SetParameter("Value", item.Value)

                SetSettings_Comp = Base.DBActions.ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod().Name)

                If Not SetSettings_Comp Then Exit For
            Next

            dic.Clear()

            Return SetSettings_Comp
        End Using

    End Function

#End Region


End Module
End Namespace
