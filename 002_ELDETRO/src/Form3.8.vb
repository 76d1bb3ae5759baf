Imports ADODB
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

	Public WithEvents Command3 As System.Windows.Forms.Button

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		' Totals are recalculated when the button gets focus, before it can be pressed.
		Call DistributionCalTotal(Me)
		' OLE colours are BGR, so &HFF is red while the button has focus, and &HFF00 green once it
		' loses it.
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
	End Sub
		
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		Dim KeyCode As Short = EventArgs.KeyCode
		' Dividing by &H10000 drops the key-code bits and keeps the modifier flags: Shift+PageUp
		' (&H10021) gives 1.
		Dim Shift As Short = EventArgs.KeyData \ &H10000

		On Error Resume Next
		' Key code 33 is PageUp, which jumps back to the product box. Keyb still runs afterwards.
		If KeyCode = 33 Then
			TextPrd.Focus()
		End If
		Call Keyb(EventArgs)
	End Sub
	
	Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Esc goes back to the party box while the button reads "&Accept", and to the invoice
		' number otherwise.
		If KeyAscii = 27 Then
			If Command2.Text = "&Accept" Then
				TextParty.Focus()
			Else
				Text5.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
		On Error Resume Next
		' MouseButtons values are &H100000 times the VB6 button code: Left &H100000 gives 1, Right
		' &H200000 gives 2. The coordinates are relative to this button, and converting to twips
		' and back returns the same pixel values.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
	End Sub
	
	Private Sub Command20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command20.Click
		On Error Resume Next
		' NewTaxNameCre is set before the tax master opens, and the form is preset to the SALE
		' type.
		NewTaxNameCre = 1
		' Declared as Object, so Combo4 is reached by late binding.
		Dim Form19 As Object = New ELDETRO.Form19
		Form19.Combo4.Text = "SALE"
		Call SK_MasterForm(Combo10, Form19, 1)
	End Sub
		
	Private Sub Command20_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command20.MouseDown
		On Error Resume Next
		Dim button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
	End Sub
	
	Private Sub Command21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command21.Click
		On Error Resume Next
		Dim objMassageStr As PmsConversionNet4.Main = New PmsConversionNet4.Main
		' The connection and table are handed over before the godown master is created.
		objMassageStr.G_conJK = G_Con
		objMassageStr.Mytable328JK = Mytable328
		Dim Form27 As New PmsConversionNet4.pmsgodownmaster
		Combo16.Focus()
		Call SK_MasterForm(Combo16, Form27, 1)
		objMassageStr = Nothing
	End Sub
	
	Private Sub Command21_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command21.MouseDown
		Dim button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		On Error Resume Next
		Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
	End Sub
	
	Private Sub Command22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command22.Click
		On Error Resume Next
		Dim Index As Short = Command22.GetIndex(eventSender)
		If Index = 0 Then
			Call ToChild(Handle.ToInt32, Form16.Handle.ToInt32)
			' PartyCre is 1 while the party entry is open. Focus goes back to TextParty only if it
			' reads 0 when the call returns.
			PartyCre = 1
			' These header fields drop out of the tab order from here on.
			Combo17.TabStop = False
			Text5.TabStop = False
			Text6.TabStop = False
			Me.txtTime.TabStop = False
			Form16.Combo2.Text = "PARTY(Sundry Deb)"
			Form16.TxtgroupNo.Text = "1"
			Call MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
			If PartyCre = 0 Then TextParty.Focus()
		End If
		If Index = 1 Then
			' The delivery dialog needs a party, so a blank party name stops here and puts focus
			' back on the party box.
			If Me.TextParty.Text.Trim() = "" Then
				MsgBox("Please Select Party Name First!")
				TextParty.Focus()
				Exit Sub
			End If
			Command22(1).TabStop = True
			' Any text in Label65 marks the party as registered ("1"). Blank text gives "0".
			If Label65.Text.Trim() <> "" Then
				Me.pmsFrmDistributionObjectControls.lblReg.Text = "1"
			Else
				pmsFrmDistributionObjectControls.lblReg.Text = "0"
			End If
			' The bill is marked inter-state when the company state code differs from the trimmed
			' party state code in txtCommon(5).
			If Mytable1000.Fields("statecode").Value <> txtCommon(5).Text.Trim() Then
				pmsFrmDistributionObjectControls.lblInterState.Text = "1"
			Else
				pmsFrmDistributionObjectControls.lblInterState.Text = "0"
			End If
			pmsFrmDistributionObjectControls.lblCallerForm.Text = "SALE"
			pmsFrmDistributionObjectControls.txtRMDate.Text = Text6.Text
			pmsFrmDistributionObjectControls.Pincode = asGetMfpPartyField("pincode")
			pmsFrmDistributionObjectControls.ShowDialog()
			TextParty.Focus()
		End If
		If Index = 2 Then
			Command22(2).TabStop = True
			' A dialog closed after ShowDialog is hidden, not disposed, so values entered earlier
			' stay on the reused instance. A new instance is made only once the old one has been
			' disposed.
			If pmsFrmOtherInfo.IsDisposed Then pmsFrmOtherInfo = New ELDETRO.JK_FrmSaleOtherInfo
			pmsFrmOtherInfo.lblOtherInfoType.Text = "SALE"
			pmsFrmOtherInfo.ShowDialog()
		End If
	End Sub
	
	Private Sub Command22_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command22.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim Index As Short = Command22.GetIndex(eventSender)
		On Error Resume Next
		' Only the party button passes its mouse-down on to the form.
		If Index = 0 Then
			Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
		End If
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Dim dm As New pmsEssGbNet
		Dim Response As MsgBoxResult
		Dim Msg As String
		Dim Style As MsgBoxStyle
		Dim mynewstring As String
		Dim IsMissingInvoice As Boolean
		' This runs before the e-invoice check, so it also happens when that prompt ends the
		' handler.
		dm.dmClearLockedInvNoFromXXX()
		If fnCheckEInvoice() Then
			Exit Sub
		End If
		mynewstring = LTrim(RTrim(Command3.Text))
		' Only for an unsaved bill, and only when multi-window mode is on, is the invoice-number
		' check asked. A False result leaves the window open without the close prompt.
		If Command2.Text = "&Accept" Then
			If UseMultiWindow = True Then
				IsMissingInvoice = asCheckInvoiceIfItIsMissing("SALE", Text5.Text, IIf(Combo17.Visible, Combo17.Text, ""))
				If IsMissingInvoice = False Then Exit Sub
			End If
		End If
		Style = MsgBoxStyle.OKCancel + MsgBoxStyle.Question
		' Mid from position 2 drops the first character of the caption, so "&Cancel" shows as
		' "Cancel" after four leading spaces.
		Msg = Space(4) & Mid(mynewstring, 2, Len(mynewstring)) & " !!! " & vbCr & "Close This Window."
		Response = MsgBox(Msg, Style)
		If Response = MsgBoxResult.OK Then
			' Validation is switched off before the reject and close, so Validating handlers
			' cannot stop the form from closing.
			Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
			pmsessgb.JK_RejectSale((Text5.Text), (Combo17.Text), (Handle.ToInt32), 1, "")
			Call SK_FrmMulticolSelection.Close()
			Me.Close()
			' Close does not end this handler, so this reset still runs after the form has closed.
			If UseMultiWindow = True Then Sk_ModGlobalForDAO.asSetAutoPartyNewOrExisting(0)
		End If
	End Sub
		
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
	End Sub
		
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		Dim KeyCode As Short = EventArgs.KeyCode
		Dim Shift As Short = EventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 33 Then
			TextPrd.Focus()
		End If
		Call Keyb(EventArgs)
	End Sub
	
	Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 27 Then
			If Command2.Text = "&Accept" Then
				TextParty.Focus()
			Else
				Text5.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
		Dim button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		On Error Resume Next
		Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
	End Sub
	''' <summary>
	''' Returns True only when the bill already has a non-blank IRN and the user answers No. A
	''' missing row, a null or empty IRN, or any error reaches the end of the function, which
	''' returns the Boolean default, False, so the caller goes on.
	''' </summary>
	Private Function fnCheckEInvoice() As Boolean
		Dim sql As String
		Dim rs As DataTable
		' Single quotes in the invoice number are doubled so the number stays one SQL string
		' literal.
		sql = "select IRN from Sale where invno='" & Replace(Trim(Text5.Text), "'", "''") & "'"
		Dim ModCind As Object
		Try
			rs = pmsCommon.pmsReturnDataTable(sql)
			If rs IsNot Nothing Then
				If rs.Rows.Count > 0 Then
					ModCind = rs.Rows(0)(0)
				End If
			Else
				GoTo ware1
			End If
			If ModCind Is Nothing Then
				GoTo ware1
			End If
			If Not IsDBNull(ModCind) Then
				If ModCind.Equals("") Then
					GoTo ware1
				End If
				Dim Msgs As String
				Msgs = "This Bill " & Trim(Text5.Text) & "   Have Einvoice Is Created. Do You Want to Modfy ? "
				If MessageBox.Show(Msgs, "Alert", MessageBoxButtons.YesNo) = DialogResult.No Then
					Return True
				End If
			End If
		Catch ex As Exception
		End Try
ware1:
	End Function
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
