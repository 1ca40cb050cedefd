Namespace Updater
Public Enum DownloadResult
    DownloadOK
    DownloadCancelled
    DownloadFailed = 50
    ''' <summary>
    ''' Implicitly 51, as it follows DownloadFailed.
    ''' </summary>
    DeleteOldFileFailed
    UnhandledException = 1337
End Enum

Public Enum UpdateState
    Unchecked = -1
    ''' <summary>
    ''' Implicitly 0 after Unchecked = -1, so an unset variable reads NoUpdate.
    ''' </summary>
    NoUpdate
    OptionalUpdateAvailable
    ForcedUpdateAvailable
    VersionToOld
    UpdateCheckFailed = 99
End Enum
End Namespace
