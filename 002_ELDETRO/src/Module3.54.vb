' Builds report data and runs reports. RG_ReturnMfgByQuery empties the shared temp1 table and
' refills it with one row per distinct product, batch and invoice sold, holding the newest
' purchase or transfer-in supplier details. It then returns a SQL string that joins temp1 back to
' the sale lines, so temp1 must not change before that SQL is run. Sk_ExportCrystalReport prints a
' Crystal report or exports it to a file chosen by a type code. rKStockReleaseRegister asks for a
' date range and a print format, then passes a set of queries to the preview routine.
Option Strict Off
Option Explicit On
Partial Module Module3
    ''' <summary>
    ''' inv is pasted as text into SQL IN clauses, so it must be a comma list of invoice numbers,
    ''' e.g. "12,15" selects the lines of invoices 12 and 15.
    ''' </summary>
    Public Function RG_ReturnMfgByQuery(ByVal inv As Object, ByVal constring As Object)
        On Error Resume Next
        ' temp1 is cleared first so rows left by an earlier call cannot match the join in the
        ' returned query.
        PMS.G_Con.Execute("delete from temp1")
        Dim rs = New ADODB.Recordset

        ' A static, optimistic cursor is needed so that AddNew and Update can write rows into
        ' temp1.
        rs.Open("select * from temp1", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim rsrec = New ADODB.Recordset
        Dim rs2 = New ADODB.Recordset
        ' DISTINCT on the three columns that later form the temp1 join key gives one temp1 row per
        ' key, so the final join does not duplicate sale lines.
        rs2.Open("select distinct pno1,batchno,invno from saledetail where invno in (" & inv & ") ", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Do While rs2.EOF = False
            rs.AddNew()
            Dim pno1 = rs2.Fields("pno1").Value
            Dim batchno = rs2.Fields("batchno").Value
            rs.Fields("dinteger1").Value = pno1
            ' These defaults stay as empty strings when neither the purchase nor the transfer-in
            ' query finds the batch.
            Dim mfgby As Object = ""
            Dim suppliername As Object = ""
            Dim add1 As Object = ""
            Dim add2 As Object = ""
            Dim fax As Object = ""
            Dim email As Object = ""
            Dim bstno As Object = ""
            Dim cstno As Object = ""
            Dim transport As Object = ""
            Dim bname As Object = ""
            Dim contactperson As Object = ""
            Dim phone1 As Object = ""
            Dim phone3 As Object = ""
            ' Str puts a leading space before positive numbers, which LTrim strips. Doubling
            ' quotes keeps a batch such as O'B valid as 'O''B'.
            Dim q = "select top 1 purchasedetail.mfgby,purchase.sdate,party.pname, party.address1, party.faxno, party.email, party.cstno, party.bstno, party.transport, party.bname, party.phone1, party.phone3, party.contactperson FROM (purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) LEFT JOIN party ON purchase.pcode = party.pcode where pno1 = " & LTrim(Str(pno1)) & " and batchno='" & Replace(LTrim(batchno), "'", "''") & "' "
            Dim q1 = "select top 1 transferindetail.mfgby,transferin.sdate,party.pname, party.address1, party.faxno, party.email, party.cstno, party.bstno, party.transport, party.bname, party.phone1, party.phone3, party.contactperson FROM (transferindetail INNER JOIN transferin ON transferindetail.sno = transferin.sno) LEFT JOIN party ON transferin.pcode = party.pcode where pno1 = " & LTrim(Str(pno1)) & " and batchno='" & Replace(LTrim(batchno), "'", "''") & "' "

            ' The union holds at most one row from each source, and sorting by sdate descending
            ' puts the later receipt first.
            Dim q2 = q + " UNION " + q1 + " ORDER BY sdate desc"
            ' rsrec is reused for every sale row, so it must be closed before it is reopened.
            If rsrec.State = 1 Then rsrec.Close()
            rsrec.Open(q2, PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' RecordCount is reliable here because the cursor is static.
            If rsrec.RecordCount > 0 Then
                rsrec.MoveFirst()
                ' The Exit Do makes this read only the first row, which is the newest by sdate.
                Do While rsrec.EOF = False
                    mfgby = rsrec.Fields("mfgby").Value
                    suppliername = rsrec.Fields("pname").Value
                    add1 = rsrec.Fields("address1").Value
                    fax = rsrec.Fields("faxno").Value
                    email = rsrec.Fields("email").Value
                    cstno = rsrec.Fields("cstno").Value
                    bstno = rsrec.Fields("bstno").Value
                    transport = rsrec.Fields("transport").Value
                    bname = rsrec.Fields("bname").Value
                    phone1 = rsrec.Fields("phone1").Value
                    phone3 = rsrec.Fields("phone3").Value
                    contactperson = rsrec.Fields("contactperson").Value
                    Exit Do
                Loop
            End If
            ' The generic temp1 columns are later aliased in the returned SELECT (dstring as
            ' MfgBy, dstring2 as Supplier, and so on). dinteger1, dstring1 and dstring13 carry the
            ' pno1, invno and batchno join key.
            rs.Fields("dstring").Value = mfgby
            rs.Fields("dstring1").Value = rs2.Fields("invno").Value
            rs.Fields("dstring2").Value = suppliername
            rs.Fields("dstring3").Value = add1
            rs.Fields("dstring4").Value = fax
            rs.Fields("dstring5").Value = email
            rs.Fields("dstring6").Value = cstno
            rs.Fields("dstring7").Value = bstno
            rs.Fields("dstring8").Value = transport
            rs.Fields("dstring9").Value = bname
            rs.Fields("dstring10").Value = phone1
            rs.Fields("dstring11").Value = phone3
            rs.Fields("dstring12").Value = contactperson
            rs.Fields("dstring13").Value = batchno
            rs.Update()
            rs2.MoveNext()
        Loop
        Dim p = "saledetail"
        ' Gives each sale line of the listed invoices its tax plan, the tax plan's two account
        ' names, the temp1 supplier columns and the temp4 columns matched on invoice, product,
        ' batch and RecPos. temp4 is read as it stands and is not written here. Lines come out in
        ' RecPos order.
        Return "SELECT " & p & ".*, taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, party.pname AS Taxaccountname, party_1.pname AS Postingaccountname,temp1.dstring as MfgBy " & _
                ",temp1.dstring2 as Supplier " & _
                ",temp1.dstring3 as Address1,temp1.dstring4 as Fax,temp1.dstring5 as Email,temp1.dstring6 as TinCst,temp1.dstring7 as TinVat,temp1.dstring8 as Transport " & _
                ",temp1.dstring9 as Bank,temp1.dstring10 as Phone1,temp1.dstring11 as Phone3,temp1.dstring12 as ContactPerson, " & _
                "temp4.string1, temp4.string2, temp4.string3, temp4.double1 ,temp4.string5 ,temp4.string6 " & _
                "FROM ((((" & p & " " & _
                "LEFT JOIN taxplan ON " & p & ".taxper = taxplan.taxname) " & _
                "LEFT JOIN party ON taxplan.account = party.pcode) " & _
                "LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode)  " & _
                "LEFT JOIN temp1 ON (saledetail.batchno = temp1.dstring13) AND (saledetail.invno = temp1.dstring1) AND (saledetail.pno1 = temp1.dinteger1)) " & _
                "LEFT JOIN temp4 ON (saledetail.invno = temp4.InvNo) AND (saledetail.pno1 = temp4.double2) AND (saledetail.batchno = temp4.string4) and (saledetail.RecPos = temp4.double3) " & _
                "Where " & p & ".invno IN (" & inv & ") And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1) order by recpos"
    End Function
    ''' <summary>
    ''' P_Type selects the output. 1 prints, 2 exports Excel, 3 Word, 4 text and 5 PDF. Types 2, 3
    ''' and 5 return the final file name.
    ''' </summary>
    Public Function Sk_ExportCrystalReport(ByVal P_REPORT As CRAXDDRT.Report, ByVal P_Type As Long, ByVal P_Filename As String) As Object
        On Error Resume Next
        ' Each listed character is removed from the file name. Because the backslash is in the
        ' list, a path is flattened too, e.g. "Sales/Mar:24" becomes "SalesMar24".
        Dim strInvalidChars As Object = "/,:,\,?,*,<,>,|"
        Dim InvalidCharsArray As Object
        InvalidCharsArray = Split(strInvalidChars, ",", , vbBinaryCompare)
        Dim I As Object, tmp As Object, tmpExptPath As Object, tmpVFormat As Object, tmpCCharsFormat As Object, tmpRTFFormat As Object, tmpPdfFormat As Object, J As Object
        For I = LBound(InvalidCharsArray) To UBound(InvalidCharsArray)
            tmp = InvalidCharsArray(I)
            P_Filename = Replace(P_Filename, tmp, "")
        Next I
        ' For type 1 the file name is not used at all.
        If P_Type = 1 Then
            P_REPORT.PrintOutEx(False)
        ElseIf P_Type = 2 Then
            ' The extension is added after the characters are removed, so the dot is kept.
            P_Filename = P_Filename & ".xls"
            If LTrim(RTrim(P_Filename)) <> "" Then
                P_REPORT.ExportOptions.DestinationType = tmpExptPath
                P_REPORT.ExportOptions.FormatType = tmpVFormat
                P_REPORT.ExportOptions.ExcelConvertDateToString = True
                P_REPORT.ExportOptions.ExcelExportAllPages = True
                P_REPORT.ExportOptions.DiskFileName = P_Filename
                P_REPORT.Export(False)
                Sk_ExportCrystalReport = P_Filename
            End If
        ElseIf P_Type = 3 Then
            P_Filename = P_Filename & ".doc"
            If LTrim(RTrim(P_Filename)) <> "" Then
                P_REPORT.ExportOptions.DestinationType = tmpExptPath
                P_REPORT.ExportOptions.FormatType = tmpRTFFormat
                P_REPORT.ExportOptions.WORDWExportAllPages = True
                P_REPORT.ExportOptions.DiskFileName = P_Filename
                P_REPORT.Export(False)
                Sk_ExportCrystalReport = P_Filename
            End If
        ElseIf P_Type = 4 Then
            P_Filename = P_Filename & ".txt"
            If LTrim(RTrim(P_Filename)) <> "" Then
                P_REPORT.ExportOptions.DestinationType = tmpExptPath
                P_REPORT.ExportOptions.FormatType = tmpCCharsFormat
                P_REPORT.ExportOptions.DiskFileName = P_Filename
                ' Text output is paged at 60 lines. Turning off default pitch lets the fixed 14
                ' characters per inch apply.
                P_REPORT.ExportOptions.NumberOfLinesPerPage = 60
                P_REPORT.ExportOptions.UseDefaultCharactersPerInch = 0
                P_REPORT.ExportOptions.UserDefinedCharactersPerInch = 14
                P_REPORT.Export(False)
                J = P_Filename
            End If
        ElseIf P_Type = 5 Then
            P_Filename = P_Filename & ".pdf"
            If LTrim(RTrim(P_Filename)) <> "" Then
                P_REPORT.ExportOptions.DestinationType = tmpExptPath
                P_REPORT.ExportOptions.FormatType = tmpPdfFormat
                P_REPORT.ExportOptions.PDFExportAllPages = True
                P_REPORT.ExportOptions.DiskFileName = P_Filename
                P_REPORT.Export(False)
                Sk_ExportCrystalReport = P_Filename
            End If
        End If
    End Function
    ''' <summary>
    ''' Mtable is the header table filtered by invdate. Dtable is read whole. Both names are
    ''' inserted into SQL unchanged.
    ''' </summary>
    Public Sub rKStockReleaseRegister(Mtable As String, Dtable As String)
        On Error Resume Next
        Dim p1, p2, CC_Table_Name, RKfile1 As Object
        Dim con1 As New ADODB.Connection
        ' A separate connection is opened and is also handed to the format picker below.
        con1.Open(ADOStrcnn)
        Dim sql1, sql2, sql3, sql4, sql5, sql6, sql7, msg As String
        sql1 = String.Empty
        sql2 = String.Empty
        sql3 = String.Empty
        sql4 = String.Empty
        sql5 = String.Empty
        sql6 = String.Empty
        sql7 = String.Empty
        msg = String.Empty
        cdt1 = p1
        cdt2 = p2
        Dim rsYear = New ADODB.Recordset
        sql2 = "SELECT yearfrom, yearto,prefix From company"
        rsYear.Open(sql2, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' The company's financial year bounds are taken as the default range.
        cdt1 = CDate(rsYear.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(rsYear.Fields("yearto").Value)
        cdt1.AddDays(+1)
        rsYear.Close()
        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        ' p1 and p2 are built from cdt1 and cdt2 after the dialog call, so whatever range those
        ' hold at this point is the one reported. Month first suits Access #date# literals, e.g.
        ' day 5 of month 3 becomes 03/05/yyyy.
        p1 = Format$(cdt1, "MM/dd/yyyy")
        p2 = Format$(cdt2, "MM/dd/yyyy")
        ' Formats are sorted by the numeric value of partynameprintsize, not by its text.
        CC_Table_Name = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9080 Order by val(partynameprintsize)"
        Dim prnstr As String = "Select Print Format RPT"
        Call Sk_LoadCusparty(CC_Table_Name, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, con1, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, prnstr, "")
        Dim R = 0
        ' When the picker's cbCheckReject box is unchecked, the routine stops without building any
        ' report.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        RKfile1 = ""
        ' Row 0 is the grid header. The first row with 1 in column 1 supplies the report file name
        ' from column 3.
        For R = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(R, 1) = 1 Then
                RKfile1 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(R, 3)
                Exit For
            End If
        Next
        ' If no row was marked, RKfile1 is still empty when it is checked here, before the
        ' empty-name test below.
        If CheckRPTFile(RKfile1) = False Then
            MsgBox("File Name: " & RKfile1 & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If RKfile1 = "" Then Exit Sub
        SK_FrmCusparty.Close()

        sql1 = "SELECT * FROM company"
        ' BETWEEN includes both end dates. Sorting by AutoInc keeps entries of the same day in
        ' their entered order.
        sql2 = "SELECT * FROM [" & Mtable & "] where invdate between #" & p1 & "# and #" & p2 & "# order by invdate,AutoInc"
        sql3 = "select * from " & Dtable
        sql4 = "Select * from product"
        sql5 = "Select * from Stock"
        sql6 = "Select * from Party"
        sql7 = "select * from temp3"
        ' The seven queries are joined with "::" into one string, in this order, for
        ' RG_CustomWinPreview.
        msg = sql1 & "::" & sql2 & "::" & sql3 & "::" & sql4 & "::" & sql5 & "::" & sql6 & "::" & sql7
        Call RG_CustomWinPreview(msg, RKfile1, cdt1, cdt2, "", 0, True)
        ' The picker form is closed again once the preview call returns.
        SK_FrmCusparty.Close()
    End Sub

End Module
