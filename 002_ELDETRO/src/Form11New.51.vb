Option Strict Off
Option Explicit On
Imports System.Math
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    Public Sub DailyChekListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DailyChekListToolStripMenuItem.Click
        ' With this in force, a failing statement is skipped and the next one runs. If the report
        ' call fails, the copy and date steps below still run on whatever retval2 and DispRecord
        ' already hold.
        On Error Resume Next '*****VERY VERY IMPORTANT NOTE :: ON ERROR RESUME NEXT NOT ACTED IF THERE IS ANY FUNCTION DECLARES
        'BY USER PLEASE CAUTION WHILE NOTICING THE ABOVE STATEMENT,ITS PARENT FUNCTION SHOULD NOT HAVE VALUE
        'IN PAREMETER TO AVOID ACCIDENTAL DISPLAY OF RUNTIME ERROR INSTED OF AUTO JUMPING TO NEXT STATEMENT
        Dim k As Object
        Dim ResultArray As Object
        Dim j As Object
        Dim CDate1 As Date
        Dim CDate2 As Date
        ' The report starts from the shared range and may move it, so the locals are read back
        ' from DispRecord below.
        CDate1 = cdt1
        CDate2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim Clone1 As New Form11New
        Dim Clone2 As New Form11New
        If NewWinFlag > 0 Then
            ' From here both names refer to the same new form. The report fills it, focus goes to
            ' it, and JK_SettingDisplayBoard gets it, all on one window.
            Clone1 = Clone2
            retval2 = obj.SK_DailyStatusReport_Main(Clone1, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            ' The returned 2-D array is copied cell by cell using its own bounds in both
            ' dimensions, so DispRecord must be at least that large in each. Cells outside it fail
            ' and are skipped.
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            Clone2.MSHFlexGrid1.Focus()
        Else
            ' Only when this window is reused are Extra1Clear called and the combos hidden; a new
            ' window starts as a new instance.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_DailyStatusReport_Main(Me, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" of the result is the new top of the display stack. It is stored as DispStack
        ' and is also the row whose column 0 carries the date locator.
        DispStack = retval2.Item("1")
        Dim MyRecord As Integer
        MyRecord = retval2.Item("1")
        Dim splitFields() As String
        ' Column 0 of row DispStack holds fields joined by "|PMS|". Field 1 is the column of the
        ' range start date, the end date is in the next column, and field 2 is the row holding
        ' both. For "a|PMS|4|PMS|7" the dates come from DispRecord(7, 4) and DispRecord(7, 5).
        splitFields = Split(DispRecord(MyRecord, 0), "|PMS|")
        MyRecord = Val(splitFields(2))
        CDate1 = DispRecord(MyRecord, splitFields(1))
        ' Under Option Strict Off, the text field plus 1 is added as a number, so "4" + 1 gives
        ' column 5, not "41".
        CDate2 = DispRecord(MyRecord, splitFields(1) + 1)
        ' The shared range is replaced by the dates the report stored, so the next report opens on
        ' them.
        cdt1 = CDate1
        cdt2 = CDate2
        ' IIf evaluates both arguments; the board is set on whichever form the report filled.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Clone1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same steps as the daily status report, for the monthly expense report.
    ''' </summary>
    Public Sub ExpenceMonthlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpenceMonthlyToolStripMenuItem.Click
        On Error Resume Next '*****VERY VERY IMPORTANT NOTE :: ON ERROR RESUME NEXT NOT ACTED IF THERE IS ANY FUNCTION DECLARES
        'BY USER PLEASE CAUTION WHILE NOTICING THE ABOVE STATEMENT,ITS PARENT FUNCTION SHOULD NOT HAVE VALUE
        'IN PAREMETER TO AVOID ACCIDENTAL DISPLAY OF RUNTIME ERROR INSTED OF AUTO JUMPING TO NEXT STATEMENT
        Dim k As Object
        Dim ResultArray As Object
        Dim j As Object
        Dim CDate1 As Date
        Dim CDate2 As Date
        CDate1 = cdt1
        CDate2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim Clone1 As New Form11New
        Dim Clone2 As New Form11New
        If NewWinFlag > 0 Then
            Clone1 = Clone2
            retval2 = obj.SK_ExpenseReport_NOV2009_Main(Clone1, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            Clone2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_ExpenseReport_NOV2009_Main(Me, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim MyRecord As Integer
        MyRecord = retval2.Item("1")
        Dim splitFields() As String
        splitFields = Split(DispRecord(MyRecord, 0), "|PMS|")
        MyRecord = Val(splitFields(2))
        CDate1 = DispRecord(MyRecord, splitFields(1))
        CDate2 = DispRecord(MyRecord, splitFields(1) + 1)
        cdt1 = CDate1
        cdt2 = CDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Clone1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same steps as the daily status report, for the datewise record statistics.
    ''' </summary>
    Public Sub RecordStatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecordStatisticsToolStripMenuItem.Click
        On Error Resume Next '*****VERY VERY IMPORTANT NOTE :: ON ERROR RESUME NEXT NOT ACTED IF THERE IS ANY FUNCTION DECLARES
        'BY USER PLEASE CAUTION WHILE NOTICING THE ABOVE STATEMENT,ITS PARENT FUNCTION SHOULD NOT HAVE VALUE
        'IN PAREMETER TO AVOID ACCIDENTAL DISPLAY OF RUNTIME ERROR INSTED OF AUTO JUMPING TO NEXT STATEMENT
        Dim k As Object
        Dim ResultArray As Object
        Dim j As Object
        Dim CDate1 As Date
        Dim CDate2 As Date
        CDate1 = cdt1
        CDate2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim Clone1 As New Form11New
        Dim Clone2 As New Form11New
        If NewWinFlag > 0 Then
            Clone1 = Clone2
            retval2 = obj.SK_StatReportDatewise_main(Clone1, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            Clone2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_StatReportDatewise_main(Me, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim MyRecord As Integer
        MyRecord = retval2.Item("1")
        Dim splitFields() As String
        splitFields = Split(DispRecord(MyRecord, 0), "|PMS|")
        MyRecord = Val(splitFields(2))
        CDate1 = DispRecord(MyRecord, splitFields(1))
        CDate2 = DispRecord(MyRecord, splitFields(1) + 1)
        cdt1 = CDate1
        cdt2 = CDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Clone1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same steps as the daily status report, for interest on overdue sales balances.
    ''' </summary>
    Public Sub OutstandingInterestCalculationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutstandingInterestCalculationToolStripMenuItem.Click
        On Error Resume Next '*****VERY VERY IMPORTANT NOTE :: ON ERROR RESUME NEXT NOT ACTED IF THERE IS ANY FUNCTION DECLARES
        'BY USER PLEASE CAUTION WHILE NOTICING THE ABOVE STATEMENT,ITS PARENT FUNCTION SHOULD NOT HAVE VALUE
        'IN PAREMETER TO AVOID ACCIDENTAL DISPLAY OF RUNTIME ERROR INSTED OF AUTO JUMPING TO NEXT STATEMENT
        Dim k As Object
        Dim ResultArray As Object
        Dim j As Object
        Dim CDate1 As Date
        Dim CDate2 As Date
        CDate1 = cdt1
        CDate2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim Clone1 As New Form11New
        Dim Clone2 As New Form11New
        If NewWinFlag > 0 Then
            Clone1 = Clone2
            retval2 = obj.NK_interest_DueDate_Main(Clone1, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            Clone2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.NK_interest_DueDate_Main(Me, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim MyRecord As Integer
        MyRecord = retval2.Item("1")
        Dim splitFields() As String
        splitFields = Split(DispRecord(MyRecord, 0), "|PMS|")
        MyRecord = Val(splitFields(2))
        CDate1 = DispRecord(MyRecord, splitFields(1))
        CDate2 = DispRecord(MyRecord, splitFields(1) + 1)
        cdt1 = CDate1
        cdt2 = CDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Clone1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same steps as the daily status report, for interest on overdue purchase balances.
    ''' </summary>
    Public Sub PurchaseOutstandingInterestCalculationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseOutstandingInterestCalculationToolStripMenuItem.Click
        On Error Resume Next '*****VERY VERY IMPORTANT NOTE :: ON ERROR RESUME NEXT NOT ACTED IF THERE IS ANY FUNCTION DECLARES
        'BY USER PLEASE CAUTION WHILE NOTICING THE ABOVE STATEMENT,ITS PARENT FUNCTION SHOULD NOT HAVE VALUE
        'IN PAREMETER TO AVOID ACCIDENTAL DISPLAY OF RUNTIME ERROR INSTED OF AUTO JUMPING TO NEXT STATEMENT
        Dim k As Object
        Dim ResultArray As Object
        Dim j As Object
        Dim CDate1 As Date
        Dim CDate2 As Date
        CDate1 = cdt1
        CDate2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim Clone1 As New Form11New
        Dim Clone2 As New Form11New
        If NewWinFlag > 0 Then
            Clone1 = Clone2
            retval2 = obj.NK_interest_PURCHASE_Main(Clone1, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            Clone2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.NK_interest_PURCHASE_Main(Me, ADOStrcnn, UseReportDateUniv, CDate1, CDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ResultArray = retval2.Item("2")
            For k = LBound(ResultArray) To UBound(ResultArray)
                For j = LBound(ResultArray, 2) To UBound(ResultArray, 2)
                    DispRecord(k, j) = ResultArray(k, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim MyRecord As Integer
        MyRecord = retval2.Item("1")
        Dim splitFields() As String
        splitFields = Split(DispRecord(MyRecord, 0), "|PMS|")
        MyRecord = Val(splitFields(2))
        CDate1 = DispRecord(MyRecord, splitFields(1))
        CDate2 = DispRecord(MyRecord, splitFields(1) + 1)
        cdt1 = CDate1
        cdt2 = CDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Clone1, Me), 0)
    End Sub
End Class
