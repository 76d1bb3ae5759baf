' Menu click handlers that each run one management sales report and show it in the grid of this
' form, or of a newly created form of the same class. Each handler passes the shared date range
' cdt1/cdt2, the connection string, the shared dispstack and DispRecord buffers and the operator
' to a PmsMGTReportNet4 method. All but the gift handler then copy the returned 2D array into
' DispRecord and read the report's start and end dates back from its top row. Those dates are
' stored in cdt1/cdt2, so the next run starts from the range the last report showed.
' JK_SettingDisplayBoard runs last, on whichever form received the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Partial Class Form111New
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the by-entity ASM report. Under On Error Resume Next any failing statement is skipped
    ''' and execution goes on, so a report call that raises leaves retval2 and the local dates at
    ''' their earlier values.
    ''' </summary>
    Public Sub mnumgtcriticalbyentityasm_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalbyentityasm.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        ' The report receives these local copies of the shared range; they change below only if
        ' the report's top row yields convertible dates.
        varstrtdate = cdt1
        varenddate = cdt2


        ' A new report object is created on every click, so it carries no state from one run to
        ' the next.
        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim outputarr As Object
        Dim narryvar As Object

        Dim i As Object
        Dim stgrp() As String
        Dim topblk As Integer

        ' Both forms are created on every click. When NewWinFlag > 0, FRST is re-pointed at CHLD,
        ' so the report and the later display calls target one new window.
        Dim FRST As New Form111New
        Dim CHLD As New Form111New

        If NewWinFlag > 0 Then

            ' After this assignment FRST and CHLD are the same instance, so CHLD.MSHFlexGrid1
            ' below is the grid of the form the report was given.
            FRST = CHLD

            ' The result is read by key: "2" holds the row/column array and "1" the index of the
            ' top block.
            retval2 = objSSReport.AsmSaleReportNew_Main(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")


            ' Copies cell by cell using the returned array's own bounds in both dimensions. A cell
            ' whose indexes fall outside DispRecord raises an error that On Error Resume Next
            ' skips, so that cell is dropped and the loop continues.
            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar
            ' Only this handler tags its report with an analytics key.
            FRST.SetAnalyticsReportKey("Management_CompByEntity_ASM")
            CHLD.MSHFlexGrid1.focus()

        Else
            ' Same-window path: the form is cleared and both combo boxes are hidden before the
            ' report is drawn into Me.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objSSReport.AsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")

            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            SetAnalyticsReportKey("Management_CompByEntity_ASM")
            MSHFlexGrid1.focus()
        End If



        ' Item("1") is used both as the new dispstack value and as the DispRecord row that holds
        ' the date range.
        dispstack = retval2.Item("1")
        topblk = retval2.Item("1")

        ' Column 0 of the top row holds fields joined by "|PMS|"; the second field is the column
        ' index of the start date, and the end date is in the next column. For "x|PMS|5", stgrp(1)
        ' is "5", so the start date comes from column 5. Under Option Strict Off, "5" + 1
        ' evaluates to 6, so the end date comes from column 6.
        stgrp = Split(DispRecord(topblk, 0), "|PMS|")
        varstrtdate = CDate(DispRecord(topblk, stgrp(1)))
        varenddate = CDate(DispRecord(topblk, stgrp(1) + 1))

        ' Writing the dates back makes the next report default to the range this one reported.
        cdt1 = varstrtdate
        cdt2 = varenddate


        ' IIf evaluates both arguments, but it returns the new form when NewWinFlag > 0 and this
        ' form otherwise, which matches the form that received the report.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)
        SetDisplayedAnalyticsReportKey(FRST, "Management_CompByEntity_ASM")


    End Sub
    ''' <summary>
    ''' Same flow as the by-entity ASM handler, using DsmSaleReportNew_Main and setting no analytics
    ''' key.
    ''' </summary>
    Public Sub mnumgtcriticalbyentitydsm_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalbyentitydsm.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        varstrtdate = cdt1
        varenddate = cdt2


        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim outputarr As Object
        Dim narryvar As Object

        Dim i As Object
        Dim stgrp() As String
        Dim topblk As Integer

        Dim FRST As New Form111New
        Dim CHLD As New Form111New

        If NewWinFlag > 0 Then

            FRST = CHLD

            ' FRST is CHLD here, so the new window's grid receives the report while DispRecord is
            ' shared with this form.
            retval2 = objSSReport.DsmSaleReportNew_Main(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")


            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            CHLD.MSHFlexGrid1.focus()

        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objSSReport.DsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")

            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            MSHFlexGrid1.focus()
        End If



        dispstack = retval2.Item("1")
        topblk = retval2.Item("1")

        ' Same "|PMS|" parse: the second field gives the column of the start date, and the column
        ' after it holds the end date.
        stgrp = Split(DispRecord(topblk, 0), "|PMS|")
        varstrtdate = CDate(DispRecord(topblk, stgrp(1)))
        varenddate = CDate(DispRecord(topblk, stgrp(1) + 1))

        cdt1 = varstrtdate
        cdt2 = varenddate


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)


    End Sub
    ''' <summary>
    ''' Same flow as the DSM handler, using RsmSaleReportNew_Main.
    ''' </summary>
    Public Sub mnumgtcriticalbyentityrsm_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalbyentityrsm.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        varstrtdate = cdt1
        varenddate = cdt2


        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim outputarr As Object
        Dim narryvar As Object

        Dim i As Object
        Dim stgrp() As String
        Dim topblk As Integer

        Dim FRST As New Form111New
        Dim CHLD As New Form111New

        If NewWinFlag > 0 Then

            FRST = CHLD

            retval2 = objSSReport.RsmSaleReportNew_Main(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")


            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            CHLD.MSHFlexGrid1.focus()

        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objSSReport.RsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")

            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            MSHFlexGrid1.focus()
        End If



        dispstack = retval2.Item("1")
        topblk = retval2.Item("1")

        ' If DispRecord(topblk, 0) has no "|PMS|" separator, stgrp(1) does not exist. The error is
        ' skipped and cdt1/cdt2 keep the range they had on entry.
        stgrp = Split(DispRecord(topblk, 0), "|PMS|")
        varstrtdate = CDate(DispRecord(topblk, stgrp(1)))
        varenddate = CDate(DispRecord(topblk, stgrp(1) + 1))

        cdt1 = varstrtdate
        cdt2 = varenddate


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)


    End Sub
    ''' <summary>
    ''' Monthly ASM variant: the same retrieve, copy and date read-back, using
    ''' AsmSaleReportMonthly_Main.
    ''' </summary>
    Public Sub mnumgtcriticalmonthlyasm_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalmonthlyasm.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        varstrtdate = cdt1
        varenddate = cdt2


        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim outputarr As Object
        Dim narryvar As Object

        Dim i As Object
        Dim stgrp() As String
        Dim topblk As Integer

        Dim FRST As New Form111New
        Dim CHLD As New Form111New

        If NewWinFlag > 0 Then

            FRST = CHLD

            retval2 = objSSReport.AsmSaleReportMonthly_Main(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")


            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            CHLD.MSHFlexGrid1.focus()

        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objSSReport.AsmSaleReportMonthly_Main(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")

            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            MSHFlexGrid1.focus()
        End If


        ' The top-block index and the display stack come from the same key, as in the other
        ' handlers.
        dispstack = retval2.Item("1")
        topblk = retval2.Item("1")

        stgrp = Split(DispRecord(topblk, 0), "|PMS|")
        varstrtdate = CDate(DispRecord(topblk, stgrp(1)))
        varenddate = CDate(DispRecord(topblk, stgrp(1) + 1))

        cdt1 = varstrtdate
        cdt2 = varenddate


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)

    End Sub
    ''' <summary>
    ''' Monthly MSR variant, using MsrSaleReportMonthly_Main, with no post-processing beyond the
    ''' shared steps.
    ''' </summary>
    Public Sub mnumgtcriticalmonthlymsr_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalmonthlymsr.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        varstrtdate = cdt1
        varenddate = cdt2


        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim outputarr As Object
        Dim narryvar As Object

        Dim i As Object
        Dim stgrp() As String
        Dim topblk As Integer

        Dim FRST As New Form111New
        Dim CHLD As New Form111New

        If NewWinFlag > 0 Then

            FRST = CHLD

            retval2 = objSSReport.MsrSaleReportMonthly_Main(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")


            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            CHLD.MSHFlexGrid1.focus()

        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objSSReport.MsrSaleReportMonthly_Main(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            outputarr = retval2.Item("2")

            For narryvar = LBound(outputarr, 1) To UBound(outputarr, 1)
                For i = LBound(outputarr, 2) To UBound(outputarr, 2)
                    DispRecord(narryvar, i) = outputarr(narryvar, i)
                Next i
            Next narryvar

            MSHFlexGrid1.focus()
        End If



        dispstack = retval2.Item("1")
        topblk = retval2.Item("1")

        ' The date columns are located through the top row's own header field, not through fixed
        ' positions.
        stgrp = Split(DispRecord(topblk, 0), "|PMS|")
        varstrtdate = CDate(DispRecord(topblk, stgrp(1)))
        varenddate = CDate(DispRecord(topblk, stgrp(1) + 1))

        cdt1 = varstrtdate
        cdt2 = varenddate


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)
    End Sub
    ''' <summary>
    ''' Gift-analysis handler. Unlike the others, it does not read a result back, so DispRecord is
    ''' not refilled from a returned array here and no dates are parsed.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalgift_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumgtcriticalmsranalgift.Click
        On Error Resume Next
        Dim varstrtdate As Date
        Dim varenddate As Date


        varstrtdate = cdt1
        varenddate = cdt2


        Dim objSSReport As New PmsMGTReportNet4.PmsMGTReportNet4

        Dim FRST As New Form111New
        Dim CHLD As New Form111New


        If NewWinFlag > 0 Then


            FRST = CHLD

            ' Any return value of this call is discarded; the handler relies only on what the call
            ' does with the form, dispstack and DispRecord it receives.
            objSSReport.Sk_MSRGiftDetails_100210(FRST, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            CHLD.MSHFlexGrid1.focus()

        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            objSSReport.Sk_MSRGiftDetails_100210(Me, ADOStrcnn, UseReportDateUniv, varstrtdate, varenddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            MSHFlexGrid1.focus()
        End If


        ' These locals were copied from cdt1/cdt2 at entry and never changed, so the shared range
        ' stays as it was.
        cdt1 = varstrtdate
        cdt2 = varenddate


        ' As in the other handlers, the board is set up on the new window when NewWinFlag > 0 and
        ' on this form otherwise.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRST, Me), 0)

    End Sub
End Class
