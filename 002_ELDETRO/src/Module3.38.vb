' Builds three sales reports that filter invoices by district and a date range, then open a chosen
' report file in a preview. Each routine follows the same steps. It reads the company's year
' bounds into the shared cdt1 and cdt2. It shows the date dialog and then a district picker, and
' joins the ticked district codes into a list. It then shows a print-format picker and checks that
' the chosen report file exists. Last, it passes "::"-separated SELECT statements to
' RG_CustomWinPreview. The routines differ in the format group they list, in which ticked format
' wins, and in whether the sale query is sorted.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports PMSWNET.PmsGSTModifiedReportNet
Imports System.IO
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Partial Module Module3

    ''' <summary>
    ''' Sale report for the chosen districts and dates, using a format from the 9012 group; sale
    ''' rows are sorted by SeriesName then csno.
    ''' </summary>
    Public Sub RG_SaleReportHqtrWise()
        ' With On Error Resume Next, a failed step does not stop the routine, so later steps run
        ' with whatever values the variables already hold.
        On Error Resume Next

        Dim Files As String

        Dim rs As ADODB.Recordset
        Dim adcn As String
        Dim CN As New ADODB.Connection
        CN.Open(ADOStrcnn)
        Dim SqlString As String = String.Empty
        Dim SqlString2 As String = String.Empty
        Dim Sqlstring3 As String = String.Empty
        Dim Sqlstring4 As String = String.Empty
        Dim Sqlstring5 As String = String.Empty
        Dim Sqlstring6 As String = String.Empty
        Dim Sqlstring10 As String = String.Empty


        Dim i As Integer
        rs = New ADODB.Recordset

        ' The company's yearfrom and yearto seed cdt1 and cdt2, which are shared with Get_Dialog
        ' and RG_CustomWinPreview rather than declared here.
        adcn = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(adcn, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs.Fields("yearto").Value
        cdt1.AddDays(+1)
        rs.Close()

        ' Get_Dialog returning Ignore cancels the report; otherwise cdt1 and cdt2, as they stand
        ' after the dialog, set the range.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = MsgBoxResult.Ignore Then
            Exit Sub
        End If

        ' The dates become MM/dd/yyyy text for the #...# date literals below, for example
        ' 03/31/2024 for 31 March 2024.
        Dim cDate1 As String = Format(cdt1, "MM/dd/yyyy")

        Dim Cdate2 As String = Format(cdt2, "MM/dd/yyyy")


        Sqlstring4 = "select districtname,districtno from district order by districtname"
        Dim Heading As String = "Select District Wise RPT"
        ' Loads the district list into SK_FrmCusparty, which the lines below read after the user
        ' closes the picker.
        sk_LoadCusparty(Sqlstring4, 0, "DISTRICT NAME,CODE", "3000,1", "1,1", 1, CN, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")

        Dim Selcount As Integer
        Dim Searchstr As String
        ' Only a confirmed picker continues; if cbCheckReject is unchecked, the routine quits.
        If SK_FrmCusparty.cbCheckReject.Checked = True Then

            ' Rows counts the header row, so 1 means no districts were listed.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            Selcount = 0
            Searchstr = ""
            ' A row counts as chosen when column 1 holds 1, and column 3 supplies its code. With
            ' codes 4 and 7 ticked, Searchstr becomes "4,7".
            For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 1) = 1 Then
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                    Selcount = Selcount + 1
                End If
            Next
            ' If nothing was ticked, every listed district is used. With rows 2, 4 and 7 the list
            ' is "2,4,7".
            If Selcount = 0 Then
                For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                Next
            End If
            ' Searchstr is inserted unquoted into an IN (...) clause, so an empty list would leave
            ' "in ()"; the routine exits instead.
            SK_FrmCusparty.Close()
            If Searchstr = "" Then Exit Sub

        Else
            Exit Sub
        End If

        Dim SqlString11 As String
        Dim SqlString12 As String

        ' Lists the print formats stored with RemarksStyle 9012. Val sorts partynameprintsize as a
        ' number, so "10" sorts after "9".
        SqlString11 = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9012 Order by val(partynameprintsize)"
        Heading = "Select Print Format RPT"
        sk_LoadCusparty(SqlString11, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, CN, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            SqlString12 = ""
            ' Takes the first ticked format row; column 3 holds the report file name passed to
            ' CheckRPTFile and the preview.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    SqlString12 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    Exit For
                End If
            Next
        Else
            Exit Sub
        End If

        ' A missing report file shows a message and ends the routine, so the preview never runs
        ' with an unknown file.
        If CheckRPTFile(SqlString12) = False Then
            MsgBox("File Name: " & SqlString12 & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", vbOKOnly + vbCritical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        Else
            ' An empty file name is only caught here, after CheckRPTFile has returned True for it.
            If SqlString12 = "" Then Exit Sub
        End If

        SK_FrmCusparty.Close()
        SqlString = "SELECT * FROM company"
        ' Sale rows are limited by both the date range and the district list, joining sale to
        ' party on pcode and party to district on partydistrict.
        SqlString2 = "SELECT sale.* FROM (sale inner join party on sale.pcode=party.pcode) inner join district on party.partydistrict=district.districtno where invdate between #" + cDate1 + "# and #" + Cdate2 + "# AND district.districtno in (" + Searchstr + ") order by SeriesName,csno"
        ' The invoice subquery filters on dates only, so the saledetail rows below cover every
        ' district in the range.
        Sqlstring3 = "SELECT invno FROM sale where invdate between #" + cDate1 + "# and #" + Cdate2 + "# order by SeriesName,csno"
        Sqlstring4 = "select * from saledetail where invno in (" + Sqlstring3 + ")"
        Sqlstring5 = "SELECT * FROM product"
        Sqlstring6 = "SELECT * FROM party"
        Sqlstring10 = "SELECT * FROM district"
        ' The "::" order matters: company, sale, saledetail, product, party, then district. It is
        ' the sequence handed to RG_CustomWinPreview with the report file and dates.
        Files = SqlString + "::" + SqlString2 + "::" + Sqlstring4 + "::" + Sqlstring5 + "::" + Sqlstring6 + "::" + Sqlstring10
        RG_CustomWinPreview(Files, SqlString12, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Item-wise summary, built like RG_SaleReportHqtrWise but with formats from the 9013 group and
    ''' an unsorted sale query.
    ''' </summary>
    Public Sub ar_SaleReportHqtrItemWiseSummary()
        On Error Resume Next

        Dim Files As String

        Dim rs As ADODB.Recordset
        Dim CN As New ADODB.Connection
        CN.Open(ADOStrcnn)
        Dim SqlString As String = String.Empty
        Dim SqlString2 As String = String.Empty
        Dim Sqlstring5 As String = String.Empty
        Dim Sqlstring6 As String = String.Empty
        Dim Sqlstring10 As String = String.Empty
        Dim Sqlstring11 As String = String.Empty
        Dim Sqlstring13 As String = String.Empty

        Dim i As Integer
        rs = New ADODB.Recordset

        Sqlstring10 = "SELECT yearfrom, yearto,prefix From company"
        ' The same query text is reused later for the district list and then the district table,
        ' so Sqlstring10 holds three different queries over the routine.
        rs.Open(Sqlstring10, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs.Fields("yearto").Value
        cdt1.AddDays(+1)
        rs.Close()

        ' Cancelling the date dialog ends the routine before any picker is shown.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = MsgBoxResult.Ignore Then
            Exit Sub
        End If

        Dim cDate1 As String = Format(cdt1, "MM/dd/yyyy")

        Dim Cdate2 As String = Format(cdt2, "MM/dd/yyyy")


        Sqlstring10 = "select districtname,districtno from district order by districtname"
        Dim Heading As String = " Select District Wise RPT"
        sk_LoadCusparty(Sqlstring10, 0, "DISTRICT NAME,CODE", "3000,1", "1,1", 1, CN, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")

        Dim Selcount As Integer
        Dim Searchstr As String
        If SK_FrmCusparty.cbCheckReject.Checked = True Then

            ' Unlike RG_SaleReportHqtrWise, there is no early exit for a header-only grid; an
            ' empty list falls through to the Searchstr check below.
            Selcount = 0
            Searchstr = ""
            For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 1) = 1 Then
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                    Selcount = Selcount + 1
                End If
            Next
            ' No ticked district means all listed districts are used.
            If Selcount = 0 Then
                For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                Next
            End If
            SK_FrmCusparty.Close()
            ' An empty district list ends the routine before the format picker appears.
            If Searchstr = "" Then Exit Sub

        Else
            Exit Sub
        End If

        Dim strqry11 As String
        Dim SqlString12 As String

        ' Format choices come from the rows with RemarksStyle 9013.
        strqry11 = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9013 Order by val(partynameprintsize)"
        Heading = "Select Print Format RPT"
        sk_LoadCusparty(strqry11, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, CN, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            SqlString12 = ""
            ' The loop does not stop at the first tick, so if several formats are ticked, the last
            ' one wins.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    SqlString12 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                End If
            Next
        Else
            Exit Sub
        End If

        ' If the file check fails, the picker is closed and disposed, and no preview opens.
        If CheckRPTFile(SqlString12) = False Then
            MsgBox("File Name: " & SqlString12 & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", vbOKOnly + vbCritical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        Else
            If SqlString12 = "" Then Exit Sub
        End If

        SK_FrmCusparty.Close()
        SqlString = "SELECT * FROM company"
        ' The sale rows have no ORDER BY here, so their order depends on the database.
        SqlString2 = "SELECT sale.* FROM (sale inner join party on sale.pcode=party.pcode) inner join district on party.partydistrict=district.districtno where invdate between #" + cDate1 + "# and #" + Cdate2 + "# AND district.districtno in (" + Searchstr + ") "
        Sqlstring11 = "SELECT invno FROM sale where invdate between #" + cDate1 + "# and #" + Cdate2 + "# order by SeriesName,csno"
        ' Invoice numbers are filtered by date only, so detail rows are not limited to the chosen
        ' districts.
        Sqlstring13 = "select * from saledetail where invno in (" + Sqlstring11 + ")"
        Sqlstring5 = "SELECT * FROM product"
        Sqlstring6 = "SELECT * FROM party"
        Sqlstring10 = "SELECT * FROM district"
        ' The six queries are joined with "::" in the same order as the other routines, so the
        ' report file receives the same data shape.
        Files = SqlString + "::" + SqlString2 + "::" + Sqlstring13 + "::" + Sqlstring5 + "::" + Sqlstring6 + "::" + Sqlstring10
        RG_CustomWinPreview(Files, SqlString12, cdt1, cdt2, "", 0, True)
    End Sub

    ''' <summary>
    ''' Item-wise detail report, identical in flow to ar_SaleReportHqtrItemWiseSummary except that
    ''' format rows come from the 9014 group.
    ''' </summary>
    Public Sub ar_SaleReportHqtrItemWiseDetail()
        On Error Resume Next

        Dim Files As String

        Dim rs As ADODB.Recordset
        Dim CN As New ADODB.Connection
        CN.Open(ADOStrcnn)
        Dim SqlString As String = String.Empty
        Dim SqlString2 As String = String.Empty
        Dim Sqlstring5 As String = String.Empty
        Dim Sqlstring6 As String = String.Empty
        Dim Sqlstring10 As String = String.Empty
        Dim Sqlstring11 As String = String.Empty
        Dim Sqlstring13 As String = String.Empty

        Dim i As Integer
        rs = New ADODB.Recordset

        Sqlstring10 = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(Sqlstring10, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs.Fields("yearto").Value
        cdt1.AddDays(+1)
        rs.Close()

        ' Ignore from the date dialog cancels before any district is picked.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = MsgBoxResult.Ignore Then
            Exit Sub
        End If

        Dim cDate1 As String = Format(cdt1, "MM/dd/yyyy")

        Dim Cdate2 As String = Format(cdt2, "MM/dd/yyyy")


        Sqlstring10 = "select districtname,districtno from district order by districtname"
        Dim Heading As String = " Select District Wise RPT"
        sk_LoadCusparty(Sqlstring10, 0, "DISTRICT NAME,CODE", "3000,1", "1,1", 1, CN, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")

        Dim Selcount As Integer
        Dim Searchstr As String
        ' A confirmed district picker is required; otherwise the routine exits.
        If SK_FrmCusparty.cbCheckReject.Checked = True Then

            Selcount = 0
            Searchstr = ""
            For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 1) = 1 Then
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                    Selcount = Selcount + 1
                End If
            Next
            ' With no ticks, every listed district's code is joined into the list.
            If Selcount = 0 Then
                For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If Searchstr = "" Then
                        Searchstr = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    Else
                        Searchstr = Searchstr & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                    End If
                Next
            End If
            SK_FrmCusparty.Close()
            ' Without at least one code, the IN clause would be empty, so the routine stops.
            If Searchstr = "" Then Exit Sub

        Else
            Exit Sub
        End If

        Dim strqry11 As String
        Dim SqlString12 As String

        ' Lists the formats with RemarksStyle 9014, sorted numerically by partynameprintsize.
        strqry11 = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9014 Order by val(partynameprintsize)"
        Heading = "Select Print Format RPT"
        sk_LoadCusparty(strqry11, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, CN, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            SqlString12 = ""
            ' If several formats are ticked, the last one is kept, since the loop runs to the end.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    SqlString12 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                End If
            Next
        Else
            Exit Sub
        End If

        ' A missing report file ends the routine with a message, after closing and disposing the
        ' picker.
        If CheckRPTFile(SqlString12) = False Then
            MsgBox("File Name: " & SqlString12 & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", vbOKOnly + vbCritical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        Else
            If SqlString12 = "" Then Exit Sub
        End If

        SK_FrmCusparty.Close()

        SqlString = "SELECT * FROM company"
        ' Sale rows are filtered by dates and the chosen districts, with no ORDER BY.
        SqlString2 = "SELECT sale.* FROM (sale inner join party on sale.pcode=party.pcode) inner join district on party.partydistrict=district.districtno where invdate between #" + cDate1 + "# and #" + Cdate2 + "# AND district.districtno in (" + Searchstr + ") "
        Sqlstring11 = "SELECT invno FROM sale where invdate between #" + cDate1 + "# and #" + Cdate2 + "# order by SeriesName,csno"
        ' The saledetail rows come from a date-only invoice subquery, not the district-filtered
        ' sale query.
        Sqlstring13 = "select * from saledetail where invno in (" + Sqlstring11 + ")"
        Sqlstring5 = "SELECT * FROM product"
        Sqlstring6 = "SELECT * FROM party"
        Sqlstring10 = "SELECT * FROM district"
        ' The "::"-joined query list, the chosen report file and cdt1 and cdt2 are handed to
        ' RG_CustomWinPreview to show the report.
        Files = SqlString + "::" + SqlString2 + "::" + Sqlstring13 + "::" + Sqlstring5 + "::" + Sqlstring6 + "::" + Sqlstring10
        RG_CustomWinPreview(Files, SqlString12, cdt1, cdt2, "", 0, True)
    End Sub

End Module
