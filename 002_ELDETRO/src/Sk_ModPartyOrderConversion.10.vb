' Converts a party's pending purchase challan (packing slip) lines into the current entry's line
' lists and totals. It reads settings from the Parameter table and queries challan lines still not
' fully converted for one party up to a date. It passes that query to a picker and reads the
' user's choices back from SK_FrmCusparty's grids. Each chosen line is appended to ConvertGrid, to
' every P_L* list at the same index, and to the running totals. The function returns the
' comma-separated challan numbers it used.
Imports ADODB
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2

Partial Module Sk_ModPartyOrderConversion
    ''' <summary>
    ''' All list and text-box arguments are late-bound objects used in place. Every P_L* list gets
    ''' exactly one entry per converted line, so a given index refers to the same line in each list.
    ''' ConvertGrid must be empty on entry.
    ''' </summary>
    Public Function P_GetCompanyPackDetail_210511(ByRef P_PCODE, ByRef P_Date, ByRef P_InvoiceType, ByRef P_TxtNitem, ByRef P_TxtAmt, ByRef P_TxtTax, ByRef P_TxtDis, ByRef P_TxtRnd, ByRef P_TxtGross, Optional ByRef P_LProd = Nothing, Optional ByRef P_LBatch = Nothing, Optional ByRef P_LQty = Nothing, Optional ByRef P_LFree = Nothing, Optional ByRef P_LAmt = Nothing, Optional ByRef P_LDisper = Nothing, Optional ByRef P_LDis = Nothing, Optional ByRef P_LTaxPer = Nothing, Optional ByRef P_LGodown = Nothing, Optional ByRef P_LTax = Nothing, Optional ByRef P_LMRP = Nothing, Optional ByRef P_LScheme = Nothing, Optional ByRef P_LOrgRate = Nothing, Optional ByRef P_LRate = Nothing, Optional ByRef P_LNetRate = Nothing, Optional ByRef P_LNetAmt = Nothing, Optional ByRef P_LCstSuffered = Nothing, Optional ByRef P_LExciseCstAmt = Nothing, Optional ByRef P_LFExcise = Nothing, Optional ByRef P_LExcise = Nothing, Optional ByRef P_LBatchToPrint = Nothing, Optional ByRef P_LFScheme = Nothing, Optional ByRef P_LRepQty = Nothing, Optional ByRef P_LExpDate = Nothing, Optional ByRef P_LPRateWExcise = Nothing, Optional ByRef P_LPackNo = Nothing, Optional ByRef P_LPacking = Nothing, Optional ByRef P_LSaleRate = Nothing, Optional ByRef P_LTradeRate = Nothing, Optional ByRef P_LInstRate = Nothing, Optional ByRef P_LSchDis = Nothing, Optional ByRef P_LKotMaster = Nothing, Optional ByRef P_LKot = Nothing, Optional ByRef P_LKotAmount = Nothing, Optional ByRef P_LNewMrp = Nothing, Optional ByRef P_LNewSaleRate = Nothing, Optional ByRef ConvertGrid = Nothing, Optional ByRef P_Invno = Nothing, Optional ByRef P_Invtype = Nothing)
        ' Any runtime error jumps to ErrHandler, which resumes at the statement after the failing
        ' one. A failing step leaves its target unchanged, and the loop carries on.
        On Error GoTo ErrHandler
        Dim I As Integer
        Dim K As Integer
        Dim BDATE As Date
        Dim SCHEME As String
        Dim DISPER As Double
        Dim DISAMOUNT As Double
        Dim TEMPIAMOUNT As Double
        Dim RTYPE As String
        Dim MRPRATE As Double
        Dim TOTAMOUNT As Double
        Dim BATCHNO As String
        Dim TAXAMOUNT As Double
        Dim GODOWNNAME As String
        Dim SALERATE As Double
        Dim COSTRATE As Double
        Dim TRADERATE As Double
        Dim INSTRATE As Double
        Dim EXPDATE As Date
        Dim NETRATE As Double
        Dim TAXPER1 As String
        Dim FEXCISE As Double
        Dim EXCISEPER As String
        Dim CSTSUFFERED As Double
        Dim EXCISEAMOUNT As Double
        Dim NETAMOUNT As Double
        Dim PRATEWEXCISE As Double
        Dim FSCHEME As String
        Dim REPQTY As Double
        Dim SCHDISPER As Double
        Dim CPACKING As String
        Dim CRATE As Double
        Dim TQTY2 As Integer
        Dim TQTY3 As Integer
        Dim PPPPASS As Integer
        Dim PPTSER As Integer
        Dim PPSSTT As Double
        Dim PPSSTSUR As Integer
        Dim PPTAXPER As String
        Dim PARTYNAME As String
        Dim PQTYU As Double
        Dim TXTDIS As Double
        Dim TXTRND As Double
        Dim P1 As Double
        Dim P2 As Double
        Dim P3 As Double
        Dim P4 As Double
        Dim OLDDISPER As Double
        Dim OLDSCHDISPER As Double
        Dim OLDDISAMOUNT As Double
        Dim OLDLTAX As Double
        Dim ADDVAL As Integer
        Dim SCHOFFER As String
        Dim AD1 As String
        Dim AD2 As String
        Dim NEWBATCHNO As String
        Dim M1 As String
        Dim M2 As String
        Dim BATCHTOPRINT As String
        Dim TXTGROSS As Double
        Dim PARTY As String
        Dim FILTERIN As String
        Dim FLAG As String
        Dim FILTEROUT As String
        Dim FRANGE As String
        Dim TRANGE As String
        Dim NEARDAYS As Integer
        Dim SBPARTY As Integer
        Dim RsParam As New ADODB.Recordset
        Dim STR As String
        Dim REC As Integer
        Dim CNT As Integer
        Dim negativebilling As Integer
        Dim multidiscount As Integer
        Dim ARR As Integer
        Dim PCODE As Integer
        Dim D_FLAG As Integer
        Dim TEMP As Integer
        Dim REP As Integer
        Dim PRNO As Integer
        Dim SCHAVL As String
        Dim PUR As Integer
        Dim PLINEBATCHNO As Object
        Dim BARCH As Integer
        Dim LTax As Object
        Dim LTaxPer As Object
        Dim LNetAmt As Object
        Dim Sub_dr As Object
        Dim Sub_dg As Double
        Dim Sub_db As Double
        Dim tempSnoodr As String = String.Empty
        Dim tempODVal As Double
        Dim rs1 As Access.Dao.Recordset
        Dim rs2 As New ADODB.Recordset

        Dim Sk_Str As String = String.Empty
        Sk_Str = "Select * From Parameter"
        ' The first Parameter row supplies the settings. The Boolean columns are turned into 1/0
        ' flags just below.
        RsParam.Open(Sk_Str, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        SBPARTY = RsParam!AutoSchemeSaleFrom
        NEARDAYS = RsParam!nearexpirydays
        If RsParam!negativebilling = True Then
            negativebilling = 1
        Else
            negativebilling = 0
        End If
        If RsParam!multidiscount = True Then
            multidiscount = 1
        Else
            multidiscount = 0
        End If
        ' The recordset must be closed here because the same object is reopened for the challan
        ' query.
        If Not RsParam Is Nothing Then
            RsParam.Close()
        End If
        ' Any existing row in ConvertGrid means lines were already converted into this entry, so
        ' the function stops without touching the lists.
        ARR = ConvertGrid.rows
        If ARR > 0 Then
            MsgBox("Purchase Challan Already Converted in this Entry ", MsgBoxStyle.Information)
            Exit Function
        End If
        ' A line is pending while billed + free + replacement quantity exceeds ConvQty, the
        ' quantity already converted. The date goes into a #MM/dd/yyyy# Access literal, and the
        ' party code is passed through Val so only its numeric value reaches the SQL. Ordering by
        ' product name, then date, then numeric challan number fixes the row order that both loops
        ' below follow.
        STR = "SELECT product.pname, " &
                "(challandetail.Qtybilled) As Qty, challandetail.Qtyfree as Free, " &
        "challan.Sno, format(challan.Sdate,'dd/MM/yyyy'),Product.Pno1 As Pno1," &
        "FORMAT(challandetail.NetAmount,'########0.00') as NetAmount " &
        ",challandetail.batchno,format(challandetail.mrp,'#####0.00') as Mrp,challandetail.expdate," &
        "format(challandetail.Purchaserate,'########0.00####') as Rate,format(challandetail.actualrate,'#########0.00####') as OrgRate,challandetail.scheme" &
        ",challandetail.discountper,challandetail.discountamount,challandetail.tax,challandetail.total,challandetail.batchtoprint,challandetail.godownname" &
        ",challandetail.salerate,challandetail.traderate,challandetail.instrate" &
        ",challandetail.netrate,challandetail.TaxPer,challandetail.fexcise" &
        ",challandetail.excise,challandetail.cstsuffered,challandetail.excisecstamt" &
        ",challandetail.Pratewexcise,challandetail.falsescheme" &
        ",challandetail.schdis,challandetail.packing,challandetail.Qtyrepl " &
        "FROM (challan INNER JOIN challandetail ON challan.Sno = challandetail.Sno) " &
        "INNER JOIN product ON challandetail.pno1 = product.pno1 " &
        "Where challan.Pcode = (" & Val(P_PCODE) & ") And Challan.[sdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " &
        "And (challandetail.Qtybilled+challandetail.QtyFree+challandetail.QtyRepl) > challandetail.ConvQty " &
        " Order By Product.Pname,challan.sdate,val(challan.sno)"
        REC = 0
        ' The static cursor gives a usable RecordCount, which decides whether there is anything to
        ' offer.
        RsParam.Open(STR, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        REC = RsParam.RecordCount
        If REC <= 0 Then
            MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Exit Function
        End If
        ' M1 holds the picker's column captions and M2 the matching widths. The sixth caption is
        ' empty with width 1, which keeps the product code column out of view.
        M1 = "Product NAME,QTY,FREE,CHA. NO,DATE,,NET AMT"
        M2 = "3000,800,800,1000,900,1,1100,1100"
        AD2 = "1,7,7,1,1,1,7,1,1"
        BATCHTOPRINT = "|SL|FIFO BATCH,SINGLE BATCH"
        PARTY = "SELECT"
        AD1 = "3000"
        FILTERIN = "1"
        FLAG = "EXCLUDE NEAR EXPIRY"
        FILTEROUT = "SELECT"
        FRANGE = "3000"
        TRANGE = "1"
        Dim ss2 As String = String.Empty
        ' The near-expiry default from Parameter is handed to the picker as its editable days
        ' value.
        ss2 = "NEAR EXPIRY DAYS|$|" & Val(NEARDAYS)
        Sk_LoadCusparty(STR, 0, M1, M2, AD2, 1, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' Only the header row left means the user chose nothing.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If
        ' If both options in MSHFlexGrid3 are ticked, the second one sets D_FLAG last and wins.
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then
            D_FLAG = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then
            D_FLAG = 2
        End If
        ' The days value is reread from the picker's text box, so a user edit replaces the
        ' Parameter default. For example, 30 days with the MSHFlexGrid4 option ticked moves BDATE
        ' 30 days past P_Date.
        NEARDAYS = Val(SK_FrmCusparty.Text1.Text)
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then
            BDATE = DateAdd(DateInterval.Day, Val(NEARDAYS), P_Date)
            BDATE = Format(BDATE, "dd/MM/yyyy")
        Else
            BDATE = Format(P_Date, "dd/MM/yyyy")
        End If

        ' PQTYU starts at the list's current count, so it is always the index of the item about to
        ' be added. With 3 existing products, the first converted line lands at index 3.
        PQTYU = P_LProd.ListCount
        TEMP = 0
        ' Column 1 holds the tick mark. If any row is ticked, TEMP becomes 5 and only ticked rows
        ' are taken. If none is ticked, TEMP stays 0 and every row is taken.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                TEMP = 5
                Exit For
            End If
        Next I
        TXTDIS = 0
        ' This first pass builds SCHAVL, the list of challan numbers (column 5) used to look up
        ' order value.
        For K = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If TEMP = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 1) = 1 Then
                REP = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 5))
                If REP <> PRNO Then
                    ' A number is skipped when it equals the previous row's number, or when InStr
                    ' already finds its text anywhere in SCHAVL.
                    If SCHAVL = "" Then
                        SCHAVL = REP
                    Else
                        CNT = 0
                        CNT = InStr(SCHAVL, REP)
                        If CNT = 0 Then
                            SCHAVL = SCHAVL & "," & REP
                        End If
                    End If
                End If
                PRNO = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 5))
            End If
        Next K

        ' tempODVal is the sum of quantity × Rate over the matching orderindetail rows. A Null sum
        ' (no matching rows) is treated as 0.
        rs1 = pms.Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & SCHAVL & ")", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(rs1.Fields("odval").Value) Then
            tempODVal = Val(rs1.Fields("odval").Value)
        Else
            tempODVal = 0
        End If
        ' ConvertGrid gets seven columns per converted line: challan number, product code, batch,
        ' total quantity, new batch, invoice number and invoice type.
        ConvertGrid.cols = 7
        PUR = 0
        ' This second pass applies the same selection rule as the first, so both passes see the
        ' same rows.
        For K = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If TEMP = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 1) = 1 Then

                PLINEBATCHNO = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 5))

                ' A challan number is appended only when it differs from the previous selected
                ' row. Rows are sorted by product first, so one challan split across products can
                ' appear more than once in the result.
                If PLINEBATCHNO <> Sub_dr Then
                    If tempSnoodr = "" Then
                        tempSnoodr = CStr(PLINEBATCHNO)
                    Else
                        tempSnoodr = tempSnoodr & "," & PLINEBATCHNO
                    End If
                End If

                ' A row is added before it is written. Because the grid started empty, row PUR
                ' always exists (rows = PUR + 1).
                ConvertGrid.rows = ConvertGrid.rows + 1

                ' The grid columns read here match the query's field order shifted by two. For
                ' example, pname (field 0) is read from column 2 and Qtyrepl (field 32) from
                ' column 34. NETRATE holds the query's Rate (purchase rate), and COSTRATE holds
                ' challandetail.netrate.
                PARTYNAME = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 2)
                Sub_db = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 3))
                Sub_dg = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 4))
                Sub_dr = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 5))
                BDATE = CDate(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 6))
                PCODE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 7))
                NETAMOUNT = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 8))
                BATCHNO = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 9)
                MRPRATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 10))
                ' Only month and year of the expiry date are kept before it is converted back to a
                ' date.
                EXPDATE = CDate(Format(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 11), "MM/yyyy"))
                NETRATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 12))
                CRATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 13))
                SCHEME = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 14)
                DISPER = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 15))
                DISAMOUNT = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 16))
                TAXAMOUNT = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 17))
                TOTAMOUNT = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 18))
                BATCHTOPRINT = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 19)
                GODOWNNAME = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 20)
                SALERATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 21))
                TRADERATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 22))
                INSTRATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 23))
                COSTRATE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 24))
                TAXPER1 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 25)
                FEXCISE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 26))
                EXCISEPER = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 27))
                CSTSUFFERED = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 28))
                EXCISEAMOUNT = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 29))
                PRATEWEXCISE = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 30))
                FSCHEME = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 31)
                SCHDISPER = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 32))
                CPACKING = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 33)
                REPQTY = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(K, 34))

                ConvertGrid.set_TextMatrix(PUR, 0, Sub_dr)
                ConvertGrid.set_TextMatrix(PUR, 1, PCODE)
                ConvertGrid.Set_TextMatrix(PUR, 2, BATCHNO)
                ' The quantity stored for conversion is billed + free + replacement. For example,
                ' 10 billed, 2 free and 1 replacement gives 13.
                ConvertGrid.set_TextMatrix(PUR, 3, Val(Sub_db) + Val(Sub_dg) + Val(REPQTY))
                ConvertGrid.set_TextMatrix(PUR, 4, NEWBATCHNO)
                ConvertGrid.set_TextMatrix(PUR, 5, P_Invno)
                ConvertGrid.set_TextMatrix(PUR, 6, P_Invtype)

                TQTY2 = 0
                TQTY3 = 0
                PPPPASS = 0
                PPTSER = 0
                PPSSTT = 0
                PPSSTSUR = 0
                PPTAXPER = ""
                P1 = OLDDISPER
                P2 = OLDSCHDISPER
                P3 = OLDDISAMOUNT
                P4 = OLDLTAX
                ADDVAL = 0
                SCHOFFER = ""
                RTYPE = ""

                P_LProd.Items.Add(PARTYNAME)
                ' ItemData is set at PQTYU, the index of the product just added, which links the
                ' list entry to its product code.
                P_LProd.ItemData(PQTYU) = Val(PCODE)
                P_LQty.Items.Add(Sub_db)
                P_LFree.Items.Add(Sub_dg)
                P_LNetAmt.Items.Add(Format(Val(NETAMOUNT), "########0.00"))
                P_LBatch.Items.Add(BATCHNO)
                P_LMRP.Items.Add(Format(MRPRATE, "########0.00"))
                P_LExpDate.Items.Add(EXPDATE)
                P_LRate.Items.Add(DecimalUpto24Num(NETRATE))
                P_LOrgRate.Items.Add(CRATE)
                P_LScheme.Items.Add(SCHEME)
                P_LDisper.Items.Add(Format(Val(DISPER), "########0.00"))
                ' Reassigning the formatted string rounds the discount to two decimals, so both
                ' the discount list and the discount total use the rounded figure.
                DISAMOUNT = Format(Val(DISAMOUNT), "########0.00")
                P_LDis.Items.Add(Format(Val(DISAMOUNT), "########0.00"))
                P_LTax.Items.Add(Format(Val(TAXAMOUNT), "########0.00"))
                TEMPIAMOUNT = TOTAMOUNT
                TXTDIS = TXTDIS + TEMPIAMOUNT
                P_LAmt.Items.Add(Format(Val(TEMPIAMOUNT), "########0.00"))
                ' Lists with no challan value still receive one entry per line. BATCHTOPRINT comes
                ' from the row, and the KOT and new MRP/rate lists get a single space, so every
                ' list keeps the same count.
                P_LBatchToPrint.AddItem(BATCHTOPRINT)
                P_LGodown.Items.Add(GODOWNNAME)
                P_LSaleRate.Items.Add(DecimalUpto24Num(SALERATE))
                P_LTradeRate.Items.Add(DecimalUpto24Num(TRADERATE))
                P_LInstRate.Items.Add(DecimalUpto24Num(INSTRATE))
                P_LNetRate.Items.Add(Format(Val(COSTRATE), "########0.00#####"))
                P_LTaxPer.Items.Add(TAXPER1)
                P_LFExcise.Items.Add(FEXCISE)
                P_LExcise.Items.Add(Val(EXCISEPER))
                P_LCstSuffered.Items.Add(Val(CSTSUFFERED))
                P_LExciseCstAmt.Items.Add(Format(Val(EXCISEAMOUNT), "########0.00"))
                P_LPRateWExcise.Items.Add(DecimalUpto24Num(PRATEWEXCISE))
                P_LFScheme.Items.Add(FSCHEME)
                P_LSchDis.Items.Add(SCHDISPER)
                P_LPacking.Items.Add(CPACKING)
                P_LRepQty.Items.Add(REPQTY)
                P_LKotMaster.AddItem(" ")
                P_LKot.AddItem(" ")
                P_LKotAmount.AddItem(" ")
                P_LNewMrp.AddItem(" ")
                P_LNewSaleRate.AddItem(" ")
                BARCH = 0
                LTax.Items.Add(Format(Val(PPSSTT), "########0.00"))
                LTaxPer.Items.Add(Format(Val(BARCH), "########0.00"))
                LNetAmt.Items.Add(Format(0, "########0.00"))
                ' The totals are cumulative text fields. Each line adds to the value already shown
                ' and is then reformatted to two decimals, so totals from earlier lines in the
                ' entry are kept.
                P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(TEMPIAMOUNT)
                P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                P_TxtTax.Text = Val(P_TxtTax.Text) + Val(TAXAMOUNT)
                P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                P_TxtDis.Text = Val(P_TxtDis.Text) + Val(DISAMOUNT)
                P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                ' Gross is amount plus tax minus discount. It is recomputed after every line from
                ' the running totals, so after the loop it covers all converted lines.
                TXTGROSS = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                ' The gross is rounded to a whole number with halves going up. For 105.30: Fix
                ' gives 105, plus 0.5 is 105.5, which exceeds 105.30, so the result is 105. For
                ' 105.70: 105.5 does not exceed it, so the result is 106. Exactly 105.50 also
                ' becomes 106.
                TXTRND = Fix(Val(TXTGROSS))
                TXTRND = TXTRND + 0.5
                If Val(TXTRND) > Val(TXTGROSS) Then
                    TXTRND = TXTRND - 0.5
                Else
                    TXTRND = TXTRND + 0.5
                End If
                P_TxtGross.Text = Format(Val(TXTRND), "###0.00")
                ' The round-off is rounded gross minus actual gross, for example 105 − 105.30 =
                ' −0.30 or 106 − 105.70 = 0.30.
                P_TxtRnd.Text = Val(TXTRND) - Val(TXTGROSS)
                P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                PQTYU = PQTYU + 1
                PUR = PUR + 1
            End If
        Next K
        ' The result is the comma-separated challan numbers taken, or an empty string if no row
        ' was taken.
        P_GetCompanyPackDetail_210511 = tempSnoodr
        Exit Function
' Resume Next returns to the statement after whichever one raised the error. Once it is reached,
' neither exit path above applies, so the return value is whatever tempSnoodr held when the
' function ended.
ErrHandler:
        Resume Next
    End Function

End Module
