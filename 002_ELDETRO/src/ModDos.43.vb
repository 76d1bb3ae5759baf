Partial Module ModDos

    ''' <summary>
    ''' Opens file 1 on a new T*.txt print file in the startup folder, named in pms.PFile, as the
    ''' other DOS prints do; PrintDialog then sends that file to the printer.
    ''' </summary>
    Private Sub DosOpenPrintFile()
        Randomize(DateAndTime.Timer)
        Do
            pms.PFile = "\T" & LTrim(Str(Int(99999 * Rnd() + 1))) & LTrim(System.DateTime.Today.Day()) & ".txt"
        Loop While Dir(Application.StartupPath & pms.PFile, FileAttribute.Normal) <> ""
        FileOpen(1, Application.StartupPath & pms.PFile, OpenMode.Output)
    End Sub

    ''' <summary>Company name and address, then the document title with its number, date and party.</summary>
    Private Sub DosPrintDocHead(ByVal Title As String, ByVal DocNo As Object, ByVal DocDate As Object, ByVal PartyName As Object)
        PrintLine(1, TAB(1), pms.Mytable1000.Fields("name").Value & "")
        PrintLine(1, TAB(1), Trim(pms.Mytable1000.Fields("address1").Value & " " & pms.Mytable1000.Fields("address2").Value & " " & pms.Mytable1000.Fields("city").Value))
        PrintLine(1, TAB(1), Title, TAB(30), "No. : " & DocNo, TAB(50), "Date : " & Format(DocDate, "dd/MM/yyyy"))
        PrintLine(1, TAB(1), "M/s " & PartyName)
    End Sub

    ''' <summary>
    ''' Half-page DOS print of money receipts: Inv_No is a comma-separated list of receipt numbers
    ''' (asked for when empty); each shows its account lines, total in words and narration. The
    ''' layout row (pms.Mytable900) is the MONEYRECEIPT row the caller has chosen.
    ''' </summary>
    Public Sub MoneyPrintDosGeneral4444Half(ByVal Inv_No As String, Optional ByVal RecPrintName As String = "", Optional ByVal Ncopy As Integer = 1, Optional ByVal Mtable As String = "", Optional ByVal Dtable As String = "")
        If Inv_No = "" Then Inv_No = InputBox("Money Receipt No.", "Print Money Receipt")
        If Inv_No.Trim = "" Then Exit Sub
        If Mtable = "" Then Mtable = "money"
        If Dtable = "" Then Dtable = "moneydetail"
        Dim Tabs() As Short = {0, 1, 36, 52}
        Dim Tval() As String = {"", "Particulars", "Chq/DD No.", "    Amount"}
        DosOpenPrintFile()
        For c As Integer = 1 To Ncopy
            For Each No As String In Inv_No.Split(","c)
                Dim Head As DataTable = pmsFillParamTable("Select m.mno, m.mdate, m.narration, p.pname From " & Mtable & " As m Left Join party As p On m.pcode = p.pcode Where m.mno = ?", No.Trim)
                If Head.Rows.Count = 0 Then Continue For
                DosPrintDocHead("MONEY RECEIPT", Head.Rows(0)("mno"), Head.Rows(0)("mdate"), Head.Rows(0)("pname"))
                MoneyPrintDosGeneral4444HalfPageHead(No.Trim, Tabs, Tval)
                Dim Total As Double = 0
                For Each r As DataRow In pmsFillParamTable("Select d.cramount, d.dramount, d.mopno, d.MOP, p.pname From " & Dtable & " As d Left Join party As p On d.pcode = p.pcode Where d.mno = ?", No.Trim).Rows
                    Dim Amt As Double = Val(r("cramount") & "") - Val(r("dramount") & "")
                    Total += Amt
                    PrintLine(1, TAB(Tabs(1)), Left(r("pname") & " " & r("MOP"), 34), TAB(Tabs(2)), r("mopno") & "", TAB(Tabs(3)), Format(Amt, "0.00").PadLeft(10))
                Next
                PrintLine(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))
                PrintLine(1, TAB(Tabs(2)), "Total", TAB(Tabs(3)), Format(Total, "0.00").PadLeft(10))
                Dim InWords As String = ""
                PrintLine(1, TAB(1), "Rupees" & RupeesInWords(Math.Abs(Total), InWords) & " Only")
                If (Head.Rows(0)("narration") & "") <> "" Then PrintLine(1, TAB(1), "Narration : " & Head.Rows(0)("narration"))
                PrintLine(1, " ")
                PrintLine(1, TAB(40), "Authorised Signatory")
                For i As Integer = 1 To Val(pms.Mytable900.Fields("extralines").Value & "")
                    PrintLine(1, " ")
                Next
            Next
        Next
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Half-page DOS print of credit notes (sale returns): Inv_No is a comma-separated list of
    ''' credit note numbers (asked for when empty); each shows its products with batch, quantity,
    ''' rate and amount, and the note total in words. The layout row (pms.Mytable900) is the
    ''' CREDITNOTE row the caller has chosen.
    ''' </summary>
    Public Sub CreditPrintDosGeneral4444Half(ByVal Inv_No As String, Optional ByVal RecPrintName As String = "", Optional ByVal Ncopy As Integer = 1, Optional ByVal Mtable As String = "", Optional ByVal Dtable As String = "")
        If Inv_No = "" Then Inv_No = InputBox("Credit Note No.", "Print Credit Note")
        If Inv_No.Trim = "" Then Exit Sub
        If Mtable = "" Then Mtable = "credit"
        If Dtable = "" Then Dtable = "creditdetail"
        Dim Tabs() As Integer = {0, 1, 32, 44, 52, 62}
        Dim Tval() As String = {"", "Product", "Batch", "   Qty", "   Rate", "    Amount"}
        DosOpenPrintFile()
        For c As Integer = 1 To Ncopy
            For Each No As String In Inv_No.Split(","c)
                Dim Head As DataTable = pmsFillParamTable("Select m.creditno, m.creditdate, m.amount, m.remarks, p.pname From " & Mtable & " As m Left Join party As p On m.pcode = p.pcode Where m.creditno = ?", No.Trim)
                If Head.Rows.Count = 0 Then Continue For
                DosPrintDocHead("CREDIT NOTE", Head.Rows(0)("creditno"), Head.Rows(0)("creditdate"), Head.Rows(0)("pname"))
                CreditPrintDosGeneral4444HalfPageHead(No.Trim, Tabs, Tval)
                For Each r As DataRow In pmsFillParamTable("Select d.batchno, d.quantity, d.rate1, d.amount, p.pname From " & Dtable & " As d Left Join product As p On d.pno1 = p.pno1 Where d.creditno = ? Order By d.productpos", Val(No)).Rows
                    PrintLine(1, TAB(Tabs(1)), Left(r("pname") & "", 30), TAB(Tabs(2)), Left(r("batchno") & "", 11), TAB(Tabs(3)), Format(Val(r("quantity") & ""), "0").PadLeft(6),
                              TAB(Tabs(4)), Format(Val(r("rate1") & ""), "0.00").PadLeft(9), TAB(Tabs(5)), Format(Val(r("amount") & ""), "0.00").PadLeft(10))
                Next
                Dim Total As Double = Val(Head.Rows(0)("amount") & "")
                PrintLine(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))
                PrintLine(1, TAB(Tabs(4)), "Total", TAB(Tabs(5)), Format(Total, "0.00").PadLeft(10))
                Dim InWords As String = ""
                PrintLine(1, TAB(1), "Rupees" & RupeesInWords(Math.Abs(Total), InWords) & " Only")
                If (Head.Rows(0)("remarks") & "") <> "" Then PrintLine(1, TAB(1), "Remarks : " & Head.Rows(0)("remarks"))
                PrintLine(1, " ")
                PrintLine(1, TAB(40), "Authorised Signatory")
                For i As Integer = 1 To Val(pms.Mytable900.Fields("extralines").Value & "")
                    PrintLine(1, " ")
                Next
            Next
        Next
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()
    End Sub
End Module
