' Menu handlers on the Extra1New form that run PmsSmEssNet report routines for the date range held
' in pms.cdt1 and pms.cdt2. Each report is shown either in a fresh Extra1New (when NewWinFlag > 0)
' or in this form after it is cleared. Each handler passes the shared pms.DispStack and
' pms.DispRecord to the routine and stores the returned collection in pms.retval2, whose item "2"
' is a report array and item "1" is an index into DispRecord. The handlers then read that entry's
' From and To dates back into pms.cdt1 and pms.cdt2 and call JK_SettingDisplayBoard, so DispRecord
' must already hold the entry's cells when those dates are read. The investment report goes
' through TryCompanyWiseInvestmentMain by reflection, and CopyInvestmentReportDateMetadata copies
' only that entry's header and date cells rather than the whole array.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports PmsSmEssNet

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs SK_StockReportDetail_Main and tags the window with an analytics report key. On Error
    ''' Resume Next means a failing statement is skipped and execution continues with the next one.
    ''' </summary>
    Sub AllSOPCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllSOPCToolStripMenuItem.Click
        On Error Resume Next
        Dim RetArr, ii, jj
        Dim DateF, DateT As Date
        ' The report starts from the range left by the previous report, which the end of this
        ' handler replaces.
        DateF = pms.cdt1
        DateT = pms.cdt2

        Dim newobj As New PmsSmEssNet.PmsSmEssNet
        ' In the new-window branch frm is pointed at frmNew, so the report, the analytics key and
        ' JK_SettingDisplayBoard all act on the same new form.
        Dim frm As New Extra1New
        Dim frmNew As New Extra1New

        Dim SplitGetDate() As String
        Dim indx As Integer

        ' When NewWinFlag is zero or less, this form is reused: Form11Clear runs and Combo1/Combo2
        ' are hidden before the report fills it.
        If NewWinFlag > 0 Then
            frm = frmNew
            pms.retval2 = newobj.SK_StockReportDetail_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            ' Copies the returned two-dimensional array over pms.DispRecord using the returned
            ' array's own bounds. For example, a (0..5, 0..10) result overwrites only those cells,
            ' and any other cells keep their earlier values.
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            frm.SetAnalyticsReportKey("ComparativeAnalysis_AllSopcStockCompanyWise")
            frmNew.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = newobj.SK_StockReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            SetAnalyticsReportKey("ComparativeAnalysis_AllSopcStockCompanyWise")
            MSHFlexGrid1.Focus()
        End If

        '//....Settings For multipane DispStack 
        pms.DispStack = pms.retval2.Item("1")
        ' Item "1" is the row of the new entry. Its column 0 is a "|PMS|"-separated string whose
        ' second field names the From-date column, with the To date in the next column.
        indx = pms.retval2.Item("1")
        SplitGetDate = Split(pms.DispRecord(indx, 0), "|PMS|")
        ' Under Option Strict Off, the field text is converted to a number. If row 3's header
        ' field is "12", DateF is DispRecord(3, 12), and "12" + 1 gives 13 for DateT.
        DateF = (pms.DispRecord(indx, SplitGetDate(1)))
        DateT = (pms.DispRecord(indx, SplitGetDate(1) + 1))

        ' Storing the entry's own dates keeps the shared range in step with the report now on
        ' display.
        pms.cdt1 = DateF
        pms.cdt2 = DateT

        ' IIf evaluates both arguments and returns the new form only in new-window mode.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)

    End Sub

    ''' <summary>
    ''' Follows the same flow, but the report is called by reflection. A Nothing result ends the
    ''' handler before DispStack or the shared dates are changed.
    ''' </summary>
    Sub CompanyWiseInvestmentAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseInvestmentAnalysisToolStripMenuItem.Click
        On Error Resume Next

        Dim retDate
        Dim DateF, DateT As Date
        DateF = pms.cdt1
        DateT = pms.cdt2

        Dim newobj As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim frmNew As New Extra1New

        Dim SplitGetDate() As String
        Dim indx As Integer

        If NewWinFlag > 0 Then
            frm = frmNew
            pms.retval2 = TryCompanyWiseInvestmentMain(newobj, frm, DateF, DateT)
            If pms.retval2 Is Nothing Then
                Exit Sub
            End If
            retDate = pms.retval2.Item("2")
            ' Copies only the header cell and the two date cells of the new entry, which the date
            ' read-back below needs.
            CopyInvestmentReportDateMetadata(pms.retval2, retDate)
            frmNew.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = TryCompanyWiseInvestmentMain(newobj, Me, DateF, DateT)
            If pms.retval2 Is Nothing Then
                Exit Sub
            End If
            retDate = pms.retval2.Item("2")
            CopyInvestmentReportDateMetadata(pms.retval2, retDate)
            MSHFlexGrid1.Focus()
        End If

        '//....Settings For multipane DispStack 
        pms.DispStack = pms.retval2.Item("1")
        indx = pms.retval2.Item("1")
        SplitGetDate = Split(pms.DispRecord(indx, 0), "|PMS|")
        DateF = (pms.DispRecord(indx, SplitGetDate(1)))
        DateT = (pms.DispRecord(indx, SplitGetDate(1) + 1))

        pms.cdt1 = DateF
        pms.cdt2 = DateT

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)

    End Sub

    ''' <summary>
    ''' Looks up CompanyWiseInvestment_Main by name on the object's runtime type. It shows a message
    ''' and returns Nothing if the method is missing, has fewer than eight parameters, or throws;
    ''' otherwise it returns the method's result.
    ''' </summary>
    Private Function TryCompanyWiseInvestmentMain(ByVal reportObject As Object, ByVal targetForm As Object, ByVal fromDate As Date, ByVal toDate As Date) As Object
        Try
            Dim method As System.Reflection.MethodInfo = reportObject.GetType().GetMethod("CompanyWiseInvestment_Main")
            If method Is Nothing Then
                MsgBox("Investment Analysis (Company) report is not available in current PmsSmEssNet4v2.dll.", MsgBoxStyle.Critical, "Investment Analysis (Company)")
                Return Nothing
            End If

            ' The first eight parameters are assumed to match the order used by the other report
            ' calls in this file.
            Dim parameters As System.Reflection.ParameterInfo() = method.GetParameters()
            If parameters.Length < 8 Then
                MsgBox("Investment Analysis (Company) report has an invalid parameter list in current PmsSmEssNet4v2.dll.", MsgBoxStyle.Critical, "Investment Analysis (Company)")
                Return Nothing
            End If

            ' Invoke needs one value per declared parameter, so the array is sized to the full
            ' parameter count.
            Dim methodArguments(parameters.Length - 1) As Object
            methodArguments(0) = targetForm
            methodArguments(1) = pms.ADOStrcnn
            methodArguments(2) = pms.UseReportDateUniv
            methodArguments(3) = fromDate
            methodArguments(4) = toDate
            methodArguments(5) = pms.DispStack
            methodArguments(6) = pms.DispRecord
            methodArguments(7) = pms.LoginOperator

            Dim index As Integer
            ' Fills any parameters after the eighth. Optional ones get their declared default,
            ' value types get a default instance (for example 0 for Integer), and reference types
            ' get Nothing.
            For index = 8 To parameters.Length - 1
                If parameters(index).IsOptional Then
                    methodArguments(index) = parameters(index).DefaultValue
                ElseIf parameters(index).ParameterType.IsValueType Then
                    methodArguments(index) = Activator.CreateInstance(parameters(index).ParameterType)
                Else
                    methodArguments(index) = Nothing
                End If
            Next

            Return method.Invoke(reportObject, methodArguments)
        Catch ex As Exception
            Dim message As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                message = ex.InnerException.Message
            End If
            MsgBox("Investment Analysis (Company) report could not be opened: " & message, MsgBoxStyle.Critical, "Investment Analysis (Company)")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets DispStack to the index in item "1" and copies the header cell of that row from the
    ''' report array into pms.DispRecord. It then copies the date cell named by the header's second
    ''' field and the cell after it. Errors are suppressed, so an unreadable step leaves the
    ''' corresponding cells unchanged.
    ''' </summary>
    Private Sub CopyInvestmentReportDateMetadata(ByVal reportReturn As Object, ByVal reportArray As Object)
        On Error Resume Next

        Dim indx As Integer
        Dim SplitGetDate() As String
        Dim dateColumn As Integer

        indx = reportReturn("1")
        pms.DispStack = indx
        pms.DispRecord(indx, 0) = reportArray(indx, 0)
        SplitGetDate = Split(reportArray(indx, 0), "|PMS|")
        ' A header without "|PMS|" splits into one element (UBound 0), so no date cells are
        ' copied.
        If UBound(SplitGetDate) < 1 Then
            Exit Sub
        End If

        ' Val reads leading digits and returns 0 when there are none, in which case the copies
        ' target columns 0 and 1.
        dateColumn = Val(SplitGetDate(1))
        pms.DispRecord(indx, dateColumn) = reportArray(indx, dateColumn)
        pms.DispRecord(indx, dateColumn + 1) = reportArray(indx, dateColumn + 1)

    End Sub

    ''' <summary>
    ''' Same flow as AllSOPCToolStripMenuItem_Click but calls SK_PartySummaryReport_Main and sets no
    ''' analytics report key.
    ''' </summary>
    Sub PartySummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartySummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim RetArr, ii, jj
        Dim DateF, DateT As Date
        DateF = pms.cdt1
        DateT = pms.cdt2

        Dim newobj As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim frmNew As New Extra1New

        Dim SplitGetDate() As String
        Dim indx As Integer

        If NewWinFlag > 0 Then
            frm = frmNew
            pms.retval2 = newobj.SK_PartySummaryReport_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            frmNew.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = newobj.SK_PartySummaryReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        '//....Settings For multipane DispStack 
        pms.DispStack = pms.retval2.Item("1")
        indx = pms.retval2.Item("1")
        SplitGetDate = Split(pms.DispRecord(indx, 0), "|PMS|")
        DateF = (pms.DispRecord(indx, SplitGetDate(1)))
        DateT = (pms.DispRecord(indx, SplitGetDate(1) + 1))

        pms.cdt1 = DateF
        pms.cdt2 = DateT

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as PartySummaryToolStripMenuItem_Click, with SK_PartyCompReport_Main as the report
    ''' routine.
    ''' </summary>
    Sub PartyCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyCompanyToolStripMenuItem.Click
        On Error Resume Next

        Dim RetArr, ii, jj
        Dim DateF, DateT As Date
        DateF = pms.cdt1
        DateT = pms.cdt2

        Dim newobj As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim frmNew As New Extra1New

        Dim SplitGetDate() As String
        Dim indx As Integer

        If NewWinFlag > 0 Then
            frm = frmNew
            pms.retval2 = newobj.SK_PartyCompReport_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            frmNew.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = newobj.SK_PartyCompReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        '//....Settings For multipane DispStack 
        pms.DispStack = pms.retval2.Item("1")
        indx = pms.retval2.Item("1")
        SplitGetDate = Split(pms.DispRecord(indx, 0), "|PMS|")
        DateF = (pms.DispRecord(indx, SplitGetDate(1)))
        DateT = (pms.DispRecord(indx, SplitGetDate(1) + 1))

        pms.cdt1 = DateF
        pms.cdt2 = DateT

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as PartySummaryToolStripMenuItem_Click, with SK_CompanyPartySaleReport_main as the
    ''' report routine.
    ''' </summary>
    Sub PartyCompanySummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyCompanySummaryToolStripMenuItem.Click
        On Error Resume Next

        Dim RetArr, ii, jj
        Dim DateF, DateT As Date
        DateF = pms.cdt1
        DateT = pms.cdt2

        Dim newobj As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim frmNew As New Extra1New

        Dim SplitGetDate() As String
        Dim indx As Integer

        If NewWinFlag > 0 Then
            frm = frmNew
            pms.retval2 = newobj.SK_CompanyPartySaleReport_main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            frmNew.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = newobj.SK_CompanyPartySaleReport_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DateF, DateT, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            RetArr = pms.retval2.Item("2")
            For ii = LBound(RetArr, 1) To UBound(RetArr, 1)
                For jj = LBound(RetArr, 2) To UBound(RetArr, 2)
                    pms.DispRecord(ii, jj) = RetArr(ii, jj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        '//....Settings For multipane DispStack 
        pms.DispStack = pms.retval2.Item("1")
        indx = pms.retval2.Item("1")
        SplitGetDate = Split(pms.DispRecord(indx, 0), "|PMS|")
        DateF = (pms.DispRecord(indx, SplitGetDate(1)))
        DateT = (pms.DispRecord(indx, SplitGetDate(1) + 1))

        pms.cdt1 = DateF
        pms.cdt2 = DateT

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub
End Class
