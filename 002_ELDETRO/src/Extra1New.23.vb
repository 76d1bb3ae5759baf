' Menu handlers that fill a report grid with the sales register, party-wise, bill-wise and vehicle
' summary reports for the date range held in pms.cdt1 and pms.cdt2. Each handler picks a target
' form (a new form instance when NewWinFlag is positive, otherwise the current form) and passes it
' to a report routine with the connection string, the dates and the shared pms.DispStack and
' pms.DispRecord. Where the routine returns a result collection, item "2" is copied into
' pms.DispRecord, item "1" becomes the display stack, and the dates are then read back from the
' stored record. Every handler ends by calling JK_SettingDisplayBoard on the target form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO.Compression
Imports pms_AxMSHFlexGridLib

Partial Class Extra1New
	Inherits System.Windows.Forms.Form
	
#Region "Public SaleRegister"
    '..........sales register
	Public Sub mnusaler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusaler.Click
		' Any runtime error is skipped and execution resumes at the next statement, so a failed
		' report call or a missing result item lets the later steps run on whatever values are
		' already set.
		On Error Resume Next
		
		Dim frm As String
		Dim dbdate1, dbdate2 As Date
		Dim retval1, bb, cc As Object
		  ' The report range starts from the dates last stored in pms.cdt1 and pms.cdt2, which the
		  ' end of each handler writes back.
		  dbdate1 = pms.cdt1
		  dbdate2 = pms.cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim thisform As New Extra1New
		Dim newform As New Extra1New
        Dim a() As String
        Dim num, i, j As Integer
		
		' A positive NewWinFlag sends the report to the newly created form; the grid and combos on
		' this form are cleared and hidden only in the other branch.
		If NewWinFlag > 0 Then
			thisform = newform
			pms.retval2 = obj.MR_SalesRegisterR_Main(thisform, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
			retval1 = pms.retval2.Item("2")
            ' Item "2" holds a two-dimensional array, and it is copied cell by cell over its own
            ' bounds, so cells of pms.DispRecord outside those bounds keep their old values.
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
            newform.MSHFlexGrid1.Focus()
		Else
            Call Extra1Clear()

			Combo1.Visible = False
			Combo2.Visible = False

            pms.retval2 = obj.MR_SalesRegisterR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, Module1.WArea)
            retval1 = pms.retval2.Item("2")
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is both the new display stack and the pms.DispRecord row whose first column
        ' says where the report dates sit.
        pms.DispStack = pms.retval2.Item("1")
        num = pms.retval2.Item("1")
        ' The text in that cell splits on "|PMS|", with element 1 naming the date column and
        ' element 2 the row. For "r|PMS|3|PMS|5", the dates come from DispRecord(5, 3) and
        ' DispRecord(5, 4), because with Option Strict Off the sum "3" + 1 evaluates to 4.
        a = Split(pms.DispRecord(num, 0), "|PMS|")
        i = Val(a(2))
        dbdate1 = pms.DispRecord(i, a(1))
        dbdate2 = pms.DispRecord(i, a(1) + 1)

        pms.cdt1 = dbdate1
        pms.cdt2 = dbdate2

        ' IIf picks the same form the report was drawn on, so the display setup applies to the
        ' grid that was just filled.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newform, Me), 0)
    End Sub
    ' .........sales register party wise
	Public Sub mnusaleregisterprty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusaleregisterprty.Click
		On Error Resume Next
		
		Dim frm As String
		Dim dbdate1, dbdate2 As Date
		Dim retval1, bb, cc As Object
		  dbdate1 = pms.cdt1
		  dbdate2 = pms.cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
        Dim thisform As New Extra1New
        Dim newform As New Extra1New
		Dim a() As String
		Dim num, i, j As Integer
		
		If NewWinFlag > 0 Then
			thisform = newform
			pms.retval2 = obj.MR_SalesRegisterParty_main(thisform, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
			retval1 = pms.retval2.Item("2")
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
			newform.MSHFlexGrid1.Focus()
		Else
            Call Extra1Clear()

			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = obj.MR_SalesRegisterParty_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
			retval1 = pms.retval2.Item("2")
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' The dates are recovered from the row named by item "1", in the same way as in the sales
        ' register handler.
        pms.DispStack = pms.retval2.Item("1")
        num = pms.retval2.Item("1")
        a = Split(pms.DispRecord(num, 0), "|PMS|")
        i = Val(a(2))
        dbdate1 = pms.DispRecord(i, a(1))
        dbdate2 = pms.DispRecord(i, a(1) + 1)

        pms.cdt1 = dbdate1
        pms.cdt2 = dbdate2

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newform, Me), 0)
    End Sub
    'sales report bill wise
	Public Sub mnusalereportbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalereportbillwise.Click
		On Error Resume Next
		
		Dim frm As String
		Dim dbdate1, dbdate2 As Date
        ' RG_SaleReportBillWise_Multi returns no result collection here, so nothing is copied into
        ' DispRecord, and the dates written back at the end are the dbdate1 and dbdate2 variables
        ' given to the call.
        Call Extra1Clear()
        dbdate1 = pms.cdt1
        dbdate2 = pms.cdt2
		Dim thisform As New Extra1New
		Dim newform As New Extra1New
		
		If NewWinFlag > 0 Then
			thisform = newform
            RG_SaleReportBillWise_Multi(thisform, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			newform.MSHFlexGrid1.Focus()
		Else
            Call Extra1Clear()

			Combo1.Visible = False
			Combo2.Visible = False
			
            RG_SaleReportBillWise_Multi(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			MSHFlexGrid1.Focus()
		End If
		
        pms.cdt1 = dbdate1
        pms.cdt2 = dbdate2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newform, Me), 0)
    End Sub
    '.................vehicle wise summary report
	Public Sub mnuvehiclesummaryreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuvehiclesummaryreport.Click
		On Error Resume Next
		
		Dim frm As String
		Dim dbdate1, dbdate2 As Date
		Dim retval1, bb, cc As Object
		  dbdate1 = pms.cdt1
		  dbdate2 = pms.cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet
		Dim thisform As New Extra1
		Dim newform As New Extra1
        Dim a() As String
        Dim num, i, j As Integer
		
		If NewWinFlag > 0 Then
			thisform = newform
			' Unlike the register handlers, this call passes two empty strings and 0 in place of
			' the password and work area arguments.
			pms.retval2 = obj.MR_vehiclesummary(thisform, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			retval1 = pms.retval2.Item("2")
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
            newform.MSHFlexGrid1.Focus()
		Else
            Call Extra1Clear()

			Combo1.Visible = False
			Combo2.Visible = False

            pms.retval2 = obj.MR_vehiclesummary(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dbdate1, dbdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval1 = pms.retval2.Item("2")
            For bb = LBound(retval1) To UBound(retval1)
                For cc = LBound(retval1, 2) To UBound(retval1, 2)
                    pms.DispRecord(bb, cc) = retval1(bb, cc)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The dates are recovered as in the sales register handler before they are stored for the
        ' next report.
        pms.DispStack = pms.retval2.Item("1")
        num = pms.retval2.Item("1")
        a = Split(pms.DispRecord(num, 0), "|PMS|")
        i = Val(a(2))
        dbdate1 = pms.DispRecord(i, a(1))
        dbdate2 = pms.DispRecord(i, a(1) + 1)

        pms.cdt1 = dbdate1
        pms.cdt2 = dbdate2

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newform, Me), 0)
    End Sub

#End Region
End Class
