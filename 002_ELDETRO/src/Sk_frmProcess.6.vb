' Runs the keyboard, mouse and focus events of a production entry form: a product (batch) box, two
' godown boxes, a charge box, quantity and date boxes, and an input grid (dgIn) and an output grid
' (dgOut). The product box reads batchtable over the PmsConMfg connection and, on leaving, copies
' the batch's batchsizelt and batchsizeunit into Text12/Label34 and Text13/Label35. The godown
' boxes use the shared G_Con connection and SK_Strvalidate to fill their paired code boxes. Once
' dgIn holds rows, the product and Text9 boxes turn read-only on focus, and Text10 does the same
' for dgOut. Nearly every handler starts with On Error Resume Next, so a failed query or
' conversion skips that statement and the handler carries on.
Imports System.Data.OleDb

Partial Friend Class Sk_frmProcess
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Double-click opens a multi-column picker over every batch, sorted by name, then checks the
	''' chosen name with SK_Strvalidate. Each call opens its own ADODB connection. When the box is
	''' read-only, which Text41_GotFocus sets once dgIn has rows, the GoTo skips the picker
	''' entirely.
	''' </summary>
	Private Sub Text41_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.DoubleClick
		On Error Resume Next
		Dim mtp As New ADODB.Connection
		mtp.Open (PmsConMfg)
		If Text41.ReadOnly = True Then GoTo PPP
		' The eight selected columns line up one to one with the eight headers in P_H, the widths
		' in P_W and the entries in P_A, so a column added here needs an entry in all three
		' strings.
		KSql = "SELECT batchtable.sno, batchtable.batchtablename, batchtable.BatchSizeLt, batchtable.BatchSizeUnit, batchtable.finout, batchtable.sinout, batchtable.aa, batchtable.fnoofitems FROM batchtable Order By batchtable.batchtablename"
		P_H = "Code, Product Name, Batch Size, Batch Size Unit, FInOut, SInOut, AA, INo"
		P_W = "1500, 3000, 1500, 1500, 1500, 1500, 1500, 1500"
		P_A = "1,1,1,1,1,1,1,1"
		Sk_MultiColSelectionWindow(Text41, KSql, mtp, Text11, P_H, P_W, P_A, 1, 1, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
		' Looks up the text now in Text41 against batchtablename in batchtable, with Text40 as the
		' box paired with the sno column.
		SK_Strvalidate(Text41, Text40, "sno", "batchtablename", "batchtable", mtp, "")
		mtp.Close()
PPP: 
	End Sub
	
	
	Private Sub Text41_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.GotFocus
		On Error Resume Next
        Text41.SelectAll()
		Text41.BackColor = System.Drawing.Color.Lime
		' Locks the product once input rows exist, so the batch cannot be swapped under rows
		' already entered in dgIn.
		If dgIn.Rows.Count > 0 Then
			Text41.ReadOnly = True
		Else
			Text41.ReadOnly = False
		End If
	End Sub
	
	Private Sub Text41_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text41.KeyDown
		On Error Resume Next
		' Escape jumps back to Text33 before Keyb sees the key.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text33.Focus()
		Keyb(eventArgs)
	End Sub
	
	Private Sub Text41_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
		On Error Resume Next
		Dim mtp As New ADODB.Connection
		Dim tempvar As Boolean
		mtp.Open (PmsConMfg)
		' Shifts lower-case a–z (codes 97–122) down by 32 to upper case. For example, 'b' (98)
		' becomes 'B' (66).
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		' Enter either opens the picker or moves on. tempvar is True when the box is empty or the
		' name fails SK_Strvalidate, and only then does the picker open. A valid name is followed
		' by a Tab keystroke.
		If Asc(eventArgs.KeyChar) = 13 Then
			' This is an assignment of the comparison result: tempvar gets True when the text is
			' empty.
			tempvar = Text41.Text = ""
			tempvar = tempvar Or Not SK_Strvalidate(Text41, Text40, "sno", "batchtablename", "batchtable", mtp, "")
			If tempvar Then
				KSql = "SELECT batchtable.sno, batchtable.batchtablename, batchtable.BatchSizeLt, batchtable.BatchSizeUnit, batchtable.finout, batchtable.sinout, batchtable.aa, batchtable.fnoofitems FROM batchtable Order By batchtable.batchtablename"
				P_H = "Code, Product Name, Batch Size, Batch Size Unit, FInOut, SInOut, AA, INo"
				P_W = "1500, 3000, 1500, 1500, 1500, 1500, 1500, 1500"
				P_A = "1,1,1,1,1,1,1,1"
				Sk_MultiColSelectionWindow(Text41, KSql, mtp, Text11, P_H, P_W, P_A, 1, 1, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
			Else
				SendKeys.Send("{tab}")
			End If
		End If
		mtp.Close()
	End Sub
	
	''' <summary>
	''' Leaving the product box reloads the batch size and unit by exact batch name, using a fresh
	''' OleDb connection stored in pms.scon.
	''' </summary>
	Private Sub Text41_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.LostFocus
		On Error Resume Next
        Dim qry, qry1 As String
		pms.scon = New OleDbConnection(PmsConMfg)
		Dim mydatap As OleDbDataAdapter
		Dim mytablepr As New DataTable
		pms.scon.Open()
		' Command1's caption marks the mode. In "&Modify" mode a non-Nothing plan overwrites
		' whatever the user typed before the lookup runs.
		If Command1.Text = "&Modify" Then
			If Not IsNothing(plan) Then
				Text41.Text = plan
			End If
		End If
		qry1 = (Text41.Text.Trim)
		' OleDb binds ? placeholders by position, so the parameter name "?" does not matter. Only
		' the order of AddWithValue calls does.
		qry = "Select BatchTable.batchsizelt,BatchTable.batchsizeunit From BatchTable where batchtablename=?"
		mydatap = New OleDbDataAdapter(qry, pms.scon)
		mydatap.SelectCommand.Parameters.AddWithValue("?", qry1)
        mydatap.Fill(mytablepr)
		' Only the first matching row is used. No match, including an empty name, clears all four
		' size and unit fields so no stale values stay from an earlier product.
		If mytablepr.Rows.Count > 0 Then
			Text12.Text = mytablepr.Rows(0).Item("batchsizelt")
			Label34.Text = mytablepr.Rows(0).Item("batchsizelt")
			Text13.Text = mytablepr.Rows(0).Item("batchsizeunit")
			Label35.Text = mytablepr.Rows(0).Item("batchsizeunit")
		Else
			Text12.Text = ""
			Text13.Text = ""
			Label34.Text = ""
			Label35.Text = ""
		End If
		' Restores the box's resting colour after the Lime focus highlight.
		Text41.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		pms.scon.Close()
	End Sub
	
	''' <summary>
	''' Picks a godown by name through G_Con, which this handler neither opens nor closes.
	''' SK_Strvalidate then uses Text44 as the box paired with GodownNo.
	''' </summary>
	Private Sub Text42_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.DoubleClick
		On Error Resume Next
		Dim Wear As String
		Wear = ""
		Wear = "Select GodownName As B From Godown Order By GodownName"
		Sk_Selectionwindow(Text42, Wear, "GODOWN LIST", G_Con, Text42, 0)
		SK_Strvalidate(Text42, Text44, "GodownNo", "GodownName", "Godown", G_Con, "")
	End Sub
	
	Private Sub Text42_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	
	Private Sub Text42_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
		On Error Resume Next
		Dim Wear As String
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		' Enter on an empty box opens the godown list. Enter on a non-empty box goes to KeyF
		' instead.
		If Asc(eventArgs.KeyChar) = 13 Then
			Wear = ""
			If Text42.Text.Trim = "" Then
				Wear = "Select GodownName As B From Godown Order By GodownName"
				Sk_Selectionwindow(Text42, Wear, "GODOWN LIST", G_Con, Text42, 0)
				SK_Strvalidate(Text42, Text44, "GodownNo", "GodownName", "Godown", G_Con, "")
			Else
				KeyF(eventArgs)
			End If
		End If
	End Sub
	
	Private Sub Text42_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text42.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        Dim tempvar2 As Boolean
        ' Re-runs the godown lookup whenever the box validates, so Text44 follows any typed edit.
        tempvar2 = SK_Strvalidate(Text42, Text44, "GodownNo", "GodownName", "Godown", G_Con, "")
        If Not tempvar2 Then
            Cancel = True
        End If
    End Sub
	
	''' <summary>
	''' Same picker as Text42, but the paired code box is Text45.
	''' </summary>
	Private Sub Text43_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.DoubleClick
		On Error Resume Next
		Dim Wear As String
		Wear = ""
		Wear = "Select GodownName As B From Godown Order By GodownName"
		Sk_Selectionwindow(Text43, Wear, "GODOWN LIST", G_Con, Text43, 0)
		SK_Strvalidate(Text43, Text45, "GodownNo", "GodownName", "Godown", G_Con, "")
	End Sub
	
	Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
		On Error Resume Next
		Dim Wear As String
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			Wear = ""
			' Same rule as Text42: the list opens only when the box is blank on Enter.
			If Text43.Text.Trim = "" Then
				Wear = "Select GodownName As B From Godown Order By GodownName"
				Sk_Selectionwindow(Text43, Wear, "GODOWN LIST", G_Con, Text43, 0)
				SK_Strvalidate(Text43, Text45, "GodownNo", "GodownName", "Godown", G_Con, "")
			Else
				KeyF(eventArgs)
			End If
		End If
	End Sub
	
	Private Sub Text43_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
		Keyb(eventArgs)
	End Sub
	
	Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
		On Error Resume Next
		Dim xx As String
		Dim tempvar2 As Boolean
		' Re-runs the Text43 lookup on validation, with Text45 as the paired box.
		tempvar2 = SK_Strvalidate(Text43, Text45, "GodownNo", "GodownName", "Godown", G_Con, "")
		If Not tempvar2 Then
			xx = True
		End If
	End Sub
	
	Private Sub Text46_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text46.GotFocus
		Text46.SelectAll()
		Text46.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text46_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text46.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		
		
		' F11 or Ctrl+D fetches a value from JK_ProcessingChargedetail for the production number
		' in Text1 and the product in Text41, and writes it into Text46. isPChargePercentBoxOpen
		' is set to True before that call.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
			Dim no As Integer
			If Command1.Text = "&Accept" Then
				' The Integer assignment converts Text1's text. A non-numeric number makes this
				' line fail, and Resume Next carries on with no unchanged.
				no = Text1.Text
			Else
				no = Text1.Text
			End If
			
			isPChargePercentBoxOpen = True
			Text46.Text = JK_ProcessingChargedetail(no, Text41.Text)
		End If
		
		' Escape goes to Command1 once input rows exist, otherwise to Command3, the close button.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If dgIn.Rows.Count > 0 Then
				Command1.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text46_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text46.KeyPress
		On Error Resume Next
		' Enter is tested on the raw key before KeyValidate filters the character.
		If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
		eventArgs.KeyChar = ChrW(KeyValidate(AscW(eventArgs.KeyChar)))
	End Sub
	
	''' <summary>
	''' Leaving the charge box recalculates costs and derives Text4 from Text13, with Text16 as a
	''' percentage deduction. The other amounts are then subtracted.
	''' </summary>
	Private Sub Text46_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text46.LostFocus
		On Error Resume Next
		Text46.BackColor = System.Drawing.Color.White
		MfgCost()
		Text23.Text = Trim(Text11.Text)
		Text22.Text = Trim(Text29.Text)
		' Example without a percentage: Text13=100, Text16=0, Text17=5, Text19=3, Text25=2 gives
		' 100-(5+3+2)=90. With Text16=10 the result is 100-10=90, then 90-10=80. Val turns blank
		' or non-numeric text into 0.
		If Val(Text16.Text) = 0 Then
			Text4.Text = Trim(Text13.Text)
			Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
		Else
			Text4.Text = Val(Text13.Text) - ((Val(Text13.Text) * Val(Text16.Text)) / 100)
			Text4.Text = Val(Text4.Text) - (Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text))
		End If
	End Sub
	
	Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape goes to Command1 when a product is entered, otherwise to Command3.
			If Text41.Text <> "" Then
				Command1.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
		Keyb(eventArgs)
	End Sub
	
	Private Sub Text9_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.GotFocus
		On Error Resume Next
		Dim no As Integer
        Text9.BackColor = System.Drawing.Color.Lime
		no = Text9.Text
		Text9.SelectAll()
		' The Text9 value is frozen once dgIn has rows, as the product box is.
		If dgIn.Rows.Count > 0 Then
			Text9.ReadOnly = True
		Else
			Text9.ReadOnly = False
		End If
	End Sub
	
	Private Sub Text10_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.GotFocus
		On Error Resume Next
		Dim no As Integer
        Text10.BackColor = System.Drawing.Color.Lime
		no = Text10.Text
		Text10.SelectAll()
		' Text10 is locked by rows in dgOut, not dgIn.
		If dgOut.Rows.Count > 0 Then
			Text10.ReadOnly = True
		Else
			Text10.ReadOnly = False
		End If
	End Sub
	
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub Text9_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.LostFocus
		On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
		checkzero(Text9)
	End Sub
	
	''' <summary>
	''' Sends focus back to the control when its number is zero, negative or not numeric. Val of
	''' such text gives 0.
	''' </summary>
	Public Sub checkzero(ByRef target As System.Windows.Forms.Control)
		Dim no As Integer
		On Error Resume Next
		If IsNothing(target.Text) Then Exit Sub
		' Val's Double is rounded into an Integer with banker's rounding. "2.7" becomes 3 and
		' passes. "0.4" becomes 0 and is sent back. "abc" also becomes 0 and is sent back.
		no = Val(Trim(target.Text))
		If no <= 0 Then
			target.Focus()
		End If
	End Sub
	
	Private Sub Text10_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.LostFocus
		On Error Resume Next
        Text10.BackColor = System.Drawing.Color.White
		checkzero(Text10)
	End Sub
	
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	''' <summary>
	''' Enter tabs on to the godown box only when Text42 is visible, otherwise it jumps straight to
	''' cmdok1.
	''' </summary>
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			If Text42.Visible = True Then
				SendKeys.Send("{tab}")
			Else
				cmdok1.Focus()
			End If
		End If
		' KeyValidate runs last, after upper-casing and the Enter check, and its result replaces
		' the typed character.
		eventArgs.KeyChar = ChrW(KeyValidate(AscW(eventArgs.KeyChar)))
	End Sub
	
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
		' Same order as Text3: upper-case first, then the Enter tab, then KeyValidate.
		eventArgs.KeyChar = ChrW(KeyValidate(AscW(eventArgs.KeyChar)))
	End Sub
	
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next
		
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next
		
		
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub List1_Scroll()
		On Error Resume Next
        Sk_ModProcess.listprocessselect(Me)
	End Sub
	
	Private Sub List3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		On Error Resume Next
		Call list1processselect()
	End Sub
	
	Private Sub List3_Scroll()
		On Error Resume Next
		Call list1processselect()
	End Sub
	
	''' <summary>
	''' Double-click and Enter on dgIn both go to listprocessclick1. dgOut's pair goes to
	''' listprocessclick2, and each gets the whole form.
	''' </summary>
	Private Sub dgIn_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dgIn.DoubleClick
		On Error Resume Next
        Sk_ModProcess.listprocessclick1(Me)
	End Sub
	
	Private Sub DTPicker3_ClientSizeChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		
		txtproddate.Focus()
	End Sub
	
	Private Sub Process_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		On Error Resume Next
		If Mytable328.Fields("Godown").Value = True Then
		End If
	End Sub
	
	Private Sub DTPicker1_SizeChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		
		txtMfgdate.Focus()
	End Sub
	
	' The screen opens as Accept leaves it for the next entry: fields cleared and the next production number.
	Private Sub Process_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		Dim Tempcon As New ADODB.Connection
		Tempcon.Open(PmsConMfg)
		ClearProcess(Me)
		' ClearProcess runs before the number is fetched so the clearing does not wipe the new
		' number. The temporary ADODB connection serves only this lookup against processingname in
		' processing.
		Text1.Text = SK_NewMultiIntSNo("processingname", "processing", Tempcon, Nothing, "")
		Tempcon.Close()
	End Sub
	
	Private Sub Process_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Forces a full garbage collection each time the form closes.
		System.GC.Collect()
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Dim recvar As Microsoft.VisualBasic.MsgBoxResult
		On Error Resume Next
		' Asks for confirmation, with Yes as the default button.
		recvar = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question, "Production")
		If recvar = MsgBoxResult.Yes Then
			' Turning off AutoValidate keeps the Validating handlers, such as the godown checks,
			' from running as the form closes.
			Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
			Me.Close()
		End If
	End Sub
	
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            ' UCase gives the same result as the code-minus-32 shift used in the other boxes.
            ' Enter goes straight to Text12 rather than sending Tab.
            eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            Text12.Focus()
        End If
    End Sub
	
	Private Sub dgOut_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles dgOut.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
            Sk_ModProcess.listprocessclick2(Me)
		End If
	End Sub
	
	Private Sub dgIn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles dgIn.KeyPress
		On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then Sk_ModProcess.listprocessclick1(Me)
	End Sub
	
	Private Sub dgOut_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles dgOut.KeyDown
		On Error Resume Next
		' F9, or Ctrl+A, moves focus to Text37. Up and Down call list1processselect1 and
		' list1processselect2.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
			Text37.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			Call list1processselect1()
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then 
			Call list1processselect2()
		End If
		
		If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
			Text37.Focus()
		End If
	End Sub
	
	Private Sub dgIn_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles dgIn.MouseMove
		On Error Resume Next
        ' Moving the mouse over dgIn hands the form to listprocessselect on every move event.
        Sk_ModProcess.listprocessselect(Me)
	End Sub
	
	Private Sub dgOut_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dgOut.DoubleClick
		On Error Resume Next
        Sk_ModProcess.listprocessclick2(Me)
	End Sub
	
	Private Sub txtMfgdate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMfgdate.GotFocus
		On Error Resume Next
        txtMfgdate.BackColor = System.Drawing.Color.Lime
		txtMfgdate.SelectAll()
	End Sub
	
	Private Sub txtproddate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtproddate.GotFocus
		On Error Resume Next
		txtproddate.SelectAll()
	End Sub
	
	Private Sub txtproddate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtproddate.LostFocus
		On Error Resume Next
        txtproddate.BackColor = System.Drawing.Color.White
		' Chdate checks the production date when focus leaves the box.
		Chdate(txtproddate)
	End Sub
	
	Private Sub txtproddate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtproddate.KeyPress
		On Error Resume Next
		' Enter moves directly to txtMfgdate instead of sending a Tab keystroke.
		If Asc(eventArgs.KeyChar) = 13 Then
			txtMfgdate.Focus()
		End If
	End Sub
	
	Private Sub txtMfgdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMfgdate.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub txtExpdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtExpdate.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub txtMfgdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMfgdate.KeyDown
		On Error Resume Next
		' As in the product box, Escape goes back to Text33 before Keyb handles the key.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text33.Focus()
		Keyb(eventArgs)
	End Sub
	
	Private Sub txtExpdate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpdate.GotFocus
		txtExpdate.SelectAll()
		txtExpdate.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub txtExpdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtExpdate.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text33.Focus()
		Keyb(eventArgs)
	End Sub
	
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		On Error Resume Next
		Dim frm As Object = New SK_FrmProtocol
		' Opens a new SK_FrmProtocol through SK_MasterForm, passing the product box Text41.
		SK_MasterForm(Text41, frm, 0)
	End Sub
End Class
