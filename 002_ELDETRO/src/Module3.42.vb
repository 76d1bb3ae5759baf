' Three report entry points follow the same path. Each one reads the company's financial year to
' seed the date range and shows the date dialog. It then lets the user pick a print format from
' distributionparameter in SK_FrmCusparty and confirms the report file with CheckRPTFile. Finally
' it calls a PmsEssac4 builder and passes three queries to RG_CustomWinPreview. The shared
' pms.cdt1 and pms.cdt2 carry the date range between the dialog, the builders and the preview.
' SK_FrmCusparty is reused for every selection, so each pick is read from its grid before the next
' load replaces it.
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports DatenrV2
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Partial Module Module3

    ''' <summary>
    ''' Prints one ledger report per account the user ticks, each with the same date range and print
    ''' format.
    ''' </summary>
    Public Sub RG_LedgerPreview()
        ' When a statement fails, execution moves on to the next one, so a failed query or grid
        ' read leaves earlier values in place instead of stopping the report.
        On Error Resume Next
        Dim ssql As String
        Dim j As Integer
        Dim a, b, c As Object
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim sllqf, sllqt, ssql1, ssql2, ssql3, ssql4, Newrptname As String
        Dim ros As ADODB.Recordset
        ' a and b are still Nothing here, so both shared dates are cleared before the company year
        ' is read.
        pms.cdt1 = a
        pms.cdt2 = b
        ros = New ADODB.Recordset
        ssql = "SELECT yearfrom, yearto,prefix From company"
        ros.Open(ssql, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The company's year limits become the starting values that the date dialog works from.
        pms.cdt1 = ros.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = ros.Fields("yearto").Value
        pms.cdt1.AddDays(1)
        ros.Close()
        ' A return of 5 ends the report with no output. After this call, pms.cdt1 and pms.cdt2
        ' hold the range that every later step uses.
        j = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        If j = 5 Then Exit Sub
        sllqf = Format(pms.cdt1, "MM/dd/yyyy")
        sllqt = Format(pms.cdt2, "MM/dd/yyyy")
        a = pms.cdt1
        b = pms.cdt2
        Dim s As String
        ssql4 = "select pname,pcode from party where pcode not in (5,8,9,10,4) and accounttype not in (12,13,20)  order by pname "
        s = "Select Account Type Rpt"
        ' Fills SK_FrmCusparty with the selectable accounts. In its grid, column 1 holds 1 for a
        ' ticked row and columns 3 and 2 hold the values collected below.
        Call Sk_LoadCusparty(ssql4, 0, "SELECT ACCOUNT,CODE", "4000,1000", "1,1", 1, cn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' Closing the picker without cbCheckReject ticked is treated as a cancel.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim Rename, Recode As String
        Rename = ""
        ' Builds two parallel comma lists from the ticked rows. For example, if rows 2 and 5 are
        ' ticked with column 3 values A and B and column 2 values x and y, the result is Rename
        ' "A,B" and Recode "x,y".
        For c = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 1) = 1 Then
                If Rename.Length = 0 Then
                    Rename = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 3)
                    Recode = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 2)
                Else
                    Rename = Rename & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 3)
                    Recode = Recode & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 2)
                End If
            End If
        Next
        ' An empty Rename means no row was ticked.
        If Rename = "" Then
            MsgBox("No Selection !!!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Newrptname = String.Empty
        SK_FrmCusparty.Close()
        ' Only formats whose remarksstyle is 9003 are offered here. The other reports use 9004 and
        ' 9005, so each report keeps its own list of formats.
        ssql2 = "select recordname,headline10 from distributionparameter where remarksstyle = " & 9003 & " Order by val(partynameprintsize)"
        s = "Select Print Format RPT"
        Call Sk_LoadCusparty(ssql2, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, s, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim Rname As String
        Rname = ""
        ' The loop does not stop at the first match, so if several formats are ticked, the last
        ' ticked row decides the file.
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1) = 1 Then
                Rname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
            End If
        Next
        If Rname = "" Then
            Exit Sub
        End If
        ' Checks that the chosen report file exists before any ledger is built, so a missing file
        ' produces nothing at all.
        If Not CheckRPTFile(Rname) Then
            MsgBox("File Name: " & Rname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        ' Splitting both lists at their commas pairs Rtype(i) with RCODES(i) by position.
        Dim Rtype() As String = Rename.Split(",")
        Dim RCODES() As String = Recode.Split(",")
        Dim PMERC2 As New PmsEssacNet.PmsEssac4
        Dim Brk As String
        Dim ReportDataset As String
        ' Each account runs RG_Ledger and then its own preview. The pauses add three seconds per
        ' account, so three accounts wait nine seconds in total.
        For i As Integer = 0 To Rtype.Length - 1
            System.Threading.Thread.Sleep(1000)
            ' The value returned by RG_Ledger goes straight to the preview as its fifth argument.
            Brk = PMERC2.RG_Ledger(ADOStrcnn, pms.cdt1, pms.cdt2, Rtype(i), RCODES(i))
            ssql1 = "select * from temp3 order by rate"
            ssql4 = "select * from company"
            ssql3 = "select * from party"
            ' The preview receives its data as three queries joined by "::": the temp3 rows
            ' ordered by rate, then the company table, then the party table.
            ReportDataset = ssql1 & "::" & ssql4 & "::" & ssql3
            Newrptname = Rname
            RG_CustomWinPreview(ReportDataset, Newrptname, pms.cdt1, pms.cdt2, Brk, 0, False)
            System.Threading.Thread.Sleep(2000)
        Next
        SK_FrmCusparty.Close()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds the cash book for the chosen range and then previews it with the print format the
    ''' user picks.
    ''' </summary>
    Public Sub RG_CashBookPrint()
        On Error Resume Next
        Dim ssql As String
        Dim a, b, e As Object
        Dim ssql3, ssql2, ssql1, SqlF, Sqlfd As String
        Dim jk, s As String
        Dim j As Integer
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim ros As ADODB.Recordset
        pms.cdt1 = a
        pms.cdt2 = b
        ros = New ADODB.Recordset
        ssql = "SELECT yearfrom, yearto,prefix From company"
        ros.Open(ssql, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        pms.cdt1 = ros.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = ros.Fields("yearto").Value
        pms.cdt1.AddDays(1)
        ros.Close()
        ' A return of 5 ends here, before the cash book is built.
        j = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        If j = 5 Then Exit Sub
        SqlF = Format(pms.cdt1, "MM/dd/yyyy")
        Sqlfd = Format(pms.cdt2, "MM/dd/yyyy")
        a = pms.cdt1
        b = pms.cdt2
        jk = String.Empty
        jk = "Cash Book From : " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Dim obj As PmsEssacNet.PmsEssac4
        obj = New PmsEssacNet.PmsEssac4
        ' The cash book builder runs before a print format is chosen. It has already run even if
        ' the user then cancels the format list or the file check fails.
        obj.RG_CashBookPreview(ADOStrcnn, pms.cdt1, pms.cdt2)
        SK_FrmCusparty.Close()
        Dim rename, Newrptname As String
        ssql2 = "select recordname,headline10 from distributionparameter where remarksstyle = " & 9004 & " Order by val(partynameprintsize)"
        s = "Select Print Format RPT"
        Call Sk_LoadCusparty(ssql2, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, s, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        rename = ""
        ' As in the ledger, the last ticked format row wins.
        For e = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(e, 1) = 1 Then
                rename = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(e, 3)
            End If
        Next
        ' The file check comes before the empty-name test, so an empty selection reaches
        ' CheckRPTFile first.
        If Not CheckRPTFile(rename) Then
            MsgBox("File Name: " & rename & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If rename = "" Then Exit Sub
        Dim ReportDataset As String
        ssql1 = "select * from temp3 order by rate"
        ssql = "select * from company"
        ssql3 = "select * from party"
        ReportDataset = ssql1 & "::" & ssql & "::" & ssql3
        Newrptname = rename
        ' Unlike the ledger call, this passes an empty fifth argument and True as the last
        ' argument.
        RG_CustomWinPreview(ReportDataset, Newrptname, pms.cdt1, pms.cdt2, "", 0, True)

        SK_FrmCusparty.Close()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds the day book for the chosen range, but only after a print format has been chosen and
    ''' its file found.
    ''' </summary>
    Public Sub RG_DayBookPrint()
        On Error Resume Next
        Dim j As Integer
        Dim a, b As Object
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim sllqf, sllqt, ssql1, ssql2, ssql3, ssql4, ssql6, Newrptname As String
        Dim ros As ADODB.Recordset
        pms.cdt1 = a
        pms.cdt2 = b
        ros = New ADODB.Recordset
        ssql6 = "SELECT yearfrom, yearto,prefix From company"
        ros.Open(ssql6, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        pms.cdt1 = ros.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = ros.Fields("yearto").Value
        pms.cdt1.AddDays(1)
        ros.Close()
        j = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        If j = 5 Then Exit Sub
        sllqf = Format(pms.cdt1, "MM/dd/yyyy")
        sllqt = Format(pms.cdt2, "MM/dd/yyyy")
        a = pms.cdt1
        b = pms.cdt2
        Dim jk, s As String
        jk = String.Empty
        jk = "Day Book From : " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")

        ' Offers only the formats whose remarksstyle is 9005.
        ssql2 = "select recordname,headline10 from distributionparameter where remarksstyle = " & 9005 & " Order by val(partynameprintsize)"
        s = "Select Print Format RPT"
        Call Sk_LoadCusparty(ssql2, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, s, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim rename As String
        rename = ""
        ' Exit For keeps the first ticked format, unlike the other two reports, which keep the
        ' last one.
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1) = 1 Then
                rename = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                Exit For
            End If
        Next
        If Not CheckRPTFile(rename) Then
            MsgBox("File Name: " & rename & " Does Not Exists ! " & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        ' The picker is closed before the builder runs, so the grid can no longer be read after
        ' this point.
        SK_FrmCusparty.Close()
        If rename = "" Then Exit Sub
        Dim obj As PmsEssacNet.PmsEssac4
        obj = New PmsEssacNet.PmsEssac4
        ' RG_DayBook runs only once the format and its file are confirmed, so a cancelled or
        ' missing format builds nothing.
        obj.RG_DayBook(ADOStrcnn, pms.cdt1, pms.cdt2)
        Dim ReportDataset As String
        ssql1 = "select * from temp3 order by rate"
        ssql4 = "select * from company"
        ssql3 = "select * from party"
        ' Uses the same three-query "::" layout as the other reports, so temp3 is read right after
        ' RG_DayBook returns.
        ReportDataset = ssql1 & "::" & ssql4 & "::" & ssql3
        Newrptname = rename
        RG_CustomWinPreview(ReportDataset, Newrptname, pms.cdt1, pms.cdt2, "", 0, True)

    End Sub
End Module
