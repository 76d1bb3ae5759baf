Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Transfer of sale, secondary and credit business from one M.S.R. / head quarter to another.
''' SK_ModMSRTOMSR does the work on the form: Sk_PrepareMSRTOMSRForm sets a new serial,
''' Sk_GetMSRTOMSRSno loads the serial in Text1, SK_FillMSRTOMSRDetailGrid adds the product line,
''' SK_RemoveMSRTOMSRdetailgridItem takes a line back, Sk_AcceptMSRTOMSRSno saves and
''' Sk_DeleteMSRTOMSRSno deletes; Sk_GetMSRHQRMSRTOMSR / Sk_GetMSRTOMSRHQRMSR give the head quarter
''' of an M.S.R. and the M.S.R. of a head quarter.
''' </summary>
Partial Friend Class SK_FrmMSRTOMSR
    Inherits System.Windows.Forms.Form

    ' Names to numbers: M.S.R.s, head quarters (districts) and products; product sale rates.
    Private ReadOnly Msrs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Hqrs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Products As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Rates As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub SK_FrmMSRTOMSR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call Sk_PrepareMSRTOMSRForm(Me)
        Call Sk_GetMSRTOMSRSno(Me)
        Call FillNames(Msrs, "select msrname, msrno from msr", Text2, Text3)
        Call FillNames(Hqrs, "select districtname, districtno from district", Text4, Text5)
        Call FillNames(Products, "select pname, pno1 from product", Text11)
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select pname, salerate from product").Rows
            Rates(r(0).ToString.Trim) = r(1).ToString
        Next
    End Sub

    Private Sub FillNames(ByVal map As Dictionary(Of String, String), ByVal sql As String, ByVal ParamArray boxes As TextBox())
        On Error Resume Next
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable(sql).Rows
            map(r(0).ToString.Trim) = r(1).ToString.Trim
            names.Add(r(0).ToString.Trim)
        Next
        For Each b As TextBox In boxes
            b.AutoCompleteCustomSource = names
            b.AutoCompleteSource = AutoCompleteSource.CustomSource
            b.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Next
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, MaskEdBox1.Enter, Text2.Enter, Text3.Enter, Text4.Enter, Text5.Enter, Text11.Enter, Text13.Enter, Text14.Enter, Text15.Enter, Text16.Enter, Text17.Enter, Text20.Enter, Text21.Enter, Text22.Enter, Text23.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text4.KeyPress, Text5.KeyPress, Text11.KeyPress, Text13.KeyPress, Text14.KeyPress, Text15.KeyPress, Text16.KeyPress, Text17.KeyPress, Text20.KeyPress, Text21.KeyPress, Text23.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call Sk_GetMSRTOMSRSno(Me)
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An M.S.R. brings his head quarter, a head quarter its M.S.R.
    ''' </summary>
    Private Sub Msr_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Validated, Text3.Validated
        On Error Resume Next
        Dim box As TextBox = eventSender
        Dim code As TextBox = If(box Is Text2, Text6, Text7)
        If box.Text.Trim = "" Or Not Msrs.ContainsKey(box.Text.Trim) Then
            box.Text = "" : code.Text = ""
            Exit Sub
        End If
        If code.Text = Msrs(box.Text.Trim) Then Exit Sub
        code.Text = Msrs(box.Text.Trim)
        If box Is Text2 Then
            Call Sk_GetMSRHQRMSRTOMSR(Text6.Text, Text4, Text8)
        Else
            Call Sk_GetMSRHQRMSRTOMSR(Text7.Text, Text5, Text9)
        End If
    End Sub

    Private Sub Hqr_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Validated, Text5.Validated
        On Error Resume Next
        Dim box As TextBox = eventSender
        Dim code As TextBox = If(box Is Text4, Text8, Text9)
        If box.Text.Trim = "" Or Not Hqrs.ContainsKey(box.Text.Trim) Then
            box.Text = "" : code.Text = ""
            Exit Sub
        End If
        If code.Text = Hqrs(box.Text.Trim) Then Exit Sub
        code.Text = Hqrs(box.Text.Trim)
        If box Is Text4 Then
            If Text2.Text.Trim = "" Then Call Sk_GetMSRTOMSRHQRMSR(Text8.Text, Text2, Text6)
        Else
            If Text3.Text.Trim = "" Then Call Sk_GetMSRTOMSRHQRMSR(Text9.Text, Text3, Text7)
        End If
    End Sub

    Private Sub Text11_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Validated
        On Error Resume Next
        Text12.Text = ""
        If Not Products.ContainsKey(Text11.Text.Trim) Then Exit Sub
        Text12.Text = Products(Text11.Text.Trim)
        If Val(Text13.Text) = 0 Then Text13.Text = Format(Val(Rates(Text11.Text.Trim)), "########0.00")
    End Sub

    ''' <summary>
    ''' A quantity without an amount is valued at the rate.
    ''' </summary>
    Private Sub Qty_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Validated, Text16.Validated, Text23.Validated
        On Error Resume Next
        Dim qty As TextBox = eventSender
        Dim amt As TextBox = If(qty Is Text14, Text15, If(qty Is Text16, Text17, Text22))
        If Val(amt.Text) = 0 And Val(qty.Text) <> 0 Then amt.Text = Format(Val(qty.Text) * Val(Text13.Text), "########0.00")
    End Sub

    ''' <summary>
    ''' Enter on the last amount adds the line to the grid.
    ''' </summary>
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        If Text11.Text.Trim = "" Then
            Text20.Focus()
            Exit Sub
        End If
        If Val(Text12.Text) = 0 Then
            MsgBox("Please Enter Product Name ???", 64)
            Text11.Focus()
            Exit Sub
        End If
        Call SK_FillMSRTOMSRDetailGrid(Me)
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Call SK_RemoveMSRTOMSRdetailgridItem(Me)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Call Sk_AcceptMSRTOMSRSno(Me)
        Call Sk_GetMSRTOMSRSno(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call Sk_DeleteMSRTOMSRSno(Me)
        Call Sk_GetMSRTOMSRSno(Me)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
End Class
