' Prepares a local sync client before copying and opens the chosen folder. EnsureClientRunning
' runs a fixed chain of checks on the provider's executable. For expected failures it returns a
' status instead of throwing. WaitForRoot then polls the provider until its sync folder is usable.
' Checking and starting processes and opening folders go through the injected process host, and
' the signature check goes through the injected verifier.
Imports System.IO
Imports System.Threading

Public NotInheritable Class LocalSyncProviderController
    Private ReadOnly _processHost As ILocalProcessHost
    Private ReadOnly _trustVerifier As IExecutableTrustVerifier

    Public Sub New(ByVal processHost As ILocalProcessHost, ByVal trustVerifier As IExecutableTrustVerifier)
        If processHost Is Nothing Then Throw New ArgumentNullException(NameOf(processHost))
        If trustVerifier Is Nothing Then Throw New ArgumentNullException(NameOf(trustVerifier))
        _processHost = processHost
        _trustVerifier = trustVerifier
    End Sub

    Public Function EnsureClientRunning(ByVal provider As ILocalSyncProvider) As LocalSyncProviderStatus
        If provider Is Nothing Then Throw New ArgumentNullException(NameOf(provider))
        ' Custom folders have no client to launch, so they skip every executable check and go
        ' straight to configuration.
        If provider.Kind = LocalSyncProviderKind.CustomFolder Then
            Return CreateStatus(LocalSyncProviderState.ReadyToConfigure, "Select a synchronized folder.", String.Empty)
        End If

        Dim executablePath = provider.DiscoverExecutable()
        If String.IsNullOrWhiteSpace(executablePath) OrElse Not File.Exists(executablePath) Then
            Return CreateStatus(LocalSyncProviderState.NotInstalled, provider.DisplayName & " is not installed.", String.Empty)
        End If

        ' The path is normalized before the name check so that Path.GetFileName sees the last part
        ' of an absolute path, and every later status reports that full path.
        executablePath = Path.GetFullPath(executablePath)
        If Not String.Equals(Path.GetFileName(executablePath), provider.ExpectedExecutableName, StringComparison.OrdinalIgnoreCase) Then
            Return CreateStatus(LocalSyncProviderState.LaunchBlocked, "Unexpected provider executable name.", executablePath)
        End If

        Dim expectedPublisher = GetExpectedPublisher(provider.Kind)
        ' Only a file that passed the name check reaches the verifier, which receives the
        ' publisher string mapped to this kind.
        If Not _trustVerifier.IsTrusted(executablePath, expectedPublisher) Then
            Return CreateStatus(LocalSyncProviderState.LaunchBlocked, "The provider executable signature is not trusted.", executablePath)
        End If

        ' A running process counts as Ready only after the executable on disk has passed both
        ' checks above.
        If _processHost.IsRunning(provider.ProcessName) Then
            Return CreateStatus(LocalSyncProviderState.Ready, provider.DisplayName & " is running.", executablePath)
        End If

        Try
            _processHost.StartExecutable(executablePath)
            Return CreateStatus(LocalSyncProviderState.ReadyToConfigure, "Complete provider login or setup, then continue.", executablePath)
        Catch ex As Exception
            ' A failed start is reported as LaunchBlocked with the exception text instead of being
            ' propagated to the caller.
            Return CreateStatus(LocalSyncProviderState.LaunchBlocked, "Provider client could not be started: " & ex.Message, executablePath)
        End Try
    End Function

    Public Function WaitForRoot(ByVal provider As ILocalSyncProvider,
                                ByVal root As String,
                                ByVal timeout As TimeSpan,
                                ByVal isCancelled As Func(Of Boolean)) As Boolean
        If provider Is Nothing Then Throw New ArgumentNullException(NameOf(provider))

        ' Each pass checks cancellation, then the root, then the timeout, and sleeps 250 ms
        ' between passes. A zero timeout therefore still tests the root once, and a one-second
        ' timeout allows about five checks.
        Dim sw = Stopwatch.StartNew()
        Do
            If isCancelled IsNot Nothing AndAlso isCancelled() Then Return False
            If provider.IsValidSyncRoot(root) Then Return True
            If sw.Elapsed >= timeout Then Return False
            Thread.Sleep(250)
        Loop
    End Function

    Public Sub OpenDestination(ByVal destinationPath As String)
        If String.IsNullOrWhiteSpace(destinationPath) Then Throw New ArgumentException("Destination is required.", NameOf(destinationPath))
        ' Trailing separators are trimmed so that the existence check and the host receive the
        ' same form of the folder path.
        Dim directoryPath = Path.GetFullPath(destinationPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        If Not Directory.Exists(directoryPath) Then Throw New DirectoryNotFoundException(directoryPath)
        _processHost.OpenFolder(directoryPath)
    End Sub

    Private Shared Function GetExpectedPublisher(ByVal providerKind As LocalSyncProviderKind) As String
        Select Case providerKind
            Case LocalSyncProviderKind.GoogleDrive
                Return "Google LLC"
            Case LocalSyncProviderKind.OneDrive
                Return "Microsoft Corporation"
        End Select
        ' Kinds without a publisher mapping get an empty string; CustomFolder never reaches this
        ' point because EnsureClientRunning returns before asking.
        Return String.Empty
    End Function

    Private Shared Function CreateStatus(ByVal state As LocalSyncProviderState, ByVal message As String, ByVal executablePath As String) As LocalSyncProviderStatus
        Return New LocalSyncProviderStatus With {
            .State = state,
            .Message = message,
            .ExecutablePath = executablePath
        }
    End Function
End Class
