Option Strict Off
Option Explicit On
''' <summary>
''' Purchase invoice screen. Module15000 does the work: PurchaseLoad opens it and PurEditRead reads
''' a purchase into it.
''' </summary>
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    Public dtMUnitPUR As New DataTable
    Public dtMUnitPUR_F5 As New DataTable
    Public pmsFrmTaxDetail_PUR As New pmsFrmTaxDetails
    Public pmsFrmTaxDetail_PURRET As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Accept / Modify saves the purchase (PurchaseAdd) with its tax details, Delete removes it (PurchaseDelete);
    ''' each after the usual "Are You Sure ?" question, and the screen is made ready for the next purchase.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim caption As String = Command2.Text.Replace("&", "").Trim
        If MsgBox(Space(4) & caption & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing
        If caption = "Delete" Then
            Call PurchaseDelete(Me, userLogProduct)
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_PUR, "DELETE", "PUR", Text26.Text, 0)
        Else
            Call PurchaseAdd(Me, userLogProduct)
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_PUR, caption.ToUpper(), "PUR", Text26.Text, MSHFlexItemList.Rows)
        End If
        Call PmsUtl.WriteUserlog_Thread(Me.Text, Text26.Text, "PURCHASE", Val(Text14.Text), Val(Text42.Text), Val(Text43.Text), Val(Text44.Text), "", userLogProduct, IIf(caption = "Accept", 1, IIf(caption = "Delete", 3, 2)), 0)
        Call PurchaseLoad(Me, Nothing, "", Nothing)
    End Sub

    ''' <summary>
    ''' Supplier box: Enter (or Down) opens the list of parties at the name typed; the name picked stays in
    ''' Text52, its code goes into Text51 and its GST number and state into the labels
    ''' (pmsPurchasePartyDetailFill), and the entry moves on to the product box.
    ''' </summary>
    Private Sub Text52_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        eventArgs.Handled = True
        eventArgs.SuppressKeyPress = True
        If Sk_ModSelection.Sk_MultiColSelectionWindow(Text52, "Select pname, city, pcode From party Order By pname", G_Con, TextPrd, "SUPPLIER NAME,CITY,CODE", "3500,1500,800", "1,1,7", 0, 0, Nothing, "LIST OF SUPPLIERS") = "" Then Exit Sub
        pms.Mytable3.Index = "party2"
        pms.Mytable3.Seek("=", Text52.Text.Trim)
        If pms.Mytable3.NoMatch Then Exit Sub
        Text51.Text = pms.Mytable3.Fields("pcode").Value
        Call pmsPurchasePartyDetailFill(Me, Val(Text51.Text))
    End Sub

    ''' <summary>
    ''' Product box: Enter (or Down) opens the product list at the name typed (asBrowsProduct: the name into
    ''' TextPrd, the product number into its AccessibleDescription, the batch box cleared); on a pick the entry
    ''' moves on to the batch.
    ''' </summary>
    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        eventArgs.Handled = True
        eventArgs.SuppressKeyPress = True
        If Sk_ModSelection.asBrowsProduct("PURCHASE", Nothing, TextPrd, Nothing, Nothing, Text13) = 0 Then Text13.Focus()
    End Sub

    ''' <summary>
    ''' The line boxes (batch, expiry, MRP, rate, quantity, free): Enter moves on (KeyF); Enter in the rate or
    ''' the quantity puts rate x quantity into the amount box.
    ''' </summary>
    Private Sub LineBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress, Text3.KeyPress, Text23.KeyPress, Text8.KeyPress, Text22.KeyPress, Text21.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) <> 13 Then Exit Sub
        If eventSender Is Text8 Or eventSender Is Text22 Then Text9.Text = Format(Val(Text8.Text) * Val(Text22.Text), "########0.00")
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter in the amount box ends the line: dm_AddProductItemInGrid puts the line boxes into the item grid,
    ''' RebuildPurchaseHeaderTotalsFromGrid totals the bill, the line boxes are emptied and the entry goes
    ''' back to the product box for the next item.
    ''' </summary>
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        ' As the sale screen's Command1: a line without quantity, free or replacement goes back to the quantity.
        If Val(Text22.Text) + Val(Text21.Text) + Val(Text1.Text) <= 0 Then Text22.Focus() : Exit Sub
        Call dm_AddProductItemInGrid(Me)
        Call RebuildPurchaseHeaderTotalsFromGrid(Me)
        Call dmClearImportedPurchaseRowControls(Me)
        TextPrd.Focus()
    End Sub

    ''' <summary>
    ''' Enter or a double click on a line of the item grid takes it back into the line boxes (dm_UPGridItem, as the
    ''' sale screen's grid does); Enter on the amount then writes it back into its row (dm_AddProductItemInGrid).
    ''' </summary>
    Private Sub MSHFlexItemList_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexItemList.DblClick
        Call dm_UPGridItem(Me)
    End Sub

    Private Sub MSHFlexItemList_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexItemList.KeyPressEvent
        If eventArgs.keyAscii = 13 Then Call dm_UPGridItem(Me)
    End Sub

    ''' <summary>
    ''' Reads the purchase numbered in Text26 into the form (PurEditRead). The edit links of the
    ''' report windows set Text26 and call this with Keys.Up.
    ''' </summary>
    Public Sub Text26_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Up And eventArgs.KeyCode <> Keys.Return Then Exit Sub
        If Text26.Text.Trim = "" Then Exit Sub
        Call PurEditRead(Me, Text26.Text.Trim, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
