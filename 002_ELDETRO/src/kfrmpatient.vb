' Form for entering and maintaining patient records. The user picks or types a patient number in
' Text1, fills the other fields, and then uses Command1 to accept, Command2 to reject and close,
' or Command3 to delete. Every handler passes the form itself (Me) to module routines such as
' K_Read_Patient, K_EditAdd_Patient and K_Increament_Patient, so those routines read and write the
' form's controls directly. Text1 drives the flow: each change reloads by number, F2 opens a
' lookup list, and each key goes through the number-reservation routines. K_DeleteReject_Patient
' runs on every close, however the form is closed.
Imports DateFormatDll

Friend Class kfrmpatient
    Inherits System.Windows.Forms.Form
    Public K_RejNo As Integer
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' With On Error Resume Next, a runtime error inside any called routine skips to the next
        ' statement instead of aborting, so later steps still run after a failure.
        On Error Resume Next
        Dim MyInpStr As String = String.Empty
        ' Checks run in a fixed order and stop at the first failure, moving focus to the offending
        ' field. Val reads leading digits, so "12ab" passes as 12 while "ab" or blank gives 0 and
        ' is rejected.
        If Val(Text1.Text) <= 0 Then
            MsgBox("Please Enter Valid Patient No.", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If
        If Text2.Text.Trim = "" Then
            MsgBox("Please Enter Valid Patient Name", MsgBoxStyle.Information)
            Text2.Focus()
            Exit Sub
        End If
        ' The duplicate check runs before the sex and age checks, so a duplicate is reported even
        ' when those fields are still empty.
        If K_Duplicate_Patient(Me) = True Then
            MsgBox("Duplicate Entry", MsgBoxStyle.Information)
            Text2.Focus()
            Exit Sub
        End If
        ' Checked is Boolean and compared with 0 (False), so this fires only when neither sex
        ' option is selected.
        If Option1.Checked = 0 And Option2.Checked = 0 Then
            MsgBox("Please Define Sex", MsgBoxStyle.Information)
            Option1.Focus()
            Exit Sub
        End If
        If Val(Text5.Text) <= 0 Then
            MsgBox("Please Enter Age", MsgBoxStyle.Information)
            Text5.Focus()
            Exit Sub
        End If
        MyInpStr = "Accept !!!" & vbCr & "Are You Sure ?"
        If MsgBox(MyInpStr, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Save first, then K_Increament_Patient, and then focus returns to the name field so
            ' the next entry can start straight away.
            K_EditAdd_Patient(Me)
            K_Increament_Patient(Me)
            Text2.Focus()
        Else
            Exit Sub
        End If

    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Red while the button has focus and lime when it loses it, a visual focus cue shared by
        ' all three command buttons.
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Esc (27) on a button sends focus back to the patient number. The character is written
        ' back unchanged and is swallowed only if it is Chr(0).
        If KeyAscii = 27 Then Text1.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim MyInpStr As String = String.Empty
        ' The dialog result is held as a string and compared with vbYes, so only a Yes answer
        ' proceeds.
        MyInpStr = MsgBox("   Reject !!!" & vbCr & "Close this window ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If MyInpStr = vbYes Then
            K_DeleteReject_Patient(Me)
            ' Closing raises FormClosed, which calls K_DeleteReject_Patient again, so on this path
            ' that routine runs twice.
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then Text1.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim MyInpStr As String = String.Empty
        MyInpStr = "Delete !!!" & vbCr & "Are You Sure ?"
        If MsgBox(MyInpStr, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            K_Delete_Patient(Me)
            K_Increament_Patient(Me)

            ' Re-running the Load handler moves the form back to the top-left corner, calls
            ' K_Clear_Patient and calls K_Increament_Patient once more, so after a delete
            ' K_Increament_Patient has run twice.
            Call kfrmpatient_Load(Me, New System.EventArgs())
        Else
            Exit Sub
        End If
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then Text1.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub kfrmpatient_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Pins the form to the screen origin each time the handler runs, including when it is
        ' re-run after a delete.
        Me.Left = 0
        Me.Top = 0
        K_Clear_Patient(Me)
        K_Increament_Patient(Me)

    End Sub
    Private Sub kfrmpatient_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        On Error Resume Next
        ' Runs for every close path, whether through Command2 or the window's own close, so the
        ' reject routine cannot be skipped by closing the window directly.
        K_DeleteReject_Patient(Me)
    End Sub
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        ' A double-click behaves like pressing Enter (13) in the grid, so both paths share the
        ' selection logic below.
        Call MSHFlexGrid1_KeyPressEvent(MSHFlexGrid1, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(13))
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            ' Column 0 of the current row holds the patient number. Writing it into Text1 raises
            ' Text1_TextChanged, which loads that patient through K_Read_Patient.
            Text1.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 0) 'COD
            MSHFlexGrid1.Visible = False
            Frame15.Visible = False
            Text2.Focus()
        ElseIf eventArgs.keyAscii = 27 Then
            MSHFlexGrid1.Visible = False
            Frame15.Visible = False
            Text2.Focus()
        End If
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        ' Leaving the grid is treated as Esc, so the list never stays open after focus moves away.
        Call MSHFlexGrid1_KeyPressEvent(MSHFlexGrid1, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(27))
    End Sub
    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option1.KeyPress
        On Error Resume Next
        keyF(eventArgs)
    End Sub
    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option2.KeyPress
        On Error Resume Next
        keyF(eventArgs)

    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' Fires on every edit, not just on completion, so typing "12" calls K_Read_Patient first
        ' with 1 and then with 12. Text that does not start with a digit gives 0.
        K_Read_Patient(Me, Val(Text1.Text))
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim MyInpStr As String = String.Empty
        Dim Cancel As Boolean
        Dim MyciText As String = String.Empty
        Dim rs As ADODB.Recordset
        Dim MyCoName, MyCostr, Myfldwid, Myfldwhi As String
        Dim _Myint_ColSelection As Boolean
        ' The machine name identifies this workstation when a number is reserved and appears in
        ' the message if another reservation blocks it.
        MyciText = My.Computer.Name


        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            rs = New ADODB.Recordset
            ' CursorType 3 and LockType 2 are the ADO static cursor and pessimistic lock. The
            ' single parameter row sets the sort direction of the lookup list.
            rs.Open("select parameter.comboascdsc as ASDS From parameter", G_Con, 3, 2)
            If Not IsDBNull(rs.Fields("ASDS").Value) Then
                _Myint_ColSelection = CBool(rs.Fields("ASDS").Value)
            Else
                ' A null setting defaults to ascending order.
                _Myint_ColSelection = True
            End If
            rs.Close()

            If _Myint_ColSelection = True Then
                MyCostr = "Select Patient.Patientno As [Patient NO],Patient.Patientname As [Patient NAME],Address,City,Age,Weight,sex from Patient order by Patientno"
            Else
                MyCostr = "Select Patient.Patientno As [Patient NO],Patient.Patientname As [Patient Name],Address,City,Age,Weight,sex from Patient order by Patientno desc"
            End If
            ' Column names, widths and per-column flags are parallel comma lists and must stay the
            ' same length as the query's seven columns.
            MyCoName = "[Patient NO],[Patient NAME],Address,City,Age,Weight,sex"
            Myfldwid = "1200,2000,1200,1200,1000,1000,1000"
            Myfldwhi = "1,1,1,1,1,1,1"
            ' The list is bound to Text1, so picking a row returns the chosen patient number into
            ' that box.
            Sk_MultiColSelectionWindow(Text1, MyCostr, G_Con, Text1, MyCoName, Myfldwid, Myfldwhi, 0, 0, Nothing, "LIST Of PATIENT MASTER", 1, 1, MyCostr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' Everything from here on runs on every KeyDown in Text1, not only on F2, and each call
        ' receives the key code.
        JK_PrevMultiIntSno(eventArgs.KeyCode, Text1, "Patientno", "", "[Patient]", G_Con, Date.MinValue, "", 0)
        ' Checks that the typed number can be reserved in DiagDoneMaster for this workstation and
        ' saves the reservation only when that check succeeds. When it fails, the user is told the
        ' number is taken.
        If Sk_MultiIntNoCreatable(Text1, "Sno", "Sname", "DiagDoneMaster", G_Con, MyciText, "", "") = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & MyciText & " ???", MsgBoxStyle.Information)
            Cancel = True
        Else
            SK_SavemultiIntSno(Text1, "Sno", "DiagDoneMaster", G_Con, "")
        End If
        ' Runs after the reservation step whatever its outcome, again with the raw key code.
        K_Increament_Patient_Insert(Me, eventArgs.KeyCode)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' Enter (13) moves from the patient number to the name field.
        If Asc(eventArgs.KeyChar) = 13 Then Text2.Focus()
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Lowercase ASCII letters (97–122) are turned into capitals before the shared keyF
        ' handling, so typing "b" (98) stores "B". Other characters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        keyF(eventArgs)


    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        ' Same uppercase conversion as the name field, applied to Text3.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        keyF(eventArgs)

    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        ' Same uppercase conversion applied to Text4. Text5 and Text7 get no case change.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        keyF(eventArgs)
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        ' Text5 holds the age, which Command1 rejects unless Val gives a value above zero.
        Keyb(eventArgs)

    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        keyF(eventArgs)
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        keyF(eventArgs)
    End Sub
End Class
