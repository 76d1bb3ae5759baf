' Builds a group ledger detail report in the grid on Form11, using one ADO connection.
' GroupLedger_main first settles the report period, taking it either from the company year or from
' the passed dates. It then runs two pick lists in turn: group accounts, then the parties in the
' chosen groups. Each list yields a comma-separated code list. It lays out a ten-column grid and
' hands each chosen group to GroupVLedger, GroupV2Ledger or GroupLedger by group number, passing
' the grid row index through every call. Finally it pushes the settings onto DispStack/DispRecord.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Partial Module Module2
    ''' <summary>
    ''' Parameters are ByRef, so cddt1 and cddt2 return the period actually used and DispStack comes
    ''' back advanced. Because errors resume at the next statement, a failing query or grid access
    ''' does not stop the report; later steps run with whatever values were left behind.
    ''' </summary>
    Public Sub GroupLedger_main(ByRef Form11 As Object, ByRef constring As String, ByRef UseReportDateUniv As Object, ByRef cddt1 As Object, ByRef cddt2 As Object, ByRef DispStack As Object, ByRef DispRecord As Object, ByRef LoginOperator As Object, Optional ByRef RptMenuPath As String = "", Optional ByRef RptLegend As String = "")
        'DispRecord (DispStack, 0)= Menu Name
        'DispRecord (DispStack, 3)= cdt1
        'DispRecord (DispStack, 4)= cdt2
        On Error Resume Next
        Dim i As Integer, sqlquery As String
        Dim total As Integer, j As Integer, K1 As Integer, K2 As Integer
        Dim id_Renamed As Object
        Dim CrCode, DateDiff, SubstDateDiff As String
        Dim code1, code2, prcode, p2t2, p2t1, periodcode1, periodcode2 As String
        Dim p1t1, p1t2, p1t2Eq, dbal, cbal, rbal, cbalEq, dbalEq, rbalEq As String
        Dim dbal1, dbal2, cbal1, cbal2, rbal1, rbal2 As String
        Dim fdate1, fdate2 As String, dfdate1, dfdate2 As Date
        Dim pctype, pname As String
        Dim key2 As String
        Dim dbal1Eq, dbal2Eq, cbal1Eq, cbal2Eq, rbal1Eq, rbal2Eq As Double
        Dim fd1 As Boolean
        Dim dfd1, dfd2 As String
        Dim cat As String
        '--------------------------

        Dim bt As ADODB.Connection 'variable declaration
        Dim BT2 As ADODB.Recordset 'variable declaration
        ' This one connection serves the company query, both pick lists and the group loop, and it
        ' is closed only after the loop finishes.
        bt = New ADODB.Connection
        bt.Open(constring) 'conn
        cdt1 = cddt1
        cdt2 = cddt2
        Dim BT3 As ADODB.Recordset
        BT3 = New ADODB.Recordset
        Dim LastFinYear, LastFinMonth, LastFinDate, LastFinDate1 As String
        Dim lastendYear As String
        Dim lastendBYear As String
        Dim lastfinyearfrom As String
        Dim lastfinyearto As String
        Dim lastfincategory, lastmonthname As String
        Dim lastfinmonth1 As String
        Dim LastFinDate2 As String
        Dim extDate As Date
        ' When the universal report date is off, the period comes from the company year: the start
        ' is one day before yearfrom and the end is one day after yearto. The date-range dialog is
        ' then offered, and a result of 5 abandons the report.
        If UseReportDateUniv = False Then 'fetch date from company table
            sqlquery = "SELECT yearfrom, yearto,prefix From company"
            BT3.Open(sqlquery, bt, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cdt1 = CDate(BT3.Fields("yearfrom").Value).AddDays(-1)
            cdt2 = CDate(BT3.Fields("yearto").Value).AddDays(1)
            extDate = CDate(BT3.Fields("yearfrom").Value).AddDays(-1)
            BT3.Close()
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                Exit Sub
            End If
        Else
            ' With the universal date on, the dialog appears only when a passed date is not a date
            ' or is the bare midnight value. Otherwise the passed period is used unchanged.
            If (Not IsDate(cdt1) Or cdt1 = "12:00:00 AM") Or (Not IsDate(cdt2) Or cdt2 = "12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                    Exit Sub
                End If
            End If
        End If
        ' The ledger routines receive these month-first strings as fdate1/fdate2. Writing cddt1
        ' and cddt2 back lets the caller see any period chosen in the dialog.
        fdate1 = Format(cdt1, "MM/dd/yyyy")
        fdate2 = Format(cdt2, "MM/dd/yyyy")
        cddt1 = cdt1
        cddt2 = cdt2
        'end period date settings
        sqlquery = "select groupname,groupaccno from groupaccount order by groupname"
        Dim cols, cwid, cali, tit, twid, tali As String
        cols = "GROUP NAME, GROUP NO"
        cwid = "1,1"
        cali = "3500,2000"
        ' The picker's second list offers the three entries after the last bar. The row ticked
        ' there becomes mG2row below.
        tit = "|SL|ALL,Dr Only,Cr Only"

        Call Sk_LoadCusparty(sqlquery, 0, cols, cali, cwid, 1, bt, 0, "", "", tit, 1, "SELECT TYPE", "2000", "1", 2, bt, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Dim accTypeCount As Integer
        accTypeCount = 0
        ' A grid with only its header row means there are no groups to choose, so the report
        ' stops.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' Column 1 holds the tick (1 when chosen) and column 3 holds the group number. Ticked
        ' numbers are joined with commas; for example, ticking groups 4 and 9 gives code1 = "4,9"
        ' for the IN clauses later.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                If code1 = "" Then
                    code1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    code1 = code1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
                K1 = K1 + 1
                accTypeCount = accTypeCount + 1
            End If
        Next
        ' Ticking nothing is taken as every listed group, so all rows are joined instead.
        If accTypeCount = 0 Then
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If code1 = "" Then
                    code1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    code1 = code1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
                K1 = K1 + 1
            Next
        End If
        Dim mG2row As Integer
        '1st time account type selection
        Dim z1 As String ' group accounts description seperated by ,
        Dim arrHead(12)
        ' Rows 1 to 3 of the second grid match ALL, Dr Only and Cr Only. Row 1 wins over row 2,
        ' and any other case, including no tick at all, yields 3.
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            mG2row = 1
        ElseIf SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(2, 1) = 1 Then
            mG2row = 2
        Else
            mG2row = 3
        End If
        ' The picker is closed only after both of its grids have been read, since they are the
        ' source of code1 and mG2row.
        SK_FrmCusparty.Close()
        ' The party list is limited to the chosen groups through code1. code2 is built from it the
        ' same way and likewise falls back to every listed party when none is ticked.
        sqlquery = "SELECT party.pname, party.pcode FROM party WHERE party.accountTYPE IN(" & code1 & ") ORDER BY pname"
        cols = "PARTY NAME, PARTY NO"
        cwid = "1,1"
        cali = "3500,2000"
        Call Sk_LoadCusparty(sqlquery, 0, cols, cali, cwid, 1, bt, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        accTypeCount = 0
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                If code2 = "" Then
                    code2 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    code2 = code2 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
                K1 = K1 + 1
                accTypeCount = accTypeCount + 1
            End If
        Next
        If accTypeCount = 0 Then
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If code2 = "" Then
                    code2 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Else
                    code2 = code2 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                End If
                K1 = K1 + 1
            Next
        End If
        'header of the report
        'start creating flex
        Dim cols1 As Integer
        cols1 = 10
        Call Form11Clear(Nothing)
        ' Row 0 takes the headings and group output starts at row 2, which K2 tracks from here on.
        Form11.MSHFlexGrid1.Rows = 3
        Form11.MSHFlexGrid1.set_Cols(cols1)
        Form11.MSHFlexGrid1.FixedCols = 0

        Form11.Text = "GROUP LEDGER DETAIL"
        Form11.Label3.Text = "Group Ledger Detail-  " & LTrim(RTrim(prcode)) & " From: " & Format(cdt1, "dd, MMM.yyyy") & Space(5) & " To: " & Format(cdt2, "dd,MMM.yyyy")
        arrHead(1) = "Date"
        arrHead(2) = "Particulars"
        arrHead(3) = "No."
        arrHead(4) = "Debit Amt."
        arrHead(5) = "Credit Amt."
        arrHead(6) = "Balance "
        arrHead(7) = "Narration"
        arrHead(8) = "INT RATE %"
        arrHead(9) = "INST AMT"
        arrHead(10) = "DUE AMT"
        ' arrHead is filled from index 1, so column i shows arrHead(i + 1) and all ten headings
        ' land in columns 0 to 9.
        For i = 0 To cols1 - 1
            Form11.MSHFlexGrid1.set_TextMatrix(0, i, arrHead(i + 1))
        Next
        Form11.MSHFlexGrid1.set_ColAlignment(0, 1)
        Form11.MSHFlexGrid1.set_ColAlignment(1, 1)
        Form11.MSHFlexGrid1.set_ColAlignment(2, 1)
        Form11.MSHFlexGrid1.set_ColAlignment(3, 7)
        Form11.MSHFlexGrid1.set_ColAlignment(4, 7)
        Form11.MSHFlexGrid1.set_ColAlignment(5, 7)
        Form11.MSHFlexGrid1.set_ColAlignment(6, 1)
        Form11.MSHFlexGrid1.set_ColWidth(0, 1500)
        Form11.MSHFlexGrid1.set_ColWidth(1, 3500)
        Form11.MSHFlexGrid1.set_ColWidth(3, 2000)
        Form11.MSHFlexGrid1.set_ColWidth(4, 2000)
        Form11.MSHFlexGrid1.set_ColWidth(5, 2000)
        Form11.MSHFlexGrid1.set_ColWidth(6, 3000)
        Form11.MSHFlexGrid1.set_ColWidth(7, 1500)
        Form11.MSHFlexGrid1.set_ColWidth(8, 2000)
        Form11.MSHFlexGrid1.set_ColWidth(9, 2000)
        Form11.Show()
        K2 = 2
        ' Only the chosen groups are read back, in name order, to drive the report.
        sqlquery = "select groupname,groupaccno from groupaccount WHERE groupaccno IN (" & code1 & ") order by groupname"

        BT2 = New ADODB.Recordset
        BT2.Open(sqlquery, bt, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If BT2.RecordCount > 0 Then
            BT2.MoveFirst()
        End If
        Dim Sk_KEY As String
        Dim SkTotal As Integer
        Dim SkCount As Integer
        Sk_KEY = ""
        SkTotal = BT2.RecordCount
        Dim ReportTitle As String
        Dim ReturnValue As Object
        ' One pass per group: the record's AbsolutePosition serves as the progress count against
        ' the total record count.
        While BT2.EOF = False
            j = BT2.AbsolutePosition
            SkCount = j
            ReportTitle = "Group Ledger Detail From " & cdt1 & " To " & cdt2
            Call Sk_ShowProgressWnd(SkTotal, SkCount, "Please Wait !!! Preparing Report.....", ReportTitle, Nothing, True, 1, 6, "&H8000000F")
            Sk_KEY = "Gathering Information....."
            ReturnValue = Sk_SetProgress(Sk_KEY, SkTotal, SkCount, True)
            ' A positive result from Sk_SetProgress means the run was cancelled; the sub hides the
            ' window and leaves without adding a DispRecord entry.
            If Val(ReturnValue) > 0 Then
                Call Sk_HideProgressWnd()
                Exit Sub
            End If

            ' Each group adds one row, and the group name is written in yellow in column 1 of row
            ' K2.
            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1 'GRID ROWS + 1
            Form11.MSHFlexGrid1.Row = K2  ' GRID ROW POSITION
            Form11.MSHFlexGrid1.Col = 1
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow
            'end creating flex
            Form11.MSHFlexGrid1.set_TextMatrix(K2, 1, BT2.Fields.Item("groupname").Value)

            CrCode = BT2.Fields.Item("groupaccno").Value
            ' Groups 12 and 13 go to GroupVLedger, group 20 to GroupV2Ledger and all others to
            ' GroupLedger. Each call receives the period, the group number, the current row, the
            ' Dr/Cr choice and the party list. K2 is replaced by the value the call returns, so
            ' the next group's heading is written at that row.
            If BT2.Fields.Item("groupaccno").Value = 12 Or BT2.Fields.Item("groupaccno").Value = 13 Then
                K2 = GroupVLedger(Form11, constring, UseReportDateUniv, fdate1, fdate2, cdt1, cdt2, CrCode, K2, mG2row, code2, LoginOperator, RptMenuPath, RptLegend)

            ElseIf BT2.Fields.Item("groupaccno").Value = 20 Then
                K2 = GroupV2Ledger(Form11, constring, UseReportDateUniv, fdate1, fdate2, cdt1, cdt2, CrCode, K2, mG2row, code2, LoginOperator, RptMenuPath, RptLegend)
            Else
                K2 = GroupLedger(Form11, constring, UseReportDateUniv, fdate1, fdate2, cdt1, cdt2, CrCode, K2, mG2row, code2, LoginOperator, RptMenuPath, RptLegend)
            End If
            BT2.MoveNext()
        End While
        Call Sk_HideProgressWnd()

        bt.Close()
        SK_FrmCusparty.Close()
        ' DispStack is advanced first, so the new entry sits one slot above the previous one. It
        ' stores the menu name, id_Renamed, the connection string and both dates, and slots 5 to 7
        ' hold the month-first strings and mG2row.
        DispStack = DispStack + 1 : DispRecord(DispStack, 0) = "Group Ledger Detail" : DispRecord(DispStack, 1) = id_Renamed : DispRecord(DispStack, 2) = constring : DispRecord(DispStack, 3) = CStr(cdt1) : DispRecord(DispStack, 4) = CStr(cdt2)
        DispRecord(DispStack, 5) = fdate1 : DispRecord(DispStack, 6) = fdate2
        DispRecord(DispStack, 7) = CStr(mG2row)
    End Sub
End Module
