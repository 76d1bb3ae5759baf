' Menu handlers on Form11 that each run one report and show its rows in the grid, either on this
' form or on a fresh Form11 when NewWinFlag is positive. Every handler follows the same path. It
' seeds the report with the shared period pms.cdt1/pms.cdt2 and lets the report library fill a
' form and return a keyed result. It copies item "2" into the shared pms.DispRecord array and item
' "1" into pms.DispStack, then reads the period back out of the record at that stack index. The
' next report therefore starts from whatever period the last one stored, and
' JK_SettingDisplayBoard always runs last against this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Runs the detailed stock report. Under On Error Resume Next any failing statement is skipped,
	''' so later steps still run on whatever state the earlier ones left.
	''' </summary>
	Public Sub mnucrisalesstockall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrisalesstockall.Click
        On Error Resume Next
        Dim Retval As Object
        Dim i As Object
        Dim j As Object
        Dim CMDString As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        ' Locals go to the report, so the shared period changes only at the end, after it is read
        ' back from the result.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim T4 As New PmsEssReportNet.ReportEssNet
        Dim tmpForm As New Form11
        Dim tForm As New Form11
        If NewWinFlag > 0 Then
            ' tmpForm's own new instance is replaced, so the report call and the later Focus call
            ' both act on tForm.
            tmpForm = tForm
            ' In this branch the current form is neither cleared nor has its combos hidden,
            ' because the report draws on the new window.
            pms.retval2 = T4.SK_StockReportDetail_Main(tmpForm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" is a two-dimensional array of display rows, and its bounds drive the copy.
            ' Whatever shape the report returns is copied cell by cell into pms.DispRecord at the
            ' same indices.
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            tForm.MSHFlexGrid1.Focus()
        Else
            ' The current form is cleared before reuse so the previous report's grid content does
            ' not mix with the new one.
            Call pms.Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = T4.SK_StockReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is a row index into the display records and becomes the current stack position.
        pms.DispStack = pms.retval2.Item("1")
        Dim k As Integer
        Dim TmpArr() As String
        k = pms.retval2.Item("1")
        ' Cell 0 of the current record holds a "|PMS|"-delimited header whose second field is the
        ' column of the period start, and the end date sits in the next column.
        TmpArr = Split(pms.DispRecord(k, 0), "|PMS|")
        cdt1 = pms.DispRecord(k, TmpArr(1))
        ' With Option Strict Off, TmpArr(1) + 1 converts the string to a number before adding. A
        ' header such as "a|PMS|5" reads the start from column 5 and the end from column 6.
        cdt2 = pms.DispRecord(k, TmpArr(1) + 1)
        pms.cdt1 = cdt1
        ' Storing the period globally makes it the starting range for the next report run from any
        ' menu.
        pms.cdt2 = cdt2
        ' Lays out the display board on this form with mode 0, once the shared arrays hold the new
        ' report.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	''' <summary>
	''' Runs the company sales-stock report. The steps match the stock detail handler, and only the
	''' report entry point differs.
	''' </summary>
	Public Sub mnucrisalesstockcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrisalesstockcompany.Click
		On Error Resume Next
		Dim Retval As Object
		Dim i As Object
		Dim j As Object
		Dim CMDString As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Dim T4 As New PmsEssReportNet.ReportEssNet
		Dim tmpForm As New Form11
		Dim tForm As New Form11
        If NewWinFlag > 0 Then
            tmpForm = tForm
            ' Same trailing arguments ("", "", 0) as the stock detail call, with the target form
            ' switched to the new window.
            pms.retval2 = T4.SalesStockCompany_Main(tmpForm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                        pms.DispRecord(i, j) = Retval(i, j)
                    Next
            Next
            tForm.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = T4.SalesStockCompany_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                        pms.DispRecord(i, j) = Retval(i, j)
                    Next
            Next
            MSHFlexGrid1.Focus()
        End If
		' Read after either branch, so both window modes leave pms.DispStack pointing at the
		' latest record.
		pms.DispStack = pms.retval2.Item("1")

        Dim k As Integer
		Dim TmpArr() As String
		k = pms.retval2.Item("1")
		TmpArr = Split(pms.DispRecord(k, 0), "|PMS|")
		cdt1 = pms.DispRecord(k, TmpArr(1))
		cdt2 = pms.DispRecord(k, TmpArr(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs the company-wise collection report through MR_CollectionCompanyWise_MAIN, following the
	''' same fill, copy and read-back sequence.
	''' </summary>
	Public Sub mnucompanywiseoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucompanywiseoutstanding.Click
		On Error Resume Next
		Dim Retval As Object
		Dim i As Object
		Dim j As Object
		Dim CMDString As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Dim T4 As New PmsEssReportNet.ReportEssNet
		Dim tmpForm As New Form11
		Dim tForm As New Form11
        If NewWinFlag > 0 Then
            tmpForm = tForm
            pms.retval2 = T4.MR_CollectionCompanyWise_MAIN(tmpForm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                        pms.DispRecord(i, j) = Retval(i, j)
                    Next
            Next
            tForm.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = T4.MR_CollectionCompanyWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                        pms.DispRecord(i, j) = Retval(i, j)
                    Next
            Next
            MSHFlexGrid1.Focus()
        End If
		pms.DispStack = pms.retval2.Item("1")
        Dim k As Integer
		Dim TmpArr() As String
		k = pms.retval2.Item("1")
		TmpArr = Split(pms.DispRecord(k, 0), "|PMS|")
		' If the header has no second field, TmpArr(1) raises an error that is skipped, cdt1 keeps
		' the period passed in, and the same value is written back below.
		cdt1 = pms.DispRecord(k, TmpArr(1))
		cdt2 = pms.DispRecord(k, TmpArr(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs the company/party/product report. This entry point takes eight arguments, without the
	''' two empty strings and the zero that the other ReportEssNet calls pass.
	''' </summary>
	Public Sub mnucriticalcomppartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucriticalcomppartyprod.Click
		On Error Resume Next
		Dim Retval As Object
		Dim i As Object
		Dim j As Object
		Dim CMDString As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim T4 As New PmsEssReportNet.ReportEssNet
		Dim tmpForm As New Form11
		Dim tForm As New Form11
        If NewWinFlag > 0 Then
            tmpForm = tForm
            pms.retval2 = T4.SK_CompPartyProductReport_Main(tmpForm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            tForm.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            ' Called with Me after the clear, so the report fills this form's grid directly.
            pms.retval2 = T4.SK_CompPartyProductReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
		pms.DispStack = pms.retval2.Item("1")
		Dim k As Integer
		Dim TmpArr() As String
		k = pms.retval2.Item("1")
		TmpArr = Split(pms.DispRecord(k, 0), "|PMS|")
		cdt1 = pms.DispRecord(k, TmpArr(1))
		cdt2 = pms.DispRecord(k, TmpArr(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs the date-wise stock summary from PmsEssacNet.PmsEssac4 rather than ReportEssNet, with
	''' the same eight-argument shape as the company/party/product call.
	''' </summary>
	Public Sub mnudatewisestockstatement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnudatewisestockstatement.Click
        On Error Resume Next
        Dim Retval As Object
        Dim i As Object
        Dim j As Object
        Dim CMDString As String
        Dim cdt1 As Date
        Dim cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim T4 As New PmsEssacNet.PmsEssac4
        CMDString = String.Empty
        Dim tmpForm As New Form11
        Dim tForm As New Form11
        If NewWinFlag > 0 Then
            tmpForm = tForm
            ' The result is read with the same "1" and "2" keys as the ReportEssNet reports, so
            ' the copy and date read-back below work unchanged.
            pms.retval2 = T4.RG_StockSummaryDateWise(tmpForm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            tForm.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)

            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = T4.RG_StockSummaryDateWise(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Retval = pms.retval2.Item("2")
            For i = LBound(Retval, 1) To UBound(Retval, 1)
                For j = LBound(Retval, 2) To UBound(Retval, 2)
                    pms.DispRecord(i, j) = Retval(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim k As Integer
        Dim TmpArr() As String
        k = pms.retval2.Item("1")
        TmpArr = Split(pms.DispRecord(k, 0), "|PMS|")
        ' The period read here becomes pms.cdt1/pms.cdt2 and seeds whichever report runs next.
        cdt1 = pms.DispRecord(k, TmpArr(1))
        cdt2 = pms.DispRecord(k, TmpArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
        Exit Sub
	End Sub
End Class
