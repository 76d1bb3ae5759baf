' Builds a product-wise sales report that compares a chosen date range with the same range one
' year earlier, taken from other company data files. The company's year bounds are read, the user
' picks a range, and every Companylist entry is written to temp333 and shown in a selection grid
' on SK_FrmCusparty. For each product, totals for the current range from the main connection and
' totals for the previous year from each ticked company file are inserted into temp3. The user
' then picks a print format, and the report is previewed over temp3 and lookup tables.
Imports ADODB
Imports System.IO
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Web.HttpUtility
Imports Microsoft
Imports Newtonsoft
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Management
Imports ZXing
Imports ZXing.QrCode
Imports MANTRA.MFS100
Partial Module Module3
    ''' <summary>
    ''' con3string opens both connections. D_pwd becomes the database password of every company file
    ''' opened, and WArea1 is prefixed only to Datafile values that start with a backslash.
    ''' </summary>
    Public Sub MR_MultiYearProductWise(con3string As String, Optional D_pwd As String = "", Optional WArea1 As String = "")
        ' With On Error Resume Next, a failing open, query or field read moves on to the next
        ' statement instead of stopping the report.
        On Error Resume Next
        Dim cn As New ADODB.Connection
        cn.Open(con3string)
        Dim cn2 As New ADODB.Connection
        cn2.Open(con3string)
        Dim MsgStr = String.Empty
        Dim MsgStr2 = String.Empty
        Dim MsgStr3 = String.Empty
        Dim MsgStr5 = String.Empty
        Dim MsgStr6 = String.Empty
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs11 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim Msgstr4 = String.Empty
        Dim rs41 As New ADODB.Recordset
        Dim sqry As Object
        Dim sqcon As Object
        ' pms.cdt1 and pms.cdt2 start as the company year bounds, and they are read again after
        ' the date-range dialog as the range used everywhere below.
        sqry = "SELECT yearfrom, yearto,prefix From company"
        rs41.Open(sqry, sqcon)
        pms.cdt1 = rs41.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = rs41.Fields("yearto").Value
        pms.cdt1.AddDays(1)
        rs41.Close()
        Dim rep As Integer
        ' A dialog result of 5 ends the method before any temp table is cleared.
        rep = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        If rep = 5 Then Exit Sub
        Dim cdt11 As Object
        Dim cdt22 As Object
        cdt11 = Format(pms.cdt1, "MM/dd/yyyy")
        cdt22 = Format(pms.cdt2, "MM/dd/yyyy")
        Dim cdtin = String.Empty
        Dim cdtis = String.Empty
        ' The previous-year range keeps the month and day and lowers the year by one. For example,
        ' cdt11 "04/01/2023" gives Left 6 "04/01/" and year 2022, so cdtin is "04/01/2022".
        Dim year1 As Long
        Dim year2 As Long
        year1 = Year(pms.cdt1)
        year1 = year1 - 1
        year2 = Year(pms.cdt2)
        year2 = year2 - 1
        cdtin = Left(cdt11, 6)
        cdtin = cdtin & year1
        cdtis = Left(cdt22, 6)
        cdtis = cdtis & year2
        ' Both temp tables are emptied so that the grid and the report hold only rows from this
        ' run.
        cn.Execute("DELETE * From temp333")
        cn.Execute("DELETE * From temp3")
        rs = Nothing
        rs = New ADODB.Recordset
        rs.Open("Select * From Companylist", cn)
        Dim rc As Object
        rc = rs.RecordCount
        If rc > 0 Then
            While rs.EOF = False
                Dim tmprange As Object
                tmprange = 1
                Dim D_FILE As Object
                If Not IsDBNull(rs.Fields("Datafile").Value) Then
                    D_FILE = rs.Fields("Datafile").Value
                Else
                    D_FILE = ""
                End If
                Dim d_cf As Object
                ' Path example: Datafile "\Data\Co1" gives WArea1 & "\Data\Co1.accdb", while "Co1"
                ' gives WArea & "\Co1.accdb".
                If Left(D_FILE, 1) = "\" Then
                    d_cf = WArea1 & D_FILE & ".accdb"
                Else
                    d_cf = WArea & "\" & D_FILE & ".accdb"
                End If
                Dim VstrCon3 As Object
                ' This connection string is stored in temp333.packing, and the previous-year loop
                ' later opens grid column 6 as a connection, which is where this value is read
                ' back.
                VstrCon3 = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & d_cf & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                ' A single cn2 is reused for each company file, so any earlier connection is
                ' closed before the next open.
                If cn2.State = 1 Then cn2.Close()
                cn2.Open(VstrCon3)
                Dim ldgname As Object
                If IsDBNull(rs.Fields("companyno").Value) Then
                    ldgname = rs.Fields("companyno").Value
                Else
                    ldgname = rs.Fields("companyno").Value
                End If
                rs4 = Nothing
                rs4 = New ADODB.Recordset
                rs4.Open("Select * From Company", cn2)
                Dim rc1 As Object
                rc1 = rs.RecordCount
                If rc1 > 0 Then
                    Dim ST1 = String.Empty
                    ' Single quotes are doubled so that company text and paths stay valid inside
                    ' the SQL string literals.
                    ST1 = "insert into temp333 (dstring,pno,barcodepno,mfg,packing,dstring1) values('" & Replace(rs4.Fields("companyinfo").Value & "", "'", "''") & "','" & Format(rs4.Fields("yearfrom").Value, "dd/MM/yyyy") & "','" & Format(rs4.Fields("yearto").Value, "dd/MM/yyyy") & "','" & Format(rs4.Fields("yearfrom").Value, "MM/dd/yy") & "','" & Replace(VstrCon3 & "", "'", "''") & "','" & Replace(rs.Fields("Datafile").Value & "", "'", "''") & "')"
                    cn.Execute(ST1)
                End If
                ' The per-file Company recordset is closed on each pass before cn2 is reopened for
                ' the next file.
                If Not IsNothing(rs4) Then
                    If rs4.State = 1 Then rs4.Close()
                    rs4 = Nothing
                End If
                rs.MoveNext()
            End While
        End If
        SK_FrmCusparty.Close()
        If Not IsNothing(rs) Then
            If rs.State = 1 Then rs.Close()
            rs = Nothing
        End If
        Dim viewReject As Object
        viewReject = 0
        If rc > 0 Then
            Dim x1 = String.Empty
            Dim x2 = String.Empty
            Dim x3 = String.Empty
            Dim y1 As Object
            Dim TblN = String.Empty
            x1 = "COMPANY INFO,FROM YEAR,TO YEAR,FYEAR,CONSTR,DATAFILE"
            x2 = "3500,1500,1500,1,1,1500"
            x3 = "1,1,1,1,1,1"
            y1 = "SELECT dstring,pno,barcodepno,mfg,packing,dstring1 FROM temp333"
            ' The company-file grid is shown. Check1 chooses the product source, and clearing
            ' cbCheckReject ends the report here.
            TblN = "Select Invoice Type RPT"
            Sk_LoadCusparty(y1, 0, x1, x2, x3, 1, cn, 1, "", "Show All Data", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, TblN, "")
            If SK_FrmCusparty.Check1.Checked = True Then viewReject = 1 Else viewReject = 0
            If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        End If
        ' When viewReject is 0, only products with a sale dated inside the chosen range are
        ' listed. Otherwise every product is listed.
        If viewReject = 0 Then
            MsgStr2 = "select distinct Product.pname,Product.pno1 from (Product left join saledetail on product.pno1=saledetail.pno1)left join sale on saledetail.invno=sale.invno where invdate between # " & cdt11 & "# and # " & cdt22 & " # order by pname"
        Else
            MsgStr2 = "select Product.pname,Product.pno1 from Product order by pname"
        End If
        rs1 = Nothing
        rs1 = New ADODB.Recordset
        rs1.Open(MsgStr2, cn)
        Dim MsgStr44 As Object
        Dim bil As Object
        Dim bil1 As Object
        Dim bil2 As Object
        While rs1.EOF = False
            bil = 0
            bil1 = 0
            bil2 = 0
            ' Access date literals use #...# in MM/dd/yyyy order. bilty sums quantity*rate -
            ' discount + tax over each sale line of this product.
            MsgStr2 = "select sum(Saledetail.quantity)as quantity,sum((Saledetail.quantity*saledetail.mrp))as mrpval,sum((Saledetail.quantity*saledetail.rate)-saledetail.discount+saledetail.tax) as bilty from sale left join saledetail on sale.invno=saledetail.invno where invdate between # " & cdt11 & "# and # " & cdt22 & " # and saledetail.pno1=" & rs1.Fields("pno1").Value
            rs4 = Nothing
            rs4 = New ADODB.Recordset
            rs4.Open(MsgStr2, cn)
            Dim D_FILE As Object
            MsgStr44 = 0
            ' For every ticked row, where column 1 has a value above 0, the same product sums are
            ' taken from that file over the previous-year range.
            If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
                Dim D As Object
                D = 1
                For D = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(D, 1)) > 0 Then
                        D_FILE = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(D, 6)
                        If cn2.State = 1 Then cn2.Close()
                        ' Column 6 holds the connection string saved in temp333.packing.
                        cn2.Open(D_FILE)
                        MsgStr2 = "select sum(Saledetail.quantity)as quantity,sum((Saledetail.quantity*saledetail.mrp))as mrpval,sum((Saledetail.quantity*saledetail.rate)-saledetail.discount+saledetail.tax) as bilty from sale left join saledetail on sale.invno=saledetail.invno where  invdate between #" & cdtin & "# and #" & cdtis & "# and saledetail.pno1=" & rs1.Fields("pno1").Value
                        rs11 = Nothing
                        rs11 = New ADODB.Recordset
                        rs11.Open(MsgStr2, cn2)
                        Dim st = String.Empty
                        ' Previous-year totals go into double4, double5 and amount. Each ticked
                        ' file adds its own temp3 row, and sums that come back as DBNull are
                        ' written as 0.
                        st = "insert into temp3 (accname,double4,double5,amount,pcode) values('" & Replace(rs1.Fields("pname").Value & "", "'", "''") & "'," & IIf(IsDBNull(rs11.Fields("quantity").Value), 0, rs11.Fields("quantity").Value) & "," & IIf(IsDBNull(rs11.Fields("mrpval").Value), 0, rs11.Fields("mrpval").Value) & "," & IIf(IsDBNull(rs11.Fields("bilty").Value), 0, rs11.Fields("bilty").Value) & "," & rs1.Fields("pno1").Value & ")"
                        cn.Execute(st)
                    End If
                Next
            End If
            Dim D1 = String.Empty
            Dim bil3 As Object
            Dim bil4 As Object
            Dim bil5 As Object
            bil3 = 0
            bil4 = 0
            bil5 = 0
            ' Current-range totals go into a separate row in double1 to double3. All rows of one
            ' product share pcode = pno1.
            D1 = "insert into temp3 (accname,double1,double2,double3,pcode) values('" & Replace(rs1.Fields("pname").Value & "", "'", "''") & "'," & IIf(IsDBNull(rs4.Fields("quantity").Value), 0, rs4.Fields("quantity").Value) & "," & IIf(IsDBNull(rs4.Fields("mrpval").Value), 0, rs4.Fields("mrpval").Value) & "," & IIf(IsDBNull(rs4.Fields("bilty").Value), 0, rs4.Fields("bilty").Value) & "," & rs1.Fields("pno1").Value & ")"
            cn.Execute(D1)
            rs1.MoveNext()
        End While
        ' cn2 is closed after the last file is read, because every previous-year query has already
        ' been copied into temp3.
        SK_FrmCusparty.Close()
        If Not IsNothing(rs1) Then
            If rs1.State = 1 Then rs1.Close()
            rs1 = Nothing
        End If
        If cn2.State = 1 Then cn2.Close()
        Dim rno4 = String.Empty
        Dim tblN5 = String.Empty
        ' The print-format grid lists DistributionParameter rows ordered numerically by
        ' partynameprintsize. Column 3 of the chosen row gives the report file name.
        rno4 = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9039 Order by val(partynameprintsize)"
        tblN5 = "Select Print Format RPT"
        Sk_LoadCusparty(rno4, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, tblN5, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim rptname As Object = ""
        Dim temprpt As Object
        ' Only the first row whose column 1 equals 1 is used, and the loop stops there.
        For temprpt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(temprpt, 1) = 1 Then
                rptname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(temprpt, 3)
                Exit For
            End If
        Next
        ' A missing report file shows a message, disposes the form and ends without a preview.
        If CheckRPTFile(rptname) = False Then
            MsgBox("File Name: " & rptname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", vbCritical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        SK_FrmCusparty.Close()
        ' If no row was ticked, rptname stays "" and nothing is previewed.
        If rptname = "" Then
            Exit Sub
        End If
        Dim a As String = "SELECT * FROM company"
        Dim b As String = "SELECT * FROM temp3 "
        Dim c As String = "select * from party"
        Dim dstr As String = "SELECT * FROM district"
        Dim pstr As String = "select * from product"
        Dim prstring = ""
        ' The five queries are joined with "::" into one string. It is passed with the chosen
        ' range to the preview, which gets its detail rows from temp3.
        prstring = a & "::" & b & "::" & c & "::" & dstr & "::" & pstr
        RG_CustomWinPreview(prstring, rptname, pms.cdt1, pms.cdt2, "", 0, True)
    End Sub
End Module
