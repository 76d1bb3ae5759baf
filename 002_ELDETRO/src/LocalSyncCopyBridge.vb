''' <summary>
''' Data holders for local-sync backups: provider configuration with a backup policy, the outcome of
''' checking files against a policy, restore candidates and history records of copy runs. They carry
''' no logic of their own. Their defaults are ten retained backups and a "PMS Backups" destination
''' subfolder. Each instance creates its own empty lists, so the collections are not Nothing unless
''' code assigns Nothing to them.
''' </summary>
Public Class LocalSyncBackupPolicy
    Public Property SourceFolders As New List(Of String)()
    Public Property IncludeExtensions As New List(Of String)()
    Public Property IncludePatterns As New List(Of String)()
    Public Property ExcludePatterns As New List(Of String)()
    Public Property Recursive As Boolean
    ''' <summary>
    ''' Recursive and MaximumFileBytes have no initializer, so a new policy starts non-recursive
    ''' with a limit of 0.
    ''' </summary>
    Public Property MaximumFileBytes As Long
    Public Property RetentionCount As Integer = 10
End Class

Public Class LocalSyncMatchedFile
    Public Property FullPath As String
    Public Property Length As Long
    Public Property Reason As String
End Class

Public Class LocalSyncPolicyEvaluation
    ''' <summary>
    ''' Evaluation splits files into two lists, and each entry records its size and a Reason string.
    ''' </summary>
    Public Property AcceptedFiles As New List(Of LocalSyncMatchedFile)()
    Public Property RejectedFiles As New List(Of LocalSyncMatchedFile)()
End Class

Public Class LocalSyncRestoreCandidate
    Public Property Success As Boolean
    Public Property ManifestPath As String
    Public Property BackupPath As String
    Public Property StagedPath As String
    Public Property OriginalSourceFileName As String
    Public Property FinalFileName As String
    Public Property Length As Long
    Public Property Sha256 As String
    Public Property CreatedUtc As Date
    Public Property Message As String
End Class

Public Class LocalSyncProviderConfiguration
    Public Property Kind As LocalSyncProviderKind
    Public Property ExecutablePath As String
    Public Property SyncRoot As String
    Public Property DestinationSubfolder As String = "PMS Backups"
    Public Property Policy As New LocalSyncBackupPolicy()
End Class

Public Class LocalSyncConfiguration
    Public Property Providers As New List(Of LocalSyncProviderConfiguration)()
End Class

Public Class LocalSyncHistoryRecord
    Public Property ProviderId As String
    Public Property SourceFileName As String
    Public Property DestinationPath As String
    Public Property Length As Long
    Public Property Sha256 As String
    Public Property StartedUtc As DateTime
    Public Property CompletedUtc As DateTime
    Public Property Status As String
    Public Property ErrorMessage As String
End Class
