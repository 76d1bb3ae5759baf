' Menu handlers that each run one purchase report through a ReportEssNet object and load its
' result into the form's shared display state. Each handler follows the same path: it reads the
' shared range cdt1/cdt2, picks the target form, calls one report method, copies the returned
' array into DispRecord, stores the returned stack index in DispStack, then reads back the date
' range saved in that row and refreshes the board with JK_SettingDisplayBoard. The steps must run
' in that order, because the read-back indexes DispRecord by the value the report call returns.
' State shared with the rest of the form: retval2, DispStack, DispRecord, cdt1, cdt2 and
' NewWinFlag.
Option Strict Off
Option Explicit On
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the by-product bill copy report and loads it into the shared display state; the other
    ''' handlers below follow the same steps.
    ''' </summary>
    Public Sub mnurptpurbillcopybyproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproduct.Click
        ' Any failing statement is skipped and execution goes on with the next one, so a failed
        ' report call or bad index leaves earlier values in place rather than stopping the
        ' handler.
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        ' Starts from the shared range so the report uses the dates of the last report shown.
        dat1 = cdt1 : dat2 = cdt2
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim Form11Instance As New Form11
        Dim NewWinInstance As New Form11
        ' When NewWinFlag is positive, the report is sent to a freshly created Form11 and this
        ' form's grid and combos are left as they are.
        If NewWinFlag > 0 Then
            Form11Instance = NewWinInstance
            ' The trailing False is passed only to this method and the date-wise one below; the
            ' other report calls end at the 0.
            retval2 = ObjReportEss.PurchaseReportBillCopyByProduct_Main(Form11Instance, ADOStrcnn, UseReportDateUniv, _
            dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            ' Item "2" holds a two-dimensional array, and Item "1" holds the stack index of the
            ' row this report occupies.
            docopy = retval2.Item("2")
            ' Bounds come from the returned array in each dimension, so the copy adapts to its
            ' size; an index that DispRecord cannot hold fails and is skipped under Resume Next.
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            NewWinInstance.MSHFlexGrid1.Focus()
        Else
            ' The same-window branch clears the form and hides both combo boxes before the report
            ' writes into it.
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjReportEss.PurchaseReportBillCopyByProduct_Main(Me, ADOStrcnn, UseReportDateUniv, _
                      dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' DispStack moves to the returned index, so later reports and the board refresh see this
        ' report as the current one.
        DispStack = retval2.Item("1")
        Dim t As Integer
        t = retval2.Item("1")
        Dim ParameterString() As String
        ' Column 0 of the current row holds a "|PMS|"-separated string whose second part is a
        ' column number.
        ParameterString = Split(DispRecord(t, 0), "|PMS|")
        ' With "x|PMS|3", ParameterString(1) is "3", so dat1 comes from column 3 and dat2 from
        ' column 4, because Option Strict Off turns "3" + 1 into the number 4. If the string has
        ' no second part, these reads fail, dat1 and dat2 keep the values taken from cdt1 and
        ' cdt2, and the shared range stays the same.
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        ' Writes the range back to the shared fields so the next report in any handler starts from
        ' it.
        cdt1 = dat1
        cdt2 = dat2
        ' Refreshes this form's board, even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps as the by-product handler, but it calls the date-wise by-product report.
    ''' </summary>
    Public Sub mnurptpurbillcopybyproductdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproductdetail.Click
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        dat1 = cdt1 : dat2 = cdt2
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim Form11Instance As New Form11
        Dim NewWinInstance As New Form11
        If NewWinFlag > 0 Then
            Form11Instance = NewWinInstance
            ' Output from this call reaches DispRecord and the board only through retval2, the
            ' same as in the other handlers.
            retval2 = ObjReportEss.PurchaseReportBillCopyByProductDatewise(Form11Instance, ADOStrcnn, UseReportDateUniv, _
            dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            NewWinInstance.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjReportEss.PurchaseReportBillCopyByProductDatewise(Me, ADOStrcnn, UseReportDateUniv, _
                      dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim t As Integer
        t = retval2.Item("1")
        Dim ParameterString() As String
        ParameterString = Split(DispRecord(t, 0), "|PMS|")
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        cdt1 = dat1
        cdt2 = dat2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps, but it calls the single by-product report, which takes no trailing False.
    ''' </summary>
    Public Sub mnurptpurbillcopybyproductsingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybyproductsingle.Click
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        dat1 = cdt1 : dat2 = cdt2
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        dat1 = cdt1 : dat2 = cdt2
        Dim Form11Instance As New Form11
        Dim NewWinInstance As New Form11
        If NewWinFlag > 0 Then
            Form11Instance = NewWinInstance
            ' Form11Instance was set to NewWinInstance just above, so the call and the Focus below
            ' act on the same new form.
            retval2 = ObjReportEss.PurchaseReportBillCopyByProductSingle_Main(Form11Instance, ADOStrcnn, UseReportDateUniv, _
            dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            NewWinInstance.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjReportEss.PurchaseReportBillCopyByProductSingle_Main(Me, ADOStrcnn, UseReportDateUniv, _
                      dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim t As Integer
        t = retval2.Item("1")
        Dim ParameterString() As String
        ParameterString = Split(DispRecord(t, 0), "|PMS|")
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        cdt1 = dat1
        cdt2 = dat2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps, but it calls the debit report grouped by party and date.
    ''' </summary>
    Public Sub mnurptpurbillcopydebit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopydebit.Click
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        dat1 = cdt1 : dat2 = cdt2
        Dim Form11Instance As New Form11
        Dim NewWinInstance As New Form11
        If NewWinFlag > 0 Then
            Form11Instance = NewWinInstance
            ' As in every handler, the range passed is the shared cdt1/cdt2 read into dat1 and
            ' dat2.
            retval2 = ObjReportEss.debitpartyWiseDateWise_Main(Form11Instance, ADOStrcnn, UseReportDateUniv, _
            dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            NewWinInstance.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjReportEss.debitpartyWiseDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, _
                      dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim t As Integer
        t = retval2.Item("1")
        Dim ParameterString() As String
        ParameterString = Split(DispRecord(t, 0), "|PMS|")
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        cdt1 = dat1
        cdt2 = dat2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps, but it calls the bill-wise challan report.
    ''' </summary>
    Public Sub mnurptpurchallanbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurchallanbillwise.Click
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        dat1 = cdt1 : dat2 = cdt2
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim Form11Instance As New Form11
        Dim NewWinInstance As New Form11
        If NewWinFlag > 0 Then
            Form11Instance = NewWinInstance
            ' The result keys "1" and "2" are read in the same way as for the bill copy reports.
            retval2 = ObjReportEss.K_Disp_ReportPur29Challan_Main(Form11Instance, ADOStrcnn, UseReportDateUniv, _
                 dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            NewWinInstance.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ObjReportEss.K_Disp_ReportPur29Challan_Main(Me, ADOStrcnn, UseReportDateUniv, _
                      dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
            docopy = retval2.Item("2")
            For r1x = LBound(docopy, 1) To UBound(docopy, 1)
                For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                    DispRecord(r1x, c1x) = docopy(r1x, c1x)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim t As Integer
        t = retval2.Item("1")
        Dim ParameterString() As String
        ParameterString = Split(DispRecord(t, 0), "|PMS|")
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        cdt1 = dat1
        cdt2 = dat2

        ' Only this form's board is refreshed, whichever branch ran.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Purchase bill copy by company (Form11New's twin of this menu), same flow as the by-product copy above.
    ''' </summary>
    Public Sub mnurptpurbillcopybycompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurbillcopybycompany.Click
        ' Holds the same flow in one path: choosing the target first lets a single report call,
        ' copy loop and Focus serve both window modes.
        On Error Resume Next
        Dim docopy As Object
        Dim r1x, c1x As Object
        Dim dat1, dat2 As Date
        dat1 = cdt1 : dat2 = cdt2
        Dim ObjReportEss As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        ' Target defaults to this form and is replaced by a new Form11 only when NewWinFlag is
        ' positive.
        Dim Target As Form11 = Me
        If NewWinFlag > 0 Then
            Target = New Form11
        Else
            ' Clearing and hiding happen only when this form receives the report, matching the
            ' other handlers' else branch.
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
        End If
        ' Arguments are the same as in the other handlers except the report method; it takes no
        ' trailing False.
        retval2 = ObjReportEss.PurchaseReportBillCopy_Main(Target, ADOStrcnn, UseReportDateUniv, dat1, dat2, DispStack, DispRecord, LoginOperator, "", "", 0)
        docopy = retval2.Item("2")
        For r1x = LBound(docopy, 1) To UBound(docopy, 1)
            For c1x = LBound(docopy, 2) To UBound(docopy, 2)
                DispRecord(r1x, c1x) = docopy(r1x, c1x)
            Next
        Next
        ' Focus goes to whichever form received the report, new or current.
        Target.MSHFlexGrid1.Focus()
        DispStack = retval2.Item("1")
        ' t is the same stack index just stored in DispStack, and the date read-back uses it as
        ' the row.
        Dim t As Integer = retval2.Item("1")
        Dim ParameterString() As String = Split(DispRecord(t, 0), "|PMS|")
        dat1 = DispRecord(t, ParameterString(1))
        dat2 = DispRecord(t, ParameterString(1) + 1)
        cdt1 = dat1
        cdt2 = dat2
        ' The shared range has already been updated from the report row before the board is
        ' refreshed.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
