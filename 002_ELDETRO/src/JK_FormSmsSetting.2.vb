' Runs an SMS console form whose menu buttons switch among Compose, Container, Templates, Settings
' and History panels. Each panel is placed at the same point and size, and the active button is
' painted white while the others are light grey. Load reads the year range from a shared table,
' then calls the PMSModMailSMS routines in a fixed order. The Settings area has a message grid
' whose columns are bulk-set by check boxes, plus an optional panel where a management person and
' phone field are chosen through selection windows and added to a second grid. Recharge checks
' connectivity and the licence through a web service before opening a payment page, and most
' handlers use On Error Resume Next, so a failing step is skipped rather than reported.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ADODB
Imports PMSWNET.com.telsavia.pmsWebService
Imports System.Globalization.CultureInfo
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the form up in the Compose state, fills the SMS data through module routines, and
    ''' resets menu colours and context-menu items before the user sees the form.
    ''' </summary>
    Private Sub JK_FormSmsSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' The year bounds come from the current record of pms.Mytable1000. Because errors are
        ' resumed, a missing field or record leaves fDatejk and tDatejk holding whatever they held
        ' before.
        fDatejk = pms.Mytable1000.Fields("yearfrom").Value
        tDatejk = pms.Mytable1000.Fields("yearto").Value
        LabMenuTxt.Text = "Compose"
        ' The compose panel is sized and placed here but set hidden a few lines below, so the form
        ' opens with the panel in position yet not shown. mbtnCompose_Click repeats this same
        ' pattern.
        pnlCompose.Location = New Point(41, 44)
        pnlCompose.Size = New Size(787, 432)
        PnlSettings.Visible = False
        PanSpecialsms.Visible = False
        RadMSG.Checked = True
        pnlCompose.Visible = False
        ' The six module routines run in this order. Under On Error Resume Next, an exception in
        ' one of them is skipped and the next one still runs, so a partly loaded screen produces
        ' no message.
        PMSModMailSMS.rKSmsmessagetextsetting()
        PMSModMailSMS.JK_SMSMessageSetting261113()
        PMSModMailSMS.JK_LoadSMSTag261113()
        PMSModMailSMS.JK_AddSmsShortCode()
        PMSModMailSMS.JK_ReadSMSSetting261113()
        PMSModMailSMS.JK_MgtLoadInGrid()
        Dim Columnname As Object = Nothing
        Dim Label As Object = Nothing
        Dim charc As Object = Nothing
        ' Three locals initialised to Nothing are handed to MailDefault. Their values are not used
        ' again in this method.
        PMSModMailSMS.MailDefault(Columnname, Label, charc)
        ' Under Option Strict Off, the integer 242 is converted to the string "242" before
        ' Byte.Parse reads it back, which gives the light grey used for every inactive menu
        ' button; Color.White marks the active one.
        mbtnTemplates.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnContainer.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnCompose.BackColor = Color.White
        mbtnHistory.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnSettings.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        txtPMobileNos.Focus()
        ' Hides the template context-menu items so that New, Delete and View are not offered from
        ' this start state.
        NewTemplateToolStripMenuItem.Visible = False
        DeleteToolStripMenuItem.Visible = False
        ViewToolStripMenuItem.Visible = False
    End Sub
    ''' <summary>
    ''' Returns to the Compose state. Unlike the other menu handlers, it shows PanelSmsType while
    ''' leaving pnlCompose hidden, and it re-checks RadMSG each time it is clicked.
    ''' </summary>
    Private Sub mbtnCompose_Click(sender As Object, e As EventArgs) Handles mbtnCompose.Click
        On Error Resume Next
        LabMenuTxt.Text = "Compose"
        pnlCompose.Location = New Point(41, 44)
        pnlCompose.Size = New Size(787, 432)
        PnlTemplate.Visible = False
        PnlSettings.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        PanelSmsType.Visible = True
        pnlCompose.Visible = False
        PanSpecialsms.Visible = False
        RadMSG.Checked = True
        mbtnTemplates.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnContainer.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnCompose.BackColor = Color.White
        mbtnHistory.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnSettings.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        txtPMobileNos.Focus()
    End Sub

    ''' <summary>
    ''' Shows the Container panel and only then calls JK_LoadsmsContainer, so the grid is filled
    ''' while the panel is already visible; focus then goes to DataGridView4.
    ''' </summary>
    Private Sub mbtnContainer_Click(sender As Object, e As EventArgs) Handles mbtnContainer.Click
        On Error Resume Next
        LabMenuTxt.Text = "Container"
        PnlTemplate.Visible = False
        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlHistory.Visible = False
        PanelSmsType.Visible = False
        PanSpecialsms.Visible = False
        pnlContainer.Location = New Point(41, 44)
        pnlContainer.Size = New Size(787, 432)
        pnlContainer.Visible = True
        mbtnTemplates.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnContainer.BackColor = Color.White
        mbtnCompose.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnHistory.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnSettings.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        JK_LoadsmsContainer()
        DataGridView4.Focus()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when it is subscribed with AddHandler. It shows the
    ''' Templates panel, repaints mbtnTemplates as active, and reloads the template list with
    ''' JK_LoadTemplate.
    ''' </summary>
    Private Sub btnTemplates_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        LabMenuTxt.Text = "Templates"
        PnlTemplate.Location = New Point(41, 44)
        PnlTemplate.Size = New Size(787, 432)
        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        PanelSmsType.Visible = False
        PanSpecialsms.Visible = False
        PnlTemplate.Visible = True
        mbtnTemplates.BackColor = Color.White
        mbtnContainer.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnCompose.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnHistory.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnSettings.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        JK_LoadTemplate()
    End Sub

    ''' <summary>
    ''' Has no Handles clause. It shows the Settings panel, marks mbtnSettings as active, and
    ''' refreshes the selected-template data with JK_LoadSelTemplate after the panel is visible.
    ''' </summary>
    Private Sub btnSettings_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        LabMenuTxt.Text = "Settings"
        PnlSettings.Location = New Point(41, 44)
        PnlSettings.Size = New Size(787, 432)
        pnlCompose.Visible = False
        PnlTemplate.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        PanelSmsType.Visible = False
        PanSpecialsms.Visible = False
        PnlSettings.Visible = True
        mbtnTemplates.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnContainer.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnCompose.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnHistory.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnSettings.BackColor = Color.White
        JK_LoadSelTemplate()
    End Sub

    ''' <summary>
    ''' Has no Handles clause. Unlike the other panel switches, it loads no data and only moves
    ''' focus to dtFromDate, so the history content depends on what the user does next.
    ''' </summary>
    Private Sub btnHistory_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        LabMenuTxt.Text = "History"
        pnlHistory.Location = New Point(41, 44)
        pnlHistory.Size = New Size(787, 432)
        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlContainer.Visible = False
        PnlTemplate.Visible = False
        PanelSmsType.Visible = False
        PanSpecialsms.Visible = False
        pnlHistory.Visible = True
        mbtnTemplates.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnContainer.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnCompose.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        mbtnHistory.BackColor = Color.White
        mbtnSettings.BackColor = Color.FromArgb(Byte.Parse(242), Byte.Parse(242), Byte.Parse(242))
        dtFromDate.Focus()
    End Sub

    ''' <summary>
    ''' Has no Handles clause. The sequence is a connectivity check (jkIsConnectedIntx must return
    ''' 1), then a non-empty RegistrationNo, and only after both the web service call whose text
    ''' reply selects one of three outcomes.
    ''' </summary>
    Private Sub btnRecharge_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        If jkIsConnectedIntx() = 1 Then
            If RegistrationNo = "" Then
                MsgBox("Registration No. Not Found !", MsgBoxStyle.Information)
            Else
                Dim strMasterFeature As String = String.Empty
                Dim strLicString As String = String.Empty
                Dim objXmlValidate As com.telsavia.pmsWebService = New com.telsavia.pmsWebService
                Dim JSONresulTk As String
                ' Today's date is sent as text in day/month/year order whatever the current
                ' culture is, together with the registration number and the flag True.
                JSONresulTk = objXmlValidate.ValidateSmsActivationService(RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
                ' Only the replies "LICEXPIRED" and "OK" are recognised. If the service call
                ' throws, the resumed error leaves JSONresulTk as Nothing, which matches neither
                ' reply, so the user sees the not-activated message.
                If JSONresulTk = "LICEXPIRED" Then
                    MsgBox("Your license " & RegistrationNo & " has been expired.!" & vbCr & "For details, you may contact to PMS Central Support.", MsgBoxStyle.Information, "PMS SMS Recharge")
                ElseIf JSONresulTk = "OK" Then
                    ' Opens the recharge payment page in the browser, with the registration number
                    ' appended as the final Lic query value.
                    NavigateWebUrljk("http://telsavia.example/fl/BuyerInfoPay.aspx?source=Recharge&Activation=N&SType='sms'&Lic=" & RegistrationNo, "")
                Else
                    MsgBox("SMS facility is not activated in your software !" & vbCr & "For SMS activation, click on Activation Menu.", MsgBoxStyle.Information, "PMS SMS Recharge")
                End If
            End If
        Else
            MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
        End If
    End Sub

    ''' <summary>
    ''' Clearing the person name resets the hidden code box to 0. Under Option Strict Off, the
    ''' integer is stored as the text "0".
    ''' </summary>
    Private Sub Txtmgtperson_TextChanged(sender As Object, e As EventArgs) Handles Txtmgtperson.TextChanged
        On Error Resume Next
        If Txtmgtperson.Text = "" Then
            txtmgtPersonNo.Text = 0
        End If
    End Sub

    Private Sub Txtmgtperson_Enter(ByVal eventSender As Object, ByVal e As System.EventArgs) Handles Txtmgtperson.Enter
        On Error Resume Next
        Txtmgtperson.SelectAll()
    End Sub

    ''' <summary>
    ''' Uppercases letters as they are typed. On Enter, it either opens the management-person picker
    ''' or moves on with KeyF once the typed name validates against the Party table.
    ''' </summary>
    Private Sub Txtmgtperson_KeyPress(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtmgtperson.KeyPress
        On Error Resume Next
        Dim sSQL As String
        ' Codes 97 to 122 are the ASCII lowercase letters a to z. Replacing KeyChar with its
        ' uppercase form makes "a" arrive in the box as "A".
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString().ToUpper()
        End If
        sSQL = ""
        If Asc(e.KeyChar) = 13 Then
            ' Or does not short-circuit, so SK_Strvalidate runs even when the text is blank. If
            ' the text is blank or does not validate, the picker opens.
            If Txtmgtperson.Text.Trim() = "" Or SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", G_Con, "") = False Then
                sSQL = "select Pname,pcode  from party where accounttype=30 AND status='Continue'"
                ' The picker lists only parties with accounttype 30 and status Continue, and CmdOk
                ' is passed as the control that follows the selection.
                Sk_Selectionwindow(Txtmgtperson, sSQL, "MGT PERSON", G_Con, CmdOk, 0)
                ' Validates again after the picker closes, so the chosen name fills txtmgtPersonNo
                ' with its Pcode.
                SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", G_Con, "")
            Else
                KeyF(e)
            End If
        End If
        sSQL = vbNullString
    End Sub

    ''' <summary>
    ''' Keeps focus in the person box while its text fails to resolve to a Party record, by setting
    ''' e.Cancel.
    ''' </summary>
    Private Sub Txtmgtperson_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Txtmgtperson.Validating
        On Error Resume Next
        If SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", G_Con, "") = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub dgSMSMsgSetting_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgSMSMsgSetting.EditingControlShowing
        On Error GoTo ErrorHandler
        ' The handler exits right away, so the lock-retry block below is reached only if an error
        ' occurs before Exit Sub.
        Exit Sub
ErrorHandler:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Toggles the optional-settings panel. Opening it fixes its size and position, brings it in
    ''' front of the other controls, and focuses TxtMgt; closing it returns focus to btnOptional.
    ''' </summary>
    Private Sub btnOptional_Click(sender As Object, e As EventArgs) Handles btnOptional.Click
        On Error Resume Next
        If PnlOptionalSetting.Visible = True Then
            PnlOptionalSetting.Visible = False
            btnOptional.Focus()
        Else
            PnlOptionalSetting.Size = New Size(325, 382)
            PnlOptionalSetting.Location = New Point(0, 16)
            PnlOptionalSetting.BringToFront()
            PnlOptionalSetting.Visible = True
            TxtMgt.Focus()
        End If
    End Sub

    Private Sub btnOptSetClose_Click(sender As Object, e As EventArgs) Handles btnOptSetClose.Click
        On Error Resume Next
        PnlOptionalSetting.Visible = False
        btnOptional.Focus()
    End Sub

    Private Sub btnSetSave_Click(sender As Object, e As EventArgs) Handles btnSetSave.Click
        On Error Resume Next
        Call JK_SaveSMSSetting261113()
    End Sub

    ''' <summary>
    ''' Adds CS_DROPSHADOW to the window class style, so the form's window is created with a drop
    ''' shadow.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Writes "YES" or "NO" into column colNo of the message grid. A check value of 1 gives "YES",
    ''' and any other value, including the Indeterminate state 2, gives "NO".
    ''' </summary>
    Private Sub JK_SetMGT(ByRef colNo As Short, ByRef check As Short)
        On Error GoTo ErrorHandler
        Dim I As Integer
        Dim YESNO As String
        YESNO = "NO"
        If check = 1 Then YESNO = "YES"
        ' The loop starts at row 1, so row 0 keeps its value. For example, with 5 rows, rows 1
        ' through 4 are set.
        For I = 1 To dgSMSMsgSetting.Rows.Count - 1
            dgSMSMsgSetting.Item(colNo, I).Value = YESNO
        Next
        I = Nothing
        YESNO = Nothing
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub
    ''' <summary>
    ''' Expands or collapses the flp panel and swaps the link image between plus and minus. When
    ''' collapsing, focus returns to txtMover only if that box is visible.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error Resume Next
        If flp.Visible = True Then
            LinkLabel1.Image = My.Resources.sms_plus
            flp.Visible = False
            If txtMover.Visible = True Then txtMover.Focus()
        Else
            LinkLabel1.Image = My.Resources.sms_minus
            flp.Visible = True
            flp.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Bulk-sets grid column 7 from Check6. The other check boxes follow the same pattern: Check5
    ''' sets column 6, Check7 sets column 8, and Check8 sets column 9.
    ''' </summary>
    Private Sub Check6_CheckStateChanged(sender As Object, e As EventArgs) Handles Check6.CheckStateChanged
        On Error Resume Next
        Dim sngColNo As Short
        Dim sngCheck As Short
        sngColNo = 7
        ' CheckState converts to 1 when the box is checked and 0 when it is unchecked. For
        ' example, checking Check6 fills column 7 with "YES".
        sngCheck = Check6.CheckState
        Call JK_SetMGT(sngColNo, sngCheck)
    End Sub

    Private Sub Check5_CheckStateChanged(sender As Object, e As EventArgs) Handles Check5.CheckStateChanged
        On Error Resume Next
        Dim sngColNo As Short
        Dim sngCheck As Short
        sngColNo = 6
        sngCheck = Check5.CheckState
        Call JK_SetMGT(sngColNo, sngCheck)
    End Sub

    Private Sub Check7_CheckStateChanged(sender As Object, e As EventArgs) Handles Check7.CheckStateChanged
        On Error Resume Next
        Dim sngColNo As Short
        Dim sngCheck As Short
        sngColNo = 8
        sngCheck = Check7.CheckState
        Call JK_SetMGT(sngColNo, sngCheck)
    End Sub

    Private Sub Check8_CheckStateChanged(sender As Object, e As EventArgs) Handles Check8.CheckStateChanged
        On Error Resume Next
        Dim sngColNo As Short
        Dim sngCheck As Short
        sngColNo = 9
        sngCheck = Check8.CheckState
        Call JK_SetMGT(sngColNo, sngCheck)
    End Sub

    ''' <summary>
    ''' Flips the column-0 tick on each content click. Under late binding, a Nothing value compares
    ''' as not True, so the first click on an empty cell sets it to True.
    ''' </summary>
    Private Sub dgSMSMsgSetting_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSMSMsgSetting.CellContentClick
        If e.ColumnIndex = 0 Then
            If dgSMSMsgSetting.Item(0, e.RowIndex).Value = True Then
                dgSMSMsgSetting.Item(0, e.RowIndex).Value = False
            Else

                dgSMSMsgSetting.Item(0, e.RowIndex).Value = True

            End If
        End If
    End Sub
    ''' <summary>
    ''' The highlight colour is shown only while the grid has focus; LostFocus sets it back to
    ''' white. Text in column 5 is set to wrap when focus arrives.
    ''' </summary>
    Private Sub dgSMSMsgSetting_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSMSMsgSetting.GotFocus
        On Error Resume Next
        dgSMSMsgSetting.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(Byte.Parse(194), Byte.Parse(224), Byte.Parse(255))
        dgSMSMsgSetting.Columns(5).DefaultCellStyle.WrapMode = DataGridViewTriState.True
    End Sub
    Private Sub dgSMSMsgSetting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSMSMsgSetting.LostFocus
        On Error Resume Next
        ' Clears the character counter that dgSMSMsgSetting_Click fills, so the counter is shown
        ' only while the grid is in use.
        lblSMSSettingCharCount.Text = ""
        dgSMSMsgSetting.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    Private Sub dgSmsMgtPhNoSetting_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSmsMgtPhNoSetting.GotFocus
        On Error Resume Next
        dgSmsMgtPhNoSetting.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(Byte.Parse(194), Byte.Parse(224), Byte.Parse(255))
    End Sub
    Private Sub dgSmsMgtPhNoSetting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSmsMgtPhNoSetting.LostFocus
        On Error Resume Next
        dgSmsMgtPhNoSetting.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    Private Sub dgSMSTag_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSMSTag.CellContentClick
    End Sub
    Private Sub dgSMSTag_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSMSTag.GotFocus
        On Error Resume Next
        dgSMSTag.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(Byte.Parse(194), Byte.Parse(224), Byte.Parse(255))
    End Sub
    Private Sub dgSMSTag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSMSTag.LostFocus
        On Error Resume Next
        dgSMSTag.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    Private Sub TxtMgt_TextChanged(sender As Object, e As EventArgs) Handles TxtMgt.TextChanged

    End Sub

    ''' <summary>
    ''' sSQL here holds a comma-separated list of allowed field names rather than a query. The
    ''' selection window offers PHONE1 to PHONE3 and passes Check5 as the control that follows.
    ''' </summary>
    Private Sub TxtMgt_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtMgt.DoubleClick
        On Error Resume Next
        Dim sSQL As String
        sSQL = "PHONE1,PHONE2,PHONE3"
        Sk_SelectionwindowTx(TxtMgt, sSQL, "COMPANY'S PHONE FIELDS ", Check5)
        sSQL = vbNullString
    End Sub

    Private Sub TxtMgt_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtMgt.Enter
        On Error Resume Next
        TxtMgt.SelectAll()
    End Sub

    Private Sub TxtMgt_KeyDown(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMgt.KeyDown
        On Error Resume Next
        ' Escape closes the optional panel and sends focus back to btnOptional. The same key
        ' handling appears on Txtmgtperson, CmdOk and the management grid.
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            PnlOptionalSetting.Visible = False
            btnOptional.Focus()
        End If
    End Sub

    Private Sub TxtMgt_KeyPress(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMgt.KeyPress
        On Error Resume Next
        Dim sSQL As String
        sSQL = String.Empty
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString().ToUpper()
        End If
        ' Pressing Enter on a blank box opens the phone-field list, with Txtmgtperson as the next
        ' control. Pressing Enter on a filled box advances with KeyF.
        If Asc(e.KeyChar) = 13 Then
            If TxtMgt.Text.Trim() = "" Then
                sSQL = "PHONE1,PHONE2,PHONE3"
                Sk_SelectionwindowTx(TxtMgt, sSQL, "COMPANY'S PHONE FIELDS ", Txtmgtperson)
            Else
                KeyF(e)
            End If
        End If
        e.KeyChar = Chr(Asc(e.KeyChar))
        sSQL = Nothing
    End Sub

    ''' <summary>
    ''' Accepts only PHONE1, PHONE2, PHONE3 or an empty box, compared after trimming and
    ''' uppercasing. For example, " phone2" passes as "PHONE2", while "PHONE4" shows "Invalid
    ''' Entry." and keeps focus in the box.
    ''' </summary>
    Private Sub TxtMgt_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtMgt.Validating
        On Error Resume Next
        Dim sSQL As String = String.Empty
        sSQL = TxtMgt.Text.Trim().ToUpper()
        If sSQL = "PHONE1".ToUpper() Then
            Exit Sub
        ElseIf sSQL = "PHONE2".ToUpper() Then
            Exit Sub
        ElseIf sSQL = "PHONE3".ToUpper() Then
            Exit Sub
        ElseIf sSQL = "" Then ' allow empty values
            Exit Sub
        Else
            MsgBox("Invalid Entry.", MsgBoxStyle.Information)
            e.Cancel = True
        End If
        sSQL = Nothing
        sSQL = Nothing
    End Sub

    Private Sub Txtmgtperson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txtmgtperson.KeyDown
        On Error Resume Next
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            PnlOptionalSetting.Visible = False
            btnOptional.Focus()
        End If
        ' Keyb still runs after Escape, so the shared key handling applies even when the panel has
        ' just been closed.
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Adds the chosen management person to the grid only when a name is present and
    ''' JK_CheckDupMgtParty reports no existing entry, so a name cannot be added twice.
    ''' </summary>
    Private Sub CmdOk_Click(sender As Object, e As EventArgs) Handles CmdOk.Click
        On Error Resume Next
        If Txtmgtperson.Text = "" Then
            MsgBox("Please Select The Mgt Phone To Send Sms.")
            Txtmgtperson.Focus()
        Else
            If JK_CheckDupMgtParty() = True Then
                MsgBox("Duplicate Name Not Allowed.")
                Txtmgtperson.Focus()
            Else

                Call JK_AddNewRecordInGrid()

            End If
        End If
    End Sub
    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        On Error Resume Next
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            PnlOptionalSetting.Visible = False
            btnOptional.Focus()
        End If
        Keyb(e)
    End Sub
    Private Sub dgSmsMgtPhNoSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgSmsMgtPhNoSetting.KeyDown
        On Error Resume Next
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            PnlOptionalSetting.Visible = False
            btnOptional.Focus()
        End If
        Keyb(e)
    End Sub
    Private Sub Txtmgtperson_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtmgtperson.DoubleClick
        On Error Resume Next
        Dim sSQL As String
        sSQL = ""
        sSQL = "select Pname,pcode  from party where accounttype=30 AND status='Continue'"
        Sk_Selectionwindow(Txtmgtperson, sSQL, "MGT PERSON", G_Con, CmdOk, 0)
        SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", G_Con, "")
        sSQL = vbNullString
    End Sub
    Private Sub dgSmsMgtPhNoSetting_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgSmsMgtPhNoSetting.KeyPress
        On Error Resume Next
        ' Enter and double-click both call JK_UpdateRecordFromGrid to act on the selected
        ' management row.
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            JK_UpdateRecordFromGrid()
        End If
    End Sub
    Private Sub dgSmsMgtPhNoSetting_DoubleClick(sender As Object, e As EventArgs) Handles dgSmsMgtPhNoSetting.DoubleClick
        On Error Resume Next
        JK_UpdateRecordFromGrid()
    End Sub

    ''' <summary>
    ''' Offers the party phone fields PHONE1 to PHONE3, and passes the message grid as the control
    ''' that follows the selection.
    ''' </summary>
    Private Sub Text18_DoubleClick(ByVal eventSender As Object, ByVal e As System.EventArgs) Handles Text18.DoubleClick
        On Error Resume Next
        Dim sSQL As String
        sSQL = "PHONE1,PHONE2,PHONE3"
        Sk_SelectionwindowTx(Text18, sSQL, "PARTY'S PHONE FIELDS ", dgSMSMsgSetting)
        sSQL = vbNullString
    End Sub
    Private Sub Text18_Enter(ByVal eventSender As Object, ByVal e As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.SelectAll()
    End Sub
    Private Sub Text18_KeyDown(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text18_KeyPress(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        Dim sSQL As String
        sSQL = String.Empty
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString().ToUpper()
        End If
        ' On Enter, a blank box opens the party phone-field list; otherwise KeyF moves on. Unlike
        ' TxtMgt, this box has no validating step that restricts it to the three field names.
        If (Asc(e.KeyChar) = 13) Then
            If (Text18.Text.Trim() = "") Then
                sSQL = "PHONE1,PHONE2,PHONE3"
                Sk_SelectionwindowTx(Text18, sSQL, "PARTY'S PHONE FIELDS ", dgSMSMsgSetting)
            Else
                KeyF(e)
            End If
        End If

    End Sub
    Private Sub Text18_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        Dim Cancel As Boolean = e.Cancel
        On Error Resume Next
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Shows the length of the current row's column-5 text out of 140; for example, a 98-character
    ''' message reads "Char: 98/140".
    ''' </summary>
    Private Sub dgSMSMsgSetting_Click(sender As Object, e As EventArgs) Handles dgSMSMsgSetting.Click
        If dgSMSMsgSetting.ColumnCount > 4 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(dgSMSMsgSetting.Item(5, dgSMSMsgSetting.CurrentRow.Index).Value.ToString()) & "/140"
            ' Saves the current column and row into curCol and curRow for use by other members.
            curCol = dgSMSMsgSetting.CurrentCell.ColumnIndex
            curRow = dgSMSMsgSetting.CurrentRow.Index
        End If

    End Sub
End Class
