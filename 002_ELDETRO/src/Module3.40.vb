' Builds a district-wise sales comparison report, party by party and product by product, from
' several company databases and hands it to a report previewer. The single routine first reads the
' financial year and a date range, then has the user pick districts, companies and a print format
' through the shared SK_FrmCusparty picker grid. Current-period totals come from the connection
' passed in, and previous-year totals come from each chosen company's own database. Both sets are
' staged in the temp3 table before preview. The temp333 and temp3 tables are emptied at the start,
' so each run replaces the previous run's staged rows.
Imports ADODB
Imports System.Reflection
Imports ZXing
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports pmsCommonNet4v2
Partial Module Module3

    ''' <summary>
    ''' con3string is opened twice: con2 holds the home data and staging tables, and con21 is
    ''' reopened again and again against each company file. D_pwd becomes the database password in
    ''' every built connection string. WArea1 is prefixed to any data file path that starts with a
    ''' backslash.
    ''' </summary>
    Public Sub MR_MultiHqtrParty_Product(con3string As String, Optional D_pwd As String = "", Optional WArea1 As String = "")
        ' With this in place any failing statement is skipped and the next one runs, so a company
        ' file that cannot be opened or a query that fails leaves no error message.
        On Error Resume Next
        Dim con2 As New Connection
        con2.Open(con3string)
        Dim con21 As New Connection
        con21.Open(con3string)
        Dim Req As String = String.Empty
        Dim RsComp As New Recordset
        Dim RsComp2 As New Recordset
        Dim RsComp3 As New Recordset
        Dim RsComp33 As New Recordset
        Dim RsTemp As New Recordset
        Dim RsTemp11 As New Recordset
        Dim strsql As Object, ff As Object, tf As Object
        strsql = "SELECT yearfrom, yearto,prefix From company"
        Dim RsCompany As New Recordset
        RsCompany.Open(strsql, con2, 3, -1)
        ' cdt1 and cdt2 are seeded from the company's financial year, with cdt2 moved one day past
        ' the year end, before the date dialog is shown.
        cdt1 = RsCompany.Fields("yearfrom").Value
        ff = cdt1.AddDays(-1)
        cdt2 = RsCompany.Fields("yearto").Value
        cdt2 = cdt2.AddDays(1)
        RsCompany.Close()

        ' A dialog result of 5 cancels the whole report before any staging table is touched.
        If (Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5) Then
            Exit Sub
        End If
        Dim dTFrom As Object, dTTo As Object
        dTFrom = Format(cdt1, "MM/dd/yyyy")
        dTTo = Format(cdt2, "MM/dd/yyyy")
        Dim FYear1, Fyear2 As String
        Dim QtyYear1, QtyYear2 As Long
        FYear1 = String.Empty : Fyear2 = String.Empty
        ' The previous-year window keeps month and day and lowers the year by one. For example,
        ' cdt1 of 04/01/2024 gives dTFrom "04/01/2024", its first six characters "04/01/", and
        ' FYear1 "04/01/2023".
        QtyYear1 = Year(cdt1)
        QtyYear1 = QtyYear1 - 1
        QtyYear2 = Year(cdt2)
        QtyYear2 = QtyYear2 - 1
        FYear1 = Left(dTFrom, 6)
        FYear1 = FYear1 & QtyYear1
        Fyear2 = Left(dTTo, 6)
        Fyear2 = Fyear2 & QtyYear2
        ' Both staging tables are cleared here so that only this run's rows are read by the
        ' company picker and by the report.
        con2.Execute("DELETE * From temp333")
        con2.Execute("DELETE * From temp3")
        If RsComp.State = ObjectStateEnum.adStateOpen Then RsComp.Close()
        strsql = "select districtname,districtno from district order by districtname"
        Dim intFlag = 0
        Req = "Select District Wise RPT"
        ' In the picker grid, column 1 holds the tick (1 when chosen), and the selected fields
        ' start at column 2. Column 3 is therefore districtno here.
        Call Sk_LoadCusparty(strsql, 0, "DISTRICT NAME,CODE", "3000,1", "1,1", 1, con2, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Req, "")
        ' Leaving the picker without confirming ends the report.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        Dim cntSelect = 0, CondStr = ""
        Dim I As Object
        ' Ticked district numbers are joined into a comma list for the SQL IN clause, for example
        ' "3,7,12".
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                If CondStr = "" Then
                    CondStr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                Else
                    CondStr = CondStr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                End If
                cntSelect = cntSelect + 1
            End If
        Next
        ' When no district is ticked, every district in the grid is used instead.
        If cntSelect = 0 Then
            For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If CondStr = "" Then
                    CondStr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                Else
                    CondStr = CondStr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                End If
            Next

        End If
        If CondStr = "" Then Exit Sub
        SK_FrmCusparty.Close()

        RsComp.Open("Select * From Companylist", con2, 3, -1)
        Dim CntCompanyList = RsComp.RecordCount
        Dim CmpNme As Object
        Dim con3 As Object
        Dim sql As Object
        If CntCompanyList > 0 Then
            While Not RsComp.EOF
                Dim compstr As Object
                ' A null Datafile is treated as an empty name, so the path still builds, giving
                ' just the work-area folder plus ".accdb".
                If Not IsDBNull(RsComp.Fields("Datafile").Value) Then
                    compstr = RsComp.Fields("Datafile").Value
                Else
                    compstr = ""
                End If
                Dim compstr2 As Object
                ' A Datafile starting with "\" is appended to WArea1 directly. Any other name gets
                ' WArea plus a backslash, and both get the .accdb extension.
                If Left(compstr, 1) = "\" Then
                    compstr2 = WArea1 & compstr & ".accdb"
                Else
                    compstr2 = WArea & "\" & compstr & ".accdb"
                End If
                ' The ACE OLEDB connection string for this company is kept whole, because it is
                ' stored in temp333 and reopened later from the company grid.
                con3 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & compstr2 & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                If con21.State = ObjectStateEnum.adStateOpen Then con21.Close()
                con21.Open(con3)


                If IsDBNull(RsComp.Fields("companyno").Value) Then
                    CmpNme = RsComp.Fields("companyno").Value
                Else
                    CmpNme = RsComp.Fields("companyno").Value
                End If
                RsComp3.Open("Select * From Company", con21, 3, -1)
                Dim cnt3 = RsComp.RecordCount
                If cnt3 > 0 Then
                    ' One row per company is staged with the company info, its year start and end
                    ' as dd/MM/yyyy, the year start as MM/dd/yy, the connection string and the
                    ' data file name. Quotes are doubled so the values fit inside the SQL
                    ' literals.
                    sql = "insert into temp333 (dstring,pno,barcodepno,mfg,packing,dstring1) values('" & Replace(RsComp3.Fields("companyinfo").Value & "", "'", "''") & "','" & Format(RsComp3.Fields("yearfrom").Value, "dd/MM/yyyy") & "','" & Format(RsComp3.Fields("yearto").Value, "dd/MM/yyyy") & "','" & Format(RsComp3.Fields("yearfrom").Value, "MM/dd/yy") & "','" & Replace(con3 & "", "'", "''") & "','" & Replace(RsComp.Fields("Datafile").Value & "", "'", "''") & "')"
                    con2.Execute(sql)
                End If
                RsComp3.Close()
                RsComp.MoveNext()
            End While
        End If
        RsComp.Close()
        SK_FrmCusparty.Close()
        ' The company picker is only offered, and intFlag only set to 1, when Companylist has
        ' rows. Without it, the previous-year loop below adds nothing.
        If CntCompanyList > 0 Then
            intFlag = 1
            strsql = "COMPANY INFO,FROM YEAR,TO YEAR,FYEAR,CONSTR,DATAFILE"
            Dim strsql1 = "3500,1500,1500,1,1,1500"
            Dim strsql2 = "1,1,1,1,1,1"
            Dim strsql3 = "SELECT dstring,pno,barcodepno,mfg,packing,dstring1 FROM temp333"
            Req = "Select Company Information RPT"
            Call Sk_LoadCusparty(strsql3, 0, strsql, strsql1, strsql2, 1, con2, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Req, "")
        End If
        Dim strsql8 = ""
        Dim strsql9 = ""
        Dim strsql10 = ""
        Dim strsql11 = ""
        Dim RsGroup As New Recordset
        Dim RsGroup1 As New Recordset
        ' Current-period totals per district, party and product are read from the home database.
        ' Quantity is summed as is, MRP value is quantity times mrp, and bill value is amount plus
        ' tax minus discount.
        strsql = "SELECT district.districtno,district.districtname, party.pcode,party.pname, saledetail.pno1,sum(saledetail.quantity) as qty,sum(saledetail.quantity*saledetail.mrp) as mrpvalue, sum(saledetail.amount + saledetail.tax - saledetail.discount) as billvalue FROM ((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN saledetail ON sale.invno = saledetail.invno where invdate between #" & dTFrom & "# and #" & dTTo & "# and party.partydistrict in (" & CondStr & ") group by district.districtno,district.districtname, party.pcode,party.pname, saledetail.pno1 order by district.districtname,party.pname"
        RsGroup.Open(strsql, con2, 3, -1)

        Dim GTot1 As Object, GTot2 As Object, Gtot3 As Object
        While Not RsGroup.EOF
            strsql8 = RsGroup.Fields("pno1").Value
            strsql9 = RsGroup.Fields("districtno").Value
            strsql10 = RsGroup.Fields("pcode").Value
            If strsql11 = "" Then
                strsql11 = RsGroup.Fields("pno1").Value
            Else
                strsql11 = strsql11 & "," & RsGroup.Fields("pno1").Value
            End If
            GTot1 = RsGroup.Fields("qty").Value
            GTot2 = RsGroup.Fields("mrpvalue").Value
            Gtot3 = RsGroup.Fields("billvalue").Value
            ' Current-period figures go into double4, double5 and amount. double1 to double3 carry
            ' product, district and party as the keys the report groups on.
            sql = "insert into temp3 (double1,double2,double3,double4,double5,amount) values(" & strsql8 & "," & strsql9 & "," & strsql10 & "," & GTot1 & "," & GTot2 & "," & Gtot3 & ")"
            con2.Execute(sql)
            RsGroup.MoveNext()
        End While
        RsGroup.Close()
        If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
            cntselect = 1
            Dim J As Object
            For J = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                ' Only companies ticked in the company grid are read, and only when that grid was
                ' filled from temp333 (intFlag = 1).
                If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 1)) > 0 And intFlag = 1 Then

                    ' Column 6 of the company grid is the fifth selected field, packing, which
                    ' holds the stored connection string.
                    con3 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 6)
                    If con21.State = ObjectStateEnum.adStateOpen Then con21.Close()
                    con21.Open(con3)

                    ' This is the same grouping query as the current period, run against the
                    ' chosen company's database over the previous-year window FYear1 to Fyear2.
                    strsql = "SELECT district.districtno,district.districtname, party.pcode,party.pname, saledetail.pno1,sum(saledetail.quantity) as qty,sum(saledetail.quantity*saledetail.mrp) as mrpvalue, sum(saledetail.amount + saledetail.tax - saledetail.discount) as billvalue FROM ((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN saledetail ON sale.invno = saledetail.invno where invdate between #" & FYear1 & "# and #" & Fyear2 & "# and party.partydistrict in (" & CondStr & ") group by district.districtno,district.districtname, party.pcode,party.pname, saledetail.pno1 order by district.districtname,party.pname"
                    If RsComp2.State = ObjectStateEnum.adStateOpen Then RsComp2.Close()
                    RsComp2.Open(strsql, con21, 3, -1)
                    While Not RsComp2.EOF
                        strsql8 = RsComp2.Fields("pno1").Value
                        strsql9 = RsComp2.Fields("districtno").Value
                        strsql10 = RsComp2.Fields("pcode").Value
                        GTot1 = RsComp2.Fields("qty").Value
                        GTot2 = RsComp2.Fields("mrpvalue").Value
                        Gtot3 = RsComp2.Fields("billvalue").Value
                        ' Previous-year quantity, MRP value and bill value are stored in the
                        ' pcode, rate and qty columns. This keeps them apart from the
                        ' current-period columns of the same temp3 table, so the report can set
                        ' the two periods side by side.
                        sql = "insert into temp3 (double1,double2,double3,pcode,rate,qty) values(" & strsql8 & "," & strsql9 & "," & strsql10 & "," & GTot1 & "," & GTot2 & "," & Gtot3 & ")"
                        con2.Execute(sql)
                        RsComp2.MoveNext()
                    End While
                    RsComp2.Close()
                End If
            Next
        End If
        SK_FrmCusparty.Close()
        strsql = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9041 Order by val(partynameprintsize)"
        Req = "Select Print Format RPT"
        Call Sk_LoadCusparty(strsql, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, con2, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Req, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        Dim CName = ""
        ' Only the first ticked print format is taken. Column 3 is HeadLine10, the report file
        ' name.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                CName = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                Exit For
            End If
        Next
        ' A missing report file stops the run with a message, after the picker form is closed and
        ' disposed.
        If CheckRPTFile(CName) = False Then
            MsgBox("File Name: " & CName & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If CName = "" Then Exit Sub
        SK_FrmCusparty.Close()
        If con21.State = ObjectStateEnum.adStateOpen Then con21.Close()
        Dim strsql4 = "SELECT * FROM company"
        Dim strsql5 = "SELECT * FROM temp3 "
        Dim strsql6 = "select * from party"
        Dim strsql7 = "SELECT * FROM district"
        Dim strsql12 = "select * from product"
        Dim Tablename As Object
        ' The previewer gets its data sources as one string, with the five queries joined by "::",
        ' together with the date range in cdt1 and cdt2.
        Tablename = strsql4 & "::" & strsql5 & "::" & strsql6 & "::" & strsql7 & "::" & strsql12
        RG_CustomWinPreview(Tablename, CName, cdt1, cdt2, "", 0, True)
    End Sub

End Module
