' Validates and routes keyboard movement for the invoice-number (Text56), percentage (Text57),
' amount (Text59) and invoice-date (Text6) fields of a sale-entry form. The mode comes from
' Command2's caption: "&Accept" means a new invoice and "&Modify" means opening an existing one.
' pms.Mytable1000's prodid decides whether numberd must be unique across all sales (2) or only
' within one invoice date (3). Validating Text6 in Accept mode fills Text56 with the next free
' number for that scheme, and Text56's own Validating then checks that number against the sale
' table. Every handler runs with errors resumed, so a failing field read or recordset open does
' not stop the handler, and isFormClosing bypasses every check.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Newtonsoft
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Drawing.Printing
Imports Dao = Microsoft.Office.Interop.Access.Dao
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

    Private Sub Text56_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text56.Validating
        ' Cancel starts from any value earlier handlers set and is written back only at the end,
        ' so every branch below can set it without leaving early.
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' While the form is closing, no check runs, so focus can always leave the field.
        If isFormClosing = True Then
            Cancel = False
        Else
            ' When modifying under either numbering scheme, an existing invoice must be chosen;
            ' Val of blank text is 0, so an empty field also gets this message.
            If Command2.Text = "&Modify" Then
                If pms.Mytable1000.Fields("prodid").Value = 2 Or pms.Mytable1000.Fields("prodid").Value = 3 Then
                    If Val(Text56.Text) <= 0 Then
                        MsgBox("Please Select The Invoice No.")
                        Cancel = True
                    End If
                End If
            End If
            ' Non-numeric text that is not blank is refused; blank text passes this test.
            If Not IsNumeric(Text56.Text) Then
                If Text56.Text.Trim().Length > 0 Then Cancel = True
            Else
                ' Negative numbers are refused; zero passes, but every lookup below needs q1 > 0,
                ' so zero reaches no query.
                If Val(Text56.Text) < 0 Then
                    Cancel = True
                Else
                    Dim rs As Dao.Recordset
                    Dim rs1 As Dao.Recordset
                    If Command2.Text = "&Accept" Then
                        ' Scheme 2: numberd must be unique across the whole sale table; typing 15
                        ' queries numberd=15, and any row found cancels.
                        If pms.Mytable1000.Fields("prodid").Value = 2 Then
                            Dim q1 As Integer
                            q1 = Val(Text56.Text)
                            If q1 > 0 Then
                                ' Str puts a leading space before positive numbers, which is why
                                ' the text is trimmed.
                                rs1 = pms.Db.OpenRecordset("select sale.* from sale where numberd=" & VB.LTrim(VB.RTrim(Str(q1))), Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rs1.RecordCount > 0 Then
                                    MsgBox("Duplicate Entry Not Allowed")
                                    Cancel = True
                                End If
                            End If
                        ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                            ' Scheme 3: numberd only has to be unique among sales dated on Text6's
                            ' date.
                            Dim q1 As Integer
                            q1 = Val(Text56.Text)
                            If q1 > 0 Then
                                Dim X2 As Date
                                X2 = Format(CDate(Text6.Text), "dd/MM/yyyy")
                                ' The date literal is cut from CStr(X2) by position, relying on
                                ' day/month/year text: 05/03/2024 gives #03-05-2024#, which Access
                                ' reads month first.
                                rs1 = pms.Db.OpenRecordset("select sale.INVNO from sale where " & "((invdate=#" & Mid(CStr(X2), 4, 2) & "-" & Mid(CStr(X2), 1, 2) & "-" & Mid(CStr(X2), 7, 4) & "#) and (numberd=" & q1.ToString().Trim() & "))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rs1.RecordCount > 0 Then
                                    MsgBox("Duplicate Entry Not Allowed")
                                    Cancel = True
                                End If
                            End If
                        End If
                    ElseIf Command2.Text = "&Modify" Then
                        ' Users at level 3 or above may open an invoice on any date; the number
                        ' only has to exist on Text6's date.
                        If pms.Mytable100.Fields("user").Value >= 3 Then
                            Dim q1 As Integer
                            q1 = Val(Text56.Text)
                            If q1 > 0 Then
                                Dim X2 As Date
                                X2 = Format(CDate(Text6.Text), "dd/MM/yyyy")
                                rs1 = pms.Db.OpenRecordset("select sale.INVNO from sale where " & "((invdate=#" & Mid(CStr(X2), 4, 2) & "-" & Mid(CStr(X2), 1, 2) & "-" & Mid(CStr(X2), 7, 4) & "#) and (numberd=" & q1.ToString().Trim() & "))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rs1.RecordCount > 0 Then
                                    rs1.MoveFirst()
                                Else
                                    MsgBox("Invoice Not Found")
                                    ' A missing invoice clears this form, frmSaleF5 and the
                                    ' distribution controls before focus is held in the field.
                                    DistributionClear(Me)
                                    Rk_ReturnClear(frmSaleF5)
                                    Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                                    Cancel = True

                                End If
                            End If
                        Else
                            ' Lower-level users can open only invoices dated on the latest date
                            ' among numbered sales; if that latest date is 10/03 and Text6 holds
                            ' 09/03, the result is "Invoice Not Found" even when the invoice
                            ' exists.
                            Dim q1 As Integer
                            q1 = Val(Text56.Text)
                            If q1 > 0 Then

                                Dim X2 As Date
                                X2 = Format(CDate(Text6.Text), "dd/MM/yyyy")
                                rs = pms.Db.OpenRecordset("select max(sale.invdate) as maxdt from sale where numberd>0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rs.Fields("maxdt").Value > X2 Then
                                    MsgBox("Invoice Not Found")
                                    DistributionClear(Me)
                                    Rk_ReturnClear(frmSaleF5)
                                    Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                                    Cancel = True
                                Else
                                    rs1 = pms.Db.OpenRecordset("select sale.INVNO from sale where " & "((invdate=#" & Mid(CStr(X2), 4, 2) & "-" & Mid(CStr(X2), 1, 2) & "-" & Mid(CStr(X2), 7, 4) & "#) and (numberd=" & q1.ToString().Trim() & "))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    If rs1.RecordCount > 0 Then
                                        rs1.MoveFirst()
                                    Else
                                        MsgBox("Invoice Not Found")
                                        DistributionClear(Me)
                                        Rk_ReturnClear(frmSaleF5)
                                        Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                                        Cancel = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' This hands back the result gathered in Cancel.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text57_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text57.Enter
        On Error Resume Next
        ' All the text is selected so typing replaces it, and the lime colour marks the active
        ' field.
        Text57.SelectAll()
        Text57.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text57_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text57.KeyDown
        On Error Resume Next
        ' PageDown moves forward to TextPrd, and PageUp moves back to TextParty.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior Then
            TextParty.Focus()
        End If
    End Sub

    Private Sub Text57_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text57.KeyPress
        On Error Resume Next
        ' Each key is filtered through KeyValidateSpecialChar, and Enter is then passed to KeyF.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text57_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text57.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If isFormClosing = True Then
            Cancel = False
        Else
            If Not IsNumeric(Text57.Text) Then
                If Text57.Text.Trim().Length > 0 Then Cancel = True
            Else
                ' Values above 100 are refused; values below -100 land in the empty branch, so
                ' they are neither refused nor reformatted; values in range get two decimals, so
                ' "12.5" becomes "12.50".
                If Val(Text57.Text) > 100 Then
                    Cancel = True
                ElseIf Val(Text57.Text) < -100 Then

                Else
                    If Text57.Text.Trim().Length > 0 Then
                        Text57.Text = Format(Val(Text57.Text), "########0.00")
                    End If
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text59_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text59.Enter
        On Error Resume Next
        ' The guard is called with (True, False) on Enter and with (False, True) on Leave, where a
        ' True result skips the total recalculation.
        pmsStopRepeatedExecutionDoubleType(Text59, True, False)
        Text59.SelectAll()
        Text59.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text59_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text59.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            ' PageDown acts as a click on Command1 and PageUp returns to TextPrd; every key is
            ' then also passed to Keyb.
            Command1_Click(Command1, New System.EventArgs())
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text59_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text59.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        ' The second filter works on the character the first filter produced.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter moves to the first visible control among Text53 and Combo16, or to Command1
            ' when neither is shown.
            If Text53.Visible Then
                Text53.Focus()
            ElseIf Combo16.Visible Then
                Combo16.Focus()
            Else
                Command1.Focus()
            End If
        End If
    End Sub

    Private Sub Text59_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text59.Leave
        On Error Resume Next
        Text59.BackColor = System.Drawing.Color.White
        If pmsStopRepeatedExecutionDoubleType(Text59, False, True) Then Exit Sub
        ' Leaving the amount field recomputes the form totals unless the guard reported a repeat.
        DistributionCalTotal(Me)
    End Sub

    Private Sub Text59_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text59.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If isFormClosing = True Then
            Cancel = False
        Else
            If Not IsNumeric(Text59.Text) Then
                If Text59.Text.Trim().Length > 0 Then Cancel = True
            Else
                ' Any numeric value, including a negative one, is kept and reformatted, so "7"
                ' becomes "7.00".
                Text59.Text = Format(Val(Text59.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(Text6, Format(Text6.Text, "dd/MM/yyyy"))
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        ' Shift+F2 opens the invoice picker. Level 3 or higher lists every sale; other users get
        ' the picker only when Text6 equals the latest invdate in sale, and then only that day's
        ' sales are listed.
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            If pms.Mytable100.Fields("user").Value >= 3 Then
                Dim X As Object
                Dim strfield As String
                Dim strsize As String
                Dim strcomp As String
                Dim strsql As String
                Dim siz As Integer
                If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                    strfield = "INVNO,DATE ,PARTY NAME,GROSS,NO. OF ITEMS,INV TYPE"
                    strsize = "1000,1200,2000,1000,1000,800"
                    strcomp = "1,1,1,7,7,7"
                    If Not IsDBNull(pms.Mytable328.Fields("BillSeriesSize").Value) Then
                        ' BillSeriesSize is the start position for Mid, so invoices sort by the
                        ' numeric value after that point: with 3, "AB12" sorts as 12, not as text;
                        ' a null value falls back to 1.
                        siz = (pms.Mytable328.Fields("BillSeriesSize").Value)
                    Else
                        siz = 1
                    End If
                    ' comboascdsc chooses ascending or descending order.
                    If pms.Mytable328.Fields("comboascdsc").Value = True Then
                        strsql = "SELECT SALE.INVNO, SALE.INVDATE, PARTY.PNAME, format(SALE.gross,'#########0.00'),SALE.numberd, SALE.noitem FROM SALE left join party on sale.pcode = party.pcode order by val(mid(invno," & LTrim(Str(siz)) & ")) asc"
                    Else
                        strsql = "SELECT SALE.INVNO, SALE.INVDATE, PARTY.PNAME, format(SALE.gross,'#########0.00'),SALE.numberd, SALE.noitem  FROM SALE left join party on sale.pcode = party.pcode order by val(mid(invno," & LTrim(Str(siz)) & ")) desc"
                    End If
                    ' The picker gets Text5 and Text6 with the headings in strfield, the column
                    ' widths in strsize and the codes in strcomp.
                    X = Sk_MultiColSelectionWindow(Text5, strsql, pms.G_Con, Text6, strfield, strsize, strcomp, 0, 0, Nothing, "SALE INVOICE SELECTION", 1, 1, "", 0, Nothing, "", "0", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                End If
            Else
                Dim X1 As Date
                Dim rs1 As Dao.Recordset
                X1 = Text6.Text
                rs1 = pms.Db.OpenRecordset("select max(invdate) as dd3 from sale", Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' The picker is offered only when the typed date matches the latest sale date
                ' exactly; otherwise nothing happens.
                If rs1.Fields("dd3").Value = X1 Then

                    Dim X As Object
                    Dim strfield As String
                    Dim strsize As String
                    Dim strcomp As String
                    Dim strsql As String
                    Dim siz As Integer
                    strfield = "INVNO,DATE ,PARTY NAME,GROSS,NO. OF ITEMS,INV TYPE"
                    strsize = "1000,1200,2000,1000,1000,800"
                    strcomp = "1,1,1,7,7,7"
                    If Not IsDBNull(pms.Mytable328.Fields("BillSeriesSize").Value) Then
                        siz = (pms.Mytable328.Fields("BillSeriesSize").Value)
                    Else
                        siz = 1
                    End If
                    If pms.Mytable328.Fields("comboascdsc").Value = True Then
                        ' Here the date literal comes straight from Format with MM/dd/yyyy, which
                        ' gives the month-first order Access expects.
                        strsql = "SELECT SALE.INVNO, SALE.INVDATE, PARTY.PNAME, format(SALE.gross,'#########0.00'),SALE.numberd, SALE.noitem FROM SALE left join party on sale.pcode = party.pcode where invdate = #" & Format(X1, "MM/dd/yyyy") & "# order by val(mid(invno," & LTrim(Str(siz)) & ")) asc"
                    Else
                        strsql = "SELECT SALE.INVNO, SALE.INVDATE, PARTY.PNAME, format(SALE.gross,'#########0.00'),SALE.numberd, SALE.noitem  FROM SALE left join party on sale.pcode = party.pcode where invdate = #" & Format(X1, "MM/dd/yyyy") & "# order by val(mid(invno," & LTrim(Str(siz)) & ")) desc"
                    End If
                    X = Sk_MultiColSelectionWindow(Text5, strsql, pms.G_Con, Text6, strfield, strsize, strcomp, 0, 0, Nothing, "SALE INVOICE SELECTION", 1, 1, "", 0, Nothing, "", "0", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Else
                End If
            End If
        End If

        ' Both PageDown and Escape move to TextPrd.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TextPrd.Focus()
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        ' Errors jump to label 200, whose Resume Next continues after the failing statement, which
        ' has the same effect as in the other handlers.
        On Error GoTo 200
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Masked input is converted first, so IsDate tests the converted text.
        Text6.Text = Sk_MaskDateConversion(Text6.Text)
        If Not IsDate(Text6.Text) Then
            Dim retval As Object
            ' A non-date is refused unless IsMaskDateBlank reports an empty mask, so a blank date
            ' is allowed through.
            retval = DateFormatDll.Module1.IsMaskDateBlank(Text6)
            If retval = False Then
                eventArgs.Cancel = True
                Text6.Focus()
            End If
        Else
            ' A DateCheck result of 1 cancels the edit, but the remaining steps still run and the
            ' text is still reformatted.
            q = DateCheck(Text6)
            If q = 1 Then eventArgs.Cancel = True
            Text6.Text = DateFormat(Text6)
            Dim fs As String
            Dim k As Short
            If Command2.Text = "&Accept" Then
                Dim rs As Dao.Recordset
                If pms.Mytable1000.Fields("prodid").Value = 2 Then
                    ' Scheme 2 proposes one more than the highest numberd in all sales; a maximum
                    ' of 41 gives "42", and a zero or missing maximum gives "1".
                    fs = "select max(numberd) as pw from sale"
                    rs = pms.Db.OpenRecordset(fs, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    k = rs.RecordCount
                    If k > 0 Then
                        If rs.Fields("pw").Value > 0 Then
                            Text56.Text = (rs.Fields("pw").Value + 1).ToString()
                        Else
                            Text56.Text = "1"
                        End If
                    Else
                        Text56.Text = "1"
                    End If
                ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                    ' Scheme 3 shows Text56 in place of Text5 and proposes one more than the
                    ' highest numberd already used on this date, or 1 if none.
                    Text5.Visible = False
                    Text56.Visible = True

                    Text6.Focus()
                    k = 0
                    fs = ""
                    Dim X2 As Date
                    X2 = Format(CDate(Text6.Text), "dd/MM/yyyy")
                    fs = "select max(numberd) as pw from sale where " & "invdate=#" & Mid(CStr(X2), 4, 2) & "-" & Mid(CStr(X2), 1, 2) & "-" & Mid(CStr(X2), 7, 4) & "#"
                    rs = pms.Db.OpenRecordset(fs, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    k = rs.RecordCount
                    If k > 0 Then
                        If rs.Fields("pw").Value > 0 Then
                            Text56.Text = rs.Fields("pw").Value + 1
                        Else
                            Text56.Text = "1"
                        End If
                    Else
                        Text56.Text = "1"
                    End If
                End If
            End If
            ' A positive AllowBkDateInvoice turns on the back-dating guard for new invoices.
            If Val((pms.Mytable328.Fields("AllowBkDateInvoice").Value)) > 0 Then
                If Command2.Text = "&Accept" Then
                    Dim X1 As String
                    Dim ii As Integer
                    Dim rc As Dao.Recordset
                    Dim rs As Dao.Recordset
                    X1 = ""
                    ' X1 is the series prefix from Combo17, and its length ii is used to strip
                    ' that prefix from Text5 before its number is read.
                    X1 = LTrim(RTrim(Combo17.Text))
                    ii = Len(X1)
                    If Combo17.Visible = True Then
                        ' The series filter applies when Combo17 is visible; the sno lookup below
                        ' filters by whether X1 is empty.
                        rs = pms.Db.OpenRecordset("select maxinvdate as dd3 from invmaxno where seriesn='" & Replace(X1, "'", "''") & "' and itype='SALE'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        rs = pms.Db.OpenRecordset("select maxinvdate as dd3 from invmaxno WHERE ITYPE='SALE'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    End If
                    If (rs.RecordCount > 0) Then
                        ' Back-dating is refused only when the number after the prefix is at or
                        ' above invmaxno's sno. Example: series "A", Text5 "A120" and sno 118 give
                        ' 120 >= 118, so the date is refused.
                        If CDate(Text6.Text) < rs.Fields("dd3").Value Then
                            If X1 <> "" Then
                                rc = pms.Db.OpenRecordset("select sno from invmaxno where itype='SALE' AND SERIESN='" & Replace(X1, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                            Else
                                rc = pms.Db.OpenRecordset("SELECT sno from invmaxno where itype='SALE'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                            End If
                            If rc.RecordCount > 0 Then
                                If (Val(VB.Mid(Text5.Text, ii + 1)) >= Val(rc.Fields("sno").Value)) Then
                                    Dim incno As Integer
                                    incno = 0
                                    incno = Val((pms.Mytable328.Fields("AllowBkDateInvoice").Value))
                                    ' A setting of exactly 4 lets the back-dated invoice through
                                    ' without the message.
                                    If Not (incno = 4) Then
                                        MsgBox("Sorry! Invoice can not be created on this date!")
                                        eventArgs.Cancel = True
                                        Text6.Focus()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Exit Sub
200:
        ' Execution continues with the statement after the one that failed.
        Resume Next
    End Sub
End Class
