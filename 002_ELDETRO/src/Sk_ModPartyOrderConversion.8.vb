' Converts pending packing slip or challan lines into rows of an invoice being entered, either a
' sale or a transfer-out. The one function reads settings from Parameter. If no party is given, it
' lets the user pick one, then shows that party's unconverted pack lines in the shared
' SK_FrmCusparty picker. Each chosen line is copied into the invoice grid and recorded in a
' conversion grid. Its amount, tax and discount are added to the invoice's running item, amount,
' tax, discount, round-off and gross text boxes. The picker must be shown and its checked rows
' read before it is closed, so the order is query, show, read, then close.
Partial Module Sk_ModPartyOrderConversion

    ''' <summary>
    ''' Returns a comma-separated list of the converted pack numbers; early exits return without
    ''' setting a result. When P_PCODE starts as zero, it is replaced by the party code the user
    ''' picks. The controls passed in are used through late binding, so each must expose the Text,
    ''' rows, get_TextMatrix or set_TextMatrix members called on it here.
    ''' </summary>
    Public Function P_GetPartyPackDetail_210511_Grid_Dorritec(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef ConvertGrid As Object = Nothing, Optional ByRef P_Invno As Object = Nothing, Optional ByRef P_Invtype As Object = Nothing, Optional ByRef asShowAllPartiesChallan As Short = 0)
        ' Any runtime error jumps to gcmd, which resumes at the statement after the failing one,
        ' so no error is shown and the loop carries on with whatever values were left.
        On Error GoTo gcmd

        Dim L_Itemcount As Double
        Dim L_Amt, L_Dis, L_Gross, L_f1 As Double

        Dim count As Integer
        Dim RSt_Parameter As New ADODB.Recordset
        Dim RST_Package As New ADODB.Recordset
        Dim L_Qry As String = String.Empty

        Dim L_strnew As String = String.Empty
        Dim L_Rate, L_Qty, L_Free, L_Dis1 As Double
        Dim L_Tranno As String = String.Empty

        Dim l_total As Double
        Dim l_orderamount As Double
        Dim L_ORDNO As String = String.Empty
        Dim L_BATCHNO As String = String.Empty
        Dim l_MRP, L_NetAmount, L_pure_qty, L_Tax, l_puramt, L_proddis As Double

        Dim l_Nextpos As Integer
        Dim L_Rloffer As Double

        Dim I, K, ChkMlt, L_PRODPOS, l_Itmposition As Integer
        Dim amt, L_PrevOrdNo, L_InvNo, L_PackNo, L_Pno, L_ratediff_amount As Object
        Dim L_InvDate As Date

        Dim L_mddisc, L_tradedisc, L_billdisc, L_cashdisc, L_ldanydisc, L_distdisc As Integer
        Dim L_MdCash, L_MdTrade, L_MDAmount, L_cess As Double
        Dim L_CashDiscOnItem, L_TradeDiscOnItem, L_LdDiscOnItem, L_cess_Amount As Double
        Dim L_pos As String = String.Empty
        Dim L_repqty As String = String.Empty
        Dim l_excise As String = String.Empty
        Dim L_vattper As String = String.Empty
        Dim L_GodownName As String = String.Empty
        Dim l_Batchtoprint As String = String.Empty
        Dim L_hsncode As String = String.Empty
        Dim L_taxableAccode As String = String.Empty
        Dim L_schemetype As String = String.Empty
        Dim L_Netrate, l_flatrate As Double
        Dim l_temp As Object
        Dim L_Dis_New As Integer

        Dim l_gridRows As Integer
        Dim l_ghostscheme As String
        Dim L_SaleProdPos, L_ToutProdPos As Integer

        Dim Str_Query As String = String.Empty
        Dim l_autoschemefrom As String = String.Empty
        Dim l_negativebilling, l_multidiscount As Integer
        Dim l_nearexpirydYs As String = String.Empty

        Dim Sprd_Debit_HCol$, Sprd_DebitCW$, Sprd_Debitalign$, Sprd_CrHCol$, Sprd_CRCW$, Sprd_Cralign$, Sprd_crCxtra$

        ' Settings come from the first row of Parameter; the recordset is closed and later
        ' reopened for the pending-lines query.
        Str_Query = "Select * From Parameter"
        RSt_Parameter.Open(Str_Query, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        l_autoschemefrom = RSt_Parameter.Fields("AutoSchemeSaleFrom").Value
        l_nearexpirydYs = RSt_Parameter.Fields("nearexpirydays").Value
        ' Boolean settings are turned into 1 or 0.
        If RSt_Parameter.Fields("negativebilling").Value = True Then
            l_negativebilling = 1
        Else
            l_negativebilling = 0
        End If

        If RSt_Parameter.Fields("multidiscount").Value = True Then
            l_multidiscount = 1
        Else
            l_multidiscount = 0
        End If

        If RSt_Parameter IsNot Nothing Then RSt_Parameter.Close()

        ' When all parties' challans are shown, the number of rows already in ConvertGrid is kept
        ' so a second conversion into the same invoice can be refused further down.
        If asShowAllPartiesChallan = 1 Then
            l_gridRows = ConvertGrid.rows
        End If

        Dim L_EntryTypecondition As String = String.Empty
        ' Pack lines with Entrytype -1 are matched for sales; any other invoice type matches
        ' Entrytype 0.
        L_EntryTypecondition = " -1 "
        If P_Invtype <> "SALE" Then
            L_EntryTypecondition = " 0 "
        End If

        Dim L_pcodecondition As String = String.Empty
        L_pcodecondition = ""

        ' With no party given, the user first chooses one from the parties that still have pending
        ' packs.
        If Val(P_PCODE) = 0 Then

            ' A pack line is pending while quantity plus free plus replacement quantity exceeds
            ' the converted quantity; only packs dated on or before P_Date count, and each party
            ' is listed with its number of pending lines.
            L_Qry = "SELECT party.pname, party.pcode,count(pack.invno) as Tot  FROM (Pack INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) inner join party on pack.pcode=party.pcode " & _
                " Where Pack.[invdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "#  And (Packdetail.quantity+Packdetail.FreeQuantity+Packdetail.repqty) > Packdetail.ConvQty" & _
                " And Packdetail.Entrytype = " & L_EntryTypecondition & " Group by party.pname, party.pcode  Order By party.Pname"

            ' Header text, column widths and alignments are comma lists, one entry per picker
            ' column.
            Sprd_Debit_HCol = "PARTY NAME,P.CODE,TOT PACK"
            Sprd_DebitCW = "3000,800,1500"
            Sprd_Debitalign = "1,1,7"
            Call Sk_LoadCusparty(L_Qry, 0, Sprd_Debit_HCol, Sprd_DebitCW, Sprd_Debitalign, 2, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

            ' A grid holding only its header row means no party has pending packs.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                SK_FrmCusparty.Close()
                Exit Function
            End If

            ' Column 1 of the picker holds 1 for a checked row; the first checked party's code in
            ' column 3 is taken and any later checks are ignored.
            For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
                    P_PCODE = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 3)
                    Exit For
                End If
            Next I
            SK_FrmCusparty.Close()

            ' Checking nothing leaves the code at zero, so nothing is converted.
            If Val(P_PCODE) = 0 Then
                MsgBox("You Have Not Selected Any Party To Convert!", MsgBoxStyle.Information)
                Exit Function
            End If

        End If

        ' The party condition is spliced into the SQL; a zero code becomes ">0", which matches
        ' every party.
        If Val(P_PCODE) = 0 Then
            L_pcodecondition = " >0 "
        Else
            L_pcodecondition = " =" & Val(P_PCODE)
        End If
        ' Command1 on the picker is enabled only when a single party code is set.
        If Val(P_PCODE) = 0 Then
            SK_FrmCusparty.Command1.Enabled = False
        Else
            SK_FrmCusparty.Command1.Enabled = True
        End If

        ' l_gridRows stays 0 unless asShowAllPartiesChallan is 1, so this refusal applies only in
        ' that mode.
        If l_gridRows > 0 Then
            MsgBox("Packing Slip / Challan Already Converted in this Invoice ", MsgBoxStyle.Information)
            Exit Function
        End If

        ' Lists every pending line of the party with its pack, batch, rates, discounts, tax and
        ' stored position, sorted by product, then pack date, then numeric pack number. RemQty
        ' treats a null converted quantity as zero. The field order here fixes the picker columns
        ' read in the loop below, each being the field's position plus two.
        L_Qry = "SELECT product.pname, (Packdetail.quantity) As Qty, Packdetail.quantity-val(iif(Packdetail.convqty Is NULL,0,Packdetail.convqty)) as RemQty, " & _
            " Packdetail.convqty as [Issued Qty], " & _
            " Packdetail.freequantity as Free, " & _
            " Pack.Invno, format(Pack.Invdate,'dd/MM/yy'),Product.Pno1 As Pno1, FORMAT(packdetail.NetAmount,'########0.00') as NetAmount ,packdetail.batchno,format(packdetail.mrp,'#####0.00') as Mrp, packdetail.expdate,format(packdetail.rate,'########0.00####') as Rate, " & _
            "format(packdetail.orgrate,'#########0.00####') as OrgRate,packdetail.scheme,packdetail.discountper, packdetail.discount,packdetail.tax,packdetail.amount,packdetail.batchtoprint,packdetail.godownname,packdetail.discountrs,packdetail.productpos, packdetail.netrate,packdetail.TaxPer,packdetail.flatrate,packdetail.excise,packdetail.repqty " & _
            " FROM (Pack INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno)  INNER JOIN product ON Packdetail.pno1 = product.pno1  Where Pack.Pcode " & L_pcodecondition & " " & _
            "And Pack.[invdate] <= #" & Format(P_Date, "MM/dd/yy") & "#  And (Packdetail.quantity+Packdetail.FreeQuantity+Packdetail.repqty) > Packdetail.ConvQty" & _
            "  And Packdetail.Entrytype = " & L_EntryTypecondition & " Order By Product.Pname,Pack.invdate,val(Pack.invno)"

        Dim l_RecCount$ = 0
        ' A static cursor is opened so RecordCount gives the actual number of rows rather than -1.
        RSt_Parameter.Open(L_Qry, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        l_RecCount = RSt_Parameter.RecordCount

        If l_RecCount <= 0 Then
            MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Exit Function
        End If

        Sprd_Debit_HCol = "Product NAME,QTY,REM QTY,ISS QTY,FREE,PACK NO,DATE,,NET AMT"
        Sprd_DebitCW = "3000,800,1200,1200,1,1000,900,1,1100,1100"
        Sprd_Debitalign = "1,7,7,1,1,1,7,1,1"
        Sprd_crCxtra = "|SL|FIFO BATCH,SINGLE BATCH"
        Sprd_CrHCol = "SELECT"
        Sprd_CRCW = "3000"
        Sprd_Cralign = "1"

        Dim Positionvalue As String = "EXCLUDE NEAR EXPIRY"

        Dim SprdgstHcol As String = "SELECT"
        Dim SprdgstCW As String = "3000"
        Dim Sprdgstalign As String = "1"

        ' These four arrays are passed to the picker as extra settings; only their first entries
        ' are filled.
        Dim AccCode(4) As String
        Dim AddCode(4) As String
        Dim AndBtw(4) As String
        Dim Answer(4) As String
        AccCode(0) = "4"
        AddCode(0) = "4"
        AndBtw(0) = "NG"
        Answer(0) = "OD"

        Dim validationcon As String = String.Empty
        validationcon = "NEAR EXPIRY DAYS|$|" & Val(l_nearexpirydYs)

        ' The picker is shown again with the party's pending lines so the user can check the lines
        ' to convert.
        Call Sk_LoadCusparty(L_Qry, 0, Sprd_Debit_HCol, Sprd_DebitCW, Sprd_Debitalign, 1, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", AccCode, AddCode, AndBtw, Answer, "Select The Range", "")

        ' An unchecked cbCheckReject means the selection was not confirmed, so the picker is
        ' closed and nothing is converted.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If

        ' Text1 on the picker holds the near-expiry day count, which is read back here after the
        ' user may have changed it.
        l_nearexpirydYs = Val(SK_FrmCusparty.Text1.Text)

        ' L_Itemcount starts at the invoice grid's current row count and rises by one per
        ' converted line.
        L_Itemcount = P_ListGrid.rows
        l_Itmposition = 0
        ' If any line is checked, l_Itmposition becomes 5 and only checked lines are converted; if
        ' none is checked, every listed line is converted.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
                l_Itmposition = 5
                Exit For
            End If
        Next I
        l_total = 0
        For K = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' Builds L_ORDNO, a comma list of column 7 values used below as the sno values of the
            ' order-value query. A value is appended only when it differs from L_PrevOrdNo and its
            ' text does not already occur anywhere in the list.
            If l_Itmposition = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 1) = 1 Then

                amt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 7))
                If amt <> L_PrevOrdNo Then

                    If L_ORDNO = "" Then
                        L_ORDNO = amt
                    Else
                        ChkMlt = 0
                        ChkMlt = InStr(L_ORDNO, amt)
                        If ChkMlt = 0 Then
                            L_ORDNO = L_ORDNO & "," & amt
                        End If
                    End If

                End If
                ' L_PrevOrdNo takes column 5 of this row and is compared with the next row's
                ' column 7 value.
                L_PrevOrdNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 5))
            End If
        Next K

        Dim strfinalordamt As String = String.Empty
        ' Totals quantity times rate over the orderindetail rows whose sno appears in the list,
        ' which is placed directly inside the IN clause.
        strfinalordamt = "select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & L_ORDNO & ")"
        Dim RstPartyorder As Microsoft.Office.Interop.Access.Dao.Recordset

        RstPartyorder = pms.Db.OpenRecordset(strfinalordamt, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' A sum over no matching rows is null, which is taken as zero.
        If Not IsDBNull(RstPartyorder.Fields("odval").Value) Then
            l_orderamount = Val(RstPartyorder.Fields("odval").Value)
        Else
            l_orderamount = 0
        End If

        ' ConvertGrid gets seven columns: pack number, product number, batch, total quantity,
        ' stored product position, invoice number and invoice type.
        Call ConvertGrid.set_cols(7)
        count = 0
        l_ghostscheme = String.Empty
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If l_Itmposition = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then

                L_InvNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 7))
                ' L_PackNo still holds the previous converted line's pack number here, so only a
                ' change of pack adds a list entry; packs 5, 5, 7, 5 give "5,7,5".
                If L_InvNo <> L_PackNo Then

                    If L_Tranno = "" Then
                        L_Tranno = L_InvNo
                    Else
                        L_Tranno = L_Tranno & "," & L_InvNo
                    End If

                End If

                ' The line is written at row index count, which starts at 0 and rises by one per
                ' converted line.
                ConvertGrid.rows = ConvertGrid.rows + 1

                ' The picker's column numbers are the query's field positions plus two, as the
                ' trailing notes name them.
                L_strnew = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 2) 'prodname
                L_Qty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 4)) 'rem qty
                L_Free = 0
                L_PackNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 7)) 'invno
                L_InvDate = CDate(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 8)) 'invdate
                L_Pno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 9)) 'pno1
                L_NetAmount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 10)) 'netamount
                L_BATCHNO = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 11) 'batchno
                l_MRP = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 12)) 'mrp
                L_pure_qty = CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 13)) 'expdate
                L_Rate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 14)) 'rate
                L_ratediff_amount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 15)) 'orgrate
                L_proddis = CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 16)) 'scheme
                L_Dis1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 17)) 'discountper
                L_Dis = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 18)) 'discount
                L_Tax = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 19)) 'tax
                l_puramt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 20)) 'amount
                l_Batchtoprint = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 21) 'batchtoprint
                L_GodownName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 22) 'godownname
                L_Rloffer = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 23)) 'discountrs
                L_pos = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 24)) 'productpos
                L_Netrate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 25)) 'netrate
                L_vattper = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 26) 'taxper
                l_flatrate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 27)) 'flatRate
                l_excise = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 28)) 'excise
                L_repqty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 29)) 'repqty

                ConvertGrid.set_TextMatrix(count, 0, L_PackNo)
                ConvertGrid.set_TextMatrix(count, 1, L_Pno)
                ConvertGrid.set_TextMatrix(count, 2, L_BATCHNO)
                ' Total quantity is remaining plus free plus replacement quantity; free is set to
                ' 0 just above, so in effect it is remaining plus replacement.
                ConvertGrid.set_TextMatrix(count, 3, Val(L_Qty) + Val(L_Free) + Val(L_repqty))
                ConvertGrid.set_TextMatrix(count, 4, L_pos)
                ConvertGrid.set_TextMatrix(count, 5, P_Invno.Text) 'invno
                ConvertGrid.set_TextMatrix(count, 6, P_Invtype) 'invtype

                ' Discount, scheme and tax-account values are reset for every line so nothing from
                ' the previous line carries into it.
                L_mddisc = 0
                L_tradedisc = 0
                L_billdisc = 0
                L_cashdisc = 0
                L_Rloffer = 0
                L_ldanydisc = 0
                L_schemetype = ""
                L_CashDiscOnItem = L_MdCash
                L_TradeDiscOnItem = L_MdTrade
                L_LdDiscOnItem = L_MDAmount
                L_cess_Amount = L_cess
                L_PRODPOS = 0
                L_hsncode = ""
                L_taxableAccode = ""

                ' The invoice grid is resized for the form's layout before each row is added;
                ' other invoice types skip this.
                If P_Invtype = "SALE" Then
                    Call Module7.DistributionGridResize(asFrm)
                ElseIf P_Invtype = "TOUT" Then
                    Call Module1101.TransferOutGridResize(asFrm)
                End If

                ' A new row is appended at the end of the invoice grid and filled column by column
                ' from the pack line.
                P_ListGrid.rows = P_ListGrid.rows + 1
                l_Nextpos = P_ListGrid.rows - 1

                P_ListGrid.set_TextMatrix(l_Nextpos, 0, L_strnew)
                P_ListGrid.Set_TextMatrix(l_Nextpos, 23, Val(L_Pno))
                P_ListGrid.set_TextMatrix(l_Nextpos, 1, L_BATCHNO)
                P_ListGrid.set_TextMatrix(l_Nextpos, 3, pms.DecimalUpto24Num(L_Rate))
                P_ListGrid.set_TextMatrix(l_Nextpos, 2, Format(l_MRP, "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 4, L_Qty)
                P_ListGrid.set_TextMatrix(l_Nextpos, 5, L_Free)

                ' Line amount is remaining quantity times rate, e.g. 3 × 12.50 = 37.50, and is
                ' also summed into l_total.
                L_Amt = Val(L_Qty) * Val(L_Rate)
                l_total = l_total + L_Amt
                P_ListGrid.set_TextMatrix(l_Nextpos, 8, Format(Val(L_Amt), "########0.00"))

                ' Assigning the formatted text back to the Double rounds the discount to two
                ' places before it is shown and totalled.
                L_Dis = Format(Val(L_Dis), "########0.00")
                P_ListGrid.set_TextMatrix(l_Nextpos, 7, Format(Val(L_Dis1), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 14, Format(Val(L_Dis), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 9, L_vattper)
                P_ListGrid.set_TextMatrix(l_Nextpos, 15, L_GodownName)
                P_ListGrid.set_TextMatrix(l_Nextpos, 17, l_Batchtoprint)
                P_ListGrid.set_TextMatrix(l_Nextpos, 19, l_flatrate)
                P_ListGrid.set_TextMatrix(l_Nextpos, 6, L_repqty)
                P_ListGrid.set_TextMatrix(l_Nextpos, 30, " ")
                P_ListGrid.set_TextMatrix(l_Nextpos, 31, " ")

                l_ghostscheme = ""
                l_ghostscheme = l_temp & ":" & L_Dis_New & ":" & L_Qty & ":" & L_Free & ":" & L_repqty

                P_ListGrid.set_TextMatrix(l_Nextpos, 32, L_PackNo)
                P_ListGrid.set_TextMatrix(l_Nextpos, 20, " ")
                P_ListGrid.set_TextMatrix(l_Nextpos, 26, " ")

                ' For sales, column 59 is left blank in Accept mode and set to "N" otherwise.
                If P_Invtype = "SALE" Then
                    If asFrm.Command2.Text = "&Accept" Then
                        P_ListGrid.Set_TextMatrix(l_Nextpos, 59, "") 'agnst order
                    Else
                        P_ListGrid.Set_TextMatrix(l_Nextpos, 59, "N") 'agnst order
                    End If
                End If

                ' For a sale, column 24 holds the product position. When accepting, it is the new
                ' row index. When modifying, it is the position typed in txtProdPos, or else the
                ' previous row's position plus one, e.g. previous 4 gives 5.
                L_SaleProdPos = l_Nextpos
                If P_Invtype = "SALE" Then
                    If asFrm.Command2.Text = "&Accept" Then
                    ElseIf asFrm.Command2.Text = "&Modify" Then
                        If asFrm.txtProdPos.Text <> "" Then
                            L_SaleProdPos = asFrm.txtProdPos.Text
                        Else
                            L_SaleProdPos = P_ListGrid.get_TextMatrix(l_Nextpos - 1, 24)
                            L_SaleProdPos = L_SaleProdPos + 1
                        End If
                    End If
                    ' Clearing txtProdPos means a typed position applies only to the first
                    ' converted line; later lines follow on from the row above.
                    asFrm.txtProdPos.Text = ""
                    P_ListGrid.set_TextMatrix(l_Nextpos, 24, L_SaleProdPos)
                End If

                P_ListGrid.set_TextMatrix(l_Nextpos, 16, Format(Val(L_Tax), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 21, L_proddis)
                P_ListGrid.set_TextMatrix(l_Nextpos, 18, L_ratediff_amount)
                P_ListGrid.set_TextMatrix(l_Nextpos, 10, Format(Val(L_Netrate), "########0.00#####"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 11, Format(Val(L_NetAmount), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 27, Format(Val(l_excise), "########0.00"))
                L_distdisc = 0
                P_ListGrid.set_TextMatrix(l_Nextpos, 22, Format(Val(L_Rloffer), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 13, Format(Val(L_distdisc), "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 25, Format(0, "########0.00"))
                P_ListGrid.set_TextMatrix(l_Nextpos, 40, "N")

                L_ToutProdPos = l_Nextpos
                ' Transfer-out lines take the row index when accepting, or the typed position when
                ' modifying with txtProdPos filled; with it empty, the new row's index is written.
                If P_Invtype = "TOUT" Then
                    If asFrm.Command2.Text = "&Accept" Then
                        P_ListGrid.set_TextMatrix(l_Nextpos, 24, L_ToutProdPos)
                    ElseIf asFrm.Command2.Text = "&Modify" Then
                        If asFrm.txtProdPos.Text <> "" Then
                            L_ToutProdPos = asFrm.txtProdPos.Text
                            P_ListGrid.set_TextMatrix(l_Nextpos, 24, L_ToutProdPos)
                        Else
                            Dim L_PrevRow As Integer = l_Nextpos - 1
                            L_ToutProdPos = P_ListGrid.get_TextMatrix(L_PrevRow, 24)
                            L_PrevRow = L_PrevRow + 1
                            P_ListGrid.set_TextMatrix(l_Nextpos, 24, L_PrevRow)
                        End If
                    End If
                    asFrm.txtProdPos.Text = ""
                End If

                ' Transfer-outs apply the same rule to column 60: blank in Accept mode and "N"
                ' otherwise.
                If P_Invtype = "TOUT" Then
                    If asFrm.Command2.Text = "&Accept" Then
                        P_ListGrid.Set_TextMatrix(l_Nextpos, 60, "")
                    Else
                        P_ListGrid.Set_TextMatrix(l_Nextpos, 60, "N")
                    End If
                End If

                ' Invoice totals are updated after each line, and each is re-formatted to two
                ' places, so it is rounded at every step.
                P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(L_Amt)
                P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                P_TxtTax.Text = Val(P_TxtTax.Text) + Val(L_Tax)
                P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                P_TxtDis.Text = Val(P_TxtDis.Text) + Val(L_Dis)
                P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                ' Gross is amount plus tax minus discount, rounded to a whole number with halves
                ' going up. For 123.40, Fix gives 123 and adding 0.5 gives 123.5, which is above
                ' 123.40, so 0.5 is taken off to give 123. For 123.60, 123.5 is not above, so it
                ' becomes 124.
                L_f1 = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                L_Gross = Fix(Val(L_f1))
                L_Gross = L_Gross + 0.5

                If Val(L_Gross) > Val(L_f1) Then
                    L_Gross = L_Gross - 0.5
                Else
                    L_Gross = L_Gross + 0.5
                End If

                P_TxtGross.Text = Format(Val(L_Gross), "###0.00")

                ' Round-off is the rounded gross minus the unrounded value, e.g. 124 − 123.60 =
                ' 0.40.
                P_TxtRnd.Text = Val(L_Gross) - Val(L_f1)
                P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                L_Itemcount = L_Itemcount + 1
                count = count + 1
            End If
        Next I

        ' The picker form is closed only after every selected row has been read from it.
        SK_FrmCusparty.Close()

        ' The comma list of converted pack numbers is the function's result.
        P_GetPartyPackDetail_210511_Grid_Dorritec = L_Tranno
        Exit Function
gcmd:
        Resume Next
    End Function
End Module
