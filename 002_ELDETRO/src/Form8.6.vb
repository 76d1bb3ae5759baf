' Drives the party-name, date and amount fields of a debit/credit entry form. Typed party names
' are looked up in Mytable3 to show the running balance as Dr. or Cr., the party's address and a
' default sales person, and Command4 is enabled only once an amount is entered. Handlers switch
' Mytable3.Index among "party1", "party2" and "party3", and mpShowBalance seeks on whichever index
' is current, so the order of focus events decides which index a lookup uses. Combo3's Dr/Cr
' choice picks the account groups Text3 must match and which of Text4 or Text5 is enabled. Every
' handler runs under On Error Resume Next, so a failed lookup leaves locals at their defaults
' instead of raising.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports ADODB
Partial Friend Class Form8
    Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents lblAdd As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents txtPartyAdjustBalc As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Converts the masked entry and, when it is a real date, rewrites it through DateFormat; a
    ''' non-date that is not a blank mask sets Cancel and refocuses the box.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        Dim DateInvalid As Boolean
        Dim Cancel As Boolean = eventArgs.Cancel
        Text20.Text = Sk_MaskDateConversion(Text20.Text)
        If Not IsDate(Text20.Text) Then
            If DateFormatDll.Module1.IsMaskDateBlank(Text20) = False Then
                eventArgs.Cancel = True
                Text20.Focus()
            End If
        Else
            DateInvalid = DateCheck(Text20)
            If DateInvalid = 1 Then
                eventArgs.Cancel = True
            End If
            Text20.Text = DateFormat(Text20)
        End If
        ' Writes back the Cancel value captured on entry, after the branches above may have set
        ' eventArgs.Cancel.
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Up arrow sends Shift+Tab so focus steps back to the previous control in tab order.
    ''' </summary>
    Private Sub Text27_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If

    End Sub

    ''' <summary>
    ''' Enter (ASCII 13) is turned into a Tab so focus moves to the next control.
    ''' </summary>
    Private Sub Text27_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next

        ' SetBalance runs on every keystroke, before the balance label is updated.
        SetBalance(Me)
        If Text3.Text.Length = 0 Then
            Label23.Text = ""
        Else
            ' The balance is shown only when the ShowCurrentBal parameter is on; otherwise the
            ' label is cleared so no stale figure stays.
            If GetParameterDataTable("ShowCurrentBal", False, 0) = True Then

                mpShowBalance()

            Else
                Label23.Text = ""
            End If
        End If

    End Sub
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next

        dmLoadCompanyListForMONEY((Me))

    End Sub
    ''' <summary>
    ''' Called each time the party box gets focus; it sets up the lookup index and refreshes the
    ''' balance for whatever name is already there.
    ''' </summary>
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next

        Dim totpay As Double
        Dim selpoint As String = String.Empty
        Combo18.TabStop = True
        ' Consumes a party name left by the master screen once, then clears the shared variable so
        ' it is not applied again on the next entry.
        If Not NewPartyNameRplInOutFromMasterCalling = "" Then
            Text3.Text = NewPartyNameRplInOutFromMasterCalling
            NewPartyNameRplInOutFromMasterCalling = ""
        End If
        ' mpShowBalance seeks by party name, so the name index must be active before it runs.
        Mytable3.Index = "party2"
        DateFormatDll.Module1.TextSelect(Text3)
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
        ' Length is never negative, so the whole text is always selected.
        If Not Len(Text3.Text) < 0 Then
            Text3.SelectionStart = 0
            Text3.SelectionLength = Len(Text3.Text)
        End If
        If Len(LTrim(RTrim(Text3.Text))) = 0 Then
            Label23.Text = ""
        Else

            mpShowBalance()

        End If

    End Sub
    ''' <summary>
    ''' Seeks the trimmed party name on the current Mytable3 index and writes the signed balance to
    ''' Label23. Callers must set the index first: Text3_Enter sets "party2", but after a KeyDown
    ''' the index is left at "party1".
    ''' </summary>
    Public Sub mpShowBalance()
        On Error Resume Next

        Dim totpay As Double
        Dim selpoint As String = String.Empty
        'FOR DISPLAY BALANCE
        System.Windows.Forms.Application.DoEvents()
        selpoint = Text3.Text.Trim
        Mytable3.Seek("=", selpoint)
        If Mytable3.NoMatch = False Then
            Dim pcode As Integer = CInt(Mytable3.Fields("pcode").Value)
            If Label23.Visible = True Then
                ' The balance is taken as of the day after the Text2 date, so that whole day is
                ' included. If Label23 is hidden, totpay stays 0 and the label reads "0.00 Cr.".
                totpay = ReturnBalance(pcode, CDate(Text2.Text).AddDays(1), 1, 1, Nothing, Nothing)
            End If
            ' For a credit entry, the absolute balance is offered as the adjustment amount, so
            ' -850 becomes "850.00".
            If Combo3.Text.ToUpper = "CR" Then
                If totpay > 0 Then
                    txtPartyAdjustBalc.Text = Format(Val(totpay), "########0.00")
                Else
                    txtPartyAdjustBalc.Text = Format(Val(totpay * -1), "########0.00")
                End If
            End If
            ' Positive means debit; zero or negative is shown as credit with the sign dropped, so
            ' -1250.5 gives "1250.50 Cr.".
            If totpay > 0 Then
                Label23.Text = Format(Val(totpay), "########0.00") & " Dr."
            Else
                Label23.Text = Format(Val(totpay * -1), "########0.00") & " Cr."
            End If
        Else
            Label23.Text = ""
        End If

    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next

        Dim PartyName As String = String.Empty
        Dim pcode As Integer

        Mytable3.Index = "party2"
        ' Ctrl+A or F9 without Shift jumps to the main grid.
        If (eventArgs.KeyCode = Keys.A AndAlso eventArgs.Control = True) Or (Not eventArgs.Shift AndAlso eventArgs.KeyCode = Keys.F9) Then
            MSHFlexGrid1.Focus()

        End If

        ' Ctrl+E or F12 without Shift loads the party ledger up to the Text2 date into
        ' MSHFlexGrid2. C_ctrl records Text3 as the control that opened the grid.
        If (eventArgs.Control = True AndAlso eventArgs.KeyCode = Keys.E) Or (Not eventArgs.Shift AndAlso eventArgs.KeyCode = Keys.F12) Then
            PartyName = Text3.Text.Trim
            Mytable3.Seek("=", PartyName)
            If Mytable3.NoMatch = False Then
                C_ctrl = Text3
                pcode = CInt(Mytable3.Fields("pcode").Value)
                PartyLedgerOnGrid(pcode, "", Text2.Text, MSHFlexGrid2)
                ' A non-empty result is raised above other controls with a fixed header row; an
                ' empty one is sent behind them.
                If (MSHFlexGrid2.Rows) > 0 Then
                    MSHFlexGrid2.BringToFront()
                    MSHFlexGrid2.FixedRows = 1
                    MSHFlexGrid2.BackColorFixed = System.Drawing.ColorTranslator.FromHtml("#C0FFFF")
                Else
                    MSHFlexGrid2.SendToBack()
                End If
            End If
        End If

        ' Ctrl+G fills the same grid with the party's age-wise outstanding instead of the ledger.
        If eventArgs.Control = True AndAlso eventArgs.KeyCode = Keys.G Then

            PartyName = LTrim(RTrim(Text3.Text))
            Mytable3.Seek("=", PartyName)

            If Mytable3.NoMatch = False Then
                C_ctrl = Text3
                pcode = CInt(Mytable3.Fields("pcode").Value)
                AgeOutPartyOnGrid(pcode, "", Text2.Text, MSHFlexGrid2)
                If (MSHFlexGrid2.Rows) > 0 Then
                    MSHFlexGrid2.BringToFront()
                    MSHFlexGrid2.FixedRows = 1
                    MSHFlexGrid2.BackColorFixed = System.Drawing.ColorTranslator.FromHtml("#C0FFFF")
                Else
                    MSHFlexGrid2.SendToBack()
                End If
            End If
        End If

        ' Leaves the table on "party1" after every key press, which later mpShowBalance calls will
        ' seek on.
        Mytable3.Index = "party1"

        If eventArgs.KeyCode = Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress

        Dim Dealer As Integer
        Dim totpay As Double
        Dim selpoint As String = String.Empty
        On Error Resume Next

        ' Each typed character is first filtered by KeyValidateSpecialChar before any other check.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        selpoint = String.Empty

        If eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            ' Enter on an empty box opens the party list; on a filled box it checks the name and
            ' shows the balance when ShowCurrentBal is on.
            If Text3.Text = "" Then
                dmLoadCompanyListForMONEY(Me)

            Else
                If GetParameterDataTable("showcurrentbal", False, 0) = True Then

                    Mytable3.Index = "party2"
                    selpoint = Text3.Text.Trim
                    Mytable3.Seek("=", selpoint)
                    If Mytable3.NoMatch = False Then
                        Dealer = CInt(Mytable3.Fields("pcode").Value)
                        If Label23.Visible = True Then
                            totpay = ReturnBalance(Dealer, CDate(Text2.Text).AddDays(1), 1, 1, Nothing, Nothing)
                        End If
                        If totpay > 0 Then
                            Label23.Text = Format(Val(totpay), "########0.00") & " Dr."
                        Else
                            Label23.Text = Format(Val(totpay * -1), "########0.00") & " Cr."
                        End If
                        System.Windows.Forms.SendKeys.Send("{TAB}")
                    Else
                        MsgBox("Account Not Found", MsgBoxStyle.OkOnly, "Ledger")
                        Text3.Focus()
                        Exit Sub
                    End If
                    Mytable3.Index = "party1"
                End If
                ' Reached after a found name or when ShowCurrentBal is off.
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        ElseIf Asc(eventArgs.KeyChar) = 27 Then
            If Len(LTrim(RTrim(Text3.Text))) = 0 Then
                Text15.Focus()
            End If
        End If
        ' Lowercase a–z are shifted to uppercase, so 'b' (98) becomes 'B', matching the uppercase
        ' compare in Text3_Validating.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))

    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next

        Dim retstr As String = String.Empty
        ' Switches the lookup index to "party3" for the seek below.
        Mytable3.Index = "party3"
        Dim rsTemp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pcode As Integer
        Dim str1 As String = String.Empty
        Dim Str2 As String = String.Empty
        ' Only for an exact "Cr" choice is a sales person filled in: the party's own one if
        ' dmGetSalesPerson_Money returns text, else the logged-in operator's linked party.
        If Combo3.Text = "Cr" Then
            Mytable3.Seek("=", Text3.Text.Trim)
            pcode = CInt(Mytable3.Fields("pcode").Value)
            str1 = dmGetSalesPerson_Money(pcode)
            If str1.Length = 0 Then
                ' The operator default applies only when salespersonshow is -1 or 2, the combo has
                ' items and nothing is chosen yet. Single quotes in the login name are doubled so
                ' the SQL literal stays intact.
                If GetParameterDataTable("salespersonshow", False, 0) = -1 Or GetParameterDataTable("salespersonshow", False, 0) = 2 Then
                    If Combo18.Items.Count > 0 Then
                        If Combo18.Text = "" Then
                            Str2 = "select party.pcode, party.pname from party inner join operator on party.pcode=operator.pcode where operator.username='" & Replace(LoginOperator, "'", "''") & "'"
                            rsTemp = Db.OpenRecordset(Str2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsTemp.RecordCount > 0 Then
                                ' The combo text is the party name followed by its code, such as
                                ' "RAM TRADERS 42".
                                retstr = rsTemp.Fields("pname").Value & " " & Val(rsTemp.Fields("pcode").Value.ToString.Trim)
                                Combo18.Text = retstr
                            End If
                        End If
                    End If
                End If
            Else
                Combo18.Text = str1
            End If
        End If
        Dim lsql As String = String.Empty
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        ' An empty party name clears the code, so the address query below is skipped.
        If Text3.Text = "" Then
            txtPcode.Text = ""
        End If
        lsql = "select party.address1,district.districtname,party.city from party  left outer join district on party.partydistrict = district.districtno where  party.pcode=" & Val(txtPcode.Text) & " "
        ' Val gives 0 for an empty or non-numeric code, and no query runs then.
        If Val(txtPcode.Text) <> 0 Then
            rs.Open(lsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            lblAdd.Text = ""
            If rs.RecordCount > 0 Then
                ' Shows address1 with the city, or with the district name when the city is blank.
                If rs.Fields("city").Value <> "" Then
                    lblAdd.Text = rs.Fields("address1").Value & ", " & rs.Fields("city").Value
                Else
                    lblAdd.Text = rs.Fields("address1").Value & ", " & rs.Fields("districtname").Value
                End If
            End If
        End If
        ' OLE colour is BGR, so &HC0FFFF is light yellow, replacing the Lime focus colour.
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
    ''' <summary>
    ''' Keeps focus in the box unless the typed name matches a party in the account groups allowed
    ''' for the current Dr/Cr choice. An empty box passes with Cancel unchanged.
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next

        Dim cancel As Boolean = eventArgs.Cancel
        Dim txtst As String = String.Empty
        Dim RsParty1 As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim transtype As String = String.Empty
        Dim tfound As Integer
        If Text3.Text.Trim.Length > 0 Then
            tfound = 0
            transtype = UCase(Combo3.Text)
            Dim stRealestr As String = String.Empty
            ' Debit allows parties whose account type is group 11, 16 or 17 or a group under them.
            ' Amount entry is then routed to Text4.
            If transtype = "DR" Then
                stRealestr = "select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno = 11 or groupunder = 11) or (groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) order by pname"
                RsParty1 = Db.OpenRecordset(stRealestr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                Text5.Enabled = False
                Text4.Enabled = True
            ElseIf transtype = "CR" Then
                ' Credit uses a wider group filter and routes amount entry to Text5 instead.
                stRealestr = "select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno <> 16 or groupunder <> 16) or (groupaccno <> 17 or groupunder <> 17))) order by pname"
                RsParty1 = Db.OpenRecordset(stRealestr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                Text4.Enabled = False
                Text5.Enabled = True
            End If
            ' Names are compared in uppercase against the stored pname, so a match requires the
            ' stored name to be uppercase too. The loop scans every row even after a hit.
            txtst = Text3.Text.Trim.ToUpper
            If RsParty1.RecordCount > 0 Then
                RsParty1.MoveFirst()
                While Not RsParty1.EOF
                    If txtst = RsParty1.Fields("pname").Value Then
                        tfound = 1
                    End If
                    RsParty1.MoveNext()
                End While
            Else
            End If
            ' No match sets Cancel, holding focus in the party box.
            If tfound = 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel

    End Sub

    ''' <summary>
    ''' Up arrow steps focus back one control, as for Text27.
    ''' </summary>
    Private Sub Text34_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If

    End Sub
    ''' <summary>
    ''' Enter is sent on as Tab, as for Text27.
    ''' </summary>
    Private Sub Text34_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next

        ' Command4 is enabled only when the Dr/Cr choice, party and a positive amount are all
        ' present. With "abc", Val gives 0 and the button is disabled while Text4 stays editable.
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text4.Text) > 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
        Else
            If Val(Text4.Text) = 0 Then
                Command4.Enabled = False
                Text4.Enabled = True
            Else
                Command4.Enabled = False
            End If
        End If

    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next

        ' Repeats the TextChanged gating on entry, so the button state is right even if the text
        ' was not edited.
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text4.Text) > 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
            ' Length is never negative, so the selection always runs from the caret to the end of
            ' the text.
            If Not Text4.Text.Length < 0 Then
                Text4.SelectionLength = Text4.Text.Length
            End If
        Else
            If Val(Text4.Text) = 0 Then
                Command4.Enabled = False
                Text4.Enabled = True
                If Not Text4.Text.Length < 0 Then
                    Text4.SelectionLength = Text4.Text.Length
                End If
            Else
                Command4.Enabled = False
            End If
        End If

        Text4.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    ''' <summary>
    ''' Enter moves on only when the amount is above zero; a zero or blank amount keeps the caret in
    ''' the box.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        If eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            If Val(Text4.Text) > 0 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        End If

    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next

        ' Normalises the amount to two decimals on exit, so "1234.5" becomes "1234.50" and
        ' non-numeric text becomes "0.00".
        Text4.Text = Format(Val(Text4.Text), "#########0.00")
        Text4.BackColor = System.Drawing.Color.White

    End Sub

End Class
