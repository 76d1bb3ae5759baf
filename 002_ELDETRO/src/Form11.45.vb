' Runs a bill-wise purchase and sale report, maintains the drill-down display stack, refreshes a
' tax account table and maximizes the form as an MDI child. The report handler and the closing
' handler share the globals DispStack, DispRecord and drildownvar. The report handler pushes a new
' stack level, and closing pops one level or calls UpLoadStack. The report's date range is read
' from cdt1/cdt2 and written back to them once the report returns.
Partial Class Form11
    Inherits System.Windows.Forms.Form

    Private Sub PurchaseAndSaleReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurchaseAndSaleReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i As Integer
        Dim str() As String
        Dim d1 As Date
        Dim d2 As Date
        d1 = cdt1
        d2 = cdt2
        Dim ssr As PmsEssReport2Net.ReportEssReport2Net
        ssr = New PmsEssReport2Net.ReportEssReport2Net
        Dim frmpurchases As Form11
        frmpurchases = New Form11
        Dim prevfrmpurchases As Form11
        prevfrmpurchases = New Form11
        ' When NewWinFlag is positive, the report targets a fresh Form11 instead of Me. Both
        ' branches copy the returned array into DispRecord cell by cell over its full bounds.
        If NewWinFlag > 0 Then
            frmpurchases = prevfrmpurchases
            retval2 = ssr.MR_BillWisePurSale_Main(frmpurchases, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", False)
            Dim DispRecord2 = retval2.Item("2")
            Dim ii, jj
            For ii = LBound(DispRecord2, 1) To UBound(DispRecord2, 1)
                For jj = LBound(DispRecord2, 2) To UBound(DispRecord2, 2)
                    DispRecord(ii, jj) = DispRecord2(ii, jj)
                Next jj
            Next ii
            prevfrmpurchases.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ssr.MR_BillWisePurSale_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", False)
            Dim DispRecord2 = retval2.Item("2")
            Dim ii, jj
            For ii = LBound(DispRecord2, 1) To UBound(DispRecord2, 1)
                For jj = LBound(DispRecord2, 2) To UBound(DispRecord2, 2)
                    DispRecord(ii, jj) = DispRecord2(ii, jj)
                Next jj
            Next ii
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" of the result is the new stack index, and item "2" is the record array copied
        ' above.
        DispStack = retval2.Item("1")
        i = CType(retval2.Item("1"), Integer)
        ' The first cell of the row holds a "|PMS|"-separated value whose second piece is a column
        ' index. If it is "5", d1 comes from column 5 and d2 from column 6. Under Resume Next, a
        ' failed read leaves d1/d2 at their prior values.
        str = Split(DispRecord(i, 0), "|PMS|")
        d1 = CType(DispRecord(i, CInt(str(1))), Date)
        d2 = CType(DispRecord(i, CInt(str(1) + 1)), Date)
        cdt1 = d1
        cdt2 = d2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    Private Sub Form11_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        With MDIForm1
            .MainMenu1.Visible = True
        End With

        Dim tempd As Boolean = False
        Dim funda As Boolean = False
        ' Closing while drilled down either lets UpLoadStack rebuild the stack or pops one level.
        ' A "Ledger " entry at the top instead resets MenuDisp and exits before any pop.
        If drildownvar Then
            If upstackmodify And DispStack > 0 Then
                If CStr(DispRecord(DispStack, 0)) = "Ledger " Then MenuDisp = 0
                tempd = UpLoadStack()
            Else
                If CStr(DispRecord(DispStack, 0)) = "Ledger " Then
                    MenuDisp = 0
                    Exit Sub
                End If
                ' A negative stack index is left unchanged rather than decremented.
                If DispStack < 0 Then
                Else
                    DispStack = CShort(DispStack - 1)
                End If
                tempd = False
            End If
            ' Drill-down ends once the stack reaches zero or below and no upload took place.
            If DispStack <= 0 And Not tempd Then
                drildownvar = False
                funda = False
            End If
            If DispStack > 0 Then funda = True
        End If
        If Not funda And Not drildownvar Then MenuDisp = 0
    End Sub

    Private Sub mnuRefreshTaxAcTable_Click(sender As Object, e As EventArgs) Handles mnuRefreshTaxAcTable.Click
        On Error Resume Next
        ' DefaultButton2 makes No the default answer for this refresh prompt.
        ans = MsgBox("!!! Start Refresh Tax Account Database !!!", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle))
        If ans = vbYes Then
            Call JK_CopyDbForTaxAcDetailsTable(True, Me, False, 0)
        End If

    End Sub

    Private Sub Form11_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        If AllowDwnPrgImg Then
            ShowPrgCustomImage()
        End If
        ' Passes False here, while the menu refresh passes True after confirmation.
        Call JK_CopyDbForTaxAcDetailsTable(False, Me, False, 0)

        MaximizeMdiChildAfterLayout()
    End Sub

    Private Sub MaximizeMdiChildAfterLayout()
        On Error Resume Next
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then Exit Sub
        ' BeginInvoke defers maximizing until the pending layout messages have been processed.
        Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf MaximizeMdiChildNow))
    End Sub

    Private Sub MaximizeMdiChildNow()
        On Error Resume Next
        If (Me.MdiParent Is Nothing OrElse Me.IsDisposed) Then Exit Sub
        If Me.Visible = False Then Exit Sub
        ' Setting Normal first forces a real state change, so maximizing takes effect even if the
        ' form already reports Maximized.
        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
    End Sub
End Class
