' Menu handlers that build management MSR analysis reports through a PmsMGTReportNet4 object,
' using the date range held in the shared fields cdt1 and cdt2. Each handler either fills a
' freshly created Form111New (when NewWinFlag is above zero) or clears and reuses this form with
' Combo1 and Combo2 hidden. Most handlers then copy the two-dimensional array in item "2" of
' retval2 into DispRecord, take the row index from item "1" into dispstack, and read the dates
' back from that row at the column named after "|PMS|" in column 0. All handlers finish by writing
' FD and TD back to cdt1 and cdt2 and calling JK_SettingDisplayBoard on whichever form holds the
' report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	
    Public Sub mnumgtcriticalmsranalmsrcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrcollection.Click
        ' With Resume Next, a failing statement is skipped and the next one runs, so the handler
        ' still reaches the display setup even when the report call or the date lookup fails.
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        ' The date range is taken from the shared fields and written back at the end, so the next
        ' report opens with whatever range this one leaves.
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        ' Two forms are created, and in the new-window branch MobjForm111 is pointed at
        ' MobjForm111New, so both names then refer to the one fresh form that receives the report.
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            ' Unlike the Main variants below, this call's result isn't read, so cdt1 and cdt2
            ' receive FD and TD as they stand after the call.
            objR.Sk_MSRPartyWiseColl_100210(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator, "", "", 0)
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form means clearing its previous report first and hiding the two
            ' combos.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            objR.Sk_MSRPartyWiseColl_100210(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        cdt1 = FD
        cdt2 = TD
        ' IIf evaluates both arguments and returns Object, so the display board is set up on the
        ' new form in the new-window case and on this form otherwise.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
    End Sub
    Public Sub mnumgtcriticalmsranalmsrsalecredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim register As Object
        Dim X, Y As Object
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            ' The result is kept in retval2; item "1" is read later as the row index and item "2"
            ' as the grid data.
            retval2 = objR.Sk_MSRWiseSaleCredit_100210_Main(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            ' The copy runs over register's own bounds in both dimensions, so DispRecord must be
            ' at least that large; an out-of-range cell raises, and Resume Next skips that cell.
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objR.Sk_MSRWiseSaleCredit_100210_Main(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same item "1" value is kept in dispstack and, converted to Integer, used as the
        ' DispRecord row that carries the report's command string.
        dispstack = retval2.Item("1")
        Dim line As Integer
        line = retval2.Item("1")
        Dim CmdStr As String
        Dim IArray() As String
        CmdStr = DispRecord(line, 0)
        ' Column 0 of that row holds a "|PMS|"-separated string whose second part is a column
        ' index. If the marker is missing, IArray has one element, IArray(1) raises, and FD and TD
        ' keep their earlier values.
        IArray = Split(CmdStr, "|PMS|")
        ' With Option Strict Off, the string part is converted to a number. If column 0 holds
        ' "x|PMS|5", FD comes from column 5 and TD from column 6, since "5" + 1 evaluates to 6.
        FD = DispRecord(line, IArray(1))
        TD = DispRecord(line, IArray(1) + 1)
        cdt1 = FD
        cdt2 = TD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
    End Sub
    Public Sub mnumgtcriticalmsranalmsrtarget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrTarget.Click
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim register As Object
        Dim X, Y As Object
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            retval2 = objR.Sk_MSRTgtSaleAnalysis_100210_Main(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            ' The analytics key is set on the form that holds the report, which is the new form
            ' here and this form in the other branch.
            MobjForm111.SetAnalyticsReportKey("Management_MSRAnalysis_TargetSaleSample")
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objR.Sk_MSRTgtSaleAnalysis_100210_Main(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            SetAnalyticsReportKey("Management_MSRAnalysis_TargetSaleSample")
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim line As Integer
        line = retval2.Item("1")
        Dim CmdStr As String
        Dim IArray() As String
        CmdStr = DispRecord(line, 0)
        IArray = Split(CmdStr, "|PMS|")
        FD = DispRecord(line, IArray(1))
        TD = DispRecord(line, IArray(1) + 1)
        cdt1 = FD
        cdt2 = TD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
        ' This records the same key as displayed for MobjForm111, after the display board has been
        ' set up.
        SetDisplayedAnalyticsReportKey(MobjForm111, "Management_MSRAnalysis_TargetSaleSample")
    End Sub
    Public Sub mnumgtcriticalmsranalmsrTargetAch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrTargetAch.Click
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim register As Object
        Dim X, Y As Object
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            ' The sale-versus-target report follows the same pattern: it returns a row index in
            ' item "1" and grid data in item "2".
            retval2 = objR.SK_MSRWiseSalevsTarget_100210_Main(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")

            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objR.SK_MSRWiseSalevsTarget_100210_Main(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim line As Integer
        line = retval2.Item("1")
        Dim CmdStr As String
        Dim IArray() As String
        CmdStr = DispRecord(line, 0)
        IArray = Split(CmdStr, "|PMS|")
        FD = DispRecord(line, IArray(1))
        TD = DispRecord(line, IArray(1) + 1)
        cdt1 = FD
        cdt2 = TD
        ' The display board is set up after cdt1 and cdt2 are updated from the report row, so it
        ' shows the range the report returned.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
    End Sub
    Public Sub mnumgtcriticalmsranalprojection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim register As Object
        Dim X, Y As Object
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            ' The projection report is read the same way, and its dates come back through the
            ' "|PMS|" column index in the returned row.
            retval2 = objR.Sk_PROJECTIONREPORT_100210_Main(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objR.Sk_PROJECTIONREPORT_100210_Main(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim line As Integer
        line = retval2.Item("1")
        Dim CmdStr As String
        Dim IArray() As String
        CmdStr = DispRecord(line, 0)
        IArray = Split(CmdStr, "|PMS|")
        ' FD and TD come from two adjacent columns of the returned row, starting at the index
        ' after "|PMS|".
        FD = DispRecord(line, IArray(1))
        TD = DispRecord(line, IArray(1) + 1)
        cdt1 = FD
        cdt2 = TD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
    End Sub
    Public Sub mnumgtcriticalmsranalratio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalratio.Click
        On Error Resume Next
        Dim FD As Date
        Dim TD As Date
        FD = cdt1
        TD = cdt2
        Dim objR As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim register As Object
        Dim X, Y As Object
        Dim MobjForm111 As New Form111New
        Dim MobjForm111New As New Form111New
        If NewWinFlag > 0 Then
            MobjForm111 = MobjForm111New
            ' Like the collection report, this call passes two empty strings and 0 as its trailing
            ' arguments, and its result isn't read.
            objR.Sk_RatioAnalysis_100210(MobjForm111, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator, "", "", 0)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            ' The monthly ratio key is set on the new form here and on this form in the other
            ' branch, matching where the grid was filled.
            MobjForm111.SetAnalyticsReportKey("Management_MSRAnalysis_MonthlyRatio")
            MobjForm111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            objR.Sk_RatioAnalysis_100210(Me, ADOStrcnn, UseReportDateUniv, FD, TD, dispstack, DispRecord, LoginOperator, "", "", 0)
            register = retval2.Item("2")
            For X = LBound(register, 1) To UBound(register, 1)
                For Y = LBound(register, 2) To UBound(register, 2)
                    DispRecord(X, Y) = register(X, Y)
                Next
            Next
            SetAnalyticsReportKey("Management_MSRAnalysis_MonthlyRatio")
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim line As Integer
        line = retval2.Item("1")
        Dim CmdStr As String
        Dim IArray() As String
        CmdStr = DispRecord(line, 0)
        IArray = Split(CmdStr, "|PMS|")
        ' The dates are read back from the row that retval2 item "1" names, using the same column
        ' scheme as the other handlers.
        FD = DispRecord(line, IArray(1))
        TD = DispRecord(line, IArray(1) + 1)
        cdt1 = FD
        cdt2 = TD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MobjForm111, Me), 0)
        ' The same monthly ratio key is recorded as displayed for MobjForm111, after cdt1 and cdt2
        ' are updated.
        SetDisplayedAnalyticsReportKey(MobjForm111, "Management_MSRAnalysis_MonthlyRatio")
    End Sub
End Class
