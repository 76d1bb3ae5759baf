Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Department Quantity Detail dialog of the processing entry. Sk_ModDeptQtydetail fills it before ShowDialog, adds a line
''' (Sk_FillProdSnameQtyGrid), takes a line back for editing (Sk_RemoveProdSnameQtyGridItem) and totals the grid when the dialog
''' closes; the processing entry saves the grid.
''' </summary>
Partial Friend Class SK_FrmDepartmentQty
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each showing ends the load of the name list that the module has just written.
    ''' </summary>
    Private Sub Form_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
        On Error Resume Next
        If Not Me.Visible Then Exit Sub
        txtProduct.EndLoad()
        Text3.Text = ""
        Text4.Text = ""
        Label4.Tag = ""
        txtProduct.Focus()
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProduct.Enter, Text4.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    ''' <summary>
    ''' Enter on the name takes its code from the list; a name not in the list is refused.
    ''' </summary>
    Private Sub txtProduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProduct.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        If txtProduct.Text.Trim = "" Then
            Command1.Focus()
            Exit Sub
        End If
        Text3.Text = txtProduct.CodeOf(txtProduct.Text)
        If Text3.Text = "" Then
            MsgBox("Please Select From The List ???", MsgBoxStyle.Information)
            Exit Sub
        End If
        Text4.Focus()
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        Call Sk_FillProdSnameQtyGrid()
        ' A line put back into the grid ends the editing of that row.
        If txtProduct.Text = "" Then Label4.Tag = ""
    End Sub

    Private Sub dg_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.DoubleClick
        On Error Resume Next
        If Val(Label4.Tag) > 0 Then Exit Sub
        Call Sk_RemoveProdSnameQtyGridItem()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
End Class
