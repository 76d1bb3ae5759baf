' Five menu handlers each run one summary report from the PmsSmEssNet component and show it either
' on a new Extra1New window, when NewWinFlag is above zero, or on this form after clearing it.
' Every handler starts the report from the shared dates cdt1 and cdt2, copies the returned grid
' array into the shared DispRecord array, and stores the returned stack value in DispStack. It
' then reads two dates back from a marker cell of the result into cdt1 and cdt2, so the next
' report starts from the range this one ended on. Finally it lays out the display board on
' whichever form received the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the product-group-wise headquarters sale report; the four handlers after it follow the
    ''' same steps with a different report method.
    ''' </summary>
    Public Sub mnurptExtra_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_4.Click
        ' Any failing step, such as a missing result key or a result that is not an array, is
        ' skipped and the handler carries on, so DispRecord and the dates can be left partly
        ' updated.
        On Error Resume Next
        Dim CY%, CX%
        Dim retval As Object
        Dim calcy, calcx As Object
        Dim f1, F2 As Date
        ' The report period comes from the shared cdt1 and cdt2 and is written back to them at the
        ' end of the handler.
        F1 = cdt1 : F2 = cdt2
        Dim objXML As New PmsSmEssNet.PmsSmEssNet
        Dim newdia As New Extra1New
        Dim tempdia As New Extra1New
        If NewWinFlag > 0 Then
            ' Both variables now refer to the same new form, so the report, the focus call and the
            ' display board all target one window.
            newdia = tempdia
            ' The target form, the current DispStack and DispRecord, and the date range all go to
            ' the report method, which returns a keyed collection.
            retval2 = objXML.as_SaleReportHqtr_ProductGroupWise_191111_Main(newdia, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds the two-dimensional result grid, and key "1" holds the value later
            ' placed in DispStack and CY.
            retval = retval2.Item("2")
            ' The grid is copied cell by cell over both dimensions of the result. DispRecord must
            ' be at least that large, or the extra writes fail and are skipped by the error
            ' handler.
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call tempdia.MSHFlexGrid1.Focus()
        Else
            ' On the same-window path the form is cleared and both combos are hidden before the
            ' new report fills it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objXML.as_SaleReportHqtr_ProductGroupWise_191111_Main(Me, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        ' CY picks the row whose first column holds a marker string giving where the report dates
        ' are stored.
        CY = retval2.Item("1")
        Dim ary() As String
        ' The marker is split on "|PMS|": element 1 is a column index and element 2 a row number.
        ' For "x|PMS|5|PMS|12", row 12, column 5 gives the start date and column 6 the end date.
        ary = Split(DispRecord(CY, 0), "|PMS|")
        CY = Val(ary(2))
        F1 = (DispRecord(CY, ary(1)))
        ' Under Option Strict Off, the string in ary(1) plus 1 becomes a number, so "5" yields
        ' column 6.
        F2 = (DispRecord(CY, ary(1) + 1))
        cdt1 = F1 : cdt2 = F2
        ' IIf evaluates both arguments but passes only the new window when NewWinFlag is set, and
        ' this form otherwise.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newdia, Me), 0)
    End Sub


    ''' <summary>
    ''' Runs the salesman, headquarters and party MRP-wise sale summary, and is the only handler
    ''' here that also sets an analytics report key.
    ''' </summary>
    Public Sub mnurptExtra_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_5.Click
        On Error Resume Next
        Dim CY%, CX%
        Dim retval As Object
        Dim calcy, calcx As Object
        Dim f1, F2 As Date
        F1 = cdt1 : F2 = cdt2
        Dim objXML As New PmsSmEssNet.PmsSmEssNet
        Dim newdia As New Extra1New
        Dim tempdia As New Extra1New
        If NewWinFlag > 0 Then
            newdia = tempdia
            retval2 = objXML.AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main(newdia, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            ' The key is set on the new window so that window's analytics use the salesman summary
            ' report.
            newdia.SetAnalyticsReportKey("SalesMan_Summary_SalesSummary")
            Call tempdia.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objXML.AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main(Me, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            ' The same key is set on this form on the same-window path, so both paths behave
            ' alike.
            SetAnalyticsReportKey("SalesMan_Summary_SalesSummary")
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        CY = retval2.Item("1")
        Dim ary() As String
        ary = Split(DispRecord(CY, 0), "|PMS|")
        CY = Val(ary(2))
        F1 = (DispRecord(CY, ary(1)))
        F2 = (DispRecord(CY, ary(1) + 1))
        cdt1 = F1 : cdt2 = F2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newdia, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the salesman, headquarters and party-wise profit analysis through the same fetch, copy
    ''' and date read-back steps.
    ''' </summary>
    Public Sub mnurptExtra_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_6.Click
        On Error Resume Next
        Dim CY%, CX%
        Dim retval As Object
        Dim calcy, calcx As Object
        Dim f1, F2 As Date
        F1 = cdt1 : F2 = cdt2
        Dim objXML As New PmsSmEssNet.PmsSmEssNet
        Dim newdia As New Extra1New
        Dim tempdia As New Extra1New
        If NewWinFlag > 0 Then
            newdia = tempdia
            retval2 = objXML.AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main(newdia, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call tempdia.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objXML.AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main(Me, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        CY = retval2.Item("1")
        Dim ary() As String
        ' The marker row and the column index come from the result itself, so the dates are read
        ' from wherever this report placed them.
        ary = Split(DispRecord(CY, 0), "|PMS|")
        CY = Val(ary(2))
        F1 = (DispRecord(CY, ary(1)))
        F2 = (DispRecord(CY, ary(1) + 1))
        ' Storing the dates back here changes the starting range of whichever report handler runs
        ' next.
        cdt1 = F1 : cdt2 = F2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newdia, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the salesman-wise headquarters summary with the same two display paths.
    ''' </summary>
    Public Sub mnurptExtra_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_7.Click
        On Error Resume Next
        Dim CY%, CX%
        Dim retval As Object
        Dim calcy, calcx As Object
        Dim f1, F2 As Date
        F1 = cdt1 : F2 = cdt2
        Dim objXML As New PmsSmEssNet.PmsSmEssNet
        Dim newdia As New Extra1New
        Dim tempdia As New Extra1New
        If NewWinFlag > 0 Then
            newdia = tempdia
            retval2 = objXML.as_SalesmanWiseHqtrSummary_061211_Main(newdia, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            ' Focus goes to the grid on the new window, leaving this form unchanged.
            Call tempdia.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objXML.as_SalesmanWiseHqtrSummary_061211_Main(Me, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        CY = retval2.Item("1")
        Dim ary() As String
        ary = Split(DispRecord(CY, 0), "|PMS|")
        CY = Val(ary(2))
        F1 = (DispRecord(CY, ary(1)))
        F2 = (DispRecord(CY, ary(1) + 1))
        cdt1 = F1 : cdt2 = F2
        ' The board is laid out only after the dates are stored, so the layout step sees the range
        ' this report used.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newdia, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the company and party-wise sale summary with the same steps as the handlers above.
    ''' </summary>
    Public Sub mnurptExtra_8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_8.Click
        On Error Resume Next
        Dim CY%, CX%
        Dim retval As Object
        Dim calcy, calcx As Object
        Dim f1, F2 As Date
        F1 = cdt1 : F2 = cdt2
        Dim objXML As New PmsSmEssNet.PmsSmEssNet
        Dim newdia As New Extra1New
        Dim tempdia As New Extra1New
        If NewWinFlag > 0 Then
            newdia = tempdia
            retval2 = objXML.AS_CompanyPartyWiseSaleSummary_241111_Main(newdia, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call tempdia.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps rows from an earlier report on this form from mixing with the
            ' new grid.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objXML.AS_CompanyPartyWiseSaleSummary_241111_Main(Me, ADOStrcnn, UseReportDateUniv, F1, F2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2.Item("2")
            For calcy = LBound(retval) To UBound(retval)
                For calcx = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(calcy, calcx) = retval(calcy, calcx)
                Next calcx
            Next calcy
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        CY = retval2.Item("1")
        Dim ary() As String
        ' If the marker cell lacks two separators, ary(2) raises an error that is skipped, and CY
        ' keeps the value taken from key "1".
        ary = Split(DispRecord(CY, 0), "|PMS|")
        CY = Val(ary(2))
        F1 = (DispRecord(CY, ary(1)))
        F2 = (DispRecord(CY, ary(1) + 1))
        cdt1 = F1 : cdt2 = F2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newdia, Me), 0)
    End Sub
End Class
