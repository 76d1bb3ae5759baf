' Clears a credit-note form, checks whether one picked invoice row can still take credit, and
' filters key presses down to digits. The credit check reads the chosen row from the grid on
' asFrmBatchList. It sums what creditdetail already holds for that invoice and batch, then looks
' up the issued quantity in saledetail or transferoutdetail and adds the figure from
' dmGetSaleQtyFromMultiCompany. The CHECKCREDITQTY row in parameter2 then decides the result, and
' the figures are written onto the passed form. Forms arrive as Object and are reached late-bound,
' so their controls are resolved only at run time.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module16
    ''' <summary>
    ''' Blanks the entry boxes of the passed credit form. Date boxes get the empty mask pattern "  /
    ''' /    " rather than an empty string.
    ''' </summary>
    Public Sub Credit_CreditControlClear(ByVal pmsFrmCdtForm As Object)
        ' A control the form lacks raises an error that is skipped, so the remaining boxes are
        ' still cleared. txtRMTime loses its mask before its text is blanked, and the mask is then
        ' set back to "##:## ??" so the empty box shows the time layout again.
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object pmsFrmCdtForm.txtRMDate.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        pmsFrmCdtForm.txtRMDate.Text = "  /  /    "
        'UPGRADE_WARNING: Couldn't resolve default property of object pmsFrmCdtForm.txtRMTime.mask. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        pmsFrmCdtForm.txtRMTime.mask = ""
        'UPGRADE_WARNING: Couldn't resolve default property of object pmsFrmCdtForm.txtRMTime.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        pmsFrmCdtForm.txtRMTime.Text = ""
        'UPGRADE_WARNING: Couldn't resolve default property of object pmsFrmCdtForm.txtRMTime.mask. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        pmsFrmCdtForm.txtRMTime.mask = "##:## ??"
        pmsFrmCdtForm.Text29.Text = ""
        pmsFrmCdtForm.Text26.Text = ""
        ' Text30 gets the date pattern like the other date boxes, not an empty string.
        pmsFrmCdtForm.Text30.Text = "  /  /    "
        pmsFrmCdtForm.Text25.Text = ""
        pmsFrmCdtForm.txtChallanNo.Text = ""
        pmsFrmCdtForm.txtChallanDate.Text = "  /  /    "
        pmsFrmCdtForm.txtBank.Text = ""
        pmsFrmCdtForm.txtOrderNo.Text = ""
        pmsFrmCdtForm.txtOrderDate.Text = "  /  /    "
        pmsFrmCdtForm.txtOrderBy.Text = ""
        pmsFrmCdtForm.txtCaseIntact.Text = ""
        pmsFrmCdtForm.txtLoose.Text = ""
        pmsFrmCdtForm.txtRDPermit.Text = ""
        pmsFrmCdtForm.txtPrivateMark.Text = ""
        ' The supply and delivery boxes are blanked as a group, including both state codes.
        pmsFrmCdtForm.txtPlaceOfSupply.Text = ""
        pmsFrmCdtForm.txtAddressOfSupply.Text = ""
        pmsFrmCdtForm.txtSupplyState.Text = ""
        pmsFrmCdtForm.txtSupplyStateCode.Text = ""
        pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Text = ""
        pmsFrmCdtForm.txtDeliveryAddress.Text = ""
        pmsFrmCdtForm.txtDeliveryState.Text = ""
        pmsFrmCdtForm.txtDeliveryStateCode.Text = ""
    End Sub
    ''' <summary>
    ''' Returns True only in two cases under the CHECKCREDITQTY setting. Every other path, including
    ''' an early Exit Function, leaves the default False. It also writes the invoice, sold, credited
    ''' and remaining figures onto frmCrd.
    ''' </summary>
    Public Function rKvalidateSALEandTOUTCreditNoteEntry(ByVal frmCrd As Object, ByVal rowPos As Short) As Boolean
        ' A failing query or field read is skipped, so any quantity not yet assigned keeps its
        ' starting value of 0.
        On Error Resume Next
        Dim crdQty As Double
        Dim remQty As Double
        Dim soldQty As Double
        Dim invoice As String = String.Empty
        Dim invoice1 As String = String.Empty
        Dim saleInv As Integer
        Dim batchNo As String = String.Empty
        Dim Sqlstring As String = String.Empty
        Dim prefix As String = String.Empty
        Dim rsSaleDetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsToutDetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lrsCheckQty As ADODB.Recordset = New ADODB.Recordset
        Dim rstCreditqty As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim stockQty As Double

        With asFrmBatchList
            ' The row is read only when grid column 13 is headed "INV NO". Otherwise invoice and
            ' batch stay empty and saleInv stays 0.
            If .asGrid.get_TextMatrix(0, 13) = "INV NO" Then
                invoice1 = .asGrid.get_TextMatrix(rowPos, 13)
                batchNo = .asGrid.get_TextMatrix(rowPos, 2)
                ' Column 0 of the row supplies the number matched against pno1 in every query
                ' below.
                saleInv = .asGrid.get_TextMatrix(rowPos, 0)
            End If
        End With

        invoice = invoice1
        ' The first five characters are the prefix and the rest is the bare number. For example,
        ' "SALE-1234" gives prefix "SALE-" and invoice1 "1234".
        prefix = Mid(invoice1, 1, 5)
        invoice1 = Mid(invoice1, 6, invoice1.Length)
        stockQty = dmGetSaleQtyFromMultiCompany(invoice, batchNo, saleInv, rowPos)

        ' Credit rows may store either the full prefixed number or the bare one, so both are
        ' matched. Free and replacement quantities are added to the main quantity.
        Sqlstring = "select (sum(quantity)+sum(iif(quantityfree=Null,0,quantityfree))+sum(iif(qtyrepl=null,0,qtyrepl))) as qty from creditdetail where (RetInvno ='" & Replace(invoice, "'", "''") & "' or RetInvno='" & Replace(invoice1, "'", "''") & "') and pno1=" & Val(saleInv) & " and batchno ='" & Replace(batchNo, "'", "''") & "' "
        rstCreditqty = pms.Db.OpenRecordset(Sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' If the sum comes back NULL because no credit rows match, crdQty is set to 0.
        If rstCreditqty.RecordCount > 0 Then
            If Not IsDBNull(rstCreditqty.Fields(0).Value) Then
                crdQty = rstCreditqty.Fields(0).Value
            Else
                crdQty = 0
            End If
        End If

Query:
        ' The prefix picks the source table: "SALE-" reads saledetail and "TOUT-" reads
        ' transferoutdetail.
        If prefix = "SALE-" Then
            Sqlstring = "select (quantity+freequantity+repqty) as qty from saledetail where invno='" & Replace(invoice1, "'", "''") & "' and batchno='" & Replace(batchNo, "'", "''") & "' and pno1= " & saleInv & "" & ""
            rsSaleDetail = pms.Db.OpenRecordset(Sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsSaleDetail.RecordCount = 0 Then
                ' With no issued row, the function returns False when stockQty is 0 or less.
                ' Otherwise it goes on to the setting check with soldQty left at 0.
                If stockQty <= 0 Then Exit Function Else GoTo countQty
            Else
                soldQty = rsSaleDetail.Fields("qty").Value
            End If
            If Not rsSaleDetail Is Nothing Then rsSaleDetail.Close()
        ElseIf prefix = "TOUT-" Then
            Sqlstring = "select (quantity+freequantity+repqty) as qty from transferoutdetail where invno='" & Replace(invoice1, "'", "''") & "' and batchno='" & Replace(batchNo, "'", "''") & "' and pno1= " & saleInv & "" & ""
            rsToutDetail = pms.Db.OpenRecordset(Sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsToutDetail.RecordCount = 0 Then
                If stockQty <= 0 Then Exit Function Else GoTo countQty
            Else
                soldQty = rsToutDetail.Fields("qty").Value
            End If
            If Not rsToutDetail Is Nothing Then rsToutDetail.Close()
        Else
            ' Without a known prefix, saledetail is tried first and transferoutdetail only when
            ' saledetail has no matching row.
            Sqlstring = "select (quantity+freequantity+repqty) as qty from saledetail where invno='" & Replace(invoice1, "'", "''") & "' and batchno='" & Replace(batchNo, "'", "''") & "' and pno1= " & saleInv & "" & ""
            rsSaleDetail = pms.Db.OpenRecordset(Sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsSaleDetail.RecordCount = 0 Then
                Sqlstring = "select (quantity+freequantity+repqty) as qty from transferoutdetail where invno='" & Replace(invoice1, "'", "''") & "' and batchno='" & Replace(batchNo, "'", "''") & "' and pno1= " & saleInv & "" & ""
                rsToutDetail = pms.Db.OpenRecordset(Sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rsToutDetail.RecordCount = 0 Then
                    If stockQty <= 0 Then Exit Function Else GoTo countQty
                Else
                    soldQty = rsToutDetail.Fields("qty").Value
                End If
                If Not rsToutDetail Is Nothing Then rsToutDetail.Close()
            Else
                soldQty = rsSaleDetail.Fields("qty").Value
            End If
            If Not rsSaleDetail Is Nothing Then rsSaleDetail.Close()
        End If
countQty:
        ' One parameter2 row is fetched and then filtered twice on FieldValue1 to choose among the
        ' checking modes.
        Sqlstring = "select ucase(fieldname1) as fldname, FieldValue1 from parameter2 where ucase(fieldname1)= 'CHECKCREDITQTY'"
        lrsCheckQty.Open(Sqlstring, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Mode 2 returns True whenever this invoice and batch already carry any credited quantity.
        lrsCheckQty.Filter = "fldname= 'CHECKCREDITQTY' and FieldValue1= 2"
        If lrsCheckQty.RecordCount > 0 Then
            ' Remaining is sold minus credited plus stockQty. For example, 10 sold, 4 credited and
            ' 3 from stockQty give 9.
            remQty = Val(soldQty) - Val(crdQty) + stockQty
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.frameAddedQty. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.frameAddedQty.Visible = True
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblInvNo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.lblInvNo.Text = "Inv. No.: " & invoice
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblQtyInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.lblQtyInfo.Text = "Sold Qty.: " & Val(soldQty) & " || Credit Qty.: " & Val(crdQty) & " || Remaining Qty: " & remQty
            ' With nothing credited yet, mode 2 falls through to the next filter and, unless that
            ' also matches, to the final False path.
            If Val(crdQty) > 0 Then
                rKvalidateSALEandTOUTCreditNoteEntry = True
                lrsCheckQty.Close()
                Exit Function
            End If
        End If
        ' The filter is cleared and the cursor reset so the -1 filter is applied to the full
        ' fetched set.
        lrsCheckQty.Filter = ""
        lrsCheckQty.MoveFirst()
        ' Mode -1 returns True only when nothing remains to credit.
        lrsCheckQty.Filter = "fldname= 'CHECKCREDITQTY' and FieldValue1= -1"
        If lrsCheckQty.RecordCount > 0 Then
            remQty = Val(soldQty) - Val(crdQty) + stockQty
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.frameAddedQty. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.frameAddedQty.Visible = True
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblInvNo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.lblInvNo.Text = "Inv. No.: " & invoice
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblQtyInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.lblQtyInfo.Text = "Sold Qty.: " & Val(soldQty) & " || Credit Qty.: " & Val(crdQty) & " || Remaining Qty: " & remQty
            'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblRemainigQty. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            frmCrd.lblRemainigQty.Text = Val(remQty)
            ' For example, 10 sold, 12 credited and 0 from stockQty give remQty -2, so the result
            ' is True. With 9 remaining it stays False.
            If remQty <= 0 Then rKvalidateSALEandTOUTCreditNoteEntry = True
            lrsCheckQty.Close()
            Exit Function
        End If

        ' When neither setting matches, the figures are still shown and the result is False.
        remQty = Val(soldQty) - Val(crdQty) + stockQty
        'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblRemainigQty. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        frmCrd.lblRemainigQty.Text = Val(remQty)
        'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.frameAddedQty. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        frmCrd.frameAddedQty.Visible = True
        'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblInvNo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        frmCrd.lblInvNo.Text = "Inv. No.: " & invoice
        'UPGRADE_WARNING: Couldn't resolve default property of object frmCrd.lblQtyInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        frmCrd.lblQtyInfo.Text = "Sold Qty.: " & Val(soldQty) & " || Credit Qty.: " & Val(crdQty) & " || Remaining Qty: " & remQty
        rKvalidateSALEandTOUTCreditNoteEntry = False
        lrsCheckQty.Close()
        Exit Function
countQty1:
        If Not lrsCheckQty Is Nothing Then lrsCheckQty.Close()
        invoice = vbNullString
        invoice1 = vbNullString
        crdQty = 0
        remQty = 0
        soldQty = 0
        Sqlstring = vbNullString
        batchNo = vbNullString
        saleInv = Nothing
        prefix = Nothing
        rsSaleDetail = Nothing
        rsToutDetail = Nothing
        lrsCheckQty = Nothing
        rstCreditqty = Nothing

    End Function
    ''' <summary>
    ''' Lets through only digit keys, Backspace and Enter. Any other code is changed to 0 both in
    ''' the ByRef argument and in the return value, so the caller can swallow the key.
    ''' </summary>
    Public Function KeyValidatenumericValueCheck(ByRef Intkeyvalue As Short) As Short
        Dim allowedKey As String
        On Error Resume Next
        allowedKey = String.Empty
        ' Backspace (8) and Enter (13) are added as characters so that one InStr lookup covers
        ' them along with the digits.
        allowedKey = "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter)
        ' For example, 65 ("A") is not found and becomes 0, while 53 ("5") is found and kept. A
        ' code of 0 is not found either and stays 0.
        If InStr(allowedKey, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        KeyValidatenumericValueCheck = Intkeyvalue
    End Function

End Module
