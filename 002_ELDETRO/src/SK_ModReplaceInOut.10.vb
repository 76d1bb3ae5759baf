' Two routines for a replacement-out invoice whose number is in Text37. The delete routine walks
' the matching ReplaceOutdetail rows. For each row it logs a "D" entry, returns the paid plus free
' quantity to stock and godown stock, and deletes the row; it then removes the multi-unit data and
' the ReplaceOut header row. The load routine clears the form and fills MSHFlexGrid2 from the
' detail rows, keeping running totals. It then overwrites those totals with the stored header
' values and fills the header fields. Both run under On Error Resume Next and match rows on
' Val(Invno) against the quoted invoice text, with apostrophes doubled.
Imports ADODB
Imports System.Reflection



Imports PmsConversionNet4v2.PmsConversion
Imports PmsUtl
Imports PmsGstMstSub
Imports Ruby_Global_Class

Imports PMSWNET.SK_Global_Function




Imports PMSWNET.SK_all_class
Imports PMSWNET.SK_Mod_Req_Globalfunction

Partial Module SK_ModReplaceInOut

    ''' <summary>
    ''' Removes every detail row and the header of the invoice in Text37, undoing its stock effect.
    ''' The caller gets back a fresh list of log entries for the removed products.
    ''' </summary>
    Sub SK_DeleteReplaceOutSno(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        ' Execution continues past any failing statement, so later stock updates and deletes still
        ' run if one field read or call raises.
        On Error Resume Next
        Dim myVarInv As String = String.Empty
        Dim myVarVal As Double
        Dim myVarorgrate As Integer
        Dim myVarfreequantity As Double
        Dim myVarQty As Double
        Dim myVarTotQty As Double
        Dim myVarmrp As Double
        Dim myVarexpdate As Date
        Dim myVarCount As Integer
        Dim myVarPno1 As Integer
        Dim myVarBatchno As String = String.Empty
        ' Whatever list the caller passed is replaced, so the caller receives only the entries
        ' from this deletion.
        userLogProduct = New List(Of UserLogModel)
        Dim rsAddEdit As Recordset
        With SK_FrmReplaceInOut
            rsAddEdit = New Recordset
            ' A static cursor gives a usable RecordCount, and the pessimistic lock lets rows be
            ' deleted through this recordset.
            rsAddEdit.Open("Select * From ReplaceOutdetail where val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            myVarCount = rsAddEdit.RecordCount
            If myVarCount > 0 Then
                Do While Not rsAddEdit.EOF
                    ' Each log entry carries Pno1, Batchno, rate, discount, the "D" marker and
                    ' ProductPos. The numeric values pass through Val, so an empty field gives 0.
                    userLogProduct.Add(New UserLogModel((rsAddEdit.Fields("Pno1").Value),
                                          (rsAddEdit.Fields("Batchno").Value),
                                         (Val(rsAddEdit.Fields("rate").Value.ToString)),
                                         (Val(rsAddEdit.Fields("discount").Value.ToString)),
                                         "D",
                                         CInt(Val(rsAddEdit.Fields("ProductPos").Value.ToString))))
                    myVarPno1 = rsAddEdit.Fields("Pno1").Value
                    ' A null batch becomes an empty string, so the stock routines below receive ""
                    ' rather than DBNull.
                    If IsDBNull(rsAddEdit.Fields("Batchno").Value) = False Then
                        myVarBatchno = rsAddEdit.Fields("Batchno").Value
                    Else
                        myVarBatchno = ""
                    End If
                    myVarexpdate = rsAddEdit.Fields("Expdate").Value
                    myVarmrp = Val((rsAddEdit.Fields("Mrp").Value.ToString))
                    myVarQty = Val(rsAddEdit.Fields("Quantity").Value.ToString)
                    myVarfreequantity = Val(rsAddEdit.Fields("freequantity").Value.ToString)
                    ' Free goods go back to stock along with the billed quantity, for example
                    ' Quantity 10 and freequantity 2 give 12.
                    myVarTotQty = Val(myVarQty) + Val(myVarfreequantity)
                    ' orgrate is held in an Integer, so the value passed on is the field converted
                    ' to a whole number.
                    myVarorgrate = rsAddEdit.Fields("orgrate").Value
                    myVarVal = Val((rsAddEdit.Fields("rate").Value.ToString))
                    ' Puts the goods back into product stock under the same batch, MRP, rates and
                    ' expiry that the row recorded.
                    Sk_AddtoStock(myVarPno1, myVarBatchno, myVarmrp, myVarorgrate, myVarVal, myVarTotQty, myVarexpdate)
                    ' The godown stock is also credited, using the godown name stored on the row
                    ' and the same total quantity.
                    asUpdateGodownStockFromInvoice((rsAddEdit.Fields("godownname").Value.ToString), myVarPno1, myVarBatchno, myVarTotQty, 3)
                    ' Delete removes the current row, and MoveNext then advances, so the loop ends
                    ' once EOF is reached after the last row.
                    rsAddEdit.Delete()
                    rsAddEdit.MoveNext()
                Loop
            Else
            End If
            ' Closed so the same recordset object can be reopened on the header table.
            rsAddEdit.Close()
            Dim d As New pmsClsMultiUnit_UC
            ' Clears the multi-unit rows held for this invoice from the form's dtMUnitrplinoutout
            ' table, passing 3501 and 1 as stated.
            d.dmDeleteMultiUnit(.dtMUnitrplinoutout, .Text37.Text, 3501, 1, False)
            rsAddEdit.Open("Select * From ReplaceOut where val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            myVarCount = rsAddEdit.RecordCount
            If myVarCount > 0 Then
                ' Delete acts on the current record only, which is the first header row matching
                ' the number.
                rsAddEdit.Delete()
            End If
            rsAddEdit.Close()
            ' Clearing and restoring Text37 changes its text twice. Any handler tied to a text
            ' change therefore runs again with the same number after the records are gone.
            myVarInv = .Text37.Text
            .Text37.Text = ""
            .Text37.Text = myVarInv
            ' Focus goes back to Text21 once the deletion is finished.
            .Text21.Focus()
        End With
        ' These resets only set locals to their defaults and drop the recordset reference; they
        ' change no stored data.
        myVarInv = Nothing
        myVarVal = Nothing
        myVarorgrate = Nothing
        myVarfreequantity = Nothing
        myVarQty = Nothing
        myVarTotQty = Nothing
        myVarmrp = Nothing
        myVarexpdate = Nothing
        myVarCount = Nothing
        myVarPno1 = Nothing
        myVarBatchno = Nothing
        rsAddEdit = Nothing
    End Sub
    ''' <summary>
    ''' Loads the invoice in Text37 into the form: header fields, the detail grid and totals.
    ''' pmsFrmOInfoRplout is only handed on to the additional-info reader at the end.
    ''' </summary>
    Sub SK_GetReplaceOutSno(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef pmsFrmOInfoRplout As Object)
        On Error Resume Next
        Dim myVarData As Object
        Dim myVarCount As Integer
        Dim myVarRecCount As Integer
        Dim rsFillGrid As Recordset
        With SK_FrmReplaceInOut
            ' The button starts as Accept and the row counter at 0; only a found header switches
            ' it to Modify.
            .Label70.Text = "0"
            .Command13.Text = "&Accept"
            .Check5.Checked = False
            .Text21.Text = ""
            .Text73.Text = ""
            .Text35.Text = ""
            .Text39.Text = ""
            .Text25.Text = ""
            .Text23.Text = ""
            .Text36.Text = ""
            .Text66.Text = ""
            .Text65.Text = ""
            .Text64.Text = ""
            .Text63.Text = ""
            .Text62.Text = ""
            .Text61.Text = ""
            .Text60.Text = ""
            .Text59.Text = ""
            .Text58.Text = ""
            .Text57.Text = ""
            .Text27.Text = ""
            .Text53.Text = ""
            .Text56.Text = ""
            .Text78.Text = ""
            .MaskEdBox10.Text = ""
            .Text55.Text = ""
            .Text54.Text = ""
            .Text49.Text = ""
            .Text50.Text = ""
            .Text51.Text = ""
            .Text52.Text = ""
            .Text42.Text = ""
            .Text48.Text = ""
            .Text44.Text = ""
            .Text46.Text = ""
            .Text45.Text = ""
            .Text47.Text = ""
            .TxtFixQty.Text = ""
            .txtFixrate.Text = ""
            .Text40.Text = ""
            .txtPrdDisc1.Text = ""
            .txtmstrDisc1.Text = ""
            .MstrTaxCombo1.Text = ""
            ' Rows are appended after whatever rows the resize helper leaves, since each new index
            ' is taken from the current Rows count.
            Sk_ResizeReplOutdetailGrid(SK_FrmReplaceInOut)
            ' The mask is removed before the text is cleared and then restored, so the date box
            ' ends up empty under the ##/##/#### mask.
            .MaskEdBox7.Mask = ""
            .MaskEdBox7.Text = ""
            .MaskEdBox7.Mask = "##/##/####"
            .MaskEdBox8.Mask = ""
            .MaskEdBox8.Text = ""
            .MaskEdBox8.Mask = "##/##/####"
            .txtoutbillingon.Text = ""
            .Label89.Text = 0
            .Label92.Text = 0
            ' Leftover multi-unit rows from a previously shown invoice are discarded before
            ' loading.
            .dtMUnitrplinoutout.Rows.Clear()
            ' When the company setting returns 1, the checkbox keeps its current state; any other
            ' value forces it off.
            If RkCompaySupplierWiseRplInOut() = 1 Then
                If .ChkCompSuppOut.Checked Then
                    .ChkCompSuppOut.Checked = True
                Else
                    .ChkCompSuppOut.Checked = False
                End If
            Else
                .ChkCompSuppOut.Checked = False
            End If
            rsFillGrid = New Recordset
            ' The read-only static cursor is enough here, because detail rows are only read.
            rsFillGrid.Open("Select * From Replaceoutdetail where Val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
            myVarRecCount = rsFillGrid.RecordCount
            If myVarRecCount > 0 Then
                Do While Not rsFillGrid.EOF
                    ' The new row index equals the current row count; for example, with only the
                    ' header row present, the first detail lands in row 1.
                    myVarCount = .MSHFlexGrid2.Rows
                    .MSHFlexGrid2.Rows = myVarCount + 1
                    .MSHFlexGrid2.TextMatrix(myVarCount, 0) = SK_CodeStr("pname", "pno1", rsFillGrid.Fields("Pno1").Value, "Product", G_Con)
                    If IsDBNull(rsFillGrid.Fields("Batchno").Value) = False Then
                        .MSHFlexGrid2.TextMatrix(myVarCount, 1) = rsFillGrid.Fields("Batchno").Value
                    Else
                        .MSHFlexGrid2.TextMatrix(myVarCount, 1) = ""
                    End If
                    ' The expiry format follows UseDateInDMY: dd/MM/yyyy when it is True, MM/yyyy
                    ' otherwise.
                    .MSHFlexGrid2.TextMatrix(myVarCount, 2) = Format(CDate(rsFillGrid.Fields("expdate").Value), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                    .MSHFlexGrid2.TextMatrix(myVarCount, 3) = Format(Val(rsFillGrid.Fields("mrp").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 4) = Val(rsFillGrid.Fields("quantity").Value.ToString)
                    .MSHFlexGrid2.TextMatrix(myVarCount, 5) = Val(rsFillGrid.Fields("freequantity").Value.ToString)
                    If IsDBNull(rsFillGrid.Fields("scheme").Value) = False Then
                        .MSHFlexGrid2.TextMatrix(myVarCount, 6) = rsFillGrid.Fields("scheme").Value
                    Else
                        .MSHFlexGrid2.TextMatrix(myVarCount, 6) = ""
                    End If
                    .MSHFlexGrid2.TextMatrix(myVarCount, 7) = Format(Val(rsFillGrid.Fields("rate").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 8) = Format(Val(rsFillGrid.Fields("amount").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 9) = Format(Val(rsFillGrid.Fields("orgrate").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 10) = Format(Val(rsFillGrid.Fields("discountper").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 11) = Format(Val(rsFillGrid.Fields("discount").Value.ToString), "########0.00")
                    .MSHFlexGrid2.TextMatrix(myVarCount, 12) = rsFillGrid.Fields("taxper").Value
                    .MSHFlexGrid2.TextMatrix(myVarCount, 13) = Format(Val(rsFillGrid.Fields("tax").Value.ToString), "########0.00")
                    ' Fields assigned without an IsDBNull check, such as this one, depend on the
                    ' error handler if the column is null.
                    .MSHFlexGrid2.TextMatrix(myVarCount, 14) = rsFillGrid.Fields("batchtoprint").Value
                    .MSHFlexGrid2.TextMatrix(myVarCount, 15) = rsFillGrid.Fields("godownname").Value
                    .MSHFlexGrid2.TextMatrix(myVarCount, 16) = rsFillGrid.Fields("Pno1").Value
                    .MSHFlexGrid2.TextMatrix(myVarCount, 17) = rsFillGrid.Fields("packing").Value
                    .MSHFlexGrid2.TextMatrix(myVarCount, 18) = Val(rsFillGrid.Fields("FixQty").Value.ToString)
                    .MSHFlexGrid2.TextMatrix(myVarCount, 19) = Val(rsFillGrid.Fields("FixRate").Value.ToString)
                    .MSHFlexGrid2.TextMatrix(myVarCount, 20) = rsFillGrid.Fields("ProdDetail").Value.ToString
                    .MSHFlexGrid2.TextMatrix(myVarCount, 21) = Val(rsFillGrid.Fields("ProductPos").Value.ToString)

                    ' Running totals: Text66 sums amount (column 8), Text65 tax (column 13),
                    ' Text64 discount (column 11), and Text63 mirrors Text66. For example, amounts
                    ' 100.00 and 50.50 give 150.50.
                    .Text66.Text = Val(.Text66.Text) + Val(.MSHFlexGrid2.TextMatrix(myVarCount, 8))
                    .Text66.Text = Format(Val(Val(.Text66.Text)), "########0.00")
                    .Text65.Text = Val(.Text65.Text) + Val(.MSHFlexGrid2.TextMatrix(myVarCount, 13))
                    .Text65.Text = Format(Val(.Text65.Text), "########0.00")
                    .Text64.Text = Val(.Text64.Text) + Val(.MSHFlexGrid2.TextMatrix(myVarCount, 11))
                    .Text64.Text = Format(Val(.Text64.Text), "########0.00")

                    .Text63.Text = Format(Val(.Text66.Text), "########0.00")

                    ' Label70 counts the detail rows loaded.
                    .Label70.Text = Val(.Label70.Text) + 1
                    rsFillGrid.MoveNext()
                Loop
                ' FixedRows is set only when at least one data row exists below the header row.
                If .MSHFlexGrid2.Rows > 1 Then
                    .MSHFlexGrid2.FixedRows = 1
                End If
            Else
            End If
            rsFillGrid.Close()
            If (.MSHFlexGrid2.Rows > 1) Then .MSHFlexGrid2.FixedRows = 1
            ' The header is read after the grid, so its stored totals replace the running sums
            ' computed above.
            rsFillGrid.Open("Select * From Replaceout where Val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
            myVarRecCount = rsFillGrid.RecordCount
            If myVarRecCount > 0 Then
                ' The check is on Creditdate, but the value shown comes from Invdate; a null or
                ' empty Creditdate leaves MaskEdBox6 blank.
                If IsDBNull(rsFillGrid.Fields("Creditdate").Value) = False Then
                    If rsFillGrid.Fields("Creditdate").Value <> "" Then
                        .MaskEdBox6.Text = Format(CDate(rsFillGrid.Fields("Invdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox6.Text = ""
                    End If
                Else
                    .MaskEdBox6.Text = ""
                End If
                ' A zero or negative Pcode leaves the party code and name blank, as cleared
                ' earlier.
                If rsFillGrid.Fields("Pcode").Value > 0 Then
                    .Text73.Text = rsFillGrid.Fields("Pcode").Value
                    .Text21.Text = SK_CodeStr("pname", "pcode", rsFillGrid.Fields("Pcode").Value, "Party", G_Con)
                End If
                If IsDBNull(rsFillGrid.Fields("Transport").Value) = False Then
                    If rsFillGrid.Fields("Transport").Value <> "" Then .Text35.Text = rsFillGrid.Fields("Transport").Value Else .Text35.Text = ""
                Else
                    .Text35.Text = ""
                End If
                If IsDBNull(rsFillGrid.Fields("Lrno").Value) = False Then
                    If rsFillGrid.Fields("Lrno").Value <> "" Then .Text39.Text = rsFillGrid.Fields("Lrno").Value Else .Text39.Text = ""
                Else
                    .Text39.Text = ""
                End If
                If IsDBNull(rsFillGrid.Fields("Lrdate").Value) = False Then
                    If rsFillGrid.Fields("Lrdate").Value <> "" Then .MaskEdBox7.Text = Format(CDate(rsFillGrid.Fields("Lrdate").Value), "dd/MM/yyyy") Else .MaskEdBox7.Text = ""
                Else
                    .MaskEdBox7.Text = ""
                End If
                ' Nofcases is copied without a null check, unlike the neighbouring text fields.
                .Text25.Text = rsFillGrid.Fields("Nofcases").Value
                If IsDBNull(rsFillGrid.Fields("Challanno").Value) = False Then
                    If rsFillGrid.Fields("Challanno").Value <> "" Then .Text23.Text = rsFillGrid.Fields("Challanno").Value Else .Text23.Text = ""
                Else
                    .Text23.Text = ""
                End If
                If IsDBNull(rsFillGrid.Fields("Challandate").Value) = False Then
                    If rsFillGrid.Fields("Challandate").Value <> "" Then .MaskEdBox8.Text = Format(CDate(rsFillGrid.Fields("Challandate").Value), "dd/MM/yyyy") Else .MaskEdBox8.Text = ""
                Else
                    .MaskEdBox8.Text = ""
                End If


                ' These stored header values overwrite the sums accumulated from the grid rows.
                .Text66.Text = Format(Val(rsFillGrid.Fields("amount").Value), "########0.00")
                .Text63.Text = Format(Val(rsFillGrid.Fields("Cashdiscounton").Value), "########0.00")
                .Text62.Text = Format(Val(rsFillGrid.Fields("Cashdiscountper").Value), "########0.00")
                .Text61.Text = Format(Val(rsFillGrid.Fields("Cashdiscount").Value), "########0.00")
                .Text65.Text = Format(Val(rsFillGrid.Fields("prodwisetax").Value), "########0.00")
                .Text64.Text = Format(Val(rsFillGrid.Fields("prodwisediscount").Value), "########0.00")
                .Text59.Text = Format(Val(rsFillGrid.Fields("roundedoff").Value), "########0.00")
                .Text58.Text = Format(Val(rsFillGrid.Fields("Gross").Value), "########0.00")

                ' The fixed-quantity and fixed-rate totals come straight from the header into the
                ' labels.
                .Label89.Text = rsFillGrid.Fields("TotalFixQty").Value
                .Label92.Text = rsFillGrid.Fields("TotalFixRate").Value

                ' A flagged invoice is checked, and it is shown only when the company setting is
                ' 1; an unflagged one is unchecked and hidden.
                If rsFillGrid.Fields("CompSupplierWise").Value = True Then
                    .ChkCompSuppOut.Checked = True
                    If RkCompaySupplierWiseRplInOut() = 1 Then
                        .ChkCompSuppOut.Visible = True
                    Else
                        .ChkCompSuppOut.Visible = False
                    End If
                Else
                    .ChkCompSuppOut.Checked = False
                    .ChkCompSuppOut.Visible = False
                End If

                ' With the multiline remarks setting at 1, Remarks2 is shown; otherwise Remarks is
                ' shown, with null or empty giving a blank box.
                If RkCheckRemarksMultiline() = 1 Then
                    .Text36.Text = rsFillGrid.Fields("Remarks2").Value
                Else
                    If IsDBNull(rsFillGrid.Fields("Remarks").Value) = False Then
                        If rsFillGrid.Fields("Remarks").Value <> "" Then .Text36.Text = rsFillGrid.Fields("Remarks").Value Else .Text36.Text = ""
                    Else
                        .Text36.Text = ""
                    End If
                End If
                .txtoutbillingon.Text = rsFillGrid.Fields("calculationon").Value

                ' Text27 holds the linked replace-in number only when it is present and positive;
                ' otherwise it stays blank.
                If IsDBNull(rsFillGrid.Fields("Rplinno").Value) = False Then
                    If rsFillGrid.Fields("Rplinno").Value > 0 Then
                        .Text27.Text = rsFillGrid.Fields("Rplinno").Value
                    Else
                        .Text27.Text = ""
                    End If
                Else
                    .Text27.Text = ""
                End If

                ' For a linked replace-in, Text57 shows the gross of the Replacein row whose
                ' Creditno equals that number.
                If (Val(.Text27.Text)) > 0 Then
                    myVarData = SK_CodeStr("gross", "Creditno", Val(.Text27.Text), "Replacein", G_Con)
                    .Text57.Text = Format(Val(myVarData), "########0.00")
                End If
                .Text60.Text = Format(Val(rsFillGrid.Fields("Frieght").Value), "########0.00")
                ' Reaching here means a header was found, so the button offers Modify instead of
                ' Accept.
                .Command13.Text = "&Modify"
            End If
            rsFillGrid.Close()
            ' Additional info is read, keyed by the invoice number and "RPLOUT", only while its
            ' button is visible.
            If .CmdAdditionalInfo.Visible = True Then
                Sk_Mod_Req_Globalfunction.asReadOtherInfoForm(pmsFrmOInfoRplout, .Text37.Text, "RPLOUT", 1)
            End If
        End With
        myVarData = Nothing
        myVarCount = Nothing
        myVarRecCount = Nothing
        rsFillGrid = Nothing

    End Sub
End Module
