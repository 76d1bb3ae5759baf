' Five menu handlers each run one report method of PmsMGTReportNet4 and show its result. Each
' handler follows the same path. If NewWinFlag is greater than 0, the report goes to a fresh
' Form111New; otherwise this form is cleared and reused. The returned grid array is then copied
' into the shared pms.DispRecord, and the new stack level is read from the result. The report
' period is read back from that row and written to pms.cdt1 and pms.cdt2, so the next report
' starts from it. JK_SettingDisplayBoard then formats whichever form received the output. The code
' shares state through the pms globals, dispstack and NewWinFlag.
Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
Imports System.Runtime.InteropServices
Imports System.Data.Odbc

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs ProfitHeadQtrWise_mAIN, shows the result, and tags the target form with the
    ''' "Territory_Profit_HeadQtrByNet" report key.
    ''' </summary>
    Public Sub mnuterritorycriticalprofitanalysisheadqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalprofitanalysisheadqtr.Click
        ' Any runtime error sends execution to the next statement. If the report call fails,
        ' pms.retval2 keeps its earlier value and the rest of the handler still runs on it.
        On Error Resume Next

        Dim cdt1, cdt2 As Date
        Dim tmparray As Object
        Dim j, i As Object
        ' The period starts as the shared global dates. It is overwritten at the end with the
        ' dates read from the new display row.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim ObjForm111New As New Form111New
        Dim tmparr() As String
        Dim stack As Integer
        Dim ObjForm111NewTmp As New Form111New

        ' A positive NewWinFlag sends output to a new form instance. Otherwise this form is
        ' cleared, its two combo boxes are hidden, and the report writes into it.
        If NewWinFlag > 0 Then
            ObjForm111New = ObjForm111NewTmp
            ' The report receives the target form, the connection string, the date flag, the
            ' period, the current dispstack level and the display array. The code below reads its
            ' result by the keys "2" (a two-dimensional array) and "1" (a stack index).
            pms.retval2 = ObjPmsMGTReportNet4.ProfitHeadQtrWise_mAIN(ObjForm111New, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            ' Copies the returned array cell by cell into pms.DispRecord at the same indices,
            ' using whatever lower bounds it has. Cells of DispRecord outside those bounds keep
            ' their earlier contents.
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ' The key is set on the new form, because that form holds the grid.
            ObjForm111New.SetAnalyticsReportKey("Territory_Profit_HeadQtrByNet")
            ObjForm111NewTmp.MSHFlexGrid1.Focus()
        Else
            ' Clears this form first, so the report writes into an empty display.
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ObjPmsMGTReportNet4.ProfitHeadQtrWise_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            SetAnalyticsReportKey("Territory_Profit_HeadQtrByNet")
            Me.MSHFlexGrid1.Focus()
        End If
        ' Entry "1" becomes both the shared display level and the local row index used to read the
        ' period back.
        dispstack = pms.retval2("1")
        stack = pms.retval2("1")
        ' Column 0 of that row holds a "|PMS|"-delimited string whose second field is the column
        ' of the start date; the end date sits in the next column. Example: "R|PMS|5" gives
        ' tmparr(1) = "5", so cdt1 comes from DispRecord(stack, 5) and cdt2 from column 6, since
        ' under Option Strict Off "5" + 1 evaluates to 6.
        tmparr = Split(pms.DispRecord(stack, 0), "|PMS|")
        cdt1 = pms.DispRecord(stack, tmparr(1))
        cdt2 = pms.DispRecord(stack, tmparr(1) + 1)

        ' Writing the dates back keeps the global period in step with the row just displayed.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        'Fixing Lowercase Datafield in the GRID
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ObjForm111New, Me), 0)
        ' Records the displayed report key against ObjForm111New in both branches.
        SetDisplayedAnalyticsReportKey(ObjForm111New, "Territory_Profit_HeadQtrByNet")
    End Sub
    ''' <summary>
    ''' Same flow as the head-quarter handler, but runs HeadQtrSalesExpense_mAIN and uses the key
    ''' "Territory_Profit_BySaleExpense".
    ''' </summary>
    Public Sub mnuterritorycriticalprofitanalysisheadsalesexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalprofitanalysisheadsalesexp.Click
        On Error Resume Next

        Dim cdt1, cdt2 As Date
        Dim tmparray As Object
        Dim j, i As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim ObjForm111New As New Form111New
        Dim tmparr() As String
        Dim stack As Integer
        Dim ObjForm111NewTmp As New Form111New

        ' The branch choice and the array copy match the head-quarter handler. Only the report
        ' method and the key differ.
        If NewWinFlag > 0 Then
            ObjForm111New = ObjForm111NewTmp
            pms.retval2 = ObjPmsMGTReportNet4.HeadQtrSalesExpense_mAIN(ObjForm111New, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ObjForm111New.SetAnalyticsReportKey("Territory_Profit_BySaleExpense")
            ObjForm111NewTmp.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ObjPmsMGTReportNet4.HeadQtrSalesExpense_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ' In the same-form branch the key is set on this form itself.
            SetAnalyticsReportKey("Territory_Profit_BySaleExpense")
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        stack = pms.retval2("1")
        tmparr = Split(pms.DispRecord(stack, 0), "|PMS|")
        ' If the column-0 string has no second field, tmparr(1) raises an index error that is
        ' skipped. cdt1 and cdt2 then keep the dates they started with.
        cdt1 = pms.DispRecord(stack, tmparr(1))
        cdt2 = pms.DispRecord(stack, tmparr(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        'Fixing Lowercase Datafield in the GRID
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ObjForm111New, Me), 0)
        SetDisplayedAnalyticsReportKey(ObjForm111New, "Territory_Profit_BySaleExpense")
    End Sub
    ''' <summary>
    ''' Runs SK_StateBillWiseSale_main through the same two-branch flow. Unlike the two profit
    ''' handlers, it sets no analytics report key.
    ''' </summary>
    Public Sub mnuterrstatebillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatebillwise.Click
        On Error Resume Next

        Dim cdt1, cdt2 As Date
        Dim tmparray As Object
        Dim j, i As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim ObjForm111New As New Form111New
        Dim tmparr() As String
        Dim stack As Integer
        Dim ObjForm111NewTmp As New Form111New

        ' With NewWinFlag above 0, this form is left untouched and the new instance receives the
        ' grid.
        If NewWinFlag > 0 Then
            ObjForm111New = ObjForm111NewTmp
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateBillWiseSale_main(ObjForm111New, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ObjForm111NewTmp.MSHFlexGrid1.Focus()
        Else
            ' The same-form path clears this form and hides Combo1 and Combo2 before the report
            ' fills the grid.
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateBillWiseSale_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' Reading the period back depends on the report leaving a "|PMS|" marker string in column
        ' 0 of the returned stack row.
        dispstack = pms.retval2("1")
        stack = pms.retval2("1")
        tmparr = Split(pms.DispRecord(stack, 0), "|PMS|")
        cdt1 = pms.DispRecord(stack, tmparr(1))
        cdt2 = pms.DispRecord(stack, tmparr(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        'Fixing Lowercase Datafield in the GRID
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ObjForm111New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_StateSaleWithoutLrno_MAIN through the same flow as the bill-wise handler, with no
    ''' report key set.
    ''' </summary>
    Public Sub mnuterrstatelr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatelr.Click
        On Error Resume Next

        Dim cdt1, cdt2 As Date
        Dim tmparray As Object
        Dim j, i As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim ObjForm111New As New Form111New
        Dim tmparr() As String
        Dim stack As Integer
        Dim ObjForm111NewTmp As New Form111New

        ' The new-window branch gives the report a fresh Form111New and focuses that form's grid.
        If NewWinFlag > 0 Then
            ObjForm111New = ObjForm111NewTmp
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateSaleWithoutLrno_MAIN(ObjForm111New, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ObjForm111NewTmp.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateSaleWithoutLrno_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' The returned stack level replaces dispstack, so the next handler passes this level to
        ' its report.
        dispstack = pms.retval2("1")
        stack = pms.retval2("1")
        tmparr = Split(pms.DispRecord(stack, 0), "|PMS|")
        cdt1 = pms.DispRecord(stack, tmparr(1))
        cdt2 = pms.DispRecord(stack, tmparr(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        'Fixing Lowercase Datafield in the GRID
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ObjForm111New, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_StateProductWiseSale_main through the same flow, again without setting a report key.
    ''' </summary>
    Public Sub mnuterrstateproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstateproduct.Click
        On Error Resume Next

        Dim cdt1, cdt2 As Date
        Dim tmparray As Object
        Dim j, i As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim ObjPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim ObjForm111New As New Form111New
        Dim tmparr() As String
        Dim stack As Integer
        Dim ObjForm111NewTmp As New Form111New

        If NewWinFlag > 0 Then
            ObjForm111New = ObjForm111NewTmp
            ' The parameters match the other state reports: the three trailing arguments are an
            ' empty operator-related pair and a zero.
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateProductWiseSale_main(ObjForm111New, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            ObjForm111NewTmp.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ObjPmsMGTReportNet4.SK_StateProductWiseSale_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, _
                                pms.LoginOperator, "", "", 0)
            ' Element-by-element copying keeps the returned array's index positions in the shared
            ' DispRecord.
            tmparray = pms.retval2("2")
            For i = LBound(tmparray, 1) To UBound(tmparray, 1)
                For j = LBound(tmparray, 2) To UBound(tmparray, 2)
                    pms.DispRecord(i, j) = tmparray(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        stack = pms.retval2("1")
        ' The same marker parsing as above picks the date columns for this report's row.
        tmparr = Split(pms.DispRecord(stack, 0), "|PMS|")
        cdt1 = pms.DispRecord(stack, tmparr(1))
        cdt2 = pms.DispRecord(stack, tmparr(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        'Fixing Lowercase Datafield in the GRID
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ObjForm111New, Me), 0)
    End Sub
End Class
