' Five menu handlers each run one sales or headquarters analysis through a new PmsMGTReportNet4
' object. NewWinFlag decides whether the result goes to a freshly built Form111New or to this
' form. Each handler reads the shared date range from pms.cdt1 and pms.cdt2 and passes it, with
' dispstack and pms.DispRecord, to the report method. It then copies the returned grid (key "2")
' back into pms.DispRecord, takes the new stack number from key "1", and reads that stack row's
' dates back into pms so the next report starts from them. JK_SettingDisplayBoard runs last on
' whichever form received the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub mnuterritorycriticalanalysisoverallallhead_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallallhead.Click

        ' Any failing statement below is skipped, not raised; if the report call fails,
        ' pms.retval2 keeps its previous contents and the steps after it work on that older
        ' result.
        On Error Resume Next
        Dim tsts, Item, value As Object
        Dim tempstring() As String
        Dim mgtRepObj As PmsMGTReportNet4.PmsMGTReportNet4

        Dim cdt2 As Date
        Dim cdt1 As Date
        ' The locals take the shared range first; pms.cdt1 and pms.cdt2 are not written again
        ' until the new stack row has been read.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

            mgtRepObj = New PmsMGTReportNet4.PmsMGTReportNet4
            ' Both forms are built on every click, even when NewWinFlag is zero and Me receives
            ' the report.
            Dim Form111newOB = New Form111New()
            Dim Form111newOB1 = New Form111New()

            ' A positive NewWinFlag sends the report to a new Form111New; zero or a negative value
            ' reuses this form.
            If NewWinFlag > 0 Then
                ' After this line both local names refer to the same new form, so
                ' Form111newOB1.MSHFlexGrid1 below is the grid of the form the report was given.
                Form111newOB = Form111newOB1
                pms.retval2 = mgtRepObj.SalesAnalysisAllHeadQtr_mAIN(Form111newOB, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
                tsts = pms.retval2.Item("2")


                ' Copies the returned two-dimensional array cell by cell into pms.DispRecord at
                ' the same indexes; DispRecord cells outside the returned bounds keep their old
                ' values.
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next

                ' MSHFlexGrid1 is cast to Control so that the standard Control.Focus can be called
                ' on it.
                CType(Form111newOB1.MSHFlexGrid1, System.Windows.Forms.Control).Focus()

            Else
                ' Only the same-window path clears this form and hides Combo1 and Combo2 before
                ' the report fills it.
                Form111Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = mgtRepObj.SalesAnalysisAllHeadQtr_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                tsts = pms.retval2.Item("2")
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
                CType(MSHFlexGrid1, System.Windows.Forms.Control).Focus()
            End If
            ' The report received the old dispstack value; key "1" of its result becomes both the
            ' new dispstack and the DispRecord row read below.
            dispstack = pms.retval2.Item("1")
            Dim stackno As Integer = pms.retval2.Item("1")


            ' The row's first cell holds text whose second "|PMS|" piece is a column index. For
            ' "x|PMS|5", tempstring(1) is "5", so cdt1 comes from column 5. Because "5" + 1 is
            ' numeric addition under Option Strict Off, cdt2 comes from column 6.
            tempstring = Split(pms.DispRecord(stackno, 0), "|PMS|")
            cdt1 = pms.DispRecord(stackno, tempstring(1))
            cdt2 = pms.DispRecord(stackno, tempstring(1) + 1)
            pms.cdt1 = cdt1
            pms.cdt2 = cdt2
        ' IIf evaluates both arguments but returns the new form only when NewWinFlag is positive.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form111newOB, Me), 0)
    End Sub
    ''' <summary>
    ''' Follows the same steps as the all-head handler above, with SalesAnalysisAllParty_mAIN as the
    ''' report method.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallallparty_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallallparty.Click

        On Error Resume Next
        Dim tsts, Item, value As Object
        Dim tempstring() As String
        Dim mgtRepObj As PmsMGTReportNet4.PmsMGTReportNet4
        Dim cdt2 As Date
        Dim cdt1 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

            mgtRepObj = New PmsMGTReportNet4.PmsMGTReportNet4
            Dim Form111newOB = New Form111New()
            Dim Form111newOB1 = New Form111New()

            ' Only the branch taken here decides where the party report appears; the code after
            ' End If runs the same way for both branches.
            If NewWinFlag > 0 Then
                Form111newOB = Form111newOB1
                pms.retval2 = mgtRepObj.SalesAnalysisAllParty_mAIN(Form111newOB, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
                tsts = pms.retval2.Item("2")


                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next

                CType(Form111newOB1.MSHFlexGrid1, System.Windows.Forms.Control).Focus()

            Else
                Form111Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = mgtRepObj.SalesAnalysisAllParty_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                tsts = pms.retval2.Item("2")
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
                CType(MSHFlexGrid1, System.Windows.Forms.Control).Focus()
            End If
            ' The stack number is read after either branch, so it always comes from the report
            ' that just ran.
            dispstack = pms.retval2.Item("1")
            Dim stackno As Integer = pms.retval2.Item("1")


            tempstring = Split(pms.DispRecord(stackno, 0), "|PMS|")
            ' If the first cell has no "|PMS|" piece, tempstring(1) fails and the skipped
            ' assignments leave cdt1 and cdt2 at the values copied from pms on entry. Writing them
            ' back then leaves the shared range unchanged.
            cdt1 = pms.DispRecord(stackno, tempstring(1))
            cdt2 = pms.DispRecord(stackno, tempstring(1) + 1)
            pms.cdt1 = cdt1
            pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form111newOB, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the area analysis through SalesAnalysisAllArea_mAIN, using the same target choice and
    ''' date handoff as the handlers above.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallarea_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallarea.Click

        On Error Resume Next
        Dim tsts, Item, value As Object
        Dim tempstring() As String
        Dim mgtRepObj As PmsMGTReportNet4.PmsMGTReportNet4
        Dim cdt2 As Date
        Dim cdt1 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

            mgtRepObj = New PmsMGTReportNet4.PmsMGTReportNet4
            Dim Form111newOB = New Form111New()
            Dim Form111newOB1 = New Form111New()

            If NewWinFlag > 0 Then
                Form111newOB = Form111newOB1
                ' The new form, not Me, is passed as the report's first argument, so the report
                ' writes to that form rather than this one.
                pms.retval2 = mgtRepObj.SalesAnalysisAllArea_mAIN(Form111newOB, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
                tsts = pms.retval2.Item("2")


                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next

                CType(Form111newOB1.MSHFlexGrid1, System.Windows.Forms.Control).Focus()

            Else
                Form111Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = mgtRepObj.SalesAnalysisAllArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                tsts = pms.retval2.Item("2")
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
                CType(MSHFlexGrid1, System.Windows.Forms.Control).Focus()
            End If
            dispstack = pms.retval2.Item("1")
            Dim stackno As Integer = pms.retval2.Item("1")

            ' DispRecord(stackno, 0) must already have been filled by the copy loop or an earlier
            ' report for the column lookup to find dates.
            tempstring = Split(pms.DispRecord(stackno, 0), "|PMS|")
            cdt1 = pms.DispRecord(stackno, tempstring(1))
            cdt2 = pms.DispRecord(stackno, tempstring(1) + 1)
            pms.cdt1 = cdt1
            pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form111newOB, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the head-level analysis through SalesAnalysisHead_mAIN; the date range it starts from
    ''' is whatever the previous report left in pms.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallhead_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallhead.Click

        On Error Resume Next
        Dim tsts, Item, value As Object
        Dim tempstring() As String
        Dim mgtRepObj As PmsMGTReportNet4.PmsMGTReportNet4
        Dim cdt2 As Date
        Dim cdt1 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

            mgtRepObj = New PmsMGTReportNet4.PmsMGTReportNet4
            Dim Form111newOB = New Form111New()
            Dim Form111newOB1 = New Form111New()

            If NewWinFlag > 0 Then
                Form111newOB = Form111newOB1
                ' Passes empty strings and 0 for the last three arguments, as every handler here
                ' does.
                pms.retval2 = mgtRepObj.SalesAnalysisHead_mAIN(Form111newOB, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
                tsts = pms.retval2.Item("2")


                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next

                CType(Form111newOB1.MSHFlexGrid1, System.Windows.Forms.Control).Focus()

            Else
                Form111Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = mgtRepObj.SalesAnalysisHead_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                tsts = pms.retval2.Item("2")
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
                CType(MSHFlexGrid1, System.Windows.Forms.Control).Focus()
            End If
            dispstack = pms.retval2.Item("1")
            Dim stackno As Integer = pms.retval2.Item("1")

            tempstring = Split(pms.DispRecord(stackno, 0), "|PMS|")
            ' The two dates are read from adjacent columns of the same stack row, so cdt1 and cdt2
            ' always travel as a pair.
            cdt1 = pms.DispRecord(stackno, tempstring(1))
            cdt2 = pms.DispRecord(stackno, tempstring(1) + 1)
            pms.cdt1 = cdt1
            pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form111newOB, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the headquarters report through SK_InvHQRReport_mAIN and additionally tags the target
    ''' form with the "Territory_OverallPerformance_HeadqtrPerformance" analytics key.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallhqtr_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallhqtr.Click

        On Error Resume Next
        Dim tsts, Item, value As Object
        Dim tempstring() As String
        Dim mgtRepObj As PmsMGTReportNet4.PmsMGTReportNet4
        Dim cdt2 As Date
        Dim cdt1 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

            mgtRepObj = New PmsMGTReportNet4.PmsMGTReportNet4
            Dim Form111newOB = New Form111New()
            Dim Form111newOB1 = New Form111New()

            If NewWinFlag > 0 Then
                Form111newOB = Form111newOB1
                ' The first argument is the target form for the report, the same way as in the
                ' sales handlers.
                pms.retval2 = mgtRepObj.SK_InvHQRReport_mAIN(Form111newOB, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
                tsts = pms.retval2.Item("2")


                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
            ' The key is set inside each branch on the form that received the report, before focus
            ' moves to its grid.
            Form111newOB.SetAnalyticsReportKey("Territory_OverallPerformance_HeadqtrPerformance")
            CType(Form111newOB1.MSHFlexGrid1, System.Windows.Forms.Control).Focus()

            Else
                Form111Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = mgtRepObj.SK_InvHQRReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                tsts = pms.retval2.Item("2")
                For Item = LBound(tsts, 1) To UBound(tsts, 1)
                    For value = LBound(tsts, 2) To UBound(tsts, 2)
                        pms.DispRecord(Item, value) = tsts(Item, value)
                    Next
                Next
            ' In the same-window branch the key is set on Me, which matches the form that received
            ' the report.
            SetAnalyticsReportKey("Territory_OverallPerformance_HeadqtrPerformance")
            CType(MSHFlexGrid1, System.Windows.Forms.Control).Focus()
            End If
            dispstack = pms.retval2.Item("1")
            Dim stackno As Integer = pms.retval2.Item("1")


            tempstring = Split(pms.DispRecord(stackno, 0), "|PMS|")
            cdt1 = pms.DispRecord(stackno, tempstring(1))
            cdt2 = pms.DispRecord(stackno, tempstring(1) + 1)
            pms.cdt1 = cdt1
            pms.cdt2 = cdt2
        ' The display board is set up before the displayed key is recorded on the next line.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form111newOB, Me), 0)
        ' Form111newOB is passed here in both branches, unlike the IIf above, which picks Me when
        ' NewWinFlag is not positive.
        SetDisplayedAnalyticsReportKey(Form111newOB, "Territory_OverallPerformance_HeadqtrPerformance")
    End Sub
End Class
