' Supports a sale-order entry form. It shows or hides the batch and MRP inputs, works out one
' line's tax, discount and net rate, rounds the grand total, sums the grid quantities and reads
' order settings from Parameter2. orderInCal first calls SaleRateInclusiveRateSale_Order, which
' may rewrite the rate box in place. TaxCal then reads that same box, so the tax is worked on the
' converted rate. Most routines run under On Error Resume Next, so a failing step is skipped and
' the text boxes can keep their earlier values; dmShowBatchAlways does not, so its database errors
' reach the caller.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient

Partial Module Module6001



    ''' <summary>
    ''' Acts only when the batch checkbox is unchecked: it hides the batch and MRP inputs, narrows
    ''' grid column 1 and shifts Frame7. A checked box leaves every control as it is. The form is
    ''' late-bound, so a missing control is skipped under Resume Next.
    ''' </summary>
    Public Sub dmEnableDisableBatch(ByVal Form6001 As Object)
        On Error Resume Next
        With Form6001
            If .chkBatchFlag.Value = False Then
                .lblBatch.Visible = False

                .txtBatch.TabStop = False
                .txtBatch.Visible = False
                .MSHFlexList.set_ColWidth(1, 1500)  'Changed for Product name, Aug 2018.
                ' A width of 1 keeps column 22 in the grid while making it practically invisible.
                .MSHFlexList.set_ColWidth(22, 1)

                .TxtMrp.Visible = False
                .lblmrp.Visible = False
                .Frame7.Left = 190
            End If
        End With
    End Sub


    '*************Manipulation of tax *****************
    Public Sub orderInCal(ByVal Form6001 As Form6001)
        ' Any statement that fails is skipped and the rest still run, so the output boxes can end
        ' up mixing new and old values.
        On Error Resume Next
        With Form6001
            Dim DiscRs As ADODB.Recordset, DiscSql As String
            Dim Disc As Double, Amt As Double, TxAmt As Double, DiscAmt As Double, NetAmt As Double, rate As Double, NetRate As Double, TQty As Double
            Dim Tmrp As Double, TxPer As Double, CompAmt As Double, SpCompAmt As Double, ActualNetRate As Double, Scheme As Double, TotalDisc As Double
            Dim DpercentageP As Double, DpercentageV As Double, DpercentageP1 As Double, DpercentageV1 As Double
            Dim DpercentageSP As Double, DpercentageSV As Double, DpercentageSP1 As Double, DpercentageSV1 As Double
            Dim Sgst As Double, Cgst As Double, Igst As Double
            Dim Rateinc As Double

            Disc = Val(.txtDisc.Text)
            Amt = Val(.Text7.Text)  'Total Amount 
            ' When a scheme is entered and the rate box is blank or zero, the original rate is
            ' copied in, so the tax below is never worked on a zero rate.
            If .txtScheme.Text.Trim <> "" Then

                If Val(.Text6.Text) = 0 Then
                    .Text6.Text = .txtOrgRate.Text
                End If
            Else
                rate = Val(.Text6.Text)
            End If
            '*****Rate Inclusive Calculation*************

            SaleRateInclusiveRateSale_Order(.cmbTax.Text, .Text6, Val(.txtpno.Text), .txtBatch.Text.ToString.Trim, Val(.txtPartyNo.Text))
            ' Must follow the inclusive-rate conversion, because TaxCal reads Text6 after that
            ' call may have replaced it with the tax-exclusive rate.
            TxAmt = TaxCal(Val(.Text6.Text), 0, Val(.Text4.Text), Val(.Text5.Text), Val(Disc), .cmbTax.Text, 0, 0, 0, 0)
            ' Plain percentage of the line amount, for example Amt 1000 and Disc 5 give DiscAmt
            ' 50.
            DiscAmt = (Amt * Disc / 100)


            '--------------New Multiple Dicount Calculation-------------------------
            If Mytable328.Fields("multidiscount").Value <> 0 Then
                Dim DistA As Double
                Dim DistB As Double
                Dim DistC As Double
                Dim DistD As Double
                DistA = (Amt * Val(.txtDiscCommon(8).Text)) / 100

                ' Passing the value through a formatted string rounds it to two decimals before it
                ' is stored back as a Double.
                DistA = Format(DistA, "#########0.00")
                DistB = (Amt * Val(.txtDiscCommon(9).Text)) / 100
                DistB = Format(DistB, "#########0.00")
                DistC = (Amt * Val(.txtDiscCommon(10).Text)) / 100
                DistC = Format(DistC, "#########0.00")
                DistD = Format((Amt * Val(.txtDiscCommon(11).Text)) / 100, "#########0.00")
                .txtDiscCommon(12).Text = DistA
                .txtDiscCommon(13).Text = DistB
                .txtDiscCommon(14).Text = DistC
                .txtDiscCommon(15).Text = DistD
            End If
            '------------------------------------------------------------------------

            NetAmt = Amt + TxAmt - DiscAmt
            ' The net amount is spread over Text4 plus Text5 together, and ActualNetRate
            ' multiplies back by Text4 alone. For example, NetAmt 1100, Text4 10 and Text5 1 give
            ' NetRate 100 and ActualNetRate 1000. If both are zero, Double division yields
            ' Infinity or NaN instead of raising an error.
            NetRate = NetAmt / (Val(.Text4.Text) + Val(.Text5.Text))
            ActualNetRate = NetRate * Val(.Text4.Text)


            .txtTaxAmt.Text = Format(TxAmt, "########0.00")
            .txtNetRate.Text = Format(NetRate, "########0.00")
            ' txtNetAmt receives ActualNetRate, not NetAmt.
            .txtNetAmt.Text = Format(ActualNetRate, "########0.00")
            .txtDiscAmt.Text = Format(DiscAmt, "########0.00")
errlop:
        End With

    End Sub


    ''' <summary>
    ''' Grand total = Text10 + txtPTax + Text11 − txtPDisc. Text12 shows it rounded to a whole
    ''' number, and txtRounded shows the part removed by rounding.
    ''' </summary>
    Public Sub orderInCalcTotal(ByVal Form6001 As Object)
        On Error Resume Next
        With Form6001
            Dim TotalLess As Double, TotalAdd As Double, RGross As Double, RAdd As Double, RLess As Double, Rval As Double
            Dim TotalRound As Double, RightValue As Double, AddValue As Double

            TotalAdd = Val(.txtPTax.Text)
            TotalLess = Val(.txtPDisc.Text)
            AddValue = Val(.Text10.Text)
            RightValue = Val(.Text11.Text)
            TotalRound = AddValue + TotalAdd + RightValue - TotalLess
            ' Math.Round uses banker's rounding, so 2.5 becomes 2. For example, 1234.56 becomes
            ' 1235 with Rval −0.44.
            Rval = Val(TotalRound) - System.Math.Round(Val(TotalRound), 0)
            ' A negative total disables Frame5 and warns the user, but the rounded values are
            ' still written below.
            If TotalRound < 0 Then
                MessageBox.Show("Grand total can not be negative value.")
                .Frame5.Enabled = False
            Else
                .Frame5.Enabled = True
            End If

            .Text12.Text = System.Math.Round(Val(TotalRound), 0)
            .txtRounded.Text = Format(Rval, "#######0.00##")
errlop:
        End With
    End Sub

    ''' <summary>
    ''' Returns the SALEORDERFVNAME setting as an Int16, or 0 when the row is absent. Under Option
    ''' Strict Off the stored text is converted implicitly; if it is not numeric, the conversion
    ''' fails, the failure is skipped and the result stays 0.
    ''' </summary>
    Function RkCheckVehiclename() As Int16
        On Error Resume Next
        Dim VRecord As Data.DataRow()
        RkCheckVehiclename = 0

        VRecord = GetParameter2DataTable("FieldName1='SALEORDERFVNAME'")
        If VRecord.Length > 0 Then
            RkCheckVehiclename = VRecord(0).Item("FieldValue1").ToString
        Else
            RkCheckVehiclename = 0
        End If
    End Function

    ''' <summary>
    ''' Row 0 is skipped as the header. Column 3 is summed as quantity and column 4 as free
    ''' quantity, and the text is both shown on lblTotalqty and returned.
    ''' </summary>
    Function dmCalculateTotalQty_OrdIN(ByRef frm As Object)
        On Error Resume Next
        Dim i As Integer
        Dim totalQty As Double
        Dim Qty As Double
        Dim FQty As Double
        Dim TotalqtyStr As String = String.Empty


        For i = 1 To frm.MSHFlexList.Rows - 1
            Qty = Qty + Val(frm.MSHFlexList.TextMatrix(i, 3))
            FQty = FQty + Val(frm.MSHFlexList.TextMatrix(i, 4))
        Next

        totalQty = Qty + FQty
        ' Str puts a leading space before non-negative numbers, so 10 and 2 give " Q: 10 F: 2
        ' T_Qty: 12".
        TotalqtyStr = " Q:" & Str(Qty) & " F:" & Str(FQty) & " T_Qty:" & Str(totalQty)
        frm.lblTotalqty.Text = TotalqtyStr
        dmCalculateTotalQty_OrdIN = TotalqtyStr
    End Function

    ''' <summary>
    ''' Treats the entered rate as tax-inclusive only when it exactly matches a price stored in
    ''' stock, then converts it through Sk_RateWithoutTax_250310 and writes the result back to
    ''' QRate. The first block checks the party's billing column against QRate. The second,
    ''' independent block checks the Mrp column against QMrp. Each lookup that finds nothing ends
    ''' the function without touching QRate.
    ''' </summary>
    Function SaleRateInclusiveRateSale_Order(ByRef QTax As Object, ByRef QRate As Object, ByRef Product As Object, ByRef batch As Object, ByRef PartyAC As Object, Optional ByRef QMrp As Object = Nothing)
        On Error Resume Next

        Dim BillMyField As Object

        Dim BillingRate As String
        Dim EntryNo As String = String.Empty
        Dim batchFlag As String = String.Empty
        Dim StockSql As String

        Dim drAcBill As DataTable

        Dim DrStock As DataTable

        Dim TaxPer As Double, mrpRate As Double
        Dim Tax As Double, rate As Double
        Dim BillMy As Double
        Dim Pcode As Integer, pItemNo As Integer
        Dim billingOn As Object

        Dim SqlTaxPlan As String = String.Empty                             'New
        Dim strAcBill As String = String.Empty                              'New
        Dim stock As String = String.Empty                                  'New
        Dim strstock As String = String.Empty                               'New
        Dim Wstock As String = String.Empty
        Dim strAcCND As String = String.Empty

        ' Returns early on a blank tax name, a non-positive rate, a blank product or party 0,
        ' leaving QRate unchanged.
        If QTax = "" Then Exit Function
        If Val(QRate.Text) <= 0 Then Exit Function
        If Product = "" Then Exit Function
        If PartyAC = 0 Then Exit Function

        mrpRate = QMrp

        Application.DoEvents()

        ' Single quotes are doubled for SQL. Only the first row, with the highest orderby, decides
        ' the two inclusive flags.
        SqlTaxPlan = "select InclusiveInSaleRate, InclusiveInMrp from taxplan where taxname='" & QTax.ToString.Trim.Replace("'", "''") & "' order by orderby desc"
        Dim MyTableTaxPlan As DataTable = pmsFillDataTable(SqlTaxPlan, G_Con.ConnectionString)

        If MyTableTaxPlan.Rows.Count > 0 Then
            If Convert.ToBoolean(MyTableTaxPlan.Rows(0)("InclusiveInSaleRate")) = True Then

                Application.DoEvents()

                Pcode = PartyAC
                ' The party's billingon value names a stock column, which is joined straight into
                ' the next query as the price to compare against.
                strAcBill = "select billingon from party where pcode=" & Pcode.ToString.Trim
                drAcBill = pmsFillDataTable(strAcBill, G_Con.ConnectionString)

                If drAcBill.Rows.Count > 0 Then
                    billingOn = (drAcBill.Rows(0)("billingOn"))
                Else
                    Exit Function
                End If


                pItemNo = Product

                If batchFlag.Trim <> "" Then

                    stock = "select stock." & billingOn.ToString.Trim & " as BillMy from stock where (pno1=" & pItemNo.ToString.Trim & " and batchno='" & batch.ToString.Trim.Replace("'", "''") & "')"      'New Stock Changes 1
                    strstock = stock
                    DrStock = pmsFillDataTable(strstock, G_Con.ConnectionString)
                Else


                    Wstock = ""
                    ' Filters by product only, so the first stock row returned for the product
                    ' supplies the comparison rate.
                    Wstock = "select stock." & billingOn.ToString.Trim & " as BillMy from stock where (pno1=" & pItemNo.ToString.Trim & ")"
                    strstock = Wstock
                    DrStock = pmsFillDataTable(strstock, G_Con.ConnectionString)
                End If

                ' A NULL price becomes an empty string, which Val turns into 0, so it matches only
                ' a rate of 0, and the <= 0 check then exits.
                If DrStock.Rows.Count > 0 Then
                    If IsDBNull(DrStock.Rows(0)("BillMy")) = False Then
                        BillingRate = DrStock.Rows(0)("BillMy").ToString
                    Else
                        BillingRate = ""
                    End If
                Else
                    Exit Function
                End If

                BillMy = Val(QRate.Text)

                ' Exact match only. For example, with a stock rate of 118, entering 118 is
                ' converted, while entering 100 is left as typed.
                If BillMy = Val(BillingRate) Then


                    rate = BillMy


                    Tax = QTax
                    mrpRate = Val(QMrp)

                    If BillMy <= 0 Then Exit Function

                    rate = BillMy

                    Call Sk_RateWithoutTax_250310(rate, Tax, mrpRate)


                    QRate.Text = DecimalUpto24Num(rate)
                End If

            End If


        End If

        ' Runs even when the first block has already converted QRate, because it compares QMrp
        ' rather than the rate box.
        If MyTableTaxPlan.Rows.Count > 0 Then
            If Convert.ToBoolean(MyTableTaxPlan.Rows(0)("InclusiveInMrp")) = True Then

                Pcode = PartyAC
                billingOn = "Mrp"

                pItemNo = Product

                If batchFlag.Trim <> "" Then

                    stock = "select stock." & billingOn.ToString.Trim & " as BillMy from stock where (pno1=" & pItemNo.ToString.Trim & " and batchno='" & batch.ToString.Trim.Replace("'", "''") & "')"      'New Stock Changes 1
                    strstock = stock
                    DrStock = pmsFillDataTable(strstock, G_Con.ConnectionString)
                Else

                    strAcCND = "select stock." & billingOn.ToString.Trim & " as BillMy from stock where (pno1=" & pItemNo.ToString.Trim & ")"      'New Stock Changes 1
                    strstock = strAcCND
                    DrStock = pmsFillDataTable(strstock, G_Con.ConnectionString)
                End If

                If DrStock.Rows.Count > 0 Then

                    If IsDBNull(DrStock.Rows(0)("BillMy")) = False Then
                        BillingRate = DrStock.Rows(0)("BillMy").ToString
                    Else
                        BillingRate = ""
                    End If

                Else
                    Exit Function
                End If

                ' When the caller passes no MRP, as orderInCal does, BillMy is 0 and the <= 0
                ' check stops the conversion.
                BillMy = Val(QMrp)

                If BillMy = Val(BillingRate) Then


                    rate = BillMy

                    Tax = QTax
                    mrpRate = Val(QMrp)

                    If BillMy <= 0 Then Exit Function

                    rate = BillMy
                    Call Sk_RateWithoutTax_250310(rate, Tax, mrpRate)

                    QRate.Text = DecimalUpto24Num(rate)
                End If

            End If
        End If


        Tax = 0 : rate = 0 : BillMy = 0 : BillingRate = Nothing : EntryNo = Nothing : batchFlag = Nothing : SqlTaxPlan = Nothing : strAcBill = Nothing : stock = Nothing : strstock = Nothing : Wstock = Nothing : strAcCND = Nothing : pItemNo = Nothing : billingOn = Nothing : Pcode = Nothing : mrpRate = 0
    End Function

    Function RkChkfocusOnOrderNo() As Integer
        On Error Resume Next
        Dim VRecord As Data.DataRow()
        RkChkfocusOnOrderNo = 0
        Dim Table As DataTable
        Table = pmsFillDataTable("SELECT FieldValue1 FROM Parameter2 WHERE FieldName1='MENUALENTSALEORDNO'", G_Con.ConnectionString)

        VRecord = Table.Select()
        If VRecord.Length > 0 Then
            RkChkfocusOnOrderNo = VRecord(0).Item("FieldValue1").ToString
        Else
            RkChkfocusOnOrderNo = 0
        End If
    End Function

    ''' <summary>
    ''' If SALEORDERBATCH already exists and displayOnKey is False, the function returns False
    ''' without reading the stored value. Otherwise it asks the user, replaces the row with 1 or 0,
    ''' and sets the global showSalesManAlways to match.
    ''' </summary>
    Function dmShowBatchAlways(Optional ByVal displayOnKey As Boolean = False) As Boolean
        Dim strd As String = String.Empty
        Dim SQLSTR As String = String.Empty
        Dim mykbResult As Integer
        Dim VRecord As Data.DataRow()
        Dim mytable As DataTable
        Dim showBatchAlways As Boolean

        mytable = pmsFillDataTable("SELECT FieldValue1 FROM Parameter2 WHERE fieldname1='SALEORDERBATCH'", G_Con.ConnectionString)

        VRecord = mytable.Select()
        ' And evaluates both sides, which is harmless here because both are plain values.
        If VRecord.Length > 0 And displayOnKey = False Then
            Exit Function
        Else


            strd = "Do You Want To Enable Product " & batchName() & " Selection?"
            mykbResult = ShowCustomeMsgBoxJK(strd, "&Yes,&No", batchName() & " Selection Box.")

            ' The old row is deleted before any answer is checked. If the dialog returns neither 1
            ' nor 2, SQLSTR still holds this DELETE, so the later run repeats it and leaves no
            ' row.
            SQLSTR = "DELETE FROM parameter2 WHERE FieldName1='SALEORDERBATCH'"
            pmsRunSQLQuery(SQLSTR, G_Con.ConnectionString)

            If mykbResult = 1 Then   ' Yes
                SQLSTR = "INSERT INTO parameter2(FieldName1,FieldValue1) VALUES ('SALEORDERBATCH',1)"
                showSalesManAlways = 1
                showBatchAlways = True
            ElseIf mykbResult = 2 Then  ' No
                SQLSTR = "INSERT INTO parameter2(FieldName1,FieldValue1) VALUES ('SALEORDERBATCH',0)"
                showSalesManAlways = 0
                showBatchAlways = False
            End If

            ' Runs whichever statement SQLSTR holds at this point: the INSERT for Yes or No, or
            ' the DELETE again otherwise.
            pmsRunSQLQuery(SQLSTR, G_Con.ConnectionString)

            mytable = pmsFillDataTable("SELECT FieldValue1 FROM Parameter2 WHERE fieldname1='SALEORDERBATCH'", G_Con.ConnectionString)

            VRecord = mytable.Select()

            Return showBatchAlways

        End If


    End Function
End Module
