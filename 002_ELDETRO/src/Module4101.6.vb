' Builds and shows a day-by-day running ledger for one party, from the company's year-start date
' up to a given date. PartyLedgerReplacein first loads every relevant document table for that
' party and date range into a DataSet, plus the company and parameter rows. It then walks the
' range one day at a time, appending display rows to an in-memory table while a single running
' balance is updated in a fixed order of document types. At the end it adds a total row and shows
' the table in a modal grid form owned by the caller's form.
#Region "Imports"
Imports System.Data.OleDb

Imports PMSWNET.KbModCommonForAll
#End Region

Partial Module Module4101



    ''' <summary>
    ''' asFrm is only used as the owner of the modal dialog; PartyName is used for the empty-name
    ''' exit and the captions, while pcode selects every row that is read; invDate becomes the last
    ''' day of the range.
    ''' </summary>
    Public Sub PartyLedgerReplacein(ByRef asFrm As Object, ByVal PartyName As String, ByVal pcode As Integer, ByVal invDate As String)
        ' With Resume Next, a failing statement is skipped and execution continues, so a failed
        ' query leaves its table empty and the ledger is still built from whatever did load.
        On Error Resume Next
        Dim cDateTemp As DateTime = Now
        Dim billType As String = String.Empty
        Dim i As Integer
        Dim stDocNo As String = String.Empty
        Dim stDocNo2 As String = String.Empty
        Dim disc As Integer
        Dim j As Integer
        Dim stPname As String = String.Empty
        Dim dvPname As DataView

        Dim stMno As String = String.Empty
        Dim narr As String = String.Empty
        Dim tem As String = String.Empty
        Dim [cDate] As DateTime
        Dim sumInvamt As Double = 0
        Dim sumpayamt As Double = 0
        Dim dvDBCr(7) As String
        Dim ind As Integer
        Dim opBal As Double
        Dim headName() As String
        Dim dtQS As New DataTable

        ' An empty party name ends the routine before any data is read.
        tem = PartyName
        If tem = "" Then Exit Sub
        ind = pcode

        ' When PartyTableAll has no rows, KbPartyThreadTsk is called before any party lookup so
        ' the filters below have data to work on.
        If PartyTableAll.Rows.Count = 0 Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If
        Dim dt6 As New DataTable
        Dim dv6 As DataView
        dv6 = PartyTableAll.DefaultView
        ' dt6 is copied out with ToTable before the view's filter is reused, because dvPname below
        ' is the same DefaultView object and re-filtering it would otherwise change these rows;
        ' pcodes 2, 6 and 3 supply the ledger-head names printed for purchases, debit notes, and
        ' sales/credit notes.
        dv6.RowFilter = "pcode=2 or pcode=6 or pcode=3 or pcode=7"
        dt6 = dv6.ToTable()
        dvPname = PartyTableAll.DefaultView
        ' dvPname stays bound to PartyTableAll.DefaultView and is re-filtered later to look up
        ' counterpart names, so its filter is not stable after the money-detail section runs.
        dvPname.RowFilter = "pcode=" & ind.ToString()
        If dvPname.Count = 0 Then Exit Sub
        Dim accType As Integer = dvPname(0).Item("accounttype")
        ' Parties whose accounttype is any of these six values get no ledger; the routine exits
        ' silently.
        If accType = 8 Or accType = 9 Or accType = 10 Or accType = 12 Or accType = 13 Or accType = 20 Then
            Exit Sub
        End If

        stPname = dvPname(0).Item("pname")
        Dim dtCompany As New DataTable
        Dim dtPara As New DataTable
        Dim qrStr As String = String.Empty
        Dim OleDAdapter As New System.Data.OleDb.OleDbDataAdapter
        ' Only the first company row is read, for its yearfrom start date; the parameter row
        ' supplies the report words used as document-number prefixes.
        qrStr = "select * from [company]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, ADOStrcnn)
        OleDAdapter.Fill(dtCompany)
        OleDAdapter.Dispose()

        qrStr = "Select * from parameter"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, ADOStrcnn)
        OleDAdapter.Fill(dtPara)
        OleDAdapter.Dispose()

        cdt1 = dtCompany.Rows(0).Item("yearfrom")
        ' The end of the range is the passed invoice date, stored as dd/MM/yyyy text and read back
        ' with CDate for the loop bound.
        cdt2 = Format(CDate(invDate), "dd/MM/yyyy")
        Dim ds As New DataSet
        Dim dtSale As New DataTable

        Dim cnSale As New OleDbConnection
        Dim s1 As String = String.Empty
        ' s1 is an Access date-range fragment, for example " #04-01-2023# And #03-31-2024# ",
        ' reused in every BETWEEN clause below.
        s1 = " #" & Format(cdt1, "MM-dd-yyyy") & "#" & " And #" & Format(cdt2, "MM-dd-yyyy") & "# "
        cnSale.ConnectionString = ADOStrcnn
        cnSale.Open()

        ' Every document query is filtered by both date range and party code and ordered by date
        ' then number, so rows inside a day come out in number order.
        qrStr = "Select invno, invdate, gross, remarks from sale where invdate between " & s1 & " And pcode = " & ind.ToString().Trim() & " order by [invdate],[invno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        dtSale.TableName = "Sale"
        OleDAdapter.Fill(dtSale)
        ds.Tables.Clear()
        ds.Tables.Add(dtSale)
        Dim dtwsale As New DataTable
        dtwsale.Clear()
        dtwsale = New DataTable
        dtwsale.TableName = "Wholesale"
        qrStr = "Select invno, invdate, gross, remarks from wholesale where invdate between " & s1 & " And pcode = " & ind.ToString().Trim() & " order by [invdate],[invno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtwsale)
        ds.Tables.Add(dtwsale)
        Dim dtCredit As New DataTable
        dtCredit.Clear()
        dtCredit = New DataTable
        dtCredit.TableName = "Credit"
        ' Credit and debit notes keep their date in creditdate and their number in creditno, and
        ' both are loaded with all columns.
        qrStr = "Select credit.* from credit where creditdate between " & s1 & " And pcode = " & ind.ToString().Trim() & " order by [creditdate],[creditno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtCredit)
        ds.Tables.Add(dtCredit)

        Dim dtDebit As New DataTable
        dtDebit.Clear()
        dtDebit = New DataTable
        dtDebit.TableName = "Debit"
        qrStr = "Select debit.* from debit where creditdate between " & s1 & " And pcode = " & ind.ToString().Trim() & " order by [creditdate],[creditno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtDebit)
        ds.Tables.Add(dtDebit)
        Dim dtToutput As New DataTable
        dtToutput.Clear()
        dtToutput = New DataTable
        dtToutput.TableName = "Tout"
        ' Transfer-out and transfer-in rows are included only when postinginaccount is True.
        qrStr = "Select invno, invdate, gross, remarks from transferout where invdate between " & s1 & " And postinginaccount = True And pcode = " & ind.ToString().Trim() & " Order by [invdate],[invno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtToutput)
        ds.Tables.Add(dtToutput)

        Dim dtMoney As New DataTable
        Dim dtVoucher As New DataTable
        Dim dtJournal As New DataTable
        dtMoney.TableName = "dtMoney"
        dtVoucher.TableName = "dtVoucher"
        dtJournal.TableName = "dtJournal"
        Dim dtMoneyDetail As New DataTable
        dtMoneyDetail.Clear()
        dtMoneyDetail = New DataTable
        dtMoneyDetail.TableName = "MoneyDetails"

        ' The self-join returns every line of any entry (same mno) that has at least one line for
        ' this party, so the opposite-side line is available later to name the other account; the
        ' detail loop keeps only this party's own lines.
        qrStr = "SELECT moneydetail.mno,moneydetail.mdate, moneydetail.cramount, moneydetail.dramount,moneydetail.pcode,moneydetail.acctype " & _
                " FROM moneydetail INNER JOIN moneydetail AS md1 ON moneydetail.mno = md1.mno" & _
                " WHERE md1.pcode=" & ind.ToString() & " And md1.mdate Between " & s1 & " ORDER BY moneydetail.mdate, moneydetail.mno"

        billType = String.Empty
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtMoneyDetail)
        ds.Tables.Add(dtMoneyDetail)

        ' The header tables are filtered only by date, not by party, and are used solely to fetch
        ' the narration for an entry number.
        qrStr = "select mno, mdate, narration from [money] where mdate between " & s1
        OleDAdapter.Dispose()
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtMoney)


        Dim dtVoucherDetails As New DataTable
        dtVoucherDetails.Clear()
        dtVoucherDetails = New DataTable
        dtVoucherDetails.TableName = "VoucherDetails"

        qrStr = "SELECT voucherdetail.mno,voucherdetail.mdate, voucherdetail.cramount, voucherdetail.dramount,voucherdetail.pcode,voucherdetail.acctype" & _
                " FROM voucherdetail INNER JOIN voucherdetail AS md1 ON voucherdetail.mno = md1.mno" & _
                " WHERE md1.pcode=" & ind.ToString() & " And md1.mdate Between " & s1 & " ORDER BY voucherdetail.mdate, voucherdetail.mno"

        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtVoucherDetails)
        ds.Tables.Add(dtVoucherDetails)
        qrStr = "select mno, mdate, narration from [voucher]  where mdate between " & s1
        OleDAdapter.Dispose()
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtVoucher)

        Dim dtJournalDetails As New DataTable
        dtJournalDetails.Clear()
        dtJournalDetails = New DataTable
        dtJournalDetails.TableName = "JournalDetails"
        qrStr = "SELECT journaldetail.mno,journaldetail.mdate, journaldetail.cramount, journaldetail.dramount,journaldetail.pcode,journaldetail.acctype" & _
            " FROM journaldetail INNER JOIN journaldetail AS md1 ON journaldetail.mno = md1.mno" & _
            " WHERE md1.pcode=" & ind.ToString() & " And md1.mdate Between " & s1 & " ORDER BY journaldetail.mdate, journaldetail.mno"

        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtJournalDetails)
        ds.Tables.Add(dtJournalDetails)
        qrStr = "select mno, mdate, narration from [journal]  where mdate between " & s1
        OleDAdapter.Dispose()
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtJournal)


        Dim dtPurchase As New DataTable
        dtPurchase.Clear()
        dtPurchase = New DataTable
        dtPurchase.TableName = "Purchase"
        ' Purchases and transfer-ins carry both gross and invamt; the particulars show gross while
        ' the ledger amount uses invamt.
        qrStr = "Select sno, sdate, gross, invamt, remarks from purchase where sdate between " & s1 & " And pcode = " & ind.ToString().Trim() & " order by [sdate],[sno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtPurchase)
        ds.Tables.Add(dtPurchase)

        Dim dtTinput As New DataTable
        dtTinput.Clear()
        dtTinput = New DataTable
        dtTinput.TableName = "Tin"
        qrStr = "Select sno, sdate, gross, invamt, remarks from transferin where sdate between " & s1 & " And postinginaccount = True And pcode = " & ind.ToString().Trim() & " order by [sdate],[sno]"
        OleDAdapter = New System.Data.OleDb.OleDbDataAdapter(qrStr, cnSale)
        OleDAdapter.Fill(dtTinput)
        ds.Tables.Add(dtTinput)

        ' All nine output columns are strings because amounts are pre-formatted and balances carry
        ' a Dr./Cr. suffix; column indexes 0–8 used below follow this order.
        Dim dtQuery As New DataTable
        dtQuery.Columns.Add(New DataColumn("Date", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Particulars", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("No.", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Debit Amt.", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Credit Amt.", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Balance", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Narration", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Entry NO", GetType(System.String)))
        dtQuery.Columns.Add(New DataColumn("Entry Type", GetType(System.String)))


        ' The opening balance is debit opening minus credit opening for this party, so a positive
        ' value means Dr. and a negative one Cr.
        opBal = PartyTableAll.Compute("sum(dropening)-sum(cropening)", "pcode=" & ind.ToString)
        Dim dv As DataView

        Dim stDate As New DateTime
        stDate = CDate(cdt1)
        Dim rowcount As Integer = 0
        Dim DR1 As DataRow
        ' The opening row is added first and is always present, which is why the Rows.Count check
        ' before display always passes.
        DR1 = dtQuery.NewRow()
        dtQuery.Rows.Add(DR1)
        DR1(1) = "Op. Bal. :"
        ' Here a zero balance shows as "0.00 Dr.", while every later row uses opBal > 0, so a zero
        ' balance after a posting shows as "0.00 Cr.".
        If (opBal >= 0) Then
            DR1(5) = Format(opBal, "########0.00") & " Dr."
        ElseIf (opBal < 0) Then
            DR1(5) = Format((opBal * -1), "########0.00") & " Cr."

        End If
        Dim ccount As Integer = 2
        Dim temp As String = "Purchase: " & Format(Now, "hh:mm:ss")
        ' Each pass handles one calendar day in a fixed order: purchases, transfer-ins, debit
        ' notes, sales, wholesales, transfer-outs, credit notes, then money receipts, vouchers and
        ' journals; the running balance follows that order within a day.
        While (stDate <= CDate(cdt2))
            dtPurchase = New DataTable

            stDocNo = " "
            stDocNo2 = " "
            ' Pass 1 reads purchases with prefix PUR-, pass 2 reads transfer-ins with the
            ' parameter's tinreportword followed by a hyphen.
            For i = 1 To 2
                If i = 1 Then
                    dtPurchase = ds.Tables("Purchase")
                    stDocNo = "PUR-"
                    stDocNo2 = "purchasedetail"
                ElseIf i = 2 Then
                    dtPurchase = ds.Tables("Tin")
                    stDocNo = dtPara.Rows(0).Item("tinreportword").ToString & "-"
                    stDocNo2 = "transferindetail"
                End If
                dv = dtPurchase.DefaultView
                ' The view filter only serves as a quick test for whether any row falls on this
                ' day; the rows themselves are then found by scanning the full table and comparing
                ' dates.
                dv.RowFilter = "sdate=#" & Format(CDate(stDate), "MM/dd/yyyy") & "#"
                If dv.Count = 0 Then
                    GoTo nx
                End If
                For Each dr As DataRow In dtPurchase.Rows
                    If dr.Item("sdate") = CDate(stDate) Then
                        DR1 = dtQuery.NewRow()
                        dtQuery.Rows.Add(DR1)
                        DR1.Item(0) = Format(CDate(stDate), "dd/MM/yyyy")
                        ' The particulars text takes the name of the pcode 2 head from dt6; if no
                        ' such row exists the column stays empty.
                        For kk = 0 To dt6.Rows.Count - 1
                            If dt6.Rows(kk).Item("pcode") = 2 Then
                                DR1.Item(1) = dt6.Rows(kk).Item("pname").ToString.Trim & " (" & Format(dr.Item("gross"), "#########0.00") & " )"
                            Else

                            End If
                        Next
                        DR1.Item(2) = stDocNo & dr.Item("sno").ToString.Trim
                        DR1.Item(4) = Format(dr.Item("invamt"), "########0.00")
                        DR1.Item(3) = ""
                        sumpayamt = sumpayamt + dr.Item("invamt")
                        ' Purchases are credits to the party: with an opening balance of 500 Dr.
                        ' and a purchase invamt of 800, opBal becomes -300 and the row shows
                        ' "300.00 Cr.".
                        opBal = opBal - dr.Item("invamt")
                        If opBal > 0 Then
                            DR1(5) = Format(opBal, "########0.00") & " Dr."
                        Else
                            DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
                        End If
                        DR1(6) = dr.Item("remarks")

                    End If
                Next
nx:
            Next
            temp = temp & vbCrLf & "Debit: " & Format(Now, "hh:mm:ss")
            dtPurchase = New DataTable
            dtPurchase = ds.Tables("Debit")
            ' The previous view's filter is cleared before dv is rebound, so the Purchase and Tin
            ' tables are not left filtered to this day.
            dv.RowFilter = ""
            dv = dtPurchase.DefaultView
            dv.RowFilter = "creditdate=#" & Format(CDate(stDate), "MM/dd/yyyy") & "#"
            If dv.Count = 0 Then
                GoTo nx2
            End If
            ' Debit notes add gross to both the debit total and the running balance, and the pcode
            ' 6 head's name supplies the particulars.
            For Each dr As DataRow In dtPurchase.Rows
                If dr.Item("creditdate") = CDate(stDate) Then
                    DR1 = dtQuery.NewRow()
                    dtQuery.Rows.Add(DR1)
                    DR1.Item(0) = Format(CDate(stDate), "dd/MM/yyyy")

                    For kk = 0 To dt6.Rows.Count - 1

                        If dt6.Rows(kk).Item("pcode") = 6 Then
                            DR1.Item(1) = dt6.Rows(kk).Item("pname").ToString.Trim & " (" & Format(dr.Item("gross"), "#########0.00") & " )"
                        Else

                        End If
                    Next
                    DR1.Item(2) = "DBT - " & dr.Item("creditno").ToString.Trim
                    DR1.Item(4) = Format(dr.Item("gross"), "########0.00")
                    sumInvamt = sumInvamt + dr.Item("gross")
                    DR1.Item(3) = ""
                    opBal = opBal + dr.Item("gross")
                    If opBal > 0 Then
                        DR1(5) = Format(opBal, "########0.00") & " Dr."
                    Else
                        DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
                    End If
                    DR1(6) = dr.Item("remarks")
                End If
            Next
nx2:
            temp = temp & vbCrLf & "sale: " & Format(Now, "hh:mm:ss")
            dtPurchase = New DataTable
            stDocNo = " "
            stDocNo2 = " "
            ' Pass 1 is retail sales, pass 2 wholesale with prefix WHL-, pass 3 transfer-outs with
            ' the toutreportword prefix.
            For i = 1 To 3
                If i = 1 Then
                    dtPurchase = ds.Tables("Sale")
                    ' An empty salereportword gives sale numbers with no prefix at all, rather
                    ' than a lone hyphen.
                    If Len(dtPara.Rows(0).Item("salereportword").ToString) > 0 Then
                        stDocNo = dtPara.Rows(0).Item("salereportword").ToString & "-"
                    Else
                        stDocNo = ""
                    End If
                    stDocNo2 = "saledetail"
                ElseIf i = 2 Then
                    dtPurchase = ds.Tables("Wholesale")
                    stDocNo = "WHL-"
                    stDocNo2 = "wholesaledetail"
                ElseIf i = 3 Then
                    dtPurchase = ds.Tables("Tout")
                    stDocNo = dtPara.Rows(0).Item("toutreportword").ToString & "-"
                    stDocNo2 = "transferoutdetail"
                End If
                dv.RowFilter = ""
                dv = dtPurchase.DefaultView
                dv.RowFilter = "invdate=#" & Format(CDate(stDate), "MM/dd/yyyy") & "#"


                ' This block has no empty-day skip, but the date comparison inside still limits it
                ' to rows on the current day.
                For Each dr As DataRow In dtPurchase.Rows
                    If dr.Item("invdate") = CDate(stDate) Then
                        DR1 = dtQuery.NewRow()
                        dtQuery.Rows.Add(DR1)
                        DR1.Item(0) = Format(CDate(stDate), "dd/MM/yyyy")
                        For kk = 0 To dt6.Rows.Count - 1

                            If dt6.Rows(kk).Item("pcode") = 3 Then
                                DR1.Item(1) = "To - " & dt6.Rows(kk).Item("pname").ToString.Trim & " (" & Format(dr.Item("gross"), "########0.00") & ")"
                            Else

                            End If
                        Next
                        DR1.Item(2) = stDocNo & dr.Item("invno").ToString.Trim
                        DR1.Item(4) = ""
                        DR1.Item(3) = Format(dr.Item("gross"), "########0.00")
                        sumInvamt = sumInvamt + dr.Item("gross")
                        ' Sales are debits to the party: gross goes into the Debit Amt. column,
                        ' the debit total and the running balance.
                        opBal = opBal + dr.Item("gross")
                        If opBal > 0 Then
                            DR1(5) = Format(opBal, "########0.00") & " Dr."
                        Else
                            DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
                        End If
                        DR1(6) = dr.Item("remarks")
                        ' Only sale-type rows fill Entry NO and Entry Type, with the type set to
                        ' "0"; column 8 is hidden in the grid.
                        DR1(7) = dr.Item("invno")
                        DR1(8) = "0"
                    End If
                Next
            Next
            'credit
            temp = temp & vbCrLf & "Credit: " & Format(Now, "hh:mm:ss")
            dtPurchase = New DataTable
            dtPurchase = ds.Tables("Credit")
            dv.RowFilter = ""
            dv = dtPurchase.DefaultView
            dv.RowFilter = "creditdate=#" & Format(CDate(stDate), "MM/dd/yyyy") & "#"
            If dv.Count = 0 Then
                GoTo nx1
            End If

            For Each dr As DataRow In dtPurchase.Rows
                If dr.Item("creditdate") = CDate(stDate) Then
                    DR1 = dtQuery.NewRow()
                    dtQuery.Rows.Add(DR1)
                    DR1.Item(0) = Format(CDate(stDate), "dd/MM/yyyy")
                    For kk = 0 To dt6.Rows.Count - 1

                        ' Credit notes use the same pcode 3 head as sales but prefix its name with
                        ' "By - " instead of "To - ".
                        If dt6.Rows(kk).Item("pcode") = 3 Then
                            DR1.Item(1) = "By - " & dt6.Rows(kk).Item("pname").ToString.Trim & " (" & Format(dr.Item("gross"), "########0.00") & ")"
                        Else

                        End If
                    Next

                    DR1.Item(2) = "CDT - " & dr.Item("creditno").ToString.Trim
                    DR1.Item(4) = Format(dr.Item("gross"), "########0.00")
                    sumpayamt = sumpayamt + dr.Item("gross")
                    DR1.Item(3) = ""

                    ' A credit note reduces the balance and adds to the credit total, mirroring
                    ' the sale case.
                    opBal = opBal - dr.Item("gross")
                    If opBal > 0 Then
                        DR1(5) = Format(opBal, "########0.00") & " Dr."
                    Else
                        DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
                    End If
                    DR1(6) = dr.Item("remarks")
                End If
            Next
nx1:
            temp = temp & vbCrLf & "Money: " & Format(Now, "hh:mm:ss")
            dtPurchase = New DataTable
            stDocNo = " "
            stDocNo2 = " "
            Dim dvBankRec As DataView
            Dim dtrecs As DataTable
            dtrecs = New DataTable
            ' The three passes handle money receipts (MRT-), vouchers (VHR-) and journals (JRL-),
            ' which share the same detail layout: mno, mdate, cramount, dramount, pcode and
            ' acctype.
            For i = 1 To 3
                If i = 1 Then
                    dtPurchase = ds.Tables("MoneyDetails")
                    stDocNo2 = "moneydetail"
                    stDocNo = "MRT-"
                ElseIf i = 2 Then
                    dtPurchase = ds.Tables("VoucherDetails")
                    stDocNo2 = "voucherdetail"
                    stDocNo = "VHR-"
                ElseIf i = 3 Then
                    dtPurchase = ds.Tables("JournalDetails")
                    stDocNo2 = "journaldetail"
                    stDocNo = "JRL-"
                End If
                dv.RowFilter = ""
                dv = dtPurchase.DefaultView
                dv.RowFilter = "mdate=#" & Format(CDate(stDate), "MM/dd/yyyy") & "#"
                If dv.Count = 0 Then
                    GoTo nx11
                End If

                For Each dr As DataRow In dtPurchase.Rows
                    Dim stDateRec As DateTime = CDate(dr("mdate"))
                    If stDateRec = CDate(stDate) Then
                        ' Only this party's own lines create rows; the other lines fetched by the
                        ' self-join are used only to find the opposite account.
                        If dr.Item("pcode") = ind Then
                            DR1 = dtQuery.NewRow()
                            dtQuery.Rows.Add(DR1)
                            DR1.Item(0) = Format(CDate(stDate), "dd/MM/yyyy")
                            DR1.Item(2) = stDocNo & dr.Item("mno").ToString.Trim
                            stMno = dr.Item("mno").ToString.Trim
                            ' dvBankRec is the same DefaultView as dv, so changing its filter by
                            ' mno also replaces the day filter; the loop is unaffected because it
                            ' walks dtPurchase.Rows directly.
                            dvBankRec = dtPurchase.DefaultView
                            ' For a Dr line of this party, the entry's Cr line names the other
                            ' account; the dramount is added to the debit total and the balance,
                            ' and Val treats a null amount as 0.
                            If dr("acctype").ToString.ToUpper = "DR" Then
                                dvBankRec.RowFilter = ""
                                dvBankRec.RowFilter = "mno='" & stMno.Trim & "' and acctype = 'Cr'"
                                dvPname.RowFilter = ""
                                ' The first matching opposite-side line is taken, so an entry with
                                ' several lines on that side shows only one name.
                                dvPname.RowFilter = "pcode=" & dvBankRec(0).Item("pcode")
                                DR1.Item(1) = dvPname(0).Item("pname")
                                DR1.Item(4) = ""
                                sumInvamt += Val(dr("dramount").ToString)
                                DR1.Item(3) = Format(dr.Item("dramount"), "########0.00")
                                opBal += Val(dr("dramount").ToString)

                            Else
                                ' A Cr line mirrors the Dr case: the Dr counterpart is named with
                                ' "By ", and cramount goes to the credit column and is subtracted
                                ' from the balance; a line with any other acctype adds a row with
                                ' no amount.
                                If UCase(dr.Item("acctype")) = "CR" Then
                                    dvBankRec.RowFilter = ""
                                    dvBankRec.RowFilter = "mno='" & stMno.Trim & "' and acctype = 'Dr'"
                                    dvPname.RowFilter = ""
                                    dvPname.RowFilter = "pcode=" & dvBankRec(0).Item("pcode")
                                    DR1.Item(1) = "By " & dvPname(0).Item("pname")
                                    DR1.Item(4) = Format(dr.Item("cramount"), "########0.00")
                                    sumpayamt += Val(dr("cramount").ToString)
                                    DR1.Item(3) = ""
                                    opBal -= Val(dr("cramount").ToString)
                                End If
                            End If

                            If opBal > 0 Then
                                DR1(5) = Format(opBal, "########0.00") & " Dr."
                            Else
                                DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
                            End If

                            ' The header table is chosen by the same pass index i, so each detail
                            ' source takes its narration from its own header table.
                            Dim dvMoneyNar As DataView
                            If i = 1 Then

                                dvMoneyNar = dtMoney.DefaultView

                            ElseIf i = 2 Then

                                dvMoneyNar = dtVoucher.DefaultView

                            ElseIf i = 3 Then

                                dvMoneyNar = dtJournal.DefaultView

                            End If

                            ' Narration is matched by entry number only, and the header tables
                            ' were already limited to the ledger's date range; no match leaves the
                            ' narration blank.
                            dvMoneyNar.RowFilter = "mno='" & stMno & "'"
                            If dvMoneyNar.Count > 0 Then
                                DR1(6) = dvMoneyNar(0).Item("narration").ToString
                            Else
                                DR1(6) = ""
                            End If

                            ' The header filter is cleared so the next lookup starts from the
                            ' whole table.
                            dvMoneyNar.RowFilter = ""

                        End If
                    End If
                Next
nx11:
            Next

            ' The loop ends once stDate passes the end date, so a start date later than the end
            ' date gives only the opening and total rows.
            stDate = stDate.AddDays(1)
        End While
        ' A blank separator row is added, then a second row that becomes the totals row.
        DR1 = dtQuery.NewRow()
        dtQuery.Rows.Add(DR1)
        DR1 = dtQuery.NewRow()
        dtQuery.Rows.Add(DR1)

        DR1.Item(1) = "Total : "
        ' The totals are the sums of debit and credit postings only; the opening balance is not
        ' part of them, but the final balance does include it.
        DR1.Item(3) = Format(sumInvamt, "########0.00")
        DR1.Item(4) = Format(sumpayamt, "########0.00")

        If opBal > 0 Then
            DR1(5) = Format(opBal, "########0.00") & " Dr."
        Else
            DR1(5) = Format(opBal * -1, "########0.00") & " Cr."
        End If

        ' A new form is created each time and gets dtQuery as its grid source; setting the widths
        ' and alignment depends on the column order fixed above.
        If dtQuery.Rows.Count > 0 Then
            Dim fg1 As New pmsFrmFormInformations
            fg1.DG.DataSource = Nothing
            fg1.DG.Rows.Clear()
            fg1.DG.DataSource = dtQuery
            fg1.DG.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            fg1.DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            fg1.DG.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            fg1.DG.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            fg1.DG.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            fg1.DG.Columns(1).Width = 200
            fg1.DG.Columns(2).Width = 100
            fg1.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            fg1.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            fg1.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            fg1.DG.Columns(8).Visible = False
            For i = 0 To fg1.DG.Columns.Count - 1
                ' Sorting is turned off on every column so the rows keep their date order and the
                ' running balance stays readable.
                fg1.DG.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            fg1.Text = "Ledger Of: " & PartyName
            Dim timerDiff As Integer = DateDiff(DateInterval.Second, cDateTemp, Now)
            ' The status text gives the record count as the grid's row count minus two.
            fg1.tssMsg.Text = "Ledger Of " & PartyName & "  (" & (dtQuery.Rows.Count - 2).ToString & " records)"
            ' ShowDialog blocks until the user closes the ledger, with asFrm as the owner.
            fg1.ShowDialog(asFrm)

        End If
    End Sub


End Module
