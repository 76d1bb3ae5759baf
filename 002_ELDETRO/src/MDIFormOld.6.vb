' Menu handlers for an MDI parent window, where each click opens a child form inside this window,
' starts an external program, or acts on an item picked in a shared selection form. The selection
' handlers call Sk_LoadCusparty with a comma-separated list, then read SK_FrmCusparty. If its
' cbCheckReject box is unchecked the handler stops; otherwise row n of MSHFlexGrid1 matches the
' nth list item, and a "1" in column 1 marks it as chosen. The rows are tested top to bottom, so
' the first checked row wins. The print handlers walk the shared Mytable900 recordset to find a
' named record and choose a print routine from its invoiceprintno, or hand off to PrintDialog when
' Mytable328 enables format selection. Most handlers start with On Error Resume Next, so a failing
' step is skipped and the next one still runs.
Imports VB = Microsoft.VisualBasic
Imports PMSWNET.Module1
Imports pmsCommonNet4.xmlUtility
Imports ADODB
Imports PmsUserRightsNet4.Sk_ModOperator


Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
#Region "Module Code"
    ''' <summary>
    ''' The popup result decides the route: 2 opens FrmMultiUtility and stops, 0 just stops, and any
    ''' other value goes on to the copy list. In that list, row 1 "Copy Data" runs CopyDb(1) and row
    ''' 6 "Copy Data For All Branch" runs CopyDbToAll(1). For example, ticking "Copy Records" puts 1
    ''' in row 5, so CopyRecordsFromTableFieldWise runs.
    ''' </summary>
    Public Sub mnucopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopy.Click
        On Error Resume Next
        Dim s As Integer
        ' The popup's return value is converted to Integer, and only 0 and 2 are handled specially
        ' below.
        s = CInt(PmsUtl.AS_LoadPopUp_081011(CObj(PmsUtl.AS_enmPopUpOption.OptionNew), "Copy", "Copy All Data", "&old", "&New", False, False, 0, True, 0))
        If s = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If s = 2 Or s = 0 Then
            Exit Sub
        End If
        ' The pmsLt process is ended before the copy list is shown, so it is ended even if the
        ' user then cancels the list.
        KillProcessByNamejk("pmsLt")
        Sk_LoadCusparty("|SL|Copy Data,Copy Master,Copy Product From Master,Copy Only Product Wise,Copy Records,Copy Data For All Branch", 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then SK_FrmCusparty.Close() : Exit Sub
        ' Rows = 1 leaves only the header row, so there is no item to act on.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            CopyDb(1)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            CopyMaster(False)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            CopyProducts()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            CopyProductsOProduct()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            CopyRecordsFromTableFieldWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            CopyDbToAll(1)
        End If
        ' The selection form is closed after whichever copy routine ran, or after none matched.
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Sets MnSeries to 3. The matching entry and modify handlers below set 1 and 2.
    ''' </summary>
    Private Sub mnucrebillseriesdelete_Click()
        On Error Resume Next
        MnSeries = 3
    End Sub
    Private Sub mnucrebillseriesentry_Click()
        On Error Resume Next
        MnSeries = 1
    End Sub
    Private Sub mnucrebillseriesmodi_Click()
        On Error Resume Next
        MnSeries = 2
    End Sub
    Public Sub mnucreaprodveri_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucreaprodveri.Click
        On Error Resume Next
        ' This uses the form's default instance, so repeated clicks bring back the same window at
        ' the top-left of the MDI client area.
        With Sk_FrmProduct
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub
    Public Sub mnucrebillseries_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrebillseries.Click
        On Error Resume Next
        ' The menu item and the form go to Sk_GetMenuRight before the form is shown, so anything
        ' it sets on the form is in place when the form appears.
        Sk_GetMenuRight(mnucrebillseries, SK_FrmInvseries, 0, 0)
        With SK_FrmInvseries
            .MdiParent = Me
            .Show()
            .BringToFront()
        End With

    End Sub
    Public Sub mnucredissupplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucredissupplier.Click
        On Error Resume Next
        With SK_FrmDiscountSuppMaster
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Sixteen master types are offered, and their order sets the grid row checked below. For
    ''' example, "GODOWN" is fifth, so row 5 calls pmsShowGodownMaster. Unlike most handlers here,
    ''' this one does not start with On Error Resume Next, so errors reach the caller unless the
    ''' combo discount branch has switched it on.
    ''' </summary>
    Public Sub mnucregodown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucregodown.Click
        Dim strMasterList As String = String.Empty
        strMasterList = "COMPOSITION,PARTY PRODUCT RATE PLAN,PURCHASE PLAN,SALE PLAN,GODOWN, GODOWN STRUCTURE,MULTI VOUCHER TYPE,TERRITORY HIERARCHY,PLACE MASTER,COMBO DISCOUNT,VIEW / MODIFY MASTERS,PRODUCT LEVEL1,PRODUCT LEVEL2,PRODUCT LEVEL3,PRODUCT LEVEL4,ACCOUNT HEAD GROUP MASTER"
        Sk_LoadCusparty(strMasterList, 1, "SELECT TYPE", "8000", "1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' The empty-list check runs before the reject check. Both paths close the selection form
        ' before leaving.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then SK_FrmCusparty.Close() : Exit Sub
        ' One PmsConversionNet4.Main object serves every branch that opens a master through it.
        ' Each call receives the shared G_Con connection and this form.
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            obj.pmsShowCompositonMaster(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            With Sk_FrmPartyProdRate
                SK_FrmPartyProdRate.BringToFront()
                .Left = 0
                .Top = 0
                .MdiParent = Me
                .Show()
            End With
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            ' A new instance is made on each click, so several purchase plan windows can be open
            ' at once. Each is placed just below the menu bar at Top = Me.Top + MainMenu1.Height -
            ' 15; with Me.Top 0 and a menu height of 24, that gives 9.
            With New Sk_FrmPurchasePlan
                .Top = Me.Top + MainMenu1.Height - 15
                .Left = 10
                .MdiParent = Me
                .BringToFront()
                .Show()
            End With
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            With asFrmSalePlan
                .Left = 0
                .Top = 0
                .MdiParent = Me
                asFrmSalePlan.BringToFront()
                .Show()
            End With
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            obj.pmsShowGodownMaster(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            obj.pmsShowGodownStructureMaster(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1) = 1 Then
            SK_FrmMultiVchType.Top = Me.Top + MainMenu1.Height - 15
            SK_FrmMultiVchType.Left = 10
            SK_FrmMultiVchType.MdiParent = Me
            SK_FrmMultiVchType.BringToFront()
            SK_FrmMultiVchType.Show()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1) = 1 Then
            SK_FrmSADRM.Top = Me.Top + MainMenu1.Height - 15
            SK_FrmSADRM.Left = 10
            SK_FrmSADRM.MdiParent = Me
            SK_FrmSADRM.BringToFront()
            SK_FrmSADRM.Show()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1) = 1 Then
            obj.pmsShowpmsFrmlaceEntryMaster(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(10, 1) = 1 Then
            ' Error skipping starts only here, so it covers this branch and the statements after
            ' the If block.
            On Error Resume Next
            asFrmComboDiscount.MdiParent = Me
            asFrmComboDiscount.Top = Me.Top + MainMenu1.Height - 15
            asFrmComboDiscount.Left = 10
            asFrmComboDiscount.MdiParent = Me
            asFrmComboDiscount.BringToFront()
            asFrmComboDiscount.Show()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(11, 1) = 1 Then
            SV_frmDataMaster_271011.MdiParent = Me
            SV_frmDataMaster_271011.Top = Me.Top + MainMenu1.Height - 15
            SV_frmDataMaster_271011.Left = 10
            SV_frmDataMaster_271011.BringToFront()
            SV_frmDataMaster_271011.Show()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(12, 1) = 1 Then
            obj.pmsShowpmsFrmProdLevel1Master(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(13, 1) = 1 Then
            obj.pmsShowpmsFrmProdLevel2Master(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(14, 1) = 1 Then
            obj.ShowProdLevel3(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(15, 1) = 1 Then
            obj.ShowProdLevel4(G_Con, CObj(Me))
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(16, 1) = 1 Then
            ' A fresh account head group form is created on every pick and shown with no
            ' positioning.
            Dim frmAcGroupHead = New frmAcGroupHeadMaster()
            frmAcGroupHead.MdiParent = Me
            frmAcGroupHead.Show()
        End If
        ' The selection form is closed whether or not a branch matched.
        SK_FrmCusparty.Close()
    End Sub
    Public Sub mnucretax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucretax.Click
        On Error Resume Next
        ' A new Form19 is created per click, so windows do not share state.
        With New Form19
            .BringToFront()
            .MdiParent = Me
            .Show()
        End With
    End Sub
    Public Sub MNUEMI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MNUEMI.Click
        On Error Resume Next
        ' The EMI entry screen gets the connection string rather than the connection object, along
        ' with RegistrationNo.
        Dim obPmsObj As pmsCommonNet4.xmlUtility = New pmsCommonNet4.xmlUtility
        obPmsObj.pmsOpenEMIEntryNormal(G_Con.ConnectionString, RegistrationNo, Nothing)
    End Sub
    Public Sub mnuExecuteAwacsMTD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExecuteAwacsMTD.Click
        On Error Resume Next
        Dim str As String = String.Empty
        ' The program path is built from the application folder. Shell returns at once without
        ' waiting for the program to exit.
        str = My.Application.Info.DirectoryPath & "\EUTLPMSIE.exe"
        Shell(str, AppWinStyle.NormalFocus)
    End Sub
    Public Sub mnuexecuteemilan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuexecuteemilan.Click
        On Error Resume Next
        Dim str As String = String.Empty
        ' This starts the same program as mnuExecuteAwacsMTD_Click, in the same way.
        str = My.Application.Info.DirectoryPath & "\EUTLPMSIE.exe"
        Shell(str, AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' A favourite menu item's Tag holds "method||target". The target "MDI" calls the method on
    ''' this form, "F6" on Form11 and "F7" on Form111. For example, "DoWork||F6" runs Form11.DoWork.
    ''' GetIndex runs before error skipping is enabled, so its errors propagate.
    ''' </summary>
    Public Sub mnuFav1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFav1.Click
        Dim intIndex As Short = mnuFav1.GetIndex(eventSender)
        On Error Resume Next
        Dim strMethod As String = String.Empty
        strMethod = mnuFav1(intIndex).Tag
        If strMethod = "" Then Exit Sub
        ' If the Tag has no "||", StrArr(1) raises an error that is skipped, strMod stays empty,
        ' and no branch runs.
        Dim StrArr() As String = Split(strMethod, "||")
        Dim strMeth As String = String.Empty
        Dim strMod As String = String.Empty
        strMeth = StrArr(0)
        strMod = StrArr(1)
        If strMeth = "" Then Exit Sub
        If strMod = "MDI" Then
            ' CallByName resolves the method name at run time and passes no arguments.
            CallByName(Me, strMeth, CallType.Method)
        ElseIf strMod = "F6" Then
            CallByName(Form11, strMeth, CallType.Method)
        ElseIf strMod = "F7" Then
            CallByName(Form111, strMeth, CallType.Method)
        End If
    End Sub
    Public Sub mnugroupunit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugroupunit.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        ' The unit master opens through PmsConversionNet4.Main with the shared connection,
        ' parented to this form.
        obj.pmsShowUnitMaster(G_Con, CObj(Me))

        Exit Sub
ProErr:
        MsgBox(Err.Description)
    End Sub
    Public Sub mnugrp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugrp.Click
        On Error Resume Next

        ' A new group master is created per click and passed to Sk_GetMenuRight before it is
        ' parented and shown.
        Dim frmMaster As SK_frmGroupmaster = New SK_frmGroupmaster
        Sk_GetMenuRight(mnugrp, frmMaster, 0, 0)

        frmMaster.BringToFront()
        frmMaster.MdiParent = Me
        frmMaster.Show()

    End Sub
    Public Sub mnuGSTService_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGSTService.Click
        ' This handler has no error skipping, so a failing Shell call raises an error to the
        ' caller.
        If IsFrameWork4() = False Then
            MsgBox("Dot Net Framework 4.0 Is Not Found." & vbCr & "Please Install Dot Net Framework 4.0.")
            Exit Sub
        End If
        ' RegistrationNo is fetched only when it is still empty, so the value is reused on later
        ' clicks.
        If RegistrationNo = "" Then asGetRegistrationNo()
        Dim strCommandLine As String = String.Empty
        ' The external program gets one argument string after " >>", holding the connection
        ' string, RegistrationNo and LoginOperator joined by "|PMS|". For example, C, R and O give
        ' "pmsGSTNet4.exe >>C|PMS|R|PMS|O".
        strCommandLine = My.Application.Info.DirectoryPath & "\pmsGSTNet4.exe >>" & G_Con.ConnectionString & "|PMS|" & RegistrationNo & "|PMS|" & LoginOperator
        Dim RetVal As Integer = Shell(strCommandLine, AppWinStyle.MaximizedFocus)

    End Sub
    Public Sub mnuHelpContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpContents.Click
        On Error Resume Next
        ' The help file is looked up in the WArea folder and opens at its table of contents.
        Help.ShowHelp(Me, String.Concat(WArea, "\pmsHelpReport.chm"), HelpNavigator.TableOfContents)
    End Sub

    Public Sub mnuHelppresentation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelppresentation.Click
        On Error Resume Next
        Dim hwnd As Integer
        Dim Retval, WinStyle
        hwnd = Me.Handle.ToInt32
        ' ShellExecute opens the presentation with whatever program is registered for its file
        ' type, with this window as owner.
        Retval = ShellExecute(hwnd, "Open", String.Concat(WArea, "\WPMSHELP.pps"), vbNullString, vbNullString, WinStyle)
        Exit Sub
ProErr:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Public Sub mnuHelpregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpregister.Click
        On Error Resume Next
        If Mytable328.Fields("UseRegFrm").Value = 0 Then
            ' The registration form is shown through pmslic with the shared connection.
            pmslic.ShowRegistrationForm(G_Con, "", Nothing)
        Else
            pmslic.ShowRegistrationForm(G_Con, "", Nothing)
        End If
    End Sub

    Public Sub mnuHelpSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpSearch.Click
        On Error Resume Next
        ' The same help file as mnuHelpContents_Click opens at its search page with an empty
        ' search term.
        Help.ShowHelp(Me, String.Concat(WArea, "\pmsHelpReport.chm"), HelpNavigator.Find, "")
    End Sub
    ''' <summary>
    ''' Sets Menu12 to 8404 and then prints a credit note. When invoiceformatselection is False, the
    ''' CREDITNOTE record in Mytable900 picks the routine: invoiceprintno 4444 uses the half-page
    ''' routine and any other value uses CreditPrintDosGeneral3. Otherwise PrintDialog is shown
    ''' modally, preset to CREDITNOTE.
    ''' </summary>
    Public Sub mnuacccreprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Menu12 = 8404
        Dim AfPremess, p_i
        Dim Flg As Object
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                Do While Mytable900.EOF = False
                    ' The comparison trims spaces and ignores case, so " creditnote " matches.
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "CREDITNOTE" Then
                        Flg = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If
            If Flg = 1 Then
                ' The loop exits with the cursor still on the matched record, which is why
                ' invoiceprintno is read here without another seek.
                p_i = Mytable900.Fields("invoiceprintno").Value
                Select Case p_i
                    Case Is = 1
                        CreditPrintDosGeneral3(Nothing)
                    Case Is = 4444
                        CreditPrintDosGeneral4444Half("", "", 1, "", "")
                    Case Else
                        CreditPrintDosGeneral3(Nothing)
                End Select
            Else
                ' If there is no CREDITNOTE record, or the recordset is empty, the general routine
                ' runs.
                CreditPrintDosGeneral3(Nothing)
            End If
        Else
            ' Tag and Combo1 both carry "CREDITNOTE", so the dialog knows which document to
            ' format.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "CREDITNOTE"
            PrintDialog.Text5.Text = AfPremess
            PrintDialog.Combo1.Text = "CREDITNOTE"
            PrintDialog.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Menu888 is set to 8013 before JournalLoad, and the modify handler uses 8012 with the same
    ''' call.
    ''' </summary>
    Private Sub mnuaccjoudel_Click()
        On Error Resume Next
        Menu888 = 8013
        JournalLoad(0, Nothing, "", Nothing)
    End Sub
    Public Sub mnuaccjoumodi_Click()
        On Error Resume Next
        Menu888 = 8012
        JournalLoad(0, Nothing, "", Nothing)
    End Sub
    ''' <summary>
    ''' The journal print works like the credit note print: it finds the JOURNAL record in
    ''' Mytable900 and runs the half-page routine for 4444 or the general routine otherwise, or
    ''' shows PrintDialog preset to JOURNAL. Menu888 is set to 8014 first.
    ''' </summary>
    Public Sub mnuaccjouprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Menu888 = 8014
        Dim AfPremess, p_i
        Dim Flg As Object
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                Do While Mytable900.EOF = False
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "JOURNAL" Then
                        Flg = 1
                    End If
                    ' Flg is set in the check above and tested here, so the loop stops on the
                    ' matching row and the cursor stays there for the invoiceprintno read.
                    If Flg = 1 Then Exit Do
                    Mytable900.MoveNext()
                Loop
            End If
            If Flg = 1 Then
                p_i = Mytable900.Fields("invoiceprintno").Value
                Select Case p_i
                    Case Is = 1
                        JournalPrintDosGeneral(Nothing)
                    Case Is = 4444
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
            PrintDialog.Text5.Text = AfPremess
            PrintDialog.Combo1.Text = "JOURNAL"
            PrintDialog.ShowDialog()
        End If
    End Sub
    Private Sub mnuaccmoneydel_Click()
        On Error Resume Next
        ' This handler only sets Menu8 to 8013 and does nothing else.
        Menu8 = 8013
    End Sub

#End Region

End Class
