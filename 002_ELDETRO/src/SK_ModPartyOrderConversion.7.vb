' Moves pending packing-slip or challan lines for one party into an invoice being built on a
' calling form, and returns a comma-separated list of the pack numbers that were used. It first
' reads settings from the Parameter table. If no party code is given, it asks the user to pick a
' party. It then shows the party's unconverted pack lines in SK_FrmCusparty, and each chosen line
' is copied into both ConvertGrid and P_ListGrid. The running totals in the caller's text boxes
' are updated as each line is added. In sector 5, multi-unit data for each chosen pack is loaded
' into dtMunit at the end.
Partial Module Sk_ModPartyOrderConversion
    Function P_GetPartyPackDetail_210511_Grid(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef ConvertGrid As Object = Nothing, Optional ByRef P_Invno As Object = Nothing, Optional ByRef P_Invtype As Object = Nothing, Optional ByRef asShowAllPartiesChallan As Int16 = Nothing, Optional ByRef dtMunit As DataTable = Nothing)
        ' Any runtime error jumps to the handler at the end, which resumes at the next statement,
        ' so a bad row or field does not stop the loop.
        On Error GoTo err_P_GetPartyPackDetail_210511_Grid
        Dim PackInvNo As Integer, pbatch As Integer
        Dim GrPack As Object, GrPackId As Integer
        Dim LessRate As Double, SchemeRate As Double
        Dim RoundedAmount As Double, GrossAmount As Double, NetAmount As Double
        Dim RateText As String = String.Empty
        Dim TaxText As String = String.Empty
        Dim Flag3 As Integer
        Dim SchemeLsD1 As Double, LsM As Double, LsF As Double, Lessextrascheme As Double
        Dim fst As Integer, Add6 As Integer, Add5 As Integer, Less As Integer
        Dim Add As Double, repqty As Double, Exc As Double, FlatRate As Double, NRate As Double
        Dim ProdPos As Integer
        Dim conprice As Double
        Dim GodownName As String = String.Empty
        Dim Amount As Double, Tax As Double, Discount As Double, SCH As Double
        Dim OrgRate As Object
        Dim ExpiryValue As Double
        Dim BatchNo As String = String.Empty
        Dim PackNetAmount As Double
        Dim Pno1 As String = String.Empty
        Dim xDate As Date
        Dim FreeQty As Double, Qty As Double
        Dim ProductName As String = String.Empty
        Dim PackSno As String = String.Empty
        Dim CurPackNo As Object
        Dim ConvRow As Integer
        Dim TotSales As Double
        Dim d3 As Integer
        Dim LsD1 As String = String.Empty
        Dim LsS As String = String.Empty
        Dim xR As Integer
        Dim TotalAmount As Double
        Dim k As Integer, listGridPos As Integer
        Dim listGridRow As Double
        Dim BatchToPrint As String = String.Empty
        Dim v31 As String = String.Empty
        Dim v21 As String = String.Empty
        Dim v11 As String = String.Empty
        Dim vj As String = String.Empty
        Dim Vz As String = String.Empty
        Dim Vy As String = String.Empty
        Dim Vx As String = String.Empty
        Dim Ch As String = String.Empty
        Dim xJustify As String = String.Empty
        Dim Wd As String = String.Empty
        Dim Vt As String = String.Empty
        Dim PendingCount As String = String.Empty
        Dim Str As String = String.Empty
        Dim RsMultiDis As Integer, RsCancel As Integer
        Dim nearexpirydays As String = String.Empty
        Dim AutoSchemeSaleFrom As String = String.Empty
        Dim FltRate As String = String.Empty
        Dim StaxAmount As Integer
        Dim rstgst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Msk As New ADODB.Recordset
        Dim Msk1 As New ADODB.Recordset
        Dim pRate As Double, MRP As Double, DiscPer As Double
        Dim TaxPer As String = String.Empty
        Dim Struq As String = String.Empty
        Struq = "Select * From Parameter"
        ' Only the current, first row of Parameter is read, and the recordset is closed before Msk
        ' is reused for the pack-line query.
        Msk.Open(Struq, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not IsDBNull(Msk.Fields("AutoSchemeSaleFrom").Value) Then
            AutoSchemeSaleFrom = Msk.Fields("AutoSchemeSaleFrom").Value
        Else
            AutoSchemeSaleFrom = ""
        End If

        If Not IsDBNull(Msk.Fields("nearexpirydays").Value) Then
            nearexpirydays = Msk.Fields("nearexpirydays").Value
        Else
            nearexpirydays = ""
        End If
        If Msk.Fields("negativebilling").Value = True Then RsCancel = 1 Else RsCancel = 0
        If Msk.Fields("multidiscount").Value = True Then RsMultiDis = 1 Else RsMultiDis = 0
        If Not Msk Is Nothing Then Msk.Close()
        Dim reccount As Int32
        ' Only in show-all mode is ConvertGrid's existing row count captured; that count blocks a
        ' second conversion further down.
        If asShowAllPartiesChallan = 1 Then
            reccount = ConvertGrid.rows
        End If

        Dim exp As String = String.Empty
        ' The Entrytype filter is -1 for SALE invoices and 0 for every other invoice type, so
        ' sales and other documents draw from different pack lines.
        exp = " -1 "
        If P_Invtype <> "SALE" Then exp = " 0 "

        Dim pCond As String = String.Empty
        pCond = ""
        Dim sstr As String
        Dim Disc1 As Double, Disc2 As Double
        Dim transactionVarietyMuntl As String
        Dim mUC As pmsClsMultiUnit_UC
        Dim repSales As String
        Dim ListRow As Integer
        Dim GrPackKey As String
        Dim TOutPos As Integer
        ' With no party code, this lists each party that has unconverted pack lines on or before
        ' P_Date, with a count of those lines, and lets the user choose one.
        If Val(P_PCODE) = 0 Then
            Str = "SELECT party.pname, party.pcode,count(pack.invno) as Tot  FROM (Pack INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) inner join party on pack.pcode=party.pcode  Where Pack.[invdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "#  And (Packdetail.quantity+Packdetail.FreeQuantity+Packdetail.repqty) > Packdetail.ConvQty And Packdetail.Entrytype = " & exp & " Group by party.pname, party.pcode  Order By party.Pname"
            Vt = "PARTY NAME,P.CODE,TOT PACK"
            Wd = "3000,800,1500"
            xJustify = "1,1,7"
            Sk_LoadCusparty(Str, 0, Vt, Wd, xJustify, 2, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                SK_FrmCusparty.Close()
                Exit Function
            Else
                ' Grid column 1 holds the selection flag and column 3 the party code, because the
                ' query's columns start at column 2; the first flagged row wins.
                For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1)) = 1 Then
                        P_PCODE = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 3)
                        Exit For
                    End If
                Next k
            End If
            SK_FrmCusparty.Close()
            ' P_PCODE is ByRef, so the party picked here is also passed back to the caller;
            ' picking nothing ends the function, which then returns Nothing.
            If Val(P_PCODE) = 0 Then
                MsgBox("You Have Not Selected Any Party To Convert!", MsgBoxStyle.Information)
                Exit Function
            End If
        End If
        ' pCond is the SQL comparison on Pack.Pcode that goes into the detail query, such as "
        ' =15" for party 15.
        If asShowAllPartiesChallan = 1 Then
            If Val(P_PCODE) = 0 Then
                pCond = " >" & Val(P_PCODE)
                SK_FrmCusparty.Command1.Enabled = False
            Else
                pCond = " =" & Val(P_PCODE)
                SK_FrmCusparty.Command1.Enabled = True
            End If
        Else
            pCond = " =" & Val(P_PCODE)
            SK_FrmCusparty.Command1.Enabled = True
        End If
        ' Any row already present in ConvertGrid in show-all mode means a conversion was done for
        ' this invoice, so the function exits before any query runs.
        If reccount > 0 Then
            MsgBox("Packing Slip / Challan Already Converted in this Invoice ", MsgBoxStyle.Information)
            Exit Function
        End If

        ' A line is still pending while quantity plus free plus replacement quantity is greater
        ' than ConvQty. Lines are ordered by product, then pack date, then pack number, and the
        ' column order here sets the grid column indexes read further down.
        Str = "SELECT product.pname, (Packdetail.quantity) As Qty, Packdetail.freequantity as Free, Pack.Invno, format(Pack.Invdate,'dd/MM/yyyy'),Product.Pno1 As Pno1,FORMAT(packdetail.NetAmount,'########0.00') as NetAmount ,packdetail.batchno,format(packdetail.mrp,'#####0.00') as Mrp,packdetail.expdate,format(packdetail.rate,'########0.00####') as Rate, format(packdetail.orgrate,'#########0.00####') as OrgRate,packdetail.scheme,packdetail.discountper,packdetail.discount,packdetail.tax,packdetail.amount,packdetail.batchtoprint,packdetail.godownname,packdetail.discountrs,packdetail.productpos,packdetail.netrate,packdetail.TaxPer,packdetail.flatrate,packdetail.excise,packdetail.repqty,product.pack2,packdetail.discount1 As Disc1,packdetail.discount2 As Disc2  FROM (Pack INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) INNER JOIN product ON Packdetail.pno1 = product.pno1  Where Pack.Pcode " & pCond & " And Pack.[invdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "#  And (Packdetail.quantity+Packdetail.FreeQuantity+Packdetail.repqty) > Packdetail.ConvQty And Packdetail.Entrytype = " & exp & " Order By Product.Pname,Pack.invdate,val(Pack.invno)"

        PendingCount = 0
        Msk.Open(Str, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' A static cursor is opened so that RecordCount gives the real number of pending lines,
        ' not -1.
        PendingCount = Msk.RecordCount
        If PendingCount <= 0 Then
            MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Exit Function
        Else
            Vt = "Product NAME,QTY,FREE,PACK NO,DATE,NET AMT"
            Wd = "3000,800,900,1000,900,1,1100,1100"
            xJustify = "1,7,7,1,1,1,7,1,1"

            Ch = "|SL|FIFO BATCH,SINGLE BATCH"
            Vx = "SELECT"
            Vy = "3000"
            Vz = "1"

            vj = "EXCLUDE NEAR EXPIRY"
            v11 = "SELECT"
            v21 = "3000"
            v31 = "1"
            sstr = String.Empty
            sstr = "NEAR EXPIRY DAYS|$|" & Val(nearexpirydays)
            Sk_LoadCusparty(Str, 0, Vt, Wd, xJustify, 1, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' If the form's cbCheckReject box is still unchecked after the dialog, the form is
            ' closed and the function returns without touching any grid.
            If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
                SK_FrmCusparty.Close()
                Exit Function
            Else
                If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
            End If
            ' Overwrites the parameter value with whatever is in the dialog's Text1 box.
            nearexpirydays = Val(SK_FrmCusparty.Text1.Text)
            listGridRow = P_ListGrid.rows
            listGridPos = 0
            ' listGridPos becomes 5 as soon as one row is flagged. If it stays 0, the loops below
            ' take every listed row instead of only the flagged ones.
            For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1)) = 1 Then
                    listGridPos = 5
                    Exit For
                End If
            Next k
            TotalAmount = 0
            transactionVarietyMuntl = String.Empty
            mUC = New pmsClsMultiUnit_UC

            ' Builds LsD1 from the pack numbers in column 5. Suppose the rows read 12, 12, 14, 12:
            ' pbatch skips the repeated 12 right after the first, InStr skips the later 12, and
            ' the result is "12,14".
            For xR = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If listGridPos = 0 Or CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(xR, 1)) = 1 Then
                    LsS = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(xR, 5))
                    If CDbl(LsS) <> pbatch Then
                        If LsD1 = "" Then
                            LsD1 = LsS
                        Else
                            d3 = 0
                            d3 = InStr(LsD1, LsS)
                            If d3 = 0 Then LsD1 = LsD1 & "," & LsS
                        End If
                    End If
                    pbatch = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(xR, 5))
                End If
            Next

            repSales = String.Empty
            ' The collected numbers are matched against orderindetail.sno, and the sum of quantity
            ' times rate across those rows is kept in TotSales. A null sum becomes 0.
            repSales = "select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & LsD1 & ")"
            rstgst = pms.Db.OpenRecordset(repSales, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rstgst.Fields("odval").Value) Then
                TotSales = Val(rstgst.Fields("odval").Value)
            Else
                TotSales = 0
            End If
            ' ConvertGrid gets seven columns: pack number, product number, batch, total quantity,
            ' product position, invoice number and invoice type.
            ConvertGrid.set_cols(7)
            ConvRow = 0
            GrPackKey = String.Empty
            For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If listGridPos = 0 Or CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1)) = 1 Then
                    CurPackNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 5))
                    ' PackSno gains an entry whenever the pack number differs from the previous
                    ' row's. Because rows are sorted by product first, a pack that appears again
                    ' under a later product is added again.
                    If CurPackNo <> PackInvNo Then
                        If PackSno = "" Then
                            PackSno = CurPackNo
                        Else
                            PackSno = PackSno & "," & CurPackNo
                        End If
                    End If
                    ' The row count grows before writing, but writing starts at ConvRow 0, so each
                    ' new line lands one row above the row just added.
                    ConvertGrid.rows = ConvertGrid.rows + 1
                    ProductName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 2)
                    Qty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 3))
                    FreeQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 4))
                    PackInvNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 5))
                    ' Columns 2 to 30 follow the SELECT list of the detail query, in order. Column
                    ' 11 is expdate, 18 is amount, 21 is discountrs and 28 is pack2.
                    xDate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 6)
                    Pno1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 7))
                    PackNetAmount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 8))
                    BatchNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 9)
                    MRP = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 10))
                    ExpiryValue = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 11)
                    pRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 12))
                    OrgRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 13))
                    SCH = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 14)
                    DiscPer = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 15))
                    Discount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 16))
                    Tax = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 17))
                    Amount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 18))
                    BatchToPrint = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 19)
                    GodownName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 20)
                    conprice = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 21))
                    ProdPos = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 22))
                    NRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 23))
                    TaxPer = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 24)
                    FlatRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 25))
                    Exc = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 26))
                    repqty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 27))
                    transactionVarietyMuntl = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 28))
                    Disc1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 29))
                    Disc2 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 30))

                    ConvertGrid.set_TextMatrix(ConvRow, 0, PackInvNo)
                    ConvertGrid.set_TextMatrix(ConvRow, 1, Pno1)
                    ConvertGrid.set_TextMatrix(ConvRow, 2, BatchNo)
                    ' Stores the whole quantity taken from the pack line; for example, 10 sold
                    ' plus 2 free plus 1 replacement gives 13.
                    ConvertGrid.set_TextMatrix(ConvRow, 3, Val(Qty) + Val(FreeQty) + Val(repqty))
                    ConvertGrid.set_TextMatrix(ConvRow, 4, ProdPos)
                    ConvertGrid.set_TextMatrix(ConvRow, 5, P_Invno.Text)
                    ConvertGrid.set_TextMatrix(ConvRow, 6, P_Invtype)

                    Add = 0
                    Less = 0
                    Add5 = 0
                    Add6 = 0
                    ' conprice is reset here after being read from column 21, so list column 22
                    ' always receives 0.00.
                    conprice = 0
                    fst = 0
                    FltRate = ""
                    Lessextrascheme = LessRate
                    LsF = Disc1
                    LsM = Disc2
                    SchemeLsD1 = SchemeRate
                    Flag3 = 0
                    TaxText = ""
                    RateText = ""

                    ' The caller's grid layout is adjusted for the invoice type before each new
                    ' list row is appended.
                    If P_Invtype = "SALE" Then
                        Call DistributionGridResize(asFrm)
                    ElseIf P_Invtype = "TOUT" Then
                        Call TransferOutGridResize(asFrm)
                    End If
                    P_ListGrid.rows = P_ListGrid.rows + 1
                    ListRow = P_ListGrid.rows - 1
                    P_ListGrid.set_TextMatrix(ListRow, 0, ProductName)
                    P_ListGrid.Set_TextMatrix(ListRow, 23, Val(Pno1))
                    P_ListGrid.set_TextMatrix(ListRow, 1, BatchNo)
                    P_ListGrid.set_TextMatrix(ListRow, 3, pms.DecimalUpto24Num(pRate))
                    P_ListGrid.set_TextMatrix(ListRow, 2, Format(MRP, "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 4, Qty)
                    P_ListGrid.set_TextMatrix(ListRow, 5, FreeQty)
                    ' List column 8 takes the pack line's amount field, while its netamount field
                    ' goes to column 11.
                    NetAmount = Amount
                    TotalAmount = TotalAmount + NetAmount
                    P_ListGrid.set_TextMatrix(ListRow, 8, Format(Val(NetAmount), "########0.00"))
                    ' Assigning the formatted text back to a Double rounds the discount to two
                    ' decimals before it is shown and added to the total.
                    Discount = Format(Val(Discount), "########0.00")
                    P_ListGrid.set_TextMatrix(ListRow, 7, Format(Val(DiscPer), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 14, Format(Val(Discount), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 9, TaxPer)
                    P_ListGrid.set_TextMatrix(ListRow, 15, GodownName)
                    P_ListGrid.set_TextMatrix(ListRow, 17, BatchToPrint)
                    P_ListGrid.set_TextMatrix(ListRow, 19, FlatRate)
                    P_ListGrid.set_TextMatrix(ListRow, 6, repqty)
                    P_ListGrid.set_TextMatrix(ListRow, 30, " ")
                    P_ListGrid.set_TextMatrix(ListRow, 31, " ")
                    GrPackKey = ""
                    GrPackKey = CStr(GrPack) & ":" & GrPackId & ":" & Qty & ":" & FreeQty & ":" & repqty
                    P_ListGrid.set_TextMatrix(ListRow, 32, PackInvNo)
                    P_ListGrid.set_TextMatrix(ListRow, 20, " ")
                    P_ListGrid.set_TextMatrix(ListRow, 26, " ")
                    ' Column 59 is left blank while the form is in Accept mode and set to "N"
                    ' otherwise, for SALE only.
                    If P_Invtype = "SALE" Then
                        If asFrm.Command2.Text = "&Accept" Then
                            P_ListGrid.Set_TextMatrix(ListRow, 59, "")
                        Else
                            P_ListGrid.Set_TextMatrix(ListRow, 59, "N")
                        End If
                    End If
                    Dim SalePos As Integer
                    SalePos = ListRow
                    ' Column 24 holds the sale position. In Accept mode it is the new row index.
                    ' In Modify mode it is the txtProdPos value if one is given; otherwise it is
                    ' the previous row's column 24 plus one, so a previous 7 becomes 8.
                    If P_Invtype = "SALE" Then
                        If asFrm.Command2.Text = "&Accept" Then
                        ElseIf asFrm.Command2.Text = "&Modify" Then
                            If asFrm.txtProdPos.Text <> "" Then
                                SalePos = asFrm.txtProdPos.Text
                            Else
                                SalePos = P_ListGrid.get_TextMatrix(ListRow - 1, 24)
                                SalePos = SalePos + 1
                            End If
                        End If

                        ' txtProdPos is cleared after each row, so a typed position applies only
                        ' to the first converted line.
                        asFrm.txtProdPos.Text = ""
                        P_ListGrid.set_TextMatrix(ListRow, 24, SalePos)
                    End If

                    P_ListGrid.set_TextMatrix(ListRow, 16, Format(Val(Tax), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 21, SCH)
                    P_ListGrid.set_TextMatrix(ListRow, 18, OrgRate)
                    P_ListGrid.set_TextMatrix(ListRow, 10, Format(Val(NRate), "########0.00#####"))
                    P_ListGrid.set_TextMatrix(ListRow, 11, Format(Val(PackNetAmount), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 27, Format(Val(Exc), "########0.00"))
                    StaxAmount = 0
                    P_ListGrid.set_TextMatrix(ListRow, 22, Format(Val(conprice), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 13, Format(Val(StaxAmount), "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 25, Format(0, "########0.00"))
                    P_ListGrid.set_TextMatrix(ListRow, 40, "N")
                    P_ListGrid.set_TextMatrix(ListRow, 46, Disc1)
                    P_ListGrid.set_TextMatrix(ListRow, 48, Disc2)
                    TOutPos = ListRow
                    ' In TOUT Modify mode without a typed position, TOutPos reads the previous
                    ' row's column 24, but the value written is ListRow - 1 + 1, which is the new
                    ' row index.
                    If P_Invtype = "TOUT" Then
                        If asFrm.Command2.Text = "&Accept" Then
                            P_ListGrid.set_TextMatrix(ListRow, 24, TOutPos)
                        Else
                            If asFrm.Command2.Text = "&Modify" Then
                                If asFrm.txtProdPos.Text <> "" Then
                                    TOutPos = asFrm.txtProdPos.Text
                                    P_ListGrid.set_TextMatrix(ListRow, 24, TOutPos)
                                Else
                                    Dim xr2 As Integer = ListRow - 1
                                    TOutPos = P_ListGrid.get_TextMatrix(xr2, 24)
                                    xr2 = xr2 + 1
                                    P_ListGrid.set_TextMatrix(ListRow, 24, xr2)
                                End If
                            End If
                        End If
                        asFrm.txtProdPos.Text = ""
                    End If
                    ' Column 60 plays the same Accept-versus-other role for TOUT rows that column
                    ' 59 plays for SALE rows.
                    If P_Invtype = "TOUT" Then
                        If asFrm.Command2.Text = "&Accept" Then
                            P_ListGrid.Set_TextMatrix(ListRow, 60, "")
                        Else
                            P_ListGrid.Set_TextMatrix(ListRow, 60, "N")
                        End If
                    End If
                    P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1

                    ' Each total is built from its own formatted text box, so the boxes themselves
                    ' hold the running state across rows and across earlier calls.
                    P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(NetAmount)
                    P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                    P_TxtTax.Text = Val(P_TxtTax.Text) + Val(Tax)
                    P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                    P_TxtDis.Text = Val(P_TxtDis.Text) + Val(Discount)
                    P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")

                    ' The gross figure is recomputed from the full running totals after every row,
                    ' so it always reflects all lines added so far.
                    GrossAmount = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                    ' Rounds to the nearest whole number, with halves going up. For 123.40, 123.5
                    ' is greater, so the result is 123.00. For 123.70 or 123.50, the value goes up
                    ' to 124.00.
                    RoundedAmount = Fix(Val(GrossAmount))
                    RoundedAmount = RoundedAmount + 0.5
                    If Val(RoundedAmount) > Val(GrossAmount) Then
                        RoundedAmount = RoundedAmount - 0.5
                    Else
                        RoundedAmount = RoundedAmount + 0.5
                    End If
                    P_TxtGross.Text = Format(Val(RoundedAmount), "###0.00")
                    ' The round-off is the rounded gross minus the actual gross, for example
                    ' 123.00 - 123.40 = -0.40.
                    P_TxtRnd.Text = Val(RoundedAmount) - Val(GrossAmount)
                    P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                    listGridRow = listGridRow + 1
                    ConvRow = ConvRow + 1
                End If
            Next

            '----------------multiunit-18/09/2014--------------------
            If pms.sectorId = 5 Then
                ' Each pack number in PackSno is passed separately to the multi-unit loader, with
                ' the fixed arguments "1201" and "OutDetailVariety", to fill dtMunit. A single
                ' number with no comma is passed unchanged.
                If PackSno.Contains(",") Then
                    Dim SplitArray() As String = Split(PackSno, ",")
                    For Each prsNo As String In SplitArray
                        mUC.dmFillMultiUnitDatatableFromExistingBill(dtMunit, prsNo, "1201", "OutDetailVariety")
                    Next
                Else
                    mUC.dmFillMultiUnitDatatableFromExistingBill(dtMunit, PackSno, "1201", "OutDetailVariety")
                End If
            End If
            '--------------end18/09/2014------------------------------------
        End If
        ' The selection form is closed on the normal path too, and PackSno is returned. It is
        ' empty if the loop added no rows.
        SK_FrmCusparty.Close()
        P_GetPartyPackDetail_210511_Grid = PackSno
        Exit Function

' Resume Next continues at the statement after the one that failed, so a later error can still
' reach the normal return.
err_P_GetPartyPackDetail_210511_Grid:
        Resume Next
    End Function
End Module
