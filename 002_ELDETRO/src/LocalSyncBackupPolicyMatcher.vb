' Walks the policy's source folders and sorts the files and folders it meets into accepted or
' rejected entries, each rejection carrying a reason text. The public entry point canonicalizes
' and de-duplicates sources, then hands each root to a breadth-first walk that skips the
' destination tree and reparse-point subfolders and passes each file to the per-file test. That
' test applies extension, include pattern, exclude pattern and size in a fixed order and records
' the first one that fails. A single accepted-path set lasts for the whole evaluation, so a file
' reachable from overlapping sources is accepted once.
Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Filters local files through the policy while rejecting destination paths
''' and providing accountable reasons for every excluded candidate.
''' </summary>
Public NotInheritable Class LocalSyncBackupPolicyMatcher

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Applies extension, filename, exclusion, and size criteria to regular files.
    ''' </summary>
    Public Shared Function Evaluate(policy As LocalSyncBackupPolicy,
                                    destinationRoot As String) As LocalSyncPolicyEvaluation
        If policy Is Nothing Then Throw New ArgumentNullException("policy")

        Dim result As New LocalSyncPolicyEvaluation()
        ' Canonical form ends in one separator, so D:\Backup and D:\Backup\ both become
        ' D:\Backup\. A blank destination becomes empty, which turns off destination exclusion. An
        ' invalid destination path is not caught here, so its exception reaches the caller.
        Dim canonicalDestination As String = CanonicalDirectory(destinationRoot)
        ' Compared without case, so C:\Docs and c:\docs\ count as one source and are walked once.
        Dim encounteredSources As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim acceptedPaths As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each configuredSource As String In policy.SourceFolders
            If String.IsNullOrWhiteSpace(configuredSource) Then Continue For

            Dim sourceRoot As String
            ' An unparseable source is logged with length 0 instead of ending the whole
            ' evaluation.
            Try
                sourceRoot = CanonicalDirectory(configuredSource)
            Catch ex As Exception
                AddRejected(result, configuredSource, 0, "Source path is invalid")
                Continue For
            End Try

            If Not encounteredSources.Add(sourceRoot) Then Continue For
            ' Only sources that exist at evaluation time are walked; a missing one yields a single
            ' rejection.
            If Not Directory.Exists(sourceRoot) Then
                AddRejected(result, sourceRoot, 0, "Source folder is unavailable")
                Continue For
            End If

            EvaluateDirectory(policy, sourceRoot, canonicalDestination, result, acceptedPaths)
        Next

        Return result
    End Function

    Private Shared Sub EvaluateDirectory(policy As LocalSyncBackupPolicy,
                                         sourceRoot As String,
                                         destinationRoot As String,
                                         result As LocalSyncPolicyEvaluation,
                                         acceptedPaths As HashSet(Of String))
        ' Queue order makes the walk breadth-first: a folder's files are tested before any of its
        ' subfolders' files.
        Dim pending As New Queue(Of String)()
        pending.Enqueue(sourceRoot)

        While pending.Count > 0
            Dim currentDirectory As String = pending.Dequeue()
            ' Checked on dequeue as well as on enqueue because the source root itself may sit
            ' inside the destination tree.
            If IsDestinationDirectory(currentDirectory, destinationRoot) Then
                AddRejected(result, currentDirectory, 0, "Destination folder is excluded")
                Continue While
            End If

            ' File listing and subfolder listing are guarded separately, so a folder whose files
            ' cannot be listed may still have its subfolders walked, and the reverse.
            Try
                For Each filePath As String In Directory.GetFiles(currentDirectory)
                    EvaluateFile(policy, filePath, result, acceptedPaths)
                Next
            Catch ex As Exception
                AddRejected(result, currentDirectory, 0, "Source folder cannot be read")
            End Try

            ' Without recursion, only the files directly inside each source root are tested.
            If Not policy.Recursive Then Continue While

            Try
                For Each nestedDirectory As String In Directory.GetDirectories(currentDirectory)
                    If IsDestinationDirectory(nestedDirectory, destinationRoot) Then
                        AddRejected(result, nestedDirectory, 0, "Destination folder is excluded")
                    Else
                        Dim attributes As FileAttributes = File.GetAttributes(nestedDirectory)
                        ' Subfolders that are links or junctions are reported rather than queued,
                        ' so the walk does not follow them into targets that could repeat folders
                        ' or loop.
                        If (attributes And FileAttributes.ReparsePoint) = FileAttributes.ReparsePoint Then
                            AddRejected(result, nestedDirectory, 0, "Reparse-point folder is excluded")
                        Else
                            pending.Enqueue(nestedDirectory)
                        End If
                    End If
                Next
            Catch ex As Exception
                AddRejected(result, currentDirectory, 0, "Subfolders cannot be read")
            End Try
        End While
    End Sub

    Private Shared Sub EvaluateFile(policy As LocalSyncBackupPolicy,
                                    filePath As String,
                                    result As LocalSyncPolicyEvaluation,
                                    acceptedPaths As HashSet(Of String))
        Dim fileInfo As FileInfo
        Try
            fileInfo = New FileInfo(filePath)
            ' A file removed between listing and this check is dropped silently, with no rejection
            ' entry.
            If Not fileInfo.Exists Then Return
        Catch ex As Exception
            AddRejected(result, filePath, 0, "File information is unavailable")
            Return
        End Try

        ' An empty extension list accepts every extension; otherwise one entry must match.
        ' Example: entry pdf normalizes to .pdf and matches Report.PDF, since FileInfo.Extension
        ' includes the dot and the compare ignores case. Blank entries never match, so a list of
        ' only blanks rejects every file.
        Dim extensionMatches As Boolean = policy.IncludeExtensions.Count = 0
        For Each extension As String In policy.IncludeExtensions
            Dim normalized As String = NormalizeExtension(extension)
            If normalized <> String.Empty AndAlso String.Equals(fileInfo.Extension, normalized, System.StringComparison.OrdinalIgnoreCase) Then
                extensionMatches = True
                Exit For
            End If
        Next
        If Not extensionMatches Then
            AddRejected(result, fileInfo.FullName, fileInfo.Length, "Extension does not match")
            Return
        End If

        Dim nameMatches As Boolean = policy.IncludePatterns.Count = 0
        For Each includePattern As String In policy.IncludePatterns
            If WildcardMatches(fileInfo.Name, includePattern) Then
                nameMatches = True
                Exit For
            End If
        Next
        If Not nameMatches Then
            AddRejected(result, fileInfo.FullName, fileInfo.Length, "Filename does not match")
            Return
        End If

        ' Exclusions are tested after inclusions, so a name that matches both is rejected with the
        ' exclusion reason.
        For Each excludePattern As String In policy.ExcludePatterns
            If WildcardMatches(fileInfo.Name, excludePattern) Then
                AddRejected(result, fileInfo.FullName, fileInfo.Length, "Filename is excluded")
                Return
            End If
        Next

        ' A limit of 0 or less disables the size test; a file exactly at the limit is accepted.
        If policy.MaximumFileBytes > 0 AndAlso fileInfo.Length > policy.MaximumFileBytes Then
            AddRejected(result, fileInfo.FullName, fileInfo.Length, "File exceeds maximum size")
            Return
        End If

        ' Add returns False for a path already accepted from another source, so duplicates are
        ' dropped; rejections have no such check and may repeat.
        If acceptedPaths.Add(fileInfo.FullName) Then
            result.AcceptedFiles.Add(New LocalSyncMatchedFile() With {
                .FullPath = fileInfo.FullName,
                .Length = fileInfo.Length,
                .Reason = String.Empty
            })
        End If
    End Sub

    Friend Shared Function WildcardMatches(fileName As String, pattern As String) As Boolean
        ' Blank names or patterns never match, which is why blank exclude patterns exclude
        ' nothing.
        If String.IsNullOrWhiteSpace(fileName) OrElse String.IsNullOrWhiteSpace(pattern) Then Return False

        ' Escaping first makes every character literal, then the escaped * and ? are turned back
        ' into wildcards. Example: *.tmp becomes ^.*\.tmp$ and report?.docx becomes
        ' ^report.\.docx$; the anchors force the whole name to match.
        Dim expression As String = "^" & System.Text.RegularExpressions.Regex.Escape(pattern.Trim()).Replace("\*", ".*").Replace("\?", ".") & "$"
        Return System.Text.RegularExpressions.Regex.IsMatch(fileName, expression, System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.CultureInvariant)
    End Function

    ''' <summary>
    ''' True when the candidate is the root itself or lies below it. Example: with root C:\Backup,
    ''' C:\Backup matches by the trimmed equality test and C:\Backup\a.txt starts with C:\Backup\,
    ''' while C:\BackupOld\a.txt does not, because the root keeps its trailing separator.
    ''' </summary>
    Friend Shared Function IsWithinRoot(candidatePath As String, rootPath As String) As Boolean
        If String.IsNullOrWhiteSpace(candidatePath) OrElse String.IsNullOrWhiteSpace(rootPath) Then Return False

        Dim fullCandidate As String = Path.GetFullPath(candidatePath)
        Dim canonicalRoot As String = CanonicalDirectory(rootPath)
        Return String.Equals(fullCandidate.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar),
                             canonicalRoot.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar),
                             System.StringComparison.OrdinalIgnoreCase) OrElse
               fullCandidate.StartsWith(canonicalRoot, System.StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function IsDestinationDirectory(candidateDirectory As String,
                                                   destinationRoot As String) As Boolean
        If String.IsNullOrWhiteSpace(destinationRoot) Then Return False

        ' Both sides end in one separator, so D:\Backup2\ does not start with D:\Backup\ and only
        ' the destination and its subfolders match.
        Dim canonicalCandidate As String = CanonicalDirectory(candidateDirectory)
        Return String.Equals(canonicalCandidate, destinationRoot, StringComparison.OrdinalIgnoreCase) OrElse
               canonicalCandidate.StartsWith(destinationRoot, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function CanonicalDirectory(pathValue As String) As String
        If String.IsNullOrWhiteSpace(pathValue) Then Return String.Empty
        Return Path.GetFullPath(pathValue).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
    End Function

    Private Shared Function NormalizeExtension(configuredExtension As String) As String
        If String.IsNullOrWhiteSpace(configuredExtension) Then Return String.Empty

        Dim trimmed As String = configuredExtension.Trim()
        ' Adds the leading dot that FileInfo.Extension reports, so pdf and .pdf are equivalent.
        If Not trimmed.StartsWith(".", StringComparison.Ordinal) Then trimmed = "." & trimmed
        Return trimmed
    End Function

    Private Shared Sub AddRejected(result As LocalSyncPolicyEvaluation,
                                   fullPath As String,
                                   length As Long,
                                   reason As String)
        ' Folder entries and unreadable-file entries are recorded with length 0; file entries
        ' carry the real size.
        result.RejectedFiles.Add(New LocalSyncMatchedFile() With {
            .FullPath = fullPath,
            .Length = length,
            .Reason = reason
        })
    End Sub
End Class
