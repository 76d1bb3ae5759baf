' Menu handlers that each run one report through an external report object and then show the
' result in a Form11New grid. Each handler picks the window: a fresh Form11New when NewWinFlag is
' above zero, otherwise this form. It passes the shared date range cdt1/cdt2, DispStack and
' DispRecord to the report call. It copies the returned grid array into DispRecord, points
' DispStack at the returned entry, and reads the new date range back into cdt1/cdt2 from that
' entry. The handlers share this state, so each report starts from the range the previous one
' left.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2
Imports Microsoft.VisualBasic.Compatibility
Imports PmsGuidSourceNet4v2
Imports Ionic.Zip
Imports pmsClosing
Imports System.Management
Imports Newtonsoft.Json
Imports PmsEssReport2Net
Imports PmsEssacNet
Imports PmsMGTReportNet

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
	
    ''' <summary>
    ''' Runs the group report through ReportEssReport2Net, with no confirmation step from
    ''' SK_FrmCusparty.
    ''' </summary>
    Public Sub GroupWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupWiseToolStripMenuItem1.Click
        ' Any runtime error skips to the next statement, so a failed report call or copy leaves
        ' DispRecord, DispStack and cdt1/cdt2 only partly updated rather than stopping the
        ' handler.
        On Error Resume Next
        Dim va As Object
        Dim hd1, hd2 As Date
        Dim vi, vj As Object
        ' Local copies of the shared range are sent to the report; cdt1/cdt2 are overwritten only
        ' after the report's own range is read back below.
        hd1 = cdt1 : hd2 = cdt2
        Dim essReport As ReportEssReport2Net
        essReport = New ReportEssReport2Net
        Dim targetForm, newForm As Form11New
        targetForm = New Form11New : newForm = New Form11New
        Dim spldata() As String
        Dim ll As Integer
        ' When NewWinFlag is positive the report fills a new Form11New, and this form's grid and
        ' combos are left as they are.
        If NewWinFlag > 0 Then
            targetForm = newForm
            retval2 = essReport.Sk_GroupProductDetailReport_main(targetForm, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds a two-dimensional array that is copied cell by cell into DispRecord.
            ' Only cells inside that array's bounds change, and DispRecord must be at least as
            ' large, or the assignment errors and is skipped.
            va = retval2("2")
            For vi = LBound(va) To UBound(va)
                For vj = LBound(va, 2) To UBound(va, 2)
                    DispRecord(vi, vj) = va(vi, vj)
                Next
            Next
            newForm.MSHFlexGrid1.Focus()
        Else
            ' Same-window path: the form is cleared and both combos are hidden before the report
            ' draws into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essReport.Sk_GroupProductDetailReport_main(Me, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            va = retval2("2")
            For vi = LBound(va) To UBound(va)
                For vj = LBound(va, 2) To UBound(va, 2)
                    DispRecord(vi, vj) = va(vi, vj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is the index of the DispRecord row for this report; it becomes both the current
        ' stack position and the row to read.
        DispStack = retval2("1")
        ll = retval2("1")
        ' Column 0 of that row holds fields joined by "|PMS|". Field 1 names the column where the
        ' report's start date sits, and the end date is in the next column.
        spldata = Split(DispRecord(ll, 0), "|PMS|", -1, CompareMethod.Binary)
        ' Only this handler re-targets the row: field 2 gives the row the dates are read from. For
        ' "a|PMS|5|PMS|3", dates come from DispRecord(3, 5) and DispRecord(3, 6).
        ll = Val(spldata(2))
        ' With Option Strict Off, spldata(1) + 1 converts the string to a number, so field "5"
        ' reads columns 5 and 6.
        hd1 = DispRecord(ll, spldata(1))
        hd2 = DispRecord(ll, spldata(1) + 1)
        cdt1 = hd1
        cdt2 = hd2
        ' The board is set up on whichever form received the report, so the new window is
        ' configured when one was opened.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newForm, Me), 0)
    End Sub
	
	''' <summary>
	''' Runs Form11Registers with code 21, only after SK_FrmCusparty has confirmed with 1 in cell
	''' (1,1).
	''' </summary>
	Public Sub DueDateWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DueDateWiseToolStripMenuItem.Click
		On Error Resume Next
		Dim va As Object
		' Clears the form before the check, so a cancelled selection still leaves this form
		' emptied.
		Form11Clear()
		' Val turns a blank or non-numeric cell into 0, which skips the report; the party form is
		' then left open.
		If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
			Dim hd1, hd2 As Date
			Dim vi, vj As Object
            Dim spldata() As String
            Dim ll As Integer
			Dim targetForm, newForm As Form11New
			hd1 = cdt1
			hd2 = cdt2
			targetForm = New Form11New
            newForm = New Form11New
			Dim B_PmsEssac4 As PmsEssac4
			B_PmsEssac4 = New PmsEssac4
			Dim ESA2 As Form11New
			ESA2 = New Form11New
            If NewWinFlag > 0 Then
                targetForm = newForm
                ' The last argument picks the register layout, and it is the only thing that
                ' differs between this handler and the three that follow it.
                retval2 = B_PmsEssac4.Form11Registers(targetForm, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 21)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
					For vj = LBound(va, 2) To UBound(va, 2)
						DispRecord(vi, vj) = va(vi, vj)
					Next 
				Next 
                newForm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = B_PmsEssac4.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 21)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
                    For vj = LBound(va, 2) To UBound(va, 2)
                        DispRecord(vi, vj) = va(vi, vj)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
			' Focus returns to this form's grid even when the report went to a new window.
			Me.MSHFlexGrid1.Focus()
            ' Reads the new range from DispRecord(ll, field1) and (ll, field1 + 1) of the row
            ' returned in key "1". Unlike the group handler, it does not use field 2.
            DispStack = retval2("1")
            ll = retval2("1")
            spldata = Split(DispRecord(ll, 0), "|PMS|", -1, CompareMethod.Binary)
            hd1 = DispRecord(ll, spldata(1))
			hd2 = DispRecord(ll, spldata(1) + 1)
			cdt1 = hd1
			cdt2 = hd2
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
            ' The selection form is closed only after a report has run; if the check failed it
            ' stays open.
            SK_FrmCusparty.Close()
        End If
	End Sub
	
	''' <summary>
	''' Same flow as the due-date handler, but with register code 17.
	''' </summary>
	Public Sub StockSummaryTransactedRateWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockSummaryTransactedRateWiseToolStripMenuItem1.Click
		On Error Resume Next
		Dim va As Object
		Form11Clear()
		If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
			Dim hd1, hd2 As Date
			Dim vi, vj As Object
            Dim spldata() As String
            Dim ll As Integer
			Dim targetForm, newForm As Form11New
			hd1 = cdt1
			hd2 = cdt2
            targetForm = New Form11New
            newForm = New Form11New
			Dim B_PmsEssac4 As PmsEssac4
			B_PmsEssac4 = New PmsEssac4
			Dim ESA2 As Form11New
			ESA2 = New Form11New
            If NewWinFlag > 0 Then
                targetForm = newForm
                ' Code 17 selects this register; both branches must pass the same code so the same
                ' report fills either window.
                retval2 = B_PmsEssac4.Form11Registers(targetForm, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 17)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
					For vj = LBound(va, 2) To UBound(va, 2)
						DispRecord(vi, vj) = va(vi, vj)
					Next 
				Next 
                newForm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = B_PmsEssac4.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 17)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
                    For vj = LBound(va, 2) To UBound(va, 2)
                        DispRecord(vi, vj) = va(vi, vj)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
			Me.MSHFlexGrid1.Focus()
            DispStack = retval2("1")
            ll = retval2("1")
            spldata = Split(DispRecord(ll, 0), "|PMS|", -1, CompareMethod.Binary)
            hd1 = DispRecord(ll, spldata(1))
			hd2 = DispRecord(ll, spldata(1) + 1)
			cdt1 = hd1
			cdt2 = hd2
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
            SK_FrmCusparty.Close()
        End If
	End Sub
	
	''' <summary>
	''' Same flow as the due-date handler, with register code 19.
	''' </summary>
	Public Sub DateWiseProductStockSummaryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateWiseProductStockSummaryToolStripMenuItem1.Click
		On Error Resume Next
		Dim va As Object
		Form11Clear()
		If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
			Dim hd1, hd2 As Date
			Dim vi, vj As Object
            Dim spldata() As String
            Dim ll As Integer
			Dim targetForm, newForm As Form11New
			hd1 = cdt1
			hd2 = cdt2
            targetForm = New Form11New
            newForm = New Form11New
			Dim B_PmsEssac4 As PmsEssac4
			B_PmsEssac4 = New PmsEssac4
			Dim ESA2 As Form11New
			ESA2 = New Form11New
            If NewWinFlag > 0 Then
                targetForm = newForm
                ' Code 19 is passed in both the new-window and same-window calls.
                retval2 = B_PmsEssac4.Form11Registers(targetForm, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 19)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
					For vj = LBound(va, 2) To UBound(va, 2)
						DispRecord(vi, vj) = va(vi, vj)
					Next 
				Next 
                newForm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = B_PmsEssac4.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 19)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
                    For vj = LBound(va, 2) To UBound(va, 2)
                        DispRecord(vi, vj) = va(vi, vj)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
			Me.MSHFlexGrid1.Focus()
            DispStack = retval2("1")
            ll = retval2("1")
            spldata = Split(DispRecord(ll, 0), "|PMS|", -1, CompareMethod.Binary)
            hd1 = DispRecord(ll, spldata(1))
			hd2 = DispRecord(ll, spldata(1) + 1)
			cdt1 = hd1
			cdt2 = hd2
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
            SK_FrmCusparty.Close()
        End If
	End Sub
	
	''' <summary>
	''' Same flow as the due-date handler, with register code 22.
	''' </summary>
	Public Sub StockReportTAXWiseProductDetailToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockReportTAXWiseProductDetailToolStripMenuItem1.Click
		On Error Resume Next
		Dim va As Object
		Form11Clear()
		If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
			Dim hd1, hd2 As Date
			Dim vi, vj As Object
            Dim spldata() As String
            Dim ll As Integer
			Dim targetForm, newForm As Form11New
			hd1 = cdt1
			hd2 = cdt2
            targetForm = New Form11New
            newForm = New Form11New
			Dim B_PmsEssac4 As PmsEssac4
			B_PmsEssac4 = New PmsEssac4
			Dim ESA2 As Form11New
			ESA2 = New Form11New
            If NewWinFlag > 0 Then
                targetForm = newForm
                ' Code 22 is passed here and again in the same-window call below; change both
                ' together.
                retval2 = B_PmsEssac4.Form11Registers(targetForm, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 22)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
					For vj = LBound(va, 2) To UBound(va, 2)
						DispRecord(vi, vj) = va(vi, vj)
					Next 
				Next 
                newForm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = B_PmsEssac4.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, hd1, hd2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 22)
                va = retval2("2")
                For vi = LBound(va) To UBound(va)
                    For vj = LBound(va, 2) To UBound(va, 2)
                        DispRecord(vi, vj) = va(vi, vj)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
			Me.MSHFlexGrid1.Focus()
            DispStack = retval2("1")
            ll = retval2("1")
            spldata = Split(DispRecord(ll, 0), "|PMS|", -1, CompareMethod.Binary)
            hd1 = DispRecord(ll, spldata(1))
			hd2 = DispRecord(ll, spldata(1) + 1)
			cdt1 = hd1
			cdt2 = hd2
            ' targetForm equals newForm when NewWinFlag is positive, so the board is set up on the
            ' window that holds the report.
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
            ' Closing SK_FrmCusparty here means the next register handler reads its confirmation
            ' cell from a fresh instance.
            SK_FrmCusparty.Close()
        End If
	End Sub
End Class
