' Turns loosely typed copy-database version values into Doubles and builds companion file paths
' with a chosen extension. Version parsing returns the fallback, 1.0 by default, unless the value
' is present, converts to text and starts like a number. Path building swaps an .accdb or .mdb
' extension, keeps a path that already has the wanted extension, and appends the extension to any
' other path.
Imports System.Globalization
Imports System.IO

Module CopyDbVersionHelper
    Friend Const JK_DefaultCopyDbDocumentVersionText As String = "1.0.0.0"
    Private Const JK_DefaultCopyDbDocumentVersionNumber As Double = 1.0R

    Friend Function JK_NormalizeCopyDbDocumentVersion(versionValue As Object) As Double
        Return JK_NormalizeCopyDbDocumentVersion(versionValue, JK_DefaultCopyDbDocumentVersionNumber)
    End Function

    Friend Function JK_NormalizeCopyDbDocumentVersion(versionValue As Object, fallbackVersion As Double) As Double
        If versionValue Is Nothing OrElse Convert.IsDBNull(versionValue) Then
            Return fallbackVersion
        End If

        Dim versionString As String = String.Empty
        Try
            versionString = Convert.ToString(versionValue, CultureInfo.InvariantCulture)
        Catch
            Return fallbackVersion
        End Try

        If String.IsNullOrWhiteSpace(versionString) Then
            Return fallbackVersion
        End If

        versionString = versionString.Trim()
        If Char.IsDigit(versionString(0)) OrElse versionString(0) = "."c OrElse versionString(0) = "+"c OrElse versionString(0) = "-"c Then
            ' Val reads only the leading numeric part, so "1.2.3" yields 1.2, "+5" yields 5 and a
            ' lone "-" yields 0.
            Return Val(versionString)
        End If

        Return fallbackVersion
    End Function

    Friend Function JK_GetCopyDbPathWithExtension(databasePath As Object, extension As String) As String
        Dim normalizedPath As String = Convert.ToString(databasePath, CultureInfo.InvariantCulture)
        If String.IsNullOrWhiteSpace(normalizedPath) Then
            ' Without a usable path, the extension comes back exactly as passed, with no leading
            ' dot added.
            Return extension
        End If

        normalizedPath = normalizedPath.Trim()

        If String.IsNullOrWhiteSpace(extension) Then
            Return normalizedPath
        End If

        If Not extension.StartsWith(".") Then
            extension = "." & extension
        End If

        Dim currentExtension As String = Path.GetExtension(normalizedPath)
        If String.Equals(currentExtension, extension, StringComparison.OrdinalIgnoreCase) Then
            Return normalizedPath
        End If

        If String.Equals(currentExtension, ".accdb", StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(currentExtension, ".mdb", StringComparison.OrdinalIgnoreCase) Then
            Return Path.ChangeExtension(normalizedPath, extension)
        End If

        ' Any other extension is kept, so "data.bak" with "lock" becomes "data.bak.lock", while
        ' "data.mdb" becomes "data.lock".
        Return normalizedPath & extension
    End Function
End Module
