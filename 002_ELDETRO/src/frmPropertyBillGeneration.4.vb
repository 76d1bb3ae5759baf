' Manages property bills on this form in three steps: assigning invoice numbers, saving them as
' sale records, and deleting a stored bill. pk_propertyBillGeneration runs first. It writes a new
' invoice number into column 9 of each ticked DGrid1 row. pk_saveBillgenetation later skips any
' ticked row whose column 9 is blank. For each numbered row, the save step prices every DGrid2
' product line into saledetail, writes one sale header, and marks the number as used in invnolist.
' btnDelete_Click removes the PropertyBill, PropertyBillProductDetails and PropertyBillDetails
' rows for the serial in txtSno, then writes a user-log entry.
Imports System.Data.OleDb
Imports PMSWNET.pms
Partial Public Class frmPropertyBillGeneration
    Inherits System.Windows.Forms.Form

#Region "Procedure For Prepare Property Bill Generation"
    Sub pk_propertyBillGeneration()
        ' Runtime errors in this procedure do not stop it; execution resumes at the following
        ' statement, so the loop carries on past a failing row.
        On Error Resume Next
        Dim i As Integer
        Dim str1 As String = String.Empty
        Dim Sr As String = String.Empty
        Dim invno As String = String.Empty
        Dim Invdate As Date = CDate(txtDate.Text)
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        Dim TDT As New DataTable
        ' The series is the alphabetically first SALE series with InvoiceType 1. Sr is empty when
        ' none exists, and that empty value is passed on to the number generator.
        str1 = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='SALE' AND InvoiceType=1 ORDER BY SERIESNAME"
        TDT = pmsFillDataTable(str1, pms.ADOStrcnn)
        If TDT.Rows.Count > 0 Then
            Sr = TDT.Rows(0).Item("seriesname").ToString()
        Else
            Sr = ""
        End If
        TDT.Dispose()
        For i = 0 To DGrid1.Rows.Count - 1 Step +1
            ' Column 0 holds the row's tick; only ticked rows receive a number.
            If DGrid1.Item(0, i).Value = True Then
                ' Rows that already hold a number in column 9 are left alone, so running this
                ' again does not renumber them.
                If DGrid1.Item(9, i).Value.ToString() = "" Then
                    Dim objpmsEssGb As New pmsEssGbNet
                    invno = objpmsEssGb.pmsGenerateInvoiceNoString(G_con1.ConnectionString, pms.ADOStrcnn3, Sr, Invdate, "123456")
                    DGrid1.Item(9, i).Value = invno
                    ' After a row is numbered, its Column1 cell is locked against editing.
                    DGrid1.Item("Column1", i).ReadOnly = True
                End If
            End If
        Next i
    End Sub
#End Region
#Region "PROCEDURE FOR SAVE PROPERTY BILL FOR EACH BLOCK "
    ''' <summary>
    ''' Turns every ticked and numbered DGrid1 row into one sale invoice. Each invoice gets one
    ''' saledetail row per DGrid2 line plus a sale header. The number is then flipped to status 1 in
    ''' invnolist, its xxx row is removed, and a per-invoice log goes to a text file.
    ''' </summary>
    Public Sub pk_saveBillgenetation()
        On Error Resume Next
        Dim pcode As Integer
        Dim strSale As String = String.Empty
        Dim strDetail As String = String.Empty
        Dim Sr As String = String.Empty
        Dim i As Integer
        Dim remarks, du As String
        Dim partyCode1 As Integer
        Dim fromText As String
        Dim partyCode2 As Integer
        Dim phone As String
        Dim propertySize, calcValue As Double
        Dim invno As String
        Dim I1 As Integer
        Dim str1 As String
        Dim TDT As New DataTable
        ' This is the same series lookup as in pk_propertyBillGeneration. Sr must match the prefix
        ' used there, because csno is derived below by stripping Sr from the invoice number.
        str1 = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='SALE' AND InvoiceType=1 ORDER BY SERIESNAME"
        TDT = pmsFillDataTable(str1, pms.ADOStrcnn)
        If TDT.Rows.Count > 0 Then
            Sr = TDT.Rows(0).Item("seriesname").ToString()
        Else
            Sr = ""
        End If
        TDT.Dispose()
        ' INVS collects one line per processed invoice with the invnolist update count, and is
        ' written to disk at the end.
        Dim INVS As String = ""
        For I1 = 0 To DGrid1.Rows.Count - 1 Step +1
            If DGrid1.Item(0, I1).Value = True Then
                ' invno is declared once for the whole procedure, so it keeps its previous value
                ' when column 9 is DBNull or Nothing.
                If IsDBNull(DGrid1.Item(9, I1).Value) Then
                Else
                    If DGrid1(9, I1) Is Nothing Then
                    Else
                        invno = DGrid1(9, I1).Value.ToString()
                    End If
                End If

                ' A blank number means pk_propertyBillGeneration has not numbered this row, so the
                ' row is skipped.
                If invno.Trim() = "" Then
                    Continue For
                End If
                If (invno <> "") Then
                    If Not IsDBNull(DGrid1.Item(10, I1).Value) Then
                        pcode = CInt(Val(DGrid1.Item(10, I1).Value))
                    Else
                        pcode = 0
                    End If
                    If Not IsDBNull(DGrid1.Item(1, I1).Value) Then
                        remarks = CStr(DGrid1.Item(1, I1).Value)
                    Else
                        remarks = ""
                    End If
                    If Not IsDBNull(DGrid1.Item(2, I1).Value) Then
                        du = CStr(DGrid1.Item(2, I1).Value)
                    Else
                        du = ""
                    End If
                    If Not IsDBNull(DGrid1.Item(3, I1).Value) Then
                        partyCode1 = CInt(Val(DGrid1.Item(3, I1).Value))
                    Else
                        partyCode1 = 0
                    End If
                    If Not IsDBNull(DGrid1.Item(4, I1).Value) Then
                        fromText = CStr(DGrid1.Item(4, I1).Value)
                    Else
                        fromText = ""
                    End If
                    If Not IsDBNull(DGrid1.Item(5, I1).Value) Then
                        partyCode2 = CInt(Val(DGrid1.Item(5, I1).Value))
                    Else
                        partyCode2 = 0
                    End If
                    If Not IsDBNull(DGrid1.Item(6, I1).Value) Then
                        phone = CStr(DGrid1.Item(6, I1).Value)
                    Else
                        phone = ""
                    End If
                    If Not IsDBNull(DGrid1.Item(7, I1).Value) Then
                        propertySize = Val(DGrid1.Item(7, I1).Value)
                    Else
                        propertySize = 0
                    End If
                    If Not IsDBNull(DGrid1.Item(8, I1).Value) Then
                        calcValue = Val(DGrid1.Item(8, I1).Value)
                    Else
                        calcValue = 0
                    End If
                    If Not IsDBNull(DGrid1.Item(9, I1).Value) Then
                        invno = CStr(DGrid1.Item(9, I1).Value)
                    Else
                        invno = ""
                    End If
                    Dim partyCode As Integer
                    ' Column 3's party code wins when it is positive; otherwise column 5's is
                    ' used. For example, 0 and 17 give partyCode 17.
                    If partyCode1 > 0 Then
                        partyCode = partyCode1
                    Else
                        partyCode = partyCode2
                    End If
                    Dim taxableRate As Double = 0.0
                    Dim totalTax As Double = 0.0
                    Dim srNo As Integer = 0
                    Dim invoiceValWithoutTax As Double = 0.0
                    Dim ROF As Double = 0.0
                    ' Every selected DGrid1 row is billed with the same full list of DGrid2
                    ' product lines. The totals declared above restart for each invoice.
                    For i = 0 To Me.DGrid2.Rows.Count - 1
                        Dim pd As Integer = 0
                        Dim PName As String = ""
                        Dim RTE As Double = 0
                        Dim txp As String = ""
                        Dim QUN As Double = 0
                        Dim taxableValue As Double = 0

                        If Not IsDBNull(DGrid2.Item(0, i).Value) Then
                            pd = CInt(Val(DGrid2.Item(0, i).Value))
                        Else
                            pd = 0
                        End If
                        If Not IsDBNull(DGrid2.Item(1, i).Value) Then
                            PName = CStr(DGrid2.Item(1, i).Value)
                        Else
                            PName = ""
                        End If
                        If Not IsDBNull(DGrid2.Item(5, i).Value) Then
                            RTE = CDbl(DGrid2.Item(5, i).Value)
                        Else
                            RTE = 0
                        End If
                        If Not IsDBNull(DGrid2.Item(6, i).Value) Then
                            txp = CStr(DGrid2.Item(6, i).Value)
                        Else
                            txp = ""
                        End If
                        ' Lines labelled "PROPERTY SIZE" in column 2 take their quantity from the
                        ' property row's size in DGrid1 column 7. Other lines use DGrid2 column 3.
                        ' For example, size 1200 at rate 2.5 gives a basic of 3000.00.
                        If DGrid2.Item(2, i).Value.ToString = "PROPERTY SIZE" Then
                            QUN = Val(DGrid1.Item(7, I1).Value.ToString)
                        Else
                            QUN = Val(DGrid2.Item(3, i).Value.ToString)
                        End If

                        Dim taxableBasic As Double = 0
                        Dim taxableRate1 As Double = 0
                        Dim lineAmount As Double = 0
                        taxableValue = 0
                        Dim pr As Double = RTE
                        Dim img As Double = 0
                        Dim bas As Double = QUN
                        Dim dis As Double = 0
                        Dim typ As Single = 0
                        Dim catno As String = txp
                        Dim spld As Double = 0
                        Dim tlev As Integer = 0
                        Dim cd As Double = 0
                        Dim exr As Double = 0
                        Dim igst As Double = 0
                        Dim cgst As Double = 0
                        Dim sgst As Double = 0
                        Dim dat As String = ""
                        ' TaxCal_NET receives the rate as pr, the quantity as bas and column 6 as
                        ' catno. Its result is used as this line's tax and added to totalTax.
                        taxableValue = CDbl(pms.TaxCal_NET(pr, img, bas, dis, typ, catno, spld, tlev, cd, exr, igst, cgst, sgst, dat, False))
                        totalTax += taxableValue
                        srNo = srNo + 1
                        ' The basic is rounded to two decimals by formatting and re-reading it.
                        ' For example, 12.5 × 3.333 = 41.6625 becomes 41.66.
                        taxableBasic = Val(Format((RTE * QUN), "########0.00"))
                        ' netrate is the taxed line amount per unit. For example, basic 41.66 plus
                        ' tax 5.00 over quantity 2 gives 23.33.
                        taxableRate1 = (taxableBasic + taxableValue) / QUN
                        lineAmount = taxableBasic + taxableValue
                        invoiceValWithoutTax += taxableBasic
                        Dim cmdsaleinfo1 As New OleDbCommand
                        strDetail = "insert into saledetail(invno,pno1,rate,taxper,productname,quantity,tax,amount,netrate," & _
                                    " netamount,batchno,ProductPos)values (@_invno,@_pno1,@_rate,@_taxper,@_productname,@_quantity,@_tax,@_amount,@_netrate," & _
                                    " @_netamount,@_batchno,@_ProductPos)"
                        ' OleDb binds parameters by position, not by name. The Add calls below
                        ' must stay in the same order as the placeholders in strDetail.
                        cmdsaleinfo1 = New OleDbCommand(strDetail, G_con1)
                        cmdsaleinfo1.Parameters.Add("@_invno", OleDbType.VarChar).Value = invno
                        cmdsaleinfo1.Parameters.Add("@_pno1", OleDbType.Integer).Value = pd
                        cmdsaleinfo1.Parameters.Add("@_rate", OleDbType.Double).Value = RTE
                        cmdsaleinfo1.Parameters.Add("@_taxper", OleDbType.VarChar).Value = txp
                        cmdsaleinfo1.Parameters.Add("@_productname", OleDbType.VarChar).Value = PName
                        cmdsaleinfo1.Parameters.Add("@_quantity", OleDbType.Double).Value = QUN
                        cmdsaleinfo1.Parameters.Add("@_tax", OleDbType.Double).Value = taxableValue
                        cmdsaleinfo1.Parameters.Add("@_amount", OleDbType.Double).Value = taxableBasic
                        cmdsaleinfo1.Parameters.Add("@_netrate", OleDbType.Double).Value = taxableRate1
                        cmdsaleinfo1.Parameters.Add("@_netamount", OleDbType.Double).Value = lineAmount
                        cmdsaleinfo1.Parameters.Add("@_batchno", OleDbType.VarChar).Value = "."
                        ' ProductPos is the zero-based DGrid2 row index, so lines keep their grid
                        ' order.
                        cmdsaleinfo1.Parameters.Add("@_ProductPos", OleDbType.Integer).Value = i
                        cmdsaleinfo1.ExecuteNonQuery()
                        cmdsaleinfo1.Dispose()
                        ' taxableRate sums basic plus tax for every line, so it is the invoice's
                        ' gross before rounding.
                        taxableRate += taxableBasic + taxableValue
                    Next
                    ' When the gross is zero, this row gets no sale header, invnolist update or
                    ' xxx delete. The saledetail rows already written remain.
                    If taxableRate = 0 Then
                        Continue For
                    End If
                    Dim cmdSaleInfo As New OleDbCommand
                    strSale = "Insert into sale(invno,invdate,pcode,gross,roundedoff,invoicetype,paid,noitem,total,prodwisetax,invtime,billingon," & _
                        "phone1,seriesname,csno,remarks,duedate) values(@_invno,@_invdate,@_pcode,@_gross,@_roundedoff,@_invoicetype,@_paid,@_noitem,@_total,@_prodwisetax,@_invtime,@_billingon, " & _
                        "@_phone1,@_seriesname,@_csno,@_remarks,@_duedate)"
                    cmdSaleInfo = New OleDbCommand(strSale, G_con1)
                    ' As with saledetail, these parameters must be added in the order the
                    ' placeholders appear in strSale.
                    cmdSaleInfo.Parameters.Add("@_invno", OleDbType.VarChar).Value = invno
                    cmdSaleInfo.Parameters.Add("@_invdate", OleDbType.Date).Value = CDate(txtDate.Text)
                    cmdSaleInfo.Parameters.Add("@_pcode", OleDbType.Integer).Value = Val(partyCode)
                    Dim roundoff As String = String.Empty
                    ' RoundedValue 1 or 2 in Mytable328 stores the gap between RoundT's result and
                    ' the raw total; any other value stores 0.00. For example, if RoundT turns
                    ' 1234.56 into 1235, roundoff is 0.44.
                    If pms.Mytable328.Fields("RoundedValue").Value = 0 Then
                        roundoff = "0.00"
                    ElseIf pms.Mytable328.Fields("RoundedValue").Value = 1 Then
                        roundoff = Format(pms.RoundT(taxableRate, "RoundedValue") - taxableRate, "########0.00")
                    ElseIf pms.Mytable328.Fields("RoundedValue").Value = 2 Then
                        roundoff = Format(pms.RoundT(taxableRate, "RoundedValue") - taxableRate, "########0.00")
                    Else
                        roundoff = "0.00"
                    End If
                    ' gross is always RoundT's result, whatever the RoundedValue mode, while total
                    ' holds only the untaxed basics.
                    ROF = CDbl(Format(pms.RoundT(taxableRate, "RoundedValue"), "########0.00"))
                    cmdSaleInfo.Parameters.Add("@_gross", OleDbType.Double).Value = Format(ROF, "########0.00")
                    cmdSaleInfo.Parameters.Add("@_roundedoff", OleDbType.Double).Value = roundoff
                    ' Each saved invoice is type 2 with nothing paid.
                    cmdSaleInfo.Parameters.Add("@_invoicetype", OleDbType.Integer).Value = 2
                    cmdSaleInfo.Parameters.Add("@_paid", OleDbType.Double).Value = 0
                    cmdSaleInfo.Parameters.Add("@_noitem", OleDbType.Integer).Value = srNo
                    cmdSaleInfo.Parameters.Add("@_total", OleDbType.Double).Value = invoiceValWithoutTax
                    cmdSaleInfo.Parameters.Add("@_prodwisetax", OleDbType.Double).Value = totalTax
                    ' The invoice time is the current clock time, sent as 12-hour text.
                    cmdSaleInfo.Parameters.Add("@_invtime", OleDbType.Date).Value = Format(Now, "hh:mm:ss tt")
                    cmdSaleInfo.Parameters.Add("@_billingon", OleDbType.VarChar).Value = "SaleRate"
                    cmdSaleInfo.Parameters.Add("@_phone1", OleDbType.VarChar).Value = phone
                    cmdSaleInfo.Parameters.Add("@_seriesname", OleDbType.VarChar).Value = Sr
                    ' csno is the numeric part of the invoice number. With Sr "INV", "INV0042"
                    ' becomes "0042", giving 42. Val stops at the first non-digit, so with an
                    ' empty Sr, "INV0042" would give 0.
                    If Sr.Trim() = "" Then
                        cmdSaleInfo.Parameters.Add("@_csno", OleDbType.Integer).Value = Val(invno)
                    Else
                        cmdSaleInfo.Parameters.Add("@_csno", OleDbType.Integer).Value = Val(invno.Replace(Sr, ""))
                    End If
                    cmdSaleInfo.Parameters.Add("@_remarks", OleDbType.VarChar).Value = remarks
                    Dim creditdays As String = String.Empty
                    Dim StrQuery As String = String.Empty
                    Dim duedate As String = String.Empty
                    Dim TDT2 As New DataTable
                    ' partyCode is an Integer, so only digits are concatenated into the query.
                    StrQuery = "Select creditdays from party where pcode = " & partyCode & ""
                    TDT2 = pmsFillDataTable(StrQuery, pms.ADOStrcnn)
                    If TDT2.Rows.Count > 0 Then
                        creditdays = TDT2.Rows(0).Item("creditdays").ToString()
                    Else
                        creditdays = 0
                    End If
                    ' The due date is the invoice date plus the party's credit days, or the
                    ' invoice date itself when there are none. It is stored as dd/MM/yyyy text.
                    If creditdays > 0 Then
                        duedate = Format(CDate(txtDate.Text).AddDays(creditdays), "dd/MM/yyyy")
                    Else
                        duedate = Format(CDate(txtDate.Text), "dd/MM/yyyy")
                    End If
                    cmdSaleInfo.Parameters.Add("@_duedate", OleDbType.VarChar).Value = duedate
                    cmdSaleInfo.ExecuteNonQuery()
                    cmdSaleInfo.Dispose()
                End If
                Dim Cmd As New OleDbCommand
                Dim Cn As New OleDbConnection
                Cn.ConnectionString = pms.ADOStrcnn3
                Cn.Open()
                Dim stat1 As Integer
                ' invnolist is updated through ADOStrcnn3 on its own connection. Only a number
                ' currently in status 2 moves to status 1. stat1 holds the affected-row count,
                ' which is 0 when the number was not in status 2.
                Dim StrUpd As String = "Update invnolist set usingstatus=1 where invno=? and usingstatus=2"
                Dim Tr As OleDbTransaction
                ' The single update runs inside its own transaction, committed right after the
                ' count is recorded.
                Tr = Cn.BeginTransaction(IsolationLevel.ReadUncommitted)
                Cmd = New OleDbCommand(StrUpd, Cn)
                Cmd.Parameters.Add("@_invno", OleDbType.VarChar).Value = invno
                Cmd.Transaction = Tr
                stat1 = 0
                stat1 = Cmd.ExecuteNonQuery()
                INVS = INVS & vbCrLf & "Invno: " & invno & ": " & stat1.ToString()
                Tr.Commit()
                Cmd.Dispose()
                Tr.Dispose()
                ' The xxx row is keyed by "sale" plus the invoice number. For example, "INV0042"
                ' gives "saleINV0042".
                StrUpd = "delete from xxx where sno=?"
                Dim Cmd3 As New OleDbCommand
                Cmd3 = New OleDbCommand(StrUpd, G_con1)
                Cmd3.Parameters.Add("@_sno", OleDbType.VarChar).Value = "sale" & invno
                Cmd3.ExecuteNonQuery()
                Cmd3.Dispose()
            End If
        Next
        ' The log file in the startup folder is overwritten on each save, not appended to.
        Dim FN As String = Application.StartupPath & "\frmPropertyBillGeneration.txt"
        My.Computer.FileSystem.WriteAllText(FN, INVS, False)
    End Sub
#End Region
    ''' <summary>
    ''' Deletes the bill whose serial is in txtSno after a Yes/No prompt. It removes the header,
    ''' product-detail and bill-detail rows, logs each product line as a deletion, clears the form
    ''' and re-enables the show and save buttons.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        On Error Resume Next
        Dim ans As String = String.Empty
        Dim ans1 As String = String.Empty
        Dim Str1 As String = String.Empty
        Dim Str2 As String = String.Empty
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        Dim i As Integer
        Dim l1 As New List(Of PmsUtl.UserLogModel)
        ' MsgBox returns a MsgBoxResult that is held as a string. The comparison below converts it
        ' back for the Yes check.
        ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If ans = MsgBoxResult.Yes Then
            Dim cmdsaleinfo As New OleDbCommand

            ' The serial goes through Val, so non-numeric text in txtSno becomes 0 and only a
            ' number reaches the SQL.
            str1 = "Delete * from PropertyBill where propertybill.sno=" & Val(txtSno.Text).ToString()
            cmdsaleinfo = New OleDbCommand(str1, G_con1)
            cmdsaleinfo.ExecuteNonQuery()
            cmdsaleinfo.Dispose()
            l1 = New List(Of PmsUtl.UserLogModel)
            ' One UserLogModel per product row records its code from column 0, quantity from
            ' column 3, action "D" and position i, for the log written after the deletes.
            For i = 0 To DGrid2.RowCount - 1 Step +1
                l1.Add(New PmsUtl.UserLogModel(Val(DGrid2.Item(0, i).Value), "", Val(DGrid2.Item(3, i).Value), 0, "D", i))
                Dim cmdsaleinfo1 As New OleDbCommand
                ' Each pass issues the same statement keyed only on the serial; the first pass
                ' removes all matching rows.
                str2 = "Delete * From PropertyBillProductDetails where PropertyBillProductDetails.sno=" & Val(txtSno.Text).ToString()
                cmdsaleinfo1 = New OleDbCommand(str2, G_con1)
                cmdsaleinfo1.ExecuteNonQuery()
                cmdsaleinfo1.Dispose()
            Next
            For i = 0 To DGrid1.RowCount - 1 Step +1
                Dim cmdsaleinfo2 As New OleDbCommand
                ' As with the product details, the statement depends only on txtSno, not on the
                ' DGrid1 row.
                ans1 = "Delete * From PropertyBillDetails where PropertyBillDetails.sno=" & Val(txtSno.Text).ToString()
                cmdsaleinfo2 = New OleDbCommand(ans1, G_con1)
                cmdsaleinfo2.ExecuteNonQuery()
                cmdsaleinfo2.Dispose()
            Next
            ' The form is reset for a new entry: the labels are hidden and DGrid1 becomes editable
            ' again.
            Label9.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            DGrid1.ReadOnly = False
            ' The deletion is logged under "Rental Billing Delete" with the serial and the
            ' collected product entries.
            PmsUtl.WriteUserlog_Thread("Rental Billing Delete", txtSno.Text, "MASTERCREATION", "", "", "", "", "", l1, 3, 0)
            Call PropertyBillClear()
            Me.txtBlock.Focus()
            Me.btnshowrecord.Enabled = True
            Me.btnsavebill.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The delete button shows lime when not focused and red while it has focus.
    ''' </summary>
    Private Sub btnDelete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.LostFocus
        On Error Resume Next
        btnDelete.BackColor = Color.Lime
    End Sub
    Private Sub btnDelete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.GotFocus
        On Error Resume Next
        btnDelete.BackColor = Color.Red
    End Sub
End Class
