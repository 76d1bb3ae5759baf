' Implements a toolbar window that drives every command against the hierarchical flex grid KGrid:
' sorting, row and column insertion and removal, subtotals, sum/max/min summaries, charting, find,
' and export to Excel, Word, HTML, PDF and e-mail. Commands reach the grid by three routes: one
' click handler per named control, Toolbar1_ButtonClick dispatching on the button's lowercased
' Name, and Toolbar1_ButtonMenuClick dispatching on the menu item's Tag. K_Box is the in-cell
' editor, and its key events are adapted to VB6-style ByRef handlers. Load records the form's
' starting size in KTW and KTH, and the double-click cycle in gg restores that size on its last
' step. Most handlers start with On Error Resume Next, so a failing call is skipped and the
' handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' The form's location and its child windows are placed relative to KGridForm, which is resolved on
''' each access.
''' </summary>
Friend Class kfrmToolBar
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Masked text box that K_Grid1_Edit uses to edit a cell, and that K_Edit_Hide and Escape hide
    ''' again.
    ''' </summary>
    Public WithEvents K_Box As System.Windows.Forms.MaskedTextBox
	Public K_Export As Boolean
	''' <summary>
	''' The form's width and height in twips, captured in Load and written back on step 3 of the
	''' double-click cycle.
	''' </summary>
	Public KTW, KTH As Short

    ''' <summary>
    ''' Host window for this toolbar's child windows when assigned; the "excel" menu command also
    ''' passes it to CopyToExcel.
    ''' </summary>
    Public WithEvents myfrm As System.Windows.Forms.Form
    Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Long, ByVal lpString As String) As Long

    ''' <summary>
    ''' Step counter for Toolbar1_DoubleClick, running 0, 1, 2, 3 and then back to 0.
    ''' </summary>
    Dim gg As Byte

    ''' <summary>The window that holds KGrid: myfrm, else the grid's own form.</summary>
    Private ReadOnly Property KGridForm As Form
        Get
            ' The property is evaluated on every access, so assigning myfrm after the form loads
            ' redirects later re-parenting and closing calls to the new window.
            Return If(myfrm, KGrid.FindForm)
        End Get
    End Property

    ''' <summary>
    ''' Shares its chart logic with the "chart" case of Toolbar1_ButtonClick.
    ''' </summary>
    Public Sub chart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chart.Click
        On Error Resume Next
        Dim a, b, c, d As Object
        Dim rsid As Object
        Dim f As String
        Dim aa As Object
        ' The selection corners are captured before K_ChartRed runs so that the non-array branch
        ' can chart exactly the range selected at the time of the click.
        a = KGrid.Row
        b = KGrid.RowSel
        c = KGrid.Col
        d = KGrid.ColSel
        aa = K_ChartRed(KGrid)
        rr = aa
        ' An array from K_ChartRed is charted directly; any other result falls back to charting
        ' the grid with its saved selection written back.
        If IsArray(rr) Then
            ShowChartK(rr, kfrmchart.MSChart1, rsid, "CHART", True, True, False, "", False, 1, 4, 5)
        Else
            KGrid.Row = a
            KGrid.Col = c
            KGrid.RowSel = b
            KGrid.ColSel = d
            ShowChartK(KGrid, kfrmchart.MSChart1, rsid, "CHART", True, True, False, "", False, 1, 4, 5)
        End If
        ' Places the chart form inside the grid's window, so it is shown over the grid rather than
        ' as a separate top-level window.
        f = PmsUtl.SetParent(kfrmchart.Handle.ToInt32(), KGridForm.Handle.ToInt32())
    End Sub

    Public Sub close_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles close_Renamed.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Public Sub ctotal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctotal.Click
        On Error Resume Next

        Dim ff As Object
        If ff = True Then
            DefaultDataInGridK(KGrid)
            ff = False
        End If
    End Sub

    ''' <summary>
    ''' Passes Nothing as the form argument, whereas the "excel" menu item passes myfrm.
    ''' </summary>
    Public Sub excel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles excel.Click
        On Error Resume Next
        CopyToExcel(KGrid, 2, 1, Nothing, Nothing, False, "", False, "", False)
    End Sub

    ''' <summary>
    ''' Search mode 0 here, compared with 1 in findnext_Click, is the only difference in the
    ''' K_Grid_Search call.
    ''' </summary>
    Public Sub find_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles find.Click
        On Error Resume Next
        Dim bb As Object
        K_Grid_Search(KGrid, 0, 0, 0)
        kfrmfind.Text1.Focus()
        ' Focus is requested both before and after the find form is placed inside the grid's
        ' window.
        bb = PmsUtl.SetParent(kfrmfind.Handle.ToInt32(), KGridForm.Handle.ToInt32())
        kfrmfind.Text1.Focus()
    End Sub

    Public Sub findnext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles findnext.Click
        On Error Resume Next
        Dim bb As Object
        K_Grid_Search(KGrid, 1, 0, 0)
        bb = PmsUtl.SetParent(kfrmfind.Handle.ToInt32(), KGridForm.Handle.ToInt32())
    End Sub

    ''' <summary>
    ''' The six summary handlers differ only in the operation ("sum", "max", "min") and the
    ''' direction ("ROW" or "COLUMN"); each uses the labels "Total" and "R Total".
    ''' </summary>
    Public Sub fmaxc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fmaxc.Click
        On Error Resume Next
        SelectedSummery(KGrid, "max", "COLUMN", "Total", "R Total", True, True)
    End Sub

    Public Sub fmaxr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fmaxr.Click
        On Error Resume Next
        SelectedSummery(KGrid, "max", "ROW", "Total", "R Total", True, True)
    End Sub

    Public Sub fminc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fminc.Click
        On Error Resume Next
        SelectedSummery(KGrid, "min", "COLUMN", "Total", "R Total", True, True)
    End Sub

    Public Sub fminr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fminr.Click
        On Error Resume Next
        SelectedSummery(KGrid, "min", "ROW", "Total", "R Total", True, True)
    End Sub

    ''' <summary>
    ''' Double-clicking the form body advances the same position cycle as double-clicking the
    ''' toolbar.
    ''' </summary>
    Private Sub kfrmToolBar_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        On Error Resume Next
        Toolbar1_DoubleClick(Toolbar1, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Runs once, when the form first loads, before any double-click step can change its size.
    ''' </summary>
    Private Sub kfrmToolBar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Top = 0
        Me.Left = 0

        ' Saved in twips so that step 3 of the double-click cycle can convert them back to pixels.
        KTW = Compatibility.VB6.PixelsToTwipsX(Me.Width)
        KTH = Compatibility.VB6.PixelsToTwipsY(Me.Height)

        ' When the grid is tagged as frozen, the freeze menu item is relabelled "Unfreeze" so that
        ' its first click unfreezes, because the FreezeGrid case picks its action from this
        ' caption.
        If KGrid.Tag = "FREEZ GRID" Then
            _Toolbar1_Button8_ButtonMenu3.Text = "Unfreeze"
        End If

    End Sub

    Private Sub kfrmToolBar_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Keeps the toolbar 195 twips narrower than the form; at 15 twips per pixel (96 DPI), an
        ' 800 px form gives 12000 − 195 = 11805 twips, which is 787 px.
        Toolbar1.Width = Compatibility.VB6.TwipsToPixelsX(Compatibility.VB6.PixelsToTwipsX(Me.Width) - 195)
        ' The height follows the toolbar's height plus 375 twips (25 px at 96 DPI). Setting Height
        ' raises Resize again, but the second pass computes the same values.
        Me.Height = Compatibility.VB6.TwipsToPixelsY(Compatibility.VB6.PixelsToTwipsY(Toolbar1.Height) + 375)
    End Sub

    Public Sub fsumc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fsumc.Click
        On Error Resume Next
        SelectedSummery(KGrid, "sum", "COLUMN", "Total", "R Total", True, True)
    End Sub

    Public Sub fsumr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fsumr.Click
        On Error Resume Next
        SelectedSummery(KGrid, "sum", "ROW", "Total", "R Total", True, True)
    End Sub

    Public Sub html_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles html.Click
        On Error Resume Next
        ExportToHTMLK(KGrid)
    End Sub

    ''' <summary>
    ''' Inserts at the current column, with "New" passed as the header text.
    ''' </summary>
    Public Sub icol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles icol.Click
        On Error Resume Next
        InsertColK(KGrid, KGrid.Col, "New", Nothing, 1)
    End Sub

    Public Sub irow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles irow.Click
        On Error Resume Next
        InsertRowK(KGrid, KGrid.Row, True, False, Nothing, 1)
    End Sub

    Private Sub K_Box_GotFocus() Handles K_Box.GotFocus
        On Error Resume Next

        TextSelect(K_Box)
    End Sub

    ''' <summary>
    ''' Escape (27) hides the editor and leaves the cell text unchanged by this handler.
    ''' </summary>
    Private Sub K_Box_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next
        If KeyCode = 27 Then K_Box.Visible = False
    End Sub

    Private Sub K_Box_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next
        ' ColAlignment values 6, 7 and 8 are the right-aligned settings of the flex grid. Keys
        ' typed into such a column are filtered through valid_Entry_1, but only while K_Box.Tag is
        ' empty.
        If KGrid.get_ColAlignment(KGrid.Col) = 6 Or KGrid.get_ColAlignment(KGrid.Col) = 7 Or KGrid.get_ColAlignment(KGrid.Col) = 8 Then
            If K_Box.Tag = "" Then KeyAscii = valid_Entry_1(KeyAscii)
        End If
        ' Runs for every key, including filtered ones, so K_Edit_Hide receives the value after any
        ' filtering.
        K_Edit_Hide(KeyAscii, KGrid, K_Box)
    End Sub

    Private Sub K_Box_LostFocus() Handles K_Box.LostFocus
        On Error Resume Next
        ' Leaving the editor hides it, so it never stays floating over the grid after focus moves
        ' away.
        K_Box.Visible = False
    End Sub

    Private Sub KGrid_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next
        ' 113 is F2. It toggles the back colour of row 1 in the current column between red and
        ' white.
        If KeyCode = 113 Then
            ' Moves the current cell to row 1, so the colour change applies to that row's cell in
            ' the current column.
            KGrid.Row = 1
            KGrid.Col = KGrid.Col
            If KGrid.CellBackColor = System.Drawing.Color.Red Then
                KGrid.CellBackColor = System.Drawing.Color.White
            ElseIf KGrid.CellBackColor <> System.Drawing.Color.Red Then
                KGrid.CellBackColor = System.Drawing.Color.Red
            End If
        End If
    End Sub

    Private Sub KGrid_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        On Error Resume Next
        If Button = 2 Then
            If Me.Visible = True Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PDF export takes the same 2 and 1 arguments as the Excel copy.
    ''' </summary>
    Public Sub pdf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pdf.Click
        On Error Resume Next
        ExportToPDF(KGrid, 2, 1, Nothing)
    End Sub

    Public Sub rcol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rcol.Click
        On Error Resume Next
        RemoveColK(KGrid, KGrid.Col, 1)
    End Sub

    Public Sub rrow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rrow.Click
        On Error Resume Next
        RemoveRowK(KGrid, KGrid.Row, 1)
    End Sub

    ''' <summary>
    ''' sortasc passes 0 and sortdesc passes 1 as the third SortK argument, and that is the only
    ''' difference between them; both sort on the current column.
    ''' </summary>
    Public Sub sortasc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sortasc.Click
        On Error Resume Next
        SortK(KGrid, KGrid.Col, 0, False)
    End Sub

    Public Sub sortdesc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sortdesc.Click
        On Error Resume Next

        SortK(KGrid, KGrid.Col, 1, False)
    End Sub

    ''' <summary>
    ''' Same subtotal logic as the "stotal" case of Toolbar1_ButtonMenuClick.
    ''' </summary>
    Public Sub stotal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles stotal.Click
        On Error Resume Next

        Dim ff, s, c, g, gg As Object
        s = S_Total_Selection(KGrid)
        ' The selection is stored in common.s, where code outside this form can read it.
        common.s = s
        ' A result of "E" from S_Total_Selection stops the command before the grid is sorted.
        If common.s = "E" Or ff = False Then Exit Sub
        If c = False Then
            ' A single-row selection passes Nothing as SubTotalK's last argument, and a multi-row
            ' selection passes 1. In both cases the grid is sorted on the current column first.
            If KGrid.Row = KGrid.RowSel Then
                SortK(KGrid, KGrid.Col, 0, False)
                SubTotalK(KGrid, KGrid.Col, 0, common.s, Nothing)
                c = True
            ElseIf KGrid.Row <> KGrid.RowSel Then
                SortK(KGrid, KGrid.Col, 0, False)
                SubTotalK(KGrid, KGrid.Col, 0, common.s, 1)
                c = True
            End If
        ElseIf KGrid.Row = KGrid.RowSel Then
            DefaultDataInGridK(KGrid)
            c = True
            SortK(KGrid, KGrid.Col, 0, False)
            SubTotalK(KGrid, KGrid.Col, 0, common.s, Nothing)
        ElseIf KGrid.Row <> KGrid.RowSel Then
            ' Row and RowSel are saved around DefaultDataInGridK so that the multi-row selection
            ' survives the reset.
            g = KGrid.Row
            gg = KGrid.RowSel
            DefaultDataInGridK(KGrid)
            KGrid.Row = g
            KGrid.RowSel = gg
            SortK(KGrid, KGrid, 0, False)
            SubTotalK(KGrid, KGrid.Col, 0, common.s, 1)
            c = True
        End If
    End Sub

    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.Click, _Toolbar1_Button2.Click, _Toolbar1_Button3.Click, _Toolbar1_Button4.Click, _Toolbar1_Button5.Click, _Toolbar1_Button6.Click, _Toolbar1_Button7.Click, _Toolbar1_Button8.Click, _Toolbar1_Button9.Click
        ' Handles top-level toolbar buttons, which are told apart by lowercased Name; items with
        ' drop-down menus are handled in Toolbar1_ButtonMenuClick.
        Dim toolbarBtn As System.Windows.Forms.ToolStripItem = eventSender
        On Error Resume Next

        Dim KeyStr As String = String.Empty
        Dim a, b, c, d, e, ss As Object

        ' Names not listed in the cases fall through and do nothing.
        Select Case LCase(toolbarBtn.Name)
            Case "chart"
                a = KGrid.Row
                b = KGrid.RowSel
                c = KGrid.Col
                d = KGrid.ColSel
                Dim f As Object
                f = K_ChartRed(KGrid)
                rr = f
                If IsArray(rr) Then
                    ShowChartK(rr, kfrmchart.MSChart1, e, "CHART", True, True, False, "", False, 1, 4, 5)
                Else
                    KGrid.Row = a
                    KGrid.Col = c
                    KGrid.RowSel = b
                    KGrid.ColSel = d
                    ShowChartK(KGrid, kfrmchart.MSChart1, e, "CHART", True, True, False, "", False, 1, 4, 5)
                End If
                ss = PmsUtl.SetParent(kfrmchart.Handle.ToInt32(), KGridForm.Handle.ToInt32())
            Case "changetext" 'without POP UP
                Call K_Grid1_Edit(20, KGrid, K_Box)
            Case "email"
                ' The message call runs first, with a path under WArea; the grid is then copied
                ' with CopyToExcelFor_EMAIL.
                Call K_Send_E_Mail_Message(True, WArea & "e:\print1.txt")
                Call CopyToExcelFor_EMAIL(KGrid, 2, 1, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Menu items are told apart by Tag rather than Name, so a new menu item needs a Tag matching
    ''' one of these cases.
    ''' </summary>
    Private Sub Toolbar1_ButtonMenuClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu1.Click, _Toolbar1_Button1_ButtonMenu2.Click, _Toolbar1_Button1_ButtonMenu3.Click, _Toolbar1_Button1_ButtonMenu4.Click, _Toolbar1_Button2_ButtonMenu1.Click, _Toolbar1_Button2_ButtonMenu2.Click, _Toolbar1_Button3_ButtonMenu1.Click, _Toolbar1_Button3_ButtonMenu2.Click, _Toolbar1_Button3_ButtonMenu3.Click, _Toolbar1_Button3_ButtonMenu4.Click, _Toolbar1_Button3_ButtonMenu5.Click, _Toolbar1_Button3_ButtonMenu6.Click, _Toolbar1_Button4_ButtonMenu1.Click, _Toolbar1_Button4_ButtonMenu2.Click, _Toolbar1_Button5_ButtonMenu1.Click, _Toolbar1_Button5_ButtonMenu2.Click, _Toolbar1_Button5_ButtonMenu3.Click, _Toolbar1_Button5_ButtonMenu4.Click, _Toolbar1_Button6_ButtonMenu1.Click, _Toolbar1_Button6_ButtonMenu2.Click, _Toolbar1_Button6_ButtonMenu3.Click, _Toolbar1_Button8_ButtonMenu1.Click, _Toolbar1_Button8_ButtonMenu2.Click, _Toolbar1_Button8_ButtonMenu3.Click, _Toolbar1_Button8_ButtonMenu4.Click, _Toolbar1_Button8_ButtonMenu5.Click, _Toolbar1_Button8_ButtonMenu6.Click
        Dim h As Object
        Dim rs As String
        Dim a, s, c, g, gg As Object
        Dim obj As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripMenuItem)
        On Error Resume Next
        Select Case obj.Tag
            Case "sdefcp"
                ' The grid's parent caption is the key under which column positions are saved and
                ' loaded through G_Con.
                rs = KGrid.Parent.Text
                Sk_SaveReportDefColPos(rs, KGrid, G_Con, "", False)
            Case "gdefcp"
                rs = KGrid.Parent.Text
                Sk_GetReportDefColPos(rs, KGrid, G_Con)
            Case "EditGrid"
                If obj.Tag <> "" Then
                    obj.Tag = Sk_ShowGridEditWnd(KGrid, 0)
                    obj.Text = "Noneditable"
                Else
                    Call SK_HideGridEditWnd(obj.Tag)
                    obj.Tag = 0
                    obj.Text = "Editable"
                End If
            Case "SplitGrid"
                If obj.Tag <> "" Then
                    obj.Tag = SK_ShowSplitWnd(KGrid, Nothing, 0)
                    obj.Text = "Unsplit"
                Else
                    Call SK_HideSplitWnd(obj.Tag)
                    obj.Tag = 0
                    obj.Text = "Split"
                End If
            Case "FreezeGrid"
                ' The menu caption records the freeze state, and the text returned by the freeze
                ' or unfreeze call becomes the new caption for the next click.
                If obj.Text = "Unfreeze" Then
                    obj.Text = Sk_UnFreezGridWnd(KGrid)
                Else
                    obj.Text = Sk_FreezGridWnd(KGrid)
                End If
            Case "sortasc"
                SortK(KGrid, KGrid.Col, 0, False)
            Case "sortdesc"
                SortK(KGrid, KGrid.Col, 1, False)
            Case "irow"
                Call InsertRowK(KGrid, KGrid.Row, True, False, Nothing, 1)
            Case "icol" : Call InsertColK(KGrid, KGrid.Col, "New", Nothing, 1)
            Case "rrow" : Call RemoveRowK(KGrid, KGrid.Row, 1)
            Case "rcol" : Call RemoveColK(KGrid, KGrid.Col, 1)
            Case "stotal"
                s = S_Total_Selection(KGrid)
                common.s = s
                If common.s = "E" Or a = False Then Exit Sub
                If c = False Then
                    If KGrid.Row = KGrid.RowSel Then
                        SortK(KGrid, KGrid.Col, 0, False)
                        SubTotalK(KGrid, KGrid.Col, 0, common.s, Nothing)
                        c = True
                    ElseIf KGrid.Row <> KGrid.RowSel Then
                        SortK(KGrid, KGrid.Col, 0, False)
                        SubTotalK(KGrid, KGrid.Col, 0, common.s, 1)
                        c = True
                    End If
                ElseIf KGrid.Row = KGrid.RowSel Then
                    DefaultDataInGridK(KGrid)
                    c = True
                    SortK(KGrid, KGrid.Col, 0, False)
                    SubTotalK(KGrid, KGrid.Col, 0, common.s, Nothing)
                ElseIf KGrid.Row <> KGrid.RowSel Then
                    g = KGrid.Row
                    gg = KGrid.RowSel
                    DefaultDataInGridK(KGrid)
                    KGrid.Row = g
                    KGrid.RowSel = gg
                    SortK(KGrid, KGrid, 0, False)
                    SubTotalK(KGrid, KGrid.Col, 0, common.s, 1)
                    c = True
                End If
            Case "ctotal"
                If c = True Then
                    DefaultDataInGridK(KGrid)
                    c = False
                End If
            Case "fsumr"
                SelectedSummery(KGrid, "sum", "ROW", "Total", "R Total", True, True)
            Case "fsumc"
                SelectedSummery(KGrid, "sum", "COLUMN", "Total", "R Total", True, True)
            Case "fmaxr"
                SelectedSummery(KGrid, "max", "ROW", "Total", "R Total", True, True)
            Case "fmaxc"
                SelectedSummery(KGrid, "max", "COLUMN", "Total", "R Total", True, True)
            Case "fminr"
                SelectedSummery(KGrid, "min", "ROW", "Total", "R Total", True, True)
            Case "fminc"
                SelectedSummery(KGrid, "min", "COLUMN", "Total", "R Total", True, True)
            Case "chart"
                ShowChartK(KGrid, kfrmchart.MSChart1, h, "CHART", True, True, False, "", False, 1, 4, 5)
            Case "excel"
                ' Unlike excel_Click, passes myfrm as the form argument.
                CopyToExcel(KGrid, 2, 1, Nothing, myfrm, False, "", False, "", False)
            Case "word"
                ExportToWord(KGrid)
            Case "html"
                ExportToHTMLK(KGrid)
            Case "pdf"
                ExportToPDF(KGrid, 2, 1, Nothing)
            Case "find"
                ' Shown modally here, while find_Click instead places the find form inside the
                ' grid's window and runs K_Grid_Search.
                kfrmfind.ShowDialog()
            Case "findnext"
                ' The "findnext" menu item opens the replace window rather than repeating the
                ' search.
                Sk_ShowReplaceWindow(KGrid)
        End Select
    End Sub

    Private Sub Toolbar1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1.DoubleClick
        On Error Resume Next
        Dim a As Object
        ' Each double-click advances one step: 0 moves toward the bottom of the host window, 1
        ' turns the bar into a tall, narrow strip, 2 moves it to the host's right side, and 3
        ' restores the size saved at load.
        If gg = 0 Then
            gg = gg + 1
            a = Compatibility.VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - KGridForm.Height
            Me.Top = Compatibility.VB6.TwipsToPixelsY(KGridForm.Height - Compatibility.VB6.PixelsToTwipsY(Me.Height) - 500)
            Refresh()
        ElseIf gg = 1 Then
            gg = gg + 1
            ' The form's height becomes its new width. Toolbar1 is undocked so that its width can
            ' be set explicitly.
            a = Compatibility.VB6.PixelsToTwipsY(Me.Height)
            Me.Width = Compatibility.VB6.TwipsToPixelsX(a)
            Toolbar1.Dock = Windows.Forms.DockStyle.None
            Toolbar1.Width = Compatibility.VB6.TwipsToPixelsX(Compatibility.VB6.PixelsToTwipsX(Me.Width) + 20)
            ' 7000 twips is about 467 px at 96 DPI.
            Me.Height = Compatibility.VB6.TwipsToPixelsY(7000)
            Me.Left = 0
            Me.Top = 0
            Refresh()
        ElseIf gg = 2 Then
            gg = gg + 1
            Me.Top = 0
            Me.Left = Compatibility.VB6.TwipsToPixelsX(KGridForm.Width - Compatibility.VB6.PixelsToTwipsX(Me.Width) - 300)
            Me.Top = 0
            Refresh()
        ElseIf gg = 3 Then
            ' Restores the width and height recorded in Load, undoing step 1.
            Me.Width = Compatibility.VB6.TwipsToPixelsX(KTW)
            Me.Height = Compatibility.VB6.TwipsToPixelsY(KTH)
            Toolbar1.Dock = Windows.Forms.DockStyle.None
            Toolbar1.Width = Compatibility.VB6.TwipsToPixelsX(Compatibility.VB6.PixelsToTwipsX(Me.Width) + 20)
            Me.Left = 0
            Me.Top = 0
            Refresh()
            ' Resetting to 0 makes the next double-click start the cycle again.
            gg = 0
        End If
        Refresh()
    End Sub

    Public Sub word_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles word.Click
        On Error Resume Next
        ExportToWord(KGrid)
    End Sub

    Private Sub kfrmToolBar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Removes a control keyed "tempt1" from the host window when the toolbar closes.
        KGridForm.Controls.RemoveByKey("tempt1")

        ' The edit and split windows opened from the menu are closed together with the toolbar.
        Sk_FrmEditGrid.Close()
        Sk_FrmSplitgrid1.Close()
    End Sub

    Private Sub K_Box_KeyDownEvent(ByVal sender As Object, ByVal e As KeyEventArgs) Handles K_Box.KeyDown
        ' Dividing KeyData by &H10000 leaves the modifier bits as VB6 Shift values: Shift 1, Ctrl
        ' 2, Alt 4. For example, Ctrl+Shift+A is &H30041, which gives 3.
        K_Box_KeyDown(e.KeyCode, e.KeyData \ &H10000)
    End Sub
    Private Sub K_Box_KeyPressEvent(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles K_Box.KeyPress
        ' The character is converted to its code so the VB6-style handler can change it by
        ' reference.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        K_Box_KeyPress(KeyAscii)
        ' Any change is written back to the event. A code of 0 marks the key as handled, so the
        ' box never shows that keystroke.
        e.KeyChar = Chr(KeyAscii) : e.Handled = (KeyAscii = 0)
    End Sub
    Private Sub KGrid_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles KGrid.KeyDownEvent
        ' Forwards the grid's key event to the VB6-style handler above.
        KGrid_KeyDown(e.keyCode, e.shift)
    End Sub
End Class
