Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Custom (Q.C.) form entry. The Q.C. type chosen in Text21 (designed in Sk_FrmPartyQCmaster)
''' decides the controls Sk_ModPartyQCEntry builds on Picture7; an entry is saved under the serial
''' in Text1 for the party in Text19. Sk_PrepareQCEntryForm / Sk_GetQCTypedetail set the form up,
''' Sk_GetQCentrySno and SK_PrevQCEntrySNo load entries, Sk_AcceptQCentrySno saves,
''' Sk_DeleteQCentrySno deletes and SK_QCEntrySnoPrintPreview prints.
''' </summary>
Partial Friend Class Sk_FrmPartyQCEntry
    Inherits System.Windows.Forms.Form

    ' Q.C. type name to its number, and party name to code.
    Private ReadOnly QCTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Parties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Sk_FrmPartyQCEntry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call FillNames(QCTypes, "select formname, sno from qcmaster", Text21)
        Call FillNames(Parties, "select pname, pcode from party", Text19)
        Call Sk_PrepareQCEntryForm(Me)
        Call Sk_GetQCTypedetail(Me)
        Call Sk_ResizeQCEntryProdRefnoGrid(Me)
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
        If eventArgs.KeyCode = Keys.Escape AndAlso Not Picture1.Visible Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter, Text1.Enter, MaskEdBox1.Enter, Text19.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress, MaskEdBox1.KeyPress, Text19.KeyPress, Text5.KeyPress, MaskEdBox2.KeyPress, Combo2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' A Q.C. type builds its controls and takes a new serial with its prefix.
    ''' </summary>
    Private Sub Text21_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Validated
        On Error Resume Next
        If Not QCTypes.ContainsKey(Text21.Text.Trim) Then Exit Sub
        If Val(Text7.Text) = Val(QCTypes(Text21.Text.Trim)) Then Exit Sub
        Text7.Text = QCTypes(Text21.Text.Trim)
        Call Sk_GetQCTypedetail(Me)
        Text1.Text = SK_NewMultiSeriesNo(Text3.Text, "Sno", "QCEntry", G_Con, MaskEdBox1.Text, "Sdate", 0)
        Call Sk_GetQCentrySno(Me)
    End Sub

    ''' <summary>
    ''' Enter loads the entry with this serial; PageUp / PageDown step through the stored ones and
    ''' Insert takes a new serial.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case eventArgs.KeyCode
            Case Keys.PageUp, Keys.PageDown, Keys.Insert
                Call SK_PrevQCEntrySNo(eventArgs.KeyCode)
                eventArgs.Handled = True
            Case Keys.Return
                eventArgs.SuppressKeyPress = True
                If Not SK_QCEntrySnoValidate(Text1.Text) Then
                    MsgBox("Invalid Ref No. ???", MsgBoxStyle.Information)
                    Exit Sub
                End If
                Call Sk_GetQCentrySno(Me)
                Text19.Focus()
        End Select
    End Sub

    Private Sub Text19_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Validated
        On Error Resume Next
        Text2.Text = ""
        If Parties.ContainsKey(Text19.Text.Trim) Then Text2.Text = Parties(Text19.Text.Trim)
        Call SK_GetPartyForQCReport()
    End Sub

    ''' <summary>
    ''' A list box of the type takes its choices from the table and field named for it in the type.
    ''' </summary>
    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next
        Dim box As ComboBox = eventSender
        Dim strFld As Object = Nothing, intFld As Object = Nothing, tbl As Object = Nothing
        If box.Items.Count > 0 Then Exit Sub
        If Not Sk_GetCmbFieldList(Combo2.GetIndex(box), strFld, intFld, tbl) Then Exit Sub
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select distinct [" & strFld & "] from [" & tbl & "]").Rows
            box.Items.Add(r(0).ToString)
        Next
    End Sub

    Private Sub Scroll_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VScroll1.ValueChanged, HScroll1.ValueChanged
        Picture7.Top = -VB6.TwipsToPixelsY(VScroll1.Value)
        Picture7.Left = -VB6.TwipsToPixelsX(HScroll1.Value)
    End Sub

    ''' <summary>
    ''' The controls of the type scroll into view as they get the focus.
    ''' </summary>
    Private Sub Custom_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter, Text24.Enter
        On Error Resume Next
        Call SK_FocusVisible(eventSender)
    End Sub

    Private Sub EditCell()
        On Error Resume Next
        Call SK_SetcursorQCentryGrid(MSHFlexGrid1, Text6, Picture1)
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        If eventArgs.keyAscii = 13 Then EditCell()
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        EditCell()
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Call SK_MovetoQCentryGrid(eventArgs.KeyCode, MSHFlexGrid1, Text6, Picture1)
        If eventArgs.KeyCode = Keys.Return Then eventArgs.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Leaving the cell box keeps what was typed in the cell.
    ''' </summary>
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        If Not Picture1.Visible Then Exit Sub
        MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, Text6.Text)
        Picture1.Visible = False
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call Sk_AcceptQCentrySno(0)
        Call Sk_GetQCentrySno(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call Sk_DeleteQCentrySno(Me)
        Call Sk_GetQCentrySno(Me)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If Text8.Text.Trim <> "" Then Call SK_QCEntrySnoPrintPreview(Text8.Text, Text1.Text)
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        Me.Close()
    End Sub

    ' The control arrays of the Q.C. type. Sk_GetQCTypedetail addresses elements 1, 2, ... that
    ' the type needs without loading them first, so an element is loaded (copied from the hidden
    ' element 0) the first time it is asked for, and again if it has been disposed.

    Friend Class AutoTextBoxArray
        Inherits Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Default Public Shadows ReadOnly Property Item(ByVal Index As Short) As TextBox
            Get
                If BaseCanGetItem(Index) AndAlso DirectCast(BaseGetItem(Index), Control).IsDisposed Then ResetIndex(BaseGetItem(Index))
                If Not BaseCanGetItem(Index) Then Load(Index)
                Return BaseGetItem(Index)
            End Get
        End Property
    End Class

    Friend Class AutoLabelArray
        Inherits Microsoft.VisualBasic.Compatibility.VB6.LabelArray
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Default Public Shadows ReadOnly Property Item(ByVal Index As Short) As Label
            Get
                If BaseCanGetItem(Index) AndAlso DirectCast(BaseGetItem(Index), Control).IsDisposed Then ResetIndex(BaseGetItem(Index))
                If Not BaseCanGetItem(Index) Then Load(Index)
                Return BaseGetItem(Index)
            End Get
        End Property
    End Class

    Friend Class AutoButtonArray
        Inherits Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Default Public Shadows ReadOnly Property Item(ByVal Index As Short) As Button
            Get
                If BaseCanGetItem(Index) AndAlso DirectCast(BaseGetItem(Index), Control).IsDisposed Then ResetIndex(BaseGetItem(Index))
                If Not BaseCanGetItem(Index) Then Load(Index)
                Return BaseGetItem(Index)
            End Get
        End Property
    End Class

    Friend Class AutoMaskedTextBoxArray
        Inherits Microsoft.VisualBasic.Compatibility.VB6.MaskedTextBoxArray
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Default Public Shadows ReadOnly Property Item(ByVal Index As Short) As MaskedTextBox
            Get
                If BaseCanGetItem(Index) AndAlso DirectCast(BaseGetItem(Index), Control).IsDisposed Then ResetIndex(BaseGetItem(Index))
                If Not BaseCanGetItem(Index) Then Load(Index)
                Return BaseGetItem(Index)
            End Get
        End Property
    End Class

    Friend Class AutoComboBoxArray
        Inherits Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Default Public Shadows ReadOnly Property Item(ByVal Index As Short) As ComboBox
            Get
                If BaseCanGetItem(Index) AndAlso DirectCast(BaseGetItem(Index), Control).IsDisposed Then ResetIndex(BaseGetItem(Index))
                If Not BaseCanGetItem(Index) Then Load(Index)
                Return BaseGetItem(Index)
            End Get
        End Property
    End Class
End Class
