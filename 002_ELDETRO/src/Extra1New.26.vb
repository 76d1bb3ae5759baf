' Handles the report grid's menu and toolbar commands for a form that shows reports in a flex
' grid, along with the menus that save column layouts and open specific report previews. One
' shared handler reads the clicked item's Tag string and passes MSHFlexGrid1 to grid helpers for
' sorting, row and column edits, subtotals, summaries, charting, export and find. Saved column
' layouts are keyed on the text of the grid's third ancestor control. The save commands first
' require a displayed report, meaning rows exist and cell (0,0) is not empty. Each report preview
' handler runs its preview routine and then calls JK_SettingDisplayBoard, choosing the target from
' NewWinFlag.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports pms1.ESKDESK
Imports VB = Microsoft.VisualBasic
Imports PmsSmEss
Imports Microsoft.VisualBasic.Devices
Imports PmsEssac

Partial Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' One handler serves every listed menu item and branches on the item's Tag, so a new command
    ''' needs both a Handles entry and a matching Tag string. With On Error Resume Next, a failing
    ''' helper call is skipped and execution carries on, so no error ever reaches the user.
    ''' </summary>
    Private Sub Toolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescendingToolStripMenuItem.Click, SaveDefaultColPosToolStripMenuItem.Click, GetDefaultColPosToolStripMenuItem.Click, EditableToolStripMenuItem.Click, SplitToolStripMenuItem.Click, FreezeToolStripMenuItem.Click, InsertRowToolStripMenuItem.Click, InsertColToolStripMenuItem.Click, RemoveRowToolStripMenuItem.Click, RemoveColToolStripMenuItem.Click, SubTotalToolStripMenuItem.Click, ClearSubTotalToolStripMenuItem.Click, SUMRowToolStripMenuItem.Click, SUMColumnToolStripMenuItem.Click, MaxRowToolStripMenuItem.Click, MaxColumnToolStripMenuItem.Click, MinColumnToolStripMenuItem.Click, ToWordToolStripMenuItem.Click, ToHTMLToolStripMenuItem.Click, ToPDFToolStripMenuItem.Click, ToExcelToolStripMenuItem.Click, FindToolStripMenuItem.Click, ReplaceToolStripMenuItem.Click, AscendingToolStripMenuItem.Click, MinRowToolStripMenuItem.Click
        Dim Currentrow, CurrentColoumn, Total, SaveCurrentrow, SaveCurrentColoumn, itm As Object
        Dim G_chart_Type As Object
        Dim SubtotalFlag As Object
        ' The sender is cast to ToolStripMenuItem, so only menu items are expected as senders.
        Dim MenuItem As ToolStripItem = CType(sender, ToolStripMenuItem)

        On Error Resume Next

        Select Case MenuItem.Tag

            ' Stores the column positions under the title of the grid's third ancestor with an
            ' empty setting name and False as the flag; the named saves further down pass a name
            ' instead.
            Case "sdefcp"
                Sk_SaveReportDefColPos(Me.MSHFlexGrid1.Parent.Parent.Parent.Text, Me.MSHFlexGrid1, G_Con, "", False)

            Case "gdefcp"
                Sk_GetReportDefColPos(Me.MSHFlexGrid1.Parent.Parent.Parent.Text, Me.MSHFlexGrid1, G_Con)

            ' The value returned by Sk_ShowGridEditWnd is kept in the item's Tag, and the caption
            ' switches to the opposite action; the hide branch passes that stored Tag back to
            ' SK_HideGridEditWnd.
            Case "EditGrid"
                If MenuItem.Tag() <> "" Then
                    MenuItem.Tag = Sk_ShowGridEditWnd(MSHFlexGrid1, 0)
                    MenuItem.Text = "Noneditable"
                Else
                    SK_HideGridEditWnd(MenuItem.Tag)
                    MenuItem.Tag = 0
                    MenuItem.Text = "Editable"
                End If

            ' Works like the edit toggle: the split window's return value is kept in the Tag and
            ' later given to SK_HideSplitWnd.
            Case "SplitGrid"
                If MenuItem.Tag() <> "" Then
                    MenuItem.Tag = SK_ShowSplitWnd(Me.MSHFlexGrid1, Nothing, 0)
                    MenuItem.Text = "Unsplit"
                Else
                    SK_HideSplitWnd(MenuItem.Tag)
                    MenuItem.Tag = 0
                    MenuItem.Text = "Split"
                End If

            ' Freeze state is tracked by the caption, not the Tag, and each helper returns the
            ' caption to show next.
            Case "FreezeGrid"
                If MenuItem.Text = "Unfreeze" Then
                    MenuItem.Text = Sk_UnFreezGridWnd(MSHFlexGrid1)
                Else
                    MenuItem.Text = Sk_FreezGridWnd(MSHFlexGrid1)
                End If

            ' The third argument sets the direction, 0 here and 1 for "sortdesc", and both sort on
            ' the grid's current column.
            Case "sortasc"
                SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)

            Case "sortdesc"
                SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 1, False)

            ' Inserts and removals act at the grid's current Row or Col.
            Case "irow"
                InsertRowK(MSHFlexGrid1, MSHFlexGrid1.Row, True, False, Nothing, 1)

            Case "icol"
                InsertColK(MSHFlexGrid1, MSHFlexGrid1.Col, "New", Nothing, 1)

            Case "rrow"
                RemoveRowK(MSHFlexGrid1, MSHFlexGrid1.Row, 1)
            Case "rcol"
                RemoveColK(MSHFlexGrid1, MSHFlexGrid1.Col, 1)
            Case "stotal"
                ' S_Total_Selection's result becomes s, and a result of "E" ends the command
                ' without changing the grid.
                itm = S_Total_Selection(MSHFlexGrid1)
                s = itm

                If s = "E" Or Total = False Then
                    Exit Sub
                End If
                If SubtotalFlag = False Then
                    ' A single-row selection (Row = RowSel) passes Nothing as SubTotalK's last
                    ' argument, and a multi-row selection passes 1. In both cases the grid is
                    ' sorted ascending on the current column before SubTotalK runs on that column.
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)

                        SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, Nothing)

                        SubtotalFlag = True
                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)

                        SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, 1)

                        SubtotalFlag = True
                    End If
                Else
                    ' When subtotals are already flagged, DefaultDataInGridK runs first to reset
                    ' the grid, and then the subtotal is rebuilt.
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        DefaultDataInGridK(MSHFlexGrid1)
                        SubtotalFlag = True
                        SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)

                        SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, Nothing)

                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        ' Row and RowSel are saved before DefaultDataInGridK and put back after
                        ' it, so the rebuilt subtotal uses the same multi-row selection.
                        SaveCurrentrow = MSHFlexGrid1.Row
                        SaveCurrentColoumn = MSHFlexGrid1.RowSel
                        DefaultDataInGridK(MSHFlexGrid1)
                        MSHFlexGrid1.Row = SaveCurrentrow
                        MSHFlexGrid1.RowSel = SaveCurrentColoumn
                        SortK(MSHFlexGrid1, MSHFlexGrid1, 0, False)

                        SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, 1)

                        SubtotalFlag = True
                    End If

                End If

            Case "ctotal"
                ' DefaultDataInGridK is called to clear subtotals only when SubtotalFlag is True.
                If SubtotalFlag = True Then
                    DefaultDataInGridK(MSHFlexGrid1)
                    SubtotalFlag = False
                End If

            Case "fsumr"
                ' The six summary commands differ only in the function ("sum", "max" or "min") and
                ' the direction ("ROW" or "COLUMN"); labels and flags are the same.
                SelectedSummery(MSHFlexGrid1, "sum", "ROW", "Total", "R Total", True, True)

            Case "fsumc"
                SelectedSummery(MSHFlexGrid1, "sum", "COLUMN", "Total", "R Total", True, True)

            Case "fmaxr"
                SelectedSummery(MSHFlexGrid1, "max", "ROW", "Total", "R Total", True, True)

            Case "fmaxc"
                SelectedSummery(MSHFlexGrid1, "max", "COLUMN", "Total", "R Total", True, True)

            Case "fminr"
                SelectedSummery(MSHFlexGrid1, "min", "ROW", "Total", "R Total", True, True)

            Case "fminc"
                SelectedSummery(MSHFlexGrid1, "min", "COLUMN", "Total", "R Total", True, True)

            Case "chart"

                ' Draws the grid into kfrmchart's MSChart1, using G_chart_Type for the chart type.
                ShowChartK(MSHFlexGrid1, kfrmchart.MSChart1, G_chart_Type, "CHART", True, True, False, "", False, 1, 4, 5)


            Case "excel"

                ' The Excel export passes this form as one of its arguments.
                CopyToExcel(MSHFlexGrid1, 2, 1, Nothing, Me, False, "", False, "", False)

            Case "word"
                ExportToWord(MSHFlexGrid1)

            Case "html"

                ExportToHTMLK(MSHFlexGrid1)

            Case "pdf"
                ' Exports through the grid_WithFormat.rpt layout with Label3's text as the title;
                ' "&&" is turned back into "&" because a label shows "&&" as a single ampersand.
                JK_ExportToPDF("grid_WithFormat.rpt", MSHFlexGrid1, Label3.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
            Case "find"
                ' The find dialog takes its target grid from kfrmToolBar.KGrid, so that must be
                ' set before ShowDialog.
                kfrmToolBar.KGrid = MSHFlexGrid1
                kfrmfind.ShowDialog()

            Case "findnext"
                ' The "findnext" tag opens the replace window for the grid.
                Sk_ShowReplaceWindow(MSHFlexGrid1)

        End Select

    End Sub

    Private Sub ToolStripBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnClose.Click
        On Error Resume Next
        ' Hides the right tool strip panel and adds its width to the grid so the grid fills the
        ' freed space.
        Me.ToolStripContainer1.RightToolStripPanel.Visible = False
        Me.MSHFlexGrid1.Width += ToolBar.Width
    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnExit.Click
        On Error Resume Next
        ' The exit button reuses Command1_Click with the same sender and arguments.
        Call Command1_Click(sender, e)
    End Sub



    Private Sub MenuOverwriteSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOverwriteSetting.Click
        Dim ColSet As Object
        ColSet = Me.MSHFlexGrid1.Parent.Parent.Parent.Text
        ' No report is taken as displayed when the grid has no rows or cell (0,0) is empty; either
        ' case shows a message and saves nothing.
        If Me.MSHFlexGrid1.Rows > 0 Then
            If Me.MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        '************************************Setting Saving Code Start*******************************************************
        Sk_SaveReportDefColPos(ColSet, MSHFlexGrid1, G_Con, ComboSavedBox.Text, False)
        '******************************************************End*********************************************************
        ComboSavedBox.Text = ""

    End Sub
    Private Sub ComboSavedBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSavedBox.SelectedIndexChanged
        On Error Resume Next

        ' Index 0 disables overwriting and any other selection enables it, so the first entry can
        ' never be overwritten through this menu.
        If ComboSavedBox.SelectedIndex = 0 Then
            MenuOverwriteSetting.Enabled = False
        Else
            MenuOverwriteSetting.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Uses the same guard as the overwrite command, but takes the name from ColReportSavedBox and
    ''' passes True as the final flag, then calls JK_SettingDisplayBoard.
    ''' </summary>
    Private Sub MenuSaveMakeDefaultSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveMakeDefaultSetting.Click
        On Error Resume Next
        Dim ColSet As Object
        ColSet = Me.MSHFlexGrid1.Parent.Parent.Parent.Text

        If Me.MSHFlexGrid1.Rows > 0 Then
            If MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If

        '************************************Setting Saving Code Start*******************************************************
        Sk_SaveReportDefColPos(ColSet, Me.MSHFlexGrid1, G_Con, ColReportSavedBox.Text, True)
        Dim MyWind As Object
        ' IIf passes this form when NewWinFlag is zero or less, and passes MyWind otherwise.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MyWind, Me), 0)
    End Sub

    Public Sub SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        Dim d1 As Date
        Dim d2 As Date
        d1 = cdt1
        d2 = cdt2

        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        ' The Report_Rpt folder under WArea must exist, or the preview is cancelled with a
        ' message.
        If fs.FolderExists(WArea & "\Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' temp333 is emptied and given one row with dinteger 1 before MR_MonthlyExpensePreview
        ' runs, so the preview sees exactly that single value.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        RG_PrintFunction.MR_MonthlyExpensePreview()
    End Sub

    Public Sub VehicleWisePartyWiseOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VehicleWisePartyWiseOrderToolStripMenuItem.Click

        On Error Resume Next

        ' Runs the factory order preview, then hands the display to JK_SettingDisplayBoard as the
        ' other report handlers do.
        RG_FactoryOrderPreview()
        Dim MyWind As Object
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MyWind, Me), 0)

    End Sub


    Public Sub PartyOrderSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyOrderSummaryToolStripMenuItem.Click

        On Error Resume Next
        ' Opens the party order preview and then follows the same display step.
        RG_PartyOrderPreview()

        Dim MyWind As Object
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MyWind, Me), 0)

    End Sub


    Public Sub PartyWebOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyWebOrderToolStripMenuItem.Click

        On Error Resume Next

        ' Opens the party web order preview and then follows the same display step.
        RG_PartyWebOrderPreview()
        Dim MyWind As Object
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MyWind, Me), 0)

    End Sub


    Public Sub FactoryWiseProductOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FactoryWiseProductOrderToolStripMenuItem.Click

        On Error Resume Next
        ' Opens the product order preview and then follows the same display step.
        RG_ProductOrderPreview()
        Dim MyWind As Object
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MyWind, Me), 0)

    End Sub

End Class
