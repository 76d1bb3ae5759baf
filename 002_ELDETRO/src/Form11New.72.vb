' Routes the report grid's toolbar and context-menu commands to grid helper routines for sorting,
' editing, totals, charting and export. It also saves and restores named column layouts for the
' report shown in MSHFlexGrid1. One click handler picks the action from the clicked item's Tag
' string. Layout saves are keyed on the caption of the grid's third-level parent container and go
' through the shared connection pms.G_Con. The analytics button and menu item both end in
' AnalyticsController.OpenCurrentAnalytics, and the close button and exit item both hand off to
' Command1_Click.
Imports Microsoft.Office
Imports MSHierarchicalFlexGridLib
Imports Newtonsoft.Json
Imports PmsEntityV2.Domain.Constants
Imports PMSWNET.Domain.SharedDTO
Imports PMSWNET.InventorySummaryReportService
Imports System.IO
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
#Disable Warning BC42354 ' This 'Async' method lacks 'Await' operators and so will run synchronously. Consider using the 'Await' operator to await non-blocking API calls, or 'Await Task.Run(...)' to do CPU-bound work on a background thread.
    ''' <summary>
    ''' Every listed item shares this handler, so each item's Tag must equal one of the Case labels
    ''' below. A Tag with no matching label ends the handler without doing anything.
    ''' </summary>
    Private Sub Toolbar_Click(sender As Object, e As EventArgs) Handles ToolStripBtnAnalytics.Click, _
        FreezeToolStripMenuItem.Click, FindToolStripMenuItem.Click, ReplaceToolStripMenuItem.Click, EditableToolStripMenuItem.Click, SplitToolStripMenuItem.Click, SaveDefaultColPosToolStripMenuItem.Click, _
        GetDefaultColPosToolStripMenuItem.Click, ToExcelToolStripMenuItem.Click, ToExcelWithHeaderToolStripMenuItem.Click, ToCSVToolStripMenuItem.Click, ToWordToolStripMenuItem.Click, ToHTMLToolStripMenuItem.Click, _
        ToPDFToolStripMenuItem.Click, AscendingToolStripMenuItem.Click, DescendingToolStripMenuItem.Click, SubTotalToolStripMenuItem.Click, ClearSubTotalToolStripMenuItem.Click, SUMRowToolStripMenuItem.Click, _
        SUMColumnToolStripMenuItem.Click, InsertRowToolStripMenuItem.Click, InsertColToolStripMenuItem.Click, RemoveRowToolStripMenuItem.Click, RemoveColToolStripMenuItem.Click, _
        MaxRowToolStripMenuItem.Click, MaxColumnToolStripMenuItem.Click, MinRowToolStripMenuItem.Click, MinColumnToolStripMenuItem.Click
        Dim Valu As Object
        Dim scol As Object
        Dim dcol As Object
        Dim flg As Object
        Dim srow As Object
        Dim drow As Object
        Dim ochart As Object
        Dim Ochart1 As MSChart20Lib.VtChChartType

        Dim TmpMenu As ToolStripMenuItem

        TmpMenu = CType(sender, ToolStripMenuItem)

        ' From here on, a failure inside any grid or export helper is skipped and the next
        ' statement runs, so a failed sort, save or export shows no message.
        On Error Resume Next

        Select Case TmpMenu.Tag
            Case "sdefcp"
                ' Stores the current column order under the window caption, with an empty setting
                ' name and a False flag. The "gdefcp" case reads it back with the same caption
                ' key.
                Call Sk_SaveReportDefColPos(MSHFlexGrid1.Parent.Parent.Parent.Text, MSHFlexGrid1, pms.G_Con, "", False)
            Case "gdefcp"
                Call Sk_GetReportDefColPos(MSHFlexGrid1.Parent.Parent.Parent.Text, MSHFlexGrid1, pms.G_Con)
            Case "EditGrid"
                If TmpMenu.Tag <> "" Then
                    ' The value returned by the show call is kept in Tag so that the hide branch
                    ' can pass it back to SK_HideGridEditWnd. The caption then flips to show the
                    ' next action.
                    TmpMenu.Tag = Sk_ShowGridEditWnd(MSHFlexGrid1, 0) 'Editable
                    TmpMenu.Text = "Noneditable"
                Else
                    Call SK_HideGridEditWnd(TmpMenu.Tag) 'NonEditable
                    TmpMenu.Tag = 0
                    TmpMenu.Text = "Editable"
                End If
            Case "SplitGrid"
                If TmpMenu.Tag <> "" Then
                    ' The split window follows the same pattern as the edit window: the show
                    ' call's result goes into Tag for the later hide call, and Tag is reset to 0
                    ' after hiding.
                    TmpMenu.Tag = SK_ShowSplitWnd(MSHFlexGrid1, Nothing, 0) 'No-Split
                    TmpMenu.Text = "Unsplit"
                Else
                    Call SK_HideSplitWnd(TmpMenu.Tag) 'Split
                    TmpMenu.Tag = 0
                    TmpMenu.Text = "Split"
                End If
            Case "FreezeGrid"
                ' The freeze state lives only in the menu caption. A caption of "Unfreeze" means
                ' the grid is frozen, and each helper returns the caption to use for the next
                ' click.
                If TmpMenu.Text = "Unfreeze" Then
                    TmpMenu.Text = Sk_UnFreezGridWnd(MSHFlexGrid1) 'freez
                Else
                    TmpMenu.Text = Sk_FreezGridWnd(MSHFlexGrid1) 'freez
                End If
            Case "sortasc"
                ' Sorts on the current column. The third argument is 0 for ascending and 1 for
                ' descending, as in the "sortdesc" case.
                Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False) 'Ascending Sorting
            Case "sortdesc"
                Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 1, False) 'Descending Sorting
            Case "irow" 'Insert Row
                Call InsertRowK(MSHFlexGrid1, MSHFlexGrid1.Row, True, False, Nothing, 1)
            Case "icol" 'Insert Column
                Call InsertColK(MSHFlexGrid1, MSHFlexGrid1.Col, "New", Nothing, 1)
            Case "rrow" 'Remove Row
                Call RemoveRowK(MSHFlexGrid1, MSHFlexGrid1.Row, 1)
            Case "rcol" 'Remove Column
                Call RemoveColK(MSHFlexGrid1, MSHFlexGrid1.Col, 1)
            Case "stotal" 'subtotal_selection
                ' The selection result is kept in the shared common.s and passed on to SubTotalK.
                ' A result of "E" ends the handler before any sorting happens.
                Valu = S_Total_Selection(MSHFlexGrid1)
                common.s = Valu
                If common.s = "E" Or scol = False Then Exit Sub
                ' In both branches the grid is first sorted ascending on the current column, so
                ' equal values sit in adjacent rows before SubTotalK groups them. A single-row
                ' selection (Row = RowSel) passes Nothing as the last argument, while a multi-row
                ' selection passes 1.
                If flg = False Then
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, common.s, Nothing)
                        flg = True
                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, common.s, 1)
                        flg = True
                    End If
                Else
                    ' When a subtotal was already applied, DefaultDataInGridK restores the grid
                    ' data first, and the subtotal is then built again.
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        Call DefaultDataInGridK(MSHFlexGrid1)
                        flg = True
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, common.s, Nothing)
                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        ' Row and RowSel are saved before DefaultDataInGridK runs and put back
                        ' after it. This keeps the rebuilt subtotal on the range the user
                        ' selected.
                        srow = MSHFlexGrid1.Row
                        drow = MSHFlexGrid1.RowSel
                        Call DefaultDataInGridK(MSHFlexGrid1)
                        MSHFlexGrid1.Row = srow
                        MSHFlexGrid1.RowSel = drow
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, common.s, 1)
                        flg = True
                    End If
                End If
            Case "ctotal"
                ' The default grid data is restored only when flg records that a subtotal was
                ' applied.
                If flg = True Then
                    Call DefaultDataInGridK(MSHFlexGrid1)
                    flg = False
                End If
            Case "fsumr"
                ' The summary cases differ only in the function ("sum", "max", "min") and the
                ' direction ("ROW", "COLUMN"). The label texts and flags are the same in all six.
                selectedsummery(MSHFlexGrid1, "sum", "ROW", "Total", "R Total", True, True)
            Case "fsumc"
                selectedsummery(MSHFlexGrid1, "sum", "COLUMN", "Total", "R Total", True, True)
            Case "fmaxr"
                selectedsummery(MSHFlexGrid1, "max", "ROW", "Total", "R Total", True, True)
            Case "fmaxc"
                selectedsummery(MSHFlexGrid1, "max", "COLUMN", "Total", "R Total", True, True)
            Case "fminr"
                selectedsummery(MSHFlexGrid1, "min", "ROW", "Total", "R Total", True, True)
            Case "fminc"
                selectedsummery(MSHFlexGrid1, "min", "COLUMN", "Total", "R Total", True, True)
            Case "chart"
                ' The chart is drawn from the grid into MSChart1 on kfrmchart.
                Call ShowChartK(MSHFlexGrid1, kfrmchart.MSChart1, ochart, "CHART", True, True, False, "", False, 1, 4, 5)
            Case "excel"
                ' The Excel export and the CSV export below differ only in the sixth argument,
                ' which is True for CSV.
                Call CopyToExcel(MSHFlexGrid1, 2, 1, Nothing, Me, False, "", False, "", False)
            Case "CSV"
                Call CopyToExcel(MSHFlexGrid1, 2, 1, Nothing, Me, True, "", False, "", False)
            Case "analytics"
                OpenAnalyticsPreview()
            Case "wexcel"
                ' Differs from the "excel" case only in the final argument, which is True for the
                ' header variant.
                modexcel.CopyToExcel(MSHFlexGrid1, 2, 1, Nothing, Me, False, "", False, "", True)
            Case "word"
                Call modexcel.ExportToWord(MSHFlexGrid1)
            Case "html"
                Call modexcel.ExportToHTMLK(MSHFlexGrid1)
            Case "pdf"
                ' The formatted "_P" report file in the startup folder is used when it exists,
                ' otherwise the plain template is used. The title comes from Label3, with "&&"
                ' turned back into "&" because label text doubles an ampersand to show it
                ' literally.
                If System.IO.File.Exists(Application.StartupPath & "\grid_WithFormat_P.rpt") Then
                    JK_ExportToPDF("grid_WithFormat_P.rpt", Me.MSHFlexGrid1, Me.Label3.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
                Else
                    JK_ExportToPDF("grid_WithFormat.rpt", Me.MSHFlexGrid1, Me.Label3.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
                End If
            Case "find"
                ' The find dialog takes its target grid from kfrmToolBar.KGrid, so the grid is set
                ' before ShowDialog opens the dialog modally.
                kfrmToolBar.KGrid = MSHFlexGrid1
                kfrmfind.ShowDialog()
            Case "findnext"
                Call Sk_ShowReplaceWindow(MSHFlexGrid1)
        End Select
    End Sub
    Private Sub BtnAnalytics_Click(sender As Object, e As EventArgs) Handles BtnAnalytics.Click
        OpenAnalyticsPreview()
    End Sub

    ''' <summary>
    ''' Both the analytics button and the toolbar's "analytics" case come here, so they open the
    ''' same preview.
    ''' </summary>
    Private Sub OpenAnalyticsPreview()
        AnalyticsController.OpenCurrentAnalytics()
    End Sub

    ''' <summary>
    ''' Close and Exit both run the same closing logic in Command1_Click. Any error it raises is
    ''' ignored.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click, ToolStripBtnExit.Click
        On Error Resume Next
        Call Command1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The grid counts as empty when it has no rows or its top-left cell is blank. In that case a
    ''' message is shown and nothing is saved.
    ''' </summary>
    Private Sub MenuOverwriteSetting_Click(sender As Object, e As EventArgs) Handles MenuOverwriteSetting.Click
        Dim ofrmname As Object
        ofrmname = MSHFlexGrid1.Parent.Parent.Parent.Text
        If MSHFlexGrid1.Rows > 0 Then
            If MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If


        ' Overwrites the layout saved under the name typed or chosen in ComboSavedBox, then clears
        ' the box.
        Call Sk_SaveReportDefColPos(ofrmname, MSHFlexGrid1, pms.G_Con, ComboSavedBox.Text, False)
        ComboSavedBox.Text = ""
    End Sub


    Private Sub ComboSavedBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSavedBox.SelectedIndexChanged
        On Error Resume Next
        ' Overwrite stays disabled only while the first entry (index 0) is selected. Any other
        ' index, including -1 for no selection, enables it.
        If ComboSavedBox.SelectedIndex = 0 Then
            MenuOverwriteSetting.Enabled = False
        Else
            MenuOverwriteSetting.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same empty-grid check as the overwrite handler. It saves under the
    ''' ColReportSavedBox name with the flag set to True, then refreshes the settings board.
    ''' </summary>
    Private Sub MenuSaveMakeDefaultSetting_Click(sender As Object, e As EventArgs) Handles MenuSaveMakeDefaultSetting.Click
        On Error Resume Next
        Dim ofrmname As Object
        ofrmname = MSHFlexGrid1.Parent.Parent.Parent.Text
        If MSHFlexGrid1.Rows > 0 Then
            If MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Dim chartform11 As Object
        Call Sk_SaveReportDefColPos(ofrmname, Me.MSHFlexGrid1, pms.G_Con, ColReportSavedBox.Text, True)
        ' When NewWinFlag is positive, chartform11 is passed as the board's host; otherwise this
        ' form is passed. IIf evaluates both arguments before it chooses.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, chartform11, Me), 0)
    End Sub


    ''' <summary>
    ''' Opens the bill-wise sale register only if the Report_Rpt folder exists under WArea.
    ''' Otherwise it asks the user to create the folder and copy the report files into it.
    ''' </summary>
    Sub SaleRegisterBillWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleRegisterBillWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim chartform11 As Object
        Dim strReportFolder As String = String.Empty
        Dim sys As String = String.Empty

        strReportFolder = WArea & "\Report_Rpt"

        If Not System.IO.Directory.Exists(strReportFolder) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File", MsgBoxStyle.OkOnly)
            Exit Sub
        End If


        Call ar_SaleRptRegisterBillWise()
        ' The local dt1 and dt2 are copied into cdt1 and cdt2 after the report runs, and the
        ' settings board is then refreshed the same way as in the save-default handler.
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, chartform11, Me), 0)
    End Sub
End Class
