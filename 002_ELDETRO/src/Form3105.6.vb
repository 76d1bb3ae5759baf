' Event handlers for Form3105's product entry box, focus colouring, key forwarding, closing
' cleanup and the multi-unit panel. When the product box loses focus, the product number in its
' AccessibleDescription is looked up in pms.Mytable8 to show the pack size in Text51. On
' validation the same number is checked by Sk_Strvalidate, which can hold focus in the box. Most
' handlers start with On Error Resume Next, so a failing statement is skipped and the handler goes
' on with the next one.
Imports DrugNetSol

Imports PmsUIControls
Imports pmsKeyPadV2

Imports MyUcHelper
Imports PMS_DL

Partial Friend Class Form3105
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores the product box colours, then looks up the chosen product and writes its pack size
    ''' into Text51. An empty box exits after the colour reset, so Text51 is left as it was.
    ''' </summary>
    Private Sub TextPrd_Leave(eventSender As Object, eventArgs As EventArgs) Handles TextPrd.Leave
        On Error Resume Next
        Dim vart As Object

        Dim tno As Integer
        Dim txt1 As String = String.Empty

        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        txt1 = TextPrd.Text
        If txt1 = "" Then Exit Sub
        ' The product number is read from AccessibleDescription, not from the typed text, so it
        ' must already have been set when the box is left.
        tno = CInt(TextPrd.AccessibleDescription)
        ' Seek on the "product1" index finds the record whose key equals the product number.
        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", Val(tno))

        If pms.Mytable8.NoMatch = False Then
            ' Joins the two pack fields; pack1 "10" and pack2 "15" give "10 X 15". When no record
            ' matches, Text51 keeps its old value.
            Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString().Trim() & " X " & pms.Mytable8.Fields("pack2").Value.ToString().Trim()
        Else

        End If
        vart = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        vart = Nothing
        tno = 0
        txt1 = Nothing
    End Sub

    ''' <summary>
    ''' Setting eventArgs.Cancel keeps focus in the product box until Sk_Strvalidate accepts it. An
    ''' empty box is never cancelled.
    ''' </summary>
    Private Sub TextPrd_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        Dim sqlstring As String = String.Empty
        Dim txt4 As String = String.Empty

        Dim tno As Integer
        Dim var As Object
        Dim myrec As ADODB.Recordset = Nothing
        myrec.Index = "product1"
        var = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        txt4 = TextPrd.Text.Trim
        If txt4 <> "" Then
            tno = CInt(TextPrd.AccessibleDescription)
            If myrec.State = 1 Then myrec.Close()

            ' The number is concatenated into the SQL text. Val of an Integer yields the same
            ' number, so tno 42 gives "pno1=42".
            sqlstring = "Select * from Product where pno1=" & Val(tno)
            myrec.Open(sqlstring, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            If myrec.EOF Then
            Else
            End If
            If Not myrec Is Nothing Then myrec.Close()
            ' The arguments pair TextPrd with Text70 and the pno1 and pname columns of the product
            ' table. A False result cancels the focus change.
            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", pms.G_Con, "") = False Then eventArgs.Cancel = True
        End If
        sqlstring = Nothing
        txt4 = Nothing
        tno = Nothing
        var = Nothing
        myrec = Nothing
    End Sub

    Private Sub Command5_Enter(sender As Object, e As EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command5_Leave(sender As Object, e As EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text66_GotFocus(sender As Object, e As EventArgs) Handles Text66.GotFocus
        On Error Resume Next
        Text66.SelectAll()
    End Sub

    Private Sub Text666_GotFocus(sender As Object, e As EventArgs) Handles Text666.GotFocus
        On Error Resume Next
        Text666.SelectAll()
    End Sub

    Private Sub Text5_LostFocus(sender As Object, e As EventArgs) Handles Text5.LostFocus
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text5_GotFocus(sender As Object, e As EventArgs) Handles Text5.GotFocus
        On Error Resume Next

        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Repeats the lookup done in TextPrd_Leave on the LostFocus event. Because it runs after
    ''' Validating, Text51 is refreshed again for the same product number.
    ''' </summary>
    Private Sub TextPrd_LostFocus(sender As Object, e As EventArgs) Handles TextPrd.LostFocus
        On Error Resume Next
        Dim vart As Object

        Dim txt1 As String = String.Empty
        Dim tno As Integer
        Dim bit_qty As Double
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        txt1 = TextPrd.Text
        If txt1 = "" Then Exit Sub
        tno = CInt(TextPrd.AccessibleDescription)
        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", Val(tno))

        If pms.Mytable8.NoMatch = False Then
            Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString().Trim() & " X " & pms.Mytable8.Fields("pack2").Value.ToString().Trim()
        Else

        End If
        vart = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        vart = Nothing
        tno = Nothing
        txt1 = Nothing
        bit_qty = Nothing
    End Sub

    Private Sub Text66_KeyDown(sender As Object, e As KeyEventArgs) Handles Text66.KeyDown
        On Error Resume Next
        ' Each KeyDown handler below passes its event to the shared DateFormatDll Keyb routine, so
        ' every control here gets the same key behaviour.
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text51_KeyDown(sender As Object, e As KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text13_KeyDown(sender As Object, e As KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub Text21_KeyDown(sender As Object, e As KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub Text43_KeyDown(sender As Object, e As KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text19_KeyDown(sender As Object, e As KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text8_KeyDown(sender As Object, e As KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text9_KeyDown(sender As Object, e As KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Command1_KeyDown(sender As Object, e As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Command2_KeyDown(sender As Object, e As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Command4_KeyDown(sender As Object, e As KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Command5_KeyDown(sender As Object, e As KeyEventArgs) Handles Command5.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Command3_KeyDown(sender As Object, e As KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text1_KeyDown(sender As Object, e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text12_KeyDown(sender As Object, e As KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text14_KeyDown(sender As Object, e As KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub cmdAddlInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdAddlInfo.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub
    ''' <summary>
    ''' Cleanup when the form closes. JK_RejectAll receives Text5's text, the "shortage" tag, this
    ''' window's handle as a string, 1 and a Nothing text box.
    ''' </summary>
    Private Sub Form3105_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        Dim _tmp_TextBox As TextBox = Nothing
        pmsessgballShortage.JK_RejectAll(Text5.Text, "shortage", Me.Handle.ToInt32.ToString(), 1, _tmp_TextBox)


        ' Resets the shared counters and form references so that the next opening of the form
        ' starts from zero. GC.Collect then runs a collection straight away.
        less = 0
        L = 0
        DrpCm = False
        P_PrdCount = 0
        P_ProdForm = Nothing
        KCount = 0
        pmsFrmOtherInfoShortage = Nothing
        GC.Collect()
    End Sub

    Private Sub Command2_GotFocus(sender As Object, e As EventArgs) Handles Command2.GotFocus
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Combo3_KeyDown(sender As Object, e As KeyEventArgs) Handles Combo3.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text6_GotFocus(sender As Object, e As EventArgs) Handles Text6.GotFocus
        On Error Resume Next

        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text23_GotFocus(sender As Object, e As EventArgs) Handles Text23.GotFocus
        ' The multi-unit panel is built only for sector 5 or when useMultiUnit is 1. Or evaluates
        ' both conditions. With no On Error Resume Next here, an error raised while loading the
        ' panel is not skipped.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then

            Dim MultiUnit As New pmsClsMultiUnit_UC
            ' Passes the product number, unit label, pack label and the shortage unit table, along
            ' with the names of Text19, Text8 and Text23 and the mode "Q", so the panel can relate
            ' the quantity fields. The panel is built again on every focus.
            MultiUnit.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitShortage, False, lblPack.Text, Text19.Name, Text8.Name, Text23.Name, "Q", Text78)
            With Text23
                .BackColor = System.Drawing.Color.White
            End With

        End If

    End Sub

End Class
