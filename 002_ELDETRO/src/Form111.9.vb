' Menu handlers that run management reports from a shared report library into a grid form, each
' starting from the date range held in cdt1 and cdt2 and writing it back when done. When
' NewWinFlag is positive, a handler hands the report a separate Form111 instance. Otherwise it
' clears this form, hides Combo1 and Combo2, and renders into this form. Handlers built on the
' _Main report methods then copy the returned grid array into DispRecord, store the returned row
' index in dispstack, and read the new dates from that row. Every handler ends by refreshing this
' form's display board through Sk_ModSplitgrid.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

#Region "Management Reports"
    ''' <summary>
    ''' Runs IncomeReportMsr_Main and rebuilds the shared date range from the row the report marks
    ''' as current. Because of On Error Resume Next, a failing step does not stop the handler, and
    ''' later steps run on whatever retval2, DispRecord and the dates already held.
    ''' </summary>
    Public Sub mnumgtcriticalmsrcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsrcollection.Click
        'CollectionMsr
        On Error Resume Next
        ' dt1 and dt2 start from the shared range, so if the report supplies no readable dates,
        ' cdt1 and cdt2 end up unchanged.
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111
        Dim lrng As Object
        Dim i, j As Object

        ' NewWin and usedwin are both fresh forms. With NewWinFlag positive, the report renders
        ' into usedwin, and this form's grid, combos and contents are not cleared.
        If NewWinFlag > 0 Then
            NewWin = usedwin
            retval2 = mgtobj.IncomeReportMsr_Main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' retval2("2") holds the report's two-dimensional result. Copying it cell by cell
            ' overwrites only the DispRecord cells inside the returned bounds and leaves every
            ' other cell as it was.
            lrng = retval2("2")
            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i
            NewWin.MSHFlexGrid1.Focus()
        Else

            ' Clearing and hiding the combos come before the report call, so the report draws onto
            ' an empty form.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtobj.IncomeReportMsr_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")
            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        ' retval2("1") is the index of the DispRecord row the report leaves current. It is saved
        ' as the display stack position and reused as L to read that row.
        dispstack = retval2("1")
        Dim L As Integer = retval2("1")
        ' Column 0 of that row holds text split on "|PMS|", and its second piece is the column
        ' number of the start date; the end date sits in the next column. For example, with L = 3
        ' and DispRecord(3, 0) = "x|PMS|5", dt1 comes from DispRecord(3, 5) and dt2 from
        ' DispRecord(3, 6), since Option Strict Off turns "5" + 1 into 6. Without the marker, s(1)
        ' fails and both dates keep their earlier values.
        Dim s() As String = Split(DispRecord(L, 0), "|PMS|")
        dt1 = DispRecord(L, s(1))
        dt2 = DispRecord(L, s(1) + 1)

        cdt1 = dt1
        cdt2 = dt2
        ' The display board is set on this form even when the report went to a separate window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs AgeOutMsr, whose result is not used, so no row or date is read back. The shared range
    ''' is written back from dt1 and dt2 as they stand after the call.
    ''' </summary>
    Public Sub mnumgtcriticalmsroutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstanding.Click
        'agerepmsr
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111

        If NewWinFlag > 0 Then
            NewWin = usedwin
            ' The same variables are passed as in the single-window branch; only the target form
            ' differs.
            mgtobj.AgeOutMsr(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            mgtobj.AgeOutMsr(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the AgeOutMsr handler, but calling SalesExeSalesExpense; nothing after the call
    ''' reads DispRecord or retval2.
    ''' </summary>
    Public Sub mnumgtcriticalmsroutstandingoverall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstandingoverall.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111

        If NewWinFlag > 0 Then
            NewWin = usedwin
            mgtobj.SalesExeSalesExpense(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            mgtobj.SalesExeSalesExpense(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Detail counterpart of the handler above, calling SalesExeSalesExpenseDetail with identical
    ''' arguments and the same lack of result handling.
    ''' </summary>
    Public Sub mnumgtcriticalmsroutstandingoveralldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstandingoveralldetail.Click
        'mgt_SalesExeSalesExpense_Detail
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111

        If NewWinFlag > 0 Then
            NewWin = usedwin
            mgtobj.SalesExeSalesExpenseDetail(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)

            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            mgtobj.SalesExeSalesExpenseDetail(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Follows the IncomeReportMsr_Main handler step for step with MsrPerformanceMonth_Main. This
    ''' report must therefore return the same "1" and "2" entries and the same "|PMS|" date-column
    ''' layout.
    ''' </summary>
    Public Sub mnumgtcriticalmsrperformancecopymonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsrperformancecopymonth.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111
        Dim lrng As Object
        Dim i, j As Object

        If NewWinFlag > 0 Then
            NewWin = usedwin
            retval2 = mgtobj.MsrPerformanceMonth_Main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' Copied into DispRecord so the date lookup below can read the report's current row.
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtobj.MsrPerformanceMonth_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        ' If the report returned no "1" entry, dispstack and L are not updated, and the lookup
        ' uses whatever row index L defaulted to.
        dispstack = retval2("1")

        Dim L As Integer = retval2("1")

        Dim s() As String = Split(DispRecord(L, 0), "|PMS|")
        ' The start date comes from the column named after "|PMS|" and the end date from the
        ' column after it.
        dt1 = DispRecord(L, s(1))
        dt2 = DispRecord(L, s(1) + 1)

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs SalesAnalysisAsmProduct_Main through the shared result steps: copy retval2("2") into
    ''' DispRecord, take the current row from retval2("1"), then read the dates from that row.
    ''' </summary>
    Public Sub mnumgtcriticaloverallbyprodasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticaloverallbyprodasm.Click
        'Salesanalysisasm main
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111
        Dim lrng As Object
        Dim i, j As Object

        If NewWinFlag > 0 Then
            NewWin = usedwin
            retval2 = mgtobj.SalesAnalysisAsmProduct_Main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' In this branch the report receives Me, so its grid output lands in this form's
            ' MSHFlexGrid1.
            retval2 = mgtobj.SalesAnalysisAsmProduct_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")

        Dim L As Integer = retval2("1")

        ' Same lookup as in the other _Main handlers; a missing marker leaves dt1 and dt2 at the
        ' previous shared range.
        Dim s() As String = Split(DispRecord(L, 0), "|PMS|")
        dt1 = DispRecord(L, s(1))
        dt2 = DispRecord(L, s(1) + 1)

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs SalesAnalysisMsrProduct_Main with the same copy, row-index and date-lookup steps as the
    ''' other _Main handlers.
    ''' </summary>
    Public Sub mnumgtcriticaloverallbyprodmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticaloverallbyprodmsr.Click
        'Salesanalysismsr main
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111
        Dim lrng As Object
        Dim i, j As Object

        If NewWinFlag > 0 Then
            NewWin = usedwin
            retval2 = mgtobj.SalesAnalysisMsrProduct_Main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Form111Clear and the hidden combos give the report an empty form to fill.
            retval2 = mgtobj.SalesAnalysisMsrProduct_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")

        ' L is the row whose column 0 carries the "|PMS|" pointer to the date columns.
        Dim L As Integer = retval2("1")

        Dim s() As String = Split(DispRecord(L, 0), "|PMS|")
        dt1 = DispRecord(L, s(1))
        dt2 = DispRecord(L, s(1) + 1)

        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs SalesAnalysisRsmProduct_Main with the same result handling, so it needs the same "1"
    ''' and "2" entries in its return value.
    ''' </summary>
    Public Sub mnumgtcriticaloverallbyprodrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticaloverallbyprodrsm.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim mgtobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim usedwin As New Form111
        Dim lrng As Object
        Dim i, j As Object

        If NewWinFlag > 0 Then
            NewWin = usedwin
            ' The report result feeds both DispRecord and the date range, so the returned array
            ' must share DispRecord's row and column numbering.
            retval2 = mgtobj.SalesAnalysisRsmProduct_Main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            NewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = mgtobj.SalesAnalysisRsmProduct_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            lrng = retval2("2")

            For i = LBound(lrng, 1) To UBound(lrng, 1)
                For j = LBound(lrng, 2) To UBound(lrng, 2)
                    DispRecord(i, j) = (lrng(i, j))
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        ' The row index goes both into dispstack and into L for the date lookup.
        dispstack = retval2("1")

        Dim L As Integer = retval2("1")

        Dim s() As String = Split(DispRecord(L, 0), "|PMS|")
        ' If s(1) is not numeric, the addition fails, and dt2 keeps the previous end date while
        ' dt1 may already have changed.
        dt1 = DispRecord(L, s(1))
        dt2 = DispRecord(L, s(1) + 1)

        ' Writing back last makes the next report handler start from this report's dates.
        cdt1 = dt1
        cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

#End Region
End Class
