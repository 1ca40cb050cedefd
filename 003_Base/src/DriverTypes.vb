' Selects the database driver kind, with a readable driver name in each Description.
Imports System.ComponentModel

Public Enum DriverTypes As Integer
    NotSet = -1
    <Description("MySQL ODBC 3.51 Driver")>
    ODBC = 0
    <Description("MySQL NET/Connector")>
    AdoNET = 1
    ''' <summary>
    ''' An alias with AdoNET's value 1, so the two compare equal.
    ''' </summary>
    MySql = AdoNET
End Enum
