' Fills a batch-picker grid on a purchase-order form with the stored stock batches of the entered
' product, works out the tax and net figures of the line being entered, totals the item list into
' summary boxes and reads two company-order settings. Data comes from shared recordsets and table
' objects on pms, from a parameter2 settings table and from a transferindetail table. The routines
' talk to each other through the form's text boxes: the batch grid writes Text6, which
' CompanyorderInCal passes to TaxCal. rKCompanyOrdercountItem writes subtotals that
' rKCompanyorderCalcTotal reads back, so the totals routine must run after it. Every routine uses
' On Error Resume Next, so a failing statement is skipped silently and the next one still runs.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Environment
Imports System.Drawing.Printing
Imports com.google.zxing
Partial Module Module15
    ''' <summary>
    ''' Lists every stock batch of the product number in txtpno, one grid row per batch. Columns
    ''' that the purchase settings turn off get width 1 instead of being removed, so each column
    ''' keeps the same index as its header.
    ''' </summary>
    Public Sub PurchaseOrderFormBatchShow(ByVal Form1001 As Form1001)
        ' A field read that fails, for example on a null value, skips only that statement, so the
        ' cell is left blank and the loop carries on.
        On Error Resume Next
        Dim rsMyRecord As ADODB.Recordset
        Dim cntrow, AddCol As Integer
        Dim temppno As Long
        Dim MyId As Object
        ' Headers are stored from index 1: 11 of them when expiry dates are in use, 10 when they
        ' are not.
        Dim myarray(12) As String
        Dim strsql, displayname, Tempprdname As String
        Dim pbatches As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Prate As Boolean = False
        Dim othercol As Integer = 0

        ' Setting Index picks the index that later Seek calls on these table objects search.
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"

        With Form1001
            Tempprdname = .txtPrdName.Text

            ' With no product name there is nothing to look up, so no grid is shown.
            If Tempprdname = "" Then
                Exit Sub
            End If

            ' Val gives 0 for text that is not numeric, so the stock query then asks for pno1=0.
            temppno = Val(.txtpno.Text)
            displayname = LTrim(RTrim(Tempprdname))

            ' The three display settings come back in one union query, and each row is tagged with
            ' TYPE so the loop below can tell them apart.
            strsql = "select 'PRATE' as TYPE, FieldValue1 from parameter2 where FieldName1='PURCHASERATE' And FiledUsedName='Purchase'" & _
                     " Union All select 'SCH' as TYPE, FieldValue1 from parameter2 where FieldName1='SCHEME' And FiledUsedName='Purchase'" & _
                     " Union All select 'NETRT' as TYPE, FieldValue1 from parameter2 where FieldName1='NETRATE' And FiledUsedName='Purchase'"
            rsMyRecord = New ADODB.Recordset
            rsMyRecord.Open(strsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Dim netratincal As Boolean = False
            Prate = False
            Dim sch As Boolean = False
            ' When no setting rows exist at all, the purchase-rate, scheme and net-rate columns
            ' are all shown. When only some rows exist, the missing flags stay False and their
            ' columns are hidden.
            If rsMyRecord.RecordCount > 0 Then
                rsMyRecord.MoveFirst()
                Do Until rsMyRecord.EOF
                    If rsMyRecord.Fields("TYPE").Value = "PRATE" Then
                        ' -1 is the Access/VB value for True; any other value leaves the flag
                        ' False.
                        If rsMyRecord.Fields("FieldValue1").Value = -1 Then
                            Prate = True
                        End If
                    ElseIf rsMyRecord.Fields("TYPE").Value = "SCH" Then
                        If rsMyRecord.Fields("FieldValue1").Value = -1 Then
                            sch = True
                        End If
                    ElseIf rsMyRecord.Fields("TYPE").Value = "NETRT" Then
                        If rsMyRecord.Fields("FieldValue1").Value = -1 Then
                            netratincal = True
                        End If
                    End If
                    rsMyRecord.MoveNext()
                Loop
            Else
                netratincal = True
                Prate = True
                sch = True
            End If
            pms.mytemp = Nothing
            ' Loads the product's batches from stock, highest pno2 first, which is also the grid
            ' row order.
            pms.mytemp = pms.Db.OpenRecordset("select pno1,mfgdate,expdate,batchno,quantity,ActualRate,excise,PRateWExcise,purchaserate,salerate,mrp,msrrate,instrate,netrate,traderate from stock where pno1=" & LTrim(Str(temppno)) & " order by pno2 desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If pms.mytemp.RecordCount > 0 Then pms.mytemp.MoveFirst()

            ' Rows are counted by walking to EOF because a DAO dynaset's RecordCount only covers
            ' rows visited so far. The recordset is then rewound before the rows are filled in.
            Dim RecordCount As Integer = 0
            While pms.mytemp.EOF = False
                RecordCount = RecordCount + 1
                pms.mytemp.MoveNext()
            End While
            ' With no batches, the picker is hidden and focus moves to the batch-number box so a
            ' batch can be typed.
            If RecordCount = 0 Then
                .frameBatch.Visible = False
                .txtBatchno.Focus()
            Else
                .frameBatch.Visible = True
                .MSHFLEXBATCH.Clear()
                .MSHFLEXBATCH.FixedCols = 0

                ' ColumnCount ends equal to the number of headers, for example 11 with expiry
                ' dates, and becomes Cols. The header loop copies myarray(k + 1) into grid column
                ' k.
                Dim ColumnCount As Integer = 1
                myarray(ColumnCount) = "P No."
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "Packing"
                ColumnCount = ColumnCount + 1
                ' This check must give the same answer as the one in the row loop, or every later
                ' cell would sit under the wrong header.
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    myarray(ColumnCount) = "Exp. Date"
                    ColumnCount = ColumnCount + 1
                End If
                myarray(ColumnCount) = batchName()
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "Quantity"
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "P. Rate"
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "S. Rate"
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "M.R.P."
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "Scheme"
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "Dis%"
                ColumnCount = ColumnCount + 1
                myarray(ColumnCount) = "Net Rate"
                .MSHFLEXBATCH.Cols = ColumnCount
                ' One header row, one row per batch and one spare row.
                .MSHFLEXBATCH.Rows = RecordCount + 2

                Dim k As Integer
                For k = 0 To ColumnCount - 1
                    .MSHFLEXBATCH.Col = k
                    .MSHFLEXBATCH.Row = 0
                    .MSHFLEXBATCH.Text = myarray(k + 1)
                Next

                cntrow = 1
                If pms.mytemp.RecordCount > 0 Then
                    pms.mytemp.MoveFirst()
                End If
                While pms.mytemp.EOF = False
                    AddCol = 0
                    ' The Mytable8 lookup by product number supplies the pack sizes. A batch whose
                    ' product is not found gets no row and cntrow does not advance, so unused rows
                    ' stay empty at the bottom.
                    pms.Mytable8.Seek("=", pms.mytemp.Fields("pno1").Value)
                    If pms.Mytable8.NoMatch = False Then
                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, LTrim(RTrim(Str(pms.mytemp.Fields("pno1").Value))))
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 800)
                        AddCol = AddCol + 1

                        ' Shown as pack1 X pack2, for example 10 and 15 give "10 X 15".
                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, LTrim(RTrim(Str(pms.Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(pms.Mytable8.Fields("pack2").Value))))
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        AddCol = AddCol + 1

                        If GetParameterDataTable("useexpdate", False, 0) = True Then
                            .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, Format(pms.mytemp.Fields("expdate").Value, "MM/yyyy"))
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                            AddCol = AddCol + 1
                        End If

                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.mytemp.Fields("batchno").Value)
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 1100)
                        AddCol = AddCol + 1

                        ' Whole quantities are written as stored. Fractional ones are formatted
                        ' with up to three decimals, so 2.5 shows "2.5" and 2.12345 shows "2.123".
                        If Int(pms.mytemp.Fields("quantity").Value) = pms.mytemp.Fields("quantity").Value Then
                            .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.mytemp.Fields("quantity").Value)
                        Else
                            .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, Format(Val(pms.mytemp.Fields("quantity").Value), "########0.0##"))
                        End If

                        .MSHFLEXBATCH.set_ColWidth(5, 900)
                        AddCol = AddCol + 1

                        ' With PurRateStyle 2 or 3, the first positive value of actualrate, then
                        ' PRateWExcise, is used, else purchaserate plus excise. Otherwise
                        ' PRateWExcise is tried first, and purchaserate plus excise is also copied
                        ' to Text6 for CompanyorderInCal. A null excise counts as 0, so
                        ' purchaserate 50, null excise and PRateWExcise 0 give 50.
                        If GetParameterDataTable("PurRateStyle", False, 0) = 2 Or GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                            If pms.mytemp.Fields("actualrate").Value > 0 Then
                                .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("actualrate").Value)))
                            Else
                                If pms.mytemp.Fields("PRateWExcise").Value > 0 Then
                                    .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("PRateWExcise").Value)))
                                Else
                                    .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("purchaserate").Value + IIf(IsDBNull(pms.mytemp.Fields("excise").Value), 0, (pms.mytemp.Fields("excise").Value)))))
                                End If
                            End If
                        Else
                            If pms.mytemp.Fields("PRateWExcise").Value > 0 Then
                                .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("PRateWExcise").Value)))
                            Else
                                .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("purchaserate").Value + IIf(IsDBNull(pms.mytemp.Fields("excise").Value), 0, (pms.mytemp.Fields("excise").Value)))))
                            End If
                            Form1001.Text6.Text = pms.DecimalUpto24Num((pms.mytemp.Fields("purchaserate").Value + IIf(IsDBNull(pms.mytemp.Fields("Excise").Value), 0, (pms.mytemp.Fields("Excise").Value))))
                        End If

                        ' Width 1 hides the column without shifting the AddCol positions that
                        ' follow.
                        If Prate = True Then
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1)
                        End If
                        .MSHFLEXBATCH.set_ColAlignment(AddCol, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        AddCol = AddCol + 1

                        '-----------Sale Rate-------------------------------
                        pms.Mytable3.Seek("=", MyId)
                        ' The sale-rate column shows the stock field named by the party's
                        ' billingon value, or salerate if that value is null or the party is not
                        ' found. The name must be one of the fields selected from stock, such as
                        ' mrp or traderate.
                        If pms.Mytable3.NoMatch = False Then
                            If IsDBNull(pms.Mytable3.Fields("billingon").Value) = True Then
                                displayname = "salerate"
                            Else
                                displayname = LTrim(RTrim(pms.Mytable3.Fields("billingon").Value))
                            End If
                        Else
                            displayname = "salerate"
                        End If
                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields(displayname).Value)))
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        .MSHFLEXBATCH.set_ColAlignment(AddCol, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        AddCol = AddCol + 1
                        '---------------------------------------------------

                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, Format(Val(pms.mytemp.Fields("mrp").Value), "########0.00"))
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        .MSHFLEXBATCH.set_ColAlignment(AddCol, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        AddCol = AddCol + 1

                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.mytemp.Fields("scheme").Value)
                        Dim pno1, pno2 As Long
                        Dim batchnum As String
                        pno1 = pms.mytemp.Fields("pno1").Value
                        batchnum = pms.mytemp.Fields("batchno").Value
                        Dim strscheme As Object = ""
                        Dim trd As Double = 0
                        ' Reads the transfer-in lines of the same product and batch. Single quotes
                        ' in the batch number are doubled so the SQL string stays valid.
                        pbatches = pms.Db.OpenRecordset("select scheme,qtyfree,qtybilled,discountper from transferindetail where (pno1=" & pno1.ToString.Trim & " and batchno='" & batchnum.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If pbatches.RecordCount > 0 Then pbatches.MoveFirst()
                        Do While pbatches.EOF = False
                            ' A line with scheme text adds that text. A line without it but with a
                            ' free quantity adds a reduced "billed+free" ratio. Pieces are joined
                            ' with " / ".
                            If pbatches.Fields("scheme").Value.ToString.Trim.Length > 0 Then
                                If Len(strscheme) > 0 Then
                                    strscheme = strscheme + " / " + pbatches.Fields("scheme").Value
                                Else
                                    strscheme = pbatches.Fields("scheme").Value
                                End If

                            ElseIf pbatches.Fields("qtyfree").Value > 0 Then
                                Dim qty, qtyf As Double
                                Dim lcm As Object
                                qty = Int(pbatches.Fields("qtybilled").Value)
                                qtyf = Int(pbatches.Fields("qtyfree").Value)
                                ' lcm holds the smaller of the two whole counts, which is the
                                ' largest common factor the loop below tries.
                                If qty < qtyf Then
                                    lcm = qty
                                Else
                                    lcm = qtyf
                                End If
                                ' When billed is an exact multiple of free, the ratio collapses
                                ' straight away: 10 billed and 2 free become "5+1".
                                If qty Mod qtyf = 0 Then
                                    qty = qty / qtyf
                                    qtyf = 1
                                End If
                                Dim cdmqty, cdmqtyf As Double
                                Dim qq As Integer
                                cdmqty = qty
                                cdmqtyf = qtyf
                                qq = 2
                                ' Divides out each common factor, trying 2 again until it no
                                ' longer divides both values before moving on. For 12 and 8: 2
                                ' gives 6 and 4, 2 again gives 3 and 2, and no higher factor up to
                                ' 8 fits, so "3+2".
                                Do While qq <= lcm
                                    If cdmqty Mod qq = 0 And cdmqtyf Mod qq = 0 Then
                                        cdmqty = cdmqty / qq
                                        cdmqtyf = cdmqtyf / qq
                                    Else
                                        qq = qq + 1
                                    End If
                                Loop
                                If Len(strscheme) > 0 Then
                                    strscheme = strscheme + " / " + (cdmqty.ToString.Trim) + "+" + (cdmqtyf.ToString.Trim)
                                Else
                                    strscheme = cdmqty.ToString.Trim + "+" + (cdmqtyf.ToString.Trim)
                                End If

                            End If
                            ' Only the last transfer line's discountper survives the loop, so Dis%
                            ' shows that value, or 0 when no lines exist.
                            trd = pbatches.Fields("discountper").Value
                            pbatches.MoveNext()
                        Loop
                        ' The scheme cell is overwritten only when a scheme string was actually
                        ' built.
                        If strscheme <> "" And strscheme <> 0 Then
                            .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, strscheme)
                        End If
                        If sch = True Then
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1)
                        End If
                        AddCol = AddCol + 1
                        ' The Dis% column is always shown, at width 800.
                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, trd)
                        .MSHFLEXBATCH.set_ColWidth(AddCol, 800)
                        AddCol = AddCol + 1
                        .MSHFLEXBATCH.set_TextMatrix(cntrow, AddCol, pms.DecimalUpto24Num((pms.mytemp.Fields("netrate").Value)))
                        If netratincal = True Then
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(AddCol, 1)
                        End If
                        .MSHFLEXBATCH.set_ColAlignment(AddCol, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        AddCol = AddCol + 1

                        cntrow = cntrow + 1
                    End If
                    pms.mytemp.MoveNext()
                    If pms.mytemp.EOF = True Then
                        Exit While
                    End If
                End While
                ' Selects the first data cell and focuses the grid so a batch can be picked from
                ' the keyboard.
                .MSHFLEXBATCH.Col = 0
                .MSHFLEXBATCH.Row = 1
                If .MSHFLEXBATCH.Visible = True Then
                    .MSHFLEXBATCH.Focus()
                    .MSHFLEXBATCH.BringToFront()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Works out the current line's tax, discount, per-unit net rate and net amount. The tax comes
    ''' from TaxCal using Text6, Text4, Text5, the discount and the tax type. The discount is a
    ''' percent of Text7 only. The total is spread over Text4 plus Text5 units and then multiplied
    ''' by Text4. For example, Text7 1000, 10% discount, tax 50, Text4 10 and Text5 0 give discount
    ''' 100, total 950, net rate 95 and net amount 950.
    ''' </summary>
    Public Sub CompanyorderInCal(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim ExciseAmt, TotalP, Disc, Discount, TaxAmt, NetAmount, NetRate As Double
        With Form1001
            Disc = Val(.txtDisc.Text)
            ExciseAmt = Val(.Text7.Text)
            TaxAmt = TaxCal(Val(.Text6.Text), 0, Val(.Text4.Text), Val(.Text5.Text), Val(Disc), .CmbTax.Text, 0, 0, 0, 0, 0, 0, 0)
            Discount = ExciseAmt * Disc / 100
            TotalP = ExciseAmt + TaxAmt - Discount
            NetAmount = TotalP / (Val(.Text4.Text) + Val(.Text5.Text))
            NetRate = NetAmount * Val(.Text4.Text)
            .txtTaxAmt.Text = Format(Val(TaxAmt), "########0.00")
            ' When Text4 and Text5 sum to zero and the total is also 0, the division gives NaN,
            ' and 0 is shown instead.
            If Not Double.IsNaN(NetAmount) Then
                .txtNetRate.Text = DecimalUpto24Num(Val(NetAmount))
            Else
                .txtNetRate.Text = 0
            End If

            If Not Double.IsNaN(NetRate) Then
                .txtNetAmt.Text = Format(Val(NetRate), "########0.00")
            Else
                .txtNetAmt.Text = 0
            End If
            .txtDiscAmt.Text = Format(Val(Discount), "########0.00")
        End With
    End Sub
    ''' <summary>
    ''' Sums columns 8, 3, 13 and 14 of every MSHFlexList row into the subtotal, quantity, tax and
    ''' discount boxes. It counts as items only rows with text in column 0, then writes a
    ''' provisional net of subtotal plus tax minus discount.
    ''' </summary>
    Public Sub rKCompanyOrdercountItem(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim cnt As Integer
        Dim qty As Double
        Dim itemqty As Double
        Dim pto, tax, dis As Double
        Dim netamt As Double
        pto = 0
        itemqty = 0
        tax = 0
        dis = 0
        With Form1001
            For cnt = 1 To .MSHFlexList.Rows
                pto = pto + Val(.MSHFlexList.get_TextMatrix(cnt, 8))
                itemqty = itemqty + Val(.MSHFlexList.get_TextMatrix(cnt, 3))
                tax = tax + Val(.MSHFlexList.get_TextMatrix(cnt, 13))
                dis = dis + Val(.MSHFlexList.get_TextMatrix(cnt, 14))
                ' A row with an empty first column still adds to the sums (Val of an empty cell is
                ' 0) but is not counted as an item.
                If .MSHFlexList.get_TextMatrix(cnt, 0) = "" Then
                    Continue For
                End If
                qty = qty + 1
            Next
            .Text8.Text = Val(CStr(qty))
            .Text10.Text = Format(pto, "########0.00")
            .Text9.Text = itemqty
            .txtPTax.Text = Format(tax, "########0.00")
            .txtpdisc.Text = Format(dis, "########0.00")
            netamt = pto + tax - dis
            .Text12.Text = Format(netamt, "########0.00")
        End With

        ' Must run after the boxes above are written, since it reads them back and replaces Text12
        ' with the rounded total.
        rKCompanyorderCalcTotal((Form1001))
    End Sub
    ''' <summary>
    ''' Net is Text10 plus tax plus Text11 minus discount. It is rounded to a whole number in
    ''' Text12, and net minus the rounded value goes to txtRounded. For example, 1234.56 gives 1235
    ''' and -0.44. Math.Round rounds halves to even, so 1234.5 gives 1234 with 0.50 and 1235.5 gives
    ''' 1236.
    ''' </summary>
    Public Sub rKCompanyorderCalcTotal(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim Frt, CDAmount, TaxAmount, pdisc, rounded, NetAmt, Fract As Double

        With Form1001
            TaxAmount = Val(.txtPTax.Text)
            pdisc = Val(.txtpdisc.Text)
            Frt = Val(.Text10.Text)
            CDAmount = Val(.Text11.Text)
            NetAmt = Frt + TaxAmount + CDAmount - pdisc
            Fract = Val(NetAmt) - Math.Round(Val(NetAmt), 0)
            .Text12.Text = Math.Round(Val(NetAmt), 0)
            .txtRounded.Text = Format(Fract, "#######0.00##")
        End With
    End Sub
    ''' <summary>
    ''' Returns FieldValue1 of the COMPANYORDERBATCH setting converted to Short. It returns 0 when
    ''' the row is missing or the conversion fails, since the error only skips the assignment.
    ''' </summary>
    Function RkCheckCompanyOrderBatch() As Short
        On Error Resume Next
        Dim tb As DataRow() = GetParameter2DataTable("FieldName1='COMPANYORDERBATCH'", False, 0, False)
        If tb.Length > 0 Then
            RkCheckCompanyOrderBatch = tb(0)("FieldValue1").ToString()
        End If

    End Function
    ''' <summary>
    ''' Same lookup for the COMPANYORDERFORMSTYLE setting, converted to Integer, also 0 when missing
    ''' or not numeric.
    ''' </summary>
    Function RkCheckCompanyOrderBatchmenu() As Integer
        On Error Resume Next
        Dim tb As DataRow() = GetParameter2DataTable("FieldName1='COMPANYORDERFORMSTYLE'", False, 0, False)
        If tb.Length > 0 Then
            RkCheckCompanyOrderBatchmenu = tb(0)("FieldValue1").ToString()
        End If

    End Function
End Module
