''' <summary>
''' Holds a preview's settings and output as plain settable properties, with the loaded rows kept in
''' a DataTable; no logic runs here.
''' </summary>
Friend NotInheritable Class SelectivePurchasePreview
    Friend Property SourcePath As String
    Friend Property CurrentPath As String
    Friend Property DataType As SelectiveRecoveryDataType
    Friend Property SourcePassword As String
    Friend Property FromDate As Date
    Friend Property ToDate As Date
    Friend Property SourceLength As Long
    Friend Property SourceLastWriteUtc As Date
    Friend Property CompanyName As String
    Friend Property WarningText As String
    Friend Property Rows As DataTable
End Class
