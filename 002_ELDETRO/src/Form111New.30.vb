' Menu handlers that each fetch a report listing through PmsMGTReportNet4 for the date range held
' in cdt1 and cdt2, copy the returned grid into DispRecord, then take the listing's own date range
' back into cdt1 and cdt2. The four listing_Main handlers differ only in the final mode argument
' (2, 3, 4 or 5), and the last handler calls TargetListing_Main with mode 1. Each result is
' indexed by the keys "1" and "2": "2" holds a two-dimensional array of rows and columns, and "1"
' holds a row index that becomes dispstack and locates the new date range. When NewWinFlag is
' positive, the report is bound to a newly created Form111New; otherwise this form is cleared, its
' combos are hidden, and it is reused. JK_SettingDisplayBoard runs last, after cdt1 and cdt2 are
' updated.
Imports PMSWNET.Sk_ModSplitgrid

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form

    Public Sub RSMToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles RSMToolStripMenuItem.Click
        ' Because of On Error Resume Next, any failing statement is skipped and the handler
        ' carries on, so an empty or short result can leave DispRecord, dispstack, cdt1 or cdt2
        ' holding earlier values.
        On Error Resume Next
        Dim retval As Object
        Dim I, J As Object
        Dim mdt3 As DateTime
        Dim mdt4 As DateTime
        ' The report receives local copies of the shared range, and cdt1 and cdt2 themselves are
        ' reassigned only at the end, from the returned rows.
        mdt3 = cdt1
        mdt4 = cdt2
        Dim PMSM As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both locals are created on every click, even when NewWinFlag is zero; in the new-window
        ' branch, NewForm111C1 is pointed at NewForm111C so both names refer to one form.
        Dim NewForm111C1 As New Form111New
        Dim NewForm111C As New Form111New
        If NewWinFlag > 0 Then
            NewForm111C1 = NewForm111C
            ' Mode 2 selects the listing; dispstack and DispRecord are passed in along with the
            ' range and operator.
            retval2 = PMSM.listing_Main(NewForm111C1, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 2)
            retval = retval2("2")
            ' The copy uses the result's own bounds in both dimensions, so any cell outside
            ' DispRecord's bounds raises an error that the handler skips.
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            NewForm111C.MSHFlexGrid1.Focus()
        Else
            ' Form111Clear and hiding Combo1 and Combo2 prepare this form before the listing is
            ' bound to it.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PMSM.listing_Main(Me, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 2)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is stored as dispstack, so the next report call receives the row of this
        ' listing.
        dispstack = retval2("1")
        Dim Span() As String
        Dim SpanInt As Integer
        SpanInt = retval2("1")
        ' Column 0 of that row holds a "|PMS|"-separated string whose second part is a column
        ' number; for example, "x|PMS|5" gives Span(1) = "5", so the start date is read from
        ' column 5.
        Span = Split(DispRecord(SpanInt, 0), "|PMS|")
        mdt3 = DispRecord(SpanInt, Span(1))
        ' The string "5" plus 1 is converted to the number 6, so the end date comes from the
        ' column right after the start date.
        mdt4 = DispRecord(SpanInt, Span(1) + 1)
        ' Writing the range back means the next menu click starts from the range of the listing
        ' just shown.
        cdt1 = mdt3
        cdt2 = mdt4
        ' IIf evaluates both form arguments, but only the one matching NewWinFlag is passed on.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm111C1, Me), 0)
    End Sub

    Public Sub ASMToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ASMToolStripMenuItem.Click
        ' Same flow as the RSM handler, with mode 3.
        On Error Resume Next
        Dim retval As Object
        Dim I, J As Object
        Dim mdt3 As DateTime
        Dim mdt4 As DateTime
        mdt3 = cdt1
        mdt4 = cdt2
        Dim PMSM As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewForm111C1 As New Form111New
        Dim NewForm111C As New Form111New
        If NewWinFlag > 0 Then
            NewForm111C1 = NewForm111C
            ' Mode 3 selects this listing; every other argument matches the RSM handler.
            retval2 = PMSM.listing_Main(NewForm111C1, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 3)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            NewForm111C.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PMSM.listing_Main(Me, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 3)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' As before, key "1" supplies both dispstack and the row that holds the date columns.
        dispstack = retval2("1")

        Dim Span() As String
        Dim SpanInt As Integer
        SpanInt = retval2("1")
        Span = Split(DispRecord(SpanInt, 0), "|PMS|")
        ' The start and end dates come from adjacent columns named by the second "|PMS|" part of
        ' column 0.
        mdt3 = DispRecord(SpanInt, Span(1))
        mdt4 = DispRecord(SpanInt, Span(1) + 1)
        cdt1 = mdt3
        cdt2 = mdt4
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm111C1, Me), 0)
    End Sub

    Public Sub MSRToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MSRToolStripMenuItem.Click
        ' Same flow as the RSM handler, with mode 4.
        On Error Resume Next
        Dim retval As Object
        Dim I, J As Object
        Dim mdt3 As DateTime
        Dim mdt4 As DateTime
        mdt3 = cdt1
        mdt4 = cdt2
        Dim PMSM As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewForm111C1 As New Form111New
        Dim NewForm111C As New Form111New
        If NewWinFlag > 0 Then
            NewForm111C1 = NewForm111C
            ' Mode 4 selects this listing.
            retval2 = PMSM.listing_Main(NewForm111C1, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 4)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            NewForm111C.MSHFlexGrid1.Focus()
        Else
            ' This form is reused only when NewWinFlag is zero or less.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PMSM.listing_Main(Me, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 4)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim Span() As String
        Dim SpanInt As Integer
        SpanInt = retval2("1")
        Span = Split(DispRecord(SpanInt, 0), "|PMS|")
        mdt3 = DispRecord(SpanInt, Span(1))
        ' The end date is taken from the column after the start date's column.
        mdt4 = DispRecord(SpanInt, Span(1) + 1)
        cdt1 = mdt3
        cdt2 = mdt4
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm111C1, Me), 0)
    End Sub

    Public Sub HeirarchyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HeirarchyToolStripMenuItem.Click
        ' Same flow as the RSM handler, with mode 5.
        On Error Resume Next
        Dim retval As Object
        Dim I, J As Object
        Dim mdt3 As DateTime
        Dim mdt4 As DateTime
        mdt3 = cdt1
        mdt4 = cdt2
        Dim PMSM As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewForm111C1 As New Form111New
        Dim NewForm111C As New Form111New
        If NewWinFlag > 0 Then
            NewForm111C1 = NewForm111C
            ' Mode 5 selects this listing.
            retval2 = PMSM.listing_Main(NewForm111C1, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 5)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            NewForm111C.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PMSM.listing_Main(Me, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 5)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim Span() As String
        Dim SpanInt As Integer
        SpanInt = retval2("1")
        ' If column 0 has no "|PMS|" part, Span(1) fails and the error handler skips these reads,
        ' leaving mdt3 and mdt4 at the incoming range.
        Span = Split(DispRecord(SpanInt, 0), "|PMS|")
        mdt3 = DispRecord(SpanInt, Span(1))
        mdt4 = DispRecord(SpanInt, Span(1) + 1)
        cdt1 = mdt3
        cdt2 = mdt4
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm111C1, Me), 0)
    End Sub

    Public Sub MSRToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles MSRToolStripMenuItem1.Click
        ' Follows the same steps, but calls TargetListing_Main rather than listing_Main.
        On Error Resume Next
        Dim retval As Object
        Dim I, J As Object
        Dim mdt3 As DateTime
        Dim mdt4 As DateTime
        mdt3 = cdt1
        mdt4 = cdt2
        Dim PMSM As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewForm111C1 As New Form111New
        Dim NewForm111C As New Form111New
        If NewWinFlag > 0 Then
            NewForm111C1 = NewForm111C
            ' TargetListing_Main takes the same arguments as listing_Main; here the mode is 1.
            retval2 = PMSM.TargetListing_Main(NewForm111C1, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 1)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            NewForm111C.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' This is the reused-form branch, with the same mode 1 as the new-window call.
            retval2 = PMSM.TargetListing_Main(Me, ADOStrcnn, UseReportDateUniv, mdt3, mdt4, dispstack, DispRecord, LoginOperator, "", "", 0, 1)
            retval = retval2("2")
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is read twice, once into dispstack and once into SpanInt, to find the date row.
        dispstack = retval2("1")

        Dim Span() As String
        Dim SpanInt As Integer
        SpanInt = retval2("1")
        Span = Split(DispRecord(SpanInt, 0), "|PMS|")
        mdt3 = DispRecord(SpanInt, Span(1))
        mdt4 = DispRecord(SpanInt, Span(1) + 1)
        cdt1 = mdt3
        cdt2 = mdt4
        ' The display board is set on whichever form received the listing.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm111C1, Me), 0)
    End Sub


End Class
