' Loads a saved sale or transfer-out return into a return form's grid, and resets that form's
' entry fields. Rk_ReturnRead copies the caller's context into labels, queries the return detail
' rows by credit number and adds one grid row for each record. Rk_ReturnClear empties the text
' boxes, the grid and the multi-unit table. Both run under On Error Resume Next, so a failing
' statement is skipped and the next one runs. Read writes cells at row index iCtr counting from
' zero, so the grid must be empty first; otherwise existing rows are overwritten while new blank
' rows are added below them.
Partial Module mdlReturnF5
    Public Function Rk_ReturnRead(ByVal InvNo As String, ByVal InvType As Object, ByVal frmReturnForm As Object, ByVal PartyCode As Long,
                ByVal InvoiceType As String, ByVal PartyName As String, ByVal CaptionCheck As String) As Integer
        ' The form is passed late-bound as Object, so a misspelled or missing member only fails at
        ' run time, and the error handler then skips that line.
        On Error Resume Next
        frmReturnForm.LblCallerForm.Text = InvType
        frmReturnForm.LblPartyCode.Text = PartyCode.ToString
        frmReturnForm.LblInvNo.Text = InvNo
        frmReturnForm.LblInvoiceType.Text = InvoiceType
        frmReturnForm.LblPartyName.Text = PartyName
        frmReturnForm.LblCaptoinCheck.Text = CaptionCheck

        On Error Resume Next

        Dim CreditNo As String = String.Empty
        CreditNo = InvNo
        ' An empty invoice number ends the function before any query, after the labels are set, so
        ' the grid is left as it was.
        Select Case CreditNo
            Case ""
                Exit Function
        End Select
        Dim strSql As String = String.Empty
        Dim DiscountStatus As String = String.Empty
        Dim iCtr As Integer
        Dim dtSelect As New DataTable
        ' InvType picks the table: "SALE" reads salesreturndetail and "TOUT" reads
        ' toutreturndetail. Left joins keep a return row even when no salesman or product matches;
        ' the name columns are then null. Single quotes in the number are doubled so they stay
        ' inside the SQL literal.
        If InvType = "SALE" Then
            strSql = "select a.*,p.pname as SalesManName,a.pno1 as ppno1,Product.Pname as ProductName" _
                         & " from (salesreturndetail as a left join party as p on a.salesmanno=p.pcode)" _
                         & " left join PRODUCT ON a.PNO1=PRODUCT.PNO1" _
                         & " where a.creditno ='" & CreditNo.Trim.Replace("'", "''") & "'"
        ElseIf InvType = "TOUT" Then
            strSql = "select a.*,p.pname as SalesManName,a.pno1 as ppno1,Product.Pname as ProductName" _
                         & " from (toutreturndetail as a left join party as p on a.salesmanno=p.pcode)" _
                         & " left join PRODUCT ON a.PNO1=PRODUCT.PNO1" _
                         & " where a.creditno ='" & CreditNo.Trim.Replace("'", "''") & "'"
        End If

        dtSelect = pmsFillDataTable(strSql, pms.ADOStrcnn)
        If dtSelect.Rows.Count > 0 Then

            ' Rows.Add appends one row, and the cells for that row are then addressed as (column,
            ' iCtr).
            For iCtr = 0 To dtSelect.Rows.Count - 1
                frmReturnForm.Grid2.Rows.Add()

                frmReturnForm.Grid2(2, iCtr).Value = dtSelect.Rows(iCtr).Item("ProductName").ToString
                frmReturnForm.Grid2(1, iCtr).Value = dtSelect.Rows(iCtr).Item("ppno1").ToString

                ' Maps the status code to a label: F is Sale Return, B is Breakage, E is Expired,
                ' P is Price Diff. An unknown code keeps the label from the previous row, because
                ' DiscountStatus is declared outside the loop. On the first row it stays empty.
                If dtSelect.Rows(iCtr).Item("status").ToString = "F" Then
                    DiscountStatus = "Sale Return"
                ElseIf dtSelect.Rows(iCtr).Item("status").ToString = "B" Then
                    DiscountStatus = "Breakage"
                ElseIf dtSelect.Rows(iCtr).Item("status").ToString = "E" Then
                    DiscountStatus = "Expired"
                ElseIf dtSelect.Rows(iCtr).Item("status").ToString = "P" Then
                    DiscountStatus = "Price Diff."
                End If
                frmReturnForm.Grid2(0, iCtr).Value = DiscountStatus.Trim
                frmReturnForm.Grid2(3, iCtr).Value = dtSelect.Rows(iCtr).Item("batchno").ToString
                frmReturnForm.Grid2(4, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("mrp"))
                frmReturnForm.Grid2(5, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("quantity"))
                frmReturnForm.Grid2(6, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("quantityfree"))
                frmReturnForm.Grid2(7, iCtr).Value = dtSelect.Rows(iCtr).Item("scheme").ToString
                ' The format gives at least one integer digit and exactly two decimals. For
                ' example, 12.5 becomes "12.50" and 0.456 becomes "0.46".
                frmReturnForm.Grid2(8, iCtr).Value = Format(Val(dtSelect.Rows(iCtr).Item("rate1")), "########0.00")
                frmReturnForm.Grid2(9, iCtr).Value = dtSelect.Rows(iCtr).Item("discountper")
                frmReturnForm.Grid2(10, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("amount"))
                frmReturnForm.Grid2(11, iCtr).Value = Format(Val(dtSelect.Rows(iCtr).Item("rate2")), "########0.00")

                ' A null expiry gives an empty cell. Any other value is shown as month/year, which
                ' matches the "##/####" mask that Rk_ReturnClear puts back on MaskedTextBox1.
                If Not IsDBNull(dtSelect.Rows(iCtr).Item("expdate")) Then
                    frmReturnForm.Grid2(12, iCtr).Value = Format(CDate(dtSelect.Rows(iCtr).Item("expdate")), "MM/yyyy")
                Else
                    frmReturnForm.Grid2(12, iCtr).Value = ""
                End If

                frmReturnForm.Grid2(13, iCtr).Value = dtSelect.Rows(iCtr).Item("taxtype").ToString
                frmReturnForm.Grid2(14, iCtr).Value = dtSelect.Rows(iCtr).Item("batchtoprint").ToString
                ' The format gives two to four decimals. For example, 3.14159 becomes "3.1416" and
                ' 2 becomes "2.00".
                frmReturnForm.Grid2(15, iCtr).Value = Format(Val(dtSelect.Rows(iCtr).Item("netrate")), "########0.00##")
                frmReturnForm.Grid2(16, iCtr).Value = Format(Val(dtSelect.Rows(iCtr).Item("netamount")), "########0.00##")
                frmReturnForm.Grid2(17, iCtr).Value = dtSelect.Rows(iCtr).Item("godownname").ToString
                frmReturnForm.Grid2(18, iCtr).Value = dtSelect.Rows(iCtr).Item("SalesManName").ToString
                frmReturnForm.Grid2(19, iCtr).Value = dtSelect.Rows(iCtr).Item("salesmanno").ToString
                frmReturnForm.Grid2(20, iCtr).Value = Format(Val(dtSelect.Rows(iCtr).Item("taxamount")), "########0.00")
                frmReturnForm.Grid2(21, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("discount"))
                frmReturnForm.Grid2(22, iCtr).Value = Val(dtSelect.Rows(iCtr).Item("ProductPos"))
            Next
        End If
    End Function
    ''' <summary>
    ''' The form parameter is typed here, so member names are checked at compile time, unlike in
    ''' Rk_ReturnRead.
    ''' </summary>
    Public Sub Rk_ReturnClear(ByVal frmReturnForm As PmsfrmSaleReturn)
        On Error Resume Next
        frmReturnForm.txtprod.Text = ""
        frmReturnForm.txtdescription.Text = ""
        frmReturnForm.txtdescriptionNo.Text = ""
        frmReturnForm.txtbatch.Text = ""

        frmReturnForm.txtmrp.Text = ""
        frmReturnForm.txtqty.Text = ""
        frmReturnForm.txtfree.Text = ""
        frmReturnForm.txtschm.Text = ""
        frmReturnForm.txtcrate.Text = ""
        frmReturnForm.txtdisc.Text = ""

        frmReturnForm.txtamt.Text = ""
        frmReturnForm.txtinvrate.Text = ""

        ' The mask is removed before the text is cleared and then set back to the month/year
        ' pattern used for expiry input.
        frmReturnForm.MaskedTextBox1.Mask = ""
        frmReturnForm.MaskedTextBox1.Text = ""
        frmReturnForm.MaskedTextBox1.Mask = "##/####"

        frmReturnForm.txtpack.Text = ""
        frmReturnForm.Text73.Text = ""
        frmReturnForm.txttax.Text = ""
        frmReturnForm.txtgodown.Text = ""
        frmReturnForm.Text69.Text = ""
        frmReturnForm.txtitem.Text = ""
        frmReturnForm.txtamount.Text = ""

        frmReturnForm.txtptax.Text = ""
        frmReturnForm.txtpdisc.Text = ""
        frmReturnForm.txtcamt.Text = ""
        frmReturnForm.txtmrpVG.Text = ""
        frmReturnForm.txtmrpGS.Text = ""
        frmReturnForm.txtbal.Text = ""
        frmReturnForm.txtnrate.Text = ""
        frmReturnForm.txtnamt.Text = ""
        frmReturnForm.txtsmanNo.Text = ""
        frmReturnForm.txtsman.Text = ""

        frmReturnForm.txtProdPosR.Text = ""
        frmReturnForm.txtcindexparticularR.Text = ""


        ' Clearing the rows lets the next Rk_ReturnRead write its cells starting at row zero on an
        ' empty grid.
        frmReturnForm.Grid2.Rows.Clear()

        ' Clears the multi-unit table and the quantity, free and MRpl boxes on the multi-unit
        ' control, so no unit data is left from the previous entry.
        frmReturnForm.dtMUnitF5.Rows.Clear()
        frmReturnForm.PmsUCMultiUnit1.txtQty.Clear()
        frmReturnForm.PmsUCMultiUnit1.txtFree.Clear()
        frmReturnForm.PmsUCMultiUnit1.txtMRpl.Clear()

    End Sub
End Module
