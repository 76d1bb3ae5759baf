' Checks typed keys and sale invoice numbers for disallowed characters: one function zeroes the
' key code of an apostrophe or semicolon, and the other counts listed characters after a bill
' series.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports AxMSHierarchicalFlexGridLib
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports BarcodeDemo
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.VisualBasic
Imports System.Math


Partial Module PmsUtl

    Public Function KeyTextValidate(ByRef Intkeyvalue As Short) As Short

        On Error Resume Next

        Dim lstrdata As String = String.Empty
        lstrdata = "';"  'ALLOWING ALL CHAR EXCLUDED (';) CHAR
        ' Rejected keys come back as 0, both as the result and in the ByRef argument; any other
        ' key code is returned unchanged.
        If InStr(lstrdata, Chr(Intkeyvalue)) > 0 Then
            Intkeyvalue = 0
        End If
        KeyTextValidate = Intkeyvalue
        lstrdata = Nothing

    End Function


    Public Function KeyValidateSale(ByRef BSeries As Object, ByRef invno As Object) As Short

        On Error Resume Next

        Dim lintcount As Integer
        Dim lstrdata As String = String.Empty
        Dim lstrtemp As String = String.Empty
        Dim lintLoc, lintchknos As Integer
        Dim lstralldigits As String = String.Empty
        lintLoc = InStr(invno, BSeries)
        ' If the series is not found, the result is 1, so the number fails.
        If lintLoc > 0 Then
            lintchknos = 0
            lstrtemp = Mid(invno, 1, lintLoc + (Len(BSeries) - lintLoc))
            ' Only text after the first match is checked: with series SB, SB12A gives 12A, whose A
            ' is in the set, so the result is 1; SB123 gives 0.
            lstrdata = Mid(invno, lintLoc + Len(BSeries))  'ALLOWING ONLY DIGITS
            lstralldigits = "!@#$%^&*()_+|-=\QqWwEeRrTtYyUuIiOoPp{[}]AaSsDdFfGgHhJjKkLl:;" 'Not allowing remaining characters
            For lintcount = 1 To Len(lstrdata)
                If InStr(lstralldigits, Mid(lstrdata, lintcount, 1)) > 0 Then
                    lintchknos = lintchknos + 1
                End If
            Next
            KeyValidateSale = lintchknos
        Else
            KeyValidateSale = 1
        End If

    End Function

End Module
