Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Custom report master: a numbered report with its print file and header. KmdlCustomReport does
''' the work: K_Read_CustomReport loads the number in Text1, K_EditAdd_CustomReport saves,
''' K_Delete_CustomReport deletes and K_ShowData_CustomReport lists the reports.
''' </summary>
Partial Friend Class KfrmCustomReport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub KfrmCustomReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call K_ShowData_CustomReport()
        Call NewNumber()
    End Sub

    Private Sub NewNumber()
        On Error Resume Next
        Text1.Text = SK_NewMultiIntSNo("SNo", "CustomReport", G_Con, Nothing, "")
        Call K_Read_CustomReport(Text1.Text)
        Text3.Focus()
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text3.Enter, Text4.Enter, Text5.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress, Text4.KeyPress, Text5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call K_Read_CustomReport(Text1.Text)
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Val(Text1.Text) = 0 Then Text1.Focus() : Exit Sub
        If Text3.Text.Trim = "" Then
            MsgBox("Please Enter Report Name ???", MsgBoxStyle.Information)
            Text3.Focus()
            Exit Sub
        End If
        Call K_EditAdd_CustomReport()
        Call K_ShowData_CustomReport()
        Call NewNumber()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call K_Delete_CustomReport()
        Call K_ShowData_CustomReport()
        Call NewNumber()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        If MSHFlexGrid1.Row < 1 Or Val(MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)) = 0 Then Exit Sub
        Text1.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)
        Call K_Read_CustomReport(Text1.Text)
        Text3.Focus()
    End Sub
End Class
