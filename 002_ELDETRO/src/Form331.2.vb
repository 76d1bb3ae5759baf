' Drives entry of a document type and number on a form with masked date boxes. Text11 takes the
' type (Opening, Distribution or Transfer Out). Double-clicking Text12 opens a pick list of unpaid
' documents of that type, and any change to Text12 looks the number up in the matching table to
' fill the date and the gross, paid and balance boxes. Text11 must hold a type before Text12 is
' used, because both the query and the lookup branch on it. Handlers run under On Error, so a
' failing statement is skipped rather than raised.
Option Strict Off
Option Explicit On
Imports DateFormatDll.Module1
Imports ADODB
Partial Friend Class Form331
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Text102 and Text103 are masked dd/MM/yyyy date boxes; Text12_TextChanged clears both and
	''' writes the looked-up document date into Text102.
	''' </summary>
	Public WithEvents Text102 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text103 As System.Windows.Forms.MaskedTextBox
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Text2 As System.Windows.Forms.RichTextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	''' <summary>
	''' Text41 supplies the district number and Text40 the hqtr name that Text12_DoubleClick reads
	''' before building its query.
	''' </summary>
	Public WithEvents Text41 As System.Windows.Forms.TextBox
	Public WithEvents Text40 As System.Windows.Forms.TextBox
	Public WithEvents Text101 As System.Windows.Forms.MaskedTextBox
	''' <summary>
	''' Text101, Text102 and Text103 all validate dates the same way.
	''' </summary>
	Private Sub Text101_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text101.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim revdate As Integer
		Dim Escape_key As Boolean
		' An unparsable entry is accepted only when IsMaskDateBlank reports the mask as empty;
		' otherwise validation is cancelled and focus is kept on the box.
		If Not IsDate(Text101.Text) Then
			Escape_key = IsMaskDateBlank(Text101)
			If Not Escape_key Then
				Cancel = True
				Text101.Focus()
			End If
		Else
			' A parsable date is still rejected when DateCheck returns 1, but the text is
			' reformatted through DateFormat in either case.
			revdate = DateCheck(Text101)
			If revdate = 1 Then
				Cancel = True
			End If
			Text101.Text = DateFormat(Text101)
		End If
		' The local Cancel starts from the incoming flag, so a cancel set earlier in the chain is
		' kept rather than cleared.
		eventArgs.Cancel = Cancel
		revdate = 0
		Escape_key = False
	End Sub
	Private Sub Text102_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text102.Enter
		On Error Resume Next
		Text102.SelectAll()
		Text102.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text102_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text102.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text102_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text102.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		' Chr(Asc(...)) passes the character through unchanged after KeyF has handled it.
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Text102_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text102.Leave
		On Error Resume Next
		Text102.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text102_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text102.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim revdate As Integer
		Dim Escape_key As Boolean
		If Not IsDate(Text102.Text) Then
			Escape_key = IsMaskDateBlank(Text102)
			If Not Escape_key Then
				Cancel = True
				Text102.Focus()
			End If
		Else
			revdate = DateCheck(Text102)
			If revdate = 1 Then
				Cancel = True
			End If
			Text102.Text = DateFormat(Text102)
		End If
		eventArgs.Cancel = Cancel
		revdate = 0
		Escape_key = False
	End Sub
	Private Sub Text103_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text103.Enter
		On Error Resume Next
		Text103.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text103_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text103.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text103_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text103.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Text103_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text103.Leave
		On Error Resume Next
		Text103.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text103_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text103.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim revdate As Integer
		Dim Escape_key As Boolean
		If Not IsDate(Text103.Text) Then
			Escape_key = IsMaskDateBlank(Text103)
			If Not Escape_key Then
				Cancel = True
				Text103.Focus()
			Else
			End If
		Else
			revdate = DateCheck(Text103)
			If revdate = 1 Then
				Cancel = True
			End If
			Text103.Text = DateFormat(Text103)
		End If
		eventArgs.Cancel = Cancel
		revdate = 0
		Escape_key = False
	End Sub
	Private Sub Text11_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
		On Error GoTo ErrorHandler
		Dim qstring As String
		qstring = ""
		qstring = "Opening,Distribution,Transfer Out"
		Call Sk_SelectionwindowTx(Text11, qstring, "List Of InvoiceType", Text12)
		qstring = ""
		Exit Sub
ErrorHandler: 
		Resume Next
	End Sub
	Private Sub Text11_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error GoTo ErrorHandler
		Text11.SelectAll()
		Dim qstring As String
		qstring = ""
		' showInvType makes the type list pop up automatically only on the first entry into an
		' empty Text11; this handler sets the flag but never clears it.
		If showInvType = False Then
			showInvType = True
			If Text11.Text.Trim() = "" Then
				qstring = "Opening,Distribution,Transfer Out"
				Call Sk_SelectionwindowTx(Text11, qstring, "List Of InvoiceType", Text12)
			End If
		End If
		qstring = ""
		Exit Sub
ErrorHandler: 
		Resume Next
	End Sub
	Private Sub Text11_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		' Alt+A jumps to the first data row of the grid, but only when the grid has rows; Row 1
		' and Col 0 assume row 0 is the header.
		Dim altpress As Object = eventArgs.Alt
		If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
			If CBool(altpress) Then
				If MSHFlexGrid1.Rows > 0 Then
					MSHFlexGrid1.Focus()
					MSHFlexGrid1.Row = 1
					MSHFlexGrid1.Col = 0
				End If
			End If
		End If

		Keyb(eventArgs)
		' Keys.Next is Page Down, which moves focus straight to Text2.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
			Text2.Focus()
		End If
		altpress = Nothing
	End Sub
	Private Sub Text11_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error GoTo ErrorHandler
		' Lowercase letters (codes 97–122) are uppercased, so typing "d" (100) stores "D".
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
		Dim qstring As String
		qstring = ""
		' Enter on an empty box opens the type list; Enter on a filled box goes to KeyF instead.
		If Asc(eventArgs.KeyChar) = 13 Then
			If Text11.Text.Trim() = "" Then
				qstring = "Opening,Distribution,Transfer Out"
				Call Sk_SelectionwindowTx(Text11, qstring, "List Of InvoiceType", Text12)
			Else
				Call KeyF(eventArgs)
			End If
		End If
		' The character code is compared against Keys.Escape (27). When qw is set, the first
		' Escape only clears it; otherwise focus moves to Command1 if the grid has rows, else to
		' Command2.
		If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
			If qw = True Then
				qw = False
			Else
				If MSHFlexGrid1.Rows > 0 Then
					Command1.Focus()
				Else
					Command2.Focus()
				End If
			End If
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

		qstring = ""
		Exit Sub
ErrorHandler: 
		Resume Next
	End Sub
	Private Sub Text11_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		' &HC0FFFF is an OLE BGR value, so FromOle reads it as red FF, green FF, blue C0.
		Text11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub
	Private Sub Text11_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
		On Error Resume Next
		Dim Qstring As String
		Dim Cancel As Boolean = eventArgs.Cancel
		Qstring = ""
		' The trimmed, lowercased text must be blank or one of the three types, so " opening "
		' passes. The empty Case branches accept those values, and only Case Else shows the
		' message and cancels.
		Qstring = Text11.Text.Trim.ToLower
		Select Case Qstring
			Case "" : Case "opening" : Case "distribution" : Case "transfer out" : Case Else
				MsgBox("Invalid Entry")
				Cancel = True

		End Select
		eventArgs.Cancel = Cancel
		Qstring = ""
	End Sub
	Private Sub Text12_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
		On Error GoTo ErrorHandler
		Dim Id As String
		Id = ""
		' Seek searches on the current index, so the sale and opening-balance indexes are set
		' before either lookup. mytable1101 keeps whatever index it already has.
		mytable5.Index = "sale1"
		mytable323.Index = "openingbalance1"
		' The mask is removed before each date box is cleared and restored afterwards, so both
		' boxes start empty with the date mask back in place.
		Text102.Mask = ""
		Text102.Text = ""
		Text102.Mask = "##/##/####"
		' Every output box is cleared first, so a number that matches nothing leaves the form
		' blank instead of showing the previous document.
		Text3.Text = ""
		Text4.Text = ""
		Text5.Text = ""
		Text6.Text = ""
		Text103.Mask = ""
		Text103.Text = ""
		Text103.Mask = "##/##/####"
		' The branch uses an exact, case-sensitive match on Text11, without trimming.
		If Text11.Text = "Distribution" Then
			Id = Text12.Text
			mytable5.Seek("=", Id)
			If Not mytable5.NoMatch Then
				If Not IsDBNull(mytable5.Fields("invdate").Value) Then
					Text102.Text = Format(CDate(mytable5.Fields("invdate").Value), "dd/MM/yyyy")
				Else
					Text102.Text = ""
				End If
				Text3.Text = Format(Val(mytable5.Fields("gross").Value.ToString), "########0.00")
				Text4.Text = Format(Val(mytable5.Fields("paid").Value.ToString), "########0.00")
				' The balance is gross minus paid, with each value read through Val. For example,
				' gross 1500 and paid 400 give "1100.00", and a zero result still shows as "0.00"
				' because of the trailing 0.00 in the format.
				Text5.Text = Format(Val(mytable5.Fields("gross").Value.ToString) - Val(mytable5.Fields("paid").Value.ToString), "########0.00")
			Else
			End If
		ElseIf Text11.Text = "Opening" Then 
			Id = Text12.Text
			mytable323.Seek("=", Id)
			If Not mytable323.NoMatch Then
				If Not IsDBNull(mytable323.Fields("date").Value) Then
					Text102.Text = Format(CDate(mytable323.Fields("date").Value), "dd/MM/yyyy")
				Else
					Text102.Text = ""
				End If
				' Opening balances keep their gross figure in dramount, so dramount stands in for
				' gross in the same three boxes.
				Text3.Text = Format(Val(mytable323.Fields("dramount").Value.ToString), "########0.00")
				Text4.Text = Format(Val(mytable323.Fields("paid").Value.ToString), "########0.00")
				Text5.Text = Format(Val(mytable323.Fields("dramount").Value.ToString) - Val(mytable323.Fields("paid").Value.ToString), "########0.00")
			Else
			End If
		ElseIf Text11.Text = "Transfer Out" Then 
			Id = Text12.Text
			mytable1101.Seek("=", Id)
			If Not mytable1101.NoMatch Then
				If Not IsDBNull(mytable1101.Fields("invdate").Value) Then
					' The date is converted through its string form before CDate here, unlike the
					' other two branches.
					Text102.Text = Format(CDate(mytable1101.Fields("invdate").Value.ToString), "dd/MM/yyyy")
				Else
					Text102.Text = ""
				End If
				Text3.Text = Format(Val(mytable1101.Fields("gross").Value.ToString), "########0.00")
				Text4.Text = Format(Val(mytable1101.Fields("paid").Value.ToString), "########0.00")
				Text5.Text = Format(Val(mytable1101.Fields("gross").Value.ToString) - Val(mytable1101.Fields("paid").Value.ToString), "########0.00")
			Else
			End If
		End If
		Id = Nothing
		Exit Sub
ErrorHandler: 
		Resume Next
	End Sub
	Private Sub Text12_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.DoubleClick
		On Error GoTo ErrorHandler
		Dim Qstring As String
		Dim qstring1 As String
		Dim dist As Integer
		Dim hqtr As String
		Qstring = ""
		qstring1 = ""
		hqtr = Text40.Text
		' A blank hqtr shows the prompt and moves focus, but execution continues and the list is
		' still built.
		If hqtr = "" Then
			MsgBox("Please Select Hqtr.")
			Text40.Focus()
		End If
		' Val returns 0 for a blank or non-numeric district, which then filters on district 0.
		dist = Val(Text41.Text)
		qstring1 = Text9.Text
		Dim CondStr As String
		CondStr = String.Empty
		Dim M_column, Caption, Liketext, tablename As String
		Dim Filtertext As String
		M_column = String.Empty
		Caption = String.Empty
		Liketext = String.Empty
		tablename = String.Empty
		Filtertext = String.Empty
		If Text11.Text.Trim = "Distribution" Then
			tablename = "party"
		ElseIf Text11.Text.Trim = "Transfer Out" Then 
			tablename = "party"
		ElseIf Text11.Text.Trim = "Opening" Then 
			tablename = "party"
		End If
		CondStr = ""
		' The extra filter is added when Text9 is non-blank, and it takes its number from Text10.
		' For example, Text10 "12" gives " and party.Msrno=12 ".
		If Text9.Text.Trim <> "" Then
			CondStr = " and " & tablename & ".Msrno=" & Val(Text10.Text.Trim) & " "
		End If
		If Text11.Text.Trim = "Distribution" Then

			' Only invoices with paid below gross are listed, ordered by date and then number. The
			' left joins fetch the party name and district name.
			Qstring = "SELECT sale.invno, sale.invdate, party.pname, format(sale.gross,'#########0.00'), format(sale.paid,'#########0.00'),district.districtname FROM (sale LEFT JOIN party ON sale.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & dist.ToString.Trim & "" & CondStr & " and sale.paid<sale.gross  ORDER BY sale.invdate, sale.invno"
			M_column = ""
			Liketext = ""
			Caption = ""
			M_column = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
			Liketext = "1200,1200,3000,1200,1200,2500"
			Caption = "1,1,1,7,7,1"
			' The pick list writes the chosen first column into Text12, which fires
			' Text12_TextChanged and fills the form. The column headings, widths and caption codes
			' are passed as parallel comma-separated lists of six entries.
			Call Sk_MultiColSelectionWindow(Text12, Qstring, G_Con, Text6, M_column, Liketext, Caption, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

		ElseIf Text11.Text.Trim = "Transfer Out" Then 
			Qstring = "SELECT transferout.invno, transferout.invdate, party.pname, format(transferout.gross,'#########0.00'), format(transferout.paid,'#########0.00'),district.districtname FROM (transferout LEFT JOIN party ON transferout.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno Where party.partydistrict =" & dist.ToString.Trim & "" & CondStr & " and transferout.paid<transferout.gross  ORDER BY transferout.invdate, transferout.invno"
			M_column = ""
			Liketext = ""
			Caption = ""
			M_column = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
			Liketext = "1200,1200,3000,1200,1200,2500"
			Caption = "1,1,1,7,7,1"
			Call Sk_MultiColSelectionWindow(Text12, Qstring, G_Con, Text6, M_column, Liketext, Caption, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

		ElseIf Text11.Text.Trim = "Opening" Then 
			' The opening query is fixed to district 0 and to type 'Distribution', and it uses
			' neither dist nor CondStr.
			Qstring = "SELECT openingbalance.no1, openingbalance.date, party.pname, format(openingbalance.dramount,'#########0.00') AS gross, format(openingbalance.paid,'#########0.00') FROM (openingbalance LEFT JOIN party ON openingbalance.pcode=party.pcode) LEFT JOIN district ON party.partydistrict=district.districtno WHERE party.partydistrict=0 and openingbalance.paid<openingbalance.dramount and type='Distribution'ORDER BY openingbalance.date, openingbalance.no1"
			M_column = ""
			Liketext = ""
			Caption = ""
			M_column = "INVNO,INVDATE ,PARTY NAME,GROSS,PAID,DISTNAME"
			Liketext = "1200,1200,3000,1200,1200,2500"
			Caption = "1,1,1,7,7,1"
			Call Sk_MultiColSelectionWindow(Text12, Qstring, G_Con, Text6, M_column, Liketext, Caption, 1, 0, Nothing, "InvoiceNo Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

		End If
		qstring1 = Nothing
		Qstring = Nothing
		dist = 0
		hqtr = Nothing
		Filtertext = Nothing
		M_column = Nothing
		Liketext = Nothing
		Caption = Nothing
		CondStr = Nothing
		tablename = Nothing
		Exit Sub
' Resume Next restarts at the statement after the one that failed, so one bad query or seek does
' not end the handler.
ErrorHandler: 
		Resume Next
	End Sub
End Class
