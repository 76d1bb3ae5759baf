' Menu handlers on Form111 run management reports from PmsMGTReportNet4 over the period held in
' pms.cdt1 and pms.cdt2, and show the result in a grid. Each handler chooses its target by
' NewWinFlag. When it is positive, a newly created Form111 is used. Otherwise this form is used,
' after pms.Form111Clear and after hiding Combo1 and Combo2. Five handlers receive a keyed result,
' copy the two-dimensional array under key "2" into pms.DispRecord, keep key "1" as the record
' index in dispstack, and read the period back out of that record. Every handler then writes the
' period to pms.cdt1/cdt2 and calls JK_SettingDisplayBoard on this form.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.Cryptography
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    Public Sub mnumgtlisttarget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtlisttarget.Click
        ' On Error Resume Next skips any failing statement and goes on with the next one, so the
        ' period write-back and the display-board call still run after an error in the report call
        ' or the copy loops.
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date
        Dim LoopVar As Integer

        Dim fa As String()
        Dim mf As Object
        Dim page_count As Object
        Dim p As Object


        ' The report works on local copies of the shared period, and pms.cdt1/cdt2 are only
        ' overwritten at the end of the handler.
        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2
        Dim qrt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        ' A positive NewWinFlag sends the report to a separate new form and leaves this form's
        ' grid and combos untouched; zero or negative reuses this form.
        If NewWinFlag > 0 Then
            ' After this assignment frm and frm1 refer to the same new form, so the form the
            ' report fills is the same one whose grid gets focus afterwards.
            frm = frm1

            ' The result is used as a keyed collection: Item("2") holds the rows to display and
            ' Item("1") holds the index of a record in pms.DispRecord.
            pms.retval2 = qrt.TargetListing_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0, 0)
            mf = pms.retval2.Item("2")

            ' Copies every cell of the two-dimensional result into the same row and column of
            ' pms.DispRecord, taking the bounds from the result itself, so DispRecord must be at
            ' least as large in both dimensions. The loop counters are Object, so LBound/UBound
            ' values are boxed and compared late-bound.
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            ' The shared display state is cleared before this form is reused as the target, so
            ' rows from an earlier report do not mix with the new ones.
            pms.Form111Clear()

            ' The two combos are hidden for this report layout; the new-window branch does not
            ' change them.
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = qrt.TargetListing_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0, 0)

            mf = pms.retval2.Item("2")
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        ' dispstack is refreshed from the result so later handlers pass the new value into their
        ' report calls.
        dispstack = pms.retval2.Item("1")

        LoopVar = pms.retval2.Item("1")
        ' Field 0 of the record is split on "|PMS|", and the part after the first marker gives the
        ' column where the period starts. For example, if the field is "X|PMS|5", fa(1) is "5". A
        ' field without the marker leaves fa with one element, so fa(1) fails, and the failure is
        ' skipped under On Error Resume Next.
        fa = Split(pms.DispRecord(LoopVar, 0), "|PMS|")
        DateValue1 = pms.DispRecord(LoopVar, fa(1))
        ' With Option Strict Off, fa(1) + 1 converts the string to a number before adding, so "5"
        ' gives column 6. The start date is therefore read from column 5 and the end date from
        ' column 6.
        DateValue2 = pms.DispRecord(LoopVar, fa(1) + 1)
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        ' Runs for this form in both branches, even when the report went to a new window.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)


    End Sub
    ''' <summary>
    ''' Same target choice as the other handlers, but the report call's return value is not kept, so
    ''' pms.DispRecord is not copied and dispstack is not refreshed here.
    ''' </summary>
    Public Sub mnumgtpartycarry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtpartycarry.Click
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date

        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2

        Dim pmsmgt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()
        If NewWinFlag > 0 Then
            frm = frm1
            pmsmgt.PartyShareReplicate(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmsmgt.PartyShareReplicate(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' Writes the local dates back to the shared period. Unlike the handlers that read the
        ' period from a record, these are the values taken from pms.cdt1/cdt2 at the start, as
        ' passed into the report call.
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same steps as the target-listing handler. The only differences are the report
    ''' routine and the shorter argument list, which ends at the login operator.
    ''' </summary>
    Public Sub mnumonthlyallall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallall.Click
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date
        Dim LoopVar As Integer

        Dim fa As String()
        Dim mf As Object
        Dim page_count As Object
        Dim p As Object


        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2
        Dim qrt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        If NewWinFlag > 0 Then
            frm = frm1

            ' Called with eight arguments, without the two empty strings and zero that the listing
            ' handlers pass.
            pms.retval2 = qrt.Sk_MonthlyComparisonPartyWise_240310_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)
            mf = pms.retval2.Item("2")

            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = qrt.Sk_MonthlyComparisonPartyWise_240310_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)
            mf = pms.retval2.Item("2")
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        LoopVar = pms.retval2.Item("1")
        ' The period is taken from the record at the returned index, with the column found from
        ' the "|PMS|" marker in field 0, as in the listing handler.
        fa = Split(pms.DispRecord(LoopVar, 0), "|PMS|")
        DateValue1 = pms.DispRecord(LoopVar, fa(1))
        DateValue2 = pms.DispRecord(LoopVar, fa(1) + 1)
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as the other record-reading handlers, using the area-wise product sale comparison
    ''' routine with eight arguments.
    ''' </summary>
    Public Sub mnumonthlyallarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallarea.Click
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date
        Dim LoopVar As Integer

        Dim fa As String()
        Dim mf As Object
        Dim page_count As Object
        Dim p As Object


        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2
        Dim qrt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        If NewWinFlag > 0 Then
            frm = frm1

            pms.retval2 = qrt.CompProductWiseSaleReportArea_All_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)
            mf = pms.retval2.Item("2")

            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = qrt.CompProductWiseSaleReportArea_All_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)
            mf = pms.retval2.Item("2")
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next


            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")


        LoopVar = pms.retval2.Item("1")
        ' Index and column lookup as in the listing handler. If the result has no key "1", LoopVar
        ' keeps its default of 0 and record 0 is used.
        fa = Split(pms.DispRecord(LoopVar, 0), "|PMS|")
        DateValue1 = pms.DispRecord(LoopVar, fa(1))
        DateValue2 = pms.DispRecord(LoopVar, fa(1) + 1)
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow again, using the head-wise product sale routine with the two empty strings and
    ''' zero as trailing arguments.
    ''' </summary>
    Public Sub mnumonthlyallhaed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallhaed.Click
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date
        Dim LoopVar As Integer

        Dim fa As String()
        Dim mf As Object
        Dim page_count As Object
        Dim p As Object


        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2

        Dim qrt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        If NewWinFlag > 0 Then
            frm = frm1

            pms.retval2 = qrt.CompProductWiseSaleReportHead_All_main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mf = pms.retval2.Item("2")

            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = qrt.CompProductWiseSaleReportHead_All_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            mf = pms.retval2.Item("2")
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        LoopVar = pms.retval2.Item("1")
        ' If the record's column value cannot convert to a Date, the assignment is skipped and the
        ' date read from pms.cdt1/cdt2 at the start is written back instead.
        fa = Split(pms.DispRecord(LoopVar, 0), "|PMS|")
        DateValue1 = pms.DispRecord(LoopVar, fa(1))
        DateValue2 = pms.DispRecord(LoopVar, fa(1) + 1)
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, using the party-wise product sale routine with the same trailing arguments as the
    ''' head-wise handler.
    ''' </summary>
    Public Sub mnumonthlyallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallparty.Click
        On Error Resume Next
        Dim DateValue1 As Date
        Dim DateValue2 As Date
        Dim LoopVar As Integer

        Dim fa As String()
        Dim mf As Object
        Dim page_count As Object
        Dim p As Object


        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2
        Dim qrt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        If NewWinFlag > 0 Then
            frm = frm1

            pms.retval2 = qrt.CompProductWiseSaleReportParty_All_main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mf = pms.retval2.Item("2")

            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = qrt.CompProductWiseSaleReportParty_All_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            mf = pms.retval2.Item("2")
            For page_count = LBound(mf, 1) To UBound(mf, 1)
                For p = LBound(mf, 2) To UBound(mf, 2)
                    pms.DispRecord(page_count, p) = mf(page_count, p)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        LoopVar = pms.retval2.Item("1")
        ' The period columns are located through the marker in field 0 of the returned record, as
        ' in the other comparison handlers.
        fa = Split(pms.DispRecord(LoopVar, 0), "|PMS|")
        DateValue1 = pms.DispRecord(LoopVar, fa(1))
        DateValue2 = pms.DispRecord(LoopVar, fa(1) + 1)
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2


        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Like the party carry handler, this ignores the routine's return value, so neither
    ''' pms.DispRecord nor dispstack is updated from a result here.
    ''' </summary>
    Public Sub mnumonthlyallProduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallProduct.Click
        On Error Resume Next

        Dim DateValue1 As Date
        Dim DateValue2 As Date

        DateValue1 = pms.cdt1
        DateValue2 = pms.cdt2
        Dim pmsmgt As PmsMGTReportNet4.PmsMGTReportNet4 = New PmsMGTReportNet4.PmsMGTReportNet4


        Dim frm As Form111 = New Form111()
        Dim frm1 As Form111 = New Form111()

        If NewWinFlag > 0 Then
            frm = frm1

            ' The report fills the new form directly from the shared connection string, period and
            ' display state. Focus then moves to that form's grid.
            pmsmgt.Sk_MonthlyComparisonProdWise_240310(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)

            frm1.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            pmsmgt.Sk_MonthlyComparisonProdWise_240310(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateValue1, DateValue2, dispstack, pms.DispRecord, pms.LoginOperator)

            MSHFlexGrid1.Focus()
        End If

        ' The shared period is set from the locals passed to the report, not read from a display
        ' record.
        pms.cdt1 = DateValue1
        pms.cdt2 = DateValue2
        ' This refreshes this form's display board. In the new-window case, the other form has
        ' only been filled and focused.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
