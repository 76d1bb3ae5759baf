Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Multi-pick list (Sk_MultiColMultiSelectionWindowPurOrder): column 0 shows the tick mark
''' (Image1), column 1 holds "1" for a ticked row, the query fields follow. Space or a double
''' click ticks a row, digits typed in the QTY column set its quantity and tick it, letters
''' search the current column. Enter returns the ticked rows: Text1 = the return column
''' (Label9) and txtQty = the quantities, both comma lists in the same order, Text2 = "0".
''' Escape returns nothing (Text2 = "1").
''' </summary>
Partial Class SK_FrmMulticolMultiSelection
    Inherits System.Windows.Forms.Form

    Private searchText As String = String.Empty
    Private searchTime As Date = Date.MinValue

    Private Sub SK_FrmMulticolMultiSelection_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Image1.Image Is Nothing Then
            Dim mark As New Bitmap(12, 12)
            Using g As Graphics = Graphics.FromImage(mark)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawLines(New Pen(Color.DarkGreen, 2), New Point() {New Point(1, 6), New Point(4, 10), New Point(11, 1)})
            End Using
            Image1.Image = mark
        End If
    End Sub

    Private Sub SK_FrmMulticolMultiSelection_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Dim more As Integer = MSHFlexGrid1.Rows - 13
        Label3.Text = If(more > 0, more & " MORE RECORDS", "")
        MSHFlexGrid1.Focus()
    End Sub

    Private Function QtyCol() As Integer
        For c As Integer = 2 To MSHFlexGrid1.Cols - 1
            If MSHFlexGrid1.TextMatrix(0, c).Trim().ToUpper() = "QTY" Then Return c
        Next
        Return -1
    End Function

    Private Sub SetTick(ByVal row As Integer, ByVal ticked As Boolean)
        If row < MSHFlexGrid1.FixedRows OrElse row >= MSHFlexGrid1.Rows Then Exit Sub
        Dim keepRow As Integer = MSHFlexGrid1.Row, keepCol As Integer = MSHFlexGrid1.Col
        MSHFlexGrid1.TextMatrix(row, 1) = If(ticked, "1", "0")
        MSHFlexGrid1.Row = row
        MSHFlexGrid1.Col = 0
        MSHFlexGrid1.CellPicture = If(ticked, Image1.Image, Nothing)
        MSHFlexGrid1.CellPictureAlignment = 4
        MSHFlexGrid1.Row = keepRow
        MSHFlexGrid1.Col = keepCol
    End Sub

    Friend Sub TakeTicked()
        Dim values As New List(Of String), qtys As New List(Of String)
        Dim retCol As Integer = CInt(Val(Label9.Text)), qCol As Integer = QtyCol()
        For r As Integer = MSHFlexGrid1.FixedRows To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.TextMatrix(r, 1) = "1" AndAlso retCol < MSHFlexGrid1.Cols Then
                values.Add(MSHFlexGrid1.TextMatrix(r, retCol))
                qtys.Add(If(qCol > 0, MSHFlexGrid1.TextMatrix(r, qCol), ""))
            End If
        Next
        Text1.Text = String.Join(",", values.ToArray())
        txtQty.Text = String.Join(",", qtys.ToArray())
        Text2.Text = "0"
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SK_FrmMulticolMultiSelection_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            TakeTicked()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            Text1.Text = ""
            txtQty.Text = ""
            Text2.Text = "1"
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        End If
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        Dim row As Integer = MSHFlexGrid1.Row
        If row < MSHFlexGrid1.FixedRows Then Exit Sub
        Dim qCol As Integer = QtyCol()
        If qCol > 0 AndAlso MSHFlexGrid1.Col = qCol AndAlso (Char.IsDigit(ch) OrElse ch = "."c OrElse ch = ChrW(8)) Then
            Dim text As String = MSHFlexGrid1.TextMatrix(row, qCol)
            If ch = ChrW(8) Then
                text = If(text.Length > 0, text.Substring(0, text.Length - 1), "")
            ElseIf Not (ch = "."c AndAlso text.Contains(".")) Then
                text &= ch
            End If
            MSHFlexGrid1.TextMatrix(row, qCol) = text
            SetTick(row, Val(text) > 0)
        ElseIf ch = " "c Then
            SetTick(row, MSHFlexGrid1.TextMatrix(row, 1) <> "1")
        ElseIf Not Char.IsControl(ch) Then
            If (Now - searchTime).TotalMilliseconds > 1200 Then searchText = String.Empty
            searchTime = Now
            searchText &= ch
            Label1.Text = searchText
            PmsUtl.SK_Resetgridtext(MSHFlexGrid1, searchText, 1, 1)
        End If
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        Dim row As Integer = MSHFlexGrid1.MouseRow
        If row >= MSHFlexGrid1.FixedRows Then SetTick(row, MSHFlexGrid1.TextMatrix(row, 1) <> "1")
    End Sub
End Class
