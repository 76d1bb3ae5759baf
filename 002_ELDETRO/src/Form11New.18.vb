' Menu handlers for the analysis menu each run one profit or sales report from an external report
' library and show it on a Form11New grid. Every handler follows the same sequence. It reads the
' current period from pms.cdt1 and pms.cdt2. It calls a report _Main method with either a fresh
' Form11New (when NewWinFlag > 0) or this form after clearing it. It copies the returned
' two-dimensional array into the shared pms.DispRecord and uses the returned row index as
' pms.DispStack. The period stored in that row is written back to pms.cdt1 and pms.cdt2 so the
' next report starts from it, then JK_SettingDisplayBoard refreshes the target form.
Option Strict Off
Option Explicit On

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    ''' <summary>
    ''' Runs the customer-wise profit report through ProfitPartyWise_Main; the four handlers below
    ''' repeat this sequence with only the report call changed.
    ''' </summary>
    Public Sub mnuanalysisprofitcustomerwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerwise.Click
        ' With error resumption on, a failing step is skipped and the handler continues, so later
        ' steps can run on whatever pms.retval2 and pms.DispRecord held before.
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim ValueArr As Object
        Dim y As Date
        Dim Y1 As Date

        Dim Obj As New PmsEssReportNet.ReportEssNet
        ' The start and end of the report period come from the shared pms fields left by the
        ' previous report run.
        Y1 = pms.cdt1
        y = pms.cdt2
        ' Both variables hold new forms; after frmnew = NewForm in the new-window branch they
        ' point to one instance, which receives the report and is later passed to
        ' JK_SettingDisplayBoard.
        Dim frmnew As New Form11New
        Dim NewForm As New Form11New

        ' NewWinFlag above zero sends the report to a new window; otherwise this form is cleared
        ' and reused.
        If NewWinFlag > 0 Then
            frmnew = NewForm
            ' The result is read as a keyed collection: item "1" is a row index and item "2" is a
            ' two-dimensional array of report values.
            pms.retval2 = Obj.ProfitPartyWise_Main(frmnew, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ValueArr = pms.retval2.Item("2")
            ' Copies cell by cell using the returned array's own bounds in both dimensions, so
            ' pms.DispRecord must already be dimensioned at least that large.
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)
                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            NewForm.MSHFlexGrid1.Focus()
        Else
            ' Clearing first and hiding both combos keeps the previous report's grid and selectors
            ' out of the new one.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Obj.ProfitPartyWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes the current stack position and also the row from which the period is
        ' read below.
        pms.DispStack = pms.retval2.Item("1")
        Dim RecordSequence As Integer
        RecordSequence = pms.retval2.Item("1") 'Pointing The Last Value.
        Dim TempDate() As String
        ' Column 0 of that row holds text split on the "|PMS|" marker; the second piece is used as
        ' the column number where the period's dates are stored.
        TempDate = Split(pms.DispRecord(RecordSequence, 0), "|PMS|")
        Y1 = pms.DispRecord(RecordSequence, TempDate(1))
        ' Worked example: if DispRecord(3, 0) is "R|PMS|5", TempDate(1) is "5", Y1 comes from
        ' column 5, and with Option Strict Off "5" + 1 evaluates to 6, so y comes from column 6.
        y = pms.DispRecord(RecordSequence, TempDate(1) + 1)
        ' Storing the dates back means the next report opens on the period this report used.
        pms.cdt1 = Y1
        pms.cdt2 = y
        ' IIf evaluates both arguments but passes the new window or this form, matching where the
        ' report was drawn.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmnew, Me), 0)

    End Sub

    ''' <summary>
    ''' Date-wise profit report: same sequence as the customer-wise handler, with
    ''' ProfitDateWise_Main producing the data.
    ''' </summary>
    Public Sub mnuanalysisprofitdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitdatewise.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim ValueArr As Object
        Dim Y1 As Date
        Dim y As Date
        Y1 = pms.cdt1
        y = pms.cdt2
        Dim Obj As New PmsEssReportNet.ReportEssNet
        Dim frmnew As New Form11New
        Dim NewForm As New Form11New
        If NewWinFlag > 0 Then
            frmnew = NewForm
            pms.retval2 = Obj.ProfitDateWise_Main(frmnew, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            NewForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Obj.ProfitDateWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim RecordSequence As Integer
        RecordSequence = pms.retval2.Item("1") 'Pointing The Last Value.
        Dim TempDate() As String
        TempDate = Split(pms.DispRecord(RecordSequence, 0), "|PMS|")
        ' If column 0 has no "|PMS|" marker, TempDate has one element, so TempDate(1) raises an
        ' error that is skipped; Y1 and y then keep the values read from pms.cdt1 and pms.cdt2,
        ' and the stored period stays as it was.
        Y1 = pms.DispRecord(RecordSequence, TempDate(1))
        y = pms.DispRecord(RecordSequence, TempDate(1) + 1)
        pms.cdt1 = Y1
        pms.cdt2 = y
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmnew, Me), 0)

    End Sub

    ''' <summary>
    ''' Group-wise profit report using ProfitGroupWise_Main; otherwise identical in flow to the
    ''' handlers above.
    ''' </summary>
    Public Sub mnuanalysisprofitgroupwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitgroupwise.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim ValueArr As Object
        Dim Y1 As Date
        Dim y As Date
        Y1 = pms.cdt1
        y = pms.cdt2
        Dim Obj As New PmsEssReportNet.ReportEssNet
        Dim frmnew As New Form11New
        Dim NewForm As New Form11New
        If NewWinFlag > 0 Then
            frmnew = NewForm
            pms.retval2 = Obj.ProfitGroupWise_Main(frmnew, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            NewForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Obj.ProfitGroupWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)
                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim RecordSequence As Integer
        RecordSequence = pms.retval2.Item("1") 'Pointing The Last Value.
        Dim TempDate() As String
        TempDate = Split(pms.DispRecord(RecordSequence, 0), "|PMS|")
        Y1 = pms.DispRecord(RecordSequence, TempDate(1))
        y = pms.DispRecord(RecordSequence, TempDate(1) + 1)
        pms.cdt1 = Y1
        pms.cdt2 = y
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmnew, Me), 0)

    End Sub

    ''' <summary>
    ''' Invoice-head sales analysis through SalesAnalysisByInvoiceHead_Main_Fast, with the same
    ''' argument list and result layout as the profit reports.
    ''' </summary>
    Public Sub mnuanalysisprofitinvoicehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitinvoicehead.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim ValueArr As Object
        Dim Y1 As Date
        Dim y As Date
        Y1 = pms.cdt1
        y = pms.cdt2
        Dim Obj As New PmsEssReportNet.ReportEssNet
        Dim frmnew As New Form11New
        Dim NewForm As New Form11New
        If NewWinFlag > 0 Then
            frmnew = NewForm
            pms.retval2 = Obj.SalesAnalysisByInvoiceHead_Main_Fast(frmnew, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            NewForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Obj.SalesAnalysisByInvoiceHead_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)
                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim RecordSequence As Integer
        RecordSequence = pms.retval2.Item("1") 'Pointing The Last Value.
        Dim TempDate() As String
        TempDate = Split(pms.DispRecord(RecordSequence, 0), "|PMS|")
        Y1 = pms.DispRecord(RecordSequence, TempDate(1))
        y = pms.DispRecord(RecordSequence, TempDate(1) + 1)
        pms.cdt1 = Y1
        pms.cdt2 = y
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmnew, Me), 0)

    End Sub

    ''' <summary>
    ''' Loss report from a second report library, PmsEssReport2Net; its _Main call takes the same
    ''' arguments and its result is read with the same item "1" and "2" keys.
    ''' </summary>
    Public Sub mnuanalysisprofitlossproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitlossproduct.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim ValueArr As Object
        Dim Y1 As Date
        Dim y As Date
        Y1 = pms.cdt1
        y = pms.cdt2
        Dim Obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim frmnew As New Form11New
        Dim NewForm As New Form11New
        If NewWinFlag > 0 Then
            frmnew = NewForm
            pms.retval2 = Obj.SK_SaleTransferInvLossReport_Main(frmnew, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            NewForm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Passing Me draws the report into this form after Form11Clear has emptied it and the
            ' combos are hidden.
            pms.retval2 = Obj.SK_SaleTransferInvLossReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Y1, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ValueArr = pms.retval2.Item("2")
            For i = LBound(ValueArr, 1) To UBound(ValueArr, 1)
                For j = LBound(ValueArr, 2) To UBound(ValueArr, 2)

                    pms.DispRecord(i, j) = ValueArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        pms.DispStack = pms.retval2.Item("1")
        Dim RecordSequence As Integer
        RecordSequence = pms.retval2.Item("1") 'Pointing The Last Value.
        Dim TempDate() As String
        TempDate = Split(pms.DispRecord(RecordSequence, 0), "|PMS|")
        Y1 = pms.DispRecord(RecordSequence, TempDate(1))
        y = pms.DispRecord(RecordSequence, TempDate(1) + 1)
        ' The loss report also hands its period back through pms.cdt1 and pms.cdt2 for the next
        ' report run.
        pms.cdt1 = Y1
        pms.cdt2 = y
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmnew, Me), 0)

    End Sub


End Class
