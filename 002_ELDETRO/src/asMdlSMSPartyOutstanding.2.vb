' Fills an MSHFlexGrid either with party contact records or with unpaid credit sale invoices, so
' rows can be picked for SMS messages. Each routine clears the grid, writes a header row with
' column captions and widths, then opens an ADODB recordset on pms.G_Con and appends one grid row
' per record. Column 0 of each row gets the picture from Image1, and the last column holds a 0
' check-box flag. The invoice routine first settles the date range in pms.cdt1 and pms.cdt2, then
' filters sales by that range. Errors do not stop either routine, because both begin with On Error
' Resume Next.
Partial Module asMdlSMSPartyOutstanding
    ''' <summary>
    ''' Builds a 19-column party list, one row per party and ordered by name. asPartyAccount, when
    ''' not empty, is placed as is inside an IN list on accounttype, so "1,2" gives "accounttype in
    ''' (1,2)". An empty value lists every party.
    ''' </summary>
    Public Sub asShowPartyListForMessage(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As System.Windows.Forms.PictureBox, ByRef asShowDate As Boolean, ByRef asPartyAccount As String)
        On Error Resume Next
        ' Setting Rows to 0 first drops every earlier row, so the header row made next is the only
        ' row left.
        dg.Rows = 0
        dg.Cols = 19
        dg.Rows = 1
        dg.set_TextMatrix(0, 0, "")
        dg.set_ColWidth(0, 250)
        dg.set_TextMatrix(0, 1, "CODE")
        dg.set_ColWidth(1, 1000)
        dg.set_ColAlignment(1, 1)

        dg.set_TextMatrix(0, 2, "PARTY NAME")
        dg.set_ColWidth(2, 2000)
        dg.set_ColAlignment(3, 1)
        dg.set_TextMatrix(0, 3, "PHONE-1")
        dg.set_ColWidth(4, 1300)
        dg.set_ColAlignment(4, 1)
        dg.set_TextMatrix(0, 4, "PHONE-2")
        dg.set_ColWidth(5, 1300)
        dg.set_ColAlignment(5, 1)
        dg.set_TextMatrix(0, 5, "PHONE-3")
        dg.set_ColWidth(6, 1300)
        dg.set_ColAlignment(6, 1)
        dg.set_TextMatrix(0, 6, "ADDRESS-1")
        dg.set_ColWidth(7, 2500)
        dg.set_ColAlignment(7, 1)
        dg.set_TextMatrix(0, 7, "ADDRESS-2")
        dg.set_ColWidth(8, 2500)
        dg.set_TextMatrix(0, 8, "ADDRESS-3")
        dg.set_ColWidth(9, 2500)
        dg.set_TextMatrix(0, 9, "CITY")
        dg.set_ColWidth(10, 2000)
        dg.set_TextMatrix(0, 10, "STATE")
        dg.set_ColWidth(11, 2000)
        dg.set_TextMatrix(0, 11, "BSTNO")
        dg.set_ColWidth(12, 1200)

        dg.set_TextMatrix(0, 12, "CSTNO")
        dg.set_ColWidth(13, 1200)
        dg.set_TextMatrix(0, 13, "CONTACT PERSON")
        dg.set_ColWidth(14, 1500)
        dg.set_TextMatrix(0, 14, "FAX")
        dg.set_ColWidth(15, 1000)
        dg.set_TextMatrix(0, 15, "EMAIL")
        dg.set_ColWidth(16, 2000)
        dg.set_TextMatrix(0, 16, "DL NO")
        dg.set_ColWidth(17, 1000)

        dg.set_TextMatrix(0, 17, "PINCODE")
        dg.set_ColWidth(18, 1000)
        ' CHECKBOXSTATUS gets a width of 1, so it is barely visible. Each data row starts with "0"
        ' in it.
        dg.set_TextMatrix(0, 18, "CHECKBOXSTATUS")
        dg.set_ColWidth(18, 1)

        Dim asSQl As String = String.Empty
        Dim asPcode As String = String.Empty
        Dim asPName As String = String.Empty
        Dim asPhone1 As String = String.Empty
        Dim asPhone2 As String = String.Empty
        Dim asPhone3 As String = String.Empty
        Dim asAdd1 As String = String.Empty
        Dim asAdd2 As String = String.Empty
        Dim asAdd3 As String = String.Empty
        Dim asCity As String = String.Empty
        Dim asState As String = String.Empty
        Dim asBstNo As String = String.Empty
        Dim asCstNo As String = String.Empty
        Dim asCp As String = String.Empty
        Dim asFax As String = String.Empty
        Dim asEmail As String = String.Empty
        Dim asdlNo As String = String.Empty
        Dim asPincode As String = String.Empty

        If asPartyAccount <> "" Then
            asSQl = "select * from party where accounttype in (" & asPartyAccount & ")  order by pname"
        Else
            asSQl = "select * from party  order by pname"
        End If
        Dim ASRESULT As New ADODB.Recordset

        ASRESULT.Open(asSQl, pms.G_Con, 3)
        Dim slQuery As String = String.Empty
        ' Each party field that is NULL becomes an empty string, and apostrophes are stripped from
        ' it. pname and pcode are read without the NULL check.
        While ASRESULT.EOF = False
            asPName = Replace(ASRESULT.Fields("pname").Value, "'", "")
            asPcode = ASRESULT.Fields("pcode").Value
            asPhone1 = Replace(IIf(IsDBNull(ASRESULT.Fields("phone1").Value), "", ASRESULT.Fields("phone1").Value), "'", "")
            asPhone2 = Replace(IIf(IsDBNull(ASRESULT.Fields("phone2").Value), "", ASRESULT.Fields("phone2").Value), "'", "")
            asPhone3 = Replace(IIf(IsDBNull(ASRESULT.Fields("phone3").Value), "", ASRESULT.Fields("phone3").Value), "'", "")
            asAdd1 = Replace(IIf(IsDBNull(ASRESULT.Fields("address1").Value), "", ASRESULT.Fields("address1").Value), "'", "")
            asAdd2 = Replace(IIf(IsDBNull(ASRESULT.Fields("address2").Value), "", ASRESULT.Fields("address2").Value), "'", "")
            asAdd3 = Replace(IIf(IsDBNull(ASRESULT.Fields("address3").Value), "", ASRESULT.Fields("address3").Value), "'", "")
            asCity = Replace(IIf(IsDBNull(ASRESULT.Fields("city").Value), "", ASRESULT.Fields("city").Value), "'", "")
            asState = Replace(IIf(IsDBNull(ASRESULT.Fields("state").Value), "", ASRESULT.Fields("state").Value), "'", "")
            asBstNo = Replace(IIf(IsDBNull(ASRESULT.Fields("bstno").Value), "", ASRESULT.Fields("bstno").Value), "'", "")
            asCstNo = Replace(IIf(IsDBNull(ASRESULT.Fields("cstno").Value), "", ASRESULT.Fields("cstno").Value), "'", "")
            asCp = Replace(IIf(IsDBNull(ASRESULT.Fields("contactperson").Value), "", ASRESULT.Fields("contactperson").Value), "'", "")
            asFax = Replace(IIf(IsDBNull(ASRESULT.Fields("faxno").Value), "", ASRESULT.Fields("faxno").Value), "'", "")
            asEmail = Replace(IIf(IsDBNull(ASRESULT.Fields("email").Value), "", ASRESULT.Fields("email").Value), "'", "")

            asdlNo = Replace(IIf(IsDBNull(ASRESULT.Fields("dlno").Value), "", ASRESULT.Fields("dlno").Value), "'", "")
            asPincode = Replace(IIf(IsDBNull(ASRESULT.Fields("pincode").Value), "", ASRESULT.Fields("pincode").Value), "'", "")
            ' Every record adds one row at the bottom, and Rows - 1 addresses that new row for
            ' every cell written below.
            dg.Rows = dg.Rows + 1
            dg.set_TextMatrix(dg.Rows - 1, 1, asPcode)
            dg.set_TextMatrix(dg.Rows - 1, 2, asPName)
            dg.set_TextMatrix(dg.Rows - 1, 3, asPhone1)
            dg.set_TextMatrix(dg.Rows - 1, 4, asPhone2)
            dg.set_TextMatrix(dg.Rows - 1, 5, asPhone3)
            dg.set_TextMatrix(dg.Rows - 1, 6, asAdd1)
            dg.set_TextMatrix(dg.Rows - 1, 7, asAdd2)
            dg.set_TextMatrix(dg.Rows - 1, 8, asAdd3)
            dg.set_TextMatrix(dg.Rows - 1, 9, asCity)
            dg.set_TextMatrix(dg.Rows - 1, 10, asState)
            dg.set_TextMatrix(dg.Rows - 1, 11, asBstNo)
            dg.set_TextMatrix(dg.Rows - 1, 12, asCstNo)
            dg.set_TextMatrix(dg.Rows - 1, 13, asCp)
            dg.set_TextMatrix(dg.Rows - 1, 14, asFax)
            dg.set_TextMatrix(dg.Rows - 1, 15, asEmail)
            dg.set_TextMatrix(dg.Rows - 1, 16, asdlNo)
            dg.set_TextMatrix(dg.Rows - 1, 17, asPincode)

            dg.set_TextMatrix(dg.Rows - 1, 18, CStr(0))

            ' Col and Row must point at column 0 of the new row before CellPicture and
            ' CellBackColor are set, because both apply to the current cell. Here that cell gets
            ' Image1's picture and a lime background.
            dg.Col = 0
            dg.Row = dg.Rows - 1
            dg.CellPicture = Image1.Image
            dg.CellPictureAlignment = 4
            dg.CellBackColor = System.Drawing.Color.Lime
            ASRESULT.MoveNext()
        End While
        ASRESULT.Close()
        ' The header row is made fixed only when at least one party row was added. With no rows
        ' the grid keeps just the unfixed header.
        If dg.Rows > 1 Then dg.FixedRows = 1

    End Sub


    ''' <summary>
    ''' Lists credit sale invoices whose paid amount is below the gross, for the date range in
    ''' pms.cdt1 and pms.cdt2. Each row also shows how many days old the invoice is and how many
    ''' days it is past its due date.
    ''' </summary>
    Public Sub rkShowSMSSaleInvoiceWiseOutstanding(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As System.Windows.Forms.PictureBox, ByRef asShowDate As Boolean)
        On Error Resume Next
        ' The range starts as the whole span in pms.Mytable1000, from yearfrom to yearto. When
        ' asShowDate is True, the range left after the date-range dialog is clamped into that
        ' span. For example, a span of 01/04 to 31/03 with a chosen end of 10/04 the next year
        ' brings the end back to 31/03.
        pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        If asShowDate = True Then
            Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            If pms.cdt1 < pms.Mytable1000.Fields("yearfrom").Value Then
                pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
            End If
            If pms.cdt2 > pms.Mytable1000.Fields("yearto").Value Then
                pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
            End If
        End If
        dg.Rows = 0
        dg.Cols = 16
        dg.Rows = 1
        dg.set_TextMatrix(0, 0, "")
        dg.set_ColWidth(0, 250)
        dg.set_TextMatrix(0, 1, "INVNO")
        dg.set_ColWidth(1, 800)
        dg.set_ColAlignment(1, 1)
        dg.set_TextMatrix(0, 2, "INVDATE")
        dg.set_ColWidth(2, 1100)
        dg.set_ColAlignment(2, 1)

        dg.set_TextMatrix(0, 3, "INVTIME")
        dg.set_ColWidth(3, 1090)
        dg.set_ColAlignment(3, 1)

        dg.set_TextMatrix(0, 4, "PARTY NAME")
        dg.set_ColWidth(4, 2200)
        dg.set_ColAlignment(4, 1)

        dg.set_TextMatrix(0, 5, "PHONE")
        dg.set_ColWidth(11, 1300)

        dg.set_TextMatrix(0, 6, "GROSS")
        dg.set_ColWidth(5, 1150)
        dg.set_ColAlignment(5, 7)

        dg.set_TextMatrix(0, 7, "PAID")
        dg.set_ColWidth(6, 1150)
        dg.set_ColAlignment(6, 7)


        dg.set_TextMatrix(0, 8, "DUESAMT")
        dg.set_ColWidth(7, 1150)
        dg.set_ColAlignment(7, 7)

        dg.set_TextMatrix(0, 9, "DUEDATE")
        dg.set_ColWidth(8, 1200)

        dg.set_TextMatrix(0, 10, "INVTYPE")
        dg.set_ColWidth(9, 1100)


        dg.set_TextMatrix(0, 11, "NOOFITEM")
        dg.set_ColWidth(10, 1100)

        dg.set_TextMatrix(0, 12, "PCODE")
        dg.set_ColWidth(12, 1)
        dg.set_TextMatrix(0, 13, "DUESDAYS1")
        dg.set_ColWidth(13, 1250)
        dg.set_TextMatrix(0, 14, "DUESDAYS2")
        dg.set_ColWidth(14, 1250)

        ' CHECKBOXSTATUS is the 16th column with width 1, and every row starts with 0 in it. PCODE
        ' in column 12 is also set to width 1.
        dg.set_TextMatrix(0, 15, "CHECKBOXSTATUS")
        dg.set_ColWidth(15, 1)


        Dim cSql As String = String.Empty
        Dim iCnt As Integer = 0
        Dim mInvNo As Object
        Dim mInvDt As Object
        Dim mInvTime As DateTime
        Dim asPName As String = String.Empty
        Dim asPcode As String = String.Empty
        Dim mGross As Double
        Dim mNoItem As Integer
        Dim mInvType As String = String.Empty
        Dim asPhone1 As String = String.Empty
        Dim massign As Double
        Dim mDueDt As Object
        Dim mAmount As Double
        Dim mtoday As DateTime
        Dim mdayP As Short
        Dim mduedayP As Short
        Dim mduedt2 As DateTime
        Dim mdt As DateTime
        Dim asrs As New ADODB.Recordset
        Dim asrs1 As New ADODB.Recordset
        Dim asAddFld As String = String.Empty
        Dim BillSeriesSize As Object

        ' When billseries has SALE rows, sale.SeriesName and sale.CSNO are added to the select
        ' list. The invoice-number prefix length then comes from the BillSeriesSize parameter;
        ' otherwise it is 1.
        asAddFld = " "
        cSql = "select * from billseries where billtype='SALE'"
        asrs1.Open(cSql, pms.G_Con, 3)
        If asrs1.RecordCount > 0 Then
            BillSeriesSize = GetParameterDataTable("BillSeriesSize", False, 0)
            asAddFld = ", sale.SeriesName, sale.CSNO "
        Else
            BillSeriesSize = 1
        End If
        cSql = ""

        'MAIN GRID
        cSql = "SELECT sale.invno, Format(sale.invdate,'dd/MM/yyyy') as invdate, " & _
              "Format(sale.invtime,'HH:MM AM/PM') as Invtime, party.pname As Party, " & _
              " Format(sale.gross,'########0.00') as gross,Format(sale.Paid,'########0.00') as Paid,(sale.gross-sale.paid) as Amount, " & _
              " IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1) as Phone1,Format(sale.duedate,'dd/MM/yyyy') as duedate, " & _
              "iif(sale.invoicetype=1,'CASH','CREDIT') as invoicetype," & _
               "sale.noitem, " & _
              " party.pcode " & asAddFld & " FROM (sale INNER JOIN party ON sale.pcode = party.pcode)  where sale.invoicetype=2 and (sale.paid< sale.gross) " & _
               "And sale.invdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "#" & _
              " Order By invdate asc,val(mid(invno," & LTrim(Str(BillSeriesSize)) & ")) asc"
        ' The query keeps only sales with invoicetype = 2 and paid < gross, within the date range,
        ' so the INVTYPE value is always 'CREDIT'. The phone is sale.phone1 unless it is NULL or
        ' empty, and party.phone1 otherwise. Rows sort by date, then by the number from mid(invno,
        ' BillSeriesSize). With a size of 1 that is the whole invno, so "13" sorts before "125".
        asrs.Open(cSql, pms.G_Con, 3)
        ' RecordCount is read to skip the loop when nothing matched. The recordset is opened with
        ' cursor type 3, a static cursor, whose record count is known.
        iCnt = asrs.RecordCount
        If iCnt > 0 Then
            While asrs.EOF = False
                mInvNo = asrs.Fields("invno").Value
                mInvDt = Format(CDate(asrs.Fields("invdate").Value), "dd/MM/yyyy")
                mInvTime = asrs.Fields("invtime").Value
                asPName = Replace(asrs.Fields("Party").Value, "'", "")
                asPhone1 = Replace(IIf(IsDBNull(asrs.Fields("phone1").Value), "", asrs.Fields("phone1").Value), "'", "")
                mGross = asrs.Fields("gross").Value
                mNoItem = asrs.Fields("noitem").Value
                mInvType = asrs.Fields("invoicetype").Value
                massign = asrs.Fields("Paid").Value
                mDueDt = Format(CDate(asrs.Fields("duedate").Value), "dd/MM/yyyy")
                asPcode = asrs.Fields("pcode").Value
                mAmount = asrs.Fields("Amount").Value
                ' Formatting and reparsing Today drops the time part, so the day differences below
                ' count whole calendar days.
                mtoday = CDate(Format(Today(), "dd/MM/yyyy"))
                mdt = Format(CDate(asrs.Fields("invdate").Value), "dd/MM/yyyy")
                ' DUESDAYS1 is the invoice age in days. An invoice dated 01/03 read on 11/03 gives
                ' 10.
                mdayP = DateDiff(DateInterval.Day, mdt, mtoday)
                mduedt2 = Format(CDate(asrs.Fields("duedate").Value), "dd/MM/yyyy")
                ' DUESDAYS2 is the number of days past the due date, and it stays 0 while the due
                ' date is still ahead. A due date of 05/03 read on 11/03 gives 6, and a due date
                ' of 20/03 gives 0.
                If mduedt2 > mtoday Then
                    mduedayP = 0
                Else
                    mduedayP = DateDiff(DateInterval.Day, mduedt2, mtoday)
                End If
                dg.Rows = dg.Rows + 1
                ' The header becomes fixed as soon as the first data row exists. The same check
                ' after the loop repeats this.
                If (dg.Rows = 2) Then dg.FixedRows = 1
                dg.set_TextMatrix(dg.Rows - 1, 1, mInvNo)
                dg.set_TextMatrix(dg.Rows - 1, 2, mInvDt)
                dg.set_TextMatrix(dg.Rows - 1, 3, mInvTime)
                dg.set_TextMatrix(dg.Rows - 1, 4, asPName)
                dg.set_TextMatrix(dg.Rows - 1, 5, asPhone1)
                ' Money columns use the "#######0.00" format, so 1500 shows as "1500.00" and 0.5
                ' as "0.50".
                dg.set_TextMatrix(dg.Rows - 1, 6, Format((mGross), "#######0.00"))
                dg.set_TextMatrix(dg.Rows - 1, 7, Format((massign), "#######0.00"))
                dg.set_TextMatrix(dg.Rows - 1, 8, Format((mAmount), "#######0.00"))
                dg.set_TextMatrix(dg.Rows - 1, 9, mDueDt)
                dg.set_TextMatrix(dg.Rows - 1, 10, mInvType)
                dg.set_TextMatrix(dg.Rows - 1, 11, mNoItem)
                dg.set_TextMatrix(dg.Rows - 1, 12, asPcode)
                dg.set_TextMatrix(dg.Rows - 1, 13, (mdayP))
                dg.set_TextMatrix(dg.Rows - 1, 14, (mduedayP))
                dg.set_TextMatrix(dg.Rows - 1, 15, (0))


                ' Only the picture goes into column 0 here. Unlike the party list, no back colour
                ' is set.
                dg.Col = 0
                dg.Row = dg.Rows - 1
                dg.CellPicture = Image1.Image
                dg.CellPictureAlignment = 4
                asrs.MoveNext()
            End While
        End If
        asrs.Close()
        If dg.Rows > 1 Then dg.FixedRows = 1
    End Sub

End Module
