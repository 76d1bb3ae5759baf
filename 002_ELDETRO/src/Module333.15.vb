' Prepares packing screens: one routine lays out a twelve-column product grid with labour loading
' details on a form, and the other checks a packed quantity against what an invoice sold. Both
' read the shared pms object, for its labour setting and its database, and hold no state of their
' own between calls.
Option Strict Off
Option Explicit On

Imports dao = Microsoft.Office.Interop.Access.Dao

Partial Module Module333
	
	
	Public Sub dmAddProductListInDocInfoGridStructurePACK(ByRef frm As Object)
		On Error Resume Next
        ' When labour detail is turned off, the grid is left exactly as it was.
        If pms.useLabourDetail = False Then Exit Sub
        frm.MSHFlexGrid1.set_Cols(12)
        frm.MSHFlexGrid1.Rows = 2
        frm.MSHFlexGrid1.FixedRows = 1
        frm.MSHFlexGrid1.set_TextMatrix(0, 0, "TYPE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 1, "SNO")
        frm.MSHFlexGrid1.set_TextMatrix(0, 2, "PRODUCT NAME")
        frm.MSHFlexGrid1.set_TextMatrix(0, 3, "BATCH NO")
        frm.MSHFlexGrid1.set_TextMatrix(0, 4, "QTY")
        frm.MSHFlexGrid1.set_TextMatrix(0, 5, "LOADING RATE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 6, "TO PAY")
        frm.MSHFlexGrid1.set_TextMatrix(0, 7, "LABOUR NAME")
        frm.MSHFlexGrid1.set_TextMatrix(0, 8, "LOADING TYPE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 9, "PROD POS")
        frm.MSHFlexGrid1.set_TextMatrix(0, 10, "PNO1")
        frm.MSHFlexGrid1.set_TextMatrix(0, 11, "PCODE")
        ' A width of zero hides the TYPE, SNO, LOADING TYPE, PROD POS and PNO1 columns, but their
        ' cells can still hold values.
        frm.MSHFlexGrid1.set_ColWidth(0, "0")
        frm.MSHFlexGrid1.set_ColWidth(1, "0")
        frm.MSHFlexGrid1.set_ColWidth(2, "2500")
        frm.MSHFlexGrid1.set_ColWidth(3, "1500")
        frm.MSHFlexGrid1.set_ColWidth(4, "1000")
        frm.MSHFlexGrid1.set_ColWidth(5, "1500")
        frm.MSHFlexGrid1.set_ColWidth(6, "1000")
        frm.MSHFlexGrid1.set_ColWidth(7, "2500")
        frm.MSHFlexGrid1.set_ColWidth(8, "0")
        frm.MSHFlexGrid1.set_ColWidth(9, "0")
        frm.MSHFlexGrid1.set_ColWidth(10, "0")
        frm.MSHFlexGrid1.set_ColWidth(11, "1000")
        frm.MSHFlexGrid1.set_ColAlignment(0, 1)
        frm.MSHFlexGrid1.set_ColAlignment(2, 1)
        frm.MSHFlexGrid1.set_ColAlignment(3, 1)

        frm.MSHFlexGrid1.set_ColAlignment(7, 1)
        frm.MSHFlexGrid1.set_ColAlignment(8, 1)


        ' Alignment 7 right-aligns the numeric QTY, rate and TO PAY columns, and 1 left-aligns the
        ' text columns.
        frm.MSHFlexGrid1.set_ColAlignment(4, 7)
        frm.MSHFlexGrid1.set_ColAlignment(5, 7)
        frm.MSHFlexGrid1.set_ColAlignment(6, 7)
    End Sub

    ''' <summary>
    ''' Returns True only when packing cQty more would go past the sold quantity, so False means
    ''' within limit or nothing sold.
    ''' </summary>
    Public Function dmValidateSaleQtyInPacking(ByRef InvNo As String, ByRef Pno1 As Integer, ByRef cQty As Double) As Boolean
        On Error Resume Next
        Dim M As String = ""
        Dim RST As dao.Recordset
        Dim saledqty, PackQty As Double
        saledqty = 0
        PackQty = 0

        dmValidateSaleQtyInPacking = False
        ' Adds paid and free units on the invoice, matching sale lines to the product whose pno1
        ' is Pno1 through saleableno.
        M = "select sum(quantity + freequantity) as qty from saledetail left join product on saledetail.pno1=product.saleableno where  saledetail.invno='" & Replace(InvNo, "'", "''") & "' and product.pno1=" & Pno1
        RST = pms.Db.OpenRecordset(M, dao.RecordsetTypeEnum.dbOpenDynaset, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        If RST.RecordCount > 0 Then
            saledqty = IIf(IsDBNull(RST.Fields("qty").Value), 0, RST.Fields("qty").Value)
        Else
            dmValidateSaleQtyInPacking = False
            Exit Function
        End If
        If RST IsNot Nothing Then RST.Close()
        ' When nothing was sold, no limit is applied and the result is False.
        If saledqty = 0 Then
            dmValidateSaleQtyInPacking = False
            Exit Function
        End If

        ' pack.transport holds the sales invoice number, so this totals the product's paid and
        ' free units over every pack made against that invoice.
        M = "select sum(packdetail.quantity + packdetail.freequantity) as qty from packdetail left outer join pack on packdetail.invno=pack.invno where pack.transport='" & Replace(InvNo, "'", "''") & "' and packdetail.pno1=" & Pno1
        RST = pms.Db.OpenRecordset(M, dao.RecordsetTypeEnum.dbOpenDynaset, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        If RST.RecordCount > 0 Then
            PackQty = IIf(IsDBNull(RST.Fields("qty").Value), 0, RST.Fields("qty").Value)
        End If
        ' Example: sold 10 and already packed 6; cQty 5 gives 11 > 10, so True, while cQty 4 gives
        ' 10, so False.
        PackQty = PackQty + cQty
        If PackQty > saledqty Then
            dmValidateSaleQtyInPacking = True
        End If
    End Function

End Module
