' Four of the click procedures here each run one report routine from the PmsSmEssNet library and
' show its result in a grid. Each one passes the shared date range cdt1/cdt2, the connection
' string, DispStack and DispRecord to the routine. It then copies the returned record table (key
' "2") into DispRecord and takes the new stack index from key "1". The output goes to a newly
' created Extra1New when NewWinFlag is positive, otherwise to this form after clearing it. Each
' then reads back the date range stored in the current stack row, saves it to cdt1/cdt2, and
' refreshes the display board of the form that was used.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports PmsConversionNet4v2
Imports PmsGuidSourceNet4v2

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    '===============-----------===============-----------===============-----------===============-----------
    Public Sub mnurptotherreportmrreceiptIssue_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportmrreceiptIssue.Click
        ' Errors are skipped silently, so a missing key or a short header leaves a1/a2, and
        ' therefore cdt1/cdt2, at their previous values.
        On Error Resume Next
        Dim k As Object
        Dim l1 As Object
        Dim l2 As Object
        ' The shared range is copied into locals so the report routine can receive it and the
        ' header parse below can overwrite it.
        Dim a1 As Date = cdt1
        Dim a2 As Date = cdt2
        Dim newfrm As New PmsSmEssNet.PmsSmEssNet
        Dim FormObject As New Extra1New
        Dim newwindowname As New Extra1New
        ' A positive NewWinFlag sends the report to a fresh Extra1New and leaves this form's grid
        ' and combos untouched.
        If NewWinFlag > 0 Then
            FormObject = newwindowname
            ' The returned collection carries the stack index under "1" and a two-dimensional
            ' record table under "2".
            retval2 = newfrm.SK_MReceiptDetail_100710_Main(FormObject, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            ' The copy walks the bounds of the returned array in both dimensions, so DispRecord
            ' must be at least that large, or out-of-range writes are skipped by the error
            ' handler.
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            FormObject.MSHFlexGrid1.Focus()
        Else
            ' When reusing this form, the previous display is cleared and both combos are hidden
            ' before the report fills it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = newfrm.SK_MReceiptDetail_100710_Main(Me, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack index from "1" becomes the current DispStack and also the row whose header is
        ' read next.
        DispStack = retval2.Item("1")
        Dim i As Integer
        i = retval2.Item("1")
        Dim word() As String
        ' Column 0 of that row holds a "|PMS|"-separated header: part 1 is the column of the start
        ' date and part 2 is the row holding the dates. For example, "x|PMS|3|PMS|5" gives row 5,
        ' with the start date at column 3 and the end date at column 4.
        word = Split(DispRecord(i, 0), "|PMS|")
        i = Val(word(2))
        a1 = DispRecord(i, word(1))
        a2 = DispRecord(i, word(1) + 1)

        ' The range recovered from the stack is written back so the next report opens with the
        ' same dates.
        cdt1 = a1
        cdt2 = a2
        ' IIf chooses the form that received the report, so the display board is refreshed for
        ' that window.
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, FormObject, Me), 0)
    End Sub
    '===============-----------===============-----------===============-----------===============-----------
    Public Sub mnurptotherreportmrreciptdetail_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportmrreciptdetail.Click
        On Error Resume Next
        Dim k As Object
        Dim l1 As Object
        Dim l2 As Object
        Dim a1 As Date = cdt1
        Dim a2 As Date = cdt2
        Dim newfrm As New PmsSmEssNet.PmsSmEssNet
        Dim FormObject As New Extra1New
        Dim newwindowname As New Extra1New
        If NewWinFlag > 0 Then
            FormObject = newwindowname
            ' This is the same contract as the receipt issue handler, with a different report
            ' routine.
            retval2 = newfrm.As_ManualReceiptIssueDetailReport_240511_Main(FormObject, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            FormObject.MSHFlexGrid1.Focus()
        Else
            ' Clearing happens only in this branch, because the new-window path writes to a
            ' separate form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = newfrm.As_ManualReceiptIssueDetailReport_240511_Main(Me, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim i As Integer
        i = retval2.Item("1")
        Dim word() As String
        ' The header parse matches the first handler: the row comes from part 2 and the date
        ' columns come from part 1 and the next column.
        word = Split(DispRecord(i, 0), "|PMS|")
        i = Val(word(2))
        a1 = DispRecord(i, word(1))
        a2 = DispRecord(i, word(1) + 1)

        cdt1 = a1
        cdt2 = a2
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, FormObject, Me), 0)
    End Sub
    '===============-----------===============-----------===============-----------===============-----------
    Private Sub mnurptotherreportnonprod_Click()
        ' This procedure only resets the display and hides the combos; it runs no report and
        ' leaves DispStack and the dates unchanged.
        On Error Resume Next
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    '===============-----------===============-----------===============-----------===============-----------
    Public Sub mnurptotherreportpurbatchdiff_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportpurbatchdiff.Click
        On Error Resume Next
        Dim k As Object
        Dim l1 As Object
        Dim l2 As Object
        Dim a1 As Date = cdt1
        Dim a2 As Date = cdt2
        Dim newfrm As New PmsSmEssNet.PmsSmEssNet
        Dim FormObject As New Extra1New
        Dim newwindowname As New Extra1New

        If NewWinFlag > 0 Then
            FormObject = newwindowname
            ' The comparison report uses the same call shape, so its result is unpacked exactly as
            ' in the handlers above.
            retval2 = newfrm.Sk_MainWithDetailCompare_main(FormObject, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            FormObject.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = newfrm.Sk_MainWithDetailCompare_main(Me, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim i As Integer
        i = retval2.Item("1")
        Dim word() As String
        ' The dates come from the stack header; if the split yields fewer than three parts, the
        ' lookups fail silently and cdt1/cdt2 keep their old range.
        word = Split(DispRecord(i, 0), "|PMS|")
        i = Val(word(2))
        a1 = DispRecord(i, word(1))
        a2 = DispRecord(i, word(1) + 1)
        cdt1 = a1
        cdt2 = a2
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, FormObject, Me), 0)
    End Sub
    '===============-----------===============-----------===============-----------===============-----------
    Public Sub mnurptotherreportremarksrpt_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim k As Object
        Dim l1 As Object
        Dim l2 As Object
        Dim a1 As Date = cdt1
        Dim a2 As Date = cdt2
        Dim newfrm As New PmsSmEssNet.PmsSmEssNet
        Dim FormObject As New Extra1New
        Dim newwindowname As New Extra1New

        If NewWinFlag > 0 Then
            FormObject = newwindowname
            ' The remarks report is handed the same date range, stack and record buffer as the
            ' other reports.
            retval2 = newfrm.Sk_RemarksReport_160510_MAIN(FormObject, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            FormObject.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = newfrm.Sk_RemarksReport_160510_MAIN(Me, ADOStrcnn, UseReportDateUniv, a1, a2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = retval2.Item("2")
            For l1 = LBound(k, 1) To UBound(k, 1)
                For l2 = LBound(k, 2) To UBound(k, 2)
                    DispRecord(l1, l2) = k(l1, l2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim i As Integer
        i = retval2.Item("1")
        Dim word() As String
        ' The same header parse restores the range belonging to the row the remarks report left
        ' current.
        word = Split(DispRecord(i, 0), "|PMS|")
        i = Val(word(2))
        a1 = DispRecord(i, word(1))
        a2 = DispRecord(i, word(1) + 1)
        cdt1 = a1
        cdt2 = a2
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, FormObject, Me), 0)
    End Sub
End Class
