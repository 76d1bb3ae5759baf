''' <summary>
''' Local sync is enabled when the release flag is set, and otherwise only when a marker file exists
''' in the application directory. Because the constant is False, the one-argument overload depends
''' on that file.
''' </summary>
Public NotInheritable Class LocalSyncFeatureGate
    Public Const PublicReleaseEnabled As Boolean = False
    Private Const MarkerFileName As String = "ErrorLogA.txt"

    Private Sub New()
    End Sub

    Public Shared Function IsEnabled(applicationDirectory As String) As Boolean
        Return IsEnabled(applicationDirectory, PublicReleaseEnabled)
    End Function

    Public Shared Function IsEnabled(applicationDirectory As String, releaseEnabled As Boolean) As Boolean
        If releaseEnabled Then
            Return True
        End If
        If String.IsNullOrWhiteSpace(applicationDirectory) Then
            Return False
        End If

        Try
            Dim appFolder As String = System.IO.Path.GetFullPath(applicationDirectory)
            Return System.IO.File.Exists(System.IO.Path.Combine(appFolder, MarkerFileName))
        Catch
            Return False
        End Try
    End Function
End Class
