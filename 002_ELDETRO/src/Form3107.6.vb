' Handles the keyboard, focus and validation events for the product box (TextPrd) and the
' rate-type box (Text3) on a hold entry form. Enter in the product box either opens a product
' browser when the box is blank or resolves the typed product, and then adds the line to the hold
' grid through HoldGridAdd. Leaving the product box reloads the product row by the id held in
' TextPrd.AccessibleDescription to show the pack size, and clears the box when SK_Strvalidate
' rejects it. The rate-type box accepts one of seven rate names and offers a selection list when
' it is empty. Check10 acts as a flag: entering the box offers the list only while Check10 is
' unchecked, and typing clears it again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Partial Class Form3107
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (13) adds a product: when the box is blank the browser fills TextPrd, Text70 and
    ''' Text13, then the name is looked up, HoldGridAdd runs and Check8 is ticked. When the box has
    ''' text, the lookup and HoldGridAdd run straight away. Escape (27) moves focus out of the box.
    ''' </summary>
    Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next
        ' Converting the key with Asc and back with Chr leaves the key unchanged, so every key
        ' still reaches the box.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim SQLQ2_Renamed As String = String.Empty
        Dim prodname As String = String.Empty
        eventArgs.KeyChar = Chr(KeyAscii)
        Dim SQLQ2_Rst As Recordset = New Recordset
        If SQLQ2_Rst.State = 1 Then SQLQ2_Rst.Close()
        SQLQ2_Renamed = "Select * from Parameter"
        ' The Parameter table is opened on every key press, but its prodselection field is read
        ' only on the blank-Enter path.
        SQLQ2_Rst.Open(SQLQ2_Renamed, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, -1)

        If KeyAscii = 13 Then

            If TextPrd.Text.Trim = "" Then
                KeyAscii = 1

                KeyAscii = SQLQ2_Rst.Fields("prodselection").Value
                SK_ModSelection.asBrowsProduct("HOLD", P_ProdForm, TextPrd,
                                                     Text70, Text13, Nothing, P_PrdCount, 1,
                                                    True, "", "HOLD", "", 0, JK_ProdForm, "")
                prodname = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                Call HoldGridAdd(Me)
                Check8.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                prodname = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                Call HoldGridAdd(Me)
            End If

        ElseIf KeyAscii = 27 Then
            ' The first Escape after DrpCm was set only clears the flag; a second Escape is needed
            ' to move focus.
            If DrpCm = True Then
                DrpCm = False
            Else
                ' With more than one grid row, focus goes to Command2; otherwise it goes to
                ' Command3.
                If ListGrid.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If

            End If
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        KeyAscii = 0
        SQLQ2_Renamed = Nothing
        prodname = Nothing
        SQLQ2_Rst = Nothing
    End Sub

    ''' <summary>
    ''' Restores the field colours, then shows the product's pack size in Text51 and checks the
    ''' entry with SK_Strvalidate against product.pno1/pname. A rejected entry empties TextPrd and
    ''' Text70 and returns focus to the box.
    ''' </summary>
    Private Sub TextPrd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave
        On Error Resume Next
        Dim SQLQ2_errorcheck As Boolean
        Dim val1, val2, val3 As String
        Dim position As Integer
        Dim SQLQ2_Rst1 As New Recordset
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0FFFF, Integer))
        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0E0FF, Integer))

        val1 = TextPrd.Text
        If val1 = "" Then
            Exit Sub
        End If

        position = val1.LastIndexOf(" ") + 1
        val2 = Val(val1.Substring(position))
        ' The product id comes from AccessibleDescription, not from the visible text. Val turns a
        ' blank or non-numeric value into 0, so the query then asks for pno1=0.
        val2 = TextPrd.AccessibleDescription
        If SQLQ2_Rst1.State = 1 Then SQLQ2_Rst1.Close()
        val3 = "Select * from Product where pno1=" & Val(val2) & ""
        SQLQ2_Rst1.Open(val3, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Not SQLQ2_Rst1.EOF Then
            ' Both pack fields are trimmed before joining, e.g. pack1 "10 " and pack2 " 15" give
            ' "10 X 15".
            Text51.Text = SQLQ2_Rst1.Fields("pack1").Value.Trim & " X " & SQLQ2_Rst1.Fields("pack2").Value.Trim
        End If
        Dim SQLQ2_prodname As String = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        SQLQ2_errorcheck = Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", pms.G_Con, "")
        If SQLQ2_errorcheck = False Then
            SQLQ2_errorcheck = True
            TextPrd.Text = ""
            Text70.Text = ""
            TextPrd.Focus()
            Exit Sub
        End If
        SQLQ2_errorcheck = False

        SQLQ2_Rst1 = Nothing
    End Sub

    ''' <summary>
    ''' Keeps focus in the product box by setting Cancel when SK_Strvalidate fails. Otherwise it
    ''' writes back the Cancel value saved on entry, so a cancel requested elsewhere is kept.
    ''' </summary>
    Private Sub TextPrd_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        Dim eventArgs_Cancel = eventArgs.Cancel
        Dim Val1 As String = String.Empty
        Dim val2 As String = String.Empty
        Dim val3 As String = String.Empty
        Dim Rst11 As Recordset
        Dim prodname = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        val2 = TextPrd.Text.Trim
        ' A blank box skips validation, so the user can leave the product empty.
        If val2 = "" Then
            Exit Sub
        End If

        val3 = TextPrd.AccessibleDescription

        If Rst11.State = 1 Then Rst11.Close()
        Val1 = "Select * from Product where pno1=" & Val(val3) & ""
        Rst11.Open(Val1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rst11.EOF Then
        End If


        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", pms.G_Con, "") = False Then
            eventArgs.Cancel = True
            Val1 = Nothing
            val2 = Nothing
            val3 = Nothing
            prodname = Nothing
            Rst11 = Nothing
            Exit Sub
        End If

        eventArgs.Cancel = eventArgs_Cancel
    End Sub

    ''' <summary>
    ''' Any edit to the rate type clears Check10, so the next time focus enters the box the rate
    ''' list is offered again.
    ''' </summary>
    Private Sub Text3_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' When the rate box is blank or fails validation, the seven-name list titled RATE TYPE LIST is
    ''' shown. The choice goes into Text3 and Text4 and is then checked with the "P_S" argument.
    ''' Either way, focus moves on to TextPrd and Check8 is cleared.
    ''' </summary>
    Private Sub Text3_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim strng As String = String.Empty
        Dim errorcheck2 As Boolean
        If Text3.Text.Trim = "" Or (Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text4, "", "", "", pms.G_Con, "") = False) Then
            strng = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"

            Call SK_ModSelection.Sk_SelectionwindowTx(Text3, strng, "RATE TYPE LIST", Text4)
            errorcheck2 = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text4, "P_S", "", "", pms.G_Con, "")

            TextPrd.Focus()
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            TextPrd.Focus()
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        strng = Nothing
    End Sub

    ''' <summary>
    ''' Highlights the box. On the first entry (Check10 unchecked) it sets the flag and, when the
    ''' box is blank, shows the rate list and jumps straight to the product box.
    ''' </summary>
    Private Sub Text3_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Dim strng As String = String.Empty
        Text37.SelectAll()
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0FFFF, Integer))
        Text3.BackColor = System.Drawing.Color.Lime

        If Check10.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check10.CheckState = System.Windows.Forms.CheckState.Checked
            If Text3.Text.Trim = "" Then
                strng = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"
                Call SK_ModSelection.Sk_SelectionwindowTx(Text3, strng, "RATE TYPE LIST", Text4)
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text4, "P_S", "", "", pms.G_Con, "")
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
                Exit Sub
            End If

            ' eventSender is read late-bound here, which Option Strict Off allows.
            If eventSender.KeyCode = System.Windows.Forms.Keys.Enter Then
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
        End If

        strng = Nothing
    End Sub

    ''' <summary>
    ''' Keyb is called for every key before the Escape test. Escape moves on to TextPrd only when
    ''' the box holds text that is blank or passes SK_Strvalidate.
    ''' </summary>
    Private Sub Text3_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Blank text makes the first test true, so Escape on an empty box keeps focus in Text3
            ' through the inner Else.
            If (Text3.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text4, "", "", "", pms.G_Con, "") = True) = True Then
                If Text3.Text.Trim <> "" Then
                    TextPrd.Focus()
                Else
                    Text3.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Letters a–z are upper-cased and digits are dropped, e.g. 'p' (112) becomes 'P' (80), while
    ''' '5' (53) becomes 0 and is marked Handled.
    ''' </summary>
    Private Sub Text3_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim strng As String = String.Empty
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(ChrW(KeyAscii).ToString.ToUpper)
        If KeyAscii <= 57 And KeyAscii >= 48 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)

        ' Enter on a blank box offers the rate list before moving to the product box. Any other
        ' key keeps focus here and clears Check10.
        If KeyAscii = 13 Then
            If Text3.Text.Trim = "" Then
                strng = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"
                Call SK_ModSelection.Sk_SelectionwindowTx(Text3, strng, "RATE TYPE LIST", Text4)
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text4, "P_S", "", "", pms.G_Con, "")
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
            Text3.Focus()
            Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        strng = Nothing
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts only an exact, case-sensitive match with one of the seven rate names, e.g.
    ''' "SALERATE" does not match "SaleRate". Any other value clears Text3 and Text4, moves focus to
    ''' Text4 and ticks Check8.
    ''' </summary>
    Private Sub Text3_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0FFFF, Integer))
        Dim CancelValidate As Boolean
        If Text3.Text.Trim = "PurchaseRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "NetRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "TradeRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "SaleRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "MSRRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "InstRate".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf Text3.Text.Trim = "MRP".Trim Then
            CancelValidate = False
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked

        Else
            ' eventSender is read late-bound, as Option Strict Off allows.
            eventSender.Cancel = True
            Text4.Text = ""
            Text4.Focus()
            Text3.Text = ""
            Check8.CheckState = System.Windows.Forms.CheckState.Checked

        End If
    End Sub

    Private Sub Text7_LostFocus(sender As Object, e As EventArgs) Handles Text7.LostFocus
        Text7.SelectAll()
        Text7.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Text7 is set to a width of 50 each time it gains focus.
    ''' </summary>
    Private Sub Text7_GotFocus(sender As Object, e As EventArgs) Handles Text7.GotFocus
        Text7.Width = 50
    End Sub

    ''' <summary>
    ''' Repeats the Leave logic on LostFocus: pack size into Text51, then SK_Strvalidate, clearing
    ''' TextPrd and Text70 on failure.
    ''' </summary>
    Private Sub TextPrd_LostFocus(sender As Object, e As EventArgs) Handles TextPrd.LostFocus
        On Error Resume Next
        Dim SQLQ2_errorcheck As Boolean
        Dim val1, val2, val3, val9 As String
        Dim position As Integer
        Dim SQLQ2_Rst1 As New Recordset
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0FFFF, Integer))
        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0E0FF, Integer))

        val1 = TextPrd.Text
        If val1 = "" Then
            Exit Sub
        End If

        ' Scans backward for the last space; position ends at 0 when the text has no space.
        For position = val1.Length To 1 Step -1
            If Mid(val1, position, 1) = " " Then
                Exit For
            End If
        Next position
        val2 = TextPrd.AccessibleDescription
        If SQLQ2_Rst1.State = 1 Then SQLQ2_Rst1.Close()
        val3 = "Select * from Product where pno1=" & Val(val2) & ""
        SQLQ2_Rst1.Open(val3, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Not SQLQ2_Rst1.EOF Then
            Text51.Text = SQLQ2_Rst1.Fields("pack1").Value.Trim & " X " & SQLQ2_Rst1.Fields("pack2").Value.Trim
        End If

        val9 = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        SQLQ2_errorcheck = Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", pms.G_Con, "")
        If SQLQ2_errorcheck = False Then
            SQLQ2_errorcheck = True
            TextPrd.Text = ""
            Text70.Text = ""
            TextPrd.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub cmdAddlInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdAddlInfo.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text3_LostFocus(sender As Object, e As EventArgs) Handles Text3.LostFocus
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(CType(&HC0FFFF, Integer))
        Text3.SelectAll()
        Text3.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' JK_RejectAll receives the hold number in Text5, the "hold" type and this window's handle.
    ''' </summary>
    Private Sub Form3107_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call pmsessgballHold.JK_RejectAll(Text5.Text, "hold", Handle.ToInt32, 1, Nothing)
    End Sub

    ''' <summary>
    ''' Both closing handlers make the same JK_RejectAll call, so that call must tolerate running
    ''' twice when the form closes.
    ''' </summary>
    Private Sub Form3107_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call pmsessgballHold.JK_RejectAll(Text5.Text, "hold", Handle.ToInt32, 1, Nothing)
    End Sub

    Private Sub Text23_GotFocus(sender As Object, e As EventArgs) Handles Text23.GotFocus
        ' The multi-unit panel loads only for sector 5 or when useMultiUnit is 1. The local pms
        ' shadows the module-level pms within this block.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim pms As New pmsClsMultiUnit_UC

            ' Requires lblUnitNo and TextPrd.AccessibleDescription to hold numbers, since CInt and
            ' CLng throw on blank text and this handler has no error trap.
            Call pms.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(TextPrd.AccessibleDescription), Text13.Text, dtMUnitHold, False, lblPack.Text, Text19.Name, TextPrd.Name, Text23.Name, "Q", Text78)
            Text23.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' On each text change, a new OleDb connection is opened and the product row is looked up by
    ''' the value in Text70, which fills lblUnitNo and lblPack.
    ''' </summary>
    Private Sub TextPrd_TextChanged(sender As Object, e As EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        Dim Cn As New OleDbConnection(pms.ADOStrcnn)
        Cn.Open()
        Dim DtItems As New DataTable
        Dim drowindex As Integer = 0

        Dim cmdItems As OleDbDataAdapter = New OleDbDataAdapter()
        Dim CmdStr As String = String.Empty
        ' Val makes a blank Text70 into 0, so the query then matches pno1=0.
        CmdStr = "select * from product where pno1=" & Val(Text70.Text)
        cmdItems.SelectCommand = New OleDbCommand(CmdStr, Cn)
        cmdItems.Fill(DtItems)
        drowindex = DtItems.Rows.Count

        If drowindex > 0 Then
            lblUnitNo.Text = DtItems.Rows(0)("unit")
            ' Str turns each numeric pack string into a number with a leading space, which LTrim
            ' removes, e.g. pack1 "10" and pack2 "15" give "10 X 15".
            lblPack.Text = LTrim(RTrim(Str(DtItems.Rows(0)("pack1").ToString))) & " X " & LTrim(RTrim(Str(DtItems.Rows(0)("pack2").ToString)))
        End If
        cmdItems.Dispose()
        Cn.Close()
    End Sub

End Class
