' Runs five reports from menu clicks, each handler following the same sequence with a different
' PmsSmEssNet report routine. A handler takes the shared period from pms.cDt1 and pms.cdt2 and
' runs the report either into a newly created Extra1 form or into this one. It then copies the
' returned two-dimensional result into pms.DispRecord and stores the new stack position in
' pms.DispStack. Finally it reads the report's own from and to dates back out of DispRecord into
' pms.cDt1 and pms.cdt2 and refreshes the display board, so the next report starts from the period
' this one used.
Option Strict Off
Option Explicit On

Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Runs SK_SaleReportCompHqrPartyDetail_MAIN; the four handlers below repeat this sequence step
	''' for step, differing only in which report routine they call.
	''' </summary>
	Public Sub mnurptotherreportsaledetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportsaledetail.Click
		
		' With On Error Resume Next any statement that raises an error is skipped and the handler
		' carries on, so a failed report call still reaches the later steps with whatever
		' pms.retval2 and pms.DispRecord then hold.
		On Error Resume Next
		
		Dim SD_fromdate, SD_Todate As Date
		Dim i, j As Object
		Dim retval As Object
		' The period comes from the shared pms dates, which the end of this handler overwrites.
		SD_fromdate = pms.cDt1
		SD_Todate = pms.cdt2
		Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
		Dim ShowResultNewForm As New Extra1
		Dim NewForm As New Extra1
        ' When NewWinFlag is above zero the report is drawn into a new Extra1 form and this form's
        ' grid and combo boxes are left as they are; otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then

            ShowResultNewForm = NewForm
            pms.retval2 = PmsSmEssNet.SK_SaleReportCompHqrPartyDetail_MAIN(ShowResultNewForm, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" of the result is a two-dimensional array; every cell between its lower and
            ' upper bounds in both dimensions is copied into pms.DispRecord at the same indices,
            ' so DispRecord must already span those indices.
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            NewForm.MSHFlexGrid1.Focus()
        Else
            ' Clearing first and hiding both combo boxes keeps controls from an earlier report out
            ' of this one's view.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.SK_SaleReportCompHqrPartyDetail_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()

        End If
        ' Item "1" is an index into DispRecord, kept as the current stack position for the display
        ' board.
        pms.DispStack = pms.retval2.Item("1")


        Dim FromTo() As String
        Dim FromToPtr As Integer
        FromToPtr = pms.retval2.Item("1")
        ' Column 0 of that record is a "|PMS|"-separated string: part 2 gives the row holding the
        ' period and part 1 its from-date column, with the to-date in the next column. For
        ' example, parts 1 and 2 of "4" and "7" read DispRecord(7, 4) and DispRecord(7, 5), since
        ' under Option Strict Off "4" + 1 evaluates numerically to 5.
        FromTo = Split(pms.DispRecord(FromToPtr, 0), "|PMS|")
        FromToPtr = Val(FromTo(2))
        SD_fromdate = CDate(pms.DispRecord(FromToPtr, FromTo(1)))
        SD_Todate = CDate(pms.DispRecord(FromToPtr, FromTo(1) + 1))
        ' Writing the dates back makes the period the report actually used the default for the
        ' next report.
        pms.cDt1 = SD_fromdate
        pms.cdt2 = SD_Todate
        ' The display board is refreshed for this form even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs SK_SaleReportCompHqrPartySuMMary_MAIN with the same steps as the handler above.
	''' </summary>
	Public Sub mnurptotherreportsalesummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportsalesummary.Click
		
		On Error Resume Next
		
		Dim SD_fromdate, SD_Todate As Date
		Dim i, j As Object
		Dim retval As Object
		SD_fromdate = pms.cDt1
		SD_Todate = pms.cdt2
		Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
		Dim ShowResultNewForm As New Extra1
		Dim NewForm As New Extra1
        ' Same window choice: a new Extra1 form when NewWinFlag is above zero, otherwise this form
        ' after clearing.
        If NewWinFlag > 0 Then

            ShowResultNewForm = NewForm
            pms.retval2 = PmsSmEssNet.SK_SaleReportCompHqrPartySuMMary_MAIN(ShowResultNewForm, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            NewForm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.SK_SaleReportCompHqrPartySuMMary_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")


        Dim FromTo() As String
        Dim FromToPtr As Integer
        FromToPtr = pms.retval2.Item("1")
        ' Same period lookup: the current stack record's column 0 points to the row and first
        ' column holding the from and to dates.
        FromTo = Split(pms.DispRecord(FromToPtr, 0), "|PMS|")
        FromToPtr = Val(FromTo(2))
        SD_fromdate = CDate(pms.DispRecord(FromToPtr, FromTo(1)))
        SD_Todate = CDate(pms.DispRecord(FromToPtr, FromTo(1) + 1))
        pms.cDt1 = SD_fromdate
        pms.cdt2 = SD_Todate
        JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs NK_OrderinProductwise220713_Main through the same sequence of steps.
	''' </summary>
	Public Sub mnurptotherreProductWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreProductWise.Click
		
		On Error Resume Next
		
		Dim SD_fromdate, SD_Todate As Date
		Dim i, j As Object
		Dim retval As Object
		SD_fromdate = pms.cDt1
		SD_Todate = pms.cdt2
		Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
		Dim ShowResultNewForm As New Extra1
		Dim NewForm As New Extra1
        If NewWinFlag > 0 Then

            ShowResultNewForm = NewForm
            pms.retval2 = PmsSmEssNet.NK_OrderinProductwise220713_Main(ShowResultNewForm, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            NewForm.MSHFlexGrid1.Focus()
        Else
            ' Only this branch clears the form before the report writes to it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.NK_OrderinProductwise220713_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If


        ' The stack position is taken from the same result whichever branch ran.
        pms.DispStack = pms.retval2.Item("1")


        Dim FromTo() As String
        Dim FromToPtr As Integer
        FromToPtr = pms.retval2.Item("1")
        FromTo = Split(pms.DispRecord(FromToPtr, 0), "|PMS|")
        FromToPtr = Val(FromTo(2))
        SD_fromdate = CDate(pms.DispRecord(FromToPtr, FromTo(1)))
        SD_Todate = CDate(pms.DispRecord(FromToPtr, FromTo(1) + 1))
        pms.cDt1 = SD_fromdate
        pms.cdt2 = SD_Todate
        JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Runs nk_SD_RS_MONTH_SR_Main through the same sequence of steps.
	''' </summary>
	Public Sub mnurptSalesManMsrAnalysisReport_sd_rsmonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_sd_rsmonth.Click
		
		On Error Resume Next
		
		Dim SD_fromdate, SD_Todate As Date
		Dim i, j As Object
		Dim retval As Object
		SD_fromdate = pms.cDt1
		SD_Todate = pms.cdt2
		Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
		Dim ShowResultNewForm As New Extra1
		Dim NewForm As New Extra1
        If NewWinFlag > 0 Then

            ShowResultNewForm = NewForm
            pms.retval2 = PmsSmEssNet.nk_SD_RS_MONTH_SR_Main(ShowResultNewForm, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            NewForm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.nk_SD_RS_MONTH_SR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")


        Dim FromTo() As String
        Dim FromToPtr As Integer
        FromToPtr = pms.retval2.Item("1")
        FromTo = Split(pms.DispRecord(FromToPtr, 0), "|PMS|")
        ' Val turns the row part into a number, giving 0 when that part does not begin with
        ' digits.
        FromToPtr = Val(FromTo(2))
        SD_fromdate = CDate(pms.DispRecord(FromToPtr, FromTo(1)))
        SD_Todate = CDate(pms.DispRecord(FromToPtr, FromTo(1) + 1))
        pms.cDt1 = SD_fromdate
        pms.cdt2 = SD_Todate
        JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Runs nk_SD_RS_MONTHWISE_SRRSVOL_Main and, like the other four handlers, ends by rewriting
	''' the shared period and refreshing the display board.
	''' </summary>
	Public Sub mnurptSalesManMsrAnalysisReport_sr_rsVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_sr_rsVol.Click
		
		On Error Resume Next
		
		Dim SD_fromdate, SD_Todate As Date
		Dim i, j As Object
		Dim retval As Object
		SD_fromdate = pms.cDt1
		SD_Todate = pms.cdt2
		Dim PmsSmEssNet As New PmsSmEssNet.PmsSmEssNet
		Dim ShowResultNewForm As New Extra1
		Dim NewForm As New Extra1
        If NewWinFlag > 0 Then

            ShowResultNewForm = NewForm
            pms.retval2 = PmsSmEssNet.nk_SD_RS_MONTHWISE_SRRSVOL_Main(ShowResultNewForm, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            NewForm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmEssNet.nk_SD_RS_MONTHWISE_SRRSVOL_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, SD_fromdate, SD_Todate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retval = pms.retval2("2")
            For i = LBound(retval, 1) To UBound(retval, 1)

                For j = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(i, j) = retval(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        ' The stack position must be stored before the lookup below, which reads the same index
        ' from retval2.
        pms.DispStack = pms.retval2.Item("1")


        Dim FromTo() As String
        Dim FromToPtr As Integer
        FromToPtr = pms.retval2.Item("1")
        FromTo = Split(pms.DispRecord(FromToPtr, 0), "|PMS|")
        FromToPtr = Val(FromTo(2))
        SD_fromdate = CDate(pms.DispRecord(FromToPtr, FromTo(1)))
        ' If the to-date cell holds text CDate cannot read, the error is skipped and SD_Todate
        ' keeps the value taken from pms.cdt2 at the start, which is then written back unchanged.
        SD_Todate = CDate(pms.DispRecord(FromToPtr, FromTo(1) + 1))
        pms.cDt1 = SD_fromdate
        pms.cdt2 = SD_Todate
        JK_SettingDisplayBoard(Me, 0)
	End Sub
	
End Class
