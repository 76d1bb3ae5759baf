' Builds and previews four register reports that share one flow: read the company year range, ask
' for a date range, let the user pick a print format and check that its report file exists, then
' pass six '::'-joined queries to RG_CustomWinPreview. The routines share state through the
' module-level cdt1 and cdt2, which carry the date range from the company table through the dialog
' into the query and the preview. The form SK_FrmCusparty is also shared: Sk_LoadCusparty fills
' it, and each routine then reads its checkbox and grid. The four subs differ in substance only in
' the RemarksStyle code that picks their list of print formats.
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.drawing.printing
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Module Module3
    ''' <summary>
    ''' Mtable is the date-filtered master table, wrapped in brackets in the query. Dtable is read
    ''' whole, with no filter. Both names are pasted into the SQL text as given.
    ''' </summary>
    Public Sub ar_ReceiptMoneyRegister(Mtable As String, Dtable As String)
        ' On Error Resume Next
        Dim mdate1, mdate2 As Object
        ' Opens one ADO connection that serves both the company lookup and Sk_LoadCusparty, which
        ' receives it as Cn.
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim fdate As String = String.Empty
        Dim tdate As String = String.Empty
        cdt1 = mdate1
        cdt2 = mdate2
        Dim mRsCompany As New ADODB.Recordset
        ' Only the first row of company is read. Its yearfrom and yearto seed cdt1 and cdt2 as the
        ' default range before the date dialog opens.
        Dim Sql As Object = "SELECT yearfrom, yearto,prefix From company"
        mRsCompany.Open(Sql, Cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = CDate(mRsCompany.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(mRsCompany.Fields("yearto").Value)
        cdt1.AddDays(1)
        mRsCompany.Close()

        ' A result of 5 from Get_Dialog ends the sub before any format list or preview is shown.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        ' fdate and tdate are formatted from cdt1 and cdt2 after the dialog returns, so they hold
        ' whatever values those shared variables carry at that point. The month-first pattern
        ' matches the #...# date literal used below, so the 5th of March of some year becomes
        ' #03/05/yyyy#.
        fdate = Format(cdt1, "MM/dd/yyyy")
        tdate = Format(cdt2, "MM/dd/yyyy")
        Dim i As Object
        ' Lists the print formats tagged RemarksStyle 9027. Ordering by val(partynameprintsize)
        ' sorts that column numerically, so "10" comes after "9" instead of before "2".
        Dim StrSql1 As Object = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9027 Order by val(partynameprintsize)"
        Dim StrSql As Object = "Select Print Format RPT"
        ' Fills and shows the SK_FrmCusparty picker with the formats from StrSql1, using the open
        ' connection. StrSql is passed near the end of the argument list and is replaced by the
        ' report queries further down.
        Sk_LoadCusparty(StrSql1, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, StrSql, "")
        ' An unchecked cbCheckReject after the picker returns means nothing is printed.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        Dim Mname As Object = ""
        ' Row 0 is skipped, so scanning starts at row 1. The first row whose column 1 equals 1
        ' supplies the file name from column 3, and later ticked rows are ignored.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                Mname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Exit For
            End If
        Next

        ' CheckRPTFile runs before the empty-name test, so a blank Mname from an unticked grid
        ' reaches CheckRPTFile first. The later Mname = "" exit is only reached when CheckRPTFile
        ' returns True.
        If CheckRPTFile(Mname) = False Then
            MsgBox("File Name: " & Mname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If Mname = "" Then Exit Sub

        SK_FrmCusparty.Close()
        Dim t1, t2, t3, t4, t5, t6 As String
        t1 = String.Empty
        t2 = String.Empty
        t3 = String.Empty
        t4 = String.Empty
        t5 = String.Empty
        t6 = String.Empty
        t1 = "SELECT * FROM company"
        ' Between is inclusive at both ends. Rows are ordered by mdate, and AutoInc breaks ties so
        ' that entries on the same date keep a stable order.
        t2 = "SELECT * FROM [" & Mtable & "] where mdate between #" & fdate & "# and #" & tdate & "# order by mdate,AutoInc"
        t3 = "select * from " & Dtable & ""
        t4 = "select * from District"
        t5 = "select * from Party"
        t6 = "select * from temp3"

        ' The six statements are joined with "::" in a fixed order: company, the filtered master,
        ' the detail table, District, Party and temp3. For example, the string begins "SELECT *
        ' FROM company::SELECT * FROM [" followed by Mtable.
        StrSql = t1 & "::" & t2 & "::" & t3 & "::" & t4 & "::" & t5 & "::" & t6

        ' The chosen report file gets the joined queries, and cdt1 and cdt2 are passed along with
        ' them so the preview receives the same range that built the filter.
        RG_CustomWinPreview(StrSql, Mname, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Follows the same sequence as ar_ReceiptMoneyRegister. Only the RemarksStyle code that
    ''' filters the format list differs.
    ''' </summary>
    Public Sub ar_ReceiptVoucherRegister(Mtable As String, Dtable As String)
        ' On Error Resume Next
        Dim mdate1, mdate2 As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim fdate As String = String.Empty
        Dim tdate As String = String.Empty
        cdt1 = mdate1
        cdt2 = mdate2
        Dim mRsCompany As New ADODB.Recordset
        Dim Sql As Object = "SELECT yearfrom, yearto,prefix From company"
        mRsCompany.Open(Sql, Cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = CDate(mRsCompany.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(mRsCompany.Fields("yearto").Value)
        cdt1.AddDays(1)
        mRsCompany.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        fdate = Format(cdt1, "MM/dd/yyyy")
        tdate = Format(cdt2, "MM/dd/yyyy")
        Dim i As Object
        ' RemarksStyle 9028 limits the picker to this register's print formats.
        Dim StrSql1 As Object = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9028 Order by val(partynameprintsize)"
        Dim StrSql As Object = "Select Print Format RPT"
        Sk_LoadCusparty(StrSql1, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, StrSql, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        Dim Mname As Object = ""
        ' Picks the first ticked row in the same way as the money register, reading the file name
        ' from column 3.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                Mname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Exit For
            End If
        Next

        If CheckRPTFile(Mname) = False Then
            MsgBox("File Name: " & Mname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If Mname = "" Then Exit Sub

        SK_FrmCusparty.Close()
        Dim t1, t2, t3, t4, t5, t6 As Object
        t1 = "SELECT * FROM company"
        ' The master table is again filtered inclusively on mdate between the dialog dates and
        ' ordered by mdate, then AutoInc.
        t2 = "SELECT * FROM [" & Mtable & "] where mdate between #" & fdate & "# and #" & tdate & "# order by mdate,AutoInc"
        t3 = "select * from " & Dtable & ""
        t4 = "select * from District"
        t5 = "select * from Party"
        t6 = "select * from temp3"

        StrSql = t1 & "::" & t2 & "::" & t3 & "::" & t4 & "::" & t5 & "::" & t6

        RG_CustomWinPreview(StrSql, Mname, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Follows the same sequence as the other registers, with the format list filtered by
    ''' RemarksStyle 9029.
    ''' </summary>
    Public Sub ar_ReceiptJournalRegister(Mtable As String, Dtable As String)
        ' On Error Resume Next
        Dim mdate1, mdate2 As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim fdate As String = String.Empty
        Dim tdate As String = String.Empty
        cdt1 = mdate1
        cdt2 = mdate2
        Dim mRsCompany As New ADODB.Recordset
        Dim Sql As Object = "SELECT yearfrom, yearto,prefix From company"
        mRsCompany.Open(Sql, Cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = CDate(mRsCompany.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(mRsCompany.Fields("yearto").Value)
        cdt1.AddDays(1)
        mRsCompany.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        fdate = Format(cdt1, "MM/dd/yyyy")
        tdate = Format(cdt2, "MM/dd/yyyy")
        Dim i As Object
        ' RemarksStyle 9029 selects this register's formats, ordered numerically by
        ' partynameprintsize.
        Dim StrSql1 As Object = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9029 Order by val(partynameprintsize)"
        Dim StrSql As Object = "Select Print Format RPT"
        Sk_LoadCusparty(StrSql1, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, StrSql, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        Dim Mname As Object = ""
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                Mname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Exit For
            End If
        Next

        ' The missing-file message closes and disposes the picker before exiting. The normal path
        ' only closes it.
        If CheckRPTFile(Mname) = False Then
            MsgBox("File Name: " & Mname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If Mname = "" Then Exit Sub

        SK_FrmCusparty.Close()
        Dim t1, t2, t3, t4, t5, t6 As Object
        t1 = "SELECT * FROM company"
        t2 = "SELECT * FROM [" & Mtable & "] where mdate between #" & fdate & "# and #" & tdate & "# order by mdate,AutoInc"
        t3 = "select * from " & Dtable & ""
        t4 = "select * from District"
        t5 = "select * from Party"
        t6 = "select * from temp3"

        ' The queries are joined in the same fixed order as in the other registers, so the report
        ' file can rely on the same positions.
        StrSql = t1 & "::" & t2 & "::" & t3 & "::" & t4 & "::" & t5 & "::" & t6

        RG_CustomWinPreview(StrSql, Mname, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Follows the same sequence as the other registers, with the format list filtered by
    ''' RemarksStyle 9030.
    ''' </summary>
    Public Sub ar_ReceiptMJournalRegister(Mtable As String, Dtable As String)
        ' On Error Resume Next
        Dim mdate1, mdate2 As Object
        Dim Cn As New ADODB.Connection
        Cn.Open(ADOStrcnn)
        Dim fdate As String = String.Empty
        Dim tdate As String = String.Empty
        cdt1 = mdate1
        cdt2 = mdate2
        Dim mRsCompany As New ADODB.Recordset
        Dim Sql As Object = "SELECT yearfrom, yearto,prefix From company"
        mRsCompany.Open(Sql, Cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = CDate(mRsCompany.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(mRsCompany.Fields("yearto").Value)
        cdt1.AddDays(1)
        mRsCompany.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        fdate = Format(cdt1, "MM/dd/yyyy")
        tdate = Format(cdt2, "MM/dd/yyyy")
        Dim i As Object
        ' RemarksStyle 9030 selects this register's formats from DistributionParameter.
        Dim StrSql1 As Object = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9030 Order by val(partynameprintsize)"
        Dim StrSql As Object = "Select Print Format RPT"
        Sk_LoadCusparty(StrSql1, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, Cn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, StrSql, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If

        Dim Mname As Object = ""
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                Mname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Exit For
            End If
        Next

        If CheckRPTFile(Mname) = False Then
            MsgBox("File Name: " & Mname & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        ' This empty-name exit is reached only when CheckRPTFile has already accepted Mname.
        If Mname = "" Then Exit Sub

        SK_FrmCusparty.Close()
        Dim t1, t2, t3, t4, t5, t6 As Object
        t1 = "SELECT * FROM company"
        t2 = "SELECT * FROM [" & Mtable & "] where mdate between #" & fdate & "# and #" & tdate & "# order by mdate,AutoInc"
        t3 = "select * from " & Dtable & ""
        t4 = "select * from District"
        t5 = "select * from Party"
        t6 = "select * from temp3"

        ' The six queries are joined with "::" as in the other registers, with the master and
        ' detail tables supplied by the caller.
        StrSql = t1 & "::" & t2 & "::" & t3 & "::" & t4 & "::" & t5 & "::" & t6

        ' The preview receives the file chosen in the picker and the range held in cdt1 and cdt2.
        RG_CustomWinPreview(StrSql, Mname, cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()
    End Sub
End Module
