Imports AxMSHierarchicalFlexGridLib

Partial Module asMdlSMSPartyOutstanding
    ''' <summary>Bulk SMS list of the sale invoices of the period, as rkShowInvoiceBulkSmsMRCPT lists receipts.</summary>
    Public Sub rkShowInvoiceBulkSmsSale(ByRef dg As AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean)
        rkShowInvoiceBulkSmsOf("sale", SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE, "SALE", dg, Image1, asShowDate)
    End Sub

    ''' <summary>Bulk SMS list of the transfer-out invoices of the period.</summary>
    Public Sub rkShowInvoiceBulkSmsTOUT(ByRef dg As AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean)
        rkShowInvoiceBulkSmsOf("transferout", SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, "TRANSFER OUT", dg, Image1, asShowDate)
    End Sub

    ' Fills dg with one row per invoice of Tbl in the period (newest first): invoice no, date,
    ' party, gross, the phone chosen in mailsms.smsfield, party code, the message made from the
    ' SMS template of SMSType with the party's balance the day after the invoice, and an unticked
    ' mark. Columns 6 and 8 are hidden.
    Private Sub rkShowInvoiceBulkSmsOf(ByVal Tbl As String, ByVal SMSType As SK_ModAdjustBill.ADJ_TYPE, ByVal EntryName As String, ByVal dg As AxMSHFlexGrid, ByVal Image1 As PictureBox, ByVal asShowDate As Boolean)
        On Error Resume Next
        pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        If asShowDate Then
            Get_Dialog(0, 0, 0, 0, "report.date-range")
            If pms.cdt1 < pms.Mytable1000.Fields("yearfrom").Value Then pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
            If pms.cdt2 > pms.Mytable1000.Fields("yearto").Value Then pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        End If
        dg.Rows = 0
        dg.Cols = 9
        dg.Rows = 1
        Dim heads() As String = {"", "INVNO", "INVDATE", "PARTY NAME", "AMOUNT", "PHONE", "PCODE", "MSG TO SEND", "CHECKBOXSTATUS"}
        Dim widths() As Integer = {250, 1000, 850, 2200, 1150, 1300, 1, 10000, 1}
        For c As Integer = 0 To 8
            dg.set_TextMatrix(0, c, heads(c))
            dg.set_ColWidth(c, widths(c))
            dg.set_ColAlignment(c, If(c = 4 Or c = 6, 7, 1))
        Next

        Dim phoneField As String = "phone1"
        Dim rs As ADODB.Recordset = pms.G_Con.Execute("Select smsfield from mailsms")
        If Not rs.EOF Then
            Select Case Split(rs.Fields("smsfield").Value & "", ":")(0)
                Case "PHONE2" : phoneField = "phone2"
                Case "PHONE3" : phoneField = "phone3"
            End Select
        End If
        rs.Close()

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = pms.G_Con
        cmd.CommandText = "Select a.invno, a.invdate, a.invtime, a.noitem, a.gross, a.prodwisetax, a.prodwisediscount, a.cashdiscount, a.paid, iif(a.invoicetype=1,'CASH','CREDIT') as invType," _
            & " a.seriesname, a.lrno, a.lrdate, a.transport, a.nofcases, p.pname, p.pcode, p." & phoneField & " as SmsPhone, p.phone1, p.phone2, p.phone3, p.address1, p.address2, p.address3," _
            & " p.city, p.state, p.pincode, p.bstno, p.cstno, p.faxno, p.email, p.dlno, p.contactperson" _
            & " from " & Tbl & " a left join party p on a.pcode = p.pcode where a.invdate between ? and ? order by a.invdate desc, val(a.invno) desc"
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, CDate(pms.cdt1)))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, CDate(pms.cdt2)))
        rs = cmd.Execute()
        Do While Not rs.EOF
            Dim pcode As Integer = Val(Fld(rs, "pcode"))
            Dim gross As Double = Val(Fld(rs, "gross"))
            Dim bal As Double = Module2.ReturnBalance(pcode, CDate(rs.Fields("invdate").Value).AddDays(1), 1, 1)
            Dim balStr As String = Format(Math.Abs(bal), "########0.00") & If(bal > 0, " Dr.", " Cr.")
            Dim invDate As String = Format(CDate(rs.Fields("invdate").Value), "dd/MM/yy")
            Dim invTime As String = If(IsDBNull(rs.Fields("invtime").Value), "", Format(rs.Fields("invtime").Value, "hh:mm tt"))
            Dim lrDate As String = If(IsDBNull(rs.Fields("lrdate").Value), "", Format(rs.Fields("lrdate").Value, "dd/MM/yy"))
            Dim msg As String = rKCreateSMSFromInvoices(SMSType, pcode, "Entry", EntryName, Fld(rs, "invno"), invDate, invTime, Fld(rs, "invType"), Fld(rs, "pname"), gross,
                Val(Fld(rs, "prodwisetax")), Val(Fld(rs, "prodwisediscount")) + Val(Fld(rs, "cashdiscount")), Val(Fld(rs, "paid")), gross - Val(Fld(rs, "paid")), Val(Fld(rs, "noitem")), "", "", "", "", 0,
                "", Fld(rs, "city"), Fld(rs, "address1"), Fld(rs, "address2"), Fld(rs, "address3"), Fld(rs, "phone1"), Fld(rs, "phone2"), Fld(rs, "phone3"), Fld(rs, "state"), Fld(rs, "pincode"), Fld(rs, "bstno"), Fld(rs, "cstno"),
                Fld(rs, "faxno"), Fld(rs, "email"), Fld(rs, "dlno"), Fld(rs, "contactperson"), balStr, "", "", "", "", "ACCEPT", Fld(rs, "seriesname"), "",
                "", "", "", "", "", "", "", "", "", "", "", Fld(rs, "lrno"), lrDate, Fld(rs, "transport"), Val(Fld(rs, "nofcases")))
            dg.Rows = dg.Rows + 1
            If dg.Rows = 2 Then dg.FixedRows = 1
            Dim r As Integer = dg.Rows - 1
            dg.set_TextMatrix(r, 1, Fld(rs, "invno"))
            dg.set_TextMatrix(r, 2, invDate)
            dg.set_TextMatrix(r, 3, Fld(rs, "pname"))
            dg.set_TextMatrix(r, 4, Format(gross, "#######0.00##"))
            dg.set_TextMatrix(r, 5, Fld(rs, "SmsPhone"))
            dg.set_TextMatrix(r, 6, CStr(pcode))
            dg.set_TextMatrix(r, 7, msg)
            dg.set_TextMatrix(r, 8, "0")
            dg.Col = 0
            dg.Row = r
            dg.CellPicture = Image1.Image
            dg.CellPictureAlignment = 4
            rs.MoveNext()
        Loop
        rs.Close()
        If dg.Rows > 1 Then dg.FixedRows = 1
    End Sub

    ' A field of rs as text without apostrophes, "" for Null.
    Private Function Fld(ByVal rs As ADODB.Recordset, ByVal Name As String) As String
        Return Replace(rs.Fields(Name).Value & "", "'", "")
    End Function
End Module
