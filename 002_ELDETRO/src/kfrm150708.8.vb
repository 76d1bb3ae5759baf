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
        Dim target As TextBox = If(CStr(lstMaster.Tag) = Text9.Name, Text9, Text8)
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
End Class
