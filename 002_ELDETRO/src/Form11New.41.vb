' Runs report routines from external report libraries and copies the results into the shared
' pms.DispRecord grid, which a display board then shows. Each of the five menu handlers follows
' the same path. It picks a target form, calls one report builder with the connection string, the
' date range and the shared stack and record arrays, and copies the returned array ("2") into
' pms.DispRecord. It then reads the new stack position ("1") to recover the report's date range
' into pms.cdt1 and pms.cdt2, and hands the target form to JK_SettingDisplayBoard. The handlers
' share the pms state, so each report overwrites the previous report's rows and dates.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Builds the main credit report. Because of On Error Resume Next, a failing statement is
    ''' skipped and the handler carries on with whatever values are already set.
    ''' </summary>
    Public Sub mnurptcreditrptall_Click_1(sender As Object, e As EventArgs) Handles mnurptcreditrptall.Click
        On Error Resume Next
        Dim DataPass As Object
        Dim TmpFD As Date
        Dim TmpTD As Date
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim mForm11 As New Form11New
        Dim mForm11Branch As New Form11New
        Dim TmpStrArr() As String
        Dim TmpInt As Integer
        Dim i As Object
        Dim j As Object

        ' TmpFD and TmpTD start from the current range but are overwritten below from the returned
        ' record, so the report call itself reads pms.cdt1 and pms.cdt2 directly.
        TmpFD = pms.cdt1 : TmpTD = pms.cdt2
        ' When NewWinFlag is positive, the report goes to a separate Form11New instance instead of
        ' this form, and the current form's grid and combos are left untouched.
        If NewWinFlag > 0 Then
            ' mForm11 then refers to the same instance as mForm11Branch, so the display board set
            ' up at the end targets the form the report was written to.
            mForm11 = mForm11Branch
            'GETTING DATA ARRAY
            pms.retval2 = obj.SK_CreditReport_Main(mForm11, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" is a two-dimensional array; item "1" is read later as the row index of this
            ' report in DispRecord.
            DataPass = pms.retval2.Item("2")

            ' Copies cell by cell, keeping the same indices and both lower and upper bounds, so
            ' DispRecord must cover every index the returned array uses.
            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            mForm11Branch.MSHFlexGrid1.Focus()
        Else
            ' Only the same-window branch clears the form and hides both combos before this form
            ' receives the report.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_CreditReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack counter from the report becomes the shared DispStack, and the same value is
        ' used as the row to read back.
        pms.DispStack = pms.retval2.Item("1")
        TmpInt = pms.retval2.Item("1")
        ' Column 0 of that row holds a "|PMS|"-separated string, and its second element is the
        ' column number where the report's from-date is stored.
        TmpStrArr = Split(pms.DispRecord(TmpInt, 0), "|PMS|")
        ' With implicit conversion, for example a row 3 whose column 0 holds "x|PMS|5" gives a
        ' from-date from DispRecord(3, 5) and a to-date from DispRecord(3, 6), because "5" + 1
        ' evaluates to 6.
        TmpFD = pms.DispRecord(TmpInt, TmpStrArr(1))
        TmpTD = pms.DispRecord(TmpInt, TmpStrArr(1) + 1)
        ' Stores the range the report actually used, so the next report starts from it.
        pms.cdt1 = TmpFD : pms.cdt2 = TmpTD
        ' IIf evaluates both arguments, but only the form matching NewWinFlag is passed to the
        ' display board.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the main credit report, but built by CreditReportBreakExp.
    ''' </summary>
    Public Sub mnurptcreditrptbreakexp_Click_1(sender As Object, e As EventArgs) Handles mnurptcreditrptbreakexp.Click
        On Error Resume Next
        Dim DataPass As Object
        Dim TmpFD As Date
        Dim TmpTD As Date
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim mForm11 As New Form11New
        Dim mForm11Branch As New Form11New
        Dim TmpStrArr() As String
        Dim TmpInt As Integer
        Dim i As Object
        Dim j As Object

        TmpFD = pms.cdt1 : TmpTD = pms.cdt2
        If NewWinFlag > 0 Then
            mForm11 = mForm11Branch
            'GETTING DATA ARRAY
            pms.retval2 = obj.CreditReportBreakExp(mForm11, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            mForm11Branch.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CreditReportBreakExp(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Reads back the stack row and date columns in the same way as the credit report handler
        ' above.
        pms.DispStack = pms.retval2.Item("1")
        TmpInt = pms.retval2.Item("1")
        TmpStrArr = Split(pms.DispRecord(TmpInt, 0), "|PMS|")
        TmpFD = pms.DispRecord(TmpInt, TmpStrArr(1))
        TmpTD = pms.DispRecord(TmpInt, TmpStrArr(1) + 1)
        pms.cdt1 = TmpFD : pms.cdt2 = TmpTD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Builds a rate list from a different report library; the trailing argument 1 is passed in
    ''' both branches.
    ''' </summary>
    Public Sub AllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AllToolStripMenuItem1.Click
        On Error Resume Next
        Dim DataPass As Object
        Dim TmpFD As Date
        Dim TmpTD As Date
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim mForm11 As New Form11New
        Dim mForm11Branch As New Form11New
        Dim TmpStrArr() As String
        Dim TmpInt As Integer
        Dim i As Object
        Dim j As Object

        TmpFD = pms.cdt1 : TmpTD = pms.cdt2
        If NewWinFlag > 0 Then
            mForm11 = mForm11Branch
            'GETTING DATA ARRAY
            pms.retval2 = obj.Form11RateList_Main(mForm11, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, 1)
            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            mForm11Branch.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Unlike the ReportEssNet calls, Form11RateList_Main takes one extra argument after
            ' the 0.
            pms.retval2 = obj.Form11RateList_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, 1)

            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        TmpInt = pms.retval2.Item("1")
        TmpStrArr = Split(pms.DispRecord(TmpInt, 0), "|PMS|")
        TmpFD = pms.DispRecord(TmpInt, TmpStrArr(1))
        TmpTD = pms.DispRecord(TmpInt, TmpStrArr(1) + 1)
        pms.cdt1 = TmpFD : pms.cdt2 = TmpTD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Builds the party outstanding report. The date range is copied into TmpFD and TmpTD first,
    ''' and those variables are passed instead of pms.cdt1 and pms.cdt2.
    ''' </summary>
    Public Sub mnurptoutbillwiseparty_Click_1(sender As Object, e As EventArgs) Handles mnurptoutbillwiseparty.Click

        On Error Resume Next

        Dim DataPass As Object

        Dim TmpFD As Date
        Dim TmpTD As Date

        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim mForm11 As New Form11New
        Dim mForm11Branch As New Form11New

        Dim TmpStrArr() As String
        Dim TmpInt As Integer
        Dim i As Object
        Dim j As Object

        TmpFD = pms.cdt1
        TmpTD = pms.cdt2

        If NewWinFlag > 0 Then
            mForm11 = mForm11Branch
            pms.retval2 = obj.SK_PartyOutStandingReport_Main_Fast(mForm11, pms.ADOStrcnn, pms.UseReportDateUniv, TmpFD, TmpTD, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            mForm11Branch.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_PartyOutStandingReport_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TmpFD, TmpTD, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' In the same-window branch only, a Nothing result skips the copy. The later reads of
            ' Item "1" then fail, and On Error Resume Next steps over them, leaving the dates as
            ' they were.
            If Not pms.retval2 Is Nothing Then
                DataPass = pms.retval2.Item("2")

                For i = LBound(DataPass) To UBound(DataPass)
                    For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                        pms.DispRecord(i, j) = DataPass(i, j)
                    Next
                Next
            End If

            MSHFlexGrid1.Focus()
        End If
        ' A Nothing result in the new-window branch reaches this point too, because that branch
        ' has no check.
        pms.DispStack = pms.retval2.Item("1")
        TmpInt = pms.retval2.Item("1")
        TmpStrArr = Split(pms.DispRecord(TmpInt, 0), "|PMS|")

        TmpFD = pms.DispRecord(TmpInt, TmpStrArr(1))
        TmpTD = pms.DispRecord(TmpInt, TmpStrArr(1) + 1)
        pms.cdt1 = TmpFD
        pms.cdt2 = TmpTD
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the party outstanding handler, but built by the HQRArea variant of the report.
    ''' </summary>
    Public Sub mnurptoutbillwisehead_Click_1(sender As Object, e As EventArgs) Handles mnurptoutbillwisehead.Click

        On Error Resume Next

        Dim DataPass As Object

        Dim TmpFD As Date
        Dim TmpTD As Date

        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim mForm11 As New Form11New
        Dim mForm11Branch As New Form11New

        Dim TmpStrArr() As String
        Dim TmpInt As Integer
        Dim i As Object
        Dim j As Object

        TmpFD = pms.cdt1
        TmpTD = pms.cdt2

        If NewWinFlag > 0 Then
            mForm11 = mForm11Branch
            pms.retval2 = obj.SK_PartyOutStandingReportHQRArea_Main_Fast(mForm11, pms.ADOStrcnn, pms.UseReportDateUniv, TmpFD, TmpTD, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            mForm11Branch.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_PartyOutStandingReportHQRArea_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TmpFD, TmpTD, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' No Nothing check here, so a missing result is handled only by On Error Resume Next.
            DataPass = pms.retval2.Item("2")

            For i = LBound(DataPass) To UBound(DataPass)
                For j = LBound(DataPass, 2) To UBound(DataPass, 2)
                    pms.DispRecord(i, j) = DataPass(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        TmpInt = pms.retval2.Item("1")
        TmpStrArr = Split(pms.DispRecord(TmpInt, 0), "|PMS|")

        ' The dates come from the columns named in column 0 of the stack row, as in the handlers
        ' above.
        TmpFD = pms.DispRecord(TmpInt, TmpStrArr(1))
        TmpTD = pms.DispRecord(TmpInt, TmpStrArr(1) + 1)
        pms.cdt1 = TmpFD
        pms.cdt2 = TmpTD
        ' The display board is set up on the same form that received the report data.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mForm11, Me), 0)
    End Sub
End Class
