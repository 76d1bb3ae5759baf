' Loads a stored replacement-in credit entry, chosen by the number in frm.Text6, into the form so
' it can be edited. The header row comes from replacein. If there is no header row, the form only
' switches to new-entry labels. Otherwise the party details are copied from PartyTableAll, then
' the header fields, then each ReplaceIndetail row into a new row of frm.dg, with product names
' taken from Product and mrp × quantity summed into Label40. PartyTableAll and Product are
' refilled by their thread-task helpers when they are Nothing or empty, before any lookup against
' them.
Imports PMSWNET.KbModCommonForAll
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Partial Module Module4101
    Public Sub ReplaceInEditRead(ByVal frm As Object)
        ' A failing statement is skipped and the next one runs, so a missing column or a bad value
        ' leaves that control unchanged instead of stopping the load.
        On Error Resume Next
        Dim jj As Double
        Dim m, pcode As Integer
        Dim Instr, ME1, strr As String
        Dim dtStock, dtLocation As DataTable
        Dim dtMain() As DataRow
        ' Val gives 0 for blank or non-numeric text such as "" or "abc", so those values exit
        ' before any query.
        m = Val(frm.Text6.Text)
        If m = 0 Then
            Exit Sub
        End If
        Instr = String.Empty
        dtStock = New DataTable
        Instr = "select * from replacein where creditno=" & Val(frm.Text6.Text).ToString()
        ' The unfiltered Select turns every matching header row into an array, and only element 0
        ' is read.
        dtMain = pmsFillDataTable(Instr, pms.ADOStrcnn).Select
        ' With no stored entry, Menu4101 is set to 8401 and the buttons read Accept. No other
        ' control is changed here.
        If dtMain.Length = 0 Then
            pms.Menu4101 = 8401

            frm.Command2.Text = "&Accept"
            frm.Command4.Visible = True
            frm.Command4.Text = "Accept &Print"
        Else
            ' With a stored entry, Menu4101 becomes 8402 and the buttons read Modify.
            pms.Menu4101 = 8402
            frm.Command2.Text = "&Modify"
            frm.Command4.Visible = True
            frm.Command4.Text = "Modify && &Print"
            ' The party cache must hold rows before the pcode lookup, so it is reloaded when it is
            ' Nothing or has zero rows.
            If PartyTableAll Is Nothing Then
                KbPartyThreadTsk(Nothing, "", 1, "", 0)
            Else
                If PartyTableAll.Rows.Count = 0 Then
                    KbPartyThreadTsk(Nothing, "", 1, "", 0)
                End If
            End If
            pcode = dtMain(0)("pcode")
            dtLocation = New DataTable
            dtLocation = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & pcode.ToString(), "")
            ' If no party matches pcode, TextParty and Text2 keep whatever they already showed.
            If dtLocation.Rows.Count > 0 Then
                frm.TextParty.Text = dtLocation.Rows(0)("pname").ToString()
                frm.TextParty.Tag = dtLocation.Rows(0)("pcode").ToString()
                frm.Text2.Text = dtLocation.Rows(0)("CITY").ToString()
            End If
            frm.Text1.Text = Format(CDate(dtMain(0)("creditdate")), "dd/MM/yyyy")
            frm.Text5.Text = Format(Val(dtMain(0)("amount").ToString()), "########0.00")

            frm.Text7.Text = dtMain(0)("noofitem")
            frm.Text17.Text = Format(Val(dtMain(0)("lessdiscount").ToString()), "########0.00")
            frm.Text18.Text = Format(Val(dtMain(0)("prodtax").ToString()), "########0.00")
            frm.Text16.Text = Format(Val(dtMain(0)("gross").ToString()), "########0.00")
            ' This overwrites the assignment to Text7 above. Format with no pattern shows the
            ' plain number, so "5.0" becomes "5".
            frm.Text7.Text = Format(Val(dtMain(0)("noofitem").ToString()))
            ME1 = String.Empty
            ' When the multiline check returns 1, remarks2 is loaded through the rtf property, and
            ' an empty value clears the plain text. In any other case the plain remarks column is
            ' used.
            If RkCheckRemarksMultiline() = 1 Then
                If dtMain(0)("remarks2").ToString() = "" Then
                    frm.Text19.Text = ""
                Else
                    frm.Text19.rtf = dtMain(0)("remarks2").ToString()
                End If
            Else
                ME1 = dtMain(0)("remarks").ToString()
                frm.Text19.Text = ME1
            End If
            frm.Combo8.Text = dtMain(0)("calculationon").ToString()
            frm.Text28.Text = dtMain(0)("nofcases").ToString()
            frm.Text29.Text = dtMain(0)("lrno").ToString()
            ' A null LR date clears Text30 rather than passing DBNull to Format.
            If Not IsDBNull(dtMain(0)("lrdate")) Then
                frm.Text30.Text = Format(dtMain(0)("lrdate"), "dd/MM/yyyy")
            Else
                frm.Text30.Text = ""
            End If
            frm.Text31.Text = dtMain(0)("transport").ToString()
            frm.Text32.Text = dtMain(0)("privatemark").ToString()
            frm.Text25.Text = Val(dtMain(0)("roundedoff").ToString()).ToString()
            frm.Text22.Text = dtMain(0)("refno").ToString()
            frm.Text33.Text = dtMain(0)("numberd")

            ' Only a value of 1 ticks Check1. Null becomes "" and Val gives 0, so it unticks.
            If Val(dtMain(0)("mrptomrp").ToString()) = 1 Then
                frm.Check1.Checked = True
            Else
                frm.Check1.Checked = False
            End If
            dtMain = Nothing
            dtStock.Clear()
            dtStock.Dispose()
            dtStock = New DataTable
            jj = 0
            ' The detail rows are keyed by m, the same credit number used for the header query.
            Instr = "select ReplaceIndetail.* from ReplaceIndetail where creditno =" & m.ToString().Trim
            dtStock = pmsFillDataTable(Instr, pms.ADOStrcnn)
            ' Product is reloaded when it is Nothing or empty, so the pno1 lookups below have rows
            ' to search.
            If Product Is Nothing Then
                JKProductThreadTsk(Nothing, "", Nothing, "")
            Else
                If Product.Rows.Count = 0 Then
                    JKProductThreadTsk(Nothing, "", Nothing, "")
                End If
            End If
            ' The rows are cleared first so that loading a second entry does not append to the
            ' rows of the first.
            frm.dg.Rows.Clear()
            For Each dr As DataRow In dtStock.Rows
                frm.dg.Rows.Add()
                Dim current As Integer = frm.dg.RowCount - 1
                dtLocation.Clear()
                dtLocation.Dispose()
                dtLocation = New DataTable
                ' When no product matches pno1, columns 1 and 18 of the row stay empty.
                dtLocation = pmsReturnDataFromDatatable(Product, "pno1=" & dr("pno1"), "")
                If dtLocation.Rows.Count > 0 Then
                    frm.dg(1, current).Value = dtLocation.Rows(0)("pname").ToString()
                    frm.dg(18, current).Value = dtLocation.Rows(0)("pno1").ToString()
                End If
                frm.dg(5, current).Value = dr("quantity").ToString()
                frm.dg(6, current).Value = dr("quantityfree").ToString()
                frm.dg(10, current).Value = Format(dr("amount"), "########0.00")
                frm.dg(16, current).Value = dr("batchtoprint").ToString()
                frm.dg(15, current).Value = Format(Val(dr("taxamount").ToString()), "########0.00")
                frm.dg(14, current).Value = dr("taxtype").ToString()
                frm.dg(17, current).Value = dr("godownname").ToString()
                frm.dg(13, current).Value = dr("discount").ToString()
                frm.dg(9, current).Value = dr("discountper").ToString()
                strr = String.Empty
                strr = dr("status").ToString()
                ' Status codes F, B, E and P map to labels. Any other code leaves column 0 empty.
                If strr = "F" Then
                    frm.dg(0, current).Value = "Sale Return"
                ElseIf strr = "B" Then
                    frm.dg(0, current).Value = "Breakage"
                ElseIf strr = "E" Then
                    frm.dg(0, current).Value = "Expired"
                ElseIf strr = "P" Then
                    frm.dg(0, current).Value = "Price Diff."
                End If
                frm.dg(11, current).Value = pms.DecimalUpto24Num(Val(dr("rate2").ToString()))
                frm.dg(8, current).Value = pms.DecimalUpto24Num(Val(dr("rate1").ToString()))
                frm.dg(7, current).Value = dr("scheme").ToString()
                ' The expiry date is shown as a full day-first date when UseDateInDMY is set,
                ' otherwise as month/year.
                If Not IsDBNull(dr("expdate")) Then
                    frm.dg(3, current).Value = Format(dr("expdate"), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                Else
                    frm.dg(3, current).Value = ""
                End If
                frm.dg(2, current).Value = dr("batchno").ToString()
                frm.dg(4, current).Value = Format(dr("mrp"), "#########.00")
                ' This is a running MRP value. For example, mrp 25.50 with quantity 4 adds 102.00
                ' to jj.
                jj = jj + (Val(dr("mrp").ToString()) * Val(dr("quantity").ToString()))
                frm.dg(12, current).Value = dr("packing").ToString()
                frm.dg(19, current).Value = dr("ProdDetail").ToString()
                frm.dg(20, current).Value = dr("ProductPos").ToString()
            Next
            ' The summed total is shown with two decimals, for example 102 shows as "102.00".
            frm.Label40.Text = Format(Val(jj), "########0.00")
            dtLocation.Dispose()
            dtLocation = Nothing
            dtStock.Dispose()
            dtStock = Nothing
            jj = 0
            pcode = 0
            m = 0
        End If
    End Sub

End Module
