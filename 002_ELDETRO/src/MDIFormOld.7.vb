' Menu click handlers for the main MDI window. Each one opens a child form, an external component
' or a print routine. Many first store a pms menu code or log the menu use through
' pmsRmapp.jkWriteRmwFiles and asCreateFileForRecentUsedMenu. The handlers share state through the
' pms module: the Mytable328 settings record, the Mytable900 print-format table, the G_Con
' connection and LoginOperator. The marquee handlers keep the scrollexpiry flag in Mytable328 in
' step with the visibility of Picture1 and WebBrowser1, and the refresh handler reads that flag
' back. Most handlers use On Error Resume Next, so a failing statement is skipped and the next one
' runs.
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.common
Imports PmsUserRightsNet4
Imports System.Web
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json

Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panel that is shown and hidden together with WebBrowser1, following the scrollexpiry
    ''' setting.
    ''' </summary>
    Public WithEvents Picture1 As Panel

    ''' <summary>
    ''' When invoiceformatselection is off, the MONEYRECEIPT row of Mytable900 picks the print
    ''' routine. If no such row exists, the general DOS money print runs. When the setting is on,
    ''' the print dialog opens preset to MONEYRECEIPT so the user can choose.
    ''' </summary>
    Public Sub mnuaccmoneyprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        pms.Menu8 = 8014
        Dim a, Rtemp
        If pms.Mytable328!invoiceformatselection = False Then
            If pms.Mytable900.RecordCount > 0 Then
                pms.Mytable900.MoveFirst()
                ' The scan stops at the first match, which leaves the cursor on that row so its
                ' invoiceprintno can be read below. For example, rows "INVOICE" and " moneyreceipt
                ' " match on the second row after trimming and upper-casing.
                Do While pms.Mytable900.EOF = False
                    If LTrim(RTrim(UCase(pms.Mytable900!recordname))) = "MONEYRECEIPT" Then
                        Rtemp = 1
                    End If
                    If Rtemp = 1 Then Exit Do
                    pms.Mytable900.MoveNext()
                Loop
            End If

            ' If nothing matched, Rtemp is never set to 1, so the general routine runs.
            If Rtemp = 1 Then
                a = pms.Mytable900!invoiceprintno

                ' Select Case
                If (a = 1) Then
                    ModFunctions.MoneyPrintDosGeneral(Nothing)
                ElseIf (a = 4444) Then
                    ModDos.MoneyPrintDosGeneral4444Half("", "", 1, "", "")
                Else
                    ModFunctions.MoneyPrintDosGeneral(Nothing)
                End If

            Else
                ModFunctions.MoneyPrintDosGeneral(Nothing)
            End If
        Else
            ' Frame8 is shown, and both the Tag and the combo are set to MONEYRECEIPT, before the
            ' dialog opens modally.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "MONEYRECEIPT"
            PrintDialog.Text5.Text = a
            PrintDialog.Combo1.Text = "MONEYRECEIPT"
            PrintDialog.ShowDialog()
        End If


    End Sub

    Public Sub mnuaccountacc_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuaccountacc.Click
        On Error Resume Next

        ' Reuses the default form instance and pins it to the top-left corner of the MDI client
        ' area.
        With Sk_FrmTempOrder
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub




    Private Sub mnuHelpupdate_Click()
        Dim a As Object

        On Error Resume Next
        ' Window style 4 starts download.exe from the WArea folder in a normal window without
        ' giving it focus.
        a = Shell(WArea & "\download.exe", 4)

    End Sub

    Public Sub mnuimpdate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) _
    Handles mnuimpdate.Click
        On Error Resume Next
        ' A CheckState of 1 means checked. Unchecking clears the stored flag, hides the marquee
        ' and closes the marquee process.
        If mnuimpdate.CheckState = 1 Then
            mnuimpdate.CheckState = Windows.Forms.CheckState.Unchecked
            ' The Edit/Update pair writes the flag back to the settings record, where
            ' mnurefresh_Click reads it later.
            pms.Mytable328.Edit()
            pms.Mytable328!scrollexpiry = False
            pms.Mytable328.Update()
            Picture1.Visible = False
            WebBrowser1.Visible = False
            pmsmarquee.ProcessClose()

        Else
            pmsmarquee.Main(pms.G_Con.ConnectionString, pms.LoginOperator)
            ' Checking takes effect only if the expiry marquee file was extracted. Otherwise the
            ' menu item and the stored flag stay as they were.
            If pmsmarquee.extractExpMarqueeFile = True Then
                pmsmarquee.ScrollDataSave(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ImportantDateWise)
                ' This item becomes the only checked entry among the scroll options.
                mnuimpdate.Checked = True
                mnuutlscrollsout.Checked = False
                mnuutlscrollexp.Checked = False
                mnuutlscrollpout.Checked = False
                mnuutlscrollshortlist.Checked = False
                pms.Mytable328.Edit()
                pms.Mytable328!scrollexpiry = True
                pms.Mytable328.Update()
                Picture1.Visible = True
                WebBrowser1.Visible = True
            End If
        End If
    End Sub


    Public Sub mnumailandsmssetting_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnumailandsmssetting.Click
        On Error Resume Next
        ' Close disposes the default instance, so the next reference creates a new one that
        ' reopens under this window with fresh state.
        PmsFrmMailSms.Close()
        PmsFrmMailSms.MdiParent = Me
        PmsFrmMailSms.Show()
    End Sub


    Public Sub mnupmsclouddrive_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmsclouddrive.Click
        ' Any exception from opening the form is shown as a message instead of being ignored.
        Try
            JK_FrmCloudBackupAndRestore.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub


    Public Sub mnupmsstockentry_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmsstockentry.Click
        On Error Resume Next

        ' Runs before the form opens; any error it raises is passed over.
        asCheckPrjType()

        ' A new instance on every click, so several stock-opening windows can be open at once.
        With New Sk_FrmProdStockOpening
            .MdiParent = Me
            .BringToFront()
            .Show()
        End With
    End Sub


    Public Sub mnupmstaxstructure_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupmstaxstructure.Click
        On Error Resume Next

        With New Rk_FrmTaxStructure
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnuprdprintlabel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuprdprintlabel.Click
        On Error Resume Next
        Dim intSel As Integer
        ' The popup offers the Old and New barcode styles. A return of 1 runs the old label
        ' selection and 2 runs the new barcode one; any other value does nothing.
        intSel = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "BarCode", "BarCode Style", "&Old", "&New", False, False, 0, True, 0)
        If intSel = 1 Then
            RG_ProductLebelSelection(0, 0)
        ElseIf intSel = 2 Then
            BarCodeProductLebelSelection(0, 0)
        End If
    End Sub


    Private Sub mnupurchallandelete_Click()
        On Error Resume Next
        ' Sets only the purchase-challan mode code: 103 for delete here and 102 for modify below.
        pms.Menu303 = 103
    End Sub

    Private Sub mnupurchallanmodi_Click()
        On Error Resume Next
        pms.Menu303 = 102
    End Sub

    Public Sub mnuPrivilageCardEntry_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuPrivilageCardEntry.Click
        On Error Resume Next
        ' A new loyalty component is created on each click and kept in pmslol. This window's
        ' handle is passed to it.
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowCardMasterEntry(pms.G_Con, pms.LoginOperator, CInt(Me.Handle))
    End Sub

    Public Sub mnuprodconv_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuprodconv.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnuprodconv_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        ' The component receives the settings record and the connection before its production form
        ' is shown.
        With New PmsConversionNet4.Main
            .Mytable328JK = pms.Mytable328
            .G_conJK = pms.G_Con
            .showProductionForm(Me)
        End With
    End Sub

    Public Sub mnuprodgtype_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuprodgtype.Click
        On Error Resume Next
        Dim objProdConv As New PmsConversionNet4.Main
        objProdConv = New PmsConversionNet4.Main
        ' Only the settings record is set as a property here; the connection is passed as an
        ' argument.
        objProdConv.Mytable328JK = pms.Mytable328
        objProdConv.ShowProdGroupType(pms.G_Con, Me)
    End Sub

    ''' <summary>
    ''' asCheckFormIsOpened returns "count|PMS|details", with the details separated by "/PMS/".
    ''' Split gives the count in element 0 and the list in element 1.
    ''' </summary>
    Public Sub mnupurchallan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurchallan.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Purchase Chalan", "mnupurchallan_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Purchase Chalan", "mnupurchallan_Click", "MDI", 1)
        Dim x As Form
        Dim strFormChk As String = String.Empty
        Dim strFChk() As String
        Dim strMsg As String = String.Empty
        ' In multi-window mode, a new Form21 is created when none is open. If another form is
        ' active, the existing Form21 is activated instead. If a Form21 is already active, the
        ' user is asked whether to open one more.
        If UseMultiWindow Then
            strFormChk = SK_ModFunctions.asCheckFormIsOpened("Form21")
            strFChk = Split(strFormChk, "|PMS|")
            If Val(strFChk(0)) = 0 Then
                x = New Form21
            Else
                x = New Form21
                If UCase(Form.ActiveForm.Name) <> UCase("Form21") Then
                    SK_ModFunctions.asSetFormActivate("Form21")
                Else

                    ' A count above 27 adds how many more windows exist. For example, a count of
                    ' 30 appends "3 window more......".
                    If Val(strFChk(0)) > 27 Then
                        strMsg = "Total No of Purchase Challan Form found opened: " & strFChk(0) & vbCr & _
                        vbCr & "Details are as under: " & vbCr & Replace(strFChk(1), "/PMS/", vbCr) & _
                        vbCr & vbCr & Val(strFChk(0)) - 27 & " window more......" & vbCr & _
                        vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of Purchase Challan Form found opened: " & strFChk(0) & vbCr & _
                        vbCr & "Details are as under: " & vbCr & Replace(strFChk(1), "/PMS/", vbCr) & _
                        vbCr & vbCr & "Do you want to open one more?"
                    End If

                    ' DefaultButton2 makes No the default answer. Choosing No leaves without
                    ' opening a form.
                    If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        x = New Form21
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            strFormChk = SK_ModFunctions.asCheckFormIsOpened("Form21")
            strFChk = Split(strFormChk, "|PMS|")
            ' Without multi-window mode, a single open Form21 is activated unless it is already
            ' active. In that case asSetMultiWindowAuto decides whether to add another. With none
            ' open, or more than one, a new form is created.
            If Val(strFChk(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form21") Then
                    SK_ModFunctions.asSetFormActivate("Form21")
                Else
                    If asSetMultiWindowAuto("Form21", "PURCHASE CHALLAN") Then
                        x = New Form21
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(strFChk(0)) = 0 Then
                    If asSetMultiWindowAuto("Form21", "PURCHASE CHALLAN") Then
                        x = New Form21
                    Else
                        x = New Form21
                    End If
                Else
                    x = New Form21
                End If
            End If
            x.BringToFront()
        End If

        ' Menu rights are applied to the form before it is parented and loaded through
        ' PurchaseChaLoad.
        Sk_GetMenuRight(mnupurchallan, x, 0, 0)
        x.MdiParent = Me
        PurchaseChaLoad(x, "", False)
    End Sub

    Public Sub mnupurchallantopurconversion_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurchallantopurconversion.Click
        'Purchase Challan To Purchase Conversion()
        pmsRmapp.jkWriteRmwFiles(" ", "mnupurchallantopurconversion_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        ' Runs the conversion of purchase challans into a purchase invoice.
        ConvMulPurchaseSinInv()
    End Sub
    Private Sub mnupurorderformdel_Click()

        On Error Resume Next

        ' Purchase-order mode codes: 1003 for delete here, 1002 for modify below, and 1001 for new
        ' in mnupurorderform_Click.
        pms.Menu1001 = 1003
    End Sub

    Private Sub mnupurorderformmodi_Click()
        On Error Resume Next
        pms.Menu1001 = 1002
    End Sub

    Public Sub mnupurorderform_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurorderform.Click
        On Error Resume Next
        pms.Menu1001 = 1001
        On Error Resume Next
        pms.Menu1001 = 1001

        ' A return of 1 opens the company-order batch form through CompanyOrderLoad. Any other
        ' value opens the standard order form through OrderLoad.
        If RkCheckCompanyOrderBatchmenu() = 1 Then
            Form1001.BringToFront()
            Sk_GetMenuRight(mnupurorderform, Form1001, 0, 0)
            Form1001.MdiParent = Me
            CompanyOrderLoad(1, Nothing)
        Else
            pmsRmapp.jkWriteRmwFiles(" ", "mnupurorderform_Click", My.Application.Info.DirectoryPath, "MDI", 1)
            SK_FrmOrder.BringToFront()
            Sk_GetMenuRight(mnupurorderform, SK_FrmOrder, 0, 0)
            SK_FrmOrder.MdiParent = Me
            OrderLoad(Nothing)
        End If


    End Sub
    Public Sub mnupurremrpt_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurremrpt.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnupurremrpt_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim vcheckrpt As Short
        Dim cdt1 As Date
        Dim cdt2 As Date

        ' The global period dates are saved here and restored after the report, so any change made
        ' while the report runs does not persist.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim x = New PmsEssReportNet.ReportEssNet
        Dim x1 As Form11 = New Form11
        Dim x2 As Form11 = New Form11
        If vcheckrpt > 0 Then
            x1 = x2
            x.PurchaseRemarksReport(x1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            x2.MSHFlexGrid1.Focus()
        Else
            ' The shared Form11 is cleared and the two combos on the new instance are hidden
            ' before the report fills its grid.
            Form11Clear(Nothing)
            x1.Combo1.Visible = False
            x1.Combo2.Visible = False
            x.PurchaseRemarksReport(x1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            x1.MSHFlexGrid1.Focus()
        End If
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
    End Sub

    Public Sub mnupurschcirent_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurschcirent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnupurschcirent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        pms.Menu1003 = 1001

        Dim x As Object = New Object
        ' In multi-window mode each click gets a new Form1003; otherwise the default instance is
        ' reused. In both cases the form is placed at left 20, top 10 before CompanySchemeLoad
        ' opens it with mode 1.
        If pms.UseMultiWindow Then
            x = New Form1003
        Else
            x = Form1003
        End If
        x.BringToFront()
        x.MdiParent = Me
        x.Top = 10
        x.Left = 20
        CompanySchemeLoad(x, 1)
    End Sub


    Private Sub mnurptstockreleasedelete_Click()
        On Error Resume Next
        pms.Menu3109 = 203
    End Sub

    Private Sub mnurptstockreleasemodi_Click()
        On Error Resume Next
        pms.Menu3109 = 202
    End Sub

    Public Sub mnuQuickAccessSetting_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuQuickAccessSetting.Click
        On Error Resume Next
        ' Opens the default instance of the quick-access settings form inside this window.
        asFrmCPanelSetting.MdiParent = Me
        asFrmCPanelSetting.Show()
    End Sub

    Public Sub mnuquotatintosaletout_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuquotatintosaletout.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Quotation To Sale/Tout", "mnuquotatintosaletout_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Quotation To Sale/Tout", "mnuquotatintosaletout_Click", "MDI", 1)
        ' pmsIxvalinEnt chooses which conversion routine handles the quotation.
        If pmsIxvalinEnt Then
            asConvrtQuotationToOthers.rkConvetQoutationToOther()
        Else
            asConvrtQuotationToOthers.asConvetQoutationToOther()
        End If
    End Sub

    Public Sub mnurefresh_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurefresh.Click
        On Error Resume Next
        ' Follows the stored scrollexpiry flag. When the flag is off, the marquee is hidden and
        ' the refresh is skipped; when it is on, the marquee is shown and reloaded into
        ' WebBrowser1.
        If pms.Mytable328!scrollexpiry = True Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False
            Exit Sub
        End If
        pmsmarquee.RefreshMarquee(WebBrowser1)
    End Sub

    Public Sub mnurestart_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurestart.Click
        On Error Resume Next
        ' Acts only when no restart is in progress. It starts a new instance with the
        ' --pms-restart=1 argument and, if that succeeds, runs the exit handler so this instance
        ' closes.
        If pms.IsApplicationRestarting = False Then
            If common.StartPmsApplicationRestart(False, "--pms-restart=1", False) = True Then
                Call mnupurexit_Click(eventSender, System.EventArgs.Empty)
            End If
            Exit Sub
ErrHand:
            MsgBox(Err.Description, MsgBoxStyle.Information)
            Resume Next
        End If
    End Sub

    Public Sub mnurptstockrelease_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurptstockrelease.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnurptstockrelease_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Form3109.BringToFront()
        Sk_GetMenuRight(mnurptstockrelease, Form3109, 0, 0)
        ' Mode code 201 is set before ReleaseLoad, matching the 202 and 203 codes set by the
        ' modify and delete handlers.
        pms.Menu3109 = 201
        ReleaseLoad(Nothing)
    End Sub

End Class
