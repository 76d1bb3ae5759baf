' Builds a district-filtered comparison of each party's gross sales for the chosen period against
' the same span one year earlier, pulled from other company data files, and then previews it
' through a chosen report format. The routine reads the financial year from the company table,
' shows a date dialog, then runs three picks in order (districts, company files, print format) on
' the shared SK_FrmCusparty form, reading its grid after each Sk_LoadCusparty call and before the
' next call reloads it. The module-level cdt1, cdt2 and WArea supply the period and the base
' folder. Scratch tables temp333 and temp3 carry the company list and the sales totals between
' steps.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Module Module3
    Public Sub MR_MultiYear(ByVal con3string As String, Optional ByVal D_pwd As String = "", Optional ByVal WArea1 As String = "")
        ' With this setting any statement that raises an error is skipped and execution continues
        ' with the next one, so a failed open or query does not stop the routine.
        On Error Resume Next
        Dim tempstring As Object
        Dim Usr_Pass As String
        Dim tempdpath As Object
        Dim i As Integer
        Dim tempmpath As Object
        Dim dpath As Object
        Dim cn As New ADODB.Connection
        cn.Open(con3string)
        Dim MasterCn As New ADODB.Connection
        MasterCn.Open(con3string)
        Dim rsCompanyList As New ADODB.Recordset
        Dim rsCompany As New ADODB.Recordset
        Dim Rs_party As New ADODB.Recordset
        Dim Rs_Curr_Vch As New ADODB.Recordset
        Dim RsComp As New ADODB.Recordset
        Dim str As String = String.Empty
        Dim Fromdate As String = String.Empty
        Dim Todate As String = String.Empty
        Dim Conn_String As String = String.Empty
        Dim Party As String = String.Empty

        Dim Title As String = String.Empty
        Dim Col As String = String.Empty
        Dim ColWdt As String = String.Empty
        Dim ReportTitle As String = String.Empty
        Dim CondStr As String = String.Empty
        str = "SELECT yearfrom, yearto,prefix From company"
        Dim DtCompany As New ADODB.Recordset
        DtCompany.Open(str, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' The period starts from the company's yearfrom, and the end is moved one day past yearto.
        cdt1 = DtCompany.Fields("yearfrom").Value
        tempstring = cdt1.AddDays(1)
        cdt2 = DtCompany.Fields("yearto").Value
        cdt2 = cdt2.AddDays(1)
        DtCompany.Close()

        ' A return value of 5 from the dialog ends the routine before anything is cleared or
        ' written. cdt1 and cdt2 are read again after this call, so whatever values they hold at
        ' that point set the period.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        End If
        Fromdate = Format(cdt1, "MM/dd/yyyy")
        Todate = Format(cdt2, "MM/dd/yyyy")
        Dim dr As String = String.Empty
        Dim ds As String = String.Empty

        ' dr and ds keep the "MM/dd/" part of each bound and replace the year with the year of
        ' cdt1 or cdt2 minus one. For example, a year of 2024 becomes 2023 with the month and day
        ' unchanged. This gives the prior-year span queried in each company file.
        Dim sdt1 As Long
        Dim sdt2 As Long
        sdt1 = Year(cdt1)
        sdt1 = sdt1 - 1
        sdt2 = Year(cdt2)
        sdt2 = sdt2 - 1
        dr = Left(Fromdate, 6)
        dr = dr & sdt1
        ds = Left(Todate, 6)
        ds = ds & sdt2
        ' Both scratch tables are emptied first so that rows from an earlier run do not mix into
        ' this report.
        cn.Execute("DELETE * From temp333")
        cn.Execute("DELETE * From temp3")
        str = "select districtname,districtno from district order by districtname"
        Dim Col1 As Integer = 0
        ReportTitle = "Select District Wise RPT"
        Sk_LoadCusparty(str, 0, "DISTRICT NAME,CODE", "3000,1", "1,1", 1, cn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportTitle, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        Dim j As Integer = 0
        Party = ""
        ' Grid column 1 marks a ticked row with 1, and column 3 holds the district code, which is
        ' the second field of the query. The codes are joined with commas for the IN list. For
        ' example, ticking codes 4 and 7 gives "4,7".
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                If Party = "" Then
                    Party = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    Party = Party & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
                j = j + 1
            End If
        Next
        ' If no district is ticked, every listed district is used, so a confirmed pick with
        ' nothing ticked covers all districts.
        If j = 0 Then
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Party = "" Then
                    Party = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    Party = Party & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
            Next
        End If
        If Party = "" Then Exit Sub
        SK_FrmCusparty.Close()
        rsCompanyList = Nothing
        rsCompanyList = New ADODB.Recordset
        rsCompanyList.Open("Select * From Companylist", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim Recs As Integer
        Recs = rsCompanyList.RecordCount
        If Recs > 0 Then
            While Not rsCompanyList.EOF
                ' Col1 becomes 1 only when Companylist returns at least one row, and it is the
                ' gate for the prior-year pass further down.
                Col1 = 1
                If Not IsDBNull(rsCompanyList.Fields("Datafile").Value) Then
                    dpath = rsCompanyList.Fields("Datafile").Value
                Else
                    dpath = ""
                End If
                ' A Datafile value that starts with a backslash is appended directly to WArea1.
                ' Any other value goes under WArea with a separator. In both cases ".accdb" is
                ' added, so "\Co1" becomes WArea1 & "\Co1.accdb" and "Co1" becomes WArea &
                ' "\Co1.accdb".
                If Left(dpath, 1) = "\" Then
                    tempdpath = WArea1 & dpath & ".accdb"
                Else
                    tempdpath = WArea & "\" & dpath & ".accdb"
                End If
                Usr_Pass = "Jet OLEDB:Database Password=" & D_pwd

                Conn_String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & tempdpath & ";" & "Persist Security Info=False;" & Usr_Pass
                ' An open ADODB connection has to be closed before it can be opened again, so each
                ' company file reuses MasterCn in turn.
                If MasterCn.State = 1 Then MasterCn.Close()
                MasterCn.Open(Conn_String)
                If IsDBNull(rsCompanyList.Fields("companyno").Value) Then
                    tempmpath = rsCompanyList.Fields("companyno").Value
                Else
                    tempmpath = rsCompanyList.Fields("companyno").Value
                End If
                RsComp = Nothing
                RsComp = New ADODB.Recordset
                RsComp.Open("Select * From Company", MasterCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Recs = rsCompanyList.RecordCount
                If Recs > 0 Then

                    ' Each company file adds one temp333 row: its info text, yearfrom and yearto
                    ' as dd/MM/yyyy, yearfrom as MM/dd/yy, the full connection string, and the
                    ' Datafile name. Single quotes are doubled so the text stays inside the SQL
                    ' literals.
                    str = "insert into temp333 (dstring,pno,barcodepno,mfg,packing,dstring1) values('" & Replace(RsComp.Fields("companyinfo").Value & "", "'", "''") & "','" & Format(RsComp.Fields("yearfrom").Value, "dd/MM/yyyy") & "','" & Format(RsComp.Fields("yearto").Value, "dd/MM/yyyy") & "','" & Format(RsComp.Fields("yearfrom").Value, "MM/dd/yy") & "','" & Replace(Conn_String, "'", "''") & "','" & Replace(rsCompanyList.Fields("Datafile").Value & "", "'", "''") & "')"
                    cn.Execute(str)
                End If
                If Not IsNothing(RsComp) Then
                    If RsComp.State = 1 Then RsComp.Close()
                    RsComp = Nothing
                End If
                rsCompanyList.MoveNext()
            End While
        End If
        If Not IsNothing(rsCompanyList) Then
            If rsCompanyList.State = 1 Then rsCompanyList.Close()
            rsCompanyList = Nothing
        End If

        SK_FrmCusparty.Close()

        If Recs > 0 Then
            Title = "COMPANY INFO,FROM YEAR,TO YEAR,FYEAR,CONSTR,DATAFILE"
            Col = "3500,1500,1500,1,1,1500"
            ColWdt = "1,1,1,1,1,1"
            ' The company pick shows the temp333 rows. The connection string is the fifth field,
            ' so it appears in grid column 6, which the prior-year loop reads.
            CondStr = "SELECT dstring,pno,barcodepno,mfg,packing,dstring1 FROM temp333"
            ReportTitle = " Select Company Wise RPT"
            Sk_LoadCusparty(CondStr, 0, Title, Col, ColWdt, 1, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportTitle, "")

            If SK_FrmCusparty.cbCheckReject.Checked = False Then
                Exit Sub
            End If
        End If

        ' This is the current-period pass, run against the main database. For each party in the
        ' chosen districts, gross sales between Fromdate and Todate are summed into double2, and a
        ' party with no sales gets 0.
        str = "select pname,pcode from party where accounttype=1 and partydistrict in (" & Party & ") order by pname"
        Rs_party = Nothing
        Rs_party = New ADODB.Recordset
        Rs_party.Open(str, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim L_Str As String = String.Empty
        Dim Max As Object
        Dim Bal1 As Object
        While Not Rs_party.EOF
            str = "select sum(gross) as gros from sale where invdate between # " & Fromdate & "# and # " & Todate & " # and pcode=" & Rs_party.Fields("pcode").Value
            RsComp = Nothing
            RsComp = New ADODB.Recordset
            RsComp.Open(str, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Bal1 = IIf(IsDBNull(RsComp.Fields("gros").Value), 0, RsComp.Fields("gros").Value)

            L_Str = "insert into temp3 (accname,double2,pcode) values('" & Replace(Rs_party.Fields("pname").Value & "", "'", "''") & "'," & Bal1 & "," & Rs_party.Fields("pcode").Value & ")"
            cn.Execute(L_Str)
            Rs_party.MoveNext()
        End While
        If Not IsNothing(Rs_party) Then
            If Rs_party.State = 1 Then Rs_party.Close()
            Rs_party = Nothing
        End If
        Max = 0
        ' This is the prior-year pass. For each ticked company row, the loop opens that file's
        ' connection string and writes the same per-party sums over dr to ds into double1. These
        ' are separate temp3 rows, so one party can appear once per source.
        If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
            Dim accountcolumn As Integer = 1

            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1)) > 0 And Col1 = 1 Then
                    Conn_String = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6)
                    If MasterCn.State = 1 Then MasterCn.Close()
                    MasterCn.Open(Conn_String)
                    str = "select pname,pcode from party where accounttype=1 and partydistrict in (" & Party & ") order by pname"
                    Rs_party = Nothing
                    Rs_party = New ADODB.Recordset
                    Rs_party.Open(str, MasterCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    While Not Rs_party.EOF

                        str = "select sum(gross) as gros from sale where invdate between # " & dr & "# and # " & ds & " # and pcode=" & Rs_party.Fields("pcode").Value
                        RsComp = Nothing
                        RsComp = New ADODB.Recordset
                        RsComp.Open(str, MasterCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Bal1 = IIf(IsDBNull(RsComp.Fields("gros").Value), 0, RsComp.Fields("gros").Value)

                        L_Str = "insert into temp3 (accname,double1,pcode) values('" & Replace(Rs_party.Fields("pname").Value & "", "'", "''") & "'," & Bal1 & "," & Rs_party.Fields("pcode").Value & ")"
                        cn.Execute(L_Str)
                        Rs_party.MoveNext()
                    End While
                    If Not IsNothing(Rs_party) Then
                        If Rs_party.State = 1 Then Rs_party.Close()
                        Rs_party = Nothing
                    End If
                End If
            Next
        End If
        SK_FrmCusparty.Close()

        Dim ListRpt As String = String.Empty
        Dim strrp As String = String.Empty
        Dim RpFile As String = String.Empty
        ' The format list comes from DistributionParameter rows with RemarksStyle 9040, sorted by
        ' the numeric value of partynameprintsize. Grid column 3 holds the HeadLine10 file name.
        ListRpt = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9040 Order by val(partynameprintsize)"
        ReportTitle = "Select Print Format RPT"
        Sk_LoadCusparty(ListRpt, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportTitle, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        RpFile = ""
        ' Only the first ticked format is used, and the loop stops as soon as it finds one.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                RpFile = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3) 'Format File Name 
                Exit For
            End If
        Next

        ' If the report file is missing, the routine shows a message, closes and disposes the pick
        ' form, and exits without previewing.
        If CheckRPTFile(RpFile) = False Then
            MsgBox("File Name: " & RpFile & " Does Not Exists!" & vbNewLine & _
                      "You Can Download The Same File From Brilelio Server!", _
                       MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        SK_FrmCusparty.Close()
        If RpFile = "" Then Exit Sub
        If MasterCn.State = 1 Then MasterCn.Close()
        Dim scond As String = "SELECT * FROM company"
        ' The temp3 query keeps only rows with a positive current or prior-year total, which drops
        ' parties with no sales in either span.
        strrp = "SELECT * FROM temp3 where double1>0 or double2>0"

        Dim acond As String = "select * from party"
        Dim cdist As String = "SELECT * FROM district"
        ' The four queries are joined with "::" into one string and passed to the preview together
        ' with the period bounds cdt1 and cdt2.
        CondStr = scond & "::" & strrp & "::" & acond & "::" & cdist
        RG_CustomWinPreview(CondStr, RpFile, cdt1, cdt2, "", 0, True)

    End Sub
End Module
