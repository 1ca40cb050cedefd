Imports System.Reflection

''' <summary>
''' Name, folder and version of the running program (the entry assembly; Base itself when there is
''' none, e.g. under a test host).
''' </summary>
Public Module CurrentApplication
    Private ReadOnly Property AppAssembly As Assembly
        Get
            Return If(Assembly.GetEntryAssembly(), GetType(CurrentApplication).Assembly)
        End Get
    End Property

    Public Function Name() As String
        Return AppAssembly.GetName().Name
    End Function

    ''' <summary>
    ''' Folder of the program, without a trailing separator.
    ''' </summary>
    Public Function StartUpPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' Major.Minor.Build, with WithRevision also ".Revision".
    ''' </summary>
    Public Function VersionStringShort(WithRevision As Boolean) As String
        Dim v As Version = AppAssembly.GetName().Version
        Return If(WithRevision, v.ToString(4), v.ToString(3))
    End Function
End Module
