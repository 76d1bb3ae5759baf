' Handles menu clicks on the MDI parent window for sales, collection and service tasks, usually by
' passing each click to a shared routine or opening a child form. Several sales handlers first
' record the menu use with pmsRmapp.jkWriteRmwFiles and pms.asCreateFileForRecentUsedMenu. They
' then either set a shared menu code variable before calling a loader, or open a form as a child
' of this window. Many service handlers go through the same gate: AS_LoadPopUp_081011 returns 2 to
' open FrmMultiUtility and stop, 0 to stop, and any other value to carry on. Database maintenance
' handlers may first ask JK_CanRunServerDatabaseMaintenance and stop the pmsLt process before
' touching data.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports DatenrV2
Imports pmsCommonNet4v2
Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsUserRightsNet4.Sk_ModVariablesStatement
Imports PmsUserRightsNet4.Sk_ModVariables

Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form
    Public WithEvents Text1 As System.Windows.Forms.RichTextBox

#Region "//Event Handlers"
    ''' <summary>
    ''' Opens a bill wise collection window. UseMultiWindow and the open-window count from
    ''' asCheckFormIsOpened decide whether it creates a new instance, reuses the default instance or
    ''' only activates an existing one.
    ''' </summary>
    Public Sub mnusalebillwisecoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillwisecoll.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles("Bill Wise Collection", "mnusalebillwisecoll_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        pms.asCreateFileForRecentUsedMenu("Bill Wise Collection", "mnusalebillwisecoll_Click", "MDI", 1)

        ' Menu rights are applied to the default Sk_FrmBillCollection instance before the code
        ' decides which instance will be shown.
        Call Sk_GetMenuRight(Me.mnusalebillwisecoll, My.Forms.Sk_FrmBillCollection)
        Dim obj As Object = New Object
        Dim KeyStr As String = String.Empty
        Dim strdisptext As String = String.Empty
        Dim strArr As String()
        If UseMultiWindow = True Then
            KeyStr = asCheckFormIsOpened("Sk_FrmBillCollection")
            ' KeyStr is split on |PMS|: element 0 holds the count of open windows, and element 1
            ' holds their details separated by /PMS/, which the message below turns into line
            ' breaks.
            strArr = Split(KeyStr, "|PMS|")
            If Val(strArr(0)) = 0 Then
                obj = New Sk_FrmBillCollection
            Else
                ' obj already holds a new instance at this point, so the Show at the end still
                ' runs after an existing window is activated on the next lines.
                obj = New Sk_FrmBillCollection
                If UCase(Form.ActiveForm.Name) <> UCase("Sk_FrmBillCollection") Then
                    asSetFormActivate("Sk_FrmBillCollection")
                Else
                    ' With more than 27 windows open, the message adds the excess count; for
                    ' example, a count of 30 appends "3 window more......".
                    If Val(strArr(0)) > 27 Then
                        strdisptext = "Total No of Bill Wise Collection Form found opened: " & strArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(strArr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(strArr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strdisptext = "Total No of Bill Wise Collection Form found opened: " & strArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(strArr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' DefaultButton2 makes No the default answer; No leaves the handler without
                    ' showing any window.
                    If MsgBox(strdisptext, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        obj = New Sk_FrmBillCollection
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Single-window mode uses the same count, but asSetMultiWindowAuto decides whether
            ' another instance may be created.
            KeyStr = asCheckFormIsOpened("Sk_FrmBillCollection")
            strArr = Split(KeyStr, "|PMS|")
            ' With exactly one window open, it is activated if it is not the active form;
            ' otherwise asSetMultiWindowAuto must return True before a second instance is made.
            If Val(strArr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Sk_FrmBillCollection") Then
                    asSetFormActivate("Sk_FrmBillCollection")
                Else
                    If asSetMultiWindowAuto("Sk_FrmBillCollection", "Bill Wise Collection") = True Then
                        obj = New Sk_FrmBillCollection
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(strArr(0)) = 0 Then
                If asSetMultiWindowAuto("Sk_FrmBillCollection", "Bill Wise Collection") = True Then
                    obj = New Sk_FrmBillCollection
                Else
                    obj = My.Forms.Sk_FrmBillCollection
                End If
            Else
                ' Any other count, such as two or more already open, always gets a new instance.
                obj = New Sk_FrmBillCollection
            End If
            obj.BringToFront()
        End If
        ' obj is a late-bound Object, so these members are resolved at run time; under On Error
        ' Resume Next a failed call is skipped silently and the next line still runs.
        obj.MdiParent = Me
        obj.Left = 0
        obj.Top = 0
        obj.BringToFront()
        obj.Show()
    End Sub

    ''' <summary>
    ''' Sets Menu6001 to 1001 before OrderINLoad runs. The loader gets Nothing, so the instance
    ''' chosen into obj is not passed on; BringToFront and the menu rights act on the default
    ''' Form6001 instance.
    ''' </summary>
    Public Sub mnusaleord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusaleord.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles("Order In", "mnusaleord_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        pms.asCreateFileForRecentUsedMenu("Order In", "mnusaleord_Click", "MDI", 1)

        Menu6001 = 1001
        Dim obj As Object = New Object
        If UseMultiWindow = True Then
            obj = New Form6001
        Else
            obj = My.Forms.Form6001
        End If
        My.Forms.Form6001.BringToFront()
        Call Sk_GetMenuRight(Me.mnusaleord, My.Forms.Form6001)
        Call OrderINLoad(Nothing)
    End Sub

    ''' <summary>
    ''' Prints a packing slip. Menu301 is saved in menu and set to 0, and Menu301q is set to 199
    ''' while printing; afterwards Menu301 is restored and Menu301q is reset to 0.
    ''' </summary>
    Public Sub mnusalepacingprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim invformat As Object
        Dim obj, reachedatefound As Object
        Dim menu As Object = Menu301
        Menu301 = 0
        Menu301q = 199
        ' When invoiceformatselection is False, the print format is read from Mytable900;
        ' otherwise the user picks it in PrintDialog.
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                ' The scan stops at the first record whose recordname, trimmed and upper-cased,
                ' equals PACKINGSLIP. This leaves the recordset on that row, which the format read
                ' below depends on.
                Do While Not Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "PACKINGSLIP" Then
                        reachedatefound = 1
                        Exit Do
                    End If
                    Mytable900.MoveNext()
                Loop
            End If
            If reachedatefound = 1 Then
                invformat = Mytable900.Fields("invoiceprintno").Value

                ' Format numbers 1, 4444 and 44 each select a print routine called with 0; any
                ' other number prints nothing.
                Select Case invformat
                    Case 1 'general printing
                        ChallanPrintDosGeneral3(0)
                    Case 4444
                        PackPrintDosGeneral4444Half(0)
                    Case 44 'general printing
                        PackPrintDosGeneral44(0)
                    Case Else
                End Select
            End If
        Else
            ' The dialog is tagged and preselected with PACKINGSLIP, then shown modally, so the
            ' handler waits here until it closes.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "PACKINGSLIP"
            PrintDialog.Text5.Text = obj
            PrintDialog.Combo1.Text = "PACKINGSLIP"
            PrintDialog.ShowDialog()
        End If
        Menu301 = menu
        Menu301q = 0
    End Sub

    ''' <summary>
    ''' Records the menu use, then hands the whole conversion to asConvertPackingToSaleAndTout.
    ''' </summary>
    Public Sub mnusalepackingconversin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalepackingconversin.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles("Packing Slip to Invoice / Tout", "mnusalepackingconversin_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        pms.asCreateFileForRecentUsedMenu("Packing Slip to Invoice / Tout", "mnusalepackingconversin_Click", "MDI", 1)

        asMdlPackToDistribution.asConvertPackingToSaleAndTout()
    End Sub
    Public Sub mnusaleprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        Dim obj As Object
        obj.Show()
    End Sub
    ''' <summary>
    ''' Sets Menu305 to 201 and makes Form305 a child of this window before SampleLoad receives it.
    ''' </summary>
    Public Sub mnusalesample_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesample.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles("Sample Distribution", "mnusalesample_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        pms.asCreateFileForRecentUsedMenu("Sample Distribution", "mnusalesample_Click", "MDI", 1)

        Menu305 = 201
        My.Forms.Form305.BringToFront()
        My.Forms.Form305.MdiParent = Me
        Call SampleLoad(My.Forms.Form305)
    End Sub
    ''' <summary>
    ''' Goes through the shared popup gate. Only a result other than 2 or 0 reaches the rate change,
    ''' which sets Menu_Renamed to -3334, fills the utility combo and then shows Utility.
    ''' </summary>
    Public Sub mnuservicechangemasterrate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicechangemasterrate.Click
        On Error Resume Next
        Dim x As Integer
        x = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Change Master Rate", "Change Master Rate", "&old", "&New", 0, 0, 0, 1, 0)
        If x = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        ' A result of 2 has already opened FrmMultiUtility above, so both 2 and 0 end the handler
        ' here.
        If x = 2 Or x = 0 Then
            Exit Sub
        End If
        Menu_Renamed = -3334
        Call UtilityComboAddInterChangeRate()
        Utility.Show()
    End Sub

    ''' <summary>
    ''' Past the popup gate, shows Sk_FrmChangeInvoice as a centred child with its three text boxes
    ''' cleared and the focus in Text1.
    ''' </summary>
    Public Sub mnuservicechangeno_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicechangeno.Click
        On Error Resume Next
        Dim X As Integer
        X = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Change No", "Change No", "&Old", "&New", 0, 0, 0, 1, 0)
        If X = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If X = 2 Or X = 0 Then
            Exit Sub
        End If
        With My.Forms.Sk_FrmChangeInvoice
            .MdiParent = Me
            .StartPosition = FormStartPosition.CenterScreen
            .Text1.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Show()
            ' WindowState is set after Show, so a window left minimized or maximized comes back at
            ' normal size.
            .WindowState = FormWindowState.Normal
            .BringToFront()
            .Text1.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Passes the product code change straight to FindProductCode.
    ''' </summary>
    Public Sub mnuservicechangeprodcode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicechangeprodcode.Click
        On Error Resume Next
        FindProductCode()
    End Sub

    ''' <summary>
    ''' Same popup gate as the rate change. On continue it sets Menu_Renamed to -3333 and fills the
    ''' tax plan combo; unlike the rate change, it shows no form itself.
    ''' </summary>
    Public Sub mnuservicechangetaxplan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicechangetaxplan.Click
        On Error Resume Next
        Dim x As Integer
        x = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Change Tax Plan", "Change Tax Plan", "&old", "&New", 0, 0, 0, 1, 0)
        If x = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If x = 2 Or x = 0 Then
            Exit Sub
        End If
        Menu_Renamed = -3333
        Call UtilityComboAddTaxPlan()
    End Sub

    Public Sub mnuserviceCheckDotNet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceCheckDotNet.Click
        On Error Resume Next
        Dim obj As Object
        obj.Show()
    End Sub
    ''' <summary>
    ''' The maintenance check sits above On Error Resume Next, so it runs under normal error
    ''' handling. A False result ends the handler before pmsLt is stopped or ClearDb runs.
    ''' </summary>
    Public Sub mnuserviceclear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceclear.Click
        If JK_CanRunServerDatabaseMaintenance("Clear Database", True) = False Then
            Exit Sub
        End If
        On Error Resume Next
        Call KillProcessByNamejk("pmsLt")
        ClearDb()
    End Sub
    ''' <summary>
    ''' Runs the maintenance check first, then the popup gate, and only then stops pmsLt and clears
    ''' all data.
    ''' </summary>
    Public Sub mnuservicecleardata_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicecleardata.Click
        If JK_CanRunServerDatabaseMaintenance("Clear All Database Data", True) = False Then
            Exit Sub
        End If
        On Error Resume Next
        Dim X As Integer
        X = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Clear All Data", "Clear All Data", "&Old", "&New", 0, 0, 0, 1, 0)
        If X = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If X = 2 Or X = 0 Then
            Exit Sub
        End If
        Call KillProcessByNamejk("pmsLt")
        ClearDbAll()
    End Sub
    ''' <summary>
    ''' Runs CopyDb with argument 1 and ignores any error.
    ''' </summary>
    Private Sub mnuservicecopy_Click()
        On Error Resume Next
        CopyDb(1)
    End Sub

    ''' <summary>
    ''' Closing the financial year takes three steps in order: the maintenance check, the popup
    ''' gate, then stopping pmsLt. Only after that is pmsClosingPage1 shown as a child window.
    ''' </summary>
    Public Sub mnuserviceclose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceclose.Click
        If JK_CanRunServerDatabaseMaintenance("Financial Year Closing", True) = False Then
            Exit Sub
        End If
        On Error Resume Next
        Dim X As Integer
        X = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Close Financial Year", "Close Financial Year", "&Old", "&New", 0, 0, 0, 1, 0)
        If X = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If X = 2 Or X = 0 Then
            Exit Sub
        End If

        Call KillProcessByNamejk("pmsLt")
        pmsClosingPage1.MdiParent = Me
        pmsClosingPage1.Show()
    End Sub

    ''' <summary>
    ''' Stops pmsLt and calls Sk_UnLoadReplica(1) before the import routine opens its tables.
    ''' </summary>
    Public Sub mnuserviceclosejmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceclosejmd.Click
        On Error Resume Next
        Call KillProcessByNamejk("pmsLt")
        Sk_UnLoadReplica(1)
        OpenTableObdalio()
    End Sub
    ''' <summary>
    ''' Same order as the handler above, ending in the OpenTableAlvitor import.
    ''' </summary>
    Public Sub mnuserviceclosenv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceclosenv.Click
        On Error Resume Next
        Call KillProcessByNamejk("pmsLt")
        Sk_UnLoadReplica(1)
        OpenTableAlvitor()
    End Sub
    ''' <summary>
    ''' Runs CopyMaster with argument 0 and ignores any error.
    ''' </summary>
    Private Sub mnuservicecopymaster_Click()
        On Error Resume Next
        CopyMaster(0)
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
    ''' <summary>
    ''' After the popup gate, stops the marquee, pmsLt and PmsRTBackUp, and removes the backup
    ''' executable. It then runs DataMaintenance and restarts the marquee only once that call
    ''' returns.
    ''' </summary>
    Public Sub mnuservicedatamaint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicedatamaint.Click
        On Error Resume Next
        Dim X As Integer
        X = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Data Maintenance", "Data Maintenance", "&Old", "&New", 0, 0, 0, 1, 0)
        If X = 2 Then
            With My.Forms.FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If X = 2 Or X = 0 Then
            Exit Sub
        End If
        pmsmarquee.ProcessClose()
        Call KillProcessByNamejk("pmsLt")
        ' KillProcessByNamejk returns a string. When it is empty, only PmsRTBackUp.exe in the
        ' current working directory is deleted; otherwise the string is used as a file path to
        ' delete as well.
        Dim popupstr As String = KillProcessByNamejk("PmsRTBackUp")
        If popupstr = "" Then
            If System.IO.File.Exists("PmsRTBackUp.exe") = True Then
                System.IO.File.Delete("PmsRTBackUp.exe")
            End If
        Else
            If System.IO.File.Exists(popupstr) = True Then
                ' Waits one second after stopping the process and before deleting its file.
                System.Threading.Thread.Sleep(1000)
                System.IO.File.Delete(popupstr)
                If System.IO.File.Exists("PmsRTBackUp.exe") = True Then
                    System.IO.File.Delete("PmsRTBackUp.exe")
                End If
            Else
                If System.IO.File.Exists("PmsRTBackUp.exe") = True Then
                    System.IO.File.Delete("PmsRTBackUp.exe")
                End If
            End If
        End If
        Dim pmsobj As New PmsUtl2()
        pmsobj.DataMaintenance()
        pmsmarquee.ProcessStart()
    End Sub

    ''' <summary>
    ''' Unloads the replica with argument 1 before OpenTable, the same order used by the other
    ''' import handlers below.
    ''' </summary>
    Public Sub mnuserviceimport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceImport.Click
        On Error Resume Next
        Sk_UnLoadReplica(1)
        OpenTable()
    End Sub

    Public Sub mnuserviceimportcust_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceimportcust.Click
        On Error Resume Next
        Sk_UnLoadReplica(1)
        ImportCustomer()
    End Sub

    Public Sub mnuserviceimportdata_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceimportdata.Click
        On Error Resume Next
        Call SK_ConvertDataToPMS()
    End Sub
    Public Sub mnuserviceimportgp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceimportgp.Click
        On Error Resume Next
        Sk_UnLoadReplica(1)
        OpenTableGP()
    End Sub
    ''' <summary>
    ''' Shows SK_frmDataConvPlan as a child of this window with no menu logging or popup gate.
    ''' </summary>
    Public Sub mnuserviceImportMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceImportMaster.Click
        On Error Resume Next
        My.Forms.SK_frmDataConvPlan.MdiParent = Me
        My.Forms.SK_frmDataConvPlan.Show()
    End Sub
    ''' <summary>
    ''' The import form is parented here, but Sk_OpenExDataImport receives only pms.Db and handles
    ''' the showing itself.
    ''' </summary>
    Public Sub mnuserviceImportPlan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceImportPlan.Click
        On Error Resume Next
        My.Forms.SK_FrmImportExData.MdiParent = Me
        Sk_OpenExDataImport(pms.Db)
    End Sub

    Public Sub mnuserviceimportRR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceimportRR.Click
        On Error Resume Next
        Sk_UnLoadReplica(1)
        OpenTableRanchi_Galnovel()
    End Sub

    ''' <summary>
    ''' Stops pmsLt before showing the Tableopen form.
    ''' </summary>
    Public Sub mnuserviceopentable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceopentable.Click
        On Error Resume Next
        Call KillProcessByNamejk("pmsLt")
        My.Forms.Tableopen.Show()
    End Sub

#End Region

End Class
