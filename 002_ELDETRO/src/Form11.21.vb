' Menu handlers on Form11 that each run one report routine from an external report library and
' copy the two-dimensional result into DispRecord. When NewWinFlag > 0, the report is aimed at a
' freshly created Form11; otherwise this form is cleared, its two combos are hidden, and the
' report draws into Me. Afterwards each report handler takes item "1" of the result as the new
' DispStack position. It uses that position as a row in DispRecord, where a "|PMS|"-delimited
' header gives the column holding the row's date range. That range is written back to
' pms.cdt1/cdt2 before the display board is refreshed. Three handlers only clear the form and hide
' the combos.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Sub mnuhqtrsalesper_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuhqtrsalesper.Click
        ' With On Error Resume Next, any failing statement (a missing collection key, an index
        ' outside DispRecord, a non-date cell) is skipped and the rest of the handler still runs.
        On Error Resume Next
        Dim from_date_Renamed, to_date_Renamed As Date
        Dim otherclass As PmsEssReportNet.ReportEssNet
        Dim Array1 As Object
        Dim I, j As Object
        Dim strhead() As String
        Dim nextDirectionIndex As Integer

        ' The report call in this handler reads pms.cdt1/cdt2 directly, so these locals only carry
        ' meaning after they are reloaded from DispRecord below.
        from_date_Renamed = pms.cdt1
        to_date_Renamed = pms.cdt2
        otherclass = New PmsEssReportNet.ReportEssNet

        Dim newf As Form11
        Dim myform As Form11
        newf = New Form11
        myform = New Form11
        ' In this branch the report fills myform, because newf is pointed at it first, so the
        ' focus call targets the same instance the report drew into.
        If NewWinFlag > 0 Then
            newf = myform
            ' The call receives the target form, connection string, date setting, date range, the
            ' current DispStack and DispRecord, the operator and fixed trailing arguments; retval2
            ' is then read by the keys "1" and "2".
            retval2 = otherclass.MR_ShowOrderReport_Main(newf, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            ' Item "2" is walked with its own bounds in both dimensions, so DispRecord must be at
            ' least that large; cells beyond DispRecord's bounds raise errors that are skipped,
            ' and those values are not copied.
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            myform.MSHFlexGrid1.Focus()
        Else
            ' Clearing and hiding the combos happen before the report runs, so the report draws
            ' onto an emptied form.
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = otherclass.MR_ShowOrderReport_Main(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same item "1" value is both the new DispStack and, next, the row read back from
        ' DispRecord, so the row must already have been filled by the copy above.
        DispStack = retval2.Item("1")

        nextDirectionIndex = retval2.Item("1")
        ' Column 0 of that row is split on "|PMS|", and element 1 is a column number. For example,
        ' if row 3 column 0 holds "x|PMS|5", strhead(1) is "5", the from date comes from
        ' DispRecord(3,5) and the to date from DispRecord(3,6).
        strhead = Split(DispRecord(nextDirectionIndex, 0), "|PMS|")
        from_date_Renamed = DispRecord(nextDirectionIndex, CInt(strhead(1)))
        ' With Option Strict Off, the string strhead(1) plus 1 is converted to a number, so "5" +
        ' 1 gives column 6.
        to_date_Renamed = DispRecord(nextDirectionIndex, strhead(1) + 1)
        ' Writing the range back means the next report started from any menu uses the dates stored
        ' with this stack entry.
        pms.cdt1 = from_date_Renamed
        pms.cdt2 = to_date_Renamed

        ' The board is refreshed on Me even when the report went to the other Form11 instance.
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' This handler follows the same flow but uses a different report class, and it passes the
    ''' local copies of pms.cdt1/cdt2 rather than the globals; their values are equal at call time.
    ''' </summary>
    Sub mnuledgerareawise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles mnuledgerareawise.Click
        On Error Resume Next
        Dim from_date_Renamed, to_date_Renamed As Date
        Dim otherclass As PmsEssacNet.PmsEssac4
        Dim Array1 As Object
        Dim I, j As Object
        Dim strhead() As String
        Dim nextDirectionIndex As Integer
        from_date_Renamed = pms.cdt1
        to_date_Renamed = pms.cdt2
        otherclass = New PmsEssacNet.PmsEssac4

        Dim newf As Form11
        Dim myform As Form11
        newf = New Form11
        myform = New Form11
        If NewWinFlag > 0 Then
            newf = myform
            ' Unlike the order report, this call has no trailing Boolean argument; the result keys
            ' "1" and "2" are read the same way.
            retval2 = otherclass.RG_LedgerArea_Main(newf, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            myform.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = otherclass.RG_LedgerArea_Main(Me, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        nextDirectionIndex = retval2.Item("1")
        ' The same header lookup applies: the ledger result must put a "|PMS|" column marker in
        ' column 0 of the stack row, or the date reads below fail and are skipped.
        strhead = Split(DispRecord(nextDirectionIndex, 0), "|PMS|")
        from_date_Renamed = DispRecord(nextDirectionIndex, CInt(strhead(1)))
        to_date_Renamed = DispRecord(nextDirectionIndex, strhead(1) + 1)
        pms.cdt1 = from_date_Renamed
        pms.cdt2 = to_date_Renamed

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' This handler shows the custom group listing using the same flow; the call ends with the two
    ''' empty strings and passes the local date copies.
    ''' </summary>
    Sub mnulistaccallCustomgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles mnulistaccallCustomgroup.Click
        On Error Resume Next
        Dim from_date_Renamed, to_date_Renamed As Date
        Dim otherclass As PmsEssReportNet.ReportEssNet
        Dim Array1 As Object
        Dim I, j As Object
        Dim strhead() As String
        Dim nextDirectionIndex As Integer
        from_date_Renamed = pms.cdt1
        to_date_Renamed = pms.cdt2
        otherclass = New PmsEssReportNet.ReportEssNet

        Dim newf As Form11
        Dim myform As Form11
        newf = New Form11
        myform = New Form11
        If NewWinFlag > 0 Then
            newf = myform
            ' The result is expected to have the same "1"/"2" shape as the other reports, because
            ' the copy loop and the stack handling below do not change per report.
            retval2 = otherclass.SK_GroupInformationReport_Main(newf, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "")
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            myform.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = otherclass.SK_GroupInformationReport_Main(Me, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "")
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        nextDirectionIndex = retval2.Item("1")
        ' If column 0 of this row has no "|PMS|", strhead(1) does not exist, and pms.cdt1/cdt2 are
        ' still assigned from the locals, which hold the dates from before the report.
        strhead = Split(DispRecord(nextDirectionIndex, 0), "|PMS|")
        from_date_Renamed = DispRecord(nextDirectionIndex, CInt(strhead(1)))
        to_date_Renamed = DispRecord(nextDirectionIndex, strhead(1) + 1)
        pms.cdt1 = from_date_Renamed
        pms.cdt2 = to_date_Renamed

        JK_SettingDisplayBoard(Me, 0)


    End Sub

    ''' <summary>
    ''' This handler shows the account group listing, with the same argument shape and
    ''' post-processing as the custom group handler above.
    ''' </summary>
    Sub mnulistaccgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles mnulistaccgroup.Click
        On Error Resume Next
        Dim from_date_Renamed, to_date_Renamed As Date
        Dim otherclass As PmsEssReportNet.ReportEssNet
        Dim Array1 As Object
        Dim I, j As Object
        Dim strhead() As String
        Dim nextDirectionIndex As Integer
        from_date_Renamed = pms.cdt1
        to_date_Renamed = pms.cdt2
        otherclass = New PmsEssReportNet.ReportEssNet

        Dim newf As Form11
        Dim myform As Form11
        newf = New Form11
        myform = New Form11
        If NewWinFlag > 0 Then
            newf = myform
            ' The new-window branch passes newf, which at this point is the same object as myform.
            retval2 = otherclass.AccountGroupListing(newf, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "")
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            myform.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = otherclass.AccountGroupListing(Me, ADOStrcnn, UseReportDateUniv, from_date_Renamed, to_date_Renamed, DispStack, DispRecord, LoginOperator, "", "")
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        nextDirectionIndex = retval2.Item("1")
        ' The header row must be in DispRecord before this split, which is why the copy loops run
        ' first in both branches.
        strhead = Split(DispRecord(nextDirectionIndex, 0), "|PMS|")
        from_date_Renamed = DispRecord(nextDirectionIndex, CInt(strhead(1)))
        to_date_Renamed = DispRecord(nextDirectionIndex, strhead(1) + 1)
        pms.cdt1 = from_date_Renamed
        pms.cdt2 = to_date_Renamed

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' These three handlers take no parameters and only clear the form and hide both combos; they
    ''' run no report and leave DispStack and pms dates unchanged.
    ''' </summary>
    Private Sub mnulistarea_Click()
        On Error Resume Next
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    Private Sub mnulistdiscount_Click()
        On Error Resume Next
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    Private Sub mnulisthead_Click()
        On Error Resume Next
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    ''' <summary>
    ''' This handler shows the user log report; like the order report, it passes pms.cdt1/cdt2
    ''' directly and ends with a 0 argument.
    ''' </summary>
    Sub mnulistlog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles mnulistlog.Click
        On Error Resume Next
        Dim from_date_Renamed, to_date_Renamed As Date
        Dim otherclass As PmsEssReportNet.ReportEssNet
        Dim Array1 As Object
        Dim I, j As Object
        Dim strhead() As String
        Dim nextDirectionIndex As Integer
        from_date_Renamed = pms.cdt1
        to_date_Renamed = pms.cdt2
        otherclass = New PmsEssReportNet.ReportEssNet

        Dim newf As Form11
        Dim myform As Form11
        newf = New Form11
        myform = New Form11
        If NewWinFlag > 0 Then
            newf = myform
            ' Only the target form differs between the two branches; all other arguments are
            ' identical.
            retval2 = otherclass.UserlogrecordRectype_Main(newf, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            myform.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = otherclass.UserlogrecordRectype_Main(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Array1 = retval2.Item("2")
            For I = LBound(Array1, 1) To UBound(Array1, 1)
                For j = LBound(Array1, 2) To UBound(Array1, 2)
                    DispRecord(I, j) = Array1(I, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")

        nextDirectionIndex = retval2.Item("1")
        strhead = Split(DispRecord(nextDirectionIndex, 0), "|PMS|")
        ' The stack row's stored dates replace the range used for this call, so after a log report
        ' pms.cdt1/cdt2 reflect the row rather than the dates the user had before.
        from_date_Renamed = DispRecord(nextDirectionIndex, CInt(strhead(1)))
        to_date_Renamed = DispRecord(nextDirectionIndex, strhead(1) + 1)
        pms.cdt1 = from_date_Renamed
        pms.cdt2 = to_date_Renamed

        JK_SettingDisplayBoard(Me, 0)


    End Sub
End Class
