' Works out the profit margin of the bill held in a form's ListGrid and shows it in a message box.
' For each row, an effective selling rate per unit is derived from the bill rate, discount and
' extra columns, then compared with the stock net rate for that product and batch. A second pass
' over a sales-return grid, when it has data, totals the returned margin and gives a net margin
' percent. A parameter row chooses the pricing style: whether column 16 is added into the rate,
' and whether margin percent is taken over purchase or sale amount.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Net.Http.Headers
Imports System.Web.UI.WebControls
Partial Module Module7

    ''' <summary>
    ''' Expects asFrm to expose ListGrid and FrmSaleReturn to expose Grid2, since both are late
    ''' bound; each row is priced against the stock table through pms.Db, one recordset per row.
    ''' </summary>
    Sub MarginOnBillShort(ByRef asFrm As Object, Optional FrmSaleReturn As Object = Nothing)

        Dim xPno As Object
        Dim xBillRate As Double
        Dim xRate As Double
        Dim xQty As Double
        Dim xBatchNo As Object
        Dim xFree As Double
        Dim mRateOnStock As Double
        Dim xMrsp As Double
        Dim W As Double
        Dim TotalQty As Double
        Dim TotalFreeQty As Double
        Dim MarginPercent As Double
        Dim xPurAmt As Object
        Dim xSalAmt As Object
        Dim xMargin As Object
        Dim TotalSalAmount As Object
        Dim TotalMargin As Object
        Dim xSalRtnMrn As Double
        Dim xResult As Object
        On Error Resume Next
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        pms.Mytable8.Index = "product1"
        Dim xSalesReturnPurAmt As Double
        Dim xSalesReturnSalAmt As Double
        Dim xSalesReturnMargin As Double
        Dim xTotalMarg As Double
        Dim xSalesReturnMarginPercent As Double


        Dim I As Integer
        Dim c As Integer
        Dim xValue As Double
        Dim xSalRate As Double
        Dim xDisc As Double
        Dim xGross As Double
        Dim MaxRow As Integer
        Dim da As Integer
        ' An empty bill stops here with a prompt, so nothing below runs on zero rows.
        MaxRow = asFrm.ListGrid.Rows
        If MaxRow <= 0 Then
            MsgBox("First Prepare The Bill")
            Exit Sub
        End If
        da = 0 : c = 1 : xPurAmt = 0 : xSalAmt = 0 : xMargin = 0 : TotalSalAmount = 0 : TotalMargin = 0
        Dim gMpsmCompMarginExcludeScheme As Integer = 0
        ' The flag stays 0 unless a parameter row with F8MARGINESTYLE and fieldvalue1 equal to 1
        ' exists, in which case it takes that row's fieldvalue1.
        Dim ldtCompMgn As DataRow() = GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        If ldtCompMgn.Length > 0 Then
            gMpsmCompMarginExcludeScheme = CInt(ldtCompMgn(0)("fieldvalue1"))
        End If

        ' Bill columns read here are 23 product number, 1 batch, 3 rate, 4 quantity, 5 free, 27
        ' value, 7 discount percent, 13 and 25 further deductions, and 16 the amount added to the
        ' rate under style 0.
        Do While da < MaxRow
            xPno = Val(asFrm.ListGrid.get_TextMatrix(da, 23))
            xBatchNo = asFrm.ListGrid.get_TextMatrix(da, 1).ToString.Trim
            rs = pms.Db.OpenRecordset("select netrate from stock where (pno1=" & xPno.ToString.Trim & " and batchno='" & Replace(xBatchNo, "'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            xBillRate = Val(asFrm.ListGrid.get_TextMatrix(da, 3))
            xQty = Val(asFrm.ListGrid.get_TextMatrix(da, 4))
            xFree = Val(asFrm.ListGrid.get_TextMatrix(da, 5))
            TotalQty = xQty
            W = xBillRate * xQty
            xValue = Val(asFrm.ListGrid.get_TextMatrix(da, 27))
            xDisc = Val(asFrm.ListGrid.get_TextMatrix(da, 7))
            xSalRate = Val(asFrm.ListGrid.get_TextMatrix(da, 14))
            If xDisc <> 0 Then
                ' Discount is a percent of the line amount less column 27, rounded to two places;
                ' for rate 10, quantity 5, column 27 at 0 and discount 10, W is 50 and xGross is
                ' 5.00.
                xGross = Format((W - xValue) * xDisc / 100, "########0.00")
            Else
                xSalRtnMrn = 0 : xGross = xSalRtnMrn
            End If
            If Val(asFrm.ListGrid.get_TextMatrix(da, 13)) <> 0 Or Val(asFrm.ListGrid.get_TextMatrix(da, 25)) <> 0 Then
                xGross = xGross + Val(asFrm.ListGrid.get_TextMatrix(da, 13)) + Val(asFrm.ListGrid.get_TextMatrix(da, 25))
            End If
            xMrsp = 0
            xMrsp = Val(asFrm.ListGrid.get_TextMatrix(da, 16))
            If gMpsmCompMarginExcludeScheme = 0 Then
                ' The net line amount is spread over paid plus free units; with W 50, column 16 at
                ' 2, xGross 5, quantity 5 and free 1, the rate is (50+2-5)/6 = 7.83, and under
                ' style 1 it is (50-5)/6 = 7.50.
                mRateOnStock = (W + xMrsp - xGross) / (xQty + xFree)
            Else
                mRateOnStock = (W - xGross) / (xQty + xFree)
            End If
            'comp scheme
            xRate = mRateOnStock
            xRate = Val(xRate)
            ' Purchase cost uses the stock net rate over the same paid plus free units; with net
            ' rate 6 the row above adds 36 to purchase, 47 to sale and 11 to margin.
            xPurAmt = xPurAmt + ((xQty + xFree) * rs.Fields("netrate").Value)
            xSalAmt = xSalAmt + ((xQty + xFree) * xRate)
            xMargin = xMargin + (xRate * (xQty + xFree)) - (rs.Fields("netrate").Value * (xQty + xFree))
            MarginPercent = 0
            MarginPercent = (((xRate * (xQty + xFree)) - (rs.Fields("netrate").Value * (xQty + xFree))) / (rs.Fields("netrate").Value * (xQty + xFree))) * 100
            TotalMargin = TotalMargin + MarginPercent
            c = c + 1
            da = da + 1
        Loop
        c = c + 1
        Dim fPurAmt As New VB6.FixedLengthString(12)
        Dim fSalAmt As New VB6.FixedLengthString(12)
        Dim fMargin As New VB6.FixedLengthString(12)
        Dim fMrsp As New VB6.FixedLengthString(12)
        ' RSet right-aligns each two-decimal figure in a 12-character field, so the message box
        ' columns line up.
        fPurAmt.Value = RSet(Format(xPurAmt, "########0.00"), Len(fPurAmt.Value))
        fSalAmt.Value = RSet(Format(xSalAmt, "########0.00"), Len(fSalAmt.Value))
        fMargin.Value = RSet(Format(xMargin, "########0.00"), Len(fMargin.Value))
        If gMpsmCompMarginExcludeScheme = 0 Then
            ' Style 0 gives margin over purchase amount, 11/36 is 30.56 percent; style 1 gives
            ' margin over sale amount, read back from the padded text with Val.
            fMrsp.Value = RSet(Format((xMargin / xPurAmt) * 100, "########0.00"), Len(fMrsp.Value))
        Else
            fMrsp.Value = RSet(Format((xMargin / Val(fSalAmt.Value)) * 100, "########0.00"), Len(fMrsp.Value))
        End If
        '************************* Sales Return Margin in Percent
        MaxRow = FrmSaleReturn.Grid2.RowCount
        If FrmSaleReturn.Grid2(2, I).Value = "" Then MaxRow = 0
        Dim fRtnAmt As New VB6.FixedLengthString(12)
        Dim fRtnMargin As New VB6.FixedLengthString(12)
        Dim fNetMrsp As New VB6.FixedLengthString(12)
        If MaxRow > 0 Then
            I = 0 : xSalesReturnPurAmt = 0 : xSalesReturnSalAmt = 0 : xSalesReturnMargin = 0 : TotalFreeQty = 0 : xTotalMarg = 0 : I = 0
            For I = 0 To FrmSaleReturn.Grid2.Rows.Count - 1
                ' Return columns read are 1 product number, 3 batch, 8 rate, 5 quantity, 6 free, 9
                ' discount percent and 20 the amount added under style 0; a zero in column 1
                ' leaves the routine at once, before any message box.
                xBillRate = FrmSaleReturn.Grid2(1, I).Value : If xBillRate = 0 Then Exit Sub
                xPno = xBillRate
                xBatchNo = FrmSaleReturn.Grid2(3, I).Value.ToString.Trim
                rs = pms.Db.OpenRecordset("select netrate from stock where (pno1=" & xPno.ToString.Trim & " and batchno='" & Replace(xBatchNo, "'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                xBillRate = Val(FrmSaleReturn.Grid2(8, I).Value)
                xQty = Val(FrmSaleReturn.Grid2(5, I).Value)
                xFree = Val(FrmSaleReturn.Grid2(6, I).Value)
                xQty = xQty
                W = xBillRate * xQty
                xDisc = Val(FrmSaleReturn.Grid2(9, I).Value)
                xSalRate = Val(FrmSaleReturn.Grid2(21, I).Value)
                If xDisc <> 0 Then
                    ' Unlike the bill pass, the discount here is taken on the whole line amount,
                    ' with no column 27 deduction and no extra deduction columns.
                    xGross = Format(W * xDisc / 100, "########0.00")
                    xGross = Format(xGross, "#######0.00")
                Else
                    xSalRtnMrn = 0 : xGross = xSalRtnMrn
                End If
                xMrsp = 0
                xMrsp = Val(FrmSaleReturn.Grid2(20, I).Value)
                If gMpsmCompMarginExcludeScheme = 0 Then
                    mRateOnStock = (W + xMrsp - xGross) / (xQty + xFree)
                Else
                    mRateOnStock = (W - xGross) / (xQty + xFree)
                End If
                xRate = mRateOnStock
                ' Return purchase and margin are rounded to two places per row before summing,
                ' while the bill totals are summed unrounded.
                xSalesReturnPurAmt = xSalesReturnPurAmt + Format((xQty + xFree) * rs.Fields("netrate").Value, "########0.00")
                xSalesReturnSalAmt = xSalesReturnSalAmt + ((xQty + xFree) * xRate)
                xSalesReturnMargin = xSalesReturnMargin + Format(((xRate * (xQty + xFree)) - (rs.Fields("netrate").Value * (xQty + xFree))), "########0.00")
                xSalesReturnMarginPercent = 0
                xSalesReturnMarginPercent = (((xRate * (xQty + xFree)) - (rs.Fields("netrate").Value * (xQty + xFree))) / (rs.Fields("netrate").Value * (xQty + xFree))) * 100
                xTotalMarg = xTotalMarg + xSalesReturnMarginPercent
                c = c + 1
            Next
            c = c + 1
            fRtnAmt.Value = RSet(Format(xSalesReturnSalAmt, "########0.00"), Len(fRtnAmt.Value))
            fRtnMargin.Value = RSet(Format(xSalesReturnMargin, "########0.00"), Len(fRtnMargin.Value))
            If gMpsmCompMarginExcludeScheme = 0 Then
                ' Net percent subtracts the return figures from the bill figures first; bill
                ' margin 11 over purchase 36 less a return margin 2 over purchase 12 gives 9/24 =
                ' 37.50 percent.
                fNetMrsp.Value = RSet(Format(((xMargin - xSalesReturnMargin) / (xPurAmt - xSalesReturnPurAmt)) * 100, "########0.00"), Len(fNetMrsp.Value))
            Else
                fNetMrsp.Value = RSet(Format(((xMargin - xSalesReturnMargin) / (xSalAmt - xSalesReturnSalAmt)) * 100, "########0.00"), Len(fNetMrsp.Value))
            End If
        End If
        ' Without return rows the box shows four bill lines; otherwise it adds the return sale
        ' amount, return margin and net margin percent.
        If MaxRow <= 0 Then
            xResult = MsgBox("PROFIT MARGIN IN BILL " & Chr(13) & Chr(13) & "Purchase Amount :" & fPurAmt.Value & Chr(13) & "Sale Amount        :" & fSalAmt.Value & Chr(13) & "Margin Amount     :" & fMargin.Value & Chr(13) & "Margin In %         :" & fMrsp.Value & " %",
             MsgBoxStyle.Exclamation, "Profit Margin")
        Else
            xResult = MsgBox("PROFIT MARGIN IN BILL " & Chr(13) & Chr(13) & "Purchase Amount :" & fPurAmt.Value & Chr(13) & "Sale Amount        :" & fSalAmt.Value & Chr(13) & "Margin Amount     :" & fMargin.Value & Chr(13) & "Margin In %         :" & fMrsp.Value & " %" & Chr(13) &
            "Sales Return          :" & fRtnAmt.Value & Chr(13) & "Return Margin Amt:  " & fRtnMargin.Value & Chr(13) & "Net Margin %       :" & fNetMrsp.Value & " %",
            MsgBoxStyle.Exclamation, "Profit Margin")
        End If
    End Sub
End Module
