' Builds a sales report preview for a financial-year date range. It reads the year bounds from
' company and lets the user pick headquarters or parties, and then a print format, through the
' shared SK_FrmCusparty picker. The picks become comma lists of codes. Invoice numbers reached by
' money adjustments in the range drive the sale and saledetail queries, and temp3 is refilled with
' sale and opening-balance rows. All queries are joined with "::" and passed, with the chosen
' report file and dates, to RG_CustomWinPreview.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Drawing.Printing

Partial Module Module3

    Public Sub RG_MasterSalePreview(Optional ByVal HtrWise As Integer = 0, Optional ByVal NoSelection As Integer = 0, Optional ByVal inv_filter As Integer = 0) 'cdt1, cdt2
        ' Any runtime error moves on to the next statement, so a failed open or query does not
        ' stop the routine, and later steps run with whatever values earlier ones left.
        On Error Resume Next
        Dim ocn As New ADODB.Connection
        ocn.Open(ADOStrcnn)
        Dim scode As String = String.Empty
        Dim othcscode As String = String.Empty
        Dim othcscode1 As String = String.Empty
        Dim othscode As String = String.Empty
        Dim pqr As String = String.Empty
        Dim pstr As String = String.Empty
        Dim pqr1 As String = String.Empty
        Dim query9 As String = String.Empty
        Dim query10 As String = String.Empty
        Dim query11 As String = String.Empty
        Dim query12 As String = String.Empty
        Dim stgg As String = String.Empty
        Dim qry1 As String = String.Empty

        Dim i, j As Integer
        Dim stg As String = String.Empty
        Dim Str As String = String.Empty
        Dim r1, r2 As Object
        Dim qry As Object
        Dim rptno As Object
        Dim adjqry As Object
        Dim tempqry As Object
        Dim strsp As Object
        Dim cmdstr As String = String.Empty
        Dim pdate1 As String = String.Empty
        Dim pdate2 As String = String.Empty
        Dim str1 As String = String.Empty
        Dim rs1 As New ADODB.Recordset


        cdt1 = r1
        cdt2 = r2
        ' inv_filter is overwritten with 1 whatever the caller passed, so the adjustment-driven
        ' branches below are the ones that run and the inv_filter = 0 query path is not reached.
        inv_filter = 1

        ' The company row supplies the financial-year bounds used as the report range.
        qry = "SELECT yearfrom, yearto,prefix From company"
        rs1.Open(qry, ocn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        cdt1 = rs1.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs1.Fields("yearto").Value
        cdt1.AddDays(+1)
        rs1.Close()
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        ' The #...# literals spliced into the queries below expect month/day/year text, so both
        ' dates are formatted that way once here.
        pdate1 = Format(cdt1, "MM/dd/yyyy")
        pdate2 = Format(cdt2, "MM/dd/yyyy")


        ' NoSelection = 0 asks the user to pick codes; otherwise stg stays empty and reckey1 adds
        ' no party filter.
        If NoSelection = 0 Then
            ' HtrWise = 1 picks districts; their codes are turned into party codes after the
            ' format is chosen.
            If HtrWise = 1 Then
                qry = "select districtname,districtno" & _
                     " from district order by districtname"
                cmdstr = "Select HQtr Wise RPT"


                SK_LoadCusparty(qry, 0, "HQtr NAME,CODE", "3000,1", "1,1", 1, ocn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, cmdstr, "")
                ' If the picker returns with cbCheckReject unchecked, the routine ends with
                ' nothing printed.
                If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
            Else

                qry = "select pname,pcode" & _
                  " from party where accounttype=1 order by pname"
                cmdstr = "Select Party Wise RPT"


                SK_LoadCusparty(qry, 0, "PARTY NAME,CODE", "3000,1", "1,1", 1, ocn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, cmdstr, "")
                If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
            End If

            j = 0

            stg = ""
            ' Row 0 is the header, column 1 holds the tick flag and column 3 the code; ticks on
            ' rows with codes 12 and 40 give stg = "12,40" and j = 2.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    If stg = "" Then
                        stg = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    Else
                        stg = stg & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    End If
                    j = j + 1
                End If
            Next
            ' With nothing ticked every listed code is used, so an empty selection means all rows.
            If j = 0 Then
                For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If stg = "" Then
                        stg = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    Else
                        stg = stg & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    End If
                Next i
            End If
            ' stg can only be empty here when the grid had no data rows.
            If stg = "" Then
                MsgBox("No Selection")
                SK_FrmCusparty.Close()
                Exit Sub
            End If
        End If

        SK_FrmCusparty.Close()

        ' Print formats are the DistributionParameter rows with RemarksStyle 9020, sorted
        ' numerically through val() on partynameprintsize, with HeadLine10 shown as the file name.
        qry1 = "Select RecordName,HeadLine10 From " & _
                "DistributionParameter Where " & _
                "RemarksStyle = 9020 Order by val(partynameprintsize)"


        cmdstr = "Select Print Format RPT"
        SK_LoadCusparty(qry1, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, ocn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, cmdstr, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        scode = ""
        ' Only the first ticked format counts; scode takes its column 3 value and the loop stops.
        For rptno = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rptno, 1) = 1 Then
                scode = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rptno, 3)
                Exit For
            End If
        Next
        ' CheckRPTFile runs before the empty check below, so an unticked format list reaches it
        ' with scode empty.
        If Not CheckRPTFile(scode) Then
            MsgBox("File Name: " & scode & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Contoso Server!", vbCritical + vbOKOnly, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        Else
            SK_FrmCusparty.Close()
        End If
        If scode = "" Then Exit Sub

        Dim rsrr As New ADODB.Recordset
        ' District codes are replaced by the codes of parties whose partydistrict is in the list,
        ' so the later pcode filters work the same in both pick modes.
        If HtrWise = 1 Then
            rsrr = Nothing
            rsrr = New ADODB.Recordset
            rsrr.Open("select pcode from party where partydistrict in (" & stg & ")", ocn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            stg = ""
            Do While Not rsrr.EOF
                If stg = "" Then
                    stg = rsrr.Fields("pcode").Value
                Else
                    stg = stg & "," & (rsrr.Fields("pcode").Value)
                End If
                rsrr.MoveNext()
            Loop
        End If
        SK_FrmCusparty.Close()
        Dim reckey1 As String

        reckey1 = String.Empty


        ' reckey1 is placed in front of the date or invoice condition in the sale queries, and its
        ' trailing "and" joins it to that condition.
        If NoSelection = 0 Then
            reckey1 = " pcode in (" & stg & ") and "
        End If

        If inv_filter = 1 Then
            Dim adp As New ADODB.Recordset
            stgg = ""
            ' The invoice list comes from adjustvalue rows whose money record is dated in the
            ' range and whose totype is Distribution; tono is the adjusted document number.
            adjqry = "SELECT adjustvalue.tono FROM [money] INNER JOIN adjustvalue ON money.mno = adjustvalue.fromno where [money].mdate between #" & pdate1 & "# and #" & pdate2 & "# and totype='Distribution'"
            adp = Nothing
            adp = New ADODB.Recordset
            adp.Open(adjqry, ocn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Do While Not adp.EOF
                If stgg = "" Then
                    ' Each number is quoted with embedded quotes doubled, so A1 and O'B become
                    ' 'A1','O''B'.
                    stgg = "'" & Replace(adp.Fields("tono").Value & "", "'", "''") & "'"
                Else
                    stgg = stgg & ",'" & Replace(adp.Fields("tono").Value & "", "'", "''") & "'"
                End If
                adp.MoveNext()
            Loop

            ' Without adjustments in the range there is nothing to print, since both sale queries
            ' in this branch depend on the list.
            If stgg = "" Then
                MsgBox("No Record")
                Exit Sub
            End If

        End If

        othscode = "SELECT * FROM company"
        ' The inv_filter = 0 path filters sales by invoice date and reaches details through a
        ' subquery; the other path filters both tables by the adjusted invoice list.
        If inv_filter = 0 Then
            query10 = "SELECT * FROM sale where " & reckey1 & " invdate between #" & pdate1 & "# and #" & pdate2 & "# order by SeriesName,csno"
            Dim query13 As String = String.Empty
            query13 = "SELECT invno FROM sale where " & reckey1 & " invdate between #" & pdate1 & "# and #" & pdate2 & "# "
            query12 = "select * from saledetail where invno in (" & query13 & ") "
        Else
            query10 = "SELECT * FROM sale where " & reckey1 & " invno in (" & stgg & ") order by SeriesName,csno"
            query12 = "select * from saledetail where invno in (" & stgg & ") "
        End If
        If NoSelection = 0 Then
            query9 = "select * from party where pcode in (" & stg & ")"
        Else
            query9 = "select * from party "
        End If
        query11 = "select * from product"
        ' The party table is read again under aliases split by accounttype: 2 as ProductCompany,
        ' and 30 under two salesperson aliases.
        pqr = "select * from party AS ProductCompany where accounttype=2"
        pqr1 = "select * from district"
        pstr = "select * from party as Product_SalesPerson where accounttype=30"
        str = "select * from party as SalesPerson where accounttype=30"
        Str1 = "select * from taxplan"

        If inv_filter = 1 Then
            ' temp3 is emptied first so rows from an earlier run do not mix into this report.
            ocn.Execute("delete from temp3")
            ' First half of the union: sales of the chosen parties dated in the range or in the
            ' adjusted list, tagged tp 1, with gross as the debit and paid as the paid amount.
            othcscode = "select csno, invoicetype, 1 as tp, gross as dramount,paid as paidamt,invdate,invno as no1 from sale where (invdate between #" & pdate1 & "# and #" & pdate2 & "# or invno in (" & stgg & ")) and pcode in (" & stg & ")"
            ' Second half: Distribution opening balances of the chosen parties adjusted in the
            ' range, tagged tp 2 with csno 0, paid as the sum of adjustments and invdate as the
            ' latest money date per balance.
            othcscode1 = "SELECT 0 as csno, 2 as invoicetype,2 as tp, openingbalance.dramount, sum(adjustvalue.amount) as paidamt, max( money.mdate) as invdate, openingbalance.no1 FROM ([money] INNER JOIN adjustvalue ON money.mno = adjustvalue.fromno) INNER JOIN openingbalance ON adjustvalue.tono = openingbalance.no1 where adjustvalue.totype='Opening' and adjustvalue.[type]=15 and openingbalance.[type]='Distribution' and openingbalance.pcode in (" & stg & ") and [money].mdate between #" & pdate1 & "# and #" & pdate2 & "# group by openingbalance.dramount,openingbalance.no1"

            'from adjustments
            Dim RSP As New ADODB.Recordset
            RSP = Nothing
            RSP = New ADODB.Recordset
            ' union all keeps every row; ordering puts sales first, then opening balances, each by
            ' date and csno.
            RSP.Open(othcscode & " union all " & othcscode1 & " order by tp,invdate,csno", ocn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            Dim qqq As String
            Dim invnum1 As String
            invnum1 = ""
            ' stgg is reused for the current number; query10 and query12 already hold the list, so
            ' losing it here changes nothing.
            stgg = ""
            Dim invdt As Object
            Dim dramount, paidamt, tp, invoicetype As Object
            dramount = 0
            paidamt = 0
            tp = 0
            invoicetype = 0

            Do While Not RSP.EOF
                qqq = ""
                invdt = RSP.Fields("invdate").Value
                stgg = RSP.Fields("no1").Value
                tp = RSP.Fields("tp").Value
                dramount = RSP.Fields("dramount").Value
                paidamt = RSP.Fields("paidamt").Value
                invoicetype = RSP.Fields("invoicetype").Value

                ' Columns map InvNo to the number, string1 to the date text, double1 to
                ' invoicetype, double2 to the debit, double3 to the paid amount and double4 to tp;
                ' only the number is quote-escaped.
                qqq = "insert into temp3(InvNo,string1,double1,double2,double3,double4) values ('" & Replace(stgg, "'", "''") & "','" & invdt & "'," & invoicetype & "," & dramount & "," & paidamt & "," & tp & ")"
                ocn.Execute(qqq)


                RSP.MoveNext()

            Loop

        End If
        tempqry = "select * from temp3"

        ' Eleven queries are joined with "::" in this fixed order: company, sale, saledetail,
        ' party, product, ProductCompany, district, Product_SalesPerson, SalesPerson, taxplan,
        ' temp3.
        strsp = othscode & "::" & query10 & "::" & query12 & "::" & query9 & "::" & query11 & "::" & pqr & "::" & pqr1 & "::" & pstr & "::" & str & "::" & Str1 & "::" & tempqry
        ' The report file picked above and the year bounds go with the query string to
        ' RG_CustomWinPreview.
        RG_CustomWinPreview(strsp, scode, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()

    End Sub

End Module
