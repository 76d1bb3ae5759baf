' Handles the keyboard and button events of a report-display form. Pressing Enter in one of the
' three combo boxes clears the grid and branches on the menu number in pms.Menu_Renamed. Depending
' on that number, it reveals a follow-up combo or list, runs a menu-specific routine, or tabs
' onward. After Enter in Combo1 or Combo2, the typed text, the UseDate1–UseDate2 range and an
' action tag are recorded through PmsMemoryIntegration, under a key that
' PmsMemoryReportOpeningPath builds from the menu number and Label3's title;
' PmsMemoryRestoreReportDates reads a saved range back. Other handlers close the form while
' unwinding a drill-down stack, open a print dialog, sort the grid, and map function keys to
' export, posting and column-layout actions.
Imports DateFormatDll
Imports Kbmodcommonforall
Imports DorlelioWModule
Imports ELDETRO.PmsMemoryIntegration

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    ''' <summary>
    ''' Stores the checked items of a list as one string joined by character 31, under the key
    ''' "checked-list-1" for List1 and "checked-list-2" for any other list. For example, checking
    ''' "A" and "B" stores "A" &amp; ChrW(31) &amp; "B", and checking nothing stores an empty
    ''' string.
    ''' </summary>
    Private Sub PmsMemoryRememberCheckedList(target As CheckedListBox)
        On Error Resume Next
        ' Nothing is recorded while the suppression depth is nonzero; PmsMemoryRememberReportDates
        ' uses the same gate.
        If PmsMemoryIntegration.PmsMemorySuppressCaptureDepth <> 0 Then Return
        Dim values = New System.Collections.Generic.List(Of String)()
        For Each item In target.CheckedItems
            values.Add(Convert.ToString(item))
        Next
        Dim key = If(target Is List1, "checked-list-1", "checked-list-2")
        PmsMemoryIntegration.RememberSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), PmsMemoryReportOpeningPath(), key, String.Join(ChrW(31), values.ToArray()))
    End Sub
    ''' <summary>
    ''' Saves the date range only when both text boxes parse as dates and the To date is not earlier
    ''' than the From date. Times are dropped with .Date, so two readings of the same day compare as
    ''' equal.
    ''' </summary>
    Private Sub PmsMemoryRememberReportDates(openingPath As String)
        On Error Resume Next
        If PmsMemoryIntegration.PmsMemorySuppressCaptureDepth <> 0 Then Return
        If Not IsDate(UseDate1.Text) OrElse Not IsDate(UseDate2.Text) Then Return
        Dim fromDate = CDate(UseDate1.Text).Date
        Dim toDate = CDate(UseDate2.Text).Date
        If toDate < fromDate Then Return
        PmsMemoryIntegration.RememberDateRange(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, fromDate, toDate)
    End Sub
    ''' <summary>
    ''' Restores a saved range for this opening path and writes it to both the text boxes and
    ''' pms.cdt1/pms.cdt2. Each end is first forced into the yearfrom–yearto span of
    ''' pms.Mytable1000. For example, a saved range lying wholly after yearto becomes yearto to
    ''' yearto.
    ''' </summary>
    Private Sub PmsMemoryRestoreReportDates(openingPath As String)
        On Error Resume Next
        Dim fromDate As Date, toDate As Date
        Dim sourceOpeningPath = String.Empty
        If Not PmsMemoryIntegration.TryRestoreDateRange(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, fromDate, toDate, sourceOpeningPath) Then Return
        Dim minimumAllowed = CDate(pms.Mytable1000.Fields("yearfrom").Value).Date
        Dim maximumAllowed = CDate(pms.Mytable1000.Fields("yearto").Value).Date
        If fromDate < minimumAllowed Then fromDate = minimumAllowed
        If fromDate > maximumAllowed Then fromDate = maximumAllowed
        If toDate < minimumAllowed Then toDate = minimumAllowed
        If toDate > maximumAllowed Then toDate = maximumAllowed
        ' Both ends are clamped independently, so a reversed pair can still result; it is
        ' collapsed to the single day fromDate.
        If toDate < fromDate Then toDate = fromDate
        UseDate1.Text = Format(fromDate, "dd/MM/yyyy")
        UseDate2.Text = Format(toDate, "dd/MM/yyyy")
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
    End Sub
    ''' <summary>
    ''' Builds the memory key "pmsdisplayNew|Menu:&lt;menu number&gt;|&lt;title&gt;". The title is
    ''' Label3 with each CR and each LF turned into a space, then trimmed, cut to 120 characters,
    ''' and set to "Untitled" if empty. For example, menu 1111 with the title "Sales" CR LF
    ''' "Register" gives "pmsdisplayNew|Menu:1111|Sales  Register", with two spaces.
    ''' </summary>
    Private Function PmsMemoryReportOpeningPath() As String
        On Error Resume Next
        Dim reportTitle = Convert.ToString(Label3.Text).Replace(ChrW(13), " ").Replace(ChrW(10), " ").Trim()
        If reportTitle.Length > 120 Then reportTitle = reportTitle.Substring(0, 120)
        If reportTitle = String.Empty Then reportTitle = "Untitled"
        Return "pmsdisplayNew|Menu:" & Convert.ToString(pms.Menu_Renamed) & "|" & reportTitle
    End Function

    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim dorlelioMemoryOpeningPath = String.Empty
        On Error Resume Next
        If KeyAscii = 13 Then
            ' The key is taken before the Select runs, because several branches below change
            ' pms.Menu_Renamed (9901 becomes 8881, for example), which would otherwise change the
            ' key under which this Enter is recorded.
            dorlelioMemoryOpeningPath = PmsMemoryReportOpeningPath()
            Form11Clear()
            MSHFlexGrid1.ClearStructure()
            ' The grid is reset to 2 rows and 2 columns, so the focus step after the Select
            ' normally finds a row 1 to land on.
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Cols = 2
            ' VB Case blocks do not fall through. The long runs of empty labels do nothing:
            ' ConvMulPurchaseSinInv runs only for -1168, Combo2 is shown only for -9999, and Tab
            ' is sent only for menu numbers with no label at all.
            Select Case pms.Menu_Renamed
                Case 11498
                Case 1111
                Case 1112
                Case 1113
                Case 1115
                Case 1129
                Case 1133
                Case 1134
                Case 1135
                Case 1137
                Case 1141
                Case 1142
                Case 1143
                Case 1145
                Case 1148
                Case 1151
                Case 1152
                Case 1153
                Case 1154
                Case 1155
                Case 1156
                Case 1158
                Case 1160
                Case 1161
                Case 1166
                Case 1171
                Case 1172
                Case 1173
                Case -1173
                Case 1176
                Case 1181
                Case 22282
                Case 11811
                Case 11609
                Case 11616
                Case 1182
                Case 1184
                Case 1185
                Case 1186
                Case 1195
                Case 1196
                Case -1167
                Case -1168
                    Dim frm As Object = Me
                    ConvMulPurchaseSinInv(frm)
                ' 9901, 9902 and 9905 show Combo2 and switch the menu to 8881, 8882 and 8885,
                ' which Combo2's handler treats as handled. The GoTo skips the grid focus so that
                ' Combo2 keeps the focus.
                Case 9901
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8881
                    GoTo SkipGridFocus
                Case 9902
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8882
                    GoTo SkipGridFocus
                Case 9903
                    MsgBox("Under Developmenet")
                    GoTo SkipGridFocus
                Case 9904
                Case 9905
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8885
                    GoTo SkipGridFocus
                Case 1188
                Case 1191
                Case 1192
                Case 1193
                Case 706
                Case 7041
                Case 8601
                Case 9600
                Case 9700
                Case 9601
                Case 9602
                Case 9604
                Case 2065
                Case 20522
                Case 321
                Case 322
                Case 323
                Case 2072
                Case 2071
                Case 2110
                Case 2111
                Case -9995
                Case -9996
                Case -9997
                Case -9998
                Case -9999
                    Combo2.Visible = True
                    Combo2.Focus()
                Case -1157
                Case -1158
                Case -1159
                Case -1160
                Case -1161
                Case -2999
                Case -3012
                Case -3014
                Case -4001
                Case Else
                    SendKeys.Send("{Tab}")
            End Select

            ' Unless a branch shrank the grid, this puts the cursor on row 1, column 0 and gives
            ' the grid the focus.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Focus()
            End If
        End If
SkipGridFocus:
        ' Reached on every Enter, including the GoTo jumps, so each Enter records the selection,
        ' the dates and the action. Recording is skipped while PmsMemoryApplyingSelection is set.
        If KeyAscii = 13 AndAlso Not PmsMemoryApplyingSelection Then
            PmsMemoryIntegration.RememberSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), dorlelioMemoryOpeningPath, "primary-selection", Combo1.Text)
            PmsMemoryRememberReportDates(dorlelioMemoryOpeningPath)
            PmsMemoryIntegration.RememberAction(PmsMemoryIntegration.PmsMemoryCurrentCaption(), dorlelioMemoryOpeningPath, "combo1-enter")
        End If
        ' The key character is written back unchanged; the keystroke is marked handled only when
        ' KeyAscii is 0.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors Combo1's handler, but resets only the grid rows and records under
    ''' "secondary-selection" and "combo2-enter".
    ''' </summary>
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim dorlelioMemoryOpeningPath = String.Empty
        On Error Resume Next
        If KeyAscii = 13 Then
            dorlelioMemoryOpeningPath = PmsMemoryReportOpeningPath()
            Form11Clear()
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            Select Case pms.Menu_Renamed
                Case 15555
                    Combo2.Visible = False
                ' When Combo2 is blank after trimming, List1 is opened for the user to pick from;
                ' non-blank text does nothing more here.
                Case -9999 'Item Wise Debit & Credit Note
                    If Len(LTrim(RTrim(Combo2.Text))) = 0 Then
                        List1.Visible = True
                        List1.Focus()
                    Else
                    End If
                ' These menu numbers, including those set by Combo1 for 9901/9902/9905, keep the
                ' focus in Combo2; any other number tabs onward.
                Case 8881
                Case 8882
                Case 8884
                Case 8885
                Case -4001
                Case Else
                    SendKeys.Send("{Tab}")
            End Select
        End If
        If KeyAscii = 13 AndAlso Not PmsMemoryApplyingSelection Then
            PmsMemoryIntegration.RememberSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), dorlelioMemoryOpeningPath, "secondary-selection", Combo2.Text)
            PmsMemoryRememberReportDates(dorlelioMemoryOpeningPath)
            PmsMemoryIntegration.RememberAction(PmsMemoryIntegration.PmsMemoryCurrentCaption(), dorlelioMemoryOpeningPath, "combo2-enter")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same clear-and-branch pattern, with no memory recording; only menu -4001 keeps the focus
    ''' here instead of sending Tab.
    ''' </summary>
    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            Form11Clear()
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            Select Case pms.Menu_Renamed
                Case -4001
                Case Else
                    SendKeys.Send("{Tab}")
            End Select

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Closes the form, or steps back one drill-down level. For example, with drildownvar set,
    ''' upstackmodify off, a DispStack of 2 and a top record other than "Ledger ", DispStack becomes
    ''' 1 and quitflg is set, so the form stays hidden rather than closed. From a DispStack of 1 it
    ''' becomes 0, drildownvar is cleared and the form closes with MenuDisp set to 0.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim s As New Text.StringBuilder
        s.Append("Closing 1" & vbCrLf)
        Dim quitflg As Boolean = False
        Dim upstackref As Boolean = False
        If pms.drildownvar Then
            s.Append("Closing 2" & vbCrLf)
            Me.Hide()
            ' Lets the hide take effect on screen before the stack work runs.
            System.Windows.Forms.Application.DoEvents()
            If pms.upstackmodify And pms.DispStack > 0 Then
                s.Append("Closing 3" & vbCrLf)
                ' A top stack entry titled exactly "Ledger ", with its trailing space, closes the
                ' form at once.
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then
                    Combo1.Visible = False
                    Me.Close()
                    pms.MenuDisp = 0
                End If
                ' When the stack is reloaded, upstackref keeps the form from being closed by the
                ' check that follows.
                upstackref = PmsUtl.UpLoadStack
            Else
                s.Append("Closing 4" & vbCrLf)
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then
                    Combo1.Visible = False
                    Me.Close()
                    pms.MenuDisp = 0
                    Exit Sub
                End If
                s.Append("Closing 5" & vbCrLf)
                ' The decrement runs whenever DispStack is zero or more, so a stack at 0 becomes
                ' -1.
                If Not pms.DispStack < 0 Then
                    pms.DispStack = pms.DispStack - 1
                End If
                upstackref = False
            End If
            If pms.DispStack <= 0 And upstackref = False Then
                s.Append("Closing 6" & vbCrLf)
                pms.drildownvar = False
                quitflg = False
            End If
            s.Append("Closing 7" & vbCrLf)
            If pms.DispStack > 0 Then
                quitflg = True
            End If
        End If
        s.Append("Closing 8" & vbCrLf)
        If quitflg = False And pms.drildownvar = False Then
            s.Append("Closing 8-1" & vbCrLf)
            Combo1.Visible = False
            s.Append("Closing 9" & vbCrLf)
            s.Clear()
            pms.MenuDisp = 0
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Embeds a PrintDialog as a non-top-level child of the content panel. It returns early if one
    ''' is already there, so only one is shown at a time. The dialog gets the grid, the title label
    ''' and the current Row/RowSel.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripBtnPrint.Click
        On Error Resume Next
        If ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog)().Any() Then
            Return
        End If
        pms.MenuDisp = 100
        Dim Row, RowSel As Integer
        Row = CInt(MSHFlexGrid1.Row)
        RowSel = CInt(MSHFlexGrid1.RowSel)

        Dim printForm As New PrintDialog
        printForm.lblRK = Me.Label3
        printForm.PTempFormforPrint = Me.MSHFlexGrid1
        ' The tag comes from pms.PTempFormforPrint, which the F12 path sets to this form, not from
        ' Me.
        printForm.Tag = pms.PTempFormforPrint.Handle.ToInt32.ToString
        printForm.Label14.Text = Row
        printForm.Label15.Text = RowSel
        printForm.lblTitle.Text = Me.Label3.Text
        printForm.TopLevel = False
        printForm.TopMost = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(printForm)
        printForm.BringToFront()
        printForm.Show()
    End Sub

    ''' <summary>
    ''' Shows the right tool panel and narrows the grid by the toolbar's width. The visibility check
    ''' keeps the width from being subtracted twice.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next

        If ToolStripContainer1.RightToolStripPanel.Visible = False Then
            MSHFlexGrid1.Width = MSHFlexGrid1.Width - ToolBar.Width
            Label3.Width = MSHFlexGrid1.Width
            ToolStripContainer1.RightToolStripPanel.Visible = True
            MSHFlexGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picks a sort code from the current column's alignment: alignment 7 gives 3 or 4, any other
    ''' alignment gives 5 or 6, with OptionButton1 or OptionButton2 choosing between the pair.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim colt As Object, sort As Short
        colt = MSHFlexGrid1.ColAlignment(MSHFlexGrid1.Col)
        ' With only one row selected, the selection is stretched to Rows - 3, so the sort covers a
        ' range of rows rather than one.
        If MSHFlexGrid1.RowSel = MSHFlexGrid1.Row Then
            MSHFlexGrid1.RowSel = MSHFlexGrid1.Rows - 3
        End If

        If colt = 7 Then
            If OptionButton1.Checked Then
                sort = 3
            ElseIf OptionButton2.Checked Then
                sort = 4
            End If
        Else
            If OptionButton1.Checked Then
                sort = 5
            ElseIf OptionButton2.Checked Then
                sort = 6
            End If
        End If

        MSHFlexGrid1.Sort = sort
    End Sub

    ''' <summary>
    ''' Maps keys to actions in order. Ctrl+Shift+A is tested before the other Ctrl combinations,
    ''' and Shift+F4 before plain F4, so the more specific combination wins.
    ''' </summary>
    Private Sub Form11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        If eventArgs.Control AndAlso eventArgs.Shift AndAlso eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            BtnAnalytics_Click(BtnAnalytics, System.EventArgs.Empty)
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            ' F12 uses the default PrintDialog instance and sets pms.PTempFormforPrint to this
            ' form, unlike the print button, which embeds a new dialog.
            pms.MenuDisp = 100
            Dim Row, RowSel As Object
            Row = MSHFlexGrid1.Row
            RowSel = MSHFlexGrid1.RowSel
            pms.PTempFormforPrint = Me
            My.Forms.PrintDialog.Show()
            My.Forms.PrintDialog.Label14.Text = Row
            My.Forms.PrintDialog.Label15.Text = RowSel
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            pms.MenuDisp = 100
            Dim rowCount As Integer = 0
            ' The variant with company details is used when the parameter table has a row named
            ' ExportToExcelWithCompanyInfo whose FieldValue1 is above 0; otherwise the plain
            ' export runs.
            Dim parameterRows As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='ExportToExcelWithCompanyInfo' AND FieldValue1>0", False, 0, False)
            rowCount = parameterRows.Length
            If rowCount = 0 Then
                DateFormatDll.Module1.ExportToExcel(MSHFlexGrid1)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(MSHFlexGrid1, pms.Mytable1000)
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            pms.Menu1500 = 1006
            LetterMasterLoad(Form1500)
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            PmsUtl.PostingInReport()
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            PmsUtl.UnPostingInReport()
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            'Ctrl+D
            If pms.Menu_Renamed = -9998 Or pms.Menu_Renamed = -9999 Then
                ' Ctrl+D opens List2 at its first item, but only for menus -9998 and -9999.
                List2.Visible = True
                List2.SelectedIndex = 0
                List2.Focus()
            End If
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            FrmCalc.ShowDialog()
        ElseIf (Not eventArgs.Shift) And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 sets cdt1 to yearfrom minus 1 and cdt2 to yearto plus 1, one step beyond each end
            ' of the span.
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value - 1
            pms.cdt2 = pms.Mytable1000.Fields("yearto").Value + 1
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' F3 saves the grid's column layout keyed by the form caption, and F4 loads it back.
            Sk_SaveReportDefColPos(Me.Text, Me.MSHFlexGrid1, pms.G_Con, "", False)
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            Sk_GetReportDefColPos(Me.Text, Me.MSHFlexGrid1, pms.G_Con)
        End If

        Exit Sub
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Class
