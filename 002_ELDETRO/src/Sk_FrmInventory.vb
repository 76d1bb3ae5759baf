Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Party inventory entry (closing stock at a party): number and date, party (F2 lists the
''' parties), the rate the stock is valued on (Text7), the product grid (closing quantity and
''' rate are typed into the cell editor Text20), and the sale / transfer-out bills still in
''' transit (F2 in their grid adds bills, Delete removes one). The work is done by
''' Sk_ModInventory.
''' </summary>
Partial Class Sk_FrmInventory
    Inherits System.Windows.Forms.Form

    Private Const ColClosing As Integer = 5
    Private Const ColRate As Integer = 8

    Private Sub Sk_FrmInventory_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Sk_ModInventory.Sk_PrepareInventoryForm(Me)
    End Sub

    Private Sub Sk_FrmInventory_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape AndAlso Not Picture3.Visible Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            Sk_ModInventory.Sk_GetInventoryNo(Me)
            MaskEdBox1.Focus()
        End If
    End Sub

    Private Sub MaskEdBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MaskEdBox1.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            If Not IsDate(MaskEdBox1.Text) Then
                MsgBox("Please Enter A Valid Date", MsgBoxStyle.Information)
                Exit Sub
            End If
            Text2.Focus()
        End If
    End Sub

    ''' <summary>F2, or Enter on a name that is not a party, opens the party list.</summary>
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text2.KeyDown
        If e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.Return Then Exit Sub
        e.Handled = True
        If e.KeyCode = Keys.F2 OrElse Text2.Text.Trim() = "" OrElse Not SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", G_Con, "") Then
            Sk_ModSelection.Sk_Selectionwindow(Text2, "Select pname From Party Order By pname", "PARTY LIST", G_Con, Text7, 0)
            If Text2.Text.Trim() = "" OrElse Not SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", G_Con, "") Then Exit Sub
        End If
        Sk_ModInventory.Sk_GetInventoryPartyDetail(Me)
        Text7.Focus()
    End Sub

    ''' <summary>Expands a rate name ("P" → PURCHASERATE …) and revalues the grid on it.</summary>
    Private Sub Text7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text7.KeyDown
        If e.KeyCode <> Keys.Return Then Exit Sub
        e.Handled = True
        If Sk_ModInventory.Sk_CALONValidate_100210(Text7) AndAlso Text7.Text.Trim() <> "" Then
            Sk_ModInventory.SK_InventoryRateChangeCal(Me)
            MSHFlexGrid1.Focus()
        Else
            MsgBox("Rate: PURCHASERATE, SALERATE, MRP, INSTRATE, TRADERATE or MSRRATE", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Check5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check5.CheckedChanged
        If Check4.CheckState = CheckState.Checked Then Exit Sub
        Sk_ModInventory.SK_NetSecOnGiveNRate()
    End Sub

    ''' <summary>Rows 1 to Rows-2 are products; the last row holds the totals.</summary>
    Private Function EditableCell() As Boolean
        Return MSHFlexGrid1.Row >= 1 AndAlso MSHFlexGrid1.Row <= MSHFlexGrid1.Rows - 2 AndAlso
            (MSHFlexGrid1.Col = ColClosing OrElse MSHFlexGrid1.Col = ColRate)
    End Function

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        If eventArgs.keyCode = Keys.Return AndAlso EditableCell() Then
            Sk_ModInventory.SK_SetcursorInvent(MSHFlexGrid1, Text20, Picture3)
        ElseIf eventArgs.keyCode = Keys.Insert Then
            Sk_ModInventory.Sk_AddInventoryProduct(MSHFlexGrid1)
        End If
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        If (Char.IsDigit(ch) OrElse ch = "."c) AndAlso EditableCell() Then
            Sk_ModInventory.SK_SetcursorInvent(MSHFlexGrid1, Text20, Picture3)
            Text20.Text = ch
            Text20.SelectionStart = Text20.Text.Length
        End If
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        If EditableCell() Then Sk_ModInventory.SK_SetcursorInvent(MSHFlexGrid1, Text20, Picture3)
    End Sub

    ''' <summary>Enter stores the typed value and works the row out again; Escape drops it.</summary>
    Private Sub Text20_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text20.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CloseEditor()
        ElseIf e.KeyCode = Keys.Return Then
            e.Handled = True
            Dim r As Integer = Val(P_Mrow), c As Integer = Val(P_Mcol)
            If c = ColRate Then
                MSHFlexGrid1.TextMatrix(r, c) = Format(Val(Text20.Text), "########0.00")
            Else
                MSHFlexGrid1.TextMatrix(r, c) = Val(Text20.Text)
            End If
            RecalculateRow(r)
            Sk_ModInventory.Sk_GetInventoryTotal(MSHFlexGrid1, Label8, Label10, Label12, 1)
            CloseEditor()
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Text20.KeyPress
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse (e.KeyChar = "."c AndAlso Not Text20.Text.Contains("."))) Then e.Handled = True
    End Sub

    Private Sub CloseEditor()
        Picture3.Visible = False
        Text20.Visible = False
        MSHFlexGrid1.Focus()
    End Sub

    ''' <summary>TOTAL = CLOSING + TRANSIT, AMOUNT = TOTAL × RATE, NET-SEC = OP+PRY − CREDIT − TOTAL.</summary>
    Private Sub RecalculateRow(ByVal r As Integer)
        With MSHFlexGrid1
            .TextMatrix(r, 7) = Val(Format(Val(.TextMatrix(r, 5)) + Val(.TextMatrix(r, 6)), "########0.0###"))
            .TextMatrix(r, 9) = Format(Val(.TextMatrix(r, 7)) * Val(.TextMatrix(r, 8)), "########0.00")
            .TextMatrix(r, 10) = Val(Format(Val(.TextMatrix(r, 3)) - Val(.TextMatrix(r, 4)) - Val(.TextMatrix(r, 7)), "########0.0###"))
            If Check5.CheckState = CheckState.Unchecked Then
                .TextMatrix(r, 12) = Format(Val(.TextMatrix(r, 13)) + Val(.TextMatrix(r, 14)) - Val(.TextMatrix(r, 15)) - Val(.TextMatrix(r, 9)), "########0.00")
            Else
                .TextMatrix(r, 12) = Format(Val(.TextMatrix(r, 10)) * Val(.TextMatrix(r, 8)), "########0.00")
            End If
        End With
    End Sub

    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        TransitBillKey(MSHFlexGrid2, eventArgs.keyCode, 1)
    End Sub

    Private Sub MSHFlexGrid3_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid3.KeyDownEvent
        TransitBillKey(MSHFlexGrid3, eventArgs.keyCode, 2)
    End Sub

    ''' <summary>F2 or Insert adds bills in transit (type 1 sale, 2 transfer out); Delete removes the current one.</summary>
    Private Sub TransitBillKey(ByVal grid As AxMSHFlexGrid, ByVal keyCode As Integer, ByVal billType As Integer)
        If keyCode = Keys.F2 OrElse keyCode = Keys.Insert Then
            Sk_ModInventory.Sk_GetInventoryTransitBills(Me, grid, Text2, billType)
        ElseIf keyCode = Keys.Delete AndAlso grid.Row >= 1 AndAlso grid.Rows > 1 Then
            If MsgBox("Remove Bill " & grid.TextMatrix(grid.Row, 0) & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Sk_ModInventory.Sk_RemoveInventoryTransitBills(grid, billType)
            End If
        End If
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Sk_ModInventory.Sk_RefreshInventorydetail(Me)
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        Sk_ModInventory.Sk_AcceptInventoryNo(Me)
    End Sub

    Private Sub Command3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command3.Click
        Sk_ModInventory.Sk_AddInventoryProduct(MSHFlexGrid1)
    End Sub

    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        Me.Close()
    End Sub

    Private Sub Command6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command6.Click
        Sk_ModInventory.Sk_GetCLosingFromTransit(Me)
        Sk_ModInventory.Sk_GetInventoryTotal(MSHFlexGrid1, Label8, Label10, Label12, 1)
    End Sub

    Private Sub Command8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command8.Click
        Sk_ModInventory.SK_DeleteInventoryNo(Me)
    End Sub
End Class
