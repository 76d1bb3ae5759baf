Partial Friend Class kfrm150708
    ''' <summary>
    ''' The next-visit date must be empty or a real date; a real date also sets DTPicker2. A wrong
    ''' date is refused and the focus stays.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        If MaskEdBox2.Text.Replace("/", "").Trim = "" Then
            eventArgs.Cancel = False
        ElseIf IsDate(MaskEdBox2.Text) Then
            DTPicker2.Value = CDate(MaskEdBox2.Text)
            eventArgs.Cancel = False
        Else
            MsgBox("Invalid Date", MsgBoxStyle.Information, "PMS")
            eventArgs.Cancel = True
        End If
    End Sub

    ' Shows the names of Master in lstMaster (FrameList); the one picked is added as a new line to
    ' Target.
    Private Sub ShowMasterList(ByVal Master As String, ByVal Target As TextBox)
        Dim dt As DataTable = pmsFillDataTable("select sname from " & Master & " order by sname", pms.ADOStrcnn)
        lstMaster.Items.Clear()
        For Each r As DataRow In dt.Rows
            lstMaster.Items.Add(r("sname").ToString)
        Next
        lstMaster.Tag = Target.Name
        FrameList.Text = Master
        FrameList.Visible = True
        FrameList.BringToFront()
        If lstMaster.Items.Count > 0 Then lstMaster.SelectedIndex = 0
        lstMaster.Focus()
    End Sub

    ''' <summary>Problem list (ProblemMaster) for Text4.</summary>
    Private Sub Label35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label35.Click
        ShowMasterList("ProblemMaster", Text4)
    End Sub

    ''' <summary>Diagnosis list (DiagDoneMaster) for Text8.</summary>
    Private Sub Label36_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label36.Click
        ShowMasterList("DiagDoneMaster", Text8)
    End Sub

    ''' <summary>Precaution list (PrecautionMaster) for Text9.</summary>
    Private Sub Label37_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label37.Click
        ShowMasterList("PrecautionMaster", Text9)
    End Sub

    Private Sub lstMaster_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstMaster.KeyDown
        If e.KeyCode <> Keys.Return And e.KeyCode <> Keys.Escape Then Exit Sub
        e.Handled = True
        Dim target As TextBox = Me.Controls.Find(CStr(lstMaster.Tag), True)(0)
        If e.KeyCode = Keys.Return And lstMaster.SelectedIndex >= 0 Then
            target.Text = If(target.Text = "", "", target.Text & vbCrLf) & lstMaster.SelectedItem.ToString
        End If
        FrameList.Visible = False
        target.Focus()
        target.SelectionStart = Len(target.Text)
    End Sub

    Private Sub lstMaster_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstMaster.DoubleClick
        lstMaster_KeyDown(lstMaster, New KeyEventArgs(Keys.Return))
    End Sub

    ' The fields show lime while they have focus and white after, and Enter moves on, as Text6 does.
    Private Sub Fields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text3.Enter, Text4.Enter, Text5.Enter, Text6.Enter, Text25.Enter
        On Error Resume Next
        eventSender.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Fields_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave, Text3.Leave, Text4.Leave, Text5.Leave, Text25.Leave
        On Error Resume Next
        eventSender.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Fields_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress, Text4.KeyPress, Text5.KeyPress, Text25.KeyPress
        On Error Resume Next
        DateFormatDll.KeyF(eventArgs)
    End Sub

    ' Command4 turns red with focus and lime after, as Command1-3 do.
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = Color.Red
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = Color.Lime
    End Sub

    ' The next-visit picker writes MaskEdBox2 as DTPicker1 writes MaskEdBox1.
    Private Sub DTPicker2_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker2.CloseUp
        On Error Resume Next
        MaskEdBox2.Text = Format(DTPicker2.Value, "dd/MM/yyyy")
    End Sub
End Class
