' Menu click handlers for the main MDI window that open child forms, start conversions, print
' packing slips and run database service jobs. Most handlers first log the click with
' pmsRmapp.jkWriteRmwFiles and record it with asCreateFileForRecentUsedMenu. They then set a
' shared mode value such as Menu1003, Menu3109 or Menu305 before calling a loader, so the loaded
' form sees that value. When UseMultiWindow is True a new form instance is made on each click;
' otherwise the default instance is reused. Most handlers use On Error Resume Next, so a failing
' step is skipped and the rest of the handler still runs.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports PmsUserRightsNet4

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public Sub mnupurschcirent_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnupurschcirent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnupurschcirent_Click", My.Application.Info.DirectoryPath, "MDI")
        ' The mode value 1001 is set before the form is created and loaded, so any code that reads
        ' Menu1003 during loading already sees it.
        Menu1003 = 1001
        Dim myForm As New Object
        ' In multi-window mode each click gives a separate Form1003 window; otherwise the single
        ' default instance is reused and brought forward again.
        If UseMultiWindow = True Then
            myForm = New Form1003
        Else
            myForm = Form1003
        End If
        myForm.BringToFront()
        myForm.MdiParent = Me
        myForm.Top = 10
        myForm.Left = 20
        ' Rights are applied from the menu item to the form before CompanySchemeLoad fills it with
        ' scheme 1.
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnupurschcirent, myForm)
        CompanySchemeLoad(myForm, 1)
    End Sub
    ''' <summary>
    ''' Sets mode 203 for the stock release form, next to 202 below and 201 used by the report
    ''' handler. There is no Handles clause, so it runs only when called by name.
    ''' </summary>
    Private Sub mnurptstockreleasedelete_Click()
        On Error Resume Next
        Menu3109 = 203
    End Sub
    Private Sub mnurptstockreleasemodi_Click()
        On Error Resume Next
        Menu3109 = 202

    End Sub
    Public Sub mnuQuickAccessSetting_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuQuickAccessSetting.Click
        On Error Resume Next
        asFrmCPanelSetting.MdiParent = Me
        asFrmCPanelSetting.Show()

    End Sub
    Public Sub mnuquotatintosaletout_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuquotatintosaletout.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Quotation To Sale/Tout", "mnuquotatintosaletout_Click", My.Application.Info.DirectoryPath, "MDI")
        asCreateFileForRecentUsedMenu("Quotation To Sale/Tout", "mnuquotatintosaletout_Click", "MDI")
        ' pmsIxvalinEnt chooses which of the two quotation conversion routines runs. Only one of
        ' them runs per click.
        If pmsIxvalinEnt = True Then
            asConvrtQuotationToOthers.rkConvetQoutationToOther()

        Else
            asConvrtQuotationToOthers.asConvetQoutationToOther()
        End If

    End Sub
    Public Sub mnurefresh_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurefresh.Click
        ' This one-shot flag swallows exactly one click and clears itself, so the following click
        ' refreshes normally. It is checked before error handling is switched on.
        If suppressNextRefreshMenuRightClick = True Then
            suppressNextRefreshMenuRightClick = False
            Exit Sub
        End If
        Dim i As Integer
        On Error Resume Next
        ' Only a positive mode from the menu replaces requestedMarqueeMode. A result of 0 keeps
        ' the mode that was requested earlier.
        i = GetActiveMarqueeModeFromMenu()
        If i > 0 Then requestedMarqueeMode = i
        ' When scrolling is disabled, the picture and browser are hidden and the handler returns.
        ' In that case the marquee is not restarted and Timer7 is left as it was.
        If GetMarqueeScrollEnabled(True) = True Then
            Me.Picture1.Visible = True
            Me.WebBrowser1.Visible = True
        Else
            Me.Picture1.Visible = False
            Me.WebBrowser1.Visible = False
            Exit Sub
        End If


        ' The marquee is rebuilt first, and Timer7 is enabled only after that.
        Me.pmsCallMarquee(True, True)
        Timer7.Enabled = True
    End Sub

    Public Sub mnurestart_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurestart.Click
        On Error Resume Next
        ' After the restart is requested, the normal exit handler is reused so the current
        ' instance shuts down the same way as Exit.
        pmsRmapp.RestartPro()
        mnupurexit_Click(eventSender, EventArgs.Empty)
        Exit Sub
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next

    End Sub
    Public Sub mnurptstockrelease_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnurptstockrelease.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnurptstockrelease_Click", My.Application.Info.DirectoryPath, "MDI")
        Form3109.BringToFront()
        Sk_ModOperator.Sk_GetMenuRight(mnurptstockrelease, Form3109)
        ' Mode 201 is set before ReleaseLoad runs, and that loader is given no form.
        Menu3109 = 201
        ReleaseLoad(Nothing)
    End Sub

    Public Sub mnusalebillwisecoll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillwisecoll.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Bill Wise Collection", "mnusalebillwisecoll_Click", My.Application.Info.DirectoryPath, "MDI")
        asCreateFileForRecentUsedMenu("Bill Wise Collection", "mnusalebillwisecoll_Click", "MDI")
        Sk_ModOperator.Sk_GetMenuRight(mnusalebillwisecoll, Sk_FrmBillCollection)
        Dim myForm As New Object
        Dim mymsg, rsmsg As String
        Dim frmarr() As String
        If UseMultiWindow = True Then
            ' asCheckFormIsOpened returns "count|PMS|details" with the details joined by "/PMS/".
            ' For example, "2|PMS|A/PMS/B" splits into "2" and "A/PMS/B", and the message shows A
            ' and B on separate lines.
            rsmsg = asCheckFormIsOpened("Sk_FrmBillCollection")
            frmarr = Split(rsmsg, "|PMS|")
            If Val(frmarr(0)) = 0 Then
                myForm = New Sk_FrmBillCollection
            Else
                myForm = New Sk_FrmBillCollection
                ' When a bill collection window is open but not active, the existing one is
                ' brought forward. When it is already active, the user is asked whether to open
                ' another.
                If UCase(Form.ActiveForm.Name) <> UCase("Sk_FrmBillCollection") Then
                    asSetFormActivate("Sk_FrmBillCollection")
                Else
                    ' Above 27 open windows, the message adds the overflow count. For example, 30
                    ' open windows adds "3 window more......".
                    If Val(frmarr(0)) > 27 Then
                        mymsg = "Total No of Bill Wise Collection Form found opened: " & frmarr(0) & vbCr & vbCr & _
                     "Details are as under: " & vbCr & Replace(frmarr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(frmarr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        mymsg = "Total No of Bill Wise Collection Form found opened: " & frmarr(0) & vbCr & vbCr & _
                     "Details are as under: " & vbCr & Replace(frmarr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' No is the default button. Yes makes one more instance, and No returns
                    ' without showing anything.
                    Select Case MsgBox(mymsg, vbInformation + vbYesNo + vbDefaultButton2, "PMS Multi Window")
                        Case vbYes
                            myForm = New Sk_FrmBillCollection
                        Case vbNo
                            Exit Sub
                    End Select
                End If
            End If
        Else
            rsmsg = asCheckFormIsOpened("Sk_FrmBillCollection")
            frmarr = Split(rsmsg, "|PMS|")
            ' Outside multi-window mode, exactly one open window is either activated or, if
            ' already active, asSetMultiWindowAuto decides whether to open another. With none
            ' open, a False result reuses the default instance, and more than one open always
            ' gives a new instance.
            If Val(frmarr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Sk_FrmBillCollection") Then
                    asSetFormActivate("Sk_FrmBillCollection")
                Else
                    If asSetMultiWindowAuto("Sk_FrmBillCollection", "Bill Wise Collection") = True Then
                        myForm = New Sk_FrmBillCollection
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(frmarr(0)) = 0 Then
                    If asSetMultiWindowAuto("Sk_FrmBillCollection", "Bill Wise Collection") = True Then
                        myForm = New Sk_FrmBillCollection
                    Else
                        myForm = Sk_FrmBillCollection
                    End If
                Else
                    myForm = New Sk_FrmBillCollection
                End If
            End If
            myForm.BringToFront()
        End If

        ' All branches that reach this point share the same tail: the form becomes an MDI child at
        ' the top-left corner and is shown.
        myForm.MdiParent = Me
        myForm.Left = 0
        myForm.Top = 0
        myForm.BringToFront()
        myForm.Show()
    End Sub
    Public Sub mnusaleord_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusaleord.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Order In", "mnusaleord_Click", My.Application.Info.DirectoryPath, "MDI")
        asCreateFileForRecentUsedMenu("Order In", "mnusaleord_Click", "MDI")
        ' Mode 1001 must be set before OrderINLoad runs, because that loader is given no form.
        Menu6001 = 1001
        Dim myForm As New Object
        If UseMultiWindow = True Then
            myForm = New Form6001
        Else
            myForm = Form6001
        End If
        Form6001.BringToFront()
        Sk_ModOperator.Sk_GetMenuRight(mnusaleord, Form6001)
        OrderINLoad(Nothing)
    End Sub
    ''' <summary>
    ''' Saves Menu301 in j1 and sets Menu301 to 0 and Menu301q to 199 while printing, then restores
    ''' both at the end. There is no Handles clause.
    ''' </summary>
    Public Sub mnusalepacingprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim myForm As New Object, j1 As Object, myrs As Object
        Dim x1 As Object, i As Object
        On Error Resume Next
        j1 = Menu301
        Menu301 = 0
        Menu301q = 199
        Dim invrs As Object
        ' When format selection is off, Mytable900 is scanned for a record named PACKINGSLIP,
        ' ignoring case and surrounding spaces. The cursor stays on that record, so its
        ' invoiceprintno is the one read below.
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                While (Mytable900.EOF = False)
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "PACKINGSLIP" Then
                        invrs = 1
                        Exit While
                    End If
                    Mytable900.MoveNext()
                End While
            End If
            If invrs = 1 Then
                x1 = Mytable900.Fields("invoiceprintno").Value
                ' Print numbers 1, 4444 and 44 each pick a print routine. Any other value prints
                ' nothing.
                Select Case x1
                    Case 1
                        ChallanPrintDosGeneral3(0)
                    Case 4444
                        PackPrintDosGeneral4444Half(0)
                    Case 44
                        PackPrintDosGeneral44(0)
                End Select
            End If
        Else
            ' When format selection is on, the print dialog is shown modally and tagged
            ' PACKINGSLIP, so the user chooses the format.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "PACKINGSLIP"
            PrintDialog.Text5.Text = myrs
            PrintDialog.Combo1.Text = "PACKINGSLIP"
            PrintDialog.ShowDialog()
        End If
        ' The saved mode is restored whichever branch ran, and Menu301q goes back to 0.
        Menu301 = j1
        Menu301q = 0
    End Sub
    Public Sub mnusalepackingconversin_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalepackingconversin.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Packing Slip to Invoice / Tout", "mnusalepackingconversin_Click", My.Application.Info.DirectoryPath, "MDI")
        asCreateFileForRecentUsedMenu("Packing Slip to Invoice / Tout", "mnusalepackingconversin_Click", "MDI")
        ' All of the conversion work is done by asConvertPackingToSaleAndTout.
        asMdlPackToDistribution.asConvertPackingToSaleAndTout()
    End Sub
    Public Sub mnusaleprint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Dim myForm As New Object
        Dim Menu3206 As Integer
        Menu3206 = 1001
        myForm.Show()
    End Sub
    Public Sub mnusalesample_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalesample.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Sample Distribution", "mnusalesample_Click", My.Application.Info.DirectoryPath, "MDI")
        asCreateFileForRecentUsedMenu("Sample Distribution", "mnusalesample_Click", "MDI")
        ' Mode 201 is set, then the default Form305 becomes an MDI child and is passed to
        ' SampleLoad.
        Menu305 = 201
        Form305.BringToFront()
        Form305.MdiParent = Me
        Sk_ModOperator.Sk_GetMenuRight(mnusalesample, Form305)
        SampleLoad(Form305)
    End Sub
    Public Sub mnuservicechangemasterrate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuservicechangemasterrate.Click
        On Error Resume Next
        Dim myrs, popupa As Integer
        ' The popup result controls what happens next: 2 opens the multi-utility window, 0
        ' cancels, and any other value goes on to the older utility screen.
        popupa = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Change Master Rate", "Change Master Rate", "&old", "&New")
        If popupa = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If popupa = 2 Or popupa = 0 Then Exit Sub
        ' Menu_Renamed is set to -3334 before the combo is filled, and the Utility form is shown
        ' after that.
        Menu_Renamed = -3334
        UtilityComboAddInterChangeRate()
        Utility.Show()
    End Sub
    Public Sub mnuservicechangeno_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuservicechangeno.Click
        On Error Resume Next
        Dim popupa As Integer
        popupa = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Change No", "Change No", "&Old", "&New")
        If popupa = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If popupa = 2 Or popupa = 0 Then Exit Sub
        ' The older path for changing numbers opens the invoice change form as an MDI child.
        Sk_FrmChangeInvoice.MdiParent = Me
        Sk_FrmChangeInvoice.Show()

    End Sub

    Public Sub mnuservicechangeprodcode_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuservicechangeprodcode.Click
        On Error Resume Next
        Call FindProductCode()
    End Sub
    Public Sub mnuservicechangetaxplan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuservicechangetaxplan.Click
        On Error Resume Next
        Dim myrs, popupa As Integer
        popupa = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Change Tax Plan", "Change Tax Plan", "&old", "&New")
        If popupa = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If popupa = 2 Or popupa = 0 Then Exit Sub
        ' Uses the same popup rule as above, but with -3333 for tax plans. Here the combo is
        ' filled and no form is shown.
        Menu_Renamed = -3333
        UtilityComboAddTaxPlan()
    End Sub
    Public Sub mnuserviceclear_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceclear.Click
        ' The maintenance check runs before error handling is switched on, so its False result
        ' reliably stops the handler. The pmsLt process is ended before ClearDb runs.
        If JK_CanRunServerDatabaseMaintenance("Clear Database", True) = False Then Exit Sub
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        ClearDb()
    End Sub
    Public Sub mnuserviceclose_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceclose.Click
        If JK_CanRunServerDatabaseMaintenance("Financial Year Closing", True) = False Then Exit Sub
        Dim filePath As String = fileName
        Dim pmcName As String = System.Windows.Forms.Application.StartupPath
        ' pmsclosing.exe is looked for in the application startup folder.
        Dim exePath As String = Path.Combine(pmcName, "pmsclosing.exe")
        ' Arguments are the data file name, File2 and the operator, joined by single spaces. For
        ' example, "a.mdb", "b" and "op" give "a.mdb b op".
        Dim arguments As String = String.Join(" ", filePath, File2, LoginOperator)
        Try
            System.Diagnostics.Process.Start(exePath, arguments)
        Catch ex As Exception
            MessageBox.Show("Error starting external application: " & ex.Message)
        End Try
exi:
        ' This window closes after the launch attempt, whether the launch succeeded or a start
        ' error was shown.
        Me.Close()
    End Sub
    ''' <summary>
    ''' The copy handlers below are private and take no arguments, so they run only when called by
    ''' name. Each one passes straight to its copy routine.
    ''' </summary>
    Private Sub mnuservicecopy_Click()
        On Error Resume Next
        CopyDb(1)
    End Sub
    Private Sub mnuservicecopymaster_Click()
        On Error Resume Next
        CopyMaster(False)
    End Sub
    Private Sub mnuservicecopyproductmaster_Click()
        On Error Resume Next
        CopyProducts()

    End Sub
    Private Sub mnuservicecopyproductmasterOProduct_Click()
        On Error Resume Next
        CopyProductsOProduct()
    End Sub
    Private Sub mnuservicecopyrecords_Click()
        On Error Resume Next
        CopyRecordsFromTableFieldWise()
    End Sub
    Public Sub mnuservicedatamaint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuservicedatamaint.Click
        On Error Resume Next
        Dim myrs As Integer, myrs3 As String
        ' Uses the same popup rule: 2 opens the multi-utility window, 0 cancels, and any other
        ' value runs maintenance.
        myrs = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Data Maintenance", "Data Maintenance", "&Old", "&New")
        If myrs = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If myrs = 2 Or myrs = 0 Then Exit Sub
        ' The marquee process and pmsLt are stopped before maintenance, and the marquee is started
        ' again once maintenance is done.
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")

        ' The string returned when PmsRTBackUp is ended is used as a file path to delete. An empty
        ' result means only the local PmsRTBackUp.exe is removed.
        myrs3 = KillProcessByNamejk("PmsRTBackUp")
        If myrs3 = "" Then
            ' The relative name is resolved against the current working directory.
            If File.Exists("PmsRTBackUp.exe") Then
                File.Delete("PmsRTBackUp.exe")
            End If
        Else
            If File.Exists(myrs3) Then
                ' Waits one second so the ended process can release its executable before the
                ' delete is tried.
                System.Threading.Thread.Sleep(1000)
                File.Delete(myrs3)
                If File.Exists("PmsRTBackUp.exe") Then
                    File.Delete("PmsRTBackUp.exe")
                End If
            Else
                If File.Exists("PmsRTBackUp.exe") Then
                    File.Delete("PmsRTBackUp.exe")
                End If
            End If
        End If

        Dim ws As New PmsUtl2
        ws.DataMaintenance()
        pmsmarquee.ProcessStart()
    End Sub
    Public Sub mnuserviceimport_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceImport.Click
        On Error Resume Next
        Dim myrecord As Integer
        myrecord = 1
        ' Sk_UnLoadReplica is called with 1 before each import routine. The customer, GP and RR
        ' imports below follow the same order.
        Sk_UnLoadReplica(myrecord)
        OpenTable()
    End Sub
    Public Sub mnuserviceimportcust_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceimportcust.Click
        On Error Resume Next
        Dim myrecord As Integer
        myrecord = 1
        Sk_UnLoadReplica(myrecord)
        ImportCustomer()
    End Sub

    Public Sub mnuserviceimportdata_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceimportdata.Click
        On Error Resume Next
        ' Data conversion is handed to Sk_ConvertDataToPMS without any popup or process stopping.
        Sk_ModDataConversion.SK_ConvertDataToPMS()
    End Sub
    Public Sub mnuserviceimportgp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Dim myrecord As Integer
        myrecord = 1
        Sk_UnLoadReplica(myrecord)
        OpenTableGP()
    End Sub

    Public Sub mnuserviceImportMaster_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceImportMaster.Click
        On Error Resume Next
        SK_frmDataConvPlan.MdiParent = Me
        SK_frmDataConvPlan.Show()
    End Sub
    Public Sub mnuserviceImportPlan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceImportPlan.Click
        On Error Resume Next
        SK_FrmImportExData.MdiParent = Me
        ' The import form is made an MDI child before Sk_OpenExDataImport opens it with the shared
        ' Db.
        Sk_OpenExDataImport(Db)
    End Sub
    Public Sub mnuserviceimportRR_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        Dim myrecord As Integer
        myrecord = 1
        Sk_UnLoadReplica(myrecord)
        OpenTableRanchi_Galnovel()
    End Sub

    Public Sub mnuserviceopentable_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuserviceopentable.Click
        On Error Resume Next
        ' pmsLt is ended before the table viewer is shown.
        KillProcessByNamejk("pmsLt")
        Tableopen.Show()
    End Sub

End Class
