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
