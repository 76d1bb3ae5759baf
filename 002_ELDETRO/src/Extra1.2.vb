' A form for choosing a date range and items in two checked lists, with a grid of results that can
' be printed or exported and a menu that starts accounting reports. KeyPreview is set in Load, so
' the form's KeyDown sees shortcut keys before any control does. Load takes the shared cdt1/cdt2
' dates into the two date boxes and widens the grid on larger screens. The report menu first
' resets temp333 to one row. It then opens the SK_FrmCusparty selection grid and runs the routine
' for the first report ticked there.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms
Imports DateFormatDll.Module1
Imports PmsUserRightsNet4

Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

	Public WithEvents List2 As System.Windows.Forms.CheckedListBox
	Public WithEvents List1 As System.Windows.Forms.CheckedListBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	''' <summary>
	''' Its Row and RowSel values go to PrintDialog on F12, and its contents go to the Excel export
	''' on Ctrl+F9.
	''' </summary>
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox

    Private Sub Extra1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.F12 Then
            MenuDisp = 20000
            Dim aa, bb As Object
            ' The current row and the end of the selection are read before PrintDialog is shown,
            ' then written into its Label14 and Label15 as text.
            aa = MSHFlexGrid1.Row
            bb = MSHFlexGrid1.RowSel
            PrintDialog.Show()
            PrintDialog.Label14.Text = CStr(aa)
            PrintDialog.Label15.Text = CStr(bb)
            Return
        End If
        If eventArgs.Control And eventArgs.KeyCode = Keys.F9 Then
            MenuDisp = 20000
            Dim count As Integer = 0
            ' Any parameter row with ExportToExcelWithCompanyInfo above zero switches the export
            ' to the version that also takes the company record Mytable1000. With no such row, the
            ' plain export runs.
            Dim dr As DataRow() = GetParameter2DataTable("FieldName1='ExportToExcelWithCompanyInfo' AND FieldValue1>0", False, 0, False)
            count = dr.Length
            If count = 0 Then
                DateFormatDll.Module1.ExportToExcel(MSHFlexGrid1)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(MSHFlexGrid1, Mytable1000)
            End If
            Return
        End If
        If eventArgs.Shift And eventArgs.KeyCode = Keys.F4 Then
            FrmCalc.ShowDialog()
            Return
        End If
    End Sub
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        On Error Resume Next
        Dim ii As Object
        ' Shift+F3 unchecks every item, F3 alone checks every item, and Ctrl+F3 inverts each item.
        ' Because the Shift test comes first, Ctrl+Shift+F3 unchecks all. Each pass moves
        ' SelectedIndex along the list, so the last item ends up selected.
        If eventArgs.KeyCode = Keys.F3 And eventArgs.Shift Then
            For ii = 0 To List1.Items.Count - 1
                List1.SelectedIndex = CInt(ii)
                If List1.GetItemChecked(ii) Then
                    List1.SetItemChecked(ii, False)
                End If
            Next ii
        ElseIf eventArgs.KeyCode = Keys.F3 And Not eventArgs.Shift And Not eventArgs.Control Then
            For ii = 0 To List1.Items.Count - 1
                List1.SelectedIndex = CInt(ii)
                List1.SetItemChecked(CInt(ii), True)
            Next ii
        ElseIf eventArgs.KeyCode = Keys.F3 And eventArgs.Control Then
            For ii = 0 To List1.Items.Count - 1
                List1.SelectedIndex = CInt(ii)
                If List1.GetItemChecked(CInt(ii)) = True Then
                    List1.SetItemChecked(CInt(ii), False)
                Else
                    List1.SetItemChecked(CInt(ii), True)
                End If
            Next ii
        End If
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next
        ' A key character with code 0 is swallowed so the list does not act on it.
        If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Extra1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next
        MDIForm1.Text = My.Application.Info.Title & " ( " + Mytable1000.Fields("companyinfo").Value + " )"
        Me.Text = My.Application.Info.Title & " ( " & Mytable1000.Fields("companyinfo").Value & " )"
        GrdPrint = 0
        Me.KeyPreview = True
        ' Both dates fall back to today as dd/MM/yyyy only when cdt1 is not a date or reads
        ' exactly "12:00:00 AM". cdt2 is reset on cdt1's test alone.
        If Not IsDate(cdt1) Or CStr(cdt1) = "12:00:00 AM" Then
            cdt1 = VB6.Format(Today, "dd/MM/yyyy")
            cdt2 = VB6.Format(Today, "dd/MM/yyyy")
        End If
        UseDate1.Text = cdt1
        UseDate2.Text = cdt2
        Me.MdiParent = Nothing
        Dim KK, kk1 As Object
        Dim kk2 As Double
        ' Each side of the comparison works out to the screen size in pixels, and And binds before
        ' Or. A 640x480 screen therefore passes as well: kk2 = 80 - 100 = -20, so the grid shrinks
        ' by 20%.
        If VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX <> 800 And VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY <> 600 Or VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX > 800 Then
            kk1 = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX
            ' kk2 is the percentage beyond an 800-pixel width: 1280 pixels gives 1280*100/800 -
            ' 100 = 60, so the grid grows by 60%.
            kk2 = (kk1 * 100) / 800
            kk2 = kk2 - 100
            MSHFlexGrid1.Width = CInt(MSHFlexGrid1.Width + (MSHFlexGrid1.Width * kk2 / 100))
        End If
        ' The grid width is changed before asResizeForm runs.
        Call asResizeForm(Me, True, 0, 0)

        KK = jk_Return_Group(LoginOperator)


        ' SK_LoadOperatorMenu runs for this form only when jk_Return_Group gives a nonzero value
        ' for LoginOperator.
        If KK <> 0 Then
            SK_LoadOperatorMenu(LoginOperator, Me, G_Con)
        End If

        ' The menu tick follows NewWinFlag: any positive value checks it, and zero or below clears
        ' it.
        If NewWinFlag > 0 Then
            Me.PopupMenuOpenNewExtra1.Checked = True
        Else
            Me.PopupMenuOpenNewExtra1.Checked = False
        End If
    End Sub
    Private Sub Extra1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Integer division maps the .NET flags to small numbers: Left (&H100000) gives 1, Right
        ' gives 2 and Middle gives 4. Shift (&H10000) gives 1, Control gives 2 and Alt gives 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.FromPixelsUserX(eventArgs.X, 0, 676985, 472)
        Dim Y As Single = VB6.FromPixelsUserY(eventArgs.Y, 0, 5638680, 355)
        On Error Resume Next
    End Sub
    Private Sub List2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List2.KeyDown
        On Error Resume Next
        Dim ii As Object
        ' F3 handling matches List1: Shift+F3 unchecks all, F3 alone checks all, and Ctrl+F3
        ' inverts each item.
        If eventArgs.KeyCode = Keys.F3 And eventArgs.Shift Then
            For ii = 0 To List2.Items.Count - 1
                List2.SelectedIndex = CInt(ii)
                If List2.GetItemChecked(ii) Then
                    List2.SetItemChecked(ii, False)
                End If
            Next ii
        ElseIf eventArgs.KeyCode = Keys.F3 And Not eventArgs.Shift And Not eventArgs.Control Then
            For ii = 0 To List2.Items.Count - 1
                List2.SelectedIndex = CInt(ii)
                List2.SetItemChecked(CInt(ii), True)
            Next ii
        ElseIf eventArgs.KeyCode = Keys.F3 And eventArgs.Control Then
            For ii = 0 To List2.Items.Count - 1
                List2.SelectedIndex = CInt(ii)
                If List2.GetItemChecked(ii) Then
                    List2.SetItemChecked(ii, False)
                Else
                    List2.SetItemChecked(ii, True)
                End If
            Next ii
        ElseIf eventArgs.KeyCode = Keys.D And eventArgs.Control Then
            List2.Visible = False
            If Combo2.Visible = True Then
                Combo2.Focus()
            ElseIf Combo1.Visible = True Then
                Combo1.Focus()
            End If

        End If
    End Sub
    Public Sub mnuaccreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccreport.Click
        On Error Resume Next
        Dim cc As Object
        Dim d1, d2 As Date
        Dim Strs As String = String.Empty

        d1 = cdt1
        d2 = cdt2
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        ' The handler stops with a message before touching temp333 when the Report_Rpt folder is
        ' absent under WArea.
        If FSO.FolderExists(Module1.WArea & "\Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' temp333 is emptied and then given one row with dinteger 1, so it holds exactly that row
        ' when a report routine starts.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        'Report Wise Call
        Dim ByGroup As String = String.Empty
        ' The nine report names after the "|SL|" prefix are listed in the same order as grid rows
        ' 1 to 9 tested below.
        cc = "|SL|Ledger,Cash Book,Day Book,Trial Balance,PassBook Ledger,Receipt Register,Voucher Register,Journal Register,Multi Voucher Register"
        Strs = "Select Invoice Type RPT"
        Call Sk_LoadCusparty(cc, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Strs, "")
        ' When cbCheckReject on the selection form is left unchecked, no report runs.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        ' Only the first row whose column 1 holds 1 is used. If rows 2 and 5 are both ticked, only
        ' the cash book runs.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            Call RG_LedgerPreview()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            Call RG_CashBookPrint()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            Call RG_DayBookPrint()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            Call AR_TrailBalanceAllWithGroupPrint()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            Call RG_PassBookLedger()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            Call ar_ReceiptMoneyRegister("money", "moneydetail")
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1) = 1 Then
            Call ar_ReceiptVoucherRegister("voucher", "voucherdetail")
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1) = 1 Then
            Call ar_ReceiptJournalRegister("journal", "journaldetail")
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1) = 1 Then
            Call ar_ReceiptMJournalRegister("Mjournal", "Mjournaldetail")
        End If
    End Sub

End Class
