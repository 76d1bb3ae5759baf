' Menu handlers that build account and analysis reports in a grid window. Each handler reads the
' shared period from pms.cdt1 and pms.cdt2 and calls a report engine. The output goes either to a
' fresh Form11New when NewWinFlag is above zero, or to this form after it is cleared. The report's
' grid comes back in retval2("2") and is copied into DispRecord. The handler then uses the row
' index in retval2("1") to read the period dates back into pms. Last, it sets up the display board
' on whichever form shows the report. DispStack, DispRecord, retval2 and the pms dates are shared,
' so each report changes the starting state for the next.
#Region "Imports"
Imports System.Security
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Drawing.Color

#End Region

Partial Class Form11New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Region "Account Report"
    ''' <summary>
    ''' Builds the trial balance. The user may choose the old or new report style only when
    ''' AllowNew_TaxAc is set and at least one of the three tax-account table checks returns True.
    ''' </summary>
    Public Sub mnuaccountledgertrial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgertrial.Click
        ' With On Error Resume Next, a failing statement is skipped and execution carries on. A
        ' failed report call can therefore leave DispRecord, DispStack and the pms period dates
        ' holding earlier values.
        On Error Resume Next



        Dim Tempdbsave As PmsEssacNet.PmsEssac4
        Dim I As Object, j As Object
        Dim WHICHFLAGSET As Boolean = False
        Dim SHOWMSG As Integer = 0

        ' Each tax flag becomes 1 when MR_PMSCheckTable returns False for its table. Only when all
        ' three flags are 1 is the old style forced without asking.
        Dim tax1 As Integer = 0
        Dim tax2 As Integer = 0
        Dim tax3 As Integer = 0

        WHICHFLAGSET = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
        If WHICHFLAGSET = False Then
            tax1 = 1
        End If

        WHICHFLAGSET = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
        If WHICHFLAGSET = False Then
            tax2 = 1
        End If

        WHICHFLAGSET = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
        If WHICHFLAGSET = False Then
            tax3 = 1
        End If

        ' Example: if only Sale_TaxAc returns False, tax1 is 1 but tax2 and tax3 stay 0. SHOWMSG
        ' then stays 0, and the style popup is still offered when AllowNew_TaxAc is True.
        If tax1 = 1 And tax2 = 1 And tax3 = 1 Then
            SHOWMSG = 1
        End If


        ' The popup's return value is the style choice. Only 2 selects TrailBalanceAllWithGroup.
        ' Any other value, including the forced 1, falls through to TrailBalanceAllWithGroup_ORG.
        If Not (SHOWMSG = 1) And AllowNew_TaxAc = True Then
            SHOWMSG = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Trial Balance Report Style", "&Old Trial Balance Report", "&New Trial Balance Report", True, True, 1, True, 0)
        Else
            SHOWMSG = 1
        End If

        ' These locals start from the shared period but are overwritten further down with the
        ' dates the report stores in its stack row.
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2


        Tempdbsave = New PmsEssacNet.PmsEssac4
        ' Both forms are created on every call. When NewWinFlag is above zero, dispform is pointed
        ' at frmData so both names share one new window; otherwise the report targets Me.
        Dim dispform As New Form11New
        Dim frmData As New Form11New
        Dim spt As String()


        If Me.NewWinFlag > 0 Then
            dispform = frmData
            If (SHOWMSG = 2) Then
                retval2 = Tempdbsave.TrailBalanceAllWithGroup(dispform, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, False, dispform, pms.D_pwd, WArea, 0)
            Else
                retval2 = Tempdbsave.TrailBalanceAllWithGroup_ORG(dispform, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, pms.D_pwd, WArea, 0)
            End If

            ' retval2("2") holds the two-dimensional grid the report built. It is copied cell by
            ' cell into DispRecord using the returned array's own bounds, so DispRecord must
            ' already be at least that large in both dimensions.
            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            dispform.SetAnalyticsReportKey("Account_Finalaccount_TrialBalance")
            frmData.MSHFlexGrid1.Focus()
        Else
            ' When this window is reused, its earlier grid content is cleared and both combo boxes
            ' are hidden before the report fills it again.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            If (SHOWMSG = 2) Then
                retval2 = Tempdbsave.TrailBalanceAllWithGroup(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, False, dispform, pms.D_pwd, WArea, 0)
            Else
                retval2 = Tempdbsave.TrailBalanceAllWithGroup_ORG(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, pms.D_pwd, WArea, 0)
            End If

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            SetAnalyticsReportKey("Account_Finalaccount_TrialBalance")
            Me.MSHFlexGrid1.Focus()

        End If


        ' retval2("1") is the stack row index of the report just built. Column 0 of that row is
        ' split on "|PMS|", and the second piece gives the column holding the period start; the
        ' end date sits in the next column. Example: if that cell splits with "7" as its second
        ' piece, cdt1 comes from column 7 and cdt2 from column 8, and both become the shared pms
        ' period.
        DispStack = retval2("1")
        Dim chkDispStack As Integer = retval2("1")
        spt = Split(DispRecord(chkDispStack, 0), "|PMS|")
        cdt1 = DispRecord(chkDispStack, spt(1))
        cdt2 = DispRecord(chkDispStack, spt(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' IIf evaluates both arguments, but it passes the new window only when NewWinFlag is above
        ' zero; otherwise it passes this form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, dispform, Me), 0)
    End Sub

    ''' <summary>
    ''' Company-wise collection analysis. It follows the trial balance flow with ReportEssNet and no
    ''' style choice, passing pms.cdt1 and pms.cdt2 directly to the report call.
    ''' </summary>
    Public Sub mnuanalysiscollectioncomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollectioncomp.Click


        On Error Resume Next

        Dim I As Object, j As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2



        Dim Tempdbsave As New PmsEssReportNet.ReportEssNet
        Dim dispform As New Form11New
        Dim frmData As New Form11New
        If Me.NewWinFlag > 0 Then
            dispform = frmData
            retval2 = Tempdbsave.Sk_CollectionCompanyWise_MAIN(dispform, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, pms.D_pwd, WArea, "", "", 0, False)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            dispform.SetAnalyticsReportKey("Analysis_Collection_Report_Company_Wise")
            frmData.MSHFlexGrid1.Focus()
        Else
            ' As in the trial balance, the same form is cleared and its combos hidden before the
            ' report redraws into it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = Tempdbsave.Sk_CollectionCompanyWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, pms.D_pwd, WArea, "", "", 0, False)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            SetAnalyticsReportKey("Analysis_Collection_Report_Company_Wise")
            Me.MSHFlexGrid1.Focus()
        End If
        ' The same period recovery applies here: the pms dates become whatever the report stored
        ' in the row at retval2("1").
        DispStack = retval2("1")
        Dim chkDispStack As Integer = retval2("1")
        Dim spt = Split(DispRecord(chkDispStack, 0), "|PMS|")
        cdt1 = DispRecord(chkDispStack, spt(1))
        cdt2 = DispRecord(chkDispStack, spt(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, dispform, Me), 0)
    End Sub


    ''' <summary>
    ''' Bill-wise payment detail. It passes the local date copies, which equal pms.cdt1 and pms.cdt2
    ''' on entry, so the report sees the current shared period.
    ''' </summary>
    Public Sub mnuanalysiscollectionpaymentdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollectionpaymentdetail.Click
        On Error Resume Next


        Dim I As Object, j As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2


        Dim Tempdbsave As New PmsEssReportNet.ReportEssNet
        Dim dispform As New Form11New
        Dim frmData As New Form11New

        If Me.NewWinFlag > 0 Then
            dispform = frmData
            retval2 = Tempdbsave.Sk_BillwisePaymentdetail_040210_Main(dispform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            ' In the new-window case, focus goes to the new form's grid rather than this one's.
            frmData.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = Tempdbsave.Sk_BillwisePaymentdetail_040210_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next


            MSHFlexGrid1.Focus()

        End If

        ' The stack pointer and period are updated after either branch, so the next report starts
        ' from the dates this one recorded.
        DispStack = retval2("1")
        Dim chkDispStack As Integer = retval2("1")
        Dim spt = Split(DispRecord(chkDispStack, 0), "|PMS|")
        cdt1 = DispRecord(chkDispStack, spt(1))
        cdt2 = DispRecord(chkDispStack, spt(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, dispform, Me), 0)

    End Sub

    ''' <summary>
    ''' State-wise collection detail. It uses the same window choice, grid copy and period recovery
    ''' as the other handlers.
    ''' </summary>
    Public Sub mnuanalysiscollstatedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollstatedetail.Click
        On Error Resume Next

        Dim I As Object, j As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2



        Dim Tempdbsave As New PmsEssReportNet.ReportEssNet
        Dim dispform As New Form11New
        Dim frmData As New Form11New
        If Me.NewWinFlag > 0 Then
            dispform = frmData
            ' The report is built directly into the new window, and its grid is then copied into
            ' DispRecord.
            retval2 = Tempdbsave.StatewiseCollection(dispform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next
            frmData.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            retval2 = Tempdbsave.StatewiseCollection(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()

        End If
        ' retval2("1") must be a valid DispRecord row whose column 0 contains "|PMS|"; otherwise
        ' spt(1) fails, the error is skipped, and the dates keep their earlier values.
        DispStack = retval2("1")
        Dim chkDispStack As Integer = retval2("1")
        Dim spt = Split(DispRecord(chkDispStack, 0), "|PMS|")
        cdt1 = DispRecord(chkDispStack, spt(1))
        cdt2 = DispRecord(chkDispStack, spt(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, dispform, Me), 0)
    End Sub

    Private Sub mnuanalysiscollstatesumm_Click()

    End Sub

    ''' <summary>
    ''' Calls SK_PurchSaleReportGrpProduct_Main on the chosen window, using the same copy, stack and
    ''' period steps as the handlers above.
    ''' </summary>
    Public Sub mnuanalysisgroupbysalepur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisgroupbysalepur.Click

        On Error Resume Next

        Dim I As Object, j As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2



        Dim Tempdbsave As New PmsEssReportNet.ReportEssNet
        Dim dispform As New Form11New
        Dim frmData As New Form11New
        If Me.NewWinFlag > 0 Then
            dispform = frmData
            retval2 = Tempdbsave.SK_PurchSaleReportGrpProduct_Main(dispform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            frmData.MSHFlexGrid1.Focus()
        Else

            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Like the other reports, it receives the current DispStack and DispRecord along with
            ' the local period dates and two empty string arguments.
            retval2 = Tempdbsave.SK_PurchSaleReportGrpProduct_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            Dim IIN = retval2("2")
            For I = LBound(IIN, 1) To UBound(IIN, 1)
                For j = LBound(IIN, 2) To UBound(IIN, 2)
                    DispRecord(I, j) = IIN(I, j)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        ' The dates read back here replace pms.cdt1 and pms.cdt2, and the display board is then
        ' set on the form that shows the report.
        DispStack = retval2("1")
        Dim chkDispStack As Integer = retval2("1")
        Dim spt = Split(DispRecord(chkDispStack, 0), "|PMS|")
        cdt1 = DispRecord(chkDispStack, spt(1))
        cdt2 = DispRecord(chkDispStack, spt(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, dispform, Me), 0)

    End Sub

#End Region

End Class
