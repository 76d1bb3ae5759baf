' Decides at startup whether the program's licence is active, in its warning or grace window, or
' expired, and shows the result on the control-panel form Sk_FrmCpanel. A registered install takes
' its expiry date from the local licence, or from an online check when that is blank, and turns
' the day count into a banner. A demo install takes a start date from the company table or
' parameter2, and uses days elapsed against 75- and 90-day limits. Both paths set the shared flags
' pmsLicenseExpired, the pmsLock*Entry_Reg locks and LastServerDetectDays, and may call
' pmsCheckGraceRegistrationPeriodFromParameter. Every step is logged through
' LogLicenseValidationMessage.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices
Imports ADODB
Imports ADOX
Imports MSHierarchicalFlexGridLib
Imports System.Threading
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.Common
Imports Microsoft.VisualBasic.FileIO
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.office.Interop.Access
Imports System.Threading.Thread
Imports System.ServiceProcess
Imports System.Net.Mail
Imports System.Security.Permissions
Imports PMSWNET.PmsMdiMain
Imports PDTSMGOLTang
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form


    Private Sub pmsValidationOfLicense()
        ' Any runtime error jumps to Catch_Err. It is logged there, and Resume Next continues with
        ' the following statement, so one failed query or control access does not end the
        ' validation.
        On Error GoTo Catch_Err
Try_Block:
        ' Reset first so that a value left by an earlier call cannot carry over when no branch
        ' below sets the flag.
        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
        Dim resolvedValidUpTo As Date = Nothing
        Dim dayDifference As Long

        Dim checkCode As String = String.Empty
        Dim rsChk As ADODB.Recordset = New ADODB.Recordset
        Dim rsLcount As ADODB.Recordset = New ADODB.Recordset
        Dim Licence_value As String = String.Empty
        Dim iEncrypt As PmsGuidSourceNet4.Encrypt = New PmsGuidSourceNet4.Encrypt()
        Dim licString As String = String.Empty
        Dim demoLastSaleDate As Date
        Dim daysSalesGraceExtender As Long
        Dim dayDifferenceMax90 As Long


        LogLicenseValidationMessage("Start validation. RegistrationNo='" & asMdlXML.RegistrationNo & "'.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
        ' Every banner element is hidden up front, and each branch then makes visible only what it
        ' needs.
        Sk_FrmCpanel.lblRegister.Visible = False
        Sk_FrmCpanel.Shape2(0).Visible = False
        Sk_FrmCpanel.Shape2(1).Visible = False
        Sk_FrmCpanel.lblRemainingDays(0).Visible = False

        'RegistrationNo is present
        If asMdlXML.RegistrationNo.Trim <> "" Then
            LogLicenseValidationMessage("Registered branch started.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)

            ' A blank local till-valid date triggers the online fallback below; any other value
            ' goes straight to parsing.
            Dim licenseTillValidRaw = Trim(pmslic.getTillValid)
            LogLicenseValidationMessage("getTillValid returned '" & licenseTillValidRaw & "'.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)

            If String.IsNullOrEmpty(licenseTillValidRaw) Then
                Dim fallbackOnlineGuid As String = String.Empty
                Dim fallbackDecryption As New PmsGuidSourceNet4.Encrypt
                LogLicenseValidationMessage("getTillValid blank. Running JK_LicenceVerify fallback.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                ' Only the returned status and the content of fallbackOnlineGuid after the call
                ' are used below.
                Dim onlineCheckStatus = pmslic.JK_LicenceVerify(fallbackOnlineGuid, asMdlXML.RegistrationNo, True, "", "", G_Con)
                LogLicenseValidationMessage("JK_LicenceVerify returned status=" & onlineCheckStatus & ", onlineGuidLength=" & Len(fallbackOnlineGuid) & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)

                ' The reply is used only for status 1 or 2 with a non-blank GUID. After decryption
                ' it is split on "::", and the fourth field (index 3) is taken as the till-valid
                ' date. UBound >= 3 ensures that field exists.
                If (onlineCheckStatus = 1 OrElse onlineCheckStatus = 2) AndAlso fallbackOnlineGuid.Trim <> "" Then
                    fallbackOnlineGuid = fallbackDecryption.decryption(fallbackOnlineGuid)
                    Dim fallbackLicenseParts = Split(fallbackOnlineGuid, "::")
                    If UBound(fallbackLicenseParts) >= 3 Then
                        licenseTillValidRaw = Trim(fallbackLicenseParts(3))
                        LogLicenseValidationMessage("Fallback online GUID resolved till-valid='" & licenseTillValidRaw & "'.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                    End If
                End If
            End If

            If String.IsNullOrEmpty(licenseTillValidRaw) Then
                'Hard-expire only when a valid "till date" is not available through local or online license validation.
                resolvedValidUpTo = Now.AddYears(-2)
                LogLicenseValidationMessage("Till-valid still blank. Forced expiry fallback applied.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            ElseIf Not LicenseDateParser.TryParseLicenseDateValue(licenseTillValidRaw, resolvedValidUpTo) Then
                resolvedValidUpTo = Now.AddYears(-2)
                LogLicenseValidationMessage("Till-valid parse failed for '" & licenseTillValidRaw & "'. Forced expiry fallback applied.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            Else
                LogLicenseValidationMessage("Till-valid parsed successfully from '" & licenseTillValidRaw & "' to '" & Format(resolvedValidUpTo, "dd/MM/yyyy HH:mm:ss") & "'.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            End If

            ' Positive means days still remaining, zero means expiry today, and negative means
            ' days already past. For example, a date ten days ahead gives 10.
            dayDifference = DateDiff(DateInterval.Day, Now, resolvedValidUpTo)
            LogLicenseValidationMessage("Resolved valid-up-to=" & Format(resolvedValidUpTo, "dd/MM/yyyy") & ", day-diff=" & dayDifference & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)

            If dayDifference > 0 Then
                Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                ' While the licence is still in force, any parameter2 rows whose fieldname1 begins
                ' with REGGRACE (case-insensitive) are deleted.
                checkCode = "delete from parameter2 where UCASE(left(fieldname1,8))='REGGRACE'"

                G_Con.Execute(checkCode)
                LogLicenseValidationMessage("License active. REGGRACE entries cleared.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            End If
            Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " + asMdlXML.RegistrationNo
            Sk_FrmCpanel.lblRegister.Visible = False
            Sk_FrmCpanel.Shape2(0).Visible = False
            Sk_FrmCpanel.Shape2(1).Visible = False
            Sk_FrmCpanel.lblRemainingDays(0).Visible = False
            ' The tag marks the panel as being in registered mode, as opposed to DEMOGRACE in the
            ' demo branch.
            Sk_FrmCpanel.Label18.Tag = "REGGRACE"
            Sk_FrmCpanel.lblRegister.Text = "Renew"
            ' 1 to 60 days remaining. Only 1 to 15 keep the banner shown with a countdown, for
            ' example 10 gives "10 Days remaining to RENEW LICENSE". Values from 16 to 60 hide it
            ' again. Values above 60 match no branch and stay hidden from the reset above.
            If dayDifference >= 1 And dayDifference <= 60 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                LastServerDetectDays = 0
                LastServerDetectDays = CShort(dayDifference)
                Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                LogLicenseValidationMessage("Renew-warning branch selected. day-diff=" & dayDifference & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                If (dayDifference > 0 And dayDifference <= 15) Then
                    Sk_FrmCpanel.lblRemainingDays(0).Text = dayDifference & " Days remaining to RENEW LICENSE"
                Else
                    Sk_FrmCpanel.lblRegister.Visible = False
                    Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                    Sk_FrmCpanel.Shape2(0).Visible = False
                    Sk_FrmCpanel.Shape2(1).Visible = False
                    LastServerDetectDays = 0
                    LastServerDetectDays = CShort(dayDifference)
                End If

            ElseIf dayDifference = 0 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                LastServerDetectDays = 0
                LastServerDetectDays = CShort(dayDifference)
                Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                LogLicenseValidationMessage("License expires today branch selected.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                Sk_FrmCpanel.lblRemainingDays(0).Text = "Your LICENSE will OVER today."
            ElseIf (dayDifference * -1) >= 0 And (dayDifference * -1) < 75 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                LastServerDetectDays = 0
                LastServerDetectDays = CShort(dayDifference)
                If (dayDifference * -1) < 75 Then
                    Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                    LogLicenseValidationMessage("Grace-renew branch selected. expired-days=" & (dayDifference * -1) & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                    ' From 61 to 74 days past, the banner counts down to day 75. For example,
                    ' dayDifference -65 gives 75 + (-65) = 10, shown as "10 day(s) left to RENEW
                    ' (G)". From 1 to 60 days past, it only says the licence is expired.
                    If (dayDifference * -1) > 60 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = 75 + (dayDifference) & " day(s) left to RENEW (G)."
                    Else
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE IS EXPIRED. RENEW IT."
                    End If
                ElseIf (dayDifference * -1) = 75 Then
                    Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                    If (dayDifference * -1) > 60 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period will OVER today (G)."
                    End If
                ElseIf (dayDifference * -1) > 75 Then
                    GoTo Reached_Over_Below_75
                End If
            ElseIf (dayDifference * -1) = 75 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                LastServerDetectDays = 0
                LastServerDetectDays = CShort(dayDifference)
                Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                LogLicenseValidationMessage("Grace limit today branch selected.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE valid till TODAY (G)."
            ElseIf (dayDifference * -1) > 75 Then

' More than 75 days past expiry. LastServerDetectDays here holds 75 plus the days past rather than
' the signed difference. For example, 80 days past stores 155, and the forced two-year expiry
' stores about 805.
Reached_Over_Below_75:

                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.Label18.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                LastServerDetectDays = 0
                LastServerDetectDays = CShort(75 + (dayDifference * -1))
                Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period OVER. RENEW now (G)."
                ' The banner is moved to a fixed position. The second shape sits 75 units right of
                ' the first, the text starts at the second shape, and lblRegister and Label18 are
                ' placed relative to them.
                Sk_FrmCpanel.Shape2(0).Left = 7130
                Sk_FrmCpanel.Shape2(1).Left = Sk_FrmCpanel.Shape2(0).Left + 75
                Sk_FrmCpanel.lblRemainingDays(0).Left = Sk_FrmCpanel.Shape2(1).Left
                Sk_FrmCpanel.lblRegister.Left = Sk_FrmCpanel.Shape2(0).Left + 5950
                Sk_FrmCpanel.Label18.Left = Sk_FrmCpanel.lblRegister.Left - 800
                ' Sale, TOUT and PACK entry are locked, and the licence is flagged expired. This
                ' is the only registered-mode branch that sets the flag to True.
                Sk_Mod_Req_Globalfunction.pmsLockSALEEntry_Reg = 1
                Sk_Mod_Req_Globalfunction.pmsLockTOUTEntry_Reg = 1
                Sk_Mod_Req_Globalfunction.pmsLockPACKEntry_Reg = 1
                Sk_Mod_Req_Globalfunction.pmsLicenseExpired = True
                LogLicenseValidationMessage("Hard-expired branch selected. Sales/TOUT/PACK locks enabled.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            End If

            ' Only a hard-expired registered licence reaches this check. The latest SALE invoice
            ' date is passed to pmsCheckGraceRegistrationPeriodFromParameter.
            If Sk_Mod_Req_Globalfunction.pmsLicenseExpired = True Then
                'Check if grace period has given till 90 days till yesterday. if given then set pmsLicenseExpired as 'false

                checkCode = "SELECT MAX(INVDATE) AS TOT FROM SALE"
                rsLcount.Open(checkCode, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' When the recordset holds no row, demoLastSaleDate keeps its default value.
                If rsLcount.RecordCount > 0 Then
                    demoLastSaleDate = rsLcount.Fields("tot").Value
                End If
                rsLcount.Close()
                LogLicenseValidationMessage("License still expired after main branch. Running grace-parameter check with invoice date '" & Format(demoLastSaleDate, "dd/MM/yyyy") & "'.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                pmsCheckGraceRegistrationPeriodFromParameter(demoLastSaleDate)
            End If
            '============================================ Demo VERSION ============================================
        Else 'DEMO VERSION
            Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
            LogLicenseValidationMessage("Unregistered/demo branch started.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
            ' The tag marks the panel as being in demo mode.
            Sk_FrmCpanel.Label18.Tag = "DEMOGRACE"
            Sk_FrmCpanel.lblLicNo.Text = "License number not found."
            Sk_FrmCpanel.lblRegister.Visible = True

            ' A null rdlog is turned into an empty string by the query, so the length test and
            ' fallback below see "" rather than Null.
            checkCode = "Select iif(rdlog is null,'',rdlog) as vl from company"
            rsChk.Open(checkCode, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rsChk.RecordCount > 0 Then
                ' Values longer than 17 characters are decrypted first. Shorter ones are used as
                ' they are stored.
                If Len(rsChk.Fields("vl").Value) > 17 Then
                    Licence_value = iEncrypt.decryption(rsChk.Fields("vl").Value)
                Else
                    Licence_value = rsChk.Fields("vl").Value
                End If
            End If
            rsChk.Close()

            If Licence_value = "" Then
                ' Fallback source for the demo seed: FiledValue2 of the parameter2 row keyed
                ' GSTACTIVE.
                checkCode = "Select * from parameter2 where ucase(fieldname1)='GSTACTIVE'"
                rsChk.Open(checkCode, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If rsChk.RecordCount > 0 Then
                    Licence_value = rsChk.Fields("FiledValue2").Value
                End If
                rsChk.Close()
            End If
            If Licence_value = "" Then
                LogLicenseValidationMessage("No demo seed value found in company.rdlog or parameter2.GSTACTIVE. Exiting demo branch.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                ' With no seed at all, the method returns without the demo checks, without the
                ' grace-parameter call and without the panel refresh at the end.
                Exit Sub
            End If
            If Licence_value <> "" Then

                licString = Licence_value
                demoLastSaleDate = CDate(Mid(licString, 3, 2) & "/" & Strings.Left(licString, 2) & "/" & Mid(licString, 5, 4))
                ' The seed is read as a fixed-layout date: characters 1-2 are the day, 3-4 the
                ' month and 5-8 the year. DateSerial builds the date from those three numbers.
                demoLastSaleDate = DateSerial(Val(Mid(licString, 5, 4)), Val(Mid(licString, 3, 2)), Val(Strings.Left(licString, 2)))

                daysSalesGraceExtender = 0
                Dim changedDate As Date = Today


                ' Days elapsed since the seed date. The branches below compare this count with 60,
                ' 75 and 90.
                dayDifferenceMax90 = DateDiff(DateInterval.Day, demoLastSaleDate, Now)
                daysSalesGraceExtender = dayDifferenceMax90
                LogLicenseValidationMessage("Demo seed '" & licString & "' resolved to date " & Format(demoLastSaleDate, "dd/MM/yyyy") & ", day-diff=" & daysSalesGraceExtender & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)

                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.Label18.Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True

                Sk_FrmCpanel.lblRemainingDays(0).Text = ""
                ' A seed dated today or in the future (count 0 or less) hides the whole banner.
                If daysSalesGraceExtender > 0 Then
                    ' Days 60 to 74 show a countdown to day 75. For example, 62 gives "13 Days
                    ' remaining to REGISTER", and 74 gives the singular "1 Day".
                    If 60 <= daysSalesGraceExtender And daysSalesGraceExtender < 75 Then
                        LastServerDetectDays = 0
                        LastServerDetectDays = daysSalesGraceExtender
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                        LogLicenseValidationMessage("Demo register-warning branch selected. day-diff=" & daysSalesGraceExtender & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                        Sk_FrmCpanel.lblRemainingDays(0).Text = 75 - daysSalesGraceExtender & IIf((75 - daysSalesGraceExtender) = 1, " Day", " Days") & " remaining to REGISTER"

                        '----------------------------------------------OVER-----------------------------------------------------------------------
                    ElseIf daysSalesGraceExtender = 75 Then
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                        LogLicenseValidationMessage("Demo over-today branch selected.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY"
                    ElseIf daysSalesGraceExtender > 90 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "HEAD/BRANCH IS NOT REGISTERED."
                        Sk_Mod_Req_Globalfunction.pmsLockSALEEntry_Reg = 1
                        Sk_Mod_Req_Globalfunction.pmsLockTOUTEntry_Reg = 1
                        Sk_Mod_Req_Globalfunction.pmsLockPACKEntry_Reg = 1
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = True
                        LastServerDetectDays = CShort(daysSalesGraceExtender)
                        LogLicenseValidationMessage("Demo hard-lock branch selected. day-diff=" & daysSalesGraceExtender & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                        '----------------------------------------------GRACE-----------------------------------------------------------------------
                    ElseIf daysSalesGraceExtender > 75 And daysSalesGraceExtender < 90 Then
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                        LogLicenseValidationMessage("Demo grace branch selected. day-diff=" & daysSalesGraceExtender & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                        Sk_FrmCpanel.lblRemainingDays(0).Text = 90 - daysSalesGraceExtender & IIf((90 - daysSalesGraceExtender) = 1, " Day", " Days") & " left to REGISTER HEAD/BRANCH (G)"
                    ElseIf daysSalesGraceExtender = 90 Then
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                        LogLicenseValidationMessage("Demo grace limit today branch selected.", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY (G)"
                    Else
                        ' Days 1 to 59 fall here. The demo is still in its free period, so the
                        ' banner is hidden.
                        Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                        Sk_FrmCpanel.Label18.Visible = False
                        Sk_FrmCpanel.lblRegister.Visible = False
                        Sk_FrmCpanel.Shape2(0).Visible = False
                        Sk_FrmCpanel.Shape2(1).Visible = False
                        Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                    End If
                Else
                    Sk_Mod_Req_Globalfunction.pmsLicenseExpired = False
                    Sk_FrmCpanel.Label18.Visible = False
                    Sk_FrmCpanel.lblRegister.Visible = False
                    Sk_FrmCpanel.Shape2(0).Visible = False
                    Sk_FrmCpanel.Shape2(1).Visible = False
                    Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                End If

                ' Unlike the registered path, the demo path always runs the grace-parameter check
                ' once a seed exists, and passes the current time instead of an invoice date.
                pmsCheckGraceRegistrationPeriodFromParameter(Now())


            End If
        End If
        ' The panel is repainted and pending window messages are processed, so the new banner
        ' appears at once even while startup continues.
        Sk_FrmCpanel.Update()
        Application.DoEvents()
        LogLicenseValidationMessage("Validation complete. pmsLicenseExpired=" & pmsLicenseExpired & ", LastServerDetectDays=" & CInt(LastServerDetectDays) & ".", "pmsValidationOfLicense", "PmsMdiMain.vb", False)
        ' Leaves before the handler label, so a normal run does not fall into the error code.
        Exit Sub

Catch_Err:
        ' The final True argument sets this log entry apart from the ordinary progress messages
        ' above, which pass False.
        LogLicenseValidationMessage("VB runtime error " & Err.Number & " in licence validation: " & Err.Description, "pmsValidationOfLicense", "PmsMdiMain.vb", True)
        Resume Next
    End Sub

End Class
