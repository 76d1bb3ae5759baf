' Handles five report menu commands on Form111, each asking a PmsMGTReportNet4 report object for a
' state, headquarter or territory report. Every handler takes the same path. It picks the target
' form: a fresh Form111 when NewWinFlag is above zero, otherwise this form after pms.Form111Clear
' and hiding both combo boxes. It calls the report's _mAIN method with the shared connection, date
' range, dispstack and pms.DispRecord, then copies the returned array into pms.DispRecord. Finally
' it moves dispstack, reads the date range back from that stack row into pms.cdt1 and pms.cdt2,
' and refreshes the display board.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PmsMGTReportNet4
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ' QUERY ALL THE STATES IN HQTR WISE DIPLAY
    Public Sub mnuterritorycriticalanalysissamplehqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplehqtr.Click
        ' On Error Resume Next skips any failing statement, so the handler always reaches the
        ' display-board call even if the report call or the copy fails. Later steps then work with
        ' whatever earlier ones left behind.
        On Error Resume Next
        Dim disparr As Object, rowapex As Object, colapex As Object
        ' The range starts from the dates the previous report stored in pms.cdt1 and pms.cdt2, so
        ' consecutive reports share a period until a handler overwrites it at its end.
        Dim clickdate1 As Date = pms.cdt1, clickdate2 As Date = pms.cdt2
        Dim ExReportMgrFlexGrid As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim stchange As New Form111, startptr As Integer, stchangebybuttonflag As Integer
        ' A new Form111 is built on every click, whichever branch runs, but it is passed to the
        ' report only when NewWinFlag is above zero.
        Dim newform As New Form111, buildcrietria() As String
        Dim inum As Integer

        ' With NewWinFlag above zero the report is drawn into the new form, and this form is not
        ' cleared first.
        If NewWinFlag > 0 Then
            stchange = newform

            startptr = 24

            ' The report fills the target form and returns a keyed collection. Item "2" is the
            ' two-dimensional display array, and item "1" is the stack position that becomes
            ' dispstack and the row read at the end.
            pms.retval2 = ExReportMgrFlexGrid.SK_SampleReportHqrWise_mAIN(stchange, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            ' Both bounds come from the returned array, so the copy follows its size. If
            ' pms.DispRecord is smaller in either dimension, the out-of-range assignments fail and
            ' are skipped.
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next

            ' Focus goes to the new window's grid, not this form's.
            newform.MSHFlexGrid1.Focus()
        Else
            ' The clear and the hidden combo boxes prepare this form before the report draws into
            ' it.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = ExReportMgrFlexGrid.SK_SampleReportHqrWise_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Both branches meet here, and the next report call receives this report's stack position
        ' through dispstack.
        dispstack = pms.retval2.Item("1")

        inum = pms.retval2.Item("1")
        ' Column 0 of the stack row holds a "|PMS|"-separated string whose second field is the
        ' column of the start date, and the end date sits in the next column. For example,
        ' "x|PMS|5" gives buildcrietria(1) = "5"; with Option Strict Off, "5" + 1 evaluates to 6,
        ' so the dates come from columns 5 and 6.
        buildcrietria = Split(pms.DispRecord(inum, 0), "|PMS|")
        clickdate1 = pms.DispRecord(inum, buildcrietria(1))
        clickdate2 = pms.DispRecord(inum, buildcrietria(1) + 1)
        ' Writing the dates back lets the next menu handler start from the range this report used.
        pms.cdt1 = clickdate1
        pms.cdt2 = clickdate2
        ' The board is set up on this form even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ' QUERY ALL THE STATES  DIPLAY
    Public Sub mnuterritorycriticalanalysissamplestate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplestate.Click
        ' As above, errors are skipped rather than raised, so a failed state query still reaches
        ' the date and board steps.
        On Error Resume Next
        Dim disparr As Object, rowapex As Object, colapex As Object
        Dim clickdate1 As Date = pms.cdt1, clickdate2 As Date = pms.cdt2
        Dim ExReportMgrFlexGrid As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim stchange As New Form111, startptr As Integer, stchangebybuttonflag As Integer
        Dim newform As New Form111, buildcrietria() As String
        Dim inum As Integer


        ' Same two-branch flow as the headquarter report, but SK_StatewiseSampReport_mAIN produces
        ' the state listing.
        If NewWinFlag > 0 Then
            stchange = newform

            startptr = 24

            ' dispstack and pms.DispRecord hand the report the current stack and its rows, so the
            ' state report builds on the existing display stack.
            pms.retval2 = ExReportMgrFlexGrid.SK_StatewiseSampReport_mAIN(stchange, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next

            newform.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' Passing Me makes the state report draw into this already cleared form.
            pms.retval2 = ExReportMgrFlexGrid.SK_StatewiseSampReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        inum = pms.retval2.Item("1")
        ' If column 0 of the row has fewer than two fields, buildcrietria(1) fails and both date
        ' reads are skipped. pms.cdt1 and pms.cdt2 then keep the dates the handler started with.
        buildcrietria = Split(pms.DispRecord(inum, 0), "|PMS|")
        clickdate1 = pms.DispRecord(inum, buildcrietria(1))
        clickdate2 = pms.DispRecord(inum, buildcrietria(1) + 1)
        pms.cdt1 = clickdate1
        pms.cdt2 = clickdate2
        ' The refresh always targets this form, even when NewWinFlag sent the report elsewhere.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub

    ' statewise sale v/s sample report 
    Public Sub mnuterritorycriticalanalysissamplestatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplestatewise.Click
        On Error Resume Next
        Dim disparr As Object, rowapex As Object, colapex As Object
        Dim clickdate1 As Date = pms.cdt1, clickdate2 As Date = pms.cdt2
        Dim ExReportMgrFlexGrid As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim stchange As New Form111, startptr As Integer, stchangebybuttonflag As Integer
        Dim newform As New Form111, buildcrietria() As String
        Dim inum As Integer



        ' The sale versus sample report follows the same branch rule on NewWinFlag as the sample
        ' reports.
        If NewWinFlag > 0 Then
            stchange = newform

            startptr = 26

            ' SK_StatewiseSaleVsSampleReport_mAIN returns the same keyed shape as the other
            ' reports, which is what lets the copy and stack code below stay identical.
            pms.retval2 = ExReportMgrFlexGrid.SK_StatewiseSaleVsSampleReport_mAIN(stchange, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next

            newform.MSHFlexGrid1.Focus()
        Else
            ' The form is cleared only on the same-window path, so an earlier report stays visible
            ' here when a new window is used.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = ExReportMgrFlexGrid.SK_StatewiseSaleVsSampleReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' dispstack and inum both come from item "1", so the date lookup reads exactly the row the
        ' stack now points to.
        dispstack = pms.retval2.Item("1")

        inum = pms.retval2.Item("1")
        buildcrietria = Split(pms.DispRecord(inum, 0), "|PMS|")
        clickdate1 = pms.DispRecord(inum, buildcrietria(1))
        ' The end date is always one column to the right of the start date named in the criteria
        ' string.
        clickdate2 = pms.DispRecord(inum, buildcrietria(1) + 1)
        pms.cdt1 = clickdate1
        pms.cdt2 = clickdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

    ' GET ALL THE TERRITORY WHICH YOU HAVE SELECTED 
    Public Sub mnuterritorycriticalanalysisterritoryarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryarea.Click
        ' Failures in the territory query are skipped the same way, and the date range falls back
        ' to its starting values.
        On Error Resume Next
        Dim disparr As Object, rowapex As Object, colapex As Object
        Dim clickdate1 As Date = pms.cdt1, clickdate2 As Date = pms.cdt2
        Dim ExReportMgrFlexGrid As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim stchange As New Form111, startptr As Integer, stchangebybuttonflag As Integer
        Dim newform As New Form111, buildcrietria() As String
        Dim inum As Integer


        If NewWinFlag > 0 Then
            stchange = newform

            startptr = 25

            ' TerritoryPerArea_mAIN receives the new form here and this form in the other branch;
            ' the remaining arguments are the same in both.
            pms.retval2 = ExReportMgrFlexGrid.TerritoryPerArea_mAIN(stchange, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next

            newform.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' Same call as the new-window branch except for the target form.
            pms.retval2 = ExReportMgrFlexGrid.TerritoryPerArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        inum = pms.retval2.Item("1")
        ' The criteria string in column 0 is rebuilt from this territory report's row, so its date
        ' column can differ from the previous report's.
        buildcrietria = Split(pms.DispRecord(inum, 0), "|PMS|")
        clickdate1 = pms.DispRecord(inum, buildcrietria(1))
        clickdate2 = pms.DispRecord(inum, buildcrietria(1) + 1)
        pms.cdt1 = clickdate1
        pms.cdt2 = clickdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub

    ' GET ALL THE HEAD QUATER YOU HAVE SELECTED
    Public Sub mnuterritorycriticalanalysisterritoryhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryhead.Click
        ' Like the other handlers, this one cannot raise an error to its caller.
        On Error Resume Next
        Dim disparr As Object, rowapex As Object, colapex As Object
        Dim clickdate1 As Date = pms.cdt1, clickdate2 As Date = pms.cdt2
        Dim ExReportMgrFlexGrid As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim stchange As New Form111, startptr As Integer, stchangebybuttonflag As Integer
        Dim newform As New Form111, buildcrietria() As String
        Dim inum As Integer

        If NewWinFlag > 0 Then
            stchange = newform

            startptr = 26

            ' TerritoryPerHeadQtr_mAIN fills the headquarter listing; its result is copied cell by
            ' cell into the shared pms.DispRecord.
            pms.retval2 = ExReportMgrFlexGrid.TerritoryPerHeadQtr_mAIN(stchange, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next

            newform.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' This form was cleared just above, so the headquarter report starts from a reset
            ' grid.
            pms.retval2 = ExReportMgrFlexGrid.TerritoryPerHeadQtr_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, clickdate1, clickdate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            disparr = pms.retval2.Item("2")
            For rowapex = LBound(disparr, 1) To UBound(disparr, 1)
                For colapex = LBound(disparr, 2) To UBound(disparr, 2)
                    pms.DispRecord(rowapex, colapex) = disparr(rowapex, colapex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        inum = pms.retval2.Item("1")
        buildcrietria = Split(pms.DispRecord(inum, 0), "|PMS|")
        ' The start date is read from the column named in the criteria string, and the end date
        ' from the column after it.
        clickdate1 = pms.DispRecord(inum, buildcrietria(1))
        clickdate2 = pms.DispRecord(inum, buildcrietria(1) + 1)
        pms.cdt1 = clickdate1
        pms.cdt2 = clickdate2
        ' After the dates are saved, the display board is set up with mode 0 on this form, as in
        ' every other handler.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
