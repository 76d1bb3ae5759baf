' Reverses one saved line of a sale invoice when it is deleted from the form's grid. The grid row
' supplies the invoice number, product number, batch and line position, which select the matching
' Saledetail records. For each record, the sold and free quantity is put back into stock, and into
' a godown where one is recorded. The detail record and its product-wise tax rows are then
' deleted, and the stock table routine runs once after the loop.
Option Explicit On
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Module pmsModSale
    Public Sub asAcceptItemsOnOKGridDelete(ByVal FRM As Object, ByVal RowIndex As String, ByVal Pos As String)
        ' Any failing statement is skipped and execution continues, so a failed stock update does
        ' not stop the deletes that follow.
        On Error Resume Next
        Dim frmObj As Object
        frmObj = FRM
        Dim Path As String = ""
        Dim Active As String = ""
        Dim strsql As String = ""
        Dim R As Integer = 0
        Dim I As Integer
        Dim N As Integer
        Dim pno1 As Long = 0
        Dim qnty As Double = 0
        Dim freeqty As Double = 0
        Dim repqty As Double = 0
        Dim Mrp As Double = 0
        Dim Rate As Double = 0
        Dim OrgRate As Double = 0
        Dim vOrgRate As Double = 0

        Dim vot As String = ""
        Dim vPno1 As Long = 0
        Dim vProd As String = ""
        Dim vBatchno As String = ""
        Dim vQty As Double = 0
        Dim vFree As Double = 0
        Dim vMrp As Double = 0
        Dim vRate1 As Double = 0
        Dim vTax As Double = 0

        Dim vTotalTaxValue As Double = 0

        Dim vTotalAmount As Double = 0

        Dim vSerialNo As String = ""
        Dim vPriSchQty As Double = 0
        Dim vSchPer As Double = 0

        Dim vProductPosition As Double = 0
        Dim vProdAlias As String = ""
        Dim vProductPositionReturn As Integer = 0

        Dim vInvNo As Long
        Dim vEasyCode As String = ""


        R = RowIndex

        N = RowIndex
        I = RowIndex
        vInvNo = frmObj.Txtno.Text

        ' Cell 1 holds the batch, cell 18 the product number and cell 19 the line position, and
        ' together with the invoice number they locate the saved detail rows.
        vot = frmObj.dg.Rows(N).Cells(1).Value
        pno1 = frmObj.dg.Rows(N).Cells(18).Value
        vProd = frmObj.Txtno.Text

        vPno1 = Val(pno1)
        vBatchno = LTrim(RTrim(vot))

        vQty = qnty
        vFree = freeqty
        vMrp = Mrp
        vRate1 = Rate
        vOrgRate = OrgRate

        vTax = Val(frmObj.dg.Rows(N).Cells(9).Value)
        vTotalTaxValue = Val(frmObj.dg.Rows(N).Cells(10).Value)

        vTotalAmount = Val(frmObj.dg.Rows(N).Cells(13).Value)

        vPriSchQty = Val(frmObj.dg.Rows(N).Cells(15).Value)
        vProductPosition = Val(frmObj.dg.Rows(N).Cells(16).Value)
        vSchPer = Val(frmObj.dg.Rows(N).Cells(17).Value)

        If LTrim(RTrim(frmObj.dg.Rows(N).Cells(11).Value)) <> "" Then
            vSerialNo = frmObj.dg.Rows(N).Cells(11).Value
        End If

        vProdAlias = frmObj.dg.Rows(N).Cells(12).Value

        vProductPositionReturn = frmObj.dg.Rows(N).Cells(19).Value

        Dim strTaxSrnoWise As String = "NULL"
        Dim gPercentWise As String = "NULL"
        Dim gValueWise As String = ""
        Dim dt As New DataTable
        ' Single quotes are doubled so the text stays inside the SQL literal, and ProductPos keeps
        ' repeated lines of the same product and batch apart.
        strsql = "Select * From Saledetail Where Invno = '" & Replace(frmObj.Txtno.Text.ToString.Trim, "'", "''") & "' and Pno1=" & vPno1 & " and Batchno='" & Replace(vBatchno, "'", "''") & "' and ProductPos=" & vProductPositionReturn
        dt = pmsCommon.pmsReturnDataTable(strsql)
        For id As Integer = 0 To dt.Rows.Count - 1

            qnty = dt.Rows(id)("quantity")
            freeqty = dt.Rows(id)("freequantity")

            ' For example, quantity 10 with 2 free gives 12 units returned to stock, using the
            ' saved prices rather than the grid values.
            repqty = qnty + freeqty

            Mrp = dt.Rows(id)("Mrp")
            Rate = dt.Rows(id)("rate")
            OrgRate = dt.Rows(id)("Orgrate")
            pmsCommon.Sk_AddtoStock_Sql(vPno1, vBatchno, Mrp, OrgRate, Rate, repqty, "", "", "", 0, 0)

            Dim godown As String = ""
            Dim repqty2 As Double = repqty
            If Not IsDBNull(dt.Rows(id)("godownname")) Then godown = LTrim(RTrim(dt.Rows(id)("godownname")))
            ' The record's repqty is added only for the godown update, so with repqty 3 the godown
            ' receives 15 while general stock receives 12.
            If Not IsDBNull(dt.Rows(id)("repqty")) Then repqty2 = repqty2 + Val(dt.Rows(id)("repqty"))
            If godown <> "" Then
                ' Only lines with no pack number, or a pack number of 0, adjust godown stock.
                If IsDBNull(dt.Rows(id)("packno")) Then
                    PmsUtl.asUpdateGodownStockFromInvoice(godown, vPno1, vBatchno.Trim, repqty2, 1, Mrp, "")
                ElseIf Val(dt.Rows(id)("packno")) = 0 Then
                    PmsUtl.asUpdateGodownStockFromInvoice(godown, vPno1, vBatchno.Trim, repqty2, 1, Mrp, "")
                End If
            End If

            ' The deletes use each record's own pno1 and batchno, and the tax rows are matched on
            ' RECPOS equal to the same line position.
            pmsCommon.pmsRunQuery("Delete from saledetail where pno1=" & dt.Rows(id)("pno1") & " AND INVNO='" & Replace("" & frmObj.Txtno.Text, "'", "''") & "' and batchno='" & Replace("" & dt.Rows(id)("batchno"), "'", "''") & "' and ProductPos=" & vProductPositionReturn)
            pmsCommon.pmsRunQuery("DELETE FROM INVPRODWISETAXDETAIL WHERE INVNO='" & Replace("" & frmObj.Txtno.Text, "'", "''") & "' AND INVTYPE='SALE' AND PNO1=" & dt.Rows(id)("pno1") & "  AND BATCHNO='" & Replace("" & dt.Rows(id)("batchno"), "'", "''") & "' AND RECPOS=" & vProductPositionReturn)

        Next
        dt.Dispose()

        ' The stock table is refreshed once, after every matching record has been returned and
        ' deleted.
        pmsMdlBackGroundWorker.pmsTBL_STOCK()
        frmObj = Nothing
    End Sub
End Module
