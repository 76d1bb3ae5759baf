' Fills the product part of a sample entry and guards its expiry date and form close. When focus
' leaves TextPrd, the product code in Text80 is looked up in Mytable8 on its "product1" index, and
' the discount, tax, pack and secondary-name controls are filled from that record and from the
' company record in Mytable3. Leave, Validated and LostFocus repeat nearly the same lookup, while
' Validating rejects codes in TextPrd.AccessibleDescription that have no match. TextChanged reads
' whatever record Mytable8 is currently on, so it depends on the last seek made by another
' handler. Closing releases entries tied to Text5 and this window handle, and then restores the
' drill-down stack.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsRmAppNet4V2
Partial Friend Class Form305
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Command9 turns red while it has focus and lime when focus leaves, through its Enter and
	''' Leave handlers below.
	''' </summary>
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Text30 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Label46 As System.Windows.Forms.Label
#End Region
	''' <summary>
	''' Reads the product code from Text80, not from TextPrd. Under On Error Resume Next a failing
	''' field read skips only that statement, so controls filled before it keep their new values.
	''' </summary>
	Private Sub TextPrd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave
		On Error Resume Next
		Dim Scode As Integer
		Dim P_Cl As String = String.Empty
        Dim SecName As String = String.Empty
		Dim Pname As String = String.Empty
		Dim Name As String = String.Empty
        Dim DisC As Double

		Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
		Label44.Text = ""
		Label46.Text = ""
        ' The discount is worked out before the empty-code check, but it is written to Text32 only
        ' when the seek below finds the product.
        DisC = DiscountMasterSample(Me)
        Name = Text80.Text

		' With an empty code the handler stops after clearing the labels, so the pms lookup at the
		' end is not reached either.
		If Name = "" Then
			Exit Sub
		End If

        Pname = Name

        Mytable8.Index = "product1"
        ' Val turns the code text into a number, so "0123" seeks 123 and non-numeric text seeks 0.
        Mytable8.Seek("=", Val(Pname))
        If Not Mytable8.NoMatch Then

            Text32.Text = Format(DisC, "#####0.00")

            ' Picks the tax text: sampletax is used when it is neither null nor blank after
            ' trimming, otherwise saletax. A sampletax of "  " trims to "" and so falls back to
            ' saletax.
            If Not IsDBNull(Mytable8.Fields("sampletax").Value) Then
                P_Cl = Mytable8.Fields("sampletax").Value.ToString.Trim()
                If P_Cl.Length = 0 Or IsDBNull(P_Cl) Then
                    Combo10.Text = Mytable8.Fields("saletax").Value
                Else
                    Combo10.Text = Mytable8.Fields("sampletax").Value
                End If
            Else
                Combo10.Text = Mytable8.Fields("saletax").Value
            End If
            ' Shows the pack as the two pack fields joined by " X ", for example "10 X 15".
            Text51.Text = Mytable8.Fields("pack1").Value.ToString.Trim() & " X " & Mytable8.Fields("pack2").Value.ToString.Trim()

            SecName = ""
            ' When the NonPharma parameter is above 0, Label61 shows only the company name.
            ' Otherwise it shows product name, company name and group joined by " + ", for example
            ' "A + B + C", or "A + C" when the company seek finds nothing.
            If GetParameterDataTable("NonPharma", False, 0) > 0 Then
                ' Mytable3 is sought with whatever index it already has, because no index is set
                ' here.
                Mytable3.Seek("=", Mytable8.Fields("company").Value)
                If Not Mytable3.NoMatch Then
                    Label60.Text = "Company"
                    SecName = Mytable3.Fields("pname").Value.ToString.Trim()
                Else
                    SecName = ""
                End If
            Else
                Label60.Text = "P. Name"
                SecName = Mytable8.Fields("pname").Value.ToString.Trim()
                Mytable3.Seek("=", Mytable8.Fields("company").Value)
                If Not Mytable3.NoMatch Then
                    SecName = SecName & " + " & Mytable3.Fields("pname").Value.ToString.Trim()
                End If
                SecName = SecName & " + " & Mytable8.Fields("groupname").Value.ToString.Trim()
            End If
            Label61.Text = SecName

        End If

        ' The returned value is not used further; only the call's work on TextPrd matters.
        Scode = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

		SecName = Nothing
		Scode = Nothing
		P_Cl = Nothing
		Pname = Nothing
		Name = Nothing
		DisC = Nothing
	End Sub
    ''' <summary>
    ''' Blank text is allowed through. Otherwise the code in AccessibleDescription must exist in
    ''' Mytable8, and setting Cancel keeps focus in TextPrd until it does.
    ''' </summary>
    Private Sub TextPrd_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        Dim Scode As Integer
        Dim Snoc As Integer
        Dim Stg As String = String.Empty

        Stg = TextPrd.Text.Trim
        If Stg = "" Then Exit Sub
        Scode = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        Mytable8.Index = "product1"
        ' An empty AccessibleDescription gives Val 0, so the seek is made for code 0.
        Snoc = Val(TextPrd.AccessibleDescription)
        Mytable8.Seek("=", Snoc)
        If Mytable8.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        Scode = Nothing
        Snoc = Nothing
        Stg = Nothing
    End Sub
    ''' <summary>
    ''' Each tick moves Command5 through red, then blue, then magenta, then back to red. White goes
    ''' to lime, and lime or any other colour goes to red. Colours are compared through ToOle so
    ''' that only their RGB values count, not how each Color value was created.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Randomize()
        If System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
            Command5.BackColor = System.Drawing.Color.Blue
        ElseIf System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue) Then
            Command5.BackColor = System.Drawing.Color.Magenta
        ElseIf System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) Then
            Command5.BackColor = System.Drawing.Color.Lime
        Else
            Command5.BackColor = System.Drawing.Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Same colour cycle as Timer1, applied to Command7.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        Randomize()
        If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
            Command7.BackColor = System.Drawing.Color.Blue
        ElseIf System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue) Then
            Command7.BackColor = System.Drawing.Color.Magenta
        ElseIf System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) Then
            Command7.BackColor = System.Drawing.Color.Lime
        Else
            Command7.BackColor = System.Drawing.Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Repeats the Leave lookup but does not touch Label60 or Label61.
    ''' </summary>
    Private Sub TextPrd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.Validated
        On Error Resume Next
        Dim Scode As Integer
		Dim P_Cl As String = String.Empty
		Dim Pname As String = String.Empty
		Dim Name As String = String.Empty
        Dim DisC As Double

        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        Label44.Text = ""
        Label46.Text = ""
        DisC = DiscountMasterSample(Me)
        Name = Text80.Text

        If Name = "" Then
            Exit Sub
        End If

        Pname = Name

        Mytable8.Index = "product1"
        Mytable8.Seek("=", Val(Pname))
        If Not Mytable8.NoMatch Then

            Text32.Text = Format(DisC, "#####0.00")

            If Not IsDBNull(Mytable8.Fields("sampletax").Value) Then
                P_Cl = Mytable8.Fields("sampletax").Value.ToString.Trim()
                If P_Cl.Length = 0 Or IsDBNull(P_Cl) Then
                    Combo10.Text = Mytable8.Fields("saletax").Value
                Else
                    Combo10.Text = Mytable8.Fields("sampletax").Value
                End If
            Else
                Combo10.Text = Mytable8.Fields("saletax").Value
            End If
            Text51.Text = Mytable8.Fields("pack1").Value.ToString.Trim() & " X " & Mytable8.Fields("pack2").Value.ToString.Trim()
        End If

        Scode = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        Scode = Nothing
        P_Cl = Nothing
        Pname = Nothing
        Name = Nothing
        DisC = Nothing
    End Sub
    Private Sub Command9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text6.GotFocus
        Text6.SelectAll()
    End Sub
    Private Sub Text30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text30.GotFocus
        On Error Resume Next
        Text30.SelectAll()
    End Sub
    Private Sub Text21_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text21.GotFocus
        On Error Resume Next
        Text21.SelectAll()
    End Sub
    ''' <summary>
    ''' WinForms raises Leave, Validating, Validated and then LostFocus, so a single focus change
    ''' can run this product lookup up to three times.
    ''' </summary>
    Private Sub TextPrd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.LostFocus
        On Error Resume Next
        Dim Scode As Integer
		Dim P_Cl As String = String.Empty
		Dim Pname As String = String.Empty
		Dim Name As String = String.Empty
        Dim DisC As Double

		Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
		Label44.Text = ""
		Label46.Text = ""
        DisC = DiscountMasterSample(Me)
        Name = Text80.Text

		If Name = "" Then
			Exit Sub
		End If
		Pname = Name

		Mytable8.Index = "product1"
		Mytable8.Seek("=", Val(Pname))
		If Not Mytable8.NoMatch Then

			Text32.Text = Format(DisC, "#####0.00")

			If Not IsDBNull(Mytable8.Fields("sampletax").Value) Then
				P_Cl = Mytable8.Fields("sampletax").Value.ToString.Trim()
				If P_Cl.Length = 0 Or IsDBNull(P_Cl) Then
					Combo10.Text = Mytable8.Fields("saletax").Value
				Else
					Combo10.Text = Mytable8.Fields("sampletax").Value
				End If
			Else
				Combo10.Text = Mytable8.Fields("saletax").Value
			End If
			Text51.Text = Mytable8.Fields("pack1").Value.ToString.Trim() & " X " & Mytable8.Fields("pack2").Value.ToString.Trim()
		End If

		Scode = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

		Scode = Nothing
		P_Cl = Nothing
		Pname = Nothing
		Name = Nothing
		DisC = Nothing
	End Sub
    ''' <summary>
    ''' If Text5 holds a value, the sample entries for it are rejected with this window's handle.
    ''' SK_CheckMultiStrSnoDAO then runs whether or not Text5 is empty.
    ''' </summary>
    Private Sub Form305_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        If Text5.Text.Trim.Length > 0 Then
            pmsessgballSample.JK_RejectAll(Text5.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
        End If

        SK_CheckMultiStrSnoDAO(Text5, Text91, "invno", "", "sample", Db, Me.Handle.ToInt32)

        ' In drill-down mode, a pending stack change is uploaded and its flag cleared. Otherwise
        ' the stack counter is lowered first, and the form stored at the new position is brought
        ' forward and maximised.
        If drildownvar = True Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            ElseIf drildownvar = True Then
                DispStack = DispStack - 1
                Dim chkform As Form
                chkform = DispRecord(DispStack, 1)
                chkform.BringToFront()
                chkform.WindowState = System.Windows.Forms.FormWindowState.Maximized
                chkvar = True
            End If
        End If

        ' Clears shared fields so the next form to use them does not start from this form's
        ' values.
        P_PrdCount = Nothing
        less = Nothing
        L = Nothing
        KCount = Nothing
        P_Cl = Nothing

        GC.Collect()
    End Sub
    ''' <summary>
    ''' Mytable8 is not sought here, so the secondary name comes from whichever product the last
    ''' seek left current. The grouping matches the NonPharma rule in TextPrd_Leave.
    ''' </summary>
    Private Sub TextPrd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        Dim PnameForPnoNPharma As String = String.Empty
		Dim SecName As String = String.Empty

		SecName = ""
        PnameForPnoNPharma = ""


        If GetParameterDataTable("NonPharma", False, 0) > 0 Then
            Mytable3.Seek("=", Mytable8.Fields("company").Value)
            If Not Mytable3.NoMatch Then
                Label60.Text = "Company"
                SecName = Mytable3.Fields("pname").Value.ToString.Trim()
            Else
                SecName = ""
            End If
        Else
            Label60.Text = "P. Name"
            SecName = Mytable8.Fields("pname").Value.ToString.Trim()
            Mytable3.Seek("=", Mytable8.Fields("company").Value)
            If Not Mytable3.NoMatch Then
                SecName = SecName & " + " & Mytable3.Fields("pname").Value.ToString.Trim()
            End If
            SecName = SecName & " + " & Mytable8.Fields("groupname").Value.ToString.Trim()
        End If
        Label61.Text = SecName


        ' Emptied text overrides the labels set just above and also clears the quantity.
        If TextPrd.Text = "" Then
            TxtQty.Text = ""
            Label60.Text = "Company"
            Label61.Text = ""
        End If

        PnameForPnoNPharma = Nothing
        SecName = Nothing
    End Sub
    ''' <summary>
    ''' Reformats the expiry as dd/MM/yyyy or MM/yyyy depending on UseDateInDMY. If CDate fails, the
    ''' error is skipped and the IsDate check exits.
    ''' </summary>
    Private Sub Text21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Dim MyAns As MsgBoxResult
        Text21.BackColor = System.Drawing.Color.White

        Text21.Text = Format(CDate(Text21.Text), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
        If Not IsDate(Text21.Text) Then GoTo EventExitSub

        ' The comparison is with Now, which includes the time of day, so an expiry of today
        ' (midnight) already counts as past and gives the message.
        If CDate(Text21.Text) < Now Then
            Text21.Focus()
            MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
            GoTo EventExitSub
        End If

        ' A near-expiry warning appears when the date falls within nearexpirydays of today. With
        ' 30, for example, any expiry 30 days from today or sooner prompts. When defaultmboxcancel
        ' is set, Cancel becomes the default button.
        If CDate(Text21.Text) <= Today.AddDays(Val(Mytable328.Fields("nearexpirydays").Value.ToString)) Then
            If Mytable328.Fields("defaultmboxcancel").Value = True Then
                MyAns = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
            Else
                MyAns = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
            End If
            ' Cancel sends focus back to Text21, while OK accepts the date.
            If MyAns = vbCancel Then
                Text21.Focus() : Exit Sub
            End If
        End If
EventExitSub:
        MyAns = Nothing
    End Sub
    ''' <summary>
    ''' When another screen has left a new product name, it is copied into TextPrd, its
    ''' AccessibleDescription and Text80, and then validated against the product table.
    ''' </summary>
    Private Sub TextPrd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.GotFocus
        On Error Resume Next
        TextPrd.SelectAll()
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Text = NewProductNameFromMasterCalling
            TextPrd.AccessibleDescription = NewProductCodeFromMasterCalling
            Text80.Text = NewProductCodeFromMasterCalling
            ' Clearing the pending values makes them apply only on the next focus.
            NewProductNameFromMasterCalling = ""
            NewProductCodeFromMasterCalling = 0
            Call SK_Strvalidate(TextPrd, Text80, "pno1", "pname", "product", G_Con, "")
        End If
    End Sub
    ''' <summary>
    ''' Opens the tax list whenever the combo gets focus or is clicked.
    ''' </summary>
    Private Sub Combo10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo10.GotFocus
        On Error Resume Next
        Combo10.DroppedDown = True
    End Sub
    Private Sub Combo10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo10.Click
        On Error Resume Next
        Combo10.DroppedDown = True
    End Sub
End Class
