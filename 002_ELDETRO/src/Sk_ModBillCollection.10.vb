Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Web
Module Sk_ModBillCollection
    Public Function RkChkUseTmInMReciept() As Integer
        On Error GoTo RkChkUseTm
        Dim LnTmInT As Integer
        Dim MyTmRow() As DataRow
        MyTmRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='USETIMEMRT'", False, 0, False)
        LnTmInT = 0
        If MyTmRow.Length > 0 Then
            LnTmInT = CInt(MyTmRow(0)("FieldValue1").ToString)
        End If
        RkChkUseTmInMReciept = LnTmInT
        Exit Function
' A non-numeric stored value fails CInt and execution resumes past it, so the function returns 0.
RkChkUseTm:
        Resume Next
    End Function
End Module
