''' <summary>
''' Describes one local sync client: its kind and names, how to find its executable and sync
''' folders, and how to judge whether a folder is a usable sync root.
''' </summary>
Public Interface ILocalSyncProvider
    ReadOnly Property Kind As LocalSyncProviderKind
    ReadOnly Property DisplayName As String
    ReadOnly Property ProcessName As String
    ReadOnly Property ExpectedExecutableName As String

    Function DiscoverExecutable() As String
    Function DiscoverSyncRoots() As IList(Of String)
    Function IsValidSyncRoot(ByVal path As String) As Boolean
End Interface
