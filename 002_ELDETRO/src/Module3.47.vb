' These routines launch reports. Each one gathers choices through the shared selection form
' SK_FrmCusparty, stores a few settings in the database, and hands the job to an external preview
' program through RG_CustomWinPreview. RG_PassBookLedger takes a date range and one party, has
' PmsEssac4 prepare the ledger data, and then opens the preview in PASSBOOK mode.
' RG_PriceListGroupWise turns the chosen groups and print format into a "::"-joined query list for
' the REPORT mode. The module-level cdt1 and cdt2 carry the date range between these steps. Every
' routine runs under On Error Resume Next, so a failing statement is skipped and the flow carries
' on.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports PMSWNET.JK_ModPrinter
Imports PMSWNET.JK_ModTest
Imports System.Management
Imports System.Printing
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports PMSWNET.JK_PmsEsscDemo
Imports System.Web
Imports Newtonsoft
Imports Newtonsoft.Json

Partial Module Module3
    ''' <summary>
    ''' Builds a party passbook ledger in this order: date range, party and line count, data
    ''' preparation, preview launch, then the Preview dialog.
    ''' </summary>
    Public Sub RG_PassBookLedger()
        On Error Resume Next

        Dim p1 As Object
        Dim p2 As Object
        Dim p3 As Object
        Dim p4 As Object
        Dim p5 As Object
        Dim p6 As Object
        Dim p7 As Object
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim qryStr As String = String.Empty
        Dim auditStr As String = String.Empty
        cdt1 = p1
        cdt2 = p2
        Dim r As New ADODB.Recordset
        ' The company row's yearfrom and yearto become the default range in cdt1 and cdt2 before
        ' Get_Dialog lets the user change it.
        qryStr = "SELECT yearfrom, yearto,prefix From company"
        r.Open(qryStr, cn, 3, -1)
        cdt1 = r.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = r.Fields("yearto").Value
        cdt1.AddDays(1)
        r.Close()

        ' A return value of 5 ends the routine before any selection or printing.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        End If
        ' p3 and p4 keep the chosen dates as MM/dd/yyyy text, while p1 and p2 keep the raw dates.
        p3 = Format(cdt1, "MM/dd/yyyy")
        p4 = Format(cdt2, "MM/dd/yyyy")
        p1 = cdt1
        p2 = cdt2
        Dim primQua As String = "select pname,pcode from party where pcode not in (5,8,9,10,4) and accounttype not in (12,13,20) " & " order by pname "
        ' 14 is the passbook line count used when parameter2 has no PASSBOOKLINE row above zero.
        ' In that case the INSERT below stores 14, so later runs read it back.
        Dim paraVal As Integer = 14
        Dim rs As ADODB.Recordset = New ADODB.Recordset() : rs = Nothing : rs = New ADODB.Recordset()
        rs.Open("SELECT * FROM parameter2 where UCase(FieldName1)='PASSBOOKLINE' AND FieldValue1>0", cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs.RecordCount > 0 Then
            paraVal = rs.Fields("FieldValue1").Value
        Else
            cn.Execute("INSERT INTO parameter2(FieldName1,FieldValue1) values ('PASSBOOKLINE',14)")
        End If
        ' The line count is shown in the form's text box so the user can edit it before
        ' confirming.
        SK_FrmCusparty.Text1.Text = paraVal

        auditStr = "Select Account Invoice Type RPT"
        ' The grid lists each party as name and code. The option string supplies the page-break
        ' and start-page choices that are read back from MSHFlexGrid2.
        Sk_LoadCusparty(primQua, 0, "SELECT ACCOUNT,CODE", "4000,1000", "1,1", 2, cn, 1, "Page Break Line", "", "|SL|Show Only Party Info.,Start With New Page,Print From Start Pg. [ Page1::Line1 ]", 2, "", "4000", "1", 1, cn, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, auditStr)

        If SK_FrmCusparty.cbCheckReject.Checked = False Then
        End If
        ' A grid with only its header row has no parties to choose from.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        Dim PCode As String = ""
        Dim i As Integer
        ' Only one party is used. If several rows are ticked, the last ticked row's code (column
        ' 3) and name (column 2) win.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                PCode = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                p5 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
            End If
        Next

        If PCode = "" Then
            MsgBox("No Selection !!!")
            Exit Sub
        End If

        ' The stored line count is updated only when the text box is non-empty and differs. For
        ' example, stored 14 and typed 20 saves 20, and paraVal becomes 20. Empty text leaves the
        ' table alone but makes paraVal 0 through Val.
        If Len(SK_FrmCusparty.Text1.Text) > 0 Then
            If Val(paraVal) <> Val(SK_FrmCusparty.Text1.Text) Then
                cn.Execute("update parameter2 set FieldValue1=" & Val(SK_FrmCusparty.Text1.Text) & " where FieldName1= 'PASSBOOKLINE'")
            End If
        End If
        paraVal = Val(SK_FrmCusparty.Text1.Text)

        ' Makes sure a PARTYPASSBOOK row with page length 36 exists. Note that this uses
        ' pms.G_Con, not the local connection.
        Dim rs5 As ADODB.Recordset = New ADODB.Recordset() : rs5 = Nothing : rs5 = New ADODB.Recordset()
        rs5.Open("select * from distributionparameter where recordname='PARTYPASSBOOK'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs5.Fields("recordname").Value <> "PARTYPASSBOOK" Then
            pms.G_Con.Execute("insert into distributionparameter(recordname, pagelength)values('PARTYPASSBOOK',36)")
        End If

        p6 = 0
        Dim isPrevBal As Integer = 0
        Dim isShowMemo As Integer = 0
        ' Rows 2 and 3 of the option grid become 0/1 flags for the previous balance and the memo
        ' display.
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then
            isPrevBal = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(3, 1) = 1 Then
            isShowMemo = 1
        End If


        ' PmsEssac4 prepares the ledger for the chosen range and party before the preview program
        ' reads it.
        Dim cls1 As New PmsEssacNet.PmsEssac4
        cls1.RG_PassBookLedger(ADOStrcnn, cdt1, cdt2, PCode, p5)
        qryStr = ""
        ' The settings travel as one "#"-separated string. For example, 20 lines with previous
        ' balance shown and no memo gives "20#1#0".
        qryStr = CStr(paraVal) & "#" & CStr(isPrevBal) & "#" & CStr(isShowMemo)
        ' Mode 2 selects PASSBOOK, and waiting is on, so the form closes only after the preview
        ' program exits.
        RG_CustomWinPreview(PCode, qryStr, cdt1, cdt2, "", 2, True)
        SK_FrmCusparty.Close()

        If p7 = 0 Then
            Preview.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Encodes a preview request into one command line for the external program. The "@" separator
    ''' splits the mode keyword, pQr, pRpt, both dates and ExtraStr. A "|PMS|"-separated tail then
    ''' carries seven empty slots, the literal PMS1, the login operator, the connection string, an
    ''' empty field and the printer name.
    ''' </summary>
    Public Sub RG_CustomWinPreview(ByVal pQr As String, ByVal pRpt As String, dt1 As Date, dt2 As Date, Optional ExtraStr As String = "", Optional tp As Integer = 0, Optional isWaitforExist As Boolean = True)
        On Error Resume Next

        Dim cmdStr As String
        Dim proc As New System.Diagnostics.Process()
        ' The preview program is expected in the application's startup folder.
        Dim path As String = Application.StartupPath & "\PmsPrtwnNet4v2.exe"
        Dim p12 As String = ""
        Dim p13 As String = ""
        Dim p14 As String = ""
        Dim p15 As String = ""
        Dim p16 As String = ""
        Dim p17 As String = ""
        Dim p18 As String = ""
        ' tp picks the mode keyword: 1 BOOK, 2 PASSBOOK, 3 VANLOAD, 4 VANLOADQ, and any other
        ' value REPORT. The rest of the string is the same in every branch.
        If tp = 1 Then
            ' The dates are written with Date.ToString, so their text follows the current
            ' culture's format.
            cmdStr = " CUST_PREVIEW@BOOK@" & pQr & "@" & pRpt & "@" & dt1.ToString & "@" & dt2.ToString & "@" & ExtraStr & "@|PMS|" & p12 & "|PMS|" & p13 & "|PMS|" & p14 & "|PMS|" & p15 & "|PMS|" & p16 & "|PMS|" & p17 & "|PMS|" & p18 & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & jkPrinterSetting.PrinterName
        Else
            If tp = 2 Then
                cmdStr = " CUST_PREVIEW@PASSBOOK@" & pQr & "@" & pRpt & "@" & dt1.ToString & "@" & dt2.ToString & "@" & ExtraStr & "@|PMS|" & p12 & "|PMS|" & p13 & "|PMS|" & p14 & "|PMS|" & p15 & "|PMS|" & p16 & "|PMS|" & p17 & "|PMS|" & p18 & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & jkPrinterSetting.PrinterName
            Else
                If tp = 3 Then
                    cmdStr = " CUST_PREVIEW@VANLOAD@" & pQr & "@" & pRpt & "@" & dt1.ToString & "@" & dt2.ToString & "@" & ExtraStr & "@|PMS|" & p12 & "|PMS|" & p13 & "|PMS|" & p14 & "|PMS|" & p15 & "|PMS|" & p16 & "|PMS|" & p17 & "|PMS|" & p18 & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & jkPrinterSetting.PrinterName
                Else
                    If tp = 4 Then
                        cmdStr = " CUST_PREVIEW@VANLOADQ@" & pQr & "@" & pRpt & "@" & dt1.ToString & "@" & dt2.ToString & "@" & ExtraStr & "@|PMS|" & p12 & "|PMS|" & p13 & "|PMS|" & p14 & "|PMS|" & p15 & "|PMS|" & p16 & "|PMS|" & p17 & "|PMS|" & p18 & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & jkPrinterSetting.PrinterName
                    Else
                        cmdStr = " CUST_PREVIEW@REPORT@" & pQr & "@" & pRpt & "@" & dt1.ToString & "@" & dt2.ToString & "@" & ExtraStr & "@|PMS|" & p12 & "|PMS|" & p13 & "|PMS|" & p14 & "|PMS|" & p15 & "|PMS|" & p16 & "|PMS|" & p17 & "|PMS|" & p18 & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & jkPrinterSetting.PrinterName
                    End If
                End If
            End If
        End If

        Dim info As New ProcessStartInfo(path, cmdStr)
        proc.StartInfo = info
        proc.Start()
        ' With waiting on, the caller is blocked until the preview program exits.
        If isWaitforExist Then
            proc.WaitForExit()
        End If
    End Sub
    ''' <summary>
    ''' Builds a price list for the chosen product groups, printed with a print format the user
    ''' picks from DistributionParameter.
    ''' </summary>
    Public Sub RG_PriceListGroupWise()
        On Error Resume Next

        Dim p1 As Object
        Dim p3 As Object
        Dim p4 As Object
        Dim p5 As Object
        Dim I As Object
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim qryStr As String = String.Empty
        Dim auditStr As String = String.Empty

        p1 = "select groupname,gno from [group] order by Grppos,groupname"
        auditStr = "Select Group Wise RPT"
        Sk_LoadCusparty(p1, 0, "GROUP NAME,CODE", "3000,1", "1,1", 1, cn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, auditStr, "")
        ' An unchecked cbCheckReject is treated as a cancel.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        p3 = 0
        p4 = ""
        ' Builds a quoted SQL IN list with apostrophes doubled. For example, ticking Tea and
        ' O'Neil gives 'Tea','O''Neil'. p3 counts the ticked rows.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                If p4 = "" Then
                    p4 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2), "'", "''") & "'"
                Else
                    p4 = p4 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2), "'", "''") & "'"
                End If
                p3 = p3 + 1
            End If
        Next
        ' When no row is ticked, every listed group is included instead.
        If p3 = 0 Then
            For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If p4 = "" Then
                    p4 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2), "'", "''") & "'"
                Else
                    p4 = p4 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2), "'", "''") & "'"
                End If
            Next
        End If


        SK_FrmCusparty.Close()
        If p4 = "" Then Exit Sub

        ' The formats offered are the DistributionParameter rows with RemarksStyle 9016, ordered
        ' by the numeric value of partynameprintsize.
        qryStr = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9016 Order by val(partynameprintsize)"
        auditStr = "Select Print Format RPT"
        Sk_LoadCusparty(qryStr, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, auditStr, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        p5 = ""
        ' Only the first ticked format is used, and its column 3 supplies the report file name.
        For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1) = 1 Then
                p5 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3)
                Exit For
            End If
        Next
        Dim isFileExist As Boolean = False
        ' If CheckRPTFile does not find the file, the user is told and nothing is printed.
        isFileExist = CheckRPTFile(p5)
        If isFileExist = False Then
            MsgBox("File Name: " & p5 & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If p5 = "" Then
            Exit Sub
        End If
        SK_FrmCusparty.Close()

        ' These five queries are joined with "::" into pQr for the preview program. Only the
        ' product query is filtered, by the group list p4.
        Dim v1 As String = "SELECT * FROM company"
        Dim v2 As String = "SELECT * FROM product where groupname in (" & p4 & ") order by groupname,pname"
        Dim v3 As String = "select * from stock"
        Dim v4 As String = "SELECT * FROM party"
        Dim v5 As String = "SELECT * FROM [group] order by Grppos,groupname"

        Dim str As String = v1 & "::" & v2 & "::" & v3 & "::" & v4 & "::" & v5
        ' tp defaults to 0, so the REPORT mode is used. The dates passed are whatever cdt1 and
        ' cdt2 currently hold.
        RG_CustomWinPreview(str, p5, cdt1, cdt2)

        SK_FrmCusparty.Close()
    End Sub

End Module
