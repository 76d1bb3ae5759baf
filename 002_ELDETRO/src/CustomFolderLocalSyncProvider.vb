Option Strict On
Option Explicit On


''' <summary>
''' User-selected local or mapped drive provider.
''' </summary>
Public NotInheritable Class CustomFolderLocalSyncProvider
    Implements ILocalSyncProvider

    Private ReadOnly _configuredRoot As String

    ''' <summary>
    ''' Initializes the provider with the office-selected destination root.
    ''' </summary>
    Public Sub New(configuredRoot As String)
        ' Stored raw and checked on each DiscoverSyncRoots call, unlike the other providers, which
        ' filter at construction.
        _configuredRoot = configuredRoot
    End Sub

    Public ReadOnly Property Kind As LocalSyncProviderKind Implements ILocalSyncProvider.Kind
        Get
            Return LocalSyncProviderKind.CustomFolder
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements ILocalSyncProvider.DisplayName
        Get
            Return "Other Drive"
        End Get
    End Property

    Public ReadOnly Property ProcessName As String Implements ILocalSyncProvider.ProcessName
        Get
            ' An empty process name marks that there is no client process to watch or start.
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property ExpectedExecutableName As String Implements ILocalSyncProvider.ExpectedExecutableName
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns no cloud-sync executable because the destination is a plain drive or folder.
    ''' </summary>
    Public Function DiscoverExecutable() As String Implements ILocalSyncProvider.DiscoverExecutable
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the office-selected root when it exists.
    ''' </summary>
    Public Function DiscoverSyncRoots() As IList(Of String) Implements ILocalSyncProvider.DiscoverSyncRoots
        ' Returns zero or one entry; a blank or missing root gives an empty list.
        Return LocalSyncProviderPathHelper.CanonicalExistingRoots(New String() {_configuredRoot})
    End Function

    ''' <summary>
    ''' Accepts any existing drive or folder, including removable or mapped drives.
    ''' </summary>
    Public Function IsValidSyncRoot(pathValue As String) As Boolean Implements ILocalSyncProvider.IsValidSyncRoot
        ' Only existence is checked; the path need not equal the configured root.
        Return LocalSyncProviderPathHelper.ExistingDirectory(pathValue)
    End Function

End Class
