' Loads a sales order into its entry form, either to start a new entry or to modify a saved one.
' It seeks the order number typed in Text1 in the order table. If no match is found, it switches
' the form to accept mode. If found, it switches to modify mode and fills the header fields from
' the order record, the party line from an SQL join, and the salesperson from a party-table seek.
' It then fills the line-item grid from OrderINdetail and recalculates totals. Option Strict Off
' is needed because the form is passed as Object and every control access is late-bound.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module6001

    ''' <summary>
    ''' Both branches call asReadOtherInfoForm with pmsFrmOInfoSorder when cmdAddlInfo is visible.
    ''' The outcome shows only through the form's controls and the pms.Menu6001 mode value.
    ''' </summary>
    Public Sub OrderINRead(ByVal Form6001 As Object, ByRef pmsFrmOInfoSorder As System.Windows.Forms.Form)
        ' Any statement that fails, such as converting a DBNull field or reading a missing column,
        ' is skipped silently. The form can therefore end up only partly filled, with no error
        ' raised.
        On Error Resume Next
        Dim dbOnus As Integer
        Dim intVehicleNo As Integer
        Dim sl As Integer
        Dim sqlstring As String = String.Empty
        Dim strPartyName As String = String.Empty
        Dim strSQL As String = String.Empty
        Dim intParty As Integer, llParty As Integer
        Dim strSno As String = String.Empty
        Dim strTempSno As String = String.Empty
        Dim intSno As Integer

        ' Seek matches against the table's current index, so each index must be chosen before the
        ' Seek calls below. Mytable3 is sought twice, for the party and for the salesperson.
        pms.Mytable6001.Index = "companyorder1"
        pms.Mytable8.Index = "product1"
        pms.Mytable3.Index = "party1"

        strSno = Form6001.Text1.Text.ToString.Trim
        ' Val reads leading digits and stops at the first non-numeric character. For example,
        ' "12A" gives 12 and "abc" gives 0, so unusable input seeks order 0.
        intSno = Val(strSno)
        pms.Mytable6001.Seek("=", intSno)

        ' NoMatch means the number is not saved yet. Menu6001 records the mode: 1001 for a new
        ' entry and 1002 for modification. The button captions change to match.
        If pms.Mytable6001.NoMatch = True Then
            pms.Menu6001 = 1001
            Form6001.Command2.Text = "&Accept"
            Form6001.Command3.Text = "Accept &Print"
            If Form6001.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoSorder, Form6001.Text1.Text, "SORDER", 1)
            End If
        Else
            pms.Menu6001 = 1002
            Form6001.Command2.Text = "&Modify"
            Form6001.Command3.Text = "Modify &Print"
            ' intParty holds the order's party code here. It is reused later as the product code
            ' inside the detail loop.
            intParty = pms.Mytable6001.Fields("pcode").Value
            pms.Mytable3.Seek("=", intParty)
            If pms.Mytable3.NoMatch = False Then
                ' The left joins keep the party row even when it has no partydetail or saletype
                ' row. In that case saletype comes back as DBNull, and ToString turns it into an
                ' empty label.
                strTempSno = "select party.pcode,party.pname,party.address1,party.address2,party.address3,party.city,party.dlno,party.billingon,saletype.saletype from ((party left join partydetail on party.pcode=partydetail.pcode) left join saletype on partydetail.saletype=saletype.sno) where party.pcode=" & pms.Mytable6001.Fields("pcode").Value.ToString.Trim
                Dim dtBrowser As DataTable = pmsFillDataTable(strTempSno, pms.G_Con.ConnectionString)
                If Not dtBrowser Is Nothing Then
                    If dtBrowser.Rows.Count > 0 Then
                        With dtBrowser.Rows(0)
                            ' Builds the display text as name, three spaces, city, three spaces,
                            ' then code. For example, pname "ABC", city "PUNE" and pcode 15 give
                            ' "ABC   PUNE   15". A missing city still adds the spaces, and a zero
                            ' code adds one space.
                            strPartyName = ""
                            If Not IsDBNull(.Item("pname")) AndAlso .Item("pname").ToString.Length > 0 Then
                                strPartyName = .Item("pname").ToString & "   "
                            End If
                            If Not IsDBNull(.Item("city")) AndAlso .Item("city").ToString.Length > 0 Then
                                strPartyName = strPartyName & .Item("city").ToString & "   "
                            Else
                                strPartyName = strPartyName & "   "
                            End If
                            If Not IsDBNull(.Item("pcode")) AndAlso Val(.Item("pcode").ToString) > 0 Then
                                strPartyName = strPartyName & Val(.Item("pcode").ToString)
                            Else
                                strPartyName = strPartyName & " "
                            End If

                            Form6001.Label54.Text = .Item("saletype").ToString
                            Form6001.txtParty.Text = strPartyName
                            Form6001.txtPartyNo.Text = intParty.ToString.Trim

                            ' The address comes from the Mytable3 record positioned by the Seek
                            ' above, not from the query row.
                            Form6001.Label4.Text = pms.Mytable3.Fields("address1").Value & "  " & pms.Mytable3.Fields("city").Value

                        End With
                    End If
                End If
            End If
            Form6001.Text2.Text = Format(CDate(pms.Mytable6001.Fields("date").Value), "dd/MM/yyyy")

            ' A null or empty Validdate leaves the masked box blank. Otherwise the value is shown
            ' as day/month/year.
            If IsDBNull(pms.Mytable6001.Fields("Validdate").Value) = False AndAlso pms.Mytable6001.Fields("Validdate").Value <> "" Then
                Form6001.MaskValidDate.Text = Format(pms.Mytable6001.Fields("Validdate").Value, "dd/MM/yyyy")
            Else
                Form6001.MaskValidDate.Text = ""
            End If
            If IsDBNull(pms.Mytable6001.Fields("noofitem").Value) = False Then
                Form6001.Text8.Text = pms.Mytable6001.Fields("noofitem").Value
            Else
                Form6001.Text8.Text = 0
            End If

            ' Val over ToString turns DBNull into 0, which shows as "0.00". The format gives two
            ' decimals and at least one integer digit, so 1234.5 becomes "1234.50".
            Form6001.Text10.Text = Format(Val(pms.Mytable6001.Fields("total").Value.ToString), "########0.00")
            Form6001.Text11.Text = Format(Val(pms.Mytable6001.Fields("otheradj").Value.ToString), "########0.00")

            Form6001.Text12.Text = Format(Val(pms.Mytable6001.Fields("gross").Value.ToString), "########0.00")
            Form6001.txtRounded.Text = Format(Val(pms.Mytable6001.Fields("roundedoff").Value.ToString), "########0.00")

            Form6001.txtPTax.Text = Format(Val(pms.Mytable6001.Fields("prodwisetax").Value.ToString), "########0.00")
            Form6001.txtPDisc.Text = Format(Val(pms.Mytable6001.Fields("prodwisediscount").Value.ToString), "########0.00")
            ' The remarks box is filled from remarks2 when RkCheckRemarksMultiline returns 1, and
            ' from narration otherwise.
            If RkCheckRemarksMultiline() = 1 Then
                If IsDBNull(pms.Mytable6001.Fields("remarks2").Value) = False Then
                    Form6001.Text3.Text = pms.Mytable6001.Fields("remarks2").Value
                Else
                    Form6001.Text3.Text = ""

                End If
            Else
                If IsDBNull(pms.Mytable6001.Fields("narration").Value) = False Then
                    Form6001.Text3.Text = pms.Mytable6001.Fields("narration").Value
                Else
                    Form6001.Text3.Text = ""

                End If
            End If
            If IsDBNull(pms.Mytable6001.Fields("header").Value) = False Then
                Form6001.Text13.Text = pms.Mytable6001.Fields("header").Value
            Else
                Form6001.Text13.Text = ""

            End If
            If IsDBNull(pms.Mytable6001.Fields("footer").Value) = False Then
                Form6001.Text14.Text = pms.Mytable6001.Fields("footer").Value
            Else
                Form6001.Text14.Text = ""

            End If

            If IsDBNull(pms.Mytable6001.Fields("calculationon").Value) = False Then
                Form6001.Combo3.Text = pms.Mytable6001.Fields("calculationon").Value
            Else
                Form6001.Combo3.Text = ""

            End If
            If IsDBNull(pms.Mytable6001.Fields("refno").Value) = False Then
                Form6001.txtManualNo.Text = pms.Mytable6001.Fields("refno").Value
            Else
                Form6001.txtManualNo.Text = ""
            End If
            If IsDBNull(pms.Mytable6001.Fields("lrno").Value) = False Then
                Form6001.txtLrNo.Text = pms.Mytable6001.Fields("lrno").Value.ToString.Trim
            Else
                Form6001.txtLrNo.Text = ""
            End If

            If IsDBNull(pms.Mytable6001.Fields("transport").Value) = False Then
                Form6001.txtThrough.Text = pms.Mytable6001.Fields("transport").Value.ToString.Trim
            Else
                Form6001.txtThrough.Text = ""

            End If
            ' lrdate is handled like Validdate: null or empty clears the box, and anything else is
            ' formatted as dd/MM/yyyy.
            If IsDBNull(pms.Mytable6001.Fields("lrdate").Value) = False AndAlso pms.Mytable6001.Fields("lrdate").Value <> "" Then
                Form6001.MaskEdBox7.Text = Format(pms.Mytable6001.Fields("lrdate").Value, "dd/MM/yyyy")
            Else
                Form6001.MaskEdBox7.Text = ""

            End If

            If Form6001.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoSorder, Form6001.Text1.Text, "SORDER", 1)
            End If

            ' The salesperson is looked up in the same party table, which moves Mytable3 off the
            ' party record read earlier. Combo5 shows "name   code" only when the Seek matches;
            ' otherwise the combo keeps its previous text.
            llParty = pms.Mytable6001.Fields("salespersonno").Value
            pms.Mytable3.Seek("=", llParty)
            If pms.Mytable3.NoMatch = False Then
                Form6001.Combo5.Text = pms.Mytable3.Fields("pname").Value & "   " & Val(pms.Mytable3.Fields("pcode").Value.ToString)
            End If

            ' The row count is fetched separately so the grid can be sized before filling. For
            ' example, 3 detail rows give 4 grid rows, with row 0 as the header and data in rows 1
            ' to 3.
            sqlstring = "select count(*) as cont from OrderINdetail where sno = " & Str(intSno).Trim
            Dim dtBrowser5 As DataTable = pmsFillDataTable(sqlstring, pms.G_Con.ConnectionString)
            Dim intCount As Integer = 0
            If Not dtBrowser5 Is Nothing Then
                If dtBrowser5.Rows.Count > 0 Then
                    intCount = dtBrowser5.Rows(0)("cont")
                End If
            End If

            ' Ordering by ProductPos puts grid rows in their stored position order. The same value
            ' is also written to column 24.
            strSQL = "select pno1,batchno,quantity,free,scheme,rate,taxper,discountper,amount,Packing,GodownName,ReleaseQty,tax,discount,NetRate,NetAmount,mrp,FactoryNo,VehicleNo,batchtoprint2,ProductPos,discount1,discount1Amt,discount2,discount2Amt,discount3,discount3Amt,discount4,discount4Amt,Dis1Conv,Dis2Conv,Dis3Conv,Dis4Conv,actualrate from OrderINdetail where sno = " & intSno.ToString.Trim & " order by ProductPos"
            Dim dtBrowser2 As DataTable = pmsFillDataTable(strSQL, pms.G_Con.ConnectionString)
            If Not dtBrowser2 Is Nothing Then
                If dtBrowser2.Rows.Count > 0 Then
                    ' sl starts at 1 to skip the header row. It goes up by one for each detail
                    ' row.
                    sl = 1
                    ' The grid is resized only when detail rows exist. With none, the grid keeps
                    ' whatever row count it already had.
                    Form6001.MSHFlexList.Rows = intCount + 1

                    For Each mr As DataRow In dtBrowser2.Rows
                        intParty = mr.Item("pno1")
                        pms.Mytable8.Seek("=", intParty)
                        If pms.Mytable8.NoMatch = False Then
                            ' Column 0 takes the product name and column 2 the pack text, such as
                            ' "10 x 1" from pack1 10 and pack2 1. If the product is not found,
                            ' both cells keep their earlier contents.
                            Form6001.MSHFlexList.set_TextMatrix(sl, 0, If(IsDBNull(pms.Mytable8.Fields("pname").Value), "", pms.Mytable8.Fields("pname").Value))
                            Form6001.MSHFlexList.set_TextMatrix(sl, 2, pms.Mytable8.Fields("pack1").Value.ToString.Trim & " x " & pms.Mytable8.Fields("pack2").Value.ToString.Trim)
                        End If

                        ' Columns 1 and 3 to 17 hold batch, quantity, free, scheme, rate, tax
                        ' percent, discount percent, amount, packing, product code, godown,
                        ' release quantity, tax, discount, net rate and net amount. Monetary
                        ' totals are shown to two decimals.
                        Form6001.MSHFlexList.set_TextMatrix(sl, 1, If(IsDBNull(mr.Item("batchno")), "", mr.Item("batchno")))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 3, Val(mr.Item("quantity").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 4, If(IsDBNull(mr.Item("free")), 0, mr.Item("free")))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 5, mr.Item("scheme").ToString)
                        Form6001.MSHFlexList.set_TextMatrix(sl, 6, pms.DecimalUpto24Num(Val(mr.Item("rate").ToString)))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 7, If(IsDBNull(mr.Item("taxper")), "", mr.Item("taxper")))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 8, Val(mr.Item("discountper").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 9, Format(Val(mr.Item("amount").ToString), "########0.00"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 10, If(IsDBNull(mr.Item("Packing")), "", mr.Item("Packing")))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 11, Val(mr.Item("pno1").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 12, If(IsDBNull(mr.Item("GodownName")), "", mr.Item("GodownName")))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 13, Val(mr.Item("ReleaseQty").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 14, Val(mr.Item("tax").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 15, Val(mr.Item("discount").ToString))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 16, Format(Val(mr.Item("NetRate").ToString), "########0.00"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 17, Format(Val(mr.Item("NetAmount").ToString), "########0.00"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 23, Format(Val(mr.Item("mrp").ToString), "########0.00"))

                        ' A null FactoryNo becomes 0 before it goes into column 19. Column 18 then
                        ' holds the name that SK_CodeStr returns for that code from Factorymaster.
                        dbOnus = If(IsDBNull(mr.Item("FactoryNo")), 0, mr.Item("FactoryNo"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 19, dbOnus)

                        Form6001.MSHFlexList.set_TextMatrix(sl, 18, SK_CodeStr("Sname", "sno", dbOnus, "Factorymaster", pms.G_Con))
                        ' The vehicle code goes in column 21, and column 20 holds the vehicle name
                        ' looked up the same way from VehicleMaster.
                        intVehicleNo = mr.Item("VehicleNo")
                        Form6001.MSHFlexList.set_TextMatrix(sl, 21, intVehicleNo)
                        Form6001.MSHFlexList.set_TextMatrix(sl, 20, SK_CodeStr("vehiclename", "sno", intVehicleNo, "VehicleMaster", pms.G_Con))
                        ' Columns 22 and 24 to 37 are copied raw from the row: the print batch,
                        ' position, the four discount rates with their amounts and conversion
                        ' values, and the actual rate.
                        Form6001.MSHFlexList.set_TextMatrix(sl, 22, mr.Item("batchtoprint2"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 24, mr.Item("ProductPos"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 25, mr.Item("discount1"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 26, mr.Item("discount1Amt"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 27, mr.Item("discount2"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 28, mr.Item("discount2Amt"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 29, mr.Item("discount3"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 30, mr.Item("discount3Amt"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 31, mr.Item("discount4"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 32, mr.Item("discount4Amt"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 33, mr.Item("Dis1Conv"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 34, mr.Item("Dis2Conv"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 35, mr.Item("Dis3Conv"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 36, mr.Item("Dis4Conv"))
                        Form6001.MSHFlexList.set_TextMatrix(sl, 37, mr.Item("actualrate"))

                        sl = sl + 1
                    Next
                End If
            End If
            ' The condition reads the row count of MSHFlexGrid1, while FixedRows is set on
            ' MSHFlexList. Setting FixedRows to 1 keeps row 0 as the header.
            If Form6001.MSHFlexGrid1.Rows >= 2 Then
                Form6001.MSHFlexList.FixedRows = 1
            End If
            ' Totals are recalculated from the grid contents, so this call must come after the
            ' loop has written every row.
            Call dmCalculateTotalQty_OrdIN(Form6001)

        End If


    End Sub

End Module
