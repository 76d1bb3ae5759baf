' Routes menu choices on this MDI window to child screens and runs the window's startup steps. The
' first click handler fills a picker through Sk_LoadCusparty with a comma-joined list of screens.
' It then reads column 1 of the picker's grid row by row and opens the first screen whose row
' holds 1. Several branches count the copies of a form already open before making another, and
' their behaviour differs with pms.UseMultiWindow. When the window is first shown it drops the
' login form, runs pmsAutoRunChanges and attaches the auto-backup coordinator. BackgroundWorker1
' calls Dbopen and, when it finishes, either starts BackgroundWorker2 or enables Timer8, whose
' tick turns the timer off again.
Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a picker of fifteen screens and opens the one the user marked. Because of On Error
    ''' Resume Next, any statement that raises an error is skipped and the next one runs, so a
    ''' missing grid cell or a failed form call does not end the handler early.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs)
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.

        Dim sSplitStringForMDIChild As String = String.Empty

        ' The entries are joined with commas in the same order as the grid rows tested below: the
        ' first entry, SALE TYPE, is checked at row 1, and the twelfth, Inventory, at row 12,
        ' which opens Form82. Adding, removing or reordering an entry shifts every later row, so
        ' the ElseIf chain must change with it.
        sSplitStringForMDIChild = "SALE TYPE" & "," _
        & "PRODUCT MSRRATE" & "," _
        & "TARGET PLAN" & "," _
        & "TARGET ENTRY" & "," _
        & "Party Sharing" & "," _
        & "MSR Gift Detail" & "," _
        & "MSR Sale Transfer" & "," _
        & "Head Qtr Target" & "," _
        & "Mgt. / Party Sharing" & "," _
        & "Party Detail" & "," _
        & "Product Detail" & "," _
        & "Inventory" & "," _
        & "Party Inventory" & "," _
        & "Mgt Heirarchy" & "," _
            & "Order/SRO Search"

        ' The joined list goes in as the first argument, with "SELECT TYPE" and "Select The Range"
        ' as the visible texts. Everything after this call reads SK_FrmCusparty's grid and
        ' checkbox, so they must be filled by the time this call returns.
        Sk_ModCusparty.Sk_LoadCusparty(sSplitStringForMDIChild, 1, "SELECT TYPE", "8000", "1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A grid with only one row holds no choices, and an unchecked cbCheckReject discards the
        ' choice; either way the picker form is closed and nothing opens.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Sub
        ElseIf SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If

        ' Only the branches for rows 1 to 4 and row 11 use this object, and each of them passes
        ' G_Con and this form.
        Dim pmsconversion As New PmsConversionNet4.Main
        pmsconversion = New PmsConversionNet4.Main

        ' Rows are tested from 1 upward and only the first one whose column 1 equals 1 is acted
        ' on; if several rows are marked, the later ones are ignored. The cell text is compared
        ' with the number 1, so a cell holding "1" matches.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            pmsconversion.pmsShowpmsFrmSaletype(G_Con, Me)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            pmsconversion.pmsShowpmsFrmProductMSRRate(G_Con, Me)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            pmsconversion.pmsShowFrmTargetPlan(G_Con, Me)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then
            pmsconversion.pmsShowpmsFrmTargetEntryMaster(G_Con, Me)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            ' Party Sharing reuses the default Form14 instance and places it 30 pixels from the
            ' left and 10 from the top. Unlike most branches, it makes no Show call here and
            ' passes the form to Module13.SharingLoad instead.
            Form14.MdiParent = Me
            Form14.Top = 10
            Form14.Left = 30
            Form14.BringToFront()
            Module13.SharingLoad(Form14)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1) = 1 Then
            ' Default-instance branches such as this one return the same form object on each pick
            ' while it is still alive, so no second copy appears.
            Sk_FrmMSRGift.MdiParent = Me
            Sk_FrmMSRGift.Top = 10
            Sk_FrmMSRGift.Left = 30
            Sk_FrmMSRGift.BringToFront()
            Sk_FrmMSRGift.Show()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1) = 1 Then
            ' FormVar7 is declared as Object so it can hold either a new SK_FrmMSRTOMSR or the
            ' default instance; the property sets at the end of the branch are therefore
            ' late-bound.
            Dim FormVar7
            FormVar7 = New Object

            '************************* Multi window Purpose ********************************
            Dim pctShopStr As String = String.Empty
            Dim SplitStr() As String
            Dim varMsg As String = String.Empty

            ' When multi-window mode is on, asCheckFormIsOpened returns text split on "|PMS|".
            ' Part 0 is used as the count of copies already open, and part 1 holds their details
            ' joined by "/PMS/", which the prompt turns into separate lines.
            If pms.UseMultiWindow = True Then
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("SK_FrmMSRTOMSR")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 0 Then
                    'When Form is not opened
                    FormVar7 = New SK_FrmMSRTOMSR
                Else
                    ' With at least one copy open, a new instance is made first. If another form
                    ' is active, the existing copy is activated, but FormVar7 still holds the new
                    ' instance, which the shared steps below show. Only a No answer to the prompt
                    ' leaves without a new window.
                    FormVar7 = New SK_FrmMSRTOMSR
                    If UCase(Form.ActiveForm.Name) <> UCase("SK_FrmMSRTOMSR") Then
                        SK_ModFunctions.asSetFormActivate("SK_FrmMSRTOMSR")
                    Else
                        ' Above 27 open copies the prompt also says how many are beyond that
                        ' figure: with 30 open, Val gives 30 and the text reads "3 window
                        ' more......".
                        If Val(SplitStr(0)) > 27 Then
                            varMsg = "Total No of MSRTOMSR Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(SplitStr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                        Else
                            varMsg = "Total No of MSRTOMSR Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                        End If
                        ' DefaultButton2 makes No the default, so pressing Enter exits without
                        ' opening another copy.
                        If MsgBox(varMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = vbYes Then
                            FormVar7 = New SK_FrmMSRTOMSR
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' Without multi-window mode the count decides. With exactly 1 open and this form
                ' active, asSetMultiWindowAuto decides whether to add a copy, and False exits.
                ' With 0 open, a True result gives a new instance and a False result gives the
                ' default instance. Any other count, such as 2, creates a new instance without
                ' asking.
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("SK_FrmMSRTOMSR")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 1 Then
                    If UCase(Form.ActiveForm.Name) <> UCase("SK_FrmMSRTOMSR") Then
                        SK_ModFunctions.asSetFormActivate("SK_FrmMSRTOMSR")
                    Else
                        If pms.asSetMultiWindowAuto("SK_FrmMSRTOMSR", "MSRTOMSR") = True Then
                            FormVar7 = New SK_FrmMSRTOMSR
                        Else
                            Exit Sub
                        End If
                    End If
                ElseIf Val(SplitStr(0)) = 0 Then
                    If pms.asSetMultiWindowAuto("SK_FrmMSRTOMSR", "MSRTOMSR") = True Then
                        FormVar7 = New SK_FrmMSRTOMSR
                    Else
                        FormVar7 = SK_FrmMSRTOMSR
                    End If
                Else
                    FormVar7 = New SK_FrmMSRTOMSR
                End If
                FormVar7.BringToFront()
            End If
            '*******************************************************************************
            FormVar7.MdiParent = Me
            ' Every path that did not exit reaches these shared steps. Together with the MdiParent
            ' set just above, they make the chosen form an MDI child of this window, place it at
            ' left 30 and top 10, and show it.
            FormVar7.Top = 10
            FormVar7.Left = 30
            FormVar7.BringToFront()
            FormVar7.Show()


        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(8, 1) = 1 Then
            '*******************************************************************************
            '                   Multi Window Purpose
            Dim FormVar2 = New Object
            ' Head Qtr Target uses the same counting and prompting as the MSR Sale Transfer
            ' branch, applied to SK_FrmTargetEntry, with its own prompt text and its own caption
            ' for asSetMultiWindowAuto.
            Dim pctShopStr As String = String.Empty
            Dim SplitStr() As String
            Dim varMsg As String = String.Empty

            If pms.UseMultiWindow = True Then
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("SK_FrmTargetEntry")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 0 Then
                    FormVar2 = New SK_FrmTargetEntry
                Else
                    FormVar2 = New SK_FrmTargetEntry
                    If UCase(Form.ActiveForm.Name) <> UCase("SK_FrmTargetEntry") Then
                        SK_ModFunctions.asSetFormActivate("SK_FrmTargetEntry")
                    Else
                        If Val(SplitStr(0)) > 27 Then
                            varMsg = "Total No of  Target (State/Area/Head Qtr) Entry Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(SplitStr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                        Else
                            varMsg = "Total No of  Target (State/Area/Head Qtr) Entry Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"

                        End If
                        If MsgBox(varMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = vbYes Then
                            FormVar2 = New SK_FrmTargetEntry
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Else
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("SK_FrmTargetEntry")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 1 Then
                    If UCase(Form.ActiveForm.Name) <> UCase("SK_FrmTargetEntry") Then
                        SK_ModFunctions.asSetFormActivate("SK_FrmTargetEntry")
                    Else
                        If pms.asSetMultiWindowAuto("SK_FrmTargetEntry", " Target (State/Area/Head Qtr) Entry") = True Then
                            FormVar2 = New SK_FrmTargetEntry
                        Else
                            Exit Sub
                        End If
                    End If
                ElseIf Val(SplitStr(0)) = 0 Then
                    If pms.asSetMultiWindowAuto("SK_FrmTargetEntry", " Target (State/Area/Head Qtr) Entry") = True Then
                        FormVar2 = New SK_FrmTargetEntry
                    Else
                        ' When asSetMultiWindowAuto returns False and no copy is open, the default
                        ' SK_FrmTargetEntry instance is used instead of a new one.
                        FormVar2 = SK_FrmTargetEntry
                    End If
                Else
                    FormVar2 = New SK_FrmTargetEntry
                End If
                FormVar2.BringToFront()
            End If

            FormVar2.MdiParent = Me
            FormVar2.Top = 10
            FormVar2.Left = 30
            FormVar2.BringToFront()
            FormVar2.Show()

            '*******************************************************************************

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(9, 1) = 1 Then
            ' Mgt. / Party Sharing, Party Detail, Party Inventory, Mgt Heirarchy and Order/SRO
            ' Search all reuse default instances with the same placement and do no open-copy
            ' check.
            SK_FrmPartySharing.MdiParent = Me
            SK_FrmPartySharing.Top = 10
            SK_FrmPartySharing.Left = 30
            SK_FrmPartySharing.BringToFront()
            SK_FrmPartySharing.Show()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(10, 1) = 1 Then
            kfrm310308.MdiParent = Me
            kfrm310308.Top = 10
            kfrm310308.Left = 30
            kfrm310308.BringToFront()
            kfrm310308.Show()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(11, 1) = 1 Then
            pmsconversion.pmsShowpmsFrmProductDetailMaster(G_Con, Me)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(12, 1) = 1 Then
            ' Inventory repeats the same open-copy logic for Form82, but its final step hands the
            ' form to pmsmodinven.InventoryLoad instead of calling Show.
            Dim FormVar2 = New Object

            '************************* Multi window Purpose ********************************
            Dim pctShopStr As String = String.Empty
            Dim SplitStr() As String
            Dim varMsg As String = String.Empty

            If pms.UseMultiWindow = True Then
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("Form82")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 0 Then
                    'When Form is not opened
                    FormVar2 = New Form82
                Else
                    FormVar2 = New Form82
                    If UCase(Form.ActiveForm.Name) <> UCase("Form82") Then
                        SK_ModFunctions.asSetFormActivate("Form82")
                    Else
                        If Val(SplitStr(0)) > 27 Then
                            varMsg = "Total No of inventory Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(SplitStr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                        Else
                            varMsg = "Total No of inventory Form found opened: " & SplitStr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(SplitStr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                        End If
                        If MsgBox(varMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = vbYes Then
                            FormVar2 = New Form82
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Else
                pctShopStr = SK_ModFunctions.asCheckFormIsOpened("Form82")
                SplitStr = Split(pctShopStr, "|PMS|")
                If Val(SplitStr(0)) = 1 Then
                    If UCase(Form.ActiveForm.Name) <> UCase("Form82") Then
                        SK_ModFunctions.asSetFormActivate("Form82")
                    Else
                        If pms.asSetMultiWindowAuto("Form82", "inventory") = True Then
                            FormVar2 = New Form82
                        Else
                            Exit Sub
                        End If
                    End If

                ElseIf Val(SplitStr(0)) = 0 Then
                    If pms.asSetMultiWindowAuto("Form82", "inventory") = True Then
                        FormVar2 = New Form82
                    Else
                        ' With no copy open and a False result, the default Form82 instance is
                        ' handed on rather than a new one.
                        FormVar2 = Form82
                    End If
                Else
                    FormVar2 = New Form82
                End If
                FormVar2.BringToFront()
            End If
            '*******************************************************************************

            FormVar2.MdiParent = Me
            FormVar2.Top = 10
            FormVar2.Left = 30
            FormVar2.BringToFront()
            pmsmodinven.InventoryLoad(FormVar2)

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(13, 1) = 1 Then
            Sk_FrmInventory.MdiParent = Me
            Sk_FrmInventory.Top = 10
            Sk_FrmInventory.Left = 30
            Sk_FrmInventory.BringToFront()
            Sk_FrmInventory.Show()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(14, 1) = 1 Then
            SK_FrmDRAMSR.MdiParent = Me
            SK_FrmDRAMSR.Top = 10
            SK_FrmDRAMSR.Left = 30
            SK_FrmDRAMSR.BringToFront()
            SK_FrmDRAMSR.Show()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(15, 1) = 1 Then
            ' Row 15 is the last one tested, matching the fifteenth entry; if no row is marked,
            ' the chain ends without opening anything.
            frmInvoiceSerachLinked.MdiParent = Me
            frmInvoiceSerachLinked.Top = 10
            frmInvoiceSerachLinked.Left = 30
            frmInvoiceSerachLinked.BringToFront()
            frmInvoiceSerachLinked.Show()

        End If


    End Sub

    ''' <summary>
    ''' Forwards the message and the log file name to SK_ModCpanel.WriteOperationLog and tags the
    ''' entry with this method as its source; the file name defaults to MDIFORM_LOAD.
    ''' </summary>
    Private Sub WriteLogjk(text As String, Optional deleteFile As Boolean = False, Optional fname As String = "MDIFORM_LOAD")
        SK_ModCpanel.WriteOperationLog(text, fname, "MDIFormOld.WriteLogjk")
    End Sub

    ''' <summary>
    ''' Runs once the main window is first displayed. The login form is hidden, closed and disposed
    ''' before focus moves to Sk_FrmCpanel. DoEvents then lets queued window messages run before
    ''' pmsAutoRunChanges is called.
    ''' </summary>
    Private Sub MDIForm1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.

        WriteLogjk("1. MDIForm1_Shown Start.", , "MDIFORM_LOAD")
        frmLogin.Hide()
        frmLogin.Close()
        frmLogin.Dispose()
        Sk_FrmCpanel.Focus()
        Application.DoEvents()

        PmsUtl.pmsAutoRunChanges()

        ' Attach the auto-backup service
        AutoBackupServiceUiCoordinator.Attach(Me, Application.StartupPath, AddressOf StartAutoBackupService, AddressOf StopAutoBackupService, AddressOf ShowBackupDialogSafe)

        ' The backup coordinator receives this form, the startup folder and three callbacks, for
        ' starting, stopping and showing the backup dialog. Because errors are skipped, this
        ' completion entry is written even when an earlier step failed.
        WriteLogjk("2. MDIForm1_Shown COMPLETE.", , "MDIFORM_LOAD")
    End Sub
    ''' <summary>
    ''' Each click stores a new PmsLoyaltyProNet4.Main in the shared pmslol field, replacing the
    ''' previous one, and calls ShowLoyaltySettingEntry with the connection, LoginOperator and this
    ''' form.
    ''' </summary>
    Private Sub mnuPrivilageSettings_Click(sender As Object, e As EventArgs) Handles mnuPrivilageSettings.Click
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowLoyaltySettingEntry(G_Con, LoginOperator, Me)

    End Sub
    ''' <summary>
    ''' Follows the same pattern as the settings item, but passes only the connection.
    ''' </summary>
    Private Sub mnuPrivilageSummery_Click(sender As Object, e As EventArgs) Handles mnuPrivilageSummery.Click
        '*************************************************************
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowSummeryOfLoyaltyParty(G_Con)
        '****************************************************
    End Sub


    ''' <summary>
    ''' Each click builds a new Form4, so several product windows can be open at once. menu4 is set
    ''' to 501 before ProductLoad runs, and each step is logged to productopening; the first log
    ''' call passes 1 and the later ones pass 0.
    ''' </summary>
    Private Sub mnuprd_Click(sender As Object, e As EventArgs) Handles mnuprdent.Click
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.

        Dim FormVar1 As Form4

        Call pmsCreateLogFile("productopening", "PRODUCT OPENING START", 1)
        menu4 = 501
        Call pmsCreateLogFile("productopening", "MENU4 SETED WITH VALUE " & menu4, 0)
        FormVar1 = New Form4
        FormVar1.BringToFront()
        FormVar1.MdiParent = Me
        ProductLoad(FormVar1, 0)

        Call pmsCreateLogFile("productopening", "FUNCTION PRODUCTLOAD() COMPLETED AS MDIMENU CLICK", 0)

    End Sub

    ''' <summary>
    ''' menu16 is set to 701 before loading. In multi-window mode every click creates a new Form16;
    ''' otherwise the default Form16 is reused, so PartyLoad receives the same object on each click.
    ''' </summary>
    Sub mnupartyent_Click(sender As Object, e As EventArgs) Handles mnupartyent.Click
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.
        menu16 = 701

        If pms.UseMultiWindow = True Then
            Dim FormVar16 As New Form16
            FormVar16.BringToFront()
            FormVar16.MdiParent = Me
            PartyLoad(FormVar16)
        Else
            Form16.BringToFront()
            Form16.MdiParent = Me
            PartyLoad(Form16)
        End If
    End Sub


    ''' <summary>
    ''' Turns itself off on its first tick, so each enabling yields one tick; RunWorkerCompleted
    ''' enables it when no database name is set.
    ''' </summary>
    Private Sub Timer8_Tick(sender As Object, e As EventArgs) Handles Timer8.Tick
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.
        Timer8.Enabled = False

    End Sub
    ''' <summary>
    ''' Runs on a worker thread. A pending cancellation sets e.Cancel and reports 0 percent progress
    ''' instead of opening; otherwise Dbopen(0) runs here, off the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.
        If BackgroundWorker1.CancellationPending = True Then

            e.Cancel = True
            BackgroundWorker1.ReportProgress(0)
        Else
            Dbopen(0)
        End If

    End Sub
    ''' <summary>
    ''' Raised when DoWork ends. A cancelled run does nothing. Otherwise BackgroundWorker2 starts if
    ''' Db.Name is not Nothing, and Timer8 is enabled if it is Nothing.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        '//16dec2015.--------------------------For Checking On Error------------code.
        On Error Resume Next '------------------------------------------------------
        '//16dec2015.----------------------------------Code Closed Here.

        If e.Cancelled Then
        Else
            If Not IsNothing(Db.Name) Then
                BackgroundWorker2.RunWorkerAsync()
            Else
                Timer8.Enabled = True
            End If
        End If

    End Sub

End Class
