Option Strict Off
Option Explicit On
Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form

    ' "Create New Product" beside the product box: the product master opens for txtPrd, as the
    ' product buttons of the replace in/out screen (SK_FrmReplaceInOut) open it.
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        ProductCre = 1
        globalPrdCtr = txtPrd
        MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub

    ' "Create New Tax Plan" beside the tax plan (Combo10): the tax master, as the sale screen's
    ' Command20 opens it for its Combo10.
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        NewTaxNameCre = 1
        Dim Form19 As Object = New ELDETRO.Form19
        Form19.Combo4.Text = "SALE"
        Call SK_MasterForm(Combo10, Form19, 1)
    End Sub

    ' The batch list (Ctrl+D or F11 on the product): Esc hides it and goes back to the product, as
    ' an empty list does.
    Private Sub Grid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Grid1.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 Then
            Grid1.Visible = False
            txtPrd.Focus()
        End If
    End Sub

    ' "Double Click Or Enter To Select The Product For Modification" (List1's tip): as Enter does.
    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        On Error Resume Next
        ReplaceOutListProdAddUp(Me)
    End Sub

    ' Entering the line list starts at its first line, the parallel lists with it, as on the
    ' surplus and shortage screens (Form3103, Form3105).
    Private Sub List1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Enter
        On Error Resume Next
        If List1.SelectedIndex > 0 Then
            For Each lst As ListBox In {List1, List2, List3, List4, List5, List6, List7, List8, List9, List10, List11, List12, List13, List15, List16, List17, List21, listposition}
                lst.SelectedIndex = 0
            Next
        End If
    End Sub

End Class
