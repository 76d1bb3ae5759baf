' Menu click handlers on the MDI parent open service and settings windows. Each one runs under On
' Error Resume Next, so a failing step is skipped and the handler carries on. Several handlers
' first ask through a two-button popup whether to use the Old screen (result 1) or the New one
' (result 2). The holding, quotation and replacement handlers choose between the default form
' instance and a new one, based on pms.UseMultiWindow and on the "count|PMS|details" string that
' asCheckFormIsOpened returns. They then apply menu rights with Sk_GetMenuRight, set a
' pms.MenuXXXX mode code and call a load routine. Entry handlers set mode 201, while the
' parameterless private ...modi and ...del subs set 202 and 203.
Imports PmsGuidSourceNet4
Imports PmsConversionNet4
Imports PmsEngToHinConverterNet4
Imports Microsoft.Win32
Imports System.Management
Imports System.Security.Cryptography
Imports PmsGstValidationDll
Imports PmsPartyModificationNet4
Imports PmsEssacNet4
Imports PmsSmEssNet4
Imports PmsEssReportNet4
Imports PmsEssReportNet4V2
Imports PmsEssReportMNet4V2
Imports PmsMGTReportNet4
Imports PmsEssReportRNet4
Imports PmsEssReportNet4V3
Imports PMS_Gst_Support
Imports PmsCommonNet4
Imports PmsRmAppNet4V2
Imports System.ServiceProcess
Imports PmsMarqueeNet4
Imports Newtonsoft.Json
Imports System.Net.Http
Imports PmsUserRightsNet4


Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the open forms whose names match a fixed list. Any match blocks the recycle bin, so
    ''' data is not restored while those forms are open.
    ''' </summary>
    Public Sub mnuservicerecyclebin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicerecyclebin.Click
        On Error Resume Next
        Dim f1 As Object
        Dim Flag As Object
        Flag = 0
        For Each f1 In My.Application.OpenForms
            ' UCase on both sides makes the name test case-insensitive. Flag is declared As
            ' Object, so Flag + 1 is evaluated late-bound.
            If UCase(f1.Name) = "FORM3" Or UCase(f1.Name) = "FORM2" Or UCase(f1.Name) = "FORM12" Or UCase(f1.Name) = "FORM1201" Or UCase(f1.Name) = "FORM1101" Or UCase(f1.Name) = "FORM1300" Or UCase(f1.Name) = "FORM21" Or UCase(f1.Name) = "FORM333" Or UCase(f1.Name) = "FORM8" Then Flag = Flag + 1
        Next
        If Flag > 0 Then
            MsgBox(" Please Close All Forms  Before Restore Any Data ! ", MsgBoxStyle.Information) : Exit Sub
        End If
        ' Sk_FrmRecycleBin is the default instance, so repeated clicks reuse the same window.
        With Sk_FrmRecycleBin
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .Show()
        End With
        Exit Sub
    End Sub

    Public Sub mnuserviceresequence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceresequence.Click
        On Error Resume Next
        ' Ends any running pmsLt process before resequencing. A failure here is ignored and
        ' ReSequence still runs.
        KillProcessByNamejk("pmsLt")

        Call ReSequence()
    End Sub

    Public Sub mnuservicesdpara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicesdpara.Click

        On Error Resume Next
        Dim M_result As Integer
        ' Result 1 opens the Old parameter form and 2 takes the New path. Any other result matches
        ' neither branch and nothing opens.
        M_result = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Printing Parameter", "Printing Parameter Style", "&Old", "&New")

        If M_result = 1 Then
            ' A fresh PmsFrmDistributionPara is created on every click, so each click adds another
            ' window.
            With New PmsFrmDistributionPara
                .MdiParent = Me
                .Show()
            End With
            Exit Sub
        ElseIf M_result = 2 Then
            Dim m As String = InputBox("New Printing Parameter is coming soon." + vbCrLf + "For trial check, enter password.", "Password Required")
            ' Only the exact expected text opens the new form. A cancelled InputBox returns an
            ' empty string and falls through to the informational message.
            If m = "csconly" Then
                With Sk_FrmDistributionPara
                    .MdiParent = Me
                    .Show()
                End With
            Else
                Dim varTextResult As String = String.Empty
                Dim varRetValDefault As Integer
                Dim styleText As New TextStylejk(New Font("Arial", 12.75, FontStyle.Bold), Color.Empty, ContentAlignment.BottomLeft, False)
                varTextResult = "In Old Tab - Print Control Panel Has Been Modified Till Aug 2020 And New Will Be Released In Oct 2020." + vbCr + "Pl use Old Tab To Perform All Activity Related To Print Control Panel."
                varRetValDefault = ShowCustomeMsgBoxJK(varTextResult, "&Ok", "PMS New Version", "", "1", enmMsgBoxStyle.MsgInfo, 0, styleText, styleText, "")
                If varRetValDefault = 1 Then
                End If
            End If
        End If

    End Sub

    Public Sub mnuserviceselectedclear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceselectedclear.Click


        On Error Resume Next

        ' Kills pmsLt, unloads replica type 1, then clears the selected database, in that order.
        KillProcessByNamejk("pmsLt")


        Dim replicachartype As Integer
        replicachartype = 1

        Sk_UnLoadReplica(replicachartype)


        ClearDbSelected()


    End Sub

    Public Sub mnuserviceselectedsql_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceselectedsql.Click
        On Error Resume Next

        ' Puts a mode code on pms before the Utility form is shown. The visibility changes below
        ' leave Frame2 and Frame3 shown and hide the other controls.
        pms.Menu_Renamed = -3335

        Utility.Label1.Visible = False
        Utility.Label2.Visible = False
        Utility.Combo1.Visible = False
        Utility.Combo2.Visible = False
        Utility.Frame1.Visible = False
        Utility.Frame2.Visible = True
        Utility.chkShowRates.Visible = False
        Utility.grpLessTax.Visible = False
        Utility.Button3.Visible = False
        Utility.Button2.Visible = False
        Utility.Button4.Visible = False
        Utility.Frame3.Visible = True
        Utility.Show()
    End Sub

    Public Sub mnuservicespara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicespara.Click

        On Error Resume Next
        Dim M_result As Integer
        ' Old opens Sk_FrmPara and New opens Sk_FrmParaNew, both at the top-left corner. No
        ' MdiParent is set here.
        M_result = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Parameter", "Parameter Style", "&Old", "&New")
        If M_result = 1 Then

            With Sk_FrmPara
                .Top = 0
                .Left = 0
                .Show()
            End With
            Exit Sub
        ElseIf M_result = 2 Then
            With Sk_FrmParaNew
                .Top = 0
                .Left = 0
                .Show()
            End With
            Exit Sub
        End If
    End Sub

    Public Sub mnuservicestockverification_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicestockverification.Click
        On Error Resume Next
        Dim M_result As Integer
        ' New (2) opens FrmMultiUtility centred, and 0 exits. Old (1), or any other value, runs
        ' StockLedgerProductCheck with False as its first argument.
        M_result = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Stock Verification ", "Stock Verification", "&Old", "&New")
        If M_result = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If M_result = 2 Or M_result = 0 Then Exit Sub
        StockLedgerProductCheck(False, True, "", True, "")
        ' Lets pending window messages be processed after the check has run.
        Application.DoEvents()
    End Sub

    Public Sub mnuservicestockverificationsingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicestockverificationsingle.Click
        On Error Resume Next

        Dim M_result As Integer
        ' Same flow as full stock verification; the only difference is that True is passed as the
        ' first argument to StockLedgerProductCheck.
        M_result = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Single Stock Verification ", "Single Stock Verification", "&Old", "&New")
        If M_result = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If M_result = 2 Or M_result = 0 Then Exit Sub
        StockLedgerProductCheck(True, True, "", True, "")

    End Sub

    ''' <summary>
    ''' Has no Handles clause and only sets mode 203 on pms.Menu3101. Its sibling below sets 202.
    ''' </summary>
    Private Sub mnusetgoddel_Click()
        On Error Resume Next
        pms.Menu3101 = 203

    End Sub
    Private Sub mnusetgodmodi_Click()
        On Error Resume Next
        pms.Menu3101 = 202

    End Sub
    Public Sub mnusetgod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetgod.Click

        On Error Resume Next
        ' Rights are applied to the default Form3101 instance before mode 201 is set. BreakageLoad
        ' then runs on a new Module3101 with Nothing.
        Sk_GetMenuRight(mnusetgod, Form3101)
        Form3101.BringToFront()
        pms.Menu3101 = 201
        Dim objm As New Module3101
        objm.BreakageLoad(Nothing)


    End Sub


    Private Sub mnusetgodtransdel_Click()
        On Error Resume Next
        pms.Menu17 = 8552

    End Sub
    Private Sub mnusetgodtransmodi_Click()
        On Error Resume Next
        pms.Menu17 = 8551

    End Sub
    Private Sub mnusetholddel_Click()
        On Error Resume Next
        pms.Menu3107 = 203

    End Sub
    Private Sub mnusetholdmodi_Click()
        On Error Resume Next
        pms.Menu3107 = 202

    End Sub
    Public Sub mnusetgodtrans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetgodtrans.Click
        On Error Resume Next
        ' Logs the menu click before the stock transfer form is prepared.
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetgodtrans_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        strans.BringToFront()
        Sk_GetMenuRight(mnusetgodtrans, strans)
        ' Mode 8550 is set before StockTraLoad runs. The private transmodi and transdel subs set
        ' 8551 and 8552.
        pms.Menu17 = 8550
        strans.MdiParent = Me
        Stra.StockTraLoad(Nothing, 0)

    End Sub
    Public Sub mnusethold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusethold.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusethold_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim objHoldingform As Object
        ' In multi-window mode a new Form3107 is always created. Otherwise the count in the first
        ' "|PMS|" field decides which instance to use.
        If pms.UseMultiWindow Then
            objHoldingform = New Form3107
        Else
            Const strformName As String = "Form3107"
            Dim chkform = asCheckFormIsOpened(strformName)
            Dim chkfromarray() = Split(chkform, "|PMS|")
            ' Exactly one holding form is open. If it is not the active form, the existing one is
            ' activated instead of a new one being created.
            If Val(chkfromarray(0)) = 1 Then ' asset active open
                If UCase(System.Windows.Forms.Form.ActiveForm.Name) <> UCase(strformName) Then
                    'setform activate
                    asSetFormActivate(strformName)
                Else
                    ' The open holding form is already active, so asSetMultiWindowAuto decides
                    ' whether a second one opens. False leaves the handler.
                    If asSetMultiWindowAuto("Form3107", "hold") Then
                        objHoldingform = New Form3107
                    Else
                        Exit Sub
                    End If

                End If

            ElseIf Val(chkfromarray(0)) = 0 Then
                ' No holding form is open. Auto multi-window gives a new instance; otherwise the
                ' default Form3107 is reused.
                If asSetMultiWindowAuto(strformName, "hold") Then
                    objHoldingform = New Form3107
                Else
                    objHoldingform = Form3107

                End If
            Else 'if condition not exit but found multiple window opened without setmultiwindow auto
                ' More than one holding form is already open, so another new instance is created.
                objHoldingform = New Form3107

            End If

            objHoldingform.BringToFront()
        End If


        Sk_GetMenuRight(mnusethold, objHoldingform)

        objHoldingform.MdiParent = Me
        ' Fills Text6 with today's date in day/month/four-digit-year form before HoldLoad runs.
        objHoldingform.Text6.Text = Format(Now, "dd/MM/yyyy")

        pms.Menu3107 = 201
        Call HoldLoad(objHoldingform)
    End Sub


    Private Sub mnusetquotationdelete_Click()
        On Error Resume Next
        pms.Menu6007 = 203
    End Sub
    Private Sub mnusetquotationent_Click()
        On Error Resume Next
        pms.Menu6007 = 201

    End Sub
    Private Sub mnusetquotationmodi_Click()
        On Error Resume Next
        pms.Menu6007 = 202

    End Sub
    Public Sub mnusetquotation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetquotation.Click

        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetquotation_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim Chkform As String
        Const Chkform1 As String = "Form33"
        Dim ChkFormArray() As String
        Dim headvstr As String

        Dim locform As System.Windows.Forms.Form

        ' In multi-window mode, zero open quotation forms leads straight to a new Form33. When
        ' some are open and the active form is a quotation, the user is asked before another
        ' opens.
        If pms.UseMultiWindow Then
            Chkform = asCheckFormIsOpened(Chkform1)
            ChkFormArray = Split(Chkform, "|PMS|")
            If Val(ChkFormArray(0)) = 0 Then
                locform = New Form33
            Else
                locform = New Form33
                If UCase(System.Windows.Forms.Form.ActiveForm.Name) <> UCase(Chkform1) Then
                    'setform activate
                    asSetFormActivate(Chkform1)
                Else
                    ' Above 27 open forms, the prompt adds an overflow line. For example, a count
                    ' of 30 appends "3 window more". The details come from the second field, with
                    ' "/PMS/" turned into line breaks.
                    If Val(ChkFormArray(0)) > 27 Then
                        headvstr = "Total No of Quotation Form found opened: " & ChkFormArray(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(ChkFormArray(1), "/PMS/", vbCr) & vbCr & vbCr & Val(ChkFormArray(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        headvstr = "Total No of Quotation Form found opened: " & ChkFormArray(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(ChkFormArray(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    ' DefaultButton2 makes No the default answer, and No leaves without opening a
                    ' form.
                    Dim MsgResult = MsgBox(headvstr, MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "PMS Multi Window")
                    If MsgResult = MsgBoxResult.Yes Then
                        locform = New Form33
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            Chkform = asCheckFormIsOpened(Chkform1)
            ChkFormArray = Split(Chkform, "|PMS|")
            ' Mirrors the holding logic, with one difference. When more than one quotation form is
            ' open, this path reuses the default Form33 rather than creating a new one.
            If Val(ChkFormArray(0)) = 1 Then ' asset active open
                If UCase(System.Windows.Forms.Form.ActiveForm.Name) <> UCase(Chkform1) Then
                    'setform activate
                    asSetFormActivate(Chkform1)
                Else
                    If asSetMultiWindowAuto("Form33", "QUOTATION") Then

                        locform = New Form33
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(ChkFormArray(0)) = 0 Then
                If asSetMultiWindowAuto("Form33", "QUOTATION") Then

                    locform = New Form33
                Else
                    locform = Form33
                End If
            Else
                locform = Form33
            End If
            locform.BringToFront()
        End If


        ' Rights are applied first, then mode 201 and the MDI parent are set, and only then does
        ' DistributionLoadQ fill the form.
        Sk_GetMenuRight(mnusetquotation, locform)

        pms.Menu6007 = 201
        locform.MdiParent = Me
        Call DistributionLoadQ(locform)
    End Sub
    '''''''''''REPLACEMENT MENU'''
    Public Sub mnusetreplin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusetreplin.Click
        On Error Resume Next
        ' The click is logged under the name mnusetreplinent_Click.
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplinent_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim locform1 As Object


        ' Multi-window mode creates a new Form4101; otherwise the default instance is used.
        ' MdiParent and rights are set before ReplaceInLoad, and the form is brought to front
        ' afterwards.
        If pms.UseMultiWindow Then
            locform1 = New Form4101
        Else
            locform1 = Form4101
        End If

        locform1.MdiParent = Me
        Sk_GetMenuRight(mnusetreplin, locform1)
        ' The extra parentheses pass locform1 as an expression. ReplaceInLoad therefore cannot
        ' reassign the caller's variable.
        ReplaceInLoad((locform1))

        locform1.BringToFront()
    End Sub

    Public Sub mnusetreplinout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetreplinout.Click
        On Error Resume Next

        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplinout_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim locform1 As Object


        ' Follows the same instance choice for SK_FrmReplaceInOut. The form is placed at the
        ' top-left and shown directly, with no load routine called.
        If pms.UseMultiWindow Then
            locform1 = New SK_FrmReplaceInOut
        Else
            locform1 = SK_FrmReplaceInOut
        End If

        locform1.MdiParent = Me
        Sk_GetMenuRight(mnusetreplinout, locform1)
        With locform1
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With



    End Sub
End Class
