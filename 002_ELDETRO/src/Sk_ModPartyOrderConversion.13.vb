' Converts chosen quotation lines for a party into packing-slip lines. It reads settings from the
' Parameter table and builds a quotation query that lists only the quantity not yet packed.
' SK_FrmCusparty shows that query next to the party's earlier packs and the godown list. For each
' checked quotation line it looks up product tax, discount and scheme data, then walks the
' product's stock batches until the quantity is covered. Each batch taken becomes a row in the
' invoice grid and a Mytable302 detail record, is subtracted from the Mytable2 batch stock, and is
' added to the quotation line's PackReleaseQty. The form's totals, round-off and pack header are
' updated along the way. The function returns the comma-joined quotation numbers and then
' re-checks godown stock for every batch it used.
Partial Module Sk_ModPartyOrderConversion
    ''' <summary>
    ''' Works through the party in P_PCODE as of P_Date. Grid rows are appended to P_ListGrid. The
    ''' text boxes passed as P_TxtNitem, P_TxtAmt, P_TxtTax, P_TxtDis, P_TxtRnd and P_TxtGross are
    ''' added to, not reset, so lines already on the invoice stay in the totals. P_InvoiceType 1
    ''' selects the ODIS discount and any other value selects CDIS. The result is Nothing when the
    ''' picker is cancelled or empty, or when the godown stock check stops the run.
    ''' </summary>
    Public Function rkGetPartyQuotDetailForPack(ByRef asFrm As Form333, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef InvoiceType As String = "SALE", Optional ByRef asBillingOn As String = "SaleRate", Optional ByRef SMObject As Object = Nothing, Optional ByRef SMObjectnO As Object = Nothing, Optional ByVal P_CurProductNo As Object = 0, Optional ByRef TaxAcDetail As pmsFrmTaxDetails = Nothing)
        ' Any runtime error jumps to L2, whose Resume Next carries on at the following statement.
        ' A failed query or a missing field therefore leaves variables holding their earlier
        ' values instead of ending the function.
        On Error GoTo L2
        Dim P_PlanMsg As New System.Text.StringBuilder
        Dim P_SpCode As Integer, P_PartyCode As Integer, P_CP As Integer
        Dim P_AT As Double, P_NI As Double
        Dim P_PackString As String = String.Empty
        Dim P_Pno2 As Integer, P_FnO2 As Integer, nPnO1 As Integer
        Dim P_CTaxCal As Double, P_NetAmount As Double, P_NetRateFmt As Double, P_NetRateCal As Double, P_NetRateRaw As Double
        Dim P_TaxAmt As Double, P_DISAMOUNT As Double, P_AMOUNT As Double, P_Mny As Double, P_pqty As Double, P_NQTY As Double
        Dim P_FQTY As Double, P_SQty As Double, P_TBQTY As Double, P_CBonusQty As Double, P_BonusQty As Double
        Dim P_TArr() As String
        Dim P_Scheme As String = String.Empty
        Dim P_ColNo As Integer
        Dim P_RemQty As Double, P_StockQty As Double
        Dim P_Row As Integer
        Dim PQty As Double
        Dim P_RecCount As Integer
        Dim P_CDIS1 As String = String.Empty
        Dim PDisRec As String = String.Empty
        Dim P_DisFlag As Integer
        Dim P_TACNO As Double, P_TPDIS2 As Double, P_TPDIS1 As Double, P_PDis0 As Double
        Dim P_SrcPDis0 As Double, P_SrcPDis1 As Double, P_SrcPDis2 As Double, P_SrcTAcNo As Double
        Dim P_SchemeOther As String = String.Empty
        Dim P_NTot As Double, P_NTaxAmt As Double, P_NDIS As Double, P_CDIS As Double, P_ODIS As Double, P_FFQ As Double, rNAmount As Double
        Dim P_TBarCode As String = String.Empty
        Dim P_TaxPalnNew As String = String.Empty
        Dim P_TPno1 As Integer
        Dim P_ProductName As String = String.Empty
        Dim P_DateOf As Date
        Dim P_CNo As Object, P_OldInvNo As Object, P_InvNo As Object, P_TInvNo As Object, PVAR As Object, PQNO As Object, P_Var As Object
        Dim P_QuotPosition As Integer, PZ As Integer
        Dim P_QRow As Integer
        Dim P_TAMT As Double
        Dim RS As Integer, P_CheckVal As Integer, SM As Integer
        Dim P_InvDate As Date
        Dim P_StockIn As Integer, Acc As Integer
        Dim P_Godown2SeqCol As String = String.Empty
        Dim P_Godown2Width As String = String.Empty
        Dim P_Godown2LabelTitle As String = String.Empty
        Dim P_Godown2Sql As String = String.Empty
        Dim P_ListGrid1LabelTitle As String = String.Empty
        Dim P_ListGrid1Width As String = String.Empty
        Dim P_ListGrid1SeqCol As String = String.Empty
        Dim P_SQUERY As String = String.Empty
        Dim P_Multidiscount As Integer, P_NegativeBilling As Integer, P_NearExpDays As Integer, P_AutoSchemeSaleFrom As Integer
        Dim P_GodownStockQty As Object
        Dim P_BatchNo As String = String.Empty
        Dim P_GodownName As String = String.Empty
        Dim P_rsBuildStockExpiryQuery As New ADODB.Recordset
        Dim P_SaleRate As Double, P_MRP As Double, P_SCSPRate As Double, P_ASPRICE As Double, P_CalRateWiseRepSchemeDiscQty As Double
        Dim P_VatName As String = String.Empty
        Dim P_ParamSql As String = String.Empty
        ' Only the current row of Parameter is read. Its flags decide how schemes are found
        ' (AutoSchemeSaleFrom) and how stock shortfalls are handled (negativebilling).
        P_ParamSql = "Select * From Parameter"
        ' The same Recordset object is reused later for the per-product stock queries, so it must
        ' be closed before that first reuse.
        P_rsBuildStockExpiryQuery.Open(P_ParamSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        P_AutoSchemeSaleFrom = P_rsBuildStockExpiryQuery.Fields("AutoSchemeSaleFrom").Value
        ' This value is replaced at the Text1 read after the picker closes, so the picker's entry
        ' wins over the stored setting.
        P_NearExpDays = P_rsBuildStockExpiryQuery.Fields("nearexpirydays").Value
        ' The Boolean settings become 0/1 integers, which the stock-query and quantity branches
        ' below test.
        If P_rsBuildStockExpiryQuery.Fields("negativebilling").Value = True Then
            P_NegativeBilling = 1
        Else
            P_NegativeBilling = 0
        End If
        If P_rsBuildStockExpiryQuery.Fields("multidiscount").Value = True Then
            P_Multidiscount = 1
        Else
            P_Multidiscount = 0
        End If
        If P_rsBuildStockExpiryQuery IsNot Nothing Then P_rsBuildStockExpiryQuery.Close()

        Dim P_ShowFullQty As Boolean = False
        Dim P_OtherVisibleQty As String = String.Empty
        Dim P_FEmptySqlQtyLess As String = String.Empty
        Dim P_OtherSelectedField As String = String.Empty
        ' P_ShowFullQty is fixed at False, so the remaining-quantity form is the one built. The
        ' remaining quantity is quantity minus PackReleaseQty, with a null PackReleaseQty counted
        ' as 0. Lines whose quantity plus free quantity is already released are left out. Example:
        ' quantity 10, free 2 and released 12 is dropped; released 5 shows a Qty of 5.
        If P_ShowFullQty Then
            P_OtherVisibleQty = " QuotationDetail.quantity  As Qty"
            P_FEmptySqlQtyLess = " "
        Else
            P_OtherVisibleQty = " (QuotationDetail.quantity-Val(iif(QuotationDetail.PackReleaseQty is NULL,0,QuotationDetail.PackReleaseQty))) As Qty "
            P_OtherSelectedField = "(QuotationDetail.quantity-Val(iif(QuotationDetail.PackReleaseQty is NULL,0,QuotationDetail.PackReleaseQty))) As rQty1"
            P_FEmptySqlQtyLess = " And QuotationDetail.quantity+QuotationDetail.freequantity > Val(iif(QuotationDetail.PackReleaseQty is NULL,0,QuotationDetail.PackReleaseQty)) "
        End If
        P_SQUERY = ""
        Dim P_PcodeClause As String = String.Empty
        ' A party code of 0 lists quotations for every party (Pcode > 0); otherwise only that
        ' party's quotations are listed. Example: P_PCODE "17" gives " =17".
        If Val(P_PCODE) = 0 Then
            P_PcodeClause = " >0 "
        Else
            P_PcodeClause = " =" & Val(P_PCODE)
        End If
        ' The picker's Command1 button is enabled only when a single party is selected.
        If Val(P_PCODE) = 0 Then
            SK_FrmCusparty.Command1.Enabled = False
        Else
            SK_FrmCusparty.Command1.Enabled = True
        End If
        ' Column order matters here. The reads below take grid column N+1 for query column N: 2 is
        ' the quotation number, 3 its date, 6 the remaining quantity, 11 the quotation pno1, 15
        ' the rate, 16 the free quantity, 19 the batch, 24 the saleable product and 25 its name.
        ' The date is written as an MM/dd/yyyy literal between # signs, so quotations dated on or
        ' before P_Date are included.
        P_SQUERY = "SELECT Quotation.invno,format(Quotation.invdate,'dd/MM/yy'),QuotationDetail.quantity  As qQty,product.pname, " & P_OtherVisibleQty & _
            ",QuotationDetail.PackReleaseQty as IssuedQty,  orderin.refno as manualorderno,format(OrderIn.Validdate,'dd/MM/yy'),OrderIndetail.quantity, product.Pno1 As Pno1,Product.Saletax , Product.Groupname,Product.Company,format(QuotationDetail.rate,'########.00#######'), QuotationDetail.freequantity, party.pname as SalesManName, party.pcode as SMCode,  QuotationDetail.batchno," & P_OtherSelectedField & _
            ",orderin.sno,format(orderin.date,'dd/MM/yy') as odate,OrderIndetail.quantity,product.saleableno,P.pname,QuotationDetail.godownname FROM (((((Quotation INNER JOIN QuotationDetail ON Quotation.INVNO = QuotationDetail.INVNO)  INNER JOIN product ON QuotationDetail.pno1 = product.pno1)  LEFT JOIN party ON Quotation.salespersonno = party.pcode)  LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno)) = Orderin.Sno)  LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno)  LEFT JOIN product as P ON product.saleableno = P.pno1  Where Quotation.Pcode " & P_PcodeClause & _
            " And Quotation.[invdate] <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "# " & P_FEmptySqlQtyLess & " Order By Quotation.invno asc::2=1,3"
        ' These are the headings, widths and third per-column list for the quotation grid. Their
        ' positions match the query's 25 columns, and a width of 1 effectively hides a column.
        P_ListGrid1SeqCol = "QRO NO,QRO DATE,QRO QTY,PRODUCT NAME,REM QTY,ISSUE QTY,MRONO,MRODATE,MRO QTY,PNO1,S.TAX,,,RATE,FREE,SALESMAN,SMCODE,BATCHNO,REM QTY,SRO NO,SRO DATE,SRO QTY,SALEABLENO,PHYSICALPRODUCTNAME,GODOWN NAME"
        P_ListGrid1Width = "1000,1300,1150,3000,1100,1300,1250,1250,1150,1,1,1,1,1,1,1,1,1,1,1200,1300,1200,1,1,1"
        P_ListGrid1LabelTitle = "1,1,3,1,3,3,1,1,7,1,1,3,1,1,1,1,1,1,1,1,1,3,1,1,1"
        Dim P_PackHead As String = String.Empty
        Dim P_PackWidth As String = String.Empty
        Dim P_PackLabelTitle As String = String.Empty
        Dim P_PackSeqCol As String = String.Empty
        ' This second grid in the picker lists, for the same party filter, each earlier pack's
        ' quotation number, issued quantity, pack number and date.
        P_PackHead = "Select pack.quotinvno, packdetail.quantity,pack.invno, format(pack.invdate,'dd/MM/yy') as packingdate from pack inner join packdetail on pack.invno=packdetail.invno where pack.pcode" & P_PcodeClause & ""
        P_PackWidth = "1000,1050,1150,1350"
        P_PackLabelTitle = "QR NO, ISS QTY, PACK NO, PACK DATE"
        P_PackSeqCol = "1,3,1,1"

        ' This third grid lists every godown. The row marked in column 1 supplies the godown used
        ' for all converted lines.
        P_Godown2Sql = "Select  Godown.GodownName,Godown.GodownNo  FROM Godown ORDER BY Godown.GodownName"
        P_Godown2Width = "2500,1"
        P_Godown2LabelTitle = "GODOWN NAME, GODOWNNO"
        P_Godown2SeqCol = "1,1"
        ' These arrays have five slots, but only slot 0 is filled before being passed to the
        ' picker.
        Dim P_PrdWiseEffectValue(4) As String
        Dim P_PrdWiseEffectWidth(4) As String
        Dim P_PrdWiseEffectTag(4) As String
        Dim P_PrdWiseEffectTag2(4) As String
        P_PrdWiseEffectValue(0) = "6"
        P_PrdWiseEffectWidth(0) = "20"
        P_PrdWiseEffectTag(0) = "NG"
        P_PrdWiseEffectTag2(0) = "OD"
        ' Sk_LoadCusparty fills and shows SK_FrmCusparty. Everything after this line reads the
        ' user's choices back from that form's grids and controls.
        Sk_LoadCusparty(P_SQUERY, 0, P_ListGrid1SeqCol, P_ListGrid1Width, P_ListGrid1LabelTitle, 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, P_PackHead, 0, P_PackLabelTitle, P_PackWidth, P_PackSeqCol, 1, G_Con, P_Godown2Sql, 0, P_Godown2LabelTitle, P_Godown2Width, P_Godown2SeqCol, 2, G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", P_PrdWiseEffectValue, P_PrdWiseEffectWidth, P_PrdWiseEffectTag, P_PrdWiseEffectTag2, "Select The Range", "")
        ' When cbCheckReject is left unchecked, the picker is closed and nothing is converted.
        If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then SK_FrmCusparty.Close() : Exit Function

        ' A grid with only its header row means no quotation lines qualified, so there is nothing
        ' to convert.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then SK_FrmCusparty.Close()
        P_NearExpDays = Val(SK_FrmCusparty.Text1.Text)
        ' Turns the date text into a Date for PMS180BuildStockExpiryQuery.
        P_InvDate = Format(CDate(P_Date), "dd/MM/yyyy")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then SK_FrmCusparty.Close() : Exit Function

        Dim P_QtyRateCal As Double
        Dim P_OkOtherScheme As Boolean, P_IsCloseOrderNo As Boolean
        Dim P_EntryCount As Integer
        Dim P_NTBBarCode As String, TBNO As String
        Dim P_QPno1 As Integer
        Dim P_BBarCode As String
        Dim P_CallGenSchemeFunction As Boolean
        Dim rFQty As Double, rRQty1 As Double, P_SaveRate As Double, P_Rate As Double, P_OtherSchemeStockQty As Double, P_FreeSchemeStockValue As Double
        Dim P_OPno1 As String
        Dim rsQuotDetail As ADODB.Recordset
        Dim TCheckQty As Double, tRVQty As Double
        Dim rsOrder As ADODB.Recordset, rsPack As ADODB.Recordset

        ' Only the first godown row marked 1 counts; its name is applied to every line converted
        ' in this run.
        For RS = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(RS, 1) = 1 Then
                P_GodownName = Trim(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(RS, 2))
                Exit For
            End If
        Next
        SM = P_ListGrid.Rows
        P_CheckVal = 0
        ' P_CheckVal becomes 5 when at least one quotation row is checked. Because 0 ends the
        ' function just below, the later tests for "P_CheckVal = 0 Or checked" admit only checked
        ' rows.
        For RS = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 1) = 1 Then
                P_CheckVal = 5
                Exit For
            End If
        Next
        If P_CheckVal = 0 Then
            MsgBox("Please Select atleast One Quotation Invoice.", MsgBoxStyle.Information) : SK_FrmCusparty.Close() : Exit Function
        ElseIf Trim(P_GodownName) = "" Then
            MsgBox("Please Select atleast One Godown Name.", MsgBoxStyle.Information) : SK_FrmCusparty.Close() : Exit Function
        End If

        P_TAMT = 0
        P_OkOtherScheme = False

        ' Collects the distinct quotation numbers of checked rows into PQNO. A repeat is skipped
        ' by comparing with the previous row and by an InStr search of the list so far. Example:
        ' rows 5, 5, 7 give "5,7".
        For P_QRow = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If P_CheckVal = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(P_QRow, 1) = 1 Then
                P_Var = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(P_QRow, 2)
                If P_Var <> PVAR Then
                    If PQNO = "" Then
                        PQNO = P_Var
                    Else
                        PZ = 0 : PZ = InStr(PQNO, P_Var)
                        If PZ = 0 Then
                            PQNO = PQNO & "," & P_Var
                        End If
                    End If
                End If
                PVAR = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(P_QRow, 2)
            End If
        Next

        ' Check1 sets P_IsCloseOrderNo.
        If SK_FrmCusparty.Check1.Checked = True Then P_IsCloseOrderNo = True
        P_EntryCount = 0
        ' Gives the form's invoice grid its 47-column layout. Column 0 holds the product name and
        ' column 46 the row-status flag set further down. Column 26 keeps its default width.
        If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
            asFrm.ListGrid.Cols = 47
            asFrm.ListGrid.set_ColWidth(0, 4000)
            asFrm.ListGrid.set_ColAlignment(0, 1)
            asFrm.ListGrid.set_ColWidth(1, 1000)
            asFrm.ListGrid.set_ColAlignment(1, 1)
            asFrm.ListGrid.set_ColWidth(2, 1000)
            asFrm.ListGrid.set_ColWidth(3, 1000)
            asFrm.ListGrid.set_ColWidth(4, 1000)
            asFrm.ListGrid.set_ColWidth(5, 800)
            asFrm.ListGrid.set_ColWidth(6, 800)
            asFrm.ListGrid.set_ColWidth(7, 800)
            asFrm.ListGrid.set_ColWidth(8, 1100)
            asFrm.ListGrid.set_ColWidth(9, 800)
            asFrm.ListGrid.set_ColWidth(10, 800)
            asFrm.ListGrid.set_ColWidth(11, 800)
            asFrm.ListGrid.set_ColWidth(12, 800)
            asFrm.ListGrid.set_ColWidth(13, 800)
            asFrm.ListGrid.set_ColWidth(14, 800)
            asFrm.ListGrid.set_ColWidth(15, 800)
            asFrm.ListGrid.set_ColWidth(16, 800)
            asFrm.ListGrid.set_ColWidth(17, 800)
            asFrm.ListGrid.set_ColWidth(18, 800)
            asFrm.ListGrid.set_ColWidth(19, 800)
            asFrm.ListGrid.set_ColWidth(20, 800)
            asFrm.ListGrid.set_ColWidth(21, 4000)
            asFrm.ListGrid.set_ColWidth(22, 800)
            asFrm.ListGrid.set_ColWidth(23, 1000)
            asFrm.ListGrid.set_ColWidth(24, 1000)
            asFrm.ListGrid.set_ColWidth(25, 800)
            asFrm.ListGrid.set_ColWidth(27, 1000)
            asFrm.ListGrid.set_ColWidth(28, 1000)
            asFrm.ListGrid.set_ColWidth(29, 1000)
            asFrm.ListGrid.set_ColWidth(30, 1000)
            asFrm.ListGrid.set_ColWidth(31, 800)
            asFrm.ListGrid.set_ColWidth(32, 800)
            asFrm.ListGrid.set_ColWidth(33, 800)
            asFrm.ListGrid.set_ColWidth(34, 800)
            asFrm.ListGrid.set_ColWidth(35, 800)
            asFrm.ListGrid.set_ColWidth(36, 800)
            asFrm.ListGrid.set_ColWidth(37, 800)
            asFrm.ListGrid.set_ColWidth(38, 800)
            asFrm.ListGrid.set_ColWidth(39, 800)
            asFrm.ListGrid.set_ColWidth(40, 800)
            asFrm.ListGrid.set_ColWidth(41, 800)
            asFrm.ListGrid.set_ColWidth(42, 800)
            asFrm.ListGrid.set_ColWidth(43, 800)
            asFrm.ListGrid.set_ColWidth(44, 800)
            asFrm.ListGrid.set_ColWidth(45, 800)
            asFrm.ListGrid.set_ColWidth(46, 300)
        End If

        P_NTBBarCode = String.Empty
        TBNO = String.Empty
        P_BBarCode = String.Empty
        P_OPno1 = String.Empty
        ' These three recordsets are created once and then opened and closed for each use inside
        ' the loop.
        rsQuotDetail = New ADODB.Recordset
        rsOrder = New ADODB.Recordset
        rsPack = New ADODB.Recordset
        ' This is the main loop over the picker rows. Checked rows are converted, and the pack
        ' header refresh after the If runs on every pass.
        For RS = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If P_CheckVal = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 1) = 1 Then
                P_NTBBarCode = ""
                ' P_InvNo, the function's result, gains a quotation number whenever it differs
                ' from the previous row's. Non-adjacent repeats therefore appear again. Example:
                ' rows 5, 5, 7, 5 give "5,7,5".
                P_TInvNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 2)
                If P_TInvNo <> P_OldInvNo Then
                    If P_InvNo = "" Then
                        P_InvNo = P_TInvNo
                    Else
                        P_InvNo = P_InvNo & "," & P_TInvNo
                    End If
                End If
                ' P_OldInvNo stays as the current quotation number for the rest of this pass. It
                ' is written to quotinvno and used in the QuotationDetail lookups and the release
                ' update.
                P_OldInvNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 2)

                ' Stock, pricing and the new pack line use the saleable product from column 24.
                ' P_QPno1, the quotation's own pno1, is used only to find the QuotationDetail line
                ' to release.
                P_TPno1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 24))
                P_ProductName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 25)
                P_QPno1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 11))
                P_CurProductNo.text = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 11))
                ' TBNO is the quotation line's batch, used only to match its QuotationDetail row.
                ' Stock batches are chosen separately from the stock query.
                TBNO = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 19)

                Dim rs302 As New ADODB.Recordset, SQL As String = String.Empty, P_NewAmt As Double
                P_RecCount = 0
                SQL = ""
                P_NewAmt = 0
                ' Reads group, company and sales-tax name for the saleable product, and null
                ' fields become "". When no product row is found, the values from the previous
                ' pass are kept.
                SQL = "select Product.Groupname,Product.Company,Product.Saletax,Product.Salerate from product where product.pno1=" & P_TPno1
                rs302.Open(SQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                P_RecCount = rs302.RecordCount
                If P_RecCount > 0 Then
                    If IsDBNull(rs302.Fields("Groupname").Value) = True Then
                        P_TBarCode = ""
                    Else
                        P_TBarCode = rs302.Fields("Groupname").Value
                    End If
                    If IsDBNull(rs302.Fields("Saletax").Value) = True Then
                        P_VatName = ""
                    Else
                        P_VatName = rs302.Fields("Saletax").Value
                    End If
                    If IsDBNull(rs302.Fields("Company").Value) = True Then
                        P_CNo = ""
                    Else
                        P_CNo = rs302.Fields("Company").Value
                    End If
                End If
                If rs302 IsNot Nothing Then rs302.Close()

                ' The quotation rate is kept as the fallback for a stock batch whose SaleRate is
                ' 0.
                P_NewAmt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 15))
                P_DateOf = CDate(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 3))

                ' When party details are enabled, a non-empty party tax plan from K_Return_TaxPlan
                ' replaces the product's own sales-tax name.
                If Val(GetParameterDataTable("usepartydetail", False, 0)) > 0 Then
                    P_TaxPalnNew = K_Return_TaxPlan(P_PCODE, P_TPno1)
                    If Len(P_TaxPalnNew) > 0 Then P_VatName = P_TaxPalnNew
                End If
                P_CallGenSchemeFunction = False
                ' rNAmount is the total to issue, remaining paid plus free. rFQty and rRQty1 hold
                ' the two parts separately. Example: remaining 10 and free 2 give rNAmount 12.
                rNAmount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 6)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 16))
                rFQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 6))
                rRQty1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(RS, 16))

                ' These are per-line accumulators. P_FFQ counts units already taken from earlier
                ' batches of this same line, so each line must start at 0.
                P_FFQ = 0 : P_ODIS = 0 : P_CDIS = 0 : P_NDIS = 0 : P_NTaxAmt = 0 : P_NTot = 0 : P_SchemeOther = ""

                ' Sk_PartyProdDis_100710 fills the party/product discount and tax values (ODIS,
                ' CDIS, NDIS, NTaxAmt, NTot) through ByRef arguments.
                Sk_PartyProdDis_100710(asFrm, P_PCODE, P_TPno1, P_TBarCode, P_CNo, P_ODIS, P_CDIS, P_NDIS, P_NTaxAmt, P_NTot)

                If P_InvoiceType = 1 Then
                    P_CalRateWiseRepSchemeDiscQty = P_ODIS
                Else
                    P_CalRateWiseRepSchemeDiscQty = P_CDIS
                End If

                P_PDis0 = P_SrcPDis0 : P_TPDIS1 = P_SrcPDis1 : P_TPDIS2 = P_SrcPDis2 : P_TACNO = P_SrcTAcNo
                P_DisFlag = 0 : PDisRec = "" : P_CDIS1 = ""

                ' With multi-discount on, the two discount parts are joined as text. Because +
                ' binds tighter than &, each side is summed first; CDIS 5, TPDIS1 0 and NDIS 2
                ' give "5+2". MultiDisc then turns that string into the single percentage used
                ' below.
                If GetParameterDataTable("multidiscount", False, 0) = True Then
                    P_CDIS1 = Val(P_CDIS) + Val(P_TPDIS1) & "+" & Val(P_NDIS) + Val(P_TPDIS2)
                    PDisRec = P_CDIS1
                    P_CalRateWiseRepSchemeDiscQty = MultiDisc(P_CDIS1)
                End If

                ' Picks the PMS180BuildStockExpiryQuery call for the product's batches. Its fourth
                ' argument is an optional quantity condition: "> (0)", or ">= (12)" when 12 units
                ' are wanted, while an empty string adds none.
                If P_NTBBarCode <> "" Then
                    If P_NegativeBilling = 0 Then
                        P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, P_NTBBarCode, "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        If P_StockIn = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, P_NTBBarCode, "> (0)", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, P_NTBBarCode, "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, P_NTBBarCode, ">= (" & Val(rNAmount) & ")", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, P_NTBBarCode, "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        End If
                    End If
                Else
                    If P_NegativeBilling = 0 Then
                        P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, "", "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        If P_StockIn = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, "", "> (0)", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, "", "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, "", ">= (" & Val(rNAmount) & ")", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                P_rsBuildStockExpiryQuery.Open(PMS180BuildStockExpiryQuery(P_TPno1, P_InvDate, "", "", ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        End If
                    End If
                End If

                ' A static cursor is opened, so RecordCount gives the true number of batch rows,
                ' and 0 leads to the no-stock message.
                P_RecCount = P_rsBuildStockExpiryQuery.RecordCount
                P_SaveRate = CDbl(P_BBarCode)

                If P_RecCount > 0 Then

                    While P_rsBuildStockExpiryQuery.EOF = False

                        ' When godown stock may not go negative and godowns are in use, each batch
                        ' must hold the whole line quantity in the chosen godown. Otherwise a
                        ' message shows the stock and the function ends at once: it returns
                        ' Nothing, leaves the picker open and keeps the rows added so far.
                        If GetParameterDataTable("GodNegative", False, 0) = False And GetParameterDataTable("godown", False, 0) = True Then
                            Acc = Val(P_TPno1)
                            If IsDBNull(P_rsBuildStockExpiryQuery.Fields("Batchno").Value) = False Then
                                P_BatchNo = P_rsBuildStockExpiryQuery.Fields("Batchno").Value
                            Else
                                P_BatchNo = ""
                            End If

                            If P_GodownName.Trim <> "" Then
                                P_GodownStockQty = StockPno1BatchGodown(Val(Acc), Trim(P_BatchNo), Trim(P_GodownName))
                                If P_GodownStockQty < rNAmount Then
                                    MsgBox("Stock  in Godown " & P_GodownName & vbCr & "Stock = " & P_GodownStockQty, MsgBoxStyle.Information) : Exit Function
                                Else
                                    rs302 = Nothing : SQL = Nothing : P_NewAmt = 0
                                End If
                            End If
                        End If

                        ' Queues product and batch as "pno1|PMS|batch" for the godown stock check
                        ' after the loop. Acc is set only inside the godown branch above.
                        If GetParameterDataTable("godown", False, 0) = True And Acc > 0 And P_BatchNo.Trim <> "" Then
                            P_PlanMsg.Append(Acc & "|PMS|" & P_BatchNo & vbCrLf)
                        End If
                        P_BBarCode = CStr(P_SaveRate)

                        ' With negative billing on, a stock figure of zero or less is turned
                        ' positive so the batch still yields a row. Example: -3 becomes 4 and 0
                        ' becomes 1.
                        PQty = P_rsBuildStockExpiryQuery.Fields("Quantity").Value

                        If GetParameterDataTable("negativebilling", False, 0) = True Then
                            If Val(PQty) <= 0 Then PQty = (Val(PQty) * -1) + 1
                        End If
                        ' Only batches with a positive quantity add a grid row. Others are passed
                        ' over and the next batch is read.
                        If Val(PQty) > 0 Then
                            P_ListGrid.Rows = P_ListGrid.Rows + 1
                            P_Row = P_ListGrid.Rows - 1

                            P_ListGrid.set_TextMatrix(P_Row, 0, P_ProductName)

                            ' The rate comes from the batch's SaleRate. When that is 0, the
                            ' quotation rate is used instead, formatted to two decimals, so 45.5
                            ' becomes "45.50".
                            P_BBarCode = Val(P_rsBuildStockExpiryQuery.Fields("SaleRate").Value.ToString)

                            If P_BBarCode = 0 Then
                                P_BBarCode = Format(P_NewAmt, "########0.00")
                            End If
                            P_ListGrid.set_TextMatrix(P_Row, 23, Val(P_TPno1))
                            P_ListGrid.set_TextMatrix(P_Row, 1, P_rsBuildStockExpiryQuery.Fields("Batchno").Value)

                            P_Rate = pms.DecimalUpto24Num(P_BBarCode)
                            P_ListGrid.set_TextMatrix(P_Row, 3, P_Rate)

                            P_ListGrid.set_TextMatrix(P_Row, 2, Format(Val(P_rsBuildStockExpiryQuery.Fields("mrp").Value.ToString), "########0.00"))

                            P_SaleRate = P_Rate
                            P_MRP = Format(Val(P_rsBuildStockExpiryQuery.Fields("mrp").Value.ToString), "########0.00")
                            ' Without negative billing, the batch covers the lesser of its stock
                            ' and the quantity still needed. P_ColNo 5 marks that the need is met
                            ' and stops the batch walk. Example: need 12, batch A has 8, take 8;
                            ' batch B has 20, take the remaining 4 and stop.
                            If P_NegativeBilling = 0 Then
                                P_StockQty = Val(P_rsBuildStockExpiryQuery.Fields("Quantity").Value.ToString)
                                P_RemQty = Val(rNAmount) - Val(P_FFQ)
                                If Val(P_StockQty) < Val(P_RemQty) Then
                                    P_SCSPRate = P_StockQty
                                    P_ColNo = 0
                                Else
                                    P_SCSPRate = P_RemQty
                                    P_ColNo = 5
                                End If
                                ' Rounds the quantity to at most four decimals by formatting it as
                                ' text and reading it back.
                                P_SCSPRate = Format(Val(P_SCSPRate), "########0.00##")
                                P_SCSPRate = Val(P_SCSPRate)
                                P_ASPRICE = 0
                            Else
                                ' With negative billing, the first positive batch takes the whole
                                ' quantity, and P_ColNo 5 ends the walk after it.
                                P_SCSPRate = Format(Val(rNAmount), "########0.00##")
                                P_SCSPRate = Val(P_SCSPRate)
                                P_ASPRICE = 0
                                P_ColNo = 5
                            End If

                            If Not P_CallGenSchemeFunction Then
                                ' A setting of 2 asks Sk_PartyProductScheme for the party scheme
                                ' on this quantity. Any other value uses the Scheme field of the
                                ' batch row.
                                If P_AutoSchemeSaleFrom = 2 Then
                                    P_Scheme = Sk_PartyProductScheme(P_PCODE, P_TPno1, P_SCSPRate, P_Date, 0, 0)
                                Else
                                    P_Scheme = P_rsBuildStockExpiryQuery.Fields("Scheme").Value
                                End If
                            End If

                            ' A blank scheme, "0" or "0+0" leaves the whole quantity as paid with
                            ' no free units.
                            If P_Scheme.Trim <> "" And P_Scheme.Trim <> "0" And P_Scheme.Trim <> "0+0" Then
                                ' The integer part of the party scheme value is the free quantity,
                                ' cut out of the same total. Example: 12 units with scheme "2"
                                ' give 10 paid and 2 free.
                                If P_AutoSchemeSaleFrom = 2 Then
                                    P_ASPRICE = Fix(Val(P_Scheme))
                                    P_SCSPRate = Val(P_SCSPRate) - Val(P_ASPRICE)
                                Else
                                    ' A "paid+free" scheme is applied in whole sets, and any
                                    ' leftover stays paid. Example: "10+1" on 23 units gives 2
                                    ' sets, which is 20 paid and 2 free, plus 1 leftover, for 21
                                    ' paid and 2 free. No free units are given unless the quantity
                                    ' exceeds the first number.
                                    P_TArr = Split(P_Scheme, "+")
                                    P_BonusQty = Val(P_TArr(0))
                                    P_CBonusQty = Val(P_TArr(1))
                                    If Val(P_SCSPRate) > Val(P_BonusQty) Then
                                        P_TBQTY = Val(P_BonusQty) + Val(P_CBonusQty)
                                        P_SQty = Val(P_SCSPRate) / Val(P_TBQTY)
                                        P_SQty = Fix(Val(P_SQty))
                                        P_FQTY = Val(P_BonusQty) * Val(P_SQty)
                                        P_NQTY = Val(P_CBonusQty) * Val(P_SQty)
                                        P_pqty = Val(P_FQTY) + Val(P_NQTY)
                                        P_Mny = Val(P_SCSPRate) - Val(P_pqty)
                                        P_FQTY = Val(P_FQTY) + Val(P_Mny)
                                        P_SCSPRate = Val(P_FQTY)
                                        P_ASPRICE = Val(P_NQTY)
                                    End If
                                End If
                            End If

                            P_OtherSchemeStockQty = 0 : P_FreeSchemeStockValue = 0
                            ' Column 4 takes the paid quantity and column 5 the free quantity.
                            ' Only paid units are charged, so 21 units at 45.50 give an amount of
                            ' 955.50.
                            If P_CallGenSchemeFunction = False Then
                                P_ListGrid.set_TextMatrix(P_Row, 4, P_SCSPRate)
                                P_OtherSchemeStockQty = P_SCSPRate : P_FreeSchemeStockValue = 0
                                P_ListGrid.set_TextMatrix(P_Row, 5, P_ASPRICE)
                                P_AMOUNT = Val(P_OtherSchemeStockQty) * Val(P_SaleRate)
                            Else
                                If Val(P_SCSPRate) >= rFQty + rRQty1 Then
                                    P_ListGrid.set_TextMatrix(P_Row, 4, rFQty)
                                    P_OtherSchemeStockQty = rFQty
                                    P_ListGrid.set_TextMatrix(P_Row, 5, rRQty1)
                                    P_FreeSchemeStockValue = rRQty1
                                Else
                                    P_ListGrid.set_TextMatrix(P_Row, 4) = IIf(Val(P_SCSPRate) >= rFQty, rFQty, P_SCSPRate)
                                    P_OtherSchemeStockQty = IIf(Val(P_SCSPRate) >= rFQty, rFQty, P_SCSPRate)
                                    P_ListGrid.set_TextMatrix(P_Row, 5) = IIf(Val(P_SCSPRate) - P_OtherSchemeStockQty >= rRQty1, rRQty1, Val(P_SCSPRate) - P_OtherSchemeStockQty)
                                    P_FreeSchemeStockValue = IIf(Val(P_SCSPRate) - P_OtherSchemeStockQty >= rRQty1, rRQty1, Val(P_SCSPRate) - P_OtherSchemeStockQty)
                                End If

                                P_AMOUNT = P_OtherSchemeStockQty * Val(P_SaleRate)
                            End If

                            ' The free/paid split always keeps the batch total, so P_FFQ grows by
                            ' exactly the units taken from this batch. The next batch's remaining
                            ' need is then measured from it.
                            P_FFQ = Val(P_FFQ) + (P_OtherSchemeStockQty + P_FreeSchemeStockValue)
                            rFQty -= P_OtherSchemeStockQty
                            rRQty1 -= P_FreeSchemeStockValue
                            P_ListGrid.set_TextMatrix(P_Row, 6, " ")

                            P_TAMT = P_TAMT + P_AMOUNT
                            P_ListGrid.set_TextMatrix(P_Row, 8, Format(Val(P_AMOUNT), "########0.00"))

                            ' The discount is a percentage of the line amount, rounded to two
                            ' decimals. Example: 1000.00 at 5 gives 50.00.
                            P_DISAMOUNT = Val(P_AMOUNT) * Val(P_CalRateWiseRepSchemeDiscQty) / 100
                            P_DISAMOUNT = Format(Val(P_DISAMOUNT), "########0.00")
                            P_ListGrid.set_TextMatrix(P_Row, 7, Format(Val(P_CalRateWiseRepSchemeDiscQty), "########0.00"))

                            P_ListGrid.set_TextMatrix(P_Row, 9, Format(Val(P_DISAMOUNT), "########0.00"))
                            P_ListGrid.set_TextMatrix(P_Row, 10, P_VatName)

                            P_ListGrid.set_TextMatrix(P_Row, 15, "0")

                            P_ListGrid.set_TextMatrix(P_Row, 19, "")
                            P_ListGrid.set_TextMatrix(P_Row, 20, P_TPno1)

                            Dim P_TaxRefrence As String = String.Empty
                            ' Tax comes from pms.TaxCal_NET using rate, MRP, paid and free
                            ' quantity, discount percent and tax name. P_TaxRefrence is passed on
                            ' to pmsSetTaxDetails below.
                            P_TaxAmt = pms.TaxCal_NET(P_SaleRate, P_MRP, P_OtherSchemeStockQty, P_FreeSchemeStockValue, P_CalRateWiseRepSchemeDiscQty, P_VatName, 0, 0, 0, 0, 0, 0, 0, P_TaxRefrence, True)
                            P_ListGrid.set_TextMatrix(P_Row, 11, Format(Val(P_TaxAmt), "########0.00"))

                            ' The scheme text is shown only when it came from the batch row.
                            If P_AutoSchemeSaleFrom = 1 Then
                                P_ListGrid.set_TextMatrix(P_Row, 21, P_Scheme)
                            Else
                                P_ListGrid.set_TextMatrix(P_Row, 21, " ")
                            End If
                            P_ListGrid.set_TextMatrix(P_Row, 18, P_GodownName)

                            ' The net rate spreads amount plus tax minus discount over all units,
                            ' free ones included. Example: 1000 + 50 - 50 over 20 units gives
                            ' 50.00, and the net amount is 50.00 × 20 = 1000.00.
                            P_NetRateRaw = (P_AMOUNT + P_TaxAmt - P_DISAMOUNT) / (P_OtherSchemeStockQty + P_FreeSchemeStockValue)
                            P_NetRateCal = Format(P_NetRateRaw, "########0.00##")
                            P_NetRateCal = Val(P_NetRateCal)
                            P_NetRateFmt = Format(P_NetRateCal, "#######0.00##")
                            P_NetAmount = Format(P_NetRateCal * (P_OtherSchemeStockQty + P_FreeSchemeStockValue), "#######0.00")

                            P_ListGrid.set_TextMatrix(P_Row, 16, Format(Val(P_NetRateFmt), "########0.00"))
                            P_ListGrid.set_TextMatrix(P_Row, 17, Format(Val(P_NetAmount), "########0.00"))
                            P_CTaxCal = Val(P_NTaxAmt) * Val(P_OtherSchemeStockQty)
                            P_ListGrid.set_TextMatrix(P_Row, 22, "")
                            P_ListGrid.set_TextMatrix(P_Row, 23, "")
                            P_ListGrid.set_TextMatrix(P_Row, 25, 0)

                            ' In Accept mode the product position is the grid row. In Modify mode
                            ' it is the value typed in txtProdPos, or else the previous row's
                            ' position plus one, so 7 becomes 8. txtProdPos is cleared right
                            ' after, so only the first added row can take the typed value.
                            Dim P_ProductPos As Integer = P_Row
                            If asFrm.Command2.Text = "&Accept" Then
                            Else
                                If asFrm.Command2.Text = "&Modify" Then
                                    If asFrm.txtProdPos.Text <> "" Then
                                        P_ProductPos = CInt(asFrm.txtProdPos.Text)
                                    Else
                                        P_ProductPos = P_ListGrid.get_TextMatrix(P_Row - 1, 14)
                                        P_ProductPos = P_ProductPos + 1
                                    End If
                                End If
                            End If

                            P_ListGrid.set_TextMatrix(P_Row, 14, P_ProductPos)
                            asFrm.txtProdPos.Text = ""
                            ' Column 46 is a row-status flag, left blank in Accept mode. In other
                            ' modes a row marked "D" becomes "M" and any other row becomes "N".
                            If asFrm.Command2.Text = "&Accept" Then
                                asFrm.ListGrid.set_TextMatrix(P_Row, 46, "")
                            Else
                                If asFrm.ListGrid.get_TextMatrix(P_Row, 46) = "D" Then
                                    asFrm.ListGrid.set_TextMatrix(P_Row, 46, "M")
                                Else
                                    asFrm.ListGrid.set_TextMatrix(P_Row, 46, "N")
                                End If
                            End If
                            P_ListGrid.set_TextMatrix(P_Row, 13, "1")
                            P_ListGrid.set_TextMatrix(P_Row, 24, "SALE")
                            ' The running totals are added to and then reformatted to two decimals
                            ' after each row, so the text boxes always hold figures that Val can
                            ' read back on the next row.
                            P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                            P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(P_AMOUNT)
                            P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                            P_TxtTax.Text = Val(P_TxtTax.Text) + Val(P_TaxAmt)
                            P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                            P_TxtDis.Text = Val(P_TxtDis.Text) + Val(P_DISAMOUNT)
                            P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                            ' Passes product, batch and total units with mode 2 to
                            ' asUpdateFakeStockQuantity.
                            Sk_Mod_Req_Globalfunction.asUpdateFakeStockQuantity(Val(P_TPno1), P_rsBuildStockExpiryQuery.Fields("Batchno").Value, P_OtherSchemeStockQty + P_FreeSchemeStockValue, 2)

                            ' The detail record is keyed by the invoice number in Text5. Most of
                            ' its values are read back from the grid row just written, so the
                            ' saved line matches what is shown.
                            P_OPno1 = asFrm.Text5.Text
                            Mytable302.AddNew()
                            Mytable302.Fields("invno").Value = P_OPno1
                            Mytable302.Fields("pno1").Value = P_ListGrid.get_TextMatrix(P_Row, 20)
                            Mytable302.Fields("freequantity").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 5))
                            Mytable302.Fields("quantity").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 4))
                            Mytable302.Fields("amount").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 8))
                            Mytable302.Fields("rate").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 3))
                            Mytable302.Fields("discountper").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 7))
                            Mytable302.Fields("discount").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 9))
                            Mytable302.Fields("taxper").Value = P_ListGrid.get_TextMatrix(P_Row, 10)
                            Mytable302.Fields("ProdDetail").Value = ""
                            Mytable302.Fields("tax").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 11))
                            Mytable302.Fields("plantaxdis").Value = 0
                            Mytable302.Fields("batchtoprint").Value = ""
                            Mytable302.Fields("orgrate").Value = 0
                            Mytable302.Fields("scheme").Value = ""
                            Mytable302.Fields("batchno").Value = P_ListGrid.get_TextMatrix(P_Row, 1)
                            Mytable302.Fields("mrp").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 2))
                            Mytable302.Fields("repqty").Value = 0
                            Mytable302.Fields("packing").Value = ""
                            Mytable302.Fields("excise").Value = 0
                            Mytable302.Fields("productpos").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 14))
                            Mytable302.Fields("flatrate").Value = 0
                            ' Links the pack line to the quotation it came from.
                            Mytable302.Fields("quotinvno").Value = P_OldInvNo
                            Mytable302.Fields("netrate").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 16))
                            Mytable302.Fields("netamount").Value = Val(P_ListGrid.get_TextMatrix(P_Row, 17))
                            Mytable302.Fields("godownname").Value = P_GodownName
                            If P_EntryCount = 0 Then
                                Mytable302.Fields("EntryType").Value = True
                            Else
                                Mytable302.Fields("EntryType").Value = False
                            End If
                            Mytable302.Fields("orderno").Value = P_ListGrid.get_TextMatrix(P_Row, 25)
                            If P_ListGrid.set_TextMatrix(P_Row, 24, "SALE") Then
                                Mytable302.Fields("EntryType").Value = True
                            End If

                            Dim P_GridBatchNo As String = String.Empty
                            P_GridBatchNo = P_ListGrid.get_TextMatrix(P_Row, 1)

                            ' Stores this line's tax breakdown under the "PACK" document type,
                            ' invoice number, party, product, batch and product position.
                            mdlTaxDetails.pmsSetTaxDetails(TaxAcDetail, "PACK", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, P_ProductName, Val(P_PCODE), P_GridBatchNo.Trim, Val(P_ProductPos), P_TaxRefrence)

                            ' Mytable2 is positioned by a Seek on pno1 and then walked forward
                            ' while pno1 still matches. The batch equal to the grid batch loses
                            ' the units issued, so 30 in stock less 12 issued leaves 18. Its pno2
                            ' is carried into the detail record.
                            nPnO1 = Val(P_ListGrid.Get_TextMatrix(P_Row, 20))
                            Mytable2.Seek("=", nPnO1)
                            P_FnO2 = 0
                            If Not Mytable2.NoMatch Then

                                While Mytable2.Fields("pno1").Value = Val(nPnO1)
                                    If Mytable2.Fields("batchno").Value = LTrim(RTrim(P_ListGrid.get_TextMatrix(P_Row, 1))) Then
                                        Mytable2.Edit()
                                        Mytable2.Fields("quantity").Value = Val(Mytable2.Fields("quantity").Value.ToString) - (Val(P_ListGrid.get_TextMatrix(P_Row, 4)) + Val(P_ListGrid.get_TextMatrix(P_Row, 5)))
                                        P_Pno2 = Mytable2.Fields("pno2").Value
                                        Mytable2.Update(1)
                                        P_FnO2 = 1
                                    End If
                                    Mytable2.MoveNext()
                                    If Mytable2.EOF = True Then Exit While
                                End While
                            End If

                            Mytable302.Fields("pno2").Value = P_Pno2
                            Mytable302.Update(1)

                            Mytable302.Update(1)

                            ' Reads the quotation line's full quantity plus free quantity, matched
                            ' by quotation number, quotation pno1 and quotation batch. Quotes in
                            ' the values are doubled so the SQL string literal stays intact.
                            P_PackString = "SELECT * FROM QuotationDetail WHERE invno='" & Replace(P_OldInvNo & "", "'", "''") & "' and pno1=" & P_QPno1 & " and batchno='" & Replace(TBNO, "'", "''") & "'"
                            rsQuotDetail.Open(P_PackString, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            TCheckQty = 0 : tRVQty = 0
                            TCheckQty = Val(rsQuotDetail.Fields("quantity").Value.ToString) + Val(rsQuotDetail.Fields("freequantity").Value.ToString)
                            rsQuotDetail.Close()
                            tRVQty = Val(P_ListGrid.get_TextMatrix(P_Row, 4)) + Val(P_ListGrid.get_TextMatrix(P_Row, 5))

                            ' Caps the release at the line's total. Example: 15 units issued
                            ' against a 12-unit line adds only 12.
                            If tRVQty <= TCheckQty Then
                            ElseIf tRVQty > TCheckQty Then
                                tRVQty = TCheckQty
                            End If

                            ' Adding to PackReleaseQty, with null counted as 0, is what makes
                            ' fully packed lines drop out of the picker query next time.
                            P_PackString = "update QuotationDetail set PackReleaseQty=iif(PackReleaseQty is Null,0,PackReleaseQty)+" & tRVQty & " where invno='" & Replace(P_OldInvNo & "", "'", "''") & "' and pno1=" & P_QPno1 & " and batchno='" & Replace(TBNO, "'", "''") & "'"
                            G_Con.Execute(P_PackString)

                            ' Rounds the invoice net to a whole unit: a fraction below .5 goes
                            ' down and .5 or more goes up. Example: 1049.30 becomes 1049.00 with
                            ' round-off -0.30, and 1049.70 becomes 1050.00 with +0.30.
                            P_NI = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                            P_AT = Fix(Val(P_NI))
                            P_AT = P_AT + 0.5
                            If Val(P_AT) > Val(P_NI) Then
                                P_AT = P_AT - 0.5
                            Else
                                P_AT = P_AT + 0.5
                            End If

                            P_TxtGross.Text = Format(Val(P_AT), "###0.00")
                            P_TxtRnd.Text = Val(P_AT) - Val(P_NI)
                            P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                            SM = SM + 1

                            ' In Accept mode, while the form grid has only its header row, the
                            ' pack header for the Text5 number is fetched (taking the last match)
                            ' or added. Its party, number, date and time are then filled in.
                            If asFrm.Command2.Text = "&Accept" And asFrm.ListGrid.Rows = 1 Then
                                rsOrder.Open("select * from pack where invno='" & Replace(P_OPno1, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                If rsOrder.RecordCount > 0 Then
                                    rsOrder.MoveLast()
                                Else
                                    rsOrder.AddNew()
                                End If
                                P_OPno1 = asFrm.Text5.Text
                                rsOrder.Fields("invno").Value = P_OPno1
                                P_CDIS1 = asFrm.TextParty.Text.Trim
                                ' The party code is the last space-separated word of TextParty, so
                                ' "ABC TRADERS 105" gives 105. When that is not a number,
                                ' AccessibleDescription is used instead.
                                P_CP = P_CDIS1.LastIndexOf(" ") + 1
                                P_PartyCode = Val(P_CDIS1.Substring(P_CP))
                                If P_PartyCode = 0 Then P_PartyCode = Val(asFrm.TextParty.AccessibleDescription)
                                rsOrder.Fields("pcode").Value = P_PartyCode
                                If asFrm.Command2.Text = "&Accept" Then
                                    rsOrder.Fields("invno").Value = asFrm.Text5.Text
                                    rsOrder.Fields("numberd").Value = Val(asFrm.Text56.Text)
                                End If
                                ' A blank masked date or time is stored as DBNull rather than
                                ' converted.
                                If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) = True Then
                                    rsOrder.Fields("invdate").Value = System.DBNull.Value
                                Else
                                    rsOrder.Fields("invdate").Value = CDate(asFrm.Text6.Text)
                                End If
                                If DateFormatDll.Module1.IsMaskDateBlank(asFrm.txtTime) = True Then
                                    rsOrder.Fields("invtime").Value = System.DBNull.Value
                                Else
                                    rsOrder.Fields("invtime").Value = CDate(asFrm.txtTime.Text)
                                End If
                                rsOrder.Fields("numberd").Value = Val(asFrm.Text56.Text)
                                rsOrder.Update()
                                rsOrder.Close()
                            End If
                            ' Once the line's quantity is covered, no further batches are read.
                            If Val(P_ColNo) > 0 Then Exit While
                        End If
                        P_rsBuildStockExpiryQuery.MoveNext()
                    End While
                    ' With party schemes in use and units issued, Sk_PartyProductSchemeOther is
                    ' asked for a further scheme on the total issued.
                    If P_AutoSchemeSaleFrom = 2 And Val(P_FFQ) > 0 Then
                        P_SchemeOther = Sk_PartyProductSchemeOther(P_PCODE, P_TPno1, P_FFQ, P_Date, 0, 1)
                    Else
                        P_SchemeOther = ""
                    End If
                Else
                    ' A product with no usable stock rows gets a message and no grid row, and the
                    ' loop moves on to the next quotation line.
                    If P_NegativeBilling = 1 Then
                        MsgBox("Product :" & P_ProductName & " has no stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    Else
                        MsgBox("Product :" & P_ProductName & " has Nill Stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    End If
                End If
                ' Closing here lets the same Recordset be reopened for the next line's product.
                If P_rsBuildStockExpiryQuery IsNot Nothing Then P_rsBuildStockExpiryQuery.Close()
            End If
            ' Refreshes the pack header for P_OPno1 from the form's current totals and fields.
            ' This runs after every picker row, so the header always holds the latest figures.
            rsPack.Open("select * from pack where invno='" & Replace(P_OPno1, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            P_RecCount = rsPack.RecordCount
            If P_RecCount > 0 Then
                rsPack.Fields("noitem").Value = Val(asFrm.Text20.Text)
                If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text18) = True Then
                    rsPack.Fields("duedate").Value = System.DBNull.Value
                Else
                    rsPack.Fields("duedate").Value = CDate(asFrm.Text18.Text)
                End If
                rsPack.Fields("remarks").Value = asFrm.Text37.Text
                P_SpCode = 0

                ' The salesperson is stored only when Cutting returns a positive code.
                P_SpCode = DateFormatDllClass1_definst.Cutting(asFrm.Text44)
                If P_SpCode > 0 Then
                    rsPack.Fields("salespersonno").Value = P_SpCode
                End If

                rsPack.Fields("total").Value = Format(Val(asFrm.Text12.Text), "########0.00")
                rsPack.Fields("cashdiscountper").Value = Val(asFrm.Text11.Text)
                rsPack.Fields("cashdiscount").Value = Val(asFrm.Text10.Text)

                rsPack.Fields("frieght").Value = Val(asFrm.Text31.Text)
                rsPack.Fields("masterdis").Value = Format(Val(asFrm.Text57.Text), "########0.00")
                rsPack.Fields("mastertax").Value = asFrm.Text39.Text
                rsPack.Fields("prodwisetax").Value = Val(asFrm.Text40.Text)
                rsPack.Fields("prodwisediscount").Value = Val(asFrm.Text4.Text)
                rsPack.Fields("address1").Value = asFrm.Text2.Text
                rsPack.Fields("address2").Value = asFrm.Text3.Text

                rsPack.Fields("roundedoff").Value = Format(Val(asFrm.Text52.Text), "########0.00")
                rsPack.Fields("cnoofitem").Value = Val(asFrm.Text67.Text)
                rsPack.Fields("camount").Value = Format(Val(asFrm.Text63.Text), "########0.00")
                rsPack.Fields("cprodtax").Value = Format(Val(asFrm.Text66.Text), "########0.00")
                rsPack.Fields("cproddiscount").Value = Format(Val(asFrm.Text65.Text), "########0.00")
                rsPack.Fields("cgross").Value = Format(Val(asFrm.Text64.Text), "########0.00")
                rsPack.Fields("quotinvno").Value = P_OldInvNo

                ' "Cash" is stored as 1 and "Credit" as 2. Any other text leaves invoicetype
                ' unchanged.
                If asFrm.Text36.Text = "Cash" Then
                    rsPack.Fields("invoicetype").Value = 1
                ElseIf asFrm.Text36.Text = "Credit" Then
                    rsPack.Fields("invoicetype").Value = 2
                End If
                rsPack.Fields("gross").Value = Val(asFrm.Text14.Text)

                rsPack.Update()
            End If
            rsPack.Close()
        Next

        ' The picker stays open until every row is processed and is closed before the result is
        ' set.
        SK_FrmCusparty.Close()
        rkGetPartyQuotDetailForPack = P_InvNo

        ' After a one-second pause, each queued "pno1|PMS|batch" entry goes to
        ' asVerifyStockGodown. Example: "105|PMS|B12" checks product 105, batch B12. A batch used
        ' twice is checked twice.
        If P_PlanMsg.ToString.Trim <> "" Then
            System.Threading.Thread.Sleep(1000)
            Dim P_GodownNameArr() As String = Split(P_PlanMsg.ToString, vbCrLf)
            For Each AJ As String In P_GodownNameArr
                If AJ.Trim <> "" Then
                    PmsUtl.asVerifyStockGodown(CLng(Split(AJ, "|PMS|").GetValue(0)), Split(AJ, "|PMS|").GetValue(1), False)
                End If
            Next
        End If
        ' Clears every local before the normal exit.
        P_PlanMsg = Nothing
        P_SpCode = 0
        P_PartyCode = 0
        P_CP = 0
        P_AT = 0
        P_NI = 0
        P_PackString = Nothing
        P_Pno2 = 0
        P_FnO2 = 0
        nPnO1 = 0
        P_CTaxCal = 0
        P_NetAmount = 0
        P_NetRateFmt = 0
        P_NetRateCal = 0
        P_NetRateRaw = 0
        P_TaxAmt = 0
        P_DISAMOUNT = 0
        P_AMOUNT = 0
        P_Mny = 0
        P_pqty = 0
        P_NQTY = 0
        P_FQTY = 0
        P_SQty = 0
        P_TBQTY = 0
        P_CBonusQty = 0
        P_BonusQty = 0
        P_TArr = Nothing
        P_Scheme = Nothing
        P_ColNo = 0
        P_RemQty = 0
        P_StockQty = 0
        P_Row = 0
        PQty = 0
        P_RecCount = 0
        P_CDIS1 = Nothing
        PDisRec = Nothing
        P_DisFlag = 0
        P_TACNO = 0
        P_TPDIS2 = 0
        P_TPDIS1 = 0
        P_PDis0 = 0
        P_SchemeOther = Nothing
        P_NTot = 0
        P_NTaxAmt = 0
        P_NDIS = 0
        P_CDIS = 0
        P_ODIS = 0
        P_FFQ = 0
        rNAmount = 0
        P_CNo = Nothing
        P_TBarCode = Nothing
        P_TaxPalnNew = Nothing
        P_TPno1 = 0
        P_ProductName = Nothing
        P_DateOf = Nothing
        P_OldInvNo = Nothing
        P_InvNo = Nothing
        P_TInvNo = Nothing
        P_QuotPosition = 0
        PVAR = Nothing
        PZ = 0
        PQNO = Nothing
        P_Var = Nothing
        P_QRow = 0
        P_TAMT = 0
        RS = 0
        P_CheckVal = 0
        SM = 0
        P_InvDate = Nothing
        P_StockIn = 0
        P_Godown2SeqCol = Nothing
        P_Godown2Width = Nothing
        P_Godown2LabelTitle = Nothing
        P_Godown2Sql = Nothing
        P_ListGrid1LabelTitle = Nothing
        P_ListGrid1Width = Nothing
        P_ListGrid1SeqCol = Nothing
        P_SQUERY = Nothing
        P_Multidiscount = 0
        P_NegativeBilling = 0
        P_NearExpDays = 0
        P_AutoSchemeSaleFrom = 0
        Acc = 0
        P_GodownStockQty = Nothing
        P_BatchNo = Nothing
        P_GodownName = Nothing
        P_rsBuildStockExpiryQuery = Nothing
        P_SaleRate = 0
        P_MRP = 0
        P_SCSPRate = 0
        P_ASPRICE = 0
        P_CalRateWiseRepSchemeDiscQty = 0
        P_VatName = Nothing
        P_ShowFullQty = False
        P_OtherVisibleQty = Nothing
        P_FEmptySqlQtyLess = Nothing
        P_OtherSelectedField = Nothing
        P_PcodeClause = Nothing
        P_PackHead = Nothing
        P_PackWidth = Nothing
        P_PackLabelTitle = Nothing
        P_PackSeqCol = Nothing
        P_PrdWiseEffectValue = Nothing
        P_PrdWiseEffectWidth = Nothing
        P_PrdWiseEffectTag = Nothing
        P_PrdWiseEffectTag2 = Nothing
        P_SrcPDis0 = 0
        P_SrcPDis1 = 0
        P_SrcPDis2 = 0
        P_QtyRateCal = 0
        P_SrcTAcNo = 0
        P_OkOtherScheme = False
        P_IsCloseOrderNo = False
        P_EntryCount = 0
        P_NTBBarCode = Nothing
        TBNO = Nothing
        P_QPno1 = 0
        P_BBarCode = Nothing
        P_CallGenSchemeFunction = False
        rFQty = 0
        rRQty1 = 0
        P_SaveRate = 0
        P_Rate = 0
        P_OtherSchemeStockQty = 0
        P_FreeSchemeStockValue = 0
        P_OPno1 = Nothing
        rsQuotDetail = Nothing
        TCheckQty = 0
        tRVQty = 0
        rsOrder = Nothing
        rsPack = Nothing
        P_ParamSql = Nothing
        ' Exit Function keeps normal flow out of L2, because Resume Next is valid only while an
        ' error is being handled.
        Exit Function
' Target of On Error GoTo: execution continues at the statement after the one that failed.
L2:
        Resume Next
    End Function
End Module
