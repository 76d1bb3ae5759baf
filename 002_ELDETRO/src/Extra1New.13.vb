' Menu handlers on the Extra1New form, each of which runs one level-wise sales report through a
' PmsSmEssNet object. The report is shown either on this form or on a newly created Extra1New.
' Every handler follows the same sequence: it reads the shared date range from pms, calls the
' report routine with the target form, connection string, dates and the shared DispStack and
' DispRecord arrays, and copies the returned grid data into DispRecord. It then reads a descriptor
' row out of DispRecord to find the report's date columns and writes those dates back to pms.cdt1
' and pms.cdt2. Finally it calls JK_SettingDisplayBoard on the form that received the output.
Option Strict Off
Option Explicit On

Imports PmsSmEssNet.PmsSmEssNet
Imports PmsClosingNet4v2.Pmsclosing

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub mnurptlevelSaleBillCopyAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelSaleBillCopyAll.Click
        ' Errors never stop the handler. Any statement that fails, such as an out-of-range
        ' DispRecord index or a short Split result, is skipped and the next one runs, so later
        ' steps can see values left over from before the failure.
        On Error Resume Next
        Dim retarray As Object
        Dim inti, intj As Object
        Dim cdt1, cdt2 As Date
        ' The report starts from the date range last stored in pms, which each of these handlers
        ' overwrites at its end.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim obj1 = New PmsSmEssNet.PmsSmEssNet
        Dim Extra1N = New Extra1New
        Dim NewLoadObjn As New Extra1New
        Dim param() As String
        Dim intparam() As Integer
        Dim paramno As Integer
        Extra1N = NewLoadObjn
        ' A positive NewWinFlag sends the report to NewLoadObjn, a new Extra1New instance, instead
        ' of this form. Only the current-form branch clears the form and hides Combo1 and Combo2
        ' first.
        If NewWinFlag > 0 Then
            Extra1N = NewLoadObjn
            retval2 = obj1.NK_LableWiseSale_Main(Extra1N, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' The returned collection holds the grid data under key "2" as a two-dimensional array
            ' and a row index under key "1".
            retarray = retval2.Item("2")
            ' The copy goes element by element over the returned array's own bounds, so DispRecord
            ' must be at least as large in both dimensions; cells outside it are dropped silently
            ' under the error handler.
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            NewLoadObjn.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj1.NK_LableWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The value under key "1" becomes the new DispStack and is also used as the DispRecord row
        ' whose column 0 describes where the dates sit.
        DispStack = retval2.Item("1")
        paramno = CInt(retval2.Item("1"))
        ' Example: if that cell holds "A|PMS|5|PMS|7", param becomes {"A","5","7"}. The dates are
        ' then read from row 7, column 5 for the start and column 6 for the end, because with
        ' Option Strict Off "5" + 1 is evaluated as the number 6.
        param = Split(DispRecord(paramno, 0), "|PMS|")
        paramno = Val(param(2))
        cdt1 = DispRecord(paramno, param(1))
        cdt2 = DispRecord(paramno, param(1) + 1)

        ' Storing the recovered range lets the next report opened from these menus start from it.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' The display board is set up on the same form that received the report, chosen by the
        ' same NewWinFlag test as above.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewLoadObjn, Me), 0)


    End Sub
    ''' <summary>
    ''' Company-level product sales; same flow as the bill-copy handler, differing only in the
    ''' report routine called.
    ''' </summary>
    Public Sub mnurptLevelcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelcompany.Click
        On Error Resume Next
        Dim retarray As Object
        Dim inti, intj As Object
        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim obj1 = New PmsSmEssNet.PmsSmEssNet
        Dim Extra1N = New Extra1New
        Dim NewLoadObjn As New Extra1New

        Dim param() As String
        Dim intparam() As Integer
        Dim paramno As Integer
        Extra1N = NewLoadObjn
        If NewWinFlag > 0 Then
            Extra1N = NewLoadObjn
            ' Extra1N and NewLoadObjn refer to the same instance here, so focusing NewLoadObjn's
            ' grid afterwards targets the form the report filled.
            retval2 = obj1.Sk_HQRCompLevelProdSale_280510_MAIN(Extra1N, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            NewLoadObjn.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Passing Me makes the report routine fill this form's own grid, which was cleared
            ' just before.
            retval2 = obj1.Sk_HQRCompLevelProdSale_280510_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        paramno = CInt(retval2.Item("1"))
        ' If the descriptor cell has fewer than three "|PMS|"-separated parts, reading param(2)
        ' fails, and paramno keeps the row index taken from key "1".
        param = Split(DispRecord(paramno, 0), "|PMS|")
        paramno = Val(param(2))
        cdt1 = DispRecord(paramno, param(1))
        cdt2 = DispRecord(paramno, param(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewLoadObjn, Me), 0)
    End Sub
    ''' <summary>
    ''' Headquarters-level product sales, using the same report, copy, date-recovery and
    ''' display-board steps as the handlers above.
    ''' </summary>
    Public Sub mnurptLevelheadqtrprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelheadqtrprod.Click
        On Error Resume Next
        Dim retarray As Object
        Dim inti, intj As Object
        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim obj1 = New PmsSmEssNet.PmsSmEssNet
        Dim Extra1N = New Extra1New
        Dim NewLoadObjn As New Extra1New

        Dim param() As String
        Dim intparam() As Integer
        Dim paramno As Integer
        Extra1N = NewLoadObjn
        If NewWinFlag > 0 Then
            Extra1N = NewLoadObjn
            retval2 = obj1.Sk_HQRLevelProdSale_280510_main(Extra1N, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            NewLoadObjn.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj1.Sk_HQRLevelProdSale_280510_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        paramno = CInt(retval2.Item("1"))
        ' Column 0 of the row named by key "1" must hold the delimited descriptor; a plain value
        ' there leaves param with one element, and the date reads below fail, keeping the dates
        ' taken from pms.
        param = Split(DispRecord(paramno, 0), "|PMS|")
        paramno = Val(param(2))
        cdt1 = DispRecord(paramno, param(1))
        cdt2 = DispRecord(paramno, param(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewLoadObjn, Me), 0)
    End Sub
    ''' <summary>
    ''' Party-wise sales at headquarters level, following the same sequence with its own report
    ''' routine.
    ''' </summary>
    Public Sub mnurptLevelpartywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelpartywise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim inti, intj As Object
        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim obj1 = New PmsSmEssNet.PmsSmEssNet
        Dim Extra1N = New Extra1New
        Dim NewLoadObjn As New Extra1New

        Dim param() As String
        Dim intparam() As Integer
        Dim paramno As Integer
        Extra1N = NewLoadObjn
        If NewWinFlag > 0 Then
            Extra1N = NewLoadObjn
            retval2 = obj1.Sk_HQRLevelPartySale_280510_main(Extra1N, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            NewLoadObjn.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj1.Sk_HQRLevelPartySale_280510_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        paramno = CInt(retval2.Item("1"))
        param = Split(DispRecord(paramno, 0), "|PMS|")
        paramno = Val(param(2))
        ' Both dates come from adjacent columns of one DispRecord row, so the end date always sits
        ' one column to the right of the start date.
        cdt1 = DispRecord(paramno, param(1))
        cdt2 = DispRecord(paramno, param(1) + 1)

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewLoadObjn, Me), 0)
    End Sub
    ''' <summary>
    ''' Salesman and company level product sales, the last of the handlers sharing this pattern.
    ''' </summary>
    Public Sub mnurptLevelsalesmancompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmancompany.Click
        On Error Resume Next
        Dim retarray As Object
        Dim inti, intj As Object
        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim obj1 = New PmsSmEssNet.PmsSmEssNet
        Dim Extra1N = New Extra1New
        Dim NewLoadObjn As New Extra1New

        Dim param() As String
        Dim intparam() As Integer
        Dim paramno As Integer
        Extra1N = NewLoadObjn
        If NewWinFlag > 0 Then
            Extra1N = NewLoadObjn
            retval2 = obj1.Sk_SalesmanCompLevelProdSale_280510_MAIN(Extra1N, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            NewLoadObjn.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj1.Sk_SalesmanCompLevelProdSale_280510_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For inti = LBound(retarray, 1) To UBound(retarray, 1)
                For intj = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(inti, intj) = retarray(inti, intj)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is replaced only after the copy into DispRecord has finished.
        DispStack = retval2.Item("1")
        paramno = CInt(retval2.Item("1"))
        param = Split(DispRecord(paramno, 0), "|PMS|")
        paramno = Val(param(2))
        cdt1 = DispRecord(paramno, param(1))
        cdt2 = DispRecord(paramno, param(1) + 1)

        ' Writing to pms here changes the range that every handler in this form reads at its
        ' start.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewLoadObjn, Me), 0)
    End Sub

End Class
