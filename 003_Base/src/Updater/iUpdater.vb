' Contract for an update component: three operations, plus four read-only properties that report
' its UpdateState, whether an update is available, whether the version has expired, and the
' offered Version.
Namespace Updater
Public Interface iUpdater

#Region "Methods"

    Sub RefreshStatus()
    Function InstallUpdate() As Boolean
    Sub CleanupUpdateDirectory()

#End Region

#Region "Properties"

    ReadOnly Property UpdateStatus As UpdateState
    ReadOnly Property UpdateAvailable As Boolean
    ReadOnly Property VersionExpired As Boolean
    ReadOnly Property UpdateVersion As Version

#End Region

End Interface
End Namespace
