' Fills an MSHFlexGrid with rows a user can pick from before sending messages. One routine lists
' sales with their outstanding amounts for a date range, and the other lists parties, optionally
' limited to a set of districts. Both routines follow the same path: reset the grid to a single
' header row, set captions and widths, open an ADODB static recordset on the shared connection
' G_Con, then append one row per record with a picture and a lime back colour in column 0. Each
' grid ends with a column headed CHECKBOXSTATUS of width 1, and each freezes the header only when
' data rows were added. On Error Resume Next is active in both, so a failing statement is skipped
' and filling carries on.
Partial Module asMdlSMSPartyOutstanding


    ''' <summary>
    ''' Lists sales between two dates into dg, with Image1's picture in column 0 of every row. fDate
    ''' and tDate are masked date texts, and asShowDate decides whether the date-range dialog is
    ''' shown when no dates are given.
    ''' </summary>
    Sub rKShowCounterSaleListForMessage(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean, Optional ByRef fDate As Object = Nothing, Optional ByRef tDate As Object = Nothing)
        On Error Resume Next
        Dim strSql As String
        Dim BillSeriesSize As Object
        Dim year_from As Date
        Dim year_to As Date
        '-----------------------------------
        Dim invno, invdate, invtime, party, gross, paid, amount As String
        Dim duedate, invtype, noofitem, PCODE, phone1 As String
        '-------------------------------------
        Dim recordcount As Integer
        '----------------------------------
        Dim RsSale As ADODB.Recordset

        '-----------------------
        Dim RsBillSerLen As ADODB.Recordset
        Dim invnoSelect As String
        '---------------- 25-07-2016 --------------------------
        '-----------------------
        If Trim(fDate) <> "/  /" And Trim(tDate) <> "/  /" Then
            ' Both dates must be filled in. A blank masked date trims to "/  /", and either one
            ' blank makes the code fall back to the yearfrom and yearto bounds in Mytable1000.
            year_from = Format(CDate(fDate), "MM/dd/yyyy")
            year_to = Format(CDate(tDate), "MM/dd/yyyy")
        Else
            ' Subtracting and adding 1 widens the stored year by one day on each side, so the
            ' BETWEEN filter below also takes in the day before yearfrom and the day after yearto.
            year_from = Date.FromOADate(Mytable1000.Fields("yearfrom").Value - 1)
            year_to = Date.FromOADate(Mytable1000.Fields("yearto").Value + 1)
            ' When the dialog is requested, the range is then clamped so it never starts before
            ' yearfrom or ends after yearto, which undoes the one-day widening above.
            If asShowDate = True Then
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                If year_from < Mytable1000.Fields("yearfrom").Value Then year_from = Mytable1000.Fields("yearfrom").Value
                If year_to > Mytable1000.Fields("yearto").Value Then year_to = Mytable1000.Fields("yearto").Value
            End If
        End If
        '---------- END ----------------
        dg.Rows = 0
        ' Setting Rows to 0 first drops every old row, so after Rows = 1 only the header row
        ' remains to take the captions below.
        dg.Cols = 14
        dg.Rows = 1
        '----------------------
        dg.set_TextMatrix(0, 0, "") : dg.set_ColWidth(0, 250)
        ' Alignment 1 is left-centre for text columns; the money columns further down use 7,
        ' right-centre.
        dg.set_TextMatrix(0, 1, "INVNO") : dg.set_ColWidth(1, 800) : dg.set_ColAlignment(1, 1)
        dg.set_TextMatrix(0, 2, "INVDATE") : dg.set_ColWidth(2, 1100) : dg.set_ColAlignment(2, 1)
        dg.set_TextMatrix(0, 3, "INVTIME") : dg.set_ColWidth(3, 1000) : dg.set_ColAlignment(3, 1)
        dg.set_TextMatrix(0, 4, "PARTY NAME") : dg.set_ColWidth(4, 2200) : dg.set_ColAlignment(4, 1)
        dg.set_TextMatrix(0, 5, "PHONE") : dg.set_ColWidth(11, 1300)
        dg.set_TextMatrix(0, 6, "GROSS") : dg.set_ColWidth(5, 1150) : dg.set_ColAlignment(5, 7)
        dg.set_TextMatrix(0, 7, "PAID") : dg.set_ColWidth(6, 1150) : dg.set_ColAlignment(6, 7)
        dg.set_TextMatrix(0, 8, "DUESAMT") : dg.set_ColWidth(7, 1150) : dg.set_ColAlignment(7, 7)
        dg.set_TextMatrix(0, 9, "DUEDATE") : dg.set_ColWidth(8, 1200)
        dg.set_TextMatrix(0, 10, "INVTYPE") : dg.set_ColWidth(9, 1100)
        dg.set_TextMatrix(0, 11, "NOOFITEM") : dg.set_ColWidth(10, 1100)
        ' Width 1 keeps pcode and the status column in the grid for code to read, while leaving
        ' them practically invisible on screen.
        dg.set_TextMatrix(0, 12, "PCODE") : dg.set_ColWidth(12, 1)
        dg.set_TextMatrix(0, 13, "CHECKBOXSTATUS") : dg.set_ColWidth(13, 1)
        '------------------------------
        strSql = String.Empty
        recordcount = 0
        invnoSelect = String.Empty
        RsSale = New ADODB.Recordset
        '-------------------------
        RsBillSerLen = New ADODB.Recordset
        invnoSelect = String.Empty
        '------------------------
        strSql = "select * from billseries where billtype='SALE'"
        RsBillSerLen.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Any SALE row in billseries means invoice numbers carry a series prefix. In that case
        ' BillSeriesSize is read from the parameter table and SeriesName and CSNO join the select
        ' list; with no rows the size stays 1.
        If RsBillSerLen.RecordCount > 0 Then
            BillSeriesSize = GetParameterDataTable("BillSeriesSize", False, 0)
            invnoSelect = ", sale.SeriesName, sale.CSNO "
        Else
            BillSeriesSize = 1
        End If

        '--------------------------
        strSql = ""
        ' Phone1 falls back to the party's phone when the sale's own is NULL or blank, and Amount
        ' is gross minus paid. Invoice type 1 shows as CASH and any other value as CREDIT. The
        ' sort applies Val to invno from position BillSeriesSize onward, so the order is numeric
        ' rather than text. For example, with size 3, "AB9" sorts before "AB12" as 9 before 12.
        strSql = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy') as invdate, " & _
                "Format(sale.invtime,'HH:MM AM/PM') as Invtime, party.pname As Party, " & _
                " Format(sale.gross,'########0.00') as gross,Format(sale.Paid,'########0.00') as Paid,(sale.gross-sale.paid) as Amount, " & _
                " IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1) as Phone1," & _
                "Format(sale.duedate,'dd/MM/yyyy') as duedate, " & _
                "iif(sale.invoicetype=1,'CASH','CREDIT') as invoicetype," & _
                "sale.noitem, " & _
                " party.pcode " & invnoSelect & " FROM (sale INNER JOIN party ON sale.pcode = party.pcode) " & _
                " where sale.invdate between #" & year_from & "# and #" & year_to & "# Order By invdate asc,val(mid(invno," & LTrim(Str(BillSeriesSize)) & ")) asc"
        ' A static cursor makes RecordCount return the real number of rows, so the check below can
        ' skip the loop when the range holds no sales.
        RsSale.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        recordcount = RsSale.RecordCount
        If recordcount > 0 Then
            Do While Not RsSale.EOF
                invno = RsSale.Fields("invno").Value
                ' The query already formats invdate as dd/MM/yyyy; CDate reads that text back, and
                ' Format normalises it again for the grid.
                invdate = Format(CDate(RsSale.Fields("invdate").Value), "dd/MM/yyyy")
                invtime = RsSale.Fields("invtime").Value
                party = Replace(RsSale.Fields("Party").Value, "'", "")
                ' A NULL phone becomes an empty string before single quotes are stripped, so
                ' column 5 always receives text.
                phone1 = Replace(IIf(IsDBNull(RsSale.Fields("phone1").Value) = True, "", RsSale.Fields("phone1").Value), "'", "")
                gross = RsSale.Fields("gross").Value
                noofitem = RsSale.Fields("noitem").Value
                invtype = RsSale.Fields("invoicetype").Value
                paid = RsSale.Fields("Paid").Value
                duedate = Format(CDate(RsSale.Fields("duedate").Value), "dd/MM/yyyy")
                PCODE = RsSale.Fields("pcode").Value
                amount = RsSale.Fields("Amount").Value
                dg.Rows = dg.Rows + 1
                dg.set_TextMatrix(dg.Rows - 1, 1, invno)
                dg.set_TextMatrix(dg.Rows - 1, 2, invdate)
                dg.set_TextMatrix(dg.Rows - 1, 3, invtime)
                dg.set_TextMatrix(dg.Rows - 1, 4, party)
                dg.set_TextMatrix(dg.Rows - 1, 5, phone1)
                dg.set_TextMatrix(dg.Rows - 1, 6, Format(gross, "#######0.00##"))
                dg.set_TextMatrix(dg.Rows - 1, 7, Format(paid, "#######0.00##"))
                dg.set_TextMatrix(dg.Rows - 1, 8, Format(amount, "#######0.00##"))
                dg.set_TextMatrix(dg.Rows - 1, 9, duedate)
                dg.set_TextMatrix(dg.Rows - 1, 10, invtype)
                dg.set_TextMatrix(dg.Rows - 1, 11, noofitem)
                dg.set_TextMatrix(dg.Rows - 1, 12, PCODE)
                ' Every new row starts with status 0 in the hidden column 13.
                dg.set_TextMatrix(dg.Rows - 1, 13, 0)
                ' Pointing Col and Row at column 0 of the new row makes CellPicture, alignment 4
                ' (centre-centre) and the lime back colour apply to that single cell.
                dg.Col = 0
                dg.Row = dg.Rows - 1
                dg.CellPicture = Image1.Image
                dg.CellPictureAlignment = 4
                '-----------
                dg.CellBackColor = System.Drawing.Color.Lime
                RsSale.MoveNext()
            Loop
        End If
        ' FixedRows is set only when a data row exists, because a flex grid needs at least one
        ' non-fixed row below its fixed ones.
        RsSale.Close()
        '-------------------------------
        If dg.Rows > 1 Then dg.FixedRows = 1
        '-----------------------------
        Exit Sub
        '--------------------------
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Lists parties into dg in name order. rkPartyHqtr is pasted verbatim inside IN ( ), so it
    ''' must already be a SQL list matching partyDistrict, for example 'A','B'. An empty string
    ''' lists every party.
    ''' </summary>
    Sub rkShowPartyHqtrListForMessage(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean, ByRef rkPartyHqtr As String)
        On Error Resume Next
        dg.Rows = 0
        ' Clearing to zero rows first removes any earlier contents; 19 columns hold code, name,
        ' three phones, three address lines and the other party details.
        dg.Cols = 19
        dg.Rows = 1
        '------------
        dg.set_TextMatrix(0, 0, "") : dg.set_ColWidth(0, 250)
        dg.set_TextMatrix(0, 1, "CODE") : dg.set_ColWidth(1, 1000) : dg.set_ColAlignment(1, 1)
        dg.set_TextMatrix(0, 2, "PARTY NAME") : dg.set_ColWidth(2, 2000) : dg.set_ColAlignment(2, 1)
        dg.set_TextMatrix(0, 3, "PHONE-1") : dg.set_ColWidth(3, 1300) : dg.set_ColAlignment(3, 1)
        dg.set_TextMatrix(0, 4, "PHONE-2") : dg.set_ColWidth(4, 1300) : dg.set_ColAlignment(4, 1)
        dg.set_TextMatrix(0, 5, "PHONE-3") : dg.set_ColWidth(5, 1300) : dg.set_ColAlignment(5, 1)
        dg.set_TextMatrix(0, 6, "ADDRESS-1") : dg.set_ColWidth(6, 2000)
        dg.set_TextMatrix(0, 7, "ADDRESS-2") : dg.set_ColWidth(7, 2000)
        dg.set_TextMatrix(0, 8, "ADDRESS-3") : dg.set_ColWidth(8, 2000)
        dg.set_TextMatrix(0, 9, "CITY") : dg.set_ColWidth(9, 2000)
        dg.set_TextMatrix(0, 10, "STATE") : dg.set_ColWidth(10, 2000)
        dg.set_TextMatrix(0, 11, "BSTNO") : dg.set_ColWidth(11, 1200) : dg.set_ColAlignment(11, 1)
        dg.set_TextMatrix(0, 12, "CSTNO") : dg.set_ColWidth(12, 1200)
        dg.set_TextMatrix(0, 13, "CONTACT PERSON") : dg.set_ColWidth(13, 1500)
        dg.set_TextMatrix(0, 14, "FAX") : dg.set_ColWidth(14, 1000)
        dg.set_TextMatrix(0, 15, "EMAIL") : dg.set_ColWidth(15, 2000)
        dg.set_TextMatrix(0, 16, "DL NO") : dg.set_ColWidth(16, 1000)
        dg.set_TextMatrix(0, 17, "PINCODE") : dg.set_ColWidth(17, 1000)
        ' Width 1 leaves the status column in the grid but practically invisible.
        dg.set_TextMatrix(0, 18, "CHECKBOXSTATUS") : dg.set_ColWidth(18, 1)
        '----------------------------------------------
        Dim strSql As String = String.Empty
        Dim Party, PCODE, phone1, phone2 As String
        Dim phone3, address1, address2 As String
        Dim address3, city, state, bstno, cstno, contactperson As String
        Dim fax, EMAIL, DLNO, PINCODE As String
        Dim rs As ADODB.Recordset
        '--------------------------
        If rkPartyHqtr <> "" Then
            strSql = "select * from party where partyDistrict in (" & rkPartyHqtr & ") " & " order by pname"
        Else
            strSql = "select * from party " & " order by pname"
        End If
        rs = New ADODB.Recordset
        ' The static cursor over the whole result lets the loop walk every party once from first
        ' to last.
        rs.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim strPcode As String = String.Empty
        Do While Not rs.EOF
            Party = Replace(rs.Fields("pname").Value, "'", "")
            PCODE = rs.Fields("pcode").Value
            ' Each optional field becomes an empty string when NULL and then loses its single
            ' quotes, so every grid column receives plain text.
            phone1 = Replace(IIf(IsDBNull(rs.Fields("phone1").Value) = True, "", rs.Fields("phone1").Value), "'", "")
            phone2 = Replace(IIf(IsDBNull(rs.Fields("phone2").Value) = True, "", rs.Fields("phone2").Value), "'", "")
            phone3 = Replace(IIf(IsDBNull(rs.Fields("phone3").Value) = True, "", rs.Fields("phone3").Value), "'", "")
            address1 = Replace(IIf(IsDBNull(rs.Fields("address1").Value) = True, "", rs.Fields("address1").Value), "'", "")
            address2 = Replace(IIf(IsDBNull(rs.Fields("address2").Value) = True, "", rs.Fields("address2").Value), "'", "")
            address3 = Replace(IIf(IsDBNull(rs.Fields("address3").Value) = True, "", rs.Fields("address3").Value), "'", "")
            city = Replace(IIf(IsDBNull(rs.Fields("city").Value) = True, "", rs.Fields("city").Value), "'", "")
            state = Replace(IIf(IsDBNull(rs.Fields("state").Value) = True, "", rs.Fields("state").Value), "'", "")
            bstno = Replace(IIf(IsDBNull(rs.Fields("bstno").Value) = True, "", rs.Fields("bstno").Value), "'", "")
            cstno = Replace(IIf(IsDBNull(rs.Fields("cstno").Value) = True, "", rs.Fields("cstno").Value), "'", "")
            contactperson = Replace(IIf(IsDBNull(rs.Fields("contactperson").Value) = True, "", rs.Fields("contactperson").Value), "'", "")
            fax = Replace(IIf(IsDBNull(rs.Fields("faxno").Value) = True, "", rs.Fields("faxno").Value), "'", "")
            EMAIL = Replace(IIf(IsDBNull(rs.Fields("email").Value) = True, "", rs.Fields("email").Value), "'", "")
            DLNO = Replace(IIf(IsDBNull(rs.Fields("dlno").Value) = True, "", rs.Fields("dlno").Value), "'", "")
            PINCODE = Replace(IIf(IsDBNull(rs.Fields("pincode").Value) = True, "", rs.Fields("pincode").Value), "'", "")
            dg.Rows = dg.Rows + 1
            dg.set_TextMatrix(dg.Rows - 1, 1, PCODE)
            dg.set_TextMatrix(dg.Rows - 1, 2, Party)
            dg.set_TextMatrix(dg.Rows - 1, 3, phone1)
            dg.set_TextMatrix(dg.Rows - 1, 4, phone2)
            dg.set_TextMatrix(dg.Rows - 1, 5, phone3)
            dg.set_TextMatrix(dg.Rows - 1, 6, address1)
            dg.set_TextMatrix(dg.Rows - 1, 7, address2)
            dg.set_TextMatrix(dg.Rows - 1, 8, address3)
            dg.set_TextMatrix(dg.Rows - 1, 9, city)
            dg.set_TextMatrix(dg.Rows - 1, 10, state)
            dg.set_TextMatrix(dg.Rows - 1, 11, bstno)
            dg.set_TextMatrix(dg.Rows - 1, 12, cstno)
            dg.set_TextMatrix(dg.Rows - 1, 13, contactperson)
            dg.set_TextMatrix(dg.Rows - 1, 14, fax)
            dg.set_TextMatrix(dg.Rows - 1, 15, EMAIL)
            dg.set_TextMatrix(dg.Rows - 1, 16, DLNO)
            dg.set_TextMatrix(dg.Rows - 1, 17, PINCODE)
            dg.set_TextMatrix(dg.Rows - 1, 18, PINCODE)
            ' As in the sales list, only column 0 of the new row gets Image1's picture, centred,
            ' on a lime background.
            dg.Col = 0
            dg.Row = dg.Rows - 1
            dg.CellPicture = Image1.Image
            dg.CellPictureAlignment = 4
            dg.CellBackColor = System.Drawing.Color.Lime
            rs.MoveNext()
        Loop
        rs.Close()
        ' The header row is frozen only when at least one party row follows it, for the same
        ' reason as in the sales list.
        If dg.Rows > 1 Then dg.FixedRows = 1
        '---------------------------------------------
        Exit Sub
    End Sub

End Module
