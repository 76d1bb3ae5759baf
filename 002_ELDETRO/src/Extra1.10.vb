' Five menu handlers on this form each run one report routine from a PmsSmEssNet object and load
' its result into the shared DispRecord table. The handlers are identical apart from the routine
' they call. Each one takes its date range from the shared cdt1 and cdt2, picks the target form
' from NewWinFlag and copies the returned two-dimensional array into DispRecord. It then follows
' an index stored in that table to read the next date range, writes it back to cdt1 and cdt2, and
' finally calls JK_SettingDisplayBoard on this form.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
	
    Public Sub mnurptaccOutstandingInterestCalculation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccOutstandingInterestCalculation.Click
        ' From here on, any line that raises is skipped and execution continues. A failed step
        ' leaves its variables holding their earlier values, and the handler still runs to the
        ' end.
        On Error Resume Next
        Dim VarArray As Object
        Dim J, K As Object
        Dim dt, ft As Date
        ' The routine receives the range left by the previous report, since cdt1 and cdt2 are
        ' rewritten near the end of every handler.
        dt = cdt1
        ft = cdt2
        Dim Cls As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1obj As New Extra1
        Dim Extra1Newobj As New Extra1
        Dim PkStr() As String
        Dim gridrow As Integer

        ' A positive NewWinFlag sends output to a freshly created Extra1 form. Otherwise this form
        ' is cleared and reused.
        If NewWinFlag > 0 Then
            ' After this assignment both variables refer to the same new form, so the grid focused
            ' below is the one the routine was given. The instance first created for Extra1obj is
            ' dropped.
            Extra1obj = Extra1Newobj
            retval2 = Cls.NK_interest_DueDate_Main(Extra1obj, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            ' The copy walks VarArray's own bounds in both dimensions, so DispRecord must be at
            ' least that large. An out-of-range cell is skipped silently.
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            Extra1Newobj.MSHFlexGrid1.Focus()
        Else
            ' Only the same-form path clears this form and hides both combo boxes before the
            ' routine writes into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Cls.NK_interest_DueDate_Main(Me, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            MSHFlexGrid1.Focus()
        End If

        ' The "1" entry of the result becomes the new DispStack and also serves as the row to read
        ' next.
        DispStack = retval2("1")

        gridrow = retval2("1")
        ' Column 0 of that row holds fields joined by "|PMS|". Field 2 gives another row number
        ' and field 1 gives a column number.
        PkStr = Split(DispRecord(gridrow, 0), "|PMS|")
        ' Val reads the leading digits, so "12" and "12abc" both give 12.
        gridrow = Val(PkStr(2))

        ' With Option Strict Off, the string field is converted to a number when used as an index.
        ' Example: if the cell holds "a|PMS|3|PMS|12", this reads row 12, column 3, and the next
        ' line reads row 12, column 4.
        dt = DispRecord(gridrow, PkStr(1))
        ft = DispRecord(gridrow, PkStr(1) + 1)
        ' Storing the pair here makes it the starting range for whichever of these handlers runs
        ' next.
        cdt1 = dt
        cdt2 = ft

        ' This always targets the current form, even when the report went to a new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	
    ''' <summary>
    ''' Same sequence as the handler above, but with NK_interest_PURCHASE_Main as the report
    ''' routine.
    ''' </summary>
    Public Sub mnurptaccPurchaseInterestCalculation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccPurchaseInterestCalculation.Click
        On Error Resume Next
        Dim VarArray As Object
        Dim J, K As Object
        Dim dt, ft As Date
        dt = cdt1
        ft = cdt2
        Dim Cls As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1obj As New Extra1
        Dim Extra1Newobj As New Extra1
        Dim PkStr() As String
        Dim gridrow As Integer

        If NewWinFlag > 0 Then
            Extra1obj = Extra1Newobj
            ' The last three arguments, two empty strings and 0, are the same in every call in
            ' this file.
            retval2 = Cls.NK_interest_PURCHASE_Main(Extra1obj, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            Extra1Newobj.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Cls.NK_interest_PURCHASE_Main(Me, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        ' retval2 is indexed by the string key "1" rather than a position.
        gridrow = retval2("1")
        PkStr = Split(DispRecord(gridrow, 0), "|PMS|")
        gridrow = Val(PkStr(2))

        dt = DispRecord(gridrow, PkStr(1))
        ft = DispRecord(gridrow, PkStr(1) + 1)
        cdt1 = dt
        cdt2 = ft

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	
    ''' <summary>
    ''' Same sequence, calling SK_StatReportDatewise_main.
    ''' </summary>
    Public Sub mnurptaccrecordstatistics_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccrecordstatistics.Click
        On Error Resume Next
        Dim VarArray As Object
        Dim J, K As Object
        Dim dt, ft As Date
        dt = cdt1
        ft = cdt2
        Dim Cls As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1obj As New Extra1
        Dim Extra1Newobj As New Extra1
        Dim PkStr() As String
        Dim gridrow As Integer

        ' With a new window, this form is neither cleared nor has its combos hidden.
        If NewWinFlag > 0 Then
            Extra1obj = Extra1Newobj
            retval2 = Cls.SK_StatReportDatewise_main(Extra1obj, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            Extra1Newobj.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Cls.SK_StatReportDatewise_main(Me, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        gridrow = retval2("1")
        PkStr = Split(DispRecord(gridrow, 0), "|PMS|")
        ' If column 0 has fewer than three fields, this line is skipped and gridrow keeps the row
        ' number from retval2("1").
        gridrow = Val(PkStr(2))

        dt = DispRecord(gridrow, PkStr(1))
        ft = DispRecord(gridrow, PkStr(1) + 1)
        cdt1 = dt
        cdt2 = ft

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	
    ''' <summary>
    ''' Same sequence, calling SK_DailyStatusReport_Main.
    ''' </summary>
    Public Sub mnurptaccreportchecklist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccreportchecklist.Click
        On Error Resume Next
        Dim VarArray As Object
        Dim J, K As Object
        Dim dt, ft As Date
        dt = cdt1
        ft = cdt2
        Dim Cls As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1obj As New Extra1
        Dim Extra1Newobj As New Extra1
        Dim PkStr() As String
        Dim gridrow As Integer

        If NewWinFlag > 0 Then
            Extra1obj = Extra1Newobj
            retval2 = Cls.SK_DailyStatusReport_Main(Extra1obj, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            Extra1Newobj.MSHFlexGrid1.Focus()
        Else
            ' Clearing comes before the call so the routine writes into an emptied form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Cls.SK_DailyStatusReport_Main(Me, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        gridrow = retval2("1")
        PkStr = Split(DispRecord(gridrow, 0), "|PMS|")
        gridrow = Val(PkStr(2))

        ' The end date is always taken from the column just after the start date.
        dt = DispRecord(gridrow, PkStr(1))
        ft = DispRecord(gridrow, PkStr(1) + 1)
        cdt1 = dt
        cdt2 = ft

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same sequence, calling K_Report_AllClear_Main.
    ''' </summary>
    Public Sub mnurptaccreportcleardate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccreportcleardate.Click
        On Error Resume Next
        Dim VarArray As Object
        Dim J, K As Object
        Dim dt, ft As Date
        dt = cdt1
        ft = cdt2
        Dim Cls As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1obj As New Extra1
        Dim Extra1Newobj As New Extra1
        Dim PkStr() As String
        Dim gridrow As Integer

        If NewWinFlag > 0 Then
            Extra1obj = Extra1Newobj
            ' DispStack and DispRecord go in with their current contents and are replaced from the
            ' result afterward.
            retval2 = Cls.K_Report_AllClear_Main(Extra1obj, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            Extra1Newobj.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Cls.K_Report_AllClear_Main(Me, ADOStrcnn, UseReportDateUniv, dt, ft, DispStack, DispRecord, LoginOperator, "", "", 0)
            VarArray = retval2("2")
            For J = LBound(VarArray, 1) To UBound(VarArray, 1)
                For K = LBound(VarArray, 2) To UBound(VarArray, 2)
                    DispRecord(J, K) = VarArray(J, K)
                Next K
            Next J
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        gridrow = retval2("1")
        PkStr = Split(DispRecord(gridrow, 0), "|PMS|")
        ' Row zero results when field 2 is empty or non-numeric, because Val returns 0.
        gridrow = Val(PkStr(2))

        dt = DispRecord(gridrow, PkStr(1))
        ft = DispRecord(gridrow, PkStr(1) + 1)
        cdt1 = dt
        cdt2 = ft

        ' This runs whether or not any earlier step failed, because errors are suppressed.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
