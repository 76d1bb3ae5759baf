Option Strict Off
Option Explicit On
''' <summary>
''' Godown stock transfer screen. Module Stra does the work: StockTraLoad opens it and AddRec saves
''' the transfer.
''' </summary>
Partial Friend Class strans
    Inherits System.Windows.Forms.Form

    Public dtMUnitGdwTrnsfr As New DataTable
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub strans_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Asks the usual "Accept !!! Are You Sure ?" question built from the Command2 caption.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        Dim caption As String = Command2.Text.Replace("&", "").Trim
        Return MsgBox(Space(4) & caption & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Enter on a transfer number reads that transfer back for edit (Sk_GetStockProductItem: its lines in the grid and
    ''' Modify, or an empty screen to Accept when it is not saved).
    ''' </summary>
    Private Sub txttno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttno.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Or txttno.Text.Trim = "" Then Exit Sub
        eventArgs.SuppressKeyPress = True
        Call Sk_GetStockProductItem(Me)
        Text10.Focus()
    End Sub

    ''' <summary>
    ''' Enter or Down in the product box lists the products; the name picked goes into Text10 and its number into Text11,
    ''' the product name and code GridAdd puts into the line.
    ''' </summary>
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        If eventArgs.KeyCode = Keys.Return And Val(Text11.Text) > 0 Then Text6.Focus() : Exit Sub
        If Sk_ModSelection.asBrowsProduct("STOCK TRANSFER", Nothing, Text10, Text11, Nothing, Nothing, 0, 1, True) = 0 Then Text6.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the from / to godown box lists the godowns. Once the from godown is chosen, MsGrid2 lists the product's
    ''' batches in stock there (MsFlexGrid2) for the batch box.
    ''' </summary>
    Private Sub Godown_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown, Text8.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        eventArgs.SuppressKeyPress = True
        Sk_Selectionwindow(eventSender, "Select godownname From godown Order By godownname", "GODOWN LIST", G_Con, IIf(eventSender Is Text6, Text1, txtqtyG))
        If eventSender Is Text6 Then Call MsGrid2(Me)
    End Sub

    ''' <summary>
    ''' Enter or Down in the batch box goes to the batch list of the from godown (MsGrid2); Enter on a batch there takes
    ''' it into the batch box and moves on to the to godown.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        eventArgs.SuppressKeyPress = True
        If Text1.Text.Trim <> "" And eventArgs.KeyCode = Keys.Return Then Text8.Focus() : Exit Sub
        Call MsGrid2(Me)
        MsFlexGrid2.Row = 1
        MsFlexGrid2.Focus()
    End Sub

    Private Sub MsFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MsFlexGrid2.KeyDownEvent
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Or MsFlexGrid2.Row < 1 Then Exit Sub
        Text1.Text = MsFlexGrid2.get_TextMatrix(MsFlexGrid2.Row, 0)
        Text8.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the quantity, the last box of a line, puts the line (product, batch, from and to godown,
    ''' quantity) into the grid (GridAdd), as the other stock screens add a line from their last box.
    ''' </summary>
    Private Sub txtqtyG_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtqtyG.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Return Then Call GridAdd(Me) : Text10.Focus()
    End Sub

    ''' <summary>
    ''' Accept: the proposed number is taken (JK_AcceptAll), AddRec saves the transfer (stock of both godowns and the journal), and the screen is
    ''' made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        If Command2.Text = "&Accept" Then pmsessgballStockTransfer.JK_AcceptAll(txttno.Text, "stocktransfer", Me.Handle.ToInt32)
        Call AddRec(Me)
        Call StockTraLoad(Me, 0)
    End Sub
End Class
