' Menu click handlers for the MDI main window open entry forms and reports as MDI children, and
' helpers recolor container controls, collect company and machine details into a string array, and
' re-enable menu entries. The three transaction handlers share one pattern. Each asks
' asCheckFormIsOpened how many copies of a form are open and splits the reply on "|PMS|" into a
' count and a detail list. It then activates the existing copy, asks the user, or creates a new
' instance, with the global UseMultiWindow choosing between a direct prompt and
' asSetMultiWindowAuto. The resulting form passes through Sk_GetMenuRight, gets this window as
' MdiParent and goes to its load routine, in that order, and On Error Resume Next lets later steps
' run after a failing one.
Imports System.Management
Imports System.Runtime.InteropServices
Imports PMS.My.Resources
Imports PmsEngToHinConverterNet4
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports PmsUserRightsNet4.Sk_ModOperator
Imports pmsCommonNet4
Imports PmsRmAppNet4
Imports CrystalDecisions.Windows.Forms
Imports PmsPartyModificationNet4
Imports PmsEssacNet4
Imports PmsEngToHinConverterNet4.TYP_PARTY_DETAILS
Imports pmsMarqueeNet4
Imports System.Drawing
Imports PmsGuidSourceNet4
Imports pmsClosing
Imports PmsEssReportNet4
Imports PmsEssReportRNet4
Imports PmsEssReportMNet4
Imports System.Net.Http
Imports PmsGstValidationDll
Imports pmsCommon.PmsApis
Imports pmsCommon.ComFunctions
Imports System.Runtime.InteropServices.Marshal
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the credit note form Form12 and hands it to CreditLoad; the Transfer In and Return To
    ''' Supplier handlers below follow the same steps with their own form and loader.
    ''' </summary>
    Private Sub mnuacccreent_Click(sender As Object, e As EventArgs) Handles mnuacccreent.Click
        On Error Resume Next
        ' Passes a single space as caption, the handler name, the application folder and "MDI" to
        ' pmsRmapp.jkWriteRmwFiles before any form work starts.
        pmsRmapp.jkWriteRmwFiles(" ", "mnuacccreent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim frm As Form
        If UseMultiWindow Then
            Dim res As String = asCheckFormIsOpened("Form12")
            ' Element 0 of the split reply holds the open-copy count as text and element 1 holds
            ' their details separated by "/PMS/"; Val turns an empty or non-numeric count into 0.
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 0 Then
                frm = New Form12
            Else
                frm = New Form12
                ' When copies exist but another window is active, the existing copy is brought
                ' forward instead of prompting the user.
                If UCase(Form.ActiveForm.Name) <> UCase("Form12") Then
                    asSetFormActivate("Form12")
                Else
                    Dim msg As String = ""
                    ' Above 27 open copies the message adds the count beyond 27 after the detail
                    ' list, so 30 open copies add "3 window more......".
                    If Val(Strarr(0)) > 27 Then
                        msg = "Total No of Credit Note Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(Strarr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        msg = "Total No of Credit Note Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' No is the default button (vbDefaultButton2), so pressing Enter leaves the
                    ' handler without opening another copy.
                    If MsgBox(msg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form12
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Without multi-window mode, exactly one open copy is activated unless it is already
            ' the active form, in which case asSetMultiWindowAuto decides whether a second copy
            ' opens.
            Dim res As String = asCheckFormIsOpened("Form12")
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form12") Then
                    asSetFormActivate("Form12")
                Else
                    If asSetMultiWindowAuto("Form12", "CREDIT NOTE") Then
                        frm = New Form12
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(Strarr(0)) = 0 Then
                ' With no copy open, a True reply gives a fresh instance and False falls back to
                ' the form's default instance Form12.
                If asSetMultiWindowAuto("Form12", "CREDIT NOTE") Then
                    frm = New Form12
                Else
                    frm = Form12
                End If
            Else
                ' With more than one copy open, the default instance is reused rather than
                ' creating another.
                frm = Form12
            End If
            frm.BringToFront()
        End If
        ' The menu item's rights are applied to the form before it becomes an MDI child and before
        ' CreditLoad runs.
        Sk_GetMenuRight(mnuacccreent, frm, 0, 0)
        frm.MdiParent = Me
        CreditLoad(frm, "")
    End Sub
    Private Sub mnusetstockinent_Click(sender As Object, e As EventArgs) Handles mnusetstockinent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Transfer IN", "mnusetstockinent_Click", My.Application.Info.DirectoryPath, "MDI", 1)

        ' Unlike the credit note and return handlers, this one also passes the Transfer IN caption
        ' to asCreateFileForRecentUsedMenu.
        asCreateFileForRecentUsedMenu("Transfer IN", "mnusetstockinent_Click", "MDI", 1)
        Dim frm As Form
        If UseMultiWindow Then
            Dim res As String = asCheckFormIsOpened("Form1201")
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 0 Then
                frm = New Form1201
            Else
                frm = New Form1201
                If UCase(Form.ActiveForm.Name) <> UCase("Form1201") Then
                    asSetFormActivate("Form1201")
                Else
                    Dim msg As String = ""
                    If Val(Strarr(0)) > 27 Then
                        msg = "Total No of Transfer In Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(Strarr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        msg = "Total No of Transfer In Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    If MsgBox(msg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form1201
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            Dim res As String = asCheckFormIsOpened("Form1201")
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1201") Then
                    asSetFormActivate("Form1201")
                Else
                    If asSetMultiWindowAuto("Form1201", "TRANSFER IN") Then
                        frm = New Form1201
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(Strarr(0)) = 0 Then
                ' Both results of asSetMultiWindowAuto create a new Form1201, and the
                ' count-above-one case below does too, so this handler never uses the default
                ' instance.
                If asSetMultiWindowAuto("Form1201", "TRANSFER IN") Then
                    frm = New Form1201
                Else
                    frm = New Form1201
                End If
            Else
                frm = New Form1201
            End If
            frm.BringToFront()
        End If
        Sk_GetMenuRight(mnusetstockinent, frm, 0, 0)
        frm.MdiParent = Me
        TransferInLoad(frm, "")
    End Sub
    Private Sub mnusettret_Click(sender As Object, e As EventArgs) Handles mnusettret.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles(" ", "mnusettret_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim frm As Form
        If UseMultiWindow Then
            Dim res As String = asCheckFormIsOpened("Form1300")
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 0 Then
                frm = New Form1300
            Else
                frm = New Form1300
                If UCase(Form.ActiveForm.Name) <> UCase("Form1300") Then
                    asSetFormActivate("Form1300")
                Else
                    Dim msg As String = ""
                    If Val(Strarr(0)) > 27 Then
                        msg = "Total No of Return To Supplier Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(Strarr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        msg = "Total No of Return To Supplier Form found opened: " & Strarr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(Strarr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    If MsgBox(msg, vbYesNo + vbInformation + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form1300
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            Dim res As String = asCheckFormIsOpened("Form1300")
            Dim Strarr() As String = Strings.Split(res, "|PMS|")
            If Val(Strarr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form1300") Then
                    asSetFormActivate("Form1300")
                Else
                    If asSetMultiWindowAuto("Form1300", "RETURN TO SUPPLIER") Then
                        frm = New Form1300
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(Strarr(0)) = 0 Then
                ' As with Transfer In, every outcome for a count of 0 or above 1 yields a new
                ' Form1300, which DebitLoad then receives.
                If asSetMultiWindowAuto("Form1300", "RETURN TO SUPPLIER") Then
                    frm = New Form1300
                Else
                    frm = New Form1300
                End If
            Else
                frm = New Form1300
            End If
            frm.BringToFront()
        End If
        Sk_GetMenuRight(mnusettret, frm, 0, 0)
        frm.MdiParent = Me
        DebitLoad(frm, "")
    End Sub
    Sub mnumonvocmain_Click(sender As Object, e As EventArgs) Handles mnuvocmainent.Click
        On Error Resume Next
        ' Uses the default instance of Form7JK; jkShowVoucherEntry receives the shared connection
        ' G_Con, the logged-in operator and this window.
        Form7JK.BringToFront()
        Sk_GetMenuRight(mnuvocmainent, Form7JK, 0, 0)
        jkShowVoucherEntry(G_Con, LoginOperator, Me, "")
    End Sub
    Sub mnuaccjouent_Click(sender As Object, e As EventArgs) Handles mnuaccjouent.Click
        On Error Resume Next
        Form888.BringToFront()
        ' Menu888 is set to 8011 and the date box filled with today's date in dd/MM/yyyy form
        ' before JournalLoad runs, so the load sees both values.
        Menu888 = 8011
        Form888.Text2.Text = VB6.Format(Today, "dd/MM/yyyy")
        JournalLoad(0, Nothing, "", mnuaccjouent)
    End Sub
    Public WithEvents mnuutlrptanamanagement As System.Windows.Forms.ToolStripMenuItem
    Private Sub mnuutlrptanamanagement_Click(sender As Object, e As EventArgs) Handles mnuutlrptanamanagement.Click
        On Error Resume Next
        ' If the rights check returns False the form is closed and nothing is shown; otherwise
        ' Frame2 and Combo1 are hidden before it is shown as an MDI child.
        If JK_DiableReportMenuRights(mnuutlrptanamanagement, Form111New, mnuutlrptanamanagement) = False Then
            Form111New.Close()
            Exit Sub
        End If
        Form111New.MdiParent = Me
        Form111New.Frame2.Visible = False
        Form111New.Combo1.Visible = False
        Form111New.Show()
        Form111New.BringToFront()
    End Sub
    Private Sub _mnuAwacsEmilan_1_Click(sender As Object, e As EventArgs) Handles _mnuAwacsEmilan_1.Click
        On Error Resume Next
        ' Starts PmsPatch.exe from the startup folder with D_pwd as its command-line argument,
        ' minimized with focus; Shell returns without waiting for it to finish.
        Call Shell(Application.StartupPath & "\PmsPatch.exe " & D_pwd, AppWinStyle.MinimizedFocus)
    End Sub
    Private Sub mnuutlrptanalrdispatch_Click(sender As Object, e As EventArgs) Handles mnuutlrptanalrdispatch.Click
        On Error Resume Next
        ' Menu33111 is still set to 101, but the handler opens no form and only points the user to
        ' Sale->Lorry Entry.
        Menu33111 = 101
        MsgBox("This Option Moved To Sale->Lorry Entry" & vbCrLf & "Please Make Entry from Sale->Lorry Entry", vbInformation, "PMS Information")
    End Sub
    ''' <summary>
    ''' Resets the form to normal window state, then walks four levels of nested controls and gives
    ''' each Panel or GroupBox one fixed back color; containers nested deeper keep their color.
    ''' </summary>
    Private Sub JK_FormStaticColor(ByRef frm As Form)
        frm.WindowState = FormWindowState.Normal
        For Each ctl1 As Control In frm.Controls
            For Each ctl2 As Control In ctl1.Controls
                For Each ctl3 As Control In ctl2.Controls
                    For Each ctl4 As Control In ctl3.Controls
                        If TypeOf ctl4 Is Panel Or TypeOf ctl4 Is GroupBox Then
                            ' FromHtml hands a string that is neither an HTML color name nor a "#"
                            ' code to the color converter, which reads "255, 224, 192" as red,
                            ' green and blue values.
                            ctl4.BackColor = System.Drawing.ColorTranslator.FromHtml("255, 224, 192")
                        End If
                    Next
                    If TypeOf ctl3 Is Panel Or TypeOf ctl3 Is GroupBox Then
                        ctl3.BackColor = System.Drawing.ColorTranslator.FromHtml("255, 224, 192")
                    End If
                Next
                If TypeOf ctl2 Is Panel Or TypeOf ctl2 Is GroupBox Then
                    ctl2.BackColor = System.Drawing.ColorTranslator.FromHtml("255, 224, 192")
                End If
            Next
            If TypeOf ctl1 Is Panel Or TypeOf ctl1 Is GroupBox Then
                ctl1.BackColor = System.Drawing.ColorTranslator.FromHtml("255, 224, 192")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns an 18-slot array (indexes 0 to 17): slots 0 to 6 come from the first Company row, 7
    ''' to 9 from the arguments and login, 10 to 15 from the connection, machine and application, 16
    ''' is empty and 17 stays Nothing.
    ''' </summary>
    Private Function GatherInformation(regno As String, guid As String, Exeversion As String) As String()

        On Error Resume Next
        Dim filedata(17) As String
        Dim obj As New PmsGuidSourceNet4.Encrypt
        Dim countc As Integer = 0
        Dim rs As New ADODB.Recordset
        ' A static cursor makes RecordCount return the actual row count; with no rows, slots 0 to
        ' 6 stay Nothing and the rest are still filled.
        rs.Open("select * from Company", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        countc = rs.RecordCount
        If countc > 0 Then
            rs.MoveFirst()
            filedata.SetValue(rs.Fields("shortname").Value, 0)
            ' The two address lines are joined with a comma, so an empty second line still leaves
            ' a trailing comma.
            filedata.SetValue(rs.Fields("address1").Value & "," & rs.Fields("address2").Value, 1)
            filedata.SetValue(rs.Fields("city").Value, 2)
            filedata.SetValue(rs.Fields("state").Value, 3)
            filedata.SetValue(rs.Fields("phone1").Value, 4)
            filedata.SetValue(rs.Fields("email").Value, 5)
            ' rdlog is decrypted only when it is not null; a null column puts an empty string in
            ' slot 6.
            If IsDBNull(rs.Fields("rdlog").Value) = False Then
                filedata.SetValue(obj.decryption(CStr(rs.Fields("rdlog").Value)), 6)
            Else
                filedata.SetValue("", 6)
            End If
        End If
        rs.Close()
        filedata.SetValue(regno, 7)
        filedata.SetValue(guid, 8)
        filedata.SetValue(LoginOperator, 9)
        ' Keeps the text after the last backslash of connection property 7, so a value A\B\C gives
        ' C; with no backslash LastIndexOf returns -1, the start becomes 0 and the whole value is
        ' kept.
        filedata.SetValue(G_Con.Properties(7).Value.ToString.Substring(G_Con.Properties(7).Value.ToString.LastIndexOf("\") + 1, G_Con.Properties(7).Value.ToString.Length - (G_Con.Properties(7).Value.ToString.LastIndexOf("\") + 1)), 10)
        filedata.SetValue(My.Computer.Name, 11)
        ' A machine reporting no system battery is recorded as Desktop; every other charge status,
        ' including Unknown, is recorded as Laptop.
        If SystemInformation.PowerStatus.BatteryChargeStatus = BatteryChargeStatus.NoSystemBattery Then
            filedata.SetValue("Desktop", 12)
        Else
            filedata.SetValue("Laptop", 12)
        End If
        filedata.SetValue(My.Computer.Info.OSFullName, 13)
        filedata.SetValue(My.Application.Info.DirectoryPath, 14)
        filedata.SetValue(Exeversion, 15)
        filedata.SetValue("", 16)
        Return filedata
    End Function
    ''' <summary>
    ''' Walks every MenuStrip on this form and sets Enabled and Visible to True on the bar items and
    ''' up to six drop-down levels below them; items nested deeper are left unchanged.
    ''' </summary>
    Public Function JKRefreshMenu()
        On Error Resume Next
        For Each ctl1 As Control In Me.Controls
            If TypeOf ctl1 Is MenuStrip Then
                Dim mstrip As MenuStrip = ctl1
                For Each objMenuBarItem As ToolStripMenuItem In mstrip.Items
                    With objMenuBarItem
                        .Enabled = True
                        .Visible = True
                    End With
                    For Each itm1 As Object In objMenuBarItem.DropDownItems
                        ' Entries that are not ToolStripMenuItem, such as separators, raise an
                        ' error on the cast or the late-bound DropDownItems call, and On Error
                        ' Resume Next moves past it so the walk continues.
                        With CType(itm1, ToolStripMenuItem)
                            .Enabled = True
                            .Visible = True
                        End With
                        For Each itm2 As Object In itm1.DropDownItems
                            With CType(itm2, ToolStripMenuItem)
                                .Enabled = True
                                .Visible = True
                            End With
                            For Each itm3 As Object In itm2.DropDownItems
                                With CType(itm3, ToolStripMenuItem)
                                    .Enabled = True
                                    .Visible = True
                                End With
                                For Each itm4 As Object In itm3.DropDownItems
                                    With CType(itm4, ToolStripMenuItem)
                                        .Enabled = True
                                        .Visible = True
                                    End With
                                    For Each itm5 As Object In itm4.DropDownItems
                                        With CType(itm5, ToolStripMenuItem)
                                            .Enabled = True
                                            .Visible = True
                                        End With
                                        For Each itm6 As Object In itm5.DropDownItems
                                            With CType(itm6, ToolStripMenuItem)
                                                .Enabled = True
                                                .Visible = True
                                            End With
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            End If
        Next
    End Function
End Class
