' Five menu handlers each run one ReportEssNet report and load its result into the shared
' DispRecord buffer for display. Each handler starts the report from the current cdt1/cdt2 range.
' It passes the form that will show the output: a new Form11New when NewWinFlag is positive,
' otherwise this form after clearing it. It then copies the returned array into DispRecord, stores
' the returned stack index in DispStack, and reads the from and to dates out of that DispRecord
' row back into cdt1/cdt2. JK_SettingDisplayBoard runs last, after all of these are updated.
Option Strict Off
Option Explicit On

Imports PmsEssReportNet
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

#Region "Windows Form Designer generated code "
#End Region 

    Public Sub mnuanalysisoutarea_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuanalysisoutarea.Click
        ' With On Error Resume Next, a failing statement is skipped and the handler carries on, so
        ' if the report call fails, the copy loops and date reads run against whatever retval2
        ' last held.
        On Error Resume Next
        Dim retarr As Object
        Dim p, q As Object
        Dim FDATE, tdate As Date
        ' The report starts from the range left by the previous run of any of these handlers, kept
        ' in cdt1 and cdt2.
        FDATE = cdt1 : tdate = cdt2
        Dim ClsObj As New ReportEssNet
        Dim frmobj1 As New Form11New
        Dim frmobj2 As New Form11New
        If (NewWinFlag > 0) Then
            ' After this assignment both variables refer to the same new form, so the report, the
            ' grid focus and the display-board call all target that one new window rather than
            ' this form.
            frmobj1 = frmobj2
            ' The report also receives DispStack and DispRecord, and returns an object indexed by
            ' key: item "1" is the new stack index and item "2" is a two-dimensional result array.
            retval2 = ClsObj.AgeOutArea_main_Fast(frmobj1, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            ' Bounds come from the returned array, so DispRecord must be at least as large in both
            ' dimensions; only cells inside those bounds are overwritten and the rest keep earlier
            ' values.
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            frmobj2.MSHFlexGrid1.Focus()
        Else
            ' When reusing this form, it is cleared and both combo boxes are hidden before the
            ' report writes into it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ClsObj.AgeOutArea_main_Fast(Me, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" serves both as the new DispStack value and as the DispRecord row that holds
        ' this report's date columns.
        DispStack = retval2("1")
        Dim j As Integer
        Dim splarr() As String
        j = retval2("1")
        ' Column 0 of that row is a "|PMS|"-delimited string whose second field names the column
        ' holding the from-date, with the to-date in the next column. For example, "a|PMS|7" reads
        ' FDATE from column 7 and tdate from column 8; with Option Strict Off, the string "7" plus
        ' 1 becomes the number 8.
        splarr = Split(DispRecord(j, 0), "|PMS|")
        FDATE = DispRecord(j, splarr(1))
        tdate = DispRecord(j, splarr(1) + 1)
        ' Saving the dates back makes the next report from any of these menus start from this
        ' range.
        cdt1 = FDATE
        cdt2 = tdate
        ' IIf evaluates both branches, which is harmless here because both are plain form
        ' references; the display board is set up on whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence as the handler above, with Sk_AgewisePartyOut_040210_Main as the report entry
    ''' point.
    ''' </summary>
    Public Sub mnuanalysisoutdate_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuanalysisoutdate.Click
        On Error Resume Next
        Dim retarr As Object
        Dim p, q As Object
        Dim FDATE, tdate As Date
        FDATE = cdt1 : tdate = cdt2
        Dim ClsObj As New ReportEssNet
        Dim frmobj1 As New Form11New
        Dim frmobj2 As New Form11New
        If (NewWinFlag > 0) Then
            frmobj1 = frmobj2
            ' As above, the new window's form is passed so the report fills that form's grid
            ' instead of this one.
            retval2 = ClsObj.Sk_AgewisePartyOut_040210_Main(frmobj1, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            frmobj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ClsObj.Sk_AgewisePartyOut_040210_Main(Me, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim j As Integer
        Dim splarr() As String
        j = retval2("1")
        splarr = Split(DispRecord(j, 0), "|PMS|")
        FDATE = DispRecord(j, splarr(1))
        tdate = DispRecord(j, splarr(1) + 1)
        ' Both dates are stored on one line here, with the same effect as the separate assignments
        ' in the first handler.
        cdt1 = FDATE : cdt2 = tdate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence again, with AgeOutDistrict_MAIN_Fast as the only difference.
    ''' </summary>
    Public Sub mnuanalysisouthead_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuanalysisouthead.Click
        On Error Resume Next
        Dim retarr As Object
        Dim p, q As Object
        Dim FDATE, tdate As Date
        FDATE = cdt1 : tdate = cdt2
        Dim ClsObj As New ReportEssNet
        Dim frmobj1 As New Form11New
        Dim frmobj2 As New Form11New
        If (NewWinFlag > 0) Then
            frmobj1 = frmobj2
            retval2 = ClsObj.AgeOutDistrict_MAIN_Fast(frmobj1, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            frmobj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ClsObj.AgeOutDistrict_MAIN_Fast(Me, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim j As Integer
        Dim splarr() As String
        j = retval2("1")
        splarr = Split(DispRecord(j, 0), "|PMS|")
        ' If the column-0 string has no second field, these two reads fail and are skipped, so
        ' cdt1 and cdt2 keep their previous values.
        FDATE = DispRecord(j, splarr(1))
        tdate = DispRecord(j, splarr(1) + 1)
        cdt1 = FDATE : cdt2 = tdate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence, using AgeOutParty_MAIN_Fast.
    ''' </summary>
    Public Sub mnuanalysisoutparty_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuanalysisoutparty.Click
        On Error Resume Next
        Dim retarr As Object
        Dim p, q As Object
        Dim FDATE, tdate As Date
        FDATE = cdt1 : tdate = cdt2
        Dim ClsObj As New ReportEssNet
        Dim frmobj1 As New Form11New
        Dim frmobj2 As New Form11New
        If (NewWinFlag > 0) Then
            frmobj1 = frmobj2
            retval2 = ClsObj.AgeOutParty_MAIN_Fast(frmobj1, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            frmobj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ClsObj.AgeOutParty_MAIN_Fast(Me, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim j As Integer
        Dim splarr() As String
        j = retval2("1")
        splarr = Split(DispRecord(j, 0), "|PMS|")
        FDATE = DispRecord(j, splarr(1))
        tdate = DispRecord(j, splarr(1) + 1)
        cdt1 = FDATE : cdt2 = tdate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same sequence, using AgeOutAreaSummary_Main_Fast.
    ''' </summary>
    Public Sub mnuanalysisoutsummary_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuanalysisoutsummary.Click
        On Error Resume Next
        Dim retarr As Object
        Dim p, q As Object
        Dim FDATE, tdate As Date
        FDATE = cdt1 : tdate = cdt2
        Dim ClsObj As New ReportEssNet
        Dim frmobj1 As New Form11New
        Dim frmobj2 As New Form11New
        If (NewWinFlag > 0) Then
            frmobj1 = frmobj2
            retval2 = ClsObj.AgeOutAreaSummary_Main_Fast(frmobj1, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            frmobj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ClsObj.AgeOutAreaSummary_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, FDATE, tdate, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarr = retval2("2")
            For p = LBound(retarr, 1) To UBound(retarr, 1)
                For q = LBound(retarr, 2) To UBound(retarr, 2)
                    DispRecord(p, q) = retarr(p, q)
                Next q
            Next p
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim j As Integer
        Dim splarr() As String
        j = retval2("1")
        splarr = Split(DispRecord(j, 0), "|PMS|")
        FDATE = DispRecord(j, splarr(1))
        tdate = DispRecord(j, splarr(1) + 1)
        cdt1 = FDATE : cdt2 = tdate
        ' As in every handler, the display board is configured only after DispRecord, DispStack
        ' and the dates are all in place.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmobj1, Me), 0)
    End Sub
End Class
