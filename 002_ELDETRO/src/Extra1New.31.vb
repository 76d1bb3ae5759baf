' Runs reports from menu clicks on the Extra1New form, either through a PmsSmEssNet object or
' through MR_ routines, and shows the result on a grid. Most handlers follow one path. They clear
' the form, check a flag cell in SK_FrmCusparty.MSHFlexGrid1, and call a report method with the
' shared date range cdt1/cdt2 and the shared DispStack/DispRecord buffers. They then copy the
' returned "2" array into DispRecord and read a start and end date back from the row that "1"
' points to. Those dates are written to pms.cdt1/cdt2 or cdt1/cdt2, and JK_SettingDisplayBoard is
' called on the target form, which is a separate Extra1New when NewWinFlag is greater than zero.
' The two multi-year handlers instead require a Report_Rpt folder under WArea before running.
Imports System.Data.OleDb
Imports pmsCustomLabel
Imports System.Drawing.Printing
Imports ADODB
Imports pmsMarqueeNet4V2
Imports PmsRmAppNet4v2
Imports DatenrV2


Partial Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    Public Sub LCNumberReportToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LCNumberReportToolStripMenuItem1.Click
        ' With On Error Resume Next, any failing statement here is skipped and the next line runs,
        ' such as a missing key in retval2 or an index out of range.
        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object
        Dim Stat As Object
        Dim tagno As String()
        Dim row As Integer
        Dim scol As Date
        Dim f As Date
        ' The starting range comes from the shared cdt1/cdt2 and is handed to the report call with
        ' the shared display buffers.
        scol = cdt1
        f = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ObjPmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        ' Row 18, column 1 of the selection grid switches this report on; only a value equal to 1
        ' runs MR_LCNum_Main and refreshes DispRecord.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(18, 1) = 1 Then
            retval2 = ObjPmsSmEssNet.MR_LCNum_Main(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' retval2 is keyed: "2" holds a two-dimensional result array, and "1" holds the value
            ' used below as both stack depth and row index.
            tages = retval2("2")
            ' The element-by-element copy keeps the source's bounds in both dimensions, so
            ' DispRecord must be at least that large; a write outside its bounds is skipped under
            ' On Error Resume Next.
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A
        End If
        ' The same value "1" becomes the new DispStack and also names the row whose column 0 holds
        ' a "|PMS|"-separated descriptor.
        DispStack = retval2("1")
        row = retval2("1")
        ' Example: if DispRecord(row, 0) is "x|PMS|3|PMS|7", tagno is {"x","3","7"} and row
        ' becomes 7. scol is then read from DispRecord(7, 3), and f from DispRecord(7, 4), because
        ' "3" + 1 converts to the number 4.
        tagno = Split(DispRecord(row, 0), "|PMS|")
        row = Val(tagno(2))
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        ' Storing the read dates in pms.cdt1/cdt2 makes them the range the next report handler
        ' starts from.
        pms.cdt1 = scol
        pms.cdt2 = f
        SK_FrmCusparty.Close()
        ' IIf evaluates both arguments and passes Stat when NewWinFlag > 0, otherwise this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Stat, Me), 0)
    End Sub
    Public Sub LorryLedgerToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LorryLedgerToolStripMenuItem1.Click
        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object
        Dim Stat As Object
        Dim tagno As String()
        Dim row As Integer
        Dim scol As Date
        Dim f As Date
        scol = cdt1
        f = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ObjPmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        ' Same flow as the LC number handler, switched by grid row 19 and running
        ' MR_Lorryledger_Main.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(19, 1) = 1 Then
            retval2 = ObjPmsSmEssNet.MR_Lorryledger_Main(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, "", "", 0)
            tages = retval2("2")
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A
        End If
        DispStack = retval2("1")
        row = retval2("1")
        tagno = Split(DispRecord(row, 0), "|PMS|")
        row = Val(tagno(2))
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        pms.cdt1 = scol
        pms.cdt2 = f
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Stat, Me), 0)
    End Sub
    Public Sub SchemeVariationReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SchemeVariationReportToolStripMenuItem.Click
        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object
        Dim Stat As Object
        Dim tagno As String()
        Dim row As Integer
        Dim scol As Date
        Dim f As Date
        scol = cdt1
        f = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ObjPmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        ' Same flow, switched by grid row 12 and running NK_SchemeDiff_Main.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(12, 1) = 1 Then
            retval2 = ObjPmsSmEssNet.NK_SchemeDiff_Main(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, "", "", 0)
            tages = retval2("2")
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A
        End If
        DispStack = retval2("1")
        row = retval2("1")
        tagno = Split(DispRecord(row, 0), "|PMS|")
        row = Val(tagno(2))
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        pms.cdt1 = scol
        pms.cdt2 = f
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Stat, Me), 0)
    End Sub
    Public Sub SchemeVerifyingReportToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles SchemeVerifyingReportToolStripMenuItem1.Click
        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object
        Dim Stat As Object
        Dim tagno As String()
        Dim row As Integer
        Dim scol As Date
        Dim f As Date
        scol = cdt1
        f = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ObjPmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        ' Grid row 13 switches this report; RG_SchemeVerifying takes no trailing filter arguments,
        ' but its result is read back the same way.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(13, 1) = 1 Then
            retval2 = ObjPmsSmEssNet.RG_SchemeVerifying(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator)
            tages = retval2("2")
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A
        End If
        DispStack = retval2("1")
        row = retval2("1")
        tagno = Split(DispRecord(row, 0), "|PMS|")
        row = Val(tagno(2))
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        pms.cdt1 = scol
        pms.cdt2 = f
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Stat, Me), 0)
    End Sub
    Public Sub PartyWiseCSPointToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PartyWiseCSPointToolStripMenuItem.Click

        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object


        Dim scol As Date
        Dim f As Date
        Form11Clear()
        Dim Stat As Extra1New = New Extra1New
        Dim st As Extra1New = New Extra1New
        Dim OBJRptSelectParty As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim Stats As Extra1New = New Extra1New
        Dim row As Integer

        Dim tagno As String()
        ' Val makes the row 1 flag a numeric comparison, so non-numeric text gives 0 and the
        ' report is not run.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            scol = cdt1
            f = cdt2
            ' With NewWinFlag > 0 the report is built on st, a separate Extra1New that Stat is set
            ' to; otherwise the current form is cleared and used.
            If NewWinFlag > 0 Then
                Stat = st
                retval2 = OBJRptSelectParty.Form11Registers(Stat, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 18)
                tages = retval2("2")
                For A = LBound(tages, 1) To UBound(tages, 1)
                    For J = LBound(tages, 2) To UBound(tages, 2)
                        DispRecord(A, J) = tages(A, J)
                    Next J
                Next A
                st.MSHFlexGrid1.Focus()

            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = OBJRptSelectParty.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 18)
                tages = retval2("2")
                For A = LBound(tages, 1) To UBound(tages, 1)
                    For J = LBound(tages, 2) To UBound(tages, 2)
                        DispRecord(A, J) = tages(A, J)
                    Next J
                Next A
                MSHFlexGrid1.Focus()

            End If
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        row = retval2("1")
        ' Unlike the other handlers, row is not replaced by tagno(2), so both dates come from the
        ' row named by retval2("1") itself, at columns tagno(1) and tagno(1)+1.
        tagno = Split(DispRecord(row, 0), "|PMS|")
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        ' Here the unqualified cdt1/cdt2 are set rather than pms.cdt1/cdt2.
        cdt1 = scol
        cdt2 = f
        ' The display board is set before the selection form closes, the reverse of the order in
        ' the other handlers.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Stat, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Runs the salesman product comparison report in both branches, with no flag check on the
    ''' selection grid.
    ''' </summary>
    Public Sub SalesSummaryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnurptallsalesman1.Click
        On Error Resume Next
        Dim tages As Object
        Dim A As Object
        Dim J As Object
        Dim tagno As String()
        Dim row As Integer
        Dim scol As Date
        Dim f As Date
        scol = cdt1
        f = cdt2
        Dim ObjPmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
        Dim xx As New Extra1New, xy As New Extra1New
        If NewWinFlag > 0 Then
            ' xx is pointed at xy, so both names refer to one new form, and the instance first
            ' created for xx is dropped.
            xx = xy
            retval2 = ObjPmsSmEssNet.SalesManProdCompReport_MAIN(xx, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, "", "", 0)
            tages = retval2("2")
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A

            ' The analytics key is set on the form that received the report, so the right window
            ' carries "SalesMan_Summary_SalesSummary".
            xx.SetAnalyticsReportKey("SalesMan_Summary_SalesSummary")
            xy.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjPmsSmEssNet.SalesManProdCompReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, scol, f, DispStack, DispRecord, LoginOperator, "", "", 0)
            tages = retval2("2")
            For A = LBound(tages, 1) To UBound(tages, 1)
                For J = LBound(tages, 2) To UBound(tages, 2)
                    DispRecord(A, J) = tages(A, J)
                Next J
            Next A

            SetAnalyticsReportKey("SalesMan_Summary_SalesSummary")
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        row = retval2("1")
        tagno = Split(DispRecord(row, 0), "|PMS|")
        row = Val(tagno(2))
        scol = CDate(DispRecord(row, tagno(1)))
        f = CDate(DispRecord(row, tagno(1) + 1))
        pms.cdt1 = scol
        pms.cdt2 = f
        ' The display board is set on xx when a new window was used, matching the form the report
        ' was drawn on.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, xx, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs MR_MultiYear with the connection string, D_pwd and WArea, without reading the selection
    ''' grid or DispRecord.
    ''' </summary>
    Public Sub AllZonesSaleSummaryMultiYearToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AllZonesSaleSummaryMultiYearToolStripMenuItem.Click
        On Error Resume Next
        Dim scol, f, xy As Object
        Dim Rpt_path As String = String.Empty
        Dim Excel_Path As String = String.Empty

        ' Report files are expected under WArea\Report_Rpt. If that folder is missing, the user is
        ' told to create it and the handler exits before any report runs.
        Rpt_path = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Rpt_path) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        MR_MultiYear(ADOStrcnn, D_pwd, WArea)
        pms.cdt1 = scol
        pms.cdt2 = f

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, xy, Me), 0)
    End Sub

    ''' <summary>
    ''' Same folder check as the multi-year zone summary, then MR_MultiHqtrParty_Product runs with
    ''' the same three arguments.
    ''' </summary>
    Public Sub HQtrPartyProductSaleSummaryMYearToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HQtrPartyProductSaleSummaryMYearToolStripMenuItem.Click
        On Error Resume Next
        Dim scol, f, xy As Object
        Dim Rpt_path As String = String.Empty
        Dim Excel_Path As String = String.Empty

        Rpt_path = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Rpt_path) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        MR_MultiHqtrParty_Product(ADOStrcnn, D_pwd, WArea)
        pms.cdt1 = scol
        pms.cdt2 = f

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, xy, Me), 0)
    End Sub

End Class
