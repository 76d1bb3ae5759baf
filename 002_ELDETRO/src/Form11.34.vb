' Menu handlers that each run one stock report through a report library and then record the date
' range the report used. Every handler calls a library method with the form, the connection
' string, the current dates (taken from cdt1 and cdt2) and the shared DispStack and DispRecord
' state. It copies the returned grid, element "2", into DispRecord and takes the record number
' from element "1". It then reads the new start and end dates out of that record and stores them
' back in cdt1 and cdt2. Finally it refreshes the display board.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports PmsEssReportNet
Imports PmsEssReport2Net

Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs the group-company date-wise sales and stock statement, passing the rsr and rsc
	''' variables and WArea, which the other handlers here do not pass.
	''' </summary>
	Public Sub mnurptstockallbankreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbankreport.Click
		' Any failing statement, such as a missing key in retval2 or a bad index into DispRecord,
		' is skipped and the handler carries on with the next line.
		On Error Resume Next
		' Local copies of the shared dates; they are overwritten below with the dates read back
		' from the report record.
		Dim dts As Date = cdt1
		Dim dte As Date = cdt2
		Dim A As ReportEssNet
		A = New ReportEssNet
		Dim ff As Form11 = New Form11
		Dim ff2 As Form11 = New Form11
        Dim arr() As String
        Dim rno As Integer
        Dim rs, i, j As Object
        Dim rsr As Object
        Dim rsc As Object

		' A positive NewWinFlag sends the report to a new Form11 instance, while zero or below
		' clears this form and reuses it.
		If NewWinFlag > 0 Then

			' ff and ff2 now point to the same new form, so the grid that gets focus is the form
			' the report was drawn on.
			ff = ff2
			retval2 = A.SalesStockStatementGroupCompanyDateWise(ff, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, rsr, rsc, 0, WArea)
			rs = retval2("2")

			' Copies the returned two-dimensional array into DispRecord cell by cell over its own
			' bounds in both dimensions, so DispRecord must be at least that large.
			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			ff2.MSHFlexGrid1.Focus()
		Else

			' Clears this form and hides both combo boxes before the report is drawn onto it.
			Form11Clear(Nothing)


			Me.Combo1.Visible = False
			Me.Combo2.Visible = False

			retval2 = A.SalesStockStatementGroupCompanyDateWise(Me, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, rsr, rsc, 0, WArea)

			rs = retval2("2")

			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			Me.MSHFlexGrid1.Focus()
		End If

		' Element "1" serves both as the new DispStack value and as the row of DispRecord that
		' holds this report's settings.
		DispStack = retval2("1")
        rno = retval2("1")
				

		' Column 0 of the record holds a "|PMS|"-delimited string whose second field is the column
		' number where the dates start. For example, "x|PMS|5" gives arr(1) = "5".
		arr = Split(DispRecord(rno, 0), "|PMS|")
		dts = DispRecord(rno, arr(1))
		' With Option Strict Off, "5" + 1 is numeric addition giving 6, so the end date comes from
		' the column after the start date.
		dte = DispRecord(rno, arr(1) + 1)
		' Writes the dates back to the shared values, so the next report opened starts from this
		' range.
		cdt1 = dts
		cdt2 = dte
		' Refreshes the display board for this form once the shared state has been updated.
		JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

	''' <summary>
	''' Runs the batch stock status report for all items, using the same flow as the handler above
	''' without the extra record arguments.
	''' </summary>
	Public Sub mnurptstockallbatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbatch.Click
		On Error Resume Next
		Dim dts As Date = cdt1
		Dim dte As Date = cdt2
		Dim A As ReportEssNet
		A = New ReportEssNet
		Dim ff As Form11 = New Form11
		Dim ff2 As Form11 = New Form11
        Dim arr() As String
        Dim rno As Integer
        Dim rs, i, j As Object
        Dim rsr As Object
        Dim rsc As Object

		If NewWinFlag > 0 Then

			' Here ff is the first new form and is not assigned from ff2. The report goes to ff
			' while focus goes to ff2's grid.
			retval2 = A.StockStatusBatAll(ff, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)

			rs = retval2("2")

			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			ff2.MSHFlexGrid1.Focus()
		Else

			Form11Clear(Nothing)


			Me.Combo1.Visible = False
			Me.Combo2.Visible = False

			retval2 = A.StockStatusBatAll(Me, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)

			rs = retval2("2")

			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			Me.MSHFlexGrid1.Focus()
		End If

		DispStack = retval2("1")
        rno = retval2("1")


		arr = Split(DispRecord(rno, 0), "|PMS|")
		dts = DispRecord(rno, arr(1))
		dte = DispRecord(rno, arr(1) + 1)
		cdt1 = dts
		cdt2 = dte
		JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

	''' <summary>
	''' Runs the stock status evaluation report, following the same window choice, copy and date
	''' read-back steps.
	''' </summary>
	Public Sub mnurptstockallbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbatchwise.Click
		On Error Resume Next
		Dim dts As Date = cdt1
		Dim dte As Date = cdt2
		Dim A As ReportEssNet
		A = New ReportEssNet
		Dim ff As Form11 = New Form11
		Dim ff2 As Form11 = New Form11
        Dim arr() As String
        Dim rno As Integer
        Dim rs, i, j As Object
        Dim rsr As Object
        Dim rsc As Object

		If NewWinFlag > 0 Then

			ff = ff2
			retval2 = A.StockStatusEvaluation(ff, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)

			rs = retval2("2")

			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			ff2.MSHFlexGrid1.Focus()
		Else

			Form11Clear(Nothing)


			Me.Combo1.Visible = False
			Me.Combo2.Visible = False

			retval2 = A.StockStatusEvaluation(Me, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)

			rs = retval2("2")

			For i = LBound(rs, 1) To UBound(rs, 1) Step +1
				For j = LBound(rs, 2) To UBound(rs, 2) Step +1
					DispRecord(i, j) = rs(i, j)
				Next j
			Next i

			Me.MSHFlexGrid1.Focus()
		End If

		DispStack = retval2("1")
        rno = retval2("1")


		arr = Split(DispRecord(rno, 0), "|PMS|")
		dts = DispRecord(rno, arr(1))
		dte = DispRecord(rno, arr(1) + 1)
		cdt1 = dts
		cdt2 = dte
		JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

	''' <summary>
	''' Runs the batch-only stock status report from the second report library.
	''' </summary>
	Public Sub mnurptstockallonlybatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallonlybatch.Click
		On Error Resume Next
        Dim dts As Date = cdt1
        Dim dte As Date = cdt2

		Dim A As ReportEssReport2Net
		A = New ReportEssReport2Net
        Dim arr() As String
        Dim rno As Integer
        Dim rs, i, j As Object
        Dim rsr As Object
        Dim rsc As Object

        Dim ff As Form11 = New Form11
        Dim ff2 As Form11 = New Form11
        If NewWinFlag > 0 Then

            ff = ff2
            ' Passes cdt1 and cdt2 directly rather than the local copies; the values are the same
            ' at this point.
            retval2 = A.StockStatusBatAllOnlyBatch_Main(ff, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            rs = retval2("2")
            For i = LBound(rs, 1) To UBound(rs, 1) Step +1
                For j = LBound(rs, 2) To UBound(rs, 2) Step +1
                    DispRecord(i, j) = rs(i, j)
                Next j
            Next i

            ff2.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = A.StockStatusBatAllOnlyBatch_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            rs = retval2("2")
            For i = LBound(rs, 1) To UBound(rs, 1) Step +1
                For j = LBound(rs, 2) To UBound(rs, 2) Step +1
                    DispRecord(i, j) = rs(i, j)
                Next j
            Next i

            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        rno = retval2("1")

        ' Reads the date columns the same way as the other handlers, using the record number
        ' returned in element "1".
        arr = Split(DispRecord(rno, 0), "|PMS|")
        dts = DispRecord(rno, arr(1))
        dte = DispRecord(rno, arr(1) + 1)
        cdt1 = dts
        cdt2 = dte

        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs the stock status evaluation report without batch detail, following the same flow as the
    ''' other handlers.
    ''' </summary>
    Public Sub mnurptstockallwithoutbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallwithoutbatchwise.Click
        On Error Resume Next
        Dim dts As Date = cdt1
        Dim dte As Date = cdt2
        Dim A As ReportEssNet
        A = New ReportEssNet
        Dim ff As Form11 = New Form11
        Dim ff2 As Form11 = New Form11
        Dim arr() As String
        Dim rno As Integer
        Dim rs, i, j As Object
        Dim rsr As Object
        Dim rsc As Object

        If NewWinFlag > 0 Then

            ff = ff2
            retval2 = A.StockStatusEvaluationWithOutBatch_Main(ff, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)
            rs = retval2("2")

            For i = LBound(rs, 1) To UBound(rs, 1) Step +1
                For j = LBound(rs, 2) To UBound(rs, 2) Step +1
                    DispRecord(i, j) = rs(i, j)
                Next j
            Next i

            ff2.MSHFlexGrid1.Focus()
        Else

            Form11Clear(Nothing)


            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = A.StockStatusEvaluationWithOutBatch_Main(Me, ADOStrcnn, UseReportDateUniv, dts, dte, DispStack, DispRecord, LoginOperator, "", "", 0)
            rs = retval2("2")

            For i = LBound(rs, 1) To UBound(rs, 1) Step +1
                For j = LBound(rs, 2) To UBound(rs, 2) Step +1
                    DispRecord(i, j) = rs(i, j)
                Next j
            Next i

            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        rno = retval2("1")

        ' The record row comes from element "1" and the date column from the second field of
        ' column 0.
        arr = Split(DispRecord(rno, 0), "|PMS|")
        dts = DispRecord(rno, arr(1))
        dte = DispRecord(rno, arr(1) + 1)
        cdt1 = dts
        cdt2 = dte


        ' The display board is refreshed on this form even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
    End Sub

End Class
