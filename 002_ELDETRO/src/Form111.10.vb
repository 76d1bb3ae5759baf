' Management report menus on this form call a PmsMGTReportNet4 object and load what it returns
' into the shared display grid. Each report handler takes the same path: it copies the shared
' range cdt1/cdt2, calls a report routine with the connection string, dates, dispstack and
' DispRecord, and copies the returned two-dimensional array back into DispRecord. It then takes
' the new stack position from the result, reads the next date range from that row, and redraws the
' board. NewWinFlag decides whether the report is handed a fresh Form111 or this form after
' clearing it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

	Sub mnumgtcriticalprodasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalprodasm.Click
        ' Any statement that raises is skipped and execution goes on to the next line, so a failed
        ' report call or an out-of-range index never stops the handler. Later steps then use
        ' whatever the variables already held.
        On Error Resume Next
        Dim retarr As Object
        Dim j As Object
        Dim k As Object
        Dim tempcdt1 As Date
        Dim tempcdt2 As Date
        Dim Tobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim bd1 As New Form111
        Dim bd2 As New Form111

        ' The report works on local copies of the range. The shared cdt1 and cdt2 are written only
        ' at the end, from the row the report leaves current.
        tempcdt1 = cdt1
        tempcdt2 = cdt2
        ' A positive NewWinFlag sends the report to a new Form111 instance and leaves this form's
        ' controls untouched. Otherwise this form is cleared and used.
        If NewWinFlag > 0 Then
            ' After this assignment bd1 and bd2 are the same instance, so the grid focused below
            ' belongs to the form the report was given.
            bd1 = bd2
            retval2 = Tobj.AsmSaleReportProd_Main(bd1, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' The entry keyed "2" holds the result table and the entry keyed "1" holds the row
            ' index read below.
            retarr = retval2("2")
            ' The bounds come from retarr, so DispRecord must be at least as large in both
            ' dimensions. Cells outside retarr's range keep their old values.
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            bd2.MSHFlexGrid1.Focus()
        Else
            ' Clearing and hiding both combo boxes happen before the call, so the report fills an
            ' empty grid.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Tobj.AsmSaleReportProd_Main(Me, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If 'For Parking 

        ' dispstack and k1 get the same value, which is the DispRecord row that holds the range
        ' for the next step.
        dispstack = retval2("1")

        '''''''''''''''''''''''''''''''''''
        Dim k1 As Integer
        Dim temparr() As String
        k1 = retval2("1")
        ' Field 1 of column 0, split on "|PMS|", is a column number. For example, if the cell
        ' reads "x|PMS|3", column 3 gives the start date and column 4 gives the end date.
        temparr = Split(DispRecord(k1, 0), "|PMS|")
        tempcdt1 = DispRecord(k1, temparr(1))
        tempcdt2 = DispRecord(k1, CDbl(temparr(1)) + 1)
        ' The range is written back to the shared fields only after both dates are read, so the
        ' next report handler starts from them.
        cdt1 = tempcdt1
        cdt2 = tempcdt2
        Call JK_SettingDisplayBoard(Me, 0) 'Text(h,r,c) = DispRecord(r,c - 1)
        '''''''''''''''''''''''''''''''''''

    End Sub
	
	''' <summary>
	''' Runs the DSM report the same way as the ASM handler, through DsmSaleReportNew_Main, with the
	''' same arguments.
	''' </summary>
	Sub mnumgtcriticalproddsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalproddsm.Click
        On Error Resume Next
        Dim retarr As Object
        Dim j As Object
        Dim k As Object
        Dim tempcdt1 As Date
        Dim tempcdt2 As Date
        Dim Tobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim bd1 As New Form111
        Dim bd2 As New Form111

        tempcdt1 = cdt1
        tempcdt2 = cdt2
        ' Same split as above: either a new form that skips clearing, or this form cleared first.
        If NewWinFlag > 0 Then
            bd1 = bd2
            retval2 = Tobj.DsmSaleReportNew_Main(bd1, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            ' Copies the returned table cell by cell into DispRecord over retarr's own bounds.
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            bd2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Tobj.DsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If 'For Parking 

        dispstack = retval2("1")

        '''''''''''''''''''''''''''''''''''
        Dim k1 As Integer
        Dim temparr() As String
        ' The row index in the entry keyed "1" also picks the row whose column 0 names the date
        ' columns.
        k1 = retval2("1")
        temparr = Split(DispRecord(k1, 0), "|PMS|")
        tempcdt1 = DispRecord(k1, temparr(1))
        ' The end date always sits one column to the right of the start date named in column 0.
        tempcdt2 = DispRecord(k1, CDbl(temparr(1)) + 1)
        cdt1 = tempcdt1
        cdt2 = tempcdt2
        Call JK_SettingDisplayBoard(Me, 0) 'Text(h,r,c) = DispRecord(r,c - 1)
        '''''''''''''''''''''''''''''''''''


    End Sub

	''' <summary>
	''' Runs the MSR report through MsrSaleReportNew_main, following the same call, copy and redraw
	''' sequence as the handlers above.
	''' </summary>
	Sub mnumgtcriticalprodmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalprodmsr.Click
        On Error Resume Next
        Dim retarr As Object
        Dim j As Object
        Dim k As Object
        Dim tempcdt1 As Date
        Dim tempcdt2 As Date
        Dim Tobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim bd1 As New Form111
        Dim bd2 As New Form111

        tempcdt1 = cdt1
        tempcdt2 = cdt2
        If NewWinFlag > 0 Then
            bd1 = bd2
            ' The arguments match the other report calls: connection, date flag, date range, stack
            ' position, record table and operator, then two empty strings and a zero.
            retval2 = Tobj.MsrSaleReportNew_main(bd1, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            bd2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Tobj.MsrSaleReportNew_main(Me, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If 'For Parking 

        ' Whatever row the report selected becomes the current stack position for later handlers.
        dispstack = retval2("1")

        '''''''''''''''''''''''''''''''''''
        Dim k1 As Integer
        Dim temparr() As String
        k1 = retval2("1")
        ' If column 0 of that row lacks the "|PMS|" separator, temparr(1) raises. The error is
        ' skipped, so the dates below are not reassigned from this row.
        temparr = Split(DispRecord(k1, 0), "|PMS|")
        tempcdt1 = DispRecord(k1, temparr(1))
        tempcdt2 = DispRecord(k1, CDbl(temparr(1)) + 1)
        cdt1 = tempcdt1
        cdt2 = tempcdt2
        Call JK_SettingDisplayBoard(Me, 0) 'Text(h,r,c) = DispRecord(r,c - 1)
        '''''''''''''''''''''''''''''''''''


    End Sub

	''' <summary>
	''' Runs the RSM report through RsmSaleReportProd_Main, with the same branching on NewWinFlag as
	''' the other report handlers.
	''' </summary>
	Sub mnumgtcriticalprodrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalprodrsm.Click
        On Error Resume Next
        Dim retarr As Object
        Dim j As Object
        Dim k As Object
        Dim tempcdt1 As Date
        Dim tempcdt2 As Date
        Dim Tobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim bd1 As New Form111
        Dim bd2 As New Form111

        tempcdt1 = cdt1
        tempcdt2 = cdt2
        If NewWinFlag > 0 Then
            bd1 = bd2
            ' In the new-window case the report gets the new form, but the final redraw still
            ' targets this form.
            retval2 = Tobj.RsmSaleReportProd_Main(bd1, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            bd2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Tobj.RsmSaleReportProd_Main(Me, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If 'For Parking 

        dispstack = retval2("1")

        '''''''''''''''''''''''''''''''''''
        Dim k1 As Integer
        Dim temparr() As String
        ' The copied table already holds this row, so the split below reads freshly returned data.
        k1 = retval2("1")
        temparr = Split(DispRecord(k1, 0), "|PMS|")
        tempcdt1 = DispRecord(k1, temparr(1))
        tempcdt2 = DispRecord(k1, CDbl(temparr(1)) + 1)
        cdt1 = tempcdt1
        cdt2 = tempcdt2
        ' The board is redrawn from the updated DispRecord in both branches.
        Call JK_SettingDisplayBoard(Me, 0) 'Text(h,r,c) = DispRecord(r,c - 1)
        '''''''''''''''''''''''''''''''''''


    End Sub
	''' <summary>
	''' Each of these four handlers clears the form and hides both combo boxes without running a
	''' report or changing the date range.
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
    ''' Runs the combined listing through listing_Main. Unlike the four report calls, it passes one
    ''' extra trailing zero.
    ''' </summary>
    Sub mnumgtlistall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtlistall.Click
        On Error Resume Next
        Dim retarr As Object
        Dim j As Object
        Dim k As Object
        Dim tempcdt1 As Date
        Dim tempcdt2 As Date
        Dim Tobj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim bd1 As New Form111
        Dim bd2 As New Form111
        ' The current shared range seeds the listing, and the range read afterwards from its
        ' result replaces it.
        tempcdt1 = cdt1
        tempcdt2 = cdt2
        If NewWinFlag > 0 Then
            bd1 = bd2
            ' The listing routine gets the same connection, date and display-state arguments as
            ' the report handlers.
            retval2 = Tobj.listing_Main(bd1, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0, 0)
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            bd2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Tobj.listing_Main(Me, ADOStrcnn, UseReportDateUniv, tempcdt1, tempcdt2, dispstack, DispRecord, LoginOperator, "", "", 0, 0)
            ' The result is taken from the entry keyed "2", as in every other handler, and copied
            ' over DispRecord.
            retarr = retval2("2")
            For j = LBound(retarr, 1) To UBound(retarr, 1)
                For k = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(j, k) = retarr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If 'For Parking 

        ' The position from the entry keyed "1" is kept both in dispstack and, below, as the row
        ' for the date lookup.
        dispstack = retval2("1")

        '''''''''''''''''''''''''''''''''''
        Dim k1 As Integer
        Dim temparr() As String
        k1 = retval2("1")
        temparr = Split(DispRecord(k1, 0), "|PMS|")
        ' The date columns come from the row's own column-0 entry, so each listing row can name
        ' where its dates are stored.
        tempcdt1 = DispRecord(k1, temparr(1))
        tempcdt2 = DispRecord(k1, CDbl(temparr(1)) + 1)
        cdt1 = tempcdt1
        cdt2 = tempcdt2
        Call JK_SettingDisplayBoard(Me, 0) 'Text(h,r,c) = DispRecord(r,c - 1)
        '''''''''''''''''''''''''''''''''''


    End Sub


End Class
