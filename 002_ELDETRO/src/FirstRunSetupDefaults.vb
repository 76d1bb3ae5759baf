' Builds defaults for a first-run setup: the April-to-March financial year that contains a given
' date, and an optional Indian state and PIN code suggested by an IP geolocation lookup.
' FirstRunSetupData carries the values the setup collects, while the two Friend classes carry only
' the helper results. TryGetIndianLocationAsync fetches JSON and drops any non-India answer. It
' passes the region through NormalizeIndianState, keeps the postal code only if it has six digits,
' and returns Nothing when nothing usable remains or anything fails.
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

Public Class FirstRunSetupData
    Public Property CompanyName As String
    Public Property DisplayName As String
    Public Property BranchName As String
    Public Property PrincipalName As String
    Public Property OrganisationNature As String
    Public Property BusinessType As String
    Public Property StateName As String
    Public Property PinCode As String
    Public Property FinancialYearFrom As Date
    Public Property FinancialYearTo As Date
    Public Property DemoDataType As String
    Public Property AdminUserName As String
    Public Property AdminPassword As String

End Class

Friend Class FirstRunFinancialYear
    Public Property FromDate As Date
    Public Property ToDate As Date
End Class

Friend Class FirstRunLocationSuggestion
    Public Property StateName As String
    Public Property PinCode As String
End Class

Friend NotInheritable Class FirstRunSetupDefaults
    Private Const LocationSuggestionUrl As String = "https://ipapi.co/json/"

    Private Sub New()
    End Sub

    Friend Shared Function GetFinancialYear(today As Date) As FirstRunFinancialYear
        ' A financial year starts on 1 April, so a date of 15 Feb 2024 (month 2) gives startYear
        ' 2023 and the range 1 Apr 2023 to 31 Mar 2024, while 10 Apr 2024 gives 2024.
        Dim startYear As Integer = If(today.Month >= 4, today.Year, today.Year - 1)
        Return New FirstRunFinancialYear With {
            .FromDate = New Date(startYear, 4, 1),
            .ToDate = New Date(startYear + 1, 3, 31)
        }
    End Function

    Private Shared Function NormalizeIndianState(value As String) As String
        ' Null becomes empty, and trimming and upper-casing make the match case-insensitive; names
        ' that match no case come back in upper case.
        Dim normalized As String = If(value, String.Empty).Trim().ToUpperInvariant()

        ' Each alternative name is folded onto one fixed spelling, so different lookup answers for
        ' the same state give the same text.
        Select Case normalized
            Case "NCT OF DELHI", "NATIONAL CAPITAL TERRITORY OF DELHI"
                Return "DELHI"
            Case "ODISHA"
                Return "ORISSA"
            Case "TELANGANA"
                Return "TELENGANA"
            Case "UTTARANCHAL"
                Return "UTTARAKHAND"
            Case "PONDICHERRY"
                Return "PUDUCHERRY"
            Case Else
                Return normalized
        End Select
    End Function

    Friend Shared Async Function TryGetIndianLocationAsync() As Task(Of FirstRunLocationSuggestion)
        Try
            Using client As New HttpClient()
                ' The short timeout keeps setup from stalling; if the timeout hits, the exception
                ' falls into the Catch below.
                client.Timeout = TimeSpan.FromMilliseconds(2500)
                client.DefaultRequestHeaders.UserAgent.ParseAdd("PMS-FirstRun/1.0")

                Dim payload As String = Await client.GetStringAsync(LocationSuggestionUrl)
                Dim location As JObject = JObject.Parse(payload)

                ' Any country code other than IN, compared ignoring case, gives no suggestion at
                ' all.
                If Not String.Equals(CStr(location("country_code")), "IN", StringComparison.OrdinalIgnoreCase) Then
                    Return Nothing
                End If

                Dim stateName As String = NormalizeIndianState(CStr(location("region")))
                Dim pinCode As String = If(CStr(location("postal")), String.Empty).Trim()

                ' The PIN must be exactly six digits, so "11000" or "110 001" is blanked rather
                ' than rejected.
                If Not Regex.IsMatch(pinCode, "^\d{6}$") Then
                    pinCode = String.Empty
                End If

                ' A partial suggestion is still returned when only one of state or PIN survived.
                If String.IsNullOrWhiteSpace(stateName) AndAlso String.IsNullOrWhiteSpace(pinCode) Then
                    Return Nothing
                End If

                Return New FirstRunLocationSuggestion With {
                    .StateName = stateName,
                    .PinCode = pinCode
                }
            End Using
        Catch
            ' Network errors, timeouts and malformed JSON all end here, so callers cannot tell a
            ' failure from "no suggestion".
            Return Nothing
        End Try
    End Function
End Class
