' Reads and writes named settings in a param table keyed by computer name, section and name.
' Global settings use an empty computer name, while machine settings use
' SessionHelper.ComputerName. Both go through GetParam and SaveParam, which run the statements
' from ParamsSql with the current connection string. The Try methods return False when nothing
' usable is stored, and they can write the caller's current value back as the stored default.
Imports MySql.Data.MySqlClient
Imports Base.Database45

Namespace Solvodex
Public Class Params

    Public Shared Function TryGlobal(section As String, name As String, ByRef value As Boolean) As Boolean
        Dim sVal As String = Nothing
        If Params.TryGlobal(section, name, sVal, False) = True Then
            ' Any stored text other than "true" or "1", in any case, gives False. The method still
            ' returns True because a value was found.
            value = (sVal.ToLower = "true" OrElse sVal.ToLower = "1")
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function TryGlobal(section As String, name As String, ByRef value As Integer) As Boolean
        Dim sval As String = Nothing
        ' AndAlso leaves value untouched when nothing is stored. If stored text is not an integer,
        ' TryParse sets value to 0 and the method returns False.
        If Params.TryGlobal(section, name, sval, False) = True AndAlso Integer.TryParse(sval, value) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function TryGlobal(section As String, name As String, ByRef value As String) As Boolean
        Return TryGlobal(section, name, value, False)
    End Function

    ''' <summary>
    ''' For the calling function the difference between "DB does not have the param" or "No result form DB", does not matter.
    ''' In this case value = nothing
    ''' </summary>
    ''' <returns>Returns false if no result from DB, else true</returns>
    Public Shared Function TryGlobal(section As String, name As String, ByRef value As String, saveOnFail As Boolean) As Boolean
        Dim Val As String = GetParam("", section, name)
        If Val Is Nothing Then
            ' The caller's incoming value is what gets saved, so setting a default in value before
            ' the call seeds the table with it.
            If saveOnFail = True Then
                SaveGlobal(section, name, value)
            End If
            Return False
        Else
            value = Val
            Return True
        End If

    End Function

    Public Shared Sub SaveGlobal(section As String, name As String, value As String)
        SaveParam("", section, name, value)
    End Sub

    Public Shared Function TryMachine(section As String, name As String, ByRef value As String) As Boolean
        Return TryMachine(section, name, value, False)
    End Function

    Public Shared Function TryMachine(section As String, name As String, ByRef value As String, saveOnFail As Boolean) As Boolean
        Dim Val As String = GetParam(SessionHelper.ComputerName, section, name)
        If Val Is Nothing Then
            If saveOnFail = True Then
                SaveMaschine(section, name, value)
            End If
            Return False
        Else
            value = Val
            Return True
        End If
    End Function

    Public Shared Function TryMachine(section As String, name As String, ByRef value As Integer) As Boolean
        Return TryMachine(section, name, value, False)
    End Function

    Public Shared Function TryMachine(section As String, name As String, ByRef value As Integer, saveOnFail As Boolean) As Boolean
        Dim Val As String = GetParam(SessionHelper.ComputerName, section, name)
        If Val Is Nothing Then
            If saveOnFail = True Then
                ' The integer is saved as text, in the same Value parameter that every setting
                ' uses.
                SaveMaschine(section, name, value.ToString)
            End If
            Return False
        Else
            ' Like the global Integer overload, text that is not an integer returns False.
            Return Integer.TryParse(Val, value)
        End If

    End Function

    Public Shared Sub SaveMaschine(section As String, name As String, value As String)
        SaveParam(SessionHelper.ComputerName, section, name, value)
    End Sub

    Private Shared Function GetParam(computername As String, section As String, name As String) As String
        Dim p As New List(Of MySqlParameter)
        p.Add(AddMySqlParamWithValue("Computername", MySqlDbType.VarChar, computername))
        p.Add(AddMySqlParamWithValue("Section", MySqlDbType.VarChar, section))
        p.Add(AddMySqlParamWithValue("Name", MySqlDbType.VarChar, name))
        ' ExecuteScalar gives Nothing when no row matches and DBNull for a NULL value. TryCast
        ' turns both into Nothing, which the callers treat as not found.
        Return TryCast(MySqlHelper.ExecuteScalar(ConnectionString.ConnectionString.ToString, ParamsSql.GetParam, p.ToArray), String)
    End Function

    Private Shared Sub SaveParam(computername As String, section As String, name As String, value As String)
        Dim p As New List(Of MySqlParameter)
        p.Add(AddMySqlParamWithValue("Computername", MySqlDbType.VarChar, computername))
        p.Add(AddMySqlParamWithValue("Section", MySqlDbType.VarChar, section))
        p.Add(AddMySqlParamWithValue("Name", MySqlDbType.VarChar, name))
        p.Add(AddMySqlParamWithValue("Value", MySqlDbType.VarChar, value))

        ' REPLACE INTO deletes any existing row that clashes with the new one on a unique key and
        ' then inserts it. The server's NOW() sets dateupdate.
        MySqlHelper.ExecuteNonQuery(ConnectionString.ConnectionString.ToString, ParamsSql.SaveParam, p.ToArray)
    End Sub

End Class
End Namespace
