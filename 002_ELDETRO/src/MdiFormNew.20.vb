' Backs a set of MDI menu handlers that run database copy and clear jobs, open master, target and
' report forms as MDI children, and show composition masters through PmsConversionNet4.Main. Copy
' and master handlers read permission flags from column 1 of the SK_FrmCusparty grid, with one row
' per action, and close that form afterwards. The copy handlers run only after
' JK_CanRunServerDatabaseMaintenance allows them. The MSR-transfer and target-entry handlers
' decide between reusing, activating or adding a window using a count returned by
' asCheckFormIsOpened.
Imports pmGenarateLetters
Imports CrystalDecisions.CrystalReports.Engine
Imports PMS
Imports PmsGuidSourceNet4v2
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Security.Permissions
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports PMSWNET.JK_ModTest
Imports PmsAIDataSyncDuplicate
Imports System.Configuration.Install
Imports PmsAIDataSync
Imports PmsServiceManager
Imports PMSWNET.SK_G_Mod_Globalfunction
Imports ICSharpCode.SharpZipLib.Zip

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the grid cell holds exactly 1. A missing, disposed or ungridded
    ''' SK_FrmCusparty, a negative index, or any exception gives False. For example, a cell holding
    ''' "2" gives False here but True in ShouldRunCusPartyGridAction.
    ''' </summary>
    Private Function IsCusPartyGridFlagEnabled(ByVal rowIndex As Integer, Optional ByVal colIndex As Integer = 1) As Boolean
        Try
            ' The My.Forms backing field is tested before SK_FrmCusparty is touched. Reading the
            ' default-instance property directly would create the form when it does not exist.
            If My.Forms.m_SK_FrmCusparty Is Nothing OrElse SK_FrmCusparty.IsDisposed Then Return False
            If SK_FrmCusparty.MSHFlexGrid1 Is Nothing Then Return False
            If rowIndex < 0 OrElse colIndex < 0 Then Return False
            ' Val turns empty or non-numeric text into 0, so such a cell counts as not enabled
            ' rather than raising an error.
            Return Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rowIndex, colIndex)) = 1
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a copy action may run. If the permission form is absent, disposed, hidden or
    ''' has no grid, the answer is True, so the action is not blocked. Once the grid is present, a
    ''' row or column outside its bounds gives False. Otherwise any nonzero numeric cell gives True:
    ''' "1" and "2" both allow the action, while "" and "0" do not.
    ''' </summary>
    Private Function ShouldRunCusPartyGridAction(ByVal rowIndex As Integer, Optional ByVal colIndex As Integer = 1) As Boolean
        Try
            If My.Forms.m_SK_FrmCusparty Is Nothing OrElse SK_FrmCusparty.IsDisposed OrElse Not SK_FrmCusparty.Visible Then Return True
            If SK_FrmCusparty.MSHFlexGrid1 Is Nothing Then Return True
            ' Bounds are checked explicitly before TextMatrix. The Catch still turns any other
            ' failure into False, which blocks the action.
            If rowIndex < 0 OrElse colIndex < 0 Then Return False
            If rowIndex >= SK_FrmCusparty.MSHFlexGrid1.Rows Then Return False
            If colIndex >= SK_FrmCusparty.MSHFlexGrid1.Cols Then Return False
            Return Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rowIndex, colIndex)) <> 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies data after three gates: the maintenance check, the pmsLt process kill, then the row 1
    ''' flag. Each copy handler below repeats this pattern with its own grid row (1 to 6) and its
    ''' own copy routine.
    ''' </summary>
    Private Sub CopyDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyDataToolStripMenuItem.Click
        ' When the maintenance check returns False, the handler exits before any process is killed
        ' or the permission form is closed.
        If Not JK_CanRunServerDatabaseMaintenance("Copy Data", True) Then Exit Sub
        On Error Resume Next
        KillProcessByNamejk("pmsLt")

        ' Because ShouldRunCusPartyGridAction defaults to True when SK_FrmCusparty is not shown,
        ' CopyDb(1) runs if the permission form was never opened.
        If ShouldRunCusPartyGridAction(1, 1) Then
            CopyDb(1)
        End If
        ' Closes the permission form whether or not the copy ran. If no instance exists, this
        ' default-instance call may create one first. Any error here is ignored by On Error Resume
        ' Next.
        SK_FrmCusparty.Close()
    End Sub

    Private Sub CopyMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMasterToolStripMenuItem.Click
        If Not JK_CanRunServerDatabaseMaintenance("Copy Master", True) Then Exit Sub
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        If ShouldRunCusPartyGridAction(2, 1) Then
            CopyMaster(False)
        End If
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Unlike the other copy handlers, this one does not kill pmsLt before calling
    ''' pms.CopyProducts. It checks grid row 3.
    ''' </summary>
    Private Sub CopyProductFromMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyProductFromMasterToolStripMenuItem.Click
        If Not JK_CanRunServerDatabaseMaintenance("Copy Product From Master", True) Then Exit Sub
        On Error Resume Next
        If ShouldRunCusPartyGridAction(3, 1) Then
            pms.CopyProducts()
        End If
        SK_FrmCusparty.Close()

    End Sub

    Private Sub CopyOnlyProductWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyOnlyProductWiseToolStripMenuItem.Click
        If Not JK_CanRunServerDatabaseMaintenance("Copy Product-Wise Data", True) Then Exit Sub
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        If ShouldRunCusPartyGridAction(4, 1) Then
            pms.CopyProductsOProduct()
        End If
        SK_FrmCusparty.Close()
    End Sub



    Private Sub CopyRecordsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRecordsToolStripMenuItem.Click
        If Not JK_CanRunServerDatabaseMaintenance("Copy Records", True) Then Exit Sub
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        If ShouldRunCusPartyGridAction(5, 1) Then
            CopyRecordsFromTableFieldWise()
        End If
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Uses grid row 6 and calls CopyDbToAll(1) rather than CopyDb, after the same maintenance and
    ''' pmsLt steps.
    ''' </summary>
    Private Sub CopyDataFromAllBranchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyDataFromAllBranchToolStripMenuItem.Click
        If Not JK_CanRunServerDatabaseMaintenance("Copy Data From All Branches", True) Then Exit Sub

        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        If ShouldRunCusPartyGridAction(6, 1) Then
            CopyDbToAll(1)
        End If
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Creates a second Main instance that replaces the first, copies the global PMSFullScreen
    ''' setting into it, and then opens the sale-type form with the shared connection G_Con and this
    ''' MDI parent.
    ''' </summary>
    Private Sub SaleTypeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        k.pmsShowpmsFrmSaletype(G_Con, Me)
    End Sub



    Private Sub ProductMsrRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductMsrRateToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        k.pmsShowpmsFrmProductMSRRate(G_Con, Me)
    End Sub

    Private Sub TargetPlanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TargetPlanToolStripMenuItem.Click
        On Error Resume Next

        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        k.pmsShowFrmTargetPlan(G_Con, Me)
    End Sub

    Private Sub TargetEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TargetEntryToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        k.pmsShowpmsFrmTargetEntryMaster(G_Con, Me)
    End Sub

    Private Sub PartySharingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartySharingToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        ' The Main instance built above is not passed on. SharingLoad receives the default
        ' instance Form14.
        SharingLoad(Form14)

    End Sub

    Private Sub MSRGiftDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSRGiftDetailToolStripMenuItem.Click

        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        ' Reads row 6 directly and compares it to 1 without going through the helper functions.
        ' This handler leaves SK_FrmCusparty open.
        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1 Then
            Sk_FrmMSRGift.MdiParent = Me
            Sk_FrmMSRGift.Top = 10
            Sk_FrmMSRGift.Left = 30
            Sk_FrmMSRGift.BringToFront()
            Sk_FrmMSRGift.Show()
        End If

    End Sub
    ''' <summary>
    ''' Opens an MSR-to-MSR transfer window. The choice to reuse, activate or add an instance
    ''' depends on UseMultiWindow and on the open count in strFormList(0). Every path that does not
    ''' exit ends by docking F_Form as an MDI child at (30, 10).
    ''' </summary>
    Private Sub MSRSaleTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSRSaleTransferToolStripMenuItem.Click


        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        Dim F_Form As New Object
        Dim strAllForms As String
        Dim strFormList() As String
        Dim strMsg As String
        If UseMultiWindow Then
            ' asCheckFormIsOpened returns a string split on "|PMS|". Element 0 holds the open
            ' count, and element 1 holds a detail list whose "/PMS/" separators become line breaks
            ' in the prompt.
            strAllForms = asCheckFormIsOpened("SK_FrmMSRTOMSR")
            strFormList = Split(strAllForms, "|PMS|")
            If Val(strFormList(0)) = 0 Then
                F_Form = New SK_FrmMSRTOMSR
            Else
                ' A new instance is assigned before the branch. If another form is active and the
                ' existing instance is activated, the steps at the end of the handler still dock
                ' and show this new instance.
                F_Form = New SK_FrmMSRTOMSR
                If UCase(ActiveForm.Name) <> UCase("SK_FrmMSRTOMSR") Then
                    Call asSetFormActivate("SK_FrmMSRTOMSR")
                Else
                    ' Above 27 open windows, the prompt appends the surplus count. For example, 30
                    ' open windows adds "3 window more......" after the details.
                    If Val(strFormList(0)) > 27 Then
                        strMsg = "Total No of MSRTOMSR Form found opened: " & strFormList(0) & vbCr & vbCr & "Details are as under: " & vbCr _
                           & Replace(strFormList(1), "/PMS/", vbCr) & vbCr & vbCr & (Val(strFormList(0)) - 27) & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of MSRTOMSR Form found opened: " & strFormList(0) & vbCr & vbCr & "Details are as under: " & vbCr _
                           & Replace(strFormList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' DefaultButton2 makes No the default answer. Choosing No exits without
                    ' opening anything.
                    If MsgBox(strMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        F_Form = New SK_FrmMSRTOMSR
                    Else
                        Exit Sub
                    End If

                End If

            End If

        Else
            strAllForms = asCheckFormIsOpened("SK_FrmMSRTOMSR")
            strFormList = Split(strAllForms, "|PMS|")
            ' In single-window mode with exactly one instance open, that instance is activated
            ' unless it is already the active form. In that case, asSetMultiWindowAuto decides
            ' whether a second one may be created.
            If Val(strFormList(0)) = 1 Then
                If UCase(ActiveForm.Name) <> UCase("SK_FrmMSRTOMSR") Then
                    Call asSetFormActivate("SK_FrmMSRTOMSR")
                Else
                    If asSetMultiWindowAuto("SK_FrmMSRTOMSR", "MSRTOMSR") Then
                        F_Form = New SK_FrmMSRTOMSR
                    Else
                        Exit Sub
                    End If
                End If
            Else
                ' With none open, a False from asSetMultiWindowAuto falls back to the default
                ' instance. With two or more already open, a new instance is always created.
                If Val(strFormList(0)) = 0 Then

                    If asSetMultiWindowAuto("SK_FrmMSRTOMSR", "MSRTOMSR") Then
                        F_Form = New SK_FrmMSRTOMSR
                    Else
                        ' Here F_Form holds the shared default instance, so the later MdiParent
                        ' and Show calls act on that single form.
                        F_Form = SK_FrmMSRTOMSR
                    End If

                Else
                    F_Form = New SK_FrmMSRTOMSR
                End If
            End If
            ' F_Form starts as a plain Object. On the path that only activates an existing window,
            ' these late-bound calls fail, and On Error Resume Next skips them.
            F_Form.BringToFront()
        End If


        F_Form.MdiParent = Me
        F_Form.Top = 10
        F_Form.Left = 30
        F_Form.BringToFront()
        F_Form.Show()
    End Sub

    ''' <summary>
    ''' Opens target (state/area/head quarter) entry windows using the same multi-window decision
    ''' flow as the MSR transfer handler, applied to SK_FrmTargetEntry.
    ''' </summary>
    Private Sub HeadQtrTargetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadQtrTargetToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        Dim F_Form As New Object
        Dim strAllForms As String
        Dim strFormList() As String
        Dim strMsg As String
        If UseMultiWindow Then
            strAllForms = asCheckFormIsOpened("SK_FrmTargetEntry")
            strFormList = Split(strAllForms, "|PMS|")
            If Val(strFormList(0)) = 0 Then
                F_Form = New SK_FrmTargetEntry
            Else
                F_Form = New SK_FrmTargetEntry
                If UCase(ActiveForm.Name) <> UCase("SK_FrmTargetEntry") Then
                    Call asSetFormActivate("SK_FrmTargetEntry")
                Else
                    If Val(strFormList(0)) > 27 Then
                        strMsg = "Total No of  Target (State/Area/Head Qtr) Entry Form found opened: " & strFormList(0) & vbCr & vbCr & "Details are as under: " & vbCr _
                           & Replace(strFormList(1), "/PMS/", vbCr) & vbCr & vbCr & (Val(strFormList(0)) - 27) & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of  Target (State/Area/Head Qtr) Entry Form found opened: " & strFormList(0) & vbCr & vbCr & "Details are as under: " & vbCr _
                           & Replace(strFormList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    If MsgBox(strMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        F_Form = New SK_FrmTargetEntry
                    Else
                        Exit Sub
                    End If

                End If

            End If

        Else
            strAllForms = asCheckFormIsOpened("SK_FrmTargetEntry")
            strFormList = Split(strAllForms, "|PMS|")
            If Val(strFormList(0)) = 1 Then
                If UCase(ActiveForm.Name) <> UCase("SK_FrmTargetEntry") Then
                    Call asSetFormActivate("SK_FrmTargetEntry")
                Else
                    ' The second argument is the caption that asSetMultiWindowAuto receives for
                    ' this form type. It has a leading space, matching the texts in the prompts
                    ' above.
                    If asSetMultiWindowAuto("SK_FrmTargetEntry", " Target (State/Area/Head Qtr) Entry") Then
                        F_Form = New SK_FrmTargetEntry
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(strFormList(0)) = 0 Then

                    If asSetMultiWindowAuto("SK_FrmTargetEntry", " Target (State/Area/Head Qtr) Entry") Then
                        F_Form = New SK_FrmTargetEntry
                    Else
                        F_Form = SK_FrmTargetEntry
                    End If

                Else
                    F_Form = New SK_FrmTargetEntry
                End If
            End If
            F_Form.BringToFront()
        End If

        F_Form.MdiParent = Me
        F_Form.Top = 10
        F_Form.Left = 30
        F_Form.BringToFront()
        F_Form.Show()
    End Sub
    ''' <summary>
    ''' Docks the single default instance of SK_FrmPartySharing, so repeated clicks bring back the
    ''' same window rather than adding new ones.
    ''' </summary>
    Private Sub MgtPartySharingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MgtPartySharingToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        SK_FrmPartySharing.MdiParent = Me
        SK_FrmPartySharing.Top = 10
        SK_FrmPartySharing.Left = 30
        SK_FrmPartySharing.BringToFront()
        SK_FrmPartySharing.Show()
    End Sub

    Private Sub PartyDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        kfrm310308.MdiParent = Me
        kfrm310308.Top = 10
        kfrm310308.Left = 30
        kfrm310308.BringToFront()
        kfrm310308.Show()
    End Sub

    ''' <summary>
    ''' Shows the same kfrm310308 default instance as the party detail handler. Both menu items
    ''' therefore lead to one shared window.
    ''' </summary>
    Private Sub ProductDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        kfrm310308.MdiParent = Me
        kfrm310308.Top = 10
        kfrm310308.Left = 30
        kfrm310308.BringToFront()
        kfrm310308.Show()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        Sk_FrmInventory.MdiParent = Me
        Sk_FrmInventory.Top = 10
        Sk_FrmInventory.Left = 30
        Sk_FrmInventory.BringToFront()
        Sk_FrmInventory.Show()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        SK_FrmDRAMSR.MdiParent = Me
        SK_FrmDRAMSR.Top = 10
        SK_FrmDRAMSR.Left = 30
        SK_FrmDRAMSR.BringToFront()
        SK_FrmDRAMSR.Show()
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        frmInvoiceSerachLinked.MdiParent = Me
        frmInvoiceSerachLinked.Top = 10
        frmInvoiceSerachLinked.Left = 30
        frmInvoiceSerachLinked.BringToFront()
        frmInvoiceSerachLinked.Show()
    End Sub

    ''' <summary>
    ''' Shows the form without setting MdiParent, so it opens as a top-level window.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        On Error Resume Next
        Sk_FrmFoterpartydetail.Show()
    End Sub

    ''' <summary>
    ''' Clears all database data after the maintenance check and a three-way popup. The popup's
    ''' result K selects the path.
    ''' </summary>
    Private Sub mnuservicecleardata_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuservicecleardata.Click
        If Not JK_CanRunServerDatabaseMaintenance("Clear All Database Data", True) Then Exit Sub

        On Error Resume Next
        Dim K As Integer
        K = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Clear All Data", "Clear All Data", "&Old", "&New", False, False, 0, True, 0)
        ' A result of 2 opens FrmMultiUtility centred on screen and then leaves through the exit
        ' below. ClearDbAll is never reached on this path.
        If K = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        ' A result of 0 or 2 ends the handler. Any other result kills pmsLt and then calls
        ' ClearDbAll.
        If K = 2 Or K = 0 Then
            Exit Sub
        Else
            KillProcessByNamejk("pmsLt")
            ClearDbAll()
        End If

    End Sub

    ''' <summary>
    ''' Docks frmZalveviaPatch as an MDI child. The CenterParent start position is set before Show.
    ''' </summary>
    Private Sub tsmDailyTransactionPatch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmDailyTransactionPatch.Click
        On Error Resume Next
        frmZalveviaPatch.StartPosition = FormStartPosition.CenterParent
        frmZalveviaPatch.MdiParent = Me
        frmZalveviaPatch.Show()

    End Sub

    ''' <summary>
    ''' Takes no arguments and returns nothing. AllowNew_TaxAc is reset to False before validation,
    ''' so it stays False unless the validation call changes it. Errors from that call are
    ''' suppressed.
    ''' </summary>
    Private Sub ValidateForTaxAcDetailsTableThread()
        On Error Resume Next
        AllowNew_TaxAc = False
        JK_ValidateForTaxAcDetailsTable(False)
    End Sub

    ''' <summary>
    ''' Opens the diagnosis master only when grid row 1 holds 1, and closes the permission form on
    ''' both outcomes. The drug group, indication, contra-indication, side effect, dosage and
    ''' composition handlers below follow the same pattern and all use row 1.
    ''' </summary>
    Private Sub DiagnosisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnosisToolStripMenuItem.Click
        ' "Diagnosis"
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        ' Compares the cell text to the integer 1 through implicit conversion, so "1" passes.
        ' Under On Error Resume Next, a failed conversion does not stop the handler.
        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmDiagnosisMaster(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    Private Sub DrugGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrugGroupToolStripMenuItem.Click
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmCompDrugGroup(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    Private Sub IndicationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndicationToolStripMenuItem.Click
        ' "Indication"
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmCompIndication(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    Private Sub ContraIndicationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContraIndicationToolStripMenuItem.Click
        ' "Contra Indication"
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmCompContraInd(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    Private Sub SideEffectsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SideEffectsToolStripMenuItem.Click
        ' "Side Effects"
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmCompSideEffect(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    Private Sub DosageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DosageToolStripMenuItem.Click
        ' "Dosage"
        On Error Resume Next
        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen
        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowFrmCompDosage(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' The composition master also depends on the row 1 flag, so a single grid cell controls all
    ''' seven composition-related forms.
    ''' </summary>
    Private Sub CompositionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompositionToolStripMenuItem1.Click
        On Error Resume Next

        Dim k As New PmsConversionNet4.Main
        k = New PmsConversionNet4.Main
        k.PMSFullScreenVal = PMSFullScreen

        If (SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            k.pmsShowCompositonMaster(G_Con, Me)
        End If

        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Shows the pmsdisplayRNew report form as an MDI child. Frame2 and Combo1 are hidden before
    ''' Show, so the form first appears without them.
    ''' </summary>
    Sub SupplierReportToolStripMenuItem_Click(ByVal sender As Object, _
 ByVal e As System.EventArgs) Handles SupplierReportToolStripMenuItem.Click
        On Error Resume Next
        pmsdisplayRNew.MdiParent = Me

        pmsdisplayRNew.Frame2.Visible = False
        pmsdisplayRNew.Combo1.Visible = False
        pmsdisplayRNew.Show()
        ' BringToFront is called after Show, so an already open instance moves above the other MDI
        ' children.
        pmsdisplayRNew.BringToFront()
    End Sub

End Class
