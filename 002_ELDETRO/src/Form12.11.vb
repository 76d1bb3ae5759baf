' Handles the input events of a group of text boxes on a credit-entry form: focus highlighting,
' keystroke routing, numeric validation and recalculating totals. Text33's validation opens DAO
' recordsets on the Access "company" and "credit" tables. It either rejects a repeated number or,
' when Text6 is hidden, loads the matching credit rows into pms.mytemp. Every handler begins with
' On Error Resume Next, so a failing statement is skipped and the rest still runs; each err1 label
' is reached only by falling through. Escape sends focus to Command2 or Command3, and Page Down on
' Text39, Text4 and Text40 triggers Command1_Click.
#Region "Imports Directives"
Imports Microsoft.VisualBasic.Compatibility
#End Region
Partial Friend Class Form12
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Declared WithEvents so that the Handles clauses below can bind the GotFocus, KeyDown,
	''' KeyPress, LostFocus and Validating handlers of Text38.
	''' </summary>
	Public WithEvents Text38 As System.Windows.Forms.TextBox
	Public WithEvents Text37 As System.Windows.Forms.TextBox
#End Region
	''' <summary>
	''' Validates the number typed into Text33. The company's prodid chooses the duplicate rule, and
	''' when Text6 is hidden the entry must match an existing credit on the date in Text1. Setting
	''' Cancel keeps focus in Text33.
	''' </summary>
	Private Sub Text33_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text33.Validating
		On Error Resume Next

        Dim blnk As Integer
        Dim qrystr, qrystr1, qrystr2, qrystr3, qrystr4 As String
        Dim fr As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim vdat As Date
        qrystr = String.Empty
        qrystr1 = String.Empty
        qrystr2 = String.Empty
        qrystr3 = String.Empty
        qrystr4 = String.Empty
        ' A blank box passes validation, but any other non-numeric text is refused.
        If Not IsNumeric(Text33.Text) Then
            If Text33.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text33.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' Only the first company row is read, and its prodid decides which duplicate check
                ' runs below. Values other than 2 or 3 skip both checks.
                qrystr = "select prodid from company"
                fr = pms.Db.OpenRecordset(qrystr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If fr.Fields.Item("prodid").Value = 2 Then
                    ' Val returns a Double and assigning it to an Integer rounds it, so "12.7" is
                    ' looked up as 13. Zero or a value that rounds to zero skips the check.
                    blnk = Val(Text33.Text)
                    If blnk > 0 Then
                        ' With prodid 2 the number must be unique across the whole credit table,
                        ' whatever the date.
                        qrystr1 = "select credit.* from  credit" & " where numberd=" & Str(blnk).Trim
                        pms.mytemp = pms.Db.OpenRecordset(qrystr1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If pms.mytemp.RecordCount > 0 Then
                            MsgBox("Duplicate Entry Not Allowed")
                            eventArgs.Cancel = True
                        End If
                    End If
                ElseIf fr.Fields.Item("prodid").Value = 3 Then
                    ' With prodid 3 the number only has to be unique among credits on the same
                    ' date.
                    blnk = Val(Text33.Text)
                    If blnk > 0 Then
                        ' Text1 is parsed, formatted as dd/MM/yyyy and parsed again, which drops
                        ' any time part before the date is used in the query.
                        vdat = CDate(Format(CDate(Text1.Text), "dd/MM/yyyy"))

                        ' Mid works on the Date's string form. When that form is dd/MM/yyyy, such
                        ' as 05/03/2024, the pieces build #03-05-2024#. That month-first order is
                        ' how Access reads # date literals.
                        qrystr2 = "select credit.* from  credit" & " where ((creditdate=#" & Mid(vdat, 4, 2) & "-" & Mid(vdat, 1, 2) & "-" & Mid(vdat, 7, 4) & "#)" & " and (numberd=" & LTrim(RTrim(Str(blnk))) & "))"
                        pms.mytemp = pms.Db.OpenRecordset(qrystr2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If pms.mytemp.RecordCount > 0 Then
                            MsgBox("Duplicate Entry Not Allowed")
                            eventArgs.Cancel = True
                        End If
                    End If
                End If
                ' When Text6 is hidden the number must already exist, so this branch looks up the
                ' credit rather than rejecting a repeat.
                If Text6.Visible = False Then
                    blnk = Val(Text33.Text)
                    If blnk > 0 Then
                        vdat = CDate(Format(CDate(Text1.Text), "dd/MM/yyyy"))
                        ' The comboascdsc parameter sorts the rows by numeric creditno, ascending
                        ' or descending. MoveFirst then lands on the lowest or the highest credit
                        ' number for that date and number.
                        If GetParameterDataTable("comboascdsc", False, 0) = True Then
                            qrystr3 = "select credit.* from  credit" & " where ((creditdate=#" & Mid(vdat, 4, 2) & "-" & Mid(vdat, 1, 2) & "-" & Mid(vdat, 7, 4) & "#)" & " and (numberd=" & Str(blnk).Trim & ")) order by val(creditno) asc"
                            ' The recordset is kept in pms.mytemp rather than a local, so it stays
                            ' open and positioned after this handler returns.
                            pms.mytemp = pms.Db.OpenRecordset(qrystr3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        Else
                            qrystr4 = "select credit.* from  credit" & " where ((creditdate=#" & Mid(vdat, 4, 2) & "-" & Mid(vdat, 1, 2) & "-" & Mid(vdat, 7, 4) & "#)" & " and (numberd=" & Str(blnk).Trim & ")) order by val(creditno) desc"
                            pms.mytemp = pms.Db.OpenRecordset(qrystr4, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        End If
                        ' RecordCount is nonzero as soon as at least one row matches, which is all
                        ' this test needs.
                        If pms.mytemp.RecordCount > 0 Then
                            pms.mytemp.MoveFirst()
                        Else
                            ' When no credit matches, CreditClear empties the form and Cancel
                            ' keeps the user in Text33.
                            MsgBox("Invoice Not Found")
                            CreditClear(Me)
                            eventArgs.Cancel = True
                        End If
                    End If
                End If
                blnk = 0
                fr = Nothing
                vdat = Nothing
                qrystr = Nothing
                qrystr1 = Nothing
                qrystr2 = Nothing
                qrystr3 = Nothing
                qrystr4 = Nothing
            End If
        End If

err1:
        ' Cancel keeps whatever the branches above set. Execution reaches this label only by
        ' falling through.
        eventArgs.Cancel = eventArgs.Cancel
        Exit Sub
        Resume Next
    End Sub
    Private Sub Text34_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.GotFocus
        On Error Resume Next
        ' Selecting all of the text on entry means the first keystroke replaces the old value.
        Text34.SelectionStart = 0
        Text34.SelectionLength = Len(Text34.Text)
err1:
    End Sub
    Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        ' Every keystroke is passed to KeyF, which can change or consume eventArgs.
        DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text34_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text34.Validating
        On Error Resume Next
        ' Text34 accepts a blank or any number, negatives included, and leaves the text as typed.
        If Not IsNumeric(Text34.Text) Then
            If Text34.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text35_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.GotFocus
        On Error Resume Next
        Text35.SelectionStart = 0
        Text35.SelectionLength = Len(Text35.Text)
        ' Lime marks the field that has focus, and LostFocus resets it to White.
        Text35.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text35_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape moves focus to Command2 when ListGrid3 has more than one row, otherwise to
            ' Command3.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text35_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.LostFocus
        On Error Resume Next
        Text35.BackColor = System.Drawing.Color.White
err1:
    End Sub
    Private Sub Text35_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
        On Error Resume Next
        If Not IsNumeric(Text35.Text) Then
            If Text35.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            ' Negative amounts are refused. Only non-negative numbers are rewritten through
            ' DecimalUpto24.
            If Val(Text35.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text35.Text = DecimalUpto24(Text35)
            End If
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text36_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.TextChanged
        On Error Resume Next
        ' The total is recalculated on every change to Text36, not only when the box loses focus.
        CreditFinalTotal(Me)
err1:
    End Sub
    Private Sub Text36_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.GotFocus
        On Error Resume Next
        Text36.SelectionStart = 0
        Text36.SelectionLength = Len(Text36.Text)
        Text36.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text36_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text36.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
        On Error Resume Next
        ' Enter is first handed to KeyF, and then the character that remains is mapped through
        ' KeyValidate.
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
err1:
    End Sub
    Private Sub Text36_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.LostFocus
        On Error Resume Next
        Text36.BackColor = System.Drawing.Color.White
err1:
    End Sub
    Private Sub Text36_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text36.Validating
        On Error Resume Next
        If Not IsNumeric(Text36.Text) Then
            If Text36.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text36.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text36.Text = DecimalUpto24(Text36)
            End If
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text37_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.GotFocus
        On Error Resume Next
        Text37.SelectionStart = 0
        Text37.SelectionLength = Len(Text37.Text)
        Text37.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
err1:
    End Sub
    Private Sub Text37_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.LostFocus
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
        ' Leaving Text37 recalculates the credit total from the current field values.
        CreditFinalTotal(Me)
err1:
    End Sub
    Private Sub Text37_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text37.Validating
        On Error Resume Next
        If Not IsNumeric(Text37.Text) Then
            If Text37.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text37.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text37.Text = DecimalUpto24(Text37)
            End If
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub text38_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles text38.GotFocus
        On Error Resume Next
        Text38.SelectionStart = 0
        Text38.SelectionLength = Len(Text38.Text)
        Text38.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text38_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text38.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub text38_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles text38.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text38_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.LostFocus
        On Error Resume Next
        ' The total is recalculated before the colour is reset, with Text38 already holding the
        ' value that Validating formatted.
        CreditFinalTotal(Me)
        Text38.BackColor = System.Drawing.Color.White
err1:
    End Sub
    Private Sub Text38_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text38.Validating
        On Error Resume Next
        If Not IsNumeric(Text38.Text) Then
            If Text38.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            ' Numbers are rewritten with at least one integer digit and two decimals, so "5"
            ' becomes "5.00", "1234.567" becomes "1234.57" and "-3" becomes "-3.00". Negatives are
            ' not refused here.
            Text38.Text = Format(Val(Text38.Text), "########0.00")
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text39_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.GotFocus
        On Error Resume Next
        Text39.SelectionStart = 0
        Text39.SelectionLength = Len(Text39.Text)
        Text39.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text39_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text39.KeyDown
        On Error Resume Next
        ' Keyb sees the key before the Page Down and Escape checks below.
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Key code 34 is Keys.PageDown, which acts as a shortcut for Command1.
        If eventArgs.KeyCode = 34 Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text39_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text39.KeyPress
        On Error Resume Next
        ' The character is mapped first, so the Enter test sees what KeyValidate returned rather
        ' than the raw key.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text39_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.LostFocus
        On Error Resume Next
        Text39.BackColor = System.Drawing.Color.White
err1:
    End Sub
    Private Sub Text4_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.GotFocus
        On Error Resume Next
        Text4.SelectionStart = 0
        Text4.SelectionLength = Len(Text4.Text)
        Text4.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = 34 Then
            ' Validation runs on a fresh CancelEventArgs whose Cancel is never read, so
            ' Command1_Click runs even when the text would fail validation.
            Text4_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text4_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.LostFocus
        On Error Resume Next
        ' CreditCalAdd is called with an empty string every time Text4 loses focus.
        CreditCalAdd(Me, "")
        Text4.BackColor = System.Drawing.Color.White
err1:
    End Sub
    ''' <summary>
    ''' Text4 accepts a blank or any number, negatives included, with no reformatting.
    ''' </summary>
    Public Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If Not IsNumeric(Text4.Text) Then
            If Text4.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
err1:
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text40_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.GotFocus
        On Error Resume Next
        ' Unlike the other boxes, Text40 only changes colour on focus and does not select its
        ' text.
        Text40.BackColor = System.Drawing.Color.Lime
err1:
    End Sub
    Private Sub Text40_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = 34 Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
err1:
    End Sub
    Private Sub Text40_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
err1:
    End Sub
    Private Sub Text40_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.LostFocus
        On Error Resume Next
        Text40.BackColor = System.Drawing.Color.White
err1:
    End Sub
End Class
