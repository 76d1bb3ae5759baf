Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Conversion (recipe) master: the product made, its quantity, unit and conversion charge, and the
''' products used for it. JK_ModRecipeMaster does the work: JK_GetRecipeMaster loads the serial in
''' TxtSNo, JK_FillRecipeInDetailgrid / JK_RemoveRecipeInDetailgridItem move one product used
''' between the boxes and the grid, JK_AcceptRecipeMaster saves and JK_DeleteRecipeMaster deletes.
''' </summary>
Partial Friend Class JK_FrmRecipeMasterJK
    Inherits System.Windows.Forms.Form

    ' Product name to number; the units.
    Private ReadOnly Products As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub JK_FrmRecipeMasterJK_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select pname, pno1 from product").Rows
            Products(r(0).ToString.Trim) = r(1).ToString.Trim
            names.Add(r(0).ToString.Trim)
        Next
        For Each b As TextBox In New TextBox() {TxtOutProd, TxtInProd}
            b.AutoCompleteCustomSource = names
            b.AutoCompleteSource = AutoCompleteSource.CustomSource
            b.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Next
        Dim units As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("Select Unitname As B From Unit Order By Unitname").Rows
            units.Add(r(0).ToString.Trim)
        Next
        TxtUnit.AutoCompleteCustomSource = units
        TxtUnit.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtUnit.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TxtSNo.Text = SK_NewMultiIntSNo("Sno", "batchtable", G_Con, Nothing, "")
        Call JK_ResizeRecipeInDetailgrid(Me)
        Call JK_GetRecipeMaster(Me)
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSNo.Enter, TxtOutProd.Enter, TxtOutQty.Enter, TxtUnit.Enter, txtconversioncharge.Enter, TxtInProd.Enter, TxtInQty.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtOutProd.KeyPress, TxtOutQty.KeyPress, TxtUnit.KeyPress, txtconversioncharge.KeyPress, TxtInProd.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub TxtSNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSNo.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) = 13 Then
            Call JK_GetRecipeMaster(Me)
            KeyF(eventArgs)
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) And AscW(eventArgs.KeyChar) <> 8 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A product name gives its number; a name not in the product list is refused.
    ''' </summary>
    Private Sub Product_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOutProd.Validated, TxtInProd.Validated
        On Error Resume Next
        Dim box As TextBox = eventSender
        Dim code As TextBox = If(box Is TxtOutProd, TxtOutPNo1, TxtInPNo1)
        code.Text = ""
        If box.Text.Trim = "" Then Exit Sub
        If Products.ContainsKey(box.Text.Trim) Then
            code.Text = Products(box.Text.Trim)
        Else
            box.Text = ""
        End If
    End Sub

    Private Sub TxtUnit_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtUnit.Validated
        Labkg.Text = TxtUnit.Text.Trim
    End Sub

    ''' <summary>
    ''' Enter on the used quantity adds the line; with no product it moves on to Accept.
    ''' </summary>
    Private Sub TxtInQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtInQty.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        If TxtInProd.Text.Trim = "" Then
            BtnAccept.Focus()
            Exit Sub
        End If
        Call JK_FillRecipeInDetailgrid(Me)
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Call JK_RemoveRecipeInDetailgridItem(Me)
    End Sub

    Private Sub BtnAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnAccept.Click
        On Error Resume Next
        Call JK_AcceptRecipeMaster(Me)
        Call JK_GetRecipeMaster(Me)
    End Sub

    Private Sub BtnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDelete.Click
        On Error Resume Next
        Call JK_DeleteRecipeMaster(Me)
        Call JK_GetRecipeMaster(Me)
    End Sub

    Private Sub BtnExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
