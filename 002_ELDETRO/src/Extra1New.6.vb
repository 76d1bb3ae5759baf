' Five menu handlers on the report form each run one report routine from PmsSmEssNet and move its
' results into the shared pms state. Each handler starts from the date range in pms.cdt1 and
' pms.cdt2. It runs the routine either on a fresh Extra1New window, when NewWinFlag is above zero,
' or on this form after clearing it. It then copies the array returned under key "2" into
' pms.DispRecord and stores key "1" in pms.DispStack. Key "1" also serves as a row number into
' DispRecord, where column 0 points at the report's from and to dates; these go back into cdt1 and
' cdt2 before JK_SettingDisplayBoard refreshes the target form.
Imports AxMSHierarchicalFlexGridLib
Partial Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    'PURCHASE REGISTER DETAIL SUPPLIER WISE
    Public Sub mnupurchaseregistersupplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurchaseregistersupplier.Click
        ' With On Error Resume Next, a failing statement is skipped and the handler goes on. An
        ' out-of-range index in the copy or date steps below therefore leaves that value unchanged
        ' instead of stopping the report.
        On Error Resume Next
        Dim Rs As Object
        Dim I As Object
        Dim J As Object

        Dim PFDate As Date
        Dim PTDate As Date

        ' The report runs over the range already held in pms.cdt1 and pms.cdt2. These locals are
        ' overwritten at the end with the dates the report stored in DispRecord.
        PFDate = pms.cdt1
        PTDate = pms.cdt2
        Dim PmsSmess As New PmsSmEssNet.PmsSmEssNet
        Dim frmEss As Extra1New = New Extra1New
        Dim frmEss1 As Extra1New = New Extra1New
        ' When NewWinFlag is above zero the report goes to a new Extra1New. frmEss is pointed at
        ' frmEss1 so both names refer to that one window, which JK_SettingDisplayBoard receives at
        ' the end.
        If NewWinFlag > 0 Then
            frmEss = frmEss1
            ' This routine also takes pms.D_pwd and WArea, which the other handlers here do not
            ' pass.
            pms.retval2 = PmsSmess.MR_PurchaseRegisterParty_main(frmEss, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            Rs = pms.retval2.Item("2")
            ' Element-by-element copy of the 2D result into pms.DispRecord over the result's own
            ' bounds. DispRecord must be at least that large in both dimensions, otherwise the
            ' assignments that fall outside it are skipped under Resume Next.
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            frmEss1.MSHFlexGrid1.Focus()
        Else

            ' The report is drawn into this same window, so it is reset and both combo boxes are
            ' hidden before the routine fills it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmess.MR_PurchaseRegisterParty_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' Key "1" of the result is kept as the current display stack position and is reused just
        ' below as a row index.
        pms.DispStack = pms.retval2.Item("1")

        Dim ArrDt() As String
        Dim CurrRecN As Integer

        CurrRecN = pms.retval2.Item("1")
        ' Column 0 of that row holds fields joined by "|PMS|". Field 2 is another row number, and
        ' field 1 is the column of the from date, with the to date in the next column. For
        ' example, "a|PMS|5|PMS|2" gives row 2, so PFDate comes from DispRecord(2,5) and PTDate
        ' from DispRecord(2,6).
        ArrDt = Split(pms.DispRecord(CurrRecN, 0), "|PMS|")
        CurrRecN = Val(ArrDt(2))
        PFDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)))
        PTDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)) + 1)

        ' Writing the dates back means the next report opened from these menus starts from the
        ' range this report used.
        pms.cdt1 = PFDate
        pms.cdt2 = PTDate
        ' IIf evaluates both arguments, but only the chosen form is passed: the new window when
        ' NewWinFlag is above zero, otherwise this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmEss, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow as the purchase register handler, but it calls
    ''' SaleReportBillAllBillBySalesMan_Main without the password and WArea arguments.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesman_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesman.Click
        On Error Resume Next
        Dim Rs As Object
        Dim I As Object
        Dim J As Object

        Dim PFDate As Date
        Dim PTDate As Date

        PFDate = pms.cdt1
        PTDate = pms.cdt2
        Dim PmsSmess As New PmsSmEssNet.PmsSmEssNet
        Dim frmEss As Extra1New = New Extra1New
        Dim frmEss1 As Extra1New = New Extra1New
        ' The new window holds this report while this form keeps what it already shows.
        If NewWinFlag > 0 Then
            frmEss = frmEss1
            pms.retval2 = PmsSmess.SaleReportBillAllBillBySalesMan_Main(frmEss, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            frmEss1.MSHFlexGrid1.Focus()
        Else
            ' Reset of this form before reuse, as in the purchase register handler.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmess.SaleReportBillAllBillBySalesMan_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")

        Dim ArrDt() As String
        Dim CurrRecN As Integer

        ' The same "|PMS|" lookup as above turns the stored row into the report's from and to
        ' dates.
        CurrRecN = pms.retval2.Item("1")
        ArrDt = Split(pms.DispRecord(CurrRecN, 0), "|PMS|")
        CurrRecN = Val(ArrDt(2))
        PFDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)))
        PTDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)) + 1)

        pms.cdt1 = PFDate
        pms.cdt2 = PTDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmEss, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow again, with SK_SalesmanCollection_Main as the report routine.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmancollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmancollection.Click
        On Error Resume Next
        Dim Rs As Object
        Dim I As Object
        Dim J As Object

        Dim PFDate As Date
        Dim PTDate As Date

        PFDate = pms.cdt1
        PTDate = pms.cdt2
        Dim PmsSmess As New PmsSmEssNet.PmsSmEssNet
        Dim frmEss As Extra1New = New Extra1New
        Dim frmEss1 As Extra1New = New Extra1New
        If NewWinFlag > 0 Then
            frmEss = frmEss1
            ' DispStack and DispRecord are passed in before being replaced, so the routine
            ' receives the current display state.
            pms.retval2 = PmsSmess.SK_SalesmanCollection_Main(frmEss, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            frmEss1.MSHFlexGrid1.Focus()
        Else

            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmess.SK_SalesmanCollection_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' The new stack position must be stored before the date lookup, which indexes DispRecord
        ' with it.
        pms.DispStack = pms.retval2.Item("1")

        Dim ArrDt() As String
        Dim CurrRecN As Integer

        CurrRecN = pms.retval2.Item("1")
        ArrDt = Split(pms.DispRecord(CurrRecN, 0), "|PMS|")
        CurrRecN = Val(ArrDt(2))
        PFDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)))
        PTDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)) + 1)

        pms.cdt1 = PFDate
        pms.cdt2 = PTDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmEss, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow, calling Sk_CompanySalesSalesmanWise_Main.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmancompanysale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmancompanysale.Click
        On Error Resume Next
        Dim Rs As Object
        Dim I As Object
        Dim J As Object

        Dim PFDate As Date
        Dim PTDate As Date

        PFDate = pms.cdt1
        PTDate = pms.cdt2
        Dim PmsSmess As New PmsSmEssNet.PmsSmEssNet
        Dim frmEss As Extra1New = New Extra1New
        Dim frmEss1 As Extra1New = New Extra1New
        If NewWinFlag > 0 Then
            frmEss = frmEss1
            pms.retval2 = PmsSmess.Sk_CompanySalesSalesmanWise_Main(frmEss, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            frmEss1.MSHFlexGrid1.Focus()
        Else

            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The result lands in this form's grid, which is focused once DispRecord is filled.
            pms.retval2 = PmsSmess.Sk_CompanySalesSalesmanWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")

        Dim ArrDt() As String
        Dim CurrRecN As Integer

        CurrRecN = pms.retval2.Item("1")
        ArrDt = Split(pms.DispRecord(CurrRecN, 0), "|PMS|")
        CurrRecN = Val(ArrDt(2))
        PFDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)))
        ' The to date always sits one column right of the from date in the referenced row.
        PTDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)) + 1)

        pms.cdt1 = PFDate
        pms.cdt2 = PTDate
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmEss, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow for SK_OutStandingsSalesManWise_Main. It also tags the displayed report with an
    ''' analytics key through IAnalyticsReportHost.
    ''' </summary>
    Public Sub mnurptallsalesmanbysalesmanoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanbysalesmanoutstanding.Click
        On Error Resume Next
        Dim Rs As Object
        Dim I As Object
        Dim J As Object

        Dim PFDate As Date
        Dim PTDate As Date

        PFDate = pms.cdt1
        PTDate = pms.cdt2
        Dim PmsSmess As New PmsSmEssNet.PmsSmEssNet
        Dim frmEss As Extra1New = New Extra1New
        Dim frmEss1 As Extra1New = New Extra1New
        If NewWinFlag > 0 Then
            frmEss = frmEss1
            pms.retval2 = PmsSmess.SK_OutStandingsSalesManWise_Main(frmEss, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            ' The key is set on the window that holds the result, before focus moves to its grid.
            frmEss.SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding")
            frmEss1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsSmess.SK_OutStandingsSalesManWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, PFDate, PTDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Rs = pms.retval2.Item("2")
            For I = LBound(Rs, 1) To UBound(Rs, 1)
                For J = LBound(Rs, 2) To UBound(Rs, 2)
                    pms.DispRecord(I, J) = Rs(I, J)
                Next
            Next
            ' In the same-window case the key goes on this form, matching the new-window branch.
            Me.SetAnalyticsReportKey("Inventory_Sales_SalesMan_SalesManOutstanding")
            Me.MSHFlexGrid1.Focus()
        End If
        ' From here on the steps match the other handlers: store the stack position, then recover
        ' the dates through the "|PMS|" pointer in column 0.
        pms.DispStack = pms.retval2.Item("1")
        Dim ArrDt() As String
        Dim CurrRecN As Integer
        CurrRecN = pms.retval2.Item("1")
        ArrDt = Split(pms.DispRecord(CurrRecN, 0), "|PMS|")
        CurrRecN = Val(ArrDt(2))
        PFDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)))
        PTDate = pms.DispRecord(CurrRecN, Val(ArrDt(1)) + 1)
        pms.cdt1 = PFDate
        pms.cdt2 = PTDate
        ' Refresh of whichever form received the report, after cdt1 and cdt2 hold its dates.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmEss, Me), 0)

    End Sub


End Class
