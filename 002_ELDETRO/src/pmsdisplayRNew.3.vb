' Code-behind for a grid report form that closes, prints, reveals its toolbar and sorts. The Close
' button walks a drill-down stack kept in shared state that this form does not declare
' (drildownvar, DispStack, DispRecord, upstackmodify, MenuDisp). It only really closes the form
' once that stack is exhausted; otherwise it just hides the form. The print button passes the
' grid's current row and selection count to a PrintDialog through that dialog's labels. Column
' sorting uses the grid's current cell together with two option buttons.
Imports System.ComponentModel
Imports System.Text

Partial Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items are declared WithEvents so that Handles clauses elsewhere in the partial class
    ''' can bind to their Click events.
    ''' </summary>
    Public WithEvents CompanyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CurrentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RegularCustomerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ALLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BreakageExpiryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierWiseProductListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierWiseCompanyListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyWiseSupplierListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseNetSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseNetDetailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierListWithProductToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseMarginComparisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductAnalysisReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyGroupWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyProductWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RefBySaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NonMovingPartySupplierAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CustomerWithNoBillingToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrescriptionRegisterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShedualH1RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalePurchasePercentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim sbCloseLog = New StringBuilder()
        sbCloseLog.Append("Closing 1" & vbCrLf)
        Dim tdelete As Boolean = False
        Dim ltrackStack As Boolean = False
        ' Without an active drill-down, both flags stay False, so control falls straight to the
        ' close block at the end.
        If drildownvar Then
            sbCloseLog.Append("Closing 2" & vbCrLf)
            Me.Hide()
            Application.DoEvents()
            If upstackmodify And DispStack > 0 Then
                sbCloseLog.Append("Closing 3" & vbCrLf)
                ' The colons make all three statements conditional. Unlike the Else branch, this
                ' path does not exit, so UpLoadStack still runs after Close.
                If CStr(DispRecord(DispStack, 0)) = "Ledger " Then Combo1.Visible = False : Close() : MenuDisp = 0
                tdelete = UpLoadStack()
            Else
                sbCloseLog.Append("Closing 4" & vbCrLf)
                If CStr(DispRecord(DispStack, 0)) = "Ledger " Then
                    Combo1.Visible = False
                    Close()
                    MenuDisp = 0
                    Exit Sub
                End If
                sbCloseLog.Append("Closing 5" & vbCrLf)
                ' The guard allows DispStack to go from 0 to -1. The later "<= 0" test treats that
                ' the same as 0.
                If DispStack >= 0 Then
                    DispStack = DispStack - 1
                End If
                tdelete = False
            End If
            ' Worked example: DispStack 1 becomes 0 with tdelete False, so drill-down ends and the
            ' form closes. With DispStack 3, it becomes 2, ltrackStack is set, and the form stays
            ' hidden but open.
            If DispStack <= 0 And tdelete = False Then
                sbCloseLog.Append("Closing 6" & vbCrLf)
                drildownvar = False
                ltrackStack = False
            End If
            sbCloseLog.Append("Closing 7" & vbCrLf)
            If DispStack > 0 Then ltrackStack = True
        End If
        sbCloseLog.Append("Closing 8" & vbCrLf)
        ' The form is closed only when no drill-down level remains. If DispStack is still
        ' positive, or UpLoadStack returned True at level 0 or below, it remains hidden.
        If ltrackStack = False And drildownvar = False Then
            sbCloseLog.Append("Closing 8-1" & vbCrLf)
            Combo1.Visible = False
            sbCloseLog.Append("Closing 9" & vbCrLf)
            sbCloseLog.Clear()
            MenuDisp = 0
            Close()
        End If
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripBtnPrint.Click
        On Error Resume Next
        ' This stops a second PrintDialog from opening if one is already hosted in the content
        ' panel.
        If ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog).Any() Then
            Exit Sub
        End If
        MenuDisp = 100
        Dim no1 As Integer
        Dim ro As Integer
        Dim frm As Form
        ' Under On Error Resume Next, a missing current row leaves no1 at 0 instead of raising an
        ' error.
        no1 = dg.CurrentRow.Index
        ro = (dg.SelectedRows.Count)
        frm = New PrintDialog
        ' The row index, selected-row count, title and a flag of 1 reach PrintDialog through its
        ' label texts; numbers are converted to strings implicitly.
        CType(frm, PrintDialog).Label14.Text = no1
        CType(frm, PrintDialog).Label15.Text = ro
        CType(frm, PrintDialog).lblTitle.Text = lblGSTR.Text
        CType(frm, PrintDialog).lbltoShowPrintFromdg.Text = 1
        frm.BringToFront()
        ' Passing Me as the owner keeps the dialog above this form.
        frm.Show(Me)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' The guard makes repeated clicks harmless, because the grid is narrowed by the toolbar
        ' width only once, while the panel is hidden.
        If ToolStripContainer1.RightToolStripPanel.Visible = False Then
            dg.Width = dg.Width - ToolBar.Width
            lblGSTR.Width = dg.Width
            ToolStripContainer1.RightToolStripPanel.Visible = True
            dg.Focus()
        End If
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ' If neither option button is checked, nothing is sorted. With no current cell, the
        ' failing sort is skipped by On Error Resume Next.
        If OptionButton1.Checked = True Then
            dg.Sort(dg.Columns(dg.CurrentCell.ColumnIndex), ListSortDirection.Ascending)
        ElseIf OptionButton2.Checked = True Then
            dg.Sort(dg.Columns(dg.CurrentCell.ColumnIndex), ListSortDirection.Descending)
        End If
    End Sub

End Class
