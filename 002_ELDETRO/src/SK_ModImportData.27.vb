' Looks up a product's purchase or sale tax rate, either through DAO or through ADO, and
' recalculates one purchase line held in an ADO recordset. The recalculation reads quantities,
' rates, excise, scheme and discount fields from the current row. It calls TaxCal for the tax and
' uses the GetParameterDataTable settings and Sk_PurNetAsPurPlan to decide whether the net rate
' may be overwritten. It writes tax, total, discount, net and excise figures back and saves the
' row. It also sets the index of the module-level Mytable70.
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports DORLELIO.Sk_ClsProdutionReport
Imports System.Xml.XPath
Imports DORLELIO.Sk_ClsXmlReport
Imports System.Reflection
Imports DORLELIO.clsCreateConsignmentInvoice
Imports DORLELIO.clsCsing
Imports DORLELIO.clsGstr9Tables
Imports PmsdocScanning
Imports pmsskRecon
Imports DorlelioEcommerce_Class
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb

Partial Module Sk_ModImportData
    ''' <summary>
    ''' Reads PURCHASETAX and SALETAX for the given pno1; a type of "P" in any letter case picks the
    ''' purchase column, and any other value picks the sale column. The result is the column's text,
    ''' or Nothing when there is no row, the chosen field is null, or a step fails.
    ''' </summary>
    Public Function jkGetProductTax(ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef Pno1 As Integer, ByRef ProdTaxType As String)
        ' With Resume Next, a failed OpenRecordset lets the following lines fail silently, so the
        ' function returns Nothing instead of raising.
        On Error Resume Next
        Dim jkJKProductTax
        Dim jkjKCount As Integer
        Dim jkjkRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim jkPurProductTax As String
        Dim jkJkProductSql As String = "select PURCHASETAX,SALETAX from product where pno1 = " & Pno1
        jkjkRs = P_Db.OpenRecordset(jkJkProductSql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Only the test for more than zero is used, so the partial count a fresh DAO dynaset
        ' reports is enough here.
        jkjKCount = jkjkRs.RecordCount
        If jkjKCount > 0 Then
            If ProdTaxType.ToUpper = "P" Then
                If IsDBNull(jkjkRs.Fields(0).Value) = False Then
                    jkPurProductTax = CType(jkjkRs.Fields(0).Value, String)
                End If
            Else
                If IsDBNull(jkjkRs.Fields(1).Value) = False Then
                    jkPurProductTax = CType(jkjkRs.Fields(1).Value, String)
                End If
            End If

        End If
        If Not jkjkRs Is Nothing Then
            jkjkRs.Close()
        End If
        jkJKProductTax = jkPurProductTax
        jkjKCount = Nothing
        jkjkRs = Nothing
        jkPurProductTax = Nothing
        jkJkProductSql = Nothing
        Return jkJKProductTax

    End Function
    ''' <summary>
    ''' Same lookup and result rules as jkGetProductTax, but the query runs over an open ADO
    ''' connection with a static cursor.
    ''' </summary>
    Public Function jkGetProductTax_ADODB(ByRef conjk As ADODB.Connection, ByRef Pno1 As Integer, ByRef ProdTaxType As String)
        On Error Resume Next
        Dim jkJKProductTax
        Dim jkjKCount As Integer
        Dim jkjkRs As ADODB.Recordset = New ADODB.Recordset
        Dim jkPurProductTax As String
        Dim jkJkProductSql As String = "select PURCHASETAX,SALETAX from product where pno1 = " & Pno1
        jkjkRs.Open(jkJkProductSql, conjk, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        jkjKCount = jkjkRs.RecordCount
        If jkjKCount > 0 Then
            If ProdTaxType.ToUpper = "P" Then
                If IsDBNull(jkjkRs.Fields(0).Value) = False Then
                    jkPurProductTax = CType(jkjkRs.Fields(0).Value, String)
                End If
            Else
                If IsDBNull(jkjkRs.Fields(1).Value) = False Then
                    jkPurProductTax = CType(jkjkRs.Fields(1).Value, String)
                End If
            End If

        End If
        If Not jkjkRs Is Nothing Then
            jkjkRs.Close()
        End If
        jkJKProductTax = jkPurProductTax
        jkjKCount = Nothing
        jkjkRs = Nothing
        jkPurProductTax = Nothing
        jkJkProductSql = Nothing
        Return jkJKProductTax

    End Function

    ''' <summary>
    ''' Recomputes the current row of jRsd in place. jktaxper goes into both taxper and taxtype and
    ''' is passed to TaxCal. PPlan, when not blank, decides through Sk_PurNetAsPurPlan whether an
    ''' existing net rate is kept.
    ''' </summary>
    Public Sub jkPurchaseReCal_ADODB(ByRef jRsd As ADODB.Recordset, ByRef jktaxper As String, ByRef PPlan As String)
        Dim taxexamount As Double
        Dim taxcstamount As Double
        Dim taxableamount As Double
        Dim taxamount As Double
        Dim discountamount As Double
        Dim discounts As Double
        Dim discountamounts As Double
        Dim lessper As Double
        Dim SchAmt As Double
        Dim SchPercent As Double
        Dim lessperamount As Double
        Dim totalamount As Double
        Dim bitotal As Double
        Dim totaldiscount As Double
        Dim rateW_Ex As Double
        Dim prate As Double
        Dim freeqnty As Double
        Dim billqnty As Double
        Dim lessbirati As Double
        Dim birate As Double
        Dim taxRate As Single
        Dim PExcise As Double
        Dim CExcise As Double
        Dim jkjKMrp As Double
        Dim kotamount As Double
        Dim kotRate As Double
        ' The L2 handler resumes at the next statement, so a failing field read or conversion is
        ' skipped. Its variable then keeps its earlier value, usually 0, and the calculation goes
        ' on.
        On Error GoTo L2
        jRsd.Fields("taxper").Value = jktaxper
        jRsd.Fields("taxtype").Value = jktaxper
        Mytable70.Index = "taxplan1"
        prate = Val(jRsd.Fields("purchaserate").Value)
        rateW_Ex = Val(jRsd.Fields("PRateWExcise").Value)
        ' Excise and CST per unit are loaded only when the stoponpurexcise parameter is True, 1 or
        ' 2; otherwise PExcise, CExcise and kotRate stay 0.
        If GetParameterDataTable("stoponpurexcise", False, 0) = True Or GetParameterDataTable("stoponpurexcise", False, 0) = 1 Or GetParameterDataTable("stoponpurexcise", False, 0) = 2 Then
            PExcise = 0
            PExcise = Format(Val(jRsd.Fields("excise").Value.ToString()), "########0.00")
            CExcise = 0
            CExcise = Format(Val(jRsd.Fields("cstsuffered").Value.ToString()), "########0.00##")
            kotRate = Format(PExcise + CExcise, "########0.00##")
        End If
        kotamount = 0
        ' The stored kotamount covers the whole billed quantity, while the local kotamount below
        ' is per unit and is later added to the per-unit net rate.
        jRsd.Fields("kotamount").Value = Format(Val(jRsd.Fields("kotmaster").Value) * Val(jRsd.Fields("kot").Value) * Val(jRsd.Fields("qtyBilled").Value), "#######0.00##")
        kotamount = Val(jRsd.Fields("kotmaster").Value) * Val(jRsd.Fields("kot").Value)
        ' birate is the unit rate including excise and CST, and bitotal is used when the row has a
        ' PRateWExcise value.
        birate = prate + kotRate
        billqnty = Val(jRsd.Fields("qtyBilled").Value)
        freeqnty = Val(jRsd.Fields("qtyfree").Value)
        totalamount = prate * billqnty
        bitotal = birate * billqnty
        lessbirati = 0
        If Not IsDBNull(jRsd.Fields("LessPerExcise").Value) Then
            lessbirati = Val(jRsd.Fields("LessPerExcise").Value)
            lessperamount = bitotal * lessbirati / 100
        End If
        taxableamount = (prate + PExcise) * billqnty
        SchAmt = Val(jRsd.Fields("schdis").Value)
        If SchAmt <> 0 Then
            ' The scheme value is treated as a percentage already inside the gross amount, e.g.
            ' SchAmt 10 on a taxable 1100 gives 10/110*1100 = 100. SchPercent therefore holds an
            ' amount, not a percentage.
            SchPercent = Format(SchAmt / (SchAmt + 100) * taxableamount, "########0.00")
            lessper = SchAmt
        Else
            lessper = 0
            SchPercent = lessper
        End If
        discounts = Val(jRsd.Fields("discountper").Value)
        discountamounts = Val(jRsd.Fields("discountamount").Value)
        If discounts <> 0 Then
            ' The percentage discount applies after the less-excise and scheme amounts, e.g. total
            ' 1000, scheme 100, 5% gives 45. The discountamount field is then overwritten with
            ' 45+100 = 145.
            discountamount = Format((totalamount - lessperamount - SchPercent) * discounts / 100, "########0.00")
            totaldiscount = Format(Val(discountamount + SchPercent), "########0.00")
            jRsd.Fields("discountamount").Value = totaldiscount
            taxRate = discounts
        Else
            ' With no discount percentage, the discountamount field becomes just the scheme
            ' amount, replacing whatever value it held before.
            taxRate = 0
            discountamount = taxRate
            totaldiscount = Format(Val(discountamount + SchPercent), "########0.00")
            jRsd.Fields("discountamount").Value = totaldiscount
        End If
        ' orgmrp is preferred; mrp is used only when orgmrp is zero or missing.
        If Val(jRsd.Fields("orgmrp").Value) <> 0 Then
            jkjKMrp = Val(jRsd.Fields("orgmrp").Value)
        Else
            jkjKMrp = Val(jRsd.Fields("mrp").Value)
        End If
        taxamount = TaxCal(prate, jkjKMrp, billqnty, freeqnty, taxRate, jktaxper, kotRate, 0, totaldiscount, 0, Val(jRsd.Fields("ActualRate").Value), Val(jRsd.Fields("kotamount").Value), 0)

        jRsd.Fields("tax").Value = Format(taxamount, "########0.00")
        jRsd.Fields("total").Value = Format(totalamount, "########0.00")
        Dim jkFData As Double
        ' Per-unit net cost over billed plus free quantity, e.g. total 1000, tax 50, discount 145,
        ' 10 billed and 0 free gives 90.5.
        If rateW_Ex <> 0 Then
            jkFData = ((bitotal + taxamount - totaldiscount) / (billqnty + freeqnty))
        Else
            jkFData = ((totalamount + taxamount - totaldiscount) / (billqnty + freeqnty))
        End If

        ' When both quantities are zero, the division above gives no usable figure, so tax is
        ' recomputed for a single unit and the net rate becomes rate plus that tax.
        If billqnty = 0 And freeqnty = 0 Then
            taxamount = TaxCal(prate, jkjKMrp, 1, 0, taxRate, jktaxper, kotRate, 0, totaldiscount, 0, Val(jRsd.Fields("ActualRate").Value), Val(jRsd.Fields("kotamount").Value), 0)
            jkFData = prate + taxamount
        End If
        jkFData = jkFData + Val(kotamount)

        ' Other charges are spread evenly over billed plus free units.
        If Not Val(jRsd.Fields("OtherCharge").Value) = 0 Then
            jkFData = jkFData + (Val(jRsd.Fields("OtherCharge").Value) / (billqnty + freeqnty))
        End If

        ' With no plan, pautonetcalculation True always overwrites the net rate and amount. False
        ' fills them only when the stored net rate is zero or negative, and the amount then comes
        ' from the rounded stored rate.
        If Len(LTrim(RTrim(PPlan))) = 0 Then
            If GetParameterDataTable("pautonetcalculation", False, 0) = True Then
                jRsd.Fields("netamount").Value = Format((billqnty + freeqnty) * jkFData, "########0.00")
                jRsd.Fields("netrate").Value = Format(jkFData, "########0.00##")
            ElseIf GetParameterDataTable("pautonetcalculation", False, 0) = False And Val(jRsd.Fields("netrate").Value) <= 0 Then
                jRsd.Fields("netrate").Value = Format(jkFData, "########0.00##")
                jRsd.Fields("netamount").Value = Format((billqnty + freeqnty) * Val(jRsd.Fields("netrate").Value), "########0.00")
            End If
        Else
            Dim PPNetAsPurplan As Integer
            ' A plan result of 2 keeps a positive net rate already on the row, and any other
            ' result overwrites it. The net amount is always rebuilt from the stored rate.
            PPNetAsPurplan = Sk_PurNetAsPurPlan(PPlan)
            If PPNetAsPurplan = 2 Then
                If Val(jRsd.Fields("netrate").Value) <= 0 Then
                    jRsd.Fields("netrate").Value = Format(jkFData, "########0.00##")
                End If
            Else
                jRsd.Fields("netrate").Value = Format(jkFData, "########0.00##")
            End If
            jRsd.Fields("netamount").Value = Format((billqnty + freeqnty) * Val(jRsd.Fields("netrate").Value), "########0.00")
        End If

        taxexamount = Val(jRsd.Fields("excise").Value)
        taxcstamount = Val(jRsd.Fields("cstsuffered").Value)
        Dim taxexcisecstamount As Double = 0
        ' Excise and CST totals use the billed quantity only, so free units add nothing, e.g. 10
        ' billed at 2.50 excise and 1.00 CST gives 35.00.
        taxexcisecstamount = billqnty * taxexamount
        taxexcisecstamount = taxexcisecstamount + (billqnty * taxcstamount)
        jRsd.Fields("excisecstamt").Value = Format(taxexcisecstamount, "########0.00")
        ' Sends the changed current row back to the data source.
        jRsd.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        jRsd.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        Exit Sub
        Resume Next

        taxexcisecstamount = 0
        taxcstamount = 0
        taxexamount = 0
        taxamount = 0
        discountamount = 0
        discountamounts = 0
        discounts = 0
        lessper = 0
        SchAmt = 0
        taxableamount = 0
        lessperamount = 0
        lessbirati = 0
        totalamount = 0
        birate = 0
        kotamount = 0
        rateW_Ex = 0
        Mytable70 = Nothing
        prate = 0
        billqnty = 0
        freeqnty = 0
        taxRate = 0
        PExcise = 0
        CExcise = 0
        kotRate = 0
        bitotal = 0
        totaldiscount = 0
        SchPercent = 0
        jkFData = 0
        jkjKMrp = 0
        Exit Sub
' Error target for the whole routine; Resume Next makes every runtime error non-fatal.
L2:
        Resume Next
    End Sub
End Module
