' Handles focus, keyboard, tooltip and validation events for the entry fields of the replace
' in/out form, one region per text box, all following one pattern. Enter selects the text (and
' often turns it lime), KeyDown passes the key to Keyb and then moves focus on PageUp/PageDown,
' and KeyPress upper-cases a-z before handing the key to KeyF. Lookup fields (product, godowns,
' status, tax plan) open a selection list on Enter or double-click when the text is blank or
' unknown, then validate the name to fill a companion code box, and their Validating handlers keep
' focus until validation passes. Numeric fields are reformatted to two decimals on Leave. Every
' handler uses On Error Resume Next, so a failing statement is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports DateFormatDll

Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

#Region "Text38"
	''' <summary>
	''' Looks up the product whose pno1 equals the numeric code in Text70 and shows its pack as
	''' "pack1 X pack2" in Text76 (pack1 10 and pack2 15 give "10 X 15") and its unit in lblUnitNo.
	''' WinForms raises Leave before Validating, so this reads whatever code Text70 holds at that
	''' moment.
	''' </summary>
	Private Sub Text38_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text38.Leave
		On Error Resume Next
		
        Dim Sk_mySqlRp As String = String.Empty
        Dim Sk_mypRo1 As Double 'CURRENT PRODUCT CODE
        Dim Sk_Pname As String = String.Empty
        
        ' The back colour is set before the blank check, so an empty field still gets the colour
        ' and then returns without querying.
        Text38.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10
		Dim SK_rs As New ADODB.Recordset
		
        Sk_Pname = Text38.Text
        If Sk_Pname = "" Then Exit Sub
        ' Val turns non-numeric or empty text into 0, so the query then asks for pno1=0.
        Sk_mypRo1 = Val(Text70.Text)
		
        ' State 1 is ADO's open state; the recordset is new here, so this only matters if the code
        ' above changes to reuse one.
        If SK_rs.State = 1 Then SK_rs.Close()
		
        Sk_mySqlRp = "Select * from Product where pno1=" & Sk_mypRo1 & ""
		
        SK_rs.Open(Sk_mySqlRp, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
		
        ' With no matching row, Text76 and lblUnitNo keep whatever they showed before.
        If SK_rs.EOF = False Then
            Text76.Text = SK_rs.Fields("pack1").Value.ToString.Trim & " X " & SK_rs.Fields("pack2").Value.ToString.Trim
            lblUnitNo.Text = SK_rs.Fields("unit").Value.ToString.Trim
        End If
		
        Sk_mySqlRp = vbNullString
        Sk_mypRo1 = 0
        Sk_Pname = vbNullString
		
        If Not SK_rs Is Nothing Then SK_rs.Close()
        SK_rs = Nothing
		
	End Sub
	
	''' <summary>
	''' Checks the product name in Text38 through SK_StrvalidateProd with Text70 as the companion
	''' box; a False result cancels so focus stays in Text38.
	''' </summary>
	Private Sub Text38_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text38.Validating
		' Starts from the incoming Cancel value, so this handler can only add a cancellation,
		' never clear one set earlier.
		Dim Cancel As Boolean = eventArgs.Cancel
		'Merging Of Two Field
		'Here We Merge Two Field and Validate it Against itsTable
		
		On Error Resume Next
		
		If SK_StrvalidateProd(Text38, Text70, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
		
	End Sub
#End Region 
	
#Region "Text39"
	Private Sub Text39_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text39.Enter
		
		On Error Resume Next
		
		Text39.SelectAll() 'seleCt all
		
		Text39.BackColor = System.Drawing.Color.Lime 'hilite back color
	End Sub
	
	''' <summary>
	''' Keyb sees every key first; PageUp and PageDown then jump to Text21 and Text53 respectively.
	''' </summary>
	Private Sub Text39_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text39.KeyDown
		
		On Error Resume Next
		
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text21.Focus()
        End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text53.Focus()
        End If
		
	End Sub
	
	Private Sub Text39_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text39.KeyPress
		On Error Resume Next
		
		' Codes 97 to 122 are a to z, so "b" (98) becomes "B"; digits, punctuation and Enter pass
		' through unchanged to KeyF.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
		End If
		Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text39_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text39.Leave
		On Error Resume Next
		
		Text39.BackColor = System.Drawing.Color.White 'normal back color
		
	End Sub
#End Region 
	
#Region "Text4"
	
	Private Sub Text4_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.Enter
		
		On Error Resume Next
		
		Text4.SelectAll() 'seleCt all
		
		Text4.BackColor = System.Drawing.Color.Lime
		
	End Sub
	
	Private Sub Text4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text43.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
		
	End Sub
	
	Private Sub Text4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
		End If
		Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text4_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.Leave
		
		On Error Resume Next
		
		Text4.BackColor = System.Drawing.Color.White
		' Normalises to at least one integer digit and exactly two decimals: "12.5" becomes
		' "12.50", "abc" becomes "0.00", and "1,234" becomes "1.00" because Val stops at the
		' comma.
		Text4.Text = Format(Val(Text4.Text), "########0.00")
	End Sub
	
	
	''' <summary>
	''' Fires on every mouse movement over the box, so ShowToolTip is called repeatedly while the
	''' pointer moves.
	''' </summary>
	Private Sub Text4_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text4.MouseMove
		
		On Error Resume Next
		
        Dim vTip As String = String.Empty
		
		
		vTip = "Please Enter The M.R.P."
		
		Call ShowToolTip(Text4.Handle.ToInt32, vTip, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
		
		vTip = vbNullString
		
	End Sub
#End Region 
	
#Region "Text40"
	
    ''' <summary>
    ''' Clearing the godown name resets its code in Text74 to "0" and makes Command18 reachable with
    ''' Tab; any text takes Command18 out of the tab order.
    ''' </summary>
    Private Sub Text40_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.TextChanged
		
		On Error Resume Next
		
		If Text40.Text.Trim = "" Then
			Text74.Text = "0"
		End If
		If Text40.Text.Trim = "" Then
			Command18.TabStop = True
		Else
			Command18.TabStop = False
		End If
		
	End Sub
	
	''' <summary>
	''' Opens the godown list for Text40, then validates the chosen name so SK_Strvalidate can fill
	''' the matching Godownno into Text74.
	''' </summary>
	Private Sub Text40_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text40.DoubleClick
		On Error Resume Next
		
        Dim Sk_mySqlRP As String = String.Empty
		
		Sk_mySqlRP = "Select Godownname As Godown From Godown Order By Godownname"
		
		Call Sk_Selectionwindow(Text40, Sk_mySqlRP, "GODOWN LIST", G_Con, Command10, 0)
		Call SK_Strvalidate(Text40, Text74, "Godownno", "Godownname", "Godown", G_Con, "")
		
		Sk_mySqlRP = vbNullString
		
	End Sub
	
	
	Private Sub Text40_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text40.Enter
		On Error Resume Next
		
		Text40.SelectAll()
		
	End Sub
	
	Private Sub Text40_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text40.KeyDown
		
		On Error Resume Next
		
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text53.Focus()
        End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command10.Focus()
        End If
		
	End Sub
	
	''' <summary>
	''' Only Enter is acted on beyond upper-casing: other keys are not passed to KeyF here, unlike
	''' the numeric fields.
	''' </summary>
	Private Sub Text40_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text40.KeyPress
		On Error Resume Next
		
		Dim SK_mySqlRpCr As String = String.Empty
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			' VB's Or evaluates both sides, so SK_Strvalidate runs (and may touch Text74) even
			' when the text is blank; a blank or unknown name opens the list, a known one lets
			' KeyF handle the Enter.
			If Trim(Text40.Text) = "" Or SK_Strvalidate(Text40, Text74, "Godownno", "Godownname", "Godown", G_Con, "") = False Then
				SK_mySqlRpCr = "Select Godownname As Godown From Godown Order By Godownname"
				
				Call Sk_Selectionwindow(Text40, SK_mySqlRpCr, "GODOWN LIST", G_Con, Command10, 0)
				' Re-validates after the list closes so Text74 matches whatever name the list left
				' in Text40.
				Call SK_Strvalidate(Text40, Text74, "Godownno", "Godownname", "Godown", G_Con, "")
			Else
				Call KeyF(eventArgs)
			End If
		End If
		
		SK_mySqlRpCr = vbNullString
	End Sub
	
	''' <summary>
	''' Sets the same pale colour used by the other lookup fields rather than the white used by the
	''' numeric fields.
	''' </summary>
	Private Sub Text40_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text40.Leave
		On Error Resume Next
		
		Text40.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10
	End Sub
	
	
	Private Sub Text40_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text40.MouseMove
		
		On Error Resume Next
		
        Dim vTip As String = String.Empty
		
		vTip = "Enter Or Double click Open To List of Godown Name."
		
		Call ShowToolTip(Text40.Handle.ToInt32, vTip, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
		
		vTip = vbNullString
		
	End Sub
	
	''' <summary>
	''' Focus cannot leave Text40 until the text matches a Godownname, since any False from
	''' SK_Strvalidate cancels.
	''' </summary>
	Private Sub Text40_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		'Merging Of Two Field
		'Here We Merge Two Field and Validate it Against itsTable
		
		On Error Resume Next
		
		If SK_Strvalidate(Text40, Text74, "Godownno", "Godownname", "Godown", G_Con, "") = False Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
		
	End Sub
#End Region 
	
#Region "Text41"
    ''' <summary>
    ''' Mirrors Text40 for the second godown: Text72 holds its code and Command16 takes the tab stop
    ''' when the name is blank.
    ''' </summary>
    Private Sub Text41_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.TextChanged

        On Error Resume Next

        If Text41.Text.Trim = "" Then
            Text72.Text = "0"
        End If
        If Text41.Text.Trim = "" Then
            Command16.TabStop = True
        Else
            Command16.TabStop = False
        End If

    End Sub

    ''' <summary>
    ''' Same godown list as Text40, but the list call is given Command4 instead of Command10, and
    ''' the code goes to Text72.
    ''' </summary>
    Private Sub Text41_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text41.DoubleClick
        On Error Resume Next

        Dim SK_mySqlRP As String = String.Empty

        SK_mySqlRP = "Select Godownname As Godown From Godown Order By Godownname"

        Call Sk_Selectionwindow(Text41, SK_mySqlRP, "GODOWN LIST", G_Con, Command4, 0)
        Call SK_Strvalidate(Text41, Text72, "Godownno", "Godownname", "Godown", G_Con, "")

        SK_mySqlRP = vbNullString

    End Sub


    Private Sub Text41_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text41.Enter
        On Error Resume Next

        Text41.SelectAll()

    End Sub

    ''' <summary>
    ''' PageUp goes back to Text43 and PageDown to Command4, matching the Text4 and Text43
    ''' navigation rather than Text40's.
    ''' </summary>
    Private Sub Text41_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text41.KeyDown

        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text43.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If

    End Sub

    Private Sub Text41_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text41.KeyPress
        On Error Resume Next

        Dim SK_mySqlRpCr As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then

            ' Or evaluates both operands, so validation runs even on a blank name before the list
            ' is opened.
            If Text41.Text.Trim = "" Or SK_Strvalidate(Text41, Text72, "Godownno", "Godownname", "Godown", G_Con, "") = False Then

                SK_mySqlRpCr = "Select Godownname As Godown From Godown Order By Godownname"

                Call Sk_Selectionwindow(Text41, SK_mySqlRpCr, "GODOWN LIST", G_Con, Command4, 0)
                Call SK_Strvalidate(Text41, Text72, "Godownno", "Godownname", "Godown", G_Con, "")

            Else
                Call KeyF(eventArgs)
            End If

        End If

        SK_mySqlRpCr = vbNullString
    End Sub


    Private Sub Text41_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text41.Leave
        On Error Resume Next

        Text41.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10


    End Sub


    ''' <summary>
    ''' Same rule as Text40: an unknown godown name blocks leaving the field.
    ''' </summary>
    Private Sub Text41_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Merging Of Two Field
        'Here We Merge Two Field and Validate it Against itsTable

        On Error Resume Next

        If SK_Strvalidate(Text41, Text72, "Godownno", "Godownname", "Godown", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel

    End Sub
#End Region

#Region "Text42" 'Add(Cst)
    ''' <summary>
    ''' Numeric percentage field: highlighted on Enter, restricted through KeyF, and formatted to
    ''' two decimals on Leave.
    ''' </summary>
    Private Sub Text42_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text42.Enter
        'Cst Percentage

        On Error Resume Next

        Text42.SelectAll() 'seleCt all

        Text42.BackColor = System.Drawing.Color.Lime 'hilite back color

    End Sub

    Private Sub Text42_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text42.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text53.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command10.Focus()
        End If

    End Sub

    Private Sub Text42_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text42.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        Call KeyF(eventArgs) 'restrict keystroke
    End Sub

    Private Sub Text42_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text42.Leave
        On Error Resume Next

        Text42.BackColor = System.Drawing.Color.White 'normal back color
        ' Same formatting as Text4, so an empty box ends up showing "0.00".
        Text42.Text = Format(Val(Text42.Text), "########0.00")
    End Sub
#End Region 

#Region "Text43"
    'REPLACE IN
    Private Sub Text43_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text43.DoubleClick

        ' The list offered depends on ChKCompSuppRplin: checked gives the purchase-return set,
        ' unchecked the sale-return set; the other three choices are shared.
        On Error Resume Next

        Dim Sk_MySelcct As String = String.Empty

        If ChKCompSuppRplin.Checked = True Then
            Sk_MySelcct = "PURCHASE RETURN,EXPIRED,BREAKAGE,PRICE DIFF"
        Else
            Sk_MySelcct = "SALE RETURN,EXPIRED,BREAKAGE,PRICE DIFF"
        End If

        ' Sk_SelectionwindowTx takes the choices as one comma-separated string rather than a SQL
        ' query, with Text38 as its last argument.
        Call Sk_SelectionwindowTx(Text43, Sk_MySelcct, "STATUS LIST", Text38)

        Sk_MySelcct = vbNullString
    End Sub
    Private Sub Text43_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text43.Enter
        On Error Resume Next

        Text43.SelectAll() 'seleCt all

        ' Entering the status field always clears Check8.
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Text43_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next

        ' Ctrl+A, or F9 without Shift, jumps into the grid at row 1, column 0 when the grid has at
        ' least one row after row 0, and colours that cell; this runs before Keyb sees the key.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And eventArgs.Shift = False) Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0

                MSHFlexGrid1.Focus()
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10
            End If
        End If

        Call Keyb(eventArgs)

        ' Escape sends focus to Text15, while PageUp and PageDown go to Text30 and Command4.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text15.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text30.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If

    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next

        Dim Sk_MySelcct As String = String.Empty

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        ' On Enter, the validator matches the list shown: SK_ReplPurReturnTypeValidate when
        ' ChKCompSuppRplin is checked, SK_ReplTypeValidate otherwise; blank or invalid text
        ' reopens the list, valid text passes Enter to KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            If ChKCompSuppRplin.Checked = True Then
                If (Text43.Text.Trim = "" Or SK_ReplPurReturnTypeValidate(Text43) = False) Then
                    Sk_MySelcct = "PURCHASE RETURN,EXPIRED,BREAKAGE,PRICE DIFF"

                    Call Sk_SelectionwindowTx(Text43, Sk_MySelcct, "STATUS LIST", Text38)

                Else
                    Call KeyF(eventArgs)
                End If
            Else
                If (Text43.Text.Trim = "" Or SK_ReplTypeValidate(Text43) = False) Then
                    Sk_MySelcct = "SALE RETURN,EXPIRED,BREAKAGE,PRICE DIFF"

                    Call Sk_SelectionwindowTx(Text43, Sk_MySelcct, "STATUS LIST", Text38)

                Else
                    Call KeyF(eventArgs)
                End If
            End If
        End If

        Sk_MySelcct = vbNullString
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text43.Leave
        On Error Resume Next

        Text43.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Merging Of Two Field
        'Here We Merge Two Field and Validate it Against itsTable

        On Error Resume Next

        ' Uses the same checkbox-driven choice of validator as KeyPress, so toggling
        ' ChKCompSuppRplin changes which status words are accepted.
        If ChKCompSuppRplin.Checked = True Then
            If SK_ReplPurReturnTypeValidate(Text43) = False Then
                Cancel = True
            End If
        Else
            If SK_ReplTypeValidate(Text43) = False Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
#End Region 

#Region "Text44" 'CForm Disc.
    ''' <summary>
    ''' Percentage field with the same enter, navigate and format-on-leave behaviour as Text42.
    ''' </summary>
    Private Sub Text44_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text44.Enter
        'C form per%

        On Error Resume Next

        Text44.SelectAll() 'seleCt all

        Text44.BackColor = System.Drawing.Color.Lime 'hilite back color

    End Sub

    Private Sub Text44_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text44.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text53.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command10.Focus()
        End If

    End Sub

    Private Sub Text44_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text44.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text44_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text44.Leave
        On Error Resume Next

        Text44.BackColor = System.Drawing.Color.White 'normal back color
        ' A cleared field becomes "0.00" here, so later reads of Text44 always see a number.
        Text44.Text = Format(Val(Text44.Text), "########0.00")
    End Sub

#End Region 

#Region "Text45" 'DISC. PER.

    ''' <summary>
    ''' Discount percentage; PageUp and PageDown go to Text53 and Command10 like the other fields in
    ''' this group.
    ''' </summary>
    Private Sub Text45_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text45.Enter
        On Error Resume Next

        Text45.SelectAll() 'seleCt all

        Text45.BackColor = System.Drawing.Color.Lime 'hilite back color

    End Sub

    Private Sub Text45_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text45.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text53.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command10.Focus()
        End If

    End Sub

    Private Sub Text45_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text45.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        Call KeyF(eventArgs)

    End Sub

    Private Sub Text45_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text45.Leave
        On Error Resume Next

        Text45.BackColor = System.Drawing.Color.White 'normal back color
        ' "7" becomes "7.00"; text with a leading number keeps only that number, so "5%" becomes
        ' "5.00".
        Text45.Text = Format(Val(Text45.Text), "########0.00")

    End Sub
#End Region 

#Region "Text46" 'Tax
    ''' <summary>
    ''' Every edit of the tax name recalculates through SK_RplOutProdTotal, and a blank name puts
    ''' Command17 in the tab order; unlike the godown fields, TextBox2 is not reset here.
    ''' </summary>
    Private Sub Text46_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text46.TextChanged

        On Error Resume Next

        If Text46.Text.Trim = "" Then
            Command17.TabStop = True
        Else
            Command17.TabStop = False
        End If

        Call SK_RplOutProdTotal(Me)


    End Sub
    ''' <summary>
    ''' Lists distinct tax names whose ApplicableFor is 1, then validates the pick so the matching
    ''' Sno goes into TextBox2; the list call is given Text45.
    ''' </summary>
    Private Sub Text46_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text46.DoubleClick
        On Error Resume Next

        Dim SK_mySqlRpCrn As String = String.Empty

        SK_mySqlRpCrn = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"

        Call Sk_Selectionwindow(Text46, SK_mySqlRpCrn, "TAX PLAN LIST", G_Con, Text45, 0)
        Call SK_Strvalidate(Text46, TextBox2, "Sno", "taxName", "taxplan", G_Con, "")
        SK_mySqlRpCrn = vbNullString

    End Sub

    Private Sub Text46_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text46.Enter
        On Error Resume Next

        Dim SK_mysU As String = String.Empty

        Text46.SelectAll() 'seleCt all
        If SK_mysU <> vbNullString Then 'display
            Text46.Text = SK_mysU 'contents
        End If

        SK_mysU = ""

    End Sub

    Private Sub Text46_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text46.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text53.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command10.Focus()
        End If

    End Sub

    Private Sub Text46_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text46.KeyPress
        On Error Resume Next

        Dim SK_mySqlRpCrn As String = String.Empty

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Both operands of Or run, so the tax validation fills or clears TextBox2 even for
            ' blank text before the list opens.
            If Text46.Text.Trim = "" Or SK_Strvalidate(Text46, TextBox2, "Sno", "taxName", "taxplan", G_Con, "") = False Then

                SK_mySqlRpCrn = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"

                Call Sk_Selectionwindow(Text46, SK_mySqlRpCrn, "TAX PLAN LIST", G_Con, Text45, 0)
                Call SK_Strvalidate(Text46, TextBox2, "Sno", "taxName", "taxplan", G_Con, "")

            Else
                Call KeyF(eventArgs)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Recalculates the totals again on leaving, after the final tax name and TextBox2 code are in
    ''' place.
    ''' </summary>
    Private Sub Text46_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text46.Leave
        On Error Resume Next

        Text46.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF) 'Medium 10

        Call SK_RplOutProdTotal(Me)

    End Sub
#End Region 

#Region "Text47" 'Total Rupees

	
	''' <summary>
	''' Selects and highlights the total field on entry.
	''' </summary>
	Private Sub Text47_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text47.Enter
		On Error Resume Next
		
        Text47.SelectAll() 'seleCt all

        Text47.BackColor = System.Drawing.Color.Lime 'hilite back color

	End Sub
#End Region 
	
End Class
