''' <summary>
''' The outcome of one SafeBackupFileCopier.Copy. DestinationFile is the new copy when Succeeded;
''' ErrorMessage is set only on failure.
''' </summary>
Friend NotInheritable Class SafeBackupCopyResult
    Public Property Succeeded As Boolean
    Public Property Cancelled As Boolean
    Public Property ErrorMessage As String = ""
    Public Property DestinationFile As String = ""
End Class
