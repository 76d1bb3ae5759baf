Friend Class JK_FrmShowListForSelection
	Inherits System.Windows.Forms.Form
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next
        ' Accept only hides the form, so it and its list keep their selection and can still be
        ' read afterwards. Text1 keeps its "0", which tells an accept apart from a reject.
        Me.Hide()
	End Sub
	
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next
        ' Escape gives focus back to the list so the selection can be edited again.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            List1.Focus()
        End If
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next
        ' Text1 acts as a hidden cancel flag. It must be set before Close, because the form may be
        ' disposed once it closes.
        Text1.Text = "1"
        Me.Close()
	End Sub
	
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            List1.Focus()
        End If
	End Sub
	
	Private Sub JK_FrmShowListForSelection_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		'UPGRADE_WARNING: Event JK_FrmShowListForSelection.Activated may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
        On Error Resume Next

        ' An empty list takes no Tab stop. This is checked again on every activation because items
        ' may be filled in after Load.
        If List1.Items.Count = 0 Then
            List1.TabStop = False
        Else
            List1.TabStop = True
        End If
        ' Focus goes to the list only when it has items to pick.
        If List1.Items.Count > 0 Then
            List1.Focus()
        End If
	End Sub
	
    Private Sub JK_FrmShowListForSelection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        If List1.Items.Count = 0 Then
            List1.TabStop = False
        Else
            List1.TabStop = True
        End If
    End Sub
	
	''' <summary>
	''' Keyboard moves change the selection without a click, so this handler repeats the same total
	''' as the Click handler.
	''' </summary>
	Private Sub List1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.TextChanged
		'UPGRADE_WARNING: Event List1.Change may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
        On Error Resume Next
        Dim J, List
        ' The total is worked out only while TxtTgross is visible; the designer starts it hidden.
        If TxtTgross.Visible = True Then
            TxtTgross.Text = ""
            ' Items are split on "  |  " and the fourth field is summed with Val, e.g. "A  |  B  |
            ' C  |  120.50" adds 120.5. A field that is not a number adds 0. For an item with
            ' fewer than four fields, On Error Resume Next skips that addition.
            For J = 0 To List1.Items.Count - 1
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If List1.GetSelected(J) Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1.List(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    List = Split(List1.Items(J).ToString, "  |  ")
                    'UPGRADE_WARNING: Couldn't resolve default property of object List(3). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    TxtTgross.Text = Val(TxtTgross.Text) + Val(List(3))
                End If
            Next J
        End If
	End Sub
	
    Private Sub List1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Click
        On Error Resume Next
        Dim J, List
        If TxtTgross.Visible = True Then
            TxtTgross.Text = ""
            ' The total is rebuilt from every selected item each time rather than adjusted, so it
            ' cannot drift from the current selection.
            For J = 0 To List1.Items.Count - 1
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If List1.GetSelected(J) Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1.List(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    List = Split(List1.Items.Item(J).ToString, "  |  ")
                    'UPGRADE_WARNING: Couldn't resolve default property of object List(3). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    TxtTgross.Text = Val(TxtTgross.Text) + Val(List(3))
                End If
            Next J
        End If
    End Sub
	
	Private Sub List1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next
        Dim K, Ch, Last, FirstIndex, Old, First, J
        ' Shift+F3 clears every selection, and F3 without Shift selects every item.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Shift Then
            For J = 0 To List1.Items.Count - 1
                List1.SelectedIndex = J
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If List1.GetSelected(J) = True Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1().Selected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B86EBB2-F405-45E8-90B4-2886FB991BD9"'
                    List1.SetSelected(J, False)
                End If
            Next J
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And Not eventArgs.Shift Then
            For J = 0 To List1.Items.Count - 1
                List1.SelectedIndex = J
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().Selected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B86EBB2-F405-45E8-90B4-2886FB991BD9"'
                List1.SetSelected(J, True)
            Next J
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Control Then
            For J = 0 To List1.Items.Count - 1
                List1.SelectedIndex = J
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If List1.GetSelected(J) = True Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1().Selected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B86EBB2-F405-45E8-90B4-2886FB991BD9"'
                    List1.SetSelected(J, False)
                Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1().Selected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B86EBB2-F405-45E8-90B4-2886FB991BD9"'
                    List1.SetSelected(J, True)
                End If
            Next J
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 fills the gap between the first and last selected items. With 2 and 6 selected,
            ' items 2 to 6 end up selected. With fewer than two selected, nothing changes.
            First = 0
            Old = 0
            For J = 0 To List1.Items.Count - 1
                List1.SelectedIndex = J
                'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If List1.GetSelected(J) = True Then
                    ' First and Old are 0/1 flags marking that a first and a later selected item
                    ' were found.
                    If First = 0 Then
                        First = 1
                        FirstIndex = J
                    End If
                    If First = 1 And J <> FirstIndex Then
                        Old = 1
                        Last = J
                    End If
                End If
            Next J
            ' Last is set only when Old is 1, so the fill runs only when both ends are known.
            If First > 0 And Old > 0 Then
                For J = FirstIndex To Last
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1().Selected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B86EBB2-F405-45E8-90B4-2886FB991BD9"'
                    List1.SetSelected(J, True)
                Next
            End If
        End If
		
		' Escape moves to Accept when anything is selected, and otherwise to Reject, which also
		' covers an empty list. Escape on either button returns focus here.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If List1.Items.Count > 0 Then
				Ch = False
				For K = 0 To List1.Items.Count - 1
                    'UPGRADE_WARNING: Couldn't resolve default property of object List1().GetSelected(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If List1.GetSelected(K) Then
                        Command1.Focus()
                        Ch = True
                        Exit For
                    End If
				Next K
                If Ch = False Then Command2.Focus()
			Else
                Command2.Focus()
			End If
			
		End If
		
    End Sub
	
	Private Sub List1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
		'UPGRADE_WARNING: Control event was not executed in correct order. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="95B01CE6-4B50-406E-9CE1-459979789CAD"'
        On Error Resume Next
        ' All key presses in the list are passed to DateFormatDll.Module1.KeyF.
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
End Class
