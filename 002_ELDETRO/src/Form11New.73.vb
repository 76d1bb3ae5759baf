' Sales report menu handlers for this form: each runs a report routine from an external report
' library and loads the result into the shared pms display state. A handler passes a target form,
' the connection string, the current date range and the shared DispStack/DispRecord arrays to the
' routine. It copies item "2" of the returned collection (a 2-D array) cell by cell into
' pms.DispRecord and takes item "1" as the new DispStack row. It then reads that row's date range
' back into pms.cdt1/cdt2 and ends with JK_SettingDisplayBoard. When NewWinFlag is positive, three
' handlers build the report on a new Form11New instead of this one.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form


    Public Sub mnuaccountbookssales2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuaccountbookssales2.Click

        ' With Resume Next, a failed table check, report call or array index is skipped silently,
        ' so later steps can run on whatever pms.retval2 held before.
        On Error Resume Next
        Dim RetValue As Object
        Dim i, j As Object
        Dim SaleR As Boolean
        Dim SaleRFlag As Integer
        Dim TagNoSaleRFlag As Integer
        Dim TagYesSaleRFlag As Integer
        Dim TagMtagSaleRFlag As Integer
        Dim fromdatetemp, todatetemp As DateTime
        ' Each of the three checks sets its own flag when MR_PMSCheckTable returns False;
        ' SaleRFlag is preset to 1 only when all three return False.
        Dim VarSR As String = "Sale_TaxAc"
        SaleR = MR_PMSCheckTable(VarSR, pms.ADOStrcnn, True)
        If Not SaleR Then
            TagNoSaleRFlag = 1
        End If
        VarSR = "Tout_TaxAc"
        SaleR = MR_PMSCheckTable(VarSR, pms.ADOStrcnn, True)
        If Not SaleR Then
            TagYesSaleRFlag = 1
        End If
        VarSR = "Credit_TaxAc"
        SaleR = MR_PMSCheckTable(VarSR, pms.ADOStrcnn, True)
        If Not SaleR Then
            TagMtagSaleRFlag = 1
        End If
        If TagNoSaleRFlag = 1 And TagYesSaleRFlag = 1 And TagMtagSaleRFlag = 1 Then
            SaleRFlag = 1
        End If
        Dim Var As Object
        Dim VarHead As String
        Dim VarMsg1 As String
        Dim VarMsg2 As String
        Dim VarMsg3 As String
        ' Precedence makes this (Not (SaleRFlag = 1)) And AllowNew_TaxAc, so the style popup
        ' appears only if at least one check returned True and AllowNew_TaxAc is set; otherwise
        ' style 1 is forced.
        If Not SaleRFlag = 1 And AllowNew_TaxAc Then
            Var = PmsUtl.AS_enmPopUpOption.OptionNew
            VarHead = "PMS REPORT"
            VarMsg1 = "Sale Register Style"
            VarMsg2 = "&Old Sale R"
            VarMsg3 = "&New Sale R"
            SaleRFlag = PmsUtl.AS_LoadPopUp_081011(Var, VarHead, VarMsg1, VarMsg2, VarMsg3, True, True, 1, True, 0)
        Else
            SaleRFlag = 1
        End If

        fromdatetemp = pms.cdt1
        todatetemp = pms.cdt2

        ' Two new forms are created. In the new-window branch sformtemp is pointed at sformtemp2,
        ' so the report, the focus call and the display board all use the same instance.
        Dim TRHStrc As New PmsEssacNet.PmsEssac4
        Dim sformtemp As New Form11New
        Dim sformtemp2 As New Form11New

        If NewWinFlag > 0 Then
            sformtemp = sformtemp2
            ' A popup result of 2 picks SalesRegisterR_Main; any other value, including the forced
            ' 1, picks the _Org routine.
            If SaleRFlag = 2 Then
                pms.retval2 = TRHStrc.SalesRegisterR_Main(sformtemp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Else
                pms.retval2 = TRHStrc.SalesRegisterR_Main_Org(sformtemp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If

            ' Item "2" is a 2-D array copied over pms.DispRecord using its own bounds, so
            ' DispRecord must be at least as large in both dimensions or the out-of-range cells
            ' are skipped under Resume Next.
            RetValue = pms.retval2.Item("2")
            For i = LBound(RetValue, 1) To UBound(RetValue, 1)
                For j = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(i, j) = RetValue(i, j)
                Next j
            Next i
            sformtemp2.MSHFlexGrid1.Focus()
        Else
            ' Same-window path: the form is cleared and both combos are hidden before the report
            ' is written into Me.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            If SaleRFlag = 2 Then
                pms.retval2 = TRHStrc.SalesRegisterR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Else
                pms.retval2 = TRHStrc.SalesRegisterR_Main_Org(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If

            RetValue = pms.retval2.Item("2")
            For i = LBound(RetValue, 1) To UBound(RetValue, 1)
                For j = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(i, j) = RetValue(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the DispStack row just filled. Column 0 of that row holds text split on
        ' "|PMS|", and element 1 is the column of the from-date, with the to-date in the next
        ' column. For example, "x|PMS|5" reads the dates from columns 5 and 6, because the string
        ' "5" plus 1 is added numerically under Option Strict Off.
        pms.DispStack = pms.retval2.Item("1")
        Dim INT1 As Integer = pms.retval2.Item("1")
        Dim VBB2() As String = Split(pms.DispRecord(INT1, 0), "|PMS|")
        fromdatetemp = pms.DispRecord(INT1, VBB2(1))
        todatetemp = pms.DispRecord(INT1, VBB2(1) + 1)
        pms.cdt1 = fromdatetemp
        pms.cdt2 = todatetemp

        ' IIf evaluates both branches before choosing, so the board is set up on the new form when
        ' NewWinFlag > 0 and on Me otherwise.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, sformtemp, Me), 0)


    End Sub

    ''' <summary>
    ''' Runs only from the party-selection form SK_FrmCusparty and always targets this form; the
    ''' report is chosen by the flag in that form's grid.
    ''' </summary>
    Public Sub AllPartyPendingReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPartyPendingReportToolStripMenuItem.Click
        On Error Resume Next
        Dim RetValue As Object
        Dim C1, r1 As Object

        Dim ListObj As Object

        Dim fromdatetemp, todatetemp As DateTime
        Dim AccType As String = String.Empty
        fromdatetemp = pms.cdt1
        todatetemp = pms.cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objSelectSale2 As New PmsEssReportNet.ReportEssNet
        ' Row 2, column 1 of the selection grid must read 1. Otherwise no report runs, pms.retval2
        ' keeps its previous contents, and the steps below reread the old result.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then 'ALL PARTY OUTSTANDING
            pms.retval2 = objSelectSale2.MR_AllPartyPendingOrder_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromdatetemp, todatetemp, pms.DispStack, pms.DispRecord, pms.LoginOperator)

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next C1
            Next

        End If

        ' The same row/column date recovery as the sales register: column 0 after "|PMS|" gives
        ' the from-date column, and the next column holds the to-date.
        pms.DispStack = pms.retval2.Item("1")
        Dim INT1 As Integer = pms.retval2.Item("1")
        Dim VBB2() As String = Split(pms.DispRecord(INT1, 0), "|PMS|")
        fromdatetemp = pms.DispRecord(INT1, VBB2(1))
        todatetemp = pms.DispRecord(INT1, VBB2(1) + 1)
        pms.cdt1 = fromdatetemp
        pms.cdt2 = todatetemp


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ListObj, Me), 0)


        ' The selection form is closed only after the display board has been set, because its grid
        ' was read above.
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' The final statement report also needs pms.D_pwd and WArea beyond the usual arguments;
    ''' otherwise it follows the sales register's new-window and same-window split.
    ''' </summary>
    Public Sub FinalStatementToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalStatementToolStripMenuItem1.Click
        On Error Resume Next
        Dim RetValue As Object
        Dim r1, C1 As Object

        Dim fromdatetemp, todatetemp As DateTime


        fromdatetemp = pms.cdt1
        todatetemp = pms.cdt2

        Dim objSelectSale2 As New PmsEssReportNet.ReportEssNet
        Dim ListObjtemp As New Form11New
        Dim ListObjtemp2 As New Form11New

        ' The new-window path neither clears this form nor hides its combos, because the report is
        ' written into ListObjtemp2.
        If NewWinFlag > 0 Then
            ListObjtemp = ListObjtemp2
            pms.retval2 = objSelectSale2.MRV_CompGroupBillProd_Main_Fast(ListObjtemp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next
            Next
            ListObjtemp2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objSelectSale2.MRV_CompGroupBillProd_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If

        ' Runs on both paths, so the date range always comes from the row the report just returned
        ' in item "1".
        pms.DispStack = pms.retval2.Item("1")
        Dim INT1 As Integer = pms.retval2.Item("1")
        Dim VBB2() As String = Split(pms.DispRecord(INT1, 0), "|PMS|")
        fromdatetemp = pms.DispRecord(INT1, VBB2(1))
        todatetemp = pms.DispRecord(INT1, VBB2(1) + 1)
        pms.cdt1 = fromdatetemp
        pms.cdt2 = todatetemp
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ListObjtemp, Me), 0)


    End Sub

    ''' <summary>
    ''' Works like the all-party report but checks a different selection-grid row and calls the
    ''' company-wise bill-wise routine, which takes two string arguments and no trailing number.
    ''' </summary>
    Public Sub CompanyWiseBillWiseReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseBillWiseReportToolStripMenuItem1.Click
        On Error Resume Next
        Dim RetValue As Object
        Dim C1, r1 As Object
        Dim ListObj As Object

        Dim AccType As String = String.Empty


        Dim fromdatetemp, todatetemp As DateTime
        fromdatetemp = pms.cdt1
        todatetemp = pms.cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objSelect As New PmsEssReportNet.ReportEssNet
        ' Row 3, column 1 of the selection grid must be 1. If it is not, the code below reads the
        ' previous pms.retval2.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1)) = 1 Then 'PARTY WISE DETAILED REPORT
            pms.retval2 = objSelect.MR_CompWiseBillWiseSale_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromdatetemp, todatetemp, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next
            Next

        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim INT1 As Integer = pms.retval2.Item("1")
        Dim VBB2() As String = Split(pms.DispRecord(INT1, 0), "|PMS|")
        fromdatetemp = pms.DispRecord(INT1, VBB2(1))
        todatetemp = pms.DispRecord(INT1, VBB2(1) + 1)
        pms.cdt1 = fromdatetemp
        pms.cdt2 = todatetemp
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ListObj, Me), 0)

        ' As in the all-party handler, the selection form is closed last.
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Reverse charge report, following the same new-window versus same-window pattern as the final
    ''' statement handler.
    ''' </summary>
    Public Sub ReverseChargeReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseChargeReportToolStripMenuItem1.Click
        On Error Resume Next
        Dim RetValue As Object
        Dim r1, C1 As Object

        Dim fromdatetemp, todatetemp As DateTime


        fromdatetemp = pms.cdt1
        todatetemp = pms.cdt2

        Dim objSelectSale2 As New PmsEssReportNet.ReportEssNet
        Dim ListObjtemp As New Form11New
        Dim ListObjtemp2 As New Form11New

        ' A positive NewWinFlag sends the output to a fresh form and leaves this form's grid and
        ' combos untouched.
        If NewWinFlag > 0 Then
            ListObjtemp = ListObjtemp2
            pms.retval2 = objSelectSale2.MR_ReverseChargeReport_Main_Fast(ListObjtemp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next
            Next
            ListObjtemp2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objSelectSale2.MR_ReverseChargeReport_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            RetValue = pms.retval2.Item("2")
            For r1 = LBound(RetValue, 1) To UBound(RetValue, 1)
                For C1 = LBound(RetValue, 2) To UBound(RetValue, 2)
                    pms.DispRecord(r1, C1) = RetValue(r1, C1)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If

        ' pms.cdt1/cdt2 are overwritten with the dates stored in the returned row, so the next
        ' report starts from the range this report recorded.
        pms.DispStack = pms.retval2.Item("1")
        Dim INT1 As Integer = pms.retval2.Item("1")
        Dim VBB2() As String = Split(pms.DispRecord(INT1, 0), "|PMS|")
        fromdatetemp = pms.DispRecord(INT1, VBB2(1))
        todatetemp = pms.DispRecord(INT1, VBB2(1) + 1)
        pms.cdt1 = fromdatetemp
        pms.cdt2 = todatetemp
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ListObjtemp, Me), 0)


    End Sub


End Class
