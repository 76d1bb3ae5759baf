' Handles the MDI parent's service and settings menu clicks. A typical handler logs the click
' through pmsRmapp.jkWriteRmwFiles, picks a child form, applies menu rights with Sk_GetMenuRight,
' sets a shared mode number such as Menu3107 or Menu6007, and passes the form to a load routine.
' Several handlers first ask for an Old/New choice with AS_LoadPopUp_081011 and branch on a return
' of 1 or 2. Whether a form is a fresh instance or the reused default instance depends on
' UseMultiWindow and on the open-copy count that asCheckFormIsOpened returns as
' "count|PMS|details". Every handler starts with On Error Resume Next, so a failing step is
' skipped and the lines after it still run.
Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsUserRightsNet4.SK_G_Mod_Globalfunction
Imports PmsEngToHinConverterNet4.modHindi
Imports PMSWNET.Stra
Imports PMSWNET.SK_ModFunctions
Imports PMSWNET.JK_ModUserRightGlobalfunction
Imports PMSWNET.SK_G_ModAddInsValidation
Imports PMSWNET.SK_G_Mod_Globalfunction

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on mnusetquotation_Click can bind to this
    ''' menu item's Click event.
    ''' </summary>
    Public WithEvents mnusetquotation As System.Windows.Forms.ToolStripMenuItem

#Region " Private Event"


    ''' <summary>
    ''' Counts how many of nine named forms are open. If at least one is, it shows an information
    ''' box (style 64) and stops. Otherwise it shows Sk_FrmRecycleBin inside this MDI parent at the
    ''' top-left corner.
    ''' </summary>
    Public Sub mnuservicerecyclebin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicerecyclebin.Click
        On Error Resume Next
        Dim FRML As Object
        ' Typed as Object, so the addition and the comparison with 0 below are resolved at run
        ' time.
        Dim FormOpen As Object = 0

        For Each FRML In My.Application.OpenForms
            ' UCase makes the name test case-insensitive; for example, a form named "Form21"
            ' matches "FORM21".
            If UCase(FRML.Name) = "FORM3" Or UCase(FRML.Name) = "FORM2" Or UCase(FRML.Name) = "FORM12" Or UCase(FRML.Name) = "FORM1201" Or UCase(FRML.Name) = "FORM1101" Or UCase(FRML.Name) = "FORM1300" Or UCase(FRML.Name) = "FORM21" Or UCase(FRML.Name) = "FORM333" Or UCase(FRML.Name) = "FORM8" Then
                FormOpen = FormOpen + 1
            End If
        Next

        If FormOpen > 0 Then
            MsgBox(" Please Close All Forms  Before Restore Any Data ! ", 64)
            Exit Sub
        End If

        With Sk_FrmRecycleBin
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Ends any running "pmsLt" process first, and only then calls ReSequence.
    ''' </summary>
    Public Sub mnuserviceresequence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceresequence.Click
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        Call ReSequence()
    End Sub

    Public Sub mnuservicesdpara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicesdpara.Click
        On Error Resume Next
        Dim LngPopReturnValue As Integer

        ' A return of 1 (Old) opens a new PmsFrmDistributionPara on every click. A return of 2
        ' (New) only shows an information message and opens no form. Any other value does nothing.
        LngPopReturnValue = AS_LoadPopUp_081011(AS_enmPopUpOption.SelectOld, "Printing Parameter", "Printing Parameter Style", "&Old", "&New", False, False, 0, True, 0)
        If LngPopReturnValue = 1 Then  'Old
            Dim frm As PmsFrmDistributionPara
            frm = New PmsFrmDistributionPara
            frm.MdiParent = Me
            frm.Show()
        ElseIf LngPopReturnValue = 2 Then  'New
            Dim asMsg As String = String.Empty
            Dim lngReturnValue As Integer
            Dim FntPromt As New TextStylejk(New Font("Arial", 12.75, FontStyle.Bold), Nothing, ContentAlignment.BottomLeft, False)
            asMsg = "In Old Tab - Print Control Panel Has Been Modified Till Aug 2020 And New Will Be Released In Oct 2020." & vbCr & "Pl use Old Tab To Perform All Activity Related To Print Control Panel."

            ' The custom box offers a single Ok button; a return of 1 exits, which is also where
            ' the handler ends otherwise.
            lngReturnValue = ShowCustomeMsgBoxJK(asMsg, "&Ok", "PMS New Version", "", "1", enmMsgBoxStyle.MsgInfo, 0, FntPromt, FntPromt, "", False, 3)

            If lngReturnValue = 1 Then 'Old Btn
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs three steps in order: kill "pmsLt", unload replica 1, then ClearDbSelected.
    ''' </summary>
    Public Sub mnuserviceselectedclear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceselectedclear.Click
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        Call Sk_UnLoadReplica(1)
        Call ClearDbSelected()
    End Sub
    Public Sub mnuserviceselectedsql_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuserviceselectedsql.Click
        On Error Resume Next
        ' Sets Menu_Renamed to -3335 and configures the reused Utility form so that only Frame3 is
        ' visible. Every earlier visibility setting on Utility is overwritten before it is shown.
        Menu_Renamed = -3335
        Utility.Label1.Visible = False
        Utility.Label2.Visible = False
        Utility.Combo1.Visible = False
        Utility.Combo2.Visible = False
        Utility.Frame1.Visible = False
        Utility.Frame2.Visible = False
        Utility.Frame3.Visible = True
        Utility.Show()
    End Sub

    Public Sub mnuservicespara_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicespara.Click
        On Error Resume Next
        Dim LngPopReturnValue As Integer
        ' A return of 1 shows Sk_FrmPara and 2 shows Sk_FrmParaNew. Both are default instances
        ' placed at the top-left, and this handler does not set MdiParent for either.
        LngPopReturnValue = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Parameter", "Parameter Style", "&Old", "&New", False, False, 0, True, 0)

        If LngPopReturnValue = 1 Then
            With Sk_FrmPara
                .Top = 0
                .Left = 0
                .Show()
            End With
        ElseIf LngPopReturnValue = 2 Then
            With Sk_FrmParaNew
                .Top = 0
                .Left = 0
                .Show()
            End With
        End If
    End Sub
    Public Sub mnuservicestockverification_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicestockverification.Click
        On Error Resume Next
        Dim LngPopReturnValue As Integer
        ' A return of 2 opens FrmMultiUtility centred and stops, and 0 also stops. Any other
        ' value, including 1 for Old, runs StockLedgerProductCheck with False as its first
        ' argument.
        LngPopReturnValue = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Stock Verification ", "Stock Verification", "&Old", "&New", False, False, 0, True, 0)

        If LngPopReturnValue = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If LngPopReturnValue = 2 Or LngPopReturnValue = 0 Then Exit Sub


        StockLedgerProductCheck(False, True, "", True, "")

        ' Lets pending window messages be processed after the stock check returns.
        Application.DoEvents()
    End Sub

    Public Sub mnuservicestockverificationsingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuservicestockverificationsingle.Click
        On Error Resume Next
        Dim LngPopReturnValue As Integer
        ' Same flow as the full stock verification, except that StockLedgerProductCheck gets True
        ' as its first argument.
        LngPopReturnValue = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Single Stock Verification ", "Single Stock Verification", "&Old", "&New", False, False, 0, True, 0)

        If LngPopReturnValue = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If LngPopReturnValue = 2 Or LngPopReturnValue = 0 Then Exit Sub


        StockLedgerProductCheck(True, True, "", True, "")
    End Sub
#End Region
    ''' <summary>
    ''' Has no Handles clause, so it runs only when called by name. It stores 203 in Menu3101, next
    ''' to 201 set by mnusetgod_Click and 202 set by mnusetgodmodi_Click.
    ''' </summary>
    Private Sub mnusetgoddel_Click()
        On Error Resume Next

        Menu3101 = 203
    End Sub
    Private Sub mnusetgodmodi_Click()
        On Error Resume Next

        Menu3101 = 202
    End Sub

    ''' <summary>
    ''' Also has no Handles clause. Menu17 takes 8552 here, 8551 in the next sub, and 8550 in
    ''' mnusetgodtrans_Click.
    ''' </summary>
    Private Sub mnusetgodtransdel_Click()
        On Error Resume Next

        Menu17 = 8552
    End Sub
    Private Sub mnusetgodtransmodi_Click()
        On Error Resume Next

        Menu17 = 8551
    End Sub
    ''' <summary>
    ''' Stores 203 in Menu3107, while mnusetholdmodi_Click stores 202 and mnusethold_Click stores
    ''' 201.
    ''' </summary>
    Private Sub mnusetholddel_Click()
        On Error Resume Next
        Menu3107 = 203
    End Sub
    Private Sub mnusetholdmodi_Click()
        On Error Resume Next
        Menu3107 = 202
    End Sub
#Region "Menu"
    ''' <summary>
    ''' Applies rights to the default Form3101 before setting Menu3101 to 201 and calling
    ''' BreakageLoad on a new Module3101 instance with Nothing.
    ''' </summary>
    Public Sub mnusetgod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetgod.Click
        On Error Resume Next

        'Setting the rights for control in the form
        Call Sk_GetMenuRight(mnusetgod, Form3101, 0, 0)
        Form3101.BringToFront()

        Menu3101 = 201
        Dim GODLOAD As New Module3101
        GODLOAD.BreakageLoad(Nothing)
    End Sub
    ''' <summary>
    ''' Rights are applied to strans and its MdiParent is set before StockTraLoad runs with Menu17
    ''' already at 8550.
    ''' </summary>
    Public Sub mnusetgodtrans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetgodtrans.Click
        On Error Resume Next

        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusetgodtrans_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        strans.BringToFront()
        Call Sk_GetMenuRight(mnusetgodtrans, strans, 0, 0)

        Menu17 = 8550
        strans.MdiParent = Me
        Call StockTraLoad(Nothing, 0)
    End Sub
    Public Sub mnusethold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusethold.Click
        On Error Resume Next

        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusethold_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim frm As Object
        Dim asFormName As String : Dim asReturn As Object : Dim strArr As Object
        ' In multi-window mode every click creates a new Form3107 without checking for open
        ' copies.
        If UseMultiWindow Then
            frm = New Form3107
        Else


            asFormName = "Form3107"
            ' The first "|PMS|" field is the count of open copies; for example, a result starting
            ' "1|PMS|" gives strArr(0) = "1" and Val gives 1.
            asReturn = asCheckFormIsOpened(asFormName)
            strArr = Split(asReturn, "|PMS|")

            ' When exactly one copy is open and it is not the active form, that copy is activated
            ' and the handler stops. When it is the active form, asSetMultiWindowAuto decides
            ' whether to create another or stop.
            If Val(strArr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form3107") Then
                    asFormName = "Form3107"
                    asSetFormActivate(asFormName)
                    Exit Sub
                Else
                    If asSetMultiWindowAuto("Form3107", "hold") Then
                        frm = New Form3107
                        GoTo Cont
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(strArr(0)) = 0 Then
                ' With no copy open, a True from asSetMultiWindowAuto gives a new instance;
                ' otherwise the default Form3107 instance is used.
                If asSetMultiWindowAuto("Form3107", "hold") Then
                    frm = New Form3107
                    GoTo Cont
                Else
                    frm = Form3107
                End If
Cont:
            Else
                ' Two or more open copies always lead to a new instance.
                frm = New Form3107
            End If

            frm.BringToFront()
        End If

        ' Rights, MdiParent and today's date are applied to whichever instance was chosen, before
        ' Menu3107 is set to 201 and HoldLoad fills the form.
        Call Sk_GetMenuRight(mnusethold, frm, 0, 0)
        frm.MdiParent = Me
        ' Dates are written day first with a four-digit year; for example, the fifth of March
        ' gives "05/03/" followed by the year.
        frm.Text6.Text = Format(Now, "dd/MM/yyyy")
        Menu3107 = 201

        HoldLoad(frm)
    End Sub
#Region "QUOTATION"
    ''' <summary>
    ''' These three subs have no Handles clause and only set Menu6007: 203, 201 or 202.
    ''' </summary>
    Private Sub mnusetquotationdelete_Click()
        On Error Resume Next
        Menu6007 = 203
    End Sub
    Private Sub mnusetquotationent_Click()
        On Error Resume Next
        Menu6007 = 201
    End Sub
    Private Sub mnusetquotationmodi_Click()
        On Error Resume Next
        Menu6007 = 202
    End Sub
#End Region
    Public Sub mnusetquotation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetquotation.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusetquotation_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim frm As Form
        Dim strForm As String = String.Empty
        Dim strArr() As String
        Dim strMsg As String = String.Empty


        If UseMultiWindow Then
            Dim strFormName As String = "Form33"
            strForm = asCheckFormIsOpened(strFormName)
            strArr = Split(strForm, "|PMS|")
            ' Multi-window mode: with no Form33 open, a new instance is used directly.
            If Val(strArr(0)) = 0 Then
                frm = New Form33
            Else
                frm = New Form33

                ' When copies exist but the active form is not a Form33, an existing copy is
                ' activated instead of opening another.
                If UCase(Form.ActiveForm.Name) <> UCase("Form33") Then
                    strFormName = "Form33"
                    asSetFormActivate(strFormName)
                    Exit Sub
                End If

                ' Above 27 open copies the message appends the overflow count; for example, 30
                ' open copies adds "3 window more......". The details come from strArr(1) with
                ' each "/PMS/" replaced by a line break.
                If Val(strArr(0)) > 27 Then
                    strMsg = "Total No of Quotation Form found opened: " & strArr(0) & vbCr & _
                            vbCr & "Details are as under: " & vbCr _
                            & Replace(strArr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(strArr(0)) - 27 & " window more......" & vbCr & vbCr _
                            & "Do you want to open one more?"
                Else
                    strMsg = "Total No of Quotation Form found opened: " & strArr(0) & vbCr & _
                             vbCr & "Details are as under: " & vbCr _
                             & Replace(strArr(1), "/PMS/", vbCr) & vbCr & vbCr _
                             & "Do you want to open one more?"
                End If

                ' DefaultButton2 makes No the default button, so only an explicit Yes creates
                ' another quotation form.
                If MsgBox(strMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                    frm = New Form33
                Else
                    Exit Sub
                End If
            End If
        Else
            Dim strFormName As String = "Form33"
            strForm = asCheckFormIsOpened(strFormName)
            strArr = Split(strForm, "|PMS|")
            ' Single-window mode follows the same count rules as mnusethold_Click, except that two
            ' or more open copies reuse the default Form33 instead of creating a new one.
            If Val(strArr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form33") Then
                    strFormName = "Form33"
                    asSetFormActivate(strFormName)
                    Exit Sub
                Else
                    If asSetMultiWindowAuto("Form33", "QUOTATION") Then
                        frm = New Form33
                        GoTo Cont
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(strArr(0)) = 0 Then
                If asSetMultiWindowAuto("Form33", "QUOTATION") Then
                    frm = New Form33
                    GoTo Cont
                Else
                    frm = Form33
                End If
Cont:
            Else
                frm = Form33
            End If
            frm.BringToFront()
        End If

        ' Rights, Menu6007 = 201 and MdiParent are all set before DistributionLoadQ receives the
        ' form.
        Call Sk_GetMenuRight(mnusetquotation, frm, 0, 0)
        Menu6007 = 201
        frm.MdiParent = Me


        DistributionLoadQ(frm)
    End Sub
    Public Sub mnusetreplin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusetreplin.Click
        On Error Resume Next

        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplinent_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        ' Menu4101 is set to 8401 before ReplaceInLoad runs on the default Form4101 instance.
        Menu4101 = 8401
        Form4101.BringToFront()
        Form4101.MdiParent = Me
        Call Module4101.ReplaceInLoad(Form4101)
    End Sub

    Public Sub mnusetreplinout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusetreplinout.Click
        On Error Resume Next
        On Error Resume Next
        On Error Resume Next

        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusetreplinout_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        Dim frmReplaceInOut As Object
        ' Multi-window mode gives a new SK_FrmReplaceInOut on each click; otherwise the default
        ' instance is reused. The form is parented to this window before rights are applied, then
        ' shown at the top-left.
        If UseMultiWindow Then
            frmReplaceInOut = New SK_FrmReplaceInOut
        Else
            frmReplaceInOut = SK_FrmReplaceInOut
        End If

        frmReplaceInOut.MdiParent = Me

        Call Sk_GetMenuRight(mnusetreplinout, frmReplaceInOut, 0, 0)

        With frmReplaceInOut
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

#End Region
End Class
