' Menu click handlers for the MDI main form. Each handler does one of four things: opens a child
' form parented to this window, sets a shared menu code that later load or print routines use,
' launches an external program, or picks a print routine from format records. State is shared
' through global recordsets: Mytable328 holds settings flags, and Mytable900 holds one
' print-format row per document name. Most handlers start with On Error Resume Next, so a failing
' step is skipped and the rest of the handler still runs.
Imports PmsUserRightsNet4
Imports PMSWNET.PmsMgtReportMnt
Imports pmsCommonNet4
Imports pmsConstNet4
Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

#Region "Procedures"

    ''' <summary>
    ''' A new group-master instance is built on every click. It is passed with its menu item to
    ''' Sk_GetMenuRight before being parented and shown.
    ''' </summary>
    Sub mnugrp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnugrp.Click
        On Error Resume Next
        Dim frmGroupmaster As New SK_frmGroupmaster
        With frmGroupmaster
            Call Sk_GetMenuRight(mnugrp, frmGroupmaster, 0, 0)
            .BringToFront()
            .MdiParent = Me
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Launches the external GST program without waiting for it. It stops early if .NET Framework 4
    ''' is missing, or if a company with partytype 0 fails GSTNOChecking, where any nonzero result
    ''' counts as a failure.
    ''' </summary>
    Sub mnuGSTService_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuGSTService.Click
        On Error Resume Next
        Dim Shl As String, shlId As Integer

        If IsFrameWork4() = False Then
            MsgBox("Dot Net Framework 4.0 Is Not Found." & vbCr & "Please Install Dot Net Framework 4.0.")
            Exit Sub
        End If
        ' The registration number is fetched only when it is still empty, so the command line
        ' built below carries it.
        If asMdlXML.RegistrationNo = "" Then
            asMdlXML.asGetRegistrationNo()
        End If

        ' Only partytype 0 is validated, and other party types go straight to the launch.
        If Mytable1000.Fields("partytype").Value = 0 Then
            If GSTNOChecking(Mytable1000.Fields("bstno").Value, Mytable1000.Fields("statecode").Value, "") <> 0 Then
                Call ShowCustomeMsgBoxJK("GST NO and State code are not valid. Please Update Company Organization info.", "OK", "PMS Information", "", 1, enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                Exit Sub
            End If
        End If
        ' The arguments follow ">>" and are joined by "|PMS|". For example, connection C,
        ' registration R and operator op give "...\pmsGSTNet4.exe >>C|PMS|R|PMS|op".
        Shl = My.Application.Info.DirectoryPath & "\pmsGSTNet4.exe" & " >>" & ADOStrcnn & "|PMS|" & asMdlXML.RegistrationNo & "|PMS|" & LoginOperator
        ' Style 3 opens the program maximized with focus, and Wait False returns at once.
        shlId = Shell(Shl, 3, False)
    End Sub

    Sub mnuHelpContents_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuHelpContents.Click
        On Error Resume Next
        ' The help file is looked up in WArea and opened at its table of contents, and any error
        ' is ignored.
        Help.ShowHelp(Me, WArea & "\pmsHelpReport.chm", HelpNavigator.TableOfContents)
    End Sub

    Sub mnuHelppresentation_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuHelppresentation.Click
        On Error Resume Next
        Const SW_SHOWNORMAL As Integer = 1
        Dim ret
        ' The "Open" verb hands the .pps file to whatever application is associated with it.
        ' SW_SHOWNORMAL (1) asks for a normally sized window.
        ret = ShellExecute(Me.Handle.ToInt32, "Open", WArea & "\WPMSHELP.pps", vbNullString, vbNullString, SW_SHOWNORMAL)
        Exit Sub
ErrorHandle:
        MsgBox(Err.Description)
        Resume Next

    End Sub

    Sub mnuHelpregister_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuHelpregister.Click
        ' The handler below logs the error number and text. Resume Next then carries on after the
        ' failing statement, so the "completed" log line is still written after an error.
        On Error GoTo ErrorHandle

        GlobalErrorHandler.LogMessage("Registration menu clicked. UseRegFrm=" & Mytable328.Fields("UseRegFrm").Value & ", RegistrationNo='" & asMdlXML.RegistrationNo & "'.", "mnuHelpregister_Click", "PmsMdiMainNew.vb")

        ' The UseRegFrm flag is logged and tested, and each branch calls ShowRegistrationForm with
        ' the shared connection.
        If Mytable328.Fields("UseRegFrm").Value = 0 Then
            pmslic.ShowRegistrationForm(G_Con, "", Nothing)
        Else
            pmslic.ShowRegistrationForm(G_Con, "", Nothing)
        End If

        GlobalErrorHandler.LogMessage("Registration form call completed.", "mnuHelpregister_Click", "PmsMdiMainNew.vb")
        Exit Sub

ErrorHandle:
        GlobalErrorHandler.LogMessage("VB runtime error " & Err.Number & " while opening registration form: " & Err.Description, "mnuHelpregister_Click", "PmsMdiMainNew.vb")
        Resume Next
    End Sub

    Sub mnuHelpSearch_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuHelpSearch.Click
        On Error Resume Next
        Help.ShowHelp(Me, WArea & "\pmsHelpReport.chm", HelpNavigator.Find, "")
    End Sub

    ''' <summary>
    ''' Credit-note reprint. When invoiceformatselection is False, the routine chosen depends on the
    ''' CREDITNOTE format row. Otherwise the generic PrintDialog is opened with CREDITNOTE as its
    ''' document type.
    ''' </summary>
    Public Sub mnuacccreprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Menu12 = 8404
        Dim asactivaction As Object
        Dim Line1 As Object
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                Do Until Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "CREDITNOTE" Then
                        asactivaction = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If

            ' asactivaction stays Nothing when no row matches, so this test fails and the general
            ' routine is used.
            If asactivaction = 1 Then
                Line1 = Mytable900.Fields("invoiceprintno").Value
                ' For example, invoiceprintno 4444 selects the half-size routine, while 1 or any
                ' other value selects CreditPrintDosGeneral3.
                Select Case Line1
                    Case 1
                        CreditPrintDosGeneral3(Nothing)
                    Case 4444
                        CreditPrintDosGeneral4444Half("", "", 1, "", "")
                    Case Else

                        CreditPrintDosGeneral3(Nothing)
                End Select
            Else
                CreditPrintDosGeneral3(Nothing)
            End If
        Else

            ' Tag and Combo1 both carry the document name before the dialog opens modally.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "CREDITNOTE"
            PrintDialog.Text5.Text = Line1
            PrintDialog.Combo1.Text = "CREDITNOTE"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Private Sub mnuaccjoudel_Click()
        On Error Resume Next
        ' Journal delete and modify differ only in the Menu888 code set here before JournalLoad
        ' runs: 8013 here, 8012 in the modify handler.
        Menu888 = 8013

        Call JournalLoad(0, Nothing, "", Nothing)
    End Sub

    Sub mnuaccjoumodi_Click()
        On Error Resume Next
        Menu888 = 8012
        Call JournalLoad(0, Nothing, "", Nothing)
    End Sub

    ''' <summary>
    ''' Journal print follows the same pattern as the credit-note reprint, keyed on the JOURNAL row
    ''' and using Menu888 code 8014.
    ''' </summary>
    Sub mnuaccjouprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Dim Line1 As Object
        Menu888 = 8014
        Dim asactivaction As Object
        If Mytable328.Fields("invoiceformatselection").Value = False Then

            ' MoveFirst runs before the RecordCount test, and any error it raises on an empty
            ' recordset is passed over.
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then

                Mytable900.MoveFirst()

                Do Until Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "JOURNAL" Then
                        asactivaction = 1

                    End If
                    ' The exit test comes after the match test, so the loop stops with the cursor
                    ' on the JOURNAL row.
                    If asactivaction = 1 Then Exit Do
                    Mytable900.MoveNext()
                Loop

            End If


            If asactivaction = 1 Then

                Line1 = Mytable900.Fields("invoiceprintno").Value
                ' 4444 selects JournalPrintDosGeneral4444Half, and every other value selects
                ' JournalPrintDosGeneral.
                Select Case Line1
                    Case 1

                        JournalPrintDosGeneral(Nothing)
                    Case 4444
                        JournalPrintDosGeneral4444Half(Nothing)
                    Case Else

                        JournalPrintDosGeneral(Nothing)
                End Select
            Else
                JournalPrintDosGeneral(Nothing)

            End If
        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "JOURNAL"
            PrintDialog.Text5.Text = Line1
            PrintDialog.Combo1.Text = "JOURNAL"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Private Sub mnuaccmoneydel_Click()
        On Error Resume Next
        ' This handler only records Menu8 code 8013.
        Menu8 = 8013
    End Sub

    ''' <summary>
    ''' Money-receipt print follows the same lookup, keyed on MONEYRECEIPT with Menu8 code 8014.
    ''' </summary>
    Sub mnuaccmoneyprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Dim asactivaction As Object
        Dim Line1 As Object
        Menu8 = 8014
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()

                Do Until Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "MONEYRECEIPT" Then
                        asactivaction = 1
                    End If
                    If asactivaction = 1 Then Exit Do
                    Mytable900.MoveNext()
                Loop
            End If

            If asactivaction = 1 Then
                Line1 = Mytable900.Fields("invoiceprintno").Value
                ' With invoiceprintno 4444 the half-size routine gets empty strings and 1, and any
                ' other value prints with MoneyPrintDosGeneral.
                Select Case Line1

                    Case 1

                        MoneyPrintDosGeneral(Nothing)

                    Case 4444

                        MoneyPrintDosGeneral4444Half("", "", 1, "", "")

                    Case Else

                        MoneyPrintDosGeneral(Nothing)
                End Select
            Else

                MoneyPrintDosGeneral(Nothing)

            End If
        Else

            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "MONEYRECEIPT"
            PrintDialog.Text5.Text = Line1
            PrintDialog.Combo1.Text = "MONEYRECEIPT"
            PrintDialog.ShowDialog()
        End If
    End Sub

    Sub mnuaccountacc_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuaccountacc.Click
        On Error Resume Next
        ' Sk_FrmTempOrder is used directly rather than created with New, then parented and placed
        ' at the top-left of the client area.
        With Sk_FrmTempOrder
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub
    Private Sub mnuHelpupdate_Click()
        On Error Resume Next
        Dim id As Object
        ' download.exe is started from WArea in a normal window without focus, and the handler
        ' does not wait for it.
        id = Shell(WArea & "\download.exe", vbNormalNoFocus)
    End Sub


    ''' <summary>
    ''' Toggles the expiry scroll mode of the marquee. Switching off clears the flag, saves it,
    ''' resyncs the cache and stops the marquee. Switching on marks only this item, saves the flag
    ''' and shows the marquee controls. It starts the marquee only if no reload, refresh or worker
    ''' was busy when clicked.
    ''' </summary>
    Sub mnuimpdate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuimpdate.Click
        On Error Resume Next
        ' The busy state is captured before anything changes, so the check at the end reflects the
        ' moment of the click.
        Dim workerAlreadyBusy As Boolean = marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy

        If mnuimpdate.CheckState = CheckState.Checked Then
            marqueeModeReloadPending = False
            mnuimpdate.CheckState = CheckState.Unchecked
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            StopHighlightedPointMarquee()
            Exit Sub
        End If

        ' The cooldown ends two seconds after now, so a click at time t blocks mode changes until
        ' t+2 seconds. It is set again after the table write, so it is measured from the end of
        ' the work.
        marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
        ' If no connection can be made for selection 4, the handler returns before touching any
        ' flag, menu or table, leaving the previous mode in place.
        If Not EnsureMarqueeConnectionForSelection(4) Then Exit Sub

        marqueeModeReloadPending = True
        mnuimpdate.Checked = True
        ' The other four scroll-mode items are unchecked so only one mode shows as selected.
        mnuutlscrollsout.Checked = False
        mnuutlscrollexp.Checked = False
        mnuutlscrollpout.Checked = False
        mnuutlscrollshortlist.Checked = False
        ' The flag is written with Edit and Update before SyncMarqueeConfigCacheFromTable reads it
        ' back into the cache.
        Mytable328.Edit()
        Mytable328.Fields("scrollexpiry").Value = True
        Mytable328.Update(1, False)
        SyncMarqueeConfigCacheFromTable()
        Picture1.Visible = True
        WebBrowser1.Visible = True
        marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)

        ' When work was already running, the handler returns with marqueeModeReloadPending still
        ' True instead of starting another pmsCallMarquee.
        If workerAlreadyBusy Then Exit Sub

        pmsCallMarquee(True, False)
    End Sub

    ''' <summary>
    ''' Try/Catch shows any exception in a message box. No MdiParent is set, so the form opens as a
    ''' separate top-level window.
    ''' </summary>
    Sub mnupmsclouddrive_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmsclouddrive.Click
        Try
            JK_FrmCloudBackupAndRestore.Show()
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    Sub mnupmsstockentry_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmsstockentry.Click
        On Error Resume Next
        ' asCheckPrjType runs before the stock-opening form is created.
        asCheckPrjType()

        With New Sk_FrmProdStockOpening
            .MdiParent = Me
            .BringToFront()
            .Show()
        End With
    End Sub

    Sub mnupmstaxstructure_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmstaxstructure.Click
        On Error Resume Next
        With New Rk_FrmTaxStructure
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Sub mnuprdprintlabel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuprdprintlabel.Click
        On Error Resume Next
        Dim enum1 As Integer
        ' The popup offers Old and New buttons. A result of 1 runs the old label selection, 2 runs
        ' the barcode one, and any other value does nothing.
        enum1 = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "BarCode", "BarCode Style", "&Old", "&New", False, False, 0, True, 0)

        If enum1 = 1 Then
            RG_ProductLebelSelection(0, 0)
        ElseIf enum1 = 2 Then
            BarCodeProductLebelSelection(0, 0)
        End If


    End Sub
    Private Sub mnupurchallandelete_Click()
        On Error Resume Next

        ' The purchase-challan delete and modify handlers only set Menu303, to 103 and 102
        ' respectively.
        Menu303 = 103

    End Sub


    Private Sub mnupurchallanmodi_Click()
        On Error Resume Next

        Menu303 = 102


    End Sub

    Sub mnuPrivilageCardEntry_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        ' A new loyalty object is stored in the shared pmslol field. It is then given the
        ' connection, the operator and this window's handle converted with CInt.
        JK_ModUserRightGlobalfunction.pmslol = New PmsLoyaltyProNet4.Main
        Call pmslol.ShowCardMasterEntry(G_Con, LoginOperator, CInt(Me.Handle))
    End Sub

    Sub mnuprodgtype_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuprodgtype.Click

        On Error Resume Next
        Dim mdlObj As New PmsConversionNet4.Main
        mdlObj = New PmsConversionNet4.Main
        With mdlObj
            ' The settings recordset is handed to the conversion object before its
            ' product-group-type screen opens.
            .Mytable328JK = Mytable328
            .ShowProdGroupType(G_Con, Me)

        End With

    End Sub
    Sub mnupurchallan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurchallan.Click
        On Error Resume Next

        ' Each use is recorded twice for the recent-menu lists, once through pmsRmapp and once
        ' through asCreateFileForRecentUsedMenu.
        pmsRmapp.jkWriteRmwFiles("Purchase Chalan", "mnupurchallan_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Purchase Chalan", "mnupurchallan_Click", "MDI", 1)

        Dim chform As Form
        Dim frmname As String
        Dim chfrmName As String
        If UseMultiWindow = True Then
            frmname = "Form21"
            chfrmName = asCheckFormIsOpened(frmname)
            ' asCheckFormIsOpened returns "count|PMS|details", with entries in details separated
            ' by "/PMS/". For example, "2|PMS|A/PMS/B" gives count 2 and details shown as A and B
            ' on separate lines.
            Dim frmopenNew21() As String = Split(chfrmName, "|PMS|")
            If Val(frmopenNew21(0)) = 0 Then
                chform = New Form21
            Else
                ' In multi-window mode a new Form21 is created before the branch, so the load at
                ' the end also runs when an existing one is only activated.
                chform = New Form21
                If ActiveMdiChild Is Nothing OrElse UCase(ActiveMdiChild.Name) <> UCase("Form21") Then
                    frmname = "Form21"
                    asSetFormActivate(frmname)
                Else
                    Dim Message3 As String
                    ' Above 27 open forms, the message adds the overflow, so 30 open gives "3
                    ' window more......".
                    If Val(frmopenNew21(0)) > 27 Then
                        Message3 = "Total No of Purchase Challan Form found opened: " & frmopenNew21(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(frmopenNew21(1), "/PMS/", vbCr) & vbCr & vbCr & Val(frmopenNew21(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        Message3 = "Total No of Purchase Challan Form found opened: " & frmopenNew21(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(frmopenNew21(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' vbDefaultButton2 makes No the default, so pressing Enter declines, and No
                    ' leaves without loading.
                    If MsgBox(Message3, vbInformation + vbYesNo + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        chform = New Form21
                    Else
                        Exit Sub
                    End If

                End If
            End If
        Else
            frmname = "Form21"
            chfrmName = asCheckFormIsOpened(frmname)
            Dim frmopenNew() As String = Split(chfrmName, "|PMS|")
            ' In single-window mode, exactly one open Form21 is activated, unless it is already
            ' the active child. In that case asSetMultiWindowAuto decides whether a second one
            ' opens.
            If Val(frmopenNew(0)) = 1 Then

                If ActiveMdiChild Is Nothing OrElse UCase(ActiveMdiChild.Name) <> UCase("Form21") Then
                    frmname = "Form21"
                    asSetFormActivate(frmname)
                Else
                    If asSetMultiWindowAuto("Form21", "PURCHASE CHALLAN") = True Then
                        chform = New Form21
                    Else
                        Exit Sub
                    End If

                End If

            ElseIf Val(frmopenNew(0)) = 0 Then
                ' With none open, both results of asSetMultiWindowAuto create a new Form21.
                If asSetMultiWindowAuto("Form21", "PURCHASE CHALLAN") = True Then

                    chform = New Form21
                Else


                    chform = New Form21
                End If

            Else
                ' Counts above 1 always create a new form.
                chform = New Form21
            End If
            chform.BringToFront()
        End If
        ' Rights and the MDI parent are set before PurchaseChaLoad receives the form.
        Call Sk_GetMenuRight(mnupurchallan, chform, 0, 0)
        chform.MdiParent = Me
        Call Module1500.PurchaseChaLoad(chform, "", False)
    End Sub

    Sub mnupurchallantopurconversion_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurchallantopurconversion.Click

        ' There is no On Error statement here, so an error in the recent-use write or the
        ' conversion is not suppressed as it is in the other handlers.
        pmsRmapp.jkWriteRmwFiles(" ", "mnupurchallantopurconversion_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Call ConvMulPurchaseSinInv()
    End Sub
    Private Sub mnupurorderformdel_Click()
        On Error Resume Next

        ' The order delete and modify handlers only set Menu1001, to 1003 and 1002 respectively.
        Menu1001 = 1003

    End Sub


    Private Sub mnupurorderformmodi_Click()
        On Error Resume Next

        Menu1001 = 1002

    End Sub

    Sub mnupurorderform_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurorderform.Click
        On Error Resume Next
        Menu1001 = 1001
        On Error Resume Next
        Menu1001 = 1001
        ' A result of 1 opens the batch-order form through CompanyOrderLoad. Any other result
        ' records recent use and opens SK_FrmOrder through OrderLoad.
        If RkCheckCompanyOrderBatchmenu() = 1 Then
            Form1001.BringToFront()
            Call Sk_GetMenuRight(mnupurorderform, Form1001, 0, 0)
            Form1001.MdiParent = Me
            Call CompanyOrderLoad(1, Nothing)
        Else
            pmsRmapp.jkWriteRmwFiles(" ", "mnupurorderform_Click", My.Application.Info.DirectoryPath, "MDI", 1)
            SK_FrmOrder.BringToFront()
            Call Sk_GetMenuRight(mnupurorderform, SK_FrmOrder, 0, 0)
            SK_FrmOrder.MdiParent = Me
            Call OrderLoad(Nothing)
        End If
    End Sub
#End Region

End Class
