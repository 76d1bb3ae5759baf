' Describes the OneDrive client to the sync layer: fixed names, an executable found among five
' candidate paths, and root folders taken from configuration. Roots are canonicalized and filtered
' to existing folders once, at construction, so DiscoverSyncRoots reflects that moment while
' IsValidSyncRoot checks the disk on every call.
Option Strict On
Option Explicit On


''' <summary>
''' OneDrive provider using candidate executable paths and configured roots.
''' </summary>
Public NotInheritable Class OneDriveLocalSyncProvider
    Implements ILocalSyncProvider

    ''' <summary>
    ''' The five path fields are stored unchecked; their order here matches the search priority used
    ''' by DiscoverExecutable.
    ''' </summary>
    Private ReadOnly _runningExecutablePath As String
    Private ReadOnly _localAppDataExecutablePath As String
    Private ReadOnly _programFilesExecutablePath As String
    Private ReadOnly _programFilesX86ExecutablePath As String
    Private ReadOnly _fallbackExecutablePath As String
    Private ReadOnly _configuredRoots As IList(Of String)

    ''' <summary>
    ''' Initializes discovery inputs and canonical configured OneDrive roots.
    ''' </summary>
    Public Sub New(runningExecutablePath As String,
                   localAppDataExecutablePath As String,
                   programFilesExecutablePath As String,
                   programFilesX86ExecutablePath As String,
                   fallbackExecutablePath As String,
                   configuredRoots As IEnumerable(Of String))
        _runningExecutablePath = runningExecutablePath
        _localAppDataExecutablePath = localAppDataExecutablePath
        _programFilesExecutablePath = programFilesExecutablePath
        _programFilesX86ExecutablePath = programFilesX86ExecutablePath
        _fallbackExecutablePath = fallbackExecutablePath
        ' A root created after construction never appears in DiscoverSyncRoots; a null list yields
        ' no roots.
        _configuredRoots = LocalSyncProviderPathHelper.CanonicalExistingRoots(configuredRoots)
    End Sub

    Public ReadOnly Property Kind As LocalSyncProviderKind Implements ILocalSyncProvider.Kind
        Get
            Return LocalSyncProviderKind.OneDrive
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements ILocalSyncProvider.DisplayName
        Get
            Return "OneDrive"
        End Get
    End Property

    Public ReadOnly Property ProcessName As String Implements ILocalSyncProvider.ProcessName
        Get
            ' The process name omits the .exe extension, as Process.GetProcessesByName expects,
            ' while ExpectedExecutableName includes it for file-name checks.
            Return "OneDrive"
        End Get
    End Property

    Public ReadOnly Property ExpectedExecutableName As String Implements ILocalSyncProvider.ExpectedExecutableName
        Get
            Return "OneDrive.exe"
        End Get
    End Property

    ''' <summary>
    ''' Selects the first existing OneDrive executable among the running-process,
    ''' local application data, program files, and fallback paths.
    ''' </summary>
    Public Function DiscoverExecutable() As String Implements ILocalSyncProvider.DiscoverExecutable
        ' Searches the running path first, then local application data, program files, program
        ' files x86, then the fallback; the result is empty when none exists with the name
        ' OneDrive.exe.
        Return LocalSyncClientDiscovery.SelectOneDriveExecutable(_runningExecutablePath,
                                                                 _localAppDataExecutablePath,
                                                                 _programFilesExecutablePath,
                                                                 _programFilesX86ExecutablePath,
                                                                 _fallbackExecutablePath)
    End Function

    ''' <summary>
    ''' Returns the canonical configured OneDrive folders.
    ''' </summary>
    Public Function DiscoverSyncRoots() As IList(Of String) Implements ILocalSyncProvider.DiscoverSyncRoots
        ' Returns a copy so callers cannot alter the cached list.
        Return New List(Of String)(_configuredRoots)
    End Function

    ''' <summary>
    ''' Confirms whether a previously saved OneDrive root still exists.
    ''' </summary>
    Public Function IsValidSyncRoot(pathValue As String) As Boolean Implements ILocalSyncProvider.IsValidSyncRoot
        ' Accepts any existing folder; blank or malformed paths return False instead of throwing.
        Return LocalSyncProviderPathHelper.ExistingDirectory(pathValue)
    End Function

End Class
