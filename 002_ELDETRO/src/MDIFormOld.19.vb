' Handles the MDI menu clicks that open purchase, credit note, transfer-in, return-to-supplier,
' voucher, journal, report and label screens, plus two helpers that recolour a form and gather
' company and machine details. Each document-entry handler records the menu use, gets an
' open-instance count from asCheckFormIsOpened and uses UseMultiWindow to decide whether to
' activate, prompt, reuse or create a form. It then calls Sk_GetMenuRight, sets MdiParent to this
' window and calls the screen's load routine, in that order. Shared globals such as G_Con,
' LoginOperator, Menu2, Menu888 and Menu33111 carry state into the routines these handlers call.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports pmsCommonNet4
Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsOtherReportNet4
Imports ADODB
Imports pmsClosing
Imports System.Deployment.Application
Imports PmsGuidSourceNet4
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility
Imports PMSWNET.pms

#End Region

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

#Region "Menu-Purchase"

    ''' <summary>
    ''' Opens a purchase entry form (Form2). With UseMultiWindow on, the user is prompted before
    ''' another copy opens once one is already active; with it off, asSetMultiWindowAuto decides.
    ''' The same pattern is repeated for credit note, transfer in and return to supplier below.
    ''' </summary>
    Sub mnupurinv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupurent.Click
        ' On Error Resume Next lets each later statement run even when an earlier one raises an
        ' error, so no step here stops the handler.
        On Error Resume Next
        ' Records the menu use through pmsRmapp before any form is created, so the entry is
        ' written even if the user later declines to open a window.
        Call pmsRmapp.jkWriteRmwFiles("Purchase Entry", "mnupurent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Call asCreateFileForRecentUsedMenu("Purchase Entry", "mnupurent_Click", "MDI", 1)

        Dim frm As System.Windows.Forms.Form
        Dim strFormOpenedList As String = String.Empty
        Dim spltFormOpenedList() As String
        Dim strMsg As String = String.Empty
        If UseMultiWindow = True Then
            frm = Nothing
            ' The returned string is "count|PMS|details", and the details are separated by
            ' "/PMS/". Index 0 holds the number of open Form2 instances and index 1 holds their
            ' descriptions.
            strFormOpenedList = asCheckFormIsOpened("Form2")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 0 Then
                frm = New Form2
            Else
                frm = New Form2
                ' Another Form2 already exists but the active child is a different form, so the
                ' existing Form2 is brought forward rather than prompting.
                If UCase(Form.ActiveForm.Name) <> UCase("Form2") Then
                    Call asSetFormActivate("Form2")
                Else
                    ' Beyond 27 open windows the message adds the overflow count. For example, 30
                    ' open gives "3 window more......" after the listed details.
                    If Val(spltFormOpenedList(0)) > 27 Then
                        ' Replace turns each "/PMS/" separator into a carriage return, so each
                        ' open window's description sits on its own line.
                        strMsg = "Total No of Purchase Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & Val(spltFormOpenedList(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of Purchase Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    ' vbDefaultButton2 makes No the default, so pressing Enter leaves the existing
                    ' windows alone and exits without opening another form.
                    If MsgBox(strMsg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form2
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form2")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            ' Single-window mode: exactly one Form2 is open. If it is already active,
            ' asSetMultiWindowAuto with the "PURCHASE" label decides whether a second copy may
            ' open.
            If Val(spltFormOpenedList(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form2") Then
                    Call asSetFormActivate("Form2")
                Else
                    If asSetMultiWindowAuto("Form2", "PURCHASE") Then
                        frm = New Form2
                    Else
                        Exit Sub
                    End If
                End If
            Else

                ' No Form2 is open, so both outcomes of asSetMultiWindowAuto create a new form.
                ' The call still runs for whatever it does internally.
                If Val(spltFormOpenedList(0)) = 0 Then
                    If asSetMultiWindowAuto("Form2", "PURCHASE") Then
                        frm = New Form2
                    Else
                        frm = New Form2
                    End If
                Else
                    frm = New Form2
                End If
            End If
            frm.BringToFront()
        End If
        ' Menu rights are applied before the form is parented and loaded, so PurchaseLoad receives
        ' a form whose controls already reflect the operator's permissions.
        Call Sk_GetMenuRight(mnupurent, frm, 0, 0)
        frm.MdiParent = Me
        ' PurchaseLoad receives the form with empty and Nothing arguments, which the callers here
        ' use when opening a fresh entry rather than a specific document.
        Call PurchaseLoad(frm, Nothing, "", Nothing)
    End Sub

#End Region

#Region "Menu-Account"

    ''' <summary>
    ''' Lets the user choose between the old and new barcode label styles. A return of 1 runs
    ''' RG_PurchasePrintLebel, 2 runs PmsBarcode.BarCodePurchasePrintLebel, and any other value does
    ''' nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupurprintlabel.Click
        On Error Resume Next
        Dim Answer As Integer
        Answer = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "BarCode", "BarCode Style", "&Old", "&New", False, False, 0, True, 0)
        If Answer = 1 Then
            ' Menu2 is set to 105 before either printing routine is called, so both routines see
            ' the same menu code.
            Menu2 = 105
            Call RG_PurchasePrintLebel()
        ElseIf Answer = 2 Then
            Menu2 = 105
            Call PmsBarcode.BarCodePurchasePrintLebel()
        End If
    End Sub

    ''' <summary>
    ''' Opens the credit note form (Form12) using the same count, prompt and activate logic as the
    ''' purchase handler, keyed on "Form12" and "CREDIT NOTE".
    ''' </summary>
    Private Sub mnuacccreent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuacccreent.Click
        On Error Resume Next
        ' Unlike the purchase handler, this one logs with a blank caption and does not add an
        ' entry to the recent-used menu file.
        Call pmsRmapp.jkWriteRmwFiles(" ", "mnuacccreent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim frm As System.Windows.Forms.Form
        Dim strFormOpenedList As String = String.Empty
        Dim spltFormOpenedList() As String
        Dim strMsg As String = String.Empty
        If UseMultiWindow = True Then
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form12")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 0 Then
                frm = New Form12
            Else
                frm = New Form12
                If UCase(Form.ActiveForm.Name) <> UCase("Form12") Then
                    Call asSetFormActivate("Form12")
                Else
                    If Val(spltFormOpenedList(0)) > 27 Then
                        strMsg = "Total No of Credit Note Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & Val(spltFormOpenedList(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of Credit Note Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    If MsgBox(strMsg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form12
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form12")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form12") Then
                    Call asSetFormActivate("Form12")
                Else
                    If asSetMultiWindowAuto("Form12", "CREDIT NOTE") Then
                        frm = New Form12
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(spltFormOpenedList(0)) = 0 Then
                    If asSetMultiWindowAuto("Form12", "CREDIT NOTE") Then
                        frm = New Form12
                    Else
                        ' In these two branches frm refers to the default Form12 instance rather
                        ' than a newly constructed one, so the shared instance is the one that
                        ' gets rights, parent and load applied.
                        frm = Form12
                    End If
                Else
                    frm = Form12
                End If
            End If
            frm.BringToFront()
        End If
        Call Sk_GetMenuRight(mnuacccreent, frm, 0, 0)
        frm.MdiParent = Me
        ' CreditLoad takes a Form12, so the general Form reference is cast back before the call.
        Call CreditLoad(CType(frm, Form12), "")
    End Sub

    ''' <summary>
    ''' Opens the transfer-in form (Form1201) with the shared open-count logic. It logs "Transfer
    ''' IN" both to the pmsRmapp file and to the recent-used menu list.
    ''' </summary>
    Private Sub mnusetstockinent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusetstockinent.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles("Transfer IN", "mnusetstockinent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Call asCreateFileForRecentUsedMenu("Transfer IN", "mnusetstockinent_Click", "MDI", 1)

        Dim frm As System.Windows.Forms.Form
        Dim strFormOpenedList As String = String.Empty
        Dim spltFormOpenedList() As String
        Dim strMsg As String = String.Empty
        If UseMultiWindow = True Then
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form1201")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 0 Then
                frm = New Form1201
            Else
                frm = New Form1201
                If UCase(Form.ActiveForm.Name) <> UCase("Form1201") Then
                    Call asSetFormActivate("Form1201")
                Else
                    If Val(spltFormOpenedList(0)) > 27 Then
                        strMsg = "Total No of Transfer In Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & Val(spltFormOpenedList(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of Transfer In Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    If MsgBox(strMsg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form1201
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form1201")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1201") Then
                    Call asSetFormActivate("Form1201")
                Else
                    If asSetMultiWindowAuto("Form1201", "TRANSFER IN") Then
                        frm = New Form1201
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(spltFormOpenedList(0)) = 0 Then
                    If asSetMultiWindowAuto("Form1201", "TRANSFER IN") Then
                        frm = New Form1201
                    Else
                        frm = New Form1201
                    End If
                Else
                    frm = New Form1201
                End If
            End If
            frm.BringToFront()
        End If
        Call Sk_GetMenuRight(mnusetstockinent, frm, 0, 0)
        frm.MdiParent = Me
        ' TransferInLoad receives the prepared form and an empty string after rights and MDI
        ' parent are set.
        Call TransferInLoad(frm, "")
    End Sub

    ''' <summary>
    ''' Opens the return-to-supplier form (Form1300) with the same multi-window logic. It ends by
    ''' calling DebitLoad, so a return to supplier is loaded through the debit routine.
    ''' </summary>
    Private Sub mnusettret_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusettret.Click
        On Error Resume Next
        Call pmsRmapp.jkWriteRmwFiles(" ", "mnusettret_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim frm As System.Windows.Forms.Form
        Dim strFormOpenedList As String = String.Empty
        Dim spltFormOpenedList() As String
        Dim strMsg As String = String.Empty
        If UseMultiWindow = True Then
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form1300")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 0 Then
                frm = New Form1300
            Else
                frm = New Form1300
                If UCase(Form.ActiveForm.Name) <> UCase("Form1300") Then
                    Call asSetFormActivate("Form1300")
                Else
                    If Val(spltFormOpenedList(0)) > 27 Then
                        strMsg = "Total No of Return To Supplier Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & Val(spltFormOpenedList(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        strMsg = "Total No of Return To Supplier Form found opened: " & spltFormOpenedList(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(spltFormOpenedList(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    If MsgBox(strMsg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form1300
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            frm = Nothing
            strFormOpenedList = asCheckFormIsOpened("Form1300")
            spltFormOpenedList = Split(strFormOpenedList, "|PMS|")
            If Val(spltFormOpenedList(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1300") Then
                    Call asSetFormActivate("Form1300")
                Else
                    If asSetMultiWindowAuto("Form1300", "RETURN TO SUPPLIER") Then
                        frm = New Form1300
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(spltFormOpenedList(0)) = 0 Then
                    If asSetMultiWindowAuto("Form1300", "RETURN TO SUPPLIER") Then
                        frm = New Form1300
                    Else
                        frm = New Form1300
                    End If
                Else
                    frm = New Form1300
                End If
            End If
            frm.BringToFront()
        End If
        Call Sk_GetMenuRight(mnusettret, frm, 0, 0)
        frm.MdiParent = Me
        Call DebitLoad(frm, "")
    End Sub

    ''' <summary>
    ''' Brings the voucher form forward, applies its menu rights, then hands the connection, the
    ''' logged-in operator and this MDI window to jkShowVoucherEntry to show the entry screen.
    ''' </summary>
    Sub mnumonvocmain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuvocmainent.Click
        On Error Resume Next
        Form7JK.BringToFront()
        Call Sk_GetMenuRight(mnuvocmainent, Form7JK, 0, 0)
        Call jkShowVoucherEntry(G_Con, LoginOperator, Me, "")
    End Sub

    ''' <summary>
    ''' Prepares the journal form (Form888) before loading it. Menu888 = 8011 and today's date in
    ''' the first text box are set first, so JournalLoad starts with that mode and date.
    ''' </summary>
    Sub mnuaccjouent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuaccjouent.Click
        On Error Resume Next
        Form888.BringToFront()
        Call Sk_GetMenuRight(mnuaccjouent, Form888, 0, 0)
        Menu888 = 8011
        ' VB6.Format with "dd/MM/yyyy" writes day first. For example, 5 March 2024 becomes
        ' "05/03/2024".
        Form888.Text2.Text = VB6.Format(Today, "dd/MM/yyyy")
        Call JournalLoad(0, Nothing, "", Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new report form and lets JK_DiableReportMenuRights decide access. On False the
    ''' form is closed unshown; otherwise it is owned by this window and shown with Frame2 and
    ''' Combo1 hidden.
    ''' </summary>
    Private Sub mnuutlrptanamanagement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuutlrptanamanagement.Click
        Dim frm As New Form111

        ' There is no error trap in this handler, so an exception from the rights check or from
        ' showing the form propagates to the caller.
        Dim blnFlg As Boolean
        blnFlg = JK_DiableReportMenuRights(mnuutlrptanamanagement, frm, mnuutlrptanamanagement)

        If blnFlg = False Then
            frm.Close()
        Else
            frm.Owner = Me
            frm.Frame2.Visible = False
            frm.Combo1.Visible = False
            frm.Show()
        End If
    End Sub

#End Region

#Region "AWACS Menu Click"

    ''' <summary>
    ''' Delegates straight to AutoExport.dmOpenIMSPATCH_EXE with no logging or rights check.
    ''' </summary>
    Private Sub _mnuAwacsEmilan_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnuAwacsEmilan_1.Click
        Call AutoExport.dmOpenIMSPATCH_EXE()
    End Sub

    Private Sub mnuutlrptanalrdispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuutlrptanalrdispatch.Click
        On Error Resume Next
        ' Menu33111 is set to 101 before LrDispatchLoad runs, so the load routine sees that menu
        ' code.
        Menu33111 = 101
        Call LrDispatchLoad()
    End Sub


#End Region

#Region "jk_FormStaticColor...."

    ''' <summary>
    ''' Restores the form to normal window state, then walks its controls up to four levels deep,
    ''' giving every Panel or GroupBox the same fixed background colour. Containers nested deeper
    ''' than four levels are not visited.
    ''' </summary>
    Private Sub JK_FormStaticColor(ByRef frm As Form)
        frm.WindowState = FormWindowState.Normal
        For Each C1 As Control In frm.Controls
            For Each C2 As Control In C1.Controls
                For Each C3 As Control In C2.Controls
                    For Each C4 As Control In C3.Controls
                        ' Or evaluates both TypeOf tests, which only costs an extra check. A
                        ' control is recoloured when it is either a Panel or a GroupBox.
                        If TypeOf C4 Is Panel Or TypeOf C4 Is GroupBox Then
                            C4.BackColor = ColorTranslator.FromHtml("255, 224, 192")
                        End If
                    Next
                    If TypeOf C3 Is Panel Or TypeOf C3 Is GroupBox Then
                        C3.BackColor = ColorTranslator.FromHtml("255, 224, 192")
                    End If
                Next
                If TypeOf C2 Is Panel Or TypeOf C2 Is GroupBox Then
                    C2.BackColor = ColorTranslator.FromHtml("255, 224, 192")
                End If
            Next
            If TypeOf C1 Is Panel Or TypeOf C1 Is GroupBox Then
                C1.BackColor = ColorTranslator.FromHtml("255, 224, 192")
            End If
        Next
    End Sub

#End Region

#Region "Back Up the Backup data"

    ''' <summary>
    ''' Returns an 18-slot string array (indices 0 to 17). Slots 0–6 hold company details from the
    ''' first Company row, 7–9 hold the registration, guid and operator, and 10–15 hold database,
    ''' machine, OS, folder and version. Slot 16 is set to an empty string and 17 is left unset.
    ''' </summary>
    Private Function GatherInformation(ByVal regno As String, ByVal guid As String, ByVal Exeversion As String) As String()
        On Error Resume Next

        Dim arrData(17) As String
        Dim Kn As New PmsGuidSourceNet4.Encrypt
        Dim cnt As Integer = 0
        Dim rs As New ADODB.Recordset

        ' A static cursor is opened so RecordCount returns the real row count, which the check
        ' below relies on.
        rs.Open("select * from Company", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        cnt = rs.RecordCount
        ' With no Company rows, slots 0 to 6 stay Nothing and only the later slots are filled.
        If cnt > 0 Then
            rs.MoveFirst()
            arrData.SetValue(rs.Fields("shortname").Value, 0)
            ' Both address lines are joined with a comma. For example, "12 Main St" and "Block B"
            ' give "12 Main St,Block B".
            arrData.SetValue((rs.Fields("address1").Value & ",") & rs.Fields("address2").Value, 1)
            arrData.SetValue(rs.Fields("city").Value, 2)
            arrData.SetValue(rs.Fields("state").Value, 3)
            arrData.SetValue(rs.Fields("phone1").Value, 4)
            arrData.SetValue(rs.Fields("email").Value, 5)
            ' A non-null rdlog value is decrypted with PmsGuidSourceNet4.Encrypt; a null one
            ' stores an empty string instead.
            If Not IsDBNull(rs.Fields("rdlog").Value) Then arrData.SetValue(Kn.decryption(CStr(rs.Fields("rdlog").Value)), 6) Else arrData.SetValue("", 6)
        End If
        rs.Close()
        arrData.SetValue(regno, 7)
        arrData.SetValue(guid, 8)
        arrData.SetValue(LoginOperator, 9)
        ' Keeps the text after the last backslash of connection property 7. For example,
        ' "C:\Data\pms.mdb" gives "pms.mdb". With no backslash, LastIndexOf returns -1, so the
        ' start becomes 0 and the whole value is kept.
        arrData.SetValue(G_Con.Properties(7).Value.ToString.Substring(G_Con.Properties(7).Value.ToString.LastIndexOf("\") + 1, G_Con.Properties(7).Value.ToString.Length - (G_Con.Properties(7).Value.ToString.LastIndexOf("\") + 1)), 10)
        arrData.SetValue(My.Computer.Name, 11)
        ' The device type is inferred from the battery: NoSystemBattery is recorded as "Desktop",
        ' and any other status as "Laptop".
        If SystemInformation.PowerStatus.BatteryChargeStatus = BatteryChargeStatus.NoSystemBattery Then
            arrData.SetValue("Desktop", 12)
        Else
            arrData.SetValue("Laptop", 12)
        End If
        arrData.SetValue(My.Computer.Info.OSFullName, 13)
        arrData.SetValue(My.Application.Info.DirectoryPath, 14)
        arrData.SetValue(Exeversion, 15)
        arrData.SetValue("", 16)
        Return arrData
    End Function
#End Region


End Class
