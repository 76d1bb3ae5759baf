' Runs the accounting report menu commands of this form: sales register (by sale, by account,
' date-wise), day book, balance sheet and profit and loss. Most handlers first choose between an
' older and a newer report routine by probing three tax tables and, if needed, asking the user
' through a popup. The newer PmsEssac4 routines receive the target form plus the shared pms
' connection, period dates, DispStack and DispRecord. They return a keyed result whose "2" entry
' is copied into DispRecord and whose "1" entry becomes the new DispStack position. After each
' report, JK_SettingDisplayBoard is called on the form that received it.
Imports System.Data.OleDb
Imports ADOR = ADODB.Recordset
Imports ADOCMD = ADODB.Command
Imports ADOCN = ADODB.Connection
Imports ADOX.CatalogClass
Imports ADOX.TableClass
Imports ADOX.ColumnClass
Imports IWshRuntimeLibrary
Imports System.Math
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Builds the sales register. ShowOption stays 1 only when MR_PMSCheckTable returns False for
    ''' all three tax tables; otherwise the popup picks the style. A result of 2 selects
    ''' SalesRegisterR_Main, and any other value selects SalesRegisterR_Main_Org. With NewWinFlag
    ''' above zero the report goes to a fresh Form11New; otherwise this form is cleared and reused.
    ''' Because of On Error Resume Next, a failing step is passed over and the handler runs on to
    ''' the end.
    ''' </summary>
    Public Sub mnuaccountbookssales_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssales.Click
        On Error Resume Next

        Dim RSet1, i, j As Object
        Dim CreditFlag As Boolean
        Dim ShowOption, SaleCount, ToutCount, CreditCount As Integer

        ShowOption = 0
        SaleCount = 0
        ToutCount = 0
        CreditCount = 0

        'Check if New Tax Structure Is Applicable

        CreditFlag = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            SaleCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            ToutCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            CreditCount = 1
        End If

        ' Example: if the check for Credit_TaxAc returns True, CreditCount stays 0, so ShowOption
        ' remains 0 and the user is asked for the style below.
        If SaleCount = 1 And ToutCount = 1 And CreditCount = 1 Then
            ShowOption = 1
        End If

        If ShowOption <> 1 Then
            ' Unlike the balance sheet and profit and loss handlers, this prompt is not gated by
            ' mdlTaxDetails.AllowNew_TaxAc.
            ShowOption = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Sale Register Style", "&Old Sale R", "&New Sale R", True, True, 1, True, 0)
        End If

        ' These starting values are overwritten later from the returned record, so the new-style
        ' path does not restore the period it started with.
        Dim CurrentFinEndDate As Date = pms.cdt1
        Dim CurrentFinBegDate As Date = pms.cdt2

        Dim objSaleReg As New PmsEssacNet.PmsEssac4
        Dim obj As New Form11New
        Dim objNew As New Form11New


        ' obj starts as its own new form; here it is pointed at objNew so both names refer to the
        ' window that receives the report and is later passed to JK_SettingDisplayBoard.
        If NewWinFlag > 0 Then
            obj = objNew
            If ShowOption = 2 Then
                pms.retval2 = objSaleReg.SalesRegisterR_Main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            Else
                pms.retval2 = objSaleReg.SalesRegisterR_Main_Org(obj, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            End If
            ' Copies the returned grid cell by cell using its own bounds in both dimensions, so
            ' DispRecord must cover at least that range; under On Error Resume Next an
            ' out-of-range cell is skipped rather than stopping the handler.
            RSet1 = pms.retval2("2")
            For i = LBound(RSet1, 1) To UBound(RSet1, 1)
                For j = LBound(RSet1, 2) To UBound(RSet1, 2)
                    pms.DispRecord(i, j) = RSet1(i, j)
                Next
            Next
            objNew.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding both combos prepares this form for reuse before the
            ' report routine writes into it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If ShowOption = 2 Then
                pms.retval2 = objSaleReg.SalesRegisterR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            Else
                pms.retval2 = objSaleReg.SalesRegisterR_Main_Org(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            End If

            RSet1 = pms.retval2("2")
            For i = LBound(RSet1, 1) To UBound(RSet1, 1)
                For j = LBound(RSet1, 2) To UBound(RSet1, 2)
                    pms.DispRecord(i, j) = RSet1(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Entry "1" is the stack position of the report just produced; it is stored in DispStack
        ' and also used below as the row index into DispRecord.
        pms.DispStack = pms.retval2("1")

        Dim Indexes As Integer
        Dim DispSplit() As String

        Indexes = pms.retval2("1")

        ' Cell 0 of that row holds text split on "|PMS|", and its second piece is the column where
        ' the period dates are kept. Example: "abc|PMS|5" takes cdt1 from column 5 and cdt2 from
        ' column 6, since the string "5" plus 1 converts to the number 6.
        DispSplit = Split(pms.DispRecord(Indexes, 0), "|PMS|")

        CurrentFinEndDate = pms.DispRecord(Indexes, DispSplit(1))
        CurrentFinBegDate = pms.DispRecord(Indexes, DispSplit(1) + 1)

        pms.cdt1 = CurrentFinEndDate
        pms.cdt2 = CurrentFinBegDate

        ' IIf evaluates both arguments and returns obj when a new window was used, otherwise this
        ' form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)


    End Sub

    ''' <summary>
    ''' Runs the account-wise sales register directly on this form through SalesRegisterAccount,
    ''' with no style choice and no DispRecord copy.
    ''' </summary>
    Public Sub mnuaccountbookssalesaccount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalesaccount2.Click
        On Error Resume Next
        Dim CurrentFinEndDate As Date
        Dim CurrentFinBegDate As Date
        Dim obj As Object


        ' The period in pms.cdt1 and pms.cdt2 is saved before the call and written back after it,
        ' so the global period afterwards matches the one before, whatever the report routine
        ' leaves there.
        CurrentFinEndDate = pms.cdt1
        CurrentFinBegDate = pms.cdt2

        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Call SalesRegisterAccount(Me)

        pms.cdt1 = CurrentFinEndDate
        pms.cdt2 = CurrentFinBegDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)


    End Sub

    ''' <summary>
    ''' Date-wise sales register. It follows the same new-window or reuse split, DispRecord copy and
    ''' period reload as the sales register, but always calls SalesRegisterDateWise_Main without
    ''' checking tax tables or prompting.
    ''' </summary>
    Public Sub mnuaccountbookssalesdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalesdatewise2.Click
        On Error Resume Next

        Dim RSet, i, j As Object

        Dim CurrentFinEndDate As Date
        Dim CurrentFinBegDate As Date

        CurrentFinEndDate = pms.cdt1
        CurrentFinBegDate = pms.cdt2

        Dim objSaleReg As New PmsEssacNet.PmsEssac4
        Dim obj As New Form11New
        Dim objNew As New Form11New


        If NewWinFlag > 0 Then
            obj = objNew
            pms.retval2 = objSaleReg.SalesRegisterDateWise_Main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            RSet = pms.retval2("2")
            For i = LBound(RSet, 1) To UBound(RSet, 1)
                For j = LBound(RSet, 2) To UBound(RSet, 2)
                    pms.DispRecord(i, j) = RSet(i, j)
                Next
            Next
            objNew.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objSaleReg.SalesRegisterDateWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
            RSet = pms.retval2("2")
            For i = LBound(RSet, 1) To UBound(RSet, 1)
                For j = LBound(RSet, 2) To UBound(RSet, 2)
                    pms.DispRecord(i, j) = RSet(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2("1")

        Dim Indexes As Integer
        Dim DispSplit() As String

        ' Same lookup as the sales register: after the "|PMS|" split, the row given by entry "1"
        ' names the column that supplies cdt1, and the next column supplies cdt2.
        Indexes = pms.retval2("1")
        DispSplit = Split(pms.DispRecord(Indexes, 0), "|PMS|")

        CurrentFinEndDate = pms.DispRecord(Indexes, DispSplit(1))
        CurrentFinBegDate = pms.DispRecord(Indexes, DispSplit(1) + 1)

        pms.cdt1 = CurrentFinEndDate
        pms.cdt2 = CurrentFinBegDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)

    End Sub
    ''' <summary>
    ''' Only clears this form and hides both combos. It has no Handles clause, so it runs only when
    ''' called by name.
    ''' </summary>
    Private Sub mnuaccountdaybook_Click()

        On Error Resume Next
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

    ''' <summary>
    ''' Balance sheet. The three table checks match the sales register, but the popup appears only
    ''' when AllowNew_TaxAc is also True; otherwise ShowOption is forced to 1 and the older
    ''' BalanceSheet routine runs on this form.
    ''' </summary>
    Public Sub mnuaccountledgerbalance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgerbalance.Click
        On Error Resume Next
        Dim RSet, i, j As Object
        Dim CurrentFinEndDate, CurrentFinBegDate As Date
        Dim CreditFlag As Boolean
        Dim ShowOption, SaleCount, ToutCount, CreditCount As Integer

        ShowOption = 0
        SaleCount = 0
        ToutCount = 0
        CreditCount = 0

        'Check if New Tax Structure Is Applicable

        CreditFlag = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            SaleCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            ToutCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            CreditCount = 1
        End If

        If SaleCount = 1 And ToutCount = 1 And CreditCount = 1 Then
            ShowOption = 1
        End If

        If ShowOption <> 1 And mdlTaxDetails.AllowNew_TaxAc = True Then
            ShowOption = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Balance Sheet Report Style", "&Old Balance Sheet Report", "&New Balance Sheet Report", True, True, 1, True, 0)
        Else
            ShowOption = 1
        End If

        ' Declared outside the branches so both paths can hand it to IIf; it is replaced by
        ' objNew1 only when a new window is used.
        Dim obj As New Form11New

        If ShowOption = 2 Then
            CurrentFinEndDate = pms.cdt1
            CurrentFinBegDate = pms.cdt2

            Dim objFinalAc As New PmsEssacNet.PmsEssac4
            Dim objNew1 As New Form11New


            If NewWinFlag > 0 Then
                obj = objNew1
                pms.retval2 = objFinalAc.BalanceSheet_Main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
                RSet = pms.retval2("2")
                For i = LBound(RSet, 1) To UBound(RSet, 1)
                    For j = LBound(RSet, 2) To UBound(RSet, 2)
                        pms.DispRecord(i, j) = RSet(i, j)
                    Next
                Next
                ' The analytics key is set on the same form that holds the report, so the
                ' IAnalyticsReportHost member reflects the balance sheet in whichever window shows
                ' it.
                obj.SetAnalyticsReportKey("Accounts_Finalaccount_BalanceSheet")
                objNew1.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = objFinalAc.BalanceSheet_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
                RSet = pms.retval2("2")
                For i = LBound(RSet, 1) To UBound(RSet, 1)
                    For j = LBound(RSet, 2) To UBound(RSet, 2)
                        pms.DispRecord(i, j) = RSet(i, j)
                    Next
                Next
                SetAnalyticsReportKey("Accounts_Finalaccount_BalanceSheet")
                MSHFlexGrid1.Focus()
            End If

            pms.DispStack = pms.retval2("1")

            Dim Indexes As Integer
            Dim DispSplit() As String

            Indexes = pms.retval2("1")

            DispSplit = Split(pms.DispRecord(Indexes, 0), "|PMS|")


            CurrentFinEndDate = pms.DispRecord(Indexes, DispSplit(1))
            CurrentFinBegDate = pms.DispRecord(Indexes, DispSplit(1) + 1)


            pms.cdt1 = CurrentFinEndDate
            pms.cdt2 = CurrentFinBegDate

            Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        Else
            ' The older path keeps the caller's period. It saves cdt1 and cdt2, runs BalanceSheet
            ' on this form even when NewWinFlag is set, and writes the dates back.
            CurrentFinEndDate = pms.cdt1
            CurrentFinBegDate = pms.cdt2
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Call BalanceSheet(Me)

            SetAnalyticsReportKey("Accounts_Finalaccount_BalanceSheet")

            pms.cdt1 = CurrentFinEndDate
            pms.cdt2 = CurrentFinBegDate

            Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)

        End If


    End Sub

    ''' <summary>
    ''' Profit and loss, built like the balance sheet handler. The same table checks and
    ''' AllowNew_TaxAc gate choose between ProfitLossAc_MAIN (ShowOption 2) and the older
    ''' ProfitLossAc.
    ''' </summary>
    Public Sub mnuaccountledgerprofit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgerprofit.Click

        On Error Resume Next

        Dim RSet, i, j As Object
        Dim CreditFlag As Boolean
        Dim ShowOption, SaleCount, ToutCount, CreditCount As Integer

        ShowOption = 0
        SaleCount = 0
        ToutCount = 0
        CreditCount = 0

        'Check if New Tax Structure Is Applicable

        CreditFlag = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            SaleCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            ToutCount = 1
        End If

        CreditFlag = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
        If CreditFlag = False Then
            CreditCount = 1
        End If

        If SaleCount = 1 And ToutCount = 1 And CreditCount = 1 Then
            ShowOption = 1
        End If

        If ShowOption <> 1 And mdlTaxDetails.AllowNew_TaxAc = True Then
            ShowOption = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Profit And Loss Report Style", "&Old Profit&&Loss Report", "&New Profit&&Loss Report", True, True, 1, True, 0)
        Else
            ShowOption = 1
        End If


        ' Each branch declares its own CurrentFinEndDate and CurrentFinBegDate, scoped to that
        ' block.
        If ShowOption = 2 Then
            Dim CurrentFinEndDate As Date = pms.cdt1
            Dim CurrentFinBegDate As Date = pms.cdt2

            Dim objPLAC As New PmsEssacNet.PmsEssac4
            Dim obj As New Form11New
            Dim objNew As New Form11New


            If NewWinFlag > 0 Then
                obj = objNew
                pms.retval2 = objPLAC.ProfitLossAc_MAIN(obj, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
                RSet = pms.retval2("2")
                For i = LBound(RSet, 1) To UBound(RSet, 1)
                    For j = LBound(RSet, 2) To UBound(RSet, 2)
                        pms.DispRecord(i, j) = RSet(i, j)
                    Next
                Next
                ' Tags the report window with the profit and loss analytics key; the older branch
                ' below sets no key.
                obj.SetAnalyticsReportKey("Accounts_Finalaccount_ProfitLoss")
                objNew.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = objPLAC.ProfitLossAc_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
                RSet = pms.retval2("2")
                For i = LBound(RSet, 1) To UBound(RSet, 1)
                    For j = LBound(RSet, 2) To UBound(RSet, 2)
                        pms.DispRecord(i, j) = RSet(i, j)
                    Next
                Next
                SetAnalyticsReportKey("Accounts_Finalaccount_ProfitLoss")
                MSHFlexGrid1.Focus()
            End If

            pms.DispStack = pms.retval2("1")

            Dim Indexes As Integer
            Dim DispSplit() As String

            Indexes = pms.retval2("1")

            DispSplit = Split(pms.DispRecord(Indexes, 0), "|PMS|")


            CurrentFinEndDate = pms.DispRecord(Indexes, DispSplit(1))
            CurrentFinBegDate = pms.DispRecord(Indexes, DispSplit(1) + 1)

            pms.cdt1 = CurrentFinEndDate
            pms.cdt2 = CurrentFinBegDate

            Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)
        Else
            ' The older path restores the saved period after ProfitLossAc and always passes this
            ' form to JK_SettingDisplayBoard.
            Dim CurrentFinEndDate As Date = pms.cdt1
            Dim CurrentFinBegDate As Date = pms.cdt2
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Call ProfitLossAc(Me)

            pms.cdt1 = CurrentFinEndDate
            pms.cdt2 = CurrentFinBegDate

            Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
        End If



    End Sub

End Class
