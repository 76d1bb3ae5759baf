' Each menu handler here runs one report routine of PmsMGTReportNet4 over the current date range
' in pms.cdt1 and pms.cdt2, and shows the result on this form or on a separate Form111 instance,
' chosen by NewWinFlag. The routine gets the form, connection string, display stack and
' DispRecord, and returns a keyed result. Item "2" is a two-dimensional array that is copied cell
' by cell into DispRecord, and item "1" is the new display-stack position. That DispRecord row
' names, after its "|PMS|" marker, the column holding the report's start date, with the end date
' in the next column. Both dates are written back to pms.cdt1 and pms.cdt2, and the display board
' of this form is reset.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility
Imports pmsCommonNet4
Imports pmsCommonNet4.SK_mod_PmsCommonNet
Imports PmsGuidSourceNet4v2
Imports PmsGuidSourceNet4v2.PmsGstCompData
Imports PmsGuidSourceNet4v2.PmsGuidClass
Imports PmsGstValidationDll
Imports PmsRmAppNet4V2.PmsRmAppNet4V2
Imports pmsClosing.PmsClosingNet4
Imports System.Data.SqlClient
Imports PMS_Staring_Window
Imports PmsSmEssNet4v2

Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

    Public Sub mnuterrstateproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstateproduct.Click
        ' With On Error Resume Next, a failing step such as a missing result item or a bad column
        ' index is skipped, and later lines run with whatever values are already set.
        On Error Resume Next
        Dim dtstartcmb As Date
        Dim dtendcmb As Date
        Dim dtrow() As String
        Dim ind As Integer

        ' The range is seeded from the shared dates, so the report covers the period already in
        ' use.
        dtstartcmb = pms.cdt1
        dtendcmb = pms.cdt2

        Dim SauRptCls = New PmsMGTReportNet4.PmsMGTReportNet4

        ' In VB each name in this Dim gets its own New Form111; the report is then built into
        ' frm1111 through frm1442.
        Dim frm1442, frm1111 As New Form111
        Dim itmp1, itmp2, itmp3 As Object

        ' A positive NewWinFlag sends the report to the separate instance and leaves this form's
        ' grid and combos as they are.
        If NewWinFlag > 0 Then
            frm1442 = frm1111
            ' dispstack and DispRecord are passed in, but DispRecord is still refilled below from
            ' the returned item "2".
            retval2 = SauRptCls.SK_StateProductWiseSale_main(frm1442, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            ' Both bounds are read from the returned array, so zero- and one-based arrays copy
            ' alike; DispRecord cells outside those bounds keep their old values.
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next

            frm1442.MSHFlexGrid1.Focus()

        Else

            ' On the same-window path this form is cleared and both combos are hidden before the
            ' report loads into it.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SauRptCls.SK_StateProductWiseSale_main(Me, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' Item "1" is both the new stack depth and the DispRecord row that describes the report
        ' just shown.
        dispstack = retval2.Item("1")
        ind = retval2.Item("1")
        ' Field 1 of the split is a column number. For a row "x|PMS|5", the start date is read
        ' from column 5, and since "5" + 1 converts to 6, the end date comes from column 6.
        dtrow = Split(DispRecord(ind, 0), "|PMS|")

        dtstartcmb = DispRecord(ind, dtrow(1))
        dtendcmb = DispRecord(ind, dtrow(1) + 1)
        ' Writing the dates back keeps the shared range in step with the report shown, so the next
        ' menu item starts from it.
        pms.cdt1 = dtstartcmb
        pms.cdt2 = dtendcmb
        ' The board is reset on Me in both branches, including when the report went to the other
        ' instance.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow as the state/product handler, using the sale type transfer state routine.
    ''' </summary>
    Public Sub mnuterrstatesaletype_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletype.Click

        On Error Resume Next
        Dim dtstartcmb As Date
        Dim dtendcmb As Date
        Dim dtrow() As String
        Dim ind As Integer

        dtstartcmb = pms.cdt1
        dtendcmb = pms.cdt2
        Dim SauRptCls = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm1442, frm1111 As New Form111
        Dim itmp1, itmp2, itmp3 As Object

        If NewWinFlag > 0 Then
            frm1442 = frm1111

            ' The report is built into the separate instance; item "2" of its result is copied
            ' into this form's DispRecord.
            retval2 = SauRptCls.SK_SaletypesaletransferState_main(frm1442, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next

            frm1442.MSHFlexGrid1.Focus()
        Else

            ' The form is cleared and the combos hidden before this form is reused for the report.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = SauRptCls.SK_SaletypesaletransferState_main(Me, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)
            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' The stack position and the row index both come from item "1".
        dispstack = retval2.Item("1")

        ind = retval2.Item("1")
        dtrow = Split(DispRecord(ind, 0), "|PMS|")

        ' The start and end dates are read from adjacent columns, as in the first handler.
        dtstartcmb = DispRecord(ind, dtrow(1))
        dtendcmb = DispRecord(ind, dtrow(1) + 1)
        pms.cdt1 = dtstartcmb
        pms.cdt2 = dtendcmb
        ' The display board is reset on this form after the shared dates are updated.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow again, using the sale type collection routine.
    ''' </summary>
    Public Sub mnuterrstatesaletypecoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletypecoll.Click

        On Error Resume Next
        Dim dtstartcmb As Date
        Dim dtendcmb As Date
        Dim dtrow() As String
        Dim ind As Integer
        dtstartcmb = pms.cdt1
        dtendcmb = pms.cdt2

        Dim SauRptCls = New PmsMGTReportNet4.PmsMGTReportNet4

        Dim frm1442, frm1111 As New Form111
        Dim itmp1, itmp2, itmp3 As Object

        If NewWinFlag > 0 Then
            frm1442 = frm1111

            ' The new-window call differs from the same-window one only in the form passed.
            retval2 = SauRptCls.SK_SaletypeCollection_MAIN(frm1442, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next

            frm1442.MSHFlexGrid1.Focus()

        Else

            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SauRptCls.SK_SaletypeCollection_MAIN(Me, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            ' The result grid in item "2" replaces the matching cells of DispRecord.
            itmp1 = retval2.Item("2")

            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        ind = retval2.Item("1")
        ' The split text of column 0 supplies the date column number for this row.
        dtrow = Split(DispRecord(ind, 0), "|PMS|")

        dtstartcmb = DispRecord(ind, dtrow(1))
        dtendcmb = DispRecord(ind, dtrow(1) + 1)
        pms.cdt1 = dtstartcmb
        pms.cdt2 = dtendcmb
        ' The display board is reset on this form once the range is stored.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, using the sale type outstandings routine.
    ''' </summary>
    Public Sub mnuterrstatesaletypeoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletypeoutstanding.Click

        On Error Resume Next
        Dim dtstartcmb As Date
        Dim dtendcmb As Date
        Dim dtrow() As String
        Dim ind As Integer
        dtstartcmb = pms.cdt1
        dtendcmb = pms.cdt2

        Dim SauRptCls = New PmsMGTReportNet4.PmsMGTReportNet4

        Dim frm1442, frm1111 As New Form111
        Dim itmp1, itmp2, itmp3 As Object

        If NewWinFlag > 0 Then
            frm1442 = frm1111

            ' The report routine gets the separate instance, while dispstack and DispRecord stay
            ' shared with this form.
            retval2 = SauRptCls.SK_Saletypeutstandings_main(frm1442, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next

            frm1442.MSHFlexGrid1.Focus()

        Else

            ' Clearing the form first keeps the new report from loading over the one already
            ' shown.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SauRptCls.SK_Saletypeutstandings_main(Me, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")

            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        ind = retval2.Item("1")
        ' If item "1" points at a row with no "|PMS|" marker, the error is skipped and the dates
        ' keep their earlier values.
        dtrow = Split(DispRecord(ind, 0), "|PMS|")

        dtstartcmb = DispRecord(ind, dtrow(1))
        dtendcmb = DispRecord(ind, dtrow(1) + 1)
        pms.cdt1 = dtstartcmb
        pms.cdt2 = dtendcmb
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow, using the target achievement routine.
    ''' </summary>
    Public Sub mnuterrtargetachive_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachive.Click

        On Error Resume Next
        Dim dtstartcmb As Date
        Dim dtendcmb As Date
        Dim dtrow() As String
        Dim ind As Integer

        dtstartcmb = pms.cdt1
        dtendcmb = pms.cdt2

        Dim SauRptCls = New PmsMGTReportNet4.PmsMGTReportNet4

        Dim frm1442, frm1111 As New Form111
        Dim itmp1, itmp2, itmp3 As Object

        If NewWinFlag > 0 Then
            frm1442 = frm1111

            ' The range from pms.cdt1 and pms.cdt2 is passed to the routine unchanged.
            retval2 = SauRptCls.SK_TargetAchievementReport_main(frm1442, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)
            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next

            frm1442.MSHFlexGrid1.Focus()

        Else

            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SauRptCls.SK_TargetAchievementReport_main(Me, ADOStrcnn, UseReportDateUniv, dtstartcmb, dtendcmb, dispstack, DispRecord, LoginOperator, "", "", 0)

            itmp1 = retval2.Item("2")
            For itmp2 = LBound(itmp1) To UBound(itmp1)
                For itmp3 = LBound(itmp1, 2) To UBound(itmp1, 2)
                    DispRecord(itmp2, itmp3) = itmp1(itmp2, itmp3)
                Next
            Next
            ' Focus goes to this form's grid after the same-window load.
            MSHFlexGrid1.Focus()

        End If
        dispstack = retval2.Item("1")
        ind = retval2.Item("1")
        ' The date column for the row is looked up the same way as in the other handlers.
        dtrow = Split(DispRecord(ind, 0), "|PMS|")

        dtstartcmb = DispRecord(ind, dtrow(1))
        dtendcmb = DispRecord(ind, dtrow(1) + 1)
        pms.cdt1 = dtstartcmb
        pms.cdt2 = dtendcmb
        ' The board is reset last, after the shared range has been updated.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
