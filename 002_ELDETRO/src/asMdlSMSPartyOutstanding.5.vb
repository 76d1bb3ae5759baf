' Fills a flex grid with one row per credit line of a money receipt in a date range, each row
' carrying a ready-made SMS text that includes the party's balance. The range starts as the year
' bounds stored in pms.Mytable1000. When asked, it goes through a date dialog and is then clamped
' back inside those bounds. A setting in the mailsms table picks which party phone column fills
' the grid's phone column. For each receipt the routine gets the party's balance from
' ReturnBalance, tags it Dr. or Cr., and passes it with the party and receipt details to
' rKCreateSMSFromInvoices, whose text fills the wide message column.
Imports ADODB
Imports AxMSHierarchicalFlexGridLib
Imports Newtonsoft.Json

Partial Module asMdlSMSPartyOutstanding

    ''' <summary>
    ''' dg is rebuilt from scratch, Image1's picture is placed in column 0 of every data row, and
    ''' asShowDate decides whether the user is offered a date range.
    ''' </summary>
    Public Sub rkShowInvoiceBulkSmsMRCPT(ByRef dg As AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean)

        ' A failing statement is skipped and the next one runs. A value that cannot be read
        ' therefore leaves its variable as it was, often holding the previous receipt's value, and
        ' the fill does not stop.
        On Error Resume Next

        Dim smsfield As String = String.Empty

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        ' Without the dialog the range is the full span from yearfrom to yearto.
        pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        If asShowDate = True Then
            Get_Dialog(0, 0, 0, 0, "report.date-range")
            ' The chosen dates are clamped to the year bounds. A start before yearfrom becomes
            ' yearfrom, and an end after yearto becomes yearto.
            If pms.cdt1 < pms.Mytable1000.Fields("yearfrom").Value Then pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
            If pms.cdt2 > pms.Mytable1000.Fields("yearto").Value Then pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        End If


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        dg.Rows = 0
        ' Setting Rows to 0 and then 1 clears old data and leaves only the header row. Nine
        ' columns are used, 0 to 8.
        dg.Cols = 9
        dg.Rows = 1

        dg.TextMatrix(0, 0) = "" : dg.ColWidth(0) = 250

        dg.TextMatrix(0, 1) = "MNO" : dg.ColWidth(1) = 800
        ' Alignment 1 is left-centre and 7 is right-centre, so only the amount and code columns
        ' are right-aligned.
        dg.ColAlignment(1) = 1

        dg.TextMatrix(0, 2) = "MDATE" : dg.ColWidth(2) = 850
        dg.ColAlignment(2) = 1

        dg.TextMatrix(0, 3) = "PARTY NAME" : dg.ColWidth(3) = 2200
        dg.ColAlignment(3) = 1

        dg.TextMatrix(0, 4) = "AMOUNT" : dg.ColWidth(4) = 1150
        dg.ColAlignment(4) = 7

        dg.TextMatrix(0, 5) = "PHONE" : dg.ColWidth(5) = 1300

        ' Width 1 keeps this column practically invisible while it still holds the party code for
        ' later use.
        dg.TextMatrix(0, 6) = "PCODE" : dg.ColWidth(6) = 1
        dg.ColAlignment(6) = 7

        dg.TextMatrix(0, 7) = "MSG TO SEND" : dg.ColWidth(7) = 10000
        dg.ColAlignment(7) = 1

        ' The status column is also width 1. It holds a per-row flag that starts at 0.
        dg.TextMatrix(0, 8) = "CHECKBOXSTATUS" : dg.ColWidth(8) = 1

        Dim asBalance As Double
        Dim BALDBTYPE As Object

        Dim RsMNO As ADODB.Recordset = New ADODB.Recordset
        Dim sql As String = String.Empty

        Dim cnt As Integer = 0
        Dim invno As String = String.Empty
        Dim invdate As String = String.Empty
        Dim party As String = String.Empty
        Dim amount As Double
        Dim phone1 As String = String.Empty
        Dim pcode As Integer
        Dim TMP_SMSMESSAGE As String = String.Empty
        Dim TMP_PCNAME As String = String.Empty
        Dim stime As String = String.Empty
        Dim sqty As Short

        Dim sqty1 As Double, sqty2 As Double, sqty3 As Double, sqty4 As Double, sqty5 As Double
        Dim TMP_MONEY_PartyPh1 As String = String.Empty
        Dim TMP_MONEY_PartyPh2 As String = String.Empty
        Dim TMP_MONEY_PartyPh3 As String = String.Empty
        Dim TMP_MONEY_addr1 As String = String.Empty
        Dim TMP_MONEY_addr2 As String = String.Empty
        Dim TMP_MONEY_addr3 As String = String.Empty
        Dim TMP_MONEY_city As String = String.Empty
        Dim TMP_MONEY_state As String = String.Empty
        Dim TMP_MONEY_bstno As String = String.Empty
        Dim TMP_MONEY_cstno As String = String.Empty
        Dim TMP_MONEY_contactperson As String = String.Empty
        Dim TMP_MONEY_faxno As String = String.Empty
        Dim TMP_MONEY_email As String = String.Empty
        Dim TMP_MONEY_dlno As String = String.Empty
        Dim TMP_MONEY_pincode As String = String.Empty
        Dim TMP_MONEY_damount As String = String.Empty
        Dim TMP_MONEY_ref As String = String.Empty
        Dim TMP_MONEY_RecptType As String = String.Empty
        Dim TMP_MONEY_PARTYMAIL As String = String.Empty

        ''''''''''''''''''''''''''''''''''''
        Dim TMP_MONEY_damt As Double
        Dim OutstandingStr As String = String.Empty
        Dim TMP_MONEY_pcode As String = String.Empty
        Dim TMP_MONEY_bank As String = String.Empty
        Dim TMP_MONEY_mopno As String = String.Empty

        Dim RsSmsF As ADODB.Recordset

        sql = ""

        sql = "Select smsfield from mailsms"
        ' A static cursor is opened so that RecordCount gives a real count; a forward-only ADO
        ' cursor reports -1.
        RsMNO.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)


        If RsMNO.RecordCount > 0 Then
            If IsDBNull(RsMNO.Fields("smsfield").Value) = False Then
                smsfield = RsMNO.Fields("smsfield").Value
            End If
        End If
        RsMNO.Close()

        Dim asSplitArray() As String
        ' Only the text before the first colon names the phone column. For example, "PHONE2:xyz"
        ' selects phone2.
        asSplitArray = Split(smsfield, ":")

        Dim asSMSSource As String = String.Empty
        smsfield = asSplitArray(0)
        ' PHONE1, PHONE2 and PHONE3 map to the matching party column, which the query aliases as
        ' Phone1.
        If smsfield = "PHONE1" Then
            BALDBTYPE = "phone1"
        Else
            If smsfield = "PHONE2" Then
                BALDBTYPE = "phone2"
            Else
                If smsfield = "PHONE3" Then
                    BALDBTYPE = "phone3"
                End If
            End If
        End If

        sql = ""
        ' Only credit lines of receipts are read. Party is left-joined, so a line whose code has
        ' no party still comes back, with null party fields. Dates go into Access #MM/dd/yyyy#
        ' literals. Rows are ordered by newest date first, then by receipt number read
        ' numerically.
        sql = "SELECT [Money].mno as invno, Format([Money].Mdate,'dd/MM/yyyy') as invdate," _
            & "party.pname As Party,  Format(moneydetail.cramount,'########0.00') as gross," _
            & "PARTY." & BALDBTYPE & " as Phone1,[money].mopbank,[money].mopno, " _
            & " party.phone1 as PartyPh1,party.phone2,party.phone3,party.address1,party.address2,party.address3,party.city,party.state,party.bstno,party.cstno,party.contactperson," _
            & " Party.faxno,Party.email,Party.dlno,Party.pincode,party.pcode" _
            & " FROM (([Money] INNER JOIN Moneydetail ON [Money].Mno = Moneydetail.Mno) " _
            & " LEFT JOIN Party ON MONEYDETAIL.PCODE=PARTY.PCODE) " _
            & " where moneydetail.acctype='Cr' and  [Money].Mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# Order By [MONEY].Mdate desc,val([MONEY].MNO) desc"
        RsMNO.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' The loop runs only when the query returned rows.
        cnt = RsMNO.RecordCount
        If cnt > 0 Then
            Do While RsMNO.EOF = False

                invno = RsMNO.Fields("invno").Value
                ' The dd/MM/yyyy text from the query is shown as dd/MM/yy, so 05/03/2024 becomes
                ' 05/03/24.
                invdate = Format(CDate(RsMNO.Fields("invdate").Value), "dd/MM/yy")
                party = Replace(RsMNO.Fields("Party").Value, "'", "")
                ' The configured phone column goes to the grid. Nulls become empty text and single
                ' quotes are removed.
                phone1 = Replace(IIf(IsDBNull(RsMNO.Fields("phone1").Value) = True, "", RsMNO.Fields("phone1").Value), "'", "")

                ' The query already formatted gross with two decimals; CDbl turns it back into a
                ' number.
                amount = CDbl(RsMNO.Fields("gross").Value)


                pcode = CInt(RsMNO.Fields("pcode").Value)

                stime = Format(Now, "HH:MM AM/PM")
                ' Receipts carry no item name or quantities, so these are reset to empty and zero
                ' before each message is built.
                TMP_PCNAME = "" : sqty = 0 : sqty1 = 0 : sqty2 = 0 : sqty3 = 0 : sqty4 = 0 : sqty5 = 0
                ' PartyPh1 always holds party.phone1, whatever column the Phone1 alias was set to.
                TMP_MONEY_PartyPh1 = Replace(IIf(IsDBNull(RsMNO.Fields("PartyPh1").Value) = True, "", RsMNO.Fields("PartyPh1").Value), "'", "")
                TMP_MONEY_PartyPh2 = Replace(IIf(IsDBNull(RsMNO.Fields("phone2").Value) = True, "", RsMNO.Fields("phone2").Value), "'", "")
                TMP_MONEY_PartyPh3 = Replace(IIf(IsDBNull(RsMNO.Fields("phone3").Value) = True, "", RsMNO.Fields("phone3").Value), "'", "")
                TMP_MONEY_addr1 = Replace(IIf(IsDBNull(RsMNO.Fields("address1").Value) = True, "", RsMNO.Fields("address1").Value), "'", "")
                TMP_MONEY_addr2 = Replace(IIf(IsDBNull(RsMNO.Fields("address2").Value) = True, "", RsMNO.Fields("address2").Value), "'", "")
                TMP_MONEY_addr3 = Replace(IIf(IsDBNull(RsMNO.Fields("address3").Value) = True, "", RsMNO.Fields("address3").Value), "'", "")
                TMP_MONEY_city = Replace(IIf(IsDBNull(RsMNO.Fields("city").Value) = True, "", RsMNO.Fields("city").Value), "'", "")
                TMP_MONEY_state = Replace(IIf(IsDBNull(RsMNO.Fields("state").Value) = True, "", RsMNO.Fields("state").Value), "'", "")
                TMP_MONEY_bstno = Replace(IIf(IsDBNull(RsMNO.Fields("bstno").Value) = True, "", RsMNO.Fields("bstno").Value), "'", "")
                TMP_MONEY_cstno = Replace(IIf(IsDBNull(RsMNO.Fields("cstno").Value) = True, "", RsMNO.Fields("cstno").Value), "'", "")
                TMP_MONEY_contactperson = Replace(IIf(IsDBNull(RsMNO.Fields("contactperson").Value) = True, "", RsMNO.Fields("contactperson").Value), "'", "")
                TMP_MONEY_faxno = Replace(IIf(IsDBNull(RsMNO.Fields("faxno").Value) = True, "", RsMNO.Fields("faxno").Value), "'", "")
                TMP_MONEY_email = Replace(IIf(IsDBNull(RsMNO.Fields("email").Value) = True, "", RsMNO.Fields("email").Value), "'", "")
                TMP_MONEY_dlno = Replace(IIf(IsDBNull(RsMNO.Fields("dlno").Value) = True, "", RsMNO.Fields("dlno").Value), "'", "")
                TMP_MONEY_pincode = Replace(IIf(IsDBNull(RsMNO.Fields("pincode").Value) = True, "", RsMNO.Fields("pincode").Value), "'", "")
                TMP_MONEY_damount = ""
                ' Every message is labelled as a money receipt. The other receipt-only fields are
                ' passed empty or zero.
                TMP_MONEY_ref = "MONEY RECEIPT"
                TMP_MONEY_RecptType = ""
                TMP_MONEY_PARTYMAIL = ""
                ''''''''''''''''''''''''''''''''''''''''''
                TMP_MONEY_damt = 0
                TMP_MONEY_pcode = ""
                TMP_MONEY_bank = Replace(IIf(IsDBNull(RsMNO.Fields("mopbank").Value) = True, "", RsMNO.Fields("mopbank").Value), "'", "")
                TMP_MONEY_mopno = Replace(IIf(IsDBNull(RsMNO.Fields("mopno").Value) = True, "", RsMNO.Fields("mopno").Value), "'", "")

                Dim TMPDLR As Integer = 0
                ' The balance lookup takes the party code as a number.
                TMPDLR = Val(RsMNO.Fields("pcode").Value)

                Dim tmpdtto1 As Date
                Dim tmpdtto As Date

                tmpdtto1 = Format(CDate(RsMNO.Fields("invdate").Value), "dd/MM/yyyy")
                ' Adding 1 to the OLE date moves the balance cut-off to the day after the receipt.
                ' A receipt on 05/03 is looked up as of 06/03.
                tmpdtto = System.DateTime.FromOADate(tmpdtto1.ToOADate() + 1)

                Dim avType As Object = 1
                Dim avListType As Object = 1
                'Returns Balance
                asBalance = ReturnBalance(TMPDLR, tmpdtto, avType, avListType)

                ' A positive balance is shown as it is with Dr. Zero or a negative balance is
                ' negated and shown with Cr. So -250 appears as 250 Cr., and 0 appears as 0 Cr.
                If asBalance > 0 Then
                    OutstandingStr = Format(Str(asBalance), "########0.00") + " Dr."
                ElseIf asBalance <= 0 Then
                    OutstandingStr = Format(Str(asBalance * -1), "########0.00") + " Cr."
                End If

                TMP_SMSMESSAGE = ""

                ' The message builder gets the receipt type, party, receipt number, date, amount,
                ' address and phone fields, and the balance text. The string it returns is stored
                ' in the message column.
                TMP_SMSMESSAGE = rKCreateSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pcode, "Entry", TMP_MONEY_ref, invno, invdate, stime, TMP_PCNAME, party, amount, sqty2, sqty3, sqty4, sqty5, sqty, "", "", "", "", 0, "", TMP_MONEY_city, TMP_MONEY_addr1, TMP_MONEY_addr2, TMP_MONEY_addr3, TMP_MONEY_PartyPh1, TMP_MONEY_PartyPh2, TMP_MONEY_PartyPh3, TMP_MONEY_state, TMP_MONEY_pincode, TMP_MONEY_bstno, TMP_MONEY_cstno, TMP_MONEY_faxno, TMP_MONEY_email, TMP_MONEY_dlno, TMP_MONEY_contactperson, OutstandingStr, "", "", "", "", "ACCEPT", TMP_MONEY_pcode, "", "", "", "", "", "", "", "", "", "", "", "", TMP_MONEY_damount, TMP_MONEY_RecptType, TMP_MONEY_PARTYMAIL, TMP_MONEY_damt)

                dg.Rows = dg.Rows + 1
                ' The header is made fixed as soon as the first data row exists under it.
                If dg.Rows = 2 Then
                    dg.FixedRows = 1
                End If

                dg.TextMatrix(dg.Rows - 1, 1) = invno
                dg.TextMatrix(dg.Rows - 1, 2) = invdate
                dg.TextMatrix(dg.Rows - 1, 3) = party
                ' At least two decimals are shown, with up to four when present. For example, 1200
                ' shows as 1200.00.
                dg.TextMatrix(dg.Rows - 1, 4) = Format(amount, "#######0.00##")
                dg.TextMatrix(dg.Rows - 1, 5) = phone1
                dg.TextMatrix(dg.Rows - 1, 6) = pcode
                dg.TextMatrix(dg.Rows - 1, 7) = TMP_SMSMESSAGE
                ' Each new row starts with status 0.
                dg.TextMatrix(dg.Rows - 1, 8) = 0
                dg.Col = 0
                ' CellPicture acts on the current cell, so column 0 of the new row is selected
                ' before the picture is set.
                dg.Row = dg.Rows - 1

                dg.CellPicture = Image1.Image
                ' Alignment 4 centres the picture both ways in the cell.
                dg.CellPictureAlignment = 4

                RsMNO.MoveNext()
            Loop
        End If
        RsMNO.Close()

        ' The header is fixed again after the loop, but only when at least one data row was added.
        If dg.Rows > 1 Then dg.FixedRows = 1


    End Sub
End Module
