' Fills a flex grid with one row per unpaid EMI instalment whose due date falls within the company
' year, or within a user-picked range inside it, and each row carries a ready SMS text. The
' routine reads the year bounds from Mytable1000 and can narrow them through the date-range
' dialog. It then reads the mailsms setting that picks which party phone column to fall back on,
' and queries EMIDETAIL joined to EMI and Party. For each record it builds the message with
' rkCreatSMSFromEmiInvoices and writes a grid row, marking column 0 with a picture and a lime
' background.
Imports ADODB



Partial Module asMdlSMSPartyOutstanding


    Public Sub rkShowInvoiceBulkSmsEMIAlert(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean)
        ' With Resume Next in force, a statement that raises an error is skipped and execution
        ' carries on with the next line.
        On Error Resume Next
        ' cdt1 and cdt2 are shared module-level bounds and act as the due-date window used by the
        ' query below.
        cdt1 = Mytable1000.Fields("yearfrom").Value
        cdt2 = Mytable1000.Fields("yearto").Value
        If asShowDate = True Then
            Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            ' Clamps the chosen range to the year bounds: a start before yearfrom is raised to
            ' yearfrom and an end after yearto is lowered to yearto.
            If cdt1 < Mytable1000.Fields("yearfrom").Value Then cdt1 = Mytable1000.Fields("yearfrom").Value
            If cdt2 > Mytable1000.Fields("yearto").Value Then cdt2 = Mytable1000.Fields("yearto").Value
        End If
        ' Setting Rows to 0 clears any earlier rows, and the grid is then rebuilt with only the
        ' header row across 15 columns (0 to 14).
        dg.Rows = 0 : dg.Cols = 15
        dg.Rows = 1 : dg.set_TextMatrix(0, 0, "") : dg.set_ColWidth(0, 250)
        dg.set_TextMatrix(0, 1, "EMINO") : dg.set_ColWidth(1, 800) : dg.set_ColAlignment(1, 1)
        dg.set_TextMatrix(0, 2, "DATE") : dg.set_ColWidth(2, 850) : dg.set_ColAlignment(2, 1)
        dg.set_TextMatrix(0, 3, "DUE DATE") : dg.set_ColWidth(3, 1100) : dg.set_ColAlignment(3, 1)
        dg.set_TextMatrix(0, 4, "INVTYPE") : dg.set_ColWidth(4, 800) : dg.set_ColAlignment(4, 1)
        dg.set_TextMatrix(0, 5, "INVNO") : dg.set_ColWidth(5, 800) : dg.set_ColAlignment(5, 1)
        dg.set_TextMatrix(0, 6, "PARTY NAME") : dg.set_ColWidth(6, 2200) : dg.set_ColAlignment(6, 1)
        dg.set_TextMatrix(0, 7, "PHONE") : dg.set_ColWidth(7, 1300)
        ' A width of 1 keeps the column out of sight while it still holds data; PAID AMT and
        ' CHECKBOXSTATUS are kept the same way.
        dg.set_TextMatrix(0, 8, "PCODE") : dg.set_ColWidth(8, 1) : dg.set_ColAlignment(8, 7)
        dg.set_TextMatrix(0, 9, "NO") : dg.set_ColWidth(9, 500) : dg.set_ColAlignment(9, 7)
        dg.set_TextMatrix(0, 10, "EMI") : dg.set_ColWidth(10, 1000) : dg.set_ColAlignment(10, 1)
        dg.set_TextMatrix(0, 11, "EMI AMT") : dg.set_ColWidth(11, 900) : dg.set_ColAlignment(11, 7)
        dg.set_TextMatrix(0, 12, "PAID AMT") : dg.set_ColWidth(12, 1) : dg.set_ColAlignment(12, 7)
        dg.set_TextMatrix(0, 13, "MSG TO SEND") : dg.set_ColWidth(13, 10000) : dg.set_ColAlignment(13, 1)
        dg.set_TextMatrix(0, 14, "CHECKBOXSTATUS") : dg.set_ColWidth(14, 1)

        Dim Rs11 As New ADODB.Recordset : Dim Sql As String = "" : Dim Cntr As Integer = 0
        Dim NewField As String = "" : Dim DueField As Object

        Sql = "" : Sql = "Select smsfield from mailsms"
        Rs11.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Only the first mailsms record is read, and a null value leaves NewField empty.
        If Rs11.RecordCount > 0 Then
            If Not IsDBNull(Rs11.Fields("smsfield").Value) Then NewField = Rs11.Fields("smsfield").Value
        End If : Rs11.Close()

        ' Only the part before the first colon picks the phone column; for example, "PHONE2:xyz"
        ' maps to party.phone2.
        Dim MobileNoArr As String() = Split(NewField, ":") : Dim DefaultMobileNo As String = ""
        NewField = MobileNoArr(0)
        If NewField = "PHONE1" Then
            DueField = "phone1"
        ElseIf NewField = "PHONE2" Then
            DueField = "phone2"
        ElseIf NewField = "PHONE3" Then
            DueField = "phone3"
        End If

        Dim strFDate As Date : Dim strTDate As Date
        Dim EmiNo As Integer : Dim EmiDt As String : Dim IType As String
        Dim InvNo As String : Dim Pname As String : Dim Phone1 As String
        Dim Pcode As Integer : Dim MonthNo As String : Dim EmiMonth As String
        Dim SDue As String
        Dim Spaid As Double : Dim SMSTXT As String
        Dim NOIFEMI As Short : Dim LOANAMT As Double : Dim PSINGFEE As Double : Dim TOTALEMIAMOUNT As Double
        Dim EMIAMOUNTMONTHLY As Double
        Dim EMISTARTDATE As String
        Dim REFNO As String

        Sql = "" : strFDate = "01/" & Format(cdt1, "MM/yyyy")
        strTDate = "01/" & Format(cdt2, "MM/yyyy")

        ' The phone comes from EMI.MOBILENO unless it is null or blank, in which case the chosen
        ' Party column is used. Each due date is built from emiduedateday padded to two digits
        ' plus the instalment's month and year, so day 5 in month 3 becomes "05/03/" followed by
        ' the year. It is then compared with the bounds written as #MM/dd/yyyy# literals. Only
        ' rows with paid = 0 are returned, newest EMI first and instalments in ascending order.
        Sql = "Select EMIDETAIL.EMINO AS EMINO,format(EMI.CREATEDATE,'dd/MM/yyyy') as EMIDT,EMI.INVTYPE,EMI.INVNO,EMI.PARTYNAME, " &
            " IIF(EMI.MOBILENO IS NULL OR EMI.MOBILENO='',PARTY." & DueField & ",EMI.MOBILENO) AS PHONE1 ,EMI.PCODE, " &
            " EMIDETAIL.MONTHNO as MONTHNO,EMIDETAIL.EMIMONTH as EMIMNTH,format(emi.emiduedateday,'00')+'/'+format(emidetail.EMIMONTH,'MM/yy') as EMIDUEDATEDAY,EMIDETAIL.paid as PaidAmt," &
            " FORMAT(EMI.EMISTARTDATE,'dd/MM/yyyy') AS EMISTDATE,EMI.NOIFEMI AS NOIFEMI,FORMAT(EMI.LOANAMOUNT,'########0.00') AS LOANAMT," &
            " FORMAT(EMI.PROCESSINGFEE,'########0.00') AS PSINGFEE,FORMAT(EMI.TOTALEMIAMOUNT,'########0.00') AS TOTEMIAMT," &
            " FORMAT(EMI.EMIAMOUNTMONTHLY,'########0.00') AS EMIAMTPERMONTH" &
            " from ((EMIDETAIL INNER JOIN EMI ON EMIDETAIL.EMINO=EMI.EMINO) " &
            " LEFT JOIN Party ON EMI.PCODE=PARTY.PCODE) " &
            " where  EMIDETAIL.paid =0 and " &
            " cdate(format(emi.emiduedateday,'00')+'/'+format(emidetail.EMIMONTH,'MM/yyyy')) between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# " &
            " Order By EMIDETAIL.emino desc,EMIDETAIL.MONTHNO ASC"

        Rs11.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' RecordCount gives a real count here because the recordset was opened with a static
        ' cursor.
        Cntr = Rs11.RecordCount
        If Cntr > 0 Then
            Do While Not Rs11.EOF

                EmiNo = Rs11.Fields("EMINO").Value
                EmiDt = Format(CDate(Rs11.Fields("EMIDT").Value), "dd/MM/yy")
                IType = Rs11.Fields("INVTYPE").Value : InvNo = Rs11.Fields("INVNO").Value
                Pname = Rs11.Fields("PARTYNAME").Value : Phone1 = Rs11.Fields("PHONE1").Value
                Pcode = Rs11.Fields("PCODE").Value : MonthNo = Rs11.Fields("MONTHNO").Value
                EmiMonth = Format(CDate(Rs11.Fields("EMIMNTH").Value), "MM/yyyy") : Spaid = Rs11.Fields("PaidAmt").Value
                EMIAMOUNTMONTHLY = Rs11.Fields("EMIAMTPERMONTH").Value
                EMISTARTDATE = Format(CDate(Rs11.Fields("EMISTDATE").Value), "dd/MM/yy")
                NOIFEMI = Rs11.Fields("NOIFEMI").Value : LOANAMT = Rs11.Fields("LOANAMT").Value
                PSINGFEE = Rs11.Fields("PSINGFEE").Value : TOTALEMIAMOUNT = Rs11.Fields("TOTEMIAMT").Value
                SDue = Rs11.Fields("EMIDUEDATEDAY").Value
                REFNO = "EMI ALERT"
                ' Every message is created with the fixed reference "EMI ALERT", and the invoice
                ' number is passed in two argument positions.
                SMSTXT = "" : SMSTXT = rkCreatSMSFromEmiInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_EMIALERT, Pcode, "Entry", REFNO, InvNo, "ACCEPT", EmiNo, EmiDt, Pname, Phone1, EMISTARTDATE, NOIFEMI, EMIAMOUNTMONTHLY, PSINGFEE, SDue, InvNo, TOTALEMIAMOUNT, LOANAMT, "", MonthNo, EmiMonth)

                dg.Rows = dg.Rows + 1
                ' FixedRows is set once the first data row exists, because a grid needs more rows
                ' than fixed rows.
                If dg.Rows = 2 Then
                    dg.FixedRows = 1
                End If
                dg.set_TextMatrix(dg.Rows - 1, 1, EmiNo)
                dg.set_TextMatrix(dg.Rows - 1, 2, EmiDt)
                dg.set_TextMatrix(dg.Rows - 1, 3, SDue) : dg.set_TextMatrix(dg.Rows - 1, 4, IType) : dg.set_TextMatrix(dg.Rows - 1, 5, InvNo)
                dg.set_TextMatrix(dg.Rows - 1, 6, Pname) : dg.set_TextMatrix(dg.Rows - 1, 7, Phone1) : dg.set_TextMatrix(dg.Rows - 1, 8, Pcode)
                dg.set_TextMatrix(dg.Rows - 1, 9, MonthNo) : dg.set_TextMatrix(dg.Rows - 1, 10, EmiMonth) : dg.set_TextMatrix(dg.Rows - 1, 11, EMIAMOUNTMONTHLY)
                dg.set_TextMatrix(dg.Rows - 1, 12, Format(Spaid, "#######0.00##"))
                dg.set_TextMatrix(dg.Rows - 1, 13, SMSTXT)
                ' A second copy of the message is stored in the hidden column 14.
                dg.set_TextMatrix(dg.Rows - 1, 14, SMSTXT)

                ' Cell alignment 4 centres Image1's picture in column 0 of the new row.
                dg.Col = 0 : dg.Row = dg.Rows - 1 : dg.CellPicture = Image1.Image
                dg.CellPictureAlignment = 4 : dg.CellBackColor = Color.Lime
                Rs11.MoveNext()
            Loop
        End If
        ' FixedRows is set again after the loop, so the header stays fixed whenever at least one
        ' data row was added.
        Rs11.Close() : If dg.Rows > 1 Then dg.FixedRows = 1
    End Sub

End Module
