''' <summary>
''' Find window of the report grids: looks for Text1 in the grid the caller put in
''' kfrmToolBar.KGrid, cell by cell after the current one (row by row), and selects the cell found.
''' </summary>
Friend Class kfrmfind
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = kfrmToolBar.KGrid
        If g Is Nothing OrElse Text1.Text = "" Then Exit Sub
        Dim how As CompareMethod = If(Check1.Checked, CompareMethod.Binary, CompareMethod.Text)
        Dim cols As Integer = g.Cols
        Dim start As Integer = g.Row * cols + g.Col + 1
        For n As Integer = start To g.Rows * cols - 1
            Dim r As Integer = n \ cols
            Dim c As Integer = n Mod cols
            If InStr(1, g.get_TextMatrix(r, c), Text1.Text, how) > 0 Then
                g.Row = r
                g.Col = c
                g.TopRow = r
                Exit Sub
            End If
        Next
        MsgBox("""" & Text1.Text & """ Not Found", MsgBoxStyle.Information, "Find")
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

End Class
