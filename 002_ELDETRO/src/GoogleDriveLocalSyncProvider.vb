Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Google Drive provider using registry candidates and configured roots.
''' </summary>
Public NotInheritable Class GoogleDriveLocalSyncProvider
    Implements ILocalSyncProvider

    Private ReadOnly _runningExecutablePath As String
    Private ReadOnly _installRoot As String
    ''' <summary>
    ''' Stored as given and enumerated again on every DiscoverExecutable call.
    ''' </summary>
    Private ReadOnly _registryCandidates As IEnumerable(Of String)
    Private ReadOnly _fallbackExecutablePath As String
    Private ReadOnly _configuredRoots As IList(Of String)

    ''' <summary>
    ''' Initializes discovery inputs and the configured drive roots.
    ''' </summary>
    Public Sub New(runningExecutablePath As String,
                   installRoot As String,
                   registryCandidates As IEnumerable(Of String),
                   fallbackExecutablePath As String,
                   configuredRoots As IEnumerable(Of String))
        _runningExecutablePath = runningExecutablePath
        _installRoot = installRoot
        _registryCandidates = registryCandidates
        _fallbackExecutablePath = fallbackExecutablePath
        ' Roots are canonicalized and filtered once, here. Folders created later are not reported,
        ' and removed ones stay listed until a new provider is built.
        _configuredRoots = CanonicalExistingRoots(configuredRoots)
    End Sub

    Public ReadOnly Property Kind As LocalSyncProviderKind Implements ILocalSyncProvider.Kind
        Get
            Return LocalSyncProviderKind.GoogleDrive
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements ILocalSyncProvider.DisplayName
        Get
            Return "Google Drive"
        End Get
    End Property

    Public ReadOnly Property ProcessName As String Implements ILocalSyncProvider.ProcessName
        Get
            ' The process name has no ".exe", unlike ExpectedExecutableName.
            Return "GoogleDriveFS"
        End Get
    End Property

    Public ReadOnly Property ExpectedExecutableName As String Implements ILocalSyncProvider.ExpectedExecutableName
        Get
            Return "GoogleDriveFS.exe"
        End Get
    End Property

    ''' <summary>
    ''' Selects the Google Drive executable from the running process, the registry,
    ''' the newest installed version, or the fallback path.
    ''' </summary>
    Public Function DiscoverExecutable() As String Implements ILocalSyncProvider.DiscoverExecutable
        ' Precedence is running path, registry candidates, newest install, then fallback. An empty
        ' string means no client was found.
        Return LocalSyncClientDiscovery.SelectGoogleDriveExecutable(_runningExecutablePath,
                                                                    _installRoot,
                                                                    _registryCandidates,
                                                                    _fallbackExecutablePath)
    End Function

    ''' <summary>
    ''' Returns the configured Google Drive folders that existed when the provider was created.
    ''' </summary>
    Public Function DiscoverSyncRoots() As IList(Of String) Implements ILocalSyncProvider.DiscoverSyncRoots
        ' Returns a copy, so callers cannot change the stored roots.
        Return New List(Of String)(_configuredRoots)
    End Function

    ''' <summary>
    ''' Accepts existing filesystem directories, including mapped or shared drives.
    ''' </summary>
    Public Function IsValidSyncRoot(pathValue As String) As Boolean Implements ILocalSyncProvider.IsValidSyncRoot
        ' Only checks that the folder exists; it need not be one of the configured roots.
        Return ExistingDirectory(pathValue)
    End Function

    Private Shared Function CanonicalExistingRoots(roots As IEnumerable(Of String)) As IList(Of String)
        Return LocalSyncProviderPathHelper.CanonicalExistingRoots(roots)
    End Function

    Private Shared Function ExistingDirectory(pathValue As String) As Boolean
        Return LocalSyncProviderPathHelper.ExistingDirectory(pathValue)
    End Function
End Class
