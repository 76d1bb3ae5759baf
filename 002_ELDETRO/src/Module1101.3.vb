' Computes the profit margin of the bill held in a Form1101 grid, and converts an entered MRP into
' a sale rate. Both margin routines walk every grid row. For each row they look up the batch's net
' rate in the stock table, using the product number in column 23 and the batch in column 1, and
' total purchase cost, sale value and margin. One routine shows these totals in a message box; the
' other returns a rounded ratio. The rate transfer reads the product from TextPrd and writes its
' result into Text8. Every routine uses On Error Resume Next, so a failing statement is skipped
' instead of stopping the routine.
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module1101

    Public Sub MarginOnBillShortTout(ByRef asFrm As Form1101, Optional ByVal FrmSaleReturn As Object = Nothing)
        On Error GoTo Err

        Dim ans As MsgBoxResult
        Dim sRate As Double
        Dim SellingRate As Double
        Dim Avlqty As Double
        Dim SDisc As Integer
        Dim Vatamt As Double
        Dim SfinalSchAmt As Double
        Dim mrtm6 As String = String.Empty
        Dim intCount As Integer
        Dim Bno As String
        Dim Pnoi As Integer
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mStr As String = String.Empty
        Mytable8.Index = "product1"
        Dim avlstk As Integer

        Dim mpurrate As Double
        Dim msalerate As Double
        Dim qty As Double
        Dim FreeQty As Double
        Dim GrossAmt As Double
        Dim SummProfitPer As Double
        Dim SummMargin As Double
        Dim ibjOne As Double
        Dim GStAmt As Double
        Dim MARGINCONDITION As Integer
        Dim gsrate As Double

        ' An empty grid stops here with a prompt, before any parameter or stock lookup runs.
        If asFrm.ListGrid.Rows <= 0 Then
            ans = MsgBox("First Prepare The Bill")
            Exit Sub
        End If

        Pnoi = 0
        intCount = 1

        mpurrate = 0
        msalerate = 0
        GStAmt = 0
        SummProfitPer = 0
        SummMargin = 0
        ibjOne = 0
        SDisc = 0
        GrossAmt = 0
        FreeQty = 0


        MARGINCONDITION = 0
        ' The filter only matches rows whose FIELDVALUE1 is 1, so MARGINCONDITION ends up 0 or 1.
        ' With 0, GST is part of the sale value and the margin percent is taken on purchase cost;
        ' with 1, GST is left out and the percent is taken on sale value.
        Dim tbl1 As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        If tbl1.Length > 0 Then
            If Not IsDBNull(tbl1(0).Item("fieldvalue1")) Then
                MARGINCONDITION = tbl1(0).Item("fieldvalue1")
            Else
                MARGINCONDITION = 0
            End If
        End If


        Do While Pnoi < asFrm.ListGrid.Rows

            avlstk = Val(asFrm.ListGrid.TextMatrix(Pnoi, 23))
            Bno = Trim(asFrm.ListGrid.TextMatrix(Pnoi, 1))

            ' Single quotes in the batch number are doubled so the batch can sit inside the SQL
            ' string literal.
            mStr = "select stock.* from stock where (pno1=" & avlstk.ToString.Trim & " and batchno='" & Bno.Replace("'", "''") & "')"
            rs = Db.OpenRecordset(mStr)
            qty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 3))
            FreeQty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 4))
            Avlqty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 5))

            GrossAmt = qty * FreeQty
            sRate = Val(asFrm.ListGrid.TextMatrix(Pnoi, 7))
            Vatamt = Val(asFrm.ListGrid.TextMatrix(Pnoi, 14))

            If sRate <> 0 Then
                ' Format rounds the scheme amount to two decimals, and assigning the string back
                ' to a Double keeps that rounded value.
                SfinalSchAmt = Format((GrossAmt * sRate / 100), "########0.00")
            Else
                SDisc = 0
                SfinalSchAmt = SDisc
            End If
            ' Columns 13 and 25 are added on top of the percentage amount as further deductions
            ' from the row's gross.
            If Val(asFrm.ListGrid.TextMatrix(Pnoi, 13)) <> 0 Or Val(asFrm.ListGrid.TextMatrix(Pnoi, 25)) <> 0 Then
                SfinalSchAmt = SfinalSchAmt + Val(asFrm.ListGrid.TextMatrix(Pnoi, 13)) + Val(asFrm.ListGrid.TextMatrix(Pnoi, 25))
            End If
            GStAmt = 0

            GStAmt = Val(asFrm.ListGrid.TextMatrix(Pnoi, 16))
            ' Worked example: qty 10 and FreeQty 2 give GrossAmt 20. sRate 5 gives 1.00, and
            ' column 13 adds 0.50, so SfinalSchAmt is 1.50. With GST 3.60 and condition 0, the
            ' rate is (20 + 3.60 − 1.50) / 2 = 11.05.
            If MARGINCONDITION = 0 Then
                SellingRate = ((GrossAmt + GStAmt) - SfinalSchAmt) / FreeQty
            Else
                SellingRate = (GrossAmt - SfinalSchAmt) / FreeQty
            End If
            gsrate = SellingRate
            gsrate = Val(gsrate)
            ' SummMargin accumulates purchase cost as net rate times (FreeQty + Avlqty). It is
            ' printed as "Purchase Amount". With net rate 8 and Avlqty 1, the example row adds 24.
            SummMargin = SummMargin + (FreeQty + Avlqty) * rs.Fields("netrate").Value
            msalerate = msalerate + (gsrate * FreeQty)
            ' Margin per row is sale value minus purchase cost. For the example that is 22.10 − 24
            ' = −1.90.
            ibjOne = ibjOne + (gsrate * FreeQty) - (rs.Fields("netrate").Value * (FreeQty + Avlqty))
            ' SummProfitPer sums per-row percentages but is not used in the message below.
            SummProfitPer = SummProfitPer + (((((gsrate * FreeQty) - (rs.Fields("netrate").Value * (FreeQty + Avlqty))) / (rs.Fields("netrate").Value * (FreeQty + Avlqty))) * 100))
            intCount = intCount + 1
            Pnoi = Pnoi + 1
        Loop
        intCount = intCount + 1
        Dim ff1 As New VB6.FixedLengthString(10)
        Dim ff2 As New VB6.FixedLengthString(10)
        Dim ff3 As New VB6.FixedLengthString(10)
        Dim ff4 As New VB6.FixedLengthString(10)

        ' Each total is right-aligned into a 10-character field so the figures line up in the
        ' message box.
        ff1.Value = RSet(Format(SummMargin, "########0.00"), ff1.Value.Length)
        ff2.Value = RSet(Format(msalerate, "########0.00"), ff2.Value.Length)
        ff3.Value = RSet(Format(ibjOne, "########0.00"), ff3.Value.Length)
        If MARGINCONDITION = 0 Then
            ff4.Value = RSet(Format((ibjOne / SummMargin) * 100, "########0.00"), ff4.Value.Length)
        Else
            ff4.Value = RSet(Format((ibjOne / msalerate) * 100, "########0.00"), ff4.Value.Length)
        End If
        ' When both totals are zero the division yields NaN. The padded text then contains " NAN",
        ' which is replaced so the field reads 100%.
        If ff4.Value.ToString.ToUpper.Contains("NAN") Then
            ff4.Value = ff4.Value.ToString.ToUpper.Replace(" NAN", "100%")
        End If

        ans = MsgBox(" PROFIT MARGIN IN BILL " & Chr(13) & _
                     Chr(13) & "Purchase Amount :" & ff1.Value & Chr(13) & "Sale Amount        :" & ff2.Value & _
                     Chr(13) & "Margin Amount     :" & ff3.Value & Chr(13) & "Margin In %         :" & ff4.Value, MsgBoxStyle.Exclamation)
        ans = 0
        sRate = 0
        SellingRate = 0
        Avlqty = 0
        SDisc = 0
        Vatamt = 0
        SfinalSchAmt = 0
        mrtm6 = Nothing
        rs = Nothing
        mStr = Nothing
        avlstk = 0
        MARGINCONDITION = 0
        ibjOne = 0
        SummMargin = 0
        SummProfitPer = 0
        msalerate = 0
        mpurrate = 0
        intCount = 0
        Pnoi = 0
        Exit Sub
Err:
        ' Any runtime error resumes at the following statement, so a row whose stock lookup fails
        ' still runs the remaining statements.
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns margin divided by purchase cost for the bill, with GST always included in the sale
    ''' value. It returns Nothing when the grid is empty.
    ''' </summary>
    Public Function MarginOnBillShortAlertTout(ByRef asFrm As Form1101) As Object
        On Error GoTo Err

        Dim sRate As Double
        Dim Avlqty As Double
        Dim SDisc As Integer
        Dim Vatamt As Double
        Dim SfinalSchAmt As Double
        Dim intCount As Integer
        Dim Bno As String
        Dim Pnoi As Integer

        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mStr As String = String.Empty
        Mytable8.Index = "product1"
        Dim avlstk As Integer

        Dim PnoiW As Integer

        Dim msalerate As Double
        Dim qty As Double
        Dim FreeQty As Double
        Dim GrossAmt As Double
        Dim SummMargin As Double
        Dim ibjOne As Double
        Dim GStAmt As Double
        Dim gsrate As Double

        Dim SummProfitPer As Integer

        If asFrm.ListGrid.Rows <= 0 Then
            MsgBox("First Prepare The Bill")
            Exit Function
        End If

        Pnoi = 0
        intCount = 1

        msalerate = 0
        SummMargin = 0
        ibjOne = 0
        GrossAmt = 0
        FreeQty = 0
        SummProfitPer = 0

        Do While Pnoi < asFrm.ListGrid.Rows

            avlstk = Val(asFrm.ListGrid.TextMatrix(Pnoi, 23))
            Bno = Trim(asFrm.ListGrid.TextMatrix(Pnoi, 1))

            ' Only netrate is needed from stock here. Unlike the message version, columns 13 and
            ' 25 are not deducted.
            mStr = "select netrate from stock where (pno1=" & avlstk.ToString.Trim & " and batchno='" & Bno.Replace("'", "''") & "')"
            rs = Db.OpenRecordset(mStr)
            qty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 3))
            FreeQty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 4))
            Avlqty = Val(asFrm.ListGrid.TextMatrix(Pnoi, 5))

            GrossAmt = qty * FreeQty
            sRate = Val(asFrm.ListGrid.TextMatrix(Pnoi, 7))
            Vatamt = Val(asFrm.ListGrid.TextMatrix(Pnoi, 14))

            If sRate <> 0 Then
                SfinalSchAmt = Format((GrossAmt * sRate / 100), "########0.00")
            Else
                SDisc = 0
                SfinalSchAmt = SDisc
            End If

            GStAmt = 0
            GStAmt = Val(asFrm.ListGrid.TextMatrix(Pnoi, 16))

            gsrate = ((GrossAmt + GStAmt) - SfinalSchAmt) / FreeQty
            gsrate = Val(gsrate)
            ' The roles of the totals are swapped relative to MarginOnBillShortTout: msalerate
            ' holds purchase cost and SummMargin holds sale value.
            msalerate = msalerate + (FreeQty + Avlqty) * rs.Fields("netrate").Value
            SummMargin = SummMargin + (gsrate * FreeQty)
            ibjOne = ibjOne + (gsrate * FreeQty) - (rs.Fields("netrate").Value * (FreeQty + Avlqty))
            ' SummProfitPer is an Integer here, so each addition is rounded to a whole number.
            SummProfitPer = SummProfitPer + (((((gsrate * FreeQty) - (rs.Fields("netrate").Value * (FreeQty + Avlqty))) / (rs.Fields("netrate").Value * (FreeQty + Avlqty))) * 100))
            intCount = intCount + 1


            Pnoi = Pnoi + 1

        Loop
        intCount = intCount + 1


        msalerate = Format(msalerate, "########0.00")
        SummMargin = Format(SummMargin, "########0.00")
        ibjOne = Format(ibjOne, "########0.00")
        ' The ratio is not multiplied by 100, and storing it in an Integer rounds it. For example,
        ' a margin of 24 on a purchase cost of 20 gives 1.2, which becomes 1.
        SummProfitPer = Format(ibjOne / msalerate, "#######0.00")
        MarginOnBillShortAlertTout = SummProfitPer
        sRate = 0
        Avlqty = 0
        SDisc = 0
        Vatamt = 0
        SfinalSchAmt = 0
        rs = Nothing
        mStr = Nothing
        avlstk = 0

        PnoiW = 0

        ibjOne = 0
        SummMargin = 0
        SummProfitPer = 0
        msalerate = 0
        intCount = 0
        Pnoi = 0
        Exit Function
Err:
        Resume Next
    End Function

    Public Sub MrpToOtherRateTransferOut(ByRef asFrm As Form1101)
        On Error GoTo Err

        Dim prd As Integer
        Dim tPrdName As String = String.Empty
        Dim Tqty As Double
        Dim rtt As Double

        Dim Rate3 As String = String.Empty
        Dim mtSaleRate As Double = 0

        Tqty = 0
        rtt = 0


        tPrdName = asFrm.TextPrd.Text
        If tPrdName = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        prd = Val(asFrm.TextPrd.AccessibleDescription)
        mtSaleRate = Val(asFrm.Text43.Text)
        ' Batches are read newest first by pno2 descending, so the first qualifying row decides
        ' the rate.
        Rate3 = "select mrp,salerate from stock where pno1 = " & prd.ToString.Trim & " order by pno2 desc"
        mytemp = Db.OpenRecordset(Rate3)
        If mytemp.RecordCount > 0 Then mytemp.MoveFirst()
        Do While Not mytemp.EOF
            If mytemp.Fields("mrp").Value > 0 Then
                ' The rtt = 0 test keeps the first row that has both a positive MRP and a positive
                ' sale rate. The result scales the entered MRP by that batch's salerate/mrp ratio.
                ' For example, salerate 90 and mrp 100 with an entered 150 give 135.
                If mytemp.Fields("salerate").Value > 0 And rtt = 0 Then
                    rtt = (mytemp.Fields("salerate").Value * mtSaleRate) / mytemp.Fields("mrp").Value
                End If
            End If
            mytemp.MoveNext()
        Loop
        ' If no batch qualifies, rtt stays 0 and that zero is written to Text8.
        asFrm.Text8.Text = DecimalUpto24Num(rtt)
        prd = 0
        tPrdName = Nothing
        Tqty = 0
        rtt = 0

        Rate3 = Nothing
        mtSaleRate = 0

        Exit Sub
Err:
        Resume Next
    End Sub

End Module
