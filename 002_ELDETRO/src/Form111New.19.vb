' Handles five menu clicks, each of which asks the PmsMGTReportNet4 report object to build one
' report into a grid form. The target is a fresh Form111New when NewWinFlag is positive, or this
' form after clearing it. Every handler passes the shared range cdt1/cdt2, dispstack, DispRecord
' and LoginOperator, then reads the returned collection: item "2" is copied cell by cell into
' DispRecord, and item "1" becomes the new dispstack and the DispRecord row to read back. That
' row's column 0 names the start-date column after a "|PMS|" separator, with the end date in the
' next column, and both dates are written back to cdt1/cdt2. The chosen form then goes to
' JK_SettingDisplayBoard, and two handlers also set an analytics report key.
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	
    Public Sub mnuterritorycriticalanalysiscompstate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscompstate.Click

        ' Any runtime error, such as a missing key in retval2 or a split with fewer than two
        ' pieces, skips only that statement, so the handler never raises to its caller but can
        ' leave DispRecord, cdt1 or cdt2 partly updated.
        On Error Resume Next
        Dim datevar3 As Date
        Dim datevar4 As Date
        Dim mynewdisp As New Form111New()
        Dim mynewgrid As New Form111New()

        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim CurRec As String()
        Dim CurRow As Integer

        ' The report starts from the shared range; both values are replaced at the end from the
        ' row the report returns.
        datevar3 = cdt1
        datevar4 = cdt2

        Dim objRptMgt As New PmsMGTReportNet4.PmsMGTReportNet4

        If NewWinFlag > 0 Then
            ' After this both names refer to the instance created for mynewgrid, so the report,
            ' focus and display-board calls all reach the same new form.
            mynewdisp = mynewgrid
            retval2 = objRptMgt.StateProdCompReport_mAIN(mynewdisp, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            ' Copies element by element into the existing DispRecord, which keeps its own bounds;
            ' any index of arr outside them raises an error that On Error Resume Next skips.
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            mynewgrid.MSHFlexGrid1.Focus()
        Else
            ' Reuses this form, so its grid is cleared and both combo boxes hidden before the
            ' report writes into it.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objRptMgt.StateProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If

        ' Item "1" serves twice: as the new display stack position and, converted to Integer, as
        ' the DispRecord row holding this report's metadata.
        dispstack = retval2("1")
        CurRow = retval2("1")
        ' Column 0 of that row packs fields joined by "|PMS|"; only the second field is used, and
        ' a value without the separator leaves CurRec(1) out of range.
        CurRec = Split(DispRecord(CurRow, 0), "|PMS|")

        ' CurRec(1) is text used as a column number; for "x|PMS|5" the start date comes from
        ' column 5, and "5" + 1 gives 6 for the end date.
        datevar3 = DispRecord(CurRow, CurRec(1))
        datevar4 = DispRecord(CurRow, CurRec(1) + 1)

        ' Writing back the dates stored with the report makes the next menu report run over the
        ' same range.
        cdt1 = datevar3
        cdt2 = datevar4

        ' IIf evaluates both arguments but only returns a reference, so the board is set up on the
        ' new form or on this one.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mynewdisp, Me))

    End Sub
    Public Sub mnuterritorycriticalanalysiscontributionhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionhead.Click

        On Error Resume Next
        Dim datevar3 As Date
        Dim datevar4 As Date
        Dim mynewdisp As New Form111New()
        Dim mynewgrid As New Form111New()

        Dim arr As Object
        Dim i As Object
        Dim j As Object

        Dim CurRec As String()
        Dim CurRow As Integer
        datevar3 = cdt1
        datevar4 = cdt2

        Dim objRptMgt As New PmsMGTReportNet4.PmsMGTReportNet4

        If NewWinFlag > 0 Then
            mynewdisp = mynewgrid
            ' Same flow as the state handler above, calling the head-quarter contribution report
            ' instead.
            retval2 = objRptMgt.ContributionOverallVsHeadQtr_mAIN(mynewdisp, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            ' Tags the new form before focusing it, so the key belongs to the form that shows the
            ' grid.
            mynewdisp.SetAnalyticsReportKey("Territory_Contribution_MonthlyOverallVsHqtr")
            mynewgrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objRptMgt.ContributionOverallVsHeadQtr_mAIN(Me, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            ' Same key, set on this form for the same-window path.
            SetAnalyticsReportKey("Territory_Contribution_MonthlyOverallVsHqtr")
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        CurRow = retval2("1")
        CurRec = Split(DispRecord(CurRow, 0), "|PMS|")

        datevar3 = DispRecord(CurRow, CurRec(1))
        datevar4 = DispRecord(CurRow, CurRec(1) + 1)

        cdt1 = datevar3
        cdt2 = datevar4

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mynewdisp, Me))
        ' Runs after the display board is set and receives mynewdisp whichever branch ran.
        SetDisplayedAnalyticsReportKey(mynewdisp, "Territory_Contribution_MonthlyOverallVsHqtr")
    End Sub
    Public Sub mnuterritorycriticalanalysiscontributionparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionparty.Click

        On Error Resume Next
        Dim datevar3 As Date
        Dim datevar4 As Date
        Dim mynewdisp As New Form111New()
        Dim mynewgrid As New Form111New()

        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim CurRec As String()
        Dim CurRow As Integer
        datevar3 = cdt1
        datevar4 = cdt2


        Dim objRptMgt As New PmsMGTReportNet4.PmsMGTReportNet4

        If NewWinFlag > 0 Then
            mynewdisp = mynewgrid
            ' Same flow again with the party contribution report; this handler sets no analytics
            ' key.
            retval2 = objRptMgt.ContributionOverallVsParty_mAIN(mynewdisp, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            mynewgrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objRptMgt.ContributionOverallVsParty_mAIN(Me, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        CurRow = retval2("1")
        ' Reads the metadata from the row named by the new dispstack, not from the row shown
        ' before the click.
        CurRec = Split(DispRecord(CurRow, 0), "|PMS|")

        datevar3 = DispRecord(CurRow, CurRec(1))
        datevar4 = DispRecord(CurRow, CurRec(1) + 1)

        cdt1 = datevar3
        cdt2 = datevar4

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mynewdisp, Me))

    End Sub
    Public Sub mnuterritorycriticalanalysiscontributionproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionproduct.Click

        On Error Resume Next
        Dim datevar3 As Date
        Dim datevar4 As Date
        Dim mynewdisp As New Form111New()
        Dim mynewgrid As New Form111New()

        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim CurRec As String()
        Dim CurRow As Integer
        datevar3 = cdt1
        datevar4 = cdt2


        Dim objRptMgt As New PmsMGTReportNet4.PmsMGTReportNet4

        If NewWinFlag > 0 Then
            mynewdisp = mynewgrid
            ' Product contribution report, following the same new-window or same-window split.
            retval2 = objRptMgt.ContributionOverallVsProduct_mAIN(mynewdisp, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            ' The key matches the one passed to SetDisplayedAnalyticsReportKey at the end of this
            ' handler.
            mynewdisp.SetAnalyticsReportKey("Territory_Contribution_MonthlyOverallVsProduct")
            mynewgrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objRptMgt.ContributionOverallVsProduct_mAIN(Me, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            SetAnalyticsReportKey("Territory_Contribution_MonthlyOverallVsProduct")
            MSHFlexGrid1.Focus()
        End If

        ' dispstack is overwritten only after the copy, so the report call above still received
        ' the previous stack value.
        dispstack = retval2("1")
        CurRow = retval2("1")
        CurRec = Split(DispRecord(CurRow, 0), "|PMS|")

        datevar3 = DispRecord(CurRow, CurRec(1))
        datevar4 = DispRecord(CurRow, CurRec(1) + 1)

        cdt1 = datevar3
        cdt2 = datevar4

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mynewdisp, Me))
        ' As in the head-quarter handler, this receives mynewdisp after the display board has been
        ' set.
        SetDisplayedAnalyticsReportKey(mynewdisp, "Territory_Contribution_MonthlyOverallVsProduct")
    End Sub
    Public Sub mnuterritorycriticalanalysiscontributionTarSaleColl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionTarSaleColl.Click

        On Error Resume Next
        Dim datevar3 As Date
        Dim datevar4 As Date
        Dim mynewdisp As New Form111New()
        Dim mynewgrid As New Form111New()

        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim CurRec As String()
        Dim CurRow As Integer
        datevar3 = cdt1
        datevar4 = cdt2


        Dim objRptMgt As New PmsMGTReportNet4.PmsMGTReportNet4

        If NewWinFlag > 0 Then
            mynewdisp = mynewgrid
            ' Target, sale and collection contribution report; apart from the method called, the
            ' steps match the party handler, with no analytics key.
            retval2 = objRptMgt.ContributionOverallVsTarSaleColl_mAIN(mynewdisp, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            mynewgrid.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objRptMgt.ContributionOverallVsTarSaleColl_mAIN(Me, ADOStrcnn, UseReportDateUniv, datevar3, datevar4, dispstack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        CurRow = retval2("1")
        ' If the report failed and left retval2 from an earlier call, these lines reread that
        ' earlier row, because errors are skipped.
        CurRec = Split(DispRecord(CurRow, 0), "|PMS|")

        datevar3 = DispRecord(CurRow, CurRec(1))
        datevar4 = DispRecord(CurRow, CurRec(1) + 1)

        cdt1 = datevar3
        cdt2 = datevar4

        ' Last step; it runs even when earlier statements failed, since errors are skipped.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mynewdisp, Me))

    End Sub
End Class
