Option Strict Off
Option Explicit On
''' <summary>
''' Packing slip (sale challan) screen. Module333 does the work: DistributionLoad_SP opens it and
''' its *_SP routines fill, read and delete the slip.
''' </summary>
Partial Friend Class Form333
    Inherits System.Windows.Forms.Form

    Public dtMUnitPack As New DataTable
    Public pmsFrmTaxDetail_pack As New pmsFrmTaxDetails
    Public useMultiUnit As Integer
    Dim pmsFrmOInfoPack As New JK_FrmSaleOtherInfo
    Dim pmsFrmPackObj As New pmsFrmDistributionObj

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form333_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' The slip number: each change reads the slip of that number into the screen (DistributionEditRead_SP:
    ''' an existing slip opens for Modify, a new number is set up for Accept), as the report's drill-down
    ''' expects when it sets Text5.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Text5.Text.Trim = "" Then Exit Sub
        Call DistributionEditRead_SP(Me, Text5.Text.Trim, pmsFrmOInfoPack, pmsFrmPackObj)
    End Sub

    ''' <summary>
    ''' Party box: Enter (or Down) opens the list of parties at the name typed; the party picked is shown as
    ''' DistributionEditRead_SP shows it ("name   city   code": DistributionGridAdd_SP reads the code after the
    ''' last space), its code goes into Text99 and the entry moves on to the product box.
    ''' </summary>
    Private Sub TextParty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextParty.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        eventArgs.Handled = True
        eventArgs.SuppressKeyPress = True
        If Sk_ModSelection.Sk_MultiColSelectionWindow(TextParty, "Select pname, city, pcode From party Order By pname", G_Con, TextPrd, "PARTY NAME,CITY,CODE", "3500,1500,800", "1,1,7", 0, 2, Nothing, "LIST OF PARTY") = "" Then Exit Sub
        Text99.Text = Val(TextParty.Text)
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", Val(Text99.Text))
        If pms.Mytable3.NoMatch Then Exit Sub
        TextParty.Text = pms.Mytable3.Fields("pname").Value & "   " & pms.Mytable3.Fields("city").Value & "   " & Text99.Text
    End Sub

    ''' <summary>
    ''' Product box: Enter (or Down) opens the product list at the name typed (asBrowsProduct: the name into
    ''' TextPrd, the product number into its AccessibleDescription and Text70); on a pick the product's batches
    ''' are listed in Grid1 (DistributionGridAdd_SP), which takes the focus.
    ''' </summary>
    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        eventArgs.Handled = True
        eventArgs.SuppressKeyPress = True
        If Sk_ModSelection.asBrowsProduct("SALE", Nothing, TextPrd, Text70, Nothing, Text13) = 0 Then DistributionGridAdd_SP(Me)
    End Sub

    ''' <summary>
    ''' Enter on a batch of Grid1 takes it into the line: batch, MRP and the billing rate (the "Sale" column),
    ''' the columns one further right when the expiry column is shown; the list closes and the entry moves on
    ''' to the quantity.
    ''' </summary>
    Private Sub Grid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Grid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii <> 13 Then Exit Sub
        Dim z As Integer = Grid1.Row
        If Grid1.get_TextMatrix(z, 1).Trim.Length = 0 Then Exit Sub
        ' Tested as DistributionGridAdd_SP tests it when it lays out the list, so both agree on the columns.
        Dim c As Integer = 0
        If GetParameterDataTable("useexpdate", False, 0) = True Then c = 1
        Text13.Text = Grid1.get_TextMatrix(z, 1)
        Text43.Text = Format(Val(Grid1.get_TextMatrix(z, 3 + c)), "########0.00")
        Text8.Text = pms.DecimalUpto24Num(Val(Grid1.get_TextMatrix(z, 5 + c)))
        Grid1.Visible = False
        Text23.Text = ""
        Text23.Focus()
    End Sub

    ''' <summary>
    ''' The line boxes (MRP, rate, quantity, free): Enter works out the line (DistributionCalTotal_SP: the
    ''' amount in Text9) and moves on (KeyF).
    ''' </summary>
    Private Sub LineBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress, Text8.KeyPress, Text23.KeyPress, Text19.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) <> 13 Then Exit Sub
        DistributionCalTotal_SP(Me)
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter in the amount box ends the line: the line boxes go into a new ListGrid row (or the row the line was
    ''' taken back from) in the columns DistributionEditRead_SP reads a slip back into (0 name, 1 batch, 2 MRP,
    ''' 3 rate, 4 qty, 5 free, 7 disc%, 8 amount, 9 discount, 11 tax, 14 position, 16 net rate, 17 net amount,
    ''' 20 product; as the sale screen's Command1 writes its row), the slip is totalled, the line boxes are emptied
    ''' and the entry goes back to the product box.
    ''' </summary>
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        ' As the sale screen's Command1: a line without quantity, free or replacement goes back to the quantity.
        If Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) <= 0 Then Text23.Focus() : Exit Sub
        ' A line taken back from the grid goes into its own row again (DistributionListProdAddUp_SP keeps it in Text80).
        If Text80.Text = "" Then ListGrid.Rows = ListGrid.Rows + 1
        Dim iss As Integer = If(Text80.Text = "", ListGrid.Rows - 1, Val(Text80.Text))
        ListGrid.set_TextMatrix(iss, 0, TextPrd.Text)
        ListGrid.set_TextMatrix(iss, 1, Text13.Text)
        ListGrid.set_TextMatrix(iss, 2, Format(Val(Text43.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 3, pms.DecimalUpto24(Text8))
        ListGrid.set_TextMatrix(iss, 4, Val(Text23.Text))
        ListGrid.set_TextMatrix(iss, 5, Val(Text19.Text))
        ListGrid.set_TextMatrix(iss, 6, Val(Text45.Text))
        ListGrid.set_TextMatrix(iss, 7, Format(Val(Text32.Text), "########0.00##"))
        ListGrid.set_TextMatrix(iss, 8, Format(Val(Text9.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 9, Format(Val(Text33.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 11, Format(Val(Text35.Text), "########0.00"))
        ' The line position: the row's place on a new slip; on Modify the position in txtProdPos when given,
        ' otherwise the previous row's plus one.
        Dim pos As Integer = iss + 1
        If Command2.Text = "&Modify" Then
            If txtProdPos.Text <> "" Then
                pos = CInt(txtProdPos.Text)
            Else
                pos = Val(ListGrid.get_TextMatrix(iss - 1, 14)) + 1
            End If
        End If
        txtProdPos.Text = ""
        ListGrid.set_TextMatrix(iss, 14, pos)
        ListGrid.set_TextMatrix(iss, 16, Text16.Text)
        ListGrid.set_TextMatrix(iss, 17, Text17.Text)
        ListGrid.set_TextMatrix(iss, 20, Val(TextPrd.AccessibleDescription))
        ListGrid.set_TextMatrix(iss, 24, "SALE")
        DistributionCalTotal_SP(Me)
        For Each box As System.Windows.Forms.TextBox In New System.Windows.Forms.TextBox() {TextPrd, Text70, Text13, Text43, Text8, Text23, Text19, Text45, Text32, Text9, Text16, Text17, Text80}
            box.Text = ""
        Next
        TextPrd.AccessibleDescription = ""
        TextPrd.Focus()
    End Sub

    ''' <summary>
    ''' Enter or a double click on a line of the slip takes it back into the line boxes (DistributionListProdAddUp_SP,
    ''' as the sale screen's grid does); Enter on the amount then puts it back into its row.
    ''' </summary>
    Private Sub ListGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.DblClick
        Call DistributionListProdAddUp_SP(Me, pmsFrmPackObj)
    End Sub

    Private Sub ListGrid_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles ListGrid.KeyPressEvent
        If eventArgs.keyAscii = 13 Then Call DistributionListProdAddUp_SP(Me, pmsFrmPackObj)
    End Sub

    ''' <summary>
    ''' Accept / Modify: after the usual question DistributionAdd_SP saves the slip (header, lines,
    ''' stock) and the screen is made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim caption As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(caption, 2, caption.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim userLogProduct As New List(Of PmsUtl.UserLogModel)
        DistributionAdd_SP(Me, userLogProduct)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Packing Slip Entry", "Packing Slip Edit"), Text5.Text, "PACK", Val(Text14.Text), Text99.Text, "", "", "", userLogProduct,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), 1201)
        ListGrid.Rows = 0
        DistributionLoad_SP(Me)
    End Sub
End Class
