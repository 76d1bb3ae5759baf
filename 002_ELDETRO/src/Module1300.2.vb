' Saves a debit note entered on a form and keeps stock and party balances in step with it. It
' writes the header row to the debit table. It undoes the stock effect of any detail lines saved
' earlier under the same number, deletes those lines, then inserts fresh lines from the grid and
' changes batch stock for each one. After that it updates the party balance and saves bill
' adjustments, multi-unit data, the extra information form and an XML export. The debit number in
' Text6 links every step, and the shared connections G_OleCon (OleDb) and Db (DAO) must be open
' before DebitAdd is called.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access
Imports ELDETRO.DateFormatDll
Imports pmsCommonNet4v2.PmsUtl


Partial Module Module1300


    ''' <summary>
    ''' frmdbt and pmsFrmDbtAddlInfo are late-bound, so their control names are only resolved at run
    ''' time. userLogProduct is replaced by a new list that gets one entry for each grid row kept.
    ''' </summary>
    Public Sub DebitAdd(ByRef frmdbt As Object, ByRef pmsFrmOInfoDbt As System.Windows.Forms.Form, ByRef pmsFrmDbtAddlInfo As Object, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)

        ' Any statement that fails is skipped and the next one runs. With no transaction, a
        ' failure partway through leaves the earlier writes in place, and the later steps run on
        ' whatever data was produced.
        On Error Resume Next
        Dim strselect, product As String
        Dim S_DiscountChange As String
        Dim i As Integer
        Dim count As Integer
        Dim billno As String
        Dim drrdrx As OleDbDataReader
        Dim Pno1, pno2, iRef, iCheck, iParty, iPack As Integer
        Dim itemPno1 As Integer
        Dim colonpos As Integer
        Dim newbillno As String
        Dim dublicate3 As Boolean
        Dim batchnotoadd As String
        Dim deletetransaction As String
        Dim deletetransaction1 As String
        Dim deletecommand As String
        Dim Active As String
        Dim ExpDate, companyName, batchno As String
        Dim DleteedRec, AdjRec As Integer
        Dim strquerydeleteadj As String
        Dim mq_remqty As Object
        Dim querydeleteadj As String
        Dim adj As Object
        Dim adjuststatement As String
        Dim Qty1 As Double
        Dim CheckItem As String
        Dim OrgBill As String
        Dim co As Integer
        Dim tSeriesName As String
        Dim linval As Integer
        Dim tCsNo As Integer

        Dim mq_crdbt As Dao.Recordset
        Dim mq As Object
        Dim tmpval As String



        Dim j As Integer
        Dim infoData As String
        Dim infoData1 As String
        Dim inforow() As String
        Dim u As Integer
        Dim cmdDebitAddl As New OleDb.OleDbCommandBuilder
        Dim cmdDbtd2 As New OleDb.OleDbCommandBuilder
        Dim cmdDbtd1 As New OleDb.OleDbCommandBuilder
        Dim dtDebit As New DataTable
        Dim dtDebitDetail As New DataTable
        Dim dadebitAddl As New OleDb.OleDbDataAdapter
        Dim dadebitdetail As New OleDb.OleDbDataAdapter
        Dim dareader1 As New OleDb.OleDbDataAdapter
        Dim cmdreader As New OleDb.OleDbCommand
        Dim Sq As String
        Dim dbreader As OleDb.OleDbDataReader
        Dim dtreader As New DataTable
        Dim billprefix As String
        Dim no_invoice As Integer


        ' The trimmed debit number keys the lookup and deletion of old detail lines, the CSNO
        ' value and the adjustment save.
        billprefix = frmdbt.Text6.Text.trim()
        Dim LessQtyOnBkgExp As Boolean
        LessQtyOnBkgExp = False
        ' The flag is true only when a parameter row with FieldValue1 = 1 exists. It extends stock
        ' reduction to breakage and expired lines, and in that path the godown update is skipped.
        Dim dr() As DataRow = GetParameter2DataTable("FieldValue1 = 1 and FieldName1= 'LessQtyOnBkgExp'", False, 0, False)
        If dr.Length > 0 Then
            LessQtyOnBkgExp = True
        End If

        strselect = "Select * from debit Where creditno = ?"
        dadebitAddl.SelectCommand = New OleDb.OleDbCommand(strselect, G_OleCon)
        dadebitAddl.SelectCommand.Parameters.AddWithValue("@creditno", CStr(frmdbt.Text6.Text.trim()))
        ' The command builder creates the insert and update commands from this single-table
        ' select, which lets dadebitAddl.Update save the header row later.
        cmdDebitAddl = New OleDbCommandBuilder(dadebitAddl)
        dadebitAddl.Fill(dtDebit)

        ' An empty result means a new debit note, so one blank row is added and Update later
        ' inserts it. Otherwise the first existing row is overwritten and updated.
        If dtDebit.Rows.Count > 0 Then
        Else
            dtDebit.Rows.Add()
        End If
        '*************************************************************
        Dim BillID As String
        BillID = ""
        BillID = frmdbt.Text6.Text.Trim
        ' The key is written on every save, so a newly added row gets its debit number before
        ' Update.
        dtDebit.Rows(0).Item("creditno") = BillID
        '*************************************************************
        strselect = "select Debitdetail.* from  Debitdetail where creditno = ?"
        ' Old lines are read first so their stock can be given back before they are deleted and
        ' rewritten. This keeps a re-saved note from reducing stock twice.
        cmdreader = New OleDbCommand(strselect, G_OleCon)
        cmdreader.Parameters.AddWithValue("@creditno", billprefix.Trim)
        dbreader = cmdreader.ExecuteReader()
        If dbreader.HasRows = True Then
            While (dbreader.Read)
                ' Only lines saved with status F (purchase return) go back into stock here. Lines
                ' with B, E or P are left as they are.
                If dbreader.Item("status") = "F" Then

                    Pno1 = CInt(dbreader.Item("pno1"))
                    batchnotoadd = dbreader.Item("batchno").ToString
                    ' VB evaluates + before &, so quantity and free quantity are added as numbers
                    ' before the text is built. For example, 10 and 2 give "quantity=quantity+12".
                    deletetransaction1 = "update stock set quantity=quantity+" & dbreader.Item("quantity") + dbreader.Item("quantityfree") & " where pno1 =" & Pno1.ToString & " and batchno = ?"
                    cmdreader = New OleDbCommand(deletetransaction1, G_OleCon)
                    cmdreader.Parameters.AddWithValue("@batchno", batchnotoadd.Trim)
                    cmdreader.ExecuteNonQuery()
                    If IsDBNull(dbreader.Item("godownname")) = False Then
                        If Trim(dbreader.Item("godownname").ToString) <> "" Then
                            ' The godown is adjusted with mode 1 and the line's quantity and MRP.
                            ' New purchase-return lines later use mode 2.
                            asUpdateGodownStockFromInvoice(dbreader.Item("godownname").ToString.Trim, Pno1, batchnotoadd.Trim, Val(dbreader.Item("quantity")) + Val(dbreader.Item("quantityfree")), 1, Val(dbreader.Item("mrp")), "")
                        End If
                    End If
                Else
                End If
            End While
            ' The delete runs only when old lines existed. That leaves dtDebitDetail empty when it
            ' is filled later, so the counter i matches each newly added row.
            deletetransaction = "delete * from Debitdetail where creditno = ?"
            cmdreader = New OleDbCommand(deletetransaction, G_OleCon)
            cmdreader.Parameters.AddWithValue("@creditno", billprefix.Trim)
            cmdreader.ExecuteNonQuery()

        End If
        dbreader.Close()
        ' Val turns blank or non-numeric text into 0. The same party code later selects the party
        ' balance row.
        no_invoice = Val(frmdbt.Text40.Text)
        dtDebit.Rows(0).Item("pcode") = no_invoice
        ' A date the mask check reports as blank is stored as DBNull. Otherwise the text is parsed
        ' with CDate and stored as a dd/MM/yyyy string.
        If IsMaskDateBlank(frmdbt.Text1) = True Then
            dtDebit.Rows(0).Item("creditdate") = DBNull.Value
        Else
            dtDebit.Rows(0).Item("creditdate") = Format(CDate(frmdbt.Text1.Text), "dd/MM/yyyy")
        End If

        If IsMaskDateBlank(frmdbt.Text49) = True Then
            dtDebit.Rows(0).Item("fromdate") = DBNull.Value
        Else
            dtDebit.Rows(0).Item("fromdate") = Format(CDate(frmdbt.Text49.Text), "dd/MM/yyyy")
        End If

        If IsMaskDateBlank(frmdbt.Text50) = True Then
            dtDebit.Rows(0).Item("todate") = DBNull.Value
        Else
            dtDebit.Rows(0).Item("todate") = Format(CDate(frmdbt.Text50.Text), "dd/MM/yyyy")
        End If

        ' INVMODE is A or M, depending on the button captions. If neither caption matches, the
        ' column keeps its earlier value, or stays empty on a new row.
        If frmdbt.Command2.Text = "&Accept" Or frmdbt.Command4.Text = "Accept &Print" Then
            dtDebit.Rows(0).Item("INVMODE") = "A"
        ElseIf frmdbt.Command2.Text = "&Modify" Or frmdbt.Command4.Text = "Modify &Print" Then
            dtDebit.Rows(0).Item("INVMODE") = "M"
        End If

        dtDebit.Rows(0).Item("REASONOFRETURN") = Trim(frmdbt.txtreasonofreturn.Text)

        If frmdbt.Check3.Checked = True Then
            dtDebit.Rows(0).Item("PREGST") = 1
        Else
            dtDebit.Rows(0).Item("PREGST") = 0
        End If

        If frmdbt.btnAllSupp.Checked = True Then
            dtDebit.Rows(0).Item("SUPPLIERWISE") = (1)
        Else
            dtDebit.Rows(0).Item("SUPPLIERWISE") = (0)
        End If


        ' Amounts are stored as text with two decimals. Val("12.5") becomes "12.50", and
        ' non-numeric text becomes "0.00".
        dtDebit.Rows(0).Item("amount") = Format(Val(frmdbt.Text5.Text), "########0.00")
        dtDebit.Rows(0).Item("noofitem") = Val(frmdbt.Text7.Text)

        ' Slashes (and colons for the time field) are removed, so an empty masked field counts as
        ' blank and is stored as DBNull.
        If pmsFrmDbtAddlInfo.txtRMDate.text.trim.replace("/", "").trim <> "" Then
            dtDebit.Rows(0).Item("RmDate") = Format(CDate(pmsFrmDbtAddlInfo.txtRMDate.Text), "dd/MM/yyyy")
        Else
            dtDebit.Rows(0).Item("RmDate") = DBNull.Value
        End If
        If pmsFrmDbtAddlInfo.txtRMTime.Text.trim.replace(":", "") <> "" Then
            dtDebit.Rows(0).Item("RmTime") = pmsFrmDbtAddlInfo.txtRMTime.Text
        Else
            dtDebit.Rows(0).Item("RmTime") = DBNull.Value
        End If
        dtDebit.Rows(0).Item("transport") = pmsFrmDbtAddlInfo.Text29.Text
        dtDebit.Rows(0).Item("lrno") = pmsFrmDbtAddlInfo.Text26.Text
        If pmsFrmDbtAddlInfo.Text30.text.trim.replace("/", "").trim <> "" Then
            dtDebit.Rows(0).Item("lrdate") = Format(CDate(pmsFrmDbtAddlInfo.Text30.Text), "dd/MM/yyyy")
        Else
            dtDebit.Rows(0).Item("lrdate") = DBNull.Value
        End If
        ' Case counts go through Val, so empty boxes are stored as 0.
        dtDebit.Rows(0).Item("nofcases") = Val(pmsFrmDbtAddlInfo.Text25.Text)
        dtDebit.Rows(0).Item("challanno") = pmsFrmDbtAddlInfo.txtChallanNo.Text
        If pmsFrmDbtAddlInfo.txtChallanDate.text.trim.replace("/", "").trim <> "" Then
            dtDebit.Rows(0).Item("challandate") = Format(CDate(pmsFrmDbtAddlInfo.txtChallanDate.Text), "dd/MM/yyyy")
        Else
            dtDebit.Rows(0).Item("challandate") = DBNull.Value
        End If

        dtDebit.Rows(0).Item("orderno") = pmsFrmDbtAddlInfo.txtOrderNo.Text
        dtDebit.Rows(0).Item("bank") = pmsFrmDbtAddlInfo.txtBank.Text
        If pmsFrmDbtAddlInfo.txtOrderDate.text.trim.replace("/", "").trim <> "" Then
            dtDebit.Rows(0).Item("orderdate") = Format(CDate(pmsFrmDbtAddlInfo.txtOrderDate.Text), "dd/MM/yyyy")
        Else
            dtDebit.Rows(0).Item("orderdate") = DBNull.Value
        End If
        dtDebit.Rows(0).Item("SOrderBy") = pmsFrmDbtAddlInfo.txtOrderBy.Text
        dtDebit.Rows(0).Item("Intactcase") = Val(pmsFrmDbtAddlInfo.txtCaseIntact.Text)
        dtDebit.Rows(0).Item("NonIntactcase") = Val(pmsFrmDbtAddlInfo.txtLoose.Text)
        dtDebit.Rows(0).Item("rdpermit") = pmsFrmDbtAddlInfo.txtRDPermit.Text
        dtDebit.Rows(0).Item("privatemark") = pmsFrmDbtAddlInfo.txtPrivateMark.Text

        'LESS DISCOUNT
        dtDebit.Rows(0).Item("lessdiscount") = Format(Val(frmdbt.Text17.Text), "########0.00")
        dtDebit.Rows(0).Item("otheradj") = Format(Val(frmdbt.Text30.Text), "########0.00")
        dtDebit.Rows(0).Item("prodtax") = Format(Val(frmdbt.Text18.Text), "########0.00")
        dtDebit.Rows(0).Item("gross") = Format(Val(frmdbt.Text16.Text), "########0.00")

        Dim newremark As String = String.Empty
        Dim newphrase As String = String.Empty
        Dim strArray() As String
        Dim tcount As Integer

        ' Text is split at carriage returns. Each piece loses as many leading characters as its
        ' position minus one. For "ab", CRLF, "cd" the pieces are "ab" and linefeed+"cd", giving
        ' "abcd". The result is cut to 100 characters, and the full rich text is stored in
        ' remarks2.
        If RkCheckRemarksMultiline() = 1 Then
            newremark = frmdbt.Text19.Text.ToString.Trim
            strArray = Split(newremark, vbCr)
            For u = 0 To UBound(strArray)
                count = count + 1
                newphrase = newphrase & Mid(strArray(u), count)
            Next
            newremark = Left(newphrase, 100)
            dtDebit.Rows(0).Item("remarks") = newremark
            dtDebit.Rows(0).Item("remarks2") = frmdbt.Text19.RTF
        Else
            dtDebit.Rows(0).Item("remarks") = frmdbt.Text19.Text
        End If
        dtDebit.Rows(0).Item("roundedoff") = Format(Val(frmdbt.Text25.Text), "########0.00")

        dtDebit.Rows(0).Item("refno") = frmdbt.Text22.Text
        dtDebit.Rows(0).Item("mastertax") = frmdbt.Text31.Text
        dtDebit.Rows(0).Item("billingon") = frmdbt.Text32.Text
        dtDebit.Rows(0).Item("SeriesName") = frmdbt.Text55.Text
        ' tSeriesName holds the series length as text, or 0 when blank, and is used as a character
        ' offset. With series "DB" and number "DB125", Mid from position 3 gives "125", so CSNO is
        ' 125. With a blank series the whole number is parsed.
        tSeriesName = frmdbt.Text55.Text.ToString.Trim
        If tSeriesName = "" Then
            tSeriesName = 0
        Else
            tSeriesName = tSeriesName.Length
        End If
        tCsNo = Val(Mid(billprefix, tSeriesName + 1))
        dtDebit.Rows(0).Item("CSNO") = Val(tCsNo)
        If frmdbt.Check1.Checked = True Then
            dtDebit.Rows(0).Item("postinginaccount") = True
        Else
            dtDebit.Rows(0).Item("postinginaccount") = False
        End If
        cmdDebitAddl.GetDeleteCommand()
        ' Update writes the header through the builder's commands: an insert for a newly added
        ' row, an update for a filled one.
        dadebitAddl.Update(dtDebit)

        '******************** First For Debit ********************************
        Sq = "select Debitdetail.* from  Debitdetail where creditno = ?"
        ' The detail table is reloaded after the deletion. It gives an empty table with the
        ' schema, and its builder supplies the insert command.
        dareader1.SelectCommand = New OleDbCommand(Sq, G_OleCon)
        dareader1.SelectCommand.Parameters.AddWithValue("@creditno", CStr(frmdbt.Text6.Text.trim()))
        cmdDbtd2 = New OleDbCommandBuilder(dareader1)
        dareader1.Fill(dtDebitDetail)
        i = 0
        userLogProduct = New List(Of UserLogModel)
        ' count is reused here as the grid row index. Its value from the remarks step does not
        ' matter because the For statement resets it.
        For count = 0 To frmdbt.ListGrid3.Rows.count - 1
            ' A row is skipped only when its product number (column 18) is 0 and its product name
            ' (column 1) is blank. Every other row produces a detail line and a stock check.
            If Val(frmdbt.ListGrid3(18, count).value) = 0 And frmdbt.ListGrid3(1, count).value.ToString.Trim = "" Then
            Else
                ' itemPno1 is assigned just after this call, so here it still holds the value from
                ' the previous kept row, or 0 for the first.
                userLogProduct.Add(New UserLogModel(itemPno1, frmdbt.ListGrid3(2, count).value, Val(frmdbt.ListGrid3(8, count).value), Val(frmdbt.ListGrid3(13, count).value), "N", frmdbt.ListGrid3(35, count).value))
                dtDebitDetail.Rows.Add()
                dtDebitDetail.Rows(i).Item("creditno") = frmdbt.Text6.Text.trim()
                itemPno1 = Val(frmdbt.ListGrid3(18, count).value)
                dtDebitDetail.Rows(i).Item("pno1") = itemPno1
                '#################################################################################################
                dtDebitDetail.Rows(i).Item("quantity") = Val(frmdbt.ListGrid3(5, count).value)
                dtDebitDetail.Rows(i).Item("quantityfree") = Val(frmdbt.ListGrid3(6, count).value)
                dtDebitDetail.Rows(i).Item("amount") = Val(frmdbt.ListGrid3(10, count).value)
                dtDebitDetail.Rows(i).Item("batchtoprint") = (frmdbt.ListGrid3(16, count).value).ToString()
                dtDebitDetail.Rows(i).Item("retinvno") = frmdbt.ListGrid3(19, count).value.ToString()
                If Trim(Replace(frmdbt.ListGrid3(20, count).value.ToString, "/", "")).Trim <> "" Then
                    dtDebitDetail.Rows(i).Item("retinvdate") = Format(CDate(frmdbt.ListGrid3(20, count).value.ToString()), "dd/MM/yyyy")
                Else
                    dtDebitDetail.Rows(i).Item("retinvdate") = DBNull.Value
                End If

                dtDebitDetail.Rows(i).Item("taxamount") = Val(frmdbt.ListGrid3(15, count).value)
                dtDebitDetail.Rows(i).Item("taxtype") = frmdbt.ListGrid3(14, count).value
                dtDebitDetail.Rows(i).Item("godownname") = frmdbt.ListGrid3(17, count).value.ToString()
                ' The line type in column 0 sets the status: Purchase Return gives F, Breakage B,
                ' Expired E and Price Diff. P. Any other text leaves status unset.
                If frmdbt.ListGrid3(0, count).value = "Purchase Return" Then
                    dtDebitDetail.Rows(i).Item("status") = "F"
                Else
                    If frmdbt.ListGrid3(0, count).value = "Breakage" Then
                        dtDebitDetail.Rows(i).Item("status") = "B"
                    Else
                        If frmdbt.ListGrid3(0, count).value = "Expired" Then
                            dtDebitDetail.Rows(i).Item("status") = "E"
                        Else
                            If frmdbt.ListGrid3(0, count).value = "Price Diff." Then
                                dtDebitDetail.Rows(i).Item("status") = "P"
                            End If
                        End If
                    End If
                End If
                dtDebitDetail.Rows(i).Item("rate2") = Val(frmdbt.ListGrid3(11, count).value)
                dtDebitDetail.Rows(i).Item("rate1") = Val(frmdbt.ListGrid3(8, count).value)
                dtDebitDetail.Rows(i).Item("scheme") = frmdbt.ListGrid3(7, count).value.ToString()

                If Trim(Replace(CStr(frmdbt.ListGrid3(3, count).value), "/", "")).Trim <> "" Then
                    ' Expiry is saved as dd/MM/yyyy or MM/yyyy, depending on pms.UseDateInDMY. A
                    ' value that is blank once slashes are removed becomes DBNull.
                    dtDebitDetail.Rows(i).Item("expdate") = Format(CDate(frmdbt.ListGrid3(3, count).value), If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                Else
                    dtDebitDetail.Rows(i).Item("expdate") = DBNull.Value
                End If
                dtDebitDetail.Rows(i).Item("batchno") = frmdbt.ListGrid3(2, count).value
                dtDebitDetail.Rows(i).Item("discount") = Val(frmdbt.ListGrid3(13, count).value)
                dtDebitDetail.Rows(i).Item("discountper") = Val(frmdbt.ListGrid3(9, count).value)
                dtDebitDetail.Rows(i).Item("mrp") = Val(frmdbt.ListGrid3(4, count).value)
                dtDebitDetail.Rows(i).Item("packing") = frmdbt.ListGrid3(12, count).value
                dtDebitDetail.Rows(i).Item("ProductPos") = frmdbt.ListGrid3(35, count).value
                dtDebitDetail.Rows(i).Item("HSNCODE") = frmdbt.ListGrid3(21, count).value

                dtDebitDetail.Rows(i).Item("TYPEOFHSNCODE") = frmdbt.ListGrid3(22, count).value

                '*************************************************************
                dtDebitDetail.Rows(i).Item("PRODUCTNAME") = frmdbt.ListGrid3(1, count).value
                '**************************************************************
                dtDebitDetail.Rows(i).Item("discount1") = frmdbt.ListGrid3(23, count).value
                dtDebitDetail.Rows(i).Item("discount2") = frmdbt.ListGrid3(25, count).value
                dtDebitDetail.Rows(i).Item("discount3") = frmdbt.ListGrid3(27, count).value
                dtDebitDetail.Rows(i).Item("discount4") = frmdbt.ListGrid3(29, count).value
                dtDebitDetail.Rows(i).Item("discount1Amt") = frmdbt.ListGrid3(24, count).value
                dtDebitDetail.Rows(i).Item("discount2Amt") = frmdbt.ListGrid3(26, count).value
                dtDebitDetail.Rows(i).Item("discount3Amt") = frmdbt.ListGrid3(28, count).value
                dtDebitDetail.Rows(i).Item("discount4Amt") = frmdbt.ListGrid3(30, count).value
                dtDebitDetail.Rows(i).Item("Dis1Conv") = frmdbt.ListGrid3(31, count).value
                dtDebitDetail.Rows(i).Item("Dis2Conv") = frmdbt.ListGrid3(32, count).value
                dtDebitDetail.Rows(i).Item("Dis3Conv") = frmdbt.ListGrid3(33, count).value
                dtDebitDetail.Rows(i).Item("Dis4Conv") = frmdbt.ListGrid3(34, count).value
                dtDebitDetail.Rows(i).Item("salerate") = Val(frmdbt.ListGrid3(37, count).value)
                dtDebitDetail.Rows(i).Item("netrate") = Val(frmdbt.ListGrid3(38, count).value)
                dtDebitDetail.Rows(i).Item("OrgRate") = Val(frmdbt.ListGrid3(39, count).value)
                '*********adjust Qty in Stock
                '**************************************************************
                Pno1 = itemPno1
                batchno = frmdbt.ListGrid3(2, count).value
                ' The batch is trimmed and its single quotes are doubled because it is joined
                ' straight into SQL literals. The lookup also trims the stored batch, so padding
                ' on either side does not matter.
                tmpval = batchno.ToString().Trim().Replace("'", "''")

                strselect = "select stock.* from  stock where pno1 =" + Pno1.ToString + " and Trim(batchno) ='" + tmpval + "'"
                cmdreader = New OleDbCommand(strselect, G_OleCon)
                drrdrx = cmdreader.ExecuteReader
                ' Only the first matching stock row is read. Its quantity is the base for the new
                ' value.
                If drrdrx.HasRows = True Then
                    drrdrx.Read()
                    ' With the flag on, purchase return, breakage and expired lines reduce batch
                    ' stock, and godown stock is not touched. With the flag off, only purchase
                    ' returns reduce it, and the godown in column 17 is updated as well. Price
                    ' Diff lines never change existing stock.
                    If LessQtyOnBkgExp Then
                        If (frmdbt.ListGrid3(0, count).value = "Purchase Return" Or frmdbt.ListGrid3(0, count).value = "Breakage") Or frmdbt.ListGrid3(0, count).value = "Expired" Then
                            ' The new quantity is worked out from the value read and written back
                            ' as a fixed number. For example, 50 in stock minus 10 quantity and 2
                            ' free gives 38.
                            Qty1 = drrdrx.Item("quantity") - (Val(frmdbt.ListGrid3(5, count).value) + Val(frmdbt.ListGrid3(6, count).value))
                            deletetransaction = "update stock set quantity=" & Qty1 & " where pno1 =" & Pno1.ToString & " and Trim(batchno) ='" & tmpval & "'"
                            cmdreader = New OleDbCommand(deletetransaction, G_OleCon)
                            cmdreader.ExecuteNonQuery()
                        End If
                    Else
                        If (frmdbt.ListGrid3(0, count).value = "Purchase Return") Then
                            Qty1 = drrdrx.Item("quantity") - (Val(frmdbt.ListGrid3(5, count).value) + Val(frmdbt.ListGrid3(6, count).value))
                            deletetransaction = "update stock set quantity=" & Qty1 & " where pno1 =" & Pno1.ToString & " and Trim(batchno) ='" & tmpval & "'"
                            cmdreader = New OleDbCommand(deletetransaction, G_OleCon)
                            cmdreader.ExecuteNonQuery()

                            If Trim(frmdbt.ListGrid3(17, count).value.ToString) <> "" Then
                                asUpdateGodownStockFromInvoice(frmdbt.ListGrid3(17, count).value.ToString.Trim, Pno1, batchno.Trim, Val(frmdbt.ListGrid3(5, count).value) + Val(frmdbt.ListGrid3(6, count).value), 2, Val(frmdbt.ListGrid3(4, count).value), "")
                            End If
                        End If
                    End If
                Else
                    colonpos = 0
                    ' When no stock row exists for this batch, a new one is created with pno2 one
                    ' higher than the largest for the product. A maximum of 4, for example, gives
                    ' 5.
                    CheckItem = "select max(pno2) as m1  from  stock where pno1 = " & itemPno1.ToString.Trim
                    cmdreader = New OleDbCommand(CheckItem, G_OleCon)
                    drrdrx = cmdreader.ExecuteReader()
                    If drrdrx.HasRows = True Then
                        drrdrx.Read()
                        iRef = drrdrx("m1")
                    End If

                    iRef = iRef + 1


                    Dim ExpDt As String

                    ' A month/year expiry gets "01/" put in front to form a full date on the first
                    ' of the month before it is formatted into the SQL. A blank or unparsable
                    ' value becomes NULL.
                    If IsDBNull(frmdbt.ListGrid3(3, count).value) = False Then
                        If IsDate(frmdbt.ListGrid3(3, count).value) = True Then
                            ExpDate = "01/" & frmdbt.ListGrid3(3, count).value
                            ExpDt = "'#" & Format(Convert.ToDateTime(ExpDate), "yyyy-MM-dd") & "#'"
                        Else
                            ExpDt = "NULL"
                        End If
                    Else
                        ExpDt = "NULL"
                    End If


                    ' The new stock row starts negative for a purchase return, because goods left
                    ' a batch that had no record. For example, 10 plus 2 free gives -12. Other
                    ' line types start at 0.
                    If frmdbt.ListGrid3(0, count).value = "Purchase Return" Then
                        Qty1 = (Val(frmdbt.ListGrid3(5, count).value) + Val(frmdbt.ListGrid3(6, count).value)) * -1
                    Else
                        Qty1 = 0
                    End If

                    ' Apart from scheme, the values are joined into the SQL text. The entry date
                    ' comes from the debit date in MM/dd/yyyy inside # delimiters. Scheme is
                    ' passed as a parameter, and & "" turns Nothing into an empty string.
                    adjuststatement = "insert into stock (pno1,pno2,batchno,expdate,quantity,entdate,purchaserate,netrate,salerate,mrp,scheme) values (" + itemPno1.ToString + "," + iRef.ToString + ",'" & tmpval & "'," & ExpDt & "," & Qty1 & ",#" & Format(CDate(frmdbt.Text1.Text), "MM/dd/yyyy") & "#," & Val(frmdbt.ListGrid3(8, count).value) & "," & Val(frmdbt.ListGrid3(38, count).value) & "," & Val(frmdbt.ListGrid3(37, count).value) & "," & Val(frmdbt.ListGrid3(4, count).value) & ",?)"
                    cmdreader = New OleDbCommand(adjuststatement, G_OleCon)
                    cmdreader.Parameters.AddWithValue("@scheme", frmdbt.ListGrid3(7, count).value & "")
                    cmdreader.ExecuteNonQuery()
                End If
                '*******************************************************************************
                i = i + 1
                ' Update is called after each row. Rows saved earlier are already unchanged, so
                ' each call inserts only the row just added.
                cmdDbtd2.GetInsertCommand()
                dareader1.Update(dtDebitDetail)
            End If
        Next

        ' The party balance is read through a DAO dynaset. A record is found only when pcode
        ' matches the code from Text40.
        querydeleteadj = "select credit,debit from party where pcode=" & no_invoice.ToString()
        mq_crdbt = Db.OpenRecordset(querydeleteadj, Dao.RecordsetTypeEnum.dbOpenDynaset)
        DleteedRec = mq_crdbt.RecordCount

        ' The gross from Text16 is added once to credit and, through the two debit lines, twice to
        ' debit. A gross of 100 raises credit by 100 and debit by 200.
        If DleteedRec > 0 Then
            mq_crdbt.Edit()
            mq_crdbt.Fields("credit").Value = mq_crdbt.Fields("credit").Value + Val(frmdbt.Text16.Text)
            mq_crdbt.Fields("debit").Value = mq_crdbt.Fields("debit").Value + Val(frmdbt.Text16.Text)
            mq_crdbt.Fields("debit").Value = mq_crdbt.Fields("debit").Value + Val(frmdbt.Text16.Text)
            mq_crdbt.Update()
        End If
        mq_crdbt.Close()

        strquerydeleteadj = "select * from debit where creditno='" & billprefix & "'"
        ' The adjustments held in LabelAdj are saved under the debit number as the debit
        ' adjustment type.
        Sk_SaveBillAdjDetail(billprefix.ToString, frmdbt.LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT)

        '******************************IT WILL ALLOW TO ADD MULTIPLE UNITS********************************

        Dim objMultiUnit As New pmsClsMultiUnit_UC
        ' The multi-unit data is saved with mode 0 when the Accept caption is shown and mode 1
        ' otherwise. The other arguments are the same in both cases.
        If frmdbt.Command2.Text = "&Accept" Then
            objMultiUnit.dmAcceptMultiUnit(frmdbt.dtMUnitdbt, frmdbt.Text6.Text, 0, 31301, 1, False)
        Else
            objMultiUnit.dmAcceptMultiUnit(frmdbt.dtMUnitdbt, frmdbt.Text6.Text, 1, 31301, 1, False)
        End If

        '*************************************************************************************************
        If frmdbt.cmdAddlInfo.Visible = True Then
            Sk_Mod_Req_Globalfunction.asSaveOtherInfoForm(pmsFrmOInfoDbt, frmdbt.Text6.Text, "DBT", 1)
        End If

        ' The XML is built last, after every table write for this number has run.
        Call dmCreateDebitXml(frmdbt.Text6.Text)


        ' These resets only touch locals and change nothing outside the method. userLogProduct is
        ' ByRef and is not reset, so the caller keeps the list built above.
        billno = ""
        colonpos = 0
        pno2 = 0
        itemPno1 = 0
        iRef = 0
        companyName = Nothing
        count = 0
        Pno1 = 0
        DleteedRec = 0
        strquerydeleteadj = Nothing
        DleteedRec = 0
        Qty1 = Nothing
        dublicate3 = False
        CheckItem = Nothing
        product = Nothing
        deletetransaction = Nothing
        ExpDate = Nothing
        querydeleteadj = Nothing
        OrgBill = Nothing
        mq_crdbt = Nothing
        billno = Nothing
        tmpval = Nothing
        mq = Nothing
        i = 0
        strselect = Nothing
        S_DiscountChange = Nothing
        companyName = Nothing
        iRef = 0
        batchnotoadd = Nothing
        deletetransaction1 = Nothing
        deletecommand = Nothing
        adjuststatement = Nothing
        Active = Nothing
        companyName = Nothing
        deletetransaction = Nothing
        cmdDebitAddl = Nothing
        cmdDbtd2 = Nothing
        cmdDbtd1 = Nothing
        dtDebit = Nothing
        dtDebitDetail = Nothing
        dadebitAddl = Nothing
        dadebitdetail = Nothing
        dareader1 = Nothing
        cmdreader = Nothing
        Sq = Nothing
        dbreader = Nothing
        dtreader = Nothing
        billprefix = Nothing
        no_invoice = 0
        mq_remqty = Nothing
        AdjRec = Nothing
        DleteedRec = Nothing
        strquerydeleteadj = Nothing
        Qty1 = Nothing
        dublicate3 = Nothing
        OrgBill = Nothing
        colonpos = Nothing
        billno = Nothing
        linval = Nothing
        tmpval = Nothing
        infoData = Nothing
        infoData1 = Nothing
        inforow = Nothing
        u = Nothing
        newremark = Nothing
        newphrase = Nothing
        strArray = Nothing
        tcount = Nothing

    End Sub


End Module
