' Handles focus, keyboard and mouse events for the command buttons and the ExAText amount box on a
' sales entry form. Each button's MouseDown converts the click to twips and back and passes it on
' to Form3_MouseDown. ExAText is filled from a footer-detail routine (F11 or Space), from a
' discount parameter (Ctrl+D) or from the TCS account setup (Ctrl+E). Every change to ExAText can
' lock it and rerun DistributionCalTotal. The handlers share the connections G_con1 and G_Con, the
' footer form Sk_FrmFooter and flags such as IsExAdjBoxOpen, TcsAcPcode, PartyCre and
' NewTaxNameCre.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    Public WithEvents Button1 As System.Windows.Forms.Button

    'START TCS Calculation
    'END TCS Calculation


    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        ' Totals are recomputed each time focus reaches Command4. Because of On Error Resume Next,
        ' a failure here is ignored and the button still turns red.
        DistributionCalTotal(Me)
        Command4.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal Eventargs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        ' PageUp sends focus back to TextPrd. Keyb still runs afterwards for this key and for
        ' every other key.
        If Eventargs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        Keyb(Eventargs)
    End Sub

    Private Sub Command4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command4.KeyPress
        On Error Resume Next
        ' Asc 27 is Escape. Focus goes to TextParty while Command2 reads "&Accept", and to Text5
        ' otherwise.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command2.Text = "&Accept" Then
                Me.TextParty.Focus()
            Else
                Me.Text5.Focus()
            End If

        End If
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        ' Lime undoes the red set on Enter, so the colour shows whether Command4 has focus.
        Command4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command4.MouseDown
        ' MouseButtons values are multiples of &H100000, so Left (&H100000) gives 1, Right
        ' (&H200000) gives 2 and Middle (&H400000) gives 4. Multiplying by &H100000 again restores
        ' the original flag.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        ' Rebuilds the event with the coordinates converted from twips back to pixels and with
        ' click count and wheel delta set to 0. This lets a press on the button run the same code
        ' as a press on the form.
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        SK_MasterForm(Combo17, SK_FrmInvseries, 1)
    End Sub

    Private Sub Command5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' The flag and the "SALE" preset on Form19 are set before SK_MasterForm opens it, so the
        ' form starts in that state.
        NewTaxNameCre = 1
        Form19.combo4.Text = "SALE"
        SK_MasterForm(Combo14, Form19, 1)

    End Sub
    Private Sub Command6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ' The bill adjustment runs only when Combo9, trimmed and uppercased, equals "CREDIT". Any
        ' other payment type leaves Command7 doing nothing.
        If Combo9.Text.Trim.ToUpper = "CREDIT" Then
            ' Text14 is passed through Val, so a blank or non-numeric amount arrives as 0.
            Sk_AdjustBillDAO(Text5.Text, txtPcode.Text, Text6.Text, Val(Text14.Text), LabelAdj, ADJ_TYPE.ADJ_SALE, pms.Db, False, 0, 0)


        End If
    End Sub

    Private Sub Command7_KeyDown(ByVal eventSender As System.Object, ByVal Eventargs As System.Windows.Forms.KeyEventArgs) Handles Command7.KeyDown
        On Error Resume Next

        Keyb(Eventargs)
    End Sub

    Private Sub Command7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        ' Combo18 must be a tab stop before Focus is called, or it cannot receive focus.
        If Combo18.TabStop = False Then Combo18.TabStop = True
        PartyCre = 1
        Combo18.Focus()

        ' Calls the MDI menu handler directly to open the party entry. The group name and number
        ' set on Form16 afterwards override whatever that handler put there.
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        Form16.Combo2.Text = "MANAGEMENT(PERSONAL)"
        Form16.TxtgroupNo.Text = "30"
    End Sub

    Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

    End Sub

    Private Sub ExAText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExAText.TextChanged
        On Error Resume Next
        ' Val("") is 0, so a blank or zero amount keeps the box editable. Any non-zero value, such
        ' as "12.50" returned by the footer routine, makes it read-only until code sets it back to
        ' zero.
        If Val(Me.ExAText.Text) = 0 Then
            Me.ExAText.ReadOnly = False
        Else
            Me.ExAText.ReadOnly = True

        End If

        ' Recalculation is skipped while Text14 is zero or blank.
        If Val(Me.Text14.Text) = 0 Then
            Exit Sub
        End If
        DistributionCalTotal(Me)
    End Sub

    Private Sub ExAText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExAText.Enter
        On Error Resume Next
        ExAText.SelectAll()
        ExAText.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub ExAText_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles ExAText.KeyDown
        On Error Resume Next
        ' Key code 32 is Space, so either Space or F11 opens the footer detail.
        If EventArgs.KeyCode = Windows.Forms.Keys.F11 Or EventArgs.KeyCode = 32 Then
            IsExAdjBoxOpen = True
            Dim strTemp1, CardName, CardNoText, ApplicableTill As String
            Dim cardType As Integer
            Dim CustCardSrlNo As Integer
            Dim TyrCon As System.Data.DataTable
            Dim Da1 As OleDb.OleDbDataAdapter
            Dim FooterStr As String
            Dim pcode As String
            Dim GrossAmt As Double
            Dim TaxAmt As Double
            Dim Oramt As Double
            Dim IGstPer As Double
            Dim Igstamt As Double
            Dim DisAmt As Double
            Dim IsCardNoTextUse As Boolean
            Dim LoyaltyAcno As Integer
            Dim LoyaltyAcName As String

            ' Looks up the customer's loyalty card whose validity date is on or after the bill
            ' date in Text6. The party code goes through Val, so it is always numeric. The date is
            ' written in MM/dd/yyyy between # marks, which is the date literal form this OleDb
            ' query expects.
            strTemp1 = "SELECT LoyaltyParty.CardType as CardTypeNo, LoyaltyCardType.CardName, LoyaltyParty.CardNo as CustCardSrlNo, LoyaltyParty.CardNoText, LoyaltyParty.CvalidDate, LoyaltyCardType.LoylityAc, party.pname as LoyalityPointAc FROM (LoyaltyParty INNER JOIN LoyaltyCardType ON LoyaltyParty.CardType = LoyaltyCardType.CardTypeNo) INNER JOIN party ON LoyaltyCardType.LoylityAc = party.pcode where LoyaltyParty.pcode=" & Val(txtPcode.Text).ToString & " and LoyaltyParty.CvalidDate>=#" & Format(CDate(Text6.Text), "MM/dd/yyyy") & "#"

            TyrCon = New System.Data.DataTable
            ' READ ACCOUNTS    
            If G_con1 Is Nothing Then
                G_con1 = New OleDb.OleDbConnection
                G_con1.ConnectionString = ADOStrcnn
                G_con1.Open()
            Else
                If G_con1.State = ConnectionState.Closed Then G_con1.Open()
            End If

            Da1 = New OleDb.OleDbDataAdapter

            Da1 = New OleDb.OleDbDataAdapter(strTemp1, G_con1)
            Da1.Fill(TyrCon)
            Da1.Dispose()

            CardName = ""
            cardType = 0
            CardNoText = ""
            CustCardSrlNo = 0
            ApplicableTill = ""
            LoyaltyAcno = 0
            LoyaltyAcName = ""
            IsCardNoTextUse = False
            ' Only the first matching row is read. With no row, the card values keep the blank and
            ' zero defaults set above.
            If TyrCon.Rows.Count > 0 Then
                CardName = TyrCon.Rows(0).Item("CardName").ToString
                cardType = Val(TyrCon.Rows(0).Item("CardTypeNo").ToString)
                CardNoText = TyrCon.Rows(0).Item("CardNoText").ToString
                CustCardSrlNo = Val(TyrCon.Rows(0).Item("CustCardSrlNo").ToString)
                ' ApplicableTill is filled, as dd/MM/yyyy, only when the row's CustCardSrlNo is
                ' not null.
                If Not IsDBNull(TyrCon.Rows(0).Item("CustCardSrlNo")) Then ApplicableTill = Format(TyrCon.Rows(0).Item("CvalidDate"), "dd/MM/yyyy")
                LoyaltyAcno = Val(TyrCon.Rows(0).Item("LoylityAc").ToString)
                LoyaltyAcName = TyrCon.Rows(0).Item("LoyalityPointAc").ToString
            End If
            ' A non-empty card text marks the card text as in use for the footer routine.
            If CardNoText <> "" Then
                IsCardNoTextUse = True
            End If
            pcode = Text5.Text
            FooterStr = SK_FooterdetailParty("SALE")
            GrossAmt = 0
            TaxAmt = 0
            Oramt = 0
            IGstPer = 0
            Igstamt = 0
            DisAmt = 0
            ' Val turns blank or non-numeric text boxes into 0, so the footer routine always gets
            ' numbers.
            GrossAmt = Val(Text12.Text)
            TaxAmt = Val(Text40.Text)
            Oramt = Val(Text4.Text)
            IGstPer = Val(Text10.Text)
            Igstamt = Val(Text31.Text)
            DisAmt = Val(Text44.Text)
            ' Command2's caption goes in without the accelerator ampersand, e.g. "&Accept" becomes
            ' "Accept". The returned string becomes ExAText's text, which raises TextChanged and
            ' so locks the box and recalculates.
            ExAText.Text = Sk_Footerdetail(Sk_FrmFooter, Text5.Text, Text6.Text, txtPcode.Text, FooterStr, GrossAmt, TaxAmt, Oramt, IGstPer, Igstamt, DisAmt, 0, IsCardNoTextUse, CardName, cardType, CardNoText, CustCardSrlNo, ApplicableTill, LoyaltyAcno, LoyaltyAcName, Command2.Text.Replace("&", ""))


        End If

        Dim AdoRsyetc As ADODB.Recordset
        AdoRsyetc = New ADODB.Recordset

        Dim sql As String

        Dim PerDis, lastamt, parametervalue As String

        Dim testNew() As String
        Dim rcon As Integer
        Dim count As Short

        'For Automatic Filling Discount
        If (EventArgs.Control And EventArgs.KeyCode = Keys.D) Then
            ' Nothing is filled while txtCommon(3) holds no percentage.
            If Val(txtCommon(3).Text) = 0 Then
                Exit Sub
            End If

            Dim filldis As String

            'check discount in parameter
            sql = "Select * from parameter2 where ucase(fieldname1)='USEPOLDARI' AND fieldvalue1>1 and iif(FiledValue2 is null,'',FiledValue2)<>''"
            AdoRsyetc.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            Dim counts As Short
            counts = AdoRsyetc.RecordCount()

            filldis = ""

            If counts > 0 Then
                filldis = AdoRsyetc.Fields("FiledValue2").Value
            End If
            AdoRsyetc.Close()

            If filldis = "" Then Exit Sub

            If filldis <> "" Then
                ' The percentage from txtCommon(3) is also copied into Text31 before it is used
                ' for the calculation.
                Text31.Text = txtCommon(3).Text
                Dim ParameterPercent As Double
                ParameterPercent = Val(Text31.Text)

                Dim TaxablePurchase As Double
                Dim NonTaxablePurchase As Double
                Dim TaxRatePercentage As Double

                TaxablePurchase = 0
                NonTaxablePurchase = 1
                TaxRatePercentage = 0

                Dim CalType As Single
                CalType = 0
                Dim BasicValue As Double
                BasicValue = 0
                Dim bsRate As Integer
                bsRate = 0
                Dim DisAmountOUtPut As Double
                Dim IGSTPerOutPut As Double
                Dim IGstAmountOutPut As Double
                Dim OramtOutPut As Double

                DisAmountOUtPut = 0
                IGSTPerOutPut = 0
                IGstAmountOutPut = 0
                OramtOutPut = 0

                Dim strTemp As String
                ' The result is a list of entries separated by ";", each with fields separated by
                ' ":". An empty result leaves the footer grid untouched.
                strTemp = TaxCal_GetAccWiseDetail(ParameterPercent, TaxablePurchase, NonTaxablePurchase, TaxRatePercentage, CalType, filldis, BasicValue, bsRate, DisAmountOUtPut, IGSTPerOutPut, IGstAmountOutPut, OramtOutPut)

                If strTemp = "" Then Exit Sub
                Call Sk_PrepareFooterdetailGrid(Sk_FrmFooter)
                testNew = Split(strTemp, ";")
                ' Each entry appends one grid row. Field 0 goes to column 0 and field 1 to column
                ' 5; fields 2, 3 and 4 go to columns 1 to 3 with two decimals. For example,
                ' "X:7:100:5:5" gives the row X, 100.00, 5.00, 5.00, blank, 7 and adds 5 to the
                ' footer's Text12.
                For count = LBound(testNew) To UBound(testNew)
                    Dim TestSplitNew() As String
                    TestSplitNew = Split(testNew(count), ":")
                    ' The current row count is the index of the new row, because rows are numbered
                    ' from 0.
                    rcon = Sk_FrmFooter.MSHFlexGrid1.Rows
                    Sk_FrmFooter.MSHFlexGrid1.Rows = rcon + 1
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 0, TestSplitNew(0))
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 1, Format(Val(TestSplitNew(2)), "########0.00"))
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 2, Format(Val(TestSplitNew(3)), "########0.00"))
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 3, Format(Val(TestSplitNew(4)), "########0.00")) 'TO PRINT DOUBLE CONTAIN VALUE
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 4, "")
                    Sk_FrmFooter.MSHFlexGrid1.set_TextMatrix(rcon, 5, Val(TestSplitNew(1)))
                    Sk_FrmFooter.Text12.Text = Val(Sk_FrmFooter.Text12.Text) + Val(TestSplitNew(4))

                Next count
                ' ExAText shows the footer's accumulated total, which again triggers TextChanged.
                ExAText.Text = Format(Val(Sk_FrmFooter.Text12.Text), "#######0.00")
            End If
        End If

        If EventArgs.Control = True AndAlso EventArgs.KeyCode = Keys.E Then
            Dim TcsAcPer As Decimal
            Dim AcDetailRecord() As DataRow
            ' TCS settings come from the parameter2 row named TcsAccountNo. FiledValue2 holds the
            ' account code and FiledUsedName holds the percentage.
            AcDetailRecord = GetParameter2DataTable("fieldname1='TcsAccountNo'", False, 0, False)
            If AcDetailRecord.Length > 0 Then
                TcsAcPcode = Val(AcDetailRecord(0).Item("FiledValue2").ToString)
                TcsAcPer = Val(AcDetailRecord(0).Item("FiledUsedName").ToString)
            End If


            ' TcsAcPcode is not declared here. If no parameter row is found, it keeps whatever
            ' value it already had, while TcsAcPer starts at 0 on each key press.
            If TcsAcPcode <> 0 And TcsAcPer <> 0 Then

                ' CDec fails on a blank or non-numeric Text14. Because of On Error Resume Next,
                ' that skips this assignment and leaves ExAText unchanged.
                ExAText.Text = Sk_FillFooterGridAutomatically(Sk_FrmFooter, TcsAcPcode, CDec(Text14.Text), TcsAcPer, "TCS Tax Applicable When Total Sale In A Financial Year is > 50 Lakh.")


            ElseIf TcsAcPcode = 0 Then
                Dim MsgBoxResult As Windows.Forms.DialogResult
                MsgBoxResult = System.Windows.Forms.DialogResult.None

                ' Chr(13) breaks the message into separate lines for the numbered steps.
                MsgBoxResult = MessageBox.Show("TCS Account Configuration Is Not Done, Please Configure TCS Account First." & Chr(13) & "1. Create an account under group DUTIES & TAXES." & Chr(13) & "2. Tick On Use For TCS Tax." & Chr(13) & Chr(13) & "Do You Want To Create Now?", "", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                If MsgBoxResult = System.Windows.Forms.DialogResult.Yes Then
                    ' A new party form is created under the same MDI parent and preset to the
                    ' DUTIES & TAXES group (number 20). Its option for other adjustments is shown
                    ' and ticked.
                    Dim PartyForm As Form16
                    PartyForm = New Form16
                    PartyForm.MdiParent = Me.MdiParent
                    PartyLoad(PartyForm)
                    PartyForm.Combo2.Text = "DUTIES & TAXES"
                    PartyForm.TxtgroupNo.Text = "20"
                    PartyForm.chkUseForOtherAdj.Visible = True
                    PartyForm.chkUseForOtherAdj.Checked = True
                End If

            ElseIf TcsAcPer = 0 Then
                MessageBox.Show("TCS Account Percentage is not saved.")
            End If
        End If

    End Sub

    Private Sub ExAText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ExAText.KeyPress
        On Error Resume Next
        ' KeyF runs before the filters below, so it sees the original character.
        KeyF(eventArgs)

        ' Digits and letters are swallowed by setting KeyChar to 0, so the amount cannot be typed
        ' directly. Other characters, such as "." or "-", still pass through.
        If Asc(eventArgs.KeyChar) >= Asc("0") And Asc(eventArgs.KeyChar) <= Asc("9") Then
            eventArgs.KeyChar = ChrW(0)
        End If
        If (Asc(eventArgs.KeyChar) >= Asc("A") And Asc(eventArgs.KeyChar) <= Asc("Z")) Or (Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = ChrW(0)
        End If

    End Sub

    Private Sub ExAText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExAText.Leave
        On Error Resume Next
        ExAText.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub ExAText_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles ExAText.Validating
        On Error Resume Next
        ' While the form is closing, validation never blocks focus from leaving.
        If Me.isFormClosing Then

            eventArgs.Cancel = False

        Else
            ' Non-numeric text keeps focus in the box unless it is blank or only spaces. Numeric
            ' text is rewritten with two decimals, e.g. "12.5" becomes "12.50", which raises
            ' TextChanged again.
            If IsNumeric(ExAText.Text) = False Then
                If Len(LTrim(RTrim(ExAText.Text))) > 0 Then
                    eventArgs.Cancel = True
                End If
            Else
                ExAText.Text = Format(Val(ExAText.Text), "########0.00")
            End If

        End If

    End Sub
End Class
