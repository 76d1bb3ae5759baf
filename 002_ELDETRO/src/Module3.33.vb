' Builds three sale reports from the ADO database. Each method reads the financial year bounds
' from company, runs the date-range dialog, and lets the user pick parties and then one print
' format file, both on the shared SK_FrmCusparty form. The ticked party codes are joined into a
' comma list for SQL IN clauses, and the dates are written into #-delimited literals. Several
' SELECT statements are then joined with "::" and passed with the format file to
' RG_CustomWinPreview. cdt1 and cdt2 are module-level values: they are seeded from company before
' the dialog and formatted after it.
Option Strict Off
Option Explicit On

Imports PMSWNET.Prints
Imports PMSWNET.REP.CLS
Imports ADODB

Partial Module Module3

    ''' <summary>
    ''' Product-wise sale report. The party pick filters only the sale header query, while sale
    ''' detail rows come from every sale in the date range.
    ''' </summary>
    Public Sub RG_SaleReportProdWise()
        ' Any failing statement is skipped and the next one runs. A failed open, query or form
        ' read therefore leaves later steps working on empty or stale values rather than stopping
        ' the report.
        On Error Resume Next

        Dim PCkcon As New ADODB.Connection
        ' The same connection serves the company query and both picker loads, where it is passed
        ' as an argument.
        PCkcon.Open(pms.ADOStrcnn)
        Dim nitem As Integer
        Dim ra As ADODB.Recordset = New ADODB.Recordset
        Dim stSql, sql1, sql4, stitle_Report As String
        Dim bb As Object, cc As Object, i As Object
        Dim SQL3 As String = String.Empty
        'Declaring new Variable
        Dim SQL2 As String = String.Empty
        Dim SQL5 As String = String.Empty
        Dim SQL6 As String = String.Empty

        Dim Invnos As String = String.Empty
        Dim datrang1 As String = String.Empty
        Dim datrang2 As String = String.Empty

        stSql = "SELECT yearfrom, yearto,prefix From company"
        ra.Open(stSql, PCkcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' cdt1 and cdt2 are not declared in this method; they are module-level dates filled from
        ' the company's yearfrom and yearto before the date dialog runs.
        cdt1 = ra.Fields("yearfrom").Value
        cdt1.AddDays(-1)

        cdt2 = ra.Fields("yearto").Value
        cdt1.AddDays(1)
        ra.Close()

        ' A return value of 5 from the date-range dialog ends the report before any picker is
        ' shown.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        ' Month-first MM/dd/yyyy matches the #...# date literals used in the sale queries below,
        ' which read the first number as the month.
        datrang1 = Format(cdt1, "MM/dd/yyyy")
        datrang2 = Format(cdt2, "MM/dd/yyyy")

        ' Only parties with accounttype=1 are offered, sorted by name; pcode is the value later
        ' placed in the IN list.
        sql1 = "select pname,pcode from party where accounttype=1 order by pname"
        sql4 = "Select Party Wise RPT"

        ' Loads the party query into SK_FrmCusparty. The results are read from the form's checkbox
        ' and grid afterward, not returned by the call.
        Call Sk_LoadCusparty(sql1, 0, "PARTY NAME,CODE", "3000,1", "1,1", 1, PCkcon, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        ' An unchecked cbCheckReject ends the report, and so does a grid with only its header row
        ' (Rows = 1), since then there is nothing to choose.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


        Dim count1 As Integer = 0
        Invnos = ""
        ' Row 0 is the header. Column 1 holds 1 for a ticked row and column 3 holds that row's
        ' code, so ticked rows with codes 12 and 40 build "12,40", later used as pcode in (12,40).
        For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 1) = 1 Then
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                End If
                count1 += 1
            End If
        Next nitem
        ' When no row is ticked, every listed code is used, so an empty selection means all
        ' parties rather than none.
        If count1 = 0 Then
            For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)

                End If
            Next nitem
        End If
        ' The form is closed only after its grid has been read, because the same form is loaded
        ' again for the print format pick.
        SK_FrmCusparty.Close()

        If Invnos = "" Then Exit Sub


        ' Lists the formats stored in DistributionParameter under RemarksStyle 9008, sorted by the
        ' numeric value of partynameprintsize. The grid's column 3 is read below as the report
        ' file name.
        bb = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9008 Order by val(partynameprintsize)"
        sql4 = "Select Print Format RPT"
        Call Sk_LoadCusparty(bb, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, PCkcon, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        cc = ""
        ' If several formats are ticked, cc is overwritten on each one, so the last ticked row
        ' wins; with none ticked, cc stays empty.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then cc = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
        Next i
        ' When CheckRPTFile reports the chosen file missing, the user is told, and the form is
        ' closed and disposed before leaving.
        If Not CheckRPTFile(cc) Then
            MsgBox("File Name: " & cc & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If cc = "" Then Exit Sub

        SK_FrmCusparty.Close()

        SQL5 = "SELECT * FROM company"
        ' Sale headers are limited to the date range and the chosen party codes, sorted by
        ' SeriesName and then csno.
        SQL3 = "SELECT * FROM sale where invdate between #" & datrang1 & "# and #" & datrang2 & "# AND pcode in (" & Invnos & ") order by SeriesName,csno "

        ' SQL2 is used as a subquery: saledetail rows are picked by the invoice numbers of all
        ' sales in the date range, with no party condition.
        SQL2 = "SELECT invno FROM sale where invdate between #" & datrang1 & "# and #" & datrang2 & "# order by SeriesName,csno"
        sql1 = "select * from saledetail where invno in (" & SQL2 & ")"

        sql4 = "SELECT * FROM product"
        SQL6 = "SELECT * FROM party"

        'Selection for Printing
        stitle_Report = SQL5 & "::" & SQL3 & "::" & sql1 & "::" & sql4 & "::" & SQL6

        ' The five queries are joined with "::" in the order company, sale, saledetail, product,
        ' party. That string goes to RG_CustomWinPreview with the format file cc and pms.cdt1 and
        ' pms.cdt2.
        Call RG_CustomWinPreview(stitle_Report, cc, pms.cdt1, pms.cdt2, "", 0, True)

        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Party-wise sale report. Here the chosen codes filter sale headers, sale detail and party
    ''' rows alike.
    ''' </summary>
    Public Sub RG_SaleReportPartyWise()
        ' As in the product-wise report, errors do not stop the method; each failing step is
        ' skipped in turn.
        On Error Resume Next

        Dim PCkcon As New ADODB.Connection
        PCkcon.Open(pms.ADOStrcnn)
        Dim nitem As Integer
        Dim ra As ADODB.Recordset = New ADODB.Recordset
        Dim stSql, sql1, sql4, stitle_Report As String
        Dim bb As Object, cc As Object, i As Object
        Dim SQL3 As String = String.Empty
        'Declaring new Variable
        Dim SQL2 As String = String.Empty
        Dim SQL5 As String = String.Empty
        Dim SQL6 As String = String.Empty
        Dim SQL7 As String = String.Empty

        Dim Invnos As String = String.Empty
        Dim datrang1 As String = String.Empty
        Dim datrang2 As String = String.Empty

        stSql = "SELECT yearfrom, yearto,prefix From company"
        ra.Open(stSql, PCkcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        cdt1 = ra.Fields("yearfrom").Value
        cdt1.AddDays(-1)

        cdt2 = ra.Fields("yearto").Value
        cdt1.AddDays(1)
        ra.Close()

        ' Ends on a dialog result of 5, the same as the other reports.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        datrang1 = Format(cdt1, "MM/dd/yyyy")
        datrang2 = Format(cdt2, "MM/dd/yyyy")

        sql1 = "select pname,pcode from party where accounttype=1 order by pname"
        sql4 = "Select Party Wise RPT"

        Call Sk_LoadCusparty(sql1, 0, "Party Name,Code", "3000,1", "1,1", 1, PCkcon, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        ' Exits when the party grid holds only its header row.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


        Dim count1 As Integer = 0
        Invnos = ""
        ' Same tick rules as the first report: column 1 equal to 1 marks a row, and column 3
        ' supplies its code.
        For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 1) = 1 Then
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                End If
                count1 += 1
            End If
        Next nitem
        If count1 = 0 Then
            For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                End If
            Next nitem
        End If

        ' Shows the message when no code came from the first grid. The form is closed first,
        ' because this exit skips the later Close.
        If Invnos = "" Then MsgBox("Please Select Factory Name") : SK_FrmCusparty.Close() : Exit Sub
        'Work Area
        count1 = 0
        ' MSHFlexGrid2 follows the same tick rules, and its codes are appended to the same list
        ' after a comma. For example, "12,40" plus a grid 2 code of 7 gives "12,40,7", so codes
        ' from both grids end up in one pcode IN list.
        For nitem = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 1) = 1 Then
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                End If
                count1 += 1
            End If
        Next nitem
        ' With nothing ticked in MSHFlexGrid2, all of its rows are appended.
        If count1 = 0 Then
            For nitem = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)

                End If
            Next nitem
        End If

        SK_FrmCusparty.Close()
        'Checking If Blank Then Exit Sub

        If Invnos = "" Then Exit Sub


        ' The formats offered here come from RemarksStyle 9009 instead of 9008.
        bb = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9009 Order by val(partynameprintsize)"
        sql4 = "Select Print Format RPT"
        Call Sk_LoadCusparty(bb, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, PCkcon, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        cc = ""
        ' The last ticked row supplies the file name, and cc stays empty if nothing is ticked.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then cc = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
        Next i
        ' A missing format file ends the report after closing and disposing the form.
        If Not CheckRPTFile(cc) Then
            MsgBox("File Name: " & cc & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If cc = "" Then Exit Sub

        SK_FrmCusparty.Close()

        SQL5 = "SELECT * FROM company"
        ' SQL3 and SQL2 use the same party and date conditions, so the header rows and the
        ' invoices that drive saledetail cover the same sales.
        SQL3 = "SELECT * FROM sale where pcode in (" & Invnos & ") and invdate between #" & datrang1 & "# and #" & datrang2 & "# order by SeriesName,csno"

        SQL2 = "SELECT invno FROM sale where pcode in (" & Invnos & ") and invdate between #" & datrang1 & "# and #" & datrang2 & "# "

        ' Party rows are narrowed to the chosen codes. The product and temp3 tables are passed
        ' whole.
        SQL6 = "select * from party where pcode in (" & Invnos & ")"
        sql1 = "select * from saledetail where invno in (" & SQL2 & ") "
        sql4 = "select * from product"
        SQL7 = "select * from temp3"
        'Selection for Printing
        stitle_Report = SQL5 & "::" & SQL3 & "::" & SQL6 & "::" & sql1 & "::" & sql4 & "::" & SQL7

        ' Six queries are joined with "::" in the order company, sale, party, saledetail, product,
        ' temp3. The party query comes before saledetail here, unlike in the product-wise report.
        Call RG_CustomWinPreview(stitle_Report, cc, pms.cdt1, pms.cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Bill-wise register. Its steps and queries match RG_SaleReportPartyWise, and only the format
    ''' list differs, taken from RemarksStyle 9026.
    ''' </summary>
    Public Sub ar_SaleRptRegisterBillWise()
        On Error Resume Next

        Dim PCkcon As New ADODB.Connection
        PCkcon.Open(pms.ADOStrcnn)
        Dim nitem As Integer
        Dim ra As ADODB.Recordset = New ADODB.Recordset
        Dim stSql, sql1, sql4, stitle_Report As String
        Dim bb As Object, cc As Object, i As Object
        Dim SQL3 As String = String.Empty
        'Declaring new Variable
        Dim SQL2 As String = String.Empty
        Dim SQL5 As String = String.Empty
        Dim SQL6 As String = String.Empty
        Dim SQL7 As String = String.Empty

        Dim Invnos As String = String.Empty
        Dim datrang1 As String = String.Empty
        Dim datrang2 As String = String.Empty

        stSql = "SELECT yearfrom, yearto,prefix From company"
        ra.Open(stSql, PCkcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        cdt1 = ra.Fields("yearfrom").Value
        cdt1.AddDays(-1)

        cdt2 = ra.Fields("yearto").Value
        cdt1.AddDays(1)
        ra.Close()

        ' A dialog result of 5 ends the report before any party is chosen.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        datrang1 = Format(cdt1, "MM/dd/yyyy")
        datrang2 = Format(cdt2, "MM/dd/yyyy")

        sql1 = "select pname,pcode from party where accounttype=1 order by pname"
        sql4 = "Select Party Wise RPT"

        Call Sk_LoadCusparty(sql1, 0, "Party Name,Code", "3000,1", "1,1", 1, PCkcon, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        ' Exits when the party grid has only its header row.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


        Dim count1 As Integer = 0
        Invnos = ""
        ' Ticked rows are marked by 1 in column 1, and column 3 supplies the codes joined with
        ' commas.
        For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 1) = 1 Then
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                End If
                count1 += 1
            End If
        Next nitem
        ' With nothing ticked, every party code in the grid is used.
        If count1 = 0 Then
            For nitem = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(nitem, 3)
                End If
            Next nitem
        End If

        ' Closes the form before this early exit, because the later Close is skipped here.
        If Invnos = "" Then MsgBox("Please Select Factory Name") : SK_FrmCusparty.Close() : Exit Sub
        'Work Area
        count1 = 0
        ' Codes from MSHFlexGrid2 are appended to the first grid's list, so both grids feed one IN
        ' list.
        For nitem = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 1) = 1 Then
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                End If
                count1 += 1
            End If
        Next nitem
        ' When no row is ticked in MSHFlexGrid2, all of its codes are appended.
        If count1 = 0 Then
            For nitem = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If Invnos = "" Then
                    Invnos = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)
                Else
                    Invnos = Invnos & "," & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(nitem, 3)

                End If
            Next nitem
        End If
        ' Both grids have been read by now, so the form can be closed before the format picker
        ' loads it again.
        SK_FrmCusparty.Close()
        'Checking If Blank Then Exit Sub
        If Invnos = "" Then Exit Sub


        ' Only format records stored under RemarksStyle 9026 are offered for this register.
        bb = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9026 Order by val(partynameprintsize)"
        sql4 = "Select Print Format RPT"
        Call Sk_LoadCusparty(bb, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, PCkcon, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, sql4, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        cc = ""
        ' If several rows are ticked, the last one sets cc.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then cc = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
        Next i
        ' A missing format file ends the report, and the form is closed and disposed first.
        If Not CheckRPTFile(cc) Then
            MsgBox("File Name: " & cc & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If cc = "" Then Exit Sub

        SK_FrmCusparty.Close()

        SQL5 = "SELECT * FROM company"
        ' Headers are filtered by party and date range and sorted by SeriesName and csno; SQL2
        ' repeats the same filter to choose the detail invoices.
        SQL3 = "SELECT * FROM sale where pcode in (" & Invnos & ") and invdate between #" & datrang1 & "# and #" & datrang2 & "# order by SeriesName,csno"

        SQL2 = "SELECT invno FROM sale where pcode in (" & Invnos & ") and invdate between #" & datrang1 & "# and #" & datrang2 & "# "

        SQL6 = "select * from party where pcode in (" & Invnos & ")"
        sql1 = "select * from saledetail where invno in (" & SQL2 & ") "
        sql4 = "select * from product"
        SQL7 = "select * from temp3"
        'Selection for Printing
        stitle_Report = SQL5 & "::" & SQL3 & "::" & SQL6 & "::" & sql1 & "::" & sql4 & "::" & SQL7

        ' Passes the same six-part "::" string layout as the party-wise report, with the chosen
        ' format file.
        Call RG_CustomWinPreview(stitle_Report, cc, pms.cdt1, pms.cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub

End Module
