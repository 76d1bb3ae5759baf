' Lets the user pick a month, browse a tree of nodes and edit share percentages in a grid, while
' module-level routines do the data work on this form's controls. Load sets both date pickers to
' today and fills the form for the current month through SK_GetMSRdetailForPartySharing, and
' DTPicker1 changes reload it the same way. Selecting or focusing a tree node shows its path in
' Text1 and loads its details through Sk_GetDSMRSMASMMSRDetail. Pressing Enter on the SHARE%
' column opens the Text2 editor over the cell, and Sk_ValidMsrPartyPer must pass before the editor
' moves between rows. Check3 is checked after grid edits or row deletions and cleared after
' accept, apply, delete-all or Check2 toggles; while it is checked, focusing the tree does not
' reload, so grid edits stay on screen.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class SK_FrmPartySharing
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set by Command6 mouse-down or drag-over and cleared on mouse-up or after a drop; the drop
	''' handlers resize the panes only while it is True.
	''' </summary>
	Dim SK_Splitbar As Boolean
	''' <summary>
	''' Splitter position in twips, computed by the drop handlers and kept at form level until
	''' Closing resets it.
	''' </summary>
	Dim x1 As Integer
	''' <summary>
	''' Makes ResizeSelectionFormjk run on the first Load only.
	''' </summary>
	Dim AllowResize As Boolean = True
    ''' <summary>
    ''' Checking Check2 shows tree checkboxes, ticks the nodes and enables Command4 and DTPicker2.
    ''' Unchecking clears the ticks, hides the checkboxes and disables both controls. Check3 is
    ''' cleared in either case.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        ' With Resume Next as the handler, a failing step is skipped and the walk carries on at
        ' the next statement.
        On Error GoTo err_Renamed
        Dim z, MSRCount As Integer
        Dim node As TreeNode
        If Check2.CheckState = CheckState.Checked Then
            TreeView1.CheckBoxes = True

            z = TreeView1.GetNodeCount(True)
            ' The nested loops reach five levels: the roots plus four levels below them. Nodes
            ' deeper than that keep their previous Checked state.
            For Each nodeMain As TreeNode In TreeView1.Nodes
                nodeMain.Checked = True
                If nodeMain.Nodes.Count > 0 Then
                    For Each childNode As TreeNode In nodeMain.Nodes
                        childNode.Checked = True
                        For Each node1 As TreeNode In childNode.Nodes
                            node1.Checked = True
                            For Each node2 As TreeNode In node1.Nodes
                                node2.Checked = True
                                For Each node3 As TreeNode In node2.Nodes
                                    node3.Checked = True
                                Next node3
                            Next node2
                        Next node1
                    Next childNode
                End If
            Next nodeMain


            ' Command4 (apply previous sharing) and DTPicker2 are usable only while the checkboxes
            ' are shown.
            Command4.Enabled = True
            DTPicker2.Enabled = True
        Else
            ' Mirrors the ticking walk with the same five-level reach, so the ticks are cleared at
            ' exactly the depths that were set.
            For Each nodeMain As TreeNode In TreeView1.Nodes
                nodeMain.Checked = False
                If nodeMain.Nodes.Count > 0 Then
                    For Each childNode As TreeNode In nodeMain.Nodes
                        childNode.Checked = False
                        For Each node1 As TreeNode In childNode.Nodes
                            node1.Checked = False
                            For Each node2 As TreeNode In node1.Nodes
                                node2.Checked = False
                                For Each node3 As TreeNode In node2.Nodes
                                    node3.Checked = False
                                Next node3
                            Next node2
                        Next node1
                    Next childNode
                End If
            Next nodeMain

            TreeView1.CheckBoxes = False
            Command4.Enabled = False
            DTPicker2.Enabled = False
        End If
        ' Clearing Check3 lets the next tree Enter or GotFocus reload node details.
        Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
        z = 0
        MSRCount = 0
        node = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
    ''' <summary>
    ''' The key goes to Keyb first; Escape then sends focus back to the tree.
    ''' </summary>
    Private Sub Check2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    Private Sub Check2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check2.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' After a Yes answer, deletes through Sk_DeleteMsrPartySharing, clears Check3 and reloads the
    ''' form for MaskEdBox2's month, formatted as a three-letter month and a two-digit year.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error GoTo err_Renamed
        Dim intret As String = String.Empty
        ' MsgBox returns a MsgBoxResult that is stored as text here. Under Option Strict Off, the
        ' comparison with vbYes converts it back to a number.
        intret = MsgBox("Delete All ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If intret = vbYes Then
            Call Sk_DeleteMsrPartySharing(Me)
            Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' If MaskEdBox2 does not hold a date, CDate fails and Resume Next skips the reload, so
            ' the grid keeps its old contents.
            Call SK_GetMSRdetailForPartySharing(Me, Format(CDate(MaskEdBox2.Text), "MMM yy"))
        End If
        intret = vbNullString
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            DTPicker1.Focus()
        End If
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Text1.Tag picks the insert routine: "M" calls Sk_InsertPartyForSharing with Check3, and "P"
    ''' calls Sk_InsertMSRForSharing with Check1. Any other tag does nothing. Both routines receive
    ''' the grid and MaskEdBox2's text.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Text1.Tag = "M" Then
            Call Sk_InsertPartyForSharing(MSHFlexGrid1, MaskEdBox2.Text, Check3)
        End If
        If Text1.Tag = "P" Then
            Call Sk_InsertMSRForSharing(MSHFlexGrid1, MaskEdBox2.Text, Check1)
        End If
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Accepts through Sk_AcceptMsrPartySharing, then clears Check3 so focusing the tree reloads
    ''' fresh details again.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Call Sk_AcceptMsrPartySharing(Me)
        Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            DTPicker1.Focus()
        End If
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Reached only while Check2 is checked, because Check2 is what enables Command4.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Call SK_ApplyPrevSharingToAll(Me)
        Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Asks for confirmation before closing. Validation is disabled and the controls are removed
    ''' first, so Validating handlers such as Text2's, which can pull focus back, cannot hold the
    ''' form open.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim intret As String = String.Empty
        intret = MsgBox(" Close !!!" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If intret = vbYes Then ' User chose Yes.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Controls.Clear()
            Me.Close()
        End If
        intret = vbNullString
    End Sub
    Private Sub Command5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            DTPicker1.Focus()
        End If
    End Sub
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Marks a splitter drag as active, the same way MouseDown does.
    ''' </summary>
    Private Sub Command6_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef Y As Single, ByRef State As Short)
        On Error Resume Next
        SK_Splitbar = True
    End Sub
    Private Sub Command6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseDown
        On Error Resume Next
        SK_Splitbar = True
    End Sub
    Private Sub Command6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseMove
        On Error Resume Next
        If eventArgs.Button = 1 Then
            If SK_Splitbar = True Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ending the press clears the flag, so a later drop leaves the pane sizes alone.
    ''' </summary>
    Private Sub Command6_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseUp
        On Error Resume Next
        SK_Splitbar = False
    End Sub
    Private Sub DTPicker1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker1.Enter
        On Error Resume Next
        ' TextSelect is applied on entry, as on the mask boxes and Text2.
        Call TextSelect(DTPicker1)
    End Sub
    ''' <summary>
    ''' Validates MaskEdBox2, the box that DTPicker1 fills, rather than the picker itself. Non-date
    ''' text cancels unless IsMaskDateBlank reports the mask empty. For a date, pms.DateCheck
    ''' returning 1 cancels. The text is then reformatted by pms.DateFormat even when cancelled.
    ''' </summary>
    Private Sub DTPicker1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles DTPicker1.Validating
        On Error Resume Next
        Dim b As Object
        If Not IsDate((MaskEdBox2.Text)) Then
            If IsMaskDateBlank(MaskEdBox2) = False Then
                eventArgs.Cancel = True
            End If
        Else
            b = pms.DateCheck(MaskEdBox2)
            If b = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox2.Text = pms.DateFormat(MaskEdBox2)
        End If
        b = Nothing
    End Sub
    ''' <summary>
    ''' Same check as DTPicker1_Validating, but on MaskEdBox1, the box that DTPicker2 fills.
    ''' </summary>
    Private Sub DTPicker2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles DTPicker2.Validating
        On Error Resume Next
        Dim b As Object
        If Not IsDate((MaskEdBox1.Text)) Then
            If IsMaskDateBlank(MaskEdBox1) = False Then
                eventArgs.Cancel = True
            End If
        Else
            b = pms.DateCheck(MaskEdBox1)
            If b = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox1.Text = pms.DateFormat(MaskEdBox1)
        End If
        b = Nothing
    End Sub
    Private Sub SK_FrmPartySharing_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' The character code is passed with Check1 to RejectValidate.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call RejectValidate(KeyAscii, Check1)
    End Sub
    ''' <summary>
    ''' Resizes the form once, colours it and sets both pickers to today, which raises their change
    ''' handlers. It then loads the current month explicitly, so data appears even if no change
    ''' event fires.
    ''' </summary>
    Private Sub SK_FrmPartySharing_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize = True Then
            Call ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DTPicker1.Value = Today
        DTPicker2.Value = Today
        Call SK_GetMSRdetailForPartySharing(Me, Format(Today, "MMM yy"))

        ' Lets the Close button be clicked while a date box holds text that would fail validation.
        Me.Command5.CausesValidation = False
        ' Both pickers stay out of the tab order until the tree's Enter or GotFocus switches them
        ' back on.
        DTPicker1.TabStop = False
        DTPicker2.TabStop = False
    End Sub
    Private Sub SK_FrmPartySharing_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
    End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        Call TextSelect(MaskEdBox1)
    End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter (code 13) runs Sk_Fulldate on the box before the key goes to KeyF.
    ''' </summary>
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call Sk_Fulldate(MaskEdBox1)
        End If
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Same rules as DTPicker2_Validating: non-blank invalid text, or a DateCheck result of 1,
    ''' cancels the focus change, and a valid date is rewritten by DateFormat.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        Dim b As Object
        If Not IsDate((MaskEdBox1.Text)) Then
            If IsMaskDateBlank(MaskEdBox1) = False Then
                eventArgs.Cancel = True
            End If
        Else
            b = pms.DateCheck(MaskEdBox1)
            If b = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox1.Text = pms.DateFormat(MaskEdBox1)
        End If
        b = Nothing
    End Sub
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        Call TextSelect(MaskEdBox2)
    End Sub
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter runs Sk_Fulldate on MaskEdBox2 before the key goes to KeyF, the same as MaskEdBox1.
    ''' </summary>
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call Sk_Fulldate(MaskEdBox2)
        End If
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Same validation as MaskEdBox1_Validating, applied to the box that drives the month shown.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        Dim b As Object
        If Not IsDate(MaskEdBox2.Text) Then
            If IsMaskDateBlank(MaskEdBox2) = False Then
                eventArgs.Cancel = True
            End If
        Else
            b = pms.DateCheck(MaskEdBox2)
            If b = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox2.Text = pms.DateFormat(MaskEdBox2)
        End If
        b = Nothing
    End Sub
    ''' <summary>
    ''' Moves the splitter when a drag started on Command6 is dropped over the grid. x is relative
    ''' to the grid, so the grid's Left is added. Worked example: grid Left 4140 twips and x 500
    ''' give x1 = 4760, tree width 4715, grid width 11610 - 4715 = 6895 and grid Left 4820. Unlike
    ''' the tree's drop handler, this one sets no minimum.
    ''' </summary>
    Private Sub MSHFlexGrid1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef Y As Single)
        On Error Resume Next
        If SK_Splitbar = True Then
            x1 = PixelsToTwipsX(MSHFlexGrid1.Left) + x + 120
            Command6.Left = TwipsToPixelsX(x1)
            TreeView1.Width = TwipsToPixelsX(x1 - 45)
            ' Tree width plus grid width always totals 11610 twips, so widening one pane narrows
            ' the other.
            MSHFlexGrid1.Width = TwipsToPixelsX(11610 - PixelsToTwipsX(TreeView1.Width))
            MSHFlexGrid1.Left = TwipsToPixelsX(x1 + 60)
            SK_Splitbar = False
        End If
    End Sub
    ''' <summary>
    ''' Highlights the current cell with the selection colours. LeaveCell and Leave restore the
    ''' normal colours, so only one cell shows highlighted.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorSel
        MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColorSel
    End Sub
    ''' <summary>
    ''' Escape goes to Command3 when it is enabled, otherwise to Close. Delete works only when
    ''' Text1.Tag is "P" or "M" and the user confirms. Row 0 is the header and is never deleted.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        ' Despite the names, iRow walks columns and xCol holds the row index.
        Dim iRow, xCol As Integer
        On Error GoTo err_Renamed
        Dim intret As String = String.Empty
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            If Command3.Enabled = True Then
                Command3.Focus()
            Else
                Command5.Focus()
            End If
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
            If Text1.Tag = "P" Or Text1.Tag = "M" Then
                intret = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If intret = vbYes Then
                    xCol = MSHFlexGrid1.Row
                    If xCol > 0 Then
                        ' Sk_DelSharedPersonDetail is called before the grid row is removed, while
                        ' that row is still current.
                        Call Sk_DelSharedPersonDetail()
                        ' Removes the row by moving it to the end and then shrinking Rows by one.
                        ' Example: with 5 rows, deleting row 2 moves it to index 4, and Rows
                        ' becomes 4.
                        MSHFlexGrid1.RowPosition(xCol) = MSHFlexGrid1.Rows - 1
                        MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
                        Check3.CheckState = System.Windows.Forms.CheckState.Checked
                        MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorSel
                        MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColorSel
                        ' When the cursor lands on row 1, the header cells get their fixed colours
                        ' again. The loop leaves Row at 0 and Col on the last column.
                        If MSHFlexGrid1.Row = 1 Then
                            For iRow = 0 To MSHFlexGrid1.Cols - 1
                                MSHFlexGrid1.Row = 0
                                MSHFlexGrid1.Col = iRow
                                MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                                MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColorFixed
                            Next
                        End If
                    End If
                End If
            End If
        End If
        iRow = 0
        xCol = Nothing
        intret = vbNullString
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
    ''' <summary>
    ''' Enter opens the editor only in column 2, and only when that column's header reads "SHARE%".
    ''' It also marks Check3, so a later tree focus keeps the edits.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            If (MSHFlexGrid1.Col = 2) And MSHFlexGrid1.TextMatrix(0, 2) = "SHARE%" Then
                Call SK_SetcursorPartySharing(MSHFlexGrid1, Text2, Picture1)
                Check3.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores the normal colours on the cell being left. SelChange then highlights the new one.
    ''' </summary>
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColor
        MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColor
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColor
        MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColor
    End Sub
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorSel
        MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColorSel
    End Sub
    ''' <summary>
    ''' Mirrors the editor into the current grid cell with two decimals. Val reads only the leading
    ''' number, so "12.5abc" shows as 12.50 and empty text as 0.00.
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        MSHFlexGrid1.Text = Format(Val(Text2.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' The grid leaves the tab order while the editor has focus. Text2_Leave puts it back.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Call TextSelect(Text2)
        MSHFlexGrid1.TabStop = False
    End Sub
    ''' <summary>
    ''' Up, Down and Escape first run Sk_ValidMsrPartyPer. On failure, the message is shown, w's
    ''' value is written back in two-decimal form and focus stays in the editor. On success, Up
    ''' stops at row 1 and Down stops at the last row, each re-placing the editor; Escape returns to
    ''' the grid and hides the editor.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        Dim w As Integer
        On Error GoTo err_Renamed
        Dim Msg As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_ValidMsrPartyPer(Me, w, Msg) = False Then
                MsgBox(Msg, MsgBoxStyle.Information)
                ' Setting Text2 also raises TextChanged, which rewrites the grid cell with the
                ' same value.
                Text2.Text = Format(Val(w), "########0.00")
                Text2.Focus()
            Else
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                    If (MSHFlexGrid1.Row) > 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                        Call SK_SetcursorPartySharing(MSHFlexGrid1, Text2, Picture1)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
                    If (MSHFlexGrid1.Row) < (MSHFlexGrid1.Rows - 1) Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        Call SK_SetcursorPartySharing(MSHFlexGrid1, Text2, Picture1)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    MSHFlexGrid1.Focus()


                    Picture1.Visible = False
                    Text2.Visible = False
                End If
            End If
        End If
        w = Nothing
        Msg = vbNullString
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
    ''' <summary>
    ''' KeyValidate filters every character first. Enter validates like the arrow keys, then moves
    ''' to the next row. On the last row it returns to the grid and hides the editor.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim w As Integer
        On Error GoTo err_Renamed
        Dim Msg As String = String.Empty
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            If Sk_ValidMsrPartyPer(Me, w, Msg) = False Then
                MsgBox(Msg, MsgBoxStyle.Information)
                Text2.Text = Format(Val(w), "########0.00")
                Text2.Focus()
            Else
                If (MSHFlexGrid1.Row) < (MSHFlexGrid1.Rows - 1) Then
                    MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                    Call SK_SetcursorPartySharing(MSHFlexGrid1, Text2, Picture1)
                Else
                    MSHFlexGrid1.Focus()
                    Picture1.Visible = False
                    Text2.Visible = False
                End If
            End If
        End If
        w = Nothing
        Msg = vbNullString
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
    ''' <summary>
    ''' A Tag of 0, including an empty Tag (Val gives 0), hides the editor on leave. A non-zero Tag
    ''' keeps it visible once and resets Tag to 0.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        MSHFlexGrid1.TabStop = True
        If Val(Text2.Tag) = 0 Then
            Picture1.Visible = False
            Text2.Visible = False
        Else
            Text2.Tag = 0
        End If
    End Sub
    ''' <summary>
    ''' Runs the same percentage check when focus leaves by mouse or Tab. It does not set Cancel;
    ''' the failure path refocuses Text2 instead.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        Dim w As Integer
        On Error Resume Next
        Dim Msg As String = String.Empty
        If Sk_ValidMsrPartyPer(Me, w, Msg) = False Then
            MsgBox(Msg, MsgBoxStyle.Information)
            Text2.Text = Format(Val(w), "########0.00")
            Text2.Focus()
        End If
        w = Nothing
        Msg = vbNullString
    End Sub
    ''' <summary>
    ''' Reloads details for the clicked node whatever Check3's state. Nodes.Item searches the root
    ''' nodes only. For a deeper node, the FullPath line fails and is skipped, and Text1 keeps the
    ''' path AfterSelect wrote.
    ''' </summary>
    Private Sub TreeView1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.Click
        On Error Resume Next
        Dim Nodename As String = String.Empty
        Nodename = TreeView1.SelectedNode.Name
        Text1.Text = TreeView1.Nodes.Item(Nodename).FullPath
        Call Sk_GetDSMRSMASMMSRDetail(Me, Nodename)
        Nodename = vbNullString
    End Sub
    ''' <summary>
    ''' Same resize as the grid's drop handler, with x relative to the tree and x1 held to at least
    ''' 4080 twips. Example: tree Left 0 and x 2000 give 2120, which rises to 4080; the tree then
    ''' gets width 4035 and the grid 7575 at Left 4140.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef Y As Single)
        On Error Resume Next
        If SK_Splitbar = True Then
            x1 = PixelsToTwipsX(TreeView1.Left) + x + 120
            If x1 < 4080 Then x1 = 4080
            Command6.Left = TwipsToPixelsX(x1)
            TreeView1.Width = TwipsToPixelsX(x1 - 45)
            MSHFlexGrid1.Width = TwipsToPixelsX(11610 - PixelsToTwipsX(TreeView1.Width))
            MSHFlexGrid1.Left = TwipsToPixelsX(x1 + 60)
            SK_Splitbar = False
        End If
    End Sub
    ''' <summary>
    ''' Reloads only while Check3 is unchecked, so pending grid edits survive a return to the tree.
    ''' Also puts both pickers back into the tab order.
    ''' </summary>
    Private Sub TreeView1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.Enter
        On Error Resume Next
        Dim Nodename As String = String.Empty
        Nodename = TreeView1.SelectedNode.Name
        Text1.Text = TreeView1.Nodes.Item(Nodename).FullPath
        If Check3.CheckState = CheckState.Unchecked Then
            Call Sk_GetDSMRSMASMMSRDetail(Me, Nodename)
        End If
        If DTPicker1.TabStop = False Then DTPicker1.TabStop = True
        If DTPicker2.TabStop = False Then DTPicker2.TabStop = True
        Nodename = vbNullString
    End Sub
    Private Sub TreeView1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Every key release, arrow navigation included, reloads the selected node's details.
    ''' </summary>
    Private Sub TreeView1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp
        On Error Resume Next
        Dim Nodename As String = String.Empty
        Nodename = TreeView1.SelectedNode.Name
        Text1.Text = TreeView1.Nodes.Item(Nodename).FullPath
        Call Sk_GetDSMRSMASMMSRDetail(Me, Nodename)
        Nodename = vbNullString
    End Sub 
    ''' <summary>
    ''' Rebuilds the picked day through DateSerial, which drops the time part, writes it to
    ''' MaskEdBox2 as dd/MM/yyyy and reloads for that month. TextChanged repeats these steps, so one
    ''' pick can reload twice.
    ''' </summary>
    Private Sub DTPicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker1.ValueChanged
        On Error Resume Next
        Dim d1, m1, y1, todate1 As String
        d1 = String.Empty
        y1 = String.Empty
        m1 = String.Empty
        todate1 = String.Empty
        d1 = DTPicker1.Value.Day
        m1 = DTPicker1.Value.Month
        y1 = DTPicker1.Value.Year
        todate1 = DateSerial(CInt(y1), CInt(m1), CInt(d1))
        MaskEdBox2.Text = Format(CDate(todate1), "dd/MM/yyyy")
        Call SK_GetMSRdetailForPartySharing(Me, Format(CDate(MaskEdBox2.Text), "MMM yy"))

        d1 = Nothing
        y1 = Nothing
        m1 = Nothing
        todate1 = Nothing
    End Sub
    ''' <summary>
    ''' Same steps as ValueChanged, for changes that raise TextChanged.
    ''' </summary>
    Private Sub DTPicker1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker1.TextChanged
        On Error Resume Next
        Dim d1, m1, y1, todate1 As String
        d1 = String.Empty
        y1 = String.Empty
        m1 = String.Empty
        todate1 = String.Empty
        d1 = DTPicker1.Value.Day
        m1 = DTPicker1.Value.Month
        y1 = DTPicker1.Value.Year
        todate1 = DateSerial(CInt(y1), CInt(m1), CInt(d1))
        MaskEdBox2.Text = Format(CDate(todate1), "dd/MM/yyyy")
        Call SK_GetMSRdetailForPartySharing(Me, Format(CDate(MaskEdBox2.Text), "MMM yy"))

        d1 = Nothing
        y1 = Nothing
        m1 = Nothing
        todate1 = Nothing
    End Sub
    ''' <summary>
    ''' Copies the picked date into MaskEdBox1 only; nothing is reloaded.
    ''' </summary>
    Private Sub DTPicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker2.ValueChanged
        On Error Resume Next
        MaskEdBox1.Text = Format(CDate(DTPicker2.Value), "dd/MM/yyyy")
    End Sub
    Private Sub DTPicker2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker2.TextChanged
        On Error Resume Next
        MaskEdBox1.Text = Format(CDate(DTPicker2.Value), "dd/MM/yyyy")
    End Sub
    Private Sub DTPicker1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPicker1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    Private Sub DTPicker2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPicker2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TreeView1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other key handlers, this one has no error trap, so a failure in KeyF is not
    ''' skipped here.
    ''' </summary>
    Private Sub DTPicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPicker1.KeyPress
        Call KeyF(e)
    End Sub
    Private Sub DTPicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPicker2.KeyPress
        Call KeyF(e)
    End Sub
    ''' <summary>
    ''' Uses the node from the event, so the path is correct at any depth, unlike the Nodes.Item
    ''' lookups.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        On Error Resume Next
        Dim Node As TreeNode = e.Node
        Dim area As String = String.Empty
        area = Node.FullPath
        Text1.Text = area
        Node = Nothing
        area = Nothing
    End Sub
    Private Sub Check2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check2.CheckedChanged
    End Sub
    ''' <summary>
    ''' Same steps as TreeView1_Enter. Both events fire when the tree takes focus, so the load can
    ''' run twice.
    ''' </summary>
    Private Sub TreeView1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.GotFocus
        On Error Resume Next
        Dim Nodename As String = String.Empty
        Nodename = TreeView1.SelectedNode.Name
        Text1.Text = TreeView1.Nodes.Item(Nodename).FullPath
        If Check3.CheckState = CheckState.Unchecked Then
            Call Sk_GetDSMRSMASMMSRDetail(Me, Nodename)
        End If
        If DTPicker1.TabStop = False Then DTPicker1.TabStop = True
        If DTPicker2.TabStop = False Then DTPicker2.TabStop = True
        Nodename = vbNullString
    End Sub
    Private Sub SK_FrmPartySharing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        ' Alt+R and Alt+F3 go through Command5_Click, so the close still asks for confirmation.
        If e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3) Then
            Call Command5_Click(Command5, New System.EventArgs())
        Else
        End If
    End Sub
    ''' <summary>
    ''' Resets the splitter state and asks the garbage collector to run before the form closes.
    ''' </summary>
    Private Sub SK_FrmPartySharing_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SK_Splitbar = Nothing
        x1 = Nothing
        GC.Collect()
    End Sub
End Class
