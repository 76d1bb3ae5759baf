' Counts the passed form's item-grid rows that have a nonzero column 38 and a non-blank column 0,
' and writes the count to its Text20 box.
Imports System.Data.SqlClient
Imports pmsGstValidationDll
Imports System.Data.OleDb
Imports pmsRmAppNet4V2.ReceiptMaster
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports PmsGstValidationDll.GstValidation
Partial Module Module1201

    Public Sub dm_TINcountItem(ByRef frmTIN)
        On Error Resume Next
        Dim I, Rt As Integer
        With frmTIN
            For I = 1 To .MSHFlexItemList.Rows
                ' Val returns 0 for blank or non-numeric text, so such rows are also skipped.
                If Val(.MSHFlexItemList.TextMatrix(I, 38)) = 0 Or .MSHFlexItemList.TextMatrix(I, 0).ToString.Trim = "" Then Continue For
                Rt = Rt + 1
            Next
            .Text20.Text = Val(Rt)
        End With
    End Sub
End Module
