Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Bill series master. SK_ModInvseries does the work: GetBillSeriesno loads the series numbered in
''' Text1, AcceptBillSeriesno checks and saves it with its companies (List1) and head quarters
''' (List2), DeleteBillSeriesno removes it and ShowBillSeriesnogrid lists all series.
''' </summary>
Partial Friend Class SK_FrmInvseries
    Inherits System.Windows.Forms.Form

    ' Name to code of the companies (party) and head quarters (district) offered for the lists.
    Private ReadOnly Companies As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Districts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub SK_FrmInvseries_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Text1.Text = SK_NewMultiIntSNo("Serialno", "BillSeries", G_Con, Nothing, "")
        Call GetBillSeriesno(Me)
        Call ShowBillSeriesnogrid(Me)
        Call FillNames(Companies, "select pname, pcode from party", Text8)
        Call FillNames(Districts, "select districtname, districtno from district", Text11)
    End Sub

    Private Sub FillNames(ByVal map As Dictionary(Of String, String), ByVal sql As String, ByVal box As TextBox)
        On Error Resume Next
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable(sql).Rows
            map(r(0).ToString.Trim) = r(1).ToString.Trim
            names.Add(r(0).ToString.Trim)
        Next
        box.AutoCompleteCustomSource = names
        box.AutoCompleteSource = AutoCompleteSource.CustomSource
        box.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Txtseries.Enter, Text4.Enter, Text5.Enter, Text6.Enter, Text7.Enter, Text10.Enter, Text13.Enter, Text14.Enter, txtGodown.Enter, Text8.Enter, Text11.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress, Txtseries.KeyPress, Text4.KeyPress, Text5.KeyPress, Text6.KeyPress, Text7.KeyPress, Text10.KeyPress, Text13.KeyPress, Text14.KeyPress, txtGodown.KeyPress, ChkDefault.KeyPress, chkRetail.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter on the number loads that series (or a blank new one).
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call GetBillSeriesno(Me)
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The bill and invoice types take their full word from any leading part of it ("S" gives
    ''' SALE); a word the module does not know keeps the focus.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        If Not Sk_BillTypeValidate(Text5) Then
            MsgBox("Invalid Bill Type ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        If Not Sk_InvoiceTypeValidate(Text6) Then
            MsgBox("Invalid Invoice Type ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        If Text7.Text.Trim <> "" AndAlso Not Sk_RecordNameValidate(Text7.Text) Then
            MsgBox("Invalid Printing Record Name ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on a company or head quarter name puts "name    code" into its list; an empty name
    ''' moves on.
    ''' </summary>
    Private Sub ListEntry_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress, Text11.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        Dim box As TextBox = eventSender
        Dim map As Dictionary(Of String, String) = If(box Is Text8, Companies, Districts)
        Dim code As TextBox = If(box Is Text8, Text9, Text12)
        Dim lst As ListBox = If(box Is Text8, List1, List2)
        If box.Text.Trim = "" Then
            KeyF(eventArgs)
            Exit Sub
        End If
        eventArgs.Handled = True
        If Not map.ContainsKey(box.Text.Trim) Then
            MsgBox("Please Enter/Select From The List ???", MsgBoxStyle.Information)
            Exit Sub
        End If
        code.Text = map(box.Text.Trim)
        Dim line As String = box.Text.Trim & "    " & code.Text
        If Not lst.Items.Contains(line) Then lst.Items.Add(line)
        box.Text = ""
        code.Text = ""
    End Sub

    ''' <summary>
    ''' Double-clicking a list line takes it back into its entry box.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick, List2.DoubleClick
        On Error Resume Next
        Dim lst As ListBox = eventSender
        If lst.SelectedIndex < 0 Then Exit Sub
        Dim box As TextBox = If(lst Is List1, Text8, Text11)
        Dim line As String = lst.SelectedItem.ToString
        box.Text = Split(line, "    ")(0)
        lst.Items.RemoveAt(lst.SelectedIndex)
        box.Focus()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call AcceptBillSeriesno(Me)
        Call GetBillSeriesno(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call DeleteBillSeriesno(Me)
        Call ShowBillSeriesnogrid(Me)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub

    Private Sub MSHFlexGrid3_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.DblClick
        On Error Resume Next
        If MSHFlexGrid3.Row < 1 Or Val(MSHFlexGrid3.get_TextMatrix(MSHFlexGrid3.Row, 0)) = 0 Then Exit Sub
        Text1.Text = MSHFlexGrid3.get_TextMatrix(MSHFlexGrid3.Row, 0).Trim
        Call GetBillSeriesno(Me)
        Text2.Focus()
    End Sub
End Class
