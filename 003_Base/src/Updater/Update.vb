Namespace Updater
Public Enum DownloadResult
    DownloadOK
    DownloadCancelled
    DownloadFailed = 50
    ''' <summary>
    ''' Implicitly 51, as it follows DownloadFailed.
    ''' </summary>
    DeleteOldFileFailed
    ''' <summary>
    ''' The installer file is there again right before the download; the download may be retried.
    ''' </summary>
    FileExistsRetry
    UnhandledException = 1337
    Success = DownloadOK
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
    UpdateOptional = OptionalUpdateAvailable
    UpdateRequired = ForcedUpdateAvailable
    ''' <summary>The running version is below the minimum and so is the offered one: no login, no update.</summary>
    DevVersion = VersionToOld
    NoResult = UpdateCheckFailed
End Enum
End Namespace
