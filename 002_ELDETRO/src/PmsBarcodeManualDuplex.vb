' Turns a Zebra ZPL print file into a two-pass manual duplex job, but only when the file carries
' the duplex marker comment. Prepare halves every ^PQ print quantity after rounding it up to an
' even number. It writes the halved ZPL to a separate back-side file, then overwrites the original
' file with the same text so that file serves as the front side. The returned plan carries the
' copy totals, both relative file names and any error.
Imports System
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public NotInheritable Class PmsBarcodeManualDuplex
    ''' <summary>
    ''' Searched anywhere in the file, ignoring case; without it the plan stays valid with Enabled
    ''' False and the file is left untouched.
    ''' </summary>
    Private Const DuplexMetadata As String = "^FXPMSD-MANUALDUPLEX|1"
    ''' <summary>
    ''' Group 1 keeps the command exactly as written, including its case, and group 2 is only the
    ''' leading digit run, so any ^PQ parameters after a comma survive the rewrite.
    ''' </summary>
    Private Shared ReadOnly PrintQuantityPattern As New Regex("(\^PQ)(\d+)", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)

    Private Sub New()
    End Sub

    Public Shared Function Prepare(printRoot As String, relativePrintFile As String) As PmsBarcodeManualDuplexPlan
        Dim plan As New PmsBarcodeManualDuplexPlan() With {
            .IsValid = True,
            .FrontPrintFile = relativePrintFile
        }

        If String.IsNullOrWhiteSpace(relativePrintFile) Then
            plan.IsValid = False
            plan.ErrorMessage = "The prepared barcode print file is empty."
            Return plan
        End If

        Dim fullPath As String = GetFullPath(printRoot, relativePrintFile)
        If Not File.Exists(fullPath) Then
            plan.IsValid = False
            plan.ErrorMessage = "The prepared barcode print file was not found."
            Return plan
        End If

        Dim rawZpl As String
        Try
            rawZpl = File.ReadAllText(fullPath, Encoding.Default)
        Catch ex As Exception
            plan.IsValid = False
            plan.ErrorMessage = "PMS could not read the prepared barcode print file: " & ex.Message
            Return plan
        End Try

        If rawZpl.IndexOf(DuplexMetadata, StringComparison.OrdinalIgnoreCase) < 0 Then
            Return plan
        End If

        plan.Enabled = True

        Dim rewriteCount As Integer = 0
        Dim rewriteFailed As Boolean = False
        ' Each match is rewritten on its own and its totals are added to the plan; e.g. ^PQ5 pads
        ' to 6 and becomes ^PQ3, recording 5 requested, 6 padded and 3 per side, while ^PQ4 simply
        ' becomes ^PQ2.
        Dim firstPassZpl As String = PrintQuantityPattern.Replace(rawZpl,
            Function(match As Match) As String
                Dim requestedCopies As Integer = 0
                ' A zero count, or a digit run too large for Integer, leaves that command
                ' unchanged and marks the whole rewrite as failed.
                If Not Integer.TryParse(match.Groups(2).Value, requestedCopies) OrElse Not (requestedCopies > 0) Then
                    rewriteFailed = True
                    Return match.Value
                Else
                    Dim paddedCopies As Integer = If(requestedCopies Mod 2 = 0, requestedCopies, requestedCopies + 1)
                    rewriteCount += 1
                    plan.RequestedCopies += requestedCopies
                    plan.PaddedCopies += paddedCopies
                    plan.CopiesPerSide += paddedCopies \ 2
                    Return match.Groups(1).Value & (paddedCopies \ 2).ToString()
                End If
            End Function)

        ' This fails before either file is written.
        If rewriteCount = 0 OrElse rewriteFailed Then
            plan.IsValid = False
            plan.ErrorMessage = "Manual duplex needs a valid ^PQ quantity command in the Zebra PRN. Save this template again from Zebra Designer."
            Return plan
        End If

        ' The back side gets the same halved ZPL, so both passes print the same number of sheets;
        ' the original is overwritten only after the back file exists.
        plan.BackPrintFile = CreateBackPrintFile(printRoot, relativePrintFile, firstPassZpl)
        If String.IsNullOrEmpty(plan.BackPrintFile) Then
            plan.IsValid = False
            plan.ErrorMessage = "PMS could not prepare the second side of the duplex barcode job."
            Return plan
        End If

        Try
            File.WriteAllText(fullPath, firstPassZpl, Encoding.Default)
        Catch ex As Exception
            plan.IsValid = False
            plan.ErrorMessage = "PMS could not prepare the first side of the duplex barcode job: " & ex.Message
        End Try

        Return plan
    End Function

    ''' <summary>
    ''' e.g. "\jobs\A.prn" becomes "\jobs\A_DUPLEX_BACK.prn", overwriting any earlier back file; any
    ''' exception yields an empty string, which Prepare reports as an error.
    ''' </summary>
    Private Shared Function CreateBackPrintFile(printRoot As String, relativePrintFile As String, firstPassZpl As String) As String
        Try
            Dim cleanRelative As String = relativePrintFile.TrimStart("\"c, "/"c)
            Dim directory As String = Path.GetDirectoryName(cleanRelative)
            Dim fileName As String = Path.GetFileNameWithoutExtension(cleanRelative)
            Dim extension As String = Path.GetExtension(cleanRelative)
            If String.IsNullOrEmpty(extension) Then
                extension = ".txt"
            End If

            Dim backFileName As String = fileName & "_DUPLEX_BACK" & extension
            Dim backRelative As String = If(String.IsNullOrEmpty(directory), "\" & backFileName, "\" & directory & "\" & backFileName)
            Dim backFullPath As String = GetFullPath(printRoot, backRelative)
            File.WriteAllText(backFullPath, firstPassZpl, Encoding.Default)
            Return backRelative
        Catch
            Return String.Empty
        End Try
    End Function

    Private Shared Function GetFullPath(printRoot As String, relativePrintFile As String) As String
        Dim root As String = If(String.IsNullOrWhiteSpace(printRoot), Application.StartupPath, printRoot)
        ' Leading separators are removed because Path.Combine would otherwise treat "\name" as
        ' rooted and drop the root; a blank root falls back to the application startup folder.
        Return Path.Combine(root, relativePrintFile.TrimStart("\"c, "/"c))
    End Function
End Class

Public Class PmsBarcodeManualDuplexPlan
    Public Property Enabled As Boolean
    Public Property IsValid As Boolean
    Public Property RequestedCopies As Integer
    Public Property PaddedCopies As Integer
    Public Property CopiesPerSide As Integer
    Public Property FrontPrintFile As String
    Public Property BackPrintFile As String
    Public Property ErrorMessage As String

    Public ReadOnly Property AddedCopies As Integer
        Get
            ' Counts the blank labels added to make quantities even, clamped at zero.
            Return Math.Max(0, PaddedCopies - RequestedCopies)
        End Get
    End Property
End Class
