Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Credit and locking rules of a party (Sk_ModPartyCreditdetail loads, fills and saves them):
''' type (SERIES, GROUP, COMPANY, PRODUCT, GROSS, CASH), the series/group/company/product name,
''' its criteria, days, locking days and bills, the monthly gross and further parties. F2 (or
''' Enter on a blank box) lists the types or names; Enter on the last box or Add puts the rule
''' into the grid, Delete or Remove takes the current rule out.
''' </summary>
Partial Class Sk_FrmPartyCreditdetail
    Inherits System.Windows.Forms.Form

    Private Sub Sk_FrmPartyCreditdetail_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Sk_ModPartyCreditdetail.Sk_LoadPendingPartyCreditGrid(Me)
        txtStype.Focus()
    End Sub

    Private Sub Sk_FrmPartyCreditdetail_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Hide()
        End If
    End Sub

    Private Sub txtStype_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtStype.KeyDown
        If e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.Return Then Exit Sub
        e.Handled = True
        Dim known As String() = {"SERIES", "GROUP", "COMPANY", "PRODUCT", "GROSS", "CASH"}
        If e.KeyCode = Keys.F2 OrElse Array.IndexOf(known, txtStype.Text.Trim().ToUpper()) < 0 Then
            Sk_ModSelection.Sk_SelectionwindowTx(txtStype, String.Join(",", known), "TYPE LIST", Text3)
        Else
            txtStype.Text = txtStype.Text.Trim().ToUpper()
            Text3.Focus()
        End If
    End Sub

    ''' <summary>The name list for the type in txtStype.</summary>
    Private Function NameListSql() As String
        Select Case txtStype.Text.Trim().ToUpper()
            Case "SERIES" : Return "Select SeriesName From Billseries Order By SeriesName"
            Case "GROUP" : Return "Select groupname From [group] Order By groupname"
            Case "COMPANY" : Return "Select pname From party Order By pname"
            Case "PRODUCT" : Return "Select pname From Product Order By pname"
        End Select
        Return ""
    End Function

    Private Sub Text3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text3.KeyDown
        If e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.Return Then Exit Sub
        e.Handled = True
        Dim sql As String = NameListSql()
        If sql <> "" AndAlso (e.KeyCode = Keys.F2 OrElse Text3.Text.Trim() = "") Then
            Sk_ModSelection.Sk_Selectionwindow(Text3, sql, txtStype.Text.Trim().ToUpper() & " LIST", G_Con, Text5, 0)
        Else
            Text5.Focus()
        End If
    End Sub

    Private Sub NextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text5.KeyDown, Text6.KeyDown, Text7.KeyDown, txtmonthgross.KeyDown, Txtgwpcode.KeyDown
        If e.KeyCode <> Keys.Return Then Exit Sub
        e.Handled = True
        e.SuppressKeyPress = True
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    Private Sub Text8_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text8.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            Sk_ModPartyCreditdetail.SK_FillPartyCrdetailGrid()
        End If
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        If eventArgs.keyCode = Keys.Delete Then Sk_ModPartyCreditdetail.Sk_RemovePartyCrdetailGridItem()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Sk_ModPartyCreditdetail.SK_FillPartyCrdetailGrid()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        Sk_ModPartyCreditdetail.Sk_RemovePartyCrdetailGridItem()
    End Sub

    Private Sub Command3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command3.Click
        Me.Hide()
    End Sub
End Class
