' Launches an external bridge executable to run GST taxpayer lookups, PIN-to-PIN distance lookups
' and invoice compliance workflows, then reads back the JSON it writes. A caller first gets a
' result file path from CreateResultPath and passes it with a request id to one of the Start
' methods. Those methods locate the executable, start it without waiting, and the caller later
' calls the matching TryRead method until the file appears. The result file is the only channel
' between the two processes: it is cleared before launch and deleted after a successful read.
' Every argument passes through QuoteArgument, so values with spaces or quotes reach the child as
' single arguments.
Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

Friend NotInheritable Class GstBrowserInterop
    Private Sub New()
    End Sub

    ''' <summary>
    ''' True only when a file with this fixed name sits in the application startup folder; nothing
    ''' else is checked.
    ''' </summary>
    Friend Shared Function IsEnabledByHumanMarker() As Boolean
        Return File.Exists(Path.Combine(Application.StartupPath, "errorloga.txt"))
    End Function

    Friend Shared Function CreateResultPath(requestId As String) As String
        Dim root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BrilelioBrowser", "Interop", "Results")
        ' CreateDirectory does nothing when the folder already exists, so this can run once per
        ' request.
        Directory.CreateDirectory(root)
        ' The request id goes through SafeName so it cannot add path separators or invalid
        ' characters to the file name.
        Dim resultPath = Path.Combine(root, SafeName(requestId) & ".json")
        Try
            ' A leftover file from an earlier run with the same id is removed, so TryReadResult
            ' cannot report it as this request's answer; delete failures are ignored and the path
            ' is still returned.
            If File.Exists(resultPath) Then File.Delete(resultPath)
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try

        Return resultPath
    End Function

    Friend Shared Function StartGstLookup(gstin As String, requestId As String, resultPath As String, ByRef errorMessage As String) As Boolean
        Dim executable = ResolveBridgeExecutable()
        If String.IsNullOrWhiteSpace(executable) Then
            ' When no executable is found, the optional package updater is tried; if that call
            ' returns True, errorMessage is cleared, so the caller can tell this case from a real
            ' failure even though the result is still False.
            If common.LaunchMissingOptionalPackageUpdater("analytics") Then
                errorMessage = String.Empty
            Else
                errorMessage = "PMS Online Bridge executable was not found. Publish it with Analytics or set PMS_ONLINE_BRIDGE_EXE."
            End If
            Return False
        End If

        Try
            ' A blank GSTIN switches to the taxpayer search workflow instead of a direct lookup;
            ' otherwise the GSTIN is trimmed and upper-cased, e.g. " 27abc " becomes --gstin
            ' "27ABC".
            Dim taxpayerArgument = If(
                String.IsNullOrWhiteSpace(gstin),
                "--workflow " & QuoteArgument("in-gst-taxpayer-search"),
                "--gstin " & QuoteArgument(gstin.Trim().ToUpperInvariant()))
            Dim startInfo As New ProcessStartInfo() With {
                .FileName = executable,
                .Arguments = taxpayerArgument & " --request-id " & QuoteArgument(requestId) & " --result-path " & QuoteArgument(resultPath),
                .UseShellExecute = False,
                .WorkingDirectory = Path.GetDirectoryName(executable)
            }
            ' Process.Start does not wait for the bridge; True means only that it launched, and
            ' the answer appears later in resultPath.
            Process.Start(startInfo)
            Return True
        Catch ex As Exception
            ' Any launch failure, including a Nothing requestId or resultPath reaching
            ' QuoteArgument, is returned through errorMessage rather than thrown.
            errorMessage = ex.Message
            Return False
        End Try
    End Function

    Friend Shared Function StartPinDistanceLookup(sourcePincode As String, destinationPincode As String,
                                                  requestId As String, resultPath As String,
                                                  ByRef errorMessage As String) As Boolean
        Dim executable = ResolveBridgeExecutable()
        If String.IsNullOrWhiteSpace(executable) Then
            If common.LaunchMissingOptionalPackageUpdater("analytics") Then
                errorMessage = String.Empty
            Else
                errorMessage = "PMS Online Bridge executable was not found. Publish it with Analytics or set PMS_ONLINE_BRIDGE_EXE."
            End If
            Return False
        End If

        Try
            ' Each PIN code travels as its own --field name=value pair inside one quoted argument;
            ' the codes are trimmed but not otherwise checked.
            Dim startInfo As New ProcessStartInfo() With {
                .FileName = executable,
                .Arguments = "--workflow " & QuoteArgument("in-ewaybill-pin-distance") &
                    " --field " & QuoteArgument("sourcePincode=" & sourcePincode.Trim()) &
                    " --field " & QuoteArgument("destinationPincode=" & destinationPincode.Trim()) &
                    " --request-id " & QuoteArgument(requestId) &
                    " --result-path " & QuoteArgument(resultPath),
                .UseShellExecute = False,
                .WorkingDirectory = Path.GetDirectoryName(executable)
            }
            Process.Start(startInfo)
            Return True
        Catch ex As Exception
            errorMessage = ex.Message
            Return False
        End Try
    End Function

    Friend Shared Function StartInvoiceComplianceWorkflow(entryType As String, payloadPath As String,
                                                          operationRoot As String,
                                                          requestId As String, resultPath As String,
                                                          ByRef errorMessage As String,
                                                          Optional viewOnly As Boolean = False) As Boolean
        Dim executable = ResolveBridgeExecutable()
        ' Unlike the two lookups, a missing executable here does not try the package updater and
        ' always sets an error message.
        If String.IsNullOrWhiteSpace(executable) Then
            errorMessage = "PMS Online Bridge executable was not found. This optional action is unavailable."
            Return False
        End If

        Try
            Dim arguments = "--workflow " & QuoteArgument("in-ewaybill-invoice-compliance") &
                " --field " & QuoteArgument("entryType=" & entryType.Trim()) &
                " --field " & QuoteArgument("operationRoot=" & operationRoot.Trim())
            ' In view-only mode the intent field replaces payloadPath, and payloadPath is never
            ' read, so it may be Nothing.
            If viewOnly Then
                arguments &= " --field " & QuoteArgument("intent=view-records")
            Else
                arguments &= " --field " & QuoteArgument("payloadPath=" & payloadPath.Trim())
            End If

            Dim startInfo As New ProcessStartInfo() With {
                .FileName = executable,
                .Arguments = arguments &
                    " --request-id " & QuoteArgument(requestId) &
                    " --result-path " & QuoteArgument(resultPath),
                .UseShellExecute = False,
                .WorkingDirectory = Path.GetDirectoryName(executable)
            }
            Process.Start(startInfo)
            Return True
        Catch ex As Exception
            errorMessage = ex.Message
            Return False
        End Try
    End Function

    Friend Shared Function TryReadResult(resultPath As String, ByRef result As GstBrowserResult, ByRef errorMessage As String) As Boolean
        ' A missing file returns False with errorMessage untouched, meaning the bridge has not
        ' finished yet; callers can keep polling until True or a message appears.
        If Not File.Exists(resultPath) Then Return False

        Try
            Dim text = File.ReadAllText(resultPath)
            result = JsonConvert.DeserializeObject(Of GstBrowserResult)(text)
            ' A Nothing from DeserializeObject is reported as an empty result, and the file is
            ' left in place.
            If result Is Nothing Then
                errorMessage = "PMS Online Bridge returned an empty GST result."
                Return False
            End If

            Try
                ' The file is deleted only after a successful parse, so each result is consumed
                ' once; a failed delete still returns True.
                File.Delete(resultPath)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            Return True
        Catch ex As IOException
            Return False
        Catch ex As JsonException
            errorMessage = "PMS Online Bridge returned an unreadable GST result: " & ex.Message
            Return False
        End Try
    End Function

    Friend Shared Function TryReadPinDistanceResult(resultPath As String, ByRef result As PinDistanceBrowserResult,
                                                    ByRef errorMessage As String) As Boolean
        ' Same contract as TryReadResult, applied to the PIN-distance JSON shape.
        If Not File.Exists(resultPath) Then Return False

        Try
            Dim text = File.ReadAllText(resultPath)
            result = JsonConvert.DeserializeObject(Of PinDistanceBrowserResult)(text)
            If result Is Nothing Then
                errorMessage = "PMS Online Bridge returned an empty PIN-distance result."
                Return False
            End If

            Try
                File.Delete(resultPath)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            Return True
        Catch ex As IOException
            Return False
        Catch ex As JsonException
            errorMessage = "PMS Online Bridge returned an unreadable PIN-distance result: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the absolute path of the first existing executable, or an empty string, which every
    ''' Start method treats as not installed.
    ''' </summary>
    Private Shared Function ResolveBridgeExecutable() As String
        ' Search order: PMS_ONLINE_BRIDGE_EXE, BRILELIO_BROWSER_EXE, the fixed folders under the
        ' startup path, then build folders above it.
        Dim configured = Environment.GetEnvironmentVariable("PMS_ONLINE_BRIDGE_EXE")
        If IsBridgeExecutable(configured) Then Return Path.GetFullPath(configured)

        configured = Environment.GetEnvironmentVariable("BRILELIO_BROWSER_EXE")
        If IsBridgeExecutable(configured) Then Return Path.GetFullPath(configured)

        Dim candidates = New String() {
            Path.Combine(Application.StartupPath, "Analytics", "PmsOnlineBridge", "Pms.Online.Bridge.exe"),
            Path.Combine(Application.StartupPath, "BrilelioBrowser", "Brilelio.Browser.exe"),
            Path.Combine(Application.StartupPath, "Browser", "Brilelio.Browser.exe"),
            Path.Combine(Application.StartupPath, "Brilelio.Browser.exe")
        }
        For Each candidate In candidates
            If IsBridgeExecutable(candidate) Then Return Path.GetFullPath(candidate)
        Next

        ' The upward walk checks the startup folder and up to seven parents, eight levels in all,
        ' stopping early at the drive root where Parent is Nothing.
        Dim dir As New DirectoryInfo(Application.StartupPath)
        For step1 = 0 To 7
            If dir Is Nothing Then Exit For
            Dim repoCandidate = Path.Combine(dir.FullName, "Websites", "Utility", "ReportToAnalysis", "PmsReportPrototype", "PmsOnlineBridge", "artifacts", "win-x64", "Pms.Online.Bridge.exe")
            ' DirectoryInfo.FullName is already absolute, so these paths need no GetFullPath.
            If IsBridgeExecutable(repoCandidate) Then Return repoCandidate

            Dim legacyCandidate = Path.Combine(dir.FullName, "BrilelioBrowser", "artifacts", "win-x64", "Brilelio.Browser.exe")
            If IsBridgeExecutable(legacyCandidate) Then Return legacyCandidate

            dir = dir.Parent
        Next step1

        Return String.Empty
    End Function

    Private Shared Function IsBridgeExecutable(path As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(path) AndAlso File.Exists(path)
    End Function

    ''' <summary>
    ''' Follows Windows command-line parsing: backslashes before a quote are doubled and the quote
    ''' escaped, e.g. x\"y becomes "x\\\"y", and trailing backslashes are doubled so C:\dir\ becomes
    ''' "C:\dir\\" without escaping the closing quote.
    ''' </summary>
    Private Shared Function QuoteArgument(value As String) As String
        Dim quote = """"
        Dim escaped = Regex.Replace(value, "(\\*)""", "$1$1\""")
        escaped = Regex.Replace(escaped, "(\\+)$", "$1$1")
        Return quote & escaped & quote
    End Function

    ''' <summary>
    ''' Keeps only letters, digits, hyphens and underscores, e.g. "req 42/a" becomes "req42a"; if
    ''' nothing survives, a 32-character GUID is used, so the name is never empty.
    ''' </summary>
    Private Shared Function SafeName(value As String) As String
        ' Char.IsLetterOrDigit also accepts non-ASCII letters, so those characters stay in the
        ' name.
        Dim chars = value.Where(Function(character) Char.IsLetterOrDigit(character) OrElse character = "-"c OrElse character = "_"c).ToArray()
        Dim safe = New String(chars)
        If safe.Length = 0 Then safe = Guid.NewGuid().ToString("N")
        Return safe
    End Function
End Class

''' <summary>
''' Shape of the PIN-distance JSON; Json.NET fills properties by matching names, and fields absent
''' from the file keep their defaults.
''' </summary>
Friend Class PinDistanceBrowserResult
    Public Property RequestId As String
    Public Property WorkflowId As String
    Public Property Status As String
    Public Property Message As String
    Public Property FromCache As Boolean
    Public Property CompletedAt As DateTimeOffset
    Public Property SourceUrl As String
    Public Property VerifiedByGovernmentPortal As Boolean
    ''' <summary>
    ''' Nullable so a missing or null timestamp stays Nothing instead of becoming the minimum date.
    ''' </summary>
    Public Property GovernmentVerifiedAtUtc As DateTimeOffset?
    Public Property VerificationSourceUrl As String
    Public Property Distance As PinDistanceBrowserValue
End Class

''' <summary>
''' Nested distance payload; DistanceKm is a whole number of kilometres as declared.
''' </summary>
Friend Class PinDistanceBrowserValue
    Public Property SourcePincode As String
    Public Property DestinationPincode As String
    Public Property DistanceKm As Integer
    Public Property Confidence As Double
End Class

''' <summary>
''' Shape of the GST lookup JSON, sharing every status and verification field with the PIN-distance
''' result and differing only in the Taxpayer payload.
''' </summary>
Friend Class GstBrowserResult
    Public Property RequestId As String
    Public Property WorkflowId As String
    Public Property Status As String
    Public Property Message As String
    Public Property FromCache As Boolean
    Public Property CompletedAt As DateTimeOffset
    Public Property SourceUrl As String
    Public Property VerifiedByGovernmentPortal As Boolean
    Public Property GovernmentVerifiedAtUtc As DateTimeOffset?
    Public Property VerificationSourceUrl As String
    Public Property Taxpayer As GstBrowserTaxpayer
End Class
