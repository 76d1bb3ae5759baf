''' <summary>
''' Tax mapping window of Jk_MultiColMultiSelectionWindow. Column 2 lists the source taxes and
''' column 3 takes the target tax, chosen with Enter from the Sql2 list on P_Con2. Space and F3
''' tick rows (JK_MultiSelection); Alt+F2 re-queries. Done or Esc returns the pairs in Text1 and
''' BRs through JK_MultiColSelStrWithNewLine, using the return column in Label9.
''' </summary>
Partial Class JK_FrmTaxMapper
    Public Sql2 As Object
    Public P_Con2 As ADODB.Connection
    Public BRs As ADODB.Recordset

    ' The row marks drawn in column 0: an empty box, or a box with a tick.
    Private Shared Function TickImage(ByVal Ticked As Boolean) As Bitmap
        Dim b As New Bitmap(13, 13)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.White)
            g.DrawRectangle(Pens.Black, 0, 0, 12, 12)
            If Ticked Then g.DrawLines(New Pen(Color.Black, 2), {New Point(2, 6), New Point(5, 9), New Point(10, 3)})
        End Using
        Return b
    End Function

    Private Sub ShowTargets()
        Dim rs As New ADODB.Recordset
        List1.Items.Clear()
        rs.Open(CStr(Sql2), P_Con2, ADODB.CursorTypeEnum.adOpenStatic)
        Do While Not rs.EOF
            List1.Items.Add(Convert.ToString(rs.Fields(0).Value))
            rs.MoveNext()
        Loop
        rs.Close()
        List1.Visible = True
        List1.BringToFront()
        If List1.Items.Count > 0 Then List1.SelectedIndex = 0
        List1.Focus()
    End Sub

    Private Sub Finish()
        Text1.Text = JK_MultiColSelStrWithNewLine(MSHFlexGrid1, Val(Label9.Text), BRs)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        Select Case e.keyCode
            Case Keys.Space, Keys.F3
                JK_MultiSelection(Me, e.keyCode, MSHFlexGrid1)
            Case Keys.F2
                Jk_ResetMultiColMultiSelectionWnd(e.shift, e.keyCode, MSHFlexGrid1, MSHFlexGrid1.Tag, Image1)
            Case Keys.Return
                If MSHFlexGrid1.Row > 0 Then ShowTargets()
            Case Keys.Escape
                Finish()
        End Select
    End Sub

    Private Sub List1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles List1.KeyDown
        If e.KeyCode = Keys.Return And List1.SelectedIndex >= 0 Then
            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 3, List1.SelectedItem.ToString)
        End If
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Escape Then
            e.Handled = True
            List1.Visible = False
            MSHFlexGrid1.Focus()
        End If
    End Sub

    Private Sub List1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles List1.DoubleClick
        List1_KeyDown(List1, New KeyEventArgs(Keys.Return))
    End Sub

    ' Typing in Text2 moves the list, or the grid, to the first entry that starts with the text.
    Private Sub Text2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Text2.TextChanged
        If List1.Visible Then
            Dim i As Integer = List1.FindString(Text2.Text)
            If i >= 0 Then List1.SelectedIndex = i
            Exit Sub
        End If
        For r As Integer = 1 To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.get_TextMatrix(r, 2).StartsWith(Text2.Text, StringComparison.OrdinalIgnoreCase) Then
                MSHFlexGrid1.Row = r
                Exit For
            End If
        Next
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Finish()
    End Sub
End Class
