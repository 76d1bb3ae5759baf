' Five menu handlers each run one report routine from the ReportEssReport2Net library and load its
' output into the shared pms display state. Each handler targets either a new Form11New window,
' when NewWinFlag is above zero, or the current form, after clearing it and hiding Combo1 and
' Combo2. The report call gets the target form, the connection string, the date range taken from
' pms.cdt1 and pms.cdt2, the display stack and record array, and the operator. It returns values
' under string keys: "2" holds a 2-D array copied into pms.DispRecord, and "1" holds the new stack
' level. The handler then decodes that level's descriptor to find the report's date pair, writes
' it back to pms.cdt1 and pms.cdt2, and lays out the display board last.
#Region "Imports"
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
#End Region

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the product-wise shortage/surplus report; the other four handlers repeat this sequence
    ''' with a different report routine.
    ''' </summary>
    Public Sub ShortageSurplusRegisterProductWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShortageSurplusRegisterProductWiseToolStripMenuItem.Click
        ' Errors do not stop the handler; a failing statement is skipped and its variables keep
        ' earlier values. For example, if the split on "|PMS|" yields fewer than three parts, m
        ' keeps the stack level from retval2("1").
        On Error Resume Next

        ' Names without a type suffix are Object, so Vry can take whatever array the report
        ' returns under key "2".
        Dim i, k, Vry, p%, m%, cDrCr%, P1%
        Dim cDt1 As Date, cDt2 As Date
        ' The report starts from the last saved date range, so consecutive reports share one
        ' period unless a report changes it.
        cDt1 = pms.cdt1 : cDt2 = pms.cdt2
        Dim p0 As New PmsEssReport2Net.ReportEssReport2Net

        Dim SstrArray() As String
        Dim MForm11New As New Form11New
        Dim MForm11NewNw As New Form11New

        ' Both branches run the same report. They differ only in the target form and in whether
        ' the current form is cleared first.
        If NewWinFlag > 0 Then
            ' Both local names now refer to the same new window, so the final
            ' JK_SettingDisplayBoard call acts on the window the report filled.
            MForm11New = MForm11NewNw
            pms.retval2 = p0.Sk_ShortageSurplusProductwise(MForm11New, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            ' Copies cell by cell over Vry's own bounds. Cells of pms.DispRecord outside those
            ' bounds keep their old contents, and pms.DispRecord must be at least as large as Vry.
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MForm11NewNw.MSHFlexGrid1.Focus()
        Else

            ' Reusing this window, so its extra controls are cleared before the report draws into
            ' it.
            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = p0.Sk_ShortageSurplusProductwise(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The returned level becomes the current stack top and is also the DispRecord row whose
        ' column 0 describes the report.
        pms.DispStack = pms.retval2("1")
        m = pms.retval2("1")
        ' Column 0 holds "|PMS|"-separated fields: field 1 is the column of the first date and
        ' field 2 is the row. For example, "a|PMS|5|PMS|12" reads the dates from row 12, columns 5
        ' and 6.
        SstrArray = Split(pms.DispRecord(m, 0), "|PMS|")
        m = Val(SstrArray(2))
        cDt1 = pms.DispRecord(m, SstrArray(1))
        ' SstrArray(1) is a string, and adding 1 converts it to a number, so this reads the column
        ' right after the first date.
        cDt2 = pms.DispRecord(m, SstrArray(1) + 1)
        ' Saving the decoded range lets the next report opened from this menu start from it.
        pms.cdt1 = cDt1 : pms.cdt2 = cDt2
        ' IIf evaluates both arguments and returns Object. The board is laid out only after
        ' DispRecord and the dates are final.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MForm11New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the supplier-wise bill detail report through SK_PartyPurchTranSferInReport_Main, with
    ''' the same window choice, copy and date decoding as the first handler.
    ''' </summary>
    Public Sub SupplierWiseBillDetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupplierWiseBillDetailToolStripMenuItem.Click

        On Error Resume Next

        Dim i, k, Vry, p%, m%, cDrCr%, P1%
        Dim cDt1 As Date, cDt2 As Date
        cDt1 = pms.cdt1 : cDt2 = pms.cdt2
        Dim p0 As New PmsEssReport2Net.ReportEssReport2Net

        Dim SstrArray() As String
        Dim MForm11New As New Form11New
        Dim MForm11NewNw As New Form11New

        If NewWinFlag > 0 Then
            MForm11New = MForm11NewNw
            ' The new window is passed instead of Me, so the report draws into it.
            pms.retval2 = p0.SK_PartyPurchTranSferInReport_Main(MForm11New, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MForm11NewNw.MSHFlexGrid1.Focus()
        Else

            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = p0.SK_PartyPurchTranSferInReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        m = pms.retval2("1")
        ' The stack top row's column 0 locates this report's date pair, just as in the first
        ' handler.
        SstrArray = Split(pms.DispRecord(m, 0), "|PMS|")
        m = Val(SstrArray(2))
        cDt1 = pms.DispRecord(m, SstrArray(1))
        cDt2 = pms.DispRecord(m, SstrArray(1) + 1)
        pms.cdt1 = cDt1 : pms.cdt2 = cDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MForm11New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the party-wise bill detail report through SK_PartySaleTranSferOutReport_Main, following
    ''' the same sequence.
    ''' </summary>
    Public Sub PartyWiseBillDetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartyWiseBillDetailToolStripMenuItem.Click

        On Error Resume Next

        Dim i, k, Vry, p%, m%, cDrCr%, P1%
        Dim cDt1 As Date, cDt2 As Date
        cDt1 = pms.cdt1 : cDt2 = pms.cdt2
        Dim p0 As New PmsEssReport2Net.ReportEssReport2Net

        Dim SstrArray() As String
        Dim MForm11New As New Form11New
        Dim MForm11NewNw As New Form11New

        If NewWinFlag > 0 Then
            MForm11New = MForm11NewNw
            ' The arguments match the other handlers, so only the chosen routine decides the
            ' report's content.
            pms.retval2 = p0.SK_PartySaleTranSferOutReport_Main(MForm11New, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MForm11NewNw.MSHFlexGrid1.Focus()
        Else

            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = p0.SK_PartySaleTranSferOutReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        m = pms.retval2("1")
        ' The descriptor row again gives the row and first-date column for the saved range.
        SstrArray = Split(pms.DispRecord(m, 0), "|PMS|")
        m = Val(SstrArray(2))
        cDt1 = pms.DispRecord(m, SstrArray(1))
        cDt2 = pms.DispRecord(m, SstrArray(1) + 1)
        pms.cdt1 = cDt1 : pms.cdt2 = cDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MForm11New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the cheque issue detail report through SK_VoucherReportCheque_MAIN, following the same
    ''' sequence.
    ''' </summary>
    Public Sub ChequeIssueDetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChequeIssueDetailToolStripMenuItem.Click

        On Error Resume Next

        Dim i, k, Vry, p%, m%, cDrCr%, P1%
        Dim cDt1 As Date, cDt2 As Date
        cDt1 = pms.cdt1 : cDt2 = pms.cdt2
        Dim p0 As New PmsEssReport2Net.ReportEssReport2Net

        Dim SstrArray() As String
        Dim MForm11New As New Form11New
        Dim MForm11NewNw As New Form11New

        If NewWinFlag > 0 Then
            MForm11New = MForm11NewNw
            pms.retval2 = p0.SK_VoucherReportCheque_MAIN(MForm11New, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MForm11NewNw.MSHFlexGrid1.Focus()
        Else

            ' Clears the current form before the cheque report reuses it.
            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = p0.SK_VoucherReportCheque_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        m = pms.retval2("1")
        ' The date pair is decoded from the stack top's descriptor as before.
        SstrArray = Split(pms.DispRecord(m, 0), "|PMS|")
        m = Val(SstrArray(2))
        cDt1 = pms.DispRecord(m, SstrArray(1))
        cDt2 = pms.DispRecord(m, SstrArray(1) + 1)
        pms.cdt1 = cDt1 : pms.cdt2 = cDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MForm11New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the clear date report through K_Report_AllClear_Main, the last handler following the
    ''' same sequence.
    ''' </summary>
    Public Sub ClearDateReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearDateReportToolStripMenuItem.Click

        On Error Resume Next

        Dim i, k, Vry, p%, m%, cDrCr%, P1%
        Dim cDt1 As Date, cDt2 As Date
        cDt1 = pms.cdt1 : cDt2 = pms.cdt2
        Dim p0 As New PmsEssReport2Net.ReportEssReport2Net

        Dim SstrArray() As String
        Dim MForm11New As New Form11New
        Dim MForm11NewNw As New Form11New

        If NewWinFlag > 0 Then
            MForm11New = MForm11NewNw
            ' The shared stack and record array are passed in, and this routine's output replaces
            ' them through keys "1" and "2".
            pms.retval2 = p0.K_Report_AllClear_Main(MForm11New, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MForm11NewNw.MSHFlexGrid1.Focus()
        Else

            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = p0.K_Report_AllClear_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDt1, cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Vry = pms.retval2("2")
            For i = LBound(Vry, 1) To UBound(Vry, 1)
                For k = LBound(Vry, 2) To UBound(Vry, 2)
                    pms.DispRecord(i, k) = Vry(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        m = pms.retval2("1")
        SstrArray = Split(pms.DispRecord(m, 0), "|PMS|")
        m = Val(SstrArray(2))
        ' Reads the first date from the decoded row and column, with the second date taken from
        ' the next column below.
        cDt1 = pms.DispRecord(m, SstrArray(1))
        cDt2 = pms.DispRecord(m, SstrArray(1) + 1)
        pms.cdt1 = cDt1 : pms.cdt2 = cDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MForm11New, Me), 0)
    End Sub

End Class
