' Menu handlers that run management reports over the date range kept in cdt1 and cdt2, and show
' the rows on a grid form. Each handler creates a PmsMGTReportNet4 report object and passes it a
' Form111 target, the connection string, the operator and the shared dispstack/DispRecord buffers.
' When NewWinFlag is above zero, the target is a freshly created Form111. Otherwise, this form is
' cleared, its two combos are hidden, and it becomes the target. Most handlers then copy the
' returned array into DispRecord, read the row index and date columns back from it into cdt1/cdt2,
' and refresh the display board on Me.
Option Strict Off
Option Explicit On
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
	''' <summary>
	''' Runs the MSR-wise sale/credit report. Under On Error Resume Next, a failing statement is
	''' skipped and execution continues with the next one, so a failure midway leaves DispRecord,
	''' dispstack and cdt1/cdt2 partly updated rather than raising.
	''' </summary>
	Public Sub mnumgtcriticalmsranalmsrsalecredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrsalecredit.Click
		On Error Resume Next
		Dim temp As Object
		Dim i, j As Object
		Dim ADate1, ADate2 As Date
		' The report reads its period from the shared cdt1/cdt2 pair, so the range chosen by an
		' earlier report carries into this one.
		ADate1 = cdt1
		ADate2 = cdt2
		Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim FRMOBJ As New Form111
		Dim FRMOBJ2 As New Form111

        Dim strSplit() As String
        Dim dispsn As Integer
		If NewWinFlag > 0 Then
			
			' After this assignment FRMOBJ and FRMOBJ2 are the same new instance, so the report
			' draws into the form whose grid gets focus below.
			FRMOBJ = FRMOBJ2
            ' retval2 is read by string key: "2" holds a two-dimensional array of display rows,
            ' and "1" holds the row number of the display just produced.
            retval2 = clsMgtReport.Sk_MSRWiseSaleCredit_100210_Main(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
			temp = retval2.Item("2")
			' The loops take their bounds from temp itself, so DispRecord must already be at least
			' as large in both dimensions. Cells of DispRecord outside temp's bounds keep their
			' old contents.
			For i = LBound(temp, 1) To UBound(temp, 1)
				For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
				Next 
			Next 
			FRMOBJ2.MSHFlexGrid1.Focus()
			
		Else
			' Clearing and hiding the combos happens before the report call, so the report starts
			' from an empty form.
			Form111Clear()

			Combo1.Visible = False
			Combo2.Visible = False
            retval2 = clsMgtReport.Sk_MSRWiseSaleCredit_100210_Main(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
			
			temp = retval2.Item("2")
			
			For i = LBound(temp, 1) To UBound(temp, 1)
				For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
				Next 
			Next 
			MSHFlexGrid1.Focus()
			
		End If
		' The same key "1" value feeds both dispstack (the current stack position for later
		' reports) and dispsn (the row whose layout is decoded next).
		dispstack = retval2.Item("1")
        dispsn = retval2.Item("1")

        ' Column 0 of that row is "|PMS|"-delimited, and its second field is the column holding
        ' the start date. For example, "r|PMS|7" gives strSplit(1) = "7".
        strSplit = Split(DispRecord(dispsn, 0), "|PMS|")
        ADate1 = DispRecord(dispsn, strSplit(1))
        ' With Option Strict Off, "7" + 1 is numeric addition, giving column 8. So the end date
        ' sits in the column right after the start date, and both are stored back as the new
        ' shared range.
        ADate2 = DispRecord(dispsn, strSplit(1) + 1)
		cdt1 = ADate1
		cdt2 = ADate2
        ' Refreshes the display board on this form with argument 0, in both branches, even when
        ' the report went to the new instance.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Runs the MSR target sale analysis. The flow matches the sale/credit handler, including the
    ''' copy of key "2" into DispRecord and reading the date range from the row named by key "1".
    ''' </summary>
    Public Sub mnumgtcriticalmsranalmsrtarget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrTarget.Click
        On Error Resume Next
        Dim temp As Object
        Dim i, j As Object
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111

        Dim strSplit() As String
        Dim dispsn As Integer
        If NewWinFlag > 0 Then

            FRMOBJ = FRMOBJ2
            retval2 = clsMgtReport.Sk_MSRTgtSaleAnalysis_100210_Main(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
            temp = retval2.Item("2")
            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            FRMOBJ2.MSHFlexGrid1.Focus()

        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsMgtReport.Sk_MSRTgtSaleAnalysis_100210_Main(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)

            temp = retval2.Item("2")

            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        ' The row index comes back as an Object and is converted to Integer here. dispstack keeps
        ' the unconverted value.
        dispsn = retval2.Item("1")

        strSplit = Split(DispRecord(dispsn, 0), "|PMS|")
        ADate1 = DispRecord(dispsn, strSplit(1))
        ADate2 = DispRecord(dispsn, strSplit(1) + 1)
        cdt1 = ADate1
        cdt2 = ADate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Runs the MSR-wise sale versus target report through SK_MSRWiseSalevsTarget_100210_Main, with
    ''' the same branching, copy and date read-back as the handlers above.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalmsrTargetAch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrTargetAch.Click
        On Error Resume Next
        Dim temp As Object
        Dim i, j As Object
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111

        Dim strSplit() As String
        Dim dispsn As Integer
        If NewWinFlag > 0 Then

            FRMOBJ = FRMOBJ2
            retval2 = clsMgtReport.SK_MSRWiseSalevsTarget_100210_Main(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
            temp = retval2.Item("2")
            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            FRMOBJ2.MSHFlexGrid1.Focus()

        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsMgtReport.SK_MSRWiseSalevsTarget_100210_Main(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)

            temp = retval2.Item("2")

            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        dispsn = retval2.Item("1")

        strSplit = Split(DispRecord(dispsn, 0), "|PMS|")
        ' strSplit(1) is a string used as an array index, so it is converted to a number
        ' implicitly. A row whose column 0 lacks the separator makes strSplit(1) fail, and the
        ' error is skipped.
        ADate1 = DispRecord(dispsn, strSplit(1))
        ADate2 = DispRecord(dispsn, strSplit(1) + 1)
        cdt1 = ADate1
        cdt2 = ADate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Runs the projection report with the same target choice, copy into DispRecord and date
    ''' read-back as the other MSR reports.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalprojection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalprojection.Click
        On Error Resume Next
        Dim temp As Object
        Dim i, j As Object
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111

        Dim strSplit() As String
        Dim dispsn As Integer
        If NewWinFlag > 0 Then

            FRMOBJ = FRMOBJ2
            retval2 = clsMgtReport.Sk_PROJECTIONREPORT_100210_Main(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
            temp = retval2.Item("2")
            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            FRMOBJ2.MSHFlexGrid1.Focus()

        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsMgtReport.Sk_PROJECTIONREPORT_100210_Main(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)

            temp = retval2.Item("2")

            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        dispsn = retval2.Item("1")

        strSplit = Split(DispRecord(dispsn, 0), "|PMS|")
        ADate1 = DispRecord(dispsn, strSplit(1))
        ADate2 = DispRecord(dispsn, strSplit(1) + 1)
        cdt1 = ADate1
        cdt2 = ADate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Runs the ratio analysis. Unlike the reports above, no collection is returned, so DispRecord
    ''' is not copied and no row is decoded. The trailing "", "" and 0 are passed as fixed values.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalratio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalratio.Click
        On Error Resume Next
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111
        If NewWinFlag > 0 Then
            FRMOBJ = FRMOBJ2
            clsMgtReport.Sk_RatioAnalysis_100210(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            FRMOBJ2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            clsMgtReport.Sk_RatioAnalysis_100210(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' Whatever ADate1/ADate2 hold after the call is stored back as the shared range. If the
        ' report leaves them unchanged, the range stays as it was.
        cdt1 = ADate1
        cdt2 = ADate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' The ASM variant of the ratio analysis. It takes no event arguments and carries no Handles
    ''' clause, unlike the other handlers here. Otherwise it follows the ratio handler step for
    ''' step.
    ''' </summary>
    Private Sub mnumgtcriticalmsranalratioasm_Click()
        On Error Resume Next
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111
        If NewWinFlag > 0 Then
            FRMOBJ = FRMOBJ2
            clsMgtReport.Sk_ASMRatioAnalysis_100210(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            FRMOBJ2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            clsMgtReport.Sk_ASMRatioAnalysis_100210(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' As with the ratio report, cdt1/cdt2 are rewritten from the local copies, not decoded
        ' from DispRecord.
        cdt1 = ADate1
        cdt2 = ADate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the MSR salary/expense report. The flow matches the other collection-returning reports.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalsalary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalsalary.Click
        On Error Resume Next
        Dim temp As Object
        Dim i, j As Object
        Dim ADate1, ADate2 As Date
        ADate1 = cdt1
        ADate2 = cdt2
        Dim clsMgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim FRMOBJ As New Form111
        Dim FRMOBJ2 As New Form111

        Dim strSplit() As String
        Dim dispsn As Integer
        If NewWinFlag > 0 Then

            FRMOBJ = FRMOBJ2
            retval2 = clsMgtReport.Sk_MSRSALEXP_100210_Main(FRMOBJ, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)
            temp = retval2.Item("2")
            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            FRMOBJ2.MSHFlexGrid1.Focus()

        Else
            Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsMgtReport.Sk_MSRSALEXP_100210_Main(Me, ADOStrcnn, UseReportDateUniv, ADate1, ADate2, dispstack, DispRecord, LoginOperator)

            temp = retval2.Item("2")

            For i = LBound(temp, 1) To UBound(temp, 1)
                For j = LBound(temp, 2) To UBound(temp, 2)
                    DispRecord(i, j) = temp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        dispsn = retval2.Item("1")

        ' The date columns come from the displayed row itself. Because of this, a report whose
        ' rows place the dates elsewhere still yields the right range, as long as column 0 names
        ' the start column.
        strSplit = Split(DispRecord(dispsn, 0), "|PMS|")
        ADate1 = DispRecord(dispsn, strSplit(1))
        ADate2 = DispRecord(dispsn, strSplit(1) + 1)
        cdt1 = ADate1
        cdt2 = ADate2
        ' The refresh comes last so the board reflects the updated DispRecord and dates.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
