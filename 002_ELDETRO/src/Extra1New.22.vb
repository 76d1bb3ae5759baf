' Menu handlers on the report form that each run one report routine from a PmsSmEssNet object and
' show its result, either in a fresh Extra1New window or in this one depending on NewWinFlag. Each
' handler takes the current date range from pms.cdt1 and pms.cdt2 and passes it, with the shared
' pms.DispStack and pms.DispRecord, to the routine. It then copies the returned table back into
' pms.DispRecord and reads the new stack position and the next date range out of that table.
' pms.cdt1, pms.cdt2 and pms.DispStack are shared state that the next report run reads.
' JK_SettingDisplayBoard runs last on whichever form received the output.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

	''' <summary>
	''' Produces the salesman-wise scheme ledger through SK_SchemeLedger_MAIN. On Error Resume Next
	''' makes any failing statement be skipped and execution continue with the next one, so a
	''' missing result still reaches the date update and the display setup with whatever values the
	''' variables hold.
	''' </summary>
	Public Sub mnurptsalesmanwiseschemeledgerbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseschemeledgerbill.Click
        On Error Resume Next
		
		Dim dtstartdate, Dtenddate As Date
		dtstartdate = pms.cdt1
		Dtenddate = pms.cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim Nf As New Extra1New
		Dim Nf1 As New Extra1New
        Dim Record() As String
        Dim arrData As Object, kr As Object, kc As Object, iR As Integer
        If NewWinFlag > 0 Then
            ' Two new forms are created on every click, but only this branch uses one; this
            ' assignment makes Nf and Nf1 the same instance, so the routine, the focus call and
            ' JK_SettingDisplayBoard all act on one window.
            Nf = Nf1
            ' The routine receives the target form as its first argument and writes its output
            ' there; its result is read through Item("2") for the table and Item("1") for the
            ' stack position.
            pms.retval2 = obj.SK_SchemeLedger_MAIN(Nf, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            ' Copies element by element instead of replacing the array, so pms.DispRecord keeps
            ' its own bounds and any cells outside arrData keep their earlier contents; kr and kc
            ' are Object, so the loop runs late-bound.
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            Nf1.MSHFlexGrid1.Focus()
        Else
            ' Reusing this window: clear what the previous report left, hide the two combo boxes,
            ' then write the new report into Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_SchemeLedger_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item("1") is both the new stack depth and the row of pms.DispRecord whose first column
        ' holds a "|PMS|"-separated header for that level.
        pms.DispStack = pms.retval2.Item("1")
        iR = pms.retval2.Item("1")
        Record = Split(pms.DispRecord(iR, 0), "|PMS|")
        ' The header's third field is the row and its second field the column where the date pair
        ' is stored; for example, a header of "x|PMS|4|PMS|7" gives row 7, with the start date in
        ' column 4 and the end date in column 5.
        iR = Val(Record(2))
        dtstartdate = pms.DispRecord(iR, Record(1))
        ' With Option Strict Off, the string Record(1) plus 1 is evaluated as numeric addition, so
        ' "4" + 1 gives column 5, not the text "41".
        Dtenddate = pms.DispRecord(iR, (Record(1)) + 1)
        ' Storing the pair back into pms.cdt1 and pms.cdt2 makes it the start range of the next
        ' report run from any of these handlers.
        pms.cdt1 = dtstartdate
        pms.cdt2 = Dtenddate
		' IIf evaluates both branches and returns an Object; the form it selects is the one that
		' received the report output.
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nf, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow as the ledger handler above, calling NK_RS_OS_Val_Report_Daywise_MAIN instead.
	''' </summary>
	Public Sub mnurptSalesNKRSOSValReportDaywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesNKRSOSValReportDaywise.Click
        On Error Resume Next
		
		Dim dtstartdate, Dtenddate As Date
		
		dtstartdate = pms.cdt1
		Dtenddate = pms.cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim Nf As New Extra1New
		Dim Nf1 As New Extra1New
        Dim Record() As String
        Dim arrData As Object, kr As Object, kc As Object, iR As Integer
        If NewWinFlag > 0 Then
            Nf = Nf1
            pms.retval2 = obj.NK_RS_OS_Val_Report_Daywise_MAIN(Nf, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            Nf1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.NK_RS_OS_Val_Report_Daywise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            ' Focus goes to the grid of the window that holds the output, here this form.
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        iR = pms.retval2.Item("1")
        Record = Split(pms.DispRecord(iR, 0), "|PMS|")
        iR = Val(Record(2))
        dtstartdate = pms.DispRecord(iR, Record(1))
        Dtenddate = pms.DispRecord(iR, (Record(1)) + 1)
        pms.cdt1 = dtstartdate
        pms.cdt2 = Dtenddate
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nf, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow, calling NK_SDRS_DepotMnthSKUwseValVol_Main; only the routine name differs from
	''' the handlers above.
	''' </summary>
	Public Sub mnurptSalesSDRSDepotMnthSKUwseValVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesSDRSDepotMnthSKUwseValVol.Click
        On Error Resume Next
		
		Dim dtstartdate, Dtenddate As Date
		
		dtstartdate = pms.cdt1
		Dtenddate = pms.cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim Nf As New Extra1New
		Dim Nf1 As New Extra1New
        Dim Record() As String
        Dim arrData As Object, kr As Object, kc As Object, iR As Integer
        If NewWinFlag > 0 Then
            Nf = Nf1
            pms.retval2 = obj.NK_SDRS_DepotMnthSKUwseValVol_Main(Nf, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            Nf1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.NK_SDRS_DepotMnthSKUwseValVol_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        ' Item("1") is read a second time into the Integer iR, which converts it for use as an
        ' array index.
        iR = pms.retval2.Item("1")
        Record = Split(pms.DispRecord(iR, 0), "|PMS|")
        ' If the header splits into fewer than three fields, Record(2) raises an error that On
        ' Error Resume Next skips, leaving iR at the stack value for the two date reads below.
        iR = Val(Record(2))
        dtstartdate = pms.DispRecord(iR, Record(1))
        Dtenddate = pms.DispRecord(iR, (Record(1)) + 1)
        pms.cdt1 = dtstartdate
        pms.cdt2 = Dtenddate
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nf, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow, calling nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main.
	''' </summary>
	Public Sub mnurptSD_MnthwseSKUwiseClsgVolVal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSD_MnthwseSKUwiseClsgVolVal.Click
        On Error Resume Next
		
		Dim dtstartdate, Dtenddate As Date
		
		dtstartdate = pms.cdt1
		Dtenddate = pms.cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim Nf As New Extra1New
		Dim Nf1 As New Extra1New
        Dim Record() As String
        Dim arrData As Object, kr As Object, kc As Object, iR As Integer
        If NewWinFlag > 0 Then
            Nf = Nf1
            pms.retval2 = obj.nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main(Nf, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            Nf1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        iR = pms.retval2.Item("1")
        Record = Split(pms.DispRecord(iR, 0), "|PMS|")
        iR = Val(Record(2))
        dtstartdate = pms.DispRecord(iR, Record(1))
        Dtenddate = pms.DispRecord(iR, (Record(1)) + 1)
        pms.cdt1 = dtstartdate
        pms.cdt2 = Dtenddate
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nf, Me), 0)
	End Sub
	
	''' <summary>
	''' Same flow with nk_NonMvngStkReportVolVal_Main, which is called with one empty string
	''' argument fewer than the other report routines here before the trailing 0.
	''' </summary>
	Public Sub mnurptSDNonMvngStkReportVolVal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSDNonMvngStkReportVolVal.Click
        On Error Resume Next
		
		Dim dtstartdate, Dtenddate As Date
		
		dtstartdate = pms.cdt1
		Dtenddate = pms.cdt2
		Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim Nf As New Extra1New
		Dim Nf1 As New Extra1New
        Dim Record() As String
        Dim arrData As Object, kr As Object, kc As Object, iR As Integer
        If NewWinFlag > 0 Then
            Nf = Nf1
            pms.retval2 = obj.nk_NonMvngStkReportVolVal_Main(Nf, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            Nf1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.nk_NonMvngStkReportVolVal_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstartdate, Dtenddate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", 0)
            arrData = pms.retval2.Item("2")
            For kr = LBound(arrData, 1) To UBound(arrData, 1)
                For kc = LBound(arrData, 2) To UBound(arrData, 2)
                    pms.DispRecord(kr, kc) = arrData(kr, kc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        iR = pms.retval2.Item("1")
        Record = Split(pms.DispRecord(iR, 0), "|PMS|")
        iR = Val(Record(2))
        dtstartdate = pms.DispRecord(iR, Record(1))
        Dtenddate = pms.DispRecord(iR, (Record(1)) + 1)
        pms.cdt1 = dtstartdate
        pms.cdt2 = Dtenddate
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nf, Me), 0)
	End Sub

    ''' <summary>
    ''' Resets this form without running a report: it clears it, hides both combo boxes and moves
    ''' focus to the grid, and leaves pms.DispRecord, pms.DispStack and the date range untouched.
    ''' </summary>
    Private Sub mnusalebillMulti_Click()
        On Error Resume Next
        Call Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        MSHFlexGrid1.Focus()
    End Sub
End Class
