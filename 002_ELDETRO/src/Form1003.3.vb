' Event handlers for a purchase scheme circular entry form. The save and print buttons confirm
' with a Yes/No box, run CompanySchemeCheck and then CompanySchemeAdd, and write a user log entry
' whose label and type code depend on whether Command2 reads "Accept" or not. Entered lines sit in
' eleven parallel list boxes that share one row index. Double-click or Enter on List1 copies a row
' back into the edit boxes, takes it out of the running figures in Text8 and Text9, and removes it
' from all eleven lists. Handlers share module state such as upstackmodify, Menu1003, PartyCre and
' the global control holders.
Option Strict Off
Option Explicit On
Imports AxMSHierarchicalFlexGridLib
Imports System.ComponentModel
Imports DateFormatDll

Partial Friend Class Form1003
    Inherits System.Windows.Forms.Form

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Under On Error Resume Next, any statement that raises is skipped and the handler carries
        ' on with the next one.
        On Error Resume Next

        Dim xparty As String = String.Empty
        Dim InputDatevalue As Integer
        Dim msg1 As String = String.Empty, x As String = String.Empty
        Dim style As MsgBoxStyle
        Dim res As Integer
        Dim tblmessage As String = String.Empty
        ' A zero from CompanySchemeCheck ends the save before the confirmation box appears.
        res = CompanySchemeCheck(Me)
        Dim xUserLog As New List(Of PmsUtl.UserLogModel)
        If res = 0 Then Exit Sub

        style = CType(MsgBoxStyle.Question Or MsgBoxStyle.YesNo, MsgBoxStyle)
        x = Command2.Text.Trim()
        ' Mid from position 2 drops the leading accelerator character. For example, "&Modify"
        ' gives "    Modify !!!" followed by the question on a new line.
        msg1 = Space(4) & Mid(x, 2, x.Length) & " !!! " & vbCr & "Are You Sure ?"

        InputDatevalue = MsgBox(msg1, style)

        ' 6 is the Yes result of a Yes/No message box. Any other answer skips the save and goes
        ' straight to the cleanup lines.
        If InputDatevalue = 6 Then
            ' The caption marks modify mode. upstackmodify is set before CompanySchemeAdd, which
            ' runs next.
            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If


            If Menu1003 = 1001 Then
                xparty = Text1.Text
            Else
                xparty = Text1.Text
            End If

            ' xUserLog is passed in here and then handed to the logger below, so the save must run
            ' before the log call.
            CompanySchemeAdd(Me, xUserLog)
            ' The "&" is stripped before comparing. "Accept" logs as an entry with type 1, and any
            ' other caption logs as an edit with type 2.
            tblmessage = CType(IIf(Command2.Text.Replace("&", "") = "Accept", "Purchase Scheme Circular Entry", "Purchase Scheme Circular Edit"), String)
            PmsUtl.WriteUserlog_Thread(tblmessage, xparty, "SCHEMECIRCULAR", "", "", "", "", "", xUserLog, CType(IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), Integer), 2101)

            ' After a new entry the form reloads and clears, ready for the next company. After a
            ' modify, only the list selections are dropped.
            If Command2.Text = "&Accept" Then
                CompanySchemeLoad(Me, 0)
                CompanySchemeClear(Me)
                TxtCompany.Focus()
            Else
                ' A list with nothing selected has SelectedIndex -1, so SetSelected raises. The
                ' resume then moves on to the next list.
                List1.SetSelected(List1.SelectedIndex, False)
                List6.SetSelected(List6.SelectedIndex, False)
                List2.SetSelected(List2.SelectedIndex, False)
                List3.SetSelected(List3.SelectedIndex, False)
                List4.SetSelected(List4.SelectedIndex, False)
                List5.SetSelected(List5.SelectedIndex, False)
                ListBox1.SetSelected(ListBox1.SelectedIndex, False)
                Text1.Focus()
            End If

        End If

        xparty = Nothing
        InputDatevalue = False
        msg1 = Nothing
        x = Nothing
        style = MsgBoxStyle.OkOnly
        res = 0


    End Sub

	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Red
	End Sub

	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Lime
	End Sub

	''' <summary>
	''' Saves the same way as Command2, then prints the circular and reloads the form.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
        Dim Inputdatevalue As Integer
        Dim xMasterName As String = String.Empty
        Dim style As MsgBoxStyle
        Dim RES As Integer
        Dim tblmessage As String = String.Empty
        Dim xUserLog As New List(Of PmsUtl.UserLogModel)

        RES = CompanySchemeCheck(Me)
        If RES = 0 Then Exit Sub
        style = CType(MsgBoxStyle.Question Or MsgBoxStyle.YesNo, MsgBoxStyle)
        Inputdatevalue = MsgBox("Are You Sure", style, "scheme Form")
        If Inputdatevalue = 6 Then
            ' The mode comes from Command2's caption, so this button saves and logs in whichever
            ' mode the form is in.
            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If
            If Menu1003 = 1001 Then
                xMasterName = Text1.Text
            Else
                xMasterName = Text1.Text
            End If



            CompanySchemeAdd(Me, xUserLog)
            tblmessage = CType(IIf(Command2.Text.Replace("&", "") = "Accept", "Purchase Scheme Circular Entry", "Purchase Scheme Circular Edit"), String)
            PmsUtl.WriteUserlog_Thread(tblmessage, xMasterName, "SCHEMECIRCULAR", "", "", "", "", "", xUserLog, CType(IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), Integer), 2101)

            List1.SetSelected(List1.SelectedIndex, False)
            List6.SetSelected(List6.SelectedIndex, False)
            List2.SetSelected(List2.SelectedIndex, False)
            List3.SetSelected(List3.SelectedIndex, False)
            List4.SetSelected(List4.SelectedIndex, False)
            List5.SetSelected(List5.SelectedIndex, False)
            ' If the "invoiceformatselection" parameter is off, the circular prints directly.
            ' Otherwise a print-format dialog opens, keyed by the value in Text1.
            If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                CompanySchemePrint(Me)
            Else
                Module3.dorlelioShowPrintDialog("SCHEMECIRCULAR", "", "SCHEMECIRCULAR", xMasterName, "00", "", "", False)
            End If
            ' The reload runs after printing, so the print step still sees the data just saved.
            CompanySchemeLoad(Me, 0)
        End If

        xMasterName = Nothing
        Inputdatevalue = False
        style = MsgBoxStyle.OkOnly
        RES = 0
    End Sub

	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Red
	End Sub

	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		On Error Resume Next
		
		Dim xstyle As MsgBoxStyle
		Dim response As MsgBoxResult
		Dim msg1 As String = String.Empty
		' OK/Cancel rather than Yes/No, so the form closes only when the answer is OK.
		xstyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
		Dim x As String = String.Empty
		x = Command4.Text.Trim()
		' The caption minus its first character forms the prompt. For example, "&Exit" gives "
		' Exit !!!" above "Close This Window.".
		msg1 = Space(4) & Mid(x, 2, x.Length) & " !!! " & vbCr & "Close This Window."
		response = MsgBox(msg1, xstyle)
		If response = MsgBoxResult.Ok Then
			Close()
		End If
		response = 0
		x = Nothing
		xstyle = MsgBoxStyle.OkOnly
		msg1 = Nothing
	End Sub

	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Red
	End Sub

	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		On Error Resume Next
		' The party entry window is made a child of this form before the party menu handler opens
		' it.
		ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        ' PartyCre and globalPartyCtr are shared state. TxtCompany is recorded as the control tied
        ' to this party creation.
        pms.PartyCre = 1
        globalPartyCtr = TxtCompany
		MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
		' The party type combo is preset only after the menu handler has run.
		Form16.Combo2.Text = "COMPANY(Sundry Cre) 2"
		If PartyCre = 0 Then
			
		End If
	End Sub

	Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
		On Error Resume Next
		Command5.BackColor = System.Drawing.Color.Red
	End Sub

	Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
		On Error Resume Next
		Command5.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		' Before opening product entry, tab stops on the header fields are turned off, and TextPrd
		' is recorded in globalPrdCtr.
		ProductCre = 1
		Text1.TabStop = False
		Text2.TabStop = False
		TxtCompany.TabStop = False
		Combo3.TabStop = False
		Text13.TabStop = False
		Command5.TabStop = False
        globalPrdCtr = TextPrd
		MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
	End Sub

	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
		On Error Resume Next
		Command6.BackColor = System.Drawing.Color.Red
	End Sub

	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
		On Error Resume Next
		Command6.BackColor = System.Drawing.Color.Lime
	End Sub

	
	Private Sub Form1003_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		On Error Resume Next
		
		' Alt+R or Alt+F3 goes through the same close prompt as Command4.
		If eventArgs.Alt = True And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
			Command4_Click(Command4, New System.EventArgs())
		Else
		End If
	End Sub

	
	Private Sub Form1003_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		
		With Command4
			' With validation off, the close button can take focus even while a text box such as
			' Text1 is cancelling its Validating event.
			.CausesValidation = False
		End With
		' The form takes the MDI parent's size and position, and the lookup grid starts hidden.
		Me.Width = MDIForm1.Width
		Me.Height = MDIForm1.Height
		Me.Top = MDIForm1.Top
		Me.Left = MDIForm1.Left
		MSHFlexGrid1.Visible = False
	End Sub

	''' <summary>
	''' Pulls the selected row back into the edit boxes for changing and removes it from the lists.
	''' The lists are parallel, so one index addresses the same line in each of them.
	''' </summary>
	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		On Error Resume Next
        Dim var0 As String = String.Empty, var1 As String = String.Empty, nt As Integer
        Dim i As Integer
		
		Dim index As Integer
		index = List1.SelectedIndex
		' A blank row does nothing.
		If Len(List1.Text.Trim()) > 0 Then
			List1.SelectedIndex = index
			List2.SelectedIndex = index
			List3.SelectedIndex = index
			List4.SelectedIndex = index
			List5.SelectedIndex = index
			List6.SelectedIndex = index
			ListBox1.SelectedIndex = index
			ListBox1.SetSelected(index, True)
			Lstproduct1free.SelectedIndex = index
			Lstproduct1free.SetSelected(index, True)
			Lstqty1.SelectedIndex = index
			Lstqty1.SetSelected(index, True)
			
			Lstproduct2free.SelectedIndex = index
			Lstproduct2free.SetSelected(index, True)
			Lstqty2.SelectedIndex = index
			Lstqty2.SetSelected(index, True)
			
			
			
			var0 = List1.Text.Trim()
            Dim n As Integer = Len(var0)
            ' The loop walks back to the last space. The text before it is the product name and
            ' the text after it is the product number. For example, "SOAP 100G 25" gives "SOAP
            ' 100G" and 25.
            For i = n To 1 Step -1
                If Mid(var0, i, 1) = " " Then Exit For
            Next
            var1 = Trim(Mid(var0, 1, i - 1))
            common.mm = var0.LastIndexOf(" ") + 1
            Dim vl As String = var0.Substring(common.mm)

            ' With Option Strict Off, the string converts implicitly. A tail that is not numeric
            ' raises, and the resume skips the assignment.
            nt = vl
            TextPrd.Text = var1
			textprdno.Text = Val(nt)
			
			Text4.Text = List2.Text
			Text5.Text = List3.Text
			Text6.Text = List4.Text
			Text7.Text = List5.Text
            Text15.Text = List6.Text
            Txtgroup.Text = ListBox1.Text

			' Takes the row out of the running figures. For example, Text8 "5", Text9 "120" and
			' Text4 "30" become 4 and 90.
			Text8.Text = Val(Text8.Text) - 1
			Text9.Text = Val(Text9.Text) - Val(Text4.Text)
            Dim mx As String = String.Empty, mvl As String = String.Empty
            ' The cut ends one character before the last space, so that character and the space
            ' are both dropped. For example, "GEL  7" with two spaces gives "GEL" and 7.
            mx = Lstproduct1free.Text.Substring(0, Lstproduct1free.Text.LastIndexOf(" ") - 1).Trim()
            mvl = Val(Lstproduct1free.Text.Substring(Lstproduct1free.Text.LastIndexOf(" ") + 1).Trim().Trim())
			Product1Free.Text = mx
			txtproduct1freeno.Text = mvl
			txtqty1.Text = Lstqty1.Text
            mx = ""
			mvl = ""
			mx = Lstproduct2free.Text.Substring(0, Lstproduct2free.Text.LastIndexOf(" ") - 1).Trim()
            mvl = Val(Lstproduct2free.Text.Substring(Lstproduct2free.Text.LastIndexOf(" ") + 1).Trim().Trim())

            
            Product2Free.Text = mx
            txtproduct2freeno.Text = mvl
            Txtqty2.Text = Lstqty2.Text

            ' The same index is removed from all eleven lists so that the rows stay aligned.
            List1.Items.RemoveAt(index)
            List2.Items.RemoveAt(index)
            List3.Items.RemoveAt(index)
            List4.Items.RemoveAt(index)
            List5.Items.RemoveAt(index)
            List6.Items.RemoveAt(index)
            ListBox1.Items.RemoveAt(index)
            Lstproduct1free.Items.RemoveAt(index)
            Lstqty1.Items.RemoveAt(index)
            Lstproduct2free.Items.RemoveAt(index)
            Lstqty2.Items.RemoveAt(index)
        End If

		i = 0
		index = 0
		var0 = Nothing
        var1 = Nothing
        nt = 0
    End Sub

	
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		Dim index As Integer
		On Error Resume Next
		
		' KeyDown fires before List1 moves its selection. Key 40 (Down) moves the other lists one
		' row ahead to where List1 is going. On the last row the index is out of range, so the
		' assignments raise and are skipped.
		If eventArgs.KeyCode = 40 Then
			index = List1.SelectedIndex
			List2.SelectedIndex = index + 1
			List3.SelectedIndex = index + 1
			List4.SelectedIndex = index + 1
			List5.SelectedIndex = index + 1
			List6.SelectedIndex = index + 1
            ListBox1.SelectedIndex = index + 1
            Lstproduct1free.SelectedIndex = index + 1
            Lstqty1.SelectedIndex = index + 1
            Lstproduct2free.SelectedIndex = index + 1
            Lstqty2.SelectedIndex = index + 1
		End If
		' Key 38 (Up) is the mirror case. On row 0 the target is -1, which clears the selection in
		' the other lists.
		If eventArgs.KeyCode = 38 Then
			index = List1.SelectedIndex
			List2.SelectedIndex = index - 1
			List3.SelectedIndex = index - 1
			List4.SelectedIndex = index - 1
			List5.SelectedIndex = index - 1
			List6.SelectedIndex = index - 1
            ListBox1.SelectedIndex = index - 1
            Lstproduct1free.SelectedIndex = index - 1
            Lstqty1.SelectedIndex = index - 1
            Lstproduct2free.SelectedIndex = index - 1
            Lstqty2.SelectedIndex = index - 1
		End If


		' And binds tighter than Or. The test is true for Ctrl+A or for Shift+F9, and either one
		' returns focus to product entry.
		If eventArgs.Control = True And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And eventArgs.Shift = True Then
			TextPrd.Focus()
		End If
		index = 0
	End Sub

	Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
		Dim var0 As String = String.Empty, var1 As String = String.Empty, nt As Integer
        Dim i As Integer
		Dim index As Integer
		On Error Resume Next
		
		' Enter (13) does the same row pull-back as a double-click, then moves focus to TextPrd
		' for re-entry.
		If Asc(eventArgs.KeyChar) = 13 Then
			index = List1.SelectedIndex
			If Len(List1.Text.Trim()) > 0 Then
				List1.SelectedIndex = index
				List2.SelectedIndex = index
				List3.SelectedIndex = index
				List4.SelectedIndex = index
				List5.SelectedIndex = index
                List6.SelectedIndex = index
                ListBox1.SelectedIndex = index
				ListBox1.SetSelected(index, True)
				Lstproduct1free.SelectedIndex = index
                Lstqty1.SelectedIndex = index
				Lstproduct2free.SelectedIndex = index
                Lstqty2.SelectedIndex = index
                var0 = Trim(List1.Text)
                Dim n As Integer = Len(var0)
                For i = n To 1 Step -1

                    If Mid(var0, i, 1) = " " Then Exit For
                Next
                var1 = Trim(Mid(var0, 1, i - 1))
                common.mm = var0.LastIndexOf(" ") + 1
                Dim vl As String = var0.Substring(common.mm)

                nt = vl
                TextPrd.Text = var1
                textprdno.Text = Val(nt)


                Text4.Text = List2.Text
				Text5.Text = List3.Text
				Text6.Text = List4.Text
                Text7.Text = List5.Text
                Text15.Text = List6.Text
                Txtgroup.Text = ListBox1.Text
                ' Takes the row out of the running figures, the same way as on double-click.
                Text8.Text = Val(Text8.Text) - 1
				Text9.Text = Val(Text9.Text) - Val(Text4.Text)
                Dim mx As String = String.Empty, vlaue As String = String.Empty
                mx = Lstproduct1free.Text.Substring(0, Lstproduct1free.Text.LastIndexOf(" ") - 1).Trim()
                vlaue = Val(Lstproduct1free.Text.Substring(Lstproduct1free.Text.LastIndexOf(" ") + 1).Trim().Trim())

                Product1Free.Text = mx
                txtproduct1freeno.Text = vlaue
                txtqty1.Text = Lstqty1.Text
                mx = ""
				vlaue = ""
				mx = Lstproduct2free.Text.Substring(0, Lstproduct2free.Text.LastIndexOf(" ") - 1).Trim()
                vlaue = Val(Lstproduct2free.Text.Substring(Lstproduct2free.Text.LastIndexOf(" ") + 1).Trim().Trim())
          
                Product2Free.Text = mx
                txtproduct2freeno.Text = vlaue
                Txtqty2.Text = Lstqty2.Text

                ' All eleven lists lose the same index so that later row lookups still line up.
                List1.Items.RemoveAt(index)
                List2.Items.RemoveAt(index)
                List3.Items.RemoveAt(index)
                List4.Items.RemoveAt(index)
                List5.Items.RemoveAt(index)
                List6.Items.RemoveAt(index)
                ListBox1.Items.RemoveAt(index)
                Lstproduct1free.Items.RemoveAt(index)
                Lstqty1.Items.RemoveAt(index)
                Lstproduct2free.Items.RemoveAt(index)
                Lstqty2.Items.RemoveAt(index)
                TextPrd.Focus()
            End If
		End If

		i = 0
		var0 = Nothing
        var1 = Nothing
        nt = 0
		index = 0
	End Sub

	Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
		On Error Resume Next
		' In the grid's key events, shift 2 is the Ctrl mask and 68 is "D". Ctrl+D re-enables the
		' frames, focuses Text4 and hides the grid.
		If eventArgs.shift = 2 And eventArgs.keyCode = 68 Then
            Frame1.Enabled = True
            Frame2.Enabled = True
			Frame3.Enabled = True
			Frame4.Enabled = True
			Frame5.Enabled = True
			Frame6.Enabled = True
			If Text4.Enabled = True Then
                Text4.Focus()
				MSHFlexGrid1.Visible = False
			Else
                Text4.Enabled = True
                Text4.Focus()
				MSHFlexGrid1.Visible = False

			End If
		End If
	End Sub

	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error Resume Next
        ' Escape (27) closes the grid and returns focus to Text4.
        If eventArgs.keyAscii = 27 Then
            Text4.Focus()
            MSHFlexGrid1.Visible = False
        End If
	End Sub

	Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
		On Error Resume Next
	End Sub

	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		Dim ctl As Object
		On Error Resume Next
		ctl = Text1
		
		TextSelect(ctl)
		Text1.BackColor = System.Drawing.Color.Lime
	End Sub

	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		
		KeyF(eventArgs)

	End Sub

	''' <summary>
	''' Sets the table index to "companyscheme1" and keeps focus here while Val gives 0. For
	''' example, "abc" is held here, while "12x" passes as 12.
	''' </summary>
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		On Error Resume Next
		pms.Mytable1003.Index = "companyscheme1"
		If Val(Text1.Text) = 0 Then eventArgs.Cancel = True
	End Sub

	
	Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
		On Error Resume Next

		' While Text10 is edited, Text12 holds just its numeric value. Text11's validation later
		' replaces this with the sum.
		Text12.Text = Val(Text10.Text)
	End Sub

	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		Dim ctl As Object
		On Error Resume Next
		ctl = Text10
		
		TextSelect(ctl)
	End Sub

	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
		On Error Resume Next
		
		
		' A blank box passes. Only non-empty text that is not numeric keeps focus here.
		If Not IsNumeric(Text10.Text) Then
			If (Text10.Text.Trim.Length > 0) Then eventArgs.Cancel = True
		End If
		eventArgs.Cancel = eventArgs.Cancel


	End Sub

	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		Dim ctl As Object
		On Error Resume Next
		ctl = Text11
		
		TextSelect(ctl)
	End Sub

	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	
	Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
		On Error Resume Next
		
		
		
		' Blocks text that is not numeric. Otherwise Text12 is set to the sum with two decimals.
		' For example, 10.5 and 2 give "12.50".
		If Not IsNumeric(Text11.Text) Then
			If (Text11.Text.Trim.Length > 0) Then eventArgs.Cancel = True
		Else
			Text12.Text = Format(Val(Text10.Text) + Val(Text11.Text), "########0.00")
		End If
		eventArgs.Cancel = eventArgs.Cancel


	End Sub

	Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
		Dim ctl As Object
		On Error Resume Next
		ctl = Text12
		
		TextSelect(ctl)
	End Sub

	Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
		On Error Resume Next
		
		If Not IsNumeric(Text12.Text) Then
			If (Text12.Text.Trim.Length > 0) Then eventArgs.Cancel = True
		End If
		eventArgs.Cancel = eventArgs.Cancel


	End Sub

	Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
		On Error Resume Next
		
		' An empty header is seeded from the stored "SCHEME CIRCULAR HEADER" remarks when the box
		' gets focus.
		If Text13.Text.Length = 0 Then Text13.Text = SK_HeadRemarks("SCHEME CIRCULAR HEADER")
        TextSelect(Text15)
		Text13.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
		On Error Resume Next
		' Keyb handles the key first, and then Escape sends focus back to Txtgroup.
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Txtgroup.Focus()
        End If

		' The lookup opens on F2 (without Shift, or with Ctrl or Alt), on Insert without Shift, or
		' on Ctrl+D.
		If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = False) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And eventArgs.Shift = False) Or ((eventArgs.KeyCode = System.Windows.Forms.Keys.D) And eventArgs.Control = True) Then
			
			' The old text is saved first, so a lookup that leaves the box blank gets the previous
			' value back.
			Dim mRebookParty As String = String.Empty
			mRebookParty = Text13.Text
			GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text13)
			If Text13.Text.Trim() = "" Then
				Text13.Text = mRebookParty
			End If


		End If
	End Sub

	Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
		On Error Resume Next
		Text13.BackColor = System.Drawing.Color.White
	End Sub

	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		Dim ctl As Object
		On Error Resume Next
		' An empty footer is seeded from the stored "SCHEME CIRCULAR FOOTER" remarks before its
		' text is selected.
		If Text14.Text.Length = 0 Then Text14.Text = SK_HeadRemarks("SCHEME CIRCULAR FOOTER")
		ctl = Text14
		
		TextSelect(ctl)
		
		Text14.BackColor = System.Drawing.Color.Lime
	End Sub

	
End Class
