' Plain data types shared by the sync code: the client kinds and launch states, the status
' returned when preparing a client, the XML sidecar that describes each copied backup, and the
' outcome of one verified copy.
Imports System.Xml.Serialization

Public Enum LocalSyncProviderKind
    GoogleDrive
    OneDrive
    CustomFolder
End Enum

Public Enum LocalSyncProviderState
    NotInstalled
    Installed
    LaunchBlocked
    Launched
    Ready
    ReadyToConfigure
End Enum

Public NotInheritable Class LocalSyncProviderStatus
    Public Property State As LocalSyncProviderState
    Public Property Message As String
    Public Property ExecutablePath As String
End Class

''' <summary>
''' Serialized under a root element named pmsBackup; the copy engine writes one beside each backup,
''' and retention reads it back to find the backups and order them.
''' </summary>
<XmlRoot("pmsBackup")>
Public NotInheritable Class LocalSyncBackupManifest
    Public Property Version As Integer = 1
    Public Property SourceFileName As String
    Public Property OriginalSourceFileName As String
    Public Property FinalFileName As String
    Public Property Length As Long
    Public Property Sha256 As String
    Public Property ProviderId As String
    Public Property LicenseNo As String
    Public Property ComputerName As String
    <XmlElement(DataType:="dateTime")>
    Public Property CreatedUtc As DateTime
End Class

Public NotInheritable Class LocalSyncCopyResult
    Public Property Success As Boolean
    Public Property SourcePath As String
    Public Property DestinationPath As String
    Public Property ManifestPath As String
    Public Property BytesCopied As Long
    Public Property Sha256 As String
    Public Property Message As String
End Class
