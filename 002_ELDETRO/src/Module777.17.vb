' Works out figures for the bill on a form passed in as Object: one routine totals purchase cost
' against sale value over the bill grid and shows the margin in a message box, and the other
' applies a named sale plan to set the sale rate text box. Both read stock rows by product number
' and batch, the first through the DAO database in pms and the second through the ADODB connection
' pms.G_Con. They share no state and need no call order. Under On Error Resume Next, a statement
' that raises an error, such as reading fields from an empty recordset, is skipped and the routine
' keeps going with whatever values it already holds.
Imports ELDETRO.pms
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module777
    ''' <summary>
    ''' Walks the bill grid rows, finds the stock row for each, turns the row into a per-unit
    ''' effective sale rate, and adds up cost and sale over paid plus free quantity before showing
    ''' the totals.
    ''' </summary>
    Public Sub MarginOnBillShortquotation(ByRef myform As Object)
        On Error Resume Next
        Dim ans As MsgBoxResult
        Dim temp As Double, itemmrp As Double, marginper As Double, selldiscp As Double, discalc As Double, totdisc As Double
        Dim Rateweexcise As Double, itemplp As Double, saleamt As Double, SALQTY As Double, freeqty As Double, purQTY As Double
        Dim rs5 As DAO.Recordset
        Dim batchno As String = ""
        Dim tempno As Integer
        Dim temps As String = ""
        Dim totmarg As Double, j As Double, ttotdisc As Double, totsaleint As Double, totpurint As Double
        Dim k As Integer, t As Integer, cnt1 As Integer
        Dim uu As String = ""
        Dim cnt2 As Integer

        pms.Mytable8.Index = "product1"
        ' The loop starts at row 1, so Rows - 1 is the number of rows it reads, and zero or fewer
        ' means an empty bill.
        Dim cnt As Integer = myform.ListGrid3.Rows - 1
        If cnt <= 0 Then
            MsgBox("First Prepair The Bill with at least one product.", , )
            Exit Sub
        End If
        ' cnt is set back to the full row count so that the loop condition t < cnt covers rows 1
        ' through Rows - 1.
        cnt = myform.ListGrid3.Rows
        t = 1
        k = 1
        totpurint = 0
        totsaleint = 0
        ttotdisc = 0
        j = 0
        totmarg = 0
        Dim calculationWithoutProfit As Integer = 0
        ' A parameter row with F8MARGINESTYLE = 1 switches to mode 1, which leaves the column 18
        ' sale discount out of the rate and takes the margin percent on sale value; with no such
        ' row the mode stays 0.
        Dim parData = KbModCommonForAll.GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        ' Profit Calculation
        If parData.Length > 0 Then
            calculationWithoutProfit = parData(0)("fieldvalue1").ToString
        End If

        While t < cnt
            temps = myform.ListGrid3.get_TextMatrix(t, 14)
            tempno = Val(temps)
            batchno = myform.ListGrid3.get_TextMatrix(t, 1).ToString.Trim
            ' Apostrophes in the batch are doubled for the SQL literal, and the product number has
            ' gone through Val, so it is numeric.
            rs5 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & tempno.ToString.Trim & " and batchno='" & Replace(batchno, "'", "''") & "')", DAO.RecordsetTypeEnum.dbOpenDynaset)
            temps = Val(myform.ListGrid3.get_TextMatrix(t, 3))
            purQTY = Val(myform.ListGrid3.get_TextMatrix(t, 4))
            freeqty = Val(myform.ListGrid3.get_TextMatrix(t, 5))
            SALQTY = purQTY
            saleamt = temps * purQTY
            itemplp = Val(myform.ListGrid3.get_TextMatrix(t, 7))
            Rateweexcise = Val(myform.ListGrid3.get_TextMatrix(t, 17))
            ' A nonzero column 7 percent gives that share of the sale amount, rounded to two
            ' decimals, plus the column 12 amount. For example, 500 at 5% gives 25.00 plus column
            ' 12. When the percent is zero, column 12 is ignored as well.
            If itemplp <> 0 Then
                totdisc = Format(saleamt * itemplp / 100, "########0.00")
                totdisc = totdisc + Val(myform.ListGrid3.get_TextMatrix(t, 12))
            Else
                discalc = 0
                totdisc = discalc
            End If

            selldiscp = 0
            selldiscp = Val(myform.ListGrid3.get_TextMatrix(t, 18))
            ' Spreads the net amount over paid plus free units. With saleamt 500, discount 25,
            ' column 18 at 10, quantity 10 and free 2, mode 0 gives 485/12 = 40.4167 and mode 1
            ' gives 475/12 = 39.5833.
            If calculationWithoutProfit = 0 Then
                marginper = (saleamt + selldiscp - totdisc) / (purQTY + freeqty)
            Else
                marginper = (saleamt - totdisc) / (purQTY + freeqty)
            End If

            itemmrp = marginper
            itemmrp = Val(itemmrp)

            ' Cost is the stock netrate times the total quantity, free units included, and
            ' ttotdisc adds up sale minus cost, the margin amount that is shown.
            totpurint = totpurint + ((purQTY + freeqty) * rs5.Fields("netrate").Value)
            totsaleint = totsaleint + ((purQTY + freeqty) * itemmrp)
            ttotdisc = ttotdisc + (itemmrp * (purQTY + freeqty)) - (rs5.Fields("netrate").Value * (purQTY + freeqty))

            temp = 0
            ' Per-row margin as a percent of that row's cost, added into totmarg.
            temp = ((itemmrp * (purQTY + freeqty)) - (rs5.Fields("netrate").Value * (purQTY + freeqty))) / (rs5.Fields("netrate").Value * (purQTY + freeqty)) * 100

            totmarg = totmarg + temp
            k = k + 1
            t = t + 1
        End While
        k = k + 1
        Dim TPUR As New VB6.FixedLengthString(12)
        Dim ttsal As New VB6.FixedLengthString(12)
        Dim ttmarg As New VB6.FixedLengthString(12)
        Dim ttmp As New VB6.FixedLengthString(12)

        ' Each figure is formatted to two decimals and right-aligned in 12 characters so the
        ' message box lines up.
        TPUR.Value = RSet(Format(totpurint, "########0.00"), Len(TPUR.Value))
        ttsal.Value = RSet(Format(totsaleint, "########0.00"), Len(ttsal.Value))
        ttmarg.Value = RSet(Format(ttotdisc, "########0.00"), Len(ttmarg.Value))
        ' Mode 0 takes the margin on cost and mode 1 on sale. With cost 400 and sale 485, the
        ' margin of 85 is 21.25% on cost or 17.53% on sale.
        If calculationWithoutProfit = 0 Then
            ttmp.Value = RSet(Format((ttotdisc * 100) / totpurint, "#######0.00"), Len(ttmp.Value))
        Else
            ttmp.Value = RSet(Format((ttotdisc / totsaleint) * 100, "########0.00"), Len(ttmp.Value))
        End If

        ans = MsgBox(" PROFIT MARGIN IN BILL " & vbCr & vbCr & "Purchase Amount :" & TPUR.Value & vbCr & "Sale Amount        :" & ttsal.Value & vbCr & "Margin Amount     :" & ttmarg.Value & vbCr & "Margin In %         :" & ttmp.Value & " %", MsgBoxStyle.Exclamation)
        ans = 0
        temp = 0
        itemmrp = 0
        marginper = 0
        selldiscp = 0
        discalc = 0
        totdisc = 0
        Rateweexcise = 0
        itemplp = 0
        saleamt = 0
        SALQTY = 0
        freeqty = 0
        purQTY = 0
        rs5 = Nothing
        batchno = Nothing
        tempno = 0
        temps = Nothing
        totmarg = 0
        j = 0
        ttotdisc = 0
        totsaleint = 0
        totpurint = 0
        k = 0
        t = 0
        cnt1 = 0
        uu = Nothing
        cnt2 = 0
        cnt = 0
        calculationWithoutProfit = 0
        TPUR = Nothing
        ttsal = Nothing
        ttmarg = Nothing
        ttmp = Nothing
    End Sub

    ''' <summary>
    ''' Reads the plan named in txtSalePlan, takes a base rate from the stock row for the product in
    ''' Text36 and batch in Text13, or from the MRP in Text43, and raises or lowers it by the plan
    ''' percent into Text8.
    ''' </summary>
    Public Sub rKSetSalePlan(ByRef asFrm As Object)
        On Error Resume Next
        Dim calcRate As Object
        Dim s As String = ""
        Dim ss As String = ""
        Dim r As New ADODB.Recordset
        Dim count As Integer
        Dim salePlanType As String = String.Empty
        Dim salePlanPer As Double
        Dim saleRateOn As String = ""
        Dim fixmrp As Double
        Dim avgpnet As Double, totpurnet As Double
        Dim fDbRs As New ADODB.Recordset
        Dim avgsnet As Double
        Dim salerateamt As Double
        With asFrm
            ' A blank plan name leaves the form unchanged.
            If Trim(.txtSalePlan.Text) = "" Then Exit Sub
            ss = ""
            s = "select * from saleplan where [name]='" & Replace(.txtSalePlan.Text, "'", "''") & "'"
            r.Open(s, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            count = r.RecordCount
            ' An unknown plan name only closes the recordset and writes nothing to the form.
            If count = 0 Then
                r.Close()
            Else
                ' A null taxplan becomes empty, and an empty value is not copied into Text47
                ' further down.
                ss = IIf(IsDBNull(r.Fields("taxplan").Value), "", r.Fields("taxplan").Value)

                saleRateOn = ""
                salePlanType = ""
                salePlanPer = 0
                saleRateOn = r.Fields("Saleratetype").Value
                salePlanType = r.Fields("Saleratetypecal").Value
                ' An empty calc type counts as "+", and any value other than "+" subtracts.
                If salePlanType = "" Then salePlanType = "+"
                salePlanPer = r.Fields("saleratetypeper").Value
                avgsnet = 0
                avgpnet = 0
                totpurnet = 0
                fDbRs.Open("select NETRATE,ActualRate,PRateWExcise,purchaserate,excise,salerate from stock where (pno1=" & Val(.Text36.Text).ToString & " and batchno='" & Replace(LTrim(RTrim(.Text13.Text)), "'", "''") & "')", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                totpurnet = fDbRs.Fields("netrate").Value
                avgsnet = fDbRs.Fields("salerate").Value

                ' Purchase styles 2 and 3 prefer ActualRate, then PRateWExcise, then purchaserate
                ' plus excise, with null excise counted as 0. Other styles skip ActualRate.
                If KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 2 Or KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                    If fDbRs.Fields("ActualRate").Value > 0 Then
                        avgpnet = fDbRs.Fields("actualrate").Value
                    Else
                        If fDbRs.Fields("PRateWExcise").Value > 0 Then
                            avgpnet = fDbRs.Fields("PRateWExcise").Value
                        Else
                            avgpnet = fDbRs.Fields("purchaserate").Value + IIf(IsDBNull(fDbRs.Fields("excise").Value) = True, 0, fDbRs.Fields("excise").Value)
                        End If
                    End If
                Else
                    If fDbRs.Fields("PRateWExcise").Value > 0 Then
                        avgpnet = fDbRs.Fields("PRateWExcise").Value
                    Else
                        avgpnet = fDbRs.Fields("purchaserate").Value + IIf(IsDBNull(fDbRs.Fields("excise").Value) = True, 0, fDbRs.Fields("excise").Value)
                    End If
                End If
                fDbRs.Close()
                ' An unrecognised Saleratetype leaves fixmrp at 0, so the computed rate is 0.
                If saleRateOn = "PURCHASERATE" Then
                    fixmrp = avgpnet
                ElseIf saleRateOn = "PURCHASENET" Then
                    fixmrp = totpurnet
                ElseIf saleRateOn = "MRP" Then
                    fixmrp = Val(.Text43.Text)
                ElseIf saleRateOn = "SALERATE" Then
                    fixmrp = avgsnet
                End If
                salerateamt = 0
                ' For example, a base of 100 with 12% gives 112 under "+" and 88 otherwise.
                If salePlanType = "+" Then
                    calcRate = fixmrp + (fixmrp * salePlanPer / 100)
                Else
                    calcRate = fixmrp - (fixmrp * salePlanPer / 100)
                End If
                If LTrim(RTrim(ss)) <> "" Then
                    .Text47.Text = ss
                End If
                ' Text8 is filled first, so the next call gets both the control and its new value,
                ' along with the tax plan text and the MRP.
                .Text8.Text = pms.DecimalUpto24Num(calcRate)
                Sk_Mod_Req_Globalfunction.asSaleRateInclusinveWhileSalePlan(.Text8, .Text47.Text, Val(.Text8.Text), Val(.Text43.Text))
                s = Nothing
                r = Nothing
                count = 0
                salePlanType = Nothing
                salePlanPer = 0
                saleRateOn = Nothing
                fixmrp = 0
                avgpnet = 0
                totpurnet = 0
                fDbRs = Nothing
                avgsnet = 0
            End If
        End With
    End Sub
End Module
