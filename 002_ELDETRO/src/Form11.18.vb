' Menu handlers on Form11 that run profit, pending-order and rate reports through external report
' objects and show the results in a grid. Each report handler copies the shared dates cdt1/cdt2
' and then branches on NewWinFlag. When NewWinFlag is above zero, the report is drawn into a new
' Form11. Otherwise the current form is cleared, both combos are hidden, and the report is drawn
' here. The returned retval2("2") array is copied cell by cell into DispRecord, and retval2("1")
' becomes the DispStack index. That row's first cell tells which columns hold the report's date
' range, which is written back to cdt1/cdt2 before the display board is reset.
Imports ADODB
Imports Microsoft.Office.Interop
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the pending-order product summary over the cdt1–cdt2 range, following the same
	''' report, copy and date-restore sequence as the other report handlers.
	''' </summary>
	Private Sub mnuanalysisprofitorderinrptproductsummary_Click()
        ' A failing statement is skipped and the next one runs, so later steps may work on values
        ' left over from earlier reports.
        On Error Resume Next
        Dim sentdt1 As Date
        Dim sentdt2 As Date
        Dim Rexp As Object
        ' Local copies are passed to the report call, so cdt1/cdt2 change only at the end, from
        ' what the chosen DispRecord row holds.
        sentdt1 = cdt1
        sentdt2 = cdt2

        Dim DispArray As Object
        Dim vv As Object
        Dim bb As Object
        Dim ArrayTemp() As String = Nothing
        Dim indexxno As Integer = 0
        Dim ob As New Form11
        Dim newob As New Form11
        Dim r As Object
        ' NewWinFlag above zero sends output to newob, and ob is pointed at it; otherwise this
        ' form is cleared and reused.
        If NewWinFlag > 0 Then
            ob = newob
            r = Rexp.ProductPendingOrderSummary_Main(ob, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator)
            retval2 = r
            ' Key "2" of the result holds a two-dimensional array; its own LBound/UBound drive the
            ' copy, so DispRecord must be at least that large in both dimensions.
            DispArray = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            newob.MSHFlexGrid1.Focus()
        Else
            r = Nothing
            ' Form11Clear is called before the report so the grid starts empty when this form is
            ' reused.
            Form11Clear(r)
            Combo1.Visible = False
            Combo2.Visible = False
            r = Rexp.ProductPendingOrderSummary_Main(Me, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator)
            retval2 = r
            DispArray = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is both the new DispStack value and the DispRecord row used below to recover the
        ' date range.
        DispStack = retval2("1")
        indexxno = retval2("1")
        ' The first cell is split on "|PMS|", and the second part is a column number. For example,
        ' "x|PMS|5" gives ArrayTemp(1) = "5".
        ArrayTemp = Split(DispRecord(indexxno, 0), "|PMS|")
        sentdt1 = DispRecord(indexxno, ArrayTemp(1))
        ' With "5", the numeric addition gives column 6, so the start date comes from column 5 and
        ' the end date from column 6.
        sentdt2 = DispRecord(indexxno, ArrayTemp(1) + 1)

        cdt1 = sentdt1
        cdt2 = sentdt2

        ' Runs only after cdt1/cdt2 are restored, resetting this form's display board with mode 0.
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Date-wise product profit report, built with ProfitProductDateWise_Main and the same branch,
    ''' copy and date-restore steps.
    ''' </summary>
    Public Sub mnuanalysisprofitproductdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitproductdatewise.Click
        On Error Resume Next
        Dim sentdt1 As Date
        Dim sentdt2 As Date
        sentdt1 = cdt1
        sentdt2 = cdt2

        ' A new report object is created on each click, so nothing is carried between runs except
        ' through the shared fields passed in.
        Dim ess As New PmsEssReportNet.ReportEssNet
        Dim ob As New Form11
        Dim newob As New Form11
        Dim vv As Object
        Dim bb As Object
        If NewWinFlag > 0 Then
            ob = newob
            retval2 = ess.ProfitProductDateWise_Main(ob, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            newob.MSHFlexGrid1.Focus()
        Else
            Dim r As Object = Nothing
            Form11Clear(r)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ess.ProfitProductDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ' The stack index from key "1" is converted to Integer to pick the DispRecord row.
        Dim indexxno As Integer = retval2("1")
        Dim ArrayTemp() As String = Split(DispRecord(indexxno, 0), "|PMS|")
        sentdt1 = DispRecord(indexxno, ArrayTemp(1))
        sentdt2 = DispRecord(indexxno, ArrayTemp(1) + 1)
        cdt1 = sentdt1
        cdt2 = sentdt2
        JK_SettingDisplayBoard(Me, 0)

	End Sub
    ''' <summary>
    ''' Product-wise profit report, built with ProfitProductWise_Main and the same flow as the
    ''' date-wise handler.
    ''' </summary>
    Public Sub mnuanalysisprofitproductwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitproductwise.Click
        On Error Resume Next
        Dim sentdt1 As Date
        Dim sentdt2 As Date
        sentdt1 = cdt1
        sentdt2 = cdt2

        Dim ess As New PmsEssReportNet.ReportEssNet
        Dim ob As New Form11
        Dim newob As New Form11
        Dim vv As Object
        Dim bb As Object
        If NewWinFlag > 0 Then
            ob = newob
            retval2 = ess.ProfitProductWise_Main(ob, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            newob.MSHFlexGrid1.Focus()
        Else
            Dim r As Object = Nothing
            Form11Clear(r)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ess.ProfitProductWise_Main(Me, ADOStrcnn, UseReportDateUniv, sentdt1, sentdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim indexxno As Integer = retval2("1")
        ' The date columns come from the report's own row header, so the range shown can differ
        ' from what was passed in.
        Dim ArrayTemp() As String = Split(DispRecord(indexxno, 0), "|PMS|")
        sentdt1 = DispRecord(indexxno, ArrayTemp(1))
        sentdt2 = DispRecord(indexxno, ArrayTemp(1) + 1)
        cdt1 = sentdt1
        cdt2 = sentdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
	''' <summary>
	''' Shows Combo1 and fills it with one entry per record whose accounttype is 1.
	''' </summary>
	Private Sub mnuanalysisrateparty_Click()
        On Error Resume Next
        Dim rs As Object
        Dim typ As Object = 1154
        Combo1.Visible = True
        ' Moving to the first record only when RecordCount is above zero lets an empty set skip
        ' the loop.
        If rs.RecordCount > 0 Then rs.MoveFirst()
        Combo1.Items.Clear()
        Do While rs.EOF = False
            If rs.Fields("accounttype").value = 1 Then
                ' Each entry is the name, four spaces, then the code. Str adds a leading space
                ' that the trims remove, and Val turns it back into a number, so code 42 gives
                ' "Name    42".
                Combo1.Items.Add(rs.Fields("pname").value & "    " & Val(LTrim(RTrim(Str(rs.Fields("pcode").value)))))
            End If
            rs.MoveNext()
        Loop
        Combo1.Focus()

	End Sub
	''' <summary>
	''' Only clears the form and hides both combos; no report is run.
	''' </summary>
	Private Sub mnuanalysisrateratediff_Click()
        On Error Resume Next
		Dim r As Object = Nothing
		Form11Clear(r)
		Combo1.Visible = False
		Combo2.Visible = False

	End Sub
	''' <summary>
	''' Only clears the form and hides both combos, like the rate-difference handler.
	''' </summary>
	Private Sub mnuanalysisratesalediff_Click()
        On Error Resume Next
		Dim r As Object = Nothing
		Form11Clear(r)
		Combo1.Visible = False
		Combo2.Visible = False
	End Sub
    ''' <summary>
    ''' Rate list report from a second report library, following the same branch, copy and
    ''' date-restore sequence.
    ''' </summary>
    Public Sub mnuanalysisrate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisrate.Click
        On Error Resume Next
        Dim sentdt1 As Date
        Dim sentdt2 As Date
        sentdt1 = cdt1
        sentdt2 = cdt2

        Dim ess As New PmsEssReport2Net.ReportEssReport2Net
        Dim ob As New Form11
        Dim newob As New Form11
        Dim vv As Object
        Dim bb As Object
        If NewWinFlag > 0 Then
            ob = newob
            ' cdt1/cdt2 are passed directly here; they still equal sentdt1/sentdt2 because nothing
            ' has changed them yet.
            retval2 = ess.Form11RateList_Main(ob, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            newob.MSHFlexGrid1.Focus()

        Else
            Dim r As Object = Nothing
            Form11Clear(r)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ess.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 0)
            Dim DispArray As Object = retval2("2")
            For vv = LBound(DispArray, 1) To UBound(DispArray, 1)
                For bb = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(vv, bb) = DispArray(vv, bb)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim indexxno As Integer = retval2("1")
        ' Same "|PMS|" lookup as the other handlers: the column number after the marker and the
        ' next column give the start and end dates.
        Dim ArrayTemp() As String = Split(DispRecord(indexxno, 0), "|PMS|")
        sentdt1 = DispRecord(indexxno, ArrayTemp(1))
        sentdt2 = DispRecord(indexxno, ArrayTemp(1) + 1)
        cdt1 = sentdt1
        cdt2 = sentdt2
        ' The display board is reset only after the dates are written back, matching the order in
        ' the other report handlers.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
