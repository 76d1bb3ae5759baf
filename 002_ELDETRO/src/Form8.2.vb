Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class Form8
	Inherits System.Windows.Forms.Form

	Private Sub Command3_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command3.Click
        Dim pname As String
        Dim pcode As Integer
        Dim Gstr As String
        Dim snostr As String
        Dim accno As Integer
        Dim ctr As Integer
        Dim intcount As Short
        Dim dgross As Double
        Dim rsMoney As Access.Dao.Recordset

        ' Under On Error Resume Next a failing statement is skipped and the next one runs. A
        ' failed save or seek therefore does not stop logging, printing or the reload further
        ' down.
        On Error Resume Next
        Call Me.Command3.Focus()
        pname = String.Empty
        pcode = 0
        Gstr = String.Empty
        snostr = String.Empty
        Call pmsessgball.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "[money]", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Handle.ToInt32), False)
        ' This check runs after the call above. If Command3 is disabled by then, nothing is
        ' confirmed or saved.
        If Command3.Enabled = False Then Exit Sub
        ' A MoneyCheck result of 2 aborts before the user is asked to confirm.
        If MoneyCheck(Me) = 2 Then Exit Sub
        If cbAdvancePayment.CheckState = CheckState.Checked Then
            ' The advance-payment detail is read into frmAdvPaymentMoney before confirmation, so
            ' it is loaded even if the user answers No.
            Call MoneyRecordRead(Me, Text1.Text, frmAdvPaymentMoney, 1)
            Call jkCheckAdvancePayment(0)
        End If
        Dim lstUserLogModel As List(Of PmsUtl.UserLogModel) = New List(Of PmsUtl.UserLogModel)()
        Dim intstyle As Short
        Dim response As Short
        intstyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        response = MsgBox("Are You Sure", intstyle)
        If response = MsgBoxResult.No Then
            ' Answering No closes the advance-payment form and saves nothing.
            frmAdvPaymentMoney.Close()
            Exit Sub
        Else
            ' Captions include the "&" accelerator marker, so every comparison must use "&Modify"
            ' or "&Accept" exactly.
            If Command1.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If
            Dim LastAdjNoBill As String = String.Empty
            If response = MsgBoxResult.Yes Then
                snostr = Text1.Text
                If Command1.Text = "&Accept" Then
                    snostr = Text1.Text
                    pmsessgball.JK_AcceptAll(Text1.Text, "[money]", CStr(Handle.ToInt32))
                Else
                    snostr = Text1.Text
                End If
                If GetParameterDataTable("AutoAdjustment", False, 0) = True Then
                    ' Automatic adjustment runs only while LabelAdj is blank, meaning no
                    ' adjustment is recorded yet.
                    If LabelAdj.Text = "" Then
                        accno = CheckAccount(MSHFlexGrid1, 1, 2)
                        If accno > 0 Then
                            ' DAO Seek needs the index set first, and both seeks below use
                            ' "party2".
                            pms.Mytable3.Index = "party2"
                            ' This takes the first grid row whose column-1 party has accounttype
                            ' 1, with its amount from column 3. If no row matches, gross keeps
                            ' whatever value it held before and pcode stays 0.
                            For ctr = 0 To MSHFlexGrid1.Rows - 1
                                pms.Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(ctr, 1).Trim)
                                If pms.Mytable3.NoMatch = False Then
                                    If pms.Mytable3.Fields("accounttype").Value = 1 Then
                                        pname = pms.Mytable3.Fields("pname").Value
                                        gross = Val(MSHFlexGrid1.get_TextMatrix(ctr, 3))
                                        Exit For
                                    End If
                                End If
                            Next ctr
                            pms.Mytable3.Seek("=", pname)
                            If pms.Mytable3.NoMatch = False Then
                                If pms.Mytable3.Fields("accounttype").Value = 1 Then
                                    pcode = pms.Mytable3.Fields("pcode").Value
                                End If
                            End If
                            dgross = gross
                            Gstr = Text1.Text
                            ' The adjustment result is written to LabelAdj, which the check below
                            ' reads.
                            Call SK_ModAdjustBillDAO.Sk_AdjustBillDAO(Gstr, pcode, Text2.Text, dgross, LabelAdj, ADJ_TYPE.ADJ_MRT, pms.Db, True, 0, 0)
                        End If
                    End If
                End If
                ' When no adjustment exists, a RESTRICTMONEYWITHOUTADJ value above zero blocks the
                ' save. For an Accept, this exit comes after JK_AcceptAll has already run.
                If Trim(LabelAdj.Text) = "" Then
                    Dim DRV1() As DataRow
                    DRV1 = GetParameter2DataTable("fieldname1='RESTRICTMONEYWITHOUTADJ'", False, 0, False)
                    intcount = DRV1.Length
                    If intcount > 0 Then
                        intcount = 0
                        ' The string is converted implicitly to Short. A non-numeric value raises
                        ' an error that is skipped, leaving the 0 set on the line above, so the
                        ' rule stays off.
                        intcount = DRV1(0)("fieldvalue1").ToString
                    Else
                        intcount = 0
                    End If
                    If intcount > 0 Then
                        MsgBox("You Can Not Save Money Receipt Without Adjustment.")
                        Exit Sub
                    End If
                End If

                ' MoneyReceiptAdd fills lstUserLogModel, and the user-log call below sends it.
                Call MoneyReceiptAdd(Me, frmAdvPaymentMoney, 0, False, lstUserLogModel, "", Nothing)
			End If
            ' The action code is 1 for Accept and 2 for anything else.
            Call WriteUserlog_Thread(Text, snostr, "", "", "", "", "", "", lstUserLogModel, IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2), 1501)
            Dim Selectno As Integer
            Selectno = 0
            If Command1.Text = "&Accept" Then Selectno = 1
            If Command1.Text = "&Modify" Then Selectno = 2
            Call asPrepairSMSForMoney()
            ' The cursor must start at the first row before the scan.
            pms.Mytable900.MoveFirst()
            Dim StrJV As String = String.Empty
            Dim intSaleBillPrintNo As Integer
            Dim intGenSaleBill As Integer
            ' With this parameter off, Mytable900 is scanned for the row whose trimmed,
            ' upper-cased recordname is MONEYRECEIPT. The loop leaves the cursor on that row so
            ' its invoiceprintno can be read. If no row matches, intGenSaleBill stays 0 and
            ' nothing is read.
            If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                If pms.Mytable900.RecordCount > 0 Then
                    pms.Mytable900.MoveFirst()
                    Do Until pms.Mytable900.EOF
                        StrJV = ""
                        If IsDBNull(pms.Mytable900.Fields("recordname").Value) = False Then
                            StrJV = pms.Mytable900.Fields("recordname").Value.ToString.Trim.ToUpper
                        Else
                            StrJV = ""
                        End If
                        If StrJV = "MONEYRECEIPT" Then
                            intGenSaleBill = 1
                        End If
                        If intGenSaleBill = 1 Then
                            Exit Do
                        End If
                        pms.Mytable900.MoveNext()
                    Loop
                End If
                StrJV = Nothing
                If intGenSaleBill = 1 Then
                    intSaleBillPrintNo = pms.Mytable900.Fields("invoiceprintno").Value
                End If
            Else
                ' With the parameter on, the print dialog handles the receipt number saved above.
                dorlelioShowPrintDialog("MONEYRECEIPT", "",
                                   "MONEYRECEIPT", snostr, "00", "", "", False)
            End If
            ' Both buttons are disabled while the form is reset for the next entry.
            Command1.Enabled = False
            Command3.Enabled = False
            frmAdvPaymentMoney.Close()
            ' The closed detail form is replaced by a fresh instance, which the reload below uses.
            frmAdvPaymentMoney = New frmMoneyDetail
            If Command1.Text = "&Modify" Then
                Call MoneyLoad(Me, frmAdvPaymentMoney, "Modify")
                ' Text1 is cleared before the saved number is put back, so the assignment is a
                ' real change and raises TextChanged even when the number is the same.
                Text1.Text = ""
                Text78.Text = snostr
                Text1.Text = snostr
                Text1.Focus()
            Else
                ' In entry mode the next serial number is set up before the form reloads.
                Call SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "[money]", pms.Db, CStr(Handle.ToInt32))
                Call MoneyLoad(Me, frmAdvPaymentMoney, "Entry")
            End If
            intSaleBillPrintNo = 0
            intGenSaleBill = 0
            Selectno = 0
            Gstr = Nothing
            pcode = 0
            pname = Nothing
            ctr = 0
            accno = 0
            snostr = Nothing
            response = 0
            intstyle = 0
            dgross = 0.0#
            LastAdjNoBill = Nothing
            intcount = Nothing
            rsMoney = Nothing
        End If
	End Sub

    Private Sub Command3_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        ' Red marks Command3 as focused, and Lime on Leave restores the unfocused colour.
        Command3.BackColor = System.Drawing.Color.Red
	End Sub

    Private Sub Command3_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

    Private Sub Command3_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        ' Esc (27) returns focus to Text1 in modify mode and to Combo1 otherwise.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If
	End Sub

    Private Sub Command3_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command3_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right-click opens the favourites menu for this screen.
            asShowFavouritMenu(Me, "Money Receipt", "mnuaccmoneyent_Click", "MDI")
        End If
        X = 0
        Y = 0
    End Sub
End Class
