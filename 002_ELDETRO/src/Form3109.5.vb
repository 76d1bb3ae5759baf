' Handles the entry fields for a rate column name, a godown and a product. The godown box Text7
' widens while focused and can open a selection window over the Godown table. Its name is checked
' against that table on leave and on validation, and the matching number goes into Text10. The
' product box reads pack sizes and unit number from the Product table into labels, and Text23 uses
' those labels to load the multi-unit panel. Closing the form calls the release routine keyed by
' Text5 and the window handle, then clears the form's state.
Imports System.ComponentModel
Imports pmsClosing
Imports DateFormatDll

Partial Friend Class Form3109
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' less and L, like the product-selection fields below, are reset when the form closes.
  ''' </summary>
  Private less As Double
  Private L As Integer

  Private P_PrdCount As Int32
  Private P_ProdForm As SK_FrmProdSelectionUnv

  Public WithEvents Check7 As System.Windows.Forms.CheckBox
  Public WithEvents Text10 As TextBox
  Public WithEvents Text7 As TextBox

  ''' <summary>
  ''' Text3 accepts only the seven rate names listed below, compared case-sensitively after
  ''' trimming, so "mrp" is rejected. A match clears Check8. Any other text blanks Text3 and Text4,
  ''' returns focus and sets Check8.
  ''' </summary>
  Private Sub Text3_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text3.Leave
    On Error Resume Next
    ' Same background color that the other fields get when they lose focus.
    Text3.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    Dim flag As Boolean
    If Text3.Text.Trim = "PurchaseRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "NetRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "TradeRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "SaleRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "MSRRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "InstRate".Trim Then
      flag = False
      Check8.CheckState = 0
    ElseIf Text3.Text.Trim = "MRP".Trim Then
      flag = False
      Check8.CheckState = 0
    Else
      flag = True
      Text3.Text = ""
      Text3.Focus()
      Text4.Text = ""
      Check8.CheckState = 1
    End If
    flag = False
  End Sub

  Private Sub Text7_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles Text7.TextChanged
    On Error Resume Next
    Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
  End Sub

  ''' <summary>
  ''' Keeps the old width in Tag and widens the box to 100 so the name is readable. Text7_Leave and
  ''' Text7_LostFocus shrink it again.
  ''' </summary>
  Private Sub Text7_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text7.Enter
    On Error Resume Next
    Dim strQuery As String = String.Empty
    Text7.Tag = Text7.Width
    Text7.Width = 100
    Text7.BringToFront()
    TextSelect(Text7) : Text7.BackColor = Color.Lime
    ' Check7 gates the popup. Once it is checked, entering the box again does not reopen the list.
    ' The list opens only when the box is empty, and Text10 is passed to it.
    If Check7.CheckState = System.Windows.Forms.CheckState.Unchecked Then
      Check7.CheckState = 1
      If Len(Text7.Text) = 0 Then
        strQuery = "Select GodownName From Godown Order By Godownname"
        Sk_ModSelection.Sk_Selectionwindow(Text7, strQuery, "GODOWN LIST", pms.G_Con, Text10, 0)
        Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text7, "Godownname", "Godown", pms.G_Con)
        Command1.Focus()
      Else
        Command1.Focus()
      End If
    End If
    strQuery = Nothing
  End Sub

  ''' <summary>
  ''' Focus moves to Command1 after any key, Enter or not. PageDown also runs Command1_Click, so one
  ''' key both leaves the box and submits.
  ''' </summary>
  Private Sub Text7_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text7.KeyDown
    On Error Resume Next
    Keyb(eventArgs)
    If eventArgs.KeyCode = Keys.Enter Then
      Command1.Focus()
    Else
      Command1.Focus()
    End If
    If eventArgs.KeyCode = Keys.PageDown Then
      Command1_Click(eventSender, System.EventArgs.Empty)
    End If
  End Sub

  Private Sub Text7_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text7.KeyPress
    On Error Resume Next
    Dim sqlGodown As String = String.Empty
    ' Lowercase a to z (codes 97 to 122) are changed to uppercase before KeyF sees the key.
    If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
    KeyF(eventArgs)

    If Check7.CheckState = System.Windows.Forms.CheckState.Unchecked Then
      Check7.CheckState = 1
      ' Here the popup needs Enter (13) on an empty box. Any other key keeps focus in Text7.
      If Asc(eventArgs.KeyChar) = 13 Then
        If Text7.Text.Length = 0 Then
          sqlGodown = "Select GodownName From Godown Order By Godownname"
          Sk_ModSelection.Sk_Selectionwindow(Text7, sqlGodown, "GODOWN LIST", pms.G_Con, Text10, 0)
          Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text7, "Godownname", "Godown", pms.G_Con)
          Command1.Focus()
        Else
          Command1.Focus()
        End If
      Else
        Text7.Focus()
      End If
    Else

    End If
    sqlGodown = Nothing
  End Sub

  Private Sub Text7_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text7.Leave
    On Error Resume Next
    Text7.BackColor = System.Drawing.Color.White
    Text7.Width = 68
    Text7.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    Text7.SendToBack()
    Dim flag2 As Boolean
    ' SK_Strvalidate looks the name up in godown by godownname, with Text10 for godownno. If it
    ' fails, both boxes are cleared and focus is pulled back.
    If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text7, Text10, "godownno", "godownname", "godown", pms.G_Con, "") = False Then
      flag2 = True
      Text7.Text = ""
      Text10.Text = ""
      Text7.Focus()
      If Text7.Visible = True Then
        If Len(Text7.Text) = 0 Then Text7.Focus()
      End If
    End If
    flag2 = False
  End Sub

  ''' <summary>
  ''' Validation is skipped while isFormClosing is set, so the form can close with a bad godown.
  ''' Otherwise, if GodownValidTrue returns True, a message is shown and focus is held. A failed
  ''' table lookup also holds focus.
  ''' </summary>
  Private Sub Text7_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles Text7.Validating
    On Error Resume Next
    If isFormClosing Then
      eventArgs.Cancel = False : Exit Sub
    End If
    Dim flag As Boolean
    flag = pms.GodownValidTrue(Text7)
    If flag = True Then MsgBox("Invalid Godown Name") : eventArgs.Cancel = True
    If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text7, Text10, "godownno", "godownname", "godown", pms.G_Con, "") = False Then
      eventArgs.Cancel = True
    End If
    flag = False
  End Sub

  ''' <summary>
  ''' Which width and color remain depends on whether this handler or Text7_Leave runs last.
  ''' </summary>
  Private Sub Text7_LostFocus(sender As Object, e As EventArgs) Handles Text7.LostFocus
    Text7.Width = 63
    Text7.BackColor = System.Drawing.Color.White
  End Sub

  ''' <summary>
  ''' The product number comes from TextPrd.AccessibleDescription, not from the typed name. An empty
  ''' name exits before any product lookup.
  ''' </summary>
  Private Sub TextPrd_LostFocus(sender As Object, e As EventArgs) Handles TextPrd.LostFocus
    On Error Resume Next
    Dim flag3 As Boolean
    Dim key As Object
    Dim PSQL As String = ""
    Dim PSQL1 As String = ""
    Dim TempStr As String = ""
    Dim Temp As String = ""
    TextPrd.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    Dim rsPrd As New ADODB.Recordset, RsParty As New ADODB.Recordset
    If RsParty.State = ADODB.ObjectStateEnum.adStateOpen Then RsParty.Close()
    PSQL1 = "Select * from Parameter"
    RsParty.Open(PSQL1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
    Label14.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    TempStr = TextPrd.Text
    If TempStr = "" Then Exit Sub
    Temp = TextPrd.AccessibleDescription

    If rsPrd.State = 1 Then rsPrd.Close()
    ' Val turns a missing or non-numeric description into 0.
    PSQL = "Select * from Product where pno1=" & Val(Temp) & "" & ""
    rsPrd.Open(PSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
    If rsPrd.EOF = False Then
      ' Pack sizes are shown as "pack1 X pack2". For example, pack1 10 and pack2 15 give "10 X
      ' 15".
      Text51.Text = rsPrd.Fields("pack1").Value.ToString.Trim() & " X " & rsPrd.Fields("pack2").Value.ToString.Trim()
    End If
    key = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
    ' Checks the typed name against Product.PName and puts the number in Text70. If it fails, both
    ' boxes are cleared and focus stays on the product.
    If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", pms.G_Con, "") = False Then
      flag3 = True
      TextPrd.Text = ""
      Text70.Text = ""
      TextPrd.Focus()
    End If
    flag3 = False
    key = Nothing
    PSQL = Nothing
    Temp = Nothing
    TempStr = Nothing
    PSQL1 = Nothing
    If Not rsPrd Is Nothing Then
      rsPrd.Close()
    End If
    rsPrd = Nothing
    If Not RsParty Is Nothing Then
      RsParty.Close()
    End If
    RsParty = Nothing
  End Sub

  Private Sub Text3_LostFocus(sender As Object, e As EventArgs) Handles Text3.LostFocus
    On Error Resume Next
    Text3.BackColor = ColorTranslator.FromOle(&HC0FFFF)
  End Sub

  Private Sub Form3109_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    On Error Resume Next
    ' Same release call as in Form3109_Closing, keyed by Text5 and the window handle as a string.
    pmsessgballRelease.JK_RejectAll(Text5.Text, "release", Me.Handle.ToInt32.ToString, 1, Nothing)
    less = 0
    L = 0
    ' DrpCm and KCount are set here as well as this form's own fields, so their values do not
    ' carry over to the next time the form opens.
    DrpCm = False
    P_PrdCount = Nothing
    P_ProdForm = Nothing
    KCount = Nothing
    GC.Collect()
  End Sub

  Private Sub Form3109_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
    On Error Resume Next
    pmsessgballRelease.JK_RejectAll(Text5.Text, "release", Me.Handle.ToInt32.ToString, 1, Nothing)
  End Sub

  Private Sub Text23_GotFocus(sender As Object, e As EventArgs) Handles Text23.GotFocus
    ' Runs only when sectorId is 5 or useMultiUnit is 1. There is no error handler here, so
    ' lblUnitNo and the product's AccessibleDescription must hold numbers, or CInt and CLng throw.
    If pms.sectorId = 5 Or useMultiUnit = 1 Then
      Dim dmObj As New pmsClsMultiUnit_UC
      dmObj.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, Me.PmsUCMultiUnit1, CInt(Me.lblUnitNo.Text), CLng(Me.TextPrd.AccessibleDescription), Me.Text13.Text, Me.dtMUnitRelease, False, Me.lblRelease.Text, Text19.Name, Text8.Name, Text23.Name, "Q", Text78)
      Text23.BackColor = Color.White
    End If
  End Sub

  ''' <summary>
  ''' Runs the product query on every text change, using Val(Text70.Text) as the number. It
  ''' refreshes lblUnitNo and lblRelease, which Text23_GotFocus passes to the multi-unit panel.
  ''' </summary>
  Private Sub TextPrd_TextChanged(sender As Object, e As EventArgs) Handles TextPrd.TextChanged
    On Error Resume Next
    Dim cn As New System.Data.OleDb.OleDbConnection(pms.ADOStrcnn)
    cn.Open()
    Dim dt As New System.Data.DataTable
    Dim count As Integer = 0
    Dim da As New System.Data.OleDb.OleDbDataAdapter
    Dim strQuery As String = String.Empty
    strQuery = "select * from product where pno1=" & Val(Text70.Text)
    da.SelectCommand = New System.Data.OleDb.OleDbCommand(strQuery, cn)
    da.Fill(dt)
    count = dt.Rows.Count
    If count > 0 Then
      Me.lblUnitNo.Text = CStr((dt.Rows(0)("unit")))
      ' Builds the same "pack1 X pack2" text as Text51, e.g. "10 X 15".
      Me.lblRelease.Text = LTrim(RTrim(Str(dt.Rows(0)("pack1").ToString))) & " X " & LTrim(RTrim(Str(dt.Rows(0)("pack2").ToString)))
    End If
    da.Dispose()
    cn.Close()
  End Sub

  Private Sub TextPrd_KeyUp(sender As Object, e As KeyEventArgs) Handles TextPrd.KeyUp
    On Error Resume Next
    ' The Up arrow, with or without Ctrl, moves focus back to the rate column box Text3.
    If (e.Control And e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Up) Then
      Text3.Focus()
    End If
  End Sub
End Class
