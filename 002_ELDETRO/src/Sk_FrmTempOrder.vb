Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Rate and stock query with the day's wanted-order list. SK_ModTempOrder does the work:
''' SK_PrepareMultiProdTempOrdGrid lists the products (with today's pending order quantities),
''' Sk_GetTempOrderProdStockDetail / SK_TempOrdProductSummary / rKShoWProductImage show the current
''' product's stock, summary and photograph, Sk_PrevTempOrder loads its pending order,
''' Sk_AcceptTempOrder saves the order line and Sk_DelOrderedTempOrder purges old lines.
''' </summary>
Partial Friend Class Sk_FrmTempOrder
    Inherits System.Windows.Forms.Form

    Private ShownPno As Integer = -1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Sk_FrmTempOrder_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        Call Sk_ResizeTempOrdGrid()
        Call SK_PrepareMultiProdTempOrdGrid()
        Call ShowCurrentProduct()
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' The column of the product list headed NO (the product number); the list may carry a marker
    ''' column in front.
    ''' </summary>
    Private Function Col(ByVal heading As String) As Integer
        For c As Integer = 0 To MSHFlexGrid2.Cols - 1
            If MSHFlexGrid2.get_TextMatrix(0, c).Trim.ToUpper = heading Then Return c
        Next
        Return -1
    End Function

    Private Function CurrentPno() As Integer
        If MSHFlexGrid2.Row < 1 Or Col("NO") < 0 Then Return 0
        Return Val(MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, Col("NO")))
    End Function

    Private Sub ShowCurrentProduct()
        On Error Resume Next
        Dim pno As Integer = CurrentPno()
        If pno = 0 Or pno = ShownPno Then Exit Sub
        ShownPno = pno
        Call Sk_GetTempOrderProdStockDetail(pno, MSHFlexGrid1)
        Label7.Text = SK_TempOrdProductSummary(pno)
        Call rKShoWProductImage(pno, Me)
    End Sub

    Private Sub MSHFlexGrid2_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.RowColChange
        ShowCurrentProduct()
    End Sub

    ''' <summary>
    ''' Typing in the search box moves the list to the first product starting with the text.
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        Dim c As Integer = Col("PRODUCT NAME")
        If c < 0 Or Text2.Text.Trim = "" Then Exit Sub
        For r As Integer = 1 To MSHFlexGrid2.Rows - 1
            If MSHFlexGrid2.get_TextMatrix(r, c).ToUpper.StartsWith(Text2.Text.ToUpper) Then
                MSHFlexGrid2.Row = r
                MSHFlexGrid2.TopRow = r
                Exit For
            End If
        Next
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Down Then
            MSHFlexGrid2.Focus()
            eventArgs.Handled = True
        ElseIf eventArgs.KeyCode = Keys.Return Then
            eventArgs.SuppressKeyPress = True
            PickProduct()
        End If
    End Sub

    ''' <summary>
    ''' The current product becomes the order line's product, with its pending order if any.
    ''' </summary>
    Private Sub PickProduct()
        On Error Resume Next
        Dim pno As Integer = CurrentPno()
        If pno = 0 Then Exit Sub
        Text1.Text = pno
        Text2.Text = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, Col("PRODUCT NAME"))
        Check2.Checked = False
        Call Sk_PrevTempOrder(pno)
        Text3.Focus()
    End Sub

    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        Select Case eventArgs.keyCode
            Case Keys.Space, Keys.F3
                Call SK_TempOrdProdSel(Me, eventArgs.keyCode, MSHFlexGrid2)
            Case Keys.Return
                PickProduct()
        End Select
    End Sub

    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        PickProduct()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter, Text3.Enter, Text4.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress, Text3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        Command1.PerformClick()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Val(Text1.Text) = 0 Then
            MsgBox("Please Enter Product Name ???", MsgBoxStyle.Information)
            Text2.Focus()
            Exit Sub
        End If
        Dim row As Integer = MSHFlexGrid2.Row
        Call Sk_AcceptTempOrder()
        Call SK_PrepareMultiProdTempOrdGrid()
        If row < MSHFlexGrid2.Rows Then MSHFlexGrid2.Row = row
        Check2.Checked = False
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call Sk_DelOrderedTempOrder(0)
        Call SK_PrepareMultiProdTempOrdGrid()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub

    Private Sub ChkShowProductImage_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkShowProductImage.CheckedChanged
        On Error Resume Next
        If Not ChkShowProductImage.Checked Then
            FrmShowPicture.Visible = False
            Me.Width = VB6.TwipsToPixelsX(11200)
        Else
            ShownPno = -1
            ShowCurrentProduct()
        End If
    End Sub
End Class
