' Builds and shows one of five register reports; the five handlers differ only in the final
' integer they pass to PmsEssac4.Form11Registers, which runs 9 through 13. Each handler first
' checks for a 1 in grid cell (1,1) of SK_FrmCusparty. It then fetches the report into this form
' or into a fresh Form11New, depending on NewWinFlag, and copies the returned 2-D block into
' DispRecord. It reads the report's date range back out of DispRecord into cdt1 and cdt2, hands
' the target form to SK_ModSplitgrid.JK_SettingDisplayBoard, and closes SK_FrmCusparty. DispStack,
' DispRecord, retval2, cdt1 and cdt2 are not declared here, so their values carry over between
' handler calls.
Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub RoadPermitSaleRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoadPermitSaleRegisterToolStripMenuItem.Click
        ' With On Error Resume Next, a runtime failure below, such as a missing key in retval2 or
        ' a DaybData that is not an array, moves on to the next statement, so the handler still
        ' reaches the display and close steps.
        On Error Resume Next
        Form11Clear()
        Dim DaybData As Object, Rw As Object, Cl As Object
        Dim DtInit2 As Date, DtInit1 As Date, NewForm As New Form11New, FF As New Form11New
        Dim NewRpt As New PmsEssReportNet.ReportEssNet
        Dim ValidationOperations As New PmsEssacNet.PmsEssac4

        Dim Parts As String(), ParamDispStack As Integer
        Dim FormCnt As New Form11New
        ' A new fetch happens only when the selection grid's row 1, column 1 holds 1; Val turns
        ' empty or non-numeric text into 0, so such text skips the fetch.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            ' The range currently held in cdt1/cdt2 becomes the input period for the register
            ' query.
            DtInit1 = cdt1
            DtInit2 = cdt2
            ' A NewWinFlag of zero or less fills this form; a positive value routes the report
            ' into a separate Form11New instance.
            If NewWinFlag <= 0 Then
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                ' Form11Registers returns a keyed result: key "2" is the block copied into
                ' DispRecord below, and key "1" is used afterwards as a row index into DispRecord.
                ' The trailing 9 is the one argument that differs between handlers.
                retval2 = ValidationOperations.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 9)
                DaybData = retval2("2")
                ' The copy uses the returned array's own bounds, so only cells inside them change;
                ' rows outside keep what earlier reports put there, and DispRecord must be at
                ' least as large as the block.
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                MSHFlexGrid1.Focus()
            Else
                ' The instance first created for NewForm is dropped here; NewForm and FF now refer
                ' to the same form, which is both filled by Form11Registers and later passed to
                ' JK_SettingDisplayBoard.
                NewForm = FF
                retval2 = ValidationOperations.Form11Registers(NewForm, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 9)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                FF.MSHFlexGrid1.Focus()
            End If
            ' This runs in both branches, so this form's grid takes focus even when the report
            ' went to FF.
            MSHFlexGrid1.Focus()
        End If
        ' These lines run whether or not the check above passed; when it failed, retval2 holds
        ' whatever an earlier call left in it. If retval2("1") is 4, row 4 of DispRecord is read
        ' next.
        DispStack = retval2("1")
        ParamDispStack = retval2("1")
        ' Column 0 of that row holds a "|PMS|"-delimited string whose second part is a column
        ' number. For "text|PMS|5", Parts(1) is "5", so DtInit1 comes from column 5 and DtInit2
        ' from column 6, because "5" + 1 converts to the number 6.
        Parts = Split(DispRecord(ParamDispStack, 0), "|PMS|")
        DtInit1 = DispRecord(ParamDispStack, Parts(1))
        DtInit2 = DispRecord(ParamDispStack, Parts(1) + 1)
        ' Writing the range back lets the next register fetch start from the period this report
        ' actually used.
        cdt1 = DtInit1
        cdt2 = DtInit2
        ' Picks the form that received the data: NewForm when NewWinFlag is positive, otherwise
        ' Me.
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        ' The selection form closes only after its grid value has been read.
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same sequence as the handler above, with 10 as the register code.
    ''' </summary>
    Public Sub RoadPermitPurchaseRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoadPermitPurchaseRegisterToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim DaybData As Object, Rw As Object, Cl As Object
        Dim DtInit2 As Date, DtInit1 As Date, NewForm As New Form11New, FF As New Form11New
        Dim NewRpt As New PmsEssReportNet.ReportEssNet
        Dim ValidationOperations As New PmsEssacNet.PmsEssac4

        Dim Parts As String(), ParamDispStack As Integer
        Dim FormCnt As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            DtInit1 = cdt1
            DtInit2 = cdt2
            If NewWinFlag <= 0 Then
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                ' Only the last argument, 10, differs from the sale handler's call; the other
                ' arguments are the same shared connection, date and display state.
                retval2 = ValidationOperations.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 10)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                MSHFlexGrid1.Focus()
            Else
                NewForm = FF
                retval2 = ValidationOperations.Form11Registers(NewForm, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 10)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                FF.MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ParamDispStack = retval2("1")
        Parts = Split(DispRecord(ParamDispStack, 0), "|PMS|")
        ' Parts(1) is a string, so the index relies on implicit conversion; text that is not a
        ' number raises an error that is passed over, leaving the dates from cdt1/cdt2.
        DtInit1 = DispRecord(ParamDispStack, Parts(1))
        DtInit2 = DispRecord(ParamDispStack, Parts(1) + 1)
        cdt1 = DtInit1
        cdt2 = DtInit2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same sequence with register code 11.
    ''' </summary>
    Public Sub VatInputOutPutRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Form11Clear()
        Dim DaybData As Object, Rw As Object, Cl As Object
        Dim DtInit2 As Date, DtInit1 As Date, NewForm As New Form11New, FF As New Form11New
        Dim NewRpt As New PmsEssReportNet.ReportEssNet
        Dim ValidationOperations As New PmsEssacNet.PmsEssac4

        Dim Parts As String(), ParamDispStack As Integer
        Dim FormCnt As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            DtInit1 = cdt1
            DtInit2 = cdt2
            If NewWinFlag <= 0 Then
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                ' Code 11 here; the result shape, keys "1" and "2", is handled exactly as in the
                ' other handlers.
                retval2 = ValidationOperations.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 11)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                MSHFlexGrid1.Focus()
            Else
                NewForm = FF
                retval2 = ValidationOperations.Form11Registers(NewForm, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 11)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                FF.MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ParamDispStack = retval2("1")
        Parts = Split(DispRecord(ParamDispStack, 0), "|PMS|")
        ' If the split string has no "|PMS|" part, Parts(1) is out of range and this line and the
        ' next are skipped, so DtInit1 and DtInit2 keep their earlier values.
        DtInit1 = DispRecord(ParamDispStack, Parts(1))
        DtInit2 = DispRecord(ParamDispStack, Parts(1) + 1)
        cdt1 = DtInit1
        cdt2 = DtInit2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same sequence with register code 12.
    ''' </summary>
    Public Sub CreditNoteRegisterPriceDiffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditNoteRegisterPriceDiffToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim DaybData As Object, Rw As Object, Cl As Object
        Dim DtInit2 As Date, DtInit1 As Date, NewForm As New Form11New, FF As New Form11New
        Dim NewRpt As New PmsEssReportNet.ReportEssNet
        Dim ValidationOperations As New PmsEssacNet.PmsEssac4

        Dim Parts As String(), ParamDispStack As Integer
        Dim FormCnt As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            DtInit1 = cdt1
            DtInit2 = cdt2
            If NewWinFlag <= 0 Then
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                ' Code 12 here; a new-window request takes the branch below instead.
                retval2 = ValidationOperations.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 12)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                MSHFlexGrid1.Focus()
            Else
                NewForm = FF
                retval2 = ValidationOperations.Form11Registers(NewForm, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 12)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                ' The fetched data goes to FF, which is also NewForm, so focusing FF's grid
                ' targets the window the report lands in.
                FF.MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ParamDispStack = retval2("1")
        Parts = Split(DispRecord(ParamDispStack, 0), "|PMS|")
        DtInit1 = DispRecord(ParamDispStack, Parts(1))
        DtInit2 = DispRecord(ParamDispStack, Parts(1) + 1)
        cdt1 = DtInit1
        cdt2 = DtInit2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same sequence with register code 13.
    ''' </summary>
    Public Sub DebitNoteRegisterPriceDiffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebitNoteRegisterPriceDiffToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim DaybData As Object, Rw As Object, Cl As Object
        Dim DtInit2 As Date, DtInit1 As Date, NewForm As New Form11New, FF As New Form11New
        Dim NewRpt As New PmsEssReportNet.ReportEssNet
        Dim ValidationOperations As New PmsEssacNet.PmsEssac4

        Dim Parts As String(), ParamDispStack As Integer
        Dim FormCnt As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            DtInit1 = cdt1
            DtInit2 = cdt2
            If NewWinFlag <= 0 Then
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                ' Code 13 here.
                retval2 = ValidationOperations.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 13)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                MSHFlexGrid1.Focus()
            Else
                NewForm = FF
                retval2 = ValidationOperations.Form11Registers(NewForm, ADOStrcnn, UseReportDateUniv, DtInit1, DtInit2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 13)
                DaybData = retval2("2")
                For Rw = LBound(DaybData, 1) To UBound(DaybData, 1)
                    For Cl = LBound(DaybData, 2) To UBound(DaybData, 2)
                        DispRecord(Rw, Cl) = DaybData(Rw, Cl)
                    Next
                Next
                FF.MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ParamDispStack = retval2("1")
        Parts = Split(DispRecord(ParamDispStack, 0), "|PMS|")
        DtInit1 = DispRecord(ParamDispStack, Parts(1))
        DtInit2 = DispRecord(ParamDispStack, Parts(1) + 1)
        ' When the selection check failed and the date lookup also failed, DtInit1 and DtInit2
        ' were never assigned, so cdt1 and cdt2 receive Date's default value here.
        cdt1 = DtInit1
        cdt2 = DtInit2
        ' This runs even when no fetch took place, so the board is set up from whatever DispStack
        ' and DispRecord already hold.
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
End Class
