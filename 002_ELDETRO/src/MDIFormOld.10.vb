' These are menu click handlers on the MDI parent form. They open the replace-out, shortage,
' surplus and transfer-out entry windows, print transfer-in, debit-note and transfer-out
' documents, and launch backup, bank, batch, calculator and system utilities. The window handlers
' follow one path: log the click, decide from UseMultiWindow and the open-instance count returned
' by asCheckFormIsOpened whether to create, reuse or activate a form, apply menu rights with
' Sk_GetMenuRight, parent the form to Me, set a shared numeric menu code, and then call the
' matching load routine. The print handlers branch on Mytable328's invoiceformatselection flag.
' They either scan Mytable900 for a named record and pick a print routine by its invoiceprintno,
' or they show PrintDialog tagged with that record name. Every handler uses On Error Resume Next,
' so a failing statement is skipped and the rest of the handler still runs.
Option Strict Off
Option Explicit On
Imports PmsUserRightsNet4


Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Sub mnusetreplout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetreplout.Click
        On Error Resume Next
        ' Logs the handler name and the application directory through pmsRmapp.jkWriteRmwFiles
        ' before any window logic runs.
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplout_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        ' These are late-bound Objects under Option Strict Off, so members such as Text6 and
        ' MdiParent are resolved only at run time on whichever form ends up in newForm.
        Dim newForm, CheckOpenForm, Data As Object

        ' In multi-window mode a fresh Form4103 is always created, and no check is made for copies
        ' that are already open.
        If UseMultiWindow Then
            newForm = New Form4103
        Else
            ' The result is a "|PMS|"-separated string whose first field, read with Val, is the
            ' number of open instances, so "1|PMS|..." gives Data(0) = "1".
            CheckOpenForm = asCheckFormIsOpened("Form4103")
            Data = Split(CheckOpenForm, "|PMS|")
            If Val(Data(0)) = 1 Then
                ' With exactly one copy open, the window is only activated if it is not already
                ' the active form; the comparison is case-insensitive through UCase.
                If UCase(Form.ActiveForm.Name) <> UCase("Form4103") Then
                    Call asSetFormActivate("Form4103")
                Else
                    ' The single open copy is already active, so asSetMultiWindowAuto decides
                    ' whether a second copy is opened; False leaves the existing one and exits.
                    If asSetMultiWindowAuto("Form4103", "ReplaceOut") = True Then
                        newForm = New Form4103
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(Data(0)) = 0 Then
                    ' No copy is open. True gives a new instance, otherwise the project's default
                    ' Form4103 instance is reused.
                    If asSetMultiWindowAuto("Form4103", "ReplaceOut") = True Then
                        newForm = New Form4103
                    Else
                        newForm = Form4103
                    End If
                Else
                    ' When more than one copy is open, a new instance is always made.
                    newForm = New Form4103
                End If
            End If
            newForm.BringToFront()
        End If

        ' Menu rights for this menu item are applied to the chosen form before it is parented and
        ' loaded.
        Call Sk_GetMenuRight(mnusetreplout, newForm, 0, 0)

        newForm.MdiParent = Me
        ' Prefills Text6 with today's date as zero-padded day, month and four-digit year separated
        ' by slashes.
        newForm.Text6.Text = Format(Now, "dd/MM/yyyy")
        ' Code 201 is set before ReplaceOutLoad runs; it is the same entry code the shortage and
        ' surplus handlers use for their own menu variables.
        menu4103 = 201

        Call ReplaceOutLoad(newForm, 0)

    End Sub

    Private Sub mnusetshtdel_Click()
        On Error Resume Next
        ' Code 203 goes with delete and 202 with modify on menu3105, while the entry handler uses
        ' 201. This handler loads shortage data with no window object.
        menu3105 = 203
        Call ShortageLoad(Nothing)
    End Sub

    Private Sub mnusetshtmodi_Click()
        On Error Resume Next
        menu3105 = 202
        Call ShortageLoad(Nothing)
    End Sub

    ''' <summary>
    ''' Follows the same create, reuse or activate flow as the replace-out handler, but for Form3105
    ''' and the "Shortage" key.
    ''' </summary>
    Sub mnusetsht_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetsht.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetsht_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim newForm, CheckOpenForm, Data As Object

        If UseMultiWindow Then
            newForm = New Form3105
        Else
            CheckOpenForm = asCheckFormIsOpened("Form3105")
            Data = Split(CheckOpenForm, "|PMS|")
            If Val(Data(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form3105") Then
                    Call asSetFormActivate("Form3105")
                Else
                    If asSetMultiWindowAuto("Form3105", "Shortage") = True Then
                        newForm = New Form3105
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(Data(0)) = 0 Then
                    If asSetMultiWindowAuto("Form3105", "Shortage") = True Then
                        newForm = New Form3105
                    Else
                        newForm = Form3105
                    End If
                Else
                    newForm = New Form3105
                End If
            End If
            newForm.BringToFront()
        End If
        Call Sk_GetMenuRight(mnusetsht, newForm, 0, 0)

        newForm.MdiParent = Me
        newForm.Text6.Text = Format(Now, "dd/MM/yyyy")
        ' The entry code 201 is set after the window is prepared and before ShortageLoad receives
        ' it.
        menu3105 = 201

        Call ShortageLoad(newForm)

    End Sub

    Private Sub mnusetstockindel_Click()
        On Error Resume Next
        ' Only records the delete code 103 in menu1201; nothing is opened or loaded here.
        menu1201 = 103
    End Sub

    Sub mnusetstockinmodi_Click()
        On Error Resume Next
        ' Only records the modify code 102 in menu1201.
        menu1201 = 102
    End Sub

    Sub mnusetstockinprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        ' Print code 104 on menu1201 is set before either print path runs.
        menu1201 = 104
        Dim NewFrm, LongInvNo, RecNameForAlias As Object

        ' A False invoiceformatselection selects a fixed print layout from Mytable900; True hands
        ' the choice to PrintDialog instead.
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                ' Linear scan that stops on the first row whose trimmed, upper-cased recordname is
                ' TRANSFERIN, leaving the cursor on that row so its invoiceprintno can be read
                ' next.
                Do While Mytable900.EOF <> True
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "TRANSFERIN" Then
                        RecNameForAlias = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If

            ' RecNameForAlias stays Nothing when no row matches, and Nothing = 1 is False, so the
            ' default General3 layout is used.
            If RecNameForAlias = 1 Then
                LongInvNo = Mytable900.Fields("invoiceprintno").Value
                ' invoiceprintno 4444 selects the half-page layout. A value of 1, or any other
                ' value, prints with General3.
                Select Case LongInvNo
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
            PrintDialog.Frame8.Visible = True
            ' The Tag and Combo1 text both name the document type, TRANSFERIN, for the dialog
            ' before it is shown modally.
            PrintDialog.Tag = "TRANSFERIN"
            PrintDialog.Text5.Text = NewFrm
            PrintDialog.Combo1.Text = "TRANSFERIN"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Sub mnusetstockinprintlabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        ' Label printing goes straight to RG_PurchasePrintLebel without any menu code or format
        ' lookup.
        RG_PurchasePrintLebel()
    End Sub

    Private Sub mnusetsurdel_Click()
        On Error Resume Next
        ' Delete code 203 on menu3103 is recorded only; nothing is opened.
        menu3103 = 203
    End Sub

    Private Sub mnusetsurmodi_Click()
        On Error Resume Next
        ' Modify code 202 on menu3103 is recorded only.
        menu3103 = 202
    End Sub

    Sub mnusetsur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetsur.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetsur_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        ' Surplus always uses the default Form3103 instance, with no open-instance or multi-window
        ' check.
        Form3103.BringToFront()
        Call Sk_GetMenuRight(mnusetsur, Form3103, 0, 0)

        Form3103.MdiParent = Me
        menu3103 = 201

        ' SurplusLoad receives Nothing rather than the form; the window is reached only through
        ' its default instance.
        Call SurplusLoad(Nothing)
    End Sub

    Private Sub mnusettretdel_Click()
        On Error Resume Next

        ' Debit-note delete code 8403 on menu1300 is recorded only.
        menu1300 = 8403
    End Sub

    Sub mnusettretmodi_Click()
        On Error Resume Next

        ' Debit-note modify code 8402 on menu1300 is recorded only.
        menu1300 = 8402
    End Sub

    Sub mnusettretprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        menu1300 = 8404
        Dim NewFrm, LongInvNo, RecNameForAlias As Object

        ' Uses the same format selection as transfer-in printing, matching the DEBITNOTE record
        ' instead.
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                Do While Mytable900.EOF <> True
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "DEBITNOTE" Then
                        RecNameForAlias = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If

            If RecNameForAlias = 1 Then
                LongInvNo = Mytable900.Fields("invoiceprintno").Value
                ' 4444 prints the half-page debit layout. A value of 1, any other value, or a
                ' missing DEBITNOTE row prints with General3.
                Select Case LongInvNo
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
            PrintDialog.Text5.Text = NewFrm
            PrintDialog.Combo1.Text = "DEBITNOTE"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Sub mnusetttranoutprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim NewFrm, LongInvNo, RecNameForAlias As Object
        Dim MenuConst As Object

        ' The current menu1101 code is kept in MenuConst, menu1101 is cleared, and menu1101q is
        ' set to 199 before any print routine runs.
        MenuConst = menu1101
        menu1101 = 0
        menu1101q = 199

        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                Do While Mytable900.EOF <> True
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "TRANSFEROUT" Then
                        RecNameForAlias = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If

            ' Unlike the other print handlers there is no Else here, so if no TRANSFEROUT row
            ' exists, nothing is printed.
            If RecNameForAlias = 1 Then
                LongInvNo = Mytable900.Fields("invoiceprintno").Value
                ' Numbers 2, 6, 44 and 444 hit empty cases and print nothing. 5 and 203 use their
                ' own half layouts, and 4444 or any unlisted number uses the 4444 half layout.
                Select Case LongInvNo
                    Case 1
                        TransferOutPrintDosGeneral(Nothing)
                    Case 2
                    Case 5
                        TransferOutPrintDosGeneral4Half(0)
                    Case 6, 44, 444
                    Case 4444
                        TransferOutPrintDosGeneral4444Half(NewFrm)
                    Case 203
                        TransferOutPrintDosGeneral203Half(0)
                    Case Else
                        TransferOutPrintDosGeneral4444Half(NewFrm)
                End Select
            End If

        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "TRANSFEROUT"
            PrintDialog.Text5.Text = NewFrm
            PrintDialog.Combo1.Text = "TRANSFEROUT"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Sub mnusetttraoutent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetttraoutent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Transfer OUT", "mnusetttraoutent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        ' Adds this entry to the recently used menu list, besides the standard click log above.
        Call asCreateFileForRecentUsedMenu("Transfer OUT", "mnusetttraoutent_Click", "MDI", 1)

        ' Code 201 is set before the window is chosen, so it is already in place even when the
        ' handler exits early.
        menu1101 = 201

        Dim newForm As Object = New Object
        Dim CheckOpenForm As String = String.Empty

        Dim Data() As String
        Dim strMsg As String = String.Empty
        Dim lngMsgReturn As MsgBoxResult

        ' Unlike the other entry handlers, multi-window mode here still counts open copies and can
        ' ask before opening another.
        If UseMultiWindow Then
            CheckOpenForm = asCheckFormIsOpened("Form1101")
            Data = Split(CheckOpenForm, "|PMS|")
            If Val(Data(0)) = 0 Then
                newForm = New Form1101
            Else
                ' A new Form1101 is created before the activation check, so the branch that merely
                ' activates an open copy still goes on to parent and load this new instance.
                newForm = New Form1101
                If UCase(Form.ActiveForm.Name) <> UCase("Form1101") Then
                    Call asSetFormActivate("Form1101")
                Else
                    ' The listing shows details for up to 27 windows. For example, with 30 open
                    ' the message adds "3 window more......".
                    If Val(Data(0)) > 27 Then

                        ' Data(1) holds the open-window details separated by "/PMS/", which are
                        ' turned into line breaks for the message.
                        strMsg = "Total No of Transferout Form found opened: " & Data(0) & vbCr _
                        & vbCr & "Details are as under: " & vbCr & Replace(Data(1), "/PMS/", vbCr) _
                        & vbCr & vbCr & Val(Data(0)) - 27 & " window more......" & vbCr & vbCr _
                        & "Do you want to open one more?"

                    Else
                        strMsg = "Total No of Transferout Form found opened: " & Data(0) & vbCr _
                        & vbCr & "Details are as under: " & vbCr & Replace(Data(1), "/PMS/", vbCr) _
                        & vbCr & vbCr & "Do you want to open one more?"

                    End If

                    ' The Yes/No box defaults to No through vbDefaultButton2. Yes adds another
                    ' instance, and No exits, leaving the open copies untouched.
                    lngMsgReturn = MsgBox(strMsg, MsgBoxStyle.Information + vbYesNo + vbDefaultButton2, "PMS Multi Window")

                    If lngMsgReturn = vbYes Then
                        newForm = New Form1101
                    Else
                        Exit Sub
                    End If
                End If

            End If
        Else
            ' Without multi-window mode, the same create, reuse or activate rules as the
            ' replace-out handler apply, keyed on "TRANSFEROUT".
            CheckOpenForm = asCheckFormIsOpened("Form1101")
            Data = Split(CheckOpenForm, "|PMS|")
            If Val(Data(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1101") Then
                    Call asSetFormActivate("Form1101")
                Else
                    If asSetMultiWindowAuto("Form1101", "TRANSFEROUT") = True Then
                        newForm = New Form1101
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(Data(0)) = 0 Then
                    If asSetMultiWindowAuto("Form1101", "TRANSFEROUT") = True Then
                        newForm = New Form1101
                    Else
                        newForm = Form1101
                    End If
                Else
                    newForm = New Form1101
                End If
            End If
            newForm.BringToFront()
        End If

        Call Sk_GetMenuRight(mnusetttraoutent, newForm, 0, 0)

        newForm.MdiParent = Me

        ' TransferOutLoad receives the chosen window; menu rights and MDI parenting are already
        ' applied at this point.
        Call TransferOutLoad(newForm, 0)

    End Sub

    Sub mnuStockGodownVerification_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStockGodownVerification.Click
        On Error Resume Next
        Dim varPopUp As Object, varRetVal As Integer

        varPopUp = PmsUtl.AS_enmPopUpOption.OptionNew

        ' The popup offers Old and New choices. A return of 2 opens FrmMultiUtility, 0 or 2 stops,
        ' and any other value runs the godown stock verification.
        varRetVal = PmsUtl.AS_LoadPopUp_081011(varPopUp, "Godown Stock Verification", "Godown Stock Verification", "&Old", "&New", False, False, 0, True, 0)
        If varRetVal = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If varRetVal = 2 Or varRetVal = 0 Then Exit Sub

        ' Stock verification runs through PmsUtl.asVerifyStockGodown with a zero, an empty string
        ' and False as arguments.
        PmsUtl.asVerifyStockGodown(0, "", False)

    End Sub
    Sub mnusystemdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusystemdetail.Click
        On Error Resume Next

        Dim varPopUp As Object, varRetVal As Integer

        varPopUp = PmsUtl.AS_enmPopUpOption.OptionNew

        ' Uses the same popup rule as godown verification: 2 opens FrmMultiUtility, 0 or 2 exits,
        ' and any other value shows the system details.
        varRetVal = PmsUtl.AS_LoadPopUp_081011(varPopUp, "System Details", "System Details", "&old", "&New", False, False, 0, True, 0)
        If varRetVal = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If varRetVal = 2 Or varRetVal = 0 Then Exit Sub

        ' Reads the total processor time across all CPUs through the Windows "Processor"
        ' performance counter category.
        Dim pc As New System.Diagnostics.PerformanceCounter()
        pc.CategoryName = "Processor"
        pc.CounterName = "% Processor Time"
        pc.InstanceName = "_Total"

        Dim strDotnetVersion, strBitVer, strOSName, varCup As String

        strDotnetVersion = String.Empty
        strBitVer = String.Empty
        strOSName = String.Empty
        varCup = String.Empty

        strOSName = PmsUtl.JK_GetOSName
        strBitVer = PmsUtl.JK_GetOSBitVersion
        strDotnetVersion = PmsUtl.JK_GetDotNetVersion()
        ' The first NextValue of a rate counter has no earlier sample to compare with, so a second
        ' reading taken one second later gives the usage that is shown.
        varCup = CInt(pc.NextValue())

        System.Threading.Thread.Sleep(1000)

        varCup = CInt(pc.NextValue())

        ' Reports the OS name, the bitness, the .NET version from PmsUtl and the rounded CPU
        ' percentage in one information box.
        MsgBox("OS Name: " & strOSName & vbCr & "OS version: " & strBitVer _
               & vbCr & "Dotnet version: " & strDotnetVersion & " installed." & vbCr _
               & vbCr & "CPU Utilize " & varCup & " %", MsgBoxStyle.Information)

    End Sub

    Sub mnuutlbackupdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbackupdate.Click
        On Error Resume Next

        ' Processes named pmsLt are ended through KillProcessByNamejk before the data export
        ' starts.
        KillProcessByNamejk("pmsLt")

        SK_ExportDataToExtDb_130510()
    End Sub

    Sub mnuutlbackupfull_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbackupfull.Click
        On Error Resume Next

        ' Processes named pmsLt are ended in the same way before the full DataBackup runs.
        KillProcessByNamejk("pmsLt")

        DataBackup()
    End Sub

    Sub mnuutlBankChequeReceive_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBankChequeReceive.Click
        On Error Resume Next
        ' Each bank utility builds a PmsConversionNet4.Main and passes it the shared connection
        ' G_Con and this form, which opens the matching bank window.
        Dim [AS] As New PmsConversionNet4.Main
        [AS] = New PmsConversionNet4.Main
        [AS].pmsShowFrmChequeRevieveFromBank(G_Con, Me)
    End Sub

    Sub mnuutlBankcopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBankcopy.Click
        On Error Resume Next
        Dim [AS] As New PmsConversionNet4.Main
        [AS] = New PmsConversionNet4.Main
        [AS].pmsShowpmsFrmBankcopyMaster(G_Con, Me)
    End Sub

    Sub mnuutlbankint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbankint.Click
        On Error Resume Next
        Dim [AS] As New PmsConversionNet4.Main
        [AS] = New PmsConversionNet4.Main
        [AS].pmsShowpmsFrmBankInterestrateMaster(G_Con, Me)
    End Sub

    Sub mnuutlbankrecon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlbankrecon.Click
        On Error Resume Next
        Dim [AS] As New PmsConversionNet4.Main
        [AS] = New PmsConversionNet4.Main
        [AS].pmsShowpmsFrmBankReconcilationMaster(G_Con, Me)
    End Sub

    Sub mnuutlBatchSelectionBrowser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlBatchSelectionBrowser.Click
        On Error Resume Next
        asFrmBatchListSetting.MdiParent = Me
        ' Places the batch list window just under the main menu: the form's Top plus the menu
        ' height, minus 15.
        asFrmBatchListSetting.Top = Me.Top + MainMenu1.Height - 15
        asFrmBatchListSetting.Show()
    End Sub

    Sub mnuutlcalc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcalc.Click
        On Error Resume Next
        ' The default FrmCalc instance is shown as an MDI child of this form.
        FrmCalc.MdiParent = Me
        FrmCalc.Show()
    End Sub

End Class
