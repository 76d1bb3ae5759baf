''' <summary>
''' What the deferred startup thread of MDIFormNew needs to start the missing-invoice run:
''' the day's AI data file, the company database and its password, and the program folder.
''' </summary>
Friend NotInheritable Class MissingInvoiceStartupState
    Public Property AiriFile As String = String.Empty
    Public Property DatabaseFile As String = String.Empty
    Public Property DatabasePassword As String = String.Empty
    Public Property ApplicationDirectory As String = String.Empty
End Class
