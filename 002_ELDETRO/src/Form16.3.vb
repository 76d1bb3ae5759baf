' Handles the field events of a form that edits a party record: focus colouring, keyboard
' navigation, upper-casing, and checks on dates, the party number and the TIN CST value. Enter
' handlers paint a box lime and select its contents, and Leave handlers paint it white again. A
' change to Text1 reserves the number and reloads the party sections through the RK_ readers in a
' fixed order. Text1's validation rejects bad numbers and re-checks the reservation against this
' computer's name. The two masked date boxes are kept within ten years either side of the
' financial year held in pms.Mytable1000, and Command17's caption holds the browse/remove state of
' the picture box.
Imports pmsCommonNet4v2.KbMod.KbModDBUtilitiesDao
Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises the typed date first, then checks it against both bounds. Both limits are
    ''' inclusive because the tests are strict. For example, with yearfrom 1 Apr 2023 and yearto 31
    ''' Mar 2024, any date from 1 Apr 2013 to 31 Mar 2034 passes. A failure cancels validation so
    ''' focus stays in the box.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        Dim dtTo, dtFrom As DateTime
        ' Any runtime error, such as a null or non-date yearfrom or yearto field, skips to the
        ' next statement instead of raising.
        On Error Resume Next
        ' The conversion must run before the range checks, because CDate below parses whatever
        ' text this call returns.
        MaskEdBox1.Text = PmsUtl.Sk_MaskDateConversion(MaskEdBox1.Text)
        '---- Here we check for from date min crossing As .year.from
        dtTo = #12:00:00 AM#
        ' A blank mask (only separators and spaces) skips both range checks, so an empty date is
        ' accepted here.
        If MaskEdBox1.Text.Replace("/", "").Trim <> "" Then
            ' The lower bound is ten years before the start of the financial year. Only the date
            ' value is compared, not the time of day.
            dtFrom = System.Convert.ToDateTime(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-10)
            If CDate(MaskEdBox1.Text) < dtFrom Then
                MsgBox("Can Be Made Ten Year Behind The FinanCial Only Valid UpTo")
                eventArgs.Cancel = True
                MaskEdBox1.Focus()
            End If
        End If
        '---- Here We Check For To Date CrossIng Max .year.To
        If MaskEdBox1.Text.Replace("/", "").Trim() <> "" Then
            ' The upper bound is ten years after the end of the financial year.
            dtTo = System.Convert.ToDateTime(pms.Mytable1000.Fields("yearto").Value).AddYears(+10)
            If CDate(MaskEdBox1.Text) > dtTo Then
                MsgBox("The Valid Upto Date Must Be Ten Year After  Financial Year")
                eventArgs.Cancel = True
                MaskEdBox1.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selecting all the text on entry lets the first keystroke replace the whole date.
    ''' </summary>
    Private Sub MaskEdBox2_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Shared by both masked date boxes. Up arrow sends Shift+Tab, so focus moves back one control
    ''' in tab order.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown, MaskEdBox1.KeyDown
        On Error Resume Next
        If (eventArgs.KeyCode = Keys.Up) Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Shared by both date boxes. Enter is turned into a queued Tab keystroke, so Return moves on
    ''' to the next field.
    ''' </summary>
    Private Sub MaskEdBox2_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress, MaskEdBox1.KeyPress
        On Error Resume Next

        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub MaskEdBox2_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Unlike MaskEdBox1, this box first checks that the raw text is a date before it normalises
    ''' the text and runs the same ten-year range checks. So one entry can produce the format check
    ''' and a range message in turn.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        Dim dtTo As DateTime
        Dim result As Boolean
        ' Text that is not a date is only accepted when IsMaskDateBlank reports the mask as blank.
        ' Otherwise validation is cancelled and focus returns to the box.
        If Not IsDate(MaskEdBox2.Text) Then
            result = IsMaskDateBlank(MaskEdBox2)
            If Not result Then
                ' When the text is completely empty, a Tab is queued as well as the cancel.
                If MaskEdBox2.Text = "" Then
                    SendKeys.Send("{tab}")
                End If
                eventArgs.Cancel = True
                MaskEdBox2.Focus()
            End If
        Else
        End If
        'MASK Here
        Dim dtTo1, dtFrom1 As DateTime
        'Here we check for from date min crossing As .year.from
        dtTo = #12:00:00 AM#
        ' Runs after the IsDate check, so the range tests below parse the converted text.
        MaskEdBox2.Text = PmsUtl.Sk_MaskDateConversion(MaskEdBox2.Text)

        If MaskEdBox2.Text.Replace("/", "").Trim <> "" Then
            dtTo1 = System.Convert.ToDateTime(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-10)

            ' Same inclusive lower limit as MaskEdBox1: ten years before yearfrom.
            If CDate(MaskEdBox2.Text) < dtTo1 Then
                MsgBox("Can Be Made Ten Year Behind The FinanCial Only Valid UpTo")
                eventArgs.Cancel = True
                MaskEdBox2.Focus()
            End If
        End If


        '---- Here We Check For To Date CrossIng Max .year.To
        If MaskEdBox2.Text.Replace("/", "").Trim() <> "" Then
            ' Same inclusive upper limit as MaskEdBox1: ten years after yearto.
            dtFrom1 = System.Convert.ToDateTime(pms.Mytable1000.Fields("yearto").Value).AddYears(+10)
            If CDate(MaskEdBox2.Text) > dtFrom1 Then
                MsgBox("The Valid Upto Date Must Be Ten Year After  Financial Year")
                eventArgs.Cancel = True
                MaskEdBox2.Focus()
            End If
        End If
        result = False
    End Sub
    ''' <summary>
    ''' Sets Command17's caption from whether Picture1 holds an image. The caption chosen here is
    ''' what Picture1_DoubleClick later tests to decide between browsing and removing.
    ''' </summary>
    Private Sub Picture1_Change()

        On Error Resume Next

        Dim R As String = String.Empty
        Dim B As String = String.Empty
        ' The ampersand marks the access-key letter in each caption, so these exact strings must
        ' match the ones compared in Picture1_DoubleClick.
        B = "BRO&WSE"
        R = "R&EMOVE"
        If Val(Picture1.BackgroundImage) = 0 Then
            Command17.Text = B
        Else
            Command17.Text = R

        End If
        B = Nothing
        R = Nothing


    End Sub

    ''' <summary>
    ''' Double-clicking the picture acts like Command17. Its action depends only on the button's
    ''' current caption text. Any other caption does nothing.
    ''' </summary>
    Private Sub Picture1_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        On Error Resume Next
        Dim R As String = String.Empty
        Dim B As String = String.Empty
        B = "BRO&WSE"
        R = "R&EMOVE"
        If Command17.Text = B Then
            ' In browse state the picture box is passed to KIdProofBrowsep to load an image.
            KIdProofBrowsep(Me, Picture1, Nothing)
        Else
            If Command17.Text = R Then
                ' Remove state clears both Picture1's background image and Image3, then empties
                ' Text53.
                Picture1.BackgroundImageLayout = ImageLayout.None
                Picture1.BackgroundImage = Nothing
                Image3.Image = Nothing

                If Val(Picture1.BackgroundImage) = 0 Then
                    Text53.Text = ""
                End If
                ' Image3.Image was just set to Nothing above, so Text53 is emptied on every
                ' remove.
                If IsNothing(Image3.Image) Then
                    Text53.Text = ""
                End If

            End If
        End If
        R = Nothing
        B = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the whole party view whenever the party code text changes. It returns at once while
    ''' isPartyLoading is set, so text set during a load does not trigger another reload.
    ''' </summary>
    Private Sub Text1_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        If isPartyLoading Then Exit Sub
        ' This form's window handle is passed as text to the serial-number helpers along with the
        ' party table and its pcode/pname columns.
        Sk_Mod_Req_Globalfunction.SK_CheckMultiIntSno(Text1, Text39, "pcode", "pname", "party", pms.G_Con, Handle.ToInt32.ToString)

        ' The reservation save is skipped while skipText1RegistrationSave is set. The check above
        ' and the reload below still run.
        If skipText1RegistrationSave = False Then
            Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text1, "pcode", "party", pms.G_Con, Handle.ToInt32.ToString)
        End If
        ' PartyClear runs before the readers so that fields the new party does not fill are not
        ' left with the previous party's values.
        PartyClear(Me)
        RK_PartyRead(Me)
        RK_OpeningBalanceRead(Me)
        RK_PartyDetailRead(Me)
        RK_ReadPartywiseProductRate(Me)
        RK_ReadProductwiseGroupWiseTaxPlan(Me)
        RK_ReadCompanyForProduct(Me)
        Me.LoadInvestmentSalesmanAssignments()
        RK_ReadExtraAdjDetail(Me)
        RK_ReadOperatorWiseCreditLimit(Me)

        ' After the reload, the serial helper runs again with False. Then the credit-detail form
        ' is closed and reopened for the current code.
        Sk_Mod_Req_Globalfunction.SK_PrevMultiIntSno(False, Text1, "pcode", "pname", "party", pms.G_Con, Nothing, "", 0)
        Sk_FrmPartyCreditdetail.Close()
        Sk_ModPartyCreditdetail.Sk_ShowPartyCrdetailFormRead(Text1.Text)
    End Sub

    Private Sub Text1_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.BackColor = Color.Lime
        Text1.SelectAll()
    End Sub

    Private Sub Text1_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' Enter is converted into a queued Tab keystroke, moving focus to the next control in tab
        ' order.
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text1_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Each failed check cancels validation and jumps to EventExitSub, so later checks and the
    ''' reservation save are skipped. Blank text passes the three format checks. For example, " 0 "
    ''' fails as zero, "12a" fails as non-numeric, and "-5" is numeric but fails the minus check.
    ''' </summary>
    Private Sub Text1_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        If Text1.Text.Trim = "0" Then
            MessageBox.Show("Invalid No. Zero (0) Can Not Accept.")
            eventArgs.Cancel = True
            GoTo EventExitSub
        End If

        ' Empty text is excluded here, so clearing the field is not reported as an invalid number.
        If Not IsNumeric(Text1.Text.Trim) And Text1.Text.Trim <> "" Then
            MessageBox.Show("Invalid No.")
            eventArgs.Cancel = True
            GoTo EventExitSub
        End If

        If Val(Text1.Text) < 0 Then
            MessageBox.Show("Invalid No. Minus (-) Value Can Not Accept.")
            eventArgs.Cancel = True
            GoTo EventExitSub
        End If
        Dim m_Comp As String
        Dim b As Boolean
        ' The upper-cased local machine name is passed as the reservation owner. The message below
        ' also shows this same local name.
        m_Comp = My.Computer.Name.ToUpper
        ' Asks whether the number can be created for this computer and window. A False result on
        ' non-empty text blocks leaving the field.
        b = Sk_ModGlobalForDAO.Sk_MultiIntNoCreatableDAO(Text1, "pcode", "", "party", pms.Db, m_Comp, "", Handle.ToInt32.ToString)
        If b <> True And Text1.Text.Trim <> "" Then
            MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & m_Comp & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            GoTo EventExitSub
        End If
        ' Once the number passes every check, the reservation is saved through the DAO connection
        ' pms.Db. Text1_TextChanged uses pms.G_Con instead.
        b = Sk_ModGlobalForDAO.SK_SavemultiIntSnoDAO(Text1, "pcode", "party", pms.Db, CStr(Handle.ToInt32))
        If b = True Then
        End If
        ' While the form is closing, validation is left uncancelled so the close is not held up by
        ' this field.
        If (Me.isFormClosing) Then
            eventArgs.Cancel = False
            GoTo EventExitSub
        End If
EventExitSub:
    End Sub

    Private Sub Text10_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.BackColor = Color.Lime
        Text10.SelectAll()
    End Sub

    ''' <summary>
    ''' Page Down without Shift jumps straight to TxtType, and Page Up without Shift jumps to
    ''' TxtMsrInfo. Up arrow steps back one control.
    ''' </summary>
    Private Sub Text10_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text10_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        ' Lower-case a to z (codes 97 to 122) is replaced with its upper-case letter before the
        ' key reaches the box.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        If (Asc(eventArgs.KeyChar)) = System.Windows.Forms.Keys.Return Then SendKeys.Send("{tab}")

        ' KeyValidateRk receives the key after upper-casing, so it sees the converted character.
        Call KeyValidateRk(eventArgs)

    End Sub

    Private Sub Text10_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = Color.White
    End Sub

    Private Sub Text11_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.BackColor = Color.Lime
        Text11.SelectAll()
    End Sub

    ''' <summary>
    ''' Same page and arrow navigation as Text10: Page Down goes to TxtType and Page Up to
    ''' TxtMsrInfo.
    ''' </summary>
    Private Sub Text11_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text11_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        ' Upper-cases a to z like Text10, but this box has no KeyValidateRk call.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper
        End If

        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then

            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text11_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = Color.White
    End Sub

    Private Sub Text12_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.BackColor = Color.Lime
        Text12.SelectAll()
    End Sub

    ''' <summary>
    ''' Same page and arrow navigation as Text10, plus shortcuts that open lookups for this field.
    ''' </summary>
    Private Sub Text12_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
        ' And binds tighter than Or, so this test reduces to F2 with any modifiers, Insert, or
        ' Ctrl+D. Each of these opens GetNMaster for Text12.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text12)
        End If

        ' Shift+F2 also matched the test above, so it runs GetNMaster first and then the narration
        ' lookup on the party table's email column.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            Sk_ModGlobalForDAO.SK_GetNarration_PMS("party", "email", Text12, Text12.SelectedText.Length, 0)
        End If
    End Sub

    ''' <summary>
    ''' Letters typed here keep their case. Only Enter is acted on, by moving to the next field.
    ''' </summary>
    Private Sub Text12_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            KeyAscii = Asc(eventArgs.KeyChar) + 32
        End If

        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then

            SendKeys.Send("{tab}")
        End If

    End Sub

    Private Sub Text12_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = Color.White
    End Sub

    Private Sub Text13_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.BackColor = Color.Lime
        Text13.SelectAll()
    End Sub

    ''' <summary>
    ''' Same page and arrow navigation as Text10: Page Down goes to TxtType and Page Up to
    ''' TxtMsrInfo.
    ''' </summary>
    Private Sub Text13_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            TxtMsrInfo.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    ''' <summary>
    ''' Lower-case a to z is upper-cased so the TIN CST value is stored in capitals.
    ''' </summary>
    Private Sub Text13_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If

        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then
            SendKeys.Send("{tab}")
        End If

    End Sub

    ''' <summary>
    ''' On leaving, the TIN CST value is checked only when it is non-empty and the vat parameter is
    ''' above zero. Both checks only show messages and never stop focus from moving.
    ''' </summary>
    Private Sub Text13_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = Color.White
        Dim Counter As Integer
        Dim rs As New ADODB.Recordset
        Dim SrvrString As String = String.Empty
        If (Text13.Text.Trim.Length > 0) And (GetParameterDataTable("vat", False, 0) > 0) Then
            ' A length other than eleven after trimming gives a warning, but the duplicate search
            ' still runs.
            If (Not Text13.Text.Trim.Length = 11) Then
                MsgBox("TIN CST Should Be Eleven Character Only !!!")
            End If
            ' Single quotes are doubled so the typed value can sit inside the SQL string literal.
            SrvrString = "Select party.cstno,party.pname from party where party.cstno='" & Replace(Trim(Text13.Text), "'", "''") & "'"
            ' A static cursor is used so RecordCount gives the real number of matching rows.
            rs.Open(SrvrString, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Counter = rs.RecordCount
            If Counter > 0 Then
                If Text13.Text.Trim <> "" Then

                    ' Only the first matching party's name is shown, even when several rows share
                    ' the number.
                    MsgBox("Duplicate Tin Cst. Please Check it !!!" & Chr(13) & "Party Name Having TINCST. " & rs.Fields("Pname").Value)

                End If
            End If
            If Not rs Is Nothing Then rs.Close()
        End If


        rs = Nothing
        SrvrString = Nothing
        Counter = 0

    End Sub

    ''' <summary>
    ''' A non-empty Text14 hides the place-of-supply and place-of-delivery boxes and their labels,
    ''' and clears both boxes. Emptying Text14 shows them again but does not restore the cleared
    ''' text.
    ''' </summary>
    Private Sub Text14_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text14.TextChanged
        On Error Resume Next
        If Text14.Text.Length > 0 Then
            txtplaceofsupply.Visible = False
            txtplacedelivery.Visible = False
            txtplaceofsupply.Text = ""
            txtplacedelivery.Text = ""
            Label50.Visible = False
            Label51.Visible = False
        Else
            txtplaceofsupply.Visible = True
            txtplacedelivery.Visible = True
            Label50.Visible = True
            Label51.Visible = True
        End If
    End Sub

    Private Sub Text14_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.BackColor = Color.Lime
        Text14.SelectAll()
    End Sub

    ''' <summary>
    ''' This handler has no On Error Resume Next, so an error raised here, including in Keyb, is not
    ''' suppressed.
    ''' </summary>
    Private Sub Text14_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            TxtType.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            TxtMsrInfo.Focus()
        End If
        ' Keyb gets every key first. The lookup shortcuts below are checked after it returns.
        Keyb(eventArgs)
        ' As in Text12, this reduces to F2 with any modifiers, Insert, or Ctrl+D, and opens
        ' GetNMaster for Text14.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text14)
        End If

        ' Shift+F2 runs GetNMaster above and then the narration lookup on the party table's bstno
        ' column.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            Sk_ModGlobalForDAO.SK_GetNarration_PMS("party", "bstno", Text14, Text14.SelectedText.Length, 0)
        End If
        ' Alt+A turns off validation for Text14. This handler only ever switches it off.
        If eventArgs.Alt And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            Text14.CausesValidation = False
        End If


    End Sub

    Private Sub Text14_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper
        End If

        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then

            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text14_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = Color.White
        ' Upper-cases the whole value on leaving, which also covers pasted text that KeyPress
        ' never saw.
        Text14.Text = Text14.Text.ToUpper
    End Sub

    Private Sub Text15_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.BackColor = Color.Lime

        Text15.SelectAll()

    End Sub

    ''' <summary>
    ''' In this box Page Down jumps to Command3 and Page Up to Text31, unlike the earlier boxes,
    ''' which use TxtType and TxtMsrInfo.
    ''' </summary>
    Private Sub Text15_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            Command3.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            Text31.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text15_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        ' Lower-case letters are upper-cased. Quote, apostrophe, comma and backtick (codes 34, 39,
        ' 44, 96) still reach the box.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper
        End If
        Dim i As Integer
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            i = 0

        End If
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then

            SendKeys.Send("{tab}")
        End If

    End Sub

    Private Sub Text15_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Sets which of Text20 and Text21 is a tab stop, based on TxtType. Distribution makes Text21
    ''' the stop. Credit, or purchase in any case and with spaces trimmed, makes Text20 the stop.
    ''' The first two values must match exactly, and any other type leaves both TabStop settings as
    ''' they were.
    ''' </summary>
    Private Sub Text16_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.BackColor = Color.Lime
        Text16.SelectAll()
        If (TxtType.Text = "Distribution") Then
            Text21.TabStop = True
            Text20.TabStop = False
        ElseIf (TxtType.Text = "Credit") Then
            Text21.TabStop = False
            Text20.TabStop = True
        ElseIf (TxtType.Text.Trim.ToLower = "purchase") Then
            Text21.TabStop = False
            Text20.TabStop = True
        End If
    End Sub


    ''' <summary>
    ''' Same navigation as Text15: Page Down goes to Command3, Page Up to Text31, and Up arrow steps
    ''' back one control.
    ''' </summary>
    Private Sub Text16_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            Command3.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then
            Text31.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Text16_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        ' Only Enter is handled, by moving to the next field. Typed letters keep their case.
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then

            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text16_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        Text16.BackColor = Color.White
    End Sub
End Class
