' Five menu handlers each run one report from a new PmsMGTReportNet4 object over the date range
' held in pms.cdt1 and pms.cdt2, and show it in a Form111 grid. Every handler copies the
' two-dimensional array stored under key "2" of pms.retval2 into the shared pms.DispRecord table,
' then treats the key "1" value as the current row. That row's first cell is split on "|PMS|", and
' its second piece names the column holding a start date, with the end date in the next column.
' Those dates become the new pms.cdt1 and pms.cdt2, so the next report run starts from them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Runs PastBudgetingArea_mAIN. On Error Resume Next skips any failing statement and carries
    ''' on, so a failed report leaves DispRecord, dispstack and the stored dates holding whatever
    ''' the earlier steps wrote.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysispastarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysispastarea.Click
        On Error Resume Next
        Dim Var0 As Object
        Dim i As Object
        Dim j As Object
        Dim sDate0 As Date
        Dim sDate1 As Date
        ' The report call receives the shared date range, which this handler replaces at its end.
        sDate0 = pms.cdt1
        sDate1 = pms.cdt2
        Dim pmsmgtreportnet4a As PmsMGTReportNet4.PmsMGTReportNet4
        pmsmgtreportnet4a = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj1 As Form111
        Dim obj2 As Form111
        ' Two new forms are built on every click, but only the NewWinFlag branch uses them.
        obj1 = New Form111
        obj2 = New Form111
        Dim X() As String, p As Integer

        ' A positive NewWinFlag sends the report to a separate new form. Otherwise the current
        ' form is cleared by pms.Form111Clear and reused.
        If NewWinFlag > 0 Then
            ' After this assignment obj1 and obj2 refer to the same new form, so the report output
            ' and the later focus both land on that one window.
            obj1 = obj2
            pms.retval2 = pmsmgtreportnet4a.PastBudgetingArea_mAIN(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            ' The copy uses Var0's own bounds, so DispRecord must cover at least that range. For
            ' example, bounds 0..3 by 0..7 copy 32 cells. An index outside DispRecord raises an
            ' error that is skipped, and that cell keeps its old value.
            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i
            obj2.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()

            ' Both combo boxes are hidden before the report fills this form.
            Combo1.Visible = False
            Combo2.Visible = False


            ' Here the report writes into this form, which has just been cleared.
            pms.retval2 = pmsmgtreportnet4a.PastBudgetingArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i


            MSHFlexGrid1.Focus()
        End If
        ' The key "1" value does two jobs. It is kept in dispstack, which is passed back into the
        ' next report call, and it is used as row p of DispRecord.
        dispstack = pms.retval2("1")
        p = pms.retval2("1")
        ' If the text between the first and second "|PMS|" in the row's first cell is "5", X(1) is
        ' "5".
        X = VB.Split(pms.DispRecord(p, 0), "|PMS|")
        sDate0 = pms.DispRecord(p, X(1))
        ' X(1) is text, but with Option Strict Off X(1) + 1 is numeric addition, so "5" selects
        ' column 6, not "51".
        sDate1 = pms.DispRecord(p, X(1) + 1)
        ' If either date read failed, that variable keeps its earlier value and is written back
        ' unchanged.
        pms.cdt1 = sDate0
        pms.cdt2 = sDate1
        ' This runs in both branches, after the shared dates are updated.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
	
    ''' <summary>
    ''' Same steps as mnuterritorycriticalanalysispastarea_Click, with PastBudgetingHeadQtr_mAIN as
    ''' the report.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysispasthead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysispasthead.Click
        On Error Resume Next
        Dim Var0 As Object
        Dim i As Object
        Dim j As Object
        Dim sDate0 As Date
        Dim sDate1 As Date
        sDate0 = pms.cdt1
        sDate1 = pms.cdt2
        Dim pmsmgtreportnet4a As PmsMGTReportNet4.PmsMGTReportNet4
        pmsmgtreportnet4a = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj1 As Form111
        Dim obj2 As Form111
        obj1 = New Form111
        obj2 = New Form111
        Dim X() As String, p As Integer

        If NewWinFlag > 0 Then
            obj1 = obj2
            ' The trailing "", "", 0 arguments are the same in all five handlers. Only the report
            ' method changes.
            pms.retval2 = pmsmgtreportnet4a.PastBudgetingHeadQtr_mAIN(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i
            ' obj2 is the same form the report was given through obj1.
            obj2.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps rows from an earlier report out of the reused grid.
            Call pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = pmsmgtreportnet4a.PastBudgetingHeadQtr_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i


            MSHFlexGrid1.Focus()
        End If
        ' Because pms.retval2 is shared, these reads see the result of the call made just above in
        ' either branch.
        dispstack = pms.retval2("1")
        p = pms.retval2("1")
        X = VB.Split(pms.DispRecord(p, 0), "|PMS|")
        sDate0 = pms.DispRecord(p, X(1))
        sDate1 = pms.DispRecord(p, X(1) + 1)
        pms.cdt1 = sDate0
        pms.cdt2 = sDate1
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same steps as mnuterritorycriticalanalysispastarea_Click, with
    ''' SK_AreawiseSaleVsSampleReport_mAIN as the report.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysissamplearea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplearea.Click
        On Error Resume Next
        Dim Var0 As Object
        Dim i As Object
        Dim j As Object
        Dim sDate0 As Date
        Dim sDate1 As Date
        sDate0 = pms.cdt1
        sDate1 = pms.cdt2
        Dim pmsmgtreportnet4a As PmsMGTReportNet4.PmsMGTReportNet4
        pmsmgtreportnet4a = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj1 As Form111
        Dim obj2 As Form111
        obj1 = New Form111
        obj2 = New Form111
        Dim X() As String, p As Integer

        If NewWinFlag > 0 Then
            obj1 = obj2
            pms.retval2 = pmsmgtreportnet4a.SK_AreawiseSaleVsSampleReport_mAIN(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' If key "2" does not hold a two-dimensional array, the LBound and UBound calls fail
            ' and are skipped, so DispRecord is not refreshed.
            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i
            obj2.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = pmsmgtreportnet4a.SK_AreawiseSaleVsSampleReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i


            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        p = pms.retval2("1")
        X = VB.Split(pms.DispRecord(p, 0), "|PMS|")
        ' The date column is found per row, so different report layouts can keep their dates in
        ' different columns.
        sDate0 = pms.DispRecord(p, X(1))
        sDate1 = pms.DispRecord(p, X(1) + 1)
        pms.cdt1 = sDate0
        pms.cdt2 = sDate1
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same steps as mnuterritorycriticalanalysispastarea_Click, with SK_SaleVsSampleReport_mAIN as
    ''' the report.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysissamplehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplehead.Click
        On Error Resume Next
        Dim Var0 As Object
        Dim i As Object
        Dim j As Object
        Dim sDate0 As Date
        Dim sDate1 As Date
        sDate0 = pms.cdt1
        sDate1 = pms.cdt2
        Dim pmsmgtreportnet4a As PmsMGTReportNet4.PmsMGTReportNet4
        pmsmgtreportnet4a = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj1 As Form111
        Dim obj2 As Form111
        obj1 = New Form111
        obj2 = New Form111
        Dim X() As String, p As Integer

        If NewWinFlag > 0 Then
            obj1 = obj2
            pms.retval2 = pmsmgtreportnet4a.SK_SaleVsSampleReport_mAIN(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i
            obj2.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False


            ' pms.LoginOperator is passed with the connection string and the date flag, as in the
            ' other handlers.
            pms.retval2 = pmsmgtreportnet4a.SK_SaleVsSampleReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i


            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        ' p is an Integer, so the key "1" value is converted and used as the row index.
        p = pms.retval2("1")
        X = VB.Split(pms.DispRecord(p, 0), "|PMS|")
        sDate0 = pms.DispRecord(p, X(1))
        sDate1 = pms.DispRecord(p, X(1) + 1)
        pms.cdt1 = sDate0
        pms.cdt2 = sDate1
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same steps as mnuterritorycriticalanalysispastarea_Click, with SK_SampleReportHqrWise_mAIN
    ''' as the report.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysissampleheadallocat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissampleheadallocat.Click
        On Error Resume Next
        Dim Var0 As Object
        Dim i As Object
        Dim j As Object
        Dim sDate0 As Date
        Dim sDate1 As Date
        sDate0 = pms.cdt1
        sDate1 = pms.cdt2
        Dim pmsmgtreportnet4a As PmsMGTReportNet4.PmsMGTReportNet4
        pmsmgtreportnet4a = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj1 As Form111
        Dim obj2 As Form111
        obj1 = New Form111
        obj2 = New Form111
        Dim X() As String, p As Integer

        If NewWinFlag > 0 Then
            obj1 = obj2
            ' The report receives DispRecord and dispstack directly and then also returns its
            ' table under key "2". The copy below writes that returned table into DispRecord.
            pms.retval2 = pmsmgtreportnet4a.SK_SampleReportHqrWise_mAIN(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i
            obj2.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = pmsmgtreportnet4a.SK_SampleReportHqrWise_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate0, sDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Var0 = pms.retval2("2")

            For i = LBound(Var0, 1) To UBound(Var0, 1)
                For j = LBound(Var0, 2) To UBound(Var0, 2)
                    pms.DispRecord(i, j) = Var0(i, j)
                Next j
            Next i


            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        p = pms.retval2("1")
        ' The split needs at least one "|PMS|" in the first cell. With none, X(1) is out of range,
        ' the date reads are skipped, and the old dates are kept.
        X = VB.Split(pms.DispRecord(p, 0), "|PMS|")
        sDate0 = pms.DispRecord(p, X(1))
        sDate1 = pms.DispRecord(p, X(1) + 1)
        pms.cdt1 = sDate0
        pms.cdt2 = sDate1
        ' JK_SettingDisplayBoard is called with this form and 0 on both paths.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
