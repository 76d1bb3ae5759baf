' Builds and launches an income and expense graph for either month-wise or HQtr-wise figures. Each
' routine reads the financial year bounds from the company table into the shared cdt1/cdt2, lets
' the date-range dialog run, and formats both dates month-first for the graph call. The routines
' then reuse the SK_FrmCusparty selection form to pick the report type, a district, or a
' print-format file, reading choices from its grid. The collected values, in both string and date
' form, go to RG_PrepareIncomeExpenceGraph.
Imports ADODB
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Module Module3


    ''' <summary>
    ''' Combined entry point that asks for month-wise or HQtr-wise, asks for a district only in the
    ''' HQtr case, and passes no print-format file to the graph routine.
    ''' </summary>
    Public Sub RG_MonthlyIncomeExpenceChart()

        ' Any failing statement is skipped and the routine carries on, so an empty company table
        ' or a missing grid cell leaves earlier values in place instead of stopping the report.
        On Error Resume Next

        Dim I As Integer

        Dim MQry As String
        Dim t_heading As String
        Dim t_col As String
        Dim t_sqL As String
        Dim t_colsize As String
        Dim t_colstatus As String

        Dim Dat As New ADODB.Connection
        Dat.Open(ADOStrcnn)
        Dim rs As New ADODB.Recordset
        Dim FYearFrom As String = String.Empty
        Dim FyearTo As String = String.Empty
        Dim Prefix As String = String.Empty
        Dim rssql As String = String.Empty
        Dim Check_SQL As String = String.Empty
        Dim SSFDT As String = String.Empty
        Dim SSTDT As String = String.Empty

        ' Only the first company row is read; yearfrom and yearto seed the module-level cdt1 and
        ' cdt2 before the dialog runs.
        rssql = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(rssql, Dat, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs("yearto").Value
        cdt1.AddDays(1)

        rs.Close()

        ' A dialog result of 5 cancels the report before any selection form opens.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        Else

        End If

        ' Formatted only after the dialog returns, so the strings hold cdt1 and cdt2 as they stand
        ' at that point.
        SSFDT = Format(cdt1, "MM/dd/yyyy")
        SSTDT = Format(cdt2, "MM/dd/yyyy")
        ' Two fixed choices are listed, so grid row 1 is "MONTH WISE" and row 2 is "HQtr WISE",
        ' which is how the rows are mapped below.
        MQry = "|SL|MONTH WISE,HQtr WISE"
        t_col = "Select type"
        t_heading = "3000"
        t_colsize = "1"
        t_colstatus = "2"
        t_sqL = "Select Month Or HQtr Wise RPT"
        Call Sk_LoadCusparty(MQry, 1, t_col, t_heading, t_colsize, Val(t_colstatus), Dat,
                                    0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0,
                                    "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, t_sqL, "")
        ' A checked cbCheckReject is taken as the user confirming the selection; otherwise nothing
        ' is built.
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            Dim MReport As Integer = 0
            ' Column 1 holds the selection flag. Row 1 flagged gives MReport 1, row 2 flagged
            ' gives 2, and neither flagged leaves 0.
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
                MReport = 1
            ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
                MReport = 2
            End If
            Dim HQTRCode As Integer = 0
            Dim HQTRname As String
            ' The type form is closed first because the same SK_FrmCusparty instance is reloaded
            ' with the district list.
            If MReport = 2 Then
                SK_FrmCusparty.Close()
                MQry = "select districtname,districtno from district"
                t_col = "HQtr,NO"
                t_heading = "3000,1000"
                t_colsize = "1,1"
                t_colstatus = "2"
                t_sqL = "Select HQtr Wise RPT"
                Call Sk_LoadCusparty(MQry, 0, t_col, t_heading, t_colsize, Val(t_colstatus), Dat,
                       0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                       Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0,
                       "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, t_sqL, "")
                If SK_FrmCusparty.cbCheckReject.Checked = True Then
                    ' A grid with only its header row means there are no districts to choose, so
                    ' the report stops.
                    If SK_FrmCusparty.MSHFlexGrid1.Rows <= 1 Then
                        Exit Sub
                    End If
                    ' Column 2 holds districtname and column 3 holds districtno. The loop does not
                    ' stop early, so when rows 2 and 4 are both flagged, the code and name come
                    ' from row 4.
                    For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1)) = 1 Then
                            HQTRCode = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3))
                            HQTRname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2)
                        End If
                    Next
                End If
            End If


            ' For a month-wise run, HQTRCode stays 0; no print-format file is passed in either
            ' case.
            RG_PrepareIncomeExpenceGraph(MReport, HQTRCode, HQTRname, Nothing, SSFDT, SSTDT, cdt1, cdt2)

            SK_FrmCusparty.Close()
        Else

        End If




    End Sub

    ''' <summary>
    ''' Month-wise variant. It skips the type choice and instead asks for a print-format file, which
    ''' must exist before the graph is built.
    ''' </summary>
    Public Sub RG_MonthlyIncomeExpenceChartMonth()

        Dim RI As Integer

        Dim Query As String

        Dim TReportFile As String

        Dim Temp As String

        Dim Dat As New ADODB.Connection
        Dat.Open(ADOStrcnn)
        Dim rs As New ADODB.Recordset
        Dim FYearFrom As String = String.Empty
        Dim FyearTo As String = String.Empty
        Dim Prefix As String = String.Empty
        Dim rssql As String = String.Empty
        Dim Check_SQL As String = String.Empty
        Dim SSFDT As String = String.Empty
        Dim SSTDT As String = String.Empty

        rssql = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(rssql, Dat, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs("yearto").Value
        cdt1.AddDays(1)
        rs.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        Else

        End If

        SSFDT = Format(cdt1, "MM/dd/yyyy")
        SSTDT = Format(cdt2, "MM/dd/yyyy")
        ' Print formats are rows of DistributionParameter marked with RemarksStyle 9022. Grid
        ' column 3 receives HeadLine10, used as the report file name.
        Query = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9022 Order by val(partynameprintsize)"
        Temp = "Select Print Format RPT"
        Call Sk_LoadCusparty(Query, 0, "SELECT PRINT FORMAT,FILE NAME", "4000", "1", 2,
                   Dat, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing,
                   Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                   Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0,
                   0, 0, False, 0, "1:N", False, 0, "1:N",
                   False, 0, "1:N", False, 0, "1:N", Nothing, Nothing,
                   Nothing, Nothing, Temp, "")
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            TReportFile = ""
            ' Stops at the first flagged row, so only one format is taken even if several are
            ' ticked.
            For RI = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(RI, 1)) = 1 Then
                    TReportFile = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(RI, 3)
                    Exit For
                End If
            Next
            ' A missing file shows a message, then closes and disposes the form before leaving, so
            ' no stale form stays open.
            If CheckRPTFile(TReportFile) = False Then
                MsgBox("File Name: " & TReportFile & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
                SK_FrmCusparty.Close()
                SK_FrmCusparty.Dispose()
                Exit Sub
            End If
        End If
        ' Reached with an empty name when the user did not confirm or ticked no row, so nothing is
        ' built.
        If TReportFile = "" Then
            Exit Sub
        End If
        ' Report type 1 with no district selects the month-wise graph.
        RG_PrepareIncomeExpenceGraph(1, Nothing, Nothing, TReportFile, SSFDT, SSTDT, cdt1, cdt2)

        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' HQtr-wise variant, which picks a district and then a print format from RemarksStyle 9023.
    ''' </summary>
    Public Sub RG_MonthlyIncomeExpenceChartHqtr()
        ' Errors are skipped here too, so a failed form or grid access does not stop the remaining
        ' steps.
        On Error Resume Next

        Dim RI As Integer
        Dim I As Integer

        Dim Query As String
        Dim MQry As String
        Dim t_heading As String
        Dim t_col As String
        Dim t_sqL As String
        Dim t_colsize As String
        Dim t_colstatus As String

        Dim TReportFile As String

        Dim Temp As String

        Dim Dat As New ADODB.Connection
        Dat.Open(ADOStrcnn)
        Dim rs As New ADODB.Recordset
        Dim FYearFrom As String = String.Empty
        Dim FyearTo As String = String.Empty
        Dim Prefix As String = String.Empty
        Dim rssql As String = String.Empty
        Dim Check_SQL As String = String.Empty
        Dim SSFDT As String = String.Empty
        Dim SSTDT As String = String.Empty

        rssql = "SELECT yearfrom, yearto,prefix From company"
        rs.Open(rssql, Dat, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rs("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rs("yearto").Value
        cdt1.AddDays(1)

        rs.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
            Exit Sub
        Else

        End If

        SSFDT = Format(cdt1, "MM/dd/yyyy")
        SSTDT = Format(cdt2, "MM/dd/yyyy")

        t_col = "Select type"
        t_heading = "3000"
        t_colsize = "1"
        t_colstatus = "2"
        t_sqL = "Select Month Or HQtr Wise RPT"
        Dim MReport As Integer = 0
        ' The grid is read before this routine loads any list, so MReport depends on what
        ' SK_FrmCusparty already holds. MReport becomes 2 only if row 2, column 1 is 1; otherwise
        ' the district step is skipped.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) <> 1 Then
        Else
            MReport = 2
        End If
        Dim HQTRCode As Integer = 0
        Dim HQTRname As String
        If MReport = 2 Then

            MQry = "select districtname,districtno from district"
            t_col = "HQtr,NO"
            t_heading = "3000,1000"
            t_colsize = "1,1"
            t_colstatus = "2"
            t_sqL = "Select HQtr Wise RPT"
            Call Sk_LoadCusparty(MQry, 0, t_col, t_heading, t_colsize, Val(t_colstatus), Dat,
                   0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                   Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0,
                   "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, t_sqL, "")
            If SK_FrmCusparty.cbCheckReject.Checked = True Then
                If SK_FrmCusparty.MSHFlexGrid1.Rows <= 1 Then
                    Exit Sub
                End If
                ' As in the combined routine, the last flagged district row wins.
                For I = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 1)) = 1 Then
                        HQTRCode = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 3))
                        HQTRname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2)
                    End If
                Next
            End If
        End If
        ' Closed so the same form can be reloaded with the print-format list.
        SK_FrmCusparty.Close()
        Query = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9023 Order by val(partynameprintsize)"
        Temp = "Select Print Format RPT"
        Call Sk_LoadCusparty(Query, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2,
                            Dat, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing,
                            Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                            Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0,
                            0, 0, False, 0, "1:N", False, 0, "1:N",
                            False, 0, "1:N", False, 0, "1:N", Nothing, Nothing,
                            Nothing, Nothing, Temp, "")
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            TReportFile = ""
            ' Unlike the month-wise variant, there is no early exit, so the last ticked format row
            ' supplies the file name.
            For RI = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(RI, 1)) = 1 Then
                    TReportFile = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(RI, 3)
                End If
            Next
            If CheckRPTFile(TReportFile) = False Then
                MsgBox("File Name: " & TReportFile & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
                SK_FrmCusparty.Close()
                SK_FrmCusparty.Dispose()
                Exit Sub
            End If
        End If
        ' An empty name means the user did not confirm or chose no format, so the graph call is
        ' skipped.
        If TReportFile = "" Then
            Exit Sub
        End If
        SK_FrmCusparty.Close()
        ' Report type 2 is always passed here, even when the district step was skipped and
        ' HQTRCode is still 0.
        RG_PrepareIncomeExpenceGraph(2, HQTRCode, HQTRname, TReportFile, SSFDT, SSTDT, cdt1, cdt2)
    End Sub


End Module
