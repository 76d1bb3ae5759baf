Option Strict Off
Option Explicit On
Partial Module Module15000
    ''' <summary>
    ''' Opens the purchase invoice screen (emptied). Menu2 picks the mode (105 new, 102 modify, 103 delete);
    ''' dmCreateGridStructurePUR lays out the item grid, GridClearPurchase empties it and P_CompAdd
    ''' fills the cash/credit list. The callers pass Nothing for the two info forms; they are not used here.
    ''' </summary>
    Public Sub PurchaseLoad(ByVal frmpur As Object, Optional ByVal pmsFrmOInfoPUR As Object = Nothing, Optional ByVal entType As String = "", Optional ByVal pmsFrmPURDocInfo As Object = Nothing)
        On Error Resume Next
        If frmpur Is Nothing Then frmpur = Form2
        ' Each opening starts a new document: no items, no number, party or totals of the last one.
        frmpur.MSHFlexItemList.Rows = 0
        For Each box As String In New String() {"Text26", "Text5", "Text51", "Text52", "Text20", "Text12", "Text42", "Text43", "Text63", "Text189", "Text14", "Text46", "Text25", "Text44", "Text10", "Text15", "Text45", "Text39", "Text33", "Text28", "TextOrd"}
            CallByName(frmpur, box, CallType.Get).Text = ""
        Next
        Call dmCreateGridStructurePUR(frmpur)
        Call GridClearPurchase(frmpur)
        Call P_CompAdd(frmpur)
        If Menu2 = 102 Then
            frmpur.Text = "Purchase Edit"
            frmpur.Command2.Text = "&Modify"
        ElseIf Menu2 = 103 Then
            frmpur.Text = "Purchase Delete"
            frmpur.Command2.Text = "&Delete"
        Else
            frmpur.Text = "Purchase Entry"
            frmpur.Command2.Text = "&Accept"
            frmpur.Text6.Text = Format(Today, "dd/MM/yyyy")
            frmpur.Text29.Text = frmpur.Text6.Text
        End If
        frmpur.Show()
        frmpur.BringToFront()
        frmpur.Text6.Focus()
    End Sub
End Module
