' Moves a party's pending challan lines into an item-entry form as converted rows. The function
' reads defaults from the Parameter table. It then queries challan lines dated on or before the
' entry date whose billed, free and replacement quantity still exceeds the converted quantity, and
' shows them in the SK_FrmCusparty picker through Sk_LoadCusparty. Each ticked picker row is
' copied into frmTIN.MSHFlexItemList, recorded in ConvertGrid as a challan/product/batch/quantity
' link, passed through pms.TaxCal_NET and pmsSetTaxDetails, and added to the caller's item,
' amount, tax, discount, round-off and gross boxes. ConvertGrid must be empty on entry, and the
' comma list of converted challan numbers is returned.
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports PMSWNET.pms

Partial Module Module1201
    ''' <summary>
    ''' Returns the comma-separated challan numbers of the converted rows. Every path that stops
    ''' early (grid already filled, no pending lines, picker rejected or empty, nothing ticked)
    ''' leaves the return value Nothing. The P_Txt* arguments are read and written through their
    ''' Text property. frmTIN must expose MSHFlexItemList, Command2, txtProdPos,
    ''' pmsFrmTaxDetail_TIN, Text26 and Text45. ConvertGrid is read and written on every path past
    ''' the Parameter read, so callers pass it even though it is Optional.
    ''' </summary>
    Public Function TIN_GetCompanyPackDetail_210511_Grid(ByRef frmTIN As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, Optional ByRef ConvertGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing, Optional ByRef P_Invno As Object = Nothing, Optional ByRef P_Invtype As Object = Nothing) As Object
        ' With Resume Next, any statement that raises is skipped and execution continues at the
        ' next one. A failed query, a missing field or a Nothing grid therefore does not stop the
        ' function. For example, a Nothing ConvertGrid leaves nrecord at 0 and the code goes on to
        ' the challan query.
        On Error Resume Next
        Dim FOs As Double, NetLineAmt As Double, TaxAmount As Double, ItemTotal As Double
        Dim newRows As Integer, curIndex As Integer
        Dim ConEDate As Object, ConRemark As Object
        Dim CPUBLICATION As Integer
        Dim lConExcise As Double, nCsc As Double, nET As Double, nSerTaxP As Double
        Dim CBILLSCANNED As Integer
        Dim CNARC As String = String.Empty
        Dim nExcise As Double, CREPLACEMENT As Double, NQTY As Double, NITEM As Double, INVAMOUNT As Double
        Dim nRepl As Double, CEXCISE As Double, CFEXCISE As Double, CNETRATE As Double, CINSTRATE As Double, CTRADERATE As Double, CSALERATE As Double
        Dim CGODOWN As String = String.Empty
        Dim CBATCHTOPRINT As String = String.Empty
        Dim CTOTAL As Double, CTAX As Double, CDISAMT As Double
        Dim CSCHEME As String = String.Empty
        Dim CORGRATE As Double
        Dim CEXPDATE As Date
        Dim nInvAddn As Integer
        Dim CBATCH As String = String.Empty
        Dim CNETAMT As Double
        Dim CPNO As Long
        Dim CSDATE As Double, CFREE As Double, CQTY As Double
        Dim CPNAME As String = String.Empty
        Dim CSNO As Double
        Dim strpcode As String = String.Empty
        Dim strSno As String = String.Empty
        Dim INTRESP As Integer
        Dim mqty As Double, nLastSno As Double
        Dim ball As Integer
        Dim strRetg As Object
        Dim sale_from As String = String.Empty
        Dim J As Integer
        Dim GROSSAMOUNT As Double
        Dim I As Integer, K As Integer, nConverted As Integer
        Dim C_DATE As Date
        Dim PendingChaNo As Integer
        Dim strInput2 As String = String.Empty
        Dim sproPos2 As String = String.Empty
        Dim sArrkey2 As String = String.Empty
        Dim sPoint As String = String.Empty
        Dim strInput As String = String.Empty
        Dim sproPos As String = String.Empty
        Dim sArrkey As String = String.Empty
        Dim strPass As String = String.Empty
        Dim sMask As String = String.Empty
        Dim sColWidth As String = String.Empty
        Dim sCaption As String = String.Empty
        Dim I_Chk As Integer
        Dim SQLSTR As String = String.Empty
        Dim nrecord As Integer, multidiscount As Integer, negativebilling As Integer
        Dim nearexpdays As Object
        Dim AutoSchemeSaleFrom As String = String.Empty
        Dim rsOrder As Dao.Recordset
        Dim rsMain As New ADODB.Recordset
        Dim CSTSUFFERED As String = String.Empty
        Dim CEXCISECST As Double, CPRATEWEXCISE As Double, CFALSESCHEME As Double, CSCHDIS As Double
        Dim CPACKING As String = String.Empty
        Dim CPRATE As Double, CMRP As Double
        Dim CDISPER As Single
        Dim CTAXPER As String = String.Empty
        Dim strParamSql As String = String.Empty
        Dim StrMaincaption As String
        Dim nDefSerTax As Double, nDefET As Double, nDefCsc As Double, nDefExcise As Double
        Dim strDays As String
        Dim nProdPos As Integer
        Dim prevRow As Integer
        Dim strExcisePart As String

        ' Only the current Parameter row is read. Its AutoSchemeSaleFrom, nearexpirydays,
        ' negativebilling and multidiscount values are copied into locals, and the recordset is
        ' closed before rsMain is reused for the challan query.
        strParamSql = "Select * From Parameter"
        rsMain.Open(strParamSql, G_Con, CursorTypeEnum.adOpenDynamic)
        AutoSchemeSaleFrom = rsMain.Fields("AutoSchemeSaleFrom").Value
        nearexpdays = rsMain.Fields("nearexpirydays").Value
        ' The two flags become integers: True gives 1, and any other value leaves 0.
        If rsMain.Fields("negativebilling").Value = True Then negativebilling = 1 Else negativebilling = 0
        If rsMain.Fields("multidiscount").Value = True Then multidiscount = 1 Else multidiscount = 0
        rsMain.Close()
        ' A non-empty ConvertGrid means this entry already holds converted challan rows. In that
        ' case the function only shows a message and returns Nothing instead of converting a
        ' second time.
        nrecord = ConvertGrid.Rows
        If nrecord > 0 Then
            MsgBox("Purchase Challan Already Converted in this Entry ", MsgBoxStyle.Information)
        Else
            ' Selects every challan line of party Val(P_PCODE) dated on or before P_Date whose
            ' Qtybilled + QtyFree + QtyRepl still exceeds ConvQty. For example, 10 billed, 2 free,
            ' 0 replacement and 12 converted is excluded, while 11 converted is kept. The date
            ' literal is written month-first between # signs, as Access SQL reads it. Rows are
            ' ordered by product name, then challan date, then numeric challan number, and this
            ' field order fixes the picker column indexes read later.
            SQLSTR = "SELECT product.pname, (challandetail.Qtybilled) As Qty, challandetail.Qtyfree as Free, challan.Sno, format(challan.Sdate,'dd/MM/yyyy'),Product.Pno1 As Pno1,FORMAT(challandetail.NetAmount,'########0.00') as NetAmount ,challandetail.batchno,format(challandetail.mrp,'#####0.00') as Mrp,challandetail.expdate,format(challandetail.Purchaserate,'########0.00####') as Rate,format(challandetail.actualrate,'#########0.00####') as OrgRate,challandetail.scheme,challandetail.discountper,challandetail.discountamount,challandetail.tax,challandetail.total,challandetail.batchtoprint,challandetail.godownname,challandetail.salerate,challandetail.traderate,challandetail.instrate,challandetail.netrate,challandetail.TaxPer,challandetail.fexcise,challandetail.excise,challandetail.cstsuffered,challandetail.excisecstamt,challandetail.Pratewexcise,challandetail.falsescheme,challandetail.schdis,challandetail.packing,challandetail.Qtyrepl FROM (challan INNER JOIN challandetail ON challan.Sno = challandetail.Sno) INNER JOIN product ON challandetail.pno1 = product.pno1 Where challan.Pcode = (" & Val(P_PCODE) & ") And Challan.[sdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And (challandetail.Qtybilled+challandetail.QtyFree+challandetail.QtyRepl) > challandetail.ConvQty  Order By Product.Pname,challan.sdate,val(challan.sno)"
            I_Chk = 0
            rsMain.Open(SQLSTR, G_Con, CursorTypeEnum.adOpenStatic)
            ' A static cursor is opened so that RecordCount gives the real row count. Zero pending
            ' lines ends the function with a message.
            I_Chk = rsMain.RecordCount
            If I_Chk <= 0 Then
                MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Else
                ' The seven captions and eight widths label the picker columns. The empty sixth
                ' caption paired with width 1 lines up with Pno1, so the product number stays in
                ' the grid while being hidden from view.
                sCaption = "Product NAME,QTY,FREE,CHA. NO,DATE,,NET AMT"
                sColWidth = "3000,800,800,1000,900,1,1100,1100"
                sMask = "1,7,7,1,1,1,7,1,1"
                strPass = "|SL|FIFO BATCH,SINGLE BATCH"
                sArrkey = "SELECT"
                sproPos = "3000"
                strInput = "1"
                sPoint = "EXCLUDE NEAR EXPIRY"
                sArrkey2 = "SELECT"
                sproPos2 = "3000"
                strInput2 = "1"
                StrMaincaption = String.Empty
                StrMaincaption = "NEAR EXPIRY DAYS|$|" & Val(nearexpdays)

                ' The code after this call reads the user's choices back from SK_FrmCusparty:
                ' cbCheckReject, MSHFlexGrid1 (the listed lines, with a tick value in column 1),
                ' MSHFlexGrid4 and Text1.
                Sk_LoadCusparty(SQLSTR, 0, sCaption, sColWidth, sMask, 1, G_Con,
                               1, "", "", Nothing, 0, Nothing,
                               Nothing, Nothing, 0, Nothing, Nothing,
                               0, Nothing, Nothing, Nothing, 0, Nothing,
                               Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

                ' An unchecked cbCheckReject is treated as a cancel, and a grid holding only its
                ' header row as nothing to choose. Either way the picker is closed and nothing is
                ' converted.
                If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
                    SK_FrmCusparty.Close()
                ElseIf SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                    SK_FrmCusparty.Close()
                Else
                    ' The days typed in the picker replace the Parameter default. When
                    ' MSHFlexGrid4 cell (1,1) is 1, C_DATE is P_Date plus that many days; for
                    ' example, a 15/05 entry with 30 days gives 14/06. Otherwise C_DATE is P_Date
                    ' itself. Both results pass through a dd/MM/yyyy string before landing in the
                    ' Date variable.
                    nearexpdays = Val(SK_FrmCusparty.Text1.Text)
                    If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1) = 1 Then
                        C_DATE = DateAdd(DateInterval.Day, Val(nearexpdays), CDate(P_Date))
                        C_DATE = Format(C_DATE, "dd/MM/yyyy")
                    Else
                        C_DATE = Format(CDate(P_Date), "dd/MM/yyyy")
                    End If
                    ' K becomes 5 as soon as any row holds 1 in column 1, which means only ticked
                    ' rows are wanted. K = 0 means no row is ticked.
                    K = 0
                    For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then K = 5 : Exit For
                    Next I
                    GROSSAMOUNT = 0
                    strDays = String.Empty
                    ' This first pass builds two values. strRetg is the comma list of challan
                    ' numbers (column 5) of the wanted rows, and strDays is the concatenated
                    ' product names (column 2) of the ticked rows.
                    For J = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If K = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(J, 1) = 1 Then
                            sale_from = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(J, 5))
                            ' A challan number is skipped when it equals the previous wanted row's
                            ' number; otherwise it is appended only if InStr finds it nowhere in
                            ' the list so far. For rows with challans 7, 7, 9, 7, the list ends as
                            ' 7,9.
                            If sale_from <> nLastSno Then
                                If strRetg = "" Then
                                    strRetg = sale_from
                                Else
                                    ball = 0
                                    ball = InStr(strRetg, sale_from)
                                    If ball = 0 Then
                                        strRetg = strRetg & "," & sale_from
                                    End If
                                End If
                            End If
                            nLastSno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(J, 5))
                        End If
                        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(J, 1) = 1 Then
                            strDays = strDays & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(J, 2)
                        End If
                    Next J
                    ' strDays only collects text from ticked rows. When nothing is ticked (K = 0)
                    ' it stays empty, and the function returns Nothing here before touching any
                    ' grid or total, so only ticked rows reach the conversion loop.
                    If strDays = "" Then Exit Function

                    ' Sums quantity × Rate over the orderindetail lines whose sno is in strRetg
                    ' and keeps the result in mqty. A Null sum, meaning no matching lines, gives
                    ' 0.
                    rsOrder = pms.Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & strRetg & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Not IsDBNull(rsOrder.Fields("odval").Value) Then
                        mqty = Val(rsOrder.Fields("odval").Value)
                    Else
                        mqty = 0
                    End If
                    ' ConvertGrid gets seven columns: challan number, product number, batch, total
                    ' quantity, nInvAddn, P_Invno and P_Invtype. INTRESP is the next ConvertGrid
                    ' row to write, and it starts at 0 because the grid was empty on entry.
                    ConvertGrid.Cols = 7
                    INTRESP = 0
                    ' In this second pass, each wanted picker row becomes one item-grid row, one
                    ' ConvertGrid row and one step of the running totals.
                    For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If K = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
                            strSno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 5))
                            ' At this point CSNO still holds the previous converted row's challan.
                            ' strpcode, the return value, gets the number appended whenever it
                            ' differs, so only back-to-back repeats collapse. Because rows are
                            ' ordered by product, the same challan can reappear, as in 7,9,7.
                            If strSno <> CSNO Then
                                If strpcode = "" Then
                                    strpcode = strSno
                                Else
                                    strpcode = strpcode & "," & strSno
                                End If
                            End If
                            ' The row is added before writing so that row INTRESP exists. Since
                            ' Rows starts at 0, the grid holds INTRESP + 1 rows after each step.
                            ConvertGrid.Rows = ConvertGrid.Rows + 1
                            ' Picker columns are the query fields shifted by two, because column 1
                            ' holds the tick. So pname is column 2, Qty is 3, Sno is 5, and so on
                            ' up to Qtyrepl in column 34. Val turns numeric text into a Double and
                            ' yields 0 for blank text.
                            CPNAME = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 2)
                            CQTY = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 3))
                            CFREE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 4))
                            CSNO = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 5))
                            CSDATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 6))
                            CPNO = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 7))
                            CNETAMT = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 8))
                            CBATCH = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 9)
                            CMRP = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 10))
                            ' The expiry text is parsed with CDate and reformatted as dd/MM/yyyy
                            ' or MM/yyyy, depending on pms.UseDateInDMY. The result is then
                            ' converted back into the Date variable CEXPDATE.
                            CEXPDATE = Format(CDate(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 11)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                            CPRATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 12))
                            CORGRATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 13))
                            CSCHEME = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 14)
                            CDISPER = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 15))
                            CDISAMT = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 16))
                            CTAX = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 17))
                            CTOTAL = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 18))
                            CBATCHTOPRINT = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 19)
                            CGODOWN = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 20)
                            CSALERATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 21))
                            CTRADERATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 22))
                            CINSTRATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 23))
                            CNETRATE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 24))
                            CTAXPER = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 25)
                            CFEXCISE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 26))
                            CEXCISE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 27))
                            CSTSUFFERED = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 28))
                            CEXCISECST = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 29))
                            CPRATEWEXCISE = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 30))
                            CFALSESCHEME = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 31)
                            CSCHDIS = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 32))
                            CPACKING = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 33)
                            nRepl = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 34))
                            ConvertGrid.set_TextMatrix(INTRESP, 0, CSNO)
                            ConvertGrid.set_TextMatrix(INTRESP, 1, CPNO)
                            ConvertGrid.set_TextMatrix(INTRESP, 2, CBATCH)
                            ' The stored quantity is billed + free + replacement, the same sum the
                            ' query compares with ConvQty; for example, 10 + 2 + 1 stores 13.
                            ' nInvAddn is not assigned in this function, so column 4 is written as
                            ' 0.
                            ConvertGrid.set_TextMatrix(INTRESP, 3, Val(CQTY) + Val(CFREE) + Val(nRepl))
                            ConvertGrid.set_TextMatrix(INTRESP, 4, nInvAddn)
                            ConvertGrid.set_TextMatrix(INTRESP, 5, P_Invno)
                            ConvertGrid.set_TextMatrix(INTRESP, 6, P_Invtype)
                            ' Per-item locals are reset before each row, to zero, blank or the
                            ' nDef* values. The nDef* values are never assigned here, so they
                            ' carry 0.
                            INVAMOUNT = 0
                            NITEM = 0
                            NQTY = 0
                            CREPLACEMENT = 0
                            nExcise = 0
                            CBILLSCANNED = 0
                            CNARC = ""
                            nSerTaxP = nDefSerTax
                            nET = nDefET
                            nCsc = nDefCsc
                            lConExcise = nDefExcise
                            CPUBLICATION = 0
                            ConRemark = ""
                            ConEDate = ""
                            ' Each row re-applies the 58 columns, header captions, widths and
                            ' alignments, so the layout is in place even when this is the first
                            ' row added. Column 57 has a width but no caption and holds the
                            ' row-state flag set below.
                            With frmTIN.MSHFlexItemList
                                .set_Cols(58)
                                ' A non-zero curIndexTin selects an existing row to write into.
                                ' Otherwise one row is appended after making sure row 0 exists as
                                ' the header; for example, a grid with Rows = 3 grows to 4 and
                                ' curIndex becomes 3.
                                If curIndexTin <> 0 Then
                                    curIndex = curIndexTin
                                Else
                                    If .Rows = 0 Then .Rows = 1
                                    newRows = .Rows + 1
                                    .Rows = newRows
                                    curIndex = newRows - 1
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
                                .set_TextMatrix(0, 40, "S.Tax")
                                .set_TextMatrix(0, 41, "Tout Tax")
                                .set_TextMatrix(0, 42, "HSNCode")
                                .set_TextMatrix(0, 43, "Prd Type")
                                .set_TextMatrix(0, 44, "Disc1%")
                                .set_TextMatrix(0, 45, "Disc1Amt")
                                .set_TextMatrix(0, 46, "Disc2%")
                                .set_TextMatrix(0, 47, "Disc2Amt")
                                .set_TextMatrix(0, 48, "Disc3%")
                                .set_TextMatrix(0, 49, "Disc3Amt")
                                .set_TextMatrix(0, 50, "Disc4%")
                                .set_TextMatrix(0, 51, "Disc4Amt")
                                .set_TextMatrix(0, 52, "Dis1Conv")
                                .set_TextMatrix(0, 53, "Dis2Conv")
                                .set_TextMatrix(0, 54, "Dis3Conv")
                                .set_TextMatrix(0, 55, "Dis4Conv")
                                .set_TextMatrix(0, 56, "ProdPos")
                                .set_ColWidth(0, 3100)
                                .set_ColWidth(1, 1305)
                                .set_ColWidth(2, 1005)
                                .set_ColWidth(3, 910)
                                .set_ColWidth(4, 800)
                                .set_ColWidth(5, 780)
                                .set_ColWidth(6, 835)
                                .set_ColWidth(7, 790)
                                .set_ColWidth(8, 730)
                                .set_ColWidth(9, 1190)
                                .set_ColWidth(40, 1000)
                                .set_ColWidth(41, 1000)
                                .set_ColWidth(42, 1500)
                                .set_ColWidth(43, 1000)
                                For nCol As Integer = 44 To 55
                                    .set_ColWidth(nCol, 1000)
                                Next
                                .set_ColWidth(56, 1200)
                                .set_ColWidth(57, 300)
                                .set_ColAlignment(0, 1)
                                .set_ColAlignment(1, 1)
                                .set_ColAlignment(18, 1)
                                .set_ColAlignment(19, 1)
                                .set_ColAlignment(7, 1)
                                .set_ColAlignment(16, 1)
                            End With
                            ' Values are placed by header position: product name in 0, Qty in 4,
                            ' Free in 5, line total in 9, net amount in 17 and product number in
                            ' 38. Money columns are formatted to two decimals, and rates go
                            ' through pms.DecimalUpto24Num.
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 0, CPNAME)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 38, Val(CPNO))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 4, CQTY)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 5, CFREE)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 17, Format(Val(CNETAMT), "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 1, CBATCH)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 2, Format(CMRP, "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 11, CEXPDATE)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 3, pms.DecimalUpto24Num(CPRATE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 39, CORGRATE)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 35, CSCHEME)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 7, Format(Val(CStr(CDISPER)), "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 32, Format(Val(CDISAMT), "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 34, Format(Val(CTAX), "########0.00"))
                            ' CDISAMT is rounded to two decimals through Format before it feeds
                            ' the discount total, so the running total adds the same value the
                            ' grid shows.
                            CDISAMT = Format(Val(CDISAMT), "########0.00")
                            ' The challan line's stored total, not a recomputed amount, is used as
                            ' the item amount and added to GROSSAMOUNT.
                            ItemTotal = CTOTAL
                            GROSSAMOUNT = GROSSAMOUNT + ItemTotal
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 9, Format(Val(ItemTotal), "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 33, CBATCHTOPRINT)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 18, CGODOWN)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 14, pms.DecimalUpto24Num(CSALERATE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 13, pms.DecimalUpto24Num(CTRADERATE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 15, pms.DecimalUpto24Num(CINSTRATE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 16, Format(Val(CNETRATE), "########0.00#####"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 12, CTAXPER)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 24, CFEXCISE)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 20, Val(CEXCISE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 23, Val(CSTSUFFERED))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 25, Format(Val(CEXCISECST), "########0.00"))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 22, pms.DecimalUpto24Num(CPRATEWEXCISE))
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 37, CFALSESCHEME)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 6, CSCHDIS)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 36, CPACKING)
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 8, nRepl)
                            ' Columns 26 to 28, 30 and 31 are blanked so that an overwritten row
                            ' keeps no earlier values there.
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 26, "")
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 27, "")
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 28, "")
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 30, "")
                            frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 31, "")
                            ' Column 56 stores the product position. In Accept mode it is the row
                            ' index. In Modify mode it is txtProdPos when that box has text;
                            ' otherwise it is the previous row's position plus one, so a previous
                            ' 4 gives 5.
                            nProdPos = curIndex
                            If frmTIN.Command2.Text = "&Accept" Then
                                frmTIN.MSHFlexItemList.set_Textmatrix(curIndex, 56, nProdPos)
                            ElseIf frmTIN.Command2.Text = "&Modify" Then
                                If frmTIN.txtProdPos.text <> "" Then
                                    nProdPos = frmTIN.txtProdPos.text
                                    frmTIN.MSHFlexItemList.set_Textmatrix(curIndex, 56, nProdPos)
                                Else
                                    prevRow = curIndex - 1
                                    nProdPos = frmTIN.MSHFlexItemList.get_TextMatrix(prevRow, 56)
                                    nProdPos = nProdPos + 1
                                    frmTIN.MSHFlexItemList.set_Textmatrix(curIndex, 56, nProdPos)
                                End If
                            End If
                            ' txtProdPos is cleared after each row, so a typed position applies to
                            ' one row only.
                            frmTIN.txtProdPos.text = ""
                            ' Column 57 is blank for rows written in Accept mode. Outside Accept
                            ' mode, a row already marked D becomes M, and any other row becomes N.
                            If frmTIN.Command2.Text = "&Accept" Then
                                frmTIN.MSHFlexItemList.set_Textmatrix(curIndex, 57, "")
                            ElseIf frmTIN.MSHFlexItemList.get_TextMatrix(curIndex, 57) = "D" Then
                                frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 57, "M")
                            Else
                                frmTIN.MSHFlexItemList.set_TextMatrix(curIndex, 57, "N")
                            End If
                            strExcisePart = String.Empty
                            ' TaxCal_NET receives the line's rates, quantities, discount percent
                            ' and tax plan, with the excise-related slots passed as 0.
                            ' strExcisePart, reset just before, is passed to it and then on to
                            ' pmsSetTaxDetails together with the product, batch and position.
                            Call pms.TaxCal_NET(CPRATE, CMRP, CQTY, CFREE, CDISPER, CTAXPER, 0, 0, 0, 0, CORGRATE, 0, 0, strExcisePart, True)
                            pmsSetTaxDetails(frmTIN.pmsFrmTaxDetail_TIN, "TIN", frmTIN.Text26.Text.Trim, frmTIN.Text45.Text, CPNAME, CPNO, CBATCH, nProdPos, strExcisePart)
                            TaxAmount = 0

                            ' The running totals add onto whatever the caller's boxes already
                            ' hold: one item, the line total, its tax and its discount. Each total
                            ' is re-formatted to two decimals after the addition.
                            P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                            P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(ItemTotal)
                            P_TxtAmt.Text = Format((Val(P_TxtAmt.Text)), "########0.00")
                            P_TxtTax.Text = Val(P_TxtTax.Text) + Val(CTAX)
                            P_TxtTax.Text = Format((Val(P_TxtTax.Text)), "########0.00")
                            P_TxtDis.Text = Val(P_TxtDis.Text) + Val(CDISAMT)
                            P_TxtDis.Text = Format((Val(P_TxtDis.Text)), "########0.00")

                            ' Net is amount + tax − discount, rounded to the nearest whole number.
                            ' Fix drops the fraction and 0.5 is added; if that exceeds the net,
                            ' the whole part is kept, otherwise the next whole number is used. For
                            ' 1234.40 the result is 1234.00 with round-off −0.40. For 1234.60 the
                            ' result is 1235.00 with round-off 0.40, and exactly 1234.50 also
                            ' gives 1235.00.
                            NetLineAmt = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                            FOs = Fix(Val(NetLineAmt))
                            FOs = FOs + 0.5
                            If Val(FOs) > Val(NetLineAmt) Then
                                FOs = FOs - 0.5
                            Else
                                FOs = FOs + 0.5
                            End If
                            ' Gross shows the rounded value, and the round-off box shows the
                            ' rounded minus the unrounded net, both to two decimals. Both are
                            ' recomputed from the cumulative boxes after every row, so the values
                            ' from the last row are the ones that stand.
                            P_TxtGross.Text = Format(Val(FOs), "###0.00")
                            P_TxtRnd.Text = Val(FOs) - Val(NetLineAmt)
                            P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                            ' nConverted counts the converted rows, and INTRESP moves to the next
                            ' ConvertGrid row.
                            nConverted = nConverted + 1
                            INTRESP = INTRESP + 1
                        End If
                    Next I
                    ' ConvertGrid is hidden but keeps its rows. A later call on the same entry
                    ' therefore finds it non-empty and reports the challans as already converted.
                    ConvertGrid.Visible = False
                    ' strpcode becomes the return value before the locals are cleared below, so
                    ' the resets that follow do not change what the caller receives.
                    TIN_GetCompanyPackDetail_210511_Grid = strpcode
                    FOs = 0
                    NetLineAmt = 0
                    TaxAmount = 0
                    ItemTotal = 0
                    newRows = 0
                    curIndex = 0
                    ConEDate = Nothing
                    ConRemark = Nothing
                    CPUBLICATION = 0
                    lConExcise = 0
                    nCsc = 0
                    nET = 0
                    nSerTaxP = 0
                    CBILLSCANNED = 0
                    CNARC = Nothing
                    nExcise = 0
                    CREPLACEMENT = 0
                    NQTY = 0
                    NITEM = 0
                    INVAMOUNT = 0
                    nRepl = 0
                    CEXCISE = 0
                    CFEXCISE = 0
                    CNETRATE = 0
                    CINSTRATE = 0
                    CTRADERATE = 0
                    CSALERATE = 0
                    CGODOWN = Nothing
                    CBATCHTOPRINT = Nothing
                    CTOTAL = 0
                    CTAX = 0
                    CDISAMT = 0
                    CSCHEME = Nothing
                    CORGRATE = 0
                    CEXPDATE = Nothing
                    nInvAddn = 0
                    CBATCH = Nothing
                    CNETAMT = 0
                    CPNO = 0
                    CSDATE = 0
                    CFREE = 0
                    CQTY = 0
                    CPNAME = Nothing
                    CSNO = 0
                    strpcode = Nothing
                    strSno = Nothing
                    INTRESP = 0
                    mqty = 0
                    nLastSno = 0
                    ball = 0
                    strRetg = Nothing
                    sale_from = Nothing
                    J = 0
                    GROSSAMOUNT = 0
                    I = 0
                    K = 0
                    nConverted = 0
                    C_DATE = Nothing
                    PendingChaNo = 0
                    ' Setting SK_FrmCusparty to Nothing drops this code's reference to the picker
                    ' form once its choices have been read.
                    SK_FrmCusparty = Nothing
                    strInput2 = Nothing
                    sproPos2 = Nothing
                    sArrkey2 = Nothing
                    sPoint = Nothing
                    strInput = Nothing
                    sproPos = Nothing
                    sArrkey = Nothing
                    strPass = Nothing
                    sMask = Nothing
                    sColWidth = Nothing
                    sCaption = Nothing
                    I_Chk = 0
                    SQLSTR = Nothing
                    nrecord = 0
                    multidiscount = 0
                    negativebilling = 0
                    nearexpdays = Nothing
                    AutoSchemeSaleFrom = Nothing
                    rsOrder = Nothing
                    rsMain = Nothing
                End If
            End If
        End If
    End Function
End Module
