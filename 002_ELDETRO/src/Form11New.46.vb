' Menu handlers that each run one report routine from an external report library and load its
' result into the shared DispRecord store. Each handler starts from the shared cdt1/cdt2 date
' range and hands the library this form or a new one, the connection, DispStack, DispRecord and
' the operator. It then copies the array under key "2" into DispRecord and takes key "1" as the
' new stack position. From that position's header cell it reads back the date range and stack
' index, stores the dates in cdt1/cdt2 and sets up the display board. The first four handlers run
' their report only when a flag cell in Sk_FrmCusparty's grid is 1, and they close that form
' afterward; the last two can send output to a new Form11New when NewWinFlag is positive.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Vbe.Interop.Forms
Imports PmsEssacNet
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Region "ESS Reports"
    Public Sub DetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailToolStripMenuItem.Click

        ' Any failing statement is skipped and the next one runs, so a missing key or a non-array
        ' result leaves the copy loops skipped while the rest of the handler still executes.
        On Error Resume Next
        '''''============DETAIL REPLACEMENT, SLOW MOVING & IDEL STOCK REPORT
        Dim Retobj As Object
        Dim tempary As Object
        Dim I, j As Object
        Dim desfg As Object
        Dim invfrmdt, invtodt As Date
        Dim SPFLAG As Boolean
        invfrmdt = cdt1
        invtodt = cdt2
        ' This handler clears with Form11Clear and leaves the combos as they are, unlike the other
        ' handlers, which call Extra1Clear and hide both combos.
        Call Form11Clear()

        Dim EssReport3cls As New PmsEssReport2Net.ReportEssReport2Net
        SPFLAG = False
        ' Val gives 0 for blank or non-numeric text, so only a cell that reads as 1 in row 13,
        ' column 1 runs this report.
        If Val(Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(13, 1)) = 1 Then
            SPFLAG = True
            ' The current DispStack and DispRecord go to the library as well, and the value it
            ' returns under key "1" replaces DispStack below.
            retval2 = EssReport3cls.RG_RplInOutRegister_Detail_Fast(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)

            Retobj = retval2("2")
            ' The loops take their bounds from the returned array, so DispRecord must cover at
            ' least the same index range; any writes outside it are skipped by the error handler.
            For I = LBound(Retobj, 1) To UBound(Retobj, 1)
                For j = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(I, j) = Retobj(I, j)
                Next
            Next
        End If

        ' When the flag was not 1, no report ran, and these lines read retval2 as the previous
        ' report left it.
        DispStack = retval2("1")
        ' Example: if the header cell holds "x|PMS|5|PMS|3", DispStack becomes 3 and the dates
        ' come from DispRecord(3, 5) and DispRecord(3, 6), because "5" + 1 adds numerically under
        ' Option Strict Off.
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        ' The row comes from the reassigned DispStack, not from the position returned by the
        ' library.
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        ' Writing the dates back lets the next report start from the range this stack entry
        ' recorded.
        cdt1 = invfrmdt
        cdt2 = invtodt
        ' The options form is closed only after its flag cell has been read.
        Sk_FrmCusparty.Close()

        ' IIf evaluates both arguments before choosing one, and here desfg is never assigned, so
        ' Me is used only when NewWinFlag is 0 or less.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))
    End Sub
    Public Sub RplInOutRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RplInOutRegisterToolStripMenuItem.Click

        On Error Resume Next
        '''''============REPLACEMENT INVOICE  & RETURN REGISTER

        Dim Retobj As Object
        Dim tempary As Object
        Dim I, j As Object
        Dim desfg As Object
        Dim invfrmdt, invtodt As Date
        invfrmdt = cdt1
        invtodt = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim EssReport3cls As New PmsEssReport2Net.ReportEssReport2Net
        ' Row 9, column 1 of the options grid enables the replacement stock ledger.
        If Val(Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(9, 1)) = 1 Then
            retval2 = EssReport3cls.NK_ReplacementStockLedger_main_Fast(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)

            Retobj = retval2("2")
            For I = LBound(Retobj, 1) To UBound(Retobj, 1)
                For j = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(I, j) = Retobj(I, j)
                Next
            Next
        End If
        ' The same unpacking of the stack header as in the detail handler follows.
        DispStack = retval2("1")
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        cdt1 = invfrmdt
        cdt2 = invtodt
        Sk_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))
    End Sub


    Public Sub CurrencyCollectionReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrencyCollectionReportToolStripMenuItem.Click


        On Error Resume Next

        Dim Retobj As Object
        Dim tempary As Object
        Dim I, j As Object
        Dim desfg As Object
        Dim invfrmdt, invtodt As Date
        invfrmdt = cdt1
        invtodt = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim EssReport3cls As New PmsEssReport2Net.ReportEssReport2Net
        ' Row 7, column 1 of the options grid enables the currency transaction report.
        If Val(Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1)) = 1 Then
            retval2 = EssReport3cls.as_CurrencyTransactionReport_151011_Main(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)

            Retobj = retval2("2")
            For I = LBound(Retobj, 1) To UBound(Retobj, 1)
                For j = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(I, j) = Retobj(I, j)
                Next
            Next
        End If
        ' The date range and stack index are restored from the header cell of the returned
        ' position.
        DispStack = retval2("1")
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        cdt1 = invfrmdt
        cdt2 = invtodt
        Sk_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))

    End Sub
    Public Sub AreaWiseCollectionReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AreaWiseCollectionReportToolStripMenuItem.Click

        On Error Resume Next
        Dim Retobj As Object
        Dim tempary As Object
        Dim I, j As Object
        Dim desfg As Object
        Dim invfrmdt, invtodt As Date
        invfrmdt = cdt1
        invtodt = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim EssReport1cls As New PmsEssReport2Net.ReportEssReport2Net
        ' Row 16, column 1 of the options grid enables the area-wise income report.
        If Val(Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(16, 1)) = 1 Then

            retval2 = EssReport1cls.NK_IncomeReportAREA_MAIN(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)


            Retobj = retval2("2")
            For I = LBound(Retobj, 1) To UBound(Retobj, 1)
                For j = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(I, j) = Retobj(I, j)
                Next
            Next

        End If

        ' If the flag cell was not 1, these lines reuse whatever result retval2 held from the last
        ' report.
        DispStack = retval2("1")
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        cdt1 = invfrmdt
        cdt2 = invtodt
        Sk_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))
    End Sub
    Public Sub CashFlowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CashFlowToolStripMenuItem.Click
        On Error Resume Next

        ' Unlike the handlers above, this one uses PmsEssac4 and does not check the options grid.
        Dim EssReport1cls As New PmsEssacNet.PmsEssac4
        Dim Retobj As Object
        Dim tempary As Object
        Dim RF1, CF1 As Object
        Dim RF2, CF2 As Object
        Dim invfrmdt, invtodt As Date

        invfrmdt = cdt1
        invtodt = cdt2
        Dim desfg As New Form11New     'new window ka element
        Dim desfg1 As New Form11New        'new winow ke liye temparory variabel
        If NewWinFlag > 0 Then
            ' After this assignment, desfg and desfg1 point to the same new form, so the report
            ' fill, the focus call and the display board setup all target one window.
            desfg = desfg1 ''''new window ke desfg var main form ke liye diya
            retval2 = EssReport1cls.Sk_CashFlow_240310_main(desfg, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)
            Retobj = retval2("2")
            For RF1 = LBound(Retobj, 1) To UBound(Retobj, 1)
                For CF1 = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(RF1, CF1) = Retobj(RF1, CF1)
                Next
            Next
            ' Focus goes to the grid of the new window, not this form.
            desfg1.MSHFlexGrid1.Focus()
        Else
            ' Only the in-place path clears this form and hides its combos, because the new-window
            ' path leaves the current display untouched.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EssReport1cls.Sk_CashFlow_240310_main(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)
            Retobj = retval2("2")
            For RF2 = LBound(Retobj, 1) To UBound(Retobj, 1)
                For CF2 = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(RF2, CF2) = Retobj(RF2, CF2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Both paths share this unpacking: the new stack position, then the dates from the header
        ' row it points to.
        DispStack = retval2("1")
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        cdt1 = invfrmdt
        cdt2 = invtodt
        ' When NewWinFlag is positive, the new window is set up as the display board; otherwise
        ' this form is.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))
    End Sub
    Public Sub LedgerWithProdDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LedgerWithProdDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim Retobj As Object
        Dim tempary As Object
        Dim RF1, CF1 As Object
        Dim RF2, CF2 As Object
        Dim invfrmdt, invtodt As Date

        invfrmdt = cdt1
        invtodt = cdt2

        Dim EssReport1cls As New PmsEssacNet.PmsEssac4
        Dim desfg As New Form11New     'new window ka element
        Dim desfg1 As New Form11New        'new winow ke liye temparory variabel
        ' The NewWinFlag branch decides whether the party ledger opens in a second Form11New or
        ' replaces this form's contents.
        If NewWinFlag > 0 Then           '======ek FORM DO DRUTI KHUL JAYE TO
            desfg = desfg1 ''''new window ke desfg var main form ke liye diya
            retval2 = EssReport1cls.ledgerpartywise_Main_p(desfg, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)
            Retobj = retval2("2")
            For RF1 = LBound(Retobj, 1) To UBound(Retobj, 1)
                For CF1 = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(RF1, CF1) = Retobj(RF1, CF1)
                Next
            Next
            desfg1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' The in-place path passes Me, so the library writes into this form's grid.
            retval2 = EssReport1cls.ledgerpartywise_Main_p(Me, ADOStrcnn, UseReportDateUniv, invfrmdt, invtodt, DispStack, DispRecord, LoginOperator)
            Retobj = retval2("2")
            For RF2 = LBound(Retobj, 1) To UBound(Retobj, 1)
                For CF2 = LBound(Retobj, 2) To UBound(Retobj, 2)
                    DispRecord(RF2, CF2) = Retobj(RF2, CF2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The header cell at the returned position supplies the row and column holding the from
        ' and to dates.
        DispStack = retval2("1")
        tempary = Split(DispRecord(DispStack, 0), "|PMS|")
        DispStack = Val(tempary(2))
        invfrmdt = DispRecord(DispStack, tempary(1))
        invtodt = DispRecord(DispStack, tempary(1) + 1)
        cdt1 = invfrmdt
        cdt2 = invtodt
        ' desfg here is the new window from the branch above, or an unused new form when
        ' NewWinFlag is 0 or less.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, desfg, Me))

    End Sub
#End Region

End Class
