''' <summary>
''' Holds a recovery's outcome as settable properties: backup and audit paths, backup hash text,
''' recovered counts and a stock signature.
''' </summary>
Friend NotInheritable Class SelectivePurchaseRecoveryResult
    Friend Property BackupPath As String
    Friend Property BackupSha256 As String
    Friend Property AuditPath As String
    Friend Property RecoveredRecords As Integer
    Friend Property RecoveredDetailRows As Integer
    Friend Property StockSignature As String
End Class
