Option Strict Off
Option Explicit On

''' <summary>
''' Multi-unit quantity panel of the entry screens, loaded by pmsClsMultiUnit_UC: dg has one
''' column per unit ("_" + unit number) with the unit factor (row 0), unit value (row 1), the
''' typed quantities (row 2), batch factor (row 3) and pack factor (row 4). As quantities are
''' typed, txtTotalQty gets the total in the primary unit and, by Tag ("Q" quantity, "F"
''' free, "R" replacement), txtQty / txtFree / txtMRpl get "unit=qty:unit=qty:". Enter on the
''' last unit (or Escape) hands the total to the screen's box named in lblQtyControl, hides
''' the panel and moves to the box named in lblNextControl.
''' </summary>
Public Class pmsUCMultiUnit

    Private Const ValueRow As Integer = 2

    ''' <summary>Primary units in one of unit column c: batch or pack factor when used, else the unit value.</summary>
    Private Function UnitMultiplier(ByVal c As Integer) As Double
        Dim m As Double = 0
        If chkUsePackFactor.Checked AndAlso dg.Rows.Count > 4 Then m = Val(CStr(If(dg.Rows(4).Cells(c).Value, "")))
        If m = 0 AndAlso chkBatchFactor.Checked AndAlso dg.Rows.Count > 3 Then m = Val(CStr(If(dg.Rows(3).Cells(c).Value, "")))
        If m = 0 AndAlso dg.Rows.Count > 1 Then m = Val(CStr(If(dg.Rows(1).Cells(c).Value, "")))
        Return If(m = 0, 1, m)
    End Function

    ''' <summary>Works out the total and the unit string from the typed row.</summary>
    Friend Sub RecalculateTotal()
        If dg.Rows.Count <= ValueRow Then Exit Sub
        Dim total As Double = 0
        Dim parts As New System.Text.StringBuilder
        For c As Integer = 1 To dg.Columns.Count - 1
            Dim qty As Double = Val(CStr(If(dg.Rows(ValueRow).Cells(c).Value, "")))
            If qty = 0 Then Continue For
            total += qty * UnitMultiplier(c)
            parts.Append(dg.Columns(c).Name.TrimStart("_"c)).Append("=").Append(qty).Append(":")
        Next
        txtTotalQty.Text = If(total = 0, "", CStr(total))
        Select Case CStr(If(Me.Tag, "Q"))
            Case "F"
                txtFree.Text = parts.ToString()
            Case "R"
                txtMRpl.Text = parts.ToString()
            Case Else
                txtQty.Text = parts.ToString()
        End Select
    End Sub

    Private Sub dg_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dg.CellEndEdit
        If e.RowIndex = ValueRow Then RecalculateTotal()
    End Sub

    Private Function FindOnScreen(ByVal name As String) As Control
        If String.IsNullOrEmpty(name) OrElse Me.FindForm() Is Nothing Then Return Nothing
        Dim found() As Control = Me.FindForm().Controls.Find(name, True)
        Return If(found.Length > 0, found(0), Nothing)
    End Function

    ''' <summary>Hands the total to the quantity box, hides the panel and moves on.</summary>
    Friend Sub FinishEntry()
        dg.EndEdit()
        RecalculateTotal()
        Dim qtyBox As Control = FindOnScreen(lblQtyControl.Text)
        If qtyBox IsNot Nothing AndAlso txtTotalQty.Text <> "" Then qtyBox.Text = txtTotalQty.Text
        Me.Hide()
        Dim nextBox As Control = FindOnScreen(lblNextControl.Text)
        If nextBox IsNot Nothing Then
            nextBox.Focus()
        ElseIf qtyBox IsNot Nothing Then
            qtyBox.Focus()
        End If
    End Sub

    ' Enter moves across the units; from the last one (or with Escape) the entry is finished.
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Escape Then
            FinishEntry()
            Return True
        End If
        If keyData = Keys.Return AndAlso dg.CurrentCell IsNot Nothing Then
            dg.EndEdit()
            RecalculateTotal()
            If dg.CurrentCell.ColumnIndex >= dg.Columns.Count - 1 Then
                FinishEntry()
            Else
                dg.CurrentCell = dg.Item(dg.CurrentCell.ColumnIndex + 1, ValueRow)
            End If
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub dg_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dg.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Digits_KeyPress
        AddHandler e.Control.KeyPress, AddressOf Digits_KeyPress
    End Sub

    Private Sub Digits_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c) Then e.Handled = True
    End Sub
End Class
