' Drives a voucher entry form: Command1 saves the voucher in Accept or Modify mode, Command10
' opens the reverse-charge detail dialog held in pmsFrmRevChargVhrobjControl, and Command2 closes
' the form. A save runs a fixed chain of steps: an optional reverse-charge check, the voucher and
' duplicate-cheque checks, optional advance-payment loading, a confirmation prompt, optional
' automatic bill adjustment from the grid, VoucherAdd, a user log entry and SMS preparation. After
' saving, the form rebuilds its two helper forms and reloads. Each button turns red while it has
' focus and lime when focus leaves, and the Up arrow moves focus backward.
Option Strict Off
Option Explicit On
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility

Imports PmsUtl
Partial Friend Class Form7JK
	Inherits Form
	''' <summary>
	''' Amount of the first debit grid row whose account is found in Mytable3; Command1_Click sets
	''' it and passes it to the bill adjustment as ns.
	''' </summary>
	Public gross As Double
	''' <summary>
	''' Shows the gross amount returned by the reverse-charge dialog, formatted to two decimals. It
	''' is hidden when that dialog reports the charge as not applicable.
	''' </summary>
	Public WithEvents txtReverseBasisGross As System.Windows.Forms.TextBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Text78 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	''' <summary>
	''' Unchecked whenever the reverse-charge dialog reports the charge as applicable.
	''' </summary>
	Public WithEvents ChkCreditinput As System.Windows.Forms.CheckBox
	''' <summary>
	''' When checked, saving loads advance-payment details and skips automatic bill adjustment.
	''' Applicable reverse charge unchecks it.
	''' </summary>
	Public WithEvents cbAdvancePayment As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	''' <summary>
	''' Voucher lines as read by Command1_Click: column 0 holds "Dr" or another side, column 1 the
	''' account name sought in Mytable3, and column 2 the amount.
	''' </summary>
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	''' <summary>
	''' A blank value here, in expense mode without advance payment, forces the reverse-charge
	''' dialog before a save.
	''' </summary>
	Public WithEvents LblGstinNo As System.Windows.Forms.Label
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	''' <summary>
	''' Empty until the bill adjustment call, which receives it. While it is non-empty, a repeat
	''' save skips automatic adjustment.
	''' </summary>
	Public WithEvents LabelAdj As System.Windows.Forms.Label
	''' <summary>
	''' Expense mode. Only in this mode does Command10 look up existing reverse-charge rows and open
	''' the dialog.
	''' </summary>
	Public WithEvents Raddexpense As System.Windows.Forms.RadioButton
	Public WithEvents Radpapur As System.Windows.Forms.RadioButton
	Public WithEvents cbReverserChargeBasis As System.Windows.Forms.CheckBox
	Public WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents Txttaxamt As System.Windows.Forms.TextBox
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents txtonamt As System.Windows.Forms.TextBox
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Command10 As System.Windows.Forms.Button

    ''' <summary>
    ''' Saves the voucher. The caption of Command1 ("&amp;Accept" or "&amp;Modify") chooses the mode
    ''' throughout, and the method leaves early at any failed check.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' With Resume Next, a failing step is passed over and the next statement still runs, so
        ' later steps must tolerate values left unset.
        On Error Resume Next
        Command1.Focus()
        Dim adjPartyName As String = String.Empty
        Dim adjpartycode As Object
        Dim hAdjData As String = String.Empty
        Dim rsadjparty As Recordset
        Dim TotRec As Integer
        Dim ctr As Integer
        Dim Response As Object
        Dim myvar As Object
        Dim Result As Object
        Dim Msg As Object
        Dim Style As Object
        Dim Title As Object
        Dim Help As Object
        Dim Ctxt As Object
        Dim ans As Integer
        Dim k As Integer
        Dim oldvch As Object
        Dim s As DateTime
        Dim ns As Double
        Dim pv As System.Diagnostics.Process
        Dim dtChkDetail As DataTable

        Dim Paycodedr As Integer


        Dim Paycodecr As Integer

        Dim Payamt As Double


        Dim ans1 As Object
        Dim A As Object
        Dim VOUCHER_TYPE As Object
        Dim VOUCHER_NO As String

        Dim chkdup As Object
        Dim powner As String
        Dim pname As String = String.Empty
        Dim Type1 As String
        Dim check1 As String
        Dim [cdate] As Object
        Dim ch As Object
        Dim crec1 As String
        Dim Paycode As String

        Dim adjvch As Object
        Dim CHKNO As String
        Dim checkseek As Object
        Dim cseekr As String
        Dim Cheque_Date As String
        Dim sno As Object
        Dim tstr As String
        Dim T As Short

        Dim advacnepayment As String

        Dim ddno, ddbank, ddbranch, ddtype As String

        Dim log1 As PmsUtl.UserLogModel
        Dim lstUserLog As New List(Of PmsUtl.UserLogModel)


        ' An expense voucher without advance payment and without a GSTIN must go through the
        ' reverse-charge dialog first. If the dialog ends with Lblstatus "0", the save stops and
        ' focus returns to this button.
        If cbAdvancePayment.Checked = False And Raddexpense.Checked = True Then
            If LblGstinNo.Text.Trim = "" Then
                Command10_Click(eventSender, System.EventArgs.Empty)
                If pmsFrmRevChargVhrobjControl.Lblstatus.Text = "0" Then
                    Command1.Focus()
                    Exit Sub
                End If
            End If
        End If

        pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "voucher", Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Handle.ToInt32(), False)

        ' Command1 is tested right after the preceding call, so if that call leaves the button
        ' disabled, the save ends here.
        If Command1.Enabled = False Then Exit Sub
        ' VoucherCheck returning 2 and asCheckDuplicateDDCheque returning 1 are the only results
        ' that stop the save.
        k = VoucherCheck(Me)

        If k = 2 Then Exit Sub
        If asCheckDuplicateDDCheque() = 1 Then Exit Sub

        ' Builds a fresh advance-payment form and fills it from the stored voucher numbered in
        ' Text1 before the confirmation prompt. VoucherAdd later receives this form.
        If cbAdvancePayment.CheckState = 1 Then
            jkfrmAdvPaymentVoucher = New frmMoneyDetail()
            VoucherRecordRead(Me, Text1.Text, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, 1)
            jkCheckAdvancePayment(0)
        End If


        Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Help = LTrim(RTrim(Command1.Text))
        ' Mid from position 2 drops the caption's leading "&". For "&Accept" the prompt is four
        ' spaces, "Accept !!! ", a carriage return, then "Are You Sure ?".
        Ctxt = Space(4) & Mid(CStr(Help), 2, Len(Help)) & " !!! " & Chr(13) & "Are You Sure ?"
        Response = MsgBox(Ctxt, Style)

        If Response = MsgBoxResult.No Then
            jkfrmAdvPaymentVoucher.Close()
        End If
        If Response = MsgBoxResult.Yes Then
            '******added for avoid back date validation
            If Command1.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If

            ' Keeps the voucher number before the form is reloaded. It is logged, and in Modify
            ' mode it is written back to re-show the same voucher.
            myvar = Text1.Text
            If Command1.Text = "&Accept" Then
                myvar = Text1.Text
                pmsessgballVoucher.JK_AcceptAll(Text1.Text, "voucher", Handle.ToInt32())
            Else
                myvar = Text1.Text
            End If

            If Command1.Text = "&Accept" Then k = 1
            If Command1.Text = "&Modify" Then k = 2

            ' Automatic adjustment runs only when the AutoAdjustment parameter is on, no advance
            ' payment is involved, and LabelAdj shows no earlier adjustment.
            If CBool(KbModCommonForAll.GetParameterDataTable("AutoAdjustment", False, 0) = True And cbAdvancePayment.Checked = False) Then


                If LabelAdj.Text = "" Then

                    ' CheckAccount must return a positive value over the grid before any debit
                    ' party is looked up.
                    k = CheckAccount(MSHFlexGrid1, 2, 1)
                    If k > 0 Then
                        ' Stops at the first row that is both found in Mytable3 and marked "Dr".
                        ' That row supplies the party name and the gross amount from column 2.
                        For ctr = 0 To MSHFlexGrid1.Rows - 1
                            Mytable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(ctr, 1))))
                            If Mytable3.NoMatch = False Then
                                If LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(ctr, 0))) = "Dr" Then
                                    adjPartyName = CStr(Mytable3.Fields("pname").Value)
                                    gross = Val(MSHFlexGrid1.get_TextMatrix(ctr, 2))
                                    Exit For
                                End If
                            End If
                        Next ctr
                        ' A second lookup by the saved name gets the party code. If no debit row
                        ' matched, adjPartyName stays empty and adjpartycode stays unset.
                        Mytable3.Seek("=", adjPartyName)
                        If Mytable3.NoMatch = False Then
                            adjpartycode = Mytable3.Fields("pcode").Value
                        End If

                        ns = gross
                        hAdjData = Text1.Text
                        ' Adjusts bills for this voucher number, party and date against the debit
                        ' amount ns. LabelAdj is passed in, which is why a filled LabelAdj skips
                        ' this block on the next save.
                        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(hAdjData, adjpartycode, Text2.Text, ns, LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, Db, True, 0, 0)

                    End If
                End If
            End If

            VoucherAdd(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl)
            ' The action code is 1 when the caption without "&" is "Accept", otherwise 2.
            PmsUtl.WriteUserlog_Thread(Me.Text, myvar, "ACCOUNTS",
                                                              "", "", "", "", "",
                                                              lstUserLog,
                                                              IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2), 5101)


            asPrepairSMSForVoucher()
            ' Both buttons are disabled as soon as the voucher is written, so a second click
            ' cannot save it again.
            Command1.Enabled = False
            Command3.Enabled = False
            ' Both helper forms are closed and replaced with new instances, so the next voucher
            ' starts without the previous one's reverse-charge or payment data.
            pmsFrmRevChargVhrobjControl.Close()
            jkfrmAdvPaymentVoucher.Close()

            jkfrmAdvPaymentVoucher = New frmMoneyDetail()
            pmsFrmRevChargVhrobjControl = New pmsFrmRevChargeVhrObjJK()

            If Command1.Text = "&Modify" Then


                ' Modify mode reloads for editing and puts the saved number back into Text1 and
                ' Text78. Clearing Text1 first makes the assignment an actual text change even
                ' though the number is unchanged.
                VoucherLoad(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, "Modify", "")
                Text1.Text = ""
                Text78.Text = myvar
                Text1.Text = myvar
                Text1.Focus()

            Else
                VoucherLoad(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, "", "")
            End If
        End If
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' Up arrow sends Shift+Tab, moving focus to the previous control.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then System.Windows.Forms.SendKeys.Send("+{Tab}")
    End Sub

    ''' <summary>
    ''' Escape (27) sends focus to Text1 in Modify mode, where a voucher number is entered, and
    ''' otherwise to Combo1.
    ''' </summary>
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Forwards the press to Form7_MouseDown. Dividing by &amp;H100000 turns MouseButtons.Left
    ''' (&amp;H100000) into 1 and Right (&amp;H200000) into 2, and multiplying restores it. The
    ''' coordinates go to twips and back to pixels, and clicks and wheel delta are passed as 0.
    ''' </summary>
    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Call Form7_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(CDbl(X))), CInt(VB6.TwipsToPixelsY(CDbl(Y))), 0))
    End Sub

    ''' <summary>
    ''' Prepares and shows the reverse-charge dialog. Command1_Click also calls it and then reads
    ''' Lblstatus from the dialog.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        Command10.Focus()
        ' The existing-record check runs before the amount, date, caption and voucher number are
        ' copied into the dialog.
        rKChkExistingVCHRCM()
        pmsFrmRevChargVhrobjControl.txtdramt.Text = Text8.Text

        pmsFrmRevChargVhrobjControl.Text2.Text = Text2.Text
        pmsFrmRevChargVhrobjControl.Label25.Text = Command1.Text
        pmsFrmRevChargVhrobjControl.TxtVchno.Text = Text1.Text


        If Command1.Text = "&Modify" Then
            pmsFrmRevChargVhrobjControl.Label22.Visible = True ' for modify time only show
        Else
            pmsFrmRevChargVhrobjControl.Label22.Visible = False ' for modify time only show
            pmsFrmRevChargVhrobjControl.Label22.Visible = True ' for accept mode time only show
        End If


        Dim mVoucherNo As Object
        If Raddexpense.Checked = True Then
            Dim RRS As Recordset
            Dim qdfROpen As QueryDef
            Dim stROpen As String = String.Empty
            Dim vhrCount As Integer = 0
            stROpen = ""
            mVoucherNo = Trim(Text1.Text)
            ' A parameterised DAO query counts reverse-charge rows already stored for this voucher
            ' number with invtype 'VHR'. The voucher number is bound through pSno rather than
            ' joined into the SQL.
            stROpen = "PARAMETERS pSno Text ( 255 ); select * from voucherrevchargedetail where sno=[pSno] and invtype='VHR'"
            qdfROpen = Db.CreateQueryDef("", stROpen)
            qdfROpen.Parameters("pSno").Value = mVoucherNo
            RRS = qdfROpen.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' On a freshly opened dynaset, RecordCount may not be the full count but is nonzero
            ' whenever any row exists, which is all the test below needs.
            vhrCount = RRS.RecordCount
            ' Existing rows: the dialog opens directly. Status 1 copies its gross, on-amount and
            ' tax into the form; for example, a gross of "1234.5" shows as "1234.50".
            If vhrCount > 0 Then
                pmsFrmRevChargVhrobjControl.ShowDialog()
                If CDbl(pmsFrmRevChargVhrobjControl.Lblstatus.Text) = 1 Then
                    txtReverseBasisGross.Text = Val(pmsFrmRevChargVhrobjControl.lblGross.Text)
                    txtReverseBasisGross.Text = Format(Val(txtReverseBasisGross.Text), "###0.00")
                    txtonamt.Text = Val(pmsFrmRevChargVhrobjControl.lbonamt.Text)
                    txtonamt.Text = Format(Val(txtonamt.Text), "###0.00")
                    Txttaxamt.Text = Val(pmsFrmRevChargVhrobjControl.lbltaxamt.Text)
                    Txttaxamt.Text = Format(Val(Txttaxamt.Text), "###0.00")

                End If
            Else
                ' No stored rows: a party with a GSTIN only draws a warning. Then
                ' lblstatusWithoutsave "0" routes to rKVhrReverchargeDetails instead of the
                ' dialog.
                If LblGstinNo.Text <> "" Then
                    MsgBox("Be Care Full Gstin No Is Present Of Party.", MsgBoxStyle.Information, "PMS")
                End If
                If CDbl(pmsFrmRevChargVhrobjControl.lblstatusWithoutsave.Text) = 0 Then
                    rKVhrReverchargeDetails()
                Else
                    pmsFrmRevChargVhrobjControl.ShowDialog()
                    If CDbl(pmsFrmRevChargVhrobjControl.Lblstatus.Text) = 1 Then
                        txtReverseBasisGross.Text = Val(pmsFrmRevChargVhrobjControl.lblGross.Text)
                        txtReverseBasisGross.Text = Format(Val(txtReverseBasisGross.Text), "###0.00")
                        txtonamt.Text = Val(pmsFrmRevChargVhrobjControl.lbonamt.Text)
                        txtonamt.Text = Format(Val(txtonamt.Text), "###0.00")
                        Txttaxamt.Text = Val(pmsFrmRevChargVhrobjControl.lbltaxamt.Text)
                        Txttaxamt.Text = Format(Val(Txttaxamt.Text), "###0.00")


                        ' Applicable reverse charge shows the three amount fields with their
                        ' labels and clears credit input and advance payment. Otherwise, the
                        ' fields are hidden.
                        If pmsFrmRevChargVhrobjControl.rcmapplicable.Checked = True Then
                            Label8.Visible = True
                            txtReverseBasisGross.Visible = True
                            Label20.Visible = True
                            txtonamt.Visible = True
                            Label21.Visible = True
                            Txttaxamt.Visible = True
                            ChkCreditinput.CheckState = System.Windows.Forms.CheckState.Unchecked
                            cbAdvancePayment.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            Label8.Visible = False
                            txtReverseBasisGross.Visible = False
                            Label20.Visible = False
                            txtonamt.Visible = False
                            Label21.Visible = False
                            Txttaxamt.Visible = False
                        End If
                    End If
                End If
            End If
            ' The recordset is opened and closed only inside expense mode.
            RRS.Close()
        End If

    End Sub

    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Style 1 + 32 is OK/Cancel with a question icon, and only OK closes the form. The prompt is
    ''' the caption without its first character, followed by "Close This Window.".
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Command2.Focus()
        Dim Response As Object
        Dim Style As Object
        Dim Title As Object
        Dim Help As Object
        Dim Ctxt As Object
        Style = 1 + 32 ' Define buttons.
        Help = LTrim(RTrim(Command2.Text))
        Ctxt = Space(4) & Mid(CStr(Help), 2, Len(Help)) & " !!! " & Chr(13) & "Close This Window."
        Response = MsgBox(Ctxt, Style)
        If Response = MsgBoxResult.Ok Then
            ' Validation is disabled before closing so that control validation handlers cannot
            ' cancel the close. COM objects are released before the form goes away.
            AutoValidate = System.Windows.Forms.AutoValidate.Disable
            mpReleaseComObject()
            Me.Close()
        End If
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' Key code 38 is the Up arrow, handled as in Command1.
        If KeyCode = 38 Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Call Form7_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(CDbl(X))), CInt(VB6.TwipsToPixelsY(CDbl(Y))), 0))
    End Sub
End Class
