Imports System.Security.Cryptography.X509Certificates

''' <summary>The Windows the program runs on: its version and whether it is 64-bit.</summary>
Friend NotInheritable Class PmsAdvanceWindowsInfo
    Public Property Version As Version
    Public Property Is64Bit As Boolean
End Class

''' <summary>
''' The SQL Server Express installers PMS Advance may fetch for itself. SQL Server 2019 Express
''' needs 64-bit Windows 10 / Server 2016 (NT 10.0) or later; other systems get none and the user
''' installs SQL Server by hand.
''' </summary>
Friend NotInheritable Class PmsAdvanceSqlInstallerCatalog
    Public Shared Function DetectCurrentOperatingSystem() As PmsAdvanceWindowsInfo
        ' Without a manifest naming Windows 10, OSVersion reports 6.2 there; the registry has the real number.
        Dim v As Version = Environment.OSVersion.Version
        Try
            Dim major As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentMajorVersionNumber", Nothing)
            Dim minor As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentMinorVersionNumber", 0)
            If major IsNot Nothing Then v = New Version(CInt(major), CInt(minor))
        Catch
        End Try
        Return New PmsAdvanceWindowsInfo With {.Version = v, .Is64Bit = Environment.Is64BitOperatingSystem}
    End Function

    Public Shared Function SelectInstaller(ByVal info As PmsAdvanceWindowsInfo) As PmsAdvanceSqlInstallerProfile
        If info Is Nothing OrElse Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return Nothing
        If Not info.Is64Bit OrElse info.Version.Major < 10 Then Return Nothing
        Return New PmsAdvanceSqlInstallerProfile With {
            .FileName = "SQL2019-SSEI-Expr.exe",
            .HttpsUrl = "https://go.microsoft.com/fwlink/?linkid=866658",
            .HttpUrl = "http://go.microsoft.com/fwlink/?linkid=866658",
            .DisplayName = "Microsoft SQL Server 2019 Express"}
    End Function
End Class

''' <summary>
''' An installer is run only when it is a non-empty Windows program signed by Microsoft.
''' </summary>
Friend NotInheritable Class PmsAdvanceSqlInstallerVerifier
    Public Shared Function Validate(ByVal installerPath As String, ByVal installerProfile As PmsAdvanceSqlInstallerProfile, ByRef failureReason As String) As Boolean
        failureReason = String.Empty
        Dim name As String = If(installerProfile Is Nothing, "SQL Server Express installer", installerProfile.DisplayName)
        If Not IO.File.Exists(installerPath) OrElse New IO.FileInfo(installerPath).Length < 2 Then
            failureReason = name & " was not found at " & installerPath & "."
            Return False
        End If
        Dim head(1) As Byte
        Using fs As New IO.FileStream(installerPath, IO.FileMode.Open, IO.FileAccess.Read)
            fs.Read(head, 0, 2)
        End Using
        If head(0) <> AscW("M"c) OrElse head(1) <> AscW("Z"c) Then
            failureReason = name & " is not a Windows program."
            Return False
        End If
        Try
            Dim signer As New X509Certificate2(X509Certificate.CreateFromSignedFile(installerPath))
            If signer.Subject.IndexOf("O=Microsoft Corporation", StringComparison.OrdinalIgnoreCase) < 0 Then
                failureReason = name & " is signed by " & signer.Subject & ", not by Microsoft."
                Return False
            End If
        Catch ex As Exception
            failureReason = name & " carries no valid signature: " & ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
