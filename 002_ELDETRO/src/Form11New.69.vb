' Menu handlers on the main form that open report screens and report previews. The stock, day-wise
' stock and the two menu-item registers all follow one path: a PmsEssac4 routine fills a grid on
' either a new Extra1 window or this form, its returned table is copied into DispRecord, and the
' date range recorded in that table is written back to cdt1 and cdt2 before the display board is
' set up. The other five handlers check for the Report_Rpt folder, reset temp333 to a single row
' and call a preview routine. The handlers share the form-level state cdt1, cdt2, DispStack,
' DispRecord and retval2.
Imports System.Web.UI
Imports System.IO
Imports System.Data.OleDb
Imports bcl = BarcodeLibrary
Imports BarcodeLib
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Word
Imports PmsUserRightsNet
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports IWshRuntimeLibrary


Partial Friend Class Form11New
  Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    ''' <summary>
    ''' Opens the stock register using the current range in cdt1/cdt2 and leaves cdt1/cdt2 set to
    ''' whatever range the returned record holds.
    ''' </summary>
    Public Sub StockRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockRegisterToolStripMenuItem.Click
        ' Any failing statement is skipped and the next one runs, so a failed report call leaves
        ' retval2 and DispRecord as they were and the rest still executes on that old data.
        On Error Resume Next

        Dim PMO_Temp As Object
        Dim I, J As Object
        Dim DCUR1, DCUR2 As Date
        Dim AG_TEMPDATE() As String
        Dim PMI_TEMP As Integer
        DCUR1 = cdt1
        DCUR2 = cdt2
        Dim objPmsEssac As New PmsEssacNet.PmsEssac4
        Dim FrmExtra1 As New Extra1
        Dim FrmExtra2 As New Extra1

        ' A positive NewWinFlag sends the report to a separate Extra1 window; otherwise the grid
        ' on this form is cleared and reused.
        If NewWinFlag > 0 Then
            ' After this assignment both variables refer to the same window, so FrmExtra1 passed
            ' to the report and FrmExtra2 focused later are one form.
            FrmExtra1 = FrmExtra2
            ' DispStack and DispRecord are passed in as the current display state; the result
            ' comes back in retval2, keyed "1" and "2".
            retval2 = objPmsEssac.MR_STOCKRegister_Main(FrmExtra1, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            ' Copies the returned table cell by cell, using its own bounds in both dimensions; a
            ' cell outside DispRecord's bounds raises an error that is skipped, so that cell is
            ' left out.
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            FrmExtra2.MSHFlexGrid1.Focus()
        Else
            ' Clears the shared grid and hides both combo boxes before the report fills this form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsEssac.MR_STOCKRegister_Main(Me, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If

        ' The value under key "1" is kept as DispStack and also used as the row index into
        ' DispRecord below.
        DispStack = retval2("1")
        PMI_TEMP = retval2("1")
        ' Column 0 of that row holds "|PMS|"-separated fields; element 1 is a column index and
        ' element 2 a row index for the stored date range.
        AG_TEMPDATE = Split(DispRecord(PMI_TEMP, 0), "|PMS|")
        ' For example a cell "a|PMS|5|PMS|3" gives row 3 here and column 5 below.
        PMI_TEMP = Val(AG_TEMPDATE(2))
        ' With the example above this reads DispRecord(3, 5); the string column index is converted
        ' to a number by the late-bound indexer.
        DCUR1 = DispRecord(PMI_TEMP, AG_TEMPDATE(1))
        ' The end date sits in the next column, DispRecord(3, 6) in the example, because "5" + 1
        ' adds numerically.
        DCUR2 = DispRecord(PMI_TEMP, AG_TEMPDATE(1) + 1)
        ' If the split gave fewer than three fields, the reads above fail and are skipped, so
        ' DCUR1/DCUR2 keep the values taken from cdt1/cdt2 and the shared range is unchanged.
        cdt1 = DCUR1
        cdt2 = DCUR2
        ' Applies display-board settings to whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmExtra1, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the stock register handler, using the product-wise stock routine.
    ''' </summary>
    Public Sub DayWiseStockReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DayWiseStockReportToolStripMenuItem.Click
        On Error Resume Next

        Dim PMO_Temp As Object
        Dim J, I As Object
        Dim DCUR1, DCUR2 As Date
        Dim AG_TEMPDATE() As String
        Dim PMI_TEMP As Integer
        DCUR1 = cdt1
        DCUR2 = cdt2
        Dim objPmsEssac As New PmsEssacNet.PmsEssac4
        Dim FrmExtra1 As New Extra1
        Dim FrmExtra2 As New Extra1

        If NewWinFlag > 0 Then
            FrmExtra1 = FrmExtra2
            retval2 = objPmsEssac.MR_ProductWiseStock_Main(FrmExtra1, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            FrmExtra2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsEssac.MR_ProductWiseStock_Main(Me, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PMI_TEMP = retval2("1")
        AG_TEMPDATE = Split(DispRecord(PMI_TEMP, 0), "|PMS|")
        PMI_TEMP = Val(AG_TEMPDATE(2))
        DCUR1 = DispRecord(PMI_TEMP, AG_TEMPDATE(1))
        DCUR2 = DispRecord(PMI_TEMP, AG_TEMPDATE(1) + 1)
        cdt1 = DCUR1
        cdt2 = DCUR2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmExtra1, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the stock register handler, using the LC register routine.
    ''' </summary>
    Public Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        On Error Resume Next

        Dim PMO_Temp As Object
        Dim J, I As Object
        Dim DCUR1, DCUR2 As Date
        Dim AG_TEMPDATE() As String
        Dim PMI_TEMP As Integer
        DCUR1 = cdt1
        DCUR2 = cdt2
        Dim objPmsEssac As New PmsEssacNet.PmsEssac4
        Dim FrmExtra1 As New Extra1
        Dim FrmExtra2 As New Extra1

        If NewWinFlag > 0 Then
            FrmExtra1 = FrmExtra2
            retval2 = objPmsEssac.MR_LCRegister_Main(FrmExtra1, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            FrmExtra2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsEssac.MR_LCRegister_Main(Me, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PMI_TEMP = retval2("1")
        AG_TEMPDATE = Split(DispRecord(PMI_TEMP, 0), "|PMS|")
        PMI_TEMP = Val(AG_TEMPDATE(2))
        DCUR1 = DispRecord(PMI_TEMP, AG_TEMPDATE(1))
        DCUR2 = DispRecord(PMI_TEMP, AG_TEMPDATE(1) + 1)
        cdt1 = DCUR1
        cdt2 = DCUR2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmExtra1, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the stock register handler, using the extract register routine.
    ''' </summary>
    Public Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        On Error Resume Next

        Dim PMO_Temp As Object
        Dim I, J As Object
        Dim DCUR1, DCUR2 As Date
        Dim AG_TEMPDATE() As String
        Dim PMI_TEMP As Integer
        DCUR1 = cdt1
        DCUR2 = cdt2
        Dim objPmsEssac As New PmsEssacNet.PmsEssac4
        Dim FrmExtra1 As New Extra1
        Dim FrmExtra2 As New Extra1

        If NewWinFlag > 0 Then
            FrmExtra1 = FrmExtra2
            retval2 = objPmsEssac.MR_ExtractRegister_Main(FrmExtra1, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            FrmExtra2.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsEssac.MR_ExtractRegister_Main(Me, ADOStrcnn, UseReportDateUniv, DCUR1, DCUR2, DispStack, DispRecord, LoginOperator, "", "", 0)
            PMO_Temp = retval2("2")
            For I = LBound(PMO_Temp, 1) To UBound(PMO_Temp, 1)
                For J = LBound(PMO_Temp, 2) To UBound(PMO_Temp, 2)
                    DispRecord(I, J) = PMO_Temp(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PMI_TEMP = retval2("1")
        AG_TEMPDATE = Split(DispRecord(PMI_TEMP, 0), "|PMS|")
        PMI_TEMP = Val(AG_TEMPDATE(2))
        DCUR1 = DispRecord(PMI_TEMP, AG_TEMPDATE(1))
        DCUR2 = DispRecord(PMI_TEMP, AG_TEMPDATE(1) + 1)
        cdt1 = DCUR1
        cdt2 = DCUR2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmExtra1, Me), 0)

    End Sub

    ''' <summary>
    ''' Previews the monthly expense report; DCUR1 and DCUR2 are read but not passed on, and the
    ''' preview is called with no arguments.
    ''' </summary>
    Public Sub MonthlyExpenseReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlyExpenseReportToolStripMenuItem.Click
        On Error Resume Next

        Dim DCUR1, DCUR2 As Date
        DCUR1 = cdt1
        DCUR2 = cdt2

        Dim objFSO As New FileSystemObject

        ' The preview is not started when the Report_Rpt folder under WArea is missing; the user
        ' is told and the handler returns.
        If objFSO.FolderExists(WArea & "\Report_Rpt") = False Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        ' Deleting first means the insert below leaves exactly one row in temp333, with dinteger
        ' 1, however many rows an earlier run left.
        G_Con.Execute("delete from temp333")
        ' Both statements run on G_Con; if either fails, On Error Resume Next skips it and the
        ' preview is still called.
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        ' Must run after temp333 is reset, since the reset happens only in this handler and not in
        ' the preview call.
        MR_MonthlyExpensePreview()

    End Sub

    ''' <summary>
    ''' Same folder check and temp333 reset as the monthly expense handler, then the date-wise
    ''' expense detail preview.
    ''' </summary>
    Public Sub DateWiseBillWiseExpenseReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DateWiseBillWiseExpenseReportToolStripMenuItem.Click
        On Error Resume Next

        Dim DCUR1, DCUR2 As Date
        DCUR1 = cdt1
        DCUR2 = cdt2

        Dim objFSO As New FileSystemObject

        If objFSO.FolderExists(WArea & "\Report_Rpt") = False Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        MR_DateWiseExpenseDetailPreview()

    End Sub

    ''' <summary>
    ''' Same folder check and temp333 reset, then the income and expense summary preview.
    ''' </summary>
    Public Sub MonthlySummaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlySummaryToolStripMenuItem.Click
        On Error Resume Next

        Dim DCUR1, DCUR2 As Date
        DCUR1 = cdt1
        DCUR2 = cdt2

        Dim objFSO As New FileSystemObject

        If objFSO.FolderExists(WArea & "\Report_Rpt") = False Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        MR_IncomeExpensePreview()

    End Sub

    ''' <summary>
    ''' Same folder check and temp333 reset, then the income and expense detail preview.
    ''' </summary>
    Public Sub DetailToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DetailToolStripMenuItem1.Click
        On Error Resume Next

        Dim DCUR1, DCUR2 As Date
        DCUR1 = cdt1
        DCUR2 = cdt2

        Dim objFSO As New FileSystemObject

        If objFSO.FolderExists(WArea & "\Report_Rpt") = False Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        MR_IncomeExpenseDetailPreview()
    End Sub

    ''' <summary>
    ''' Same folder check and temp333 reset, then the sale outstanding preview.
    ''' </summary>
    Public Sub MonthlySaleOutstandingReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlySaleOutstandingReportToolStripMenuItem.Click
        On Error Resume Next

        Dim DCUR1, DCUR2 As Date
        DCUR1 = cdt1
        DCUR2 = cdt2

        Dim objFSO As New FileSystemObject

        If objFSO.FolderExists(WArea & "\Report_Rpt") = False Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        MR_SaleOutstandingHqtrPartyPreview()

    End Sub

End Class
