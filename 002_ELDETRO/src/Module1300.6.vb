' Clears and recalculates a debit entry form, deletes a stored debit note and puts its stock back,
' and provides lookups for batch stock, grid quantity totals and the latest purchase scheme or
' discount. DebitClear resets the form and calls RK_ResizeDebitDetailGrid to empty the grid and
' the amount boxes that DebitCal later reads and fills. DeleteDebitplan works from the note number
' in Text6. It recycles the note, deletes the header, reads the detail rows to log them and
' restore stock, and then removes the details, tax, adjustment and multi-unit rows. Every routine
' runs under On Error Resume Next, so a failing step is skipped and the steps after it still run.
Imports PMSWNET.pubconstants
Imports PmsUtl
Partial Module Module1300

    ''' <summary>
    ''' Resets the debit form for a new entry. The additional-info form is optional and late bound,
    ''' so its fields are only touched when one is passed.
    ''' </summary>
    Public Sub DebitClear(ByRef frmdbt As Form1300, Optional ByRef pmsFrmDbtAddlInfo As Object = Nothing)
        On Error Resume Next
        frmdbt.txtreasonofreturn.Text = ""
        frmdbt.Check3.Checked = False
        If Not pmsFrmDbtAddlInfo Is Nothing Then
            pmsFrmDbtAddlInfo.txtRMDate.Text = ""
            pmsFrmDbtAddlInfo.txtRMTime.Text = ""
            pmsFrmDbtAddlInfo.Text29.Text = ""
            pmsFrmDbtAddlInfo.Text26.Text = ""
            pmsFrmDbtAddlInfo.Text30.mask = "##/##/####"
            pmsFrmDbtAddlInfo.Text25.Text = ""
            pmsFrmDbtAddlInfo.txtChallanNo.Text = ""
            pmsFrmDbtAddlInfo.txtChallanDate.mask = "##/##/####"
            pmsFrmDbtAddlInfo.txtOrderNo.Text = ""
            pmsFrmDbtAddlInfo.txtBank.Text = ""
            pmsFrmDbtAddlInfo.txtOrderDate.mask = "##/##/####"
            pmsFrmDbtAddlInfo.txtOrderBy.Text = ""
            pmsFrmDbtAddlInfo.txtCaseIntact.Text = ""
            pmsFrmDbtAddlInfo.txtLoose.Text = ""
            pmsFrmDbtAddlInfo.txtRDPermit.Text = ""
            pmsFrmDbtAddlInfo.txtPrivateMark.Text = ""
        End If
        ' Empties ListGrid3 and the six amount boxes, so a later DebitCal on the cleared form
        ' gives zero totals.
        Call RK_ResizeDebitDetailGrid(frmdbt)
        frmdbt.Text1.Text = DateValue(Now)
        frmdbt.Text33.Text = ""
        frmdbt.Text19.Text = ""
        frmdbt.Text2.Text = ""
        frmdbt.Text22.Text = ""
        frmdbt.Text7.Text = ""
        ' The mask is removed before the text is emptied and then put back as "##/##/####", so the
        ' box ends up blank with its date pattern restored.
        frmdbt.Text49.mask = ""
        frmdbt.Text49.Text = ""
        frmdbt.Text49.mask = "##/##/####"

        frmdbt.Text50.mask = ""
        frmdbt.Text50.Text = ""
        frmdbt.Text50.mask = "##/##/####"

        frmdbt.Text5.Text = ""
        frmdbt.Text17.Text = ""
        frmdbt.Text30.Text = ""
        frmdbt.Text18.Text = ""
        frmdbt.Text14.Text = ""
        frmdbt.Text16.Text = ""
        frmdbt.Text31.Text = ""
        frmdbt.Text32.Text = ""
        frmdbt.Text48.Text = ""
        frmdbt.LabelAdj.Text = ""
        frmdbt.Text36.Text = ""
        frmdbt.Text3.Text = ""
        frmdbt.Text26.Text = ""
        frmdbt.Text4.Text = ""
        frmdbt.Text37.Text = ""
        frmdbt.Text38.Text = ""
        frmdbt.Text35.Text = ""
        frmdbt.Text4.Text = ""
        frmdbt.Text9.Text = ""
        frmdbt.Text10.Text = ""
        frmdbt.Text10.Tag = ""
        frmdbt.txtSalerate.Text = ""
        frmdbt.txtNetrate.Text = ""
        frmdbt.Text11.Text = ""
        frmdbt.Text12.mask = ""
        frmdbt.Text12.Text = ""
        ' The pattern depends on pms.UseDateInDMY: "##/##/####" when it is true, and the shorter
        ' "##/####" when it is false.
        frmdbt.Text12.mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
        frmdbt.Text13.Text = ""
        frmdbt.Text8.Text = ""
        frmdbt.Text23.Text = ""
        frmdbt.txtPrdDisc.Text = ""
        frmdbt.Text29.Text = ""
        frmdbt.MaskEdBox1.mask = ""
        frmdbt.MaskEdBox1.Text = ""
        frmdbt.MaskEdBox1.mask = "##/##/####"
        frmdbt.Text14.Text = ""
        frmdbt.Text20.Text = ""
        frmdbt.Text21.Text = ""
        frmdbt.Text24.Text = ""
        frmdbt.Text43.Text = ""
        frmdbt.txtProdpos.Text = ""

        frmdbt.dtMUnitdbt.Rows.Clear()

        Dim i As Integer
        ' Blanks all sixteen common discount boxes, indexes 0 to 15.
        For i = 0 To 15
            frmdbt.txtDiscCommon(i).Text = ""
        Next

        frmdbt.Text13.BackColor = System.Drawing.Color.White
        frmdbt.Text6.Tag = ""
        frmdbt.Label47.Text = ""
        frmdbt.Label49.Text = ""
        frmdbt.Label50.Text = ""
        i = 0
    End Sub
    ''' <summary>
    ''' Net total is Text5 + Text18 - Text17 + Text30; non-numeric text counts as 0 through Val.
    ''' Text16 receives the total rounded by pms.RoundT under the "RoundedValuePur" setting, and
    ''' Text25 receives rounded minus raw. For example, 1000 + 50 - 100 + 20.45 = 970.45; if that
    ''' rounds to 970, Text25 shows "-0.45" and Text16 shows "970.00".
    ''' </summary>
    Public Sub DebitCal(ByRef frmdbt As Object)
        On Error Resume Next
        Dim totalcal As Double
        totalcal = Val(frmdbt.Text5.Text) + Val(frmdbt.Text18.Text) - Val(frmdbt.Text17.Text) + Val(frmdbt.Text30.Text)
        frmdbt.Text25.Text = Format$(pms.RoundT(totalcal, "RoundedValuePur") - totalcal, "########0.00")
        frmdbt.Text16.Text = Format$(pms.RoundT(totalcal, "RoundedValuePur"), "########0.00")
        totalcal = 0
    End Sub
    ''' <summary>
    ''' Returns True when the box text, trimmed and compared case-insensitively, is one of six rate
    ''' names. For example, " mrp " gives True, and an empty box gives False.
    ''' </summary>
    Public Function Sk_CalOnValidate(ByRef P_Nbox As TextBox) As Boolean
        On Error Resume Next

        Select Case UCase(LTrim(RTrim(P_Nbox.Text)))
            Case "PURCHASERATE" : Return True

            Case "SALERATE" : Return True

            Case "TRADERATE" : Return True

            Case "INSTRATE" : Return True

            Case "MRP" : Return True

            Case "NETRATE" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Deletes the debit note whose number is in Text6 and reverses its stock effect. The note goes
    ''' to the recycle store before any delete runs.
    ''' </summary>
    Public Sub DeleteDebitplan(ByRef frmdbt As Form1300, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next
        Dim BatchNo As String = String.Empty, pno1 As Long, lbl As Object, evac As Integer
        Dim sql As String = String.Empty, sql1 As String = String.Empty, sql2 As String = String.Empty, sql4 As String = String.Empty
        Dim rs As OleDb.OleDbDataReader, cmd As OleDb.OleDbCommand
        Dim cdno As String = String.Empty
        Dim rs1 As OleDb.OleDbDataReader, cmd1 As OleDb.OleDbCommand
        Dim frmtem As Form1300

        frmtem = frmdbt
        cdno = frmdbt.Text6.Text.ToString.Trim()

        ' Copies the debit header and its debitdetail rows, keyed by creditno, pno1 and batchno,
        ' to the recycle store with the "DEL" action.
        Sk_ModDeleRec.SK_SendToRecycle(cdno, "creditno", 0, "DEBIT", "DEBIT", "debitdetail", "Creditno", "Pno1", "batchno", "quantity,quantityfree", "1,0", "", "", "", "", "", "", "DEL")

        sql = "delete * from debit Where creditno = ?"
        cmd1 = New OleDb.OleDbCommand(sql, G_OleCon)
        cmd1.Parameters.AddWithValue("?", frmdbt.Text6.Text.ToString.Trim())
        cmd1.ExecuteNonQuery()
        ' Text6 is blanked and then set back to the same number, with the number also copied to
        ' Text78. dmSkipText6SerialSave stays True only for the time of that reassignment.
        lbl = frmtem.Text6.Text
        frmtem.dmSkipText6SerialSave = True
        frmtem.Text6.Text = ""
        frmtem.Text78.Text = lbl
        frmtem.Text6.Text = lbl
        frmtem.dmSkipText6SerialSave = False
        frmtem.Text6.Focus()
        sql1 = "select Debitdetail.* from  Debitdetail where creditno =?"
        cmd1 = New OleDb.OleDbCommand(sql1, G_OleCon)
        cmd1.Parameters.AddWithValue("?", cdno.Trim)
        rs = cmd1.ExecuteReader()

        ' The ByRef list is always replaced with a new one. It receives one "D" entry per detail
        ' row, holding product, batch, rate, discount and position.
        userLogProduct = New List(Of UserLogModel)
        If rs.HasRows Then
            While rs.Read
                userLogProduct.Add(New UserLogModel(CLng(rs("pno1")), rs("batchno").ToString.Trim(), CDbl(rs("rate1").ToString.Trim()), CDbl(rs("discount").ToString.Trim), "D", CInt(rs("ProductPos").ToString.Trim())))
                ' Stock is restored only for rows with status "F", adding paid plus free quantity
                ' back to the matching pno1 and batch. For example, quantity 10 with free 2 raises
                ' stock by 12.
                If rs("status") = "F" Then
                    pno1 = CLng(rs("pno1"))
                    BatchNo = CStr(rs("batchno").ToString.Trim())
                    sql2 = "update stock set quantity=quantity+" & rs("quantity") + rs("quantityfree") & " where pno1 =" & pno1.ToString.Trim() & " And batchno =?"
                    cmd = New OleDb.OleDbCommand(sql2, G_OleCon)
                    cmd.Parameters.AddWithValue("?", BatchNo.Trim())
                    cmd.ExecuteNonQuery()
                    ' The godown stock is also adjusted by the same combined quantity and the
                    ' row's MRP, but only when the row names a non-blank godown.
                    If IsDBNull(rs("godownname")) = False Then
                        If Trim(rs("godownname").ToString) <> "" Then
                            Call asUpdateGodownStockFromInvoice(rs("godownname").ToString.Trim(), pno1, BatchNo.Trim(), Val(rs("quantity")) + Val(rs("quantityfree")), 1, Val(rs("mrp")), "")
                        End If
                    End If
                End If
            End While

            ' The detail rows are deleted only after the read loop, and only when the note had
            ' detail rows.
            sql4 = "delete * from  Debitdetail where creditno =?"
            cmd1 = New OleDb.OleDbCommand(sql4, G_OleCon)
            cmd1.Parameters.AddWithValue("?", cdno.Trim)
            cmd1.ExecuteNonQuery()
        End If
        rs.Close()
        ' Removes this note's VAT/tax detail rows, identified by type code 5.
        Call asDeleteVatTaxDetails(5, Trim(cdno))

        ' LabelAdj shows whatever Sk_DeleteBillAdjDetail returns after it removes the note's
        ' debit-type bill adjustments.
        frmdbt.LabelAdj.Text = Sk_DeleteBillAdjDetail(cdno, ADJ_TYPE.ADJ_DBT)

        'Delete multi unit details also
        Dim ClsObj As New pmsClsMultiUnit_UC
        ' Removes the note's multi-unit rows through the helper class, using the dtMUnitdbt grid
        ' and the note number.
        ClsObj.dmDeleteMultiUnit(frmdbt.dtMUnitdbt, cdno, 31301, 1, False)
        frmtem = Nothing
        BatchNo = Nothing
        pno1 = 0
        lbl = Nothing
        evac = 0
        sql = Nothing
        sql1 = Nothing
        sql2 = Nothing
        sql4 = Nothing
        rs = Nothing
        cmd = Nothing
        cdno = Nothing
        rs1 = Nothing
        cmd1 = Nothing
    End Sub
    ''' <summary>
    ''' Empties the detail grid and the total and round-off boxes that DebitCal reads and writes.
    ''' </summary>
    Public Sub RK_ResizeDebitDetailGrid(ByRef frmdbt As Object)
        On Error Resume Next
        frmdbt.ListGrid3.rows.clear()
        frmdbt.Text5.Text = ""
        frmdbt.Text18.Text = ""
        frmdbt.Text17.Text = ""
        frmdbt.Text30.Text = ""
        frmdbt.Text25.Text = ""
        frmdbt.Text16.Text = ""
    End Sub
    ''' <summary>
    ''' Sums stock quantity for one product and batch, treating a Nothing batch as an empty string.
    ''' If no row matches, the SUM is null and the result is 0. A fractional total is converted to
    ''' Integer on return.
    ''' </summary>
    Public Function dm_getTotalPrdStock_BatchWise(pno As Integer, BatchNo As String) As Integer
        On Error Resume Next
        Dim strdm As String = String.Empty, Qty As Integer, rsdm As OleDb.OleDbDataReader, cmddm As OleDb.OleDbCommand
        strdm = "select sum(quantity) from stock where pno1=" & pno & " and batchno=?"
        cmddm = New OleDb.OleDbCommand(strdm, pms.G_OleCon)
        cmddm.Parameters.AddWithValue("?", If(BatchNo, ""))
        rsdm = cmddm.ExecuteReader()
        If rsdm.HasRows Then
            rsdm.Read()
        Else
            ' An empty reader leaves the function's default return value of 0.
            rsdm.Close()
            Exit Function
        End If
        If Not IsDBNull(rsdm.Item(0)) Then
            Qty = Val(rsdm.Item(0))
        Else
            Qty = 0
        End If
        dm_getTotalPrdStock_BatchWise = Qty
        strdm = Nothing
        Qty = Nothing
        rsdm = Nothing
        cmddm = Nothing
    End Function

    ''' <summary>
    ''' Adds column 5 (quantity) and column 6 (free quantity) over every grid row. TotalQTY is
    ''' recomputed on each row from the running sums, so after the loop it is the grand total. For
    ''' example, rows (3,1) and (2,0) give Q 5, F 1 and T_Qty 6, which is the value returned.
    ''' </summary>
    Public Function DM_DEBIT_TotalQtyCalList_Grid(ByVal P_QtyType As Object, Optional ByRef TotalQtyLabel As Object = Nothing, Optional ByVal DG As DataGridView = Nothing)
        On Error Resume Next
        Dim QTYProduct As String = String.Empty
        Dim TotalProduct As String = String.Empty, ItemName As Double, ii As Integer
        Dim tqty As Double = 0.0, tfreeqty As Double = 0.0, TotalQTY As Double = 0.0, tTOTALQTY As Double = 0.0
        For ii = 0 To DG.RowCount - 1
            ItemName = 0
            tqty = tqty + Val(DG.Item(5, ii).Value) : tfreeqty = tfreeqty + Val(DG.Item(6, ii).Value)
            TotalQTY = tqty + tfreeqty : tTOTALQTY = tTOTALQTY + TotalQTY
        Next
        ' P_QtyType 1 shows only Q. A value of 2 or more adds F and T_Qty. A value of 0 or less
        ' leaves the label empty.
        If P_QtyType > 0 Then
            ' Whole numbers are shown as they are, and fractional sums go through the "####0.0##"
            ' format.
            If Int(tqty) = tqty Then
                QTYProduct = "Q :" & tqty.ToString.Trim
            Else
                QTYProduct = "Q :" & Str(Format(tqty, "####0.0##"))
            End If
        End If
        If P_QtyType > 1 Then
            If Int(tfreeqty) = tfreeqty Then
                QTYProduct = QTYProduct & " F :" & tfreeqty.ToString.Trim
            Else
                QTYProduct = QTYProduct & " F :" & Str(Format(tfreeqty, "####0.0##"))
            End If
        End If
        If P_QtyType > 1 Then
            If Int(TotalQTY) = TotalQTY Then
                QTYProduct = QTYProduct & " T_Qty:" & TotalQTY.ToString.Trim
            Else
                QTYProduct = QTYProduct & " T_Qty:" & Str(Format(TotalQTY, "####0.0##"))
            End If
        End If

        ' TotalProduct is always empty at this point, so the label only ever gets the quantity
        ' text.
        TotalProduct = ""
        If TotalProduct <> "" Then
            TotalQtyLabel.Text = QTYProduct & Chr(13) & TotalProduct
        Else
            TotalQtyLabel.Text = QTYProduct
        End If
        QTYProduct = Nothing : TotalProduct = Nothing : ItemName = Nothing : ii = Nothing : tqty = Nothing : tfreeqty = Nothing : tTOTALQTY = Nothing
        Return TotalQTY
    End Function
    ''' <summary>
    ''' Finds the most recent purchase, ordered by sdate descending, of this product and batch that
    ''' has a scheme or a non-zero discount amount. It returns a four-slot array holding scheme,
    ''' discount amount and discount percent, with the last slot left unset.
    ''' </summary>
    Public Function dmGetSchemeAndDisFromPurchasePrd(ByRef Pno1 As Integer, ByRef btch As String)
        On Error Resume Next
        Dim sql As String = String.Empty, cmd As OleDb.OleDbCommand, rs As OleDb.OleDbDataReader
        Dim dmRES(3) As Object
        sql = "select purchasedetail.scheme,purchasedetail.discountamount,purchasedetail.discountper from purchasedetail  left outer join purchase on purchasedetail.sno=purchase.sno where pno1=" & Val(CStr(Pno1)) & " and  batchno=?  and (scheme <> '' or discountamount <> 0) order by sdate desc"

        cmd = New OleDb.OleDbCommand(sql, G_OleCon)
        cmd.Parameters.AddWithValue("?", If(btch, ""))
        rs = cmd.ExecuteReader

        ' These defaults ("", 0, 0) are returned when no purchase qualifies.
        dmRES(0) = ""
        dmRES(1) = 0
        dmRES(2) = 0
        If rs.HasRows Then
            rs.Read()
            ' Only the first row, the newest, is read. Null discounts become 0, while the scheme
            ' is copied as it is.
            dmRES(0) = rs("scheme")
            dmRES(1) = IIf(IsDBNull(rs("discountamount")), 0, rs("discountamount"))
            dmRES(2) = IIf(IsDBNull(rs("discountper")), 0, rs("discountper"))
        End If

        ' Returns a copy of the array built above.
        dmGetSchemeAndDisFromPurchasePrd = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(dmRES)
        sql = Nothing
        cmd = Nothing
        rs = Nothing
        dmRES = Nothing
    End Function
End Module
