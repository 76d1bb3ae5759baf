Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Party detail: the extra terms of one party (sale type, bill series, bank and consignee address,
''' excise details, cash discount) with its product rates, tax plans, extra adjustments, operator
''' credit limits and companies for products. kmdl310308 does the work: K_Clear_310308 prepares
''' the form, K_Read_310308 / K_Read_PARTY_CSTBST load a party, K_EditAdd_310308 saves and
''' K_Delete_310308 deletes. The boxes above each grid add a line to it; Delete on a grid removes
''' the line.
''' </summary>
Partial Friend Class kfrm310308
    Inherits System.Windows.Forms.Form

    ' Name to code of the lists the boxes take their entries from.
    Private ReadOnly Parties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Products As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Groups As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly SaleTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Series As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Operators As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub kfrm310308_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call K_Clear_310308(Me)
        MSHFlexGrid5.Rows = 0 : MSHFlexGrid5.Cols = 2 : MSHFlexGrid5.set_ColWidth(0, 3900) : MSHFlexGrid5.set_ColWidth(1, 2000)
        Call FillNames(Parties, "select pname, pcode from party", TxtPartyName, Text22, Text28)
        Call FillNames(Products, "select pname, pno1 from product", Text15, Text17)
        Call FillNames(Groups, "select distinct groupname from product", Text19)
        Call FillNames(SaleTypes, "select saletype, sno from saletype", Text20)
        Call FillNames(Series, "select seriesname, serialno from billseries", Text21)
        Call FillNames(Operators, "select username, sno from operator", TxtOperatorName)
    End Sub

    Private Sub FillNames(ByVal map As Dictionary(Of String, String), ByVal sql As String, ByVal ParamArray boxes As TextBox())
        On Error Resume Next
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable(sql).Rows
            If r(0).ToString.Trim = "" Then Continue For
            map(r(0).ToString.Trim) = r(r.Table.Columns.Count - 1).ToString.Trim
            names.Add(r(0).ToString.Trim)
        Next
        For Each b As TextBox In boxes
            b.AutoCompleteCustomSource = names
            b.AutoCompleteSource = AutoCompleteSource.CustomSource
            b.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Next
    End Sub

    Private Function CodeOf(ByVal map As Dictionary(Of String, String), ByVal box As TextBox) As String
        If map.ContainsKey(box.Text.Trim) Then Return map(box.Text.Trim)
        Return ""
    End Function

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPartyName.Enter, Text1.Enter, Text2.Enter, Text3.Enter, Text4.Enter, Text5.Enter, Text6.Enter, Text7.Enter, Text8.Enter, Text9.Enter, Text10.Enter, Text11.Enter, Text12.Enter, Text13.Enter, Text14.Enter, Text18.Enter, Text20.Enter, Text21.Enter, Text25.Enter, Text26.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPartyName.KeyPress, Text1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text4.KeyPress, Text5.KeyPress, Text6.KeyPress, Text7.KeyPress, Text8.KeyPress, Text9.KeyPress, Text10.KeyPress, Text11.KeyPress, Text12.KeyPress, Text13.KeyPress, Text14.KeyPress, Text18.KeyPress, Text20.KeyPress, Text21.KeyPress, Text25.KeyPress, Text26.KeyPress, Check1.KeyPress, Check2.KeyPress, Check3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' A known party is loaded; the form is prepared first, which also blanks the party box.
    ''' </summary>
    Private Sub TxtPartyName_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPartyName.Validated
        On Error Resume Next
        Dim name As String = TxtPartyName.Text.Trim
        Dim code As String = CodeOf(Parties, TxtPartyName)
        If code = "" Or Val(code) = Val(Text29.Text) Then Exit Sub
        Call K_Clear_310308(Me)
        TxtPartyName.Text = name
        Text29.Text = code
        Call K_Read_310308(Me, Text29.Text)
        Call K_Read_PARTY_CSTBST(Me, Text29.Text)
    End Sub

    Private Sub Text20_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Validated
        Text30.Text = CodeOf(SaleTypes, Text20)
        If Text30.Text = "" Then Text20.Text = ""
    End Sub

    Private Sub Text21_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Validated
        Text31.Text = CodeOf(Series, Text21)
        If Text31.Text = "" Then Text21.Text = ""
    End Sub

    ''' <summary>
    ''' Appends one line to a detail grid: the texts by column and the code as RowData.
    ''' </summary>
    Private Sub AddLine(ByVal grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal rowData As Integer, ByVal ParamArray texts As String())
        Dim r As Integer = grid.Rows
        grid.Rows = r + 1
        For c As Integer = 0 To texts.Length - 1
            grid.set_TextMatrix(r, c, texts(c))
        Next
        grid.set_RowData(r, rowData)
    End Sub

    Private Sub Text15_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Validated
        On Error Resume Next
        If CodeOf(Products, Text15) <> "" Then Call K_Product_Read_RATE(Me, CodeOf(Products, Text15))
    End Sub

    Private Sub Text17_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Validated
        On Error Resume Next
        If CodeOf(Products, Text17) <> "" Then Call K_Product_Read_TAX(Me, CodeOf(Products, Text17))
    End Sub

    ''' <summary>
    ''' Enter on the last box of a grid's entry row adds the line; Enter on the other boxes moves on.
    ''' </summary>
    Private Sub Entry_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress, Text16.KeyPress, Text19.KeyPress, Text17.KeyPress, Text27.KeyPress, Text22.KeyPress, Text23.KeyPress, Text24.KeyPress, TxtOperatorName.KeyPress, Text32.KeyPress, Text28.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        Dim box As TextBox = eventSender
        If box Is Text16 Then
            If CodeOf(Products, Text15) = "" Or Val(Text16.Text) = 0 Then Text15.Focus() : Exit Sub
            If K_Duplicate_Product_MSHFlex2(MSHFlexGrid2, Text15.Text) Then MsgBox("Duplicate Product Not Allowed ???", MsgBoxStyle.Information) : Text15.Focus() : Exit Sub
            AddLine(MSHFlexGrid2, Val(CodeOf(Products, Text15)), Text15.Text.Trim, Format(Val(Text16.Text), "#######0.00"))
            Text15.Text = "" : Text16.Text = "" : Text15.Focus()
        ElseIf box Is Text27 Then
            If Text27.Text.Trim = "" Or (Text19.Text.Trim = "" And CodeOf(Products, Text17) = "") Then Text19.Focus() : Exit Sub
            If Text17.Text.Trim <> "" Then
                If CodeOf(Products, Text17) = "" Or K_Duplicate_Product(MSHFlexGrid3, Text17.Text) Then MsgBox("Duplicate Or Invalid Product ???", MsgBoxStyle.Information) : Text17.Focus() : Exit Sub
            ElseIf K_Duplicate_Group(MSHFlexGrid3, Text19.Text) Then
                MsgBox("Duplicate Group Not Allowed ???", MsgBoxStyle.Information) : Text19.Focus() : Exit Sub
            End If
            AddLine(MSHFlexGrid3, Val(CodeOf(Products, Text17)), Text19.Text.Trim, Text17.Text.Trim, Text27.Text.Trim)
            Text19.Text = "" : Text17.Text = "" : Text27.Text = "" : Text19.Focus()
        ElseIf box Is Text24 Then
            If CodeOf(Parties, Text22) = "" Then Text22.Focus() : Exit Sub
            If K_Duplicate_Group(MSHFlexGrid1, Text22.Text) Then MsgBox("Duplicate Account Not Allowed ???", MsgBoxStyle.Information) : Text22.Focus() : Exit Sub
            AddLine(MSHFlexGrid1, Val(CodeOf(Parties, Text22)), Text22.Text.Trim, Format(Val(Text23.Text), "#######0.00##"), Format(Val(Text24.Text), "#######0.00"))
            Text22.Text = "" : Text23.Text = "" : Text24.Text = "" : Text22.Focus()
        ElseIf box Is Text32 Then
            If CodeOf(Operators, TxtOperatorName) = "" Then TxtOperatorName.Focus() : Exit Sub
            If rKDuplicateOperator(Me) Then MsgBox("Duplicate Operator Not Allowed ???", MsgBoxStyle.Information) : TxtOperatorName.Focus() : Exit Sub
            AddLine(MSHFlexGrid5, Val(CodeOf(Operators, TxtOperatorName)), TxtOperatorName.Text.Trim, Format(Val(Text32.Text), "#######0.00"))
            TxtOperatorName.Text = "" : Text32.Text = 0 : TxtOperatorName.Focus()
        ElseIf box Is Text28 Then
            If CodeOf(Parties, Text28) = "" Then Exit Sub
            For r As Integer = 0 To MSHFlexGrid4.Rows - 1
                If MSHFlexGrid4.get_TextMatrix(r, 1).Trim = CodeOf(Parties, Text28) Then MsgBox("Duplicate Company Not Allowed ???", MsgBoxStyle.Information) : Exit Sub
            Next
            AddLine(MSHFlexGrid4, Val(Text29.Text), Text28.Text.Trim, CodeOf(Parties, Text28))
            Text28.Text = ""
        Else
            KeyF(eventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the current line of a detail grid.
    ''' </summary>
    Private Sub Grid_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent, MSHFlexGrid2.KeyDownEvent, MSHFlexGrid3.KeyDownEvent, MSHFlexGrid4.KeyDownEvent, MSHFlexGrid5.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode <> Keys.Delete Then Exit Sub
        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = eventSender
        If grid.Rows = 0 Then Exit Sub
        If grid.Rows = 1 Then
            grid.Rows = 0
        Else
            grid.RemoveItem(grid.Row)
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Val(Text29.Text) = 0 Then
            MsgBox("Please Select Party ???", MsgBoxStyle.Information)
            TxtPartyName.Focus()
            Exit Sub
        End If
        Call K_EditAdd_310308(Me)
        Call K_Clear_310308(Me)
        TxtPartyName.Focus()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Val(Text29.Text) = 0 Then Exit Sub
        Call K_Delete_310308(Me)
        Call K_Clear_310308(Me)
        TxtPartyName.Focus()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub
End Class
