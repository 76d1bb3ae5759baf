' Builds the SMS text for one document picked from a grid and shows it in a message box as a
' preview. A click in the grid's second column reads the third cell of that row and passes it to
' the builder for the document kind chosen in cmb_PrintType. Each builder shown here reads the
' header and party row over the shared OleDb connection G_con1. It formats dates, amounts and, if
' an SMS template asks for it, the party balance. It then passes everything by position to
' asSendSMSFromInvoices, or to asSendMAILFromInvoices when WhatToDo is 1 or 2. Only the sale
' builder creates G_con1 from G_Con, so the money builder needs it to exist already.
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Any failing line is skipped. A header click (row index -1) or an empty cell leaves
        ' SiriesName empty, so the builder finds no record and no error is raised.
        On Error Resume Next
        If e.ColumnIndex = 1 Then


            Dim SiriesName As String = String.Empty
            ' The third cell's value is the key the builders match against the document number
            ' (invno or mno).
            SiriesName = DataGridView1.Rows(e.RowIndex).Cells(2).Value.ToString

            ' The global flag is set before any builder runs, so code called from the builders can
            ' see it.
            UseSMS = True
            Dim msgReportToDisplay As String = String.Empty

            ' The combo text is upper-cased, so "Sale" and "SALE" both match. Text matching none
            ' of these branches leaves msgReportToDisplay empty, and the box then shows only the
            ' heading and the rule.
            If (cmb_PrintType.Text.ToUpper = "SALE") Then
                ' WhatToDo 0 selects the SMS path, which is the only path that returns text.
                ' makefile True is passed straight on to asSendSMSFromInvoices.
                msgReportToDisplay = asSMSForSale(SiriesName, True, 0)
            ElseIf (cmb_PrintType.Text.ToUpper = "MONEY") Then
                msgReportToDisplay = asSMSForMoney(SiriesName, True, 0)
            ElseIf (cmb_PrintType.Text.ToUpper = "TRANSFER OUT") Then
                msgReportToDisplay = asSMSForTOUT(SiriesName, True, 0)
            ElseIf (cmb_PrintType.Text.ToUpper = "CREDIT NOTE") Then
                msgReportToDisplay = asSMSForCredit(SiriesName, True, 0)
            ElseIf (cmb_PrintType.Text.ToUpper = "QUOTATION") Then
                msgReportToDisplay = asSMSForQuotation(SiriesName, True, 0)

            ElseIf (cmb_PrintType.Text.ToUpper = "VOUCHER") Then
                msgReportToDisplay = asSMSForVoucher(SiriesName, True, 0)
            End If

            ' The rule of 85 dashes separates the heading from the message. A builder that exits
            ' early returns Nothing, which joins here as an empty string.
            MsgBox("SMS To Be Sent For " & cmb_PrintType.Text & vbCrLf & vbCrLf & StrDup(85, "-") & vbCrLf & msgReportToDisplay)

        End If

    End Sub


    ''' <summary>
    ''' Returns the SMS text only when WhatToDo is 0. For other values the result is left unset, so
    ''' it is Nothing.
    ''' </summary>
    Private Function asSMSForSale(ByVal invno As String, ByVal makefile As Boolean, Optional ByVal WhatToDo As Integer = 0) As String

        Dim qunt As String = String.Empty

        '----------------------------------------- INVOICE DATA
        '--------for SMS 
        Dim TitleForPrint1 As String = String.Empty
        Dim TitleForPrint2 As String = String.Empty
        Dim TitleForPrint3 As String = String.Empty
        Dim TitleForPrint47 As String = String.Empty
        Dim TitleForPrint49 As String = String.Empty
        Dim foot1 As String = String.Empty
        Dim foot2 As String = String.Empty
        Dim foot3 As String = String.Empty
        Dim foot4 As String = String.Empty
        Dim foot5 As String = String.Empty
        Dim foot6 As String = String.Empty
        Dim Bal As String = String.Empty

        Dim bscode As Integer
        Dim st As String = String.Empty
        Dim subt As Double
        Dim adjst As String = String.Empty

        Dim bName As String = String.Empty
        Dim smanname As String = String.Empty

        Dim bAddress As String = String.Empty
        Dim b As Object = Nothing
        Dim c As Object = Nothing
        Dim d As Object = Nothing
        Dim phone1 As String = String.Empty
        Dim phone2 As String = String.Empty
        Dim phone3 As String = String.Empty
        Dim maction As String = String.Empty
        Dim fo As String = String.Empty
        Dim bcity As String = String.Empty
        Dim bstate As String = String.Empty
        Dim bpin As String = String.Empty
        Dim BSTNO As String = String.Empty
        Dim CSTNO As String = String.Empty
        Dim fax As String = String.Empty
        Dim email As String = String.Empty
        Dim DLNO As String = String.Empty

        Dim Contactperson As String = String.Empty
        Dim namt As String = String.Empty
        Dim refno As String = String.Empty
        Dim refdate As String = String.Empty



        TitleForPrint2 = "Sale"


        Dim BillBMMFNo As String = String.Empty

        BillBMMFNo = "Entry"

        Dim QRYSaleHead As String = String.Empty 'Sale Head Table Query
        ' The left join keeps the sale row even when no party matches. The party columns are then
        ' DBNull, and ToString below turns each into an empty string.
        QRYSaleHead = "Select a.invno, a.invdate, a.invtime,a.address1 as SAddress, p.address1,p.address2,p.address3,p.city,p.phone1,p.phone2,p.phone3,p.pincode,p.state,p.dlno, p.faxno,p.email,p.contactperson,p.cstno,p.bstno, p.pname, p.pcode, a.noitem, a.gross, a.total,a.prodwisetax,a.prodwisediscount, iif(a.invoicetype=1,'CASH','CREDIT') AS invType, a.paid,a.seriesname,a.lrno,a.lrdate,a.transport,a.nofcases  from sale a left join party p on a.pcode=p.pcode where a.invno=?"

        'Sale Head Table
        Dim dtSaleHead As New DataTable
        Dim adpSaleHead As New OleDb.OleDbDataAdapter

        ' G_con1 is created on first use with G_Con's connection string, and it stays open for the
        ' later builders.
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = G_Con.ConnectionString
        End If

        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        adpSaleHead = New OleDb.OleDbDataAdapter(QRYSaleHead, G_con1)
        ' OleDb binds parameters by position to the ? placeholder, so the name "@invno" is
        ' ignored. A Nothing key is sent as an empty string.
        adpSaleHead.SelectCommand.Parameters.AddWithValue("@invno", If(invno, String.Empty))
        adpSaleHead.Fill(dtSaleHead)
        adpSaleHead.Dispose()

        ' With no matching sale, the function returns Nothing before building any message.
        If dtSaleHead.Rows.Count = 0 Then
            Exit Function
        End If


        TitleForPrint3 = dtSaleHead.Rows(0).Item("invno").ToString
        TitleForPrint1 = Format(dtSaleHead.Rows(0).Item("invdate"), "dd/MM/yy")

        If IsDBNull(dtSaleHead.Rows(0).Item("invtime")) = False Then
            ' "hh:mm tt" gives 12-hour time with an AM/PM marker. A null invtime leaves the time
            ' slot empty.
            TitleForPrint47 = Format(dtSaleHead.Rows(0).Item("invtime"), "hh:mm tt")
        Else
            TitleForPrint47 = ""
        End If

        bAddress = dtSaleHead.Rows(0).Item("SAddress").ToString

        b = dtSaleHead.Rows(0).Item("address1").ToString()
        c = dtSaleHead.Rows(0).Item("address2").ToString()
        d = dtSaleHead.Rows(0).Item("address3").ToString()


        phone1 = dtSaleHead.Rows(0).Item("phone1").ToString()
        phone2 = dtSaleHead.Rows(0).Item("phone2").ToString()
        phone3 = dtSaleHead.Rows(0).Item("phone3").ToString()

        smanname = dtSaleHead.Rows(0).Item("pname").ToString()
        ' The party code comes as text and is converted to Integer by implicit conversion.
        bscode = dtSaleHead.Rows(0).Item("pcode").ToString()
        foot1 = dtSaleHead.Rows(0).Item("noitem").ToString()
        foot2 = dtSaleHead.Rows(0).Item("gross").ToString()
        foot3 = dtSaleHead.Rows(0).Item("total").ToString()
        foot4 = dtSaleHead.Rows(0).Item("prodwisetax").ToString()
        foot5 = dtSaleHead.Rows(0).Item("prodwisediscount").ToString()

        TitleForPrint49 = dtSaleHead.Rows(0).Item("invtype").ToString
        foot6 = dtSaleHead.Rows(0).Item("paid").ToString

        bstate = dtSaleHead.Rows(0).Item("state").ToString()
        bpin = dtSaleHead.Rows(0).Item("pincode").ToString()
        BSTNO = dtSaleHead.Rows(0).Item("bstno").ToString()
        CSTNO = dtSaleHead.Rows(0).Item("cstno").ToString()
        fax = dtSaleHead.Rows(0).Item("faxno").ToString()
        email = dtSaleHead.Rows(0).Item("email").ToString()
        DLNO = dtSaleHead.Rows(0).Item("dlno").ToString()
        bcity = dtSaleHead.Rows(0).Item("city").ToString()
        Contactperson = dtSaleHead.Rows(0).Item("contactperson").ToString()


        ' subt is never assigned before this point, so it is 0. adjst therefore receives the gross
        ' amount whenever gross is nonzero: gross "1250.5" gives adjst "1250.5".
        If subt <> foot2 Then
            adjst = foot2 - subt
        End If

        Dim RoundOff As String = String.Empty


        ' RoundOff holds the sale's series name and reaches the sender in the argument just after
        ' BillBMMFNo.
        RoundOff = dtSaleHead.Rows(0).Item("seriesname").ToString
        refno = dtSaleHead.Rows(0).Item("lrno").ToString
        ' refdate stays empty when lrdate is null, so the formatter is never given DBNull.
        If IsDBNull(dtSaleHead.Rows(0).Item("lrdate")) = False Then
            refdate = Format(dtSaleHead.Rows(0).Item("lrdate"), "dd/MM/yy")
        End If
        namt = dtSaleHead.Rows(0).Item("transport").ToString
        fo = dtSaleHead.Rows(0).Item("nofcases").ToString

        Dim NuserName As String = String.Empty
        NuserName = TitleForPrint3
        Dim ChalNo1 As Short = 0

        'For Balance **********************************************************

        Dim dtBaldata As New DataTable
        Dim dtBaldata1 As New DataTable

        ' The balance is fetched only if a Sale SMS template contains the <PARTYCURRENTBAL>
        ' placeholder. Otherwise Bal stays empty.
        QRYSaleHead = "select * from mailsmssetting where smsformname='Sale' and smsmessagetext like '%<PARTYCURRENTBAL>%'"

        adpSaleHead = New OleDb.OleDbDataAdapter(QRYSaleHead, G_con1)
        adpSaleHead.Fill(dtBaldata)
        adpSaleHead.Dispose()

        QRYSaleHead = "select * from parameter"

        adpSaleHead = New OleDb.OleDbDataAdapter(QRYSaleHead, G_con1)
        adpSaleHead.Fill(dtBaldata1)

        If dtBaldata.Rows.Count > 0 Then
            Dim adjbal1 As Double
            ' ReturnBalance is called with the party code and the day after the invoice date.
            adjbal1 = ReturnBalance(bscode, dtSaleHead.Rows(0).Item("invdate").date.AddDays(1))
            ' A positive balance is shown as a debit, and zero or negative as a credit without its
            ' sign. 1500.5 gives "1500.50 Dr.", -200 gives "200.00 Cr." and 0 gives "0.00 Cr.".
            If adjbal1 > 0 Then
                Bal = Format(adjbal1, "########0.00") + " Dr."
            ElseIf adjbal1 <= 0 Then
                Bal = Format(adjbal1 * (-1), "########0.00") + " Cr."
            End If

        End If


        dtSaleHead.Dispose()
        dtBaldata1.Dispose()
        dtBaldata.Dispose()

        ' WhatToDo 0 builds and returns the SMS. 1 and 2 take the mail path. Any other value does
        ' nothing and returns Nothing.
        If WhatToDo = 0 Then
            Dim msgRprt As String = String.Empty
            ' The arguments are positional, and the empty strings and the 0 fill slots this
            ' document kind has no value for. Shifting any of them would move every later value
            ' into the wrong field.
            msgRprt = asSendSMSFromInvoices(ADJ_TYPE.ADJ_SALE, bscode, "Entry", TitleForPrint2, TitleForPrint3, TitleForPrint1, TitleForPrint47, TitleForPrint49, smanname, foot2, foot4, foot5, foot6, adjst, foot1, "", "", "", "", 0, "", bcity, maction, st, bName, phone1, phone2, phone3, bstate, bpin, BSTNO, CSTNO, fax, email, DLNO, Contactperson, Bal, "", "", "", "", BillBMMFNo, RoundOff, "", "", "", "", "", "", "", "", "", "", "", "", refno, refdate, namt, fo, bAddress, makefile)
            asSMSForSale = msgRprt
        ElseIf WhatToDo = 1 Or WhatToDo = 2 Then
            '----------------------------for dot matrix bill
            Dim filname As String = String.Empty
            ' Only WhatToDo 2 writes the dot-matrix CSV for the invoice number. With 1, an empty
            ' file name goes to the mail sender.
            If WhatToDo = 2 Then
                filname = dm_CreateInvoiceCSVFile(TitleForPrint3)  '================ used for creating csv file for dot matrix
            End If
            ' The mail path ignores the sender's result, so the function returns Nothing here.
            asSendMAILFromInvoices(ADJ_TYPE.ADJ_SALE, bscode, "Entry", TitleForPrint2, TitleForPrint3, TitleForPrint1, TitleForPrint47, TitleForPrint49, smanname, foot2, foot4, foot5, foot6, adjst, foot1, "", "", "", "", 0, "", bcity, maction, st, bName, phone1, phone2, phone3, bstate, bpin, BSTNO, CSTNO, fax, email, DLNO, Contactperson, "", "", "", "", "", BillBMMFNo, "MAIL", filname, "Product")

        End If

    End Function

    ''' <summary>
    ''' Works like the sale builder but for a money entry. The party and amount come from the first
    ''' credit line of its detail.
    ''' </summary>
    Private Function asSMSForMoney(ByVal invno As String, ByVal makefile As Boolean, Optional ByVal WhatToDo As Integer = 0) As String

        ' Errors are skipped line by line, so a failing field read leaves that variable at its
        ' earlier value and the message is still built.
        On Error Resume Next

        Dim TitleForPrint2 As String = String.Empty
        Dim mno As Object = Nothing
        Dim mdate As Object = Nothing
        Dim mop As Object = Nothing
        Dim cleardate As Object = Nothing
        Dim mopdate As Object = Nothing
        Dim moppay As Object = Nothing
        Dim remarks As Object = Nothing
        Dim manual, pcode, eml As Object
        Dim adjbal1 As Double


        Dim smanname As String = String.Empty

        Dim bAddress As String = String.Empty
        Dim c As Object = Nothing
        Dim d As Object = Nothing

        Dim tbal1 As String = String.Empty
        Dim bs3 As String = String.Empty
        Dim bs4 As String = String.Empty
        Dim bs5 As String = String.Empty
        Dim bs6 As String = String.Empty
        Dim bs7 As String = String.Empty
        Dim bs8 As String = String.Empty
        Dim bs9 As String = String.Empty
        Dim bs10 As String = String.Empty
        Dim bs11 As String = String.Empty
        Dim bs12 As String = String.Empty
        Dim bs14 As String = String.Empty
        Dim bs15 As String = String.Empty
        Dim bs16 As String = String.Empty
        Dim bs17 As String = String.Empty
        Dim bs18 As String = String.Empty
        Dim Contactperson As String = String.Empty
        Dim BillBMMFNo As String = String.Empty
        Dim creamt As String = String.Empty
        Dim cramt As String = String.Empty
        Dim DLNO As String = String.Empty

        TitleForPrint2 = "Money"

        BillBMMFNo = "Entry"

        Dim QRYTransIssue As String = String.Empty
        ' The condition b.acctYpe='Cr' keeps only credit detail lines, and the party comes from
        ' that line's pcode. When several credit lines exist, only the first row read below is
        ' used.
        QRYTransIssue = "Select a.mno as invno, a.mdate as invdate, a.invtime,a.mop,A.mopdate,a.moppay,a.cleardate,a.mopno,b.cramount,a.mopbank,  p.pname, p.pcode,p.phone1,p.phone2,p.phone3,p.address1,p.address2,p.address3, p.city,p.state,p.bstno,p.cstno,p.contactperson, p.faxno,p.email,p.dlno,p.pincode from ([money] a left join moneydetail b on a.mno=b.mno) left join party p On b.pcode=p.pcode where a.mno=? and b.acctYpe='Cr'"

        Dim dtTransIssue As New DataTable
        Dim adpTransIssue As New OleDb.OleDbDataAdapter

        ' G_con1 is only opened here, never created, so it must already have been set up, for
        ' example by the sale builder.
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()

        adpTransIssue = New OleDb.OleDbDataAdapter(QRYTransIssue, G_con1)
        adpTransIssue.SelectCommand.Parameters.AddWithValue("@mno", If(invno, String.Empty))
        adpTransIssue.Fill(dtTransIssue)
        adpTransIssue.Dispose()

        ' With no credit line for this mno, the function returns Nothing.
        If dtTransIssue.Rows.Count = 0 Then
            Exit Function
        End If

        Dim TitleForPrint3 As String = String.Empty
        Dim TitleForPrint1 As String = String.Empty
        Dim TitleForPrint47 As String = String.Empty
        Dim bs13 As String = String.Empty

        TitleForPrint3 = dtTransIssue.Rows(0).Item("invno").ToString
        TitleForPrint1 = Format(dtTransIssue.Rows(0).Item("invdate"), "dd/MM/yy")
        If IsDBNull(dtTransIssue.Rows(0).Item("invtime")) = False Then
            TitleForPrint47 = Format(dtTransIssue.Rows(0).Item("invtime"), "hh:mm tt")
        Else
            TitleForPrint47 = ""
        End If

        ' A mode of "C" shows as CASH and "H" as CHEQUE. Any other code leaves bs13 empty.
        If dtTransIssue.Rows(0).Item("mop").ToString = "C" Then
            bs13 = "CASH"
        ElseIf dtTransIssue.Rows(0).Item("mop").ToString = "H" Then
            bs13 = "CHEQUE"
        End If
        ' A null cheque date or clearing date becomes an empty string instead of being formatted.
        If IsDBNull(dtTransIssue.Rows(0).Item("mopdate")) = True Then
            bs14 = ""
        Else

            bs14 = Format(dtTransIssue.Rows(0).Item("mopdate"), "dd/MM/yy")
        End If
        bs15 = dtTransIssue.Rows(0).Item("moppay").ToString
        If IsDBNull(dtTransIssue.Rows(0).Item("cleardate")) = True Then
            bs16 = ""
        Else
            bs16 = Format(dtTransIssue.Rows(0).Item("cleardate"), "dd/MM/yy")
        End If

        ' The numeric 0 is stored as the string "0" and passed as bs17.
        bs17 = 0
        smanname = dtTransIssue.Rows(0).Item("pname").ToString
        bs3 = dtTransIssue.Rows(0).Item("pcode").ToString
        bs4 = dtTransIssue.Rows(0).Item("phone1").ToString
        bs5 = dtTransIssue.Rows(0).Item("phone2").ToString
        bs6 = dtTransIssue.Rows(0).Item("phone3").ToString
        bs7 = dtTransIssue.Rows(0).Item("address1").ToString
        bs8 = dtTransIssue.Rows(0).Item("address2").ToString
        bs9 = dtTransIssue.Rows(0).Item("address3").ToString
        bs10 = dtTransIssue.Rows(0).Item("city").ToString
        bs11 = dtTransIssue.Rows(0).Item("state").ToString
        bs12 = dtTransIssue.Rows(0).Item("bstno").ToString
        c = dtTransIssue.Rows(0).Item("cstno").ToString

        Contactperson = dtTransIssue.Rows(0).Item("contactperson").ToString
        d = dtTransIssue.Rows(0).Item("faxno").ToString
        eml = dtTransIssue.Rows(0).Item("email").ToString

        DLNO = dtTransIssue.Rows(0).Item("dlno").ToString

        bs18 = dtTransIssue.Rows(0).Item("pincode").ToString
        ' Val turns the amount text into a number, with empty text giving 0. "2500" becomes
        ' "2500.00" and an empty amount becomes "0.00". The same value goes into both creamt and
        ' cramt.
        creamt = Format(Val(dtTransIssue.Rows(0).Item("cramount").ToString), "########0.00")
        cramt = Format(Val(dtTransIssue.Rows(0).Item("cramount").ToString), "########0.00")

        ' These locals are reset after the row is read. mno, mopdate and moppay are passed to the
        ' senders as 0, not as the entry's values.
        mno = 0
        mdate = 0
        mop = ""
        mopdate = 0
        moppay = 0
        ' The bank name travels in bAddress and the cheque number in manual, filling the sender's
        ' address and manual slots.
        bAddress = dtTransIssue.Rows(0).Item("mopbank").ToString
        manual = dtTransIssue.Rows(0).Item("mopno").ToString

        Dim NuserName As String = String.Empty
        NuserName = TitleForPrint3
        Dim ChalNo1 As Short = 0

        'For Balance **********************************************************

        Dim dtBaldata As New DataTable
        Dim dtBaldata1 As New DataTable

        ' Same rule as the sale builder, but checked against the Money template.
        QRYTransIssue = "select * from mailsmssetting where smsformname='Money' and smsmessagetext like '%<PARTYCURRENTBAL>%'"

        adpTransIssue = New OleDb.OleDbDataAdapter(QRYTransIssue, G_con1)
        adpTransIssue.Fill(dtBaldata)
        adpTransIssue.Dispose()

        QRYTransIssue = "select * from parameter"

        adpTransIssue = New OleDb.OleDbDataAdapter(QRYTransIssue, G_con1)
        adpTransIssue.Fill(dtBaldata1)

        If dtBaldata.Rows.Count > 0 Then
            ' The party code is passed to ReturnBalance through the Object pcode and then copied
            ' back into bs3, which is the code handed to the senders.
            pcode = bs3
            adjbal1 = ReturnBalance(pcode, dtTransIssue.Rows(0).Item("invdate").date.AddDays(1))
            bs3 = pcode
            If adjbal1 > 0 Then
                tbal1 = Format(adjbal1, "########0.00") + " Dr."
            ElseIf adjbal1 <= 0 Then
                tbal1 = Format(adjbal1 * (-1), "########0.00") + " Cr."
            End If

        End If

        dtTransIssue.Dispose()
        dtBaldata1.Dispose()
        dtBaldata.Dispose()

        If WhatToDo = 0 Then
            Dim msgRprt As String = String.Empty
            ' Uses ADJ_MRT and its own argument order: remarks and cleardate are still Nothing
            ' here, and the bank, mode, cheque number and dates fill the middle slots.
            msgRprt = asSendSMSFromInvoices(ADJ_TYPE.ADJ_MRT, bs3, "Entry", TitleForPrint2, TitleForPrint3, TitleForPrint1, TitleForPrint47, remarks, smanname, creamt, mno, cleardate, mopdate, moppay, bs17, "", bAddress, bs13, manual, 0, "", bs10, bs7, bs8, bs9, bs4, bs5, bs6, bs11, bs18, bs12, c, d, eml, DLNO, Contactperson, tbal1, "", bs15, bs14, bs16, BillBMMFNo, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "", makefile)
            asSMSForMoney = msgRprt
        ElseIf WhatToDo = 1 Or WhatToDo = 2 Then
            '----------------------------for dot matrix bill
            Dim filname As String = String.Empty
            ' As for sales, only WhatToDo 2 creates the CSV file before the mail is sent.
            If WhatToDo = 2 Then
                filname = dm_CreateInvoiceCSVFile(TitleForPrint3)  '================ used for creating csv file for dot matrix
            End If
            asSendMAILFromInvoices(ADJ_TYPE.ADJ_MRT, bs3, "Entry", TitleForPrint2, TitleForPrint3, TitleForPrint1, TitleForPrint47, remarks, smanname, creamt, mno, cleardate, mopdate, moppay, bs17, "", "", "", "", 0, "", bs10, bs7, bs8, bs9, bs4, bs5, bs6, bs11, bs18, bs12, c, d, eml, DLNO, Contactperson, "", "", "", "", "", BillBMMFNo, "MAIL", filname, "Product")

        End If

    End Function
End Class
