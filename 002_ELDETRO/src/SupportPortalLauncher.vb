' Builds the support portal address and opens it in the default browser. The base address comes
' from the SupportPortalBaseUrl app setting when that is an absolute https address, otherwise from
' a built-in default. ResolveCurrentLicenseNumber supplies a cleaned license number, which goes
' into the URL fragment together with a source marker. OpenCurrent ties these together and reports
' whether the launch threw.
Imports System.Configuration
Imports System.Diagnostics
Imports System.Text

Friend NotInheritable Class SupportPortalLauncher

    Private Const DefaultPortalUrl As String = "https://service.vendor.example/"

    Private Sub New()
    End Sub

    Friend Shared Function BuildSupportPortalUrl(Optional ByVal licenseNumber As String = Nothing) As String
        Dim configuredBaseUrl As String = ConfigurationManager.AppSettings("SupportPortalBaseUrl")
        Dim baseUri As Uri = Nothing

        ' The empty Then branch keeps the parsed configured address; a missing, unparsable or
        ' non-https setting falls through to the default.
        If Not String.IsNullOrWhiteSpace(configuredBaseUrl) AndAlso
           Uri.TryCreate(configuredBaseUrl.Trim(), UriKind.Absolute, baseUri) AndAlso
           String.Equals(baseUri.Scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) Then
        Else
            baseUri = New Uri(DefaultPortalUrl, UriKind.Absolute)
        End If

        ' The fragment always ends with source=pms-desktop, and a license, when present, is
        ' escaped and placed in front. Example: "AB 1" gives license=AB%201&source=pms-desktop.
        ' Any query on the base address is cleared.
        Dim fragment As New StringBuilder("source=pms-desktop")
        Dim normalizedLicense As String = NormalizeLicenseNumber(licenseNumber)

        If normalizedLicense.Length > 0 Then
            fragment.Insert(0, "license=" & Uri.EscapeDataString(normalizedLicense) & "&")
        End If

        Dim builder As New UriBuilder(baseUri)
        builder.Query = String.Empty
        builder.Fragment = fragment.ToString()

        Return builder.Uri.AbsoluteUri
    End Function

    ''' <summary>
    ''' Tries asMdlXML.RegistrationNo first and falls back to pmslic.getLicenceNo. Returns an empty
    ''' string when neither yields text or when either one throws.
    ''' </summary>
    Friend Shared Function ResolveCurrentLicenseNumber() As String
        Try
            Dim licenseNumber As String = NormalizeLicenseNumber(asMdlXML.RegistrationNo)
            If licenseNumber.Length > 0 Then Return licenseNumber

            licenseNumber = NormalizeLicenseNumber(JK_ModUserRightGlobalfunction.pmslic.getLicenceNo)
            If licenseNumber.Length > 0 Then Return licenseNumber
        Catch ex As Exception
        End Try

        Return String.Empty
    End Function

    Friend Shared Function OpenCurrent() As Boolean
        Try
            ' UseShellExecute hands the URL to the shell, which opens it with the default browser.
            Dim startInfo As New ProcessStartInfo(BuildSupportPortalUrl(ResolveCurrentLicenseNumber())) With {
                .UseShellExecute = True
            }
            Process.Start(startInfo)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Trims the value, drops control characters and stops after 80 kept characters. Null or
    ''' whitespace-only input gives an empty string.
    ''' </summary>
    Private Shared Function NormalizeLicenseNumber(ByVal value As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return String.Empty

        Dim normalized As New StringBuilder()
        Dim trimmed As String = value.Trim()

        For index As Integer = 0 To trimmed.Length - 1
            Dim currentChar As Char = trimmed(index)
            If Not Char.IsControl(currentChar) Then normalized.Append(currentChar)
            If normalized.Length = 80 Then Exit For
        Next

        Return normalized.ToString()
    End Function

End Class
