Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO
Imports Ionic.Zip
Partial Module Module3

    ''' <summary>
    ''' Preview of the statement in its "all" layout (design 3), with the layout chosen from the
    ''' formats stored under remarksstyle 9017.
    ''' </summary>
    Public Sub RG_SalesAndStockStatementPreviewAll()
        ' Any runtime error is passed over and the next statement runs. If the company query
        ' fails, for example, the field reads fail too and cdt1 and cdt2 keep whatever they held
        ' before.
        On Error Resume Next
        Dim StrQuery, DateFrom, DateTo, RptDesign, RptPrint, i As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim MSG As String = String.Empty
        Dim strSql As String = String.Empty
        Dim rsComp As New ADODB.Recordset
        StrQuery = "SELECT yearfrom, yearto,prefix From company"
        rsComp.Open(StrQuery, Cn, CursorTypeEnum.adOpenStatic)
        ' cdt1 and cdt2 are module-level, so they carry these year bounds into Get_Dialog and
        ' RG_CustomWinPreview below.
        cdt1 = rsComp.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsComp.Fields("yearto").Value
        cdt1.AddDays(+1)
        rsComp.Close()
        ' A return value of 5 ends the sub before any format list, preparation or preview.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        ' The dates are formatted only after the dialog returns, so the values used are whatever
        ' cdt1 and cdt2 hold at that point, in month-first text form.
        DateFrom = Format(cdt1, "MM/dd/yyyy")
        DateTo = Format(cdt2, "MM/dd/yyyy")
        ' The format list is filtered by remarksstyle 9017, which ties it to this layout. The
        ' Access-style val() sorts partynameprintsize by number, so "10" comes after "9" and not
        ' before "2".
        strSql = "select recordname,headline10 from distributionparameter where remarksstyle = 9017 Order by val(partynameprintsize)"
        MSG = "Select Print Format RPT"
        SK_LoadCusparty(strSql, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, MSG, "")
        ' When cbCheckReject is left unticked, the picker form is closed and disposed and nothing
        ' is prepared.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close() : SK_FrmCusparty.Dispose() : Exit Sub
        End If
        RptPrint = ""
        ' Rows start at 1, past the header row. Column 1 holds the tick flag and column 3 the file
        ' name. Exit For keeps the first ticked row, so if rows 2 and 4 are ticked, row 2's file
        ' is used.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                RptPrint = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Exit For
            End If
        Next

        ' Only a layout that is present in, or can be copied into, WArea\Report_Rpt goes on to
        ' preparation.
        If Not CheckRPTFile(RptPrint) Then
            MsgBox("File Name: " & RptPrint & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Contoso Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close() : SK_FrmCusparty.Dispose() : Exit Sub
        End If
        RptDesign = 3
        Dim rptcomp1 As New PmsEssacNet.PmsEssac4
        ' The preparation runs against the same connection string and formatted dates. Its design
        ' number must match the layout family chosen above.
        rptcomp1.RG_PrepareSalesAndStockStatement(ADOStrcnn, CStr(DateFrom), CStr(DateTo), CInt(RptDesign))
        ' This check comes after the preparation step, so with no file chosen the data is still
        ' prepared and only the preview is skipped.
        If RptPrint = "" Then Exit Sub
        Dim STRCOMPANY As String = "SELECT * FROM company"
        Dim STRTEMP3 As String = "SELECT * FROM temp3"
        Dim strProduct As String = "select * from product"
        Dim STRPARTY As String = "SELECT * FROM party"
        Dim STRREPORT As String = ""
        ' The four queries are joined with "::" into the single string that RG_CustomWinPreview
        ' takes, in the order company, temp3, product, party.
        STRREPORT = STRCOMPANY & "::" & STRTEMP3 & "::" & strProduct & "::" & STRPARTY
        RG_CustomWinPreview(STRREPORT, RptPrint, cdt1, cdt2, "", 0, True)
        ' The picker form stays open during preparation and preview and is closed only once the
        ' preview call returns.
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Company layout (design 2) of the same statement, with formats listed under remarksstyle
    ''' 9019.
    ''' </summary>
    Public Sub RG_SalesAndStockStatementPreviewCompany()
        On Error Resume Next
        Dim StrQuery, DateFrom, DateTo, RptDesign, i As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim MSG As String = String.Empty
        Dim strSql As String = String.Empty
        Dim RptPrint As String = String.Empty
        Dim rsComp As New ADODB.Recordset
        StrQuery = "SELECT yearfrom, yearto,prefix From company"
        rsComp.Open(StrQuery, Cn, CursorTypeEnum.adOpenStatic)
        cdt1 = rsComp.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsComp.Fields("yearto").Value
        cdt1.AddDays(+1)
        rsComp.Close()
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        DateFrom = Format(cdt1, "MM/dd/yyyy")
        DateTo = Format(cdt2, "MM/dd/yyyy")
        strSql = "select recordname,headline10 from distributionparameter where remarksstyle = 9019 Order by val(partynameprintsize)"
        MSG = "Select Print Format RPT"
        SK_LoadCusparty(strSql, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, MSG, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        RptPrint = ""
        ' There is no Exit For here, so the last ticked row wins. With rows 2 and 4 ticked, row
        ' 4's file is used.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                RptPrint = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
            End If
        Next
        If Not CheckRPTFile(RptPrint) Then
            MsgBox("File Name: " & RptPrint & " Does Not Exists!" & vbCrLf + "You Can Download The Same File From Contoso Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close() : SK_FrmCusparty.Dispose() : Exit Sub
        End If
        ' Design 2 is the same number that RG_SalesAndStockStatementPreview assigns to its COMPANY
        ' row.
        RptDesign = 2
        Dim rptcomp1 As New PmsEssacNet.PmsEssac4
        rptcomp1.RG_PrepareSalesAndStockStatement(ADOStrcnn, CStr(DateFrom), CStr(DateTo), CInt(RptDesign))
        If RptPrint = "" Then Exit Sub
        Dim STRCOMPANY As String = "SELECT * FROM company"
        Dim STRTEMP3 As String = "SELECT * FROM temp3"
        Dim strProduct As String = "select * from product"
        Dim STRPARTY As String = "SELECT * FROM party"
        Dim STRREPORT As String = ""
        STRREPORT = STRCOMPANY & "::" & STRTEMP3 & "::" & strProduct & "::" & STRPARTY
        RG_CustomWinPreview(STRREPORT, RptPrint, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Group layout (design 1) of the same statement, with formats listed under remarksstyle 9018.
    ''' </summary>
    Public Sub RG_SalesAndStockStatementPreviewGroup()
        On Error Resume Next
        Dim StrQuery, DateFrom, DateTo, RptDesign, i As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim MSG As String = String.Empty
        Dim RptPrint As String = String.Empty
        Dim strSql As String = String.Empty
        Dim rsComp As New ADODB.Recordset
        StrQuery = "SELECT yearfrom, yearto,prefix From company"
        rsComp.Open(StrQuery, Cn, CursorTypeEnum.adOpenStatic)
        cdt1 = rsComp.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsComp.Fields("yearto").Value
        cdt1.AddDays(+1)
        rsComp.Close()
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        DateFrom = Format(cdt1, "MM/dd/yyyy")
        DateTo = Format(cdt2, "MM/dd/yyyy")
        strSql = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9018 Order by val(partynameprintsize)"
        MSG = "Select Print Format RPT"
        SK_LoadCusparty(strSql, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, MSG, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        RptPrint = ""
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                RptPrint = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
            End If
        Next
        If Not CheckRPTFile(RptPrint) Then
            MsgBox("File Name: " & RptPrint & " Does Not Exists!" & vbCrLf + "You Can Download The Same File From Contoso Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close() : SK_FrmCusparty.Dispose() : Exit Sub
        End If
        ' Design 1 is the same number that RG_SalesAndStockStatementPreview assigns to its GROUP
        ' row.
        RptDesign = 1
        Dim rptcomp1 As New PmsEssacNet.PmsEssac4
        rptcomp1.RG_PrepareSalesAndStockStatement(ADOStrcnn, CStr(DateFrom), CStr(DateTo), CInt(RptDesign))
        If RptPrint = "" Then Exit Sub
        Dim STRCOMPANY As String = "SELECT * FROM company"
        Dim STRTEMP3 As String = "SELECT * FROM temp3"
        Dim strProduct As String = "select * from product"
        Dim STRPARTY As String = "SELECT * FROM party"
        Dim STRREPORT As String = ""
        STRREPORT = STRCOMPANY & "::" & STRTEMP3 & "::" & strProduct & "::" & STRPARTY
        RG_CustomWinPreview(STRREPORT, RptPrint, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Outstanding-party preview. It uses the company's full year range with no date dialog and
    ''' runs a separate preparation class.
    ''' </summary>
    Public Sub OutstandingPartyPreview()
        On Error Resume Next
        Dim StrQuery, DateFrom, DateTo, RptDesign, i As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim MSG As String = String.Empty
        Dim RptPrint As String = String.Empty
        Dim strSql As String = String.Empty
        Dim rsComp As New ADODB.Recordset
        StrQuery = "SELECT yearfrom, yearto,prefix From company"
        rsComp.Open(StrQuery, Cn, CursorTypeEnum.adOpenStatic)
        cdt1 = rsComp.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsComp.Fields("yearto").Value
        cdt1.AddDays(+1)
        rsComp.Close()
        ' No Get_Dialog call comes before this formatting, so the range is the company
        ' yearfrom/yearto as read above.
        DateFrom = Format(cdt1, "MM/dd/yyyy")
        DateTo = Format(cdt2, "MM/dd/yyyy")
        ' Formats for this report are the rows stored under remarksstyle 9086.
        strSql = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9086 Order by val(partynameprintsize)"
        MSG = "Select Print Format RPT"
        SK_LoadCusparty(strSql, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, MSG, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        RptPrint = ""
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                RptPrint = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
            End If
        Next
        If Not CheckRPTFile(RptPrint) Then
            MsgBox("File Name: " & RptPrint & " Does Not Exists!" & vbCrLf + "You Can Download The Same File From Contoso Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close() : SK_FrmCusparty.Dispose() : Exit Sub
        End If
        RptDesign = 1
        ' This preparer is a different class from the statement previews, though it gets the same
        ' four argument kinds.
        Dim rptcomp1 As New PmsEssReportNet.ReportEssNet
        rptcomp1.PrepareOutStandingParty(ADOStrcnn, CStr(DateFrom), CStr(DateTo), CInt(RptDesign))
        If RptPrint = "" Then Exit Sub
        Dim STRCOMPANY As String = "SELECT * FROM company"
        ' The generic temp3 columns are renamed here (string1 as city, double2 as gross and so on)
        ' so the report can bind to readable field names.
        Dim STRTEMP3 As String = "SELECT pcode,AccName as Party,string1 as city,string2 as ph1, string3 as ph2,string4 as ph3,string5 as Address1,invNo,string6 as add1,string7 as add2,AdjBillno as invnoo,double1 as Linv,AdjBillDate as Invdate,string9 as Lrdate,AdjBillsDate as dueDate,double2 as gross,double3 as paid,ExtraAdjRemarks as remarks,string8 as seriesname FROM temp3"
        ' The left join keeps every collection-detail row even when no money row shares its mno,
        ' leaving the mop fields null there.
        Dim STRRCDETAIL As String = "select invno, mopno,mop,mopdate,mopbank  from rscollectiondetail left join [money] on rscollectiondetail.mno= [money].mno"
        ' WHERE 1=0 returns no rows, but the CInt/CDate/CDbl casts still give the result fixed
        ' column names and types.
        Dim STRSubRep5 As String = "SELECT CInt(0) AS commttno, CDate('01/01/1900') AS commttdate, '' AS invtype, '' AS invno, CDate('01/01/1900') AS invdate, '' AS couriername, '' AS courierno, CDate('01/01/1900') AS courierdate, CDbl(0) AS noofcases FROM company WHERE 1=0"
        Dim STRREPORT As String = ""
        ' The sources are passed in the order company, temp3, collection detail, empty sub-report.
        STRREPORT = STRCOMPANY & "::" & STRTEMP3 & "::" & STRRCDETAIL & "::" & STRSubRep5
        RG_CustomWinPreview(STRREPORT, RptPrint, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Combined statement preview: a fixed three-choice list picks the design, and the layout file
    ''' name follows from it.
    ''' </summary>
    Public Sub RG_SalesAndStockStatementPreview()
        On Error Resume Next
        Dim StrQuery, DateFrom, DateTo, RptDesign, RptPrint As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim MSG As String = String.Empty
        Dim rsComp As New ADODB.Recordset
        StrQuery = "SELECT yearfrom, yearto,prefix From company"
        rsComp.Open(StrQuery, Cn, CursorTypeEnum.adOpenStatic)
        cdt1 = rsComp.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsComp.Fields("yearto").Value
        cdt1.AddDays(+1)
        rsComp.Close()
        ' The dialog's return value is not checked here, so the sub carries on whatever the user
        ' does.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        DateFrom = Format(cdt1, "MM/dd/yyyy")
        DateTo = Format(cdt2, "MM/dd/yyyy")
        ' A literal choice list (mode 1) is shown in place of a table query. The checks below read
        ' rows 1, 2 and 3 as ALL, COMPANY and GROUP.
        StrQuery = "|SL|ALL,COMPANY,GROUP"
        MSG = "Select Invoice Type RPT"
        SK_LoadCusparty(StrQuery, 1, "", "3000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, MSG, "")
        ' RptDesign stays 0 when nothing is ticked.
        RptDesign = 0
        ' The checks run in row order and each later one overwrites the earlier, so with rows 1
        ' and 3 both ticked the design ends as 1.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then RptDesign = 3
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then RptDesign = 2
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then RptDesign = 1
        Dim rptcomp1 As New PmsEssacNet.PmsEssac4
        rptcomp1.RG_PrepareSalesAndStockStatement(ADOStrcnn, CStr(DateFrom), CStr(DateTo), CInt(RptDesign))
        Dim STRCOMPANY As String = "SELECT * FROM company"
        Dim STRTEMP3 As String = "SELECT * FROM temp3"
        Dim strProduct As String = "select * from product"
        Dim STRPARTY As String = "SELECT * FROM party"
        Dim STRREPORT As String = ""
        STRREPORT = STRCOMPANY & "::" & STRTEMP3 & "::" & strProduct & "::" & STRPARTY
        ' The file name comes straight from the design number: 1 gives Group, 2 gives Company and
        ' 3 gives All. It is not passed through CheckRPTFile. With design 0 no branch matches and
        ' RptPrint stays unset.
        If RptDesign = 1 Then
            RptPrint = "Statement-Group.rpt"
        ElseIf RptDesign = 2 Then
            RptPrint = "Statement-Company.rpt"
        ElseIf RptDesign = 3 Then
            RptPrint = "Statement-All.rpt"
        End If
        RG_CustomWinPreview(STRREPORT, RptPrint, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the layout is in WArea\Report_Rpt, either already or after being copied
    ''' there from WArea\Report_Rpt_Dev.
    ''' </summary>
    Public Function CheckRPTFile(ByVal rptFileName As String) As Boolean
        Dim FileRpt As String = String.Empty
        Dim rptfoundResponse As Boolean = False
        FileRpt = WArea & "\Report_Rpt\" & rptFileName
        ' Lookup order: the Report_Rpt folder first, and the Dev folder only when the file is
        ' missing there.
        If Not File.Exists(FileRpt) Then
            FileRpt = WArea & "\Report_Rpt_Dev\" & rptFileName
            If File.Exists(FileRpt) Then
                ' The copy passes overwrite True, so a file that shows up in Report_Rpt between
                ' the check and the copy is replaced.
                File.Copy(WArea & "\Report_Rpt_Dev\" & rptFileName, WArea & "\Report_Rpt\" & rptFileName, True)
                FileRpt = WArea & "\Report_Rpt\" & rptFileName
                ' The result rests on seeing the copied file in place, not on the Dev copy alone.
                If File.Exists(FileRpt) Then rptfoundResponse = True
            End If
        Else
            rptfoundResponse = True
        End If
        Return rptfoundResponse
    End Function

    ''' <summary>
    ''' Same lookup for entry layouts, but the target is WArea itself and the fallback is
    ''' WArea\Entry_Rpt_Dev.
    ''' </summary>
    Public Function CheckRPTFileForEntry(ByVal rptFileName As String) As Boolean
        Dim FileRpt As String = String.Empty
        Dim rptfoundResponse As Boolean = False
        FileRpt = WArea & "\" & rptFileName
        If Not File.Exists(FileRpt) Then
            FileRpt = WArea & "\Entry_Rpt_Dev\" & rptFileName
            If File.Exists(WArea & "\Entry_Rpt_Dev\" & rptFileName) Then
                File.Copy(WArea & "\Entry_Rpt_Dev\" & rptFileName, WArea & "\" & rptFileName, True)
                FileRpt = WArea & "\" & rptFileName
                If File.Exists(FileRpt) Then rptfoundResponse = True
            Else
                Dim MsgTitle As Object
                MsgTitle = "Your file " & rptFileName & " is missing." & vbCr & "Do you want to take this file from server?"
                ' When neither place has the file, the user is asked whether to fetch it from the
                ' server.
                Dim MsgResult As Object = ShowCustomeMsgBoxJK(MsgTitle, "&Yes,&No,", "Install Crystal Report 13 Runtime", "", "2", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                ' A result of 1 starts UpdateRpt13FromServer. The function still returns False on
                ' this path, so a caller that needs the file must check again afterward.
                If MsgResult = 1 Then
                    Dim objRpt13JK As New JK_CrystalConfigurationUpdation
                    objRpt13JK.UpdateRpt13FromServer(False)
                End If
            End If
        Else
            rptfoundResponse = True
        End If
        Return rptfoundResponse
    End Function
End Module
