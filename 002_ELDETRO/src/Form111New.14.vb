' Menu handlers that run management reports from a PmsMGTReportNet4 object and show the results in
' a Form111New grid. Each report handler picks its target: a fresh Form111New when NewWinFlag is
' positive, or this form after Form111Clear and hiding Combo1 and Combo2. The report call returns
' retval2, whose item "2" is a two-dimensional array copied cell by cell into DispRecord and whose
' item "1" is stored in dispstack and used as a row index. That row holds the column of the
' report's date pair, which is saved back into the shared cdt1 and cdt2 so the next report starts
' from it. The four list handlers only reset the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports System.Net.Http
Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs RsmSaleReportProd_Main over the range held in cdt1 and cdt2, loads its rows into
    ''' DispRecord, then reads the date range back from the row named by item "1" and formats the
    ''' target form through JK_SettingDisplayBoard.
    ''' </summary>
    Public Sub mnumgtcriticalprodrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Any failing statement is skipped and the handler carries on, so a failed report call
        ' leaves retval2, DispRecord and cdt1/cdt2 as earlier steps left them.
        On Error Resume Next
        Dim res, r As Object
        Dim dt1, dt2 As Date
        Dim i1 As Object
        Dim j1 As Object
        Dim i11, j11 As Object

        Dim mgtrpt As PmsMGTReportNet4.PmsMGTReportNet4
        Dim TEMPFRM As Form111New
        Dim TEMPFRM1 As Form111New


        ' The range is seeded from the shared cdt1/cdt2 and passed to the report, which may return
        ' a different range in DispRecord.
        dt1 = cdt1
        dt2 = cdt2

        mgtrpt = New PmsMGTReportNet4.PmsMGTReportNet4
        TEMPFRM = New Form111New
        ' Both forms are created on every click; in the new-window branch TEMPFRM is then pointed
        ' at TEMPFRM1, so the report, the focus call and JK_SettingDisplayBoard all target one
        ' window.
        TEMPFRM1 = New Form111New

        ' A positive NewWinFlag sends output to a new window and leaves this form's grid and
        ' combos untouched.
        If NewWinFlag > 0 Then
            TEMPFRM = TEMPFRM1
            ' dispstack and DispRecord are passed in, and the rows the report returns are copied
            ' into DispRecord below.
            retval2 = mgtrpt.RsmSaleReportProd_Main(TEMPFRM, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            res = retval2.Item("2")
            ' The copy keeps item "2"'s own lower and upper bounds in both dimensions, so
            ' DispRecord must be at least that large; with Resume Next, out-of-range cells are
            ' skipped.
            For i1 = LBound(res, 1) To UBound(res, 1)
                For j1 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i1, j1) = res(i1, j1)
                Next
            Next
            TEMPFRM1.MSHFlexGrid1.Focus()
        Else
            ' Clearing and hiding the two combos before the report runs gives it an empty form to
            ' fill.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtrpt.RsmSaleReportProd_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            res = retval2.Item("2")
            For i11 = LBound(res, 1) To UBound(res, 1)
                For j11 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i11, j11) = res(i11, j11)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" serves as the new dispstack value and, just below, as the DispRecord row
        ' holding date columns.
        dispstack = retval2.Item("1")
        Dim pos As Integer
        Dim avect() As String
        pos = retval2.Item("1")
        ' Column 0 of that row is split on "|PMS|" and the second piece is a column number; for
        ' "abc|PMS|5", avect(1) is "5".
        avect = Split(DispRecord(pos, 0), "|PMS|")
        dt1 = DispRecord(pos, avect(1))
        ' With Option Strict Off, "5" + 1 evaluates to 6, so the range end comes from the column
        ' right after the start; with "abc|PMS|5", dt1 = DispRecord(pos, 5) and dt2 =
        ' DispRecord(pos, 6).
        dt2 = DispRecord(pos, (avect(1)) + 1)
        ' Storing the range back into cdt1/cdt2 makes the next report default to the dates this
        ' report ended on.
        cdt1 = dt1
        cdt2 = dt2


        ' IIf evaluates both arguments and passes the window that actually received the report,
        ' with 0 as the second argument.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TEMPFRM, Me), 0)


    End Sub

    ''' <summary>
    ''' The list handlers here only reset the form and hide the combos; no report is run.
    ''' </summary>
    Private Sub mnumgtlistasm_Click()
        On Error Resume Next
        Form111Clear()
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    Private Sub mnumgtlistdsm_Click()
        On Error Resume Next
        Form111Clear()
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    Private Sub mnumgtlistmsr_Click()
        On Error Resume Next
        Form111Clear()
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    Private Sub mnumgtlistrsm_Click()
        On Error Resume Next
        Form111Clear()
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    ''' <summary>
    ''' Same sequence as the critical product handler, but calls listing_Main, which takes one extra
    ''' trailing argument, passed as 1.
    ''' </summary>
    Public Sub mnumgtlistall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtlistall.Click
        On Error Resume Next
        Dim res, r As Object
        Dim dt1, dt2 As Date
        Dim i1 As Object
        Dim j1 As Object
        Dim i11, j11 As Object

        Dim mgtrpt As PmsMGTReportNet4.PmsMGTReportNet4
        Dim TEMPFRM As Form111New
        Dim TEMPFRM1 As Form111New


        dt1 = cdt1
        dt2 = cdt2

        mgtrpt = New PmsMGTReportNet4.PmsMGTReportNet4
        TEMPFRM = New Form111New
        TEMPFRM1 = New Form111New

        If NewWinFlag > 0 Then
            TEMPFRM = TEMPFRM1
            ' The trailing "", "", 0, 1 are passed identically in both branches, so the new-window
            ' and in-place results differ only in target form.
            retval2 = mgtrpt.listing_Main(TEMPFRM, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0, 1)
            res = retval2.Item("2")
            For i1 = LBound(res, 1) To UBound(res, 1)
                For j1 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i1, j1) = res(i1, j1)
                Next
            Next
            TEMPFRM1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtrpt.listing_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0, 1)
            res = retval2.Item("2")
            For i11 = LBound(res, 1) To UBound(res, 1)
                For j11 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i11, j11) = res(i11, j11)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' As in every report handler, the row given by item "1" must carry the "|PMS|" marker in
        ' column 0 for the date columns to be found.
        dispstack = retval2.Item("1")
        Dim pos As Integer
        Dim avect() As String
        pos = retval2.Item("1")
        avect = Split(DispRecord(pos, 0), "|PMS|")
        dt1 = DispRecord(pos, avect(1))
        dt2 = DispRecord(pos, (avect(1)) + 1)
        cdt1 = dt1
        cdt2 = dt2


        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TEMPFRM, Me), 0)


    End Sub

    ''' <summary>
    ''' Runs Sk_MonthlyComparisonPartyWise_240310_Main, which takes no trailing arguments, and then
    ''' handles rows, dates and display exactly like the other report handlers.
    ''' </summary>
    Public Sub mnumonthlyallall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallall.Click
        On Error Resume Next
        Dim res, r As Object
        Dim dt1, dt2 As Date
        Dim i1 As Object
        Dim j1 As Object
        Dim i11, j11 As Object

        Dim mgtrpt As PmsMGTReportNet4.PmsMGTReportNet4
        Dim TEMPFRM As Form111New
        Dim TEMPFRM1 As Form111New


        dt1 = cdt1
        dt2 = cdt2

        mgtrpt = New PmsMGTReportNet4.PmsMGTReportNet4
        TEMPFRM = New Form111New
        TEMPFRM1 = New Form111New

        If NewWinFlag > 0 Then
            TEMPFRM = TEMPFRM1
            retval2 = mgtrpt.Sk_MonthlyComparisonPartyWise_240310_Main(TEMPFRM, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator)

            res = retval2.Item("2")
            For i1 = LBound(res, 1) To UBound(res, 1)
                For j1 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i1, j1) = res(i1, j1)
                Next
            Next
            TEMPFRM1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtrpt.Sk_MonthlyComparisonPartyWise_240310_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator)
            res = retval2.Item("2")
            For i11 = LBound(res, 1) To UBound(res, 1)
                For j11 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i11, j11) = res(i11, j11)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim pos As Integer
        Dim avect() As String
        pos = retval2.Item("1")
        ' If the marker is missing, avect has no second element and the date reads fail; under
        ' Resume Next, dt1 and dt2 then keep the values from cdt1 and cdt2.
        avect = Split(DispRecord(pos, 0), "|PMS|")
        dt1 = DispRecord(pos, avect(1))
        dt2 = DispRecord(pos, (avect(1)) + 1)
        cdt1 = dt1
        cdt2 = dt2


        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TEMPFRM, Me), 0)

    End Sub

    ''' <summary>
    ''' Runs CompProductWiseSaleReportArea_All_Main with the same argument list as the monthly
    ''' comparison report and the same copy, date read-back and display steps.
    ''' </summary>
    Public Sub mnumonthlyallarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallarea.Click
        On Error Resume Next
        Dim res, r As Object
        Dim dt1, dt2 As Date
        Dim i1 As Object
        Dim j1 As Object
        Dim i11, j11 As Object

        Dim mgtrpt As PmsMGTReportNet4.PmsMGTReportNet4
        Dim TEMPFRM As Form111New
        Dim TEMPFRM1 As Form111New


        dt1 = cdt1
        dt2 = cdt2

        mgtrpt = New PmsMGTReportNet4.PmsMGTReportNet4
        TEMPFRM = New Form111New
        TEMPFRM1 = New Form111New

        If NewWinFlag > 0 Then
            TEMPFRM = TEMPFRM1
            retval2 = mgtrpt.CompProductWiseSaleReportArea_All_Main(TEMPFRM, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator)
            res = retval2.Item("2")
            For i1 = LBound(res, 1) To UBound(res, 1)
                For j1 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i1, j1) = res(i1, j1)
                Next
            Next
            TEMPFRM1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtrpt.CompProductWiseSaleReportArea_All_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator)
            res = retval2.Item("2")
            For i11 = LBound(res, 1) To UBound(res, 1)
                For j11 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i11, j11) = res(i11, j11)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim pos As Integer
        Dim avect() As String
        pos = retval2.Item("1")
        ' The date pair sits in adjacent columns whose position the report writes into column 0 of
        ' the returned row.
        avect = Split(DispRecord(pos, 0), "|PMS|")
        dt1 = DispRecord(pos, avect(1))
        dt2 = DispRecord(pos, (avect(1)) + 1)
        cdt1 = dt1
        cdt2 = dt2


        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TEMPFRM, Me), 0)

    End Sub

    ''' <summary>
    ''' Runs CompProductWiseSaleReportHead_All_main with the trailing "", "", 0 arguments, following
    ''' the same pattern as the other report handlers.
    ''' </summary>
    Public Sub mnumonthlyallhaed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallhaed.Click
        On Error Resume Next
        Dim res, r As Object
        Dim dt1, dt2 As Date
        Dim i1 As Object
        Dim j1 As Object
        Dim i11, j11 As Object

        Dim mgtrpt As PmsMGTReportNet4.PmsMGTReportNet4
        Dim TEMPFRM As Form111New
        Dim TEMPFRM1 As Form111New


        dt1 = cdt1
        dt2 = cdt2

        mgtrpt = New PmsMGTReportNet4.PmsMGTReportNet4
        TEMPFRM = New Form111New
        TEMPFRM1 = New Form111New

        If NewWinFlag > 0 Then
            TEMPFRM = TEMPFRM1
            retval2 = mgtrpt.CompProductWiseSaleReportHead_All_main(TEMPFRM, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)

            res = retval2.Item("2")
            For i1 = LBound(res, 1) To UBound(res, 1)
                For j1 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i1, j1) = res(i1, j1)
                Next
            Next
            TEMPFRM1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' In-place output reuses this form's grid, so Form111Clear must run first or rows from
            ' an earlier report may remain.
            retval2 = mgtrpt.CompProductWiseSaleReportHead_All_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            res = retval2.Item("2")
            For i11 = LBound(res, 1) To UBound(res, 1)
                For j11 = LBound(res, 2) To UBound(res, 2)
                    DispRecord(i11, j11) = res(i11, j11)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim pos As Integer
        Dim avect() As String
        pos = retval2.Item("1")
        avect = Split(DispRecord(pos, 0), "|PMS|")
        dt1 = DispRecord(pos, avect(1))
        dt2 = DispRecord(pos, (avect(1)) + 1)
        ' cdt1 and cdt2 are shared with every other report handler here, so whichever report runs
        ' last sets the range the next one starts from.
        cdt1 = dt1
        cdt2 = dt2


        ' The display board is configured only after DispRecord and the dates are updated, so it
        ' reflects the new report.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TEMPFRM, Me), 0)

    End Sub


End Class
