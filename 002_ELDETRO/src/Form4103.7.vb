' Handles the field-level events of a replacement-out entry form: it highlights fields on focus,
' filters keystrokes, validates date, rate and record-number fields, and reloads a saved record
' when the record number changes. Text5 holds that record number, and changing it runs the
' number-reservation calls, clears the form and reads it again. Validating handlers check the
' shared isFormClosing flag first, and some handlers branch on Command2's caption to tell a new
' entry from a modification. Two timers cycle the colours of Command5 and Command7. Nearly every
' handler runs under On Error Resume Next, so a failing statement is skipped and the rest of the
' handler still runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsRmAppNet4V2.PmsRmApp
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Its back colour is cycled by Timer1_Tick.
    ''' </summary>
    Public WithEvents Command5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Its back colour is cycled by Timer2_Tick.
    ''' </summary>
    Public WithEvents Command7 As System.Windows.Forms.Button

    ''' <summary>
    ''' Date field check: a masked-blank date is allowed, an unparsable date is rejected, and a
    ''' parsable one is checked by DateCheck and then reformatted.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim valdate As String = String.Empty
        Dim mm As Integer
        Dim Blank As Boolean

        ' The check is skipped while the form closes, so an invalid date cannot keep the form
        ' open.
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        ' The masked text is converted first so that IsDate and DateCheck see the converted form
        ' and not the raw mask.
        Text6.Text = Sk_MaskDateConversion(Text6.Text)

        valdate = VB.Format(Text6.Text, "")
        pms.SK_DateHolidayType(valdate)

        ' A date that does not parse is only rejected when the mask is not blank, so an untouched
        ' date field can be left.
        If IsDate(Text6.Text) = False Then
            Blank = DateFormatDll.Module1.IsMaskDateBlank(Text6)
            If Blank = False Then
                Cancel = True
                Text6.Focus()
            End If

        Else
            ' Only a DateCheck result of 1 rejects the date; any other value accepts it.
            mm = CInt(pms.DateCheck(Text6))
            If mm = 1 Then
                Cancel = True
            End If
            ' The text is reformatted even when the date was rejected.
            Text6.Text = pms.DateFormat(Text6)

        End If

        ' Cancel started as eventArgs.Cancel, so a cancel already set by an earlier handler is
        ' kept.
        eventArgs.Cancel = Cancel

        mm = Nothing
        Blank = Nothing
        valdate = Nothing
    End Sub

    ''' <summary>
    ''' Selects all the text and turns the field lime while it has focus; the Leave handler turns it
    ''' white again. Text5, Text8 and Text9 follow the same pattern.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next

        Text7.SelectionStart = 0
        Text7.SelectionLength = Len(Text7.Text)
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next

        ' Turns lower case into upper case by subtracting 32 from the code: "b" (98) becomes "B"
        ' (66).
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        ' An apostrophe is replaced with Chr(0) before the shared key handler sees it.
        If Asc(eventArgs.KeyChar) = Asc("'") Then
            eventArgs.KeyChar = Chr(0)
        End If

        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Asc and Chr use the ANSI code page, so the character is passed through that code page on
        ' the way out.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next

        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next

        Text8.SelectionStart = 0
        Text8.SelectionLength = Len(Text8.Text)
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' F12 or Space replaces the rate typed in Text8 with the rate without tax. The calculation
    ''' uses the tax plan in Combo10 and the surcharge in Text43.
    ''' </summary>
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Dim sc_party As String = String.Empty
        Dim prtitem As String = String.Empty
        Dim prate As Double
        Dim surch As Double
        ' Keyb runs for every key, before the F12/Space test.
        Call DateFormatDll.Module1.Keyb(eventArgs)
        'Rate without tax calculation
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then

            prtitem = Combo10.Text.Trim
            If prtitem = "" Then
                MsgBox("First Select The Tax Plan")
                Exit Sub
            End If
            sc_party = txtPrd.Text.Trim
            If sc_party = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If

            ' Val returns 0 for text that is not numeric, so such text, like zero or a negative
            ' rate, ends the handler at the next check.
            prate = Val(Text8.Text)
            surch = Val(Text43.Text)
            If prate <= 0 Then
                Exit Sub
            End If

            prate = Sk_RateWithoutTax_250310(prate, prtitem, surch)

            Text8.Text = pms.DecimalUpto24Num(prate)

        End If

        sc_party = Nothing
        prtitem = Nothing
        prate = Nothing
        surch = Nothing
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Ctrl+D (key code 68) lists earlier replacement-out lines for the selected party and product
    ''' in MSHFlexGrid1, newest invoice first.
    ''' </summary>
    Private Sub Text8_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyUp
        On Error Resume Next

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim rs As Recordset
        Dim Temp_Str, sc_party As String
        Dim pcode, xSalerate, pnocheck, k As Integer
        Dim mysql As String

        If (eventArgs.Control = True And KeyCode = 68) Then

            sc_party = txtParty.Text.Trim
            If sc_party = "" Then
                MsgBox("First Select The Party")
                Exit Sub
            End If

            ' Val turns non-numeric text into 0, so the query below always gets a number.
            ' Assigning the result to an Integer rounds any fraction.
            pcode = Val(txtPcode.Text)

            Temp_Str = txtPrd.Text.Trim
            If Temp_Str = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If

            pnocheck = Val(txtPno.Text)

            mysql = String.Empty

            ' Selects detail rows whose invoice belongs to a ReplaceOut header for this party code
            ' and whose pno1 equals the product number. Both values are Integers, so the text
            ' joined into the SQL is plain digits.
            mysql = "select ReplaceOutdetail.* from ReplaceOutdetail where (invno in (select ReplaceOut.invno from ReplaceOut where pcode =" & pcode.ToString.Trim & ") and pno1=" & pnocheck.ToString.Trim & ") order by invno desc"
            rs = pms.Db.OpenRecordset(mysql, RecordsetTypeEnum.dbOpenDynaset)

            k = 1
            ' Only a non-zero count is tested. A DAO dynaset's count may not be the full total
            ' before MoveLast, but it is above zero whenever any row exists.
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
            Else : Exit Sub
            End If

            ' Text8 is made read-only and the grid takes focus while the history is shown.
            Text8.ReadOnly = True
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.Focus()
            MSHFlexGrid1.Cols = 8
            ' The grid starts with a header row and one empty row, and each record adds a row
            ' before row k is filled. With 3 records, Rows ends at 5, rows 1 to 3 are filled and
            ' row 4 stays empty.
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 0
            MSHFlexGrid1.Text = "Inv No."

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 1
            MSHFlexGrid1.Text = "Inv Date"

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 2
            MSHFlexGrid1.Text = "Batch No."

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 3
            MSHFlexGrid1.Text = "Qty"

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 4
            MSHFlexGrid1.Text = "Free"

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 5
            MSHFlexGrid1.Text = "Rate"

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 6
            MSHFlexGrid1.Text = "Amount"

            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 7
            MSHFlexGrid1.Text = "Dis%"

            While rs.EOF = False

                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = k
                MSHFlexGrid1.Col = 0

                MSHFlexGrid1.Text = rs.Fields("invno").Value

                ' The invoice date comes from a Seek on Mytable4103 with whatever index is
                ' current; Text5_Validating sets that index to "sale1".
                pms.Mytable4103.Seek("=", rs.Fields("invno").Value)
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.Text = VB.Format(pms.Mytable4103.Fields("invdate").Value, "dd/MM/yyyy")

                MSHFlexGrid1.Col = 2
                ' Null batch, quantity and free-quantity values show as empty cells.
                If Not IsDBNull(rs.Fields("batchno").Value) Then
                    MSHFlexGrid1.Text = rs.Fields("batchno").Value
                Else
                    MSHFlexGrid1.Text = ""
                End If

                MSHFlexGrid1.Col = 3
                If Not IsDBNull(rs.Fields("quantity").Value) Then
                    MSHFlexGrid1.Text = rs.Fields("quantity").Value
                Else
                    MSHFlexGrid1.Text = ""
                End If

                MSHFlexGrid1.Col = 4
                If Not IsDBNull(rs.Fields("freequantity").Value) Then
                    MSHFlexGrid1.Text = rs.Fields("freequantity").Value
                Else
                    MSHFlexGrid1.Text = ""
                End If

                MSHFlexGrid1.Col = 5
                ' A null field gives an empty string from ToString, and Val turns that into 0, so
                ' nulls show as 0.00. The value 12.5 shows as 12.50.
                MSHFlexGrid1.Text = VB.Format(Val(rs.Fields("rate").Value.ToString), "########0.00")

                MSHFlexGrid1.Col = 6
                MSHFlexGrid1.Text = VB.Format(Val(rs.Fields("amount").Value.ToString), "########0.00")

                MSHFlexGrid1.Col = 7
                MSHFlexGrid1.Text = VB.Format(Val(rs.Fields("Discountper").Value.ToString), "########0.00")

                k = k + 1
                rs.MoveNext()
            End While
        End If
        k = Nothing
        rs = Nothing
        Temp_Str = Nothing
        sc_party = Nothing
        pcode = Nothing
        xSalerate = Nothing
        pnocheck = Nothing
    End Sub
    ''' <summary>
    ''' Totals are recalculated each time the rate field loses focus.
    ''' </summary>
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next

        Call ReplaceOutCalTotal(Me)
        Text8.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Shows the balloon tooltip for Ctrl+D on each mouse move over the rate field.
    ''' </summary>
    Private Sub Text8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text8.MouseMove
        On Error Resume Next
        Dim tooltip_txt As String = String.Empty

        tooltip_txt = "CTRL D For Last Rate For Party."

        Call mdlToolTip.ShowToolTip(Text8.Handle.ToInt32, tooltip_txt, "Replacement Out Entry", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)

        tooltip_txt = Nothing
    End Sub
    ''' <summary>
    ''' An empty rate is allowed, and a non-numeric or negative one is rejected. A zero or positive
    ''' rate is accepted and reformatted through DecimalUpto24.
    ''' </summary>
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next

        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim Cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text8.Text) = False Then
            If Text8.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        Else
            If Val(Text8.Text) < 0 Then
                Cancel = True
            Else
                Text8.Text = pms.DecimalUpto24(Text8)
            End If
        End If

        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next

        Text9.SelectionStart = 0
        Text9.SelectionLength = Len(Text9.Text)
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' KeyValidate runs before KeyF here, the reverse of the order in Text8_KeyPress.
    ''' </summary>
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next

        Text9.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Only non-numeric, non-empty text is rejected. Unlike Text8, a negative number is accepted
    ''' and the text is not reformatted.
    ''' </summary>
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next

        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim Cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text9.Text) = False Then
            If Text9.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Cycles red to blue to magenta to red. Any other colour, including magenta, goes to red,
    ''' while white goes to lime first. Colours are compared through ToOle because Color equality
    ''' also compares names, so a named colour and the same ARGB value would not match.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next

        Randomize()
        If ColorTranslator.ToOle(Command5.BackColor) = ColorTranslator.ToOle(Color.Red) Then
            Command5.BackColor = System.Drawing.Color.Blue
        ElseIf ColorTranslator.ToOle(Command5.BackColor) = ColorTranslator.ToOle(Color.Blue) Then
            Command5.BackColor = System.Drawing.Color.Magenta
        ElseIf ColorTranslator.ToOle(Command5.BackColor) = ColorTranslator.ToOle(Color.White) Then
            Command5.BackColor = System.Drawing.Color.Lime
        Else
            Command5.BackColor = System.Drawing.Color.Red
        End If
    End Sub
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next

        Randomize()
        If ColorTranslator.ToOle(Command7.BackColor) = ColorTranslator.ToOle(Color.Red) Then
            Command7.BackColor = System.Drawing.Color.Blue
        ElseIf ColorTranslator.ToOle(Command7.BackColor) = ColorTranslator.ToOle(Color.Blue) Then
            Command7.BackColor = System.Drawing.Color.Magenta
        ElseIf ColorTranslator.ToOle(Command7.BackColor) = ColorTranslator.ToOle(Color.White) Then
            Command7.BackColor = System.Drawing.Color.Lime
        Else
            Command7.BackColor = System.Drawing.Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Every edit of Text23 recalculates totals. This handler has no error trap, so an exception
    ''' from the total routine is not skipped here.
    ''' </summary>
    Private Sub Text23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text23.TextChanged
        Call ReplaceOutCalTotal(Me)
    End Sub

    ''' <summary>
    ''' A change of record number first calls JK_RejectAll with text5_1 when it is non-empty, then
    ''' runs the multi-number check and save for this window handle. After that the form is cleared
    ''' before the record is read, so fields from the previous record do not remain, and modify
    ''' rights are reset.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next

        Dim frmreplaceout_text5cnt As Integer
        If Command2.Text <> "&Modify" Then

        End If

        If text5_1.Text.Trim.Length > 0 Then
            Call pmsessgballReplaceout.JK_RejectAll(text5_1.Text, "REPLACEOUT", Me.Handle.ToInt32.ToString, 1, Text5)
        End If
        Call Sk_Mod_Req_Globalfunction.SK_CheckMultiIntSno(Text5, text5_1, "INVNO", "", "REPLACEOUT", pms.G_Con, Me.Handle.ToInt32.ToString)

        Call Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "INVNO", "REPLACEOUT", pms.G_Con, Me.Handle.ToInt32.ToString)

        ReplaceOutClear(Me)
        ReplaceOutEditRead(Me)
        Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)

        ' For sector 5 or when multi-unit is on, the quantity (List4) and free-quantity (List2)
        ' entries get strip-quantity text appended from the multi-unit data read for this record.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim cls As pmsClsMultiUnit_UC, sltStripQty As String
            Dim invno As Integer
            Dim prdno As Integer
            Dim qty As Double
            Dim freeQty As Double

            cls = New pmsClsMultiUnit_UC
            cls.dmReadMultiUnit(dtMUnitrplout, Text5.Text, 3501, 1, False)

            For frmreplaceout_text5cnt = 0 To List1.Items.Count - 1
                sltStripQty = String.Empty

                ' The lists are parallel, so the same index is selected in each, and their Text
                ' then gives the values of one row.
                List1.SelectedIndex = frmreplaceout_text5cnt
                listposition.SelectedIndex = frmreplaceout_text5cnt
                List3.SelectedIndex = frmreplaceout_text5cnt
                List4.SelectedIndex = frmreplaceout_text5cnt
                List2.SelectedIndex = frmreplaceout_text5cnt

                ' The invoice number is the text after the last space in the List1 entry: "ABC
                ' 123" gives index 3 + 1 = 4, so the number is 123. With no space, LastIndexOf
                ' gives -1 and the whole entry is used.
                common.mm = List1.Text.LastIndexOf(" ") + 1
                invno = Val(List1.Text.Substring(common.mm))
                prdno = listposition.Text
                qty = Val(List4.Text)
                freeQty = Val(List2.Text)

                sltStripQty = cls.getTabStripQtyInfo(dtMUnitrplout, invno, List3.Text, prdno, "Q")
                ' Removing and then inserting at the same index replaces the entry in place,
                ' keeping the rows aligned with the other lists. The numeric value (10, for
                ' example) is kept in front of the appended text.
                List4.Items.RemoveAt(frmreplaceout_text5cnt)
                List4.Items.Insert(frmreplaceout_text5cnt, qty & sltStripQty)

                sltStripQty = cls.getTabStripQtyInfo(dtMUnitrplout, invno, List3.Text, prdno, "F")
                List2.Items.RemoveAt(frmreplaceout_text5cnt)
                List2.Items.Insert(frmreplaceout_text5cnt, freeQty & sltStripQty)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Escape checks that the number can be created for this window through G_Con. If it cannot,
    ''' the user is told and focus goes back to Text5; otherwise the number is saved.
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Dim CompName As String = String.Empty

        CompName = My.Computer.Name

        If e.KeyCode = Windows.Forms.Keys.Escape Then
            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "INVNO", "", "REPLACEOUT", pms.G_Con, CompName, "", Me.Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) + "Reg No Reserved By " & CompName & " ???", 0 + 64)
                Text5.Focus()
                Exit Sub
            End If

            Call Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "INVNO", "REPLACEOUT", pms.G_Con, Me.Handle.ToInt32.ToString)
        End If
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next

        Text5.SelectionStart = 0
        Text5.SelectionLength = Len(Text5.Text)
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next

        ' Enter moves to the next field by sending Tab. Escape either clears the DrpCm flag or,
        ' when the flag is not set, jumps to txtParty.
        If Asc(eventArgs.KeyChar) = 13 Then
            Windows.Forms.SendKeys.Send("{tab}")
        ElseIf Asc(eventArgs.KeyChar) = 27 Then
            If DrpCm = True Then
                DrpCm = False
            Else
                txtParty.Focus()

            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next

        Text5.BackColor = System.Drawing.Color.White
        ' In the "&Accept" caption state, a number that already exists in replaceout brings up a
        ' warning and focus goes back to Text5. Val turns non-numeric text into 0.
        If Command2.Text = "&Accept" Then
            Dim rs As Recordset
            rs = pms.Db.OpenRecordset("select replaceout.* from replaceout where invno =" & Val(Text5.Text), RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then
                MsgBox("Rec. No. Already Exist ")
                Text5.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A blank number skips every check, including the closing test. A number that is reserved, as
    ''' judged through the DAO database, sets Cancel; isFormClosing then clears it.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next

        If Trim(Text5.Text) = "" Then
            Exit Sub
        End If
        Dim CompName As String = String.Empty
        Dim mm As Integer
        CompName = My.Computer.Name.ToUpper
        If Sk_ModGlobalForDAO.Sk_MultiIntNoCreatableDAO(Text5, "invno", "", "replaceout", pms.Db, CompName, "", Me.Handle.ToInt32.ToString) = False Then
            MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & CompName & " ???", 0 + 64)
            eventArgs.Cancel = True
        End If

        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim Cancel As Boolean = eventArgs.Cancel

        ' Mytable4103 is switched to the "sale1" index before the seek. Text8_KeyUp later seeks on
        ' this table without setting an index.
        pms.Mytable4103.Index = "sale1"
        If IsNumeric(Text5.Text) = False Then
            Cancel = True
        Else
            mm = Val(Text5.Text)
            pms.Mytable4103.Seek("=", mm)
            ' A miss in the seek clears any cancel set above, including a reservation cancel. A
            ' match leaves Cancel as it was.
            If pms.Mytable4103.NoMatch = True Then
                Cancel = False
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Also turns the field white on LostFocus, the same as the Leave handler.
    ''' </summary>
    Private Sub Text5_LostFocus(sender As Object, e As EventArgs) Handles Text5.LostFocus
        Text5.BackColor = Color.White
    End Sub
End Class
