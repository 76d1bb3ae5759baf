' Launches reports from the PmsEssReportRNet library from menu clicks, opens a help PDF, lets the
' user reorder the columns of the grid dg by dragging their headers, and maximizes the form after
' it is shown as an MDI child. Each report handler passes the form-level cdt1, cdt2, ADOStrcnn,
' UseReportDateUniv, DispStack, DispRecord and LoginOperator values to a new report object. Column
' dragging runs through MouseDown, DragEnter/DragOver, DragDrop and MouseUp, which share
' intDragColumn. MouseDown sets it to the pressed header's index, the enter and over handlers
' accept a drag only while it is non-negative, and MouseUp clears it. Maximizing is deferred from
' Shown through BeginInvoke, so it runs after the form has finished appearing.
Imports System.IO
Partial Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each report menu handler below follows one pattern: copy cdt1 and cdt2 into Object locals,
    ''' create a fresh ReportEssNet, call the entry method for that menu item, then call
    ''' JK_SettingDisplayBoard(Me, 0) once that call returns.
    ''' </summary>
    Public Sub PrescriptionRegisterToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PrescriptionRegisterToolStripMenuItem1.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        ' Every report entry point takes the same leading arguments in this order: this form,
        ' ADOStrcnn, UseReportDateUniv, the two range values, DispStack, DispRecord,
        ' LoginOperator, then two empty strings.
        obj.RG_PrescriptionRegisterDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Public Sub ShedualH1RegisterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShedualH1RegisterToolStripMenuItem.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        obj.ar_ProductPrescriptionRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Public Sub SalePurchasePercentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalePurchasePercentToolStripMenuItem.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        ' Unlike the register reports, this entry point takes a trailing 0 after the two empty
        ' strings, and the regular-customer conjunction report does the same.
        obj.ar_ContPERParty_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "", 0)
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Private Sub lblCallHelp_Click(sender As System.Object, e As System.EventArgs) Handles lblCallHelp.Click
        On Error Resume Next
        Dim PdfPath As String = ""
        ' The help file is looked up only in the application's startup folder, under this fixed
        ' name.
        PdfPath = Application.StartupPath & "\PmsRetail_NewMenuArrangement.pdf"
        If File.Exists(PdfPath) Then
            ' Process.Start on a document path opens it with the program the system associates
            ' with PDF files. When the file is absent, the click does nothing.
            Process.Start(PdfPath)
        End If
    End Sub

    Private Sub dg_ColumnAdded(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dg.ColumnAdded
        ' Every column added to dg is made not sortable, so a left press on a header goes to the
        ' drag code below and does not also sort the grid.
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub
    Private Sub RegularCustomerConjuctionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegularCustomerConjuctionToolStripMenuItem.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        obj.MonthlySummRegCustConjuction_Main(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "", 0)
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next

    End Sub

    Private Sub ListOfRegularCustomerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ListOfRegularCustomerToolStripMenuItem.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        obj.ListofRegularCustomer_Main(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Private Sub RegularCustomerMissingToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegularCustomerMissingToolStripMenuItem.Click
        On Error GoTo subError
        On Error Resume Next
        Dim cdt01 As Object = cdt1
        Dim cdt02 As Object = cdt2
        Dim obj As New PmsEssReportRNet.ReportEssNet
        obj = New PmsEssReportRNet.ReportEssNet()
        obj.MonthlyRegCustMissing_Main(Me, ADOStrcnn, UseReportDateUniv, cdt01, cdt02, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub

#Region "dataGrid Drag and Drop"

    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDown
        On Error Resume Next
        Dim info As DataGridView.HitTestInfo
        ' This is reset first so that DragEnter and DragOver refuse any drag that did not start
        ' from a header press on this grid.
        intDragColumn = -1
        info = dg.HitTest(e.X, e.Y)
        ' Only a left press on a column header starts a drag, because ColumnIndex > -1 with
        ' RowIndex = -1 is the header row. The SizeWE/SizeNS cursor checks leave presses on header
        ' edges to the grid's own resizing.
        If e.Button = Windows.Forms.MouseButtons.Left And info.ColumnIndex > -1 And info.RowIndex = -1 And dg.Cursor <> Cursors.SizeWE And dg.Cursor <> Cursors.SizeNS Then
            dg.AllowDrop = True

            ' Remember the dragged column
            intDragColumn = info.ColumnIndex
            dg.Columns(intDragColumn).Selected = True
            dg.Refresh()
            ' DoDragDrop does not return until the drop or cancel finishes. The payload is the
            ' column object itself, which DragDrop later moves.
            dg.DoDragDrop(dg.Columns(intDragColumn), DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If

    End Sub
    Private Sub dg_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles dg.DragEnter
        On Error Resume Next
        ' Only data carrying a DataGridViewTextBoxColumn is accepted, so dragging a column of any
        ' other type shows no drop effect.
        If e.Data.GetDataPresent(GetType(DataGridViewTextBoxColumn)) And intDragColumn >= 0 Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Scroll
        End If
    End Sub
    Private Sub dg_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles dg.DragOver
        On Error Resume Next
        If e.Data.GetDataPresent(GetType(DataGridViewTextBoxColumn)) And intDragColumn >= 0 Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Scroll
        End If
    End Sub
    Private Sub dg_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles dg.DragDrop
        On Error GoTo subError
        If e.Data.GetDataPresent(GetType(DataGridViewTextBoxColumn)) Then

            ' Define Varible
            Dim clientPoint As Point
            Dim info As DataGridView.HitTestInfo
            ' DragEventArgs gives screen coordinates, so the point is converted to grid client
            ' coordinates before hit-testing.
            clientPoint = dg.PointToClient(New Point(e.X, e.Y))
            info = dg.HitTest(clientPoint.X, clientPoint.Y)

            ' Check Whether Value Is -1 Or Not
            If info.ColumnIndex > -1 Then
                ' The target column is unfrozen before the move, because the grid restricts where
                ' columns can be placed relative to frozen ones.
                dg.Columns(info.ColumnIndex).Frozen = False
                ' For example, dragging column 1 onto column 4 removes it, so old columns 2 to 4
                ' become 1 to 3, and then inserts it at index 4, just after the column it was
                ' dropped on. Dragging left, column 4 onto column 1 lands just before that column.
                dg.Columns.Remove(e.Data.GetData(GetType(DataGridViewTextBoxColumn)))
                e.Data.GetData(GetType(DataGridViewTextBoxColumn)).DisplayIndex = info.ColumnIndex
                dg.Columns.Insert(info.ColumnIndex, e.Data.GetData(GetType(DataGridViewTextBoxColumn)))
                dg.Refresh()
            End If
        End If
        Exit Sub
subError:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Private Sub dg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseUp
        ' The drag marker is cleared on any button release, so a later drag without a fresh header
        ' press is refused.
        intDragColumn = -1
    End Sub
#End Region
    Private Sub pmsdisplayRNew_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        MaximizeMdiChildAfterLayout()
    End Sub

    Private Sub MaximizeMdiChildAfterLayout()
        On Error Resume Next
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then Exit Sub
        ' BeginInvoke queues MaximizeMdiChildNow to run later on the UI thread, after the Shown
        ' handling has returned, rather than maximizing during Shown itself.
        Me.BeginInvoke(CType(AddressOf MaximizeMdiChildNow, MethodInvoker))
    End Sub

    Private Sub MaximizeMdiChildNow()
        On Error Resume Next
        ' These conditions are checked again because the form can be closed, hidden or detached
        ' from its MDI parent between the post and the run.
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed OrElse Not Me.Visible Then Exit Sub
        ' Setting Maximized when the state is already Maximized changes nothing, so passing
        ' through Normal forces the maximize to be applied again.
        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
    End Sub

End Class
