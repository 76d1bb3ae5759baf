' Checks whether the 32-bit MSHFlexGrid ActiveX control is registered and, if it is not, registers
' the copy shipped beside the executable. TryRepairLegacyMshFlexGrid drives the whole flow. It
' first asks IsLegacyMshFlexGridControlAvailable, then verifies the bundled file with
' HasExpectedMshFlexGridHash and finds regsvr32 through Get32BitRegSvr32Path. It then runs
' regsvr32 elevated and checks availability again. Each outcome returns a Boolean and sets a
' user-facing message through the ByRef argument, and the functions share only the constants.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Security.Cryptography

Module LegacyActiveXSupport
    Private Const MshFlexGridFileName As String = "MSHFLXGD.OCX"
    ''' <summary>
    ''' HKCR path whose default value names the file registered as the control's in-process server.
    ''' </summary>
    Private Const MshFlexGridInprocRegistryPath As String = "CLSID\{0ECD9B64-23AA-11D0-B351-00A0C9055D8E}\InprocServer32"
    ''' <summary>
    ''' Hex digest that the bundled file's SHA-256 hash must match, compared ignoring case.
    ''' </summary>
    Private Const MshFlexGridExpectedSha256 As String = "D42C5A2877F38F542C11D8E6352B10F2FA17FD7A06ADF62F3D132BBC5271F810"

    ''' <summary>
    ''' True only when the key exists, its default value is non-empty and the file it names exists
    ''' on disk; any exception yields False.
    ''' </summary>
    Public Function IsLegacyMshFlexGridControlAvailable() As Boolean
        Try
            Using registryKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(MshFlexGridInprocRegistryPath, False)
                If registryKey Is Nothing Then Return False

                ' GetValue(Nothing) reads the key's unnamed default value; when it is absent the
                ' fallback is empty, which the next line rejects.
                Dim registeredPath As String = Convert.ToString(registryKey.GetValue(Nothing, String.Empty)).Trim()
                If registeredPath.Length = 0 Then Return False

                ' Expands variables such as %SystemRoot% and strips surrounding quotes, so a
                ' quoted value like "C:\x\MSHFLXGD.OCX" becomes a bare path File.Exists can test.
                registeredPath = Environment.ExpandEnvironmentVariables(registeredPath).Trim().Trim(""""c)
                Return IO.File.Exists(registeredPath)
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, so regsvr32 runs only for a present
    ''' bundled file with the expected hash.
    ''' </summary>
    Public Function TryRepairLegacyMshFlexGrid(ByRef resultMessage As String) As Boolean
        resultMessage = String.Empty

        If IsLegacyMshFlexGridControlAvailable() Then
            resultMessage = "The MSHFLXGD.OCX component is already registered."
            Return True
        End If

        Dim bundledComponentPath As String = IO.Path.Combine(Application.StartupPath, MshFlexGridFileName)
        If Not IO.File.Exists(bundledComponentPath) Then
            resultMessage = "MSHFLXGD.OCX is missing from the PMS folder. Copy the complete PMS repair package, including the OCX file, and try again."
            Return False
        End If

        If Not HasExpectedMshFlexGridHash(bundledComponentPath) Then
            resultMessage = "The bundled MSHFLXGD.OCX file is not the approved PMS version. Registration was not attempted. Please copy a fresh PMS repair package."
            Return False
        End If

        Dim regsvr32Path As String = Get32BitRegSvr32Path()
        If Not IO.File.Exists(regsvr32Path) Then
            resultMessage = "Windows 32-bit RegSvr32 could not be found. Please contact support."
            Return False
        End If

        Try
            Dim processStartInfo As New ProcessStartInfo()
            processStartInfo.FileName = regsvr32Path
            processStartInfo.Arguments = "/s """ & bundledComponentPath & """"
            ' UseShellExecute must be True for the runas verb to raise an elevation prompt; /s
            ' suppresses regsvr32's own dialogs, leaving the exit code as its only result.
            processStartInfo.UseShellExecute = True
            processStartInfo.Verb = "runas"
            processStartInfo.WindowStyle = ProcessWindowStyle.Hidden

            Using registrationProcess As Process = Process.Start(processStartInfo)
                If registrationProcess Is Nothing Then
                    resultMessage = "Windows could not start the component repair."
                    Return False
                End If

                ' Blocks the calling thread until regsvr32 ends, including while the user answers
                ' the elevation prompt.
                registrationProcess.WaitForExit()
                If registrationProcess.ExitCode <> 0 Then
                    resultMessage = "Windows could not register MSHFLXGD.OCX (RegSvr32 exit code " & registrationProcess.ExitCode.ToString() & "). Please contact support."
                    Return False
                End If
            End Using

            ' A zero exit code alone is not accepted; the registry entry and file are checked
            ' again.
            If Not IsLegacyMshFlexGridControlAvailable() Then
                resultMessage = "Windows completed RegSvr32, but the 32-bit MSHFLXGD.OCX registration could not be verified. Please contact support."
                Return False
            End If

            resultMessage = "The dashboard component was repaired successfully. Close and restart PMS to load the normal dashboard."
            Return True
        Catch ex As Win32Exception
            ' The code treats native error 1223 as the user declining the administrator prompt.
            If ex.NativeErrorCode = 1223 Then
                resultMessage = "The administrator approval was cancelled, so the component was not changed."
            Else
                resultMessage = "Windows could not start the component repair: " & ex.Message
            End If
            Return False
        Catch ex As Exception
            resultMessage = "The component repair failed: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On 64-bit Windows the 32-bit regsvr32 is in SysWOW64, because System32 holds the 64-bit one.
    ''' </summary>
    Private Function Get32BitRegSvr32Path() As String
        Dim windowsDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        If Environment.Is64BitOperatingSystem Then
            Return IO.Path.Combine(windowsDir, "SysWOW64", "regsvr32.exe")
        End If

        Return IO.Path.Combine(windowsDir, "System32", "regsvr32.exe")
    End Function

    Private Function HasExpectedMshFlexGridHash(filePath As String) As Boolean
        Try
            ' FileShare.Read lets other readers keep the file open while it is hashed.
            Using fileStream As IO.FileStream = IO.File.Open(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Using sha256 As SHA256 = SHA256.Create()
                    ' BitConverter produces dash-separated pairs such as "D4-2C-..."; removing the
                    ' dashes gives the continuous hex form of the constant.
                    Dim hash As String = BitConverter.ToString(sha256.ComputeHash(fileStream)).Replace("-", String.Empty)
                    Return String.Equals(hash, MshFlexGridExpectedSha256, StringComparison.OrdinalIgnoreCase)
                End Using
            End Using
        Catch
            ' A file that cannot be opened or read counts as a mismatch, so registration is not
            ' attempted.
            Return False
        End Try
    End Function
End Module
