Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Shared filesystem path validation for local synchronization providers.
''' </summary>
Friend NotInheritable Class LocalSyncProviderPathHelper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Canonicalizes, de-duplicates, and filters folders which currently exist.
    ''' </summary>
    Friend Shared Function CanonicalExistingRoots(roots As IEnumerable(Of String)) As IList(Of String)
        Dim result As New List(Of String)()
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' A Nothing input gives an empty list.
        If roots Is Nothing Then Return result

        For Each root As String In roots
            If Not ExistingDirectory(root) Then Continue For
            ' Trailing separators are removed, so "C:\Data\" and "c:\data" give one entry. The
            ' first spelling is kept.
            Dim canonical As String = Path.GetFullPath(root).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            If seen.Add(canonical) Then result.Add(canonical)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Confirms whether a saved office-selected folder can still be used.
    ''' </summary>
    Friend Shared Function ExistingDirectory(pathValue As String) As Boolean
        If String.IsNullOrWhiteSpace(pathValue) Then Return False
        ' GetFullPath throws on malformed paths; such a path counts as not existing.
        Try
            Return Directory.Exists(Path.GetFullPath(pathValue))
        Catch
            Return False
        End Try
    End Function

End Class
