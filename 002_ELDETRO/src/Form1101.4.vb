' Adds a product line to the transfer-out grid, or rewrites an existing one, when Command1 is
' clicked. The handler runs a long chain of checks first: the invoice lock, the GST category
' against the bill-series type, discounts, HSN code, batch and godown stock, expiry, MRP against
' net rate, sale rate against purchase net rate, group gross limits, party quantity limits and
' free quantity. Any failed check shows a message, moves focus and exits. Once every check passes,
' the entry fields are written into row E2 of ListGrid. The handler then updates fake stock,
' recalculates totals and tax, clears the entry controls and shows the line on the LED display.
' Command2's caption ("&Accept" or "&Modify") and Text34 (an existing row index) decide between
' adding a new row and editing one in place.
Imports Microsoft.Office.Interop.Access.Dao

Partial Class Form1101
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads the entry controls of Form1101 and, after validation, commits them as one row of
    ''' ListGrid. The grid columns it writes are the same ones its stock loops read back: 1 batch, 4
    ''' to 6 quantities, 11 amount, 23 product id and 24 position.
    ''' </summary>
    Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' With Resume Next, a runtime error in any statement is skipped and execution goes on with
        ' the next line, so a failed lookup leaves its variable at whatever value it held before.
        On Error Resume Next
        Dim iFree As Double, i As Integer
        Dim fa, E, arate, C, D, F_Renamed, G, Val1, Adisc As Double
        Dim I_Renamed As Integer
        Dim J As Double
        Dim RSCL1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim k2 As Integer
        Dim Y As Integer
        Dim L2 As String
        Dim Qty1 As Double
        Dim K23, K25 As Integer
        Dim L4 As String
        Dim Avail As Double
        Dim E2 As Integer
        Dim by As Double
        Dim iCounter As Integer
        Dim J11 As String
        Dim aX As String

        ' The lock key is "transferout" followed by the invoice number in Text5. If another window
        ' or user already holds that key, the whole add is refused before any validation runs.
        Dim sEditTransOutEntry = String.Concat("transferout", Text5.Text)
        If asCheckUsedInvoice(sEditTransOutEntry, Me.Handle.ToInt32) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If

        Dim iAllowExemptedProd As Integer = 0
        Dim TSQLSTR As String = String.Empty
        ' Four parameters are fetched in one query. Their names are uppercased so the later Filter
        ' strings can compare against uppercase literals. This recordset is reused for each
        ' parameter check further down instead of being queried again.
        TSQLSTR = "select ucase(fieldname1) as fldname,FieldValue1 from parameter2 where ucase(fieldname1) in ('ALLOWEXEMPTEDPROD','ASKFOREMPTYHSN','OPENORDERIFSTOCKNILL','COMPAREMRPNETRATE') "
        Dim rsCommonParam As Microsoft.Office.Interop.Access.Dao.Recordset = db.OpenRecordset(TSQLSTR, RecordsetTypeEnum.dbOpenDynaset)
        ' Only rows for ALLOWEXEMPTEDPROD with a positive value are wanted here; when none is
        ' counted, iAllowExemptedProd keeps its default of 0.
        rsCommonParam.Filter = "fldname = 'ALLOWEXEMPTEDPROD' AND FIELDVALUE1>0"
        Dim i_rs_Filter As Integer = rsCommonParam.RecordCount
        If i_rs_Filter > 0 Then
            iAllowExemptedProd = rsCommonParam.Fields("fieldvalue1").Value
        End If
        ' The filter is cleared so the next parameter check starts from the full result set.
        rsCommonParam.Filter = ""

        'check whether prod is GstProdCategory(0/2)
        Dim aSQLStr As String = String.Empty
        Dim aMsg As String = String.Empty
        aSQLStr = ""
        aMsg = ""

        Dim invType As Integer = 0
        ' invType comes from the bill-series record whose BillSeries1 index matches the trimmed
        ' series name. If no record matches, invType stays 0 and neither GST-series rule below
        ' applies.
        Dim cInvSeries As String = cmbSeriesName.Text.Trim
        Mytable341.Index = "BillSeries1"
        Mytable341.Seek("=", cInvSeries)
        If Not Mytable341.NoMatch Then
            invType = Mytable341.Fields("invoicetype").Value
        End If

        ' The GST category check runs only when Label65 has text. The query finds the product only
        ' when its gstProdCategory is 0 or 1, so an empty result means the product falls in some
        ' other category.
        If Label65.Text <> "" Then
            aSQLStr = "Select * from product where pno1=" & Val(TextPrd.AccessibleDescription) & " And (gstProdCategory=1 Or gstProdCategory=0)"
            Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset = db.OpenRecordset(aSQLStr, RecordsetTypeEnum.dbOpenDynaset)
            Dim i_rs As Integer = rs.RecordCount
            If i_rs > 0 Then
                ' A product found with category 0 or 1 on a series of type 2 depends on the
                ' parameter. With value 0 the user must confirm, and No is the default button.
                ' With value 1 an information message is shown only. Any other value passes
                ' without a message.
                If invType = 2 Then
                    If iAllowExemptedProd = 0 Then
                        aMsg = "Bill Series: " & cInvSeries & vbCr & "Only Exempted Tax (Zero Rated) Product Is Allowed In Bill Of Supply." & vbCr & vbCr & "Do You Want To Continue?"
                        If MsgBox(aMsg, vbQuestion + vbYesNo + vbDefaultButton2, "GST APPLICABLE Product Found") = vbNo Then
                            TextPrd.Focus()
                            Exit Sub
                        End If
                    ElseIf iAllowExemptedProd = 1 Then
                        MsgBox("Bill Series: " & cInvSeries & vbCr & "Only Exempted Tax (Zero Rated) Product Is Allowed In Bill Of Supply", MsgBoxStyle.Information, "PMS")
                    End If
                End If
            Else
                ' The opposite case: the product was not found in category 0 or 1 and the series
                ' is type 1. It uses the same 0 (confirm) and 1 (inform) handling as above.
                If invType = 1 Then
                    If iAllowExemptedProd = 0 Then
                        aMsg = "Bill Series: " & cInvSeries & vbCr & "Only Gst Applicable Product Is Allowed In Tax Invoice Type Bill Series." & vbCr & vbCr & "Do You Want To Continue?"
                        If MsgBox(aMsg, vbQuestion + vbYesNo + vbDefaultButton2, "Exempted Product Found") = vbNo Then
                            TextPrd.Focus()
                            Exit Sub
                        End If
                    ElseIf iAllowExemptedProd = 1 Then
                        MsgBox("Bill Series: " & cInvSeries & vbCr & "Only Gst Applicable Product Is Allowed In Tax Invoice Type Bill Series.", MsgBoxStyle.Information, "PMS")
                    End If
                End If
            End If
            If Not rs Is Nothing Then rs.Close()
        End If

        ' The taxplan1 index is selected on Mytable70 before the helper calls that follow.
        Mytable70.Index = "taxplan1"
        ' The quantity fields are validated and the totals recalculated before the line itself is
        ' checked, so the form's totals reflect the current entry.
        asValidateQuantityPerfixA_TOUT()
        TransferOutCalTotal(Me)
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Qty1 = Val1
        Val1 = 0
        Dim iproid As Integer = Val(TextPrd.AccessibleDescription)
        ' A missing product name or a zero product id (kept in TextPrd.AccessibleDescription)
        ' returns focus to the product box without a message.
        If ((TextPrd.Text.Trim.Length = 0) Or (Val(iproid)) = 0) Then
            TextPrd.Focus()
        ElseIf Text13.Text.Trim = "" Then
            MsgBox("Batch No is required!")
            TextPrd.Focus()
        Else
            Dim iQty As Double = 0
            ' The line quantity is the sum of Text23, Text19 and Text45, for example 10 + 2 + 0 =
            ' 12. iQty is checked again after the rate warning.
            iQty = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
            If iQty <= 0 Then
                MsgBox("Quantity must not be zero!")
                Text23.Focus()
                Exit Sub
            Else
                ' When Text42 holds text, a free quantity in Text19 is not accepted on the same
                ' line.
                If Text42.Text.Trim.Length > 0 Then
                    If Val(Text19.Text) > 0 Then
                        MsgBox("Please Check Scheme & Free is Simultaneously !!!")
                        Text19.Focus()
                        Exit Sub
                    End If
                End If

                iproid = Val(TextPrd.AccessibleDescription)
                ' nodiscount and groupname are read for the product. GrpNameCL later feeds the
                ' group-wise gross limit check.
                J11 = "select product.nodiscount,product.groupname from product where pno1 = " & iproid.ToString.Trim
                RSCL1 = db.OpenRecordset(J11, RecordsetTypeEnum.dbOpenDynaset)

                Dim GrpNameCL = String.Empty
                GrpNameCL = ""
                If Not IsDBNull(RSCL1.Fields("groupname").Value) Then
                    GrpNameCL = RSCL1.Fields("groupname").Value
                Else
                    GrpNameCL = ""
                End If

                ' For a product flagged nodiscount, every discount field must be zero. Text32 is
                ' checked only when multidiscount is off, because with multidiscount on Text32 is
                ' recalculated from the plan further down.
                If RSCL1.Fields("nodiscount").Value > 0 Then
                    If KbModCommonForAll.GetParameterDataTable("multidiscount", False, 0) = 0 Then
                        If Val(Text32.Text) <> 0 Then
                            MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                            Text32.Text = ""
                            Text32.Focus()
                            Exit Sub
                        End If
                    End If

                    If Val(Text225.Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        Text225.Focus()
                        Exit Sub
                    End If

                    If Val(Text224.Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        Text224.Focus()
                        Exit Sub
                    End If
                    If Val(txtDiscCommon(4).Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        txtDiscCommon(4).Focus()
                        Exit Sub
                    End If
                    If Val(txtDiscCommon(5).Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        txtDiscCommon(5).Focus()
                        Exit Sub
                    End If

                    If Val(Text56.Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        txtRsQty.Focus()
                        Exit Sub
                    End If

                    If Val(txtRsQty.Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        txtRsQty.Focus()
                        Exit Sub
                    End If

                    If Val(txtDisAmt.Text) <> 0 Then
                        MsgBox("No Discount Product !" & vbCr & "Can not Give Discount !!")
                        txtDisAmt.Focus()
                        Exit Sub
                    End If

                End If

                Dim aMsg3 As String = String.Empty
                ' The HSN rule applies only when GST is active and txtCommon(6) is empty.
                ' ASKFOREMPTYHSN = 1 informs only, 2 asks and exits on No, and 3 blocks the line.
                If pmsGSTActive = True Then
                    If txtCommon(6).Text.Trim = "" Then
                        rsCommonParam.Filter = "fldname = 'ASKFOREMPTYHSN' AND FIELDVALUE1>0"
                        i_rs_Filter = rsCommonParam.RecordCount
                        If i_rs_Filter > 0 Then
                            If rsCommonParam.Fields("fieldvalue1").Value = 1 Then
                                MsgBox("Selected Product Has No HSN Code.", MsgBoxStyle.Information, "PMS")
                            ElseIf rsCommonParam.Fields("fieldvalue1").Value = 2 Then
                                aMsg3 = "Selected Product Has No HSN No. Do You Want To Continue Without HSN Code?"
                                If MsgBox(aMsg3, vbYesNo + vbQuestion, "PMS") = vbNo Then
                                    Exit Sub
                                End If
                            ElseIf rsCommonParam.Fields("fieldvalue1").Value = 3 Then
                                MsgBox("Selected Product Has No HSN Code. Can Not Proceed.", MsgBoxStyle.Information, "PMS")
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                Dim aMsg2 = String.Empty
                aMsg2 = ""

                Dim iSerial As Integer
                Dim dQtySub As Double
                Dim dQty As Double
                Dim dr As String = String.Empty
                Dim RS20 As Microsoft.Office.Interop.Access.Dao.Recordset

                Dim dtProdBatchTransfOut As New System.Data.DataTable
                dr = Text13.Text.Trim

                ' KbModCommonForAll.dtProdBatch caches the stock rows for one product. It is
                ' refilled when it is empty or when its first row belongs to a different pno1, so
                ' repeated lines of the same product skip the query.
                If KbModCommonForAll.dtProdBatch.Rows.Count = 0 Then
                    KbModCommonForAll.dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & iproid.ToString(), ADOStrcnn)
                Else
                    If Not KbModCommonForAll.dtProdBatch.Rows(0).Item("pno1") = iproid Then
                        KbModCommonForAll.dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & iproid.ToString(), ADOStrcnn)
                    End If
                End If

                ' This narrows the cached rows to the entered batch. Row 0 of this table is later
                ' used as the batch record for stock, expiry and purchase net rate.
                dtProdBatchTransfOut = pmsReturnDataFromDatatable(KbModCommonForAll.dtProdBatch, "pno1=" & iproid.ToString() & " and batchno='" & dr.Trim() & "'", "")

                ' The batch stock check runs only when negative billing is off. A group with
                ' allownegativestock equal to -1 (Access's True) jumps straight to GODQTY and
                ' skips the batch and grid stock checks.
                If GetParameterDataTable("negativebilling", False, 0) = False Then
                    L2 = "select allownegativestock from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & (iproid)
                    RS20 = db.OpenRecordset(L2, RecordsetTypeEnum.dbOpenDynaset)
                    Y = 0
                    i_rs_Filter = 0
                    i_rs_Filter = RS20.RecordCount
                    If i_rs_Filter > 0 Then
                        Y = RS20.Fields("allownegativestock").Value
                    End If
                    If Y = -1 Then
                        GoTo GODQTY
                    End If

                    Dim sPrdName As String
                    sPrdName = TextPrd.Text.Trim
                    If sPrdName = "" Then
                        TextPrd.Focus()
                        Exit Sub
                    End If
                    iSerial = Val(TextPrd.AccessibleDescription)

                    dQtySub = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
                    ' In Modify mode the quantity already saved on this invoice for the same
                    ' product and batch is added back to the available stock, so an edited line is
                    ' not counted against itself.
                    If Me.Command2.Text = "&Modify" Then
                        Dim dta As Microsoft.Office.Interop.Access.Dao.Recordset
                        Dim d15 As String
                        d15 = Text5.Text.Trim
                        ' Single quotes in the batch and invoice numbers are doubled so they stay
                        ' inside the SQL string literals.
                        L4 = "select sum(quantity+freequantity+repqty) as qas1 from transferoutdetail where pno1=" & iSerial & " and batchno='" & dr.ToString.Trim.Replace("'", "''") & "' and invno='" & d15.Trim.Replace("'", "''") & "'"
                        dta = db.OpenRecordset(L4, RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(dta.Fields("qas1").Value) Then
                            Qty1 = dta.Fields("qas1").Value
                        End If
                    Else
                        Qty1 = 0
                    End If

                    ' Available stock is the batch stock plus Qty1. Example: stock 8 and 2 already
                    ' on this invoice gives 10, so an entered total of 12 fails the comparison
                    ' below.
                    dQty = dtProdBatchTransfOut.Rows(0).Item("quantity") + Qty1
                    ' Formatting with two decimals and reading the text back rounds dQty to 0.01
                    ' before the comparison.
                    dQty = Val(Format(dQty, "########0.00"))

                    If dQty < Val(dQtySub) Then
                        Dim iMsg As Integer = 0
                        Dim aMsgNeg As String

                        iMsg = 0
                        ' When stock is short and OPENORDERIFSTOCKNILL is 1, the user may open a
                        ' sale order instead. Otherwise a "Negative Billing" message is shown.
                        rsCommonParam.Filter = "fldname = 'OPENORDERIFSTOCKNILL'"
                        iMsg = rsCommonParam.RecordCount
                        If iMsg > 0 Then
                            If rsCommonParam.Fields("fieldvalue1").Value = 1 Then
                                aMsgNeg = ""
                                aMsgNeg = "Stock of current Batch/Product is Nill or Less [Current Stock Qty: " & dQty & ", Entered (Inovice) Qty: " & dQtySub & ", Difference: " & (dQtySub - dQty) & " ]!" & vbCr & "Do you want to make an new Order?"
                                If MsgBox(aMsgNeg, vbYesNo + vbQuestion) = vbYes Then
                                    ' The order path puts the available stock, clamped at 0, into
                                    ' Text23. A fraction is shown with one or two decimals. It
                                    ' then opens the sale-order screen and leaves the line
                                    ' unsaved.
                                    by = dQty
                                    If by < 0 Then by = 0
                                    If Int(by) <> by Then
                                        Text23.Text = Format(by, "########0.0#")
                                    Else
                                        Text23.Text = by
                                    End If

                                    MDIForm1.mnusaleord_Click(Nothing, New System.EventArgs())
                                    Exit Sub
                                End If
                            Else
                                MsgBox("Negative Billing !!!!!")
                            End If
                        Else
                            MsgBox("Negative Billing !!!!!")
                        End If

                        ' Without an order, Text23 is reset to the available stock so the user can
                        ' accept the quantity that is actually there.
                        If Int(dQty) <> dQty Then
                            Text23.Text = Format(dQty, "########0.0")
                        Else
                            Text23.Text = dQty.ToString
                        End If
                        Text23.Focus()
                        Exit Sub
                    End If

                    Dim iRow As Integer = 0
                    Dim dValue As Double = 0
                    'For Self Consignment
                    Dim iRows As Integer
                    ' This sums the quantities (columns 4, 5 and 6) already in the grid for the
                    ' same product id (column 23) and batch (column 1). Lines not yet saved also
                    ' draw on the same stock.
                    iRows = ListGrid.Rows
                    iRow = 0
                    dValue = 0
                    While iRow < iRows
                        Dim iProd As Integer
                        Dim strBatch As String
                        iProd = Val(ListGrid.get_TextMatrix(iRow, 23))
                        strBatch = ListGrid.get_TextMatrix(iRow, 1)

                        If Val(iSerial) = iProd And dr = strBatch Then
                            dValue = dValue + Val(ListGrid.get_TextMatrix(iRow, 4)) + Val(ListGrid.get_TextMatrix(iRow, 5)) + Val(ListGrid.get_TextMatrix(iRow, 6))
                        End If
                        iRow = iRow + 1
                    End While

                    ' Example: stock 10, two grid rows of 3 each (dValue 6) and an entry of 5
                    ' gives 10 < 11, so Text23 is set to the remaining 4.
                    If dQty < (dQtySub + dValue) Then
                        MsgBox("Negative Billing")
                        Text23.Text = (dQty - dValue).ToString
                        Text23.Focus()
                        Exit Sub
                    End If

                End If
' Reached directly when the product group allows negative stock. The product and batch are re-read
' from the controls because the skipped block also set them.
GODQTY:
                Dim A191 As String
                A191 = TextPrd.Text
                If A191 = "" Then
                    TextPrd.Focus()
                    Exit Sub
                End If
                iproid = Val(TextPrd.AccessibleDescription)
                dr = Text13.Text.Trim

                ' With useexpdate on, a batch expiring today or earlier is refused. A batch
                ' expiring within nearexpirydays of now asks OK/Cancel, and defaultmboxcancel
                ' makes Cancel the default button.
                If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                    iCounter = 0
                    iCounter = dtProdBatchTransfOut.Rows.Count
                    If iCounter > 0 Then
                        If IsDate(dtProdBatchTransfOut.Rows(0).Item("expdate")) = True Then
                            If dtProdBatchTransfOut.Rows(0).Item("expdate") <= Today Then
                                MsgBox("Expiry Can Not Be Sold.")
                                TextPrd.Focus()
                                Exit Sub
                            Else
                                If dtProdBatchTransfOut.Rows(0).Item("expdate") <= Now.AddDays(GetParameterDataTable("nearexpirydays", False, 0)) Then
                                    If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                                        aMsg2 = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(dtProdBatchTransfOut.Rows(0).Item("expdate"), "MM/yyyy"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                                    Else
                                        aMsg2 = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(dtProdBatchTransfOut.Rows(0).Item("expdate"), "MM/yyyy"), MsgBoxStyle.OkCancel)
                                    End If
                                    ' A result of 2 is Cancel, which leaves the line unsaved and
                                    ' moves focus to Command1.
                                    If aMsg2 = 2 Then
                                        Command1.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
                ' The product and quantity checks are repeated here because the GODQTY jump
                ' reaches this point without passing the stock block.
                If TextPrd.Text.ToString.Trim = "" Or (Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)) <= 0 Then
                    MsgBox("Product Column Or Quantity Column Can not be Zero")
                    Text23.Focus()
                    Exit Sub
                End If

                If Text13.Text.Trim = "" Then
                    MsgBox("Please Enter The Batch No.")
                    Text13.Focus()
                    Exit Sub
                End If

                ' The tax plan must exactly match an entry in Combo10's list. Typed text that is
                ' not in the list and an empty box are both refused.
                If Combo10.Text.Trim.Length > 0 Then
                    If Combo10.FindStringExact(Combo10.Text.Trim) = -1 Then
                        MsgBox("Please Enter The Valid Tax Plan")
                        Combo10.Focus()
                        Exit Sub
                    End If
                ElseIf Combo10.Text.Trim.Length = 0 Then
                    MsgBox("Please Select The Tax Plan")
                    Combo10.Focus()
                    Exit Sub
                End If

                If Val(Text23.Text) > 0 Then
                    If Val(Text8.Text) <= 0 Then
                        MsgBox("Please Enter The Rate.")
                        Text8.Focus()
                        Exit Sub
                    End If
                End If

                'Qty Check in Godown if GodNegative Parameter=0
                If KbModCommonForAll.GetParameterDataTable("godown", False, 0) = True Then
                    ' When the godown box is empty, its Tag is used as the default godown before
                    ' the box is required.
                    If Combo15.Text.Trim.Length = 0 Then
                        If Combo15.Tag IsNot Nothing Then
                            Combo15.Text = Combo15.Tag
                        End If
                    End If
                    If Combo15.Text.Trim.Length = 0 Then
                        MsgBox("Please Select The Godown")
                        Combo15.Focus()
                        Exit Sub
                    End If
                    ' The godown stock check runs only when godowns are used and GodNegative is
                    ' off. Stock is looked up for the product, godown and the date in Text6.
                    If KbModCommonForAll.GetParameterDataTable("GodNegative", False, 0) = False And KbModCommonForAll.GetParameterDataTable("godown", False, 0) = True Then
                        Dim CurGodQty As Double = 0
                        Dim PrevGodQty As Double = 0
                        iSerial = Val(TextPrd.AccessibleDescription)
                        CurGodQty = PmsUtl.Sk_ProdGodownQty(Val(TextPrd.AccessibleDescription), Combo15.Text, CDate(Text6.Text))
                        ' In Modify mode this invoice's saved quantity for the product and batch
                        ' is added back, in the same way as the batch check above.
                        If Me.Command2.Text = "&Modify" Then
                            Dim rsGodQty As Microsoft.Office.Interop.Access.Dao.Recordset
                            Dim s16 As String
                            Dim B192 As String
                            s16 = Text5.Text.Trim
                            B192 = "select sum(quantity+freequantity+repqty) as qas1 from transferoutdetail where ((pno1=" & iSerial.ToString.Trim & " and batchno='" & dr.Replace("'", "''") & "') and invno='" & s16.Trim.Replace("'", "''") & "')"
                            rsGodQty = db.OpenRecordset(B192, RecordsetTypeEnum.dbOpenDynaset)
                            If Not IsDBNull(rsGodQty.Fields("qas1").Value) Then
                                PrevGodQty = rsGodQty.Fields("qas1").Value
                            End If
                            CurGodQty = CurGodQty + PrevGodQty
                        End If
                        'Reduce Self added Qty From StockFake
                        Dim iRow As Integer = 0
                        Dim dValue As Double = 0
                        'For Self Consignment
                        Dim iRows As Integer
                        iRows = ListGrid.Rows
                        iRow = 0
                        dValue = 0
                        ' The grid rows for the same product and batch are summed again so
                        ' quantities already on this invoice count against the godown stock.
                        While iRow < iRows
                            Dim iProd As Integer
                            Dim strBatch As String
                            iProd = Val(ListGrid.get_TextMatrix(iRow, 23))
                            strBatch = ListGrid.get_TextMatrix(iRow, 1)

                            If iSerial = iProd And dr = strBatch Then
                                dValue = dValue + Val(ListGrid.get_TextMatrix(iRow, 4)) + Val(ListGrid.get_TextMatrix(iRow, 5)) + Val(ListGrid.get_TextMatrix(iRow, 6))
                            End If
                            iRow = iRow + 1
                        End While

                        ' Example: godown stock 20 and 15 already in the grid leave 5, so an entry
                        ' of 6 fails and the message shows 20 - 15 = 5.
                        If CurGodQty < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) + dValue Then
                            MsgBox("Stock Negative in Godown " & Combo15.Text & vbCr & " Stock = " & CurGodQty - dValue, MsgBoxStyle.Information)
                            Text23.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                If Val(Text23.Text) > 0 Then
                    If Val(Text8.Text) <= 0 Then
                        MsgBox("Please Enter The Rate")
                        Text8.Focus()
                        Exit Sub
                    End If
                End If
                'Min Rate Check
                Dim A192 As String
                A192 = String.Empty
                ' MRP (Text43) is compared with net rate (Text54) only when an MRP is entered.
                ' COMPAREMRPNETRATE = 1 asks to continue and 2 blocks the line.
                If Val(Text43.Text) <> 0 Then
                    If Val(Text43.Text) < Val(Text54.Text) Then
                        i_rs_Filter = 0
                        rsCommonParam.Filter = "fldname = 'COMPAREMRPNETRATE'"
                        i_rs_Filter = rsCommonParam.RecordCount
                        If i_rs_Filter > 0 Then
                            If rsCommonParam.Fields("fieldvalue1").Value = 1 Then
                                A192 = "MRP is less than Net Rate. (MRP: " & Text43.Text & " and NetRate: " & Text54.Text & ")" & vbCr & "Do you want to continue?"
                                If MsgBox(A192, vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then
                                    Text8.Focus()
                                    Exit Sub
                                End If
                            ElseIf rsCommonParam.Fields("fieldvalue1").Value = 2 Then
                                A192 = "MRP is less than Net Rate. (MRP: " & Text43.Text & " and NetRate: " & Text54.Text & ")" & vbCr & "Can not proceed."
                                MsgBox(A192, MsgBoxStyle.Critical)
                                Text8.Focus()
                                Exit Sub
                            End If
                        End If
                        ' The parameter recordset is closed here; nothing after this point reads
                        ' its filters.
                        If rsCommonParam IsNot Nothing Then rsCommonParam.Close()
                    End If
                End If

                ' The rate-check figures start here. C is rate times billed quantity; free
                ' quantity is left out of C.
                A191 = Val(Text8.Text)
                J = Val(Text23.Text)
                iFree = Val(Text19.Text)
                C = A191 * J
                D = 0
                G = Val(Text32.Text)
                I_Renamed = Val(Text33.Text)
                If (G <> 0) Then
                    ' F_Renamed holds the percentage discount on C, rounded to two decimals.
                    ' Example: C = 50 with G = 10 gives 5.00.
                    F_Renamed = Format((C - D) * G / 100, "########0.00")
                Else
                    fa = 0
                    F_Renamed = fa
                End If
                Adisc = 0
                Adisc = Val(Text56.Text) + Val(txtDisAmt.Text)
                If Adisc <> 0 Then
                    ' Flat discounts from Text56 and txtDisAmt are added to the percentage
                    ' discount. Example: 5.00 + 2 gives 7.00.
                    F_Renamed = Format(Val(F_Renamed + Adisc), "#######0.00")
                End If
                E = 0
                Dim sMsgTaxErr As String = String.Empty
                ' TaxCal_NET returns the tax amount E for this line. sMsgTaxErr is later passed to
                ' pmsSetTaxDetails.
                E = pms.TaxCal_NET(Val(Text8.Text), Val(Text43.Text), Val(Text23.Text), Val(Text19.Text), Val(Text32.Text), Combo10.Text, 0, 0, 0, Adisc, Val(Text41.Text), 0, 0, sMsgTaxErr, True)
                ' The net rate per unit spreads amount plus tax minus discount over billed and
                ' free quantity. Example: (50 + 6 - 7) / (5 + 1) = 8.1667 after the four-decimal
                ' format.
                arate = (C + E - F_Renamed) / (J + iFree)
                Val1 = Format(arate, "########0.00##")
                Val1 = Val(Val1)

                Dim E22 As Double
                E22 = 0
                ' E22 is the tax per unit. Subtracting it gives the "without tax" sale net in the
                ' warning.
                E22 = E / (J + iFree)

                ' With SaleProfitControl set to 4, the sale-rate warning is skipped entirely.
                If (GetParameterDataTable("SaleProfitControl", False, 0) = 4) Then
                    GoTo SS
                End If
                Dim aMsgRate As String
                aMsgRate = ""
                ' A null purchase net rate counts as 0. The warning fires when the batch purchase
                ' net is at or above the computed sale net and the sale net is not zero.
                If IIf(IsDBNull(dtProdBatchTransfOut.Rows(0).Item("netrate")) = True, 0, dtProdBatchTransfOut.Rows(0).Item("netrate")) >= Val1 And Val1 <> 0 Then
                    If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                        aMsgRate = MsgBox(" Warning !!!" & vbCr & " Please Check The Sale Rate  !" & vbCr & "Purchase Net :" & Format(Val(dtProdBatchTransfOut.Rows(0).Item("netrate")), "########0.00") & "   Sale Net :" & Format(Val(Val1), "########0.00") & "    Sale Net Without Tax: " & Format((Val1 - E22), "#######0.00"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                    Else
                        aMsgRate = MsgBox(" Warning !!!" & vbCr & " Please Check The Sale Rate  !" & vbCr & "Purchase Net :" & Format(Val(dtProdBatchTransfOut.Rows(0).Item("netrate")), "########0.00") & "   Sale Net :" & Format(Val(Val1), "########0.00") & "    Sale Net Without Tax: " & Format((Val1 - E22), "#######0.00"), MsgBoxStyle.OkCancel)
                    End If
                    If aMsgRate = 2 Then
                        ' On Cancel, tstoponrate decides whether focus goes back to the rate box
                        ' or the quantity box.
                        If GetParameterDataTable("tstoponrate", False, 0) = True Then
                            Text8.Focus()
                        Else
                            Text23.Focus()
                        End If
                        Exit Sub
                    End If
                End If
SS:

                If iQty <= 0 Then
                    Text23.Focus()
                    Exit Sub
                End If

                Dim iGrossAmt As Double
                iGrossAmt = 0
                ' The gross for the group limit starts from this line's amount in Text55 and adds
                ' column 11 of every grid row.
                iGrossAmt = Val(Text55.Text)
                A191 = TextParty.Text
                If A191 = "" Then
                    MsgBox("Party Not Found")
                    Exit Sub
                Else
                    Dim ptcode As Integer
                    ptcode = 0
                    ' The party code is the text after the last space in TextParty. For example,
                    ' "CITY STORES 117" gives 117.
                    k2 = A191.LastIndexOf(" ") + 1
                    ptcode = A191.Substring(k2)
                    Dim iGroupNameForProduct = String.Empty
                    iGroupNameForProduct = ""
                    For i = 0 To ListGrid.Rows - 1
                        Dim rsProdGroup As Microsoft.Office.Interop.Access.Dao.Recordset
                        aX = "select product.groupname from product where pno1 = "
                        rsProdGroup = db.OpenRecordset(aX & Val(ListGrid.get_TextMatrix(i, 23)).ToString, RecordsetTypeEnum.dbOpenDynaset)
                        iGroupNameForProduct = ""
                        Dim iCounter3 As Integer = 0
                        iCounter3 = rsProdGroup.RecordCount
                        If iCounter3 > 0 Then
                            If Not IsDBNull(rsProdGroup.Fields("groupname").Value) Then
                                iGroupNameForProduct = rsProdGroup.Fields("groupname").Value
                            Else
                                iGroupNameForProduct = ""
                            End If
                        End If
                        iGrossAmt = iGrossAmt + Val(ListGrid.get_TextMatrix(i, 11))
                        If Not rsProdGroup Is Nothing Then rsProdGroup.Close()
                    Next

                    Dim asGroupGross = String.Empty
                    asGroupGross = ""

                    ' A non-empty result from the group-wise gross check is shown as the reason
                    ' the line is refused.
                    asGroupGross = asCheckGroupWiseProductGross(GrpNameCL, ptcode, iGrossAmt, Text5.Text, Text6.Text, "TOUT", 0, 0)
                    If asGroupGross <> "" Then
                        MsgBox(asGroupGross, MsgBoxStyle.Information, "Group Wise Gross Limit")
                        Text23.Focus()
                        Exit Sub
                    End If

                End If

                Dim sProdWisePartyWiseQtyLimit = String.Empty
                sProdWisePartyWiseQtyLimit = ""

                A191 = TextParty.Text
                If A191 = "" Then
                    MsgBox("Party Not Found")
                    Exit Sub
                Else
                    Dim ptcode As Integer
                    ptcode = 0
                    k2 = A191.LastIndexOf(" ") + 1
                    ptcode = A191.Substring(k2)
                    Dim iProdQty As Double
                    iProdQty = 0
                    ' The quantity for the party limit is Text23 plus column 4 of every grid row
                    ' with the same product id, across all batches.
                    iProdQty = Val(Text23.Text)
                    Dim iCount As Integer = ListGrid.Rows - 1
                    For i = 0 To iCount
                        If Val(ListGrid.get_TextMatrix(i, 23)) = Val(TextPrd.AccessibleDescription) Then
                            iProdQty = iProdQty + Val(ListGrid.get_TextMatrix(i, 4))
                        End If
                    Next
                    sProdWisePartyWiseQtyLimit = asCheckInvDailyMonthlyProductQuantityLimits(TextPrd.Text, Val(TextPrd.AccessibleDescription), ptcode, iProdQty, Text5.Text, Text6.Text, "TOUT")

                    If sProdWisePartyWiseQtyLimit <> "" Then
                        MsgBox(sProdWisePartyWiseQtyLimit, MsgBoxStyle.Information, "Party Wise Product Quantity Limit")
                        Text23.Focus()
                        Exit Sub
                    End If
                End If

                'Qty Check for Free
                Dim X52 As Integer
                X52 = 0
                If GetParameterDataTable("negativebilling", False, 0) = False Then
                    ' Free quantity is checked against purchases of the batch only when negative
                    ' billing is off. A result of 2 blocks the line.
                    X52 = asCheckFreeQuantityAccordingToPurchaseDoneOfBatch(Val(TextPrd.AccessibleDescription), Text13.Text, Val(Text19.Text))
                    If X52 = 2 Then
                        Text19.Focus()
                        Exit Sub
                    End If
                End If

                ' With multidiscount on, Text32 is replaced by the discount computed from the sale
                ' plan and the four discount inputs, before the row is written.
                If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                    Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
                End If

                TransferOutCalTotal(Me)
                TransferOutGridResize(Me)
                Avail = 0
                Avail = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
                ' An empty Text34 means a new row is appended and E2 is its index. Otherwise
                ' Text34 holds the row being edited and that row is overwritten.
                If Text34.Text.Trim = "" Then
                    If Avail <= 0 Then
                        TextPrd.Focus()
                        Exit Sub
                    Else
                        ListGrid.Rows = ListGrid.Rows + 1
                        E2 = ListGrid.Rows - 1
                    End If
                Else
                    E2 = Val(Text34.Text)
                End If

                ' Fake stock is updated with the line's total quantity, using mode 2.
                asUpdateFakeStockQuantity(Val(TextPrd.AccessibleDescription), Text13.Text, Avail, 2)

                ListGrid.set_ColAlignment(0, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ' Row E2 is filled column by column. The numeric columns are formatted here, and
                ' the loops above read columns 1, 4 to 6, 11 and 23 back.
                ListGrid.set_TextMatrix(E2, 0, TextPrd.Text)
                ListGrid.set_TextMatrix(E2, 1, Text13.Text)
                ListGrid.set_TextMatrix(E2, 2, Format(Val(Text43.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 3, DecimalUpto24(Text8))
                ListGrid.set_TextMatrix(E2, 4, Val(Text23.Text))
                ListGrid.set_TextMatrix(E2, 5, Val(Text19.Text))
                ListGrid.set_TextMatrix(E2, 6, Val(Text45.Text))
                ListGrid.set_TextMatrix(E2, 7, Format(Val(Text32.Text), "########0.00##"))
                ListGrid.set_TextMatrix(E2, 8, Format(Val(Text9.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 9, Combo10.Text)
                ListGrid.set_TextMatrix(E2, 10, Format(Val(Text54.Text), "########0.00##"))
                ListGrid.set_TextMatrix(E2, 11, DecimalUpto24(Text55))
                ListGrid.set_TextMatrix(E2, 12, Format(Val(Text27.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 13, Format(Val(Text56.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 14, Format(Val(Text33.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 15, Combo15.Text)
                ListGrid.set_TextMatrix(E2, 16, Format(Val(Text35.Text), "########0.00"))
                ListGrid.set_TextMatrix(E2, 17, Text1.Text)
                ListGrid.set_TextMatrix(E2, 18, DecimalUpto24(Text41))
                ListGrid.set_TextMatrix(E2, 19, DecimalUpto24(Text57))
                ListGrid.set_TextMatrix(E2, 20, Text51.Text)
                ListGrid.set_TextMatrix(E2, 21, Text42.Text)

                ListGrid.set_TextMatrix(E2, 33, Textprddetail.Text)
                ListGrid.set_TextMatrix(E2, 30, Val(Text224.Text))
                ListGrid.set_TextMatrix(E2, 31, Val(Text225.Text))


                ' A blank "##/####" mask reduces to "/" once spaces are removed, and that case
                ' stores no expiry. Otherwise the text is parsed as a date and stored as MM/yyyy.
                If MaskEdBox2.Text.Replace(" ", "") = "/" Then
                    ListGrid.set_TextMatrix(E2, 34, "")
                Else
                    ListGrid.set_TextMatrix(E2, 34, Format(CDate(MaskEdBox2.Text), "MM/yyyy"))
                End If

                ListGrid.set_TextMatrix(E2, 22, Format(Val(Text28.Text), "#####0.00##"))
                ListGrid.set_TextMatrix(E2, 23, Val(TextPrd.AccessibleDescription))
                ' Column 24 holds the line position. Accept mode uses the row index. Modify mode
                ' uses txtProdPos when it is set, or else the previous row's position plus one.
                K23 = E2
                If (Me.Command2.Text = "&Accept") Then
                    ListGrid.set_TextMatrix(E2, 24, E2)
                ElseIf (Me.Command2.Text = "&Modify") Then
                    If Not txtProdPos.Text = "" Then
                        K23 = CInt(txtProdPos.Text)
                        ListGrid.set_TextMatrix(E2, 24, K23)
                    Else
                        K25 = E2 - 1
                        K23 = CInt(ListGrid.get_TextMatrix(K25, 24))
                        K23 = K23 + 1
                        ListGrid.set_TextMatrix(E2, 24, K23)
                    End If
                End If
                txtProdPos.Text = ""
                ' Flat discount amount and txtRsQty are stored in the columns named by the
                ' asToutPatient constants.
                ListGrid.set_TextMatrix(E2, asToutPatientRowHeight, Format(Val(txtDisAmt.Text), "######0.00"))
                ListGrid.set_TextMatrix(E2, asToutPatientLayoutDelta, Format(Val(txtRsQty.Text), "######0.00"))

                ' Column 35 marks the line as "PACK" when lblProductOrigine holds a positive
                ' number, and "TOUT" otherwise. Column 36 keeps the raw value.
                If Val(lblProductOrigine.Text) > 0 Then
                    ListGrid.set_TextMatrix(E2, 35, "PACK")
                Else
                    ListGrid.set_TextMatrix(E2, 35, "TOUT")
                End If

                ListGrid.set_TextMatrix(E2, 36, lblProductOrigine.Text)
                ListGrid.set_TextMatrix(E2, 32, Val(lblPackNo.Text))
                Dim iSch As Integer = 0
                ' The salesperson name and code go to columns 37 and 38 only when
                ' ShowToutsalesperson is 2 and a positive code is cut from Combo17. Otherwise they
                ' are blank and 0.
                If GetParameterDataTable("ShowToutsalesperson", False, 0) = 2 Then
                    iSch = 0
                    iSch = Val(DateFormatDll.Module1.Cutting(Combo17))
                    If iSch > 0 Then
                        ListGrid.set_TextMatrix(E2, 37, Combo17.Text)
                        ListGrid.set_TextMatrix(E2, 38, iSch)
                    Else
                        ListGrid.set_TextMatrix(E2, 37, "")
                        ListGrid.set_TextMatrix(E2, 38, "0")
                    End If

                Else
                    ListGrid.set_TextMatrix(E2, 37, "")
                    ListGrid.set_TextMatrix(E2, 38, "0")
                End If

                If txtExcise.Visible = True Then
                    ListGrid.set_TextMatrix(E2, 27, Val(txtExcise.Text))
                Else
                    ListGrid.set_TextMatrix(E2, 27, "0")
                End If
                ListGrid.set_TextMatrix(E2, 40, txtBatchToPrint2.Text)
                If Text51.Text.Trim <> "" Then
                    ListGrid.set_TextMatrix(E2, 41, Text51.Tag)
                Else
                    ListGrid.set_TextMatrix(E2, 41, "")
                End If

                Dim aVan1 = String.Empty
                aVan1 = ""
                ' Column 45 holds "txtCommon(0):txtCommon(1)", for example "3:12", or stays empty
                ' when the first value is not positive.
                If Val(txtCommon(0).Text) > 0 Then
                    aVan1 = Val(txtCommon(0).Text) & ":" & Val(txtCommon(1).Text)
                    ListGrid.set_TextMatrix(E2, 45, aVan1)
                Else
                    ListGrid.set_TextMatrix(E2, 45, "")
                End If

                ListGrid.set_TextMatrix(E2, 46, Val(txtCommon(6).Text))
                ListGrid.set_TextMatrix(E2, 47, Val(txtCommon(6).Tag))

                ListGrid.set_TextMatrix(E2, 48, Val(txtDiscCommon(4).Text))
                ListGrid.set_TextMatrix(E2, 49, Val(txtDiscCommon(12).Text))

                ListGrid.set_TextMatrix(E2, 50, Val(txtDiscCommon(5).Text))
                ListGrid.set_TextMatrix(E2, 51, Val(txtDiscCommon(13).Text))

                ListGrid.set_TextMatrix(E2, 52, Val(txtDiscCommon(6).Text))
                ListGrid.set_TextMatrix(E2, 53, Val(txtDiscCommon(14).Text))

                ListGrid.set_TextMatrix(E2, 54, Val(txtDiscCommon(7).Text))
                ListGrid.set_TextMatrix(E2, 55, Val(txtDiscCommon(15).Text))

                ListGrid.set_TextMatrix(E2, 56, Val(txtDiscCommon(0).Text))
                ListGrid.set_TextMatrix(E2, 57, Val(txtDiscCommon(1).Text))
                ListGrid.set_TextMatrix(E2, 58, Val(txtDiscCommon(2).Text))
                ListGrid.set_TextMatrix(E2, 59, Val(txtDiscCommon(3).Text))

                ' Column 60 is empty for Accept. In Modify it becomes "M" when it was "D" and "N"
                ' otherwise.
                If Me.Command2.Text = "&Accept" Then
                    ListGrid.set_TextMatrix(E2, 60, "")
                Else
                    If ListGrid.get_TextMatrix(E2, 60) = "D" Then
                        ListGrid.set_TextMatrix(E2, 60, "M")
                    Else
                        ListGrid.set_TextMatrix(E2, 60, "N")
                    End If
                End If

                ' For sector 5 or multi-unit mode the unit breakdown is stored, keyed by product,
                ' batch and position K23. Its text is then appended to quantity columns 4, 5 and
                ' 6.
                If pms.sectorId = 5 Or useMultiUnit = 1 Then
                    Dim clsTout As New pmsClsMultiUnit_UC
                    Dim fsTout As String = String.Empty
                    clsTout.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitTout, Val(TextPrd.AccessibleDescription), Text13.Text, K23, Text51.Text, "Q")

                    fsTout = clsTout.getTabStripQtyInfo(dtMUnitTout, TextPrd.AccessibleDescription, Text13.Text, K23, "Q")
                    ListGrid.set_TextMatrix(E2, 4, Val(Text23.Text) & fsTout)

                    fsTout = clsTout.getTabStripQtyInfo(dtMUnitTout, TextPrd.AccessibleDescription, Text13.Text, K23, "F")
                    ListGrid.set_TextMatrix(E2, 5, Val(Text19.Text) & fsTout)

                    fsTout = clsTout.getTabStripQtyInfo(dtMUnitTout, TextPrd.AccessibleDescription, Text13.Text, K23, "R")
                    ListGrid.set_TextMatrix(E2, 6, Val(Text45.Text) & fsTout)

                End If
                ListGrid.set_ColAlignment(0, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ListGrid.set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                ' The grid is scrolled so the written row is visible.
                If Not ListGrid.get_RowIsVisible(E2) Then ListGrid.TopRow = E2 - 1
                TotalQtyCalList_Grid(3, Label19, ListGrid, dmTransferOutShowTotalCase)
                TOutTaxClassification(Me)

                ' Tax details are stored for this invoice, product, batch and position K23, along
                ' with the tax message from TaxCal_NET.
                pmsSetTaxDetails(pmsFrmTaxDetail_TOUT, "TOUT", Text5.Text.Trim, TextParty.Text, TextPrd.Text, Val(TextPrd.AccessibleDescription), Text13.Text, K23, sMsgTaxErr)

                ' The scheme recalculation runs only for new rows, because Text34 is still set
                ' when editing.
                If Text34.Text = "" Then TransferOUtSchemeChangeAyur1(Me)
                Dim strParty1 = String.Empty
                Dim strParty2 = String.Empty
                strParty1 = ""
                strParty2 = ""
                ' The product name and Text9 are kept before the fields are cleared, for the LED
                ' display at the end.
                strParty1 = TextPrd.Text
                strParty2 = Text9.Text
                TextPrd.Text = ""
                TextPrd.AccessibleDescription = 0
                Text13.Text = ""
                Textprddetail.Text = ""
                Text23.Text = ""
                Text8.Text = ""
                Text8.Tag = ""
                txtCommon(2).Text = ""
                txtCommon(2).Tag = 0
                Text54.Text = ""
                Text55.Text = ""
                Text9.Text = ""
                Text19.Text = ""
                Text45.Text = ""
                Text28.Text = ""
                ' The mask is removed before the text is cleared and then restored, so the box is
                ' left empty under "##/####".
                MaskEdBox2.Mask = ""
                MaskEdBox2.Text = ""
                MaskEdBox2.Mask = "##/####"

                Text32.Text = less.ToString.Trim
                Text56.Text = ""
                Text33.Text = ""
                Text35.Text = ""
                Text41.Text = ""
                Text57.Text = ""
                Text42.Text = ""
                Text43.Text = ""
                Combo10.Text = ""
                Combo15.Text = ""
                Text32.Text = ""
                Text27.Text = ""
                Text34.Text = ""
                Text56.Text = ""
                Text51.Text = ""
                Text51.Tag = ""
                Text53.Text = ""
                Text1.Text = ""
                Label10.Text = ""
                Label28.Text = ""
                txtCommon(0).Text = ""
                txtCommon(1).Text = ""
                InsertKeyPressedOnProductBrowser = 0
                Label46.Text = "Box(Unit)"
                Frame10.Visible = False
                Label89.Visible = False
                Label88.Visible = False
                Label93.Visible = False
                Label92.Visible = False
                Label91.Visible = False
                Label90.Visible = False
                Label86.Visible = False
                Label87.Visible = False
                Label61.Visible = False
                Label60.Visible = False
                Label84.Visible = False
                Label85.Visible = False
                Label82.Visible = False
                Label83.Visible = False
                Label72.Visible = False
                Label73.Visible = False
                txtRsQty.Text = ""
                txtDisAmt.Text = ""
                lblProductOrigine.Text = ""
                Label28.Text = ""
                Text224.Text = ""
                Text225.Text = ""
                Text222.Text = ""
                Text223.Text = ""
                ' All sixteen multi-discount inputs, indexes 0 to 15, are cleared together with
                ' the panel.
                For i = 0 To 15
                    txtDiscCommon(i).Text = ""
                Next
                pnlMultiDisc.Visible = False
                lblPackNo.Text = ""
                txtExcise.Text = ""
                txtBatchToPrint2.Text = ""
                ListGrid.BringToFront()
                TransferOutCalTotal(Me)
                ' DoEvents lets the cleared controls and recalculated totals repaint before focus
                ' moves.
                System.Windows.Forms.Application.DoEvents()

                ' When lval is positive, focus goes to the grid on the written row. Otherwise it
                ' returns to the product box for the next entry.
                If lval > 0 Then
                    ListGrid.BringToFront()
                    ListGrid.Row = E2
                    ListGrid.Focus()
                Else
                    TextPrd.Focus()
                End If

                asResizeForm(Me, True, 0, 0)

                Dim s17 As String
                Dim s18 As String
                s17 = ""
                s18 = ""
                ' The LED's first line is the first ten characters of the product name, trimmed,
                ' then ":" and the Text9 value, padded to 20. Example: "PARACETAMO:45.00" is 16
                ' characters and gets 4 spaces.
                s17 = Trim(Strings.Left(strParty1, 10)) & ":" & strParty2
                Dim a As Integer
                a = Len(s17)
                Dim iGap As Integer = 0
                iGap = 20 - a
                If iGap > 0 Then s17 = s17 & Space(iGap)
                s18 = "Gross: " & Text14.Text
                ' The second LED line shows the gross from Text14.
                asDisplayInfoOnLED(MSComm1, s17, s18, 1)

            End If

        End If

    End Sub

End Class
