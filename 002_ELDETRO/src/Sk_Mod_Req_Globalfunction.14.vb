' Checks a party's sales against a monthly gross limit, converts coded sale-rate entries into
' actual rates, and hides expiry-date controls according to a parameter. The limit check reads the
' party's own limit from Mytable3, replaces it with a series-specific limit from partycreditdetail
' when one exists, and compares it with that month's invoice totals. The sale-rate routine reads a
' textbox code, works out a rate from the MRP or from the batch's stock costs, and writes the
' result back into the same textbox. Every routine uses On Error Resume Next, so a runtime error
' moves on to the next statement instead of stopping.
Partial Module Sk_Mod_Req_Globalfunction
    Public Function asPartyMonthlyGrossCheck(ByVal asPartyCode As Integer, ByVal asCurrentInvNo As String, ByVal asInvDate As Date, ByVal asSeriesName As String, ByVal asCurrentGrossAmount As Double, ByVal asInvTypeTable As String, ByVal asParameterValue As Short) As Boolean
        ' Returns True when the invoice may proceed (no limit, or within the limit) and False
        ' after showing the excess message; it starts False so an early failure reads as not
        ' allowed.
        On Error Resume Next

        asPartyMonthlyGrossCheck = False
        ' Mytable3 stays positioned on this party, because the limit and pname are read from the
        ' current record further down.
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", asPartyCode)
        Dim asMyGross As Double
        Dim asReportTableQuery As String = String.Empty
        Dim asReportTable1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim asCheckedAmount As Double
        Dim asOrgGross As Double
        Dim asMessage As String = String.Empty
        Dim asMessage1 As String = String.Empty
        Dim asFoundMG As Boolean = False
        ' A NULL party limit counts as 0, which later means no limit applies.
        asMyGross = IIf(IsDBNull(pms.Mytable3.Fields("monthlygross").Value) = True, 0, pms.Mytable3.Fields("monthlygross").Value)
        ' Only a partycreditdetail row with stype=1 and a positive limit for this series name
        ' replaces the party-level limit; asFoundMG records that the replacement happened, for the
        ' message wording.
        If asSeriesName <> "" Then
            asReportTableQuery = "select iif(monthlygross is null,0,monthlygross) as MGross from partycreditdetail " _
                                 & " where seriesno in (select billseries.serialno from billseries where seriesname='" & Replace(asSeriesName, "'", "''") & "') " _
                                 & " and pcode = " & asPartyCode & " and monthlygross>0 and stype=1"
            asReportTable1 = pms.Db.OpenRecordset(asReportTableQuery, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If asReportTable1.RecordCount > 0 Then
                asMyGross = asReportTable1.Fields("MGross").Value
                asFoundMG = True
            End If
            asReportTable1.Close()
        End If
        ' A limit of zero skips the check and allows the invoice.
        If asMyGross <> 0 Then
            If asSeriesName = "" Then
                ' Sums gross of the party's other invoices in the same calendar month in the given
                ' invoice table, leaving out the current invoice number so an edited invoice isn't
                ' counted twice; Amt adds the current amount, OrgGross does not.
                asReportTableQuery = "select sum(iif(gross is null,0,gross)) +" & asCurrentGrossAmount _
                                    & " as Amt,sum(iif(gross is null,0,gross)) as OrgGross from " & asInvTypeTable _
                                    & " where pcode=" & asPartyCode _
                                    & " and format(invdate,'MM/yyyy')='" & Format(asInvDate, "MM/yyyy") _
                                    & "' and invno <>'" & Replace(asCurrentInvNo, "'", "''") & "'"
            Else
                ' Same totals, but restricted to invoices of the same series, matching the
                ' series-level limit.
                asReportTableQuery = "select sum(iif(gross is null,0,gross)) +" & asCurrentGrossAmount _
                                    & " as Amt,sum(iif(gross is null,0,gross)) as OrgGross from " & asInvTypeTable _
                                    & " where pcode=" & asPartyCode _
                                    & " and format(invdate,'MM/yyyy')='" & Format(asInvDate, "MM/yyyy") _
                                    & "' and seriesname='" & Replace(asSeriesName, "'", "''") & "' and invno <>'" & Replace(asCurrentInvNo, "'", "''") & "'"
            End If

            asReportTable1 = pms.Db.OpenRecordset(asReportTableQuery, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If asReportTable1.RecordCount > 0 Then
                ' A SUM over no matching rows comes back NULL, so only the current amount is
                ' checked and OrgGross stays 0.
                If IsDBNull(asReportTable1.Fields("amt").Value) = False Then
                    asCheckedAmount = asReportTable1.Fields("Amt").Value
                    asOrgGross = asReportTable1.Fields("orggross").Value
                Else
                    asCheckedAmount = asCurrentGrossAmount
                End If
            Else
                asCheckedAmount = asCurrentGrossAmount
            End If
            asReportTable1.Close()
            ' Example: limit 10000, other invoices 8000, current 3000 gives Amt 11000, which
            ' exceeds 10000 and reports an excess of 1000.
            If asCheckedAmount > asMyGross Then
                ' A parameter value of 1 words the message as a warning and any other value as a
                ' refusal; both paths return False.
                If asParameterValue = 1 Then
                    If asFoundMG = False Then
                        asMessage1 = "Monthly Gross Amount is exceeding for Party: " & pms.Mytable3.Fields("pname").Value _
                                     & ", details are as under:"
                    Else
                        asMessage1 = "Monthly Gross Amount is exceeding for Party: " & pms.Mytable3.Fields("pname").Value _
                                     & " for Series Name: " & asSeriesName & ", details are as under:"
                    End If
                Else
                    If asFoundMG = False Then
                        asMessage1 = "You can not make Invoice for Party: " & pms.Mytable3.Fields("pname").Value _
                                     & " due to following reason:"
                    Else
                        asMessage1 = "You can not make Invoice for Party: " & pms.Mytable3.Fields("pname").Value _
                                     & " for Series Name: " & asSeriesName & ", due to following reason:"
                    End If
                End If
                asMessage = "Sorry!" & Chr(13) _
                            & asMessage1 _
                            & Chr(13) & Chr(13) _
                            & "A. Monthly Gorss Limit:                                        " & Format(asMyGross, "#######0.00") & Chr(13) _
                            & "B. Total Sold In Month " & Format(asInvDate, "MMM-yy") & ":                           " & Format(asOrgGross, "#######0.00") & Chr(13) _
                            & "C. Inv Amount:                                                    " & Format(asCurrentGrossAmount, "#######0.00") & Chr(13) _
                            & "D. Total Sold Amount+Current Inv Amount:       " & Format(asOrgGross + asCurrentGrossAmount, "#######0.00") & Chr(13) _
                            & "E. Total Excess Amount:                                      " & Format((-1) * (asMyGross - asCheckedAmount), "#######0.00")

                MsgBox(asMessage, MsgBoxStyle.Information, "Monthly Gross Limit")
                asPartyMonthlyGrossCheck = False

            Else
                asPartyMonthlyGrossCheck = True
            End If
        Else
            asPartyMonthlyGrossCheck = True
        End If
    End Function

    ''' <summary>
    ''' The first character of salerate picks the method: P takes a percentage off the MRP, R takes
    ''' an amount off the MRP, and N or U add or subtract a percentage on the batch's net rate (N)
    ''' or cost rate (U). Any other leading letter or digit leaves the textbox as it is.
    ''' </summary>
    Public Sub asSaleRateLessPercentOfMRP(ByRef SaleRateObj As TextBox, ByVal MrpRate As Double, ByVal salerate As String, Optional ByVal PrdCode As Integer = 0, Optional ByVal BatchNo As String = "", Optional ByVal asTaxPlan As String = "")

        On Error Resume Next
        Dim asCalculatedRate As Object
        Dim asPercentRate As Object
        Dim asTypeOfRate As String = String.Empty
        Dim asSaleRate As String = String.Empty
        Dim asLessAmount As Double
        Dim asGMNetRate As Double
        Dim asAllowOption As String = String.Empty
        Dim asPlusMinus As String = String.Empty
        Dim asGMRateWExcise As Double = 0
        Dim asAmount As Double
        Dim asSaleAmt As Double
        Dim asLessPercent As Double
        Dim asrs As New ADODB.Recordset
        If Trim(salerate) <> "" Then
            asTypeOfRate = UCase(Left(salerate, 1))

            asAllowOption = "P,R,N,U"

            If InStr(asAllowOption, asTypeOfRate) = 0 Then
                Exit Sub
            End If
            ' Everything after the code letter is the number, e.g. "P10" gives 10.
            asLessAmount = Val(Mid(salerate, 2))
            If UCase(asTypeOfRate) = "P" Then

                ' Values above 99 percent are rejected, and the typed code goes back into the box
                ' with focus.
                If asLessAmount > 99 Then
                    MsgBox("Sorry! Sale Rate can not be 100% less of MRP!")
                    SaleRateObj.Text = salerate
                    SaleRateObj.Focus()
                    Exit Sub
                Else
                    ' Example: MRP 200 with "P10" gives 200 - 20 = 180.
                    asGMNetRate = MrpRate - MrpRate * asLessAmount / 100
                    asSaleRate = DecimalUpto24Num(asGMNetRate)
                    SaleRateObj.Text = asSaleRate
                End If

            ElseIf UCase(asTypeOfRate) = "R" Then

                ' Example: MRP 200 with "R15" gives 185; an amount equal to or above the MRP is
                ' rejected.
                If asLessAmount >= MrpRate Then
                    MsgBox("Sorry! You can not less an amount eqaul to MRP to make Sale Rate!" & Chr(13) & "Less amount must be less than the MRP!")
                    SaleRateObj.Text = salerate
                    SaleRateObj.Focus()
                    Exit Sub
                Else
                    asSaleRate = DecimalUpto24Num(MrpRate - asLessAmount)
                    SaleRateObj.Text = asSaleRate
                End If

            ElseIf UCase(asTypeOfRate) = "N" Or UCase(asTypeOfRate) = "U" Then
                ' N and U need a product code and batch to find the stock row, so without them the
                ' routine quietly does nothing.
                If PrdCode = 0 Then
                    Exit Sub
                End If
                If BatchNo = "" Then
                    Exit Sub
                End If
                asPlusMinus = ""
                asPlusMinus = Mid(salerate, 2, 1)
                ' A minus anywhere in the text subtracts; otherwise the percentage is added, so
                ' "N5" and "N+5" behave the same.
                If InStr(salerate, "-") > 0 Then
                    asPercentRate = Val(Mid(salerate, (InStr(salerate, "-") + 1)))
                    asPlusMinus = "-"
                ElseIf InStr(salerate, "+") > 0 Then
                    asPercentRate = Val(Mid(salerate, (InStr(salerate, "+") + 1)))
                    asPlusMinus = "+"
                Else
                    asPercentRate = Val(Mid(salerate, 2))
                    asPlusMinus = "+"
                End If
                ' A zero or non-numeric percentage is rejected.
                If asPercentRate = 0 Then
                    MsgBox("Sorry! There is no value found to calculate Sale Rate!")
                    SaleRateObj.Text = salerate
                    SaleRateObj.Focus()
                    Exit Sub
                End If
                asAmount = 0
                asSaleAmt = 0
                ' Loads the stock row for this product and batch; its net rate feeds N and its
                ' cost fields feed U.
                asrs.Open("select NETRATE,ActualRate,PRateWExcise,purchaserate,excise from stock where (pno1=" & PrdCode & " and batchno='" & Replace(LTrim(RTrim(BatchNo)), "'", "''") & "')", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                asSaleAmt = asrs.Fields("netrate").Value
                ' With PurRateStyle 2 or 3, the cost is ActualRate when positive; otherwise, or
                ' with any other style, it is PRateWExcise when positive, else purchase rate plus
                ' excise (NULL excise counts as 0).
                If (GetParameterDataTable("PurRateStyle", False, 0) = 2 Or GetParameterDataTable("PurRateStyle", False, 0) = 3) Then
                    If asrs.Fields("ActualRate").Value > 0 Then
                        asAmount = asrs.Fields("actualrate").Value
                    Else
                        If asrs.Fields("PRateWExcise").Value > 0 Then
                            asAmount = asrs.Fields("PRateWExcise").Value
                        Else
                            asAmount = asrs.Fields("purchaserate").Value + IIf(IsDBNull(asrs.Fields("excise").Value) = True, 0, asrs.Fields("excise").Value)
                        End If
                    End If
                Else
                    If asrs.Fields("PRateWExcise").Value > 0 Then
                        asAmount = asrs.Fields("PRateWExcise").Value
                    Else
                        asAmount = asrs.Fields("purchaserate").Value + IIf(IsDBNull(asrs.Fields("excise").Value) = True, 0, asrs.Fields("excise").Value)
                    End If
                End If
                asrs.Close()
                If UCase(asTypeOfRate) = "U" Then
                    asGMRateWExcise = asAmount
                ElseIf UCase(asTypeOfRate) = "N" Then
                    asGMRateWExcise = asSaleAmt
                End If

                asLessPercent = 0
                If asPlusMinus = "+" Then
                    ' Example: "N-10" on a net rate of 50 gives 50 - 5 = 45.
                    asCalculatedRate = asGMRateWExcise + asGMRateWExcise * asPercentRate / 100
                Else
                    asCalculatedRate = asGMRateWExcise - asGMRateWExcise * asPercentRate / 100
                End If
                SaleRateObj.Text = DecimalUpto24Num(asCalculatedRate)
                ' The computed rate is passed on with the tax plan and MRP to
                ' asSaleRateInclusinveWhileSalePlan, which gets the same textbox.
                asSaleRateInclusinveWhileSalePlan(SaleRateObj, asTaxPlan, Val(SaleRateObj.Text), MrpRate)
            Else
                asSaleRate = DecimalUpto24Num(salerate)
                SaleRateObj.Text = asSaleRate
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the expiry label and textbox when the UseExpDate parameter is off; nothing is done to
    ''' the controls when it is on.
    ''' </summary>
    Public Function HideExpirywithOutList(ByRef labeltarget As Object, ByRef TextTarget As Object)
        On Error Resume Next
        If GetParameterDataTable("UseExpDate", False, 0) = False Then
            labeltarget.Visible = False
            TextTarget.Visible = False
        End If
    End Function

End Module
