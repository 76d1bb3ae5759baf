' Menu handlers on the analytics report form that run reports from the ReportEssNet library and
' show their output on the form's grid through JK_SettingDisplayBoard. Most handlers follow one
' path: read the shared date range cdt1/cdt2, call a report method that receives DispStack and
' DispRecord, copy the returned table into DispRecord, and store the returned stack index in
' DispStack. They then read the report's own date range back from that DispRecord row into
' cdt1/cdt2. NewWinFlag chooses whether the current form is cleared first or a new Form11New
' instance is prepared. Two handlers check for the Report_Rpt folder under WArea before running a
' file-based report, and one opens the first help PDF it finds.
Imports System.IO
Imports pmsCommonNet.pmsCommonNet
Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    Public Sub BillCopyCompanyGroupWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BillCopyCompanyGroupWiseToolStripMenuItem.Click
        ' With On Error Resume Next, any failing statement is skipped and the handler carries on.
        ' A failed copy or date read therefore leaves earlier values in DispRecord, cdt1 and cdt2
        ' instead of raising.
        On Error Resume Next
        Dim i, j, L, X, XX As Object, k As Integer, DATE1 As Date, DATE2 As Date
        Dim partyst As String = String.Empty
        DATE1 = cdt1 : DATE2 = cdt2
        Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
        Dim PRN As New PmsEssReportNet.ReportEssNet
        ' The report runs only when the value in row 4, column 1 of the SK_FrmCusparty grid
        ' evaluates to 1.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            retval2 = PRN.MR_BillCopyProductWise_Fast(Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' The result collection holds the display table under key "2" and the stack index
            ' under key "1". The table is copied cell by cell over both of its dimensions into the
            ' matching DispRecord positions.
            X = retval2.Item("2") : L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
        End If
        DispStack = retval2.Item("1") : k = retval2.Item("1")
        Dim temp1() As String
        ' Column 0 of the report's row holds a "|PMS|"-delimited string. Its second field is the
        ' column of the start date, and the next column holds the end date. For "x|PMS|5", DATE1 =
        ' DispRecord(k, 5) and DATE2 = DispRecord(k, 6).
        temp1 = Split(DispRecord(k, 0), "|PMS|")
        DATE1 = DispRecord(k, temp1(1)) : DATE2 = DispRecord(k, temp1(1) + 1)
        ' Writing the dates back to cdt1/cdt2 makes them the default range for the next report
        ' handler.
        cdt1 = DATE1 : cdt2 = DATE2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, XX, Me), 0)
        SK_FrmCusparty.Close()

    End Sub
    Private Sub LblCallHelpForWindowRpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblCallHelpForWindowRpt.Click
        On Error Resume Next
        Dim f68 As String = String.Empty
        Dim F33 As String = String.Empty
        Dim F24 As String = String.Empty
        ' The three help files are tried in the order 68, 33, 24. Only the first one found is
        ' started through Process.Start. If none exists, nothing happens.
        f68 = Application.StartupPath & "\PMS_Window_68_Reports_Help_V3.pdf"
        F33 = Application.StartupPath & "\PMS_Window_33_Reports_Help_V2.pdf"
        F24 = Application.StartupPath & "\PMS_Window_24_Reports_Help_V1.pdf"
        If File.Exists(f68) = True Then
            Process.Start(f68)
        Else
            If File.Exists(F33) = True Then
                Process.Start(F33)
            Else
                If File.Exists(F24) = True Then
                    Process.Start(F24)
                End If
            End If

        End If
    End Sub
    Public Sub OrderVsDifferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderVsDifferenceToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, L, X As Object, k As Integer, DATE1 As Date, DATE2 As Date
        DATE1 = cdt1 : DATE2 = cdt2
        Dim PRN As New PmsEssReportNet.ReportEssNet
        ' Both instances are created on every click. In the new-window branch, f is set to f1 and
        ' later passed to JK_SettingDisplayBoard in place of Me.
        Dim f As New Form11New
        Dim f1 As New Form11New
        If NewWinFlag > 0 Then
            f = f1

            ' CallByName resolves the method by its string name at run time. A name that does not
            ' match fails only when clicked, and On Error Resume Next skips that failure.
            retval2 = CallByName(PRN, "MR_PorderDiffPurchase_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            f.MSHFlexGrid1.Focus()
        Else
            ' In the same-window branch, Form11Clear runs before the report and both combo boxes
            ' are hidden, so the grid is reset before the new data is loaded.
            Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
            retval2 = CallByName(PRN, "MR_PorderDiffPurchase_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' k is the stack slot filled by this report. It is used as the DispRecord row to read the
        ' date-column index from.
        DispStack = retval2.Item("1") : k = retval2.Item("1")
        Dim temp1() As String
        temp1 = Split(DispRecord(k, 0), "|PMS|")
        DATE1 = DispRecord(k, temp1(1)) : DATE2 = DispRecord(k, temp1(1) + 1)
        cdt1 = DATE1 : cdt2 = DATE2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    Public Sub PartyOrderHQtrSalesPersonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyOrderHQtrSalesPersonToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, L, X As Object, k As Integer, DATE1 As Date, DATE2 As Date
        DATE1 = cdt1 : DATE2 = cdt2

        Dim PRN As New PmsEssReportNet.ReportEssNet
        Dim f As New Form11New
        Dim f1 As New Form11New
        If NewWinFlag > 0 Then
            f = f1
            ' This report is called through CallByName with the same argument list as the order
            ' difference report. In both branches Me is passed as the host form.
            retval2 = CallByName(PRN, "MR_ShowOrderReport_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
            retval2 = CallByName(PRN, "MR_ShowOrderReport_Main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The date range is recovered from DispRecord(k, 0) in the same way as in the other
        ' handlers, so this report's row must carry a "|PMS|" entry whose second field is a column
        ' index.
        DispStack = retval2.Item("1") : k = retval2.Item("1")
        Dim temp1() As String
        temp1 = Split(DispRecord(k, 0), "|PMS|")
        DATE1 = DispRecord(k, temp1(1)) : DATE2 = DispRecord(k, temp1(1) + 1)
        cdt1 = DATE1 : cdt2 = DATE2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f, Me), 0)
        SK_FrmCusparty.Close()

    End Sub

    Private Sub PartyTargetAchievementReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyTargetAchievementReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, L, X As Object, k As Integer, DATE1 As Date, DATE2 As Date
        DATE1 = cdt1 : DATE2 = cdt2
        Dim PRN As New PmsEssReportNet.ReportEssNet
        Dim f As New Form11New
        Dim f1 As New Form11New
        If NewWinFlag > 0 Then
            f = f1
            ' Unlike the CallByName handlers, the new-window branch passes f, not Me, as the host
            ' form. It also passes four empty strings and 0 as the trailing arguments.
            retval2 = (PRN.MR_PartyTargetAchievement_MAIN_Fast(f, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator, "", "", "", "", 0))

            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
            ' The same-window call passes Me so that the report writes to this form after
            ' Form11Clear.
            retval2 = (PRN.MR_PartyTargetAchievement_MAIN_Fast(Me, ADOStrcnn, UseReportDateUniv, DATE1, DATE2, DispStack, DispRecord, LoginOperator, "", "", "", "", 0))

            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1") : k = retval2.Item("1")
        Dim temp1() As String
        temp1 = Split(DispRecord(k, 0), "|PMS|")
        DATE1 = DispRecord(k, temp1(1)) : DATE2 = DispRecord(k, temp1(1) + 1)
        cdt1 = DATE1 : cdt2 = DATE2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    Private Sub BillGodownWiseReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BillGodownWiseReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i As Object
        Dim reportFilePath As String = String.Empty
        Dim reportFilePath1 As String = String.Empty
        ' The file-based report needs a Report_Rpt folder under WArea. If the folder is missing, a
        ' message is shown and the handler exits before any report or display call.
        reportFilePath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(reportFilePath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' The "sale" and "saledetail" names are passed through to pmsBillGodownWiseReport. No
        ' DispRecord copy or date write-back happens in this handler.
        pmsBillGodownWiseReport("sale", "saledetail")

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, i, Me), 0)

    End Sub
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        On Error Resume Next
        Dim DATE1, DATE2, X As Object
        Dim reportFilePath As String = String.Empty
        Dim reportFilePath1 As String = String.Empty
        ' The same Report_Rpt folder check as the godown-wise report guards
        ' OutstandingPartyPreview.
        reportFilePath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(reportFilePath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        OutstandingPartyPreview()
        ' DATE1, DATE2 and X are local Object variables that are never set in this handler. Their
        ' values are what get written to cdt1/cdt2 and passed to JK_SettingDisplayBoard.
        cdt1 = DATE1
        cdt2 = DATE2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, X, Me), 0)
    End Sub
    Private Sub EInvoiceBillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EInvoiceBillWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, L, X As Object, k As Integer

        ' DATE8/DATE9 start as copies of cdt1/cdt2, but the report call receives cdt1 and cdt2
        ' themselves. The locals only carry the range read back from DispRecord.
        Dim DATE8 As Date = cdt1
        Dim DATE9 As Date = cdt2

        Dim PRN As New PmsEssReportNet.ReportEssNet
        Dim f As New Form11New
        Dim f1 As New Form11New
        If NewWinFlag > 0 Then
            f = f1
            ' EInvoiceSaleBillAll_Main is called directly with the target form: f in the
            ' new-window branch, Me otherwise.
            retval2 = PRN.EInvoiceSaleBillAll_Main(f, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
            retval2 = PRN.EInvoiceSaleBillAll_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            L = X
            For i = LBound(L, 1) To UBound(L, 1)
                For j = LBound(L, 2) To UBound(L, 2)
                    DispRecord(i, j) = L(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1") : k = retval2.Item("1")
        Dim temp1() As String
        temp1 = Split(DispRecord(k, 0), "|PMS|")
        ' The "|PMS|" second field gives the start-date column, and the column after it holds the
        ' end date. Unlike the other DispRecord-based handlers, this one does not close
        ' SK_FrmCusparty afterwards.
        DATE8 = DispRecord(k, temp1(1)) : DATE9 = DispRecord(k, temp1(1) + 1)
        cdt1 = DATE8 : cdt2 = DATE9
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f, Me), 0)
    End Sub

End Class
