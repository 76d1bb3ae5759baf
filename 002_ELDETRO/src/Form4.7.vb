' Handles entry for Form4's batch, rate, quantity and date text boxes. Each box turns lime on
' entry, passes keys to the shared Keyb and KeyF routines, and checks its value in Validating,
' where setting Cancel keeps focus on a rejected value. Leaving the batch box fills any empty MRP
' and rate boxes, first from the stock table and, if it has no rows for the product, from the
' Mytable8 index. The quantity box can open a size grid built from SizeMaster or the multi-unit
' panel. Every handler runs under On Error Resume Next, so a failing step is skipped and the rest
' of the handler still runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DateFormatDll
Partial Friend Class Form4
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' A blank mask, as judged by IsMaskDateBlank, is accepted, and any other non-date text cancels
	''' and keeps focus. A real date must still pass pms.DateCheck, where a result of 1 cancels. The
	''' text is rewritten by pms.DateFormat even when that check cancels.
	''' </summary>
	Private Sub Text102_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text102.Validating
		On Error Resume Next
		Dim dc As Integer
		Dim cancel As Boolean
		If Not IsDate(Text102.Text) Then
			cancel = IsMaskDateBlank(Text102)
			If Not cancel Then
				eventArgs.Cancel = True
				Me.ActiveControl.Focus()
			End If
			Exit Sub
		End If
		dc = pms.DateCheck(Text102)
		If dc = 1 Then
			eventArgs.Cancel = True
		End If
		Text102.Text = pms.DateFormat(Text102)
		dc = 0
		cancel = False
	End Sub
	
	''' <summary>
	''' Lime marks the box being edited, and the Leave handler puts white back. SelectAll lets new
	''' typing replace the old value.
	''' </summary>
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.BackColor = System.Drawing.Color.Lime
		Text11.SelectAll()
	End Sub
	
	''' <summary>
	''' Keyb is the shared KeyDown routine that most boxes on this form call.
	''' </summary>
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
        Keyb(eventArgs)
	End Sub
	
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error Resume Next
        KeyF(eventArgs)
	End Sub
	
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		Text11.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' A blank box passes. Only non-blank text that IsNumeric rejects cancels, so "12a" cannot be
	''' left behind, but an empty box can.
	''' </summary>
	Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
		On Error Resume Next
		If Not IsNumeric(Text11.Text) Then
			If Text11.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
		On Error Resume Next
		Text12.BackColor = System.Drawing.Color.Lime
		Text12.SelectAll()
	End Sub
	
	Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
		On Error Resume Next
        ' VB applies Not before And, and And before Or, so this reads as (F9 without Shift) or
        ' (Ctrl+A). Either one jumps to the first cell of DataGridView1.
        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Or eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
			DataGridView1.Focus()
			DataGridView1.Rows(0).Cells(0).Selected = True
		End If
		' Escape goes to the grid when it has rows, and to Command2 otherwise.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If DataGridView1.Rows.Count > 0 Then
				DataGridView1.Focus()
				DataGridView1.Rows(0).Cells(0).Selected = True
			Else
				Command2.Focus()
			End If
		End If
		' The Up arrow sends Shift+Tab, which moves focus to the previous control in tab order.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
	End Sub
	
	Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
		On Error Resume Next
        ' Enter is turned into Tab, so the user moves through the boxes with Enter.
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        Dim KeyAscii As Integer
        If Asc(eventArgs.KeyChar) = 32 Then
			KeyAscii = 0
		End If
        ' Lower-case a to z (codes 97 to 122) are upper-cased in place, so typing "b12x" shows
        ' "B12X".
        If (Asc(eventArgs.KeyChar) >= 97) And (Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
		If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	
	''' <summary>
	''' Fills the MRP and rate boxes from stored stock data once a batch has been typed and no MRP
	''' is set yet.
	''' </summary>
	Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
		Dim RsLoc As DAO.Recordset
		On Error Resume Next
        Dim str, tpartyid, tbatchno As String
		Dim decmrp, decprate, dectrate, decsrate, decirate As Double
		Dim PnoLoc As Integer
		str = String.Empty
		tpartyid = String.Empty
		decmrp = 0
		decprate = 0
		dectrate = 0
		decsrate = 0
		decirate = 0
		PnoLoc = 0
		Text12.BackColor = System.Drawing.Color.White
		' Under Menu4 501 a party id in Text2 is required, and focus goes back there when it is
		' blank. In that mode PnoLoc stays 0, so the lookup below does not run. Under Menu4 502
		' the product number comes from Text7.
		If pms.Menu4 = 501 Then
			tpartyid = Trim(Text2.Text)
			If tpartyid = "" Then
				Text2.Focus()
				Exit Sub
			End If
        ElseIf pms.Menu4 = 502 Then
            PnoLoc = CInt(Val(Text7.Text))
        End If
        tbatchno = Text12.Text.Trim
        Dim btchcnt As Integer
        btchcnt = tbatchno.Length
        ' A blank batch gives nothing to look up. A positive MRP already in Text23 means the rates
        ' are in place, so they are not overwritten.
        If btchcnt = 0 Then
            Exit Sub
        End If
        Dim rate As Double
        rate = Val(Text23.Text)
        If rate > 0 Then
            Exit Sub
        End If
        If PnoLoc > 0 Then
            ' The product's stock rows come with the highest pno2 first. The loop takes the first
            ' row whose mrp is above zero. For example, rows with pno2 7 (mrp 0) and pno2 6 (mrp
            ' 120) take their rates from row 6.
            str = "select mrp,purchaserate,traderate,salerate,instrate from stock where pno1 = " & CStr(PnoLoc).Trim & " order by pno2 desc"
            RsLoc = Db.OpenRecordset(str, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If RsLoc.RecordCount > 0 Then
                RsLoc.MoveFirst()
                Do Until RsLoc.EOF = True
                    Dim strMRP As String = String.Empty
                    strMRP = IIf(IsDBNull(RsLoc.Fields("mrp").Value) = True, "", RsLoc.Fields("mrp").Value)
                    If CDbl(strMRP) > 0 Then
                        decmrp = Val(RsLoc.Fields("mrp").Value.ToString)
                        decprate = Val(RsLoc.Fields("purchaserate").Value.ToString)
                        dectrate = Val(RsLoc.Fields("traderate").Value.ToString)
                        decsrate = Val(RsLoc.Fields("salerate").Value.ToString)
                        decirate = Val(RsLoc.Fields("instrate").Value.ToString)
                        Exit Do
                    End If
                    RsLoc.MoveNext()
                    strMRP = Nothing
                Loop
            Else
                ' With no stock rows for the product, its rates are read through the product1
                ' index of Mytable8 instead.
                Mytable8.Index = "product1"
                Mytable8.Seek("=", PnoLoc)
                decmrp = Val(Mytable8.Fields("mrp").Value.ToString)
                decprate = Val(Mytable8.Fields("purchaserate").Value.ToString)
                dectrate = Val(Mytable8.Fields("traderate").Value.ToString)
                decsrate = Val(Mytable8.Fields("salerate").Value.ToString)
                decirate = Val(Mytable8.Fields("instrate").Value.ToString)
            End If

            ' Each box is filled only while it reads 0, so a value the user typed is kept. For
            ' example, a blank Text23 and an mrp of 125.5 give "125.50".
            If Val(Text23.Text) = 0 Then
                Text23.Text = Format(decmrp, "########0.00")
            End If
            If Val(Text20.Text) = 0 Then
                Text20.Text = pms.DecimalUpto24Num(decprate)
            End If
            If Val(Text28.Text) = 0 Then
                Text28.Text = pms.DecimalUpto24Num(dectrate)
            End If
            If Val(Text21.Text) = 0 Then
                Text21.Text = pms.DecimalUpto24Num(decsrate)
            End If
            If Val(Text26.Text) = 0 Then
                Text26.Text = pms.DecimalUpto24Num(decirate)
            End If
        End If
        RsLoc = Nothing
	End Sub
	
	''' <summary>
	''' Rejects a batch that is already listed in List2 by comparing the trimmed text with every
	''' item. The scan runs to the end even after a match, and the message is shown once.
	''' </summary>
	Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
		On Error Resume Next
		Dim K As Integer
		Dim dupflg As Integer
		dupflg = 0
		For K = 0 To List2.Items.Count - 1
			If Text12.Text.Trim = List2.Items(K) Then
				dupflg = 1
			End If
		Next 
		If dupflg > 0 Then
			MsgBox("Duplicate Batch")
			eventArgs.Cancel = True
			Exit Sub
		End If
		K = 0
		dupflg = 0
		Exit Sub
	End Sub
	
	Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
		On Error Resume Next
		Text13.BackColor = System.Drawing.Color.Lime
		Text13.SelectAll()
	End Sub
	
	Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
		On Error Resume Next
		Dim t As Integer
		Dim decdisc, dectp As String
		decdisc = String.Empty
		dectp = String.Empty
        Call Keyb(eventArgs)
        ' Keyb runs first. Then Space without Shift, or Ctrl+E, replaces an entry containing "+"
        ' with the value MultiDisc returns. The pattern gives one to four decimals, so 12.5 shows
        ' "12.5" and 7 shows "7.0".
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Space And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control) Then
            ' InStr is 1-based, so any result above 0 means a "+" is present.
            t = InStr(Me.ActiveControl.Text, "+")
            If t > 0 Then
                dectp = Text13.Text.Trim
                decdisc = dectp
                Text13.Text = Format(MultiDisc(dectp), "#######0.0###")
            End If
        End If
		decdisc = Nothing
		dectp = Nothing
		t = 0
	End Sub
	
	Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
		On Error Resume Next
        KeyF(eventArgs)
	End Sub
	
	Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
		On Error Resume Next
		Text13.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' A blank box passes. A number must lie between -100 and 100 inclusive. An accepted number is
	''' rewritten with two or three decimals, so 5 becomes "5.00" and 7.125 stays "7.125".
	''' </summary>
	Private Sub Text13_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text13.Validating
		On Error Resume Next
		If Not IsNumeric(Text13.Text) Then
			If Text13.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text13.Text) > 100 Then
				eventArgs.Cancel = True
			ElseIf Val(Text13.Text) < - 100 Then 
				eventArgs.Cancel = True
			Else
				Text13.Text = Format(Val(Text13.Text), "########0.00#")
			End If
		End If
	End Sub
	
	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		On Error Resume Next
		Text14.BackColor = System.Drawing.Color.Lime
		Text14.SelectAll()
	End Sub
	
	Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
		On Error Resume Next
        Call Keyb(eventArgs)
	End Sub
	
	Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
		On Error Resume Next
        Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
		On Error Resume Next
		Text14.BackColor = System.Drawing.Color.White
		' This only shows a message. Leaving is not blocked, and a rate above the MRP in Text9 is
		' kept.
		If Val(Text14.Text) > Val(Text9.Text) Then
			MsgBox("Inst. Rate Should Not Be Greater Than MRP")
		End If
	End Sub
	
	''' <summary>
	''' A blank box passes. Non-numeric or negative text cancels, and an accepted value is
	''' reformatted by pms.DecimalUpto24.
	''' </summary>
	Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
		On Error Resume Next
		If Not IsNumeric(Text14.Text) Then
			If Text14.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text14.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text14.Text = pms.DecimalUpto24(Text14)
			End If
		End If
	End Sub
	
	Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
		On Error Resume Next
		Text15.BackColor = System.Drawing.Color.Lime
        Text15.SelectAll()
        ' For sector 5, or when useMultiUnit is 1, entering the quantity box opens the multi-unit
        ' panel at once.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim strFocus As String = String.Empty

            ' The panel is told which box gets focus next: Text27 when it is visible, otherwise
            ' the batch box Text12.
            If Text27.Visible = True Then
                strFocus = Text27.Name
            Else
                strFocus = Text12.Name
            End If

            ' The pack text is built from the numbers in Text5 and Text6, so "10" and "2" give
            ' "10X2". Text that is not a number counts as 0 through Val.
            Dim strMUnitProduct As String = Val(Text5.Text) & "X" & Val(Text6.Text)
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            objMultiUnit.dmLoadMultiUnitPanelForRetail(Text15, txtStripBoxLocation, PmsUCMultiUnit1, CInt(txtUnitNo.Text), Text7.Text, Text12.Text.Trim, dtMUnitPUR, False, strMUnitProduct, Text24.Name, strFocus, Text15.Name, "Q", txtCompany)
        End If
	End Sub
	
	Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
		On Error Resume Next
        Dim objCpack As Object
        Dim decused As Integer
        Dim recqty As Integer
        Dim TstrLoc As String
        TstrLoc = String.Empty
		Call Keyb(eventArgs)
        Dim RsLoc As DAO.Recordset
        ' D without Ctrl calls SKP_ReturnCpack_Prod for the product in Text7. The KeyPress handler
        ' drops the typed D, so the letter never lands in the box.
        If Not eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            objCpack = SKP_ReturnCpack_Prod(Me, Val(Text7.Text), Text15)
        End If
		' Space opens a size grid. Row 0 lists the SizeMaster sizes from column 1 onward, row 2
		' column 0 holds the batch, and entry starts at row 2 column 1.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then
            TstrLoc = "select SizeMaster.* from SizeMaster"
            RsLoc = Db.OpenRecordset(TstrLoc, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If RsLoc.RecordCount > 0 Then
                ' A DAO dynaset's RecordCount counts only the rows visited so far, so MoveLast is
                ' needed before it holds the full count. MoveFirst below then rewinds for the fill
                ' loop.
                RsLoc.MoveLast()
            End If
            recqty = RsLoc.RecordCount
            Dim Icol, Irows As Integer
            Irows = 3
            ' Three rows with two fixed rows and one fixed column leave row 2 as the only row the
            ' user can edit.
            DGrid.Rows = Irows
            DGrid.FixedRows = 2
            DGrid.FixedCols = 1
            RsLoc.MoveFirst()
            Irows = 0
            Icol = 1
            Do Until RsLoc.EOF = True
                DGrid.TextMatrix(Irows, Icol) = RsLoc.Fields("size").Value
                Icol = Icol + 1
                RsLoc.MoveNext()
            Loop
            If pms.Menu4 = 501 Then
                decused = CInt(Val(Text7.Text))
            ElseIf pms.Menu4 = 502 Then
                decused = CInt(Val(Text7.Text))
            End If
            DFrame2.Visible = True
            DGrid.Row = 2
            DGrid.Col = 1
            DGrid.TextMatrix(2, 0) = Text12.Text.Trim
            DGrid.Focus()
        End If
        ' M opens the same multi-unit panel that the Enter handler opens, but always names Text27
        ' as the next box to focus.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim strMUnitProduct As String = Val(Text5.Text) & "X" & Val(Text6.Text)
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            objMultiUnit.dmLoadMultiUnitPanelForRetail(Text15, txtStripBoxLocation, PmsUCMultiUnit1, CInt(txtUnitNo.Text), Text7.Text, Text12.Text.Trim, dtMUnitPUR, False, strMUnitProduct, Text24.Name, Text27.Name, Text15.Name, "Q", txtCompany)
        End If
        objCpack = Nothing
        TstrLoc = Nothing
        RsLoc = Nothing
    End Sub
	
	Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
		On Error Resume Next
        ' Enter moves on like Tab. D and d become Chr(0), so the D shortcut handled in KeyDown
        ' puts no letter in the box.
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then
			eventArgs.KeyChar = Chr(0)
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	
	Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
		On Error Resume Next
		Text15.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' A blank box passes, and any non-numeric or negative text cancels the move.
	''' </summary>
	Private Sub Text15_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
		On Error Resume Next
		If Not IsNumeric(Text15.Text) Then
			If Text15.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text15.Text) < 0 Then
				eventArgs.Cancel = True
			End If
		End If
        If Not IsNumeric(Text15.Text) And Text15.Text <> "" Then
            eventArgs.Cancel = True
        End If
    End Sub
	
	Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
		On Error Resume Next
		Text16.SelectAll()
	End Sub
	
	Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
		On Error Resume Next
        Call Keyb(eventArgs)
	End Sub
	
	Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
		On Error Resume Next
        Call KeyF(eventArgs)
	End Sub
	
	''' <summary>
	''' Setting the selection length to 0 undoes the SelectAll from entry, so the text is not left
	''' highlighted.
	''' </summary>
	Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
		On Error Resume Next
		Text16.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' Uses the same date rule as Text102: a blank mask passes, an invalid non-blank date keeps
	''' focus, and pms.DateCheck returning 1 cancels.
	''' </summary>
	Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        Dim cancel As Boolean
		Dim dc As Integer
		On Error Resume Next
		If Not IsDate(Text16.Text) Then
			cancel = IsMaskDateBlank(Text16)
			If Not cancel Then
				eventArgs.Cancel = True
				Me.ActiveControl.Focus()
			End If
			Exit Sub
		End If
		dc = pms.DateCheck(Text16)
		If dc = 1 Then
			eventArgs.Cancel = True
		End If
		Text16.Text = pms.DateFormat(Text16)
		dc = 0
		cancel = False
	End Sub
	
	Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
		On Error Resume Next
		Text17.SelectAll()
	End Sub
	
	Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
		On Error Resume Next
        Call Keyb(eventArgs)
	End Sub
	
	Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
		On Error Resume Next
        KeyF(eventArgs)
	End Sub
	
	Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
		On Error Resume Next
		Text17.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' The same date rule applies here, with focus sent straight back to Text17 on an invalid
	''' non-blank date.
	''' </summary>
	Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        Dim cancel As Boolean
		Dim dc As Integer
		On Error Resume Next
		If Not IsDate(Text17.Text) Then
			cancel = IsMaskDateBlank(Text17)
			If Not cancel Then
				eventArgs.Cancel = True
				Text17.Focus()
			End If
			Exit Sub
		End If
		dc = pms.DateCheck(Text17)
		If dc = 1 Then
			eventArgs.Cancel = True
		End If
		Text16.Text = pms.DateFormat(Text17)
		cancel = False
		dc = 0
	End Sub
	
	Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
		On Error Resume Next
		Text18.SelectAll()
	End Sub
	
	Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
		On Error Resume Next
        Call Keyb(eventArgs)
	End Sub
	
	Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
		On Error Resume Next
        Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
		On Error Resume Next
		On Error Resume Next
		Text18.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' The same date rule applies, with focus returned to the active control when the date is
	''' invalid and not blank.
	''' </summary>
	Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        Dim cancel As Boolean
		Dim dc As Integer
		On Error Resume Next
		If Not IsDate(Text18.Text) Then
			cancel = IsMaskDateBlank(Text18)
			If Not cancel Then
				eventArgs.Cancel = True
				Me.ActiveControl.Focus()
			End If
			Exit Sub
		End If
		dc = pms.DateCheck(Text18)
		If dc = 1 Then
			eventArgs.Cancel = True
		End If
		Text19.Text = pms.DateFormat(Text18)
		dc = 0
		cancel = False
	End Sub
	
	Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
		On Error Resume Next
		Text19.SelectAll()
	End Sub
	
	Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
		On Error Resume Next
        Call Keyb(eventArgs)
	End Sub
	
	Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
		On Error Resume Next
        Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
		On Error Resume Next
		Text19.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' The same date rule applies, and focus goes straight back to Text19 on an invalid non-blank
	''' date.
	''' </summary>
	Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        Dim cancel As Boolean
		Dim dc As Integer
		On Error Resume Next
		If Not IsDate(Text19.Text) Then
			cancel = IsMaskDateBlank(Text19)
			If Not cancel Then
				eventArgs.Cancel = True
				Text19.Focus()
			End If
			Exit Sub
		End If
		dc = pms.DateCheck(Text19)
		If dc = 1 Then
			eventArgs.Cancel = True
		End If
		Text19.Text = pms.DateFormat(Text19)
	End Sub
	
    ''' <summary>
    ''' productSearch runs again on every change to Text2. Its Boolean result decides whether the
    ''' search panel is shown, and the label repeats the trimmed text.
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        pnlProductSearch.Visible = productSearch(Text2.Text, False)
        lblProductShow.Text = Text2.Text.Trim
    End Sub
End Class
