' Report menu handlers for this form, in two patterns. The expense and income-expense items check
' that the Report_Rpt folder exists under WArea, reset the temp333 table to a single row and call
' an RG_PrintFunction preview. The HSN and tax-structure items read a flag from the SK_FrmCusparty
' grid and run a ReportEssNet report whose result is keyed "1" and "2". They copy the returned
' grid into the shared DispRecord array and read the report's date range back from it into
' pms.cdt1 and pms.cdt2. They then close the picker form and refresh the display board, so
' retval2, DispStack and DispRecord carry state between handlers.
Imports ADODB
Imports System.Data.SqlClient
Imports PmsEssReportNet
Imports MANTRA.MFS100.MFS100

Partial Class Form11New
    Inherits System.Windows.Forms.Form

#Region "Report Menu 21-09-2015"
    ''' <summary>
    ''' If Report_Rpt is missing, this shows a message and returns before temp333 is touched;
    ''' otherwise it resets temp333 and opens the date-wise expense preview.
    ''' </summary>
    Sub DateWiseBillWiseExpenseReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateWiseBillWiseExpenseReportToolStripMenuItem1.Click

        ' Under On Error Resume Next a failing statement is skipped and the next one runs, so a
        ' failed delete or insert does not stop the preview call.
        On Error Resume Next
        Dim tempcdt1, tempcdt2 As Date
        tempcdt1 = pms.cdt1
        tempcdt2 = pms.cdt2

        Dim vFileExists As Object
        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        ' FolderExists returns a Boolean, held here in an Object, for the Report_Rpt folder
        ' directly under WArea.
        vFileExists = fs.FolderExists(WArea & "\" & "Report_Rpt")
        If Not vFileExists Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' Deleting before inserting keeps temp333 at exactly one row with dinteger = 1, however
        ' many times the item is clicked.
        pms.G_Con.Execute("delete from temp333")
        pms.G_Con.Execute("insert into temp333(dinteger)values (1)")
        RG_PrintFunction.MR_DateWiseExpenseDetailPreview()
    End Sub
    ''' <summary>
    ''' Same folder check and temp333 reset as above, then the income-expense summary preview.
    ''' </summary>
    Sub MonthluSummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthluSummaryToolStripMenuItem.Click

        On Error Resume Next
        Dim tempcdt1, tempcdt2 As Date
        tempcdt1 = pms.cdt1
        tempcdt2 = pms.cdt2

        Dim vFileExists As Object
        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        vFileExists = fs.FolderExists(WArea & "\" & "Report_Rpt")
        If Not vFileExists Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        pms.G_Con.Execute("delete from temp333")
        pms.G_Con.Execute("insert into temp333(dinteger)values (1)")
        RG_PrintFunction.MR_IncomeExpensePreview()
    End Sub
    ''' <summary>
    ''' Same folder check and temp333 reset, then the income-expense detail preview.
    ''' </summary>
    Sub DetailToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailToolStripMenuItem2.Click

        On Error Resume Next
        Dim tempcdt1, tempcdt2 As Date
        tempcdt1 = pms.cdt1
        tempcdt2 = pms.cdt2

        Dim vFileExists As Object
        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        vFileExists = fs.FolderExists(WArea & "\" & "Report_Rpt")
        If Not vFileExists Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        pms.G_Con.Execute("delete from temp333")
        pms.G_Con.Execute("insert into temp333(dinteger)values (1)")
        RG_PrintFunction.MR_IncomeExpenseDetailPreview()
    End Sub
    ''' <summary>
    ''' Runs the commodity-wise sale report through ReportEssNet, merges its grid into DispRecord
    ''' and adopts the date range that the report leaves in DispRecord.
    ''' </summary>
    Sub HSNSummaryToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSNSummaryToolStripMenuItem2.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim cdt1, cdt2 As Date
        Dim fCaption As String = String.Empty
        Dim fSubCaption As String = String.Empty
        Extra1Clear()
        Dim L_ReportEssNet As New ReportEssNet
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim mStr() As String
        Dim m As Integer

        ' The report runs only when row 1, column 1 of the picker grid holds 1; otherwise the
        ' steps after End If still run against whatever retval2 already holds.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            retval2 = L_ReportEssNet.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2("2")
            ' Copies cell by cell over the returned array's own bounds in both dimensions; a cell
            ' outside DispRecord raises an error that Resume Next skips.
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
        End If
        ' Key "1" is both the new DispStack value and the DispRecord row whose column 0 holds a
        ' "|PMS|"-separated descriptor.
        DispStack = retval2("1")
        m = retval2("1")
        mStr = Split(DispRecord(m, 0), "|PMS|")
        ' Field 2 of the descriptor is the row that holds the dates, and field 1 is the start-date
        ' column. For example, "a|PMS|3|PMS|5" makes m 5, so cdt1 comes from DispRecord(5, 3) and
        ' cdt2 from DispRecord(5, 4), because "3" + 1 converts to the number 4.
        m = Val(mStr(2))
        cdt1 = DispRecord(m, mStr(1))
        cdt2 = DispRecord(m, (mStr(1) + 1))
        ' Writing the dates back to pms makes the report's range the starting range for the next
        ' report handler.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        ' Passes Nothing instead of this form when NewWinFlag is positive.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow as the HSN summary item, but it is selected by row 2 of the picker grid and runs
    ''' the date-wise HSN bill-copy report.
    ''' </summary>
    Sub HSNBillCopyDateWiseToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSNBillCopyDateWiseToolStripMenuItem2.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim cdt1, cdt2 As Date
        Dim fCaption As String = String.Empty
        Dim fSubCaption As String = String.Empty
        Extra1Clear()
        Dim L_ReportEssNet As New ReportEssNet
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim mStr() As String
        Dim m As Integer

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = L_ReportEssNet.RG_HSNBillCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
        End If
        DispStack = retval2("1")
        m = retval2("1")
        mStr = Split(DispRecord(m, 0), "|PMS|")
        m = Val(mStr(2))
        cdt1 = DispRecord(m, mStr(1))
        cdt2 = DispRecord(m, (mStr(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)
    End Sub
    ''' <summary>
    ''' Purchase-side HSN summary, selected by row 1. Unlike the two sale-side items, it does not
    ''' call Extra1Clear before the report.
    ''' </summary>
    Sub HSNSummaryToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSNSummaryToolStripMenuItem3.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim cdt1, cdt2 As Date
        Dim fCaption As String = String.Empty
        Dim fSubCaption As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim L_ReportEssNet = New ReportEssNet
        Dim mStr() As String
        Dim m As Integer

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            retval2 = L_ReportEssNet.RG_PurchaseHSNSummary_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
        End If
        ' DispStack and the date range are taken from retval2 even when the report was not run in
        ' this call.
        DispStack = retval2("1")
        m = retval2("1")
        mStr = Split(DispRecord(m, 0), "|PMS|")
        m = Val(mStr(2))
        cdt1 = DispRecord(m, mStr(1))
        cdt2 = DispRecord(m, (mStr(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)
    End Sub
    ''' <summary>
    ''' Date-wise purchase HSN copy report, selected by row 2, with the same DispRecord merge and
    ''' date recovery.
    ''' </summary>
    Sub HSNBillCopyDateWiseToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSNBillCopyDateWiseToolStripMenuItem3.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim cdt1, cdt2 As Date
        Dim fCaption As String = String.Empty
        Dim fSubCaption As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim L_ReportEssNet = New ReportEssNet
        Dim mStr() As String
        Dim m As Integer

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = L_ReportEssNet.RG_HSNPurcahseCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
        End If
        DispStack = retval2("1")
        m = retval2("1")
        mStr = Split(DispRecord(m, 0), "|PMS|")
        m = Val(mStr(2))
        cdt1 = DispRecord(m, mStr(1))
        cdt2 = DispRecord(m, (mStr(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the tax structure list report when row 1 is flagged, then recovers the dates from
    ''' DispRecord in the same way.
    ''' </summary>
    Sub TaxStructureListToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaxStructureListToolStripMenuItem1.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim cdt1, cdt2 As Date
        Dim fCaption As String = String.Empty
        Dim fSubCaption As String = String.Empty
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim L_ReportEssNet = New ReportEssNet
        Dim mStr() As String
        Dim m As Integer

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            retval2 = L_ReportEssNet.MR_TaxStructureList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
        End If
        DispStack = retval2("1")
        m = retval2("1")
        mStr = Split(DispRecord(m, 0), "|PMS|")
        m = Val(mStr(2))
        cdt1 = DispRecord(m, mStr(1))
        cdt2 = DispRecord(m, (mStr(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The picker form is closed only after its grid has been read and the dates have been
        ' stored in pms.
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)
    End Sub
#End Region
End Class
