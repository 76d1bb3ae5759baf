' Finds the sync-client executables and OneDrive folders by testing candidate paths in a fixed
' priority order and returning the first that passes. Each candidate must canonicalize, carry the
' expected file name and exist, so a wrong-name or missing path is skipped rather than failing the
' search. Google Drive also scans its install root for version-named folders, while OneDrive
' folders come from a supplied name-value map instead of the live environment.
Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Locates the Google Drive and OneDrive client executables and the
''' OneDrive folders reported through environment values.
''' </summary>
Public NotInheritable Class LocalSyncClientDiscovery
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Chooses the Google Drive executable from the running path, the registry
    ''' candidates, the newest installed version, or the fallback path.
    ''' </summary>
    Public Shared Function SelectGoogleDriveExecutable(runningPath As String,
                                                       installRoot As String,
                                                       registryCandidates As IEnumerable(Of String),
                                                       fallbackPath As String) As String
        ' The priority is the running path, then registry candidates in their given order, then
        ' the newest installed version, then the fallback; the result is empty when none
        ' qualifies.
        Dim selection As String = ValidExecutable(runningPath, "GoogleDriveFS.exe")
        If selection <> String.Empty Then Return selection

        If registryCandidates IsNot Nothing Then
            For Each candidate As String In registryCandidates
                selection = ValidExecutable(candidate, "GoogleDriveFS.exe")
                If selection <> String.Empty Then Return selection
            Next
        End If

        selection = SelectNewestGoogleVersion(installRoot)
        If selection <> String.Empty Then Return selection

        Return ValidExecutable(fallbackPath, "GoogleDriveFS.exe")
    End Function

    ''' <summary>
    ''' Chooses the first existing OneDrive executable among the candidate paths.
    ''' </summary>
    Public Shared Function SelectOneDriveExecutable(runningPath As String,
                                                    localAppDataPath As String,
                                                    programFilesPath As String,
                                                    programFilesX86Path As String,
                                                    fallbackPath As String) As String
        ' Array order sets the priority; blank or nonexistent entries are skipped and the first
        ' valid one wins.
        For Each candidate As String In New String() {runningPath, localAppDataPath, programFilesPath, programFilesX86Path, fallbackPath}
            Dim selection As String = ValidExecutable(candidate, "OneDrive.exe")
            If selection <> String.Empty Then Return selection
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Canonicalizes the existing OneDrive folders named by the OneDrive environment values.
    ''' </summary>
    Public Shared Function DiscoverOneDriveRoots(environmentValues As IDictionary(Of String, String)) As IList(Of String)
        Dim roots As New List(Of String)()
        If environmentValues Is Nothing Then Return roots

        Dim seen As New HashSet(Of String)(System.StringComparer.OrdinalIgnoreCase)
        ' Result order follows this name order; lookups use the supplied dictionary's own key
        ' comparer.
        For Each variableName As String In New String() {"OneDrive", "OneDriveConsumer", "OneDriveCommercial"}
            Dim value As String = String.Empty
            If Not environmentValues.TryGetValue(variableName, value) Then Continue For
            If String.IsNullOrWhiteSpace(value) Then Continue For

            ' A malformed value is skipped silently rather than aborting the remaining names.
            Try
                ' Trailing separators are trimmed so a folder given with and without a final
                ' backslash collapses into one entry; the set also ignores case.
                Dim canonical As String = Path.GetFullPath(value).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                If Directory.Exists(canonical) AndAlso seen.Add(canonical) Then
                    roots.Add(canonical)
                End If
            Catch
            End Try
        Next

        Return roots
    End Function

    Private Shared Function SelectNewestGoogleVersion(installRoot As String) As String
        ' A missing or blank install root yields empty, so the caller moves on to the fallback
        ' path.
        If String.IsNullOrWhiteSpace(installRoot) OrElse Not Directory.Exists(installRoot) Then Return String.Empty

        Dim parsedVersion As System.Version = Nothing
        Dim parsedSelection As String = String.Empty
        Dim fallbackSelection As String = String.Empty
        Dim fallbackTime As DateTime = DateTime.MinValue

        Try
            For Each versionFolder As String In Directory.GetDirectories(installRoot)
                ' Only version folders that actually contain the executable are considered.
                Dim executablePath As String = ValidExecutable(Path.Combine(versionFolder, "GoogleDriveFS.exe"), "GoogleDriveFS.exe")
                If executablePath = String.Empty Then Continue For

                Dim candidateVersion As System.Version = Nothing
                Dim versionText As String = Path.GetFileName(versionFolder)
                If System.Version.TryParse(versionText, candidateVersion) Then
                    If parsedVersion Is Nothing OrElse candidateVersion.CompareTo(parsedVersion) > 0 Then
                        parsedVersion = candidateVersion
                        parsedSelection = executablePath
                    End If
                Else
                    ' Folders without a version name are ranked by the executable's last write
                    ' time in UTC and are used only if no folder name parsed as a version.
                    Dim writeTime As DateTime = File.GetLastWriteTimeUtc(executablePath)
                    If writeTime > fallbackTime Then
                        fallbackTime = writeTime
                        fallbackSelection = executablePath
                    End If
                End If
            Next
        Catch
            ' Any listing failure discards partial results and reports nothing found.
            Return String.Empty
        End Try

        If parsedSelection <> String.Empty Then Return parsedSelection
        Return fallbackSelection
    End Function

    Private Shared Function ValidExecutable(candidatePath As String, expectedFileName As String) As String
        If String.IsNullOrWhiteSpace(candidatePath) Then Return String.Empty

        Try
            Dim fullPath As String = Path.GetFullPath(candidatePath)
            ' The name test runs on the canonical path, so a OneDrive.exe path offered as a Google
            ' Drive candidate is rejected even if it exists.
            If Not String.Equals(Path.GetFileName(fullPath), expectedFileName, System.StringComparison.OrdinalIgnoreCase) Then Return String.Empty
            If Not File.Exists(fullPath) Then Return String.Empty
            Return fullPath
        Catch
            ' Malformed paths that make GetFullPath throw count as not found.
            Return String.Empty
        End Try
    End Function
End Class
