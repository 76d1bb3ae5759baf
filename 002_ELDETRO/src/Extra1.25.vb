' Five menu handlers on the Extra1 form each run one report method of a PmsSmEssNet object and
' load its result into the shared display state. Each passes a form, the connection string, the
' report-date setting, the current range cdt1 and cdt2, DispStack, DispRecord and the login
' operator to the report method. It then copies the returned two-dimensional array (item "2") into
' DispRecord and takes the new stack level from item "1". The date range is read back from the top
' stack row of DispRecord into cdt1 and cdt2, so the next report starts from the range last shown.
' NewWinFlag decides whether the report goes to a new Extra1 instance or to this form after it is
' cleared.
#Region "Imports calls"
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.CSharp
#End Region

Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The four handlers that follow repeat these same steps with a different report method, so a
	''' change to the shared flow has to be made in each of them.
	''' </summary>
	Public Sub mnurptotherreportporderPending_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportporderPending.Click
        ' Any failing statement is skipped and the next one runs, so a failed call or conversion
        ' leaves earlier values in place. For example, cd1 keeps its cdt1 value if the stored date
        ' cannot be converted.
        On Error Resume Next
        Dim ary As Object
        Dim i As Object
        Dim j As Object
        Dim sSno As Object
        Dim cd1 As Date
        Dim cd2 As Date
        ' The range left by the previous report becomes the date bounds handed to this report.
        cd1 = cdt1
        cd2 = cdt2
        Dim OBJEXT As New PmsSmEssNet.PmsSmEssNet
        Dim NewExtra As New Extra1
        Dim OldNewExtra As New Extra1
        Dim strArr() As String
        Dim lNo As Integer
        If NewWinFlag > 0 Then
            ' NewExtra is pointed at OldNewExtra, so a single new Extra1 instance both receives
            ' the report and has its grid focused. This form is not cleared in this branch.
            NewExtra = OldNewExtra
            retval2 = OBJEXT.As_PurchasePendingOrderReport_220511_main(NewExtra, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ary = retval2.Item("2")
            ' The copy goes cell by cell over both dimensions using ary's own bounds. DispRecord
            ' must reach at least those bounds, and any cells outside them keep their old
            ' contents.
            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            OldNewExtra.MSHFlexGrid1.Focus()
        Else


            ' Only this branch resets the current form and hides its two combo boxes before the
            ' report fills it.
            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            '----------
            retval2 = OBJEXT.As_PurchasePendingOrderReport_220511_main(Me, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)

            '--------------
            ary = retval2.Item("2")

            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the stack level. It becomes DispStack and is also the row where the date
        ' location is stored.
        DispStack = retval2.Item("1")
        lNo = retval2.Item("1")
        ' Column 0 of that row holds fields separated by "|PMS|". Field 2 is a row number and
        ' field 1 is the column of the first date, with the second date in the next column. For
        ' example, level 3 with DispRecord(3,0) = "a|PMS|5|PMS|2" gives strArr {"a","5","2"}, so
        ' lNo becomes 2, cd1 = DispRecord(2,5) and cd2 = DispRecord(2,6).
        strArr = Split(DispRecord(lNo, 0), "|PMS|") 'LAST LEVEL OF STACK THAT CONTAINS DATE
        lNo = Val(strArr(2))
        cd1 = DispRecord(lNo, strArr(1))
        ' strArr(1) is a string, and adding 1 converts it to a number, so "5" + 1 gives column 6
        ' rather than joined text.
        cd2 = DispRecord(lNo, strArr(1) + 1)
        ' Storing the range in cdt1 and cdt2 carries it to whichever handler runs next.
        cdt1 = cd1
        cdt2 = cd2
        ' This call always passes Me, even when the report was sent to the new instance.
        Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' This handler follows the same flow with the order report method, but it ends after storing
	''' the dates and has no JK_SettingDisplayBoard call.
	''' </summary>
	Public Sub mnurptotherreportporderReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportporderReport.Click
        On Error Resume Next
        Dim ary As Object
        Dim i As Object
        Dim j As Object
        Dim sSno As Object
        Dim cd1 As Date
        Dim cd2 As Date
        cd1 = cdt1
        cd2 = cdt2
        Dim OBJEXT As New PmsSmEssNet.PmsSmEssNet
        Dim NewExtra As New Extra1
        Dim OldNewExtra As New Extra1
        Dim strArr() As String
        Dim lNo As Integer
        If NewWinFlag > 0 Then
            NewExtra = OldNewExtra
            ' Like every handler here, it passes two empty strings and 0 as the last three
            ' arguments. Only the form argument differs between the two branches.
            retval2 = OBJEXT.As_PurchaseOrderReport_200511_MAIN(NewExtra, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ary = retval2.Item("2")
            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            OldNewExtra.MSHFlexGrid1.Focus()
        Else


            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            '----------
            retval2 = OBJEXT.As_PurchaseOrderReport_200511_MAIN(Me, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)

            '--------------
            ary = retval2.Item("2")

            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The date lookup depends on the row at this level following the "|PMS|" layout described
        ' in the first handler.
        DispStack = retval2.Item("1")
        lNo = retval2.Item("1")
        strArr = Split(DispRecord(lNo, 0), "|PMS|") 'LAST LEVEL OF STACK THAT CONTAINS DATE
        lNo = Val(strArr(2))
        cd1 = DispRecord(lNo, strArr(1))
        cd2 = DispRecord(lNo, strArr(1) + 1)
        cdt1 = cd1
        cdt2 = cd2
	End Sub
	
	''' <summary>
	''' Runs the product-detail report through the same flow as the first handler, including the
	''' display-board call at the end.
	''' </summary>
	Public Sub mnurptotherreportproductdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportproductdetail.Click
        On Error Resume Next
        Dim ary As Object
        Dim i As Object
        Dim j As Object
        Dim sSno As Object
        Dim cd1 As Date
        Dim cd2 As Date
        cd1 = cdt1
        cd2 = cdt2
        Dim OBJEXT As New PmsSmEssNet.PmsSmEssNet
        Dim NewExtra As New Extra1
        Dim OldNewExtra As New Extra1
        Dim strArr() As String
        Dim lNo As Integer
        If NewWinFlag > 0 Then
            NewExtra = OldNewExtra
            ' The report method receives the shared DispStack and DispRecord as they stand before
            ' the returned array is copied over them.
            retval2 = OBJEXT.Sk_PurProductDetailSno_100909_main(NewExtra, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ary = retval2.Item("2")
            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            OldNewExtra.MSHFlexGrid1.Focus()
        Else


            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            '----------
            retval2 = OBJEXT.Sk_PurProductDetailSno_100909_main(Me, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)

            '--------------
            ary = retval2.Item("2")

            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        lNo = retval2.Item("1")
        ' If the row's column 0 has fewer than three fields, strArr(2) fails and error skipping
        ' leaves lNo at the stack level.
        strArr = Split(DispRecord(lNo, 0), "|PMS|") 'LAST LEVEL OF STACK THAT CONTAINS DATE
        lNo = Val(strArr(2))
        cd1 = DispRecord(lNo, strArr(1))
        cd2 = DispRecord(lNo, strArr(1) + 1)
        cdt1 = cd1
        cdt2 = cd2
        Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Runs the product-wise report through the same flow as the first handler.
	''' </summary>
	Public Sub mnurptotherreportProductWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportProductWise.Click
        On Error Resume Next
        Dim ary As Object
        Dim i As Object
        Dim j As Object
        Dim sSno As Object
        Dim cd1 As Date
        Dim cd2 As Date
        cd1 = cdt1
        cd2 = cdt2
        Dim OBJEXT As New PmsSmEssNet.PmsSmEssNet
        Dim NewExtra As New Extra1
        Dim OldNewExtra As New Extra1
        Dim strArr() As String
        Dim lNo As Integer
        If NewWinFlag > 0 Then
            NewExtra = OldNewExtra
            ' The range sent here is whatever the most recent handler stored in cdt1 and cdt2.
            retval2 = OBJEXT.NK_CompanyProductwise220713_Main(NewExtra, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ary = retval2.Item("2")
            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            OldNewExtra.MSHFlexGrid1.Focus()
        Else


            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            '----------
            retval2 = OBJEXT.NK_CompanyProductwise220713_Main(Me, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)

            '--------------
            ary = retval2.Item("2")

            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        lNo = retval2.Item("1")
        strArr = Split(DispRecord(lNo, 0), "|PMS|") 'LAST LEVEL OF STACK THAT CONTAINS DATE
        ' Val reads the leading digits of the field and returns 0 when there are none, so a
        ' malformed field points the lookup at row 0.
        lNo = Val(strArr(2))
        cd1 = DispRecord(lNo, strArr(1))
        cd2 = DispRecord(lNo, strArr(1) + 1)
        cdt1 = cd1
        cdt2 = cd2
        Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Runs the profit report through the same flow as the first handler.
	''' </summary>
	Public Sub mnurptotherreportProfitcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportProfitcomp.Click
        On Error Resume Next
        Dim ary As Object
        Dim i As Object
        Dim j As Object
        Dim sSno As Object
        Dim cd1 As Date
        Dim cd2 As Date
        cd1 = cdt1
        cd2 = cdt2
        Dim OBJEXT As New PmsSmEssNet.PmsSmEssNet
        Dim NewExtra As New Extra1
        Dim OldNewExtra As New Extra1
        Dim strArr() As String
        Dim lNo As Integer
        If NewWinFlag > 0 Then
            NewExtra = OldNewExtra
            ' The returned object must supply both item "1" and item "2"; a missing item fails
            ' silently under error skipping.
            retval2 = OBJEXT.SK_CompanyProfitReport_MAIN(NewExtra, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ary = retval2.Item("2")
            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            OldNewExtra.MSHFlexGrid1.Focus()
        Else


            Call Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False
            '----------
            retval2 = OBJEXT.SK_CompanyProfitReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, cd1, cd2, DispStack, DispRecord, LoginOperator, "", "", 0)

            '--------------
            ary = retval2.Item("2")

            For i = LBound(ary, 1) To UBound(ary, 1)
                For j = LBound(ary, 2) To UBound(ary, 2)
                    DispRecord(i, j) = ary(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        lNo = retval2.Item("1")
        strArr = Split(DispRecord(lNo, 0), "|PMS|") 'LAST LEVEL OF STACK THAT CONTAINS DATE
        lNo = Val(strArr(2))
        ' cd1 and cd2 are Date variables, so the stored cells are converted to dates on
        ' assignment.
        cd1 = DispRecord(lNo, strArr(1))
        cd2 = DispRecord(lNo, strArr(1) + 1)
        cdt1 = cd1
        cdt2 = cd2
        ' The board is set after cdt1 and cdt2 are updated, so any use it makes of them sees the
        ' new range.
        Call JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
