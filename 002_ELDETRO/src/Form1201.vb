Option Strict Off
Option Explicit On
''' <summary>
''' Transfer in screen. Module1201 does the work: TransferInLoad opens it; its routines take the
''' form late bound (frmTIN) or typed (the return part, TinReturn*).
''' </summary>
Partial Friend Class Form1201
    Inherits System.Windows.Forms.Form

    Public dtMUnitTIN As New DataTable
    Public dtMUnitTIN_F5 As New DataTable
    Public pmsFrmTaxDetail_TIN As New pmsFrmTaxDetails
    Public pmsFrmTaxDetail_TINRET As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form1201_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Enter (or Up, as the purchase screen's number box) on an entry number reads that entry back for edit
    ''' (TransferInEditRead: Modify when it is saved, Accept when not).
    ''' </summary>
    Private Sub Text26_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Up And eventArgs.KeyCode <> Keys.Return Then Exit Sub
        If Text26.Text.Trim = "" Then Exit Sub
        MSHFlexItemList.Rows = 1
        TransferInEditRead(Me, New JK_FrmSaleOtherInfo, New pmsFrmDistributionObj)
    End Sub

    ''' <summary>
    ''' Enter or Down in the party box lists the parties; the name picked goes into Text45 and its code into Text47,
    ''' the code TransferInAdd saves and credits.
    ''' </summary>
    Private Sub Text45_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text45.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        Sk_MultiColSelectionWindow(Text45, "Select pname, pcode, city From party Order By pname", G_Con, Text48, "PARTY NAME,P.CODE,CITY", "3500,800,1500", "1,7,1", 0, 0, Nothing, "PARTY SELECTION WINDOW")
        SK_Strvalidate(Text45, Text47, "pcode", "pname", "party", G_Con, "")
    End Sub

    ''' <summary>
    ''' Enter in the cash / credit box offers the two kinds TransferInAdd tells apart.
    ''' </summary>
    Private Sub Text48_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text48.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Return Then Sk_SelectionwindowTx(Text48, "Cash,Credit", "CASH / CREDIT", TextPrd)
    End Sub

    ''' <summary>
    ''' Enter or Down in the product box lists the products (as the transfer out screen's product box does); the name
    ''' picked goes into TextPrd and its number into TextPrd.AccessibleDescription, the product column of the line.
    ''' </summary>
    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        If eventArgs.KeyCode = Keys.Return And Val(TextPrd.AccessibleDescription) > 0 Then Text13.Focus() : Exit Sub
        If Sk_ModSelection.asBrowsProduct("TRANSFER IN", Nothing, TextPrd, Nothing, Nothing, Text13, 0, 1, True, "", "TIN") = 0 Then Text13.Focus()
    End Sub

    ''' <summary>
    ''' Add (reached by Enter from the line's last box): dm_TINAddProductItemInGrid puts the line's boxes into the item
    ''' grid (the amount, when not typed, is quantity times purchase rate), dm_TINcountItem counts the items and the
    ''' gross is the total less discount plus tax and the other additions, as CashDisAfterBillFormTIN sums it.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Val(TextPrd.AccessibleDescription) = 0 Or Val(Text22.Text) + Val(Text21.Text) <= 0 Then
            MsgBox("Product Column Or Quantity Column Can not be Zero")
            TextPrd.Focus()
            Exit Sub
        End If
        If Text9.Text.Trim = "" Then Text9.Text = Format(Val(Text22.Text) * Val(Text8.Text), "########0.00")
        dm_TINAddProductItemInGrid(Me)
        dm_TINcountItem(Me)
        Text14.Text = Format(pms.RoundT(Val(Text12.Text) - Val(Text43.Text) + Val(Text42.Text) - Val(Text10.Text) + Val(Text25.Text) + Val(Text63.Text) + Val(txtKOTAmt.Text) + Val(Text44.Text), "RoundedValue"), "########0.00")
        TextPrd.AccessibleDescription = "" : Text23.Text = "" : Text8.Text = "" : Text37.Text = "" : Text9.Text = ""
        Command1.Enabled = True
        TextPrd.Focus()
    End Sub

    ''' <summary>
    ''' Enter on a box of the line moves to the next one; on the amount, the line's last box, it adds the line (Command1).
    ''' </summary>
    Private Sub LineBox_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown, MaskEdBox2.KeyDown, Text3.KeyDown, Text23.KeyDown, Text8.KeyDown, Text22.KeyDown, Text21.KeyDown, Text37.KeyDown, Text9.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        eventArgs.SuppressKeyPress = True
        If eventSender Is Text9 Then Command1.PerformClick() Else SelectNextControl(eventSender, True, True, False, True)
    End Sub

    ''' <summary>
    ''' Accept / Modify: after the usual question a new entry's proposed number is taken (JK_AcceptAll), TransferInAdd saves the entry (header, lines, stock,
    ''' party credit) and the screen is made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim caption As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(caption, 2, caption.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim userLogProduct As New List(Of PmsUtl.UserLogModel)
        If Command2.Text = "&Accept" Then pmsessgballTransferin.JK_AcceptAll(Text26.Text, "transferin", Me.Handle.ToInt32)
        TransferInAdd(Me, userLogProduct)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Transfer In Entry", "Transfer In Edit"), Text26.Text, "TRANSFERIN", Val(Text14.Text), Text47.Text, "", "", "", userLogProduct,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), 3201)
        MSHFlexItemList.Rows = 1
        TransferInLoad(Me)
    End Sub
End Class
