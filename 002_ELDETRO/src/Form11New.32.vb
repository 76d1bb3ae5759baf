' Runs stock and sale reports from menu handlers and toggles the analytics buttons from a report
' key. Each report handler follows the same sequence. It starts from the shared dates pms.cdt1 and
' pms.cdt2 and runs a ReportEssNet routine against either a fresh Form11New (when NewWinFlag > 0)
' or this form. It then copies the returned grid into pms.DispRecord and stores the returned stack
' position in pms.DispStack. Finally it reads the report's start and end dates back into pms.cdt1
' and pms.cdt2 for the next report and sets up the display board on the target form.
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' The toolbar button and its separator are shown whether or not a key is given; only
    ''' BtnAnalytics depends on the key being non-empty.
    ''' </summary>
    Public Sub SetAnalyticsReportKey(ByVal reportKey As String)
        AnalyticsController.SetReportKey(reportKey)
        ' hasKey is read only after SetReportKey has run, so it is based on the key value as it
        ' stands after that call.
        Dim hasKey As Boolean = CurrentAnalyticsReportKey.Length > 0
        If ToolStripBtnAnalytics IsNot Nothing Then
            ToolStripBtnAnalytics.Enabled = True
            ToolStripBtnAnalytics.Visible = True
        End If
        If ToolStripSeparatorAnalytics IsNot Nothing Then ToolStripSeparatorAnalytics.Visible = True
        ' An empty key such as "" gives Length 0, which hides and disables BtnAnalytics while the
        ' toolbar entry stays usable.
        If BtnAnalytics IsNot Nothing Then
            BtnAnalytics.Enabled = hasKey
            BtnAnalytics.Visible = hasKey
        End If
    End Sub

	Private Sub Form11Clear()
		' Clearing is delegated to the shared pms module, which receives this form instance.
		pms.Form11Clear(Me)
	End Sub
	
    Sub mnurptstockledgersinglebatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Any failing step is skipped and execution continues with the next statement, so a failed
        ' report can leave pms.DispRecord, pms.DispStack and the dates unchanged or partly
        ' updated.
        On Error Resume Next

        Dim retarray As Object
        Dim ru As Object
        Dim flag As Integer
        Dim col As Object

        ' Local copies of the shared dates are passed ByVal-style into the report call and
        ' replaced later from the report's own row.
        Dim rdt1 As Date = pms.cdt1
        Dim rdt2 As Date = pms.cdt2

        Dim a As New PmsEssReportNet.ReportEssNet
        ' Both f11 and f13 are created, but in the new-window branch f11 is pointed at f13, so
        ' they refer to the same form instance there.
        Dim f11 As New Form11New
        Dim f13 As New Form11New
        If NewWinFlag > 0 Then
            f11 = f13
            ' In new-window mode the report targets the new form, so this form is neither cleared
            ' nor has its combos hidden.
            pms.retval2 = a.StockLedgerProductBatchWise_Main(f11, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' Item("2") holds a two-dimensional array that is copied cell by cell into
            ' pms.DispRecord, keeping its own lower and upper bounds.
            retarray = pms.retval2.Item("2")
            For ru = LBound(retarray, 1) To UBound(retarray, 1)
                For col = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(ru, col) = retarray(ru, col)
                Next col
            Next ru
            f13.MSHFlexGrid1.Focus()
        Else
            ' The current form is cleared and both combos are hidden before the report writes into
            ' it.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = a.StockLedgerProductBatchWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            retarray = pms.retval2.Item("2")
            For ru = LBound(retarray, 1) To UBound(retarray, 1)
                For col = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(ru, col) = retarray(ru, col)
                Next col
            Next ru
            MSHFlexGrid1.Focus()
        End If

        ' Item("1") is used both as the new stack depth and as the row of DispRecord that
        ' describes this report.
        pms.DispStack = pms.retval2.Item("1")
        flag = pms.retval2.Item("1")
        Dim parts() As String
        ' Field 1 of the row's first cell, after splitting on "|PMS|", gives the column that holds
        ' the start date. For example, "x|PMS|5" reads rdt1 from column 5 and rdt2 from column 6.
        parts = Split(pms.DispRecord(flag, 0), "|PMS|")
        rdt1 = pms.DispRecord(flag, parts(1))
        rdt2 = pms.DispRecord(flag, (parts(1)) + 1)
        ' Writing the dates back lets the next report handler start from this report's period.
        pms.cdt1 = rdt1
        pms.cdt2 = rdt2

        ' IIf evaluates both choices but passes f11 only when NewWinFlag > 0, otherwise this form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f11, Me), 0)
    End Sub
	
	''' <summary>
	''' Same flow as the batch-wise ledger handler, but the routine also receives pms.D_pwd and
	''' WArea.
	''' </summary>
	Sub mnurptstockledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockledger.Click
		On Error Resume Next

		Dim retarray As Object
		Dim ru As Object
		Dim flag As Integer
		Dim col As Object      
		
		Dim rdt1 As Date = pms.cdt1
		Dim rdt2 As Date = pms.cdt2
		
		Dim a As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11New
		Dim f13 As New Form11New
		If NewWinFlag > 0 Then 
			f11 = f13
            ' The new form f11 is the report target here, and f13 is the same instance that
            ' receives focus afterwards.
            pms.retval2 = a.MRV_StockLedgerProduct_MAIN(f11, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			f13.MSHFlexGrid1.Focus()
		Else
            Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
            pms.retval2 = a.MRV_StockLedgerProduct_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			MSHFlexGrid1.Focus()
		End If
		
		' The stack position and the date-row index both come from the same Item("1") value.
		pms.DispStack = pms.retval2.Item("1")
		flag = pms.retval2.Item("1")
		Dim parts() As String
		' The start and end dates are taken from adjacent columns of that row, the start column
		' named by the second "|PMS|" field.
		parts = Split(pms.DispRecord(flag, 0), "|PMS|")
		rdt1 = pms.DispRecord(flag, parts(1))
		rdt2 = pms.DispRecord(flag, (parts(1)) + 1)
		pms.cdt1 = rdt1
		pms.cdt2 = rdt2
		
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f11, Me), 0)
	End Sub
	
	''' <summary>
	''' Group-wise stock status uses the same target choice, copy loop and date read-back as the
	''' other report handlers.
	''' </summary>
	Sub mnurptstockgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockgroup.Click
		On Error Resume Next

		Dim retarray As Object
		Dim ru As Object
		Dim flag As Integer
		Dim col As Object      
		
		Dim rdt1 As Date = pms.cdt1
		Dim rdt2 As Date = pms.cdt2
		
		Dim a As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11New
		Dim f13 As New Form11New
		If NewWinFlag > 0 Then 
			f11 = f13
            pms.retval2 = a.StockStatusGroupAll_Main(f11, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			f13.MSHFlexGrid1.Focus()
		Else
            Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False

            ' Since this form was cleared just before, the report fills it directly.
            pms.retval2 = a.StockStatusGroupAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2.Item("1")
		flag = pms.retval2.Item("1")
		Dim parts() As String
		parts = Split(pms.DispRecord(flag, 0), "|PMS|")
		rdt1 = pms.DispRecord(flag, parts(1))
		rdt2 = pms.DispRecord(flag, (parts(1)) + 1)
		pms.cdt1 = rdt1
		pms.cdt2 = rdt2
		
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f11, Me), 0)
	End Sub	
	
	''' <summary>
	''' This handler is Public, unlike the other report handlers, and runs the rack-wise product
	''' stock list through the same sequence.
	''' </summary>
	Public Sub mnurptstockrack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockrack.Click
		On Error Resume Next

		Dim retarray As Object
		Dim ru As Object
		Dim flag As Integer
		Dim col As Object      
		
		Dim rdt1 As Date = pms.cdt1
		Dim rdt2 As Date = pms.cdt2
		
		Dim a As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11New
		Dim f13 As New Form11New

		If NewWinFlag > 0 Then 
			f11 = f13
            ' The call shares its argument order with the other ReportEssNet routines: target
            ' form, connection, date flag, dates, stack, records, operator, two empty strings and
            ' 0.
            pms.retval2 = a.Sk_RackStockProductList_MAIN(f11, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			f13.MSHFlexGrid1.Focus()
		Else
            Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False

            pms.retval2 = a.Sk_RackStockProductList_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			retarray = pms.retval2.Item("2")
			For ru = LBound(retarray, 1) To UBound(retarray, 1)
				For col = LBound(retarray, 2) To UBound(retarray, 2)
					pms.DispRecord(ru, col) = retarray(ru, col)
				Next col
			Next ru
			MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2.Item("1")
		flag = pms.retval2.Item("1")
		Dim parts() As String
		parts = Split(pms.DispRecord(flag, 0), "|PMS|")
		rdt1 = pms.DispRecord(flag, parts(1))
		rdt2 = pms.DispRecord(flag, (parts(1)) + 1)
		pms.cdt1 = rdt1
		pms.cdt2 = rdt2
		
		' The display board is set on whichever form received the report.
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f11, Me), 0)
	End Sub
	
	''' <summary>
	''' The sale bill copy and pack challan report follows the same flow, declaring its dates first
	''' and then loading them from pms.
	''' </summary>
	Sub mnusalebillcopypackchallanbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanbill.Click
        On Error Resume Next

        Dim a As New PmsEssReportNet.ReportEssNet
        Dim f11 As New Form11New
        Dim f13 As New Form11New
        Dim rdt1 As Date
        Dim rdt2 As Date
        Dim retarray As Object
        Dim r As Object
        Dim flag As Integer
        Dim col As Object

        rdt1 = pms.cdt1
        rdt2 = pms.cdt2
        If NewWinFlag > 0 Then
            f11 = f13
            ' f11 and f13 are the same new form at this point, so the report fills the form that
            ' gets focus.
            pms.retval2 = a.K_Disp_ReportSale29Pack_Main(f11, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            retarray = pms.retval2.Item("2")
            For r = LBound(retarray, 1) To UBound(retarray, 1)
                For col = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(r, col) = retarray(r, col)
                Next col
            Next r
            f13.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = a.K_Disp_ReportSale29Pack_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, rdt1, rdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            retarray = pms.retval2.Item("2")
            For r = LBound(retarray, 1) To UBound(retarray, 1)
                For col = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(r, col) = retarray(r, col)
                Next col
            Next r

            MSHFlexGrid1.Focus()
        End If

        ' If the report set no Item("1"), the resumed errors leave the earlier stack and dates in
        ' place.
        pms.DispStack = pms.retval2.Item("1")
        flag = pms.retval2.Item("1")
        Dim parts() As String
        parts = Split(pms.DispRecord(flag, 0), "|PMS|")
        rdt1 = pms.DispRecord(flag, parts(1))
        ' rdt2 is read one column to the right of the start-date column named in the row header.
        rdt2 = pms.DispRecord(flag, (parts(1)) + 1)
        pms.cdt1 = rdt1
        pms.cdt2 = rdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f11, Me), 0)
    End Sub

End Class
