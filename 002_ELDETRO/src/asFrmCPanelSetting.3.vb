' Handles focus and keyboard flow on the control-panel settings form. Each command button turns
' red while it has focus and lime when focus leaves. Escape steps focus backwards: from the
' buttons to the grid dg or to txtItemName, and from the text boxes to Command6, Command7 or
' txtMenuName, depending on which fields hold text. The grid deletes its current row on Delete
' after a Yes/No confirmation. Every handler uses On Error Resume Next, so a failing statement is
' skipped and the handler carries on.
Imports DateFormatDll.Module1

Partial Friend Class asFrmCPanelSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the main menu of pms.MDIForm1 three levels deep with index loops. Any item whose
    ''' AccessibleDescription is "S", in either case because of UCase, is skipped together with
    ''' everything beneath it. The check runs before the item is assigned to a ToolStripMenuItem
    ''' variable, so skipped items are never cast.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        Dim mnuNew, mnuNewL1, mnuNewL2 As ToolStripMenuItem

        ' The For Each is typed ToolStripMenuItem, so each top-level entry of MainMenu1.Items is
        ' treated as a menu item.
        For Each mnu As ToolStripMenuItem In pms.MDIForm1.MainMenu1.Items
            For Count1 = 0 To mnu.DropDownItems.Count - 1
                mnuNew = New ToolStripMenuItem
                If UCase(mnu.DropDownItems.Item(Count1).AccessibleDescription) = "S" Then Continue For
                mnuNew = mnu.DropDownItems.Item(Count1)

                If mnuNew.HasDropDownItems Then
                    For Count2 = 0 To mnuNew.DropDownItems.Count - 1
                        mnuNewL1 = New ToolStripMenuItem
                        If UCase(mnuNew.DropDownItems.Item(Count2).AccessibleDescription) = "S" Then Continue For
                        mnuNewL1 = mnuNew.DropDownItems.Item(Count2)


                        If mnuNewL1.HasDropDownItems Then
                            For Count3 = 0 To mnuNewL1.DropDownItems.Count - 1
                                mnuNewL2 = New ToolStripMenuItem
                                If UCase(mnuNewL1.DropDownItems.Item(Count3).AccessibleDescription) = "S" Then Continue For
                                mnuNewL2 = mnuNewL1.DropDownItems.Item(Count3)
                                If mnuNewL2.HasDropDownItems Then

                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Next
        ' Clears the three loop references once the walk is over.
        mnuNew = Nothing
        mnuNewL1 = Nothing
        mnuNewL2 = Nothing
    End Sub

    ''' <summary>
    ''' Command1 to Command8 all follow this Enter/Leave pattern: red while focused, lime once focus
    ''' moves elsewhere.
    ''' </summary>
    Private Sub Command1_Enter(sender As Object, e As EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = Color.Red
    End Sub

    Private Sub Command1_Leave(sender As Object, e As EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = Color.Lime
    End Sub

    Private Sub Command2_Enter(sender As Object, e As EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = Color.Red
    End Sub

    Private Sub Command2_Leave(sender As Object, e As EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = Color.Lime
    End Sub

    Private Sub Command5_Enter(sender As Object, e As EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = Color.Red
    End Sub

    Private Sub Command5_Leave(sender As Object, e As EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = Color.Lime
    End Sub

    Private Sub Command8_Enter(sender As Object, e As EventArgs) Handles Command8.Enter
        On Error Resume Next
        Command8.BackColor = Color.Red
    End Sub

    Private Sub Command8_Leave(sender As Object, e As EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = Color.Lime
    End Sub

    Private Sub Command4_Enter(sender As Object, e As EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = Color.Red
    End Sub

    Private Sub Command4_Leave(sender As Object, e As EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = Color.Lime
    End Sub

    Private Sub Command3_Enter(sender As Object, e As EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = Color.Red
    End Sub

    Private Sub Command3_Leave(sender As Object, e As EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = Color.Lime
    End Sub

    Private Sub Command6_Enter(sender As Object, e As EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = Color.Red
    End Sub

    Private Sub Command6_Leave(sender As Object, e As EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = Color.Lime
    End Sub

    Private Sub Command7_Enter(sender As Object, e As EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = Color.Red
    End Sub

    Private Sub Command7_Leave(sender As Object, e As EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Escape picks the next focus target from both text boxes. If both are empty it goes to
    ''' Command7, if both are filled it goes to Command6, and if exactly one is filled it also goes
    ''' to Command7.
    ''' </summary>
    Private Sub txtMenuName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMenuName.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If txtItemName.Text = "" And txtMenuName.Text = "" Then
                Command7.Focus()
            ElseIf txtItemName.Text <> "" And txtMenuName.Text <> "" Then
                Command6.Focus()
            Else
                Command7.Focus()
            End If
        End If
        ' Every key, Escape included, is passed to Keyb after the focus logic has run.
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Unlike txtMenuName, this handler does not pass keys on to Keyb.
    ''' </summary>
    Private Sub txtItemName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItemName.KeyDown
        On Error Resume Next
        ' Backspace empties the whole field rather than one character. Because this runs before
        ' the Escape check, the later tests always see the current text.
        If e.KeyCode = Keys.Back Then txtItemName.Text = ""
        ' With item "A" and menu "" the final Else sends focus to Command7. With item "" and menu
        ' "B" focus returns to txtMenuName so the menu name can be edited first.
        If e.KeyCode = Keys.Escape Then
            If txtItemName.Text = "" And txtMenuName.Text = "" Then
                Command7.Focus()
            ElseIf txtItemName.Text = "" And txtMenuName.Text <> "" Then
                txtMenuName.Focus()
            ElseIf txtItemName.Text <> "" And txtMenuName.Text <> "" Then
                Command6.Focus()
            Else
                Command7.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Escape from Command6 or Command7 goes back to txtItemName, which reverses the text boxes'
    ''' own Escape jumps to those buttons.
    ''' </summary>
    Private Sub Command6_KeyDown(sender As Object, e As KeyEventArgs) Handles Command6.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            txtItemName.Focus()
        End If
    End Sub

    Private Sub Command7_KeyDown(sender As Object, e As KeyEventArgs) Handles Command7.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            txtItemName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Escape from Command1, 2, 3, 4, 5 or 8 returns focus to the grid dg.
    ''' </summary>
    Private Sub Command1_KeyDown(sender As Object, e As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub

    Private Sub Command2_KeyDown(sender As Object, e As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub

    Private Sub Command5_KeyDown(sender As Object, e As KeyEventArgs) Handles Command5.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub

    Private Sub Command8_KeyDown(sender As Object, e As KeyEventArgs) Handles Command8.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub


    Private Sub Command3_KeyDown(sender As Object, e As KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub

    Private Sub Command4_KeyDown(sender As Object, e As KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            dg.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The grid reports raw integer key codes: 27 is Escape and 46 is Delete. Escape moves focus to
    ''' Command2, which closes the loop with the buttons' own Escape back to dg.
    ''' </summary>
    Private Sub dg_KeyDownEvent(sender As Object, e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles dg.KeyDownEvent
        On Error Resume Next
        If e.keyCode = 27 Then Command2.Focus()
        If e.keyCode = 46 Then
            ' DefaultButton2 makes No the default answer, so pressing Enter at the prompt keeps
            ' the row.
            If MsgBox("Delete ?" & vbCrLf & "Are you sure.", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CPanel Setting") = MsgBoxResult.Yes Then
                ' Removes the row the grid cursor is on when Delete was pressed.
                dg.RemoveItem(dg.Row)
            End If
        End If
    End Sub
End Class
