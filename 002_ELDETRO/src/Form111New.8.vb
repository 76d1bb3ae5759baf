' Five menu handlers run management reports through a shared report library and show the results
' in a grid. Each one hands the library a target form, the shared date range cdt1/cdt2, the
' display stack index and the DispRecord table. It then copies the returned table back into
' DispRecord, reads the new stack index and takes the report's date range back into cdt1/cdt2 for
' the next report. NewWinFlag decides whether the report goes to a new Form111New window or
' replaces the contents of this one. The handlers differ only in which library method they call.
Option Strict Off
Option Explicit On

Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
    ''' <summary>
    ''' Runs the target ASM report. This method is the template the other four handlers follow line
    ''' for line.
    ''' </summary>
    Public Sub mnucriticaltargetasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucriticaltargetasm.Click
        ' Any failing statement is skipped and the handler carries on. A failed copy or date parse
        ' leaves the old DispRecord cell or date in place and raises no error to the user.
        On Error Resume Next
        Dim DispArr As Object
        Dim i, j As Object
        Dim RptStDate As Date
        Dim RptEdDate As Date
        ' The shared period starts out as the date range of the previous report, so consecutive
        ' reports keep the same window unless the library returns a different one.
        RptStDate = cdt1
        RptEdDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both instances are constructed on every click, even when NewWinFlag is zero and neither
        ' is shown.
        Dim NewBuy As New Form111New
        Dim NewGrid As New Form111New
        If NewWinFlag > 0 Then
            ' From here on NewBuy and NewGrid refer to the same new window, so the report is drawn
            ' into NewGrid and later passed to JK_SettingDisplayBoard as NewBuy.
            NewBuy = NewGrid
            ' The parentheses around UseReportDateUniv pass it as an expression. Even if the
            ' parameter is ByRef, the library cannot write a value back into the variable.
            retval2 = obj.TargetAsmReport_mAIN(NewBuy, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            ' LBound with no dimension argument gives the lower bound of the first dimension, so
            ' both loops cover the full two-dimensional result. Each cell is written to the same
            ' row and column of DispRecord, which therefore needs at least the same bounds.
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            NewGrid.MSHFlexGrid1.Focus()
        Else
            ' Only the same-window path clears the current grid and hides both combo boxes before
            ' the new report is drawn over them.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.TargetAsmReport_mAIN(Me, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" of the result holds the index of the DispRecord row that describes the report
        ' just produced. Key "2" holds the table that was copied above.
        dispstack = retval2("1")
        Dim dispstck As Integer
        dispstck = retval2("1")
        Dim Dspstk() As String
        ' Column 0 of that row is a string split on "|PMS|". Its second part gives the column
        ' where the report's start date is stored.
        Dspstk = Split(DispRecord(dispstck, 0), "|PMS|")
        ' Example: if DispRecord(3, 0) is "x|PMS|5", then Dspstk(1) is "5", the start date is read
        ' from DispRecord(3, 5) and the end date from DispRecord(3, 6). With Option Strict Off,
        ' "5" + 1 is converted to the number 6.
        RptStDate = DispRecord(dispstck, Dspstk(1))
        RptEdDate = DispRecord(dispstck, Dspstk(1) + 1)
        ' Writing the dates back makes this report's period the starting range for the next menu
        ' report.
        cdt1 = RptStDate
        cdt2 = RptEdDate
        ' Receives whichever form holds the report, the new window when NewWinFlag is positive and
        ' this form otherwise, together with the value 0.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewBuy, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the ASM handler, but it calls TargetMsrReport_mAIN.
    ''' </summary>
    Public Sub mnucriticaltargetmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucriticaltargetmsr.Click
        On Error Resume Next
        Dim DispArr As Object
        Dim i, j As Object
        Dim RptStDate As Date
        Dim RptEdDate As Date
        RptStDate = cdt1
        RptEdDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewBuy As New Form111New
        Dim NewGrid As New Form111New
        If NewWinFlag > 0 Then
            NewBuy = NewGrid
            retval2 = obj.TargetMsrReport_mAIN(NewBuy, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            NewGrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.TargetMsrReport_mAIN(Me, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim dispstck As Integer
        dispstck = retval2("1")
        Dim Dspstk() As String
        Dspstk = Split(DispRecord(dispstck, 0), "|PMS|")
        RptStDate = DispRecord(dispstck, Dspstk(1))
        RptEdDate = DispRecord(dispstck, Dspstk(1) + 1)
        cdt1 = RptStDate
        cdt2 = RptEdDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewBuy, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, but it calls SK_AreaWiseStockHolding_mAIN.
    ''' </summary>
    Public Sub mnuinventoryareastockhold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryareastockhold.Click
        On Error Resume Next
        Dim DispArr As Object
        Dim i, j As Object
        Dim RptStDate As Date
        Dim RptEdDate As Date
        RptStDate = cdt1
        RptEdDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewBuy As New Form111New
        Dim NewGrid As New Form111New
        If NewWinFlag > 0 Then
            NewBuy = NewGrid
            retval2 = obj.SK_AreaWiseStockHolding_mAIN(NewBuy, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            NewGrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_AreaWiseStockHolding_mAIN(Me, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim dispstck As Integer
        dispstck = retval2("1")
        Dim Dspstk() As String
        Dspstk = Split(DispRecord(dispstck, 0), "|PMS|")
        RptStDate = DispRecord(dispstck, Dspstk(1))
        RptEdDate = DispRecord(dispstck, Dspstk(1) + 1)
        cdt1 = RptStDate
        cdt2 = RptEdDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewBuy, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, but it calls InventoryHeadQtrReport_mAIN.
    ''' </summary>
    Public Sub mnuinventoryDetailallstockdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailallstockdetail.Click
        On Error Resume Next
        Dim DispArr As Object
        Dim i, j As Object
        Dim RptStDate As Date
        Dim RptEdDate As Date
        RptStDate = cdt1
        RptEdDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewBuy As New Form111New
        Dim NewGrid As New Form111New
        If NewWinFlag > 0 Then
            NewBuy = NewGrid
            retval2 = obj.InventoryHeadQtrReport_mAIN(NewBuy, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            NewGrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.InventoryHeadQtrReport_mAIN(Me, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim dispstck As Integer
        dispstck = retval2("1")
        Dim Dspstk() As String
        Dspstk = Split(DispRecord(dispstck, 0), "|PMS|")
        RptStDate = DispRecord(dispstck, Dspstk(1))
        RptEdDate = DispRecord(dispstck, Dspstk(1) + 1)
        cdt1 = RptStDate
        cdt2 = RptEdDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewBuy, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, but it calls SK_InventoryReport_mAIN.
    ''' </summary>
    Public Sub mnuinventoryDetailallstockdetailproductwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailallstockdetailproductwise.Click
        On Error Resume Next
        Dim DispArr As Object
        Dim i, j As Object
        Dim RptStDate As Date
        Dim RptEdDate As Date
        RptStDate = cdt1
        RptEdDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewBuy As New Form111New
        Dim NewGrid As New Form111New
        If NewWinFlag > 0 Then
            NewBuy = NewGrid
            retval2 = obj.SK_InventoryReport_mAIN(NewBuy, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            NewGrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_InventoryReport_mAIN(Me, ADOStrcnn, (UseReportDateUniv), RptStDate, RptEdDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            DispArr = retval2("2")
            For i = LBound(DispArr) To UBound(DispArr, 1)
                For j = LBound(DispArr, 2) To UBound(DispArr, 2)
                    DispRecord(i, j) = DispArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim dispstck As Integer
        dispstck = retval2("1")
        Dim Dspstk() As String
        ' As in the other handlers, the date columns come from the row named by the stack index
        ' the library returned, not from the row used before the call.
        Dspstk = Split(DispRecord(dispstck, 0), "|PMS|")
        RptStDate = DispRecord(dispstck, Dspstk(1))
        RptEdDate = DispRecord(dispstck, Dspstk(1) + 1)
        cdt1 = RptStDate
        cdt2 = RptEdDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewBuy, Me), 0)
    End Sub
End Class
