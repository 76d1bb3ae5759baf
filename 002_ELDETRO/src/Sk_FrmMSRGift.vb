Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Gift to a medical sales representative, spread monthly to the year end. Sk_ModMsrgift does the
''' work: Sk_GetMsrGiftno loads the gift numbered in Text1, SK_GetMsrDetail shows the M.S.R.'s head
''' quarter and A.S.M., Sk_FillMsrGiftBreakupAmt spreads the amount, SK_SetcursorMsrGift /
''' SK_MovetogridMsrGift edit one month in the grid, Sk_AcceptMsrGiftno saves and
''' Sk_DeleteMsrGiftno deletes.
''' </summary>
Partial Friend Class Sk_FrmMSRGift
    Inherits System.Windows.Forms.Form

    ' M.S.R. name to number.
    Private ReadOnly Msrs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Sk_FrmMSRGift_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        Text1.Text = SK_NewMultiIntSNo("giftno", "msrgift", G_Con, Today, "giftdate")
        Call Sk_GetMsrGiftno()
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select msrname, msrno from msr").Rows
            Msrs(r(0).ToString.Trim) = r(1).ToString.Trim
            names.Add(r(0).ToString.Trim)
        Next
        Text12.AutoCompleteCustomSource = names
        Text12.AutoCompleteSource = AutoCompleteSource.CustomSource
        Text12.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape AndAlso Not Picture1.Visible Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, MaskEdBox1.Enter, Text12.Enter, Text5.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress, Text12.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call Sk_GetMsrGiftno()
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A known M.S.R. name gives his number and shows his head quarter and A.S.M. for the gift month.
    ''' </summary>
    Private Sub Text12_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Validated
        On Error Resume Next
        Text6.Text = ""
        If Msrs.ContainsKey(Text12.Text.Trim) Then
            Text6.Text = Msrs(Text12.Text.Trim)
        Else
            Text12.Text = ""
        End If
        Call SK_GetMsrDetail()
    End Sub

    ''' <summary>
    ''' Enter on the amount spreads it over the months up to the year end.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        Call Sk_FillMsrGiftBreakupAmt(Me)
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub EditAmount()
        On Error Resume Next
        If MSHFlexGrid1.Row < 1 Then Exit Sub
        MSHFlexGrid1.Col = 1
        Call SK_SetcursorMsrGift(MSHFlexGrid1, Text4, Picture1)
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        If eventArgs.keyAscii = 13 Then EditAmount()
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        EditAmount()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move the edit box through the months; Esc undoes the edit, and Esc on an
    ''' unchanged amount closes the box. The break-up total follows every change.
    ''' </summary>
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Escape AndAlso Text4.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) Then
            Picture1.Visible = False
            MSHFlexGrid1.Focus()
        ElseIf KeyCode = Keys.Enter AndAlso MSHFlexGrid1.Row = MSHFlexGrid1.Rows - 1 Then
            If Val(Text4.Text) > 0 Then MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) = Format(Val(Text4.Text), "########0.00")
            Picture1.Visible = False
            Command3.Focus()
        Else
            Call SK_MovetogridMsrGift(KeyCode, MSHFlexGrid1, Text4, Picture1)
        End If
        Label7.Text = Sk_GetTgtPlanTotalPer(MSHFlexGrid1, 1)
        If KeyCode = Keys.Enter Or KeyCode = Keys.Escape Then eventArgs.SuppressKeyPress = True
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If Picture1.Visible Then
            If Val(Text4.Text) > 0 Then MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) = Format(Val(Text4.Text), "########0.00")
            Picture1.Visible = False
            Label7.Text = Sk_GetTgtPlanTotalPer(MSHFlexGrid1, 1)
        End If
        Call Sk_AcceptMsrGiftno()
        Call Sk_GetMsrGiftno()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call Sk_DeleteMsrGiftno()
        Call Sk_GetMsrGiftno()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
End Class
