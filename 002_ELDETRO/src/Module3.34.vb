' Two report entry points produce a party-wise sales report, one in summary form and one in detail
' form. Each one follows the same sequence. It reads the company year bounds into cdt1 and cdt2
' and shows a date-range dialog. It then collects party codes from the SK_FrmCusparty selection
' form and loads the same form again so the user can pick a print format from
' DistributionParameter. Finally, it joins six SQL queries with "::" and passes them to
' RG_CustomWinPreview together with the date range and the report file name. The two methods
' differ only in the RemarksStyle value that filters the print formats: 9010 for the summary and
' 9011 for the detail.
Partial Module Module3
    ''' <summary>
    ''' Summary variant. Its print formats come from DistributionParameter rows with RemarksStyle
    ''' 9010.
    ''' </summary>
    Public Sub ar_SaleReportPartyWiseSummary()
        ' Runtime errors below are skipped, not raised, so each later statement still runs when an
        ' earlier query or form call fails.
        On Error Resume Next
        Dim mq1, mq2
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim mq3 As String = String.Empty
        Dim mum_rpt As String = String.Empty
        Dim sPartyCode As String = String.Empty
        Dim pcode As String = String.Empty
        Dim prptname As String = String.Empty
        Dim mexpsal As String = String.Empty
        Dim msaledetail As String = String.Empty
        Dim mtitle As String = String.Empty
        Dim MQ As String = String.Empty
        Dim mcui As String = String.Empty
        Dim mexpgenbyimport As String = String.Empty
        Dim iCount As Integer
        Dim X As Integer
        Dim RsTemp As New ADODB.Recordset

        ' The company year bounds seed cdt1 and cdt2. These variables are declared outside this
        ' method, so the same values reach the dialog and the preview call.
        MQ = "SELECT yearfrom, yearto,prefix From company"
        RsTemp.Open(MQ, cn, ADODB.CursorTypeEnum.adOpenStatic, , -1)
        cdt1 = RsTemp("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = RsTemp("yearto").Value
        cdt1.AddDays(1)
        RsTemp.Close()
        Dim pq As Object
        ' A return value of 5 ends the report before any party selection.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        End If
        ' The dates are written month first for the #-delimited literals in the WHERE clauses
        ' below. For example, day 5 of month 3 becomes 03/05/ followed by the four-digit year.
        mq1 = Format(cdt1, "MM/dd/yyyy")
        mq2 = Format(cdt2, "MM/dd/yyyy")
        ' Only parties with accounttype=1 are offered, sorted by name.
        MQ = "select pname,pcode from party where accounttype=1 order by pname"

        mtitle = "Select Party Wise RPT"
        Call Sk_LoadCusparty(MQ, 0, "Party Name,Code", "3000,1", "1,1", 1, cn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, mtitle, "")
        '=========Many Party Selection==============
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            ' An unchecked cbCheckReject ends the report without building any query.
            Exit Sub
        End If
        ' A single row is the header alone, so there are no parties to read.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' Column 1 holding 1 marks a ticked row, and column 3 supplies its code. For example,
        ' ticked rows with codes 12 and 40 give "12,40".
        iCount = 0
        sPartyCode = ""
        For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 1) = 1 Then
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                End If
                iCount = iCount + 1
            End If
        Next X
        ' When no row is ticked, every row's code is taken instead. Leaving the grid untouched
        ' therefore means all listed parties.
        If iCount = 0 Then
            For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                End If
            Next X
        End If
        ' The list can only be empty here if every code cell read was blank.
        If sPartyCode = "" Then
            MsgBox("Please Select Factory Name")
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        ' iCount is reset but sPartyCode is not, so codes from the second grid are appended to the
        ' first grid's list. For example, "12,40" plus a ticked 7 becomes "12,40,7". The same
        ' all-rows fallback applies to this grid.
        iCount = 0
        For X = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 1) = 1 Then
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                End If
                iCount = iCount + 1
            End If
        Next X
        If iCount = 0 Then
            For X = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                End If
            Next X
        End If
        ' The form is closed only after both grids are read, because the same form is loaded again
        ' just below for the print-format choice.
        SK_FrmCusparty.Close()
        If sPartyCode = "" Then Exit Sub
        '=========End Many Party Selection==============
        pq = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9010 Order by val(partynameprintsize)"
        mtitle = "Select Print Format RPT"
        Call Sk_LoadCusparty(pq, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, mtitle, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim PrintFormatFileName As Object = ""
        ' If several rows are ticked, the last one wins. If none is ticked, the name stays "".
        For ia = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ia, 1) = 1 Then
                PrintFormatFileName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ia, 3)
            End If
        Next
        ' The existence check runs before the empty-name test, so an empty name also passes
        ' through CheckRPTFile first.
        If CheckRPTFile(PrintFormatFileName) = False Then
            MsgBox("File Name: " & PrintFormatFileName & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If PrintFormatFileName = "" Then Exit Sub
        SK_FrmCusparty.Close()

        ' The six queries are joined in a fixed order: company, sale, party, saledetail, product,
        ' temp3. The combined string is passed as one argument in pcode, which is reused here and
        ' no longer holds a party code.
        mum_rpt = "SELECT * FROM company"
        ' Sale rows are limited to the chosen parties and the inclusive date range, then ordered
        ' by SeriesName and csno.
        mexpsal = "SELECT * FROM sale where pcode in (" & sPartyCode & ") and invdate between #" & mq1 & "# and #" & mq2 & "# order by SeriesName,csno"
        msaledetail = "SELECT invno FROM sale where pcode in (" & sPartyCode & ") and invdate between #" & mq1 & "# and #" & mq2 & "# "
        prptname = "select * from party where pcode in (" & sPartyCode & ")"
        ' The nested invno subquery limits detail lines to invoices from the same parties and date
        ' range as mexpsal.
        mexpgenbyimport = "select * from saledetail where invno in (" & msaledetail & ") "
        mcui = "select * from product"
        mq3 = "select * from temp3"
        pcode = mum_rpt & "::" & mexpsal & "::" & prptname & "::" & mexpgenbyimport & "::" & mcui & "::" & mq3
        ' The date range and chosen file name go along with the query string, so the preview gets
        ' everything it needs in this one call.
        RG_CustomWinPreview(pcode, PrintFormatFileName, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Detail variant. It follows the summary steps exactly and differs only in using RemarksStyle
    ''' 9011 for the print-format list.
    ''' </summary>
    Public Sub ar_SaleReportPartyWiseDetail()
        On Error Resume Next
        Dim mq1, mq2
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim mq3 As String = String.Empty
        Dim mum_rpt As String = String.Empty
        Dim sPartyCode As String = String.Empty
        Dim pcode As String = String.Empty
        Dim prptname As String = String.Empty
        Dim mexpsal As String = String.Empty
        Dim msaledetail As String = String.Empty
        Dim mtitle As String = String.Empty
        Dim MQ As String = String.Empty
        Dim mcui As String = String.Empty
        Dim mexpgenbyimport As String = String.Empty
        Dim iCount As Integer
        Dim X As Integer
        Dim RsTemp As New ADODB.Recordset

        MQ = "SELECT yearfrom, yearto,prefix From company"
        RsTemp.Open(MQ, cn, ADODB.CursorTypeEnum.adOpenStatic, , -1)
        ' As in the summary, the company year bounds become the default range before the date
        ' dialog is shown.
        cdt1 = RsTemp("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = RsTemp("yearto").Value
        cdt1.AddDays(1)
        RsTemp.Close()
        Dim pq As Object
        ' A return value of 5 ends the report, the same as in the summary.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        End If
        ' The dates are formatted month first to match the #-delimited literals used in the
        ' queries below.
        mq1 = Format(cdt1, "MM/dd/yyyy")
        mq2 = Format(cdt2, "MM/dd/yyyy")
        MQ = "select pname,pcode from party where accounttype=1 order by pname"

        mtitle = "Select Party Wise RPT"
        Call Sk_LoadCusparty(MQ, 0, "Party Name,Code", "3000,1", "1,1", 1, cn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, mtitle, "")
        '=========Many Party Selection==============
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        iCount = 0
        sPartyCode = ""
        For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' A ticked row is marked by 1 in column 1, and its code is read from column 3. The
            ' codes are joined with commas for the IN clauses.
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 1) = 1 Then
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                End If
                iCount = iCount + 1
            End If
        Next X
        ' No ticked rows means every party listed in the grid is included.
        If iCount = 0 Then
            For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(X, 3)
                End If
            Next X
        End If
        If sPartyCode = "" Then
            MsgBox("Please Select Factory Name")
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        ' Ticked codes from the second grid are appended to the existing list, not used to replace
        ' it.
        iCount = 0
        For X = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 1) = 1 Then
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                End If
                iCount = iCount + 1
            End If
        Next X
        If iCount = 0 Then
            For X = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If sPartyCode = "" Then
                    sPartyCode = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                Else
                    sPartyCode = sPartyCode & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(X, 3)
                End If
            Next X
        End If
        ' The form closes here so it can be reloaded below with the print-format list.
        SK_FrmCusparty.Close()
        If sPartyCode = "" Then Exit Sub
        '=========End Many Party Selection==============
        pq = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9011 Order by val(partynameprintsize)"
        mtitle = "Select Print Format RPT"
        Call Sk_LoadCusparty(pq, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, mtitle, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim PrintFormatFileName As Object = ""
        ' The last ticked row supplies the report file name from column 3.
        For ia = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ia, 1) = 1 Then
                PrintFormatFileName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ia, 3)
            End If
        Next
        ' A report file that cannot be found stops the method before any query is built.
        If CheckRPTFile(PrintFormatFileName) = False Then
            MsgBox("File Name: " & PrintFormatFileName & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If PrintFormatFileName = "" Then Exit Sub
        SK_FrmCusparty.Close()

        mum_rpt = "SELECT * FROM company"
        mexpsal = "SELECT * FROM sale where pcode in (" & sPartyCode & ") and invdate between #" & mq1 & "# and #" & mq2 & "# order by SeriesName,csno"
        ' This returns only invoice numbers, so it can serve as the IN subquery for saledetail
        ' below.
        msaledetail = "SELECT invno FROM sale where pcode in (" & sPartyCode & ") and invdate between #" & mq1 & "# and #" & mq2 & "# "
        prptname = "select * from party where pcode in (" & sPartyCode & ")"
        mexpgenbyimport = "select * from saledetail where invno in (" & msaledetail & ") "
        mcui = "select * from product"
        mq3 = "select * from temp3"
        ' The queries are joined in the same order as in the summary, so one preview routine can
        ' read either report.
        pcode = mum_rpt & "::" & mexpsal & "::" & prptname & "::" & mexpgenbyimport & "::" & mcui & "::" & mq3
        RG_CustomWinPreview(pcode, PrintFormatFileName, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub

End Module
