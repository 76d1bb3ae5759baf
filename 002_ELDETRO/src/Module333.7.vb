' Works out the profit margin of the bill held in a form's ListGrid by pricing each grid row
' against the netrate stored for its product and batch in the stock table. Both routines read the
' grid by fixed column positions: 20 for product number, 1 for batch, and 3, 4, 5, 7, 11 and 12
' for the amounts. Each row is looked up through Db. MarginOnBillShortApprov totals purchase
' value, sale value and their difference and shows them in a message box.
' MarginOnBillShortAlertApprov repeats the per-row arithmetic and returns the average per-row
' margin percent instead.
Imports pms1.EDMSRepository.EdmsRepository
Imports PMSWNET.EinvoiceServiceLayer
Imports PMSWNET.PMS.EinvoiceInterfaces
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module333
    Public Sub MarginOnBillShortApprov(ByRef myform As Object)
        ' Any failing statement is skipped. If no stock row matches, reading netrate fails and the
        ' lines that use it are skipped. That row then adds nothing to NETAMOUNTCOST, TOTALTAX or
        ' AVERAGEMARGIN, but its sale value still goes into TAXAMOUNTCOST.
        On Error Resume Next
        Dim msg As MsgBoxResult
        Dim marginInPer As Double
        Dim ntprice As Double
        Dim Lineamt As Double
        Dim margingiven As Double
        Dim lcostamt As Double
        Dim margin As Double
        Dim cost As Double
        Dim discountper As Double
        Dim prate As Double
        Dim scheme As Double
        Dim Mytable9 As dao.Recordset

        Dim trate As Double
        Dim batch As String
        Dim fieldvalue As String
        Dim mpno As Integer
        Dim tmargin As Double
        Dim TOTAMOUNT As Double
        Dim TAXAMOUNTCOST As Double
        Dim AVERAGEMARGIN As Double
        Dim NETAMOUNTCOST As Double
        Dim TOTALTAX As Double
        Dim i, j As Integer
        Dim c, len_Renamed As Integer

        Dim sql As String
        Mytable8.Index = "product1"
        Dim lastrow As Integer
        lastrow = myform.ListGrid.Rows
        ' An empty grid stops here, before any stock query is made.
        If lastrow <= 0 Then
            MsgBox("First Prepare The Bill")
            Exit Sub
        End If
        Dim tmpstring As String

        len_Renamed = Len(tmpstring)

        For c = len_Renamed To 1 Step -1
            If Mid(tmpstring, c, 1) = " " Then Exit For
        Next c

        Dim mbillno As Integer = Val(Mid(tmpstring, c + 1, Len(tmpstring)))
        lastrow = myform.ListGrid.Rows
        j = 0
        i = 1
        NETAMOUNTCOST = 0 : TAXAMOUNTCOST = 0 : AVERAGEMARGIN = 0
        TOTALTAX = 0 : TOTAMOUNT = 0
        Dim tmptable As DataRow()
        Dim F8Margin As Integer
        F8Margin = 0
        ' The filter only asks for rows whose FIELDVALUE1 is 1, so F8Margin is either left at 0 or
        ' set from that row. It chooses both the per-unit formula and the percent base below.
        tmptable = GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        If tmptable.Length > 0 Then F8Margin = CInt(tmptable(0)("fieldvalue1").ToString)

        Do While j < lastrow
            fieldvalue = myform.ListGrid.TextMatrix(j, 20)
            mpno = Val(fieldvalue)
            batch = myform.ListGrid.TextMatrix(j, 1).ToString.Trim
            Diagnostics.Debug.Print(batch.ToString)

            ' Single quotes in the batch are doubled so the SQL string literal stays intact.
            sql = "select stock.* from stock where (pno1=" & mpno.ToString.Trim & " and " & "batchno='" & batch.Replace("'", "''") & "')"
            Mytable9 = Db.OpenRecordset(sql, dao.RecordsetTypeEnum.dbOpenDynaset)
            fieldvalue = CStr(Val(myform.ListGrid.TextMatrix(j, 3)))
            trate = Val(myform.ListGrid.TextMatrix(j, 4))
            prate = Val(myform.ListGrid.TextMatrix(j, 5))
            scheme = trate
            ' The line amount is column 3 times column 4. For example, 50 × 10 = 500.
            Lineamt = fieldvalue * trate

            margingiven = Val(myform.ListGrid.TextMatrix(j, 7))
            lcostamt = Val(myform.ListGrid.TextMatrix(j, 9))
            If margingiven <> 0 Then
                ' Column 7 is applied as a percent of the line amount and rounded to two decimals,
                ' then column 12 is added. With 500 and 5 this gives 25.00 plus column 12.
                marginInPer = Format((Lineamt * margingiven) / (100), "########0.00")
                marginInPer = marginInPer + Val(myform.ListGrid.TextMatrix(j, 12))
            Else
                ntprice = 0
                marginInPer = ntprice
            End If
            margin = 0
            margin = Val(myform.ListGrid.TextMatrix(j, 11))

            ' Style 0 adds column 11 back before spreading over the units in columns 4 and 5. With
            ' 500, column 11 at 0, 25.00 and 10 + 2 units, style 1 gives (500 − 25) / 12 ≈ 39.58
            ' per unit.
            If F8Margin = 0 Then
                discountper = (Lineamt + margin - marginInPer) / (trate + prate)
            Else
                discountper = (Lineamt - marginInPer) / (trate + prate)
            End If

            cost = discountper
            cost = Val(cost)

            ' Purchase value is units × stock netrate. Continuing the example with a netrate of
            ' 30, that is 12 × 30 = 360.
            NETAMOUNTCOST = NETAMOUNTCOST + (trate + prate) * Mytable9.Fields("netrate").Value
            ' Sale value is units × the per-unit figure, here 12 × 39.58 ≈ 475.
            TAXAMOUNTCOST = TAXAMOUNTCOST + (trate + prate) * cost

            ' Margin amount is sale value minus purchase value, here 475 − 360 = 115.
            TOTALTAX = TOTALTAX + cost * (trate + prate) - (Mytable9.Fields("netrate").Value * (trate + prate))
            tmargin = 0
            ' Per-row margin percent is measured on the purchase value: 115 / 360 × 100 ≈ 31.94.
            ' This sum is not used in the message below.
            tmargin = (cost * (trate + prate) - Mytable9.Fields("netrate").Value * (trate + prate)) / (Mytable9.Fields("netrate").Value * (trate + prate)) * 100
            AVERAGEMARGIN = AVERAGEMARGIN + tmargin
            i = i + 1
            j = j + 1
        Loop
        'Display "averaging form of margin given at the time of billing"
        i = i + 1

        ' Each result is shown right-aligned in a 12-character field so the message box columns
        ' line up.
        Dim tnetamount, ttaxamount, ttotalamount, taveragemargin As New FixedLengthString(12)
        tnetamount.Value = RSet(Format(NETAMOUNTCOST, "########0.00"), Len(tnetamount.Value))
        ttaxamount.Value = RSet(Format(TAXAMOUNTCOST, "########0.00"), Len(ttaxamount.Value))
        ttotalamount.Value = RSet(Format(TOTALTAX, "########0.00"), Len(ttotalamount.Value))
        ' Style 0 expresses the margin on purchase value (115 / 360 ≈ 31.94%). Style 1 expresses
        ' it on sale value (115 / 475 ≈ 24.21%).
        If F8Margin = 0 Then
            taveragemargin.Value = RSet(Format(TOTALTAX * 100 / NETAMOUNTCOST, "#######0.00"), Len(taveragemargin.Value))
        Else
            taveragemargin.Value = RSet(Format((TOTALTAX / TAXAMOUNTCOST) * 100, "########0.00"), Len(taveragemargin.Value))
        End If
        ' Style 48 shows the box with the exclamation icon and an OK button only.
        msg = MsgBox(" PROFIT MARGIN IN BILL " & vbCr & vbCr & "Purchase Amount :" & tnetamount.Value & vbCr & "Sale Amount        :" & ttaxamount.Value & vbCr & "Margin Amount     :" & ttotalamount.Value & vbCr & "Margin In %         :" & taveragemargin.Value & " %", 48)

        ' All locals are reset after display. Nothing is returned or kept.
        msg = 0
        marginInPer = 0
        ntprice = 0
        Lineamt = 0
        margingiven = 0
        lcostamt = 0
        margin = 0
        cost = 0
        discountper = 0
        scheme = 0
        prate = 0
        Mytable9 = Nothing

        trate = 0 : batch = Nothing : fieldvalue = Nothing
        mpno = 0
        tmargin = 0
        TOTAMOUNT = 0 : TAXAMOUNTCOST = 0 : AVERAGEMARGIN = 0
        NETAMOUNTCOST = 0 : TOTALTAX = 0
        i = 0 : j = 0
        tmpstring = Nothing
        c = (0)
        tnetamount = Nothing : ttaxamount = Nothing : ttotalamount = Nothing : taveragemargin = Nothing

        mbillno = 0
        lastrow = 0
        F8Margin = 0

    End Sub

    ''' <summary>
    ''' Returns the mean of the per-row margin percents for the grid, rounded to two decimals. An
    ''' empty grid exits with the message and no value.
    ''' </summary>
    Public Function MarginOnBillShortAlertApprov(ByRef myform As Object)
        On Error Resume Next
        Dim marginInPer As Double
        Dim ntprice As Double
        Dim Lineamt As Double
        Dim margingiven As Double
        Dim lcostamt As Double
        Dim margin As Double
        Dim cost As Double
        Dim discountper As Double
        Dim prate As Double
        Dim Mytable9 As dao.Recordset

        Dim trate As Double
        Dim batch As String
        Dim fieldvalue As String
        Dim mpno As Integer
        Dim tmargin As Double
        Dim TOTAMOUNT As Double
        Dim TAXAMOUNTCOST As Double
        Dim AVERAGEMARGIN As Double
        Dim NETAMOUNTCOST As Double
        Dim TOTALTAX As Double
        Dim i, j As Integer
        Dim c As Integer
        Dim sql As String
        Mytable8.Index = "product1"
        Dim lastrow As Integer
        lastrow = myform.ListGrid.Rows
        If lastrow <= 0 Then
            MsgBox("First Prepare The Bill")
            Exit Function
        End If

        Dim mbillno As Integer
        Dim tmpstring As String
        c = tmpstring.LastIndexOf(" ") + 1
        mbillno = Val(tmpstring.Substring(c))
        lastrow = myform.ListGrid.Rows
        j = 0
        i = 1
        NETAMOUNTCOST = 0 : TAXAMOUNTCOST = 0 : AVERAGEMARGIN = 0
        TOTALTAX = 0 : TOTAMOUNT = 0
        Do While j < lastrow
            fieldvalue = myform.ListGrid.TextMatrix(j, 20)
            mpno = Val(fieldvalue)
            batch = myform.ListGrid.TextMatrix(j, 1).ToString.Trim

            sql = "select stock.* from stock where (pno1=" & mpno.ToString.Trim & " and " & "batchno='" & batch.Replace("'", "''") & "')"
            Mytable9 = Db.OpenRecordset(sql, dao.RecordsetTypeEnum.dbOpenDynaset)
            fieldvalue = CStr(Val(myform.ListGrid.TextMatrix(j, 3)))
            trate = Val(myform.ListGrid.TextMatrix(j, 4))
            prate = Val(myform.ListGrid.TextMatrix(j, 5))
            Lineamt = fieldvalue * trate

            margingiven = Val(myform.ListGrid.TextMatrix(j, 7))
            lcostamt = Val(myform.ListGrid.TextMatrix(j, 9))
            If margingiven <> 0 Then
                ' Unlike the display routine, the total is rounded again after column 12 is added.
                marginInPer = Format((Lineamt * margingiven) / (100), "########0.00")
                marginInPer = Format(marginInPer + Val(myform.ListGrid.TextMatrix(j, 12)), "########0.00")
            Else
                ntprice = 0
                marginInPer = ntprice
            End If
            margin = 0
            margin = Val(myform.ListGrid.TextMatrix(j, 11))

            ' The column 11 formula is always used here, whatever F8MARGINESTYLE is set to.
            discountper = (Lineamt + margin - marginInPer) / (trate + prate)
            cost = discountper
            cost = Val(cost)

            NETAMOUNTCOST = NETAMOUNTCOST + (trate + prate) * Mytable9.Fields("netrate").Value
            TAXAMOUNTCOST = TAXAMOUNTCOST + (trate + prate) * cost
            TOTALTAX = TOTALTAX + cost * (trate + prate) - (Mytable9.Fields("netrate").Value * (trate + prate))
            tmargin = 0
            ' Each row's percent is margin over purchase value. These percents are summed to give
            ' the average returned below.
            tmargin = (cost * (trate + prate) - Mytable9.Fields("netrate").Value * (trate + prate)) / (Mytable9.Fields("netrate").Value * (trate + prate)) * 100
            AVERAGEMARGIN = AVERAGEMARGIN + tmargin
            i = i + 1
            j = j + 1
        Loop
        i = i + 1

        TOTALTAX = Format(TOTALTAX, "########0.00")
        TAXAMOUNTCOST = Format(TAXAMOUNTCOST, "########0.00")
        NETAMOUNTCOST = Format(NETAMOUNTCOST, "########0.00")
        ' i starts at 1, gains one per row and one more after the loop. For 3 rows that gives i =
        ' 5, so i − 2 = 3 and the sum is divided by the row count.
        AVERAGEMARGIN = Format(AVERAGEMARGIN / (i - 2), "#######0.00")
        Return AVERAGEMARGIN
    End Function

End Module
