' Menu handlers on the Extra1 form that run reports and open master screens. The date-range
' handlers turn cdt1 and cdt2 into dates and pass them, with the connection and the shared
' DispStack and DispRecord buffers, to a report routine that fills either this form or a new
' Extra1. Two of them then copy the returned grid into DispRecord and read a stored range back
' into cdt1 and cdt2. Other handlers first show the SK_FrmCusparty picker and branch on the marked
' grid rows. Most handlers end with JK_SettingDisplayBoard(Me, 0).
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
	
	Public Sub mnusaleregisterprty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusaleregisterprty.Click
		'UPGRADE_WARNING: Couldn't resolve default property of object BillArr. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object I. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object J. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next
		' All three of these are Object, so the loop counters and BillArr are late-bound.
		Dim BillArr, I, J As Object
		Dim FDate, TDate As Date
		FDate = CDate(cdt1)
		TDate = CDate(cdt2)
		Dim aa As New PmsSmEssNet.PmsSmEssNet
		Dim M As New Extra1
        Dim FObj As New Extra1
		' A positive NewWinFlag sends the report to a new Extra1 instance, so this form is not
		' cleared and its combos stay as they are.
		If NewWinFlag > 0 Then
			' M is pointed at FObj, so the form that gets the report is the same one focused
			' below. The Extra1 first assigned to M is dropped.
			M = FObj
            ' retval2 is read by the keys "2" and "1". "2" holds a two-dimensional array for
            ' DispRecord, and "1" becomes DispStack.
            retval2 = aa.MR_SalesRegisterParty_main(M, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            BillArr = retval2.Item("2")
			' The cell-by-cell copy uses the returned array's own bounds, so DispRecord must reach
			' at least as far in both dimensions. Any cell outside it is skipped by Resume Next.
			For I = LBound(BillArr, 1) To UBound(BillArr, 1)
				For J = LBound(BillArr, 2) To UBound(BillArr, 2)
					DispRecord(I, J) = BillArr(I, J)
				Next J
			Next I
            FObj.MSHFlexGrid1.Focus()
		Else
			' In the same-window path this form is cleared and the combos hidden before the report
			' routine writes into Me.
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
            retval2 = aa.MR_SalesRegisterParty_main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            BillArr = retval2.Item("2")
			For I = LBound(BillArr, 1) To UBound(BillArr, 1)
				For J = LBound(BillArr, 2) To UBound(BillArr, 2)
					DispRecord(I, J) = BillArr(I, J)
				Next J
			Next I
            MSHFlexGrid1.Focus()
		End If
        DispStack = retval2.Item("1")
        'UPGRADE_WARNING: Couldn't resolve default property of object retval2.Item(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim I1 As Integer = retval2.Item("1")
        ' Column 0 of that row holds fields split by "|PMS|": field 1 is a column and field 2 a
        ' row. For "a|PMS|5|PMS|3", I1 becomes 3 and the dates come from DispRecord(3,5) and
        ' DispRecord(3,6). With Option Strict Off, "5" + 1 adds as numbers to 6.
        Dim DispStackData() As String = Split(DispRecord(I1, 0), "|PMS|")
        I1 = CInt(Val(DispStackData(2)))
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        FDate = CDate((DispRecord(I1, DispStackData(1))))
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        TDate = CDate((DispRecord(I1, DispStackData(1) + 1)))
        ' The decoded range replaces cdt1 and cdt2, so the next report starts from the dates
        ' stored with this result.
        cdt1 = FDate
        cdt2 = TDate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	Public Sub mnusalereportbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalereportbillwise.Click
		On Error Resume Next
		' Clearing happens before the branch, so this form is cleared even when the report goes to
		' a new window.
		Call Extra1Clear()
		Dim FDate, TDate As Date
		FDate = CDate(cdt1)
		TDate = CDate(cdt2)
		Dim M As New Extra1
        Dim FObj As New Extra1
		If NewWinFlag > 0 Then
			M = FObj
            ' Module2's routine returns nothing here. DispRecord is not copied and no stored range
            ' is decoded, so cdt1 and cdt2 get back the same dates they held.
            Module2.RG_SaleReportBillWise_Multi(M, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            FObj.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
            Module2.RG_SaleReportBillWise_Multi(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
		End If
		cdt1 = FDate
		cdt2 = TDate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

    Public Sub mnustockreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnustockreport.Click
        On Error Resume Next
        Dim SendQuery As String = String.Empty
        Dim TitleName As String = String.Empty
        Dim FieldName As String = String.Empty
        Dim FDate, TDate As Date
        FDate = CDate(cdt1)
        TDate = CDate(cdt2)
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        ' The sales and stock report needs a Report_Rpt folder under WArea. Without it the handler
        ' stops before touching temp333 or showing the picker.
        If Not FSO.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' temp333 is emptied and given one row with dinteger 1 before the picker opens.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        SendQuery = "Select Invoice Type Report"
        TitleName = "|SL|Sales And Stock Statement"
        ' The title starts with "|SL|" and lists one option, so the picker shows a single row to
        ' mark.
        Sk_LoadCusparty(TitleName, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, SendQuery, "")
        ' The user must tick cbCheckReject to go on. Otherwise nothing runs and the display board
        ' is not refreshed.
        If Not SK_FrmCusparty.cbCheckReject.Checked Then Exit Sub
        ' Rows = 1 means the picker grid has only its header row and no option to read.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' Under Option Strict Off, the cell text is compared to 1 as a number, so "1" marks the
        ' option.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            RG_SalesAndStockStatementPreview()
        End If
        ' cdt1 and cdt2 are only written back with their own parsed values.
        cdt1 = FDate
        cdt2 = TDate
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
	
	Public Sub mnuvehiclesummaryreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuvehiclesummaryreport.Click
		'UPGRADE_WARNING: Couldn't resolve default property of object BillArr. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next
		Dim BillArr, I, J As Object
		Dim FDate, TDate As Date
		FDate = CDate(cdt1)
		TDate = CDate(cdt2)
		Dim aa As New PmsSmEssNet.PmsSmEssNet
		Dim M As New Extra1
        Dim FObj As New Extra1
		If NewWinFlag > 0 Then
            M = FObj
            'UPGRADE_WARNING: Couldn't resolve default property of object M. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            retval2 = aa.MR_vehiclesummary(M, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            BillArr = retval2.Item("2")
			For I = LBound(BillArr, 1) To UBound(BillArr, 1)
				For J = LBound(BillArr, 2) To UBound(BillArr, 2)
					DispRecord(I, J) = BillArr(I, J)
				Next J
			Next I
            FObj.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aa.MR_vehiclesummary(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, "", "", 0)
			BillArr = retval2.Item("2")
			For I = LBound(BillArr, 1) To UBound(BillArr, 1)
				For J = LBound(BillArr, 2) To UBound(BillArr, 2)
					DispRecord(I, J) = BillArr(I, J)
				Next J
			Next I
			MSHFlexGrid1.Focus()
		End If
		
		'UPGRADE_WARNING: Couldn't resolve default property of object retval2.Item(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		DispStack = retval2.Item("1")
        'UPGRADE_WARNING: Couldn't resolve default property of object retval2.Item(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim I1 As Integer = retval2.Item("1")
        Dim DispStackData() As String = Split(DispRecord(I1, 0), "|PMS|")
        I1 = CInt(Val(DispStackData(2)))
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        FDate = CDate((DispRecord(I1, DispStackData(1))))
        'UPGRADE_WARNING: Couldn't resolve default property of object DispRecord(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        TDate = CDate((DispRecord(I1, DispStackData(1) + 1)))
        cdt1 = FDate
        cdt2 = TDate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

    Public Sub mnuWebReporting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWebReporting.Click
        On Error Resume Next
        Dim TitleName As String = String.Empty
        Dim SendQuery As String = String.Empty
        ' The four comma-separated names become picker rows 1 to 4.
        TitleName = "|SL|Vehicle Wise Party Wise Order,Party Order Summary,Party Web Order,Factory Wise Product Order"
        SendQuery = "Select Invoice Type RPT"
        Sk_LoadCusparty(TitleName, 1, "", "3000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, SendQuery, "")
        If Not SK_FrmCusparty.cbCheckReject.Checked Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' Rows are tested in order 1 to 4, and only the first marked row runs a preview. If no row
        ' is marked, none runs.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            RG_FactoryOrderPreview()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            RG_PartyOrderPreview()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            RG_PartyWebOrderPreview()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            RG_ProductOrderPreview()
        End If
        ' The picker is closed only on this path. The early exits above leave it as it is.
        SK_FrmCusparty.Close()
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub

    Public Sub mnuWebVehicleMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWebVehicleMaster.Click
        ' Unlike the report handlers, an error here is shown to the user in a message box instead
        ' of being skipped.
        On Error GoTo ErrHand
        Dim PMC As New PmsConversionNet4.Main
        ' A second New replaces the Main instance created on the line above, so the first one goes
        ' unused.
        PMC = New PmsConversionNet4.Main
        ' The shared connection G_Con is handed to the external vehicle master screen.
        Call PMC.pmsShowVehicleMaster(G_Con, Nothing)
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
    End Sub

    Public Sub mnuWebFactoryMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWebFactoryMaster.Click
        On Error GoTo ErrHand
        Dim PMC As New PmsConversionNet4.Main
        PMC = New PmsConversionNet4.Main
        ' Same pattern as the vehicle master, opening the factory master screen on G_Con.
        Call PMC.pmsShowFactoryMaster(G_Con, Nothing)
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
    End Sub

End Class
