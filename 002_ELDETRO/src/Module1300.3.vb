' Loads a saved return-to-supplier record into an already open entry form, keyed by the number
' typed in its Text6 box. When the number is found, the form is switched to edit mode and filled
' in several steps. The header row fills the main fields and the additional-information form, the
' line items fill ListGrid3, and a shared adjustment routine fills the adjustment grid. When the
' number is not found, the form is switched back to new-entry mode and cleared. Both queries run
' one after the other on the shared connection G_OleCon, and the header reader is closed before
' the detail reader is opened.
Partial Module Module1300

    ''' <summary>
    ''' The form arguments are typed Object, so every control name is resolved at run time by late
    ''' binding. A control that does not exist raises an error only when that line runs.
    ''' </summary>
    Public Sub DebitEditRead(ByRef frmdbt As Object, ByRef pmsFrmOInfoDbt As Form, ByRef pmsFrmDbtAddlInfo As Object)

        ' Any run-time error skips only the failing statement and execution continues. A missing
        ' column or a DBNull that cannot be assigned therefore leaves that control's old value in
        ' place instead of stopping the load.
        On Error Resume Next

        ' Declaration for Adjustment Grid
        Dim sqlADJ As String = String.Empty
        Dim adoADJRs As Integer
        Dim adoADJCmd As Integer
        'Declaration for Adjustment Grid

        Dim i, k As Integer
        Dim rs As OleDb.OleDbDataReader
        Dim rs1 As OleDb.OleDbDataReader
        Dim sql As String = String.Empty
        Dim sql1 As String = String.Empty

        Dim cmd As New OleDb.OleDbCommand
        Dim TmpCreditNo As String = String.Empty

        ' The trimmed number is kept so the detail query and the adjustment lookup use the same
        ' key as the header query.
        TmpCreditNo = frmdbt.Text6.text.ToString.Trim

        ' The shared connection is opened only when it is closed, and it is left open afterwards
        ' for the other routines that use it.
        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.Open()
        End If

        ' The left outer join still returns a debit row that has no matching party, with city and
        ' PN as DBNull. PC and PN are aliases so the party code and name can be read under fixed
        ' names alongside debit.*.
        sql = "select debit.*,party.city,debit.pcode as PC,party.pname as PN from debit left outer join " & _
              " party on debit.pcode = party.pcode where creditno= ?"
        cmd = New OleDb.OleDbCommand(sql, G_OleCon)
        ' OleDb binds parameters by position to each ?, so the name given here has no effect on
        ' which placeholder it fills.
        cmd.Parameters.AddWithValue("@creditno", frmdbt.Text6.text.ToString.Trim)
        rs = cmd.ExecuteReader()
        ' HasRows alone decides between edit mode and entry mode, and only the first matching row
        ' is read.
        If rs.HasRows = True Then
            rs.Read()
            frmdbt.Text = "Return To Supplier Edit"

            frmdbt.Command2.Text() = "&Modify"
            frmdbt.Command4.Text() = "Modify &Print"

            frmdbt.Text40.Text() = rs.Item("PC")
            frmdbt.Text33.Text() = rs.Item("PN")

            k = Val(frmdbt.Text40.Text)

            frmdbt.Text2.Text() = rs.Item("city") '
            'As per change request G0003 on dated 2018-03-17
            frmdbt.txtreasonofreturn.Text() = rs.Item("REASONOFRETURN")

            ' A PREGST value of 1 ticks Check3, and any other value clears it.
            If rs.Item("PREGST") = 1 Then
                frmdbt.Check3.Checked() = True
            Else
                frmdbt.Check3.Checked() = False
            End If

            ' A stored 0 selects the single-supplier option. Any other number, or a DBNull,
            ' selects all suppliers; for example, a NULL column goes to the Else branch and ticks
            ' btnAllSupp.
            If IsDBNull((rs.Item("SUPPLIERWISE"))) = False Then
                If Val(rs.Item("SUPPLIERWISE").ToString) = 0 Then
                    frmdbt.btnSelectSupp.Checked = True
                Else
                    frmdbt.btnAllSupp.Checked = True
                End If
            Else
                frmdbt.btnAllSupp.Checked = True
            End If
            frmdbt.Text55.Text() = rs.Item("SeriesName")


            frmdbt.Text1.Text() = Format(rs.Item("creditdate"), "dd/MM/yyyy")

            ' The text "  /  /    " is the blank date pattern written whenever a stored date is
            ' NULL, and the same pattern is reused below for every optional date.
            If IsDBNull((rs.Item("fromdate"))) = False Then
                frmdbt.Text49.Text() = Format(rs.Item("fromdate"), "dd/MM/yyyy")
            Else
                frmdbt.Text49.Text() = "  /  /    "
            End If

            If IsDBNull((rs.Item("todate"))) = False Then
                frmdbt.Text50.Text() = Format(rs.Item("todate"), "dd/MM/yyyy")
            Else
                frmdbt.Text50.Text() = "  /  /    "
            End If


            ' The format "########0.00" always shows at least one whole digit and exactly two
            ' decimals, so 1234.5 becomes "1234.50" and 0.5 becomes "0.50".
            frmdbt.Text5.Text() = Format(rs.Item("amount"), "########0.00")
            frmdbt.Text7.Text() = rs.Item("noofitem")
            frmdbt.Text17.Text() = Format(rs.Item("lessdiscount"), "########0.00")
            frmdbt.Text30.Text() = Format(rs.Item("otheradj"), "########0.00")
            frmdbt.Text18.Text() = Format(rs.Item("prodtax"), "########0.00")
            frmdbt.Text16.Text() = Format(rs.Item("gross"), "########0.00")
            frmdbt.Text7.Text() = rs.Item("noofitem")

            ' When the multiline-remarks setting returns 1, the rich-text column remarks2 is
            ' loaded as RTF. Otherwise the plain remarks column is loaded as text.
            If RkCheckRemarksMultiline() = 1 Then
                frmdbt.Text19.RTF = rs.Item("remarks2")
            Else
                frmdbt.Text19.Text = rs.Item("remarks")
            End If
            frmdbt.Text25.Text = rs.Item("roundedoff")
            frmdbt.Text22.Text() = rs.Item("refno")
            frmdbt.Text31.Text() = rs.Item("mastertax")
            frmdbt.Text32.Text() = rs.Item("billingon")

            '----For Additional Information
            If Not IsDBNull(rs.Item("RmDate")) Then
                ' The remaining header columns go to the additional-information form passed in by
                ' the caller, not to the main form.
                pmsFrmDbtAddlInfo.txtRMDate.Text = Format(rs.Item("RmDate"), "dd/MM/yyyy")
            Else
                pmsFrmDbtAddlInfo.txtRMDate.Text = "  /  /    "
            End If
            If Not IsDBNull(rs.Item("RmTime")) Then
                pmsFrmDbtAddlInfo.txtRMTime.Text = rs.Item("RmTime")
            Else
                ' A NULL time shows the blank time pattern, matching the way blank dates are
                ' handled.
                pmsFrmDbtAddlInfo.txtRMTime.Text = "  :     "
            End If
            pmsFrmDbtAddlInfo.Text29.Text = rs.Item("transport").ToString()
            pmsFrmDbtAddlInfo.Text26.Text = rs.Item("lrno").ToString()
            If Not IsDBNull(rs.Item("lrdate")) Then
                pmsFrmDbtAddlInfo.Text30.Text = Format(rs.Item("lrdate"), "dd/MM/yyyy")
            Else
                pmsFrmDbtAddlInfo.Text30.Text = "  /  /    "
            End If
            pmsFrmDbtAddlInfo.Text25.Text = rs.Item("nofcases").ToString()
            pmsFrmDbtAddlInfo.txtChallanNo.Text = rs.Item("challanno").ToString()
            If Not IsDBNull(rs.Item("challandate")) Then
                pmsFrmDbtAddlInfo.txtChallanDate.Text = Format(rs.Item("challandate"), "dd/MM/yyyy")
            Else
                pmsFrmDbtAddlInfo.txtChallanDate.Text = "  /  /    "
            End If
            pmsFrmDbtAddlInfo.txtOrderNo.Text = rs.Item("orderno").ToString()
            pmsFrmDbtAddlInfo.txtBank.Text = rs.Item("bank").ToString()
            If Not IsDBNull(rs.Item("orderdate")) Then
                pmsFrmDbtAddlInfo.txtOrderDate.Text = Format(rs.Item("orderdate"), "dd/MM/yyyy")
            Else
                pmsFrmDbtAddlInfo.txtOrderDate.Text = "  /  /    "
            End If
            pmsFrmDbtAddlInfo.txtOrderBy.Text = rs.Item("SOrderBy").ToString()
            pmsFrmDbtAddlInfo.txtCaseIntact.Text = rs.Item("Intactcase").ToString()
            pmsFrmDbtAddlInfo.txtLoose.Text = rs.Item("NonIntactcase").ToString()
            pmsFrmDbtAddlInfo.txtRDPermit.Text = rs.Item("rdpermit").ToString()
            pmsFrmDbtAddlInfo.txtPrivateMark.Text = rs.Item("privatemark").ToString()


            ' The posting flag is compared as a Boolean and shown in Check1.
            If rs.Item("postinginaccount") = True Then
                frmdbt.Check1.Checked = True
            Else
                frmdbt.Check1.Checked = False
            End If
            ' The header reader is closed here so the same connection is free to run the detail
            ' reader below.
            rs.Close()



            ' Ordering by autoinc restores the lines in the order they were saved. The left join
            ' keeps a line even when its product row is missing, leaving pname as DBNull.
            sql1 = "select Debitdetail.*,product.pname from  Debitdetail left outer join " & _
                " product on Debitdetail.pno1=product.pno1 where creditno = ? order by autoinc"
            cmd = New OleDb.OleDbCommand(sql1, G_OleCon)
            cmd.Parameters.AddWithValue("@creditno", TmpCreditNo.Trim)
            rs1 = cmd.ExecuteReader()
            If rs1.HasRows = True Then
                Do While rs1.Read()
                    frmdbt.ListGrid3.Rows.Add()
                    ' Each record adds one grid row, and the new row's index is the last one,
                    ' Rowcount - 1.
                    i = frmdbt.ListGrid3.Rowcount - 1
                    frmdbt.ListGrid3(1, i).Value = rs1.Item("pname")
                    frmdbt.ListGrid3(18, i).Value = rs1.Item("pno1")
                    frmdbt.ListGrid3(5, i).Value = rs1.Item("quantity")
                    frmdbt.ListGrid3(6, i).Value = rs1.Item("quantityfree")
                    frmdbt.ListGrid3(10, i).Value = Format(rs1.Item("amount"), "########0.00")
                    frmdbt.ListGrid3(16, i).Value = rs1.Item("batchtoprint")
                    frmdbt.ListGrid3(19, i).Value = rs1.Item("retinvno")
                    If Not IsDBNull(rs1.Item("retinvdate")) Then
                        frmdbt.ListGrid3(20, i).Value = Format(rs1.Item("retinvdate"), "dd/MM/yyyy")
                    Else
                        frmdbt.ListGrid3(20, i).Value = "  /  /    "
                    End If

                    frmdbt.ListGrid3(15, i).Value = Format(rs1.Item("taxamount"), "########0.00")
                    frmdbt.ListGrid3(14, i).Value = rs1.Item("taxtype")
                    frmdbt.ListGrid3(17, i).Value = rs1.Item("godownname")
                    frmdbt.ListGrid3(21, i).value = rs1.Item("HSNCODE").ToString
                    frmdbt.ListGrid3(22, i).value = rs1.Item("TYPEOFHSNCODE").ToString
                    ' Going through ToString and Val turns a DBNull discount into 0, because
                    ' DBNull converts to an empty string and Val of an empty string is 0. The
                    ' percentage is then formatted by the shared discount formatter.
                    frmdbt.ListGrid3(23, i).Value = DEBITDISCFORMAT_DecimalUpto2to6(Val(rs1.Item("discount1").ToString))

                    frmdbt.ListGrid3(25, i).Value = DEBITDISCFORMAT_DecimalUpto2to6(Val(rs1.Item("discount2").ToString))
                    frmdbt.ListGrid3(27, i).Value = DEBITDISCFORMAT_DecimalUpto2to6(Val(rs1.Item("discount3").ToString))
                    frmdbt.ListGrid3(29, i).Value = DEBITDISCFORMAT_DecimalUpto2to6(Val(rs1.Item("discount4").ToString))
                    ' The discount amounts use the same DBNull-to-zero conversion but are shown
                    ' with the fixed two-decimal format.
                    frmdbt.ListGrid3(24, i).Value = Format(Val(rs1.Item("discount1Amt").ToString), "########0.00")
                    frmdbt.ListGrid3(26, i).Value = Format(Val(rs1.Item("discount2Amt").ToString), "########0.00")
                    frmdbt.ListGrid3(28, i).Value = Format(Val(rs1.Item("discount3Amt").ToString), "########0.00")
                    frmdbt.ListGrid3(30, i).Value = Format(Val(rs1.Item("discount4Amt").ToString), "########0.00")

                    frmdbt.ListGrid3(31, i).Value = Format(Val(rs1.Item("Dis1Conv").ToString), "########0.00")  'For Discount1 Conversion
                    frmdbt.ListGrid3(32, i).Value = Format(Val(rs1.Item("Dis2Conv").ToString), "########0.00")  'For Discount2 Conversion
                    frmdbt.ListGrid3(33, i).Value = Format(Val(rs1.Item("Dis3Conv").ToString), "########0.00")  'For Discount3 Conversion
                    frmdbt.ListGrid3(34, i).Value = Format(Val(rs1.Item("Dis4Conv").ToString), "########0.00")  'For Discount4 Conversion
                    frmdbt.ListGrid3(35, i).value = rs1.Item("ProductPos")

                    ' The single-letter status becomes a readable label in column 0; for example,
                    ' "B" shows "Breakage". Any other code leaves column 0 unset.
                    If rs1.Item("status") = "F" Then
                        frmdbt.ListGrid3(0, i).Value = "Purchase Return"
                    ElseIf rs1.Item("status") = "B" Then
                        frmdbt.ListGrid3(0, i).Value = "Breakage"
                    ElseIf rs1.Item("status") = "E" Then
                        frmdbt.ListGrid3(0, i).Value = "Expired"
                    ElseIf rs1.Item("status") = "P" Then
                        frmdbt.ListGrid3(0, i).Value = "Price Diff."
                    End If

                    frmdbt.ListGrid3(11, i).Value = Format(rs1.Item("rate2"), "########0.00")
                    ' Rate1 goes through DecimalUpto24Num, while rate2 and the other amounts use
                    ' the fixed two-decimal format.
                    frmdbt.ListGrid3(8, i).Value = DecimalUpto24Num(rs1.Item("rate1"))
                    frmdbt.ListGrid3(7, i).Value = rs1.Item("scheme")
                    ' When UseDateInDMY is True the expiry date is shown as a full day/month/year
                    ' date; otherwise only the month and year are shown.
                    frmdbt.ListGrid3(3, i).Value = Format(rs1.Item("expdate"), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                    frmdbt.ListGrid3(2, i).Value = rs1.Item("batchno")
                    frmdbt.ListGrid3(13, i).Value = Format(rs1.Item("discount"), "########0.00")
                    frmdbt.ListGrid3(9, i).Value = DEBITDISCFORMAT_DecimalUpto2to6(rs1.Item("discountper"))
                    frmdbt.ListGrid3(4, i).Value = Format(rs1.Item("mrp"), "########0.00")
                    frmdbt.ListGrid3(12, i).Value = rs1.Item("packing")

                    'Sale rate, net rate and original rate
                    frmdbt.ListGrid3(37, i).Value = Format(rs1.Item("salerate"), "########0.00")
                    frmdbt.ListGrid3(38, i).Value = Format(rs1.Item("netrate"), "########0.00")
                    frmdbt.ListGrid3(39, i).Value = Format(rs1.Item("OrgRate"), "########0.00")
                Loop
            End If
            ' The selection is cleared after loading so that no line appears selected when the
            ' grid is first shown.
            frmdbt.ListGrid3.ClearSelection()
            rs1.Close()

            'Code for Display Adjustment Details starts
            frmdbt.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO(TmpCreditNo, SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT, Db, 1, frmdbt.Sk_AdjustGrid)
            'Code for Display Adjustment Details Ends
            If frmdbt.cmdAddlInfo.Visible = True Then
                ' The other-info form is read with the same credit number and the "DBT" type code.
                ' This call is made on both paths whenever the additional-info button is visible.
                Sk_Mod_Req_Globalfunction.asReadOtherInfoForm(pmsFrmOInfoDbt, frmdbt.Text6.Text, "DBT", 1)
            End If
        Else
            ' The shared Menu1300 value is set only on this not-found path, before the form is
            ' relabelled for a new entry.
            Menu1300 = 8401
            frmdbt.Text = "Return To Supplier Entry"
            frmdbt.Command2.Text() = "&Accept"
            frmdbt.Command4.Text() = "Accept &Print"
            'clear Adjustment controls
            frmdbt.Sk_AdjustGrid.Visible = False
            ' DebitClear resets the main form for a fresh entry, with Nothing passed as its second
            ' argument.
            DebitClear(frmdbt, Nothing)

            If frmdbt.cmdAddlInfo.Visible = True Then
                Sk_Mod_Req_Globalfunction.asReadOtherInfoForm(pmsFrmOInfoDbt, frmdbt.Text6.Text, "DBT", 1)
            End If
        End If
        i = Nothing
        k = Nothing
        rs = Nothing
        cmd = Nothing
        sql = Nothing
        sql1 = Nothing
        rs1 = Nothing
        TmpCreditNo = Nothing

        adoADJRs = Nothing
        adoADJCmd = Nothing
        sqlADJ = Nothing
    End Sub

End Module
