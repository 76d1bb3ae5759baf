' Seven menu handlers on this form each run one report and load its output into the shared display
' state. Each handler reads a selection flag from one cell of SK_FrmCusparty's grid and clears the
' form with Form11Clear. If the flag is 1, it calls a report method with the current range
' cdt1/cdt2, DispStack and DispRecord, then copies the returned table into DispRecord. It then
' takes the new stack position from the result, reads the start and end dates back out of
' DispRecord, stores them in cdt1/cdt2, and calls JK_SettingDisplayBoard and SK_FrmCusparty.Close.
' On Error Resume Next lets every handler continue past any failing statement.
#Region "Imports"

Imports System.Data.OleDb
Imports PmsEssacNet
Imports pmsConnection.pmsConnection
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsEssReportNet
Imports PmsEssReport2Net
Imports System.Drawing.Printing

#End Region

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Shows the party product-wise detail report when row 1 of the chooser grid is flagged.
    ''' </summary>
    Public Sub mnuPartyProductDetailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPartyProductDetailToolStripMenuItem.Click
        ' retval2 is not reset here, so when the flag is not 1 the steps after the If read
        ' whatever result retval2 already held.
        On Error Resume Next

        Dim detail As String = String.Empty
        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object

        Dim Rowindex As Integer


        ' The current date range is passed into the report call as its input.
        SDate = cdt1

        EDate = cdt2
        ' The form is cleared before the report call, so the new data is loaded onto a reset
        ' board.
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New ReportEssNet

        ' Val turns the cell text into a number, so the text "1" matches the flag.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then '========THE PARTY PRODUCTWISE DETAIL 1 PRESSED
            ' The result is read by the keys "1" (the new stack position) and "2" (a
            ' two-dimensional table of display cells).
            retval2 = obj.Sk_CompPartyProdReport_160510_Main(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            ' The loops use the returned table's own bounds, so only cells inside those bounds are
            ' overwritten in DispRecord.
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        ' DispStack takes the new position, and the same value picks the DispRecord row that
        ' carries the date descriptor.
        DispStack = CShort(retval2("1"))

        Rowindex = retval2("1")
        Dim datearr() As String
        ' Column 0 of that row is split on "|PMS|", and element 1 gives a column number for the
        ' dates. For example, with element 1 equal to "5", SDate comes from column 5 and EDate
        ' from column 6, because "5" + 1 is converted to the number 6.
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        ' The dates recorded by the report are stored back so that later reports start from this
        ' range.
        cdt1 = SDate
        cdt2 = EDate

        ' The board is refreshed only after DispRecord, DispStack and the dates are all updated.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Uses the same steps as the party detail handler, but with the row 2 flag and the cash/credit
    ''' summary report.
    ''' </summary>
    Public Sub mnuCashCreditSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCashCreditSummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim detail As String = String.Empty

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer

        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New ReportEssNet
        ' Row 2 of the chooser grid holds this report's flag.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
            retval2 = obj.MR_Companycashcredit(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        DispStack = CShort(retval2("1"))

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Replacement-in register report: the reports come from ReportEssReport2Net, and the dates are
    ''' taken from a row that the descriptor names.
    ''' </summary>
    Public Sub ReplacementInRegisterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacementInRegisterToolStripMenuItem.Click
        On Error Resume Next

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer
        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Dim obj As New ReportEssReport2Net
        ' The cell text is compared to 1 directly, without Val, and relies on implicit conversion.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            retval2 = obj.ReplInRegister_main(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        ' No CShort is used here, so the value reaches DispStack through implicit conversion.
        DispStack = retval2("1")

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        ' Element 2 of the descriptor names the row that holds the dates. For example,
        ' "a|PMS|4|PMS|7" gives row 7, with SDate in column 4 and EDate in column 5.
        Rowindex = Val(datearr(2))
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        ' In the replacement handlers the chooser form is closed before the board is refreshed,
        ' which is the reverse of the first two handlers.
        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

    End Sub

    ''' <summary>
    ''' Product-wise replacement-in report, selected by the row 2 flag; it takes its dates the same
    ''' way as the register handler above.
    ''' </summary>
    Public Sub ReplacementInProdWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacementInProdWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer
        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Dim obj As New ReportEssReport2Net
        ' Row 2 of the chooser grid holds this report's flag.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            retval2 = obj.ProdwiseRInRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        DispStack = retval2("1")

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        Rowindex = Val(datearr(2))
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)


    End Sub
    ''' <summary>
    ''' Replacement-out register report, selected by the row 3 flag.
    ''' </summary>
    Public Sub ReplacementOutRegisterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacementOutRegisterToolStripMenuItem.Click
        On Error Resume Next

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer
        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Dim obj As New ReportEssReport2Net
        ' Row 3 of the chooser grid holds this report's flag.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            retval2 = obj.ReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        DispStack = retval2("1")

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        ' Element 2 of the descriptor again redirects Rowindex to the row that carries the dates.
        Rowindex = Val(datearr(2))
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

    End Sub
    ''' <summary>
    ''' Product-wise replacement-out report, selected by the row 4 flag.
    ''' </summary>
    Public Sub ReplacementOutProdWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacementOutProdWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer
        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Dim obj As New ReportEssReport2Net
        ' Row 4 of the chooser grid holds this report's flag.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then
            retval2 = obj.ProdwiseROutRegister_main(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        DispStack = retval2("1")

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        ' Element 2 of the descriptor gives the date row, and element 1 gives the start-date
        ' column, with the end date in the next column.
        Rowindex = Val(datearr(2))
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)


    End Sub
    ''' <summary>
    ''' Combined replacement-in and replacement-out register, selected by the row 5 flag.
    ''' </summary>
    Public Sub RplInRplOutRegisterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RplInRplOutRegisterToolStripMenuItem.Click
        On Error Resume Next

        Dim SDate As Date
        Dim EDate As Date

        Dim tempTableData As Object
        Dim Rowind As Object, colind As Object
        Dim NewForm As Object
        Dim Rowindex As Integer
        SDate = cdt1

        EDate = cdt2
        Form11Clear()
        Dim obj As New ReportEssReport2Net
        ' Row 5 of the chooser grid holds this report's flag.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            retval2 = obj.ReplInReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempTableData = retval2("2")
            For Rowind = LBound(tempTableData, 1) To UBound(tempTableData, 1)
                For colind = LBound(tempTableData, 2) To UBound(tempTableData, 2)
                    DispRecord(Rowind, colind) = tempTableData(Rowind, colind)
                Next
            Next
        End If
        DispStack = retval2("1")

        Rowindex = retval2("1")
        Dim datearr() As String
        datearr = Split(DispRecord(Rowindex, 0), "|PMS|")
        ' Element 2 of the descriptor gives the row that holds the dates, as in the other
        ' replacement handlers.
        Rowindex = Val(datearr(2))
        SDate = DispRecord(Rowindex, datearr(1))
        EDate = DispRecord(Rowindex, datearr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate

        ' The chooser is closed first, then the board is refreshed from the updated DispRecord.
        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

    End Sub

End Class
