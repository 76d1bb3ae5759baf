' Five menu handlers that each run one report method of PmsEssReportNet.ReportEssNet and show its
' output in a Form11New grid. Every handler follows the same path. It takes the shared dates cdt1
' and cdt2 and picks the target form: a fresh Form11New when NewWinFlag > 0, otherwise this form
' after clearing it. It then calls the report with the connection string, dates, DispStack,
' DispRecord and operator, and copies the returned table into DispRecord. The returned row number
' points to a DispRecord row whose column-0 text names the columns holding dates, which are
' written back to cdt1 and cdt2 before the display is formatted.
Imports pmsCommonNet
Imports ADODB
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    Public Sub mnuanalysishead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysishead.Click
        ' With On Error Resume Next any failing step is skipped. If the row text has no "|PMS|"
        ' separator, the date reads fail and mdate1 and mdate2 keep the values taken from cdt1 and
        ' cdt2, leaving the shared range unchanged.
        On Error Resume Next
        Dim mcnt, mrec As Object
        Dim mdate1, mdate2 As Date
        Dim FirstCol As Integer
        ' The report starts from whatever range is currently held in cdt1 and cdt2, such as the
        ' range left by the previous report.
        mdate1 = cdt1
        mdate2 = cdt2

        Dim essret As New PmsEssReportNet.ReportEssNet
        Dim varfrm11 As New Form11New
        Dim varrfrm11 As New Form11New
        If NewWinFlag > 0 Then
            ' After this both variables refer to the second new form, so the report, the focus
            ' call and the final display formatting all act on that one window.
            varfrm11 = varrfrm11
            ' The report gets the target form, connection string, date range and the current
            ' DispStack and DispRecord. Its result is read by key: "1" gives an integer row number
            ' and "2" a two-dimensional table.
            retval2 = essret.IncomeReportDistrict_MAIN(varfrm11, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            ' Copies cell by cell using mrec's own bounds in both dimensions, so DispRecord must
            ' be at least as large. Cells outside its bounds raise errors that are skipped and
            ' simply not copied.
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            varrfrm11.MSHFlexGrid1.Focus()
        Else
            ' In-place mode reuses this form: it is cleared and both combo boxes are hidden before
            ' the report fills it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essret.IncomeReportDistrict_MAIN(Me, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The value under key "1" becomes DispStack and also serves as the DispRecord row read
        ' below.
        DispStack = retval2.Item("1")
        Dim Direct As Integer = retval2.Item("1")
        Dim PDirect() As String
        ' Column 0 of that row holds text split on "|PMS|", and the second piece is a column
        ' number. For example, "x|PMS|5" gives 5, so the start date is read from column 5 and the
        ' end date from column 6, because "5" + 1 converts to 6.
        PDirect = Split(DispRecord(Direct, 0), "|PMS|")
        mdate1 = DispRecord(Direct, PDirect(1))
        mdate2 = DispRecord(Direct, PDirect(1) + 1)

        ' Writing the dates back lets the next report started from the menu use the range this
        ' report ended with.
        cdt1 = mdate1
        cdt2 = mdate2

        ''To Set Screen Format

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, varfrm11, Me), 0)

    End Sub
    Public Sub mnuanalysisheadall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisheadall.Click
        On Error Resume Next
        Dim mcnt, mrec As Object
        Dim mdate1, mdate2 As Date
        Dim FirstCol As Integer
        mdate1 = cdt1
        mdate2 = cdt2

        ' Same flow as mnuanalysishead_Click; only the report method differs,
        ' IncomeReportAllHeadQtr_main, called with identical arguments.
        Dim essret As New PmsEssReportNet.ReportEssNet
        Dim varfrm11 As New Form11New
        Dim varrfrm11 As New Form11New
        If NewWinFlag > 0 Then
            varfrm11 = varrfrm11
            retval2 = essret.IncomeReportAllHeadQtr_main(varfrm11, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            varrfrm11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essret.IncomeReportAllHeadQtr_main(Me, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Direct As Integer = retval2.Item("1")
        Dim PDirect() As String
        PDirect = Split(DispRecord(Direct, 0), "|PMS|")
        ' Relies on the returned row keeping the same column-0 layout. Otherwise these reads are
        ' skipped and cdt1 and cdt2 keep their earlier values.
        mdate1 = DispRecord(Direct, PDirect(1))
        mdate2 = DispRecord(Direct, PDirect(1) + 1)

        cdt1 = mdate1
        cdt2 = mdate2

        ''To Set Screen Format

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, varfrm11, Me), 0)

    End Sub
    '==================AGE OUTSTAING ALL AREA SUMMARY 2==================
    Public Sub mnuanalysisoutall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutall.Click
        On Error Resume Next
        Dim mcnt, mrec As Object
        Dim mdate1, mdate2 As Date
        Dim FirstCol As Integer
        mdate1 = cdt1
        mdate2 = cdt2

        Dim essret As New PmsEssReportNet.ReportEssNet
        Dim varfrm11 As New Form11New
        Dim varrfrm11 As New Form11New
        If NewWinFlag > 0 Then
            varfrm11 = varrfrm11
            ' Unlike the other report calls in this file, AgeOutAll_Fast takes no trailing numeric
            ' argument.
            retval2 = essret.AgeOutAll_Fast(varfrm11, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "")
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            ' Only this handler sets an analytics report key. It is applied to the new window here
            ' and to Me in the other branch, in both cases after the table has been copied.
            varfrm11.SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding_Agewise")
            varrfrm11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essret.AgeOutAll_Fast(Me, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "")
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            Me.SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding_Agewise")
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Direct As Integer = retval2.Item("1")
        Dim PDirect() As String
        PDirect = Split(DispRecord(Direct, 0), "|PMS|")
        mdate1 = DispRecord(Direct, PDirect(1))
        mdate2 = DispRecord(Direct, PDirect(1) + 1)

        cdt1 = mdate1
        cdt2 = mdate2

        ''To Set Screen Format

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, varfrm11, Me), 0)

    End Sub
    '==================AGE OUTSTAING AREA==================
    Public Sub mnuanalysisoutallheadqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutallheadqtr.Click
        On Error Resume Next
        Dim mcnt, mrec As Object
        Dim mdate1, mdate2 As Date
        Dim FirstCol As Integer
        mdate1 = cdt1
        mdate2 = cdt2
        Dim essret As New PmsEssReportNet.ReportEssNet
        Dim varfrm11 As New Form11New
        Dim varrfrm11 As New Form11New
        If NewWinFlag > 0 Then
            varfrm11 = varrfrm11
            ' Same flow again, calling AgeOutAreaSummaryAllHead_main_Fast with the trailing 0.
            retval2 = essret.AgeOutAreaSummaryAllHead_main_Fast(varfrm11, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            varrfrm11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essret.AgeOutAreaSummaryAllHead_main_Fast(Me, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Direct As Integer = retval2.Item("1")
        Dim PDirect() As String
        PDirect = Split(DispRecord(Direct, 0), "|PMS|")
        mdate1 = DispRecord(Direct, PDirect(1))
        mdate2 = DispRecord(Direct, PDirect(1) + 1)

        cdt1 = mdate1
        cdt2 = mdate2

        ''To Set Screen Format

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, varfrm11, Me), 0)

    End Sub
    Public Sub mnuanalysisoutallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutallparty.Click
        On Error Resume Next
        Dim mcnt, mrec As Object
        Dim mdate1, mdate2 As Date
        Dim FirstCol As Integer
        mdate1 = cdt1
        mdate2 = cdt2

        Dim essret As New PmsEssReportNet.ReportEssNet
        Dim varfrm11 As New Form11New
        Dim varrfrm11 As New Form11New
        If NewWinFlag > 0 Then
            varfrm11 = varrfrm11
            ' AgeOutAllParty_main_Fast follows the same calling pattern, and its table overwrites
            ' the matching DispRecord cells.
            retval2 = essret.AgeOutAllParty_main_Fast(varfrm11, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            varrfrm11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = essret.AgeOutAllParty_main_Fast(Me, ADOStrcnn, UseReportDateUniv, mdate1, mdate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            mrec = retval2.Item("2")
            For mcnt = LBound(mrec) To UBound(mrec)
                For FirstCol = LBound(mrec, 2) To UBound(mrec, 2)
                    DispRecord(mcnt, FirstCol) = mrec(mcnt, FirstCol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Direct As Integer = retval2.Item("1")
        Dim PDirect() As String
        PDirect = Split(DispRecord(Direct, 0), "|PMS|")
        mdate1 = DispRecord(Direct, PDirect(1))
        mdate2 = DispRecord(Direct, PDirect(1) + 1)

        ' As in every handler, the range read from the report row becomes the shared range for the
        ' next report.
        cdt1 = mdate1
        cdt2 = mdate2

        ''To Set Screen Format

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, varfrm11, Me), 0)

    End Sub
End Class
