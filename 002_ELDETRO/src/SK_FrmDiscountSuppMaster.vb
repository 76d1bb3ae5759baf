' Runs a data-entry screen where a party picked in Text2 from accounts of type 2 is given discount
' rows keyed by product, company, group and tax plan, with the results listed in MSHFlexGrid1 and
' MSHFlexGrid2. Each lookup box is checked against a table through SK_Strvalidate and opens a
' multi-column selection window on Enter or double-click, and its Validating handler cancels focus
' changes while the entry fails that check. Changing Text2 resets Text1 and then clears and
' rereads earlier data, and any change to Text1 reloads both grids, so the grids follow the chosen
' party. Command1 and Command3 call the discount and product fill routines, while Enter or a
' double-click on a grid row calls the matching remove routine. Every handler except FormClosed
' starts with On Error Resume Next, so a failing statement is skipped and the next one runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class SK_FrmDiscountSuppMaster
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True for each new instance and is cleared after the first Load, so
    ''' ResizeSelectionFormjk runs only once per instance.
    ''' </summary>
    Dim AllowResize As Boolean = True

    ''' <summary>
    ''' Opens the party entry screen aimed at Text5. The window handles, pms.PartyCre and
    ''' pms.globalPartyCtr are all set before the menu handler is called, so they are already in
    ''' place when it runs. The Form16 combo text is set only after that handler returns. Text2 is
    ''' also removed from the tab order here.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        ' Reading My.Forms.Form16.Handle uses the default instance of Form16 and makes sure its
        ' window exists before both handles go to pms.ToChild.
        pms.ToChild(Me.Handle.ToInt32(), My.Forms.Form16.Handle.ToInt32())
        pms.PartyCre = 1
        Text2.TabStop = False
        pms.globalPartyCtr = Text5
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        ' My.Forms.Form16 is the same default instance whose handle was passed above, so the
        ' preset combo text lands on the form the menu handler works with.
        My.Forms.Form16.Combo2.Text = "COMPANY(Sundry Cre) 2"
    End Sub
    ''' <summary>
    ''' Each command button on this form turns Red while it has focus and Lime when focus leaves,
    ''' and the same Enter and Leave pair repeats for each button.
    ''' </summary>
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Opens the product entry screen aimed at Text19. pms.ProductCre and pms.globalPrdCtr are set
    ''' before the menu handler is invoked directly with a fresh EventArgs. Unlike the two party
    ''' buttons, it makes no pms.ToChild call.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = Text19
        pms.MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim GroupForm As SK_frmGroupmaster
        ' SK_MasterForm receives Text4 together with the default instance of the group form. A
        ' separate new instance is then created, raised and shown. Dropping the local reference
        ' afterwards does not close the form that is already shown.
        Call SK_MasterForm(Text4, My.Forms.SK_frmGroupmaster, 1)
        GroupForm = New SK_frmGroupmaster()
        GroupForm.BringToFront()
        GroupForm.Show()
        GroupForm = Nothing
    End Sub
    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        ' The flag is raised before the tax form is built, so it is already set when SK_MasterForm
        ' runs.
        pms.NewTaxNameCre = 1
        ' Declared As Object, so Combo4 is reached through late binding, which Option Strict Off
        ' permits. A member that cannot be resolved raises at run time, and On Error Resume Next
        ' skips that statement.
        Dim TaxForm As Object = New Form19()
        ' Combo4 is preset before SK_MasterForm receives the form, so the form arrives with
        ' PURCHASE already chosen.
        TaxForm.Combo4.Text = "PURCHASE"
        Call SK_MasterForm(Text14, TaxForm, 1)
        TaxForm = Nothing
    End Sub
    Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
        On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Repeats the Command5 sequence but binds Text2 as the target box, and it leaves Text2's tab
    ''' stop untouched.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        pms.ToChild(Me.Handle.ToInt32(), My.Forms.Form16.Handle.ToInt32())
        pms.PartyCre = 1
        pms.globalPartyCtr = Text2
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        My.Forms.Form16.Combo2.Text = "COMPANY(Sundry Cre) 2"
    End Sub
    ''' <summary>
    ''' Public so the discount fill can be started from outside a click. The PageDown handlers of
    ''' Text6, Text7, Text9, Text10 and Text14, and the Keys.Next handler of Text15, call it
    ''' directly.
    ''' </summary>
    Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        SK_FilldiscountsuppDetailGrid()
    End Sub

    ''' <summary>
    ''' Whenever focus lands on Command1 while Text14 is blank or holds only spaces, focus is sent
    ''' straight back to Text14, so the button cannot keep focus without a tax plan. Calling
    ''' Command1_Click directly, as the PageDown handlers do, never passes through this check.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
        If Trim(Text14.Text) = "" Then
            Text14.Focus()
        End If
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        ' Uses an OLE color value rather than a named color for the unfocused state.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Escape jumps into MSHFlexGrid1 at row 1, column 0, and only when the grid has at least one
    ''' row past row 0, which every grid handler here treats as the heading row. With Rows = 1,
    ''' nothing happens.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
            End If
        End If
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        ' Turning off AutoValidate first means the Validating handlers of the lookup boxes cannot
        ' cancel the close. Without this step, a box holding an unmatched entry would keep the
        ' form open.
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Close()
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Escape on Command2, and also on Command4, returns focus to the party box Text2, which
    ''' restarts the entry cycle.
    ''' </summary>
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Fills the second grid. MSHFlexGrid2's double-click and Enter key remove its rows through the
    ''' matching remove routine.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        SK_FillProdsuppDetailGrid()
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text2.Focus()
        End If
    End Sub
    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Form-level shortcuts: Alt+R or Alt+F3 closes through Command2_Click, so AutoValidate is
    ''' disabled first, and F1 shows help.
    ''' </summary>
    Private Sub SK_FrmDiscountSuppMaster_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If eventArgs.Alt And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            Command2_Click(Command2, New System.EventArgs())
        End If

        ' Not binds tighter than And, so this reads as (Not Control) And F1. Plain F1 opens help,
        ' while Ctrl+F1 is ignored here.
        If Not eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
    End Sub

    Private Sub SK_FrmDiscountSuppMaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' The character code is copied into a local Short. Whatever RejectValidate does with
        ' KeyAscii and Check1, this local copy is never written back to eventArgs.KeyChar, so the
        ' typed character is not changed by this handler.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call RejectValidate(KeyAscii, Check1)
    End Sub

    Private Sub SK_FrmDiscountSuppMaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize Then
            ' Runs only while AllowResize is True. The flag is cleared right after, so a second
            ' Load on the same instance skips the resize.
            Call ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        ' The grid layout is sized before either grid is filled, so both fills write into columns
        ' that are already set up.
        Call SA_ResizeGrid_ProdSupplier()
        Call Sk_GetdiscountsuppDetailGrid()
        Call Sk_GetProductsuppDetailGrid()
    End Sub

    Private Sub SK_FrmDiscountSuppMaster_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This handler has no On Error Resume Next, so an error raised while flushing the pending
        ' user log is not suppressed here.
        SK_ModDiscountSuppMaster.FlushPendingSupplierDiscountUserLog()
    End Sub
    ''' <summary>
    ''' A double-click removes the current grid row through the discount remove routine, with no
    ''' confirmation step in this handler.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        SK_RemovediscountsuppdetailgridItem()
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim MSHrstrow As Integer
        Dim rwcolindx, XLen As Integer
        ' Enter (code 13) removes the current row and returns at once, so the search text is left
        ' alone. Escape (27) moves to Command2 and also returns before any search work.
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Return Then
            Call SK_RemovediscountsuppdetailgridItem()
            Exit Sub
        Else
            If eventArgs.keyAscii = System.Windows.Forms.Keys.Escape Then
                Command2.Focus()
                Exit Sub
            End If
            ' Every key other than Enter and Escape, including Backspace and Tab, is first handed
            ' to Sk_Setsearchtext with Text13, Label11 and Frame10. The type-ahead logic below
            ' then runs as well.
            Call Sk_Setsearchtext(Me, Text13, Label11, eventArgs.keyAscii, Frame10, 0)
        End If
        ' Enter and Escape have already left the handler above. Only Tab actually exits here, so a
        ' Tab never changes lblMSHSearch.
        Select Case eventArgs.keyAscii
            Case System.Windows.Forms.Keys.Return
                Exit Sub
            Case System.Windows.Forms.Keys.Tab
                Exit Sub
            Case System.Windows.Forms.Keys.Escape
                Exit Sub
            ' Backspace drops the last character of the trimmed search text. For example, "ABC"
            ' has XLen 3, Mid(…, 1, 2) gives "AB", and the grid is re-searched on the current
            ' column. With an empty label, XLen is 0 and nothing is cut.
            Case System.Windows.Forms.Keys.Back
                XLen = Len(Trim(lblMSHSearch.Text))
                If XLen > 0 Then
                    MSHrstrow = XLen - 1
                    lblMSHSearch.Text = (Mid(Trim(lblMSHSearch.Text), 1, MSHrstrow)).ToUpper
                End If
                ' Text made only of spaces is turned into a truly empty string, so later checks
                ' see "" and not blanks.
                If Trim(lblMSHSearch.Text) = "" Then
                    lblMSHSearch.Text = ""
                End If
                rwcolindx = MSHFlexGrid1.Col
                Call SK_ResetgridtextMultiColWnd_ListGrid(MSHFlexGrid1, lblMSHSearch, MSHFlexGrid1.Col, Label14)
                ' Only the Backspace path copies the search text into the Tag. Typing a normal
                ' character updates Text but leaves Tag at its last value.
                lblMSHSearch.Tag = lblMSHSearch.Text
            ' Any other key is appended and the whole string is upper-cased. For example, "AB"
            ' plus "c" gives "ABC", and the grid is re-searched on the column that currently has
            ' focus.
            Case Else
                lblMSHSearch.Text = lblMSHSearch.Text & Chr(eventArgs.keyAscii)
                lblMSHSearch.Text = (lblMSHSearch.Text).ToUpper
                If Trim(lblMSHSearch.Text) = "" Then
                    lblMSHSearch.Text = ""
                End If
                Call SK_ResetgridtextMultiColWnd_ListGrid(MSHFlexGrid1, lblMSHSearch, MSHFlexGrid1.Col, Label14)
        End Select
    End Sub
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is skipped so the heading row is never tinted. Only data cells turn Lime as they
        ' are entered.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        ' Entering the grid tints the current data cell and shows Label11 emptied. The Leave
        ' handler clears and hides it again, so the label is visible only while a grid has focus.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
        Label11.Text = ""
        Label11.Visible = True
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' The shift mask carries Shift as 1, Ctrl as 2 and Alt as 4, and And 2 tests the Ctrl bit
        ' alone. With Ctrl+Shift the mask is 3, 3 And 2 is 2, which is greater than 0, so the
        ' result is True. The Boolean is stored in an Object.
        Dim SK_shift As Object = (eventArgs.shift And 2) > 0
        If eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            If SK_shift Then
                Text19.Focus()
            End If
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If
        ' And binds tighter than Or, so this reads as (Ctrl only, mask exactly 2, with A) or (no
        ' modifier, mask 0, with F9). Ctrl+A already moved focus above, so it simply moves to
        ' Text19 again, while F9 with no modifiers is handled only here.
        If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.A Or eventArgs.shift = 0 And eventArgs.keyCode = System.Windows.Forms.Keys.F9 Then
            Text19.Focus()
        End If
        SK_shift = Nothing
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            ' Leaving a data cell restores White, which pairs with the Lime set in EnterCell so
            ' only one cell stays highlighted.
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
        Label11.Text = ""
        Label11.Visible = False
    End Sub
    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        On Error Resume Next
        ' A double-click on the second grid removes its current row through the product remove
        ' routine.
        SK_RemoveProdsuppdetailgridItem()
    End Sub
    ''' <summary>
    ''' Same Enter-removes and Escape-to-Command2 handling as MSHFlexGrid1, but other keys go only
    ''' to Sk_Setsearchtext. There is no local type-ahead on lblMSHSearch for this grid.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Return Then
            Call SK_RemoveProdsuppdetailgridItem()
            Exit Sub
        Else
            If eventArgs.keyAscii = System.Windows.Forms.Keys.Escape Then
                Command2.Focus()
                Exit Sub
            End If
            Call Sk_Setsearchtext(Me, Text13, Label11, eventArgs.keyAscii, Frame10, 0)
        End If
    End Sub

    Private Sub MSHFlexGrid2_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.EnterCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    Private Sub MSHFlexGrid2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
        End If
        Label11.Text = ""
        Label11.Visible = True
    End Sub
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        ' Ctrl+A, with Shift also allowed, sends focus back to Text11, the company box tied to
        ' this grid. Escape goes to Command2. There is no F9 shortcut on this grid.
        Dim SK_shift As Object = (eventArgs.shift And 2) > 0
        If eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            If SK_shift Then
                Text11.Focus()
            End If
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If
        SK_shift = Nothing
    End Sub
    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub MSHFlexGrid2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        If MSHFlexGrid2.Row > 0 Then
            MSHFlexGrid2.CellBackColor = System.Drawing.Color.White
        End If
        Label11.Text = ""
        Label11.Visible = False
    End Sub

    ''' <summary>
    ''' Both grids are reloaded on every change to Text1. Text2's TextChanged writes "0" into Text1,
    ''' and the lookups fill it, so choosing or clearing a party also refreshes both grids.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_ModDiscountSuppMaster.Sk_GetdiscountsuppDetailGrid()
        SK_ModDiscountSuppMaster.Sk_GetProductsuppDetailGrid()
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        ' Keyb sees every key before this handler's own Escape and PageDown checks, so those
        ' checks act on the key after Keyb has processed it.
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' KeyF runs first, and then the character is replaced with the code KeyValidate returns
        ' for it, so that helper decides what finally reaches the box.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        ' Val reads the leading number and Format fixes two decimals. For example, "12.5" gives
        ' "12.50", "3x" gives "3.00", and "abc" gives "0.00". The box therefore always leaves with
        ' a formatted number.
        Text10.Text = Format(Val(Text10.Text), "########0.00")
        Text10.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Text11 and Text3 exclude each other: any text here disables Text3, and clearing it enables
    ''' Text3 again and resets its companion box Text12 to "0".
    ''' </summary>
    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        If Trim(Text11.Text) = "" Then
            Text12.Text = "0"
            Text3.Enabled = True
        Else
            Text3.Enabled = False
        End If
    End Sub
    Private Sub Text11_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Pwidth = "1000,3000,3000,3000,2000,2000,2000"
        Pformat = "1,1,1,1,1,1,1"
        ' Lists each distinct company code that products point to, with the party's name, address
        ' and account group. Rows whose party name is null, including company codes that match no
        ' party row, are filtered out.
        Pquery = "SELECT Distinct Product.Company, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM (Product LEFT JOIN Party On Product.Company = Party.Pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Pname is Not Null"
        ' After a pick, the selection window is given Command3 as the next control, and
        ' SK_Strvalidate then checks the chosen text against Party.Pcode and Pname.
        Call Sk_MultiColSelectionWindow(Text11, Pquery, G_Con, Command3, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "")
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        ' In VB, Or evaluates both sides, so SK_Strvalidate runs even when the box is blank.
        ' Ctrl+A enters MSHFlexGrid2 only if that grid has a data row and the box is blank or
        ' valid.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid2.Rows > 1 Then
                If Trim(Text11.Text) = "" Or SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "") = True Then
                    MSHFlexGrid2.Focus()
                    MSHFlexGrid2.Row = 1
                    MSHFlexGrid2.Col = 0
                    MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape leaves to Command2 when the box is blank or valid, and otherwise goes to
            ' Command3. SK_Strvalidate is called again here, so the check always reflects the
            ' current text.
            If Trim(Text11.Text) = "" Or SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "") = True Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        ' Codes 97 to 122 are the lowercase ASCII letters. For example, "b" (98) becomes "B", so
        ' party codes are always typed in upper case.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        ' Enter opens the company window only when the current text fails validation. A valid
        ' entry instead passes the key on to KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Pwidth = "1000,3000,3000,3000,2000,2000,2000"
                Pformat = "1,1,1,1,1,1,1"
                Pquery = "SELECT Distinct Product.Company, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM (Product LEFT JOIN Party On Product.Company = Party.Pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Pname is Not Null"
                Call Sk_MultiColSelectionWindow(Text11, Pquery, G_Con, Command3, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next
        ' Starts from the incoming Cancel value and only ever sets it to True, so a cancel raised
        ' earlier is never cleared. A failed lookup keeps focus in Text11.
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(Text11, Text12, "Pcode", "Pname", "Party", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text14_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.DoubleClick
        On Error Resume Next
        Dim B As String = String.Empty
        ' Lists tax plan names whose applicablefor column equals 2. Command1 is passed as the
        ' control that follows a pick.
        B = "Select Distinct Taxname From Taxplan Where applicablefor = (2)"
        Call Sk_Selectionwindow(Text14, B, "LIST OF TAXPLAN", G_Con, Command1, 0)
        B = Nothing
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
        ' Takes a tax name left in the shared NewTaxNameFromMasterCalling and then clears it, so a
        ' name coming back from the tax master is applied only once, on the next entry to this
        ' box.
        If NewTaxNameFromMasterCalling <> "" Then
            Text14.Text = NewTaxNameFromMasterCalling
        End If
        NewTaxNameFromMasterCalling = ""
    End Sub
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        Dim B As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter opens the tax plan list when the box is blank or Sk_DisSplTaxPlan rejects the
            ' text. A plan it accepts passes the key to KeyF and keeps focus on Text14.
            If Trim(Text14.Text) = "" Or Sk_DisSplTaxPlan(Text14.Text) = False Then
                B = "Select Distinct Taxname From Taxplan Where applicablefor = (2)"
                Call Sk_Selectionwindow(Text14, B, "LIST OF TAXPLAN", G_Con, Command1, 0)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
                Text14.Focus()
            End If
        End If
        B = Nothing
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' The same Sk_DisSplTaxPlan check gates leaving the box, so an unaccepted tax plan holds
        ' focus. Command2 turns AutoValidate off, so closing the form is not blocked.
        If Sk_DisSplTaxPlan(Text14.Text) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Enter is caught in KeyDown and moves focus to Text9. Keys.Next is the same key as
        ' PageDown, so it starts the discount fill like the other numeric boxes do.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Text9.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        On Error Resume Next
        ' Same Val and Format normalisation as Text10. Blank or non-numeric input is stored as
        ' "0.00".
        Text15.Text = Format(Val(Text15.Text), "########0.00")
        Text15.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Text19 excludes both Text5 and Text4: any text here disables both, and clearing it enables
    ''' them again and resets Text20 to "0". Text4 and Text5 apply the same rule in turn, so only
    ''' one of the three can be filled by typing.
    ''' </summary>
    Private Sub Text19_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.TextChanged
        On Error Resume Next
        If Trim(Text19.Text) = "" Then
            Text20.Text = "0"
            Text5.Enabled = True
            Text4.Enabled = True
        Else
            Text5.Enabled = False
            Text4.Enabled = False
        End If
    End Sub
    Private Sub Text19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.DoubleClick
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        Ptitle = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
        Pwidth = "1000,3000,2000,1000,2000,3000"
        Pformat = "1,1,1,7,1,1"
        ' Packing is built by joining Str(Pack1) and Str(Pack2) with ' X '. The fourth column's
        ' format code is 7, while every other column uses 1. Products are sorted by name, and a
        ' product with no matching company still appears, with a null company.
        Pquery = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
        ' Text6 is passed as the next control, and the pick is then checked against Product.Pno1
        ' and Pname, with Pno given as the extra column.
        Call Sk_MultiColSelectionWindow(Text19, Pquery, G_Con, Text6, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno")
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
        ' Consumes the shared NewProductNameFromMasterCalling once, in the same way Text14 handles
        ' tax names.
        If NewProductNameFromMasterCalling <> "" Then
            Text19.Text = NewProductNameFromMasterCalling
        End If
        NewProductNameFromMasterCalling = ""
    End Sub

    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        ' Reads as (Ctrl+A) or (F9 without Shift). When MSHFlexGrid1 has a data row, its first
        ' cell is selected and focused. Otherwise focus goes to Command2. This step runs before
        ' any validation of Text19.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.Shift = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.BringToFront()
            Else
                Command2.Focus()
            End If
        End If
        ' A second Ctrl+A step applies the blank-or-valid rule and moves into MSHFlexGrid1 again.
        ' Because Or evaluates both sides, the lookup runs even for a blank box.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                If Trim(Text19.Text) = "" Or SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno") = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape with a blank or valid product goes to Text11 if that box is visible, and
        ' otherwise to Command2. An invalid product leaves focus where it is.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Trim(Text19.Text) = "" Or SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno") = True Then
                If Text11.Visible = True Then
                    Text11.Focus()
                Else
                    Command2.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter opens the product window only for text that fails the Pno1 lookup. Valid text
            ' hands the key to KeyF.
            If SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
                Ptitle = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
                Pwidth = "1000,3000,2000,1000,2000,3000"
                Pformat = "1,1,1,7,1,1"
                Pquery = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
                Call Sk_MultiColSelectionWindow(Text19, Pquery, G_Con, Text6, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' A product that fails the lookup cancels the focus change and keeps the user in Text19.
        If SK_Strvalidate(Text19, Text20, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' A box that is blank or only spaces sets Text1 to "0", which fires Text1's reload of both
        ' grids. Text21 is cleared only when the box is truly empty, so "  " resets Text1 but
        ' keeps Text21.
        If Trim(Text2.Text) = "" Then
            Text1.Text = "0"
        End If
        If Text2.Text.Length = 0 Then
            Text21.Text = ""
        End If
        ' Every edit to Text2, even a single keystroke, clears the screen and rereads the earlier
        ' discount data. The clear must come first so the reread starts from empty fields.
        Call SA_Clear_DiscountSupplier()
        Call SA_Read_Previous_DiscountSupplier()
    End Sub
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Pwidth = "1000,3000,3000,3000,2000,2000,2000"
        Pformat = "1,1,1,1,1,1,1"
        ' Offers only parties whose accounttype is 2, sorted by name. Text1 is passed as the
        ' control to move to after a pick.
        Pquery = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where party.accounttype = (2) Order By party.pname"
        Call Sk_MultiColSelectionWindow(Text2, Pquery, G_Con, Text1, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
        ' After validation, the value in Text1 is copied to Text21. Then the screen is cleared and
        ' reread for the new party, and focus moves to the product box.
        Text21.Text = Text1.Text
        Call SA_Clear_DiscountSupplier()
        Call SA_Read_Previous_DiscountSupplier()
        Text19.Focus()
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
        ' Takes a party name left by the party master and clears it. Text5_Enter uses the same
        ' shared variable, so whichever of the two boxes gains focus first takes the name.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text2.Text = NewPartyNameRplInOutFromMasterCalling
        End If
        NewPartyNameRplInOutFromMasterCalling = ""
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Pquery2 As String = String.Empty
        Dim Pquery3 As String = String.Empty
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                If Trim(Text2.Text) = "" Or SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "") = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Trim(Text2.Text) = "" Or SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "") = True Then
                Text19.Focus()
            End If
        End If
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        ' F2 opens a viewer limited to parties that already have rows: Val(Party.Pcode) must
        ' appear among the Prodsupplier codes or the discountsupp party codes. The pick is then
        ' validated, copied to Text21 and reloaded, the same way as a normal selection.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
            Pwidth = "1000,3000,3000,3000,2000,2000,2000"
            Pformat = "1,1,1,1,1,1,1"
            Pquery2 = "Select Distinct Pcode From Prodsupplier"
            Pquery3 = "Select Distinct partycode From discountsupp"
            Pquery = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Val(Party.Pcode) In (" & Pquery2 & ") Or Val(Party.Pcode) In (" & Pquery3 & ") Order By party.pname"
            Call Sk_MultiColSelectionWindow(Text2, Pquery, G_Con, Text19, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PREVIOUS RECORD VIEWER WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
            Text21.Text = Text1.Text
            Call SA_Clear_DiscountSupplier()
            Call SA_Read_Previous_DiscountSupplier()
            Text19.Focus()
        End If
        ' Every key, F2 included, is also passed with Text2, Text1 and the connection to
        ' Sk_GetPrevProdSuppDiscount. This call runs after the F2 reload above.
        Call Sk_GetPrevProdSuppDiscount(eventArgs.KeyCode, Text2, Text1, G_Con)
        Pquery = Nothing
        Pquery3 = Nothing
        Pquery2 = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter with a blank or unmatched party opens the type-2 party window and copies Text1
            ' to Text21. A valid party instead passes the key to KeyF.
            If Trim(Text2.Text) = "" Or SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Pwidth = "1000,3000,3000,3000,2000,2000,2000"
                Pformat = "1,1,1,1,1,1,1"
                Pquery = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where party.accounttype = (2) Order By party.pname"
                Call Sk_MultiColSelectionWindow(Text2, Pquery, G_Con, Text19, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
                Text21.Text = Text1.Text
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
            ' On every Enter, whichever branch ran, the screen is cleared and reread so it matches
            ' the party now in the box.
            Call SA_Clear_DiscountSupplier()
            Call SA_Read_Previous_DiscountSupplier()
        End If
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' An unmatched party cancels the focus change. Because the check goes through
        ' SK_Strvalidate, a blank box is accepted only if that routine accepts blank text.
        If SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Mirrors Text11: text here disables Text11, and clearing it enables Text11 again and resets
    ''' Text16 to "0".
    ''' </summary>
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        If Trim(Text3.Text) = "" Then
            Text16.Text = "0"
            Text11.Enabled = True
        Else
            Text11.Enabled = False
        End If
    End Sub
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        Ptitle = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
        Pwidth = "1000,3000,2000,1000,2000,3000"
        Pformat = "1,1,1,7,1,1"
        Pquery = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
        ' Uses the same product list as Text19, but after a pick focus goes to Command3 and the
        ' pick is checked into Text16.
        Call Sk_MultiColSelectionWindow(Text3, Pquery, G_Con, Command3, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno")
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid2.Rows > 1 Then
                If Trim(Text3.Text) = "" Or SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") = True Then
                    MSHFlexGrid2.Focus()
                    MSHFlexGrid2.Row = 1
                    MSHFlexGrid2.Col = 0
                    MSHFlexGrid2.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to Command2 when the box is blank or the product fails the lookup. Only
            ' a valid product sends focus to Command3.
            If Trim(Text3.Text) = "" Or SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
                Ptitle = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
                Pwidth = "1000,3000,2000,1000,2000,3000"
                Pformat = "1,1,1,7,1,1"
                Pquery = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
                Call Sk_MultiColSelectionWindow(Text3, Pquery, G_Con, Command3, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Group entry excludes Text19 and Text5. Clearing it enables both again and resets Text17 to
    ''' "0".
    ''' </summary>
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        If Trim(Text4.Text) = "" Then
            Text17.Text = "0"
            Text19.Enabled = True
            Text5.Enabled = True
        Else
            Text19.Enabled = False
            Text5.Enabled = False
        End If
    End Sub
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim B As String = String.Empty
        ' The list is taken from distinct non-null group names used by products. The pick is then
        ' checked against the [Group] table's gno and groupname columns, which are two separate
        ' sources.
        B = "Select Distinct groupname As B From Product Where Groupname Is Not Null Order By Groupname "
        Call Sk_Selectionwindow(Text4, B, "GROUP LIST", G_Con, Text6, 0)
        Call SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "")
        B = Nothing
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                If Trim(Text4.Text) = "" Or SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Trim(Text4.Text) = "" Or SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") = True Then
                ' Escape with a blank or valid group moves on to Text11.
                Text11.Focus()
            End If
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim B As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") = False Then
                B = "Select Distinct groupname As B From Product Where Groupname Is Not Null Order By Groupname "
                Call Sk_Selectionwindow(Text4, B, "GROUP LIST", G_Con, Text6, 0)
                Call SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        B = Nothing
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Company entry excludes Text19 and Text4. Clearing it enables both again and resets Text18 to
    ''' "0".
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Trim(Text5.Text) = "" Then
            Text18.Text = "0"
            Text19.Enabled = True
            Text4.Enabled = True
        Else
            Text19.Enabled = False
            Text4.Enabled = False
        End If
    End Sub
    Private Sub Text5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.DoubleClick
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Pwidth = "1000,3000,3000,3000,2000,2000,2000"
        Pformat = "1,1,1,1,1,1,1"
        ' Uses the same distinct list of product companies as Text11, but after a pick focus goes
        ' to Text6, the first numeric box.
        Pquery = "SELECT Distinct Product.Company, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM (Product LEFT JOIN Party On Product.Company = Party.Pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Pname is Not Null"

        Call Sk_MultiColSelectionWindow(Text5, Pquery, G_Con, Text6, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "")
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
        ' Shares the one-shot NewPartyNameRplInOutFromMasterCalling value with Text2. The value is
        ' cleared after use whether or not it was set.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text5.Text = NewPartyNameRplInOutFromMasterCalling
        End If
        NewPartyNameRplInOutFromMasterCalling = ""
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                If Trim(Text5.Text) = "" Or SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Trim(Text5.Text) = "" Or SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") = True Then
                ' Escape with a blank or valid company moves to Text6, the first numeric box.
                Text6.Focus()
            End If
        End If
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim Pquery As String = String.Empty
        Dim Ptitle As String = String.Empty
        Dim Pwidth As String = String.Empty
        Dim Pformat As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Ptitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Pwidth = "1000,3000,3000,3000,2000,2000,2000"
                Pformat = "1,1,1,1,1,1,1"


                Pquery = "SELECT Distinct Product.Company, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM (Product LEFT JOIN Party On Product.Company = Party.Pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Pname is Not Null"

                Call Sk_MultiColSelectionWindow(Text5, Pquery, G_Con, Text6, Ptitle, Pwidth, Pformat, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        Pquery = Nothing
        Ptitle = Nothing
        Pwidth = Nothing
        Pformat = Nothing
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        ' Text6, Text7, Text9 and Text10 select all on entry and turn Lime, so typing replaces the
        ' old value. Their Leave handlers set White again.
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape steps forward from Text6 to Text7. From Text7, Text8, Text9 and Text10,
            ' Escape goes to Command1, whose Enter handler sends focus back to Text14 if no tax
            ' plan is set.
            Text7.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        ' Normalised to two decimals on leave. For example, "7" is stored as "7.00".
        Text6.Text = Format(Val(Text6.Text), "########0.00")
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        Text7.Text = Format(Val(Text7.Text), "########0.00")
        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        ' Text8 selects all on entry but never changes its color. It has no PageDown shortcut to
        ' the discount fill.
        Text8.SelectAll()
    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        ' The same two-decimal format is applied, so "2.345" is stored as Format(2.345,
        ' "########0.00").
        Text8.Text = Format(Val(Text8.Text), "########0.00")
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        ' Letters are upper-cased before KeyF sees them. Unlike the numeric boxes, no KeyValidate
        ' filter is applied, so other characters pass through.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text9.LostFocus
        On Error Resume Next
        ' LostFocus fires after Leave, so the scheme check runs once Text9 has already been set
        ' back to White. The form and the box are passed so the check can work with the entered
        ' value.
        Call Sk_FrmDiscSuppSchemeCheck(Me, Text9)
    End Sub
End Class
