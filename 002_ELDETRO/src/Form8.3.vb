' Money receipt form logic for deleting a receipt, editing its account grid and running bill
' adjustment against the debtor or creditor row. The delete button first looks for EMI journals
' linked to the receipt, then asks for confirmation. On Yes it updates EMI, deletes the receipt,
' writes the user log, checks for SMS and reloads the detail form in "Delete" mode. Ctrl+D, and
' Command5 which sends Ctrl+D, takes the first grid row whose party has accounttype 1 and passes
' its pcode and amount to the bill adjustment. Double-clicking a grid row moves it back into the
' entry fields unless an adjustment is already present. These handlers share the pms.Mytable3
' party table, switching its index between "party2" and "party1", and the gross field. Nearly
' every handler uses On Error Resume Next, so a failing call is skipped and the lines after it
' still run.
Option Strict Off
Option Explicit On
Imports ELDETRO.DateFunc
Imports ELDETRO.PmsModGLOBAL
Imports ELDETRO.PmsModGLOBAL_VB6
Imports ELDETRO.PmsTblStruct
Imports ELDETRO.PMSMsgProgram
Imports DAO = Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.pmsEss_SharedAllGb
Imports ELDETRO.Sk_Mod_Req_Globalfunction

Partial Friend Class Form8
    Inherits System.Windows.Forms.Form
    Dim P_Cl As Object
    ''' <summary>
    ''' Not declared WithEvents, so Form8_Load wires its TextChanged handler with AddHandler.
    ''' </summary>
    Public lblMoneySno As System.Windows.Forms.TextBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Leaves early when the button is disabled or MoneyCheck returns 2. Otherwise it warns about
    ''' EMI-linked journals, then asks the user to confirm before anything is deleted.
    ''' </summary>
    Private Sub Command8_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next

        Command8.Focus()
        Dim SubSno As Integer
        Dim Reply As String = String.Empty, ReplySno As Integer, Str As String = String.Empty
        Dim k As Integer, DiscType As Integer
        Dim UserlogList As New List(Of PmsUtl.UserLogModel)
        '********* GST ACCOUNT  on 10-04-2017
        pmsessgball.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "[money]", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32(), False)


        If Command8.Enabled = False Then
            Exit Sub
        End If

        pms.Menu8 = AccountVouMnu2.mnuAccMoneyReceiptDelete
        DiscType = MoneyCheck(Me)
        If DiscType = 2 Then
            Exit Sub
        End If
        Dim stQry As String = String.Empty

        ' The receipt number goes in as the pFromNo parameter rather than being joined into the
        ' SQL. Adjustvalue rows of type 15 with totype 'Journal' give the journals made from this
        ' receipt, and a match in emidetail means that journal was used in an EMI.
        stQry = "PARAMETERS pFromNo Text ( 255 ); select jrlno from emidetail where jrlno in (select tono from adjustvalue where fromno=[pFromNo] and [type]=15 and totype='" & "Journal" & "')"
        Dim rsledger As DAO.Recordset
        Dim qdLedger As DAO.QueryDef
        qdLedger = pms.Db.CreateQueryDef("", stQry)
        qdLedger.Parameters("pFromNo").Value = LTrim(RTrim(Text1.Text))
        rsledger = qdLedger.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' On a DAO dynaset RecordCount counts only the records reached so far, but it is above
        ' zero as soon as any row exists, so this works as an "any rows" test.
        Dim rsCount As Short = rsledger.RecordCount

        Dim M_str As String = String.Empty
        If rsCount > 0 Then
            Do While Not rsledger.EOF
                ' Only a non-empty jrlno raises the prompt. Answering Yes leaves the loop, so the
                ' user is asked once however many rows match.
                If rsledger.Fields("jrlno").Value <> "" Then
                    M_str = "Money Receipt, You want to delete has Journal Adjusted which was used in EMI." + vbCr + "However, Do you want to Delete Money Receipt?"
                    If MsgBox(M_str, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "EMI Adjusted") = MsgBoxResult.No Then
                        rsledger.Close()
                        Exit Sub
                    Else
                        Exit Do 'without this also it will come in loop
                    End If
                End If
                rsledger.MoveNext()
            Loop
        End If

        rsledger.Close()

        ' Style 36 is vbYesNo (4) plus vbQuestion (32).
        SubSno = 36
        Str = LTrim(RTrim(Command8.Text))
        ' Mid from position 2 drops the caption's first character. For a caption "&Delete" the
        ' prompt reads "    Delete !!! ", then a line break and "Are You Sure ?".
        M_str = Space(4) & Mid(Str, 2, Len(Str)) & " !!! " & vbCr & "Are You Sure ?"
        ReplySno = MsgBox(M_str, SubSno)

        If ReplySno = vbYes Then
            ' JK_DeleteAll is skipped while Command1's caption is "&Accept".
            If Command1.Text <> "&Accept" Then
                pmsessgball.JK_DeleteAll(Text1.Text, "[money]", Me.Handle.ToInt32())
            End If
            ' Reply keeps the receipt number so that Text1 and Text78 can be set back to it after
            ' the delete and reload.
            Reply = Text1.Text
            pms.Menu8 = AccountVouMnu2.mnuAccMoneyReceiptDelete
            Me.Text = "Money Receipt Delete"
            k = 0
            ' Menu8 was set to the delete entry two lines above, so this test always passes and
            ' CheckForSMS receives k = 3.
            If pms.Menu8 = AccountVouMnu2.mnuAccMoneyReceiptDelete Then
                k = 3
            End If
            ' The EMI update runs with mode 1 before MoneyReceiptDelete, while the receipt data is
            ' still in place.
            Sk_Mod_Req_Globalfunction.asUpdateEMIFromMoneyReceipt(Me.LabelAdj, Text1.Text, 1)


            ' MoneyReceiptDelete fills UserlogList, and the next line hands that list to the
            ' threaded user log writer.
            MoneyReceiptDelete(Me, UserlogList)
            PmsUtl.WriteUserlog_Thread(Me.Text, Reply, "", "", "", "", "", "", UserlogList, AccountVouMnuUserLog.mnuAccMoneyReceiptDelete, UserLogVouMnu2.mnuAccMoneyReceiptDelete)
            PMSModMailSMS.CheckForSMS("MONEYRECEIPT", Reply, k)
            ' The detail form is closed and replaced by a new frmMoneyDetail, so MoneyLoad fills a
            ' fresh instance in "Delete" mode.
            frmAdvPaymentMoney.Close()
            frmAdvPaymentMoney = New frmMoneyDetail
            Text78.Text = Reply
            Text1.Text = Reply
            MoneyLoad(Me, frmAdvPaymentMoney, "Delete")
            Command1.Enabled = False
            Command3.Enabled = False
            If pms.Menu8 = AccountVouMnu2.mnuAccMoneyReceiptDelete Then
                Text1.Text = Reply
            End If
        End If
        k = 0 : Reply = Nothing : ReplySno = 0 : Str = Nothing : SubSno = 0 : DiscType = 0 : stQry = Nothing : rsledger = Nothing : rsCount = Nothing : M_str = Nothing
        Exit Sub
    End Sub

    Private Sub Command8_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        On Error Resume Next
        ' A right click offers this form as a favourite menu entry.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Money Receipt", "mnuaccmoneyent_Click", "MDI")
        End If
        Exit Sub
    End Sub

    Private Sub Command8_Enter(sender As Object, e As EventArgs) Handles Command8.Enter
        On Error Resume Next
        ' The button turns red while it has focus and back to lime when focus leaves.
        Command8.BackColor = Color.Red
    End Sub
    Private Sub Command8_Leave(sender As Object, e As EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = Color.Lime
    End Sub
    Private Sub Command9_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Command9.Focus()

        ' Acts only when advance payment is checked. It rereads the receipt in Text1 into
        ' frmAdvPaymentMoney, then runs jkCheckAdvancePayment with 1.
        If cbAdvancePayment.CheckState = System.Windows.Forms.CheckState.Checked Then
            MoneyRecordRead(Me, (Text1.Text), frmAdvPaymentMoney, 1)

            jkCheckAdvancePayment(1)
        End If
        Exit Sub
    End Sub

    Private Sub Command9_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = Color.Red
    End Sub

    Private Sub Command9_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command9.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        Exit Sub
    End Sub

    Private Sub Command9_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        On Error Resume Next

        ' Esc (code 27) sends focus to Text1 when Command1 reads "&Modify", otherwise to Combo1.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
            Exit Sub
        End If
    End Sub

    Private Sub Command9_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = Color.Lime
    End Sub

    Private Sub Form8_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' In VB, Not binds tighter than And, so this means F1 pressed without Ctrl.
        If Not eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If

        Dim Reply As String
        Dim oldcode As Integer = 0
        Dim RReply As String = Nothing
        Dim i As Integer, K As Integer
        Dim Sales As Double
        ' Rows are scanned top-down on the "party2" index, and the first party with accounttype 1
        ' supplies its pname and its column 3 amount. For rows "Cash" and "ABC Traders" (type 1,
        ' 5000), RReply becomes "ABC Traders" and gross 5000. A second seek on that name then
        ' fetches its pcode for the adjustment.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            K = CheckAccount(MSHFlexGrid1, 1, 2)
            If K > 0 Then
                pms.Mytable3.Index = "party2"
                For i = 0 To MSHFlexGrid1.Rows - 1
                    pms.Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(i, 1).Trim())
                    If pms.Mytable3.NoMatch = False Then
                        If pms.Mytable3.Fields("accounttype").Value = 1 Then
                            RReply = pms.Mytable3.Fields("pname").Value   '***** Assign Debtor/Creditor Name to reply
                            ' gross is not cleared in this handler, so when no row matches it
                            ' keeps whatever value it last held.
                            gross = Val(MSHFlexGrid1.get_TextMatrix(i, 3))   ''20.10.2020

                            Exit For
                        End If
                    End If
                Next

                pms.Mytable3.Seek("=", RReply)
                If pms.Mytable3.NoMatch = False Then
                    If pms.Mytable3.Fields("accounttype").Value = 1 Then
                        oldcode = pms.Mytable3.Fields("pcode").Value
                    End If
                End If

                Sales = gross
                Reply = Text1.Text
                Sk_ModAdjustBillDAO.Sk_AdjustBillDAO(Reply, oldcode, Text2.Text, Sales, Me.LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, False, 0, 0)

            End If
        End If
        ' Ctrl+F shows Frame8 and moves focus to Combo18.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F Then '22-08-2016
            Frame8.Visible = True
            Combo18.Focus()
        End If


        '27-07-2011 Enable Disable Command5
        K = CheckAccount(MSHFlexGrid1, 1, 2)
        If K > 0 Then
            Command5.Enabled = True
        Else
            Command5.Enabled = False
        End If
        If cbAdvancePayment.CheckState = System.Windows.Forms.CheckState.Checked Then
            Command5.Enabled = False
        End If


        If eventArgs.Alt = True Then
            ' Alt+C or Alt+R moves focus to Command2.
            If (eventArgs.KeyCode = System.Windows.Forms.Keys.C) OrElse (eventArgs.KeyCode = System.Windows.Forms.Keys.R) Then
                Command2.Focus()
            End If
        End If

        Reply = Nothing
        oldcode = Nothing
        RReply = Nothing
        i = Nothing
        K = Nothing
        Sales = Nothing
        Exit Sub
    End Sub
    ' The line's OK, as the journal's: the shared VoucherLineAdd.
    Private Sub Command4_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command4.Click
        VoucherLineAdd(Me)
    End Sub

    ' CR ADJUST is Ctrl+D's adjustment above (as the multi voucher's Ctrl+D clicks its CR ADJUST).
    Private Sub Command5_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command5.Click
        Form8_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
    End Sub

    ' M.Receipt No: the collector and manual receipt dialog, which writes Label16 and Label20 (saved as
    ' Collectedby and MRecno).
    Private Sub Command7_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command7.Click
        Sk_MoneyCollbydetail(Text2.Text, Label16, Label20)
    End Sub

    Private Sub Form8_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' The handler is attached on each load, paired with the field declared without WithEvents.
        AddHandler lblMoneySno.TextChanged, AddressOf lblMoneySno_TextChanged
        P_Cl = My.Computer.Name
        Dim Exists As Integer, sFileName As String = Nothing

        P_Cl = Nothing
        ' Resizes the form first, then shows the party adjustment balance alert.
        asResizeForm(Me, False, 0, 0)
        DisplayAlertPartyAdjustBal()
        Exit Sub
    End Sub

    Private Sub Form8_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        Dim K As Integer
        K = CheckAccount(MSHFlexGrid1, 1, 2)
        If K > 0 Then
            Command5.Enabled = True
        Else
            Command5.Enabled = False
        End If
        If cbAdvancePayment.CheckState = System.Windows.Forms.CheckState.Checked Then
            Command5.Enabled = False
        End If
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Money Receipt", "mnuaccmoneyent_Click", "MDI")
        End If
        K = Nothing
        Exit Sub
    End Sub

    Private Sub Form8_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Passes Text1, Text78, the "mno" field, the "[money]" table and this window's handle, the
        ' same table, field and handle arguments used in the delete handler.
        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "[money]", pms.Db, Me.Handle.ToInt32())
    End Sub


    ''' <summary>
    ''' Moves the selected grid row into the entry fields and removes it from the grid. When the
    ''' row's party has accounttype 1, it first checks for an existing bill adjustment, and if one
    ''' is found it jumps to LLL and leaves the grid unchanged.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Dim Reply As Integer
        Dim BilReply As Boolean
        Dim K As Integer
        Dim oldcode As Integer, RReply As String = String.Empty
        Dim Sales As Double
        Dim PartyName As String = String.Empty
        Dim PartyCode As Integer
        Dim PartyCheck As String = String.Empty


        pms.Mytable3.Index = "party2"
        If MSHFlexGrid1.Rows > 0 Then
            K = MSHFlexGrid1.Row
            PartyCheck = MSHFlexGrid1.get_TextMatrix(K, 1)
            pms.Mytable3.Seek("=", PartyCheck)

            If pms.Mytable3.NoMatch = False Then
                If pms.Mytable3.Fields("accounttype").Value = 1 Then
                    ' PartyName is given the receipt number from Text1, and that value is what the
                    ' adjustment check receives.
                    PartyName = Text1.Text
                    pms.Mytable3.Index = "party2"
                    For PartyCode = 0 To MSHFlexGrid1.Rows - 1
                        pms.Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(PartyCode, 1).Trim())
                        If pms.Mytable3.NoMatch = False Then
                            If pms.Mytable3.Fields("accounttype").Value = 1 Then
                                RReply = pms.Mytable3.Fields("pname").Value   '***** Assign Debtor/Creditor Name to reply
                                gross = Val(MSHFlexGrid1.get_TextMatrix(PartyCode, 3))   ''20.10.2020

                                Exit For
                            End If
                        End If
                    Next

                    pms.Mytable3.Seek("=", RReply)
                    If pms.Mytable3.NoMatch = False Then
                        If pms.Mytable3.Fields("accounttype").Value = 1 Then
                            oldcode = pms.Mytable3.Fields("pcode").Value
                        End If
                    End If

                    Sales = gross
                    ' Switched to "party1" before the validation call. LLL sets it again, so the
                    ' table leaves this handler on "party1" by either path.
                    pms.Mytable3.Index = "party1" 'Check Party Name Index
                    '13-11-2012
                    BilReply = Sk_ModAdjustBillDAO.Sk_BillAdjValidateDAO(PartyName, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, 1, Sales)

                    If BilReply = True Then
                        MsgBox("Adjustment Present ! Please Check")
                        GoTo LLL
                    End If
                End If
            End If

            ' Grid columns 0 to 3 go to Combo3, Text3, Text4 and Text5.
            Combo3.Text = MSHFlexGrid1.get_TextMatrix(K, 0)
            Text3.Text = MSHFlexGrid1.get_TextMatrix(K, 1)
            Text4.Text = MSHFlexGrid1.get_TextMatrix(K, 2)
            Text5.Text = MSHFlexGrid1.get_TextMatrix(K, 3)
            MSHFlexGrid1.set_TextMatrix(K, 0, "")
            MSHFlexGrid1.set_TextMatrix(K, 1, "")
            MSHFlexGrid1.set_TextMatrix(K, 2, "")
            MSHFlexGrid1.set_TextMatrix(K, 3, "")

            ' Text7 holds the row count; Val turns "3" into 2 here.
            Text7.Text = Val(Text7.Text) - 1
            ' Each row below K moves up one place. With 4 rows and K = 1, rows 2 and 3 move to 1
            ' and 2, and the row count drops to 3. If K is the last row the loop does not run, and
            ' the blanked row is simply removed.
            For Reply = K To MSHFlexGrid1.Rows - 2
                MSHFlexGrid1.set_TextMatrix(Reply, 0, MSHFlexGrid1.get_TextMatrix(Reply + 1, 0))
                MSHFlexGrid1.set_TextMatrix(Reply, 1, MSHFlexGrid1.get_TextMatrix(Reply + 1, 1))
                MSHFlexGrid1.set_TextMatrix(Reply, 2, MSHFlexGrid1.get_TextMatrix(Reply + 1, 2))
                MSHFlexGrid1.set_TextMatrix(Reply, 3, MSHFlexGrid1.get_TextMatrix(Reply + 1, 3))
            Next Reply
            MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            SetBalance(Me)
        End If
LLL:
        pms.Mytable3.Index = "party1"
        Reply = 0 : BilReply = Nothing : Sales = 0 : oldcode = Nothing : RReply = Nothing : PartyCode = 0 : PartyName = Nothing : PartyCheck = Nothing : K = Nothing
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(eventSender As System.Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' In the flex grid's shift mask, 2 means Ctrl alone, so Ctrl+A or an unmodified F9 moves
        ' focus to Combo3.
        If (eventArgs.keyCode = System.Windows.Forms.Keys.A And eventArgs.shift = 2) Or (eventArgs.shift = 0 And eventArgs.keyCode = System.Windows.Forms.Keys.F9) Then
            Combo3.Focus()
        End If
    End Sub
End Class
