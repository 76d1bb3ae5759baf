' Imports a customer's pending order lines into an invoice or quotation grid, allocating each
' line's quantity across stock batches. The function reads settings from the Parameter table and
' fills the shared SK_FrmCusparty picker with unreleased order lines and godowns. It then reads
' the user's ticked orders and godown back from that form's grids. For each ticked line it queries
' Stock batches oldest entry first and splits the quantity across them. It applies schemes,
' discounts and tax, appends rows to P_ListGrid, updates the caller's total text boxes and closes
' the picker. The Parameter read must come before the picker is loaded, and the picker must stay
' open until its selections have been read.
Imports ADODB
Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module777
    ''' <summary>
    ''' Returns a comma-separated list of the distinct order serial numbers that were processed. It
    ''' returns Nothing when the picker is rejected, empty or left without a selection. P_ListGrid
    ''' is a flex grid whose row count grows by one for every batch or free-product row added.
    ''' P_TxtNitem, P_TxtAmt, P_TxtTax, P_TxtDis, P_TxtGross and P_TxtRnd are text controls holding
    ''' running totals. P_CurProductNo and P_Curquotqty are used as controls through their text
    ''' property, despite their numeric defaults. Form33 must expose Command2.
    ''' </summary>
    Function RKGetPartyOrderDetailGridQUOT(Form33 As Object, ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef InvoiceType As String = "SALE", Optional ByRef SMObject As Object = Nothing, Optional ByRef asShowAllPartiesOrder As Short = 0, Optional ByRef asBillingOn As String = "SaleRate", Optional ByVal P_CurProductNo As Object = 0, Optional ByVal P_Curquotqty As Object = 0)
        ' Every statement that raises an error is passed over and execution continues with the
        ' next one. A failed query, a missing column or an out-of-range index therefore leaves
        ' variables at their earlier values instead of stopping the import.
        On Error Resume Next
        Dim varTempDisc() As String
        Dim K10
        Dim varSch() As String
        ' In VB.NET both names are Integer, so every value assigned to them below is converted to
        ' a whole number.
        Dim RoundAmt, NetAmt As Integer
        ' All fifteen names on this line are Double; the same rule applies to the other multi-name
        ' Dim lines that end in a type.
        Dim i, gstamt, damt, stax, discamount, varNetAmt, m3, ab, varSchFreeQty, varCmpschqty, w, varToDate, varSCHFRee1, varCmpQty As Double
        Dim d() As String
        Dim varschqty As String = String.Empty
        Dim BatchNotReceivable As Integer
        Dim varfrmeproduct, varbillingstk As Double
        Dim varRow As Integer
        Dim FreeQty As Double
        Dim CurRow As Integer
        Dim varProductSchemestr
        Dim strDisc As String = String.Empty
        Dim SourceDiscAmt, SourceDisc1, SourceDisc1Per, SourceDiscDisp1, Disc As Double
        Dim varSchemestr As String = String.Empty
        Dim tdiscount, tDisc, tDisc2Per, tDiscPer1, tDiscPer, FQty, varordqty As Double
        Dim varIndDisc As Boolean
        Dim varGroup As Integer
        Dim varCompany As String = String.Empty
        Dim calltaxplanno As String = String.Empty
        Dim varProductNo As Integer
        Dim ProName As String = String.Empty
        Dim VarMrp, varSno, varRemarks, varSno2
        Dim billamt As Double
        Dim varPreOrderNo, varPcodeOrderNo, varPcodeOrderNoStr, varPcodeOrderNoTEMP, QIndex
        Dim varTotalAmt As Double
        Dim PosVal, CntNew As Integer
        Dim seldate As Date
        Dim GODOWNNO, sap3, sap2, sap1, Str, multidiscount, negbill, nearexpirydays, AutoSchemeSaleFrom
        Dim ts As String = String.Empty
        Dim varRecords As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim tmrstrate, tmrstrate1, varCompQty, FlexGifttype As Double
        Dim FV As Single
        Dim varPcode As String = String.Empty
        Dim strMatrix As String = String.Empty
        Dim sq1 As String = String.Empty
        Dim sq2 As String = String.Empty
        Dim sq3 As String = String.Empty
        Dim sq4 As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim sql3 As String = String.Empty
        Dim sql4 As String = String.Empty
        Dim sql5 As String = String.Empty
        Dim sql6 As String = String.Empty
        Dim sql As String = String.Empty

        ' Only the first row of Parameter is read. Its settings fix the scheme source
        ' (AutoSchemeSaleFrom), negative billing and multi-discount behaviour for the rest of the
        ' run.
        sql = "Select * From Parameter"
        Rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        AutoSchemeSaleFrom = Rs.Fields("AutoSchemeSaleFrom").Value
        nearexpirydays = Rs.Fields("nearexpirydays").Value
        ' negbill and multidiscount become 1 or 0. The stock queries and the discount column below
        ' branch on these numbers rather than on the raw field values.
        If Rs.Fields("negativebilling").Value = True Then
            negbill = 1
        Else
            negbill = 0
        End If
        If Rs.Fields("multidiscount").Value = True Then
            multidiscount = 1
        Else
            multidiscount = 0
        End If
        If Not Rs Is Nothing Then
            Rs.Close()
        End If

        Dim varSummarychk As Boolean = False
        Dim sqlGrp1 As String = String.Empty
        Dim sqlGrp2 As String = String.Empty
        Dim sqlGrp3 As String = String.Empty
        Dim FieldVal As String = String.Empty
        ' varSummarychk is set False just above, so the Else branch supplies the column and filter
        ' strings.
        If varSummarychk = True Then
            sqlGrp1 = " OrderIndetail.quantity  As Qty"
            sqlGrp2 = " "
            FieldVal = ",|SL|SHOW ALL ORDERS IN FUTURE"
        Else
            ' rQty is the quantity still to be released. For example, quantity 10 with ReleaseQty
            ' 4 gives rQty 6.
            sqlGrp1 = " (OrderIndetail.quantity-OrderIndetail.ReleaseQty) As rQty"
            sqlGrp3 = "(OrderIndetail.quantity-OrderIndetail.ReleaseQty) As rQty1"
            ' Keeps only lines not yet fully released, counting free units. With quantity 10 and
            ' free 2, ReleaseQty 12 drops the line, while ReleaseQty 11 keeps it.
            sqlGrp2 = " And OrderIndetail.quantity+OrderIndetail.free > OrderIndetail.ReleaseQty "
            FieldVal = ",SHOW ALL ORDERS IN FUTURE"
        End If
        Dim varSMShowmode As Boolean = False
        If InvoiceType = "QUOT" Then
            If GetParameterDataTable("salespersonshow", False, 0) = -1 Or GetParameterDataTable("salespersonshow", False, 0) = 1 Then
                varSMShowmode = True
            End If
        End If
        Str = ""
        Dim strOrderSummary As String = String.Empty
        ' With the all-parties option and party code 0, the filter becomes "> 0", which matches
        ' every party. Command1 on the picker is then disabled.
        If asShowAllPartiesOrder = 1 Then 'TO SHOW Order Of All Parties
            If Val(P_PCODE) = 0 Then
                strOrderSummary = " >0 "
            Else
                strOrderSummary = " =" & Val(P_PCODE)
            End If
            If Val(P_PCODE) = 0 Then
                SK_FrmCusparty.Command1.Enabled = False
            Else
                SK_FrmCusparty.Command1.Enabled = True
            End If
        Else
            ' Normally only orders whose Pcode equals the given party are listed.
            strOrderSummary = " =" & Val(P_PCODE)
            SK_FrmCusparty.Command1.Enabled = True
        End If
        ' Lists order lines dated on or before P_Date, ascending by order serial. The date is
        ' written as an MM/dd/yyyy literal between # signs. The later loops depend on this field
        ' order: the picker shows the fields from column 2 onward and keeps a tick flag in column
        ' 1. Column 2 is the order serial, 5 the product name, 6 the remaining quantity and 11 the
        ' product number. Column 12 is the sale-tax code, 15 the rate, 16 the free quantity and 20
        ' the batch number.
        Str = "SELECT OrderIn.sno,format(OrderIn.date,'dd/MM/yy'),OrderIndetail.quantity  As Qty,product.pname, " & sqlGrp1 & ",OrderIndetail.ReleaseQty as IssuedQty,  orderin.refno as manualorderno,format(OrderIn.Validdate,'dd/MM/yy'),OrderIndetail.quantity, product.Pno1 As Pno1,Product.Saletax , Product.Groupname,Product.Company,format(orderindetaiL.rate,'########.00#######'), OrderIndetail.free, party.pname as SalesManName, party.pcode as SMCode,  format(orderin.validdate,'dd/MM/yyyy') as ValidUpto,orderindetail.batchno," & sqlGrp3 & " FROM ((OrderIn INNER JOIN OrderIndetail ON OrderIn.sno = OrderIndetail.sno)  INNER JOIN product ON OrderIndetail.pno1 = product.pno1)  LEFT JOIN party ON OrderIn.salespersonno = party.pcode  Where OrderIn.Pcode " & strOrderSummary & " And OrderIn.[date] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " & sqlGrp2 & " Order By OrderIn.Sno asc"

        ' These three comma lists are passed positionally to Sk_LoadCusparty and describe the
        ' picker's columns. Keep them aligned with the SELECT field order above.
        sap1 = "SRN,SRDT,QT,PRODUCT NAME,REM QT,ISS QT,MRONO,MRODT,MRO QT,PNO1,S.TAX,,,RATE,FREE,SALESMAN,SMCODE,VALID UPTO,BATCHNO,REMANING QUANTITY"
        sap2 = "800,1000,800,2500,1000,800,1000,1000,1000,1,1,1,1,1,1,1,1,1,1,1,1"
        sap3 = "1,1,7,1,7,7,1,1,7,1,1,1,1,1,1,1,1,1,7,1,1"
        Dim strGodward As String = String.Empty
        Dim strGodwardVal As String = String.Empty
        Dim strGodwardHead As String = String.Empty
        Dim strGodwardSeek As String = String.Empty

        ' A second list of godowns, sorted by name, is loaded into the picker. Its column 2
        ' (GodownName) is read back below as the chosen godown.
        strGodward = "Select  Godown.GodownName,Godown.GodownNo  FROM Godown ORDER BY Godown.GodownName"
        strGodwardVal = "2500,1"
        strGodwardHead = "GODOWN NAME, GODOWNNO"
        strGodwardSeek = "1,1"

        ' Only element 0 of each array is filled here, before all four are passed as the last
        ' array arguments of the loader.
        Dim ArrCol1(4) As String
        Dim ArrCol2(4) As String
        Dim ArrCol3(4) As String
        Dim ArrCol4(4) As String
        ArrCol1(0) = "6"
        ArrCol2(0) = "21"
        ArrCol2(5) = ""
        ArrCol3(0) = "NG"
        ArrCol4(0) = "OD"

        ' Everything after this call reads SK_FrmCusparty's grids, check boxes and text box. It
        ' relies on the form holding the user's choices when the call returns.
        SK_ModCusparty.Sk_LoadCusparty((Str), 0, (sap1), (sap2), (sap3), 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, strGodward, 0, strGodwardHead, strGodwardVal, strGodwardSeek, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", ArrCol1, ArrCol2, ArrCol3, ArrCol4, "Select The Range", "")

        Dim EntryThroughDC, Ftype As Boolean
        Dim varSourceDisc, varSourceDiscDisp, varSourceDiscPer, varSourceDisc2, varSourceDisc1, varSourceDisc3 As Double
        Dim asOthAmt As Boolean
        Dim varGrosscny As Double
        Dim varCheckFGProduct As Boolean
        Dim varQty, varFreeQty As Double
        Dim tParty1 As Short
        Dim varGrosscnyTemp As Double
        Dim varBillQty, varBillFree As Double

        ' If cbCheckReject is left unchecked, the picker is closed and nothing is imported.
        If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        ' A grid with only its header row means no order line matched the query.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        ' GODOWNNO is fixed at 1. The stock queries below therefore take their "GODOWNNO = 1"
        ' branches, which do not demand that a batch hold the whole ordered quantity.
        GODOWNNO = 1
        ' The first ticked godown row wins. Its trimmed name is stored in column 13 of every
        ' imported row.
        For PosVal = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(PosVal, 1) = 1 Then
                ts = Trim(SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(PosVal, 2))
                Exit For
            End If
        Next

        nearexpirydays = Val(SK_FrmCusparty.Text1.Text)
        ' Formatting and reparsing drops the time part of P_Date. The result is the expiry cutoff:
        ' batches whose ExpDate is on or before this day are not offered.
        seldate = CDate(Format(CDate(P_Date), "dd/MM/yyyy"))

        EntryThroughDC = False
        Dim CurSchemeNo = 0
        Ftype = False
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        ' CntNew starts at the target grid's current row count and rises by one for every row
        ' appended.
        CntNew = P_ListGrid.Rows
        Dim Ftypecnt As Integer = 0
        ' Ftypecnt turns 5 as soon as one ticked order row is found; the value is only a flag.
        ' Because the function exits when it stays 0, the "Ftypecnt = 0 Or" tests below reduce to
        ' "row is ticked".
        For PosVal = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 1) = 1 Then
                Ftypecnt = 5
                Exit For
            End If
        Next
        If Ftypecnt = 0 Then
            MsgBox("Please Select atleast One Order.", MsgBoxStyle.Information)
            SK_FrmCusparty.Close()
            Exit Function
        End If
        If Trim(ts) = "" Then
            MsgBox("Please Select atleast One Godown Name.", MsgBoxStyle.Information)
            SK_FrmCusparty.Close()
            Exit Function
        End If

        varTotalAmt = 0
        ' Builds varPcodeOrderNoStr, the comma list used in the IN clause below. A serial is
        ' appended only when it differs from the previous ticked row's serial. It must also not be
        ' found by InStr anywhere in the text built so far.
        For QIndex = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Ftypecnt = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(QIndex, 1) = 1 Then
                varPcodeOrderNoTEMP = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(QIndex, 2))
                If varPcodeOrderNoTEMP <> varPreOrderNo Then
                    If varPcodeOrderNoStr = "" Then
                        varPcodeOrderNoStr = varPcodeOrderNoTEMP
                    Else
                        varPcodeOrderNo = 0
                        varPcodeOrderNo = InStr(varPcodeOrderNoStr, varPcodeOrderNoTEMP)
                        If varPcodeOrderNo = 0 Then
                            varPcodeOrderNoStr = varPcodeOrderNoStr & "," & varPcodeOrderNoTEMP
                        End If
                    End If
                End If
                varPreOrderNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(QIndex, 2))
            End If
        Next
        ' When Check1 is ticked, a zero order rate is kept as it is instead of being replaced by
        ' the batch's SaleRate.
        If SK_FrmCusparty.Check1.Checked Then asOthAmt = True

        ' Sums quantity × Rate over every line of the chosen orders through the DAO database Db. A
        ' NULL sum, when no lines match, becomes 0.
        strMatrix = "select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & varPcodeOrderNoStr & ")"
        varRecords = Db.OpenRecordset(strMatrix, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(varRecords.Fields("odval").Value) Then
            billamt = Val(varRecords.Fields("odval").Value)
        Else
            billamt = 0
        End If

        ' For quotations whose Form33.Command2 caption reads "&Accept", the target grid is reset
        ' by Rk_ResizeListGrid3 and all totals are blanked. Otherwise rows and totals are added on
        ' top of what the caller already shows.
        If InvoiceType = "QUOT" Then
            If Form33.Command2.Text = "&Accept" Then
                Rk_ResizeListGrid3(Form33)
                P_TxtNitem.Text = ""
                P_TxtAmt.Text = ""
                P_TxtTax.Text = ""
                P_TxtDis.Text = ""
                P_TxtGross.Text = ""
                P_TxtRnd.Text = ""
            End If
        End If

        Dim varMultirate As Boolean = False
        Dim varRefNo As String = String.Empty
        Dim varCode As String = String.Empty
        Dim varSmPrice As String = String.Empty
        ' Main pass: each ticked order line becomes one or more grid rows, one per stock batch it
        ' draws from. Free-product rows follow when a scheme applies.
        For PosVal = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Ftypecnt = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 1) = 1 Then
                varRefNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 19)
                ' Each line overwrites the caller's product-number control and, below, its
                ' quantity control. After the loop they hold the last processed line's values.
                P_CurProductNo.text = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 11))
                varCode = ""
                varCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 20)
                varSno2 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 2))
                ' Grows the return value. The picker rows are ordered by serial, so repeated
                ' serials sit together and collapse. Ticked rows with serials 5, 5 and 7 give
                ' "5,7".
                If varSno2 <> varSno Then
                    If varRemarks = "" Then
                        varRemarks = varSno2
                    Else
                        varRemarks = varRemarks & "," & varSno2
                    End If
                End If

                varSno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 2))
                VarMrp = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 3))
                ProName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 5)
                varProductNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 11))
                varPcode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 12)

                ' When the usepartydetail setting on Mytable328 is above 0, a non-empty party tax
                ' plan from K_Return_TaxPlan replaces the line's own tax code.
                If Mytable328.Fields("usepartydetail").Value > 0 Then
                    calltaxplanno = K_Return_TaxPlan(P_PCODE, varProductNo)
                    If Len(calltaxplanno) > 0 Then
                        varPcode = calltaxplanno
                    End If
                End If
                varCompany = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 13)
                ' Columns 13 and 14 are handed to the party discount lookup as company and group.
                varGroup = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 14)
                varCheckFGProduct = False
                If varIndDisc Then
                    If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 16)) > 0 Then
                        varCheckFGProduct = True
                    End If
                End If
                varGrosscny = 0
                ' The order rate is rounded to two decimals. If it is 0, each batch may replace it
                ' with its SaleRate.
                varGrosscny = Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 15)), "#######0.00")
                ' varordqty is the total number of units to take from stock, remaining plus free.
                ' For example, rQty 8 and free 2 give 10. The same total goes to the caller's
                ' quantity control.
                varordqty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 6)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 16))
                P_Curquotqty.text = varordqty

                varQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 6))
                varFreeQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 16))

                ' The discount outputs are cleared before SK_PartyProdDis_100710 receives them, so
                ' a previous line's values cannot leak into this one.
                FQty = 0
                tDiscPer = 0
                tDiscPer1 = 0
                tDisc2Per = 0
                tDisc = 0
                tdiscount = 0
                varSchemestr = ""
                Call SK_PartyProdDis_100710(asFrm, P_PCODE, varProductNo, varCompany, varGroup, tDiscPer, tDiscPer1, tDisc2Per, tDisc, tdiscount)

                ' An invoice type of 1 uses tDiscPer as the row's discount percent; any other type
                ' uses tDiscPer1.
                If P_InvoiceType = 1 Then
                    FV = tDiscPer
                Else
                    FV = tDiscPer1
                End If

                Disc = varSourceDisc
                SourceDiscDisp1 = varSourceDiscDisp
                SourceDisc1Per = varSourceDiscPer
                SourceDisc1 = varSourceDisc1
                SourceDiscAmt = 0
                strDisc = ""
                varProductSchemestr = ""

                ' With multi-discount on, the two percentages form a string such as "5+2".
                ' MultiDisc turns that string into the single percent FV, and the string itself is
                ' written to column 9. This path starts from tDiscPer1 whatever the invoice type.
                If GetParameterDataTable("multidiscount", False, 0) = True Then
                    varProductSchemestr = Val(tDiscPer1) + Val(SourceDiscDisp1) & "+" & Val(tDisc2Per) + Val(SourceDisc1Per)
                    strDisc = varProductSchemestr
                    FV = MultiDisc(varProductSchemestr) 'Calculate For multi Disc
                End If

                ' Eight query variants, split by whether the order fixed a batch, by negbill and
                ' by the negativebilling parameter. AND binds tighter than OR in SQL, so each half
                ' of the OR repeats every condition. Doubled quotes escape apostrophes in the
                ' batch number. Ordering by entdate takes the oldest stock first.
                If varCode <> "" Then
                    If negbill = 0 Then
                        sq1 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") and batchno='" & Replace(varCode, "'", "''") & "' And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And ExpDate is Null Order BY entdate"
                        Rs.Open(sq1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        If GODOWNNO = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                ' Only batches with positive stock qualify.
                                sq2 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") and batchno='" & Replace(varCode, "'", "''") & "'  And Quantity > (0) And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And Quantity > (0) And ExpDate is Null Order BY entdate"
                                Rs.Open(sq2, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sq3 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "'  And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "'   And ExpDate is Null Order BY entdate"
                                Rs.Open(sq3, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                ' Only batches holding at least the whole line quantity qualify.
                                sq4 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And Quantity >= (" & Val(varordqty) & ") And ExpDate > #" & VB6.Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And Quantity >= (" & Val(varordqty) & ") And ExpDate Is Null Order BY entdate"
                                Rs.Open(sq4, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sql1 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  and batchno='" & Replace(varCode, "'", "''") & "' And ExpDate Is Null Order BY entdate"
                                Rs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        End If
                    End If
                Else
                    If negbill = 0 Then
                        sql2 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And ExpDate is Null Order BY entdate"
                        Rs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        If GODOWNNO = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                sql3 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And Quantity > (0) And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And Quantity > (0) And ExpDate is Null Order BY entdate"
                                Rs.Open(sql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sql4 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ")  And ExpDate is Null Order BY entdate"
                                Rs.Open(sql4, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                sql5 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And Quantity >= (" & Val(varordqty) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And Quantity >= (" & Val(varordqty) & ") And ExpDate Is Null Order BY entdate"
                                Rs.Open(sql5, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                sql6 = "Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And ExpDate Is Null Order BY entdate"
                                Rs.Open(sql6, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                        End If
                    End If
                End If

                ' The static cursor gives a real RecordCount, used both to detect "no batch" and
                ' to compare against the count of empty batches.
                CurRow = Rs.RecordCount
                If CurRow > 0 Then
                    tParty1 = 0
                    ' The line's rate is kept so that each batch starts from the order rate. A
                    ' SaleRate fallback taken for one batch does not carry to the next.
                    varGrosscnyTemp = varGrosscny
                    While Rs.EOF = False
                        varGrosscny = varGrosscnyTemp
                        ' FreeQty holds the batch's stock quantity here, not a free amount.
                        FreeQty = Rs.Fields("Quantity").Value

                        If GetParameterDataTable("negativebilling", False, 0) = True Then
                            ' Under negative billing, a batch at or below zero is treated as
                            ' available. Its quantity becomes the absolute value plus one: -3
                            ' becomes 4 and 0 becomes 1.
                            If Val(FreeQty) <= 0 Then FreeQty = Val(FreeQty) * -1 + 1
                        End If
                        If Val(FreeQty) > 0 Then
                            ' One new target row per batch drawn from. Columns: 0 name, 1 batch, 2
                            ' MRP, 3 rate, 4 quantity, 5 free, 7 discount %, 8 amount, 9 discount
                            ' string, 10 tax code. Further: 12 tDisc, 13 godown, 14 product
                            ' number, 17 discount amount, 18 tax, 22 scheme.
                            P_ListGrid.Rows = P_ListGrid.Rows + 1
                            varRow = P_ListGrid.Rows - 1
                            P_ListGrid.set_TextMatrix(varRow, 0, ProName)

                            P_ListGrid.Col = 0
                            P_ListGrid.Row = varRow
                            P_ListGrid.CellAlignment = 1
                            If asOthAmt = False Then
                                If varGrosscny = 0 Then
                                    varGrosscny = Rs.Fields("SaleRate").Value
                                End If
                            End If

                            P_ListGrid.set_TextMatrix(varRow, 14, Val(varProductNo))
                            P_ListGrid.set_TextMatrix(varRow, 1, Rs.Fields("Batchno").Value)

                            If EntryThroughDC Then
                                varGrosscny = Sk_RateWithoutTax_250310(varGrosscny, varPcode, Rs.Fields("mrp"))
                            End If
                            ' The rate is written as the string from DecimalUpto24Num. Amount and
                            ' tax below use this string rather than the unformatted rate.
                            varSmPrice = DecimalUpto24Num(varGrosscny)
                            P_ListGrid.set_TextMatrix(varRow, 3, varSmPrice)
                            P_ListGrid.set_TextMatrix(varRow, 2, Format(Val(Rs.Fields("mrp").Value), "########0.00"))
                            tmrstrate = varSmPrice
                            tmrstrate1 = Format(Val(Rs.Fields("mrp").Value), "########0.00")

                            ' Takes the smaller of the batch stock and the still-unallocated need,
                            ' varordqty − FQty. BatchNotReceivable 5 means the need is met and the
                            ' batch scan stops. For example, with need 10 and batches of 4 and 9,
                            ' the first row gets 4. The second row gets 6 and the scan ends.
                            If negbill = 0 Then
                                varbillingstk = Rs.Fields("Quantity").Value
                                varfrmeproduct = Val(varordqty) - Val(FQty)

                                If Val(varbillingstk) < Val(varfrmeproduct) Then
                                    varCompQty = varbillingstk
                                    BatchNotReceivable = 0
                                Else
                                    varCompQty = varfrmeproduct
                                    BatchNotReceivable = 5
                                End If
                                varCompQty = Format(Val(CStr(varCompQty)), "########0.00##")
                                varCompQty = Val(CStr(varCompQty))
                                FlexGifttype = 0
                            Else
                                ' Under negative billing, the whole line quantity goes on the
                                ' first qualifying batch and the scan ends there.
                                varCompQty = Format(Val(varordqty), "########0.00##")
                                varCompQty = Val(CStr(varCompQty))
                                FlexGifttype = 0
                                BatchNotReceivable = 5
                            End If
                            If varCheckFGProduct = False Then
                                ' With AutoSchemeSaleFrom 2 the scheme comes from a party/product
                                ' lookup on the allocated quantity. Otherwise it is the batch's
                                ' own "buy+free" Scheme text.
                                If AutoSchemeSaleFrom = 2 Then
                                    varschqty = Sk_PartyProductScheme(P_PCODE, varProductNo, varCompQty, P_Date, 0, 0)
                                Else
                                    varschqty = Rs.Fields("Scheme").Value
                                End If
                            End If
                            ' A scheme of "0" is treated as no scheme.
                            If LTrim(RTrim(varschqty)) = "0" Then varschqty = ""
                            If LTrim(RTrim(varschqty)) <> "" Then
                                If AutoSchemeSaleFrom = 2 Then
                                    ' In this mode the scheme value is a number s. The free units
                                    ' are Fix(s/(q+s)×100), taken out of q. For example, q 100 and
                                    ' s 10 give 9.09, so 9 units become free and 91 stay charged.
                                    FlexGifttype = Val(varschqty) / (Val(CStr(varCompQty)) + Val(varschqty)) * 100
                                    FlexGifttype = Fix(Val(CStr(FlexGifttype)))
                                    varCompQty = Val(CStr(varCompQty)) - Val(CStr(FlexGifttype))
                                Else
                                    ' The scheme text is split on "+" into buy and free counts. It
                                    ' applies only when the allocated quantity exceeds the buy
                                    ' count.
                                    d = Split(varschqty, "+")
                                    varCmpQty = Val(d(0))
                                    varSCHFRee1 = Val(d(1))

                                    If Val(CStr(varCompQty)) > Val(varCmpQty) Then
                                        ' Whole scheme cycles are counted, and the remainder stays
                                        ' charged so the total is preserved. For "10+2" on 25
                                        ' units: cycles Fix(25/12) = 2, charged 20, free 4,
                                        ' leftover 1. The result is charged 21 and free 4.
                                        varToDate = Val(varCmpQty) + Val(varSCHFRee1)
                                        w = Val(CStr(varCompQty)) / Val(varToDate)
                                        w = Fix(Val(w))
                                        varCmpschqty = Val(varCmpQty) * Val(w)
                                        varSchFreeQty = Val(varSCHFRee1) * Val(w)
                                        ab = Val(varCmpschqty) + Val(varSchFreeQty)
                                        m3 = Val(CStr(varCompQty)) - Val(ab)
                                        varCmpschqty = Val(varCmpschqty) + Val(m3)
                                        varCompQty = Val(varCmpschqty)
                                        FlexGifttype = Val(varSchFreeQty)
                                    End If
                                End If
                            End If
                            varBillQty = 0
                            varBillFree = 0
                            ' On this path the whole allocated quantity is charged, and column 5
                            ' shows the scheme's free units. FQty then grows only by the charged
                            ' units, so units moved into the free column still count toward the
                            ' remaining need.
                            If varCheckFGProduct = False Then
                                P_ListGrid.set_TextMatrix(varRow, 4, varCompQty)
                                varBillQty = varCompQty
                                varBillFree = 0
                                P_ListGrid.set_TextMatrix(varRow, 5, FlexGifttype)
                                varNetAmt = Val(CStr(varBillQty)) * Val(CStr(tmrstrate))
                            Else
                                ' The allocation fills the ordered quantity first and the free
                                ' quantity after. With 8 ordered and 2 free, an allocation of 6
                                ' gives 6 and 0, and 9 gives 8 and 1. The remainders carry to the
                                ' next batch through the subtractions below.
                                If Val(CStr(varCompQty)) >= varQty + varFreeQty Then
                                    P_ListGrid.set_TextMatrix(varRow, 4, varQty)
                                    varBillQty = varQty
                                    P_ListGrid.set_TextMatrix(varRow, 5, varFreeQty)
                                    varBillFree = varFreeQty
                                Else
                                    P_ListGrid.set_TextMatrix(varRow, 4, IIf(Val(CStr(varCompQty)) >= varQty, varQty, varCompQty))
                                    varBillQty = IIf(Val(CStr(varCompQty)) >= varQty, varQty, varCompQty)
                                    P_ListGrid.set_TextMatrix(varRow, 5, IIf(Val(CStr(varCompQty)) - varBillQty >= varFreeQty, varFreeQty, Val(CStr(varCompQty)) - varBillQty))
                                    varBillFree = IIf(Val(CStr(varCompQty)) - varBillQty >= varFreeQty, varFreeQty, Val(CStr(varCompQty)) - varBillQty)
                                End If
                                varNetAmt = varBillQty * Val(CStr(tmrstrate))
                            End If
                            FQty = Val(FQty) + (varBillQty + varBillFree)
                            varQty -= varBillQty
                            varFreeQty -= varBillFree
                            varTotalAmt += varNetAmt
                            P_ListGrid.set_TextMatrix(varRow, 8, Format(Val(varNetAmt), "########0.00"))
                            ' The discount is the amount × FV / 100, rounded to two places. For
                            ' example, 1050.00 at 5% gives 52.50.
                            discamount = Val(varNetAmt) * Val(CStr(FV)) / 100
                            discamount = Format(Val(discamount), "########0.00")
                            P_ListGrid.set_TextMatrix(varRow, 7, Format(Val(CStr(FV)), "########0.00"))
                            P_ListGrid.set_TextMatrix(varRow, 17, Format(Val(discamount), "########0.00"))
                            P_ListGrid.set_TextMatrix(varRow, 10, varPcode)
                            P_ListGrid.set_TextMatrix(varRow, 13, ts)
                            If multidiscount = 1 Then
                                P_ListGrid.set_TextMatrix(varRow, 9, strDisc)
                            Else
                                P_ListGrid.set_TextMatrix(varRow, 9, " ")
                            End If
                            P_ListGrid.set_TextMatrix(varRow, 21, " ")
                            P_ListGrid.set_TextMatrix(varRow, 6, " ")
                            P_ListGrid.set_TextMatrix(varRow, 24, " ")
                            P_ListGrid.set_TextMatrix(varRow, 19, " ")
                            If varCheckFGProduct = False Then
                                ' Tax is worked out from the rate, MRP, charged and free units,
                                ' discount percent and tax code of this row.
                                stax = TaxCal(tmrstrate, tmrstrate1, varCompQty, FlexGifttype, FV, varPcode, 0, 0, 0, 0, 0, 0, 0)
                            Else
                                stax = TaxCal(tmrstrate, tmrstrate1, varBillQty, varBillFree, FV, varPcode, 0, 0, 0, 0, 0, 0, 0)
                            End If
                            P_ListGrid.set_TextMatrix(varRow, 18, Format(Val(stax), "########0.00"))
                            ' Column 22 carries the scheme text only when the scheme came from the
                            ' batch.
                            If AutoSchemeSaleFrom = 1 Then
                                P_ListGrid.set_TextMatrix(varRow, 22, varschqty)
                            Else
                                P_ListGrid.set_TextMatrix(varRow, 22, " ")
                            End If
                            P_ListGrid.set_TextMatrix(varRow, 20, " ")
                            P_ListGrid.set_TextMatrix(varRow, 15, Format(Val(damt), "########0.00"))
                            P_ListGrid.set_TextMatrix(varRow, 16, Format(Val(gstamt), "########0.00"))
                            i = Val(tDisc) * Val(CStr(varBillQty))
                            P_ListGrid.set_TextMatrix(varRow, 12, Format(Val(tDisc), "########0.00"))

                            ' Each total reads the text box, adds this row and reformats. Totals
                            ' therefore accumulate across rows and across calls unless the box was
                            ' cleared above.
                            P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                            P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(varNetAmt)
                            P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                            P_TxtTax.Text = Val(P_TxtTax.Text) + Val(stax)
                            P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                            P_TxtDis.Text = Val(P_TxtDis.Text) + Val(discamount)
                            P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                            ' Records the units taken from this batch, charged plus free, against
                            ' the product and batch through asUpdateFakeStockQuantity.
                            asUpdateFakeStockQuantity(Val(varProductNo), Rs.Fields("Batchno").Value, varBillQty + varBillFree, 2)
                            ' Net is amount + tax − discount, recomputed from the running totals
                            ' after every row. Gross shows RoundAmt and Rnd shows RoundAmt −
                            ' NetAmt. Both are Integers, so each assignment converts to a whole
                            ' number.
                            NetAmt = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                            RoundAmt = Val(NetAmt)
                            RoundAmt = RoundAmt + 0.5
                            If Val(RoundAmt) > Val(NetAmt) Then
                                RoundAmt = RoundAmt - 0.5
                            Else
                                RoundAmt = RoundAmt + 0.5
                            End If
                            P_TxtGross.Text = Format(Val(RoundAmt), "###0.00")
                            P_TxtRnd.Text = Val(RoundAmt) - Val(NetAmt)
                            P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                            CntNew = CntNew + 1
                            ' Once a batch has covered the remaining need, no later batch is used
                            ' for this line.
                            If Val(BatchNotReceivable) > 0 Then
                                Exit While
                            End If
                        Else
                            ' Counts batches skipped for having no usable stock.
                            tParty1 = tParty1 + 1
                        End If
                        Rs.MoveNext()
                    End While

                    ' If every batch returned was empty, the line is reported as not imported and
                    ' no scheme free products are added.
                    If tParty1 = CurRow Then
                        MsgBox("Stock Nill for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 2) & vbNewLine & vbNewLine & "Import failed for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(PosVal, 2), MsgBoxStyle.Information, "Import Order")
                    Else
                        ' Free products are looked up only in the party/product scheme mode, and
                        ' only when something was allocated. The result is a list such as
                        ' "45-2::60-1", meaning product 45 ×2 and product 60 ×1.
                        If AutoSchemeSaleFrom = 2 And Val(FQty) > 0 Then
                            varSchemestr = Sk_PartyProductSchemeOther(P_PCODE, varProductNo, FQty, P_Date, 0, 1)
                        Else
                            varSchemestr = ""
                        End If

                        If LTrim(RTrim(varSchemestr)) <> "" Then
                            varSch = Split(varSchemestr, "::")

                            varordqty = 0
                            varProductNo = 0

                            For K10 = LBound(varSch) To UBound(varSch)
                                varTempDisc = Split(varSch(K10), "-")
                                ' varProductNo and varordqty are reused for the free product. The
                                ' next line reloads them from the picker, so the overwrite stays
                                ' inside this iteration.
                                varProductNo = varTempDisc(0)
                                varordqty = varTempDisc(1)
                                ProName = SK_CodeStr("Pname", "Pno1", Val(varProductNo), "Product", G_Con)
                                varordqty = Format(Val(varordqty), "########0.00")
                                varordqty = Val(varordqty)
                                ' Entries with a zero quantity are skipped without a query.
                                If Val(varordqty) > 0 Then
                                    If negbill = 0 Then
                                        Rs1.Open("Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And ExpDate is Null Order BY entdate", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                                    Else
                                        Rs1.Open("Select * From Stock Where Pno1 = (" & Val(varProductNo) & ") And Quantity >= (" & Val(varordqty) & ") And ExpDate > #" & Format(seldate, "MM/dd/yyyy") & "# Or Pno1 = (" & Val(varProductNo) & ") And Quantity >= (" & Val(varordqty) & ") And ExpDate Is Null Order BY entdate", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                                    End If
                                    CurRow = Rs1.RecordCount
                                    ' A free product goes on a single row against its oldest
                                    ' qualifying batch. It shows quantity 0 and the free amount in
                                    ' column 5, and money columns are zeroed. It counts as an item
                                    ' but adds nothing to the amount totals.
                                    If CurRow > 0 Then
                                        P_ListGrid.Rows = P_ListGrid.Rows + 1
                                        varRow = P_ListGrid.Rows - 1
                                        P_ListGrid.set_TextMatrix(varRow, 0, ProName)
                                        P_ListGrid.set_TextMatrix(varRow, 14, Val(varProductNo))
                                        P_ListGrid.set_TextMatrix(varRow, 1, Rs1.Fields("Batchno").Value)
                                        P_ListGrid.set_TextMatrix(varRow, 4, "0")
                                        P_ListGrid.set_TextMatrix(varRow, 5, Val(varordqty))
                                        P_ListGrid.set_TextMatrix(varRow, 8, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 7, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 14, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 9, " ")
                                        P_ListGrid.set_TextMatrix(varRow, 15, " ")
                                        P_ListGrid.set_TextMatrix(varRow, 16, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 21, " ")
                                        P_ListGrid.set_TextMatrix(varRow, 18, " ")
                                        P_ListGrid.set_TextMatrix(varRow, 10, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 11, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 27, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 22, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 13, "0.00")
                                        P_ListGrid.set_TextMatrix(varRow, 250, "0.00")
                                        P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                                        CntNew = CntNew + 1
                                    Else
                                        MsgBox(ProName & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)
                                    End If
                                    ' Rs1 is closed after each free product so that it can be
                                    ' reopened for the next one.
                                    Rs1.Close()
                                End If
                            Next K10
                        End If
                    End If
                Else
                    ' No batch passed the query at all, so the line is skipped with a message.
                    If negbill = 1 Then
                        MsgBox("Product :" & ProName & " has no stock!" + Chr(13) + "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    Else
                        MsgBox("Product :" & ProName & " has Nill Stock!" + Chr(13) + "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    End If
                End If
                ' Rs is closed at the end of each line so that the next line can reopen it with
                ' its own query.
                Rs.Close()
            End If
        Next PosVal

        ' The picker is closed only after every line has been processed, because the loop reads
        ' its grid row by row.
        SK_FrmCusparty.Close()
        varTempDisc = Nothing
        K10 = Nothing
        varSch = Nothing
        RoundAmt = Nothing
        NetAmt = Nothing
        i = Nothing
        gstamt = Nothing
        damt = Nothing
        stax = Nothing
        discamount = Nothing
        varNetAmt = Nothing
        m3 = Nothing
        ab = Nothing
        varSchFreeQty = Nothing
        varCmpschqty = Nothing
        w = Nothing
        varToDate = Nothing
        varSCHFRee1 = Nothing
        varCmpQty = Nothing
        d = Nothing
        varschqty = Nothing
        BatchNotReceivable = Nothing
        varfrmeproduct = Nothing
        varbillingstk = Nothing
        varRow = Nothing
        FreeQty = Nothing
        CurRow = Nothing
        varProductSchemestr = Nothing
        strDisc = Nothing
        SourceDiscAmt = Nothing
        SourceDisc1 = Nothing
        SourceDisc1Per = Nothing
        SourceDiscDisp1 = Nothing
        Disc = Nothing
        varSchemestr = Nothing
        tdiscount = Nothing
        tDisc = Nothing
        tDisc2Per = Nothing
        tDiscPer1 = Nothing
        tDiscPer = Nothing
        FQty = Nothing
        varordqty = Nothing
        varIndDisc = Nothing
        varGroup = Nothing
        varCompany = Nothing
        calltaxplanno = Nothing
        varProductNo = Nothing
        ProName = Nothing
        VarMrp = Nothing
        varSno = Nothing
        varSno2 = Nothing
        billamt = Nothing
        varPreOrderNo = Nothing
        varPcodeOrderNo = Nothing
        varPcodeOrderNoStr = Nothing
        varPcodeOrderNoTEMP = Nothing
        QIndex = Nothing
        varTotalAmt = Nothing
        PosVal = Nothing
        Ftypecnt = Nothing
        CntNew = Nothing
        CurSchemeNo = Nothing
        seldate = Nothing
        GODOWNNO = Nothing
        sap3 = Nothing
        sap2 = Nothing
        sap1 = Nothing
        Str = Nothing
        multidiscount = Nothing
        negbill = Nothing
        nearexpirydays = Nothing
        AutoSchemeSaleFrom = Nothing
        ts = Nothing
        varRecords = Nothing
        Rs = Nothing
        Rs1 = Nothing
        varSummarychk = Nothing
        sqlGrp1 = Nothing
        sqlGrp2 = Nothing
        sqlGrp3 = Nothing
        FieldVal = Nothing
        varSMShowmode = Nothing
        strOrderSummary = Nothing
        strGodward = Nothing
        strGodwardVal = Nothing
        strGodwardHead = Nothing
        strGodwardSeek = Nothing
        ArrCol1 = Nothing
        ArrCol2 = Nothing
        ArrCol3 = Nothing
        ArrCol4 = Nothing
        EntryThroughDC = Nothing
        Ftype = Nothing
        varSourceDisc = Nothing
        varSourceDiscDisp = Nothing
        varSourceDiscPer = Nothing
        varSourceDisc2 = Nothing
        varSourceDisc1 = Nothing
        varSourceDisc3 = Nothing
        asOthAmt = Nothing
        varMultirate = Nothing
        varRefNo = Nothing
        varCode = Nothing
        varGrosscny = Nothing
        varCheckFGProduct = Nothing
        varQty = Nothing
        varFreeQty = Nothing
        tParty1 = Nothing
        varGrosscnyTemp = Nothing
        varSmPrice = Nothing
        varBillQty = Nothing
        varBillFree = Nothing
        strMatrix = Nothing
        sq1 = Nothing
        sq2 = Nothing
        sq3 = Nothing
        sq4 = Nothing
        sql1 = Nothing
        sql2 = Nothing
        sql3 = Nothing
        sql4 = Nothing
        sql5 = Nothing
        sql6 = Nothing
        sql = Nothing
        ' Serials are added only when a ticked row's serial differs from the previous ticked
        ' row's. For example, ticked rows with serials 5, 5 and 7 return "5,7".
        Return varRemarks
    End Function
End Module
