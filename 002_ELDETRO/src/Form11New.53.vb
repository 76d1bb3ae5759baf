' Menu handlers that fill this form, or a second Form11New, with a register that
' PmsEssac4.Form11Registers returns; the handlers differ only in the register code they pass (1 to
' 8). Each one clears the form. When cell (1,1) of SK_FrmCusparty's grid reads 1, it requests the
' register for the dates held in cdt1 and cdt2 and copies the returned array into DispRecord. The
' returned index then picks a DispRecord row whose first cell names the column holding two dates,
' and those dates are written back to cdt1 and cdt2 for the next request. The state they share is
' module-level: retval2, DispStack, DispRecord, cdt1, cdt2, and NewWinFlag, which picks the target
' form, before JK_SettingDisplayBoard lays that form out and SK_FrmCusparty is closed.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports PmsEssReportNet
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Register code 4 of Form11Registers; the debit note, money receipt, daily account and
    ''' company-wise sale handlers below repeat these steps with codes 5 to 8.
    ''' </summary>
    Public Sub CreditNoteRegisterDailyMonthlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditNoteRegisterDailyMonthlyToolStripMenuItem.Click
        ' With On Error Resume Next any failing statement is skipped and the next one runs, so a
        ' short DispRecord, a missing retval2 key or a bad date conversion leaves earlier values
        ' in place instead of stopping the handler.
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim rs As New ReportEssNet

        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4
        Dim tjf2 As New Form11New

        ' Val reads the cell as a number, so "1" or "1.0" takes this branch, while an empty or
        ' non-numeric cell gives 0 and skips the request, leaving retval2 with whatever result it
        ' last held.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            ' The dates come from the previous run of any of these handlers, since each one writes
            ' cdt1 and cdt2 back at its end.
            K = cdt1
            C = cdt2

            ' When NewWinFlag is positive the report goes to tjf, a fresh Form11New, instead of
            ' this form; Ty2 is pointed at it so the display call at the end lays out the same
            ' instance.
            If NewWinFlag > 0 Then
                Ty2 = tjf

                ' The last argument selects the register; DispStack and DispRecord go in as the
                ' current state and are then replaced from the returned collection.
                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 4)

                ' Item("2") holds a two-dimensional array copied cell by cell over its own bounds,
                ' so DispRecord has to span at least those bounds or the out-of-range writes are
                ' skipped.
                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                tjf.MSHFlexGrid1.Focus()

            Else

                ' Cleared again just before Form11Registers writes into this form, with both combo
                ' boxes hidden while the register is shown here.
                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 4)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                Me.MSHFlexGrid1.Focus()


            End If

            ' Runs in both branches, so after a new window's grid gets focus this form's grid is
            ' focused too.
            Me.MSHFlexGrid1.Focus()

        End If

        ' Item("1") becomes both the new DispStack and the row of DispRecord read below; when the
        ' request was skipped both come from the earlier retval2.
        DispStack = retval2.Item("1")

        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")

        ' The row's first cell holds text around the |PMS| separator whose second part is a column
        ' number: for "x|PMS|3", K is read from column 3 and C from column 4, since "3" + 1 adds
        ' numerically to 4.
        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        K = DispRecord(Year, LinePart(1))

        C = DispRecord(Year, LinePart(1) + 1)

        ' Saved so the next request of any register starts from this pair of dates.
        cdt1 = K
        cdt2 = C

        ' The display board is set on the form that received the report: Ty2 when NewWinFlag is
        ' positive, this form otherwise.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)

        ' Closed only after its grid cell has been read.
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Debit note register, code 5; otherwise step for step the credit note handler, including the
    ''' cdt1 and cdt2 round trip.
    ''' </summary>
    Public Sub DebitNoteRegisterDailyMonthlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebitNoteRegisterDailyMonthlyToolStripMenuItem.Click
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim rs As New ReportEssNet

        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4
        Dim tjf2 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            K = cdt1
            C = cdt2

            If NewWinFlag > 0 Then
                Ty2 = tjf

                ' Only the register code 5 differs from the credit note request.
                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 5)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                tjf.MSHFlexGrid1.Focus()

            Else

                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 5)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                Me.MSHFlexGrid1.Focus()


            End If

            Me.MSHFlexGrid1.Focus()

        End If

        ' Read even when no request was made on this click, as in the credit note handler.
        DispStack = retval2.Item("1")


        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")

        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        ' For a first cell "a|PMS|5", K comes from column 5 and C from column 6 of that row.
        K = DispRecord(Year, LinePart(1))

        C = DispRecord(Year, LinePart(1) + 1)

        cdt1 = K
        cdt2 = C

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)

        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Money receipt register, code 6, following the same sequence.
    ''' </summary>
    Public Sub MoneyReceiptDailyMonthlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoneyReceiptDailyMonthlyToolStripMenuItem.Click
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim rs As New ReportEssNet

        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4
        Dim tjf2 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            K = cdt1
            C = cdt2

            If NewWinFlag > 0 Then
                Ty2 = tjf

                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 6)


                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                tjf.MSHFlexGrid1.Focus()

            Else

                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 6)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                Me.MSHFlexGrid1.Focus()


            End If

            Me.MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")

        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        ' If the first cell has no |PMS| separator, LinePart(1) raises an error, both reads are
        ' skipped, and K and C keep the cdt1 and cdt2 values they held when the request ran.
        K = DispRecord(Year, LinePart(1))

        C = DispRecord(Year, LinePart(1) + 1)

        cdt1 = K
        cdt2 = C

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)

        SK_FrmCusparty.Close()


    End Sub

    ''' <summary>
    ''' Daily account register, code 7, following the same sequence.
    ''' </summary>
    Public Sub DailyAccountRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailyAccountRegisterToolStripMenuItem.Click
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim rs As New ReportEssNet

        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4
        Dim tjf2 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            K = cdt1
            C = cdt2

            If NewWinFlag > 0 Then
                Ty2 = tjf

                ' NewWinFlag decides here, not the menu item, whether a separate window is used.
                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 7)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                tjf.MSHFlexGrid1.Focus()

            Else

                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 7)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                Me.MSHFlexGrid1.Focus()


            End If

            Me.MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")

        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")

        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        ' LinePart(1) is text, so it is converted to a column index when used as the subscript.
        K = DispRecord(Year, LinePart(1))

        C = DispRecord(Year, LinePart(1) + 1)

        cdt1 = K
        cdt2 = C

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)

        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Company-wise sale register, code 8, the last of the handlers that carry their own copy of
    ''' these steps.
    ''' </summary>
    Public Sub CompanyWiseSaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseSaleToolStripMenuItem.Click
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim rs As New ReportEssNet

        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4
        Dim tjf2 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            K = cdt1
            C = cdt2

            If NewWinFlag > 0 Then
                Ty2 = tjf

                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 8)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                tjf.MSHFlexGrid1.Focus()

            Else

                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 8)

                Reply = retval2.Item("2")
                For ty = LBound(Reply, 1) To UBound(Reply, 1)
                    For j = LBound(Reply, 2) To UBound(Reply, 2)
                        DispRecord(ty, j) = Reply(ty, j)
                    Next j
                Next ty

                Me.MSHFlexGrid1.Focus()


            End If

            Me.MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")

        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")

        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        K = DispRecord(Year, LinePart(1))

        C = DispRecord(Year, LinePart(1) + 1)

        cdt1 = K
        cdt2 = C

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)

        ' Closing it here means the next click reads its grid again only if it is reopened and
        ' set.
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' The first three of the All Advance Registers: register codes 1 to 3 of Form11Registers, the
    ''' codes the credit note (4) to company-wise sale (8) handlers above leave to them, in menu order.
    ''' </summary>
    Public Sub SaleMonthlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleMonthlyToolStripMenuItem.Click
        Call Form11AdvanceRegister(1)
    End Sub

    Public Sub PurchaseMonthlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseMonthlyToolStripMenuItem.Click
        Call Form11AdvanceRegister(2)
    End Sub

    Public Sub CreditNoteRegisterMonthlyPartyWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditNoteRegisterMonthlyPartyWiseToolStripMenuItem.Click
        Call Form11AdvanceRegister(3)
    End Sub

    ' Same steps as the credit note handler, with the register code given.
    Private Sub Form11AdvanceRegister(ByVal RegisterCode As Integer)
        On Error Resume Next
        Call Form11Clear()

        Dim ty As Object
        Dim Reply As Object
        Dim j As Object
        Dim K As Date
        Dim C As Date
        Dim Ty2 As New Form11New
        Dim tjf As New Form11New
        Dim EssacJsonObject As New PmsEssacNet.PmsEssac4

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            K = cdt1
            C = cdt2
            If NewWinFlag > 0 Then
                Ty2 = tjf
                retval2 = EssacJsonObject.Form11Registers(Ty2, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, RegisterCode)
            Else
                Call Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = EssacJsonObject.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, K, C, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, RegisterCode)
            End If
            ' One copy loop after the branch serves both target forms, where the handlers above
            ' keep a loop in each branch.
            Reply = retval2.Item("2")
            For ty = LBound(Reply, 1) To UBound(Reply, 1)
                For j = LBound(Reply, 2) To UBound(Reply, 2)
                    DispRecord(ty, j) = Reply(ty, j)
                Next j
            Next ty
            ' tjf is focused only for a new window; this form's grid is focused in every case, the
            ' same order the handlers above follow.
            If NewWinFlag > 0 Then tjf.MSHFlexGrid1.Focus()
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim LinePart() As String
        Dim Year As Integer
        Year = retval2.Item("1")
        ' Split on an empty cell gives a one-element array, so LinePart(1) fails and cdt1 and cdt2
        ' receive K and C as they already stood.
        LinePart = Split(DispRecord(Year, 0), "|PMS|")
        K = DispRecord(Year, LinePart(1))
        C = DispRecord(Year, LinePart(1) + 1)
        cdt1 = K
        cdt2 = C

        ' With NewWinFlag positive but the grid cell not 1, Ty2 is still the Form11New created at
        ' its declaration, as in the handlers above.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ty2, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

End Class
