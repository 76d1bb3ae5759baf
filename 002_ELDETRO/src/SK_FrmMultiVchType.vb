Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Multi voucher type master. SK_ModVchtypeMaster does the work: Sk_PrepareMultiVchForm sets up a
''' new type, SKV_GetVChtypesno loads the type numbered in Text1, Sk_savevchtype saves it with its
''' credit (List1) and debit (List2) account groups, Sk_DeleteVch removes it and Sk_VchTypeGrid
''' lists all types.
''' </summary>
Partial Friend Class SK_FrmMultiVchType
    Inherits System.Windows.Forms.Form

    ' Name to code of the account groups (List1 / List2) and of the accounts (Text10).
    Private ReadOnly Groups As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Accounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub SK_FrmMultiVchType_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call Sk_PrepareMultiVchForm(Me)
        Call SKV_GetVChtypesno(Me)
        Call FillNames(Groups, "select groupname, groupaccno from groupaccount", Text7, Text9)
        Call FillNames(Accounts, "select pname, pcode from party", Text10)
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
        If eventArgs.KeyCode = Keys.Escape Then
            If Frame6.Visible Then
                Frame6.Visible = False
                Text1.Focus()
            Else
                Me.Close()
            End If
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Text3.Enter, Text4.Enter, Text7.Enter, Text9.Enter, Text10.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress, Text3.KeyPress, Text4.KeyPress, Text10.KeyPress, Combo1.KeyPress, Check3.KeyPress, Option1.KeyPress, Option2.KeyPress, Option3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter on the number loads that type (or a blank new one).
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call SKV_GetVChtypesno(Me)
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged, Option2.CheckedChanged, Option3.CheckedChanged
        On Error Resume Next
        If Option1.Checked Then Text6.Text = 1
        If Option2.Checked Then Text6.Text = 2
        If Option3.Checked Then Text6.Text = 3
    End Sub

    Private Sub Text10_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Validated
        On Error Resume Next
        Text5.Text = ""
        If Accounts.ContainsKey(Text10.Text.Trim) Then
            Text5.Text = Accounts(Text10.Text.Trim)
        Else
            Text10.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter on a group name puts "name    code" into its list; an empty name moves on.
    ''' </summary>
    Private Sub Group_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress, Text9.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        Dim box As TextBox = eventSender
        Dim code As TextBox = If(box Is Text7, Text8, Text11)
        Dim lst As ListBox = If(box Is Text7, List1, List2)
        If box.Text.Trim = "" Then
            KeyF(eventArgs)
            Exit Sub
        End If
        eventArgs.Handled = True
        If Not Groups.ContainsKey(box.Text.Trim) Then
            MsgBox("Please Enter/Select Valid Account !!!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        box.Text = box.Text.Trim
        code.Text = Groups(box.Text)
        Call SK_AddAccountItems(lst, box, code)
    End Sub

    ''' <summary>
    ''' Double-clicking a list line takes it back into the name box.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick, List2.DoubleClick
        On Error Resume Next
        Dim lst As ListBox = eventSender
        If lst.SelectedIndex < 0 Then Exit Sub
        If lst Is List1 Then
            Call SK_RemoveListItem(List1, Text7, Text8)
        Else
            Call SK_RemoveListItem(List2, Text9, Text11)
        End If
        ' The box gets the whole "name    code" line; the name is the part before the code.
        Dim box As TextBox = If(lst Is List1, Text7, Text9)
        Dim at As Integer = box.Text.IndexOf("    ")
        If at >= 0 Then box.Text = box.Text.Substring(0, at)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call Sk_savevchtype(Me)
        Call SKV_GetVChtypesno(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call Sk_DeleteVch(Me)
        Call SKV_GetVChtypesno(Me)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Frame6.BringToFront()
        Call Sk_VchTypeGrid(Me)
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter or double click on a listed type opens it.
    ''' </summary>
    Private Sub OpenListedType()
        On Error Resume Next
        If MSHFlexGrid2.Row < 1 Then Exit Sub
        If Val(MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 0)) = 0 Then Exit Sub
        Text1.Text = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 0).Trim
        Frame6.Visible = False
        Call SKV_GetVChtypesno(Me)
        Text2.Focus()
    End Sub

    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        If eventArgs.keyAscii = 13 Then OpenListedType()
    End Sub

    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        OpenListedType()
    End Sub
End Class
