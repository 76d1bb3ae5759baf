' Menu handlers that run accounts and stock-ledger reports and show the results on this form or on
' a fresh copy of it. Each handler starts from the shared period in cdt1/cdt2 and passes it to a
' report routine on a ReportEssReport2Net object, along with the form, the connection, DispStack
' and DispRecord. It copies the 2-D array returned under key "2" into DispRecord and takes key "1"
' as the new stack position. It then reads the new period back out of DispRecord, saves it to
' cdt1/cdt2 and calls JK_SettingDisplayBoard.
Imports ADODB
Imports pmsADODB
Imports ELDETRO.clsGSTJSon
Imports System.Data.Sql
Imports System.Data.SqlClient

Imports Newtonsoft ' JSON SERIALIZE

Imports Newtonsoft.Json 'JSON DESEARIALISE
Imports Newtonsoft.Json.Linq

Imports System.Web.Script.Serialization ' JSON
Imports System.Security.Cryptography
Imports System.EventArgs

Partial Class Form11New
    Inherits System.Windows.Forms.Form

#Region "Form11_New(Accounts & Stock Ledger Reports) Menu Items"

#Region "ACCOUNTS REPORT"





#End Region


#Region "STOCK LEDGER REPORT"


#End Region

#End Region

#Region "Form11_New(Accounts & Stock Ledger Reports) Menu Items Clicks"

#Region "ACCOUNTS REPORT CLICK"



    ''' <summary>
    ''' Runs the company month-wise report only when row 11, column 1 of the SK_FrmCusparty grid
    ''' holds 1. SK_FrmCusparty is closed afterwards.
    ''' </summary>
    Public Sub CompanyMonthWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyMonthWiseToolStripMenuItem.Click
        ' Any failing statement is skipped and execution goes on with the next one, so a short
        ' split or a bad index does not stop the handler.
        On Error Resume Next
        Dim ByRecOrByDc As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim gridArr As Object, r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        ' The report starts from the period currently shared across screens.
        dt1 = cdt1 : dt2 = cdt2
        Extra1Clear()
        Me.Combo1.Visible = False : Me.Combo2.Visible = False


        Dim obj As New PmsEssReport2Net.ReportEssReport2Net

        ' The grid cell is text and is compared with the number 1, so a cell holding "1" selects
        ' this report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(11, 1) = 1 Then
            retval2 = obj.NK_SALEOUTSTANDING_COMPANY_MONTH_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")

            ' Copying cell by cell writes into the existing DispRecord array rather than replacing
            ' it. Cells outside gridArr's bounds keep their earlier values.
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next
        End If
        ' Key "1" is the stack position of the newly pushed report. It becomes DispStack and the
        ' row whose column 0 holds that report's header.
        DispStack = retval2("1")
        r = retval2("1")
        ' The header is split on "|PMS|": element 1 is a column and element 2 is a row. For
        ' example, "x|PMS|5|PMS|12" gives row 12, with the from-date in column 5 and the to-date
        ' in column 6.
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        ' InpArr(1) is text, and adding 1 converts it to a number, so "5" + 1 reads column 6.
        dt2 = DispRecord(r, InpArr(1) + 1)
        ' Writing the dates back makes the next report open with the period this one used.
        cdt1 = dt1
        cdt2 = dt2

        ' The selection form is closed only after its grid cell has been read above.
        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ByRecOrByDc, Me), 0)

    End Sub
    ''' <summary>
    ''' Same flow as the company month-wise handler. It is gated on row 15 of the SK_FrmCusparty
    ''' grid and runs the state-wise age outstanding report.
    ''' </summary>
    Public Sub StateWiseOutstandingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StateWiseOutstandingToolStripMenuItem.Click
        On Error Resume Next
        Dim ByRecOrByDc As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim gridArr As Object, r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        dt1 = cdt1 : dt2 = cdt2
        Extra1Clear()
        Me.Combo1.Visible = False : Me.Combo2.Visible = False


        Dim obj As New PmsEssReport2Net.ReportEssReport2Net

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(15, 1) = 1 Then
            retval2 = obj.AgeOutState_main_Fast(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")

            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next
        End If
        DispStack = retval2("1")
        r = retval2("1")
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        dt2 = DispRecord(r, InpArr(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ByRecOrByDc, Me), 0)

    End Sub

#End Region

#Region "STOCK LEDGER CLICK"



    ''' <summary>
    ''' When NewWinFlag is positive, the report goes to a new Form11New. Otherwise this form is
    ''' cleared and reused.
    ''' </summary>
    Public Sub PurhcaseProductDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurhcaseProductDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim gridArr As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        dt1 = cdt1 : dt2 = cdt2

        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim SK_FrmAvgMonthWise1 As New Form11New
        Dim SK_FrmAvgMonthWise2 As New Form11New
        If NewWinFlag > 0 Then

            ' After this assignment both variables refer to the same new form. The report fills
            ' it, it takes focus, and it is later passed to JK_SettingDisplayBoard.
            SK_FrmAvgMonthWise1 = SK_FrmAvgMonthWise2
            retval2 = obj.Sk_PurProductDetailSno_100909_main(SK_FrmAvgMonthWise1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            SK_FrmAvgMonthWise2.MSHFlexGrid1.Focus()

        Else
            ' Only the reuse path clears the extra controls and hides both combos, because the new
            ' form starts fresh.
            Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = obj.Sk_PurProductDetailSno_100909_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        r = retval2("1")
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        dt2 = DispRecord(r, InpArr(1) + 1)
        ' The period is taken from the header row that the report just wrote, as in the other
        ' handlers.
        cdt1 = dt1

        cdt2 = dt2
        ' IIf evaluates both choices, then passes the new form when NewWinFlag is positive, or
        ' this form when it is not.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SK_FrmAvgMonthWise1, Me), 0)
    End Sub


    ''' <summary>
    ''' Remarks report, with the same new-window or reuse branching as the purchase product detail
    ''' handler.
    ''' </summary>
    Public Sub RemarksReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemarksReportToolStripMenuItem.Click
        On Error Resume Next
        Dim gridArr As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        dt1 = cdt1 : dt2 = cdt2

        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim SK_FrmAvgMonthWise1 As New Form11New
        Dim SK_FrmAvgMonthWise2 As New Form11New
        ' The NewWinFlag value is read when the click happens, so one setting governs the target
        ' form, the focus and the display-board call.
        If NewWinFlag > 0 Then

            SK_FrmAvgMonthWise1 = SK_FrmAvgMonthWise2
            retval2 = obj.Sk_RemarksReport_160510_MAIN(SK_FrmAvgMonthWise1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            SK_FrmAvgMonthWise2.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = obj.Sk_RemarksReport_160510_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        r = retval2("1")
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        dt2 = DispRecord(r, InpArr(1) + 1)
        cdt1 = dt1

        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SK_FrmAvgMonthWise1, Me), 0)

    End Sub

    ''' <summary>
    ''' Product-wise debit note register, gated on row 3, column 1 of the SK_FrmCusparty grid equal
    ''' to 1.
    ''' </summary>
    Public Sub PurhcaseReturnProdWiseCompToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurhcaseReturnProdWiseCompToolStripMenuItem.Click
        On Error Resume Next
        Dim ByRecOrByDc As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim gridArr As Object, r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        dt1 = cdt1 : dt2 = cdt2
        Extra1Clear()
        Me.Combo1.Visible = False : Me.Combo2.Visible = False


        Dim obj As New PmsEssReport2Net.ReportEssReport2Net

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            ' The routine is called late-bound by name, with eight arguments and not the eleven
            ' used by the other report calls. It must still return keys "1" and "2" for the steps
            ' below.
            retval2 = CallByName(obj, "AS_ProductWiseDebitNoteRegister_090311_Fast_MAIN", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
            gridArr = retval2("2")

            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next
        End If
        DispStack = retval2("1")
        r = retval2("1")
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        dt2 = DispRecord(r, InpArr(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' The selection form is closed whether or not the report ran.
        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ByRecOrByDc, Me), 0)

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached to an event elsewhere
    ''' or called directly.
    ''' </summary>
    Public Sub GroupToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim gridArr As Object
        Dim TRows As Object
        Dim TCols As Object
        Dim r As Integer, InpArr() As String
        Dim dt1 As Date, dt2 As Date
        dt1 = cdt1 : dt2 = cdt2

        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim SK_FrmAvgMonthWise1 As New Form11New
        Dim SK_FrmAvgMonthWise2 As New Form11New
        If NewWinFlag > 0 Then

            SK_FrmAvgMonthWise1 = SK_FrmAvgMonthWise2
            ' Group product detail report, written into the shared new form instance.
            retval2 = obj.Sk_GroupProductDetailReport_main(SK_FrmAvgMonthWise1, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            SK_FrmAvgMonthWise2.MSHFlexGrid1.Focus()

        Else
            ' The reuse path resets this form's extra controls and combos before the report fills
            ' its grid.
            Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = obj.Sk_GroupProductDetailReport_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            gridArr = retval2("2")
            For TRows = LBound(gridArr, 1) To UBound(gridArr, 1)
                For TCols = LBound(gridArr, 2) To UBound(gridArr, 2)
                    DispRecord(TRows, TCols) = gridArr(TRows, TCols)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        r = retval2("1")
        ' The group report's header row must follow the same "|PMS|" layout for the period to be
        ' read back.
        InpArr = Split(DispRecord(r, 0), "|PMS|")
        r = Val(InpArr(2))
        dt1 = DispRecord(r, InpArr(1))
        dt2 = DispRecord(r, InpArr(1) + 1)
        cdt1 = dt1

        cdt2 = dt2
        ' The period saved above is the one the display board and the next report start from.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SK_FrmAvgMonthWise1, Me), 0)
    End Sub


#End Region

#End Region

End Class
