' Builds the SMS text for three document types: transfer-outs, credit notes and quotations. Each
' function takes a document number, runs one parameterised query that joins the document to its
' party record, and copies the first row's fields into loosely typed locals. The transfer-out and
' quotation functions also fetch the party's running balance through ReturnBalance and format it
' as an amount with a "Dr." or "Cr." suffix. When WhatToDo is 0, all values go by position to
' asSendSMSFromInvoices and its result is returned. All three share the G_con1 connection, opening
' it when it is closed and never closing it.
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

#Region "To make SMS "
    ''' <summary>
    ''' Reads one TRANSFEROUT row by invno and returns the text produced by asSendSMSFromInvoices.
    ''' It returns Nothing when no row matches or when WhatToDo is not 0. makefile is only
    ''' forwarded.
    ''' </summary>
    Private Function asSMSForTOUT(ByVal invno As String, ByVal makefile As Boolean, Optional WhatToDo As Integer = 0) As String
        ' With Resume Next, any failing statement is skipped and execution continues with the next
        ' one. A failed read or conversion therefore leaves its variable with whatever value it
        ' already held.
        On Error Resume Next
        Dim invd As Object
        Dim invtime As Object
        Dim smspcode As Object
        Dim tname As Object
        Dim tax As Object
        Dim dis As Object
        Dim edu As Object
        Dim tcs As Object
        Dim namount As Double
        Dim bal As String = ""
        Dim nitem As Object = 0
        Dim rdf1 As Object = ""
        Dim Coperson As Object = ""
        Dim ADD1 As Object = ""
        Dim ADD2 As Object = ""
        Dim ADD3 As Object = ""
        Dim Ph1 As Object = ""
        Dim Ph2 As Object = ""
        Dim Ph3 As Object = ""
        Dim City As Object = ""
        Dim State As Object = ""
        Dim tpcstno As Object = ""
        Dim ct1s As Object = ""
        Dim ct1n As Object = ""
        Dim SmsText As String = ""
        Dim sVatamount As Object = ""
        Dim pinvno As String = ""
        Dim pinvdate As String = ""
        Dim Py As Object = ""
        Dim mombal As String = ""
        Dim ADJ_TYPE As String = "TOUT"
        Dim SmsFor As String = "Entry"
        Dim AllParty As String = vbNullString
        ' The left join still returns the transfer row when no party matches. The party columns
        ' then come back as DBNull, which ToString turns into empty strings.
        AllParty = "Select a.invno, a.invdate, a.invtime,a.address1 AS SAddress, p.address1,p.address2,p.address3,p.city,p.phone1,p.phone2,p.phone3,p.pincode,p.state,p.dlno, " & _
        " p.faxno,p.email,p.contactperson,p.cstno,p.bstno, p.pname, p.pcode, a.noitem, a.gross, a.total,a.prodwisetax,a.prodwisediscount, iif(a.invoicetype=1,'CASH','CREDIT') AS invType, a.paid,a.seriesname,a.lrno,a.lrdate,a.transport,a.nofcases " & _
        " from TRANSFEROUT a left join party p on a.pcode=p.pcode where a.invno=?"
        Dim dtpar As New DataTable
        Dim dafpar As New OleDb.OleDbDataAdapter
        ' G_con1 is a shared connection. It is opened here only if closed and is left open
        ' afterwards for other callers.
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        dafpar = New OleDb.OleDbDataAdapter(AllParty, G_con1)
        ' OleDb parameters are positional, so the "?" name is ignored and invno binds to the
        ' single placeholder in the where clause.
        dafpar.SelectCommand.Parameters.AddWithValue("?", invno)
        dafpar.Fill(dtpar)
        dafpar.Dispose()
        ' With no matching document, control jumps to the end label without assigning a result, so
        ' the function returns Nothing and nothing is sent.
        If dtpar.Rows.Count = 0 Then        'No Rows 
            GoTo exits
        End If
        pinvno = dtpar.Rows(0).Item("invno").ToString
        ' The date is reduced to text with a two-digit year, so 5 March 2024 would read 05/03/24
        ' in the message.
        invd = Format((dtpar.Rows(0).Item("invdate")), "dd/MM/yy")
        ' The time is formatted only when the column holds a value. Otherwise the message gets an
        ' empty time.
        If Not IsDBNull(dtpar.Rows(0).Item("invtime")) Then
            invtime = Format((dtpar.Rows(0).Item("invtime")), "hh:mm tt")
        Else
            invtime = ""
        End If
        tname = dtpar.Rows(0).Item("pname").ToString
        smspcode = dtpar.Rows(0).Item("pcode").ToString
        nitem = dtpar.Rows(0).Item("noitem").ToString
        SmsText = dtpar.Rows(0).Item("gross").ToString
        pinvdate = dtpar.Rows(0).Item("amount").ToString
        tax = dtpar.Rows(0).Item("prodwisetax").ToString
        dis = dtpar.Rows(0).Item("cashdiscount").ToString
        Py = dtpar.Rows(0).Item("").ToString
        tcs = dtpar.Rows(0).Item("").ToString

        Ph1 = dtpar.Rows(0).Item("phone1").ToString
        Ph2 = dtpar.Rows(0).Item("phone2").ToString
        Ph3 = dtpar.Rows(0).Item("phone3").ToString

        ADD1 = dtpar.Rows(0).Item("address1").ToString
        ADD2 = dtpar.Rows(0).Item("address2").ToString
        ADD3 = dtpar.Rows(0).Item("address3").ToString
        City = dtpar.Rows(0).Item("city").ToString
        State = dtpar.Rows(0).Item("state").ToString
        tpcstno = dtpar.Rows(0).Item("bstno").ToString
        Coperson = dtpar.Rows(0).Item("contactperson").ToString
        rdf1 = dtpar.Rows(0).Item("faxno").ToString
        ct1s = dtpar.Rows(0).Item("email").ToString
        ct1n = dtpar.Rows(0).Item("dlno").ToString
        sVatamount = dtpar.Rows(0).Item("pincode").ToString
        SmsText = Format(Val(dtpar.Rows(0).Item("cramount").ToString), "########0.00")
        pinvdate = Format(Val(dtpar.Rows(0).Item("cramount").ToString), "########0.00")
        If namount <> SmsText Then
            edu = (CDbl(SmsText) - namount)
        End If

        Dim saddress As String
        Dim mommpmonth As Short
        saddress = ""
        mommpmonth = 0

        smspcode = dtpar.Rows(0).Item("pcode").ToString
        Dim tinvdate As DateTime
        Dim tlrno As Object
        Dim tlrdate As Object
        Dim tTransID As Object
        Dim tintactcase As Object
        tinvdate = Format(dtpar.Rows(0).Item("invdate"), "dd/MM/yy")
        tlrno = dtpar.Rows(0).Item("lrno").ToString
        If Not IsDBNull(dtpar.Rows(0).Item("lrdate")) Then
            tlrdate = Format(dtpar.Rows(0).Item("lrdate"), "hh:mm tt")
        Else
            tlrdate = ""
        End If
        tTransID = dtpar.Rows(0).Item("TransID").ToString
        tintactcase = dtpar.Rows(0).Item("Intactcase").ToString
        Dim Bdat1 As String = String.Empty
        Dim chkdat As String = String.Empty
        chkdat = pinvno
        mommpmonth = 0
        Dim sqlc As String = String.Empty
        Dim MydsC As New DataTable
        Dim dafC As New OleDb.OleDbDataAdapter
        Dim MyParam As New DataTable
        ' Looks for a Transfer Out template whose text contains the <PARTYCURRENTBAL> placeholder.
        ' The balance inside the following If is only computed when such a template exists.
        sqlc = "select * from mailsmssetting where smsformname='" & "Transfer Out" & "' and smsmessagetext like '%<PARTYCURRENTBAL>%'"
        dafC = New OleDb.OleDbDataAdapter(sqlc, Global.ELDETRO.KbModCommonForAll.G_con1)
        dafC.Fill(MydsC)
        dafC.Dispose()
        sqlc = "select * from parameter"
        dafC = New OleDb.OleDbDataAdapter(sqlc, Global.ELDETRO.KbModCommonForAll.G_con1)
        dafC.Fill(MyParam)
        If MydsC.Rows.Count > 0 Then
            ' The balance is taken as of the day after the invoice date, so that day's entries are
            ' included. A positive result is a debit. Zero or negative is shown as a credit with
            ' its sign removed, for example -250.5 becomes 250.50 Cr.
            bal = ReturnBalance(smspcode, dtpar.Rows(0).Item("invdate").Date.AddDays(1), 1, 1)
            If CDbl(bal) > 0 Then
                mombal = Format(bal, "########0.00") & " Dr."
            ElseIf CDbl(bal) <= 0 Then
                mombal = Format(CDbl(bal) * -1, "########0.00") & " Cr."
            End If
        End If
        dtpar.Dispose()
        MyParam.Dispose()
        MydsC.Dispose()
        ' This second computation runs whether or not a template row was found. mombal always ends
        ' up with this value, and the party code's balance is read from the database at least once
        ' per call.
        bal = ReturnBalance(smspcode, tinvdate.Date.AddDays(1), 1, 1)
        If CDbl(bal) > 0 Then
            mombal = Format(bal, "########0.00") & " Dr."
        ElseIf CDbl(bal) <= 0 Then
            mombal = Format(CDbl(bal) * -1, "########0.00") & " Cr."
        End If

        dtpar.Dispose()
        MyParam.Dispose()
        MydsC.Dispose()


        ' Only WhatToDo = 0 produces a message. Any other value still performs the queries and the
        ' balance lookup, then returns Nothing.
        If WhatToDo = 0 Then
            Dim MsgGenerated As String = String.Empty
            ' asSendSMSFromInvoices takes its values strictly by position. Empty strings and zeros
            ' fill the slots this document type does not use. Reordering, adding or removing an
            ' argument shifts every later value into the wrong field.
            MsgGenerated = asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, smspcode, "Entry", ADJ_TYPE, pinvno, invd, invtime, Py, tname, _
                                 SmsText, tax, dis, tcs, edu, nitem, "", "", "", "", 0, "", City, ADD1, ADD2, ADD3, Ph1, Ph2, Ph3, State, sVatamount, tpcstno, _
                                 Bdat1, rdf1, ct1s, ct1n, Coperson, mombal, "", "", "", "", SmsFor, saddress, "", "", "", "", "", "", "", "", "", "", "", "", _
                                 tlrno, tlrdate, tTransID, tintactcase, "", makefile, 1, "", "", "", "", "", "")
            Return MsgGenerated
        Else
        End If

' Shared exit point for the no-row case and for any WhatToDo other than 0.
exits:
    End Function
    ''' <summary>
    ''' Reads one credit note by creditno and returns the text from asSendSMSFromInvoices. It
    ''' returns Nothing when the note is missing or WhatToDo is not 0. Unlike the other two
    ''' functions, it does not look up a party balance.
    ''' </summary>
    Private Function asSMSForCredit(ByVal invno As String, ByVal makefile As Boolean, Optional WhatToDo As Integer = 0) As String
        On Error Resume Next
        Dim tname As Object = ""
        Dim smspcode As Object = 0
        Dim mob1 As Object = ""
        Dim mob2 As Object = ""
        Dim mob3 As Object = ""
        Dim tadd1 As Object = ""
        Dim tadd2 As Object = ""
        Dim tadd3 As Object = ""
        Dim tcity As Object = ""
        Dim tstate As Object = ""
        Dim tpcstno As Object = ""
        Dim tcstno As Object = ""
        Dim Coperson As Object = ""
        Dim rdf1 As Object = ""
        Dim ct1s As Object = ""
        Dim ct1n As Object = ""
        Dim spin As Object = ""
        Dim mominvdate As String = ""
        Dim momadd1 As String = ""
        Dim momadd2 As String = ""
        Dim pan As Object = 0
        Dim invd As Object = ""
        Dim invtime As Object = ""
        Dim crdate As Object = ""
        Dim crtime As Object = ""
        Dim gross As Object = ""
        Dim tax As Object = ""
        Dim namount As Object = ""
        Dim sgrossdisamount As Object
        Dim nitem As Object = "0"
        Dim dis As Double = 0
        Dim edu As Object = ""
        Dim tcs As Object = 0
        Dim invno1 As Object = 0
        Dim pmobile As Object = ""
        Dim pcode As Object
        Dim spid As Object = ""
        Dim tdate As Object = ""
        Dim faxno As Object = ""
        Dim emailid As Object = ""
        Dim dlno As Object = ""

        ' ------PARTY ACCOUNT 
        tname = ""
        smspcode = 0
        mob1 = ""
        mob2 = ""
        mob3 = ""
        tadd1 = ""
        tadd2 = ""
        tadd3 = ""
        tcity = ""
        tstate = ""
        tpcstno = ""
        tcstno = ""
        Coperson = ""
        rdf1 = ""
        ct1s = ""
        ct1n = ""
        spin = ""

        Dim MytableQuery As String
        ' The aliases rename creditno, creditdate and a constant empty invtime so the row carries
        ' the same column names the other two functions read. The left join keeps the note even
        ' when it has no party record.
        MytableQuery = "Select a.CREDITNO AS invno, a.creditdate as invdate, '' as invtime,a.noofitem, a.gross, a.amount,a.prodtax, a.lessdiscount, " & _
        " p.pname, p.pcode,p.phone1,p.phone2,p.phone3,p.address1,p.address2,p.address3, p.city,p.state,p.bstno,p.cstno,p.contactperson, p.faxno,p.email,p.dlno,p.pincode" & _
        " from credit a left join party p on a.pcode=p.pcode where a.creditno=?"
        Dim rs_AllParty As New DataTable
        Dim da_AllParty As New OleDb.OleDbDataAdapter
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        da_AllParty = New OleDb.OleDbDataAdapter(MytableQuery, G_con1)
        da_AllParty.SelectCommand.Parameters.AddWithValue("?", invno)
        da_AllParty.Fill(rs_AllParty)
        da_AllParty.Dispose()
        ' A missing credit note leaves the result unassigned, so the caller receives Nothing.
        If rs_AllParty.Rows.Count = 0 Then        'No Rows 
            GoTo exites
        End If
        ' Party columns that are null because no party matched become empty strings through
        ' ToString.
        tname = rs_AllParty.Rows(0).Item("pname").ToString
        smspcode = rs_AllParty.Rows(0).Item("pcode").ToString
        mob1 = rs_AllParty.Rows(0).Item("phone1").ToString
        mob2 = rs_AllParty.Rows(0).Item("phone2").ToString
        mob3 = rs_AllParty.Rows(0).Item("phone3").ToString
        tadd1 = rs_AllParty.Rows(0).Item("address1").ToString
        tadd2 = rs_AllParty.Rows(0).Item("address2").ToString
        tadd3 = rs_AllParty.Rows(0).Item("address3").ToString
        tcity = rs_AllParty.Rows(0).Item("city").ToString
        tstate = rs_AllParty.Rows(0).Item("state").ToString
        tpcstno = rs_AllParty.Rows(0).Item("bstno").ToString
        Coperson = rs_AllParty.Rows(0).Item("contactperson").ToString
        rdf1 = rs_AllParty.Rows(0).Item("faxno").ToString
        ct1s = rs_AllParty.Rows(0).Item("email").ToString
        ct1n = rs_AllParty.Rows(0).Item("dlno").ToString
        spin = rs_AllParty.Rows(0).Item("pincode").ToString
        Dim ADJ_TYPE As String = "Credit"
        Dim MsgAppearIn As String = String.Empty
        ' "BOTH" is passed in a later argument slot of asSendSMSFromInvoices, together with the
        ' empty BSQL string.
        MsgAppearIn = "BOTH"

        ' Clears every document-level value before the row is read. Under Resume Next, a field
        ' that fails to load then reaches the message as blank or zero rather than carrying an
        ' earlier value.
        invno1 = ""
        invd = ""
        invtime = ""
        ADJ_TYPE = ""
        mominvdate = ""
        momadd1 = ""
        momadd2 = ""
        nitem = 0
        gross = 0
        namount = 0
        tax = 0
        dis = 0
        edu = "0"
        tcs = 0        'tcs
        pan = 0        'pan
        pmobile = ""
        mominvdate = ""
        spid = ""
        tdate = ""
        faxno = ""
        emailid = ""
        dlno = ""

        ' ADJ_TYPE was blanked in the reset block just above, so this reassignment is what sends
        ' "Credit" as the type label.
        ADJ_TYPE = "Credit"
        edu = ""
        invno1 = rs_AllParty.Rows(0).Item("invno").ToString
        crdate = Format(rs_AllParty.Rows(0).Item("invdate"), "dd/MM/yy")
        crtime = ""
        emailid = ""
        nitem = rs_AllParty.Rows(0).Item("noofitem").ToString
        gross = rs_AllParty.Rows(0).Item("gross").ToString
        namount = rs_AllParty.Rows(0).Item("amount").ToString
        tax = rs_AllParty.Rows(0).Item("prodtax").ToString
        ' dis is a Double, so the discount text is converted to a number here. Under Resume Next,
        ' text that cannot be converted leaves dis at 0.
        dis = rs_AllParty.Rows(0).Item("lessdiscount").ToString
        edu = "0"
        tcs = 0        'tcs
        pan = 0        'pan
        Dim BSQL As String = ""
        BSQL = ""
        ' As in the transfer-out case, only WhatToDo = 0 builds the message. Any other value falls
        ' through with no result.
        If WhatToDo = 0 Then
            Dim MsgGenerated As String = String.Empty
            ' The positional argument list differs from the transfer-out call in both slot usage
            ' and length. Each document type must keep its own order to match
            ' asSendSMSFromInvoices.
            MsgGenerated = asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT, smspcode, "Entry", ADJ_TYPE, invno1, invd, invtime, pcode, tname, _
                               gross, tax, sgrossdisamount, tcs, pan, nitem, "", pmobile, emailid, mominvdate, 0, "", _
                               tcity, tadd1, tadd2, tadd3, mob1, mob2, mob3, tstate, spin, tpcstno, tcstno, rdf1, ct1s, ct1n, Coperson, _
                               "", "", spid, dlno, faxno, MsgAppearIn, BSQL, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
                               0, "", makefile, 1, "", "", "", "", "", "")
            Return MsgGenerated
        Else
        End If

' Exit label for a missing credit note and for a WhatToDo other than 0.
exites:

    End Function
    ''' <summary>
    ''' Reads one Quotation row by invno and returns the text from asSendSMSFromInvoices, including
    ''' the party balance. It returns Nothing when the row is missing or WhatToDo is not 0.
    ''' </summary>
    Private Function asSMSForQuotation(ByVal invno As String, ByVal makefile As Boolean, Optional WhatToDo As Integer = 0) As String
        On Error Resume Next
        Dim smspcode As Object = ""
        Dim tname As Object = ""
        Dim edu As Object = ""
        Dim tcs As Object = ""
        Dim bal As Double
        Dim rdf1 As Object = ""
        Dim Coperson As Object = ""
        Dim account As Object = ""
        Dim ADD1 As Object = ""
        Dim ADD2 As Object = ""
        Dim ADD3 As Object = ""
        Dim Ph1 As Object = ""
        Dim Ph2 As Object = ""
        Dim Ph3 As Object = ""
        Dim City As Object = ""
        Dim State As Object = ""
        Dim pincode As Object = ""
        Dim tpcstno As Object = ""
        Dim tcstno As Object = ""
        Dim ct1s As Object = ""
        Dim ct1n As Object = ""
        Dim sVatamount As Object = ""
        Dim momadd1 As Object = ""
        Dim namount As Double
        Dim pinvno As String = ""
        Dim pbillamount As String = ""
        Dim ADJ_TYPE As String = "Quotation"
        Dim Moninvdate As String = ""
        Dim mombal As String = ""
        Dim SmsFor As String = ""
        Dim SmsPinvno As String = ""
        Dim SmsPinvDate As String = ""
        Dim ppartyname As String = ""
        Dim pb_diso1 As String = ""
        Dim pb_diso2 As String = ""
        Dim pb_diso3 As String = ""
        Dim pb_ReleasePrefrence As String = ""
        Dim pinvtype As String = ""
        Dim pb_AVatamount As String = ""
        Dim pb_noitem As String = ""
        Dim pb_PostPostdate As String = ""
        Dim pb_Cownmobile As String = ""
        Dim pb_docno As String = ""
        Dim pb_Fsno As String = ""
        Dim pb_seriesName As String = ""
        Dim padd2 As String = ""
        Dim ppcode As String = ""
        Dim pb_Inhmonth As Integer
        Dim pbdate As Date
        Dim lrno As String = ""
        Dim lrdt As String = ""
        Dim tran As String = ""
        Dim AllParty As String = vbNullString
        ' invtime is selected as a literal NULL, so the time check further down always takes its
        ' empty-string branch. The iif maps invoicetype 1 to CASH and anything else to CREDIT.
        AllParty = "Select a.invno, a.invdate, NULL AS invtime,a.invoicetype,a.address1 as SAddress,p.address1,p.address2,p.city,p.phone1,p.phone2,p.pcode, a.noitem, " & _
        " a.gross, a.total,a.prodwisetax,a.prodwisediscount, iif(a.invoicetype=1,'CASH','CREDIT') AS invType, a.paid,a.seriesname,a.lrno,a.lrdate,a.transport,a.nofcases, " & _
        " P.PNAME  from Quotation a left join party p on a.pcode=p.pcode" & _
        " where a.invno=?"
        Dim dsparty As New DataTable
        Dim dafparty As New OleDb.OleDbDataAdapter
        ' Same shared-connection handling as the other two functions: open only if closed, never
        ' closed here.
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        dafparty = New OleDb.OleDbDataAdapter(AllParty, G_con1)
        dafparty.SelectCommand.Parameters.AddWithValue("?", invno)
        dafparty.Fill(dsparty)
        dafparty.Dispose()
        ' A missing quotation leaves the result unassigned, so the caller receives Nothing.
        If dsparty.Rows.Count = 0 Then
            GoTo exitr
        End If
        ' Resets every value that is filled from the row, so nothing from a failed read carries a
        ' stale value into the message.
        ADJ_TYPE = "Quotation"
        SmsFor = "Entry"
        SmsPinvno = ""
        SmsPinvDate = ""
        smspcode = ""
        ADJ_TYPE = ""
        sVatamount = ""
        pinvno = ""
        tname = ""
        pb_noitem = 0
        pb_diso1 = 0
        pb_AVatamount = 0
        pb_diso2 = 0
        namount = 0
        pinvtype = "0"
        edu = 0
        tcs = 0
        account = ""
        sVatamount = ""
        pb_PostPostdate = ""
        pb_Cownmobile = ""
        pb_Fsno = ""
        pb_docno = ""
        momadd1 = ""

        ' The raw invoicetype number is kept here, not the CASH/CREDIT text built by the query.
        pinvtype = dsparty.Rows(0).Item("invoicetype").ToString
        SmsPinvno = dsparty.Rows(0).Item("invno").ToString
        SmsPinvDate = Format(dsparty.Rows(0).Item("invdate"), "dd/MM/yy")
        ' Because the query supplies NULL for invtime, IsDBNull is true and pb_ReleasePrefrence
        ' becomes "".
        If Not IsDBNull(dsparty.Rows(0).Item("invtime")) Then
            pb_ReleasePrefrence = Format(dsparty.Rows(0).Item("invtime"), "hh:mm tt")
        Else
            pb_ReleasePrefrence = ""
        End If
        pb_docno = ""
        pb_noitem = dsparty.Rows(0).Item("noitem").ToString
        pb_diso1 = dsparty.Rows(0).Item("gross").ToString
        pb_AVatamount = dsparty.Rows(0).Item("TOTAL").ToString
        pb_diso2 = dsparty.Rows(0).Item("prodwisetax").ToString
        pb_diso3 = dsparty.Rows(0).Item("prodwisediscount").ToString
        edu = 0              'Education Cess 
        tcs = 0              'TCS 
        pb_seriesName = ""
        pb_seriesName = dsparty.Rows(0).Item("seriesname").ToString
        padd2 = dsparty.Rows(0).Item("address1").ToString
        pb_Inhmonth = 0
        ppcode = dsparty.Rows(0).Item("pcode").ToString
        pbdate = Format(dsparty.Rows(0).Item("invdate"), "dd/MM/yy")
        lrno = dsparty.Rows(0).Item("lrno").ToString
        ' The transport date is formatted only when present. Otherwise it reaches the message as
        ' an empty string.
        If Not IsDBNull(dsparty.Rows(0).Item("lrdate")) Then
            lrdt = Format(dsparty.Rows(0).Item("lrdate"), "hh:mm tt")
        Else
            lrdt = ""
        End If
        tran = dsparty.Rows(0).Item("transport").ToString
        ppartyname = dsparty.Rows(0).Item("pname").ToString

        Dim sql As String = vbNullString
        ' Fetches any Quotation template containing the <PARTYCURRENTBAL> placeholder. The balance
        ' below is computed whether or not a row comes back.
        sql = "select * from mailsmssetting where smsformname='Quotation' and smsmessagetext like '%<PARTYCURRENTBAL>%'"
        Dim myds As New DataTable
        Dim MyDac As New OleDb.OleDbDataAdapter
        MyDac = New OleDb.OleDbDataAdapter(sql, Global.ELDETRO.KbModCommonForAll.G_con1)
        MyDac.Fill(myds)
        MyDac.Dispose()
        sql = "select * from parameter"
        MyDac = New OleDb.OleDbDataAdapter(sql, Global.ELDETRO.KbModCommonForAll.G_con1)
        Dim MyParam As New DataTable
        MyDac.Fill(MyParam)
        ' bal is a Double, so the comparison is numeric. It covers entries up to and including the
        ' quotation date, through the one-day offset. Positive is labelled Dr., and zero or
        ' negative is negated and labelled Cr.
        bal = ReturnBalance(ppcode, pbdate.AddDays(+1), 1, 1)
        If bal > 0 Then
            mombal = Format(Str(bal), "########0.00") & " Dr."
        ElseIf bal <= 0 Then
            mombal = Format(Str(bal * -1), "########0.00") & " Cr."
        End If
        ' Releases the three tables before the send call. The send call only needs the scalar
        ' values already copied out of them.
        dsparty.Dispose()
        MyParam.Dispose()
        myds.Dispose()
        ' The balance lookup above has already run by this point, even when WhatToDo is not 0 and
        ' no message is built.
        If WhatToDo = 0 Then
            Dim MsgGenerated As String = String.Empty
            ' SmsFor ("Entry") fills two slots: the third argument and a later position. lrno,
            ' lrdt, tran and padd2 go into slots near the end, ahead of makefile.
            MsgGenerated = asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_QUOTATION, ppcode, SmsFor, ADJ_TYPE, SmsPinvno, _
                                    SmsPinvDate, smspcode, Moninvdate, ppartyname, pb_diso1, pb_diso2, pb_diso3, edu, tcs, pb_noitem, "", _
                                    account, pb_docno, sVatamount, 0, "", City, ADD1, ADD2, ADD3, Ph1, Ph2, Ph3, State, pincode, tpcstno, tcstno, _
                                    rdf1, ct1s, ct1n, Coperson, mombal, "", pb_PostPostdate, momadd1, pb_Fsno, SmsFor, pb_seriesName, _
                                    "", "", "", "", "", "", "", "", "", "", "", "", lrno, _
                                    lrdt, tran, Val(pbillamount), padd2, makefile, 1, "", "", "", "", "", "")
            Return MsgGenerated
        Else
        End If
' Exit label for a missing quotation and for a WhatToDo other than 0.
exitr:

    End Function
#End Region

End Class
