Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib

' Tick list of jk_SelectionwindowTx_multi: column 1 holds the tick flag, column 2 the item.
' Space or a double click ticks the current row; Enter returns the ticked items (or the current
' one) as a comma list in Text1 with Text2 "0"; Escape keeps the box text (Label1) with Text2 "1".
Partial Class SK_FrmMultiSelection

    Private Sub SK_FrmMultiSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Image1.Image Is Nothing Then
            Dim b As New Bitmap(13, 13)
            Using g As Graphics = Graphics.FromImage(b)
                g.DrawLines(Pens.Black, New Point() {New Point(2, 6), New Point(5, 10), New Point(11, 2)})
            End Using
            Image1.Image = b
        End If
    End Sub

    Private Sub ToggleRow(ByVal r As Integer)
        If r < MSHFlexGrid1.FixedRows Or r >= MSHFlexGrid1.Rows Then Exit Sub
        Dim c As Integer = MSHFlexGrid1.Col
        Dim sel As Boolean = MSHFlexGrid1.get_TextMatrix(r, 1) <> "1"
        MSHFlexGrid1.set_TextMatrix(r, 1, If(sel, "1", "0"))
        MSHFlexGrid1.Row = r
        MSHFlexGrid1.Col = 0
        MSHFlexGrid1.CellPicture = If(sel, Image1.Image, Nothing)
        MSHFlexGrid1.Col = c
    End Sub

    Private Sub SK_FrmMultiSelection_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                Dim picked As New List(Of String)
                For r As Integer = MSHFlexGrid1.FixedRows To MSHFlexGrid1.Rows - 1
                    If MSHFlexGrid1.get_TextMatrix(r, 1) = "1" Then picked.Add(MSHFlexGrid1.get_TextMatrix(r, 2))
                Next
                If picked.Count = 0 And MSHFlexGrid1.Row >= MSHFlexGrid1.FixedRows Then picked.Add(MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 2))
                Text1.Text = String.Join(",", picked.ToArray())
                Text2.Text = "0"
                e.Handled = True
                Me.Hide()
            Case Keys.Escape
                Text1.Text = Label1.Text
                Text2.Text = "1"
                e.Handled = True
                Me.Hide()
            Case Keys.Space
                ToggleRow(MSHFlexGrid1.Row)
                e.Handled = True
        End Select
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        If ch = ChrW(8) Then
            If Label1.Text.Length > 0 Then Label1.Text = Label1.Text.Substring(0, Label1.Text.Length - 1)
        ElseIf Not Char.IsControl(ch) And ch <> " "c Then
            Label1.Text &= ch
        Else
            Exit Sub
        End If
        If Label1.Text <> "" Then PmsUtl.SK_Resetgridtext(MSHFlexGrid1, Label1.Text, 0, 0)
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        If MSHFlexGrid1.MouseRow >= MSHFlexGrid1.FixedRows Then ToggleRow(MSHFlexGrid1.MouseRow)
    End Sub

End Class
