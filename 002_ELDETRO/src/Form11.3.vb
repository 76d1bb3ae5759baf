' Handles keyboard, load and menu events for a report form that shows results in MSHFlexGrid1 and
' keeps its date range in pms.cdt1 and pms.cdt2. Loading fills UseDate1 and UseDate2 from that
' shared range, resizes the grid to the screen and restricts menus by operator group and licence
' state. The two price-list menu handlers fill a grid through a ReportEssNet call, copy its
' returned array into pms.DispRecord, store the returned stack index in pms.DispStack and read
' that report's dates back into the shared range. Function keys on the form print, export, post,
' and save or restore the grid column layout, while F3 variants check or uncheck the two lists.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports PmsEssacNet4
Imports pmsUtilityNet4
Imports Ionic.Zip
Imports PMSWNET.PMS
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form
#Region "Form Events"

    ''' <summary>
    ''' Both date boxes are filled from pms.cdt1 and pms.cdt2 when the form loads.
    ''' </summary>
    Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' Kept hidden until Ctrl+D on the form shows it, and hidden again by Ctrl+D inside the list.
    ''' </summary>
    Public WithEvents List2 As System.Windows.Forms.CheckedListBox
    Public WithEvents List1 As System.Windows.Forms.CheckedListBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Main report grid, which is printed, exported and resized, and whose column layout is saved
    ''' and restored from this file's key handler.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents mnurptdaily As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' One ElseIf chain, so only the first matching branch runs, and order decides overlaps:
    ''' Shift+F4 opens the calculator before plain F4 can restore the layout, and F8 matches with
    ''' any modifiers.
    ''' </summary>
    Private Sub Form11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            pms.MenuDisp = 100
            ' The current row and the far end of the row selection are passed to the print dialog
            ' as label text, so printing can cover that row range.
            Dim SNo As Object = MSHFlexGrid1.Row
            Dim Rs As Object = MSHFlexGrid1.RowSel
            pms.PTempFormforPrint = Me
            PrintDialog.Show()
            PrintDialog.Label14.Text = CStr(SNo)
            PrintDialog.Label15.Text = CStr(Rs)
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            pms.MenuDisp = 100
            Dim CmpInfoAr As Integer
            ' Company details are added to the export only when the parameter table has a row with
            ' ExportToExcelWithCompanyInfo above zero; an empty result selects the plain export.
            If KbModCommonForAll.GetParameter2DataTable("FieldName1='ExportToExcelWithCompanyInfo' AND FieldValue1>0", False, 0, False).Length = 0 Then
                CmpInfoAr = 0
            Else
                CmpInfoAr = 1
            End If
            If CmpInfoAr = 0 Then
                DateFormatDll.Module1.ExportToExcel(MSHFlexGrid1)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(MSHFlexGrid1, pms.Mytable1000)
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            pms.Menu1500 = 1006
            LetterMasterLoad(Form1500)
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            PostingInReport()
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            UnPostingInReport()
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            ' The list is offered only when pms.Menu_Renamed holds -9998 or -9999; with any other
            ' value Ctrl+D does nothing here.
            If (pms.Menu_Renamed = -9998) Or (pms.Menu_Renamed = -9999) Then
                List2.Visible = True
                List2.SelectedIndex = 0
                List2.Focus()
            End If
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            FrmCalc.ShowDialog()
        ElseIf Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 without Shift sets the shared range from the yearfrom and yearto fields of
            ' pms.Mytable1000, moved out by one at each end.
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value - 1
            pms.cdt2 = pms.Mytable1000.Fields("yearto").Value + 1
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' F3 saves the grid's column positions under the form's caption, and F4 reads them
            ' back by the same key. Because KeyPreview is on, an F3 pressed inside either list
            ' also reaches this branch.
            Sk_ModSplitgrid.Sk_SaveReportDefColPos(Text, MSHFlexGrid1, pms.G_Con, "", False)
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            Sk_ModSplitgrid.Sk_GetReportDefColPos(Text, MSHFlexGrid1, pms.G_Con)
        End If
        Exit Sub
err_Renamed:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        ' KeyData divided by &H10000 leaves only the modifier flags: 1 for Shift, 2 for Control, 4
        ' for Alt, so Ctrl+Shift gives 3 and matches none of the branches below.
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next

        Dim l As Object
        ' 114 is the F3 key code: Shift+F3 unchecks every item, F3 alone checks every item and
        ' Ctrl+F3 inverts each check. Each loop moves the selection through the items, so it ends
        ' on the last one; an empty list skips the loops.
        If KeyCode = 114 And Shift = 1 Then
            For l = 0 To List1.Items.Count - 1
                List1.SelectedIndex = l
                If List1.GetItemChecked(l) = True Then
                    List1.SetItemChecked(l, False)
                End If
            Next l
        ElseIf KeyCode = 114 And Shift = 0 Then
            For l = 0 To List1.Items.Count - 1
                List1.SelectedIndex = l
                List1.SetItemChecked(l, True)
            Next l
        ElseIf KeyCode = 114 And Shift = 2 Then
            For l = 0 To List1.Items.Count - 1
                List1.SelectedIndex = l
                If List1.GetItemChecked(l) = True Then
                    List1.SetItemChecked(l, False)
                Else
                    List1.SetItemChecked(l, True)
                End If
            Next l
        End If
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Dim i As Object
        If KeyAscii = 13 Then 'avoid error when one press enter
            If i = -9999 Then
            End If
        End If
        ' The character is written back unchanged, and a key whose code is 0 is marked handled so
        ' the list ignores it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Form11_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Both captions combine the application title with the companyinfo field of
        ' pms.Mytable1000.
        pms.MDIForm1.Text = My.Application.Info.Title & " ( " + pms.Mytable1000.Fields("companyinfo").Value + " )"
        Me.Text = My.Application.Info.Title & " ( " & pms.Mytable1000.Fields("companyinfo").Value & " )"
        pms.GrdPrint = 0
        ' KeyPreview lets Form11_KeyDown see keys before the focused control, so the function keys
        ' work from the grid and lists as well.
        KeyPreview = True
        pms.GrdPrintnew = 0

        'Menu Security
        Dim OprGrpNo As Object, OprGrpNoext As Double, ScreenWidthInPixels As Object
        OprGrpNo = jk_Return_Group(pms.LoginOperator)
        ' Menu rights are loaded only for an operator whose group number is not zero.
        If OprGrpNo <> 0 Then PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
        ' A value that is not a date, or whose text is only a midnight time, counts as unset, and
        ' both ends of the range then become today.
        If Not IsDate(pms.cdt1) Or CStr(pms.cdt1) = "12:00:00 AM" Then
            pms.cdt1 = Format(Today, "dd/MM/yyyy")
            pms.cdt2 = Format(Today, "dd/MM/yyyy")
        End If
        UseDate1.Text = pms.cdt1
        UseDate2.Text = pms.cdt2

        ' And binds tighter than Or, so the grid is resized when neither width 800 nor height 600
        ' matches, or when the width is above 800.
        If (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX()) <> 800 And (VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY()) <> 600 Or (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX()) > 800 Then

            ScreenWidthInPixels = (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX())
            ' The grid width changes by the screen width's percentage difference from 800 pixels:
            ' at 1024 pixels the factor is 1024*100/800-100 = 28, so the grid grows by 28%, and at
            ' 640 it is -20, so it shrinks by 20%.
            OprGrpNoext = ((ScreenWidthInPixels * 100) / 800)
            OprGrpNoext = OprGrpNoext - 100
            MSHFlexGrid1.Width = MSHFlexGrid1.Width + MSHFlexGrid1.Width * OprGrpNoext / 100
        End If

        asResizeForm(Me, True, 0, 0)

        'Check For version
        If LastServerDetectDays > 97 And LastServerDetectDays <= 104 Then
        ElseIf LastServerDetectDays >= 105 And LastServerDetectDays <= 112 Then
        ElseIf LastServerDetectDays >= 113 And LastServerDetectDays <= 120 Then
        ElseIf LastServerDetectDays > 120 Then
        End If

        ' With an expired licence, the account, analysis and report menus listed here are
        ' disabled, whatever the operator's rights.
        If pmsLicenseExpired Then
            mnuaccountledger.Enabled = False
            mnuaccountbooks.Enabled = False
            mnuaccountaccountLedger.Enabled = False
            mnuanalysisrate.Enabled = False
            mnuanalysisprofit.Enabled = False
            mnuanalysisout.Enabled = False
            mnuanalysispartyprodinv.Enabled = False
            mnuanalysisgroupbysalepur.Enabled = False
            mnuanalysispartyledger.Enabled = False
            mnuanalysis.Enabled = False
            mnucomana.Enabled = False
            mnucomanamonthly.Enabled = False
            mnurptdaily.Enabled = False
            mnurptsale.Enabled = False
            mnurptout.Enabled = False
            mnupurrpt.Enabled = False
            mnurptpur.Enabled = False
            mnurptsalesstockstat.Enabled = False
            mnurptstock.Enabled = False
            mnurptprice.Enabled = False
            mnurptdump.Enabled = False
            mnurptshort.Enabled = False
            mnurptnear.Enabled = False
            mnurptsalebreakexp.Enabled = False

        End If
    End Sub

    Private Sub Form11_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' MouseButtons.Left is &H100000, so this division gives 1 for left, 2 for right and 4 for
        ' middle, matching the VB6 button values.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.FromPixelsUserX(eventArgs.X, 0, 291139, 684)
        Dim Y As Single = VB6.FromPixelsUserY(eventArgs.Y, 0, 31396400, 469)
        On Error Resume Next
    End Sub
    Private Sub List2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next

        Dim l As Object
        If KeyCode = 114 And Shift = 1 Then
            For l = 0 To List2.Items.Count - 1
                List2.SelectedIndex = l
                If List2.GetItemChecked(l) = True Then
                    List2.SetItemChecked(l, False)
                End If
            Next l
        ElseIf KeyCode = 114 And Shift = 0 Then
            For l = 0 To List2.Items.Count - 1
                List2.SelectedIndex = l
                List2.SetItemChecked(l, True)
            Next l
        ElseIf KeyCode = 114 And Shift = 2 Then
            For l = 0 To List2.Items.Count - 1
                List2.SelectedIndex = l
                If List2.GetItemChecked(l) = True Then
                    List2.SetItemChecked(l, False)
                Else
                    List2.SetItemChecked(l, True)
                End If
            Next l
        ElseIf KeyCode = 68 And Shift = 2 Then
            List2.Visible = False
            If Combo2.Visible = True Then
                Combo2.Focus()
            ElseIf Combo1.Visible = True Then
                Combo1.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Report"
    ''' <summary>
    ''' Errors are resumed, so a failed step is skipped and the method goes on; for example, a
    ''' DispRecord too small for the returned array loses the cells that do not fit.
    ''' </summary>
    Public Sub menurptprice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menurptprice.Click
        'Menu Recall
        On Error Resume Next
        Dim Ax, i, j As Object
        Dim cdt1 As Date = pms.cdt1 'cdate
        Dim cdt2 As Date = pms.cdt2 'todate
        Dim BR As New PmsEssReportNet.ReportEssNet
        Dim EsDirectCall As New Form11
        Dim f1 As New Form11
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        ' When NewWinFlag is positive, the report is drawn into a new Form11 and focus goes to
        ' that form's grid. Otherwise this form is cleared, its combos are hidden and the report
        ' is drawn here.
        If NewWinFlag > 0 Then
            EsDirectCall = f1
            pms.retval2 = BR.PriceListAll_Main(EsDirectCall, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item "2" of the result is a two-dimensional array copied cell by cell into
            ' pms.DispRecord, keeping the array's own bounds.
            Ax = pms.retval2.Item("2")
            For i = LBound(Ax, 1) To UBound(Ax, 1)
                For j = LBound(Ax, 2) To UBound(Ax, 2)
                    pms.DispRecord(i, j) = Ax(i, j)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)

            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = BR.PriceListAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ax = pms.retval2.Item("2")
            For i = LBound(Ax, 1) To UBound(Ax, 1)
                For j = LBound(Ax, 2) To UBound(Ax, 2)
                    pms.DispRecord(i, j) = Ax(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the row of pms.DispRecord for the report just run, and it becomes the
        ' current display stack index.
        pms.DispStack = pms.retval2.Item("1")
        Dim SNo As Integer = CInt(pms.retval2.Item("1"))
        ' Column 0 of that row holds text split on "|PMS|", and the part after the first marker is
        ' the column of the from date, with the to date in the next column. With "a|PMS|5" in row
        ' 3, cdt1 comes from DispRecord(3,5) and cdt2 from DispRecord(3,6). If the text has no
        ' marker, these reads fail, and the dates set at the start are stored back.
        Dim strsp() As String = Split(pms.DispRecord(SNo, 0), "|PMS|")
        cdt1 = pms.DispRecord(SNo, CInt(strsp(1)))
        cdt2 = pms.DispRecord(SNo, CDbl(strsp(1)) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Works like menurptprice_Click but calls PriceListBatchAll_Main, with the same new-window
    ''' choice, array copy and date read-back from the returned row.
    ''' </summary>
    Public Sub menurptpricelatest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menurptpricelatest.Click
        'Menu Recall
        On Error Resume Next
        Dim Ax, i, j As Object
        Dim cdt1 As Date = pms.cdt1 'cdate
        Dim cdt2 As Date = pms.cdt2 'todate
        Dim BR As New PmsEssReportNet.ReportEssNet
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim EsDirectCall As New Form11
        Dim f1 As New Form11

        If NewWinFlag > 0 Then
            EsDirectCall = f1
            pms.retval2 = BR.PriceListBatchAll_Main(EsDirectCall, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ax = pms.retval2.Item("2")
            For i = LBound(Ax, 1) To UBound(Ax, 1)
                For j = LBound(Ax, 2) To UBound(Ax, 2)
                    pms.DispRecord(i, j) = Ax(i, j)
                Next
            Next
            f1.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)

            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = BR.PriceListBatchAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ax = pms.retval2.Item("2")
            For i = LBound(Ax, 1) To UBound(Ax, 1)
                For j = LBound(Ax, 2) To UBound(Ax, 2)
                    pms.DispRecord(i, j) = Ax(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim SNo As Integer = CInt(pms.retval2.Item("1"))
        Dim strsp() As String = Split(pms.DispRecord(SNo, 0), "|PMS|")
        ' The from date is read from the column named after the "|PMS|" marker, and the to date
        ' from the column after it.
        cdt1 = pms.DispRecord(SNo, CInt(strsp(1)))
        cdt2 = pms.DispRecord(SNo, CDbl(strsp(1)) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub
#End Region
End Class
