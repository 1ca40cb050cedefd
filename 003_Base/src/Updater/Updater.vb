Namespace Updater
    Public Module Updater
        ''' <summary>
        ''' With True, CurrentVersion and the WebUpdater versions leave the revision out.
        ''' </summary>
        Public UseShortVersion As Boolean = False

        ''' <summary>
        ''' Version of the running program.
        ''' </summary>
        Public Function CurrentVersion() As Version
            Dim v As Version = If(Reflection.Assembly.GetEntryAssembly(), GetType(Updater).Assembly).GetName().Version
            If UseShortVersion Then Return New Version(v.Major, v.Minor, v.Build)
            Return v
        End Function
    End Module
End Namespace
