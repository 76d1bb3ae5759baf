' Handles keyboard, mouse, focus and button events for part of the kfrm150708 form, mainly the
' grid dg, the text box txtOtherMove and the close button. Pressing Enter on the grid and
' double-clicking it both call rkMedicineEcomaddUp, and Delete calls K_Delete_Recomended_Medicine.
' Entering a grid cell fills lblCompHeading and asks dm_GetProductComposition for the row's column
' 3 value. Leaving a cell blanks both labels, so they only ever describe the cell that currently
' has focus. Most handlers use On Error Resume Next, so a failing statement is skipped and the
' next one runs; many handlers have empty bodies.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Class kfrm150708
    Inherits System.Windows.Forms.Form

    Private Sub txtOtherMove_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOtherMove.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData keeps the modifier keys in its high bits (Shift &H10000, Control &H20000, Alt
        ' &H40000), so integer division by &H10000 leaves their sum: Ctrl+Shift gives 2 + 1 = 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Key code 27 is Escape, so Escape hands focus to Command2.
        If KeyCode = 27 Then
            Command2.Focus()
        End If

    End Sub

    Private Sub txtOtherMove_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOtherMove.Leave
        On Error Resume Next
        ' Clears the shared NMasterFlag every time focus leaves txtOtherMove, whatever path it
        ' leaves by.
        NMasterFlag = False
    End Sub

    Private Sub txtOtherMove_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtOtherMove.MouseMove

    End Sub

    Public Sub txtOtherMove_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtOtherMove.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If txtOtherMove.Text = "" Then
            Cancel = True
        End If

    End Sub

    Private Sub MSFLEXOther_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFLEXOther.Enter

    End Sub

    Private Sub Frame6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame6.Enter

    End Sub

    Private Sub dg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub
    Private Sub dg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        On Error Resume Next
        ' In VB the comparison binds tighter than And, so this reads as F9, or Control held
        ' together with A; either one moves focus to Text18.
        If e.KeyCode = Keys.F9 Or (e.Control And e.KeyCode = Keys.A) Then
            Text18.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            ' Runs the delete routine only when the grid has at least one row, so Delete on an
            ' empty grid does nothing.
            If dg.RowCount > 0 Then
                K_Delete_Recomended_Medicine()
            End If
        End If
        ' 13 is the Enter key. SuppressKeyPress keeps the grid from acting on Enter itself, such
        ' as moving to the next row, so the routine works on the row the user was on.
        If e.KeyCode = 13 Then
            rkMedicineEcomaddUp()
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub MaskEdBox1_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MaskEdBox1.MaskInputRejected

    End Sub

    Private Sub Text14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text14.TextChanged

    End Sub

    Private Sub DTPicker1_CallbackKeyDown(ByVal sender As Object, ByVal e As AxMSComCtl2.DDTPickerEvents_CallbackKeyDownEvent) Handles DTPicker1.CallbackKeyDown

    End Sub

    Private Sub DTPicker2_CallbackKeyDown(ByVal sender As Object, ByVal e As AxMSComCtl2.DDTPickerEvents_CallbackKeyDownEvent) Handles DTPicker2.CallbackKeyDown

    End Sub

    Private Sub frameProblem_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frameProblem.Enter

    End Sub

    Private Sub Text6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.TextChanged

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim Msg As MsgBoxResult
        On Error Resume Next
        ' Chr(13) puts the question on its own line under the title text.
        Msg = MsgBox("   Close !!!" & Chr(13) & "Close this window ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Msg = MsgBoxResult.Yes Then
            ' With AutoValidate disabled, no Validating handler, such as txtOtherMove_Validating,
            ' runs as focus leaves the controls during Close.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub

    Private Sub dg_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseClick

    End Sub


    Private Sub _Command10_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command10_1.Click

    End Sub


    Private Sub dg_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDoubleClick
        On Error Resume Next
        ' Double-click calls the same routine as Enter in dg_KeyDown, so both gestures act alike.
        rkMedicineEcomaddUp()
    End Sub

    Private Sub dg_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellEnter
        Dim rowno As Integer
        On Error Resume Next
        ' If there is no current row, the error is skipped and rowno keeps its default of 0.
        rowno = dg.CurrentRow.Index
        ' A row with an empty first column leaves the labels as they are and skips the composition
        ' lookup.
        If dg.Item(0, rowno).Value.ToString = "" Then
            Exit Sub
        End If
        If dg.Rows.Count >= 0 Then
            ' Val reads the leading number from column 3 and gives 0 for text with no number, so
            ' "12abc" passes 12 and "abc" passes 0.
            Call dm_GetProductComposition(Val(dg.Item(3, rowno).Value))
            ' Column 0's text becomes the heading shown above the composition.
            lblCompHeading.Text = dg.Item(0, rowno).Value.ToString
        Else
            lblCompHeading.Text = ""
            lblComposition.Text = ""
        End If
    End Sub

    Private Sub dg_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellLeave
        On Error Resume Next
        ' Blanking the labels here keeps an old composition from showing once the cell loses
        ' focus; CellEnter on the next cell fills them again.
        lblCompHeading.Text = ""
        lblComposition.Text = ""
    End Sub

    Private Sub Text25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text25.TextChanged

    End Sub

    Private Sub Txtmobileno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txtmobileno.TextChanged

    End Sub

    Private Sub Option1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.CheckedChanged

    End Sub

    Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged

    End Sub

    Private Sub Text2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.TextChanged

    End Sub

    Private Sub Text3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text3.TextChanged

    End Sub

    Private Sub cmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged

    End Sub

    Private Sub txtageIntext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtageIntext.TextChanged

    End Sub

    Private Sub Text7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text7.TextChanged

    End Sub

    Private Sub Text16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text16.TextChanged

    End Sub

    Private Sub Text4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text4.TextChanged

    End Sub

    Private Sub Text8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text8.TextChanged

    End Sub

    Private Sub Text9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text9.TextChanged

    End Sub

    Private Sub Text20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text20.TextChanged

    End Sub

    Private Sub btnClose_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Enter
        On Error Resume Next
        ' The button turns red while it has focus and goes back to lime in btnClose_Leave, so the
        ' user can see it is selected.
        btnClose.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnClose_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Leave
        On Error Resume Next
        btnClose.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text12.LostFocus

    End Sub

End Class
