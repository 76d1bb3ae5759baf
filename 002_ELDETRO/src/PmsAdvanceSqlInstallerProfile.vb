''' <summary>
''' One SQL Server Express installer that PMS Advance may download: the file name it is saved
''' under, where to fetch it (https first, then http) and the name shown to the user.
''' </summary>
Friend NotInheritable Class PmsAdvanceSqlInstallerProfile
    Public Property FileName As String = String.Empty
    Public Property HttpsUrl As String = String.Empty
    Public Property HttpUrl As String = String.Empty
    Public Property DisplayName As String = String.Empty
End Class
