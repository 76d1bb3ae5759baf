' Works out and shows the loyalty points a party can redeem on the current invoice. The Find
' button first tries to reload a redemption already saved for the invoice. Otherwise it maps each
' invoice line to its product, group and company, and loads the party's unexpired points. It then
' fills the grid dg in three passes (product, group, company) and writes the totals into the
' labels. Both paths finish by calling asAddLoyaltyAcInFooterDetails. The tick box in grid column
' 0 and asFetchLoyalty keep the chosen and remaining totals in step.
Partial Class SK_FrmFooterdetail
    Inherits System.Windows.Forms.Form

    Private Sub btnFindLoyalty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindLoyalty.Click
        ' A saved redemption for this invoice takes priority: when asReadLoyaltyIfExists loads
        ' one, nothing is recalculated.
        If asReadLoyaltyIfExists() Then Exit Sub

        ' The literal "NA" in the card label means no card was issued, so no point lookup is
        ' possible.
        If lblFCardNo.Text.Trim = "NA" Then
            MsgBox("Loyalty Card Has Not Been Issued To Current Party. We Can Not Fetch Information For Loyalty.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Loyalty")
            Exit Sub
        End If

        ' Clear the previous result so a second click does not append to old rows or show stale
        ' points.
        txtRPoints.Text = ""
        dg.Rows.Clear()

        Dim dGrp As New DataTable, dGpC As New DataTable, dPrC As New DataTable
        Dim dtSale As DataTable

        ' dXRef holds one row per invoice line: product number, group number, company code,
        ' amount, net amount and discount, plus an ST flag that becomes "1" once any scheme row
        ' has matched the line.
        Dim dXRef As New DataTable
        dXRef.Columns.Add("pno1")
        dXRef.Columns.Add("gno")
        dXRef.Columns.Add("ccode")
        dXRef.Columns.Add("amount")
        dXRef.Columns.Add("netamount")
        dXRef.Columns.Add("discount")
        dXRef.Columns.Add("ST")

        ' JKProductThreadTsk is called when the Product table is missing or has no rows, before
        ' the invoice lines are looked up.
        If Product Is Nothing Then
            JKProductThreadTsk(Nothing, "", Nothing, "")
        Else
            If Product.Rows.Count = 0 Then
                JKProductThreadTsk(Nothing, "", Nothing, "")
            End If
        End If

        Dim sPno1 As String = String.Empty
        ' Column 23 of Form3.ListGrid holds each line's product number. The numbers are joined
        ' with commas and placed straight into the IN clause below, so each must be numeric.
        For ik As Integer = 0 To Form3.ListGrid.Rows - 1
            If sPno1 = "" Then
                sPno1 = Form3.ListGrid.TextMatrix(ik, 23)
            Else
                sPno1 = sPno1 & "," & Form3.ListGrid.TextMatrix(ik, 23)
            End If
        Next

        Dim strGn As String = String.Empty
        Dim dtGn As New DataTable
        ' A left join keeps products that have no matching group, whose gno comes back empty.
        ' company is read as the company code used in the company pass.
        strGn = "select distinct p.pno1,[group].gno, p.company from (product p left join [group] on p.groupname=[group].groupname) where p.pno1 in (" & sPno1 & ") "
        Using da23 = New OleDb.OleDbDataAdapter(strGn, ADOStrcnn)
            da23.Fill(dtGn)
        End Using


        For ik As Integer = 0 To Form3.ListGrid.Rows - 1
            Dim dr As DataRow = dXRef.NewRow
            dXRef.Rows.Add(dr)
            dr.Item(0) = Form3.ListGrid.TextMatrix(ik, 23)
            ' drr(0) expects every grid product to have been returned by the lookup above. Columns
            ' 8, 11 and 7 of the grid supply amount, net amount and discount.
            Dim drr() As DataRow = dtGn.Select("pno1=" & dr.Item(0))
            dr.Item(1) = drr(0).Item("gno")
            dr.Item(2) = drr(0).Item("company")

            dr.Item(3) = Val(Form3.ListGrid.TextMatrix(ik, 8))
            dr.Item(4) = Val(Form3.ListGrid.TextMatrix(ik, 11))
            dr.Item(5) = Val(Form3.ListGrid.TextMatrix(ik, 7))
            dr.Item(6) = "0"
        Next

        Dim sInvDate As String = String.Empty
        ' The label is read as dd/mm/yyyy. With the slashes removed, characters 0-1 are the day,
        ' 2-3 the month and 4-7 the year. The date is rebuilt as an Access #MM/dd/yyyy# literal
        ' for the validity comparison.
        sInvDate = lblInvDate.Text.Trim.Replace("/", "")
        Dim d As New Date(Val(sInvDate.Substring(4, 4)), Val(sInvDate.Substring(2, 2)), Val(sInvDate.Substring(0, 2)))
        sInvDate = "#" & Format(d, "MM/dd/yyyy") & "#"


        'Invoice no scheme no
        Dim strSale As String = "SELECT 'P' as tp,a.invno, A.pno1 as Code, A.totalpoint, A.pointtaken, A.totalpointvalue, " & _
            " A.pointtakenvalue, LoyaltySetting.CardTypeNo, " & _
            " LoyaltySetting.MinBillAmtPointRedeem, LoyaltySetting.PointPercentUse, LoyaltySetting.AllowDiscProdPointRedeem, LoyaltySetting.RedeemOnSelfGroup, " & _
            " LoyaltySetting.RedeemOnSelfCompany, A.schemeno " & _
            " FROM [LoyaltySaleDetail] A INNER JOIN [; PWD=" & D_pwd & ";DATABASE=" & fileName & ".accdb].[LoyaltySetting] ON A.schemeNo = LoyaltySetting.Sno " & _
            " WHERE A.PNO1>0 AND A.pcode=" & Val(Me.lblPcode.Text).ToString & " and (" & sInvDate & ">=A.RedeemValidFrom and " & sInvDate & "<=A.RedeemValidTo) AND LoyaltySetting.CardTypeNo=" & Val(Me.lblCardTypeName.Tag) & _
            " union " & _
            " SELECT 'G' as tp, a.invno,A.GNO as Code, A.totalpoint, A.pointtaken, A.totalpointvalue, " & _
            " A.pointtakenvalue, LoyaltySetting.CardTypeNo, " & _
            " LoyaltySetting.MinBillAmtPointRedeem, LoyaltySetting.PointPercentUse, LoyaltySetting.AllowDiscProdPointRedeem, LoyaltySetting.RedeemOnSelfGroup, " & _
            " LoyaltySetting.RedeemOnSelfCompany, A.schemeno " & _
            " FROM [LoyaltySaleDetail] A INNER JOIN [; PWD=" & D_pwd & ";DATABASE=" & fileName & ".accdb].[LoyaltySetting] ON A.schemeNo = LoyaltySetting.Sno " & _
            " WHERE A.gno>0 AND A.pcode=" & Val(Me.lblPcode.Text).ToString & " and (" & sInvDate & ">=A.RedeemValidFrom and " & sInvDate & "<=A.RedeemValidTo) AND LoyaltySetting.CardTypeNo=" & Val(Me.lblCardTypeName.Tag) & _
            " union " & _
            " Select 'C' as tp,a.invno, A.COMPCODE as Code, A.totalpoint, A.pointtaken, A.totalpointvalue, " & _
            " A.pointtakenvalue, LoyaltySetting.CardTypeNo,  " & _
            " LoyaltySetting.MinBillAmtPointRedeem, LoyaltySetting.PointPercentUse, LoyaltySetting.AllowDiscProdPointRedeem, LoyaltySetting.RedeemOnSelfGroup, " & _
            " LoyaltySetting.RedeemOnSelfCompany, A.schemeno " & _
            " FROM [LoyaltySaleDetail] A INNER JOIN [; PWD=" & D_pwd & ";DATABASE=" & fileName & ".accdb].[LoyaltySetting] ON A.schemeNo = LoyaltySetting.Sno " & _
            " WHERE A.COMPCODE>0 AND A.pcode=" & Val(Me.lblPcode.Text).ToString & " and (" & sInvDate & ">=A.RedeemValidFrom and " & sInvDate & "<=A.RedeemValidTo) AND LoyaltySetting.CardTypeNo=" & Val(Me.lblCardTypeName.Tag) & _
            " order by A.schemeno"

        ' The union query returns one row per earned-points record of this party, tagged 'P', 'G'
        ' or 'C'. Code holds the product number, group number or company code, whichever is
        ' positive. Records are kept only when the invoice date lies within
        ' RedeemValidFrom..RedeemValidTo and the scheme's card type equals the value in
        ' lblCardTypeName.Tag. LoyaltySetting is read from a separate password-protected .accdb
        ' named by fileName.
        dtSale = New DataTable
        Dim da = New OleDb.OleDbDataAdapter(strSale, ADOStrcnn4)
        da.Fill(dtSale)
        da.Dispose()

        ' With no redeemable records the labels keep their earlier values, and txtRPoints stays
        ' empty.
        If dtSale.Rows.Count = 0 Then Exit Sub
        Dim dtInvScheme As New DataTable
        dtInvScheme = dtSale.DefaultView.ToTable(True, "schemeno")
        Dim sScheme As String = String.Empty
        ' The distinct scheme numbers are joined into a comma list that limits the three exclusion
        ' queries.
        For Each r2 As DataRow In dtSale.DefaultView.ToTable(True, "schemeno").Rows
            If sScheme = "" Then
                sScheme = r2("schemeno")
            Else
                sScheme = sScheme & "," & r2("schemeno")
            End If
        Next

        ' The same settings table yields excluded groups, companies and products. Each is aliased
        ' no1 so that one Select pattern "no1=… AND SNO=…" works for all three.
        Using da1 = New OleDb.OleDbDataAdapter("select sno, excludedGroupNo as no1 from LoyaltySettingGroupProdComp where sno in (" & sScheme & ")", ADOStrcnn)
            da1.Fill(dGrp)
        End Using

        Using da2 = New OleDb.OleDbDataAdapter("select sno, excludedCompNo as no1 from LoyaltySettingGroupProdComp where sno in (" & sScheme & ")", ADOStrcnn)
            da2.Fill(dGpC)
        End Using

        Using da3 = New OleDb.OleDbDataAdapter("select sno, excludedProdNo as no1 from LoyaltySettingGroupProdComp where sno in (" & sScheme & ")", ADOStrcnn)
            da3.Fill(dPrC)
        End Using
        ' letPointAll sums the points still unused, before the percentage cap. letPointRedeem sums
        ' the points allowed after the cap and the discount rule. letPointValue sums their money
        ' value.
        Dim letPointAll As Integer = 0
        Dim letPointRedeem As Integer = 0
        Dim letPointValue As Double = 0
        ' Product pass: each 'P' record is matched against every invoice line with the same
        ' product number, skipping lines whose product the record's scheme excludes.
        For Each r In dtSale.Rows

            If r("tp") <> "P" Then Continue For
            For Each xr In dXRef.Rows

                If xr("pno1") <> r("code") Then Continue For
                Dim dr1() As DataRow = dPrC.Select("no1=" & xr("PNO1") & " AND SNO=" & r("schemeno"))
                If dr1.Length > 0 Then Continue For

                Dim PointPercentUse As Double = 0
                PointPercentUse = Val(r("PointPercentUse").ToString)
                Dim grtPointValue As Integer = 0
                Dim letPointValue1 As Double = 0
                ' Points left = totalpoint - pointtaken. Storing the capped result in an Integer
                ' rounds it to the nearest whole number, with halves going to the even one: 15
                ' points at 50 percent gives 7.5, which becomes 8.
                grtPointValue = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                letPointAll = letPointAll + grtPointValue
                If PointPercentUse <> 0 Then grtPointValue = grtPointValue * PointPercentUse / 100
                ' On a discounted line the points drop to zero unless the scheme sets
                ' AllowDiscProdPointRedeem. They still count in letPointAll above.
                If xr("discount") <> 0 Then
                    If r("AllowDiscProdPointRedeem") = False Then
                        grtPointValue = 0
                        letPointValue1 = 0
                    End If
                End If

                ' Grid columns: 0 source invoice, 1 type, 2 code, 3 points left, 4 redeemable
                ' points, 5 rate per point, 8 scheme. The rate is totalpointvalue / totalpoint, so
                ' 50 over 200 gives 0.25, and 8 redeemable points are worth 2.00.
                If grtPointValue > 0 Then
                    dg.Rows.Add()
                    dg.Rows(dg.RowCount - 1).Cells(0).Value = r("invno")
                    dg.Rows(dg.RowCount - 1).Cells(1).Value = "P"
                    dg.Rows(dg.RowCount - 1).Cells(2).Value = r("code")
                    dg.Rows(dg.RowCount - 1).Cells(3).Value = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                    dg.Rows(dg.RowCount - 1).Cells(4).Value = grtPointValue
                    dg.Rows(dg.RowCount - 1).Cells(5).Value = Format(Val(r("totalpointvalue").ToString()) / Val(r("totalpoint").ToString()), "#####0.00")
                    letPointValue1 = Val(dg.Rows(dg.RowCount - 1).Cells(4).Value.ToString()) * Val(dg.Rows(dg.RowCount - 1).Cells(5).Value.ToString())
                    dg.Rows(dg.RowCount - 1).Cells(8).Value = r("schemeno")
                End If
                ' Totals grow once per matching invoice line. A record that matches two lines is
                ' therefore added twice.
                letPointRedeem = letPointRedeem + grtPointValue
                letPointValue = letPointValue + Val(Format(letPointValue1, "#####0.00"))
                xr("ST") = "1"
            Next
        Next

        ' Group pass: same steps as the product pass, keyed on gno. It uses the group exclusions,
        ' and discounted lines are allowed only when RedeemOnSelfGroup is set.
        For Each r In dtSale.Rows
            If r("tp") <> "G" Then Continue For
            For Each xr In dXRef.Rows
                If xr("gno") = r("code") Then
                    Dim dr1() As DataRow = dGrp.Select("NO1=" & xr("gno") & " AND SNO=" & r("schemeno"))
                    If dr1.Length > 0 Then Continue For

                    Dim PointPercentUse As Double = 0
                    PointPercentUse = Val(r("PointPercentUse").ToString)
                    Dim grtPointValue As Integer = 0
                    Dim letPointValue1 As Double = 0
                    grtPointValue = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                    letPointAll = letPointAll + grtPointValue
                    If PointPercentUse <> 0 Then grtPointValue = grtPointValue * PointPercentUse / 100

                    If xr("discount") <> 0 Then
                        If r("RedeemOnSelfGroup") = False Then
                            grtPointValue = 0
                            letPointValue1 = 0
                        End If
                    End If
                    If grtPointValue > 0 Then
                        dg.Rows.Add()
                        dg.Rows(dg.RowCount - 1).Cells(0).Value = r("invno")
                        dg.Rows(dg.RowCount - 1).Cells(1).Value = "G"
                        dg.Rows(dg.RowCount - 1).Cells(2).Value = r("code")
                        dg.Rows(dg.RowCount - 1).Cells(3).Value = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                        dg.Rows(dg.RowCount - 1).Cells(4).Value = grtPointValue
                        dg.Rows(dg.RowCount - 1).Cells(5).Value = Format(Val(r("totalpointvalue").ToString()) / Val(r("totalpoint").ToString()), "#####0.00")
                        letPointValue1 = Val(dg.Rows(dg.RowCount - 1).Cells(4).Value.ToString()) * Val(dg.Rows(dg.RowCount - 1).Cells(5).Value.ToString())
                        dg.Rows(dg.RowCount - 1).Cells(8).Value = r("schemeno")
                    End If
                    letPointRedeem = letPointRedeem + grtPointValue
                    letPointValue = letPointValue + Val(Format(letPointValue1, "#####0.00"))
                    xr("ST") = "1"
                End If
            Next
        Next

        ' Company pass: keyed on the company code, with company exclusions and the
        ' RedeemOnSelfCompany flag for discounted lines.
        For Each r In dtSale.Rows
            If r("tp") <> "C" Then Continue For
            For Each xr In dXRef.Rows
                If xr("ccode") = r("code") Then
                    Dim dr1() As DataRow = dGpC.Select("NO1=" & xr("ccode") & " AND SNO=" & r("schemeno"))
                    If dr1.Length > 0 Then Continue For

                    Dim PointPercentUse As Double = 0
                    PointPercentUse = Val(r("PointPercentUse").ToString)
                    Dim grtPointValue As Integer = 0
                    Dim letPointValue1 As Double = 0
                    grtPointValue = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                    letPointAll = letPointAll + grtPointValue
                    If PointPercentUse <> 0 Then grtPointValue = grtPointValue * PointPercentUse / 100
                    If xr("discount") <> 0 Then
                        If r("RedeemOnSelfCompany") = False Then
                            grtPointValue = 0
                            letPointValue1 = 0
                        End If
                    End If
                    If grtPointValue > 0 Then
                        dg.Rows.Add()
                        dg.Rows(dg.RowCount - 1).Cells(0).Value = r("invno")
                        dg.Rows(dg.RowCount - 1).Cells(1).Value = "C"
                        dg.Rows(dg.RowCount - 1).Cells(2).Value = r("code")
                        dg.Rows(dg.RowCount - 1).Cells(3).Value = Val(r("totalpoint").ToString()) - Val(r("pointtaken").ToString)
                        dg.Rows(dg.RowCount - 1).Cells(4).Value = grtPointValue
                        dg.Rows(dg.RowCount - 1).Cells(5).Value = Format(Val(r("totalpointvalue").ToString()) / Val(r("totalpoint").ToString()), "#####0.00")
                        letPointValue1 = Val(dg.Rows(dg.RowCount - 1).Cells(4).Value.ToString()) * Val(dg.Rows(dg.RowCount - 1).Cells(5).Value.ToString())
                        dg.Rows(dg.RowCount - 1).Cells(8).Value = r("schemeno")
                    End If
                    letPointRedeem = letPointRedeem + grtPointValue
                    letPointValue = letPointValue + Val(Format(letPointValue1, "#####0.00"))
                    xr("ST") = "1"
                End If
            Next
        Next

        ' By default the points to redeem in txtRPoints equal the full redeemable total.
        lblAllPoints.Text = letPointAll.ToString
        LblRPoints.Text = letPointRedeem.ToString
        LblRAmount.Text = Format(letPointValue, "#####0.00")
        txtRPoints.Text = letPointRedeem.ToString

        ' The footer loyalty entry is refreshed with the new totals, the same as after loading a
        ' saved redemption.
        asAddLoyaltyAcInFooterDetails()

        txtRPoints.Focus()
    End Sub

    ''' <summary>
    ''' Returns True only when saved LoyaltyRedeem rows exist for the invoice number in Text1 and
    ''' have been shown. In "Accept" mode it always returns False, so the caller recalculates.
    ''' </summary>
    Public Function asReadLoyaltyIfExists() As Boolean
        If lblEntryMode.Text = "Accept" Then Return False

        Dim sql1 As String = String.Empty
        Dim dt11 As DataTable
        ' The money value per row is worked out in SQL as RatePerPoint × RedeemablePoints. Rows
        ' are ordered by productpos to keep their saved order.
        sql1 = "select *, RatePerPoint*RedeemablePoints as totPointRedeemableAmt  from LoyaltyRedeem where invno=? order by productpos"
        dt11 = New DataTable
        Using da4 = New OleDb.OleDbDataAdapter(sql1, ADOStrcnn4)
            da4.SelectCommand.Parameters.AddWithValue("@invno", Text1.Text.Trim)
            da4.Fill(dt11)
        End Using

        If dt11.Rows.Count = 0 Then Return False
        dg.Rows.Clear()
        ' The footer labels are filled from sums across all saved rows rather than from the grid.
        Dim tpi = CInt(dt11.Compute("sum(AvailablePoints)", ""))
        Dim tpr = CInt(dt11.Compute("sum(RedeemablePoints)", ""))
        Dim tpra = CDbl(dt11.Compute("sum(totPointRedeemableAmt)", ""))
        Dim tpu = CInt(dt11.Compute("sum(PointTaken)", ""))
        Dim tpua = CDbl(dt11.Compute("sum(PointTakenAmount)", ""))
        lblAllPoints.Text = tpi.ToString
        LblRAmount.Text = Format(tpra, "#####0.00")
        LblRPoints.Text = tpr.ToString
        LblUAmount.Text = Format(tpua, "#####0.00")
        ' Tag "R" marks the used amount as coming from a saved redemption.
        LblUAmount.Tag = "R"
        txtRPoints.Text = tpu.ToString
        LblUAmount.Text = Format(tpua, "#####0.00")
        For Each r2 As DataRow In dt11.Rows
            dg.Rows.Add()
            dg(0, dg.RowCount - 1).Value = r2("SourceInvNo")
            ' The row type is decided by the first positive field, checked in the order Pno1, gno,
            ' CompCode. If none is positive, columns 1 and 2 stay blank.
            If r2("Pno1") > 0 Then
                dg(1, dg.RowCount - 1).Value = "P"
                dg(2, dg.RowCount - 1).Value = r2("Pno1")
            Else
                If r2("gno") > 0 Then
                    dg(1, dg.RowCount - 1).Value = "G"
                    dg(2, dg.RowCount - 1).Value = r2("Gno")
                Else
                    If r2("CompCode") > 0 Then
                        dg(1, dg.RowCount - 1).Value = "C"
                        dg(2, dg.RowCount - 1).Value = r2("CompCode")
                    End If
                End If
            End If

            ' Unlike a fresh calculation, columns 6 and 7 here carry the points and amount already
            ' taken.
            dg(3, dg.RowCount - 1).Value = r2("AvailablePoints")
            dg(4, dg.RowCount - 1).Value = r2("RedeemablePoints")
            dg(5, dg.RowCount - 1).Value = r2("RatePerPoint")
            dg(6, dg.RowCount - 1).Value = r2("PointTaken")
            dg(7, dg.RowCount - 1).Value = r2("PointTakenAmount")
            dg(8, dg.RowCount - 1).Value = r2("SchemeNo")
        Next

        asAddLoyaltyAcInFooterDetails()

        ' tLoy acts as a one-shot timer that clears this message on its first tick.
        tLoy.Enabled = True
        lblMsg.Text = "Exiting Redemption Of Loyalty Scheme Records Found..."
        Return True
    End Function
    Public Sub asCalcLoyalty1()
        ' Remaining = total minus the amount entered, done for both points and value.
        txtRemPoint.Text = (Val(lblTotalPoints.Text) - Val(txtPTR.Text)).ToString
        txtRemPointValue.Text = (Val(lblTotalPointValue.Text) - Val(txtVRP.Text)).ToString
    End Sub
    ''' <summary>
    ''' Sums columns 2 and 3 over the rows whose column 0 is ticked. It then writes the chosen
    ''' points and value, and the amounts left over against lblTotalPoints and lblTotalPointValue.
    ''' </summary>
    Public Sub asFetchLoyalty()

        Dim tPointredeem As Double, tvrp As Double
        For Each r1 As DataGridViewRow In dg.Rows
            If r1.Cells(0).Value = True Then
                tPointredeem = tPointredeem + Val(r1.Cells(2).Value)
                tvrp = tvrp + Val(r1.Cells(3).Value)
            End If
        Next

        txtPTR.Text = Format(tPointredeem, "#########0.00")
        txtVRP.Text = Format(tvrp, "#########0.00")

        ' The remaining amounts are worked out from the formatted text just written, so they use
        ' the two-decimal values.
        txtRemPoint.Text = Format(Val(lblTotalPoints.Text) - Val(txtPTR.Text), "########0.00")
        txtRemPointValue.Text = Format(Val(lblTotalPointValue.Text) - Val(txtVRP.Text), "########0.00")
    End Sub

    ''' <summary>
    ''' Clears the status message and stops the timer, so it fires once per message.
    ''' </summary>
    Private Sub tLoy_Tick(sender As Object, e As EventArgs) Handles tLoy.Tick
        lblMsg.Text = ""
        tLoy.Enabled = False
    End Sub

    Private Sub dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        ' A click in column 0 flips its tick value by code, then recalculates the selected totals
        ' through asFetchLoyalty.
        If e.ColumnIndex = 0 Then
            If dg.CurrentCell.Value = True Then
                dg.CurrentCell.Value = False
            Else
                dg.CurrentCell.Value = True
            End If
            asFetchLoyalty()
        End If
    End Sub

End Class
