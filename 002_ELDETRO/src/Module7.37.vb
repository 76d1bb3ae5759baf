' Joins every row of the form's ListGrid into one pipe-separated string, each row being
' colon-separated fields headed by the trimmed Text5 text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Newtonsoft.Json
Imports System.Math
Partial Module Module7
    Public Function dmGetProductInfoSale(ByRef frm As Object) As Object
        On Error Resume Next
        Dim i As Integer
        Dim finalString As String = ""
        Dim taxAmount As Double
        Dim tmpCode As String
        For i = 0 To frm.ListGrid.rows - 1
            ' Val turns blank or non-numeric cells into 0, so "1.5", "2" and "" sum to 3.5.
            taxAmount = Val(frm.ListGrid.TextMatrix(i, 4)) + Val(frm.ListGrid.TextMatrix(i, 5)) + Val(frm.ListGrid.TextMatrix(i, 6))
            If finalString = "" Then
                ' Fields run Text5, column 23, column 1, tax sum, column 3, column 14; Str gives
                ' non-negative numbers a leading space (" 3.5").
                tmpCode = LTrim(RTrim(frm.Text5.Text)) & ":" & frm.ListGrid.TextMatrix(i, 23) & ":" & frm.ListGrid.TextMatrix(i, 1) & ":" & Str(taxAmount) & ":" & frm.ListGrid.TextMatrix(i, 3) & ":" & frm.ListGrid.TextMatrix(i, 14)
                finalString = tmpCode
            Else
                tmpCode = finalString & "|" & LTrim(RTrim(frm.Text5.Text)) & ":" & frm.ListGrid.TextMatrix(i, 23) & ":" & frm.ListGrid.TextMatrix(i, 1) & ":" & Str(taxAmount) & ":" & frm.ListGrid.TextMatrix(i, 3) & ":" & frm.ListGrid.TextMatrix(i, 14)
                finalString = tmpCode
            End If
        Next i
        ' With zero grid rows this returns "".
        Return finalString
    End Function
End Module
