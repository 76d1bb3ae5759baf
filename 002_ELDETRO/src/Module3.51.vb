' Builds a month-by-month sales graph report from the sale and transferout tables.
' RG_MonthlySaleGraph takes the financial year from the company table as the default range and
' lets the user change it. It then reuses the SK_FrmCusparty selection form for a chain of
' choices: invoice source and grouping, then the report file, then, for party or product grouping,
' one party or product. RG_PrepareMonthlySaleGraph runs one monthly aggregate query, rewrites
' temp3 with one row per month and hands temp3 and company to RG_CustomWinPreview. Both routines
' run under On Error Resume Next, so a failing statement is skipped and later steps use whatever
' values remain.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports Ionic.Zip
Imports System.Management
Imports PmsRmAppNet4V2.RmApp
Imports System.IO
Imports System.Data.OleDb

Imports System.Xml.Serialization
Imports System.Math
Imports Newtonsoft.Json
Imports System.Security.Cryptography.X509Certificates

Partial Module Module3
    ''' <summary>
    ''' Asks the user for the range, source, grouping, print format and entity, then calls
    ''' RG_PrepareMonthlySaleGraph. After each Sk_LoadCusparty call an unchecked cbCheckReject means
    ''' the user backed out, and the routine stops there.
    ''' </summary>
    Sub RG_MonthlySaleGraph()
        On Error Resume Next
        Dim CN As New ADODB.Connection
        CN.Open(pms.ADOStrcnn)
        Dim selectstr, strstr, str9 As String
        selectstr = String.Empty
        strstr = String.Empty
        str9 = String.Empty
        Dim sdt1, sdt2 As String
        sdt1 = String.Empty
        sdt2 = String.Empty
        Dim rs As New ADODB.Recordset
        ' The first company row supplies yearfrom and yearto, which become the default range in
        ' pms.cdt1 and pms.cdt2 before the date dialog appears.
        str9 = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(str9, CN, ADODB.CursorTypeEnum.adOpenStatic)
        pms.cdt1 = rs.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = rs.Fields("yearto").Value
        pms.cdt1.AddDays(+1)
        rs.Close()


        ' A return value of 5 from the date-range dialog ends the routine. pms.cdt1 and pms.cdt2
        ' are read only after this call.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        End If

        ' Month-first text is needed because the queries wrap these values in # date literals,
        ' which Access-style SQL reads in month/day/year order.
        sdt1 = Format(pms.cdt1, "MM/dd/yyyy")
        sdt2 = Format(pms.cdt2, "MM/dd/yyyy")


        ' The comma-separated options after the prefix become grid rows, so Sale is row 1 and
        ' Transferout is row 2 in the checks below.
        strstr = "|SL|Sale, Transferout"
        str9 = "Select type"


        Dim cfrow, type1 As String

        cfrow = "2000"
        type1 = "1"

        Dim str5, str6 As Object
        Dim str7, ReportName As String
        ' The grouping options fill MSHFlexGrid2 in the same way: month is row 1, party is row 2
        ' and product is row 3.
        str5 = "|SL|MONTH WISE,PARTY WISE,PRODUCT WISE"
        str6 = "Select type"
        Dim xrow As Object
        xrow = "3000"
        str7 = "1"

        ReportName = "Select Invoice Type Month/Party/Product Graph"

        ' One call shows both option lists, invoice types in MSHFlexGrid1 and grouping modes in
        ' MSHFlexGrid2. In each grid, column 1 holds 1 on a ticked row.
        Sk_ModCusparty.Sk_LoadCusparty(strstr, 1, str9, cfrow, type1, 1, CN,
                                       0, "", "", str5, 1, str6, xrow, str7, 2, CN, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportName, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        Dim x, pcode, sstr As Integer

        ' x picks the source tables. It is 1 (both tables, combined) when both or neither are
        ' ticked, 2 for Sale only and 3 for Transferout only. For example, row 1 = 1 and row 2 = 0
        ' gives x = 2.
        If (SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1) Or (SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 0 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 0) Then
            x = 1
        Else
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
                x = 2
            Else
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
                    x = 3
                End If
            End If
        End If

        ' sstr ends as the last ticked grouping row, so ticking month and product gives 3. If
        ' nothing is ticked it stays 0.
        sstr = 0
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            sstr = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(2, 1) = 1 Then
            sstr = 2

        End If

        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(3, 1) = 1 Then
            sstr = 3

        End If

        ' The form is closed before the next Sk_LoadCusparty call loads the same form again.
        SK_FrmCusparty.Close()

        ' Print formats are the DistributionParameter rows with RemarksStyle 9021, sorted
        ' numerically by partynameprintsize. Column 3 of the resulting grid is read as the report
        ' file name.
        str7 = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9021 Order by val(partynameprintsize)"


        ReportName = "Select Print Format RPT"
        Sk_ModCusparty.Sk_LoadCusparty(str7, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2, CN, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportName, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        Dim P_RptNames As Object
        Dim prow As Object
        P_RptNames = ""

        ' The loop keeps overwriting P_RptNames, so if several formats are ticked, the lowest
        ' ticked row wins. If none is ticked, the name stays empty.
        For prow = 0 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(prow, 1) = 1 Then
                P_RptNames = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(prow, 3)
            End If
        Next

        ' The file check runs before the empty-name test, so an empty selection is also sent to
        ' CheckRPTFile.
        If Not CheckRPTFile(P_RptNames) Then
            MsgBox("File Name: " & P_RptNames & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If

        If P_RptNames = "" Then Exit Sub
        SK_FrmCusparty.Close()

        Dim selTstr1 As String


        pcode = 0
        ' Only party (2) and product (3) grouping need a third dialog. Month grouping skips it and
        ' pcode stays 0.
        If sstr > 1 Then
        SK_FrmCusparty.Close()

            If sstr = 2 Then

                If x = 1 Then
                    ' The party list shows only accounttype 1 parties with invoices in the range.
                    ' UNION removes a party that appears in both tables.
                    selectstr = "select distinct(party.pname)as pname,party.pcode as pcode from (sale left join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode where accounttype=1  and sale.invdate between # " & sdt1 & "# and # " & sdt2 & " # "
                    str5 = "select distinct(party.pname)as pname,party.pcode as pcode from (transferout left join transferoutdetail on transferout.invno=transferoutdetail.invno) left join party on transferout.pcode=party.pcode where accounttype=1  and transferout.invdate between # " & sdt1 & "# and # " & sdt2 & " # "

                    selTstr1 = selectstr & " union " & str5 & " order by pname"
                ElseIf x = 2 Then
                    selTstr1 = "select distinct(party.pname)as pname,party.pcode as pcode from (sale left join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode where accounttype=1  and sale.invdate between # " & sdt1 & "# and # " & sdt2 & " # order by party.pname"

                ElseIf x = 3 Then
                    selTstr1 = "select distinct(party.pname)as pname,party.pcode as pcode from (transferout left join transferoutdetail on transferout.invno=transferoutdetail.invno) left join party on transferout.pcode=party.pcode where accounttype=1  and transferout.invdate between # " & sdt1 & "# and # " & sdt2 & " # "

                End If

            ElseIf sstr = 3 Then

                If x = 1 Then
                    ' The product list comes from invoice detail lines, and its code column
                    ' carries pno1. RG_PrepareMonthlySaleGraph therefore treats pcode as a product
                    ' number in this mode.
                    selectstr = "select distinct(product.pname)as pname,product.pno1 as pcode from (sale left join saledetail on sale.invno=saledetail.invno) left join product on saledetail.pno1=product.pno1 where sale.invdate between # " & sdt1 & "# and # " & sdt2 & " # "
                    str5 = "select distinct(product.pname)as pname,product.pno1 as pcode from (transferout left join transferoutdetail on transferout.invno=transferoutdetail.invno) left join product on transferoutdetail.pno1=product.pno1 where transferout.invdate between # " & sdt1 & "# and # " & sdt2 & " # "

                    selTstr1 = selectstr & " union " & str5 & " order by pname"
                ElseIf x = 2 Then
                    selTstr1 = "select distinct(product.pname)as pname,product.pno1 as pcode from (sale left join saledetail on sale.invno=saledetail.invno) left join product on saledetail.pno1=product.pno1 where sale.invdate between # " & sdt1 & "# and # " & sdt2 & " # "

                ElseIf x = 3 Then
                    selTstr1 = "select distinct(product.pname)as pname,product.pno1 as pcode from (transferout left join transferoutdetail on transferout.invno=transferoutdetail.invno) left join product on transferoutdetail.pno1=product.pno1 where transferout.invdate between # " & sdt1 & "# and # " & sdt2 & " # "
                End If
            End If
            Dim headertext As String

            headertext = " Select Party Wise RPT"

            Sk_ModCusparty.Sk_LoadCusparty(selTstr1, 0, "Party Name,Code", "5500,1000", "1", 2, CN, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, headertext, "")

            If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

            ' A grid with a single row has only its header, meaning no party or product had
            ' invoices in the range.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


            ' As with the print format, the last ticked row's column 3 becomes pcode, so exactly
            ' one party or product is graphed.
            For rcnt = 1 To (SK_FrmCusparty.MSHFlexGrid1.Rows - 1)
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rcnt, 1) = 1 Then
                    pcode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rcnt, 3)
                End If
            Next
        End If
        SK_FrmCusparty.Close()

        ' The Date values in pms.cdt1 and pms.cdt2 are passed rather than the formatted strings.
        ' RG_PrepareMonthlySaleGraph formats them again for SQL and uses them as they stand in the
        ' caption text.
        Call RG_PrepareMonthlySaleGraph(P_RptNames, sstr, x, pcode, pms.cdt1, pms.cdt2)

        SK_FrmCusparty.Close()

    End Sub
    ''' <summary>
    ''' ptype is the grouping (1 month, 2 party, 3 product). qtype is the source (1 both, 2 sale, 3
    ''' transferout). pcode is a party code or a pno1, and it is used only when ptype is 2 or 3.
    ''' </summary>
    Sub RG_PrepareMonthlySaleGraph(ByVal P_RptName, ByVal ptype, ByVal qtype, ByVal pcode, ByVal cdt1, ByVal cdt2)
        On Error Resume Next
        Dim sdate1, sdate2 As String
        sdate1 = String.Empty
        sdate2 = String.Empty

        Dim selectstr1, selectstr2 As String
        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim gsdt1 As String
        gsdt1 = String.Empty

        sdate1 = Format(cdt1, "MM/dd/yyyy")
        sdate2 = Format(cdt2, "MM/dd/yyyy")


        cn.Open(pms.ADOStrcnn)


        ' With both sources, each table is first summed per month, and an outer query then sums
        ' those partial totals again per year and month. UNION ALL keeps equal rows. For example,
        ' if both tables total 500 for January, UNION would drop one row and report 500 instead of
        ' 1000.
        If ptype = 1 Then
            If qtype = 1 Then
                gsdt1 = "select sum(gross) as amt1,month(invdate) as mnt,year(invdate) as yr from sale WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# group by month(invdate),year(invdate)  "
                selectstr2 = "select sum(gross) as amt1,month(invdate) as mnt,year(invdate) as yr from transferout WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# group by month(invdate),year(invdate)  "
                selectstr1 = "SELECT SUM(amt1) as amt,yr,mnt FROM ( " & gsdt1 & " UNION ALL " & selectstr2 & ") group by yr,mnt order by yr,mnt"
            ElseIf qtype = 2 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr from sale WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# group by month(invdate),year(invdate) order by year(invdate),month(invdate)  "
            ElseIf qtype = 3 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr from transferout WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# group by month(invdate),year(invdate)  order by year(invdate),month(invdate)  "
            End If
        ElseIf ptype = 2 Then
            If qtype = 1 Then
                ' The party branches add a filter on party.pcode and group by party.pname, so each
                ' month row also carries the party name for the caption.
                gsdt1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,party.pname as pname from sale LEFT JOIN party on sale.pcode=party.pcode WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# and party.pcode=" & pcode & " group by month(invdate),year(invdate),party.pname  "
                selectstr2 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,party.pname as pname from transferout LEFT JOIN party on transferout.pcode=party.pcode WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# and party.pcode=" & pcode & " group by month(invdate),year(invdate),party.pname  "
                selectstr1 = "SELECT SUM(amt) as amt,pname,yr,mnt FROM ( " & gsdt1 & " UNION ALL " & selectstr2 & ") group by pname,yr,mnt order by yr,mnt"
            ElseIf qtype = 2 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,party.pname as pname from sale LEFT JOIN party on sale.pcode=party.pcode WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# and party.pcode=" & pcode & " group by month(invdate),year(invdate),party.pname  order by year(invdate),month(invdate)  "
            ElseIf qtype = 3 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,party.pname as pname from transferout LEFT JOIN party on transferout.pcode=party.pcode WHERE invdate between #" & sdate1 & "# and #" & sdate2 & "# and party.pcode=" & pcode & " group by month(invdate),year(invdate),party.pname  order by year(invdate),month(invdate)  "
            End If
        ElseIf ptype = 3 Then
            If qtype = 1 Then
                ' The product branches join through the detail tables and filter on pno1, which is
                ' the code the product dialog puts into pcode.
                gsdt1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,product.pname as pname  from (sale LEFT JOIN saledetail on sale.invno=saledetail.invno) left join product on saledetail.pno1=product.pno1 WHERE saledetail.pno1=" & pcode & " and invdate between #" & sdate1 & "# and #" & sdate2 & "# and saledetail.pno1=" & pcode & " group by month(invdate),year(invdate),product.pname  "
                selectstr2 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,product.pname as pname  from (transferout LEFT JOIN transferoutdetail on transferout.invno=transferoutdetail.invno) left join product on transferoutdetail.pno1=product.pno1 WHERE transferoutdetail.pno1=" & pcode & " and invdate between #" & sdate1 & "# and #" & sdate2 & "# and transferoutdetail.pno1=" & pcode & " group by month(invdate),year(invdate),product.pname "
                selectstr1 = "SELECT SUM(amt) as amt,pname,yr,mnt FROM ( " & gsdt1 & " UNION ALL " & selectstr2 & ") group by pname,yr,mnt order by yr,mnt"
            ElseIf qtype = 2 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,product.pname as pname  from (sale LEFT JOIN saledetail on sale.invno=saledetail.invno) left join product on saledetail.pno1=product.pno1 WHERE saledetail.pno1=" & pcode & " and invdate between #" & sdate1 & "# and #" & sdate2 & "# and saledetail.pno1=" & pcode & " group by month(invdate),year(invdate),product.pname  order by year(invdate),month(invdate)  "
            ElseIf qtype = 3 Then
                selectstr1 = "select sum(gross) as amt,month(invdate) as mnt,year(invdate) as yr,product.pname as pname  from (transferout LEFT JOIN transferoutdetail on transferout.invno=transferoutdetail.invno) left join product on transferoutdetail.pno1=product.pno1 WHERE transferoutdetail.pno1=" & pcode & " and invdate between #" & sdate1 & "# and #" & sdate2 & "# and transferoutdetail.pno1=" & pcode & " group by month(invdate),year(invdate),product.pname  order by year(invdate),month(invdate)  "
            End If
        End If

        ' A static cursor is used so that RecordCount returns the real row count for the empty
        ' check that follows.
        rs.Open(selectstr1, cn, ADODB.CursorTypeEnum.adOpenStatic)
        ' With no rows the routine leaves before temp3 is touched, so temp3 keeps the rows from
        ' the previous run.
        If rs.RecordCount > 0 Then
        Else
            MsgBox("No Record !!!!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' temp3 is a shared scratch table. It is emptied on every run so that the report sees only
        ' this graph's rows.
        cn.Execute("DELETE FROM temp3")

        Dim amt As Double
        Dim col1, col5 As String
        Dim n As Integer
        n = 0
        While Not rs.EOF
            amt = 0
            ' n numbers the months in query order, which is sorted by year then month, and is
            ' stored in double2 as the plotting sequence.
            n = n + 1
            ' The axis label is the uppercase three-letter month name plus the two-digit year. For
            ' example, mnt 3 and yr 2024 give MonthName "March", then "MAR", then "MAR 24".
            col1 = UCase(Left(MonthName(CInt(rs.Fields("mnt").Value)), 3)) & " " & Right(rs.Fields("yr").Value, 2)
            amt = rs.Fields("amt").Value
            ' The month-only queries return no pname column, so col5 is used only by the party and
            ' product inserts.
            col5 = rs.Fields("pname").Value & " From " & cdt1 & " To " & cdt2

            If ptype = 1 Then

                ' string1 holds the month label and string2 the caption. double1 holds the amount,
                ' double2 the sequence number and double3 the grouping type (1, 2 or 3). amt is
                ' concatenated as text into the statement.
                cn.Execute("insert into temp3(string1,string2,double1,double2,double3) values('" & col1 & "','From " & cdt1 & " To " & cdt2 & "'," & amt & "," & n & ",1)")
            ElseIf ptype = 2 Then
                ' Apostrophes in party names are doubled so that the quoted SQL literal stays
                ' intact.
                cn.Execute("insert into temp3(string1,string2,double1,double2,double3) values('" & col1 & "','" & Replace(col5, "'", "''") & "'," & amt & ", " & n & ", 2)")
            ElseIf ptype = 3 Then
                cn.Execute("insert into temp3(string1,string2,double1,double2,double3) values('" & col1 & "','" & Replace(col5, "'", "''") & "'," & amt & ", " & n & ", 3)")
            End If


            rs.MoveNext()
        End While

        Dim selectstr11, selectstr12, selectstr13 As String
        selectstr11 = String.Empty
        selectstr12 = String.Empty
        selectstr13 = String.Empty
        selectstr11 = "SELECT * FROM temp3"
        selectstr12 = "SELECT * FROM company"
        ' Both queries go to RG_CustomWinPreview as one string with a "::" separator. The first
        ' query returns the graph rows and the second the company details.
        selectstr13 = selectstr11 & "::" & selectstr12
        RG_CustomWinPreview(selectstr13, P_RptName, cdt1, cdt2, "", 0, True)

        SK_FrmCusparty.Close()
    End Sub

End Module
