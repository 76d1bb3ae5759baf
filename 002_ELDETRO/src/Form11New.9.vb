' Menu handlers on the report form that build account ledger, group ledger, summary and bank
' reconciliation reports. Most of them check for three tax tables, ask the user for the old or new
' report style, and render either into a fresh Form11New (when NewWinFlag > 0) or into this form
' after clearing it. The results array in retval2("2") is copied into the shared DispRecord grid.
' The row index in retval2("1") then locates the stored date range, which is written back to cdt1
' and cdt2 so the next report starts from it. Finally the display board is set up on whichever
' form shows the report.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    Public Sub mnuaccountaccountledgerdetatil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountledgerdetatil.Click
        ' Any failing statement is skipped and execution moves on, so a missing result or a bad
        ' index leaves earlier values in place instead of stopping the handler.
        On Error Resume Next
        Dim retarray2, TH As Object
        Dim tmpSTR, tmpARR() As String
        Dim tblfound As Boolean
        Dim Tabl As String
        Dim sometmp As Integer
        Dim tr1, tr2, tr3, tr4 As Integer
        Dim olddat1, olddat2 As Date
        Dim YY1, YY2 As Integer

        Const ME_NAME = "Account Wise Ledger Detail"
        Dim vRetVal As Short
        Dim repIO As New PmsEssacNet.PmsEssac4
        Dim pRep As New Form11New
        Dim pRepNew As New Form11New

        ' Each tr flag is set to 1 only when its table is missing. tr4 becomes 1 only when all
        ' three are missing.
        Tabl = "Sale_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr1 = 1
        End If
        Tabl = "Tout_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr2 = 1
        End If
        Tabl = "Credit_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr3 = 1
        End If
        If tr1 = 1 And tr2 = 1 And tr3 = 1 Then
            tr4 = 1
        End If
        ' The style popup appears only when at least one tax table exists and AllowNew_TaxAc is
        ' set. Otherwise style 1 (old) is forced. Example: only Sale_TaxAc present gives tr1=0 and
        ' tr4=0, so the popup is shown.
        If tr4 <> 1 And AllowNew_TaxAc = True Then
            vRetVal = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "PMS REPORT", "Account Wise Ledger Detail Report Style", "&Old Account Wise Ledger Detail Report", "&New Account Wise Ledger Detail Report", True, 1, , , )
        Else
            vRetVal = 1
        End If
        ' The dates are saved crosswise, so passing (olddat2, olddat1) below hands the report cdt1
        ' then cdt2 in their original order.
        olddat2 = cdt1 : olddat1 = cdt2

        If NewWinFlag > 0 Then
            ' pRep and pRepNew now refer to the same new window, so the report renders into the
            ' form that receives focus below.
            pRep = pRepNew

            If vRetVal = 2 Then
                retval2 = repIO.GroupLedger_main(pRep, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "", 0)

            Else
                Call GroupLedger_main(pRep, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "")
            End If


            ' retval2("2") is a two-dimensional array copied cell by cell over its own bounds. Any
            ' cell outside DispRecord's bounds fails and is skipped under Resume Next.
            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            pRepNew.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form requires clearing the previous report and hiding both combos
            ' before rendering.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If vRetVal = 2 Then
                retval2 = repIO.GroupLedger_main(Me, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "", 0)

            Else
                Call GroupLedger_main(Me, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "")
            End If
            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            MSHFlexGrid1.Focus()
        End If

        ' retval2("1") is the DispRecord row for this report. It becomes the current DispStack
        ' entry and the row to read dates from.
        DispStack = retval2("1")
        sometmp = CInt(retval2("1"))
        ' Column 0 of that row holds fields separated by "|PMS|", and the second field is a column
        ' number. Example: row 3 holding "x|PMS|5" means the dates are read from DispRecord(3,5)
        ' and DispRecord(3,6).
        tmpARR = Split(DispRecord(sometmp, 0), "|PMS|")
        olddat1 = DispRecord(sometmp, tmpARR(1))
        olddat2 = DispRecord(sometmp, CInt(tmpARR(1)) + 1)
        ' The range stored with the report becomes the current range for the next menu action.
        cdt1 = olddat1
        cdt2 = olddat2

        ' The board is set on the new window when one was used, otherwise on this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pRepNew, Me), 0)

    End Sub
    ''' <summary>
    ''' Follows the same steps as the ledger detail handler, but renders the group account ledger.
    ''' The new style passes cdt1, cdt2, D_pwd and WArea directly.
    ''' </summary>
    Public Sub mnuaccountaccountmonthlygroupled_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountmonthlygroupled.Click
        On Error Resume Next
        Dim retarray2, TH As Object
        Dim tmpSTR, tmpARR() As String
        Dim tblfound As Boolean
        Dim Tabl As String
        Dim sometmp As Integer
        Dim tr1, tr2, tr3, tr4 As Integer
        Dim olddat1, olddat2 As Date
        Dim YY1, YY2 As Integer
        Dim vRetVal As Short
        Dim repIO As New PmsEssacNet.PmsEssac4
        Dim pRep As New Form11New
        Dim pRepNew As New Form11New
        Tabl = "Sale_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr1 = 1
        End If
        Tabl = "Tout_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr2 = 1
        End If
        Tabl = "Credit_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr3 = 1
        End If
        If tr1 = 1 And tr2 = 1 And tr3 = 1 Then
            tr4 = 1
        End If
        If tr4 <> 1 And AllowNew_TaxAc = True Then
            vRetVal = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "PMS REPORT", "Group Account Ledger Report Style", "&Old Group Account Ledger", "&New Group Account Ledger", True, 1, , , )
        Else
            vRetVal = 1
        End If

        ' The new-style call reads cdt1 and cdt2 itself, so these saved copies are not passed
        ' here. Both are overwritten from DispRecord after rendering.
        olddat2 = cdt1 : olddat1 = cdt2

        If NewWinFlag > 0 Then
            pRep = pRepNew
            If vRetVal = 2 Then
                retval2 = repIO.SK_GroupLedger_NOV2009_Main(pRep, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                Call SK_GroupLedger_NOV2009(Me)
            End If

            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            pRepNew.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            If vRetVal = 2 Then
                retval2 = repIO.SK_GroupLedger_NOV2009_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                Call SK_GroupLedger_NOV2009(Me)
            End If

            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        sometmp = CInt(retval2("1"))
        tmpARR = Split(DispRecord(sometmp, 0), "|PMS|")
        olddat1 = DispRecord(sometmp, tmpARR(1))
        olddat2 = DispRecord(sometmp, CInt(tmpARR(1)) + 1)
        cdt1 = olddat1
        cdt2 = olddat2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pRepNew, Me), 0)
    End Sub
    ''' <summary>
    ''' Renders the account ledger into this form without a style choice or results copy. It keeps
    ''' the date range unchanged by saving it first and restoring it afterwards.
    ''' </summary>
    Public Sub mnuaccountaccountmonthlyLedger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountmonthlyLedger.Click
        On Error Resume Next
        Dim YY1, YY2 As Integer
        Dim olddat1, olddat2 As Date
        ' The crosswise save is undone at the restore step, so cdt1 and cdt2 end with the values
        ' they had on entry.
        olddat2 = cdt1 : olddat1 = cdt2
        Const ME_NAME = "Account Wise Ledger ModuleDefined"

        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False

        Call SK_AccountLedger_NOV2009(Me)
        ' Restores the range in case the report call changed cdt1 or cdt2.
        cdt1 = olddat2 : cdt2 = olddat1
        ' When NewWinFlag > 0 the board receives Nothing rather than a form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Nothing, Me), 0)
    End Sub
    ''' <summary>
    ''' Builds the group summary report. Both styles go through the PmsEssac4 object (_Main for new,
    ''' _Main_Org for old), so retval2 is assigned on every path.
    ''' </summary>
    Public Sub mnuaccountaccountsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountsummary.Click
        On Error Resume Next
        ' A repeated Resume Next has no further effect.
        On Error Resume Next
        Dim m As Object
        Dim retarray2, TH As Object
        Dim tmpSTR, tmpARR() As String
        Dim tblfound As Boolean
        Dim Tabl As String
        Dim sometmp As Integer
        Dim tr1, tr2, tr3, tr4 As Integer
        Dim olddat1, olddat2 As Date
        Dim YY1, YY2 As Integer

        Const ME_NAME = "Account Summary"
        Dim repIO As New PmsEssacNet.PmsEssac4
        Dim pRep As New Form11New
        Dim pRepNew As New Form11New
        Dim vRetVal As Short

        Tabl = "Sale_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr1 = 1
        End If
        Tabl = "Tout_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr2 = 1
        End If
        Tabl = "Credit_TaxAc"
        tblfound = MR_PMSCheckTable(Tabl, ADOStrcnn)
        If tblfound = False Then
            tr3 = 1
        End If
        If tr1 = 1 And tr2 = 1 And tr3 = 1 Then
            tr4 = 1
        End If
        ' The popup gate matches the ledger handlers: at least one tax table present and
        ' AllowNew_TaxAc set, otherwise the original summary.
        If tr4 <> 1 And AllowNew_TaxAc = True Then
            vRetVal = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "PMS REPORT", "Group Summary Report Style", "&Old Group Summary Report", "&New Group Summary Report", True, 1, , , )
        Else
            vRetVal = 1
        End If

        olddat2 = cdt1 : olddat1 = cdt2

        If NewWinFlag > 0 Then
            pRep = pRepNew
            If vRetVal = 2 Then
                retval2 = repIO.AccountLedgerGroupSumm_Main(pRep, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                retval2 = repIO.AccountLedgerGroupSumm_Main_Org(pRep, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            End If

            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1

            pRepNew.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            If vRetVal = 2 Then
                retval2 = repIO.AccountLedgerGroupSumm_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                retval2 = repIO.AccountLedgerGroupSumm_Main_Org(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            End If


            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1

            MSHFlexGrid1.Focus()
        End If

        ' Same date recovery as the other handlers: retval2("1") selects the row, and the "|PMS|"
        ' field in column 0 gives the column of the start date, with the end date in the next
        ' column.
        DispStack = retval2("1")
        sometmp = CInt(retval2("1"))
        tmpARR = Split(DispRecord(sometmp, 0), "|PMS|")
        olddat1 = DispRecord(sometmp, tmpARR(1))
        olddat2 = DispRecord(sometmp, CInt(tmpARR(1)) + 1)
        cdt1 = olddat1
        cdt2 = olddat2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pRepNew, Me), 0)

    End Sub
    ''' <summary>
    ''' Builds the bank reconciliation report with no tax table check or style popup. It always
    ''' calls BankRecon_Main with the saved dates in cdt1, cdt2 order.
    ''' </summary>
    Public Sub mnuaccountbooksbankreconciliation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksbankreconciliation.Click
        On Error Resume Next
        Dim retarray2, TH As Object
        Dim tmpSTR, tmpARR() As String
        Dim tblfound As Boolean
        Dim Tabl As String
        Dim sometmp As Integer
        Dim tr1, tr2, tr3, tr4 As Integer
        Dim olddat1, olddat2 As Date
        Dim YY1, YY2 As Integer

        Const ME_NAME = "Fixed Assets List"
        olddat2 = cdt1 : olddat1 = cdt2
        Dim pRep As New PmsEssacNet.PmsEssac4
        Dim pRepNew As New Form11New
        Dim pRepNew2 As New Form11New

        If NewWinFlag > 0 Then
            ' After this assignment pRepNew and pRepNew2 are one instance, so rendering into
            ' pRepNew and focusing pRepNew2 act on the same window.
            pRepNew = pRepNew2

            retval2 = pRep.BankRecon_Main(pRepNew, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "", 0)

            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            pRepNew2.MSHFlexGrid1.Focus()


        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' Rendering into this form passes Me with the same arguments as the new-window path.
            retval2 = pRep.BankRecon_Main(Me, ADOStrcnn, UseReportDateUniv, olddat2, olddat1, DispStack, DispRecord, LoginOperator, "", "", 0)


            TH = retval2("2")
            For YY1 = LBound(TH, 1) To UBound(TH, 1)
                For YY2 = LBound(TH, 2) To UBound(TH, 2)
                    DispRecord(YY1, YY2) = TH(YY1, YY2)
                Next YY2
            Next YY1
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2("1")
        sometmp = CInt(retval2("1"))
        tmpARR = Split(DispRecord(sometmp, 0), "|PMS|")
        olddat1 = DispRecord(sometmp, tmpARR(1))
        olddat2 = DispRecord(sometmp, CInt(tmpARR(1)) + 1)
        cdt1 = olddat1
        cdt2 = olddat2

        ' pRepNew2 is the window that received the report when NewWinFlag > 0.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pRepNew2, Me), 0)
    End Sub

End Class
