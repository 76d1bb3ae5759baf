' Menu handlers of the MDI parent open stock-transaction entry windows, send print requests to a
' print routine and launch utility and bank screens. The window handlers share one pattern:
' outside multi-window mode they read the open-copy count that asCheckFormIsOpened returns before
' "|PMS|". They then reactivate an open copy or ask asSetMultiWindowAuto whether to open another,
' and finally apply menu rights, set the MDI parent and call a load routine. Print handlers set a
' pms menu code, then pick a routine from the matching Mytable900 row or hand the choice to
' PrintDialog. Handlers with a body run under On Error Resume Next, so a failing statement is
' skipped and the rest still run.
Imports ADODB
Imports System.Runtime.InteropServices
Imports PMSWNET.modUHeader
Imports System.Windows.Forms

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on mnusetttraoutent_Click can bind the item's
    ''' Click event.
    ''' </summary>
    Public WithEvents mnusetttraoutent As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Opens a Form4103 window and loads it with ReplaceOutLoad in mode 0, after the open-copy
    ''' check described in the overview.
    ''' </summary>
    Public Sub mnusetreplout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetreplout.Click
        On Error Resume Next
        ' Passes the handler name and the application directory to pmsRmapp.jkWriteRmwFiles before
        ' any window work, as most handlers here do.
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplout_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim FormInstance As Object, SplitString As Object
        ' In multi-window mode a fresh instance is always created, with no open-copy check and no
        ' BringToFront.
        If pms.UseMultiWindow = True Then
            FormInstance = New Form4103
        Else
            ' Val reads the leading number of the part before "|PMS|", so "2|PMS|..." gives 2 and
            ' takes the final Else branch, while a non-numeric part gives 0.
            SplitString = Split(asCheckFormIsOpened("Form4103"), "|PMS|")
            ' With exactly one open copy, that copy is activated if it is not the active form. If
            ' it is already active, asSetMultiWindowAuto decides between a second copy and leaving
            ' the handler.
            If Val(SplitString(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form4103") Then
                    Call asSetFormActivate("Form4103")
                Else
                    If asSetMultiWindowAuto("Form4103", "ReplaceOut") = True Then
                        FormInstance = New Form4103
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(SplitString(0)) = 0 Then
                ' With no copy open, a new instance is used if asSetMultiWindowAuto agrees,
                ' otherwise the default Form4103 instance.
                If asSetMultiWindowAuto("Form4103", "ReplaceOut") = True Then
                    FormInstance = New Form4103
                Else
                    FormInstance = Form4103
                End If
            Else
                ' With two or more copies open, another instance is created without asking.
                FormInstance = New Form4103
            End If
            FormInstance.BringToFront()
        End If
        ' Menu rights are applied to the form before it is attached to this MDI parent and loaded.
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnusetreplout, FormInstance, 0, 0)
        FormInstance.MdiParent = Me
        ' Text6 gets today's date, day first, with day and month padded to two digits and a
        ' four-digit year.
        FormInstance.Text6.Text = Format(Now, "dd/MM/yyyy")
        ' Code 201 is stored before the load call, so it is already set when ReplaceOutLoad
        ' starts.
        pms.Menu4103 = 201
        ReplaceOutLoad(FormInstance, 0)
    End Sub

    ''' <summary>
    ''' Sets shortage code 203 and calls ShortageLoad with Nothing instead of a form. There is no
    ''' window lookup or rights check, and no Handles clause binds this method.
    ''' </summary>
    Private Sub mnusetshtdel_Click()
        On Error Resume Next
        pms.Menu3105 = 203
        ShortageLoad(Nothing)
    End Sub

    ''' <summary>
    ''' Same as mnusetshtdel_Click but with code 202.
    ''' </summary>
    Private Sub mnusetshtmodi_Click()
        On Error Resume Next
        pms.Menu3105 = 202
        ShortageLoad(Nothing)
    End Sub

    ''' <summary>
    ''' Shortage-entry version of mnusetreplout_Click for Form3105. It differs only in the names
    ''' passed to the helpers, the Menu3105 code and the ShortageLoad call, which takes just the
    ''' form.
    ''' </summary>
    Public Sub mnusetsht_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetsht.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetsht_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim FormInstance, SplitString As Object
        If pms.UseMultiWindow = True Then
            FormInstance = New Form3105
        Else
            SplitString = Split(asCheckFormIsOpened("Form3105"), "|PMS|")
            If Val(SplitString(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form3105") Then
                    Call asSetFormActivate("Form3105")
                Else
                    If asSetMultiWindowAuto("Form3105", "Shortage") = True Then
                        FormInstance = New Form3105
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(SplitString(0)) = 0 Then
                If asSetMultiWindowAuto("Form3105", "Shortage") = True Then
                    FormInstance = New Form3105
                Else
                    FormInstance = Form3105
                End If
            Else
                FormInstance = New Form3105
            End If
            FormInstance.BringToFront()
        End If
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnusetsht, FormInstance, 0, 0)
        FormInstance.MdiParent = Me
        FormInstance.Text6.Text = Format(Now, "dd/MM/yyyy")
        pms.Menu3105 = 201
        Call ShortageLoad(FormInstance)
    End Sub

    ''' <summary>
    ''' Only records code 103 in Menu1201, and nothing else happens here.
    ''' </summary>
    Private Sub mnusetstockindel_Click()
        On Error Resume Next
        pms.Menu1201 = 103
    End Sub

    ''' <summary>
    ''' Only records code 102 in Menu1201.
    ''' </summary>
    Public Sub mnusetstockinmodi_Click()
        On Error Resume Next
        pms.Menu1201 = 102
    End Sub
    ''' <summary>
    ''' Prints a transfer-in record and has no Handles clause. When Mytable328's
    ''' invoiceformatselection is False, the format comes from the TRANSFERIN row of Mytable900;
    ''' otherwise PrintDialog takes over.
    ''' </summary>
    Public Sub mnusetstockinprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        pms.Menu1201 = 104

        Dim RecordName, PrintNo, Flag
        If pms.Mytable328.Fields("invoiceformatselection").Value = False Then
            If pms.Mytable900.RecordCount > 0 Then
                pms.Mytable900.MoveFirst()
                ' Linear scan comparing the trimmed, upper-cased recordname. On a match Exit Do
                ' leaves the cursor on that row, which is the row read for invoiceprintno. Without
                ' a match Flag stays empty and the default routine runs.
                Do Until pms.Mytable900.EOF
                    If Trim(UCase(pms.Mytable900.Fields("recordname").Value)) = "TRANSFERIN" Then
                        Flag = 1
                        Exit Do
                    End If
                    pms.Mytable900.MoveNext()
                Loop
            End If

            If Flag = 1 Then
                PrintNo = pms.Mytable900.Fields("invoiceprintno").Value
                ' Print number 4444 picks the half-page routine, and 1 or any other value picks
                ' TransferInPrintDosGeneral3. For example, 7 falls to the general routine.
                Select Case PrintNo
                    Case 1
                        TransferInPrintDosGeneral3(Nothing)
                    Case 4444
                        TransferInPrintDosGeneral4444Half(Nothing)
                    Case Else
                        TransferInPrintDosGeneral3(Nothing)
                End Select
            Else
                TransferInPrintDosGeneral3(Nothing)
            End If
        Else
            ' Frame8 is shown and both Tag and Combo1 carry the record type before the dialog
            ' opens modally, so the handler waits until it closes.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "TRANSFERIN"
            PrintDialog.Text5.Text = RecordName
            PrintDialog.Combo1.Text = "TRANSFERIN"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Public Sub mnusetstockinprintlabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        RG_PurchasePrintLebel()
    End Sub

    ''' <summary>
    ''' Only sets surplus code 203 in Menu3103.
    ''' </summary>
    Private Sub mnusetsurdel_Click()
        On Error Resume Next
        pms.Menu3103 = 203
    End Sub

    Private Sub mnusetsurent_Click()
    End Sub

    ''' <summary>
    ''' Only sets surplus code 202 in Menu3103.
    ''' </summary>
    Private Sub mnusetsurmodi_Click()
        On Error Resume Next
        pms.Menu3103 = 202
    End Sub

    ''' <summary>
    ''' Unlike the other entry handlers, this one never checks for open copies and always uses the
    ''' default Form3103 instance. It sets no date, and SurplusLoad receives Nothing rather than the
    ''' form.
    ''' </summary>
    Public Sub mnusetsur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetsur.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetsur_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Form3103.BringToFront()
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnusetsur, Form3103, 0, 0)
        Form3103.MdiParent = Me

        pms.Menu3103 = 201
        Call SurplusLoad(Nothing)
    End Sub

    ''' <summary>
    ''' Only records code 8403 in Menu1300.
    ''' </summary>
    Private Sub mnusettretdel_Click()
        On Error Resume Next
        pms.Menu1300 = 8403
    End Sub

    ''' <summary>
    ''' Only records code 8402 in Menu1300.
    ''' </summary>
    Public Sub mnusettretmodi_Click()
        On Error Resume Next
        pms.Menu1300 = 8402
    End Sub

    ''' <summary>
    ''' Debit-note counterpart of mnusetstockinprint_Click. It looks for the DEBITNOTE row, and 4444
    ''' selects DebitPrintDosGeneral4444Half while 1, other values or no matching row select
    ''' DebitPrintDosGeneral3.
    ''' </summary>
    Public Sub mnusettretprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        pms.Menu1300 = 8404

        Dim RecordName, PrintNo, Flag
        If pms.Mytable328.Fields("invoiceformatselection").Value = False Then
            If pms.Mytable900.RecordCount > 0 Then
                pms.Mytable900.MoveFirst()
                Do Until pms.Mytable900.EOF
                    If Trim(UCase(pms.Mytable900.Fields("recordname").Value)) = "DEBITNOTE" Then
                        Flag = 1
                        Exit Do
                    End If
                    pms.Mytable900.MoveNext()
                Loop
            End If

            If Flag = 1 Then
                PrintNo = pms.Mytable900.Fields("invoiceprintno").Value
                Select Case PrintNo
                    Case 1
                        DebitPrintDosGeneral3(Nothing)
                    Case 4444
                        DebitPrintDosGeneral4444Half(Nothing)
                    Case Else
                        DebitPrintDosGeneral3(Nothing)
                End Select
            Else
                DebitPrintDosGeneral3(Nothing)
            End If
        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "DEBITNOTE"
            PrintDialog.Text5.Text = RecordName
            PrintDialog.Combo1.Text = "DEBITNOTE"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Public Sub mnusetttranoutprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        On Error Resume Next
        Dim x As Object
        ' The current Menu1101 is copied to x, then Menu1101 is cleared to 0 and Menu1101q set to
        ' 199, before any printing.
        x = pms.Menu1101
        pms.Menu1101 = 0
        pms.Menu1101q = 199

        Dim RecordName, PrintNo, Flag
        If pms.Mytable328.Fields("invoiceformatselection").Value = False Then
            pms.Mytable900.MoveFirst()
            If pms.Mytable900.RecordCount > 0 Then
                pms.Mytable900.MoveFirst()
                Do Until pms.Mytable900.EOF
                    If Trim(UCase(pms.Mytable900.Fields("recordname").Value)) = "TRANSFEROUT" Then
                        Flag = 1
                        Exit Do
                    End If
                    pms.Mytable900.MoveNext()
                Loop
            End If

            If Flag = 1 Then
                PrintNo = pms.Mytable900.Fields("invoiceprintno").Value
                ' Number 1 uses the general routine, 5 and 203 use their half-page routines with
                ' 0, and 4444 or any unlisted number uses the 4444 routine. Numbers 2, 6, 44 and
                ' 444 leave without printing, and so does a missing TRANSFEROUT row, because there
                ' is no Else here.
                Select Case PrintNo
                    Case 1
                        TransferOutPrintDosGeneral(Nothing)
                    Case 2
                        Exit Sub
                    Case 5
                        TransferOutPrintDosGeneral4Half(0)
                    Case 6
                        Exit Sub
                    Case 44
                        Exit Sub
                    Case 444
                        Exit Sub
                    Case 4444
                        TransferOutPrintDosGeneral4444Half(RecordName)
                    Case 203
                        TransferOutPrintDosGeneral203Half(0)
                    Case Else
                        TransferOutPrintDosGeneral4444Half(RecordName)
                End Select
            End If
        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "TRANSFEROUT"
            PrintDialog.Text5.Text = RecordName
            PrintDialog.Combo1.Text = "TRANSFEROUT"
            PrintDialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Transfer-out entry. It also registers the item through asCreateFileForRecentUsedMenu, and it
    ''' sets Menu1101 to 201 before any window decision, so the code is stored even when the handler
    ''' exits early.
    ''' </summary>
    Public Sub mnusetttraoutent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetttraoutent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Transfer OUT", "mnusetttraoutent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Call asCreateFileForRecentUsedMenu("Transfer OUT", "mnusetttraoutent_Click", "MDI", 1)
        pms.Menu1101 = 201
        Dim strfrmname As Object, strarry1101() As String
        Dim objchform1101 As String, objchstr11011 As String
        strfrmname = New Object
        If pms.UseMultiWindow = True Then
            objchform1101 = asCheckFormIsOpened("Form1101")
            strarry1101 = Split(objchform1101, "|PMS|")
            ' Unlike the other entry handlers, multi-window mode still checks for open copies
            ' here. When none are open, a new instance is created.
            If Val(strarry1101(0)) = 0 Then
                strfrmname = New Form1101
            Else
                ' A new instance is created at once. If an open copy is not the active form, that
                ' copy is activated and this new instance still goes on to be loaded.
                strfrmname = New Form1101
                If UCase(Form.ActiveForm.Name) <> UCase("Form1101") Then
                    Call asSetFormActivate("Form1101")
                Else
                    ' The second part lists the open windows separated by "/PMS/", which become
                    ' line breaks. Above 27 windows a remainder line is added; for example, 30
                    ' open gives "3 window more......".
                    If Val(strarry1101(0)) > 27 Then
                        objchstr11011 = "Total No of Transferout Form found opened: " & strarry1101(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(strarry1101(1), "/PMS/", vbCr) & vbCr & vbCr _
                                             & Val(strarry1101(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        objchstr11011 = "Total No of Transferout Form found opened: " & strarry1101(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(strarry1101(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' Because of vbDefaultButton2, No is the default button. Yes replaces the
                    ' instance with a fresh one, and No leaves the handler.
                    If MsgBox(objchstr11011, vbInformation + vbDefaultButton2 + vbYesNo, "PMS Multi Window") = vbYes Then
                        strfrmname = New Form1101
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Outside multi-window mode the flow matches mnusetreplout_Click, with "TRANSFEROUT"
            ' passed to asSetMultiWindowAuto.
            objchform1101 = asCheckFormIsOpened("Form1101")
            strarry1101 = Split(objchform1101, "|PMS|")
            If Val(strarry1101(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1101") Then
                    Call asSetFormActivate("Form1101")
                Else
                    If asSetMultiWindowAuto("Form1101", "TRANSFEROUT") = True Then
                        strfrmname = New Form1101
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(strarry1101(0)) = 0 Then
                If asSetMultiWindowAuto("Form1101", "TRANSFEROUT") = True Then
                    strfrmname = New Form1101
                Else
                    strfrmname = Form1101
                End If
            Else
                strfrmname = New Form1101
            End If
            strfrmname.BringToFront()
        End If
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnusetttraoutent, strfrmname, 0, 0)
        strfrmname.MdiParent = Me

        ' TransferOutLoad receives whichever instance was chosen above, with 0 as its second
        ' argument.
        Call TransferOutLoad(strfrmname, 0)

    End Sub

    Public Sub mnuStockGodownVerification_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStockGodownVerification.Click
        On Error Resume Next
        Dim nRetVal As Integer
        ' A return of 2 shows FrmMultiUtility centred inside this parent, and 2 or 0 then ends the
        ' handler. Any other value runs asVerifyStockGodown with 0, an empty string and False.
        nRetVal = AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Godown Stock Verification", "Godown Stock Verification", "&Old", "&New", False, False, 0, True, 0)
        If nRetVal = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If nRetVal = 2 Or nRetVal = 0 Then Exit Sub
        asVerifyStockGodown(0, "", False)
    End Sub

    Public Sub mnuutlbackupdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbackupdate.Click
        On Error Resume Next
        ' KillProcessByNamejk is called with "pmsLt" before the export, as in the full-backup
        ' handler.
        KillProcessByNamejk("pmsLt")
        SK_ExportDataToExtDb_130510()
    End Sub

    Public Sub mnuutlbackupfull_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbackupfull.Click
        On Error Resume Next
        ' The same "pmsLt" call as in mnuutlbackupdate_Click runs before DataBackup.
        KillProcessByNamejk("pmsLt")

        Call DataBackup()
    End Sub

    Public Sub mnuutlBankChequeReceive_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBankChequeReceive.Click
        On Error Resume Next

        ' Each bank utility creates a PmsConversionNet4.Main and copies pms.PMSFullScreen into it
        ' before calling the show method, which receives pms.G_Con and this form.
        Dim CobjPmsconv As New PmsConversionNet4.Main
        CobjPmsconv = New PmsConversionNet4.Main
        CobjPmsconv.PMSFullScreenVal = pms.PMSFullScreen
        CobjPmsconv.pmsShowFrmChequeRevieveFromBank(pms.G_Con, Me)

    End Sub

    Public Sub mnuutlBankcopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBankcopy.Click
        On Error Resume Next

        ' Same steps as the cheque handler, ending with the bank copy master screen.
        Dim CobjPmsconv As New PmsConversionNet4.Main
        CobjPmsconv = New PmsConversionNet4.Main
        CobjPmsconv.PMSFullScreenVal = pms.PMSFullScreen
        CobjPmsconv.pmsShowpmsFrmBankcopyMaster(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlbankint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbankint.Click
        On Error Resume Next

        ' Same steps, ending with the bank interest rate master screen.
        Dim CobjPmsconv As New PmsConversionNet4.Main
        CobjPmsconv = New PmsConversionNet4.Main
        CobjPmsconv.PMSFullScreenVal = pms.PMSFullScreen
        CobjPmsconv.pmsShowpmsFrmBankInterestrateMaster(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlbankrecon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbankrecon.Click
        On Error Resume Next

        ' Same steps, ending with the bank reconciliation master screen.
        Dim CobjPmsconv As New PmsConversionNet4.Main
        CobjPmsconv = New PmsConversionNet4.Main
        CobjPmsconv.PMSFullScreenVal = pms.PMSFullScreen
        CobjPmsconv.pmsShowpmsFrmBankReconcilationMaster(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlBatchSelectionBrowser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBatchSelectionBrowser.Click
        On Error Resume Next
        asFrmBatchListSetting.MdiParent = Me
        ' The top edge is this form's Top plus the menu strip height, minus
        ' marqueeProgressTimeoutSeconds.
        asFrmBatchListSetting.Top = Me.Top + MainMenu1.Height - marqueeProgressTimeoutSeconds
        asFrmBatchListSetting.Show()
    End Sub

    Public Sub mnuutlcalc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcalc.Click
        On Error Resume Next
        FrmCalc.MdiParent = Me
        ' The active control is stored in common.AControl before FrmCalc is shown, so it is
        ' captured while the control the user was working in still holds focus.
        common.AControl = Me.ActiveControl
        FrmCalc.Show()
    End Sub

End Class
