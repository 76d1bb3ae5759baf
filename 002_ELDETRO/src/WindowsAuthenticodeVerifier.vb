' Decides whether an executable is trusted by running the Windows trust-verification API on it and
' then matching the signer certificate's subject against expected text. Native structures are
' built in unmanaged memory, the verify call is followed by a close call on the same data, and all
' allocations are freed in the Finally block. Any failure, including exceptions, yields False.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Verifies the file's Authenticode signature and certificate subject.
''' </summary>
Public NotInheritable Class WindowsAuthenticodeVerifier
    Implements IExecutableTrustVerifier

    ''' <summary>
    ''' Validates WinVerifyTrust generic-verify v2 signature and subject text.
    ''' </summary>
    Public Function IsTrusted(executablePath As String, expectedPublisherText As String) As Boolean Implements IExecutableTrustVerifier.IsTrusted
        ' Missing files and blank publisher text fail before any native memory is allocated.
        If String.IsNullOrWhiteSpace(executablePath) OrElse Not File.Exists(executablePath) Then Return False
        If String.IsNullOrWhiteSpace(expectedPublisherText) Then Return False

        ' Zero-initialised so the Finally block frees only what was actually allocated.
        Dim filePath As IntPtr = IntPtr.Zero
        Dim fileInfo As IntPtr = IntPtr.Zero
        Dim trustData As IntPtr = IntPtr.Zero
        Try
            ' The full path is copied as a UTF-16 string because the native structure holds a
            ' pointer, not a managed string.
            filePath = Marshal.StringToCoTaskMemUni(Path.GetFullPath(executablePath))
            Dim winTrustFileInfo As New WinTrustFileInfo() With {
                .structSize = CUInt(Marshal.SizeOf(GetType(WinTrustFileInfo))),
                .filePath = filePath,
                .fileHandle = IntPtr.Zero,
                .knownSubject = IntPtr.Zero
            }
            fileInfo = Marshal.AllocCoTaskMem(Marshal.SizeOf(GetType(WinTrustFileInfo)))
            Marshal.StructureToPtr(winTrustFileInfo, fileInfo, False)

            Dim winTrustData As New WinTrustData() With {
                .structSize = CUInt(Marshal.SizeOf(GetType(WinTrustData))),
                .uiChoice = 2,          ' NoUI
                .revocationChecks = 0,  ' WTD_REVOKE_NONE
                .unionChoice = 1,       ' WTD_CHOICE_FILE
                .fileInfoPointer = fileInfo,
                .stateAction = 1,       ' WTD_STATEACTION_VERIFY
                .providerFlags = 0,
                .uiContext = 0
            }
            trustData = Marshal.AllocCoTaskMem(Marshal.SizeOf(GetType(WinTrustData)))
            Marshal.StructureToPtr(winTrustData, trustData, False)

            ' Zero means the signature verified under the generic verify policy. The result is
            ' captured before the close call, so that call cannot change the outcome.
            Dim returnCode As Integer = WinVerifyTrust(IntPtr.Zero, GenericVerifyAction, trustData)
            ' The same structure is sent again with the close action after verification, whatever
            ' the first result was; the close call's return value is ignored.
            winTrustData.stateAction = 2 ' WTD_STATEACTION_CLOSE
            Marshal.StructureToPtr(winTrustData, trustData, True)
            WinVerifyTrust(IntPtr.Zero, GenericVerifyAction, trustData)

            If returnCode <> 0 Then Return False

            ' Runs only after the signature check passed, and reads the signer certificate from
            ' the same file.
            Dim certificate As X509Certificate = X509Certificate.CreateFromSignedFile(executablePath)
            Using certificate2 As New X509Certificate2(certificate)
                ' Case-insensitive substring test on the full subject name: expected text Example
                ' matches a subject of CN=Example Corp, O=Example Corp.
                Return certificate2.Subject.IndexOf(expectedPublisherText, StringComparison.OrdinalIgnoreCase) >= 0
            End Using
        Catch
            Return False
        Finally
            ' Runs on every exit, including the early returns inside Try, and releases blocks in
            ' reverse order of allocation.
            If trustData <> IntPtr.Zero Then Marshal.FreeCoTaskMem(trustData)
            If fileInfo <> IntPtr.Zero Then Marshal.FreeCoTaskMem(fileInfo)
            If filePath <> IntPtr.Zero Then Marshal.FreeCoTaskMem(filePath)
        End Try
    End Function

    ''' <summary>
    ''' Action identifier passed to both calls; the class summary names it as generic verify v2.
    ''' </summary>
    Private Shared ReadOnly GenericVerifyAction As New Guid("00AAC56B-CD44-11d0-8CC2-00C04FC295EE")

    ''' <summary>
    ''' Sequential layout keeps the fields in declared order, which must match the native structure
    ''' the API reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure WinTrustFileInfo
        Public structSize As UInteger
        Public filePath As IntPtr
        Public fileHandle As IntPtr
        Public knownSubject As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure WinTrustData
        Public structSize As UInteger
        Public policyCallbackData As IntPtr
        Public sipClientData As IntPtr
        Public uiChoice As UInteger
        Public revocationChecks As UInteger
        Public unionChoice As UInteger
        Public fileInfoPointer As IntPtr
        Public stateAction As UInteger
        Public stateData As IntPtr
        Public urlReference As IntPtr
        Public providerFlags As UInteger
        Public uiContext As UInteger
        Public signatureSettings As IntPtr
    End Structure

    <DllImport("wintrust.dll", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function WinVerifyTrust(windowHandle As IntPtr,
                                           <MarshalAs(UnmanagedType.LPStruct)> actionId As Guid,
                                           trustData As IntPtr) As Integer
    End Function
End Class
