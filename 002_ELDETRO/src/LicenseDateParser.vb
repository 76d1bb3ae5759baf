' Turns license date text into a Date. It tries a fixed list of exact formats with the invariant
' culture, then a general parse with the current culture, then a general parse with the invariant
' culture. The first format that fits wins, so because day-first patterns come first, an ambiguous
' "01/02/" value with a year reads as day 1, month 2.
Option Strict On
Option Explicit On

Imports System.Globalization

Public Module LicenseDateParser
    Public Function TryParseLicenseDateValue(ByVal sourceValue As String, ByRef parsedValue As Date) As Boolean
        Dim formats As String()
        Dim item As String

        ' Null or blank input returns False without trying any parse.
        If String.IsNullOrWhiteSpace(sourceValue) Then Return False

        formats = New String() {
            "dd/MM/yyyy",
            "d/M/yyyy",
            "dd/MM/yyyy HH:mm:ss",
            "dd/MM/yyyy hh:mm:ss tt",
            "MM/dd/yyyy",
            "M/d/yyyy",
            "MM/dd/yyyy HH:mm:ss",
            "MM/dd/yyyy hh:mm:ss tt",
            "yyyy-MM-dd",
            "yyyy-MM-dd HH:mm:ss",
            "ddMMyyyy",
            "ddMMyyyy HHmmss",
            "ddMMyyyy hhmmss"}

        For Each item In formats
            If Date.TryParseExact(sourceValue.Trim(), item, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, parsedValue) Then
                Return True
            End If
        Next

        ' This fallback depends on the machine's regional settings, so the same text can give
        ' different dates on different PCs.
        If Date.TryParse(sourceValue.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, parsedValue) Then
            Return True
        End If

        If Date.TryParse(sourceValue.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, parsedValue) Then
            Return True
        End If

        ' A failed TryParse leaves parsedValue at Date.MinValue.
        Return False
    End Function
End Module
