' Converts a supplier's pending challan lines into rows of a purchase entry form. The function
' reads settings from Parameter, queries the challan lines whose billed, free and replacement
' quantity exceeds what has already been converted, and shows them in the shared selection form
' SK_FrmCusparty. Each ticked line is copied into the form's item grid, recorded in ConvertGrid,
' passed to the tax-detail routines and added to the form's running totals. The comma-separated
' challan numbers are returned for the caller to keep. ConvertGrid must be empty on entry; a
' filled one ends the call at once.
Imports pmsCommonNet4v2.pms
Imports pmsCommonNet4v2.PmsMisc
Imports pmsCommonNet4v2.PmsModCusparty
Imports PmsGuidSourceNet4v2.pmsguidsource
Imports pmsClosing
Imports ELDETRO.PmsMisc
Imports ELDETRO.PmsModCusparty
Imports Microsoft.Office.Interop.Access.Dao
Imports MsHierarchical = AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
Imports pmsCommonNet4v2.modCusPartyHDLR
Imports pmsCommonNet4v2.Module1
Imports PmsEssReportNet4v2.Module1
Imports PmsEssReport2Net4v2.Module1
Imports PmsMGTReportNet4v2.Module1
Imports PmsEssacNet4v2.Module1
Imports PmsSmEssNet4v2.Module1
Imports PmsEssReportRNet4v2.Module1
Imports PmsEssReportMNet4v2.Module1

Partial Module Module15000
    ''' <summary>
    ''' frmpur must expose MSHFlexItemList, Command2, txtProdPos, Text26, Text52,
    ''' pmsFrmTaxDetail_PUR and the P_LProd, P_LDisRSQty, P_LDisRS and P_LDisForNet lists. The
    ''' P_Txt* arguments are the form's total text boxes, and this function updates them. The return
    ''' value is Nothing on every early exit; otherwise it is the challan-number list built in
    ''' P_BillNo.
    ''' </summary>
    Public Function P_GetCompanyPackDetail_210511_Grid(frmpur, P_PCODE, _
                                         P_Date, P_InvoiceType, P_TxtNitem, _
                                         P_TxtAmt, P_TxtTax, P_TxtDis, P_TxtRnd, P_TxtGross, Optional ByVal ConvertGrid = Nothing, Optional ByVal P_Invno = Nothing, Optional ByVal P_Invtype = Nothing)

        ' When a statement fails, it is skipped and the next one runs, so a bad grid cell or date
        ' does not stop the rest of the conversion.
        On Error Resume Next
        Dim J, I, K, L As Integer
        Dim P_Sno
        Dim P_NetAmount, P_1, P_2, P_3, P_4, P_5 As Double
        Dim P_frmpurDateChange As Double
        Dim P_PerValue As Double
        Dim P_Expdate
        Dim P_Qtybilled, P_temp As Double
        Dim P_ItemName As String
        Dim P_Rate
        Dim RN As Date
        Dim tmpPurRate, tmpSchedRate As Double
        Dim P_NewSql As String
        Dim P_BillNo
        Dim P_Gross, P_NItem As Double
        Dim P_Pno
        Dim P_total As Integer
        Dim P_PurRate As Double
        Dim P_Godownname, P_BatchToPrint As String
        Dim P_DisPer, P_TaxPer As Double
        Dim P_Batchno As String
        Dim P_pratewithexcise As Double
        Dim ExciseCST As String
        Dim P_DisAmount, P_Discount As Double
        Dim P_OrderNo As String
        Dim P_BillCancel As Integer
        Dim P_cstsuffered, P_NetAmt As Double
        Dim P_Salerate, P_traderate, P_schdis As Double
        Dim P_Forder As Single
        Dim P_Fran As String
        Dim P_Adv, P_pack As Double
        Dim P_InstRate, P_Tax As Double
        Dim P_NetRate As String
        Dim P_Fexcise, P_Excise As Double
        Dim P_Falsescheme As String
        Dim P_schemetext As Double
        Dim Kot, KotAmt, OrgMRP As Integer
        Dim DiscAmt As Double
        Dim BatchToPrint As String
        Dim ActualRate As Double
        Dim P_Schemepercent, PNo1 As Integer
        Dim P_NBasic As Double
        Dim P_Invout As Integer
        Dim Rs1 As New ADODB.Recordset
        Dim ORe As New ADODB.Recordset
        Dim DtFrom
        Dim P_MultiDiscount As Integer
        Dim P_TotalRepl As Integer
        Dim P_SnoList As String
        Dim P_SelSno, P_CurSno
        Dim SBMstr1 As Double
        Dim P_OrderValue As Double
        ' Reads the auto-scheme date, near-expiry days and the negative-billing and multi-discount
        ' switches from the first Parameter record. The recordset is closed before Rs1 is reused
        ' for the challan query.
        Rs1.Open("Select AutoSchemeSaleFrom,nearexpirydays,negativebilling,multidiscount From Parameter", G_Con, 2, -1)
        DtFrom = Rs1.Fields("AutoSchemeSaleFrom").Value
        Dim NearExp As Object
        NearExp = Rs1.Fields("nearexpirydays").Value
        If Rs1.Fields("negativebilling").Value = True Then
            P_BillCancel = 1
        Else
            P_BillCancel = 0
        End If
        ' Val of the text makes a Null or non-numeric setting count as 0, so the flag is set only
        ' for a non-zero number.
        If Val(Rs1.Fields("multidiscount").Value.ToString) <> 0 Then
            P_MultiDiscount = 1
        Else
            P_MultiDiscount = 0
        End If
        Rs1.Close()
        ' Any row already in ConvertGrid means lines were converted into this entry before, so the
        ' function refuses to add them a second time.
        Dim P_row As Integer = ConvertGrid.rows
        If P_row > 0 Then
            MsgBox("Purchase Challan Already Converted in this Entry ", MsgBoxStyle.Information)
            Exit Function
        End If
        ' Lists the challan lines for the numeric party code dated on or before P_Date, written as
        ' an Access #MM/dd/yyyy# literal. Only lines with Qtybilled + QtyFree + QtyRepl greater
        ' than ConvQty are pending. Sorting is by product name, then date, then numeric challan
        ' serial, so one challan's lines can be spread through the list.
        P_NewSql = "SELECT product.pname, (challandetail.Qtybilled) As Qty, challandetail.Qtyfree as Free, challan.Sno, " & _
            "format(challan.Sdate,'dd/MM/yy'),Product.Pno1 As Pno1,FORMAT(challandetail.NetAmount,'########0.00') as NetAmount ,challandetail.batchno," & _
        "format(challandetail.mrp,'#####0.00') as Mrp,challandetail.expdate,format(challandetail.Purchaserate,'########0.00####') as Rate," & _
        "format(challandetail.actualrate,'#########0.00####') as OrgRate,challandetail.scheme,challandetail.discountper," & _
        "challandetail.discountamount,challandetail.tax,challandetail.total,challandetail.batchtoprint,challandetail.godownname," & _
        "challandetail.salerate,challandetail.traderate,challandetail.instrate,challandetail.netrate,challandetail.TaxPer," & _
        "challandetail.fexcise,challandetail.excise,challandetail.cstsuffered,challandetail.excisecstamt,challandetail.Pratewexcise," & _
        "challandetail.falsescheme,challandetail.schdis,challandetail.packing,challandetail.Qtyrepl " & _
        "FROM (challan INNER JOIN challandetail ON challan.Sno = challandetail.Sno) " & _
        "INNER JOIN product ON challandetail.pno1 = product.pno1 Where challan.Pcode = (" & Val(P_PCODE) & ") And Challan.[sdate] <= " & _
        "#" & Format(CDate(P_Date), "MM/dd/yyyy") & "# And (challandetail.Qtybilled+challandetail.QtyFree+challandetail.QtyRepl)" & _
        " > challandetail.ConvQty " & _
        " Order By Product.Pname,challan.sdate,val(challan.sno)"

        Dim Nrec As Integer
        Nrec = 0
        ' Cursor type 3 is static, which lets RecordCount give the real row count used for the
        ' empty check.
        Rs1.Open(P_NewSql, G_Con, 3, -1)
        Nrec = Rs1.RecordCount
        If Nrec <= 0 Then
            MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Exit Function
        Else
            ' These strings are the captions, widths and option labels passed to the selection
            ' form. Nf carries the near-expiry day count from Parameter as the form's default
            ' value.
            Dim tx As String = "Product NAME,QTY,FREE," & _
                        "CHA. NO,DATE,,NET AMT"
            Dim tt As String = "3000,800,800,1000,900,1,1100,1100"
            Dim ts As String = "1,7,7,1,1,1,7,1,1"
            Dim tp As String = "|SL|FIFO BATCH,SINGLE BATCH"
            Dim tm As String = "SELECT"
            Dim tg As String = "3000"
            Dim st As String = "1"
            Dim sp As String = "EXCLUDE NEAR EXPIRY"
            Dim sb As String = "SELECT"
            Dim rt As String = "3000"
            Dim rs As String = "1"
            Dim Nf As String = String.Empty
            Nf = "NEAR EXPIRY DAYS|$|" & Val(NearExp)

            Call Sk_ModCusparty.Sk_LoadCusparty(P_NewSql, 0, tx, tt, ts, 1, G_Con, 1, "",
            "", Nothing, 0,
                    Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing,
               Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' Leaving cbCheckReject unchecked is treated as a cancel. The form is closed and
            ' nothing is converted.
            If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
                SK_FrmCusparty.Close()
                Exit Function
            End If
            ' A grid with only its header row has no challan lines to convert.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                SK_FrmCusparty.Close()
                Exit Function
            End If
            Dim newP As Integer
            If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then
                newP = 1
            End If
            If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then
                newP = 2
            End If
            NearExp = Val(SK_FrmCusparty.Text1.Text)

            If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then
                RN = DateAdd(DateInterval.Day, Val(NearExp), P_Date)
                RN = Format(RN, "dd/MM/yyyy")
            Else
                RN = Format(CDate(P_Date), "dd/MM/yyyy")
            End If
            Dim LProd As Integer = frmpur.P_LProd.items.count
            Dim cntr1 As Integer
            Dim CntExist1 As Integer
            CntExist1 = 0
            ' CntExist1 becomes non-zero as soon as any row has a 1 in column 1, its tick column.
            ' The loops below treat 0 as "take every row".
            For J = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 1) = 1 Then
                    CntExist1 = 5
                    Exit For
                End If
            Next
            P_PerValue = 0
            Dim PNOGrSelBat1 As String = String.Empty
            ' Builds P_SnoList from column 5 of the rows being taken. SBMstr1 holds the previous
            ' row's serial, so runs of the same challan are skipped cheaply. InStr then searches
            ' the list text for the serial before it is appended. For example, rows 5,5,7,5 give
            ' the list "5,7".
            For cntr1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If CntExist1 = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cntr1, 1) = 1 Then
                    P_SelSno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cntr1, 5))
                    If P_SelSno <> SBMstr1 Then
                        If P_SnoList = "" Then
                            P_SnoList = P_SelSno
                        Else
                            Dim PI As Integer = 0
                            PI = InStr(P_SnoList, P_SelSno)
                            If PI = 0 Then
                                P_SnoList = P_SnoList & "," & P_SelSno
                            End If
                        End If
                    End If
                    SBMstr1 = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cntr1, 5))
                End If
                ' Item names of ticked rows only are joined here. If nothing is ticked the string
                ' stays empty and the function exits below, so conversion goes ahead only for
                ' ticked rows whose name cell is not empty.
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cntr1, 1) = 1 Then
                    PNOGrSelBat1 = PNOGrSelBat1 + SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cntr1, 2)
                End If
            Next
            If PNOGrSelBat1 = "" Then
                SK_FrmCusparty.Close()
                Exit Function
            End If
            Dim RsOdval As Recordset
            ' Sums quantity times Rate of the orderindetail rows for the selected serials through
            ' the DAO database Db. A Null sum, meaning no matching rows, becomes 0.
            RsOdval = Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & P_SnoList & ")", RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(RsOdval.Fields("odval").Value) = False Then
                P_OrderValue = Val(RsOdval.Fields("odval").Value)
            Else
                P_OrderValue = 0
            End If
            ' ConvertGrid gets seven columns. Rows are added one per converted line, starting at
            ' row 0.
            ConvertGrid.set_Cols(7)
            Dim CntEx As Integer
            CntEx = 0
            ' Runs once per taken row. Each pass writes one ConvertGrid row, fills one item-grid
            ' row and updates the totals.
            For J = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If CntExist1 = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 1) = 1 Then
                    P_CurSno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 5))
                    ' Compares only with the previous row's serial, unlike the InStr check used
                    ' for P_SnoList. For rows 5,5,7,5, P_BillNo becomes "5,7,5".
                    If P_CurSno <> P_Sno Then
                        If P_BillNo = "" Then
                            P_BillNo = P_CurSno
                        Else
                            P_BillNo = P_BillNo & "," & P_CurSno
                        End If
                    End If
                    ConvertGrid.rows = ConvertGrid.rows + 1
                    ' Columns are read by position from the selection grid. The variable names do
                    ' not always match the query fields. Column 5 is the challan serial used for
                    ' the lists and for item-grid column 41.
                    P_ItemName = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 2)
                    P_NItem = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 3))
                    P_Gross = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 4))
                    P_Sno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 5))
                    P_Pno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 6))
                    P_total = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 7))
                    P_TaxPer = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 8))
                    P_BatchToPrint = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 9)
                    P_PurRate = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 10))
                    ' UseDateInDMY picks a full dd/MM/yyyy expiry date or a month/year one. If the
                    ' cell is not a date, CDate fails and the line is skipped.
                    P_Expdate = Format(CDate(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 11)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    P_Qtybilled = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 12))
                    P_pack = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 13))
                    P_Fran = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 14)
                    P_Forder = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 15))
                    P_Adv = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 16))
                    P_DisAmount = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 17))
                    P_Discount = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 18))
                    P_Godownname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 19)
                    P_Rate = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 20)
                    P_DisPer = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 21))
                    P_Salerate = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 22))
                    P_traderate = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 23))
                    P_InstRate = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 24))
                    P_NetRate = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 25)
                    P_schemetext = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 26))
                    P_Tax = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 27))
                    P_Fexcise = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 28))
                    P_Excise = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 29))
                    P_cstsuffered = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 30))
                    ExciseCST = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 31)
                    P_pratewithexcise = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 32))
                    P_Falsescheme = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 33)
                    P_schdis = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 34))
                    ConvertGrid.set_Textmatrix(CntEx, 0, P_Sno)
                    ConvertGrid.set_Textmatrix(CntEx, 1, P_total)
                    ConvertGrid.set_Textmatrix(CntEx, 2, P_BatchToPrint)
                    ' Column 3 holds the sum of columns 3, 4 and 34 of the selection row. For
                    ' example, 10, 2 and 0 give 12.
                    ConvertGrid.set_Textmatrix(CntEx, 3, Val(P_NItem) + Val(P_Gross) + Val(P_schdis))
                    ConvertGrid.set_Textmatrix(CntEx, 4, P_TotalRepl)
                    ConvertGrid.set_Textmatrix(CntEx, 5, P_Invno)
                    ConvertGrid.set_Textmatrix(CntEx, 6, P_Invtype)
                    ' Resets the per-line work values. P_NBasic, for one, is always 0 when it is
                    ' added to P_LDisRSQty below.
                    Kot = 0
                    KotAmt = 0
                    P_Schemepercent = 0
                    PNo1 = 0
                    P_NBasic = 0
                    OrgMRP = 0
                    BatchToPrint = ""
                    P_3 = tmpSchedRate
                    P_4 = tmpPurRate
                    P_5 = DiscAmt
                    P_2 = ActualRate
                    P_1 = 0
                    P_OrderNo = ""
                    P_Batchno = ""
                    With frmpur
                        With .MSHFlexItemList
                            ' The item grid is given 62 columns, and its headers and widths are
                            ' written again for every converted line.
                            .set_Cols(62)
                            If curIndex <> "" Then
                                L = CInt(curIndex)
                            Else
                                If .Rows = 0 Then
                                    .Rows = 1
                                End If
                                I = .Rows + 1
                                .Rows = I
                                L = I - 1
                            End If
                            .FixedRows = 1
                            .set_TextMatrix(0, 0, "Product Info.")
                            .set_TextMatrix(0, 1, "Batch No.")
                            .set_TextMatrix(0, 2, "MRP")
                            .set_TextMatrix(0, 3, "Pur. Rate")
                            .set_TextMatrix(0, 4, "Qty.")
                            .set_TextMatrix(0, 5, "Free")
                            .set_TextMatrix(0, 6, "S.Disc%")
                            .set_TextMatrix(0, 7, "Disc%")
                            .set_TextMatrix(0, 8, "Rpl")
                            .set_TextMatrix(0, 9, "Amount")
                            .set_TextMatrix(0, 10, "Mfg. Date")
                            .set_TextMatrix(0, 11, "Exp. Date")
                            .set_TextMatrix(0, 12, "Tax Plan")
                            .set_TextMatrix(0, 13, "T.Rate")
                            .set_TextMatrix(0, 14, "S.Rate")
                            .set_TextMatrix(0, 15, "Inst.Rate")
                            .set_TextMatrix(0, 16, "Net Rate")
                            .set_TextMatrix(0, 17, "Net Amount")
                            .set_TextMatrix(0, 18, "Godown")
                            .set_TextMatrix(0, 19, "Mfg.")
                            .set_TextMatrix(0, 20, "Excise.")
                            .set_TextMatrix(0, 21, "Less Per Excise")
                            .set_TextMatrix(0, 22, "P.Rate W. Excise")
                            .set_TextMatrix(0, 23, "CSC Suf.")
                            .set_TextMatrix(0, 24, "F.EX.")
                            .set_TextMatrix(0, 25, "Excise CST.")
                            .set_TextMatrix(0, 26, "KOT Mas.")
                            .set_TextMatrix(0, 27, "KOT")
                            .set_TextMatrix(0, 28, "KOT Amt.")
                            .set_TextMatrix(0, 29, "Org. MRP")
                            .set_TextMatrix(0, 30, "New MRP")
                            .set_TextMatrix(0, 31, "New S. Rate")
                            .set_TextMatrix(0, 32, "Disc. Amt.")
                            .set_TextMatrix(0, 33, "Batch To Print")
                            .set_TextMatrix(0, 34, "TAX")
                            .set_TextMatrix(0, 35, "Scheme")
                            .set_TextMatrix(0, 36, "Packing")
                            .set_TextMatrix(0, 37, "False Scheme")
                            .set_TextMatrix(0, 38, "pno")
                            .set_TextMatrix(0, 39, "Actual Rate")
                            .set_TextMatrix(0, 40, "Frt.")
                            .set_TextMatrix(0, 42, "S.Tax")
                            .set_TextMatrix(0, 43, "Tout Tax")
                            .set_TextMatrix(0, 44, "Batch To")
                            .set_TextMatrix(0, 45, "Prd. Info.")
                            .set_TextMatrix(0, 46, "HSNCode")
                            .set_TextMatrix(0, 47, "Prd Type")
                            .set_TextMatrix(0, 48, "Disc1%")
                            .set_TextMatrix(0, 49, "Disc1Amt")
                            .set_TextMatrix(0, 50, "Disc2%")
                            .set_TextMatrix(0, 51, "Disc2Amt")
                            .set_TextMatrix(0, 52, "Disc3%")
                            .set_TextMatrix(0, 53, "Disc3Amt")
                            .set_TextMatrix(0, 54, "Disc4%")
                            .set_TextMatrix(0, 55, "Disc4Amt")
                            .set_TextMatrix(0, 56, "Dis1Conv")
                            .set_TextMatrix(0, 57, "Dis2Conv")
                            .set_TextMatrix(0, 58, "Dis3Conv")
                            .set_TextMatrix(0, 59, "Dis4Conv")
                            .set_TextMatrix(0, 60, "ProdPos")
                            .set_TextMatrix(0, 61, "")
                            .set_ColWidth(0, 3595)
                            .set_ColWidth(1, 1525)
                            .set_ColWidth(2, 1165)
                            .set_ColWidth(3, 1315)
                            .set_ColWidth(4, 1045)
                            .set_ColWidth(5, 870)
                            .set_ColWidth(6, 850)
                            .set_ColWidth(7, 900)
                            .set_ColWidth(8, 745)
                            .set_ColWidth(9, 1715)
                            .set_ColWidth(16, 1100)
                            .set_ColWidth(17, 1200)

                            ' Column 41, a width of 1, keeps the challan serial written below out
                            ' of sight.
                            .set_ColWidth(41, 1)

                            .set_ColWidth(42, 1000)
                            .set_ColWidth(43, 1000)
                            .set_ColWidth(44, 1500)
                            .set_ColWidth(45, 1500)
                            .set_ColWidth(46, 1500)
                            .set_ColWidth(47, 1500)
                            For ColNo As Integer = 48 To 59
                                .set_ColWidth(ColNo, 1000)
                            Next ColNo
                            .set_ColWidth(60, 1200)

                            .set_ColWidth(61, 300)

                            .set_ColAlignment(0, 1)
                            .set_ColAlignment(1, 1)
                            .set_ColAlignment(18, 1)
                            .set_ColAlignment(19, 1)
                        End With
                    End With
                    ' Fills row L from the selection values. The grid column each value lands in
                    ' is set by these indexes, not by the header captions.
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 0, P_ItemName)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 38, Val(P_total))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 4, P_NItem)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 5, P_Gross)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 17, Format(Val(P_TaxPer), "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 1, P_BatchToPrint)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 2, Format(P_PurRate, "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 11, P_Expdate)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 3, pms.DecimalUpto24Num(P_Qtybilled))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 39, P_pack)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 35, P_Fran)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 7, Format(Val(P_Forder), "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 32, Format(Val(P_Adv), "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 34, Format(Val(P_DisAmount), "########0.00"))
                    P_Adv = Format(Val(P_Adv), "########0.00")
                    ' The value from selection column 18 becomes this line's amount. It is shown
                    ' in column 9, added to P_PerValue and added to the amount total below.
                    P_NetAmount = P_Discount
                    P_PerValue = P_PerValue + P_NetAmount
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 9, Format(Val(P_NetAmount), "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 33, P_Godownname)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 18, P_Rate)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 14, pms.DecimalUpto24Num(P_DisPer))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 13, pms.DecimalUpto24Num(P_Salerate))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 15, pms.DecimalUpto24Num(P_traderate))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 16, Format(Val(P_InstRate), "########0.00#####"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 12, P_NetRate)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 24, P_schemetext)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 20, Val(P_Tax))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 23, Val(P_Fexcise))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 25, Format(Val(P_Excise), "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 22, pms.DecimalUpto24Num(P_cstsuffered))
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 37, ExciseCST)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 6, P_pratewithexcise)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 36, P_Falsescheme)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 8, P_schdis)
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 26, "")
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 27, "")
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 28, "")
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 30, "")
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 31, "")
                    frmpur.MSHFlexItemList.set_TextMatrix(L, 41, P_Sno)

                    ' Column 60 holds the line's position. In Accept mode it is the grid row. In
                    ' Modify mode it is txtProdPos if that was filled, otherwise the previous
                    ' row's value plus 1; a previous value of 7 gives 8.
                    P_Invout = L
                    If (frmpur.Command2.Text = "&Accept") Then
                        frmpur.MSHFlexItemList.set_Textmatrix(L, 60, P_Invout)
                    Else
                        If (frmpur.Command2.Text = "&Modify") Then
                            If frmpur.txtProdPos.text <> "" Then
                                P_Invout = frmpur.txtProdPos.text
                                frmpur.MSHFlexItemList.set_Textmatrix(L, 60, P_Invout)
                            Else
                                K = L - 1
                                P_Invout = frmpur.MSHFlexItemList.get_TextMatrix(K, 60)
                                P_Invout = P_Invout + 1
                                frmpur.MSHFlexItemList.set_Textmatrix(L, 60, P_Invout)
                            End If
                        End If
                    End If
                    ' Clearing txtProdPos means a typed position applies only to the first
                    ' converted line. Later lines count on from the row above.
                    frmpur.txtProdPos.text = ""
                    ' Column 61 is the row state. It is empty in Accept mode. In Modify mode a row
                    ' marked "D" becomes "M", and any other row becomes "N".
                    If frmpur.Command2.Text = "&Accept" Then
                        frmpur.MSHFlexItemList.set_Textmatrix(L, 61, "")
                    Else
                        If frmpur.MSHFlexItemList.get_TextMatrix(L, 61) = "D" Then
                            frmpur.MSHFlexItemList.set_TextMatrix(L, 61, "M")
                        Else
                            frmpur.MSHFlexItemList.set_TextMatrix(L, 61, "N")
                        End If
                    End If

                    'Matrix Tax//21.03.2011

                    Dim P_Taxvalue As String = String.Empty
                    ' P_Taxvalue starts empty and goes to TaxCal_NET with the quantity, rate and
                    ' packing values. It is then given to pmsSetTaxDetails together with the item,
                    ' batch and column-60 position that identify the line.
                    pms.TaxCal_NET( _
                    P_Qtybilled, P_PurRate, P_NItem, P_Gross, _
                    P_Forder, P_NetRate, 0, 0, 0, 0, _
                     P_pack, 0, 0, P_Taxvalue, True)
                    mdlTaxDetails.pmsSetTaxDetails(frmpur.pmsFrmTaxDetail_PUR, "PUR", _
                                                    frmpur.Text26.Text.Trim, frmpur.Text52.Text, _
                                                    P_ItemName, P_total, P_BatchToPrint, _
                                                    P_Invout, P_Taxvalue)

                    P_frmpurDateChange = 0
                    ' One entry is added to each of the three discount lists per converted line,
                    ' so they stay in step with the item rows. Every value added here is 0.
                    frmpur.P_LDisRSQty.items.add(Format(Val(P_NBasic), "########0.00"))
                    frmpur.P_LDisRS.items.add(Format(Val(P_frmpurDateChange), "########0.00"))
                    frmpur.P_LDisForNet.items.add(Format(0, "########0.00"))
                    ' Running totals: the item count goes up by one, the amount adds this line's
                    ' amount, and the tax and discount boxes add P_DisAmount and P_Adv. Each total
                    ' is reformatted to two decimals after every addition.
                    P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                    P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(P_NetAmount)

                    P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                    P_TxtTax.Text = Val(P_TxtTax.Text) + Val(P_DisAmount)
                    P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                    P_TxtDis.Text = Val(P_TxtDis.Text) + Val(P_Adv)
                    P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                    ' Rounds amount plus tax minus discount to the nearest whole unit. 123.30
                    ' gives Fix 123, and 123.5 is above it, so 123 with a round-off of -0.30.
                    ' 123.70 gives 123.5, which is not above it, so 124 with +0.30. An exact
                    ' 123.50 goes up to 124.
                    P_temp = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                    P_NetAmt = Fix(Val(P_temp))
                    P_NetAmt = P_NetAmt + 0.5
                    If Val(P_NetAmt) > Val(P_temp) Then
                        P_NetAmt = P_NetAmt - 0.5
                    Else
                        P_NetAmt = P_NetAmt + 0.5
                    End If
                    P_TxtGross.Text = Format(Val(P_NetAmt), "###0.00")
                    ' The round-off box holds the rounded figure minus the unrounded one, so
                    ' adding it back to the total reproduces P_TxtGross.
                    P_TxtRnd.Text = Val(P_NetAmt) - Val(P_temp)
                    P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                    LProd = LProd + 1
                    CntEx = CntEx + 1
                End If
            Next
        End If
        ' The result is the comma list of challan serials in the order met. A challan that appears
        ' again after another one is listed again.
        Return P_BillNo
    End Function

End Module
