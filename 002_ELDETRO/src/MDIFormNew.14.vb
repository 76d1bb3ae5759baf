' Extends the MDI main window with a licence grace-period check and the menu handlers that open
' sale, quick sale, packing slip and purchase entry windows and the purchase barcode label print.
' The grace check reads up to four dated slots from the parameter2 table through the shared
' pms.G_Con connection. It then sets the shared pmsLicenseExpired flag and the visibility of
' Label18 on Sk_FrmCpanel, whose Tag also supplies the slot key prefix. The entry handlers share
' one pattern: log the menu use, ask asCheckFormIsOpened how many instances are open, create,
' reuse or activate a window, apply rights from the clicked menu item through Sk_GetMenuRight,
' then show or load it. Multi-window mode lets the user keep adding instances after a Yes/No
' prompt, while single-window mode leaves that choice to asSetMultiWindowAuto.
Option Explicit On
Imports System.Runtime.CompilerServices
Imports System.Text
Imports PmsGuidSourceNet4
Imports PmsUserRightsNet4
Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles mnupurent.Click clause on mnupurent_Click can bind
    ''' to this item.
    ''' </summary>
    Public WithEvents mnupurent As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Runs only while pmsLicenseExpired is True, and can clear that flag if a stored grace date is
    ''' recent enough. Slot keys are Label18.Tag followed by 1 to 4. Each slot's value is read as a
    ''' DDMMYYYY date, and the licence becomes active at the first slot whose date is no more than
    ''' 15 days before kInvDate. A missing row, an empty value or an unreadable date stops the check
    ''' and leaves the licence expired.
    ''' </summary>
    Public Sub pmsCheckGraceRegistrationPeriodFromParameter(ByRef kInvDate As Date)
        On Error GoTo Err_

        Dim kMainSTR, kSQLSTR, kFlag1STR As String
        Dim parameterCounter, myTicks As Short
        Dim pmsTmpRS1 As New ADODB.Recordset
        Dim enct As New Encrypt
        ' Nothing to do when the licence is not expired, so an active licence never touches the
        ' parameter table.
        If pmsLicenseExpired = False Then
            Exit Sub
        End If

        LogLicenseValidationMessage("Grace parameter check started with invoice date " & Format(kInvDate, "dd/MM/yyyy") & ".", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)
        ' Allowed window in days. A slot passes when the day difference is 15 or less, for example
        ' a stored date of 01/03/2024 and an invoice date of 10/03/2024 give 9 and pass.
        myTicks = 15
        parameterCounter = 1
        ' Str puts a leading space in front of positive numbers, so the trims are needed to build
        ' keys such as Tag & "1" rather than Tag & " 1".
        kMainSTR = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(parameterCounter)))
        Do While parameterCounter <= 4
            ' Single quotes in the key are doubled so the key stays a valid SQL string literal.
            kSQLSTR = "Select * from parameter2 where ucase(fieldname1)='" & Replace(kMainSTR, "'", "''") & "'"
            ' The same Recordset object is reused for every slot, so each path that leaves or
            ' repeats the loop closes it first, because ADO will not open a Recordset that is
            ' already open.
            pmsTmpRS1.Open(kSQLSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            kFlag1STR = ""
            If pmsTmpRS1.RecordCount > 0 Then
                kFlag1STR = pmsTmpRS1.Fields("filedvalue2").Value

                LogLicenseValidationMessage("Grace parameter '" & kMainSTR & "' returned '" & kFlag1STR & "'.", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)

                If kFlag1STR <> "" Then
                    ' Values longer than 17 characters are treated as encrypted and passed through
                    ' Encrypt.decryption before the date is parsed. Shorter values are parsed as
                    ' they are.
                    If Len(kFlag1STR) > 17 Then
                        kFlag1STR = enct.decryption(kFlag1STR)

                        LogLicenseValidationMessage("Grace parameter '" & kMainSTR & "' decrypted to '" & kFlag1STR & "'.", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)

                    End If
                    ' The first eight characters are taken as day (1-2), month (3-4) and year
                    ' (5-8), so "15032024" becomes "15/03/2024".
                    Dim kDateSTR As Date = Microsoft.VisualBasic.Left(kFlag1STR, 2) & "/" & Mid(kFlag1STR, 3, 2) & "/" & Mid(kFlag1STR, 5, 4)
                    If IsDate(kDateSTR) Then
                        Dim kDIFFshort As Short
                        ' Positive when the stored date is before the invoice date. A stored date
                        ' after the invoice date gives a negative value, which always passes the
                        ' 15-day test.
                        kDIFFshort = DateDiff(DateInterval.Day, kDateSTR, kInvDate)


                        LogLicenseValidationMessage("Grace parameter '" & kMainSTR & "' gives day-diff=" & kDIFFshort & ".", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)

                        ' Too old for this slot: show Label18 and move on to the next slot key.
                        If kDIFFshort > myTicks Then
                            pmsTmpRS1.Close()
                            Sk_FrmCpanel.Label18.Visible = True
                            myTicks = 15
                            parameterCounter += 1
                            ' After the fourth slot fails, the counter reaches 5. The label is
                            ' hidden again and the licence stays expired.
                            If parameterCounter = 5 Then
                                Sk_FrmCpanel.Label18.Visible = False
                                pmsLicenseExpired = True
                                kMainSTR = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(parameterCounter)))


                                LogLicenseValidationMessage("All grace parameter slots exhausted. Licence remains expired.", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)

                                Exit Sub
                            Else
                                kMainSTR = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(parameterCounter)))
                            End If
                        Else
                            ' A slot within the window ends the search, and the code after the
                            ' loop marks the licence active.
                            Exit Do
                        End If
                    Else
                        pmsTmpRS1.Close()
                        Exit Sub
                    End If
                Else
                    pmsTmpRS1.Close()
                    Exit Sub
                End If
            Else
                pmsTmpRS1.Close()
                Exit Sub
            End If
        Loop
        Sk_FrmCpanel.Label18.Visible = False
        pmsLicenseExpired = False

        ' A counter of 4 or less means the loop stopped on a passing slot, whose Recordset is
        ' still open and is closed here.
        If parameterCounter <= 4 Then
            LogLicenseValidationMessage("Grace parameter '" & kMainSTR & "' allowed access. Licence marked active.", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)

            pmsTmpRS1.Close()
        Else
            LogLicenseValidationMessage("Grace parameter loop completed without expiry. Licence marked active.", "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", False)
        End If
        Exit Sub
Err_:

        ' The error is logged with the error flag set. Resume Next then continues at the statement
        ' after the failing one, so a failed query or conversion does not abort the check.
        LogLicenseValidationMessage("VB runtime error " & Err.Number & " in grace validation: " & Err.Description, "pmsCheckGraceRegistrationPeriodFromParameter", "PmsMdiMainNew.vb", True)

        Resume Next
    End Sub

#Region "Sales Entry"
    ''' <summary>
    ''' Opens or focuses the sale (distribution) entry window. kDispSTR collects numbered timestamp
    ''' checkpoints as execution passes each branch. kkk is typed Object, so lblDrillDown and
    ''' Form3_Shown are resolved at run time. Any error skips only the failing statement because of
    ''' Resume Next.
    ''' </summary>
    Public Sub mnusaleent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusaleent.Click
        On Error GoTo Err_
        Dim kkk As Object
        Dim kSaleBillTypeSTR As String
        Dim kMultiCorrect As Boolean
        Dim kTextSTR2 As String
        Dim kDispSTR As System.Text.StringBuilder = New System.Text.StringBuilder

        kSaleBillTypeSTR = ": " & Format(Now, "ddMMyy hh:mm:ss tt")

        kDispSTR.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        JK_ModUserRightGlobalfunction.pmsRmapp.jkWriteRmwFiles("Sale Entry", "mnusaleent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        kDispSTR.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        asCreateFileForRecentUsedMenu("Sale Entry", "mnusaleent_Click", "MDI", 1)
        kDispSTR.Append("3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' Sets the shared Menu3 value to 201 before the form is created or reused.
        Menu3 = 201
        If UseMultiWindow = True Then
            kDispSTR.Append("4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Dim retStr As String = asCheckFormIsOpened("Form3")
            kDispSTR.Append("5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' asCheckFormIsOpened returns the open-instance count, then "|PMS|", then a list of
            ' instances separated by "/PMS/". That separator becomes line breaks in the prompt.
            Dim retArr() As String = Split(retStr, "|PMS|")
            If Val(retArr(0)) = 0 Then
                kkk = New Form3()
                kDispSTR.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Else
                kDispSTR.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                ' If another window is active, the existing instance is brought forward instead of
                ' prompting for a new one.
                If UCase(Me.ActiveMdiChild.Name) <> UCase("FORM3") Then
                    kDispSTR.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    asSetFormActivate("Form3")
                    kDispSTR.Append("9: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    kDispSTR.Append("10: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    ' Above 27 open instances the prompt adds how many are not listed, for example
                    ' 30 open gives "3 window more".
                    If Val(retArr(0)) > 27 Then
                        kTextSTR2 = "Total No of Ditribution Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(retArr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        kTextSTR2 = "Total No of Ditribution Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If

                    kDispSTR.Append("11: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    ' DefaultButton2 makes No the default, so pressing Enter keeps the current
                    ' windows.
                    If MsgBox(kTextSTR2, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        kkk = New Form3
                    Else
                        kDispSTR.Append("12: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        Exit Sub
                    End If
                    kDispSTR.Append("13: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            End If
        Else
            kDispSTR.Append("14: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Dim retStr As String = asCheckFormIsOpened("Form3")
            kDispSTR.Append("15: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Dim retArr() As String = Split(retStr, "|PMS|")
            kDispSTR.Append("16: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' Single-window mode with exactly one instance: activating it sets kMultiCorrect,
            ' which later skips the show step, or, if it is already active, asSetMultiWindowAuto
            ' decides whether a second one is allowed.
            If Val(retArr(0)) = 1 Then
                kDispSTR.Append("17: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                If UCase(Me.ActiveMdiChild.Name) <> UCase("FORM3") Then
                    kDispSTR.Append("18: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetFormActivate("Form3") = True Then
                        kMultiCorrect = True
                    End If
                    kDispSTR.Append("19: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    kDispSTR.Append("20: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetMultiWindowAuto("Form3", "DISTRIBUTION") Then
                        kkk = New Form3
                    Else
                        kDispSTR.Append("21: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        Exit Sub
                    End If
                    kDispSTR.Append("22: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            Else
                kDispSTR.Append("23: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                ' With none open, a refused extra instance falls back to the default Form3
                ' instance. With more than one open, the default instance is used directly.
                If Val(retArr(0)) = 0 Then
                    kDispSTR.Append("24: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetMultiWindowAuto("Form3", "DITRIBUTION") Then
                        kDispSTR.Append("25: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        kkk = New Form3
                    Else
                        kDispSTR.Append("26: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        kkk = Form3
                    End If
                    kDispSTR.Append("27: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    kDispSTR.Append("28: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    kkk = Form3
                    kDispSTR.Append("29: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            End If
        End If

        kDispSTR.Append("30: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' Rights are applied to the chosen window before it is shown.
        Sk_GetMenuRight(Me.mnusaleent, kkk, 0, 0)
        kDispSTR.Append("31: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' Skipped when an existing single instance was only activated, so that window is not shown
        ' or reset a second time.
        If kMultiCorrect = False Then
            kkk.lblDrillDown.Text = ""
            kkk.Show()
            kkk.Form3_Shown()
        End If


        kDispSTR.Append("32: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Exit Sub
Err_:
        Resume Next
    End Sub

    ''' <summary>
    ''' Each click opens a fresh pmsFrmSale. Setting Owner keeps it above the MDI window and lets it
    ''' minimize and close with it.
    ''' </summary>
    Private Sub mnuQuickSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuickSale.Click
        On Error Resume Next
        Dim kfrm As New pmsFrmSale()
        kfrm.Owner = Me
        kfrm.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Same open-or-activate flow as the sale entry, for the packing slip window, but it tests
    ''' Form.ActiveForm rather than the active MDI child. The result is placed at the top-left
    ''' corner and handed to DistributionLoad_SP instead of being shown here.
    ''' </summary>
    Private Sub mnusalepacking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusalepackingent.Click
        On Error Resume Next
        Dim kkk As Form
        Dim kTextSTR2 As String
        JK_ModUserRightGlobalfunction.pmsRmapp.jkWriteRmwFiles("Pack/Chalan Entry", "mnusalepackingent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Pack/Chalan Entry", "mnusalepackingent_Click", "MDI", 1)
        ' Sets the shared Menu301 value to 201 before the form is created or reused.
        Menu301 = 201
        If UseMultiWindow = True Then
            Dim retStr As String = asCheckFormIsOpened("Form333")
            Dim retArr() As String = Split(retStr, "|PMS|")
            If Val(retArr(0)) = 0 Then
                kkk = New Form333()
            Else
                kkk = New Form333
                If UCase(Form.ActiveForm.Name) <> UCase("Form333") Then
                    asSetFormActivate("Form333")
                Else
                    ' Same over-27 overflow text as the sale prompt, for example 28 open gives "1
                    ' window more".
                    If Val(retArr(0)) > 27 Then
                        kTextSTR2 = "Total No of PACKING SLIP Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(retArr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        kTextSTR2 = "Total No of PACKING SLIP Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    If MsgBox(kTextSTR2, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        kkk = New Form333
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            Dim retStr As String = asCheckFormIsOpened("Form333")
            Dim retArr() As String = Split(retStr, "|PMS|")
            If Val(retArr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form333") Then
                    asSetFormActivate("Form333")
                Else
                    If asSetMultiWindowAuto("Form333", "PACKING SLIP") Then
                        kkk = New Form333
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(retArr(0)) = 0 Then
                    If asSetMultiWindowAuto("Form333", "PACKING SLIP") Then
                        kkk = New Form333
                    Else
                        kkk = Form333
                    End If
                Else
                    kkk = Form333
                End If
            End If
            ' In single-window mode the chosen window is raised above the other children before
            ' rights are applied.
            kkk.BringToFront()
        End If
        Sk_GetMenuRight(Me.mnusalepackingent, kkk, 0, 0)
        kkk.Top = 0
        kkk.Left = 0
        DistributionLoad_SP(kkk)
    End Sub

    ''' <summary>
    ''' Same open-or-activate flow for the purchase window. The result is attached to this MDI
    ''' parent and passed to PurchaseLoad with empty or Nothing arguments.
    ''' </summary>
    Public Sub mnupurent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupurent.Click
        On Error Resume Next
        Dim kkk As Form
        JK_ModUserRightGlobalfunction.pmsRmapp.jkWriteRmwFiles("Purchase Entry", "mnupurent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Purchase Entry", "mnupurent_Click", "MDI", 1)
        If UseMultiWindow = True Then
            Dim retStr As String = asCheckFormIsOpened("Form2")
            Dim retArr() As String = Split(retStr, "|PMS|")
            If Val(retArr(0)) = 0 Then
                kkk = New Form2()
            Else
                kkk = New Form2()
                If UCase(Form.ActiveForm.Name) <> UCase("Form2") Then
                    asSetFormActivate("Form2")
                Else
                    Dim kTextSTR2 As String
                    If Val(retArr(0)) > 27 Then
                        kTextSTR2 = "Total No of Purchase Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(retArr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        kTextSTR2 = "Total No of Purchase Form found opened: " & retArr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(retArr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' No is the default button, and answering No leaves without changing any
                    ' window.
                    If MsgBox(kTextSTR2, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS Multi Window") = MsgBoxResult.Yes Then
                        kkk = New Form2
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Else
            Dim retStr As String = asCheckFormIsOpened("Form2")
            Dim retArr() As String = Split(retStr, "|PMS|")
            If Val(retArr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form2") Then
                    asSetFormActivate("Form2")
                Else
                    If pms.asSetMultiWindowAuto("Form2", "PURCHASE") Then
                        kkk = New Form2
                    Else
                        Exit Sub
                    End If
                End If
            Else
                If Val(retArr(0)) = 0 Then
                    If pms.asSetMultiWindowAuto("Form2", "PURCHASE") Then
                        kkk = New Form2
                    Else
                        kkk = New Form2
                    End If
                Else
                    kkk = New Form2
                End If
            End If
            kkk.BringToFront()
        End If
        ' Rights come from the mnupurent menu item that this handler serves.
        Sk_GetMenuRight(Me.mnupurent, kkk, 0, 0)
        ' Making the form an MDI child keeps it inside this main window.
        kkk.MdiParent = Me
        PurchaseLoad(kkk, Nothing, "", Nothing)
    End Sub

    ''' <summary>
    ''' Asks through a two-option popup whether to use the old or new barcode label style for
    ''' purchase labels.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupurprintlabel.Click
        On Error Resume Next
        Dim kk As Integer
        kk = AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "BarCode", "BarCode Style", "&Old", "&New", False, False, 0, True, 0)
        ' A return of 1 picks the old style (RG_PurchasePrintLebel) and 2 the new style
        ' (BarCodePurchasePrintLebel). Any other return, such as closing the popup, prints
        ' nothing. Both choices set Menu2 to 105 first.
        If kk = 1 Then
            Menu2 = 105
            RG_PurchasePrintLebel()
        ElseIf kk = 2 Then
            Menu2 = 105
            BarCodePurchasePrintLebel()
        End If
    End Sub

End Class
