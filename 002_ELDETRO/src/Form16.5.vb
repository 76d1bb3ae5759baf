' Code behind a party-master entry form that fills fields and steers keyboard entry. It parses a
' comma-separated official address into PIN, city, state and wrapped address lines, and copies an
' existing debtor's details into a new entry on F3. It validates the name against the party table
' and keeps the two amount fields Text20 and Text21 mutually exclusive. Text1 holds the party
' code, Text2 the name and Text25 the GST number; the copy routine saves and restores these around
' its reads. The name check switches pms.Mytable3 to the "party2" index and must set it back to
' "party1" afterwards.
Option Strict Off
Option Explicit On

Imports ADODB
Imports PmsCommonNet4V2.PmsCommonNet4V2Common


Partial Friend Class Form16
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes the last six-digit number as the PIN (Text7), then the last two remaining parts as
    ''' Text6 and Text5, and wraps the rest into up to three lines (Text3, Text4, Text37). Example
    ''' "A, B, City, State 560001": the PIN is 560001 and "State" stays as its own part, so Text6
    ''' gets "State" and Text5 gets "City". "A, B" then goes into Text3, and Text4 and Text37 are
    ''' cleared.
    ''' </summary>
    Private Sub ApplyOfficialGstAddress(officialAddress As String, stateCode As String)
        Dim addressLines As String() = System.Text.RegularExpressions.Regex.Split(officialAddress.Trim(), "\s*,\s*")
        Dim lineParts As List(Of String) = addressLines.Select(Function(value) value.Trim()).Where(Function(value) value.Length > 0).ToList()

        ' With no usable parts the method returns before touching any field, including the PIN and
        ' state code.
        If lineParts.Count = 0 Then
            Exit Sub
        End If

        Dim pinCodeLineIndex As Integer = -1

        ' Scans from the end, so the PIN nearest the end of the address wins; \b keeps a
        ' seven-digit run from matching.
        For lineIndex As Integer = lineParts.Count - 1 To 0 Step -1
            Dim pinCodeMatch = System.Text.RegularExpressions.Regex.Match(lineParts(lineIndex), "\b[1-9][0-9]{5}\b")

            If pinCodeMatch.Success Then
                Text7.Text = pinCodeMatch.Value
                ' Every six-digit number in that part is removed, and trimming spaces and hyphens
                ' turns "State - 560001" into "State".
                lineParts(lineIndex) = System.Text.RegularExpressions.Regex.Replace(lineParts(lineIndex), "\b[1-9][0-9]{5}\b", String.Empty).Trim(" "c, "-"c)
                pinCodeLineIndex = lineIndex
                Exit For
            End If
        Next

        ' A part that held only the PIN is now empty and is dropped so it is not taken as the
        ' state.
        If pinCodeLineIndex >= 0 AndAlso pinCodeLineIndex < lineParts.Count AndAlso lineParts(pinCodeLineIndex).Length = 0 Then
            lineParts.RemoveAt(pinCodeLineIndex)
        End If

        ' With fewer than two parts left, Text5 and Text6 keep whatever they held before.
        If lineParts.Count >= 2 Then
            Text6.Text = lineParts(lineParts.Count - 1)
            lineParts.RemoveAt(lineParts.Count - 1)

            Text5.Text = lineParts(lineParts.Count - 1)
            lineParts.RemoveAt(lineParts.Count - 1)
        End If

        ' A blank state code leaves txtstateno unchanged.
        If Not String.IsNullOrWhiteSpace(stateCode) Then
            txtstateno.Text = stateCode.Trim()
        End If

        ' Parts are rejoined and rewrapped; any of the three address fields with no matching line
        ' is cleared.
        Dim addressSplit As List(Of String) = SplitAddress(String.Join(", ", lineParts))
        Text3.Text = If(addressSplit.Count > 0, addressSplit(0), String.Empty)
        Text4.Text = If(addressSplit.Count > 1, addressSplit(1), String.Empty)
        Text37.Text = If(addressSplit.Count > 2, addressSplit(2), String.Empty)
    End Sub

    ''' <summary>
    ''' Packs comma pieces greedily into lines of at most 60 characters. Pieces of 30, 25 and 20
    ''' characters give "30, 25" (57 characters) and then "20", because adding the third makes 79. A
    ''' single piece over 60 characters becomes its own line without being cut.
    ''' </summary>
    Private Shared Function SplitAddress(address As String) As List(Of String)
        Dim parts = New List(Of String)()
        Dim current = String.Empty
        For Each p In System.Text.RegularExpressions.Regex.Split(address.Trim(), "\s*,\s*")
            Dim candidate = If([current] = String.Empty, p, [current] & ", " & p)
            If candidate.Length <= 60 Then
                [current] = candidate
            Else
                If [current] <> String.Empty Then parts.Add([current])
                [current] = p
            End If
            ' Once two lines are stored, the loop stops, so only the piece that begins the third
            ' line is kept and later pieces are dropped.
            If parts.Count = 2 Then Exit For
        Next

        If [current] <> String.Empty AndAlso parts.Count < 3 Then parts.Add([current])
        Return parts
    End Function

    ''' <summary>
    ''' Works only in add mode (Command1 shows "&amp;Accept") for debtor parties. It shows a pick
    ''' list of parties with account type 1 and loads the chosen party's details and grids into the
    ''' form. It then puts back the code, name and GST typed for the new party, so only the other
    ''' details are copied. On Error Resume Next makes any failing step skip silently.
    ''' </summary>
    Private Sub CopyPreviousPartyInfoForNewParty()
        On Error Resume Next
        Dim rsPrevParty As String
        Dim prevPcode As Integer
        Dim prevSelection As String
        Dim prevPartyGst As String
        Dim prevLastPartyCode As String
        Dim prevLastPartyName As String
        Dim prevTitles As String
        Dim prevWidths As String
        Dim prevAlignments As String

        If Command1.Text <> "&Accept" Then Exit Sub
        If Combo2.Text.Trim <> "PARTY(Sundry Deb)" Then Exit Sub

        prevLastPartyCode = Text1.Text
        prevLastPartyName = Text2.Text
        prevPartyGst = Text25.Text
        ' Titles, widths and alignments are parallel comma lists of ten entries matching the ten
        ' selected columns; width 1 leaves the account-type column practically hidden.
        prevTitles = "P.CODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATENAME,DLNO,GSTNO,ACCOUNTGROUP,ACCTYPE"
        prevWidths = "1000,2500,3000,3000,2000,3000,2000,2000,2500,1"
        prevAlignments = "1,1,1,1,1,1,1,1,1,1"

        rsPrevParty = "SELECT party.pcode,party.pname,party.address1,party.address2,party.CITY,party.state,party.dlno,party.bstno,groupaccount.groupname, party.ACCOUNTTYPE " & _
                      "from party LEFT JOIN groupaccount On groupaccount.groupaccno=party.accounttype " & _
                      "where party.accounttype=1 " & _
                      "order by party.pname"

        ' BeginPartyLoad is paired with EndPartyLoad on both outcome paths below.
        BeginPartyLoad()
        ' Text1 is cleared so that Val gives 0, and the restore branch runs, when the pick window
        ' leaves no code.
        Text1.Text = ""
        prevSelection = Sk_ModSelection.Sk_MultiColSelectionWindow(Text1, rsPrevParty, pms.G_Con, Text2, prevTitles, prevWidths, prevAlignments, 0, 0, Nothing, "PREVIOUS PARTY SELECTION", 1, 1, 0, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        prevPcode = Val(Text1.Text)
        If prevPcode > 0 Then
            ' The form and its six grids are emptied before the reads repopulate them from the
            ' chosen party.
            Module881.rKPartyClear(Me)
            DgParty.Rows.Clear()
            DgPartyWiseProductRate.Rows.Clear()
            DgProductWiseTaxPlan.Rows.Clear()
            DgCompanyForProduct.Rows.Clear()
            DgExtraAdjDetail.Rows.Clear()
            DgoperatorWiseCreditLimit.Rows.Clear()

            ' The chosen code goes into Text1 just before the reads that follow.
            Text1.Text = prevPcode
            Module881.RK_PartyRead(Me)
            Module881.RK_PartyDetailRead(Me)
            Module881.RK_ReadPartywiseProductRate(Me)
            Module881.RK_ReadProductwiseGroupWiseTaxPlan(Me)
            Module881.RK_ReadCompanyForProduct(Me)
            LoadInvestmentSalesmanAssignments()
            Module881.RK_ReadExtraAdjDetail(Me)
            Module881.RK_ReadOperatorWiseCreditLimit(Me)

            ' The saved code, name and GST overwrite what the reads loaded, so the new entry keeps
            ' its own identity.
            Text1.Text = prevLastPartyCode
            Text2.Text = prevLastPartyName
            Text25.Text = prevPartyGst
            ' Debtor category, group 1 and the add-mode caption are set again after the reads.
            Combo2.Text = "PARTY(Sundry Deb)"
            TxtgroupNo.Text = 1
            Command1.Text = "&Accept"
            EndPartyLoad()
            Text2.Focus()
            prevSelection = Nothing
            rsPrevParty = Nothing
            prevTitles = Nothing
            prevWidths = Nothing
            prevAlignments = Nothing
        Else
            ' Nothing was chosen: only the saved identity fields and the caption are restored.
            Text1.Text = prevLastPartyCode
            Text2.Text = prevLastPartyName
            Text25.Text = prevPartyGst
            Command1.Text = "&Accept"
            EndPartyLoad()
            Text2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F3 is swallowed and starts the copy from a previous party. Enter goes to Text34 when the
    ''' "PartyPrintName" parameter is on, otherwise to Combo2. Escape picks a focus target from
    ''' Check1 and the category in Combo2.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
            CopyPreviousPartyInfoForNewParty()
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            If KbModCommonForAll.GetParameterDataTable("PartyPrintName", False, 0) = True Then
                Text34.Focus()
            Else
                Combo2.Focus()
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Check1.Checked = True Then
                TxtType.Focus()
            ElseIf Text2.Text <> "" And Combo2.Text = "PARTY(Sundry Deb)" Then
                TxtBillingOn.Focus()
            ElseIf Text2.Text <> "" And Combo2.Text = "COMPANY(Sundry Cre)" Then
                Text23.Focus()
            ElseIf Text2.Text <> "" And Combo2.Text = "MANAGEMENT(PERSONAL)" Then
                Text3.Focus()
            ElseIf Text2.Text <> "" And Combo2.Text <> "PARTY(Sundry Deb)" And Combo2.Text <> "COMPANY(Sundry Cre)" And Combo2.Text <> "MANAGEMENT(PERSONAL)" Then
                Command1.Focus()
            Else
                Command2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lowercase a–z becomes uppercase, and double quote, single quote, comma and backtick are
    ''' discarded.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        Dim KeyAscii As Short
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            KeyAscii = 0
            eventArgs.Handled = True
        End If
        ' Enter moves on by the same parameter rule as KeyDown; other keys go to KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            If KbModCommonForAll.GetParameterDataTable("PartyPrintName", False, 0) = True Then
                Text34.Focus()
            ElseIf KbModCommonForAll.GetParameterDataTable("PartyPrintName", False, 0) = False Then
                Combo2.Focus()
            End If
        Else
            Call DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
        Text2.Text = Text2.Text.Trim
    End Sub

    ''' <summary>
    ''' Seeks the trimmed name on the "party2" index and cancels leaving the field when it belongs
    ''' to a different party code.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim mpcode As Integer
        Dim TxtNAME1 As String
        Dim md As String = String.Empty
        Dim per As Integer = 0
        pms.Mytable3.Index = "party2"
        TxtNAME1 = Text2.Text.Trim
        pms.Mytable3.Seek("=", TxtNAME1)
        If pms.Mytable3.NoMatch = False Then
            md = Text1.Text
            ' The code compared is the text after the last space in Text1, so "X 42" gives 42;
            ' with no space LastIndexOf gives -1, and the whole text is used.
            per = md.LastIndexOf(" ") + 1
            mpcode = CInt(md.Substring(per))
            If pms.Mytable3.Fields("pcode").Value <> mpcode Then
                MsgBox("Duplicate Not Allowed")
                eventArgs.Cancel = True
            Else : eventArgs.Cancel = False
            End If
        End If
        ' The index is set back to "party1" on every path, including when no match was found.
        pms.Mytable3.Index = "party1"
        mpcode = 0 : per = 0 : md = Nothing : TxtNAME1 = Nothing
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.Lime
        Text20.SelectAll()
    End Sub

    ''' <summary>
    ''' PageDown (Keys.Next) jumps to Command3 and PageUp (Keys.Prior) to Text31; Up sends Shift+Tab
    ''' to move back one field. Text21 and Text22 handle these keys the same way.
    ''' </summary>
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            Command3.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            Text31.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    ''' <summary>
    ''' A positive value here zeroes Text21; Text21_Leave does the reverse, so only one of the pair
    ''' keeps a value.
    ''' </summary>
    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
        If Val(Text20.Text) > 0 Then
            Text21.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' A blank field passes, and non-numeric text or a negative number cancels the exit. Anything
    ''' else is reformatted to two decimals, so "5" becomes "5.00".
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        If Not IsNumeric(Text20.Text) Then
            If Text20.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text20.Text) < 0 Then
            eventArgs.Cancel = True
        Else : Text20.Text = Format(Val(Text20.Text), "########0.00")
        End If
    End Sub

    ''' <summary>
    ''' Text24 is set to the Text16 date plus Text28 days, using OLE-date arithmetic, so adding 30
    ''' gives the date 30 days later. When Text28 is zero or not a number, Text24 gets the Text16
    ''' date itself.
    ''' </summary>
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.Lime
        If Val(Text28.Text) > 0 Then
            Text24.Text = Format(System.DateTime.FromOADate(CDate(Text16.Text).ToOADate + Val(Text28.Text)), "dd/MM/yyyy")
        Else : Text24.Text = Format(CDate(Text16.Text), "dd/MM/yyyy")
        End If
        Text21.SelectAll()
    End Sub

    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            Command3.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            Text31.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        ' For type "Distribution", Enter jumps straight to Text24 instead of tabbing.
        If Asc(eventArgs.KeyChar) = 13 Then
            If TxtType.Text = "Distribution" Then
                Text24.Focus()
            Else
                System.Windows.Forms.SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
        If Val(Text21.Text) > 0 Then
            Text20.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rules as Text20_Validating: blank passes, text or negatives cancel, and valid numbers
    ''' get two decimals.
    ''' </summary>
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        If Not IsNumeric(Text21.Text) Then
            If Text21.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text21.Text) < 0 Then
            eventArgs.Cancel = True
        Else : Text21.Text = Format(Val(Text21.Text), "########0.00")
        End If
    End Sub

    Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.Lime
        Text22.SelectAll()
    End Sub

    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            Command3.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            Text31.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' The F2 variants all reduce to plain F2, so F2 with any modifier, Insert or Ctrl+D opens
        ' the master lookup for this field.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text22)
        End If
    End Sub
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        ' Lowercase a–z becomes uppercase, and Enter tabs on.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    Private Sub Text22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.Lime
        Text23.SelectAll()
    End Sub

    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift = False Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift = False Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' Shift+F2 also matches this test, so both the master lookup and the narration lookup
        ' below run, in that order.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True) Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text23)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            ' Shift+F2 fetches earlier entries of the party table's dlno column into this box,
            ' passing the length of the current selection.
            Call Sk_ModGlobalForDAO.SK_GetNarration_PMS("party", "dlno", Text23, Text23.SelectedText.Length, 0)
        End If
        ' Escape returns focus to Text3, the first address line.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text3.Focus()
        End If
    End Sub

    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        ' Lowercase a–z becomes uppercase, and Enter tabs on.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

End Class
