' Menu click handlers run one of five reports through a PmsSmEssNet.PmsSmEssNet object and load
' the result into an Extra1New form's display. Each handler follows the same sequence. It picks a
' target form: a new Extra1New when NewWinFlag is positive, otherwise this form after clearing it.
' It calls the report method with the shared connection string, the date range, DispStack,
' DispRecord and LoginOperator, then copies the returned table into DispRecord. The returned "1"
' entry becomes DispStack and leads to the DispRecord cell holding the report's dates, which are
' written back to cdt1 and cdt2 before JK_SettingDisplayBoard redraws the target form.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the report named by AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN; the other
    ''' four handlers repeat this exact flow with a different report method.
    ''' </summary>
    Public Sub mnurptExtra_14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_14.Click
        ' Any failing statement is skipped and execution continues with the next one, so a bad
        ' report result or index still leaves the handler running to JK_SettingDisplayBoard.
        On Error Resume Next

        Dim RepArray, bb As Object
        Dim cb As Object
        Dim cdt11, cdt22 As Date
        ' The report call receives local copies of the shared range; cdt1 and cdt2 change only at
        ' the end, from the dates found in the result.
        cdt11 = cdt1
        cdt22 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim PR As New Extra1New
        Dim TmpPR As New Extra1New
        ' A positive NewWinFlag sends the report to a new form and leaves this form's grid and
        ' combos untouched.
        If NewWinFlag > 0 Then
            PR = TmpPR
            ' The result is indexed by the keys "1" and "2": "2" holds a two-dimensional table and
            ' "1" the stack value used below.
            retval2 = obj.AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN(PR, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            ' Each cell is copied to the same row and column in DispRecord, following both bounds
            ' of the returned table; DispRecord cells outside those bounds keep their earlier
            ' contents.
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            TmpPR.MSHFlexGrid1.Focus()
        Else
            ' Clearing and hiding the two combos happen before the call so that the report fills a
            ' blank form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            MSHFlexGrid1.Focus()
        End If
        ' The same value is kept as DispStack and, converted to Integer, used as a row index into
        ' DispRecord.
        DispStack = retval2("1")
        Dim hval As Integer
        Dim arr() As String
        hval = retval2("1")
        ' Column 0 of that row holds fields separated by "|PMS|": field 1 is the column of the
        ' start date and field 2 is the row holding the dates.
        arr = Split(DispRecord(hval, 0), "|PMS|")
        ' For example, "x|PMS|5|PMS|12" gives row 12, and the dates are read from columns 5 and 6
        ' of that row; Val yields 0 if field 2 is not numeric.
        hval = Val(arr(2))
        cdt11 = CDate(DispRecord(hval, arr(1)))
        ' With Option Strict Off, the string field plus 1 is added numerically, so "5" gives
        ' column 6, the end date next to the start date.
        cdt22 = CDate(DispRecord(hval, arr(1) + 1))
        ' The shared range is updated only after both dates are read, so the next report run
        ' starts from the range this report reported.
        cdt1 = cdt11
        cdt2 = cdt22
        ' IIf picks the same form the report was sent to, so the display board is set on the form
        ' that holds the new data.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TmpPR, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the first handler, using as_OutletTraker_290712_Main as the report method.
    ''' </summary>
    Public Sub mnurptExtra_2907_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_2907_1.Click
        Dim RepArray, bb As Object
        On Error Resume Next

        Dim cb As Object
        Dim cdt11, cdt22 As Date
        cdt11 = cdt1
        cdt22 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim PR As New Extra1New
        Dim TmpPR As New Extra1New
        If NewWinFlag > 0 Then
            PR = TmpPR
            retval2 = obj.as_OutletTraker_290712_Main(PR, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            TmpPR.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_OutletTraker_290712_Main(Me, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            MSHFlexGrid1.Focus()
        End If
        ' As in every handler, this reads the date cell only after DispRecord has been refilled
        ' from the result.
        DispStack = retval2("1")
        Dim hval As Integer
        Dim arr() As String
        hval = retval2("1")
        arr = Split(DispRecord(hval, 0), "|PMS|")
        hval = Val(arr(2))
        cdt11 = CDate(DispRecord(hval, arr(1)))
        cdt22 = CDate(DispRecord(hval, arr(1) + 1))
        cdt1 = cdt11
        cdt2 = cdt22
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TmpPR, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, using as_dailysalestracker_290712_Main as the report method.
    ''' </summary>
    Public Sub mnurptExtra_2907_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_2907_2.Click
        Dim RepArray, bb As Object
        On Error Resume Next

        Dim cb As Object
        Dim cdt11, cdt22 As Date
        cdt11 = cdt1
        cdt22 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim PR As New Extra1New
        Dim TmpPR As New Extra1New
        If NewWinFlag > 0 Then
            PR = TmpPR
            retval2 = obj.as_dailysalestracker_290712_Main(PR, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            TmpPR.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_dailysalestracker_290712_Main(Me, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim hval As Integer
        Dim arr() As String
        hval = retval2("1")
        ' The "|PMS|" fields are read from the row named by the returned "1" entry, which the
        ' report must have filled.
        arr = Split(DispRecord(hval, 0), "|PMS|")
        hval = Val(arr(2))
        cdt11 = CDate(DispRecord(hval, arr(1)))
        cdt22 = CDate(DispRecord(hval, arr(1) + 1))
        cdt1 = cdt11
        cdt2 = cdt22
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TmpPR, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, using as_MonthExecutiveProductGroupWiseSummary_Main as the report method.
    ''' </summary>
    Public Sub mnurptExtra_290912_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_290912.Click
        Dim RepArray, bb As Object
        On Error Resume Next

        Dim cb As Object
        Dim cdt11, cdt22 As Date
        cdt11 = cdt1
        cdt22 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim PR As New Extra1New
        Dim TmpPR As New Extra1New
        If NewWinFlag > 0 Then
            PR = TmpPR
            retval2 = obj.as_MonthExecutiveProductGroupWiseSummary_Main(PR, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            TmpPR.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_MonthExecutiveProductGroupWiseSummary_Main(Me, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim hval As Integer
        Dim arr() As String
        hval = retval2("1")
        arr = Split(DispRecord(hval, 0), "|PMS|")
        hval = Val(arr(2))
        cdt11 = CDate(DispRecord(hval, arr(1)))
        cdt22 = CDate(DispRecord(hval, arr(1) + 1))
        cdt1 = cdt11
        cdt2 = cdt22
        ' The target form gets display mode 0, as in the other handlers.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TmpPR, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow, using as_SaleReportInMonthBasis_301111_Main as the report method.
    ''' </summary>
    Public Sub mnurptExtra_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_3.Click
        Dim RepArray, bb As Object
        On Error Resume Next

        Dim cb As Object
        Dim cdt11, cdt22 As Date
        cdt11 = cdt1
        cdt22 = cdt2
        Dim obj As New PmsSmEssNet.PmsSmEssNet

        Dim PR As New Extra1New
        Dim TmpPR As New Extra1New
        If NewWinFlag > 0 Then
            PR = TmpPR
            retval2 = obj.as_SaleReportInMonthBasis_301111_Main(PR, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            TmpPR.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.as_SaleReportInMonthBasis_301111_Main(Me, ADOStrcnn, UseReportDateUniv, cdt11, cdt22, DispStack, DispRecord, LoginOperator)
            RepArray = retval2("2")
            For bb = LBound(RepArray) To UBound(RepArray)
                For cb = LBound(RepArray, 2) To UBound(RepArray, 2)
                    DispRecord(bb, cb) = RepArray(bb, cb)
                Next cb
            Next bb
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim hval As Integer
        Dim arr() As String
        hval = retval2("1")
        arr = Split(DispRecord(hval, 0), "|PMS|")
        hval = Val(arr(2))
        cdt11 = CDate(DispRecord(hval, arr(1)))
        ' The end date comes from the column just after the start date in the same row.
        cdt22 = CDate(DispRecord(hval, arr(1) + 1))
        cdt1 = cdt11
        cdt2 = cdt22
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TmpPR, Me), 0)
    End Sub
End Class
