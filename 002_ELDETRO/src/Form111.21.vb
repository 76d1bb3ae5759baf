' Handles five report menu commands on Form111, each running one management report through a
' PmsMGTReportNet4 object. Every handler follows the same order of steps. It reads the current
' date range from cdt1 and cdt2, then calls the report with either a new Form111 (when NewWinFlag
' is above zero) or this form after clearing it. It copies the returned two-dimensional array into
' DispRecord and takes the new dispstack from the result. It then reads the report's date pair
' back out of DispRecord into cdt1 and cdt2, and finally calls JK_SettingDisplayBoard on this
' form.
#Region "Imports "

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports System.Windows.Forms.Control
Imports CrystalDecisions
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Logging
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine


#End Region
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs PastBudgetingProduct_mAIN and loads its rows into DispRecord.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisterritoryproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryproduct.Click
        '<<<==========2nd Version ========01/12/2022=========================>>>
        '<<YOU MAY MODIFY RETVAL ACCORDING TO YOUR CONDITIONS FOR PAGING>>
        On Error Resume Next
        Dim first As Object
        Dim i As Object
        Dim j As Object
        Dim dt1, dt2 As Date
        ' The report is given the range last stored in cdt1 and cdt2; these locals are overwritten
        ' from DispRecord once the report returns.
        dt1 = cdt1
        dt2 = cdt2

        Dim MGTReportRef As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim IntNewWin As New Form111

        ' When NewWinFlag is above zero the report targets another Form111, and this form is
        ' neither cleared nor has its combos hidden.
        If NewWinFlag > 0 Then
            ' After this assignment both variables refer to the same form, so focusing IntNewWin's
            ' grid below focuses the form the report was given.
            NewWin = IntNewWin 'new window


            ' dispstack and DispRecord pass the current display state in, and LoginOperator
            ' identifies the user. The two empty strings and the zero are the same in every
            ' handler here.
            retval2 = MGTReportRef.PastBudgetingProduct_mAIN(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            ' Entry "2" of the result holds the two-dimensional array of display rows.
            first = retval2("2")
            ' Copies element by element using the returned array's own bounds, so DispRecord must
            ' be at least that large. Under On Error Resume Next, an element that falls outside
            ' DispRecord is skipped rather than raising an error.
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            IntNewWin.MSHFlexGrid1.Focus()
        Else
            ' Clears this form and hides both combo boxes before the report fills it.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = MGTReportRef.PastBudgetingProduct_mAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Entry "1" becomes the new dispstack and is also used below as a row index into
        ' DispRecord.
        dispstack = retval2("1")

        Dim firstarrayvalue As Integer
        Dim storetemparray() As String
        firstarrayvalue = retval2("1")
        ' Cell 0 of that row holds fields separated by "|PMS|". The second field is the column of
        ' the report's start date, and the end date sits in the next column. For example, if
        ' DispRecord(4, 0) is "A|PMS|7", dt1 comes from DispRecord(4, 7) and dt2 from
        ' DispRecord(4, 8).
        storetemparray = Split(DispRecord(firstarrayvalue, 0), "|PMS|", , CompareMethod.Binary)
        ' storetemparray(1) is a string that VB converts to a number for the index and for the + 1
        ' below. If the cell has no "|PMS|", element 1 does not exist, the line is skipped, and
        ' dt1 keeps the value read from cdt1.
        dt1 = DispRecord(firstarrayvalue, storetemparray(1))
        dt2 = DispRecord(firstarrayvalue, storetemparray(1) + 1)
        ' Writing the pair back means the next report command starts from the range this report
        ' ended on.
        cdt1 = dt1
        cdt2 = dt2

        ' DISPLAY BOARD PROCEDURE
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the budgeting handler, but runs ProfitHeadQtrWise_mAIN.
    ''' </summary>
    Public Sub mnuterritorycriticalprofitanalysisheadqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalprofitanalysisheadqtr.Click
        '<<<==========2nd Version ========01/12/2022=========================>>>
        '<<YOU MAY MODIFY RETVAL ACCORDING TO YOUR CONDITIONS FOR PAGING>>
        On Error Resume Next
        Dim first As Object
        Dim i As Object
        Dim j As Object
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2

        Dim MGTReportRef As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim IntNewWin As New Form111

        ' Non-zero NewWinFlag sends the report to another Form111 and leaves this form's contents
        ' as they are.
        If NewWinFlag > 0 Then
            NewWin = IntNewWin 'new window


            retval2 = MGTReportRef.ProfitHeadQtrWise_mAIN(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            ' The rows are copied into DispRecord in both branches, so the date readback below
            ' uses them whichever form showed the report.
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            IntNewWin.MSHFlexGrid1.Focus()
        Else
            ' Only this branch clears the form, since here the report draws onto Me.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MGTReportRef.ProfitHeadQtrWise_mAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The result's entry "1" serves both as the new dispstack and as the row holding the date
        ' columns.
        dispstack = retval2("1")

        Dim firstarrayvalue As Integer
        Dim storetemparray() As String
        firstarrayvalue = retval2("1")
        ' The date column comes from the second "|PMS|" field of cell 0, and the end date is taken
        ' from the column after it.
        storetemparray = Split(DispRecord(firstarrayvalue, 0), "|PMS|", , CompareMethod.Binary)
        dt1 = DispRecord(firstarrayvalue, storetemparray(1))
        dt2 = DispRecord(firstarrayvalue, storetemparray(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' DISPLAY BOARD PROCEDURE
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow again, running HeadQtrSalesExpense_mAIN.
    ''' </summary>
    Public Sub mnuterritorycriticalprofitanalysisheadsalesexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalprofitanalysisheadsalesexp.Click
        '<<<==========2nd Version ========01/12/2022=========================>>>
        '<<YOU MAY MODIFY RETVAL ACCORDING TO YOUR CONDITIONS FOR PAGING>>
        On Error Resume Next
        Dim first As Object
        Dim i As Object
        Dim j As Object
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2

        Dim MGTReportRef As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim IntNewWin As New Form111

        If NewWinFlag > 0 Then
            NewWin = IntNewWin 'new window


            retval2 = MGTReportRef.HeadQtrSalesExpense_mAIN(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next

            ' Focus goes to the grid of the form that received the report, not to this form.
            IntNewWin.MSHFlexGrid1.Focus()
        Else

            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report receives Me, so its output replaces what Form111Clear just removed.
            retval2 = MGTReportRef.HeadQtrSalesExpense_mAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0) 'form6
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim firstarrayvalue As Integer
        Dim storetemparray() As String
        firstarrayvalue = retval2("1")
        ' If that row's cell 0 holds fewer than two "|PMS|" fields, both date reads fail and cdt1
        ' and cdt2 are stored back unchanged.
        storetemparray = Split(DispRecord(firstarrayvalue, 0), "|PMS|", , CompareMethod.Binary)
        dt1 = DispRecord(firstarrayvalue, storetemparray(1))
        dt2 = DispRecord(firstarrayvalue, storetemparray(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' DISPLAY BOARD PROCEDURE
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, running SK_StateBillWiseSale_main.
    ''' </summary>
    Public Sub mnuterrstatebillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatebillwise.Click
        '<<<==========2nd Version ========01/12/2022=========================>>>
        '<<YOU MAY MODIFY RETVAL ACCORDING TO YOUR CONDITIONS FOR PAGING>>
        On Error Resume Next
        Dim first As Object
        Dim i As Object
        Dim j As Object
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2

        Dim MGTReportRef As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim IntNewWin As New Form111

        If NewWinFlag > 0 Then
            NewWin = IntNewWin 'new window
            ' The arguments match the other handlers; only the report method differs.
            retval2 = MGTReportRef.SK_StateBillWiseSale_main(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            IntNewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Runs on this form after it is cleared and its combos are hidden.
            retval2 = MGTReportRef.SK_StateBillWiseSale_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim firstarrayvalue As Integer
        Dim storetemparray() As String
        firstarrayvalue = retval2("1")
        storetemparray = Split(DispRecord(firstarrayvalue, 0), "|PMS|", , CompareMethod.Binary)
        ' The date pair is read from the row named by entry "1", as in the handlers above.
        dt1 = DispRecord(firstarrayvalue, storetemparray(1))
        dt2 = DispRecord(firstarrayvalue, storetemparray(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' DISPLAY BOARD PROCEDURE
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, running SK_StateSaleWithoutLrno_MAIN; this is the last of the five handlers.
    ''' </summary>
    Public Sub mnuterrstatelr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatelr.Click
        '<<<==========2nd Version ========01/12/2022=========================>>>
        '<<YOU MAY MODIFY RETVAL ACCORDING TO YOUR CONDITIONS FOR PAGING>>
        On Error Resume Next
        Dim first As Object
        Dim i As Object
        Dim j As Object
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2

        Dim MGTReportRef As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewWin As New Form111
        Dim IntNewWin As New Form111

        ' As in the other handlers, a non-zero NewWinFlag sends the report to another Form111.
        If NewWinFlag > 0 Then
            NewWin = IntNewWin 'new window
            retval2 = MGTReportRef.SK_StateSaleWithoutLrno_MAIN(NewWin, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            'form119
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            IntNewWin.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report fills this form in place of the cleared contents.
            retval2 = MGTReportRef.SK_StateSaleWithoutLrno_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            first = retval2("2")
            For i = LBound(first, 1) To UBound(first, 1)
                For j = LBound(first, 2) To UBound(first, 2)
                    DispRecord(i, j) = first(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim firstarrayvalue As Integer
        Dim storetemparray() As String
        firstarrayvalue = retval2("1")
        storetemparray = Split(DispRecord(firstarrayvalue, 0), "|PMS|", , CompareMethod.Binary)
        ' For example, if DispRecord(2, 0) is "B|PMS|3", dt1 comes from DispRecord(2, 3) and dt2
        ' from DispRecord(2, 4).
        dt1 = DispRecord(firstarrayvalue, storetemparray(1))
        dt2 = DispRecord(firstarrayvalue, storetemparray(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' DISPLAY BOARD PROCEDURE
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
