' Decides at startup whether the installed copy may keep working, from either a registered
' licence's expiry date or, with no registration number, a demo start date stored in the database.
' The method sets the shared flags pmsLicenseExpired, LastServerDetectDays and the three
' pmsLock*_Reg entry locks. When the legacy grid control is available, it also updates the warning
' labels and shapes on Sk_FrmCpanel. When the licence or demo is still expired, it hands a
' reference date to pmsCheckGraceRegistrationPeriodFromParameter. Every step is logged through
' LogLicenseValidationMessage.
Imports ADODB
Imports pmsCommonNetV2
Imports PmsGuidSourceNet4
Imports System.Globalization
Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any runtime error is logged by ERR1 and execution resumes at the next statement, so a failed
    ''' query or conversion never aborts validation; it only leaves the affected variables at their
    ''' defaults.
    ''' </summary>
    Private Sub pmsValidationOfLicense()
        On Error GoTo ERR1
        Dim _EndDate As Date
        Dim _StartDate As Date
        Dim _Day As Long
        Dim _CurrentDate As Date
        Dim _FileName As String
        Dim rdlog As String
        Dim pmsupdatestrq As String = ""
        Dim tmpCreatedDay As Long
        Dim tmpToday As Date

        ' Every Sk_FrmCpanel access below is gated on this value, so without the grid control only
        ' the flags, database and log change.
        Dim canUseLegacyLicenseUi As Boolean = LegacyActiveXSupport.IsLegacyMshFlexGridControlAvailable()
        LogLicenseValidationMessage("Start validation. RegistrationNo='" & asMdlXML.RegistrationNo & "'.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
        ' The warning widgets start hidden and the licence starts expired, so each branch below
        ' must explicitly show them or clear the flag.
        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = False
        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = False
        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = False
        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = False 'For Remaining Days
        pmsLicenseExpired = True
        Dim pmsRS As New Recordset
        Dim pmsRS1 As New Recordset
        Dim objUm As New Encrypt()
        If asMdlXML.RegistrationNo.Trim() <> "" Then
            LogLicenseValidationMessage("Registered branch started.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            ' START: MAMA-970 - Registered Branch > If validity is empty, forcefully expire the license
            Dim tillValid As String = Trim(pmslic.getTillValid)
            LogLicenseValidationMessage("getTillValid returned '" & tillValid & "'.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            ' A blank till-valid value triggers an online re-verification. Its result is used only
            ' when the status is 1 or 2 and a non-blank GUID came back.
            If String.IsNullOrEmpty(tillValid) Then
                Dim onlineGuid As String = String.Empty
                Dim objEncRefresh As New Encrypt()
                LogLicenseValidationMessage("getTillValid blank. Running JK_LicenceVerify fallback.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                Dim refreshStatus As Integer = pmslic.JK_LicenceVerify(onlineGuid, asMdlXML.RegistrationNo, True, "", "", G_Con)
                LogLicenseValidationMessage("JK_LicenceVerify returned status=" & refreshStatus & ", onlineGuidLength=" & Len(onlineGuid) & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)

                If (refreshStatus = 1 Or refreshStatus = 2) AndAlso onlineGuid.Trim() <> "" Then
                    onlineGuid = objEncRefresh.decryption(onlineGuid)
                    ' The decrypted GUID is split on "::" and its fourth field (index 3) is taken
                    ' as the till-valid date; fewer than four fields leaves tillValid blank.
                    Dim parts() As String = Split(onlineGuid, "::")
                    If UBound(parts) >= 3 Then
                        tillValid = Trim(parts(3))
                        LogLicenseValidationMessage("Fallback online GUID resolved till-valid='" & tillValid & "'.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                    End If
                End If
            End If

            If String.IsNullOrEmpty(tillValid) Then
                ' Setting the end date two years back gives a day difference near -730, which
                ' lands in the hard-expired branch below.
                _EndDate = DateTime.Now.AddYears(-2)
                LogLicenseValidationMessage("Till-valid still blank. Forced expiry fallback applied.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            Else
                ' An unparseable date is treated the same as a missing one, so bad licence data
                ' locks entry instead of raising an error.
                If Not LicenseDateParser.TryParseLicenseDateValue(tillValid, _EndDate) Then
                    ' Keep invalid GUID output non-fatal and route through expiry UI.
                    _EndDate = DateTime.Now.AddYears(-2)
                    LogLicenseValidationMessage("Till-valid parse failed for '" & tillValid & "'. Forced expiry fallback applied.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                Else
                    LogLicenseValidationMessage("Till-valid parsed successfully from '" & tillValid & "' to '" & Format(_EndDate, "dd/MM/yyyy HH:mm:ss") & "'.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                End If
            End If
            ' END: MAMA-970 - Registered Branch > If validity is empty, forcefully expire the license
            _Day = DateDiff(DateInterval.Day, Date.Now, _EndDate)
            LogLicenseValidationMessage("Resolved valid-up-to=" & Format(_EndDate, "dd/MM/yyyy") & ", day-diff=" & _Day & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            ' Only a still-valid licence clears the grace rows, meaning every parameter2 row whose
            ' fieldname1 begins with REGGRACE in any letter case.
            If _Day > 0 Then
                pmsLicenseExpired = False
                pmsupdatestrq = "delete from parameter2 where UCASE(left(fieldname1,8))='REGGRACE'"
                G_Con.Execute(pmsupdatestrq)
                LogLicenseValidationMessage("License active. REGGRACE entries cleared.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            End If
            ' The panel is reset to the hidden state with the Renew caption; the branches below
            ' re-show it as needed.
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = False 'Make lblRegister invisible
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = False 'Hide unwanted shapes
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = False 'Hide unwanted shapes
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = False
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Tag = "REGGRACE"
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Text = "Renew"
            ' Ranges: 1 to 60 days left warns, 0 expires today, and negative values fall into the
            ' grace logic. More than 60 days left matches no branch, so the widgets stay hidden
            ' and the flag stays cleared from above.
            If _Day >= 1 And _Day <= 60 Then
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True 'Make lblRegister visible
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True 'Show shapes
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True 'Show shapes
                ' LastServerDetectDays holds the remaining days here; for example, 10 days left
                ' stores 10.
                LastServerDetectDays = 0
                LastServerDetectDays = _Day
                pmsLicenseExpired = False
                LogLicenseValidationMessage("Renew-warning branch selected. day-diff=" & _Day & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                ' Only the last 15 days show a countdown; from 16 to 60 days the widgets are
                ' hidden again, and only the counter is kept.
                If _Day > 0 And _Day <= 15 Then
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = _Day & " Days remaining to RENEW LICENSE"
                Else
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = False 'Make lblRegister invisible
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = False 'Hide unwanted shapes
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = False 'Hide unwanted shapes
                    LastServerDetectDays = 0
                    LastServerDetectDays = _Day
                End If
            ElseIf _Day = 0 Then
                'LICENSE Will Expired in Today Or less time
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True 'Make lblRegister visible
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True 'Show shapes
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True 'Show shapes
                LastServerDetectDays = 0
                LastServerDetectDays = _Day
                pmsLicenseExpired = False
                LogLicenseValidationMessage("License expires today branch selected.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "Your LICENSE will OVER today." 'Modify Label's caption
            Else
                ' Here _Day is negative, so this test covers licences expired by 1 to 74 days.
                If _Day * -1 >= 0 And _Day * -1 < 75 Then
                    'Your license is expired, you have Now grace period
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True 'Make lblRegister visible
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True 'Show shapes
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True 'Show shapes
                    LastServerDetectDays = 0
                    LastServerDetectDays = _Day
                    ' Expired 61 to 74 days shows a countdown to the 75-day limit: 70 days past
                    ' gives 75 - 70 = 5 day(s) left. Expired 1 to 60 days shows the plain expired
                    ' text.
                    If _Day * -1 < 75 Then
                        pmsLicenseExpired = False
                        LogLicenseValidationMessage("Grace-renew branch selected. expired-days=" & (_Day * -1) & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                        If _Day * -1 > 60 Then
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = (75 - (_Day * -1)) & " day(s) left to RENEW (G)."
                        Else
                            'Modify Label's caption
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE IS EXPIRED. RENEW IT."
                        End If
                    ElseIf _Day * -1 = 75 Then
                        pmsLicenseExpired = False
                        If _Day * -1 > 60 Then
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period will OVER today (G)."
                        End If
                    ElseIf _Day * -1 > 75 Then
                        GoTo ASKFORserver_Renwal
                    End If
                Else
                    ' Exactly 75 days past the end date is the last allowed day.
                    If _Day * -1 = 75 Then
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True 'Make lblRegister visible
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True 'Show shapes
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True 'Show shapes
                        LastServerDetectDays = 0
                        LastServerDetectDays = _Day
                        pmsLicenseExpired = False
                        LogLicenseValidationMessage("Grace limit today branch selected.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                        If canUseLegacyLicenseUi Then
                            Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE valid till TODAY (G)."
                        End If
                    ElseIf _Day * -1 > 75 Then
' Beyond 75 days the licence is hard-expired. LastServerDetectDays becomes 75 plus the days past,
' so 80 days past stores 155.
ASKFORserver_Renwal:
                        'Grace Period finished
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True 'Make lblRegister visible
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Visible = True
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True 'Show shapes
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True 'Show shapes
                        LastServerDetectDays = 0
                        LastServerDetectDays = 75 + (_Day * -1)
                        'Modify Label's caption
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period OVER. RENEW now (G)."
                        ' The widgets are laid out relative to each other: the second shape sits
                        ' 75 right of the first, the days label aligns with it, and lblRegister
                        ' sits 5950 right of the first shape. Label18 sits 800 left of
                        ' lblRegister.
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Left = 7130
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Left = Sk_FrmCpanel.Shape2.Item(0).Left + 75
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Left = Sk_FrmCpanel.Shape2.Item(1).Left
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Left = Sk_FrmCpanel.Shape2.Item(0).Left + 5950
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Left = Sk_FrmCpanel.lblRegister.Left - 800
                        ' Setting all three lock flags to 1 is the only place in the registered
                        ' path that blocks entry.
                        pmsLockSALEEntry_Reg = 1
                        pmsLockTOUTEntry_Reg = 1
                        pmsLockPACKEntry_Reg = 1
                        pmsLicenseExpired = True
                        LogLicenseValidationMessage("Hard-expired branch selected. Sales/TOUT/PACK locks enabled.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                    End If
                End If
            End If
            ' When still expired, the latest SALE invoice date becomes the reference date for the
            ' grace-parameter check.
            If pmsLicenseExpired = True Then
                pmsupdatestrq = "SELECT MAX(INVDATE) AS TOT FROM SALE"
                pmsRS.Open(pmsupdatestrq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' MAX always returns one row; with no sales the value is null. If that fails to
                ' convert, the handler logs and resumes, and _StartDate keeps its default.
                If pmsRS.RecordCount > 0 Then
                    _StartDate = pmsRS.Fields.Item("tot").Value
                End If
                pmsRS.Close()
                LogLicenseValidationMessage("License still expired after main branch. Running grace-parameter check with invoice date '" & Format(_StartDate, "dd/MM/yyyy") & "'.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                pmsCheckGraceRegistrationPeriodFromParameter(_StartDate) 'Check Grace Period registration
            End If
        Else
            ' An unregistered copy starts as not expired; only the demo lock branch sets the flag
            ' again.
            pmsLicenseExpired = False
            LogLicenseValidationMessage("Unregistered/demo branch started.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Tag = "DEMOGRACE"
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblLicNo.Text = "License number not found."
            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True
            ' The SQL iif maps a null rdlog to an empty string so the length test below works.
            pmsupdatestrq = "Select iif(rdlog is null,'',rdlog) as vl from company"
            pmsRS1.Open(pmsupdatestrq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            If pmsRS1.RecordCount > 0 Then
                ' Values longer than 17 characters are treated as encrypted and decrypted; shorter
                ' ones are used as stored.
                If Len(pmsRS1.Fields("vl").Value) > 17 Then
                    rdlog = objUm.decryption(CStr(pmsRS1.Fields("vl").Value))
                Else
                    rdlog = pmsRS1.Fields("vl").Value
                End If
            End If
            pmsRS1.Close()
            ' When company.rdlog is empty, the FiledValue2 of the GSTACTIVE parameter row is used
            ' as the demo seed.
            If rdlog = "" Then
                pmsupdatestrq = "Select * from parameter2 where ucase(fieldname1)='GSTACTIVE'"
                pmsRS1.Open(pmsupdatestrq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If pmsRS1.RecordCount > 0 Then
                    rdlog = pmsRS1.Fields("FiledValue2").Value
                End If
            End If
            ' The second query runs only when rdlog was empty, so the recordset is closed only if
            ' it is open.
            If pmsRS1.State <> 0 Then pmsRS1.Close()
            If rdlog = "" Then
                LogLicenseValidationMessage("No demo seed value found in company.rdlog or parameter2.GSTACTIVE. Exiting demo branch.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                ' With no seed at all, validation leaves here without the panel refresh or the
                ' final log line.
                Exit Sub
            Else
                If rdlog <> "" Then
                    Dim _RawDate As String = rdlog
                    ' The seed is read as ddMMyyyy: characters 1-2 give the day, 3-4 the month and
                    ' 5-8 the year. The DateSerial line then rebuilds the same date from those
                    ' positions.
                    Dim _DateFromRawDate As Date = Date.ParseExact(Mid(_RawDate, 3, 2) & "/" & Strings.Left(_RawDate, 2) & "/" & Mid(_RawDate, 5, 4), "MM/dd/yyyy", CultureInfo.InvariantCulture)
                    _DateFromRawDate = DateSerial(CInt(Val(Mid(_RawDate, 5, 4))), CInt(Val(Mid(_RawDate, 3, 2))), CInt(Val(Strings.Left(_RawDate, 2))))
                    tmpCreatedDay = 0
                    tmpToday = Today
                    ' The demo age is the number of days from the seed date to now; a seed in the
                    ' future gives a negative age.
                    Dim v_diffday As Long = DateDiff(DateInterval.Day, _DateFromRawDate, Date.Now)
                    tmpCreatedDay = v_diffday
                    LogLicenseValidationMessage("Demo seed '" & _RawDate & "' resolved to date " & Format(_DateFromRawDate, "dd/MM/yyyy") & ", day-diff=" & tmpCreatedDay & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                    If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = ""
                    ' Demo age rules: 1 to 59 days hides the widgets, and 60 to 74 counts down to
                    ' 75 (70 days gives 5 Days). At 75 the demo ends today, and 76 to 89 counts
                    ' down to 90 (80 gives 10 Days). At 90 the grace ends today, and above 90
                    ' entry is locked.
                    If tmpCreatedDay > 0 Then
                        If tmpCreatedDay >= 60 And tmpCreatedDay < 75 Then
                            'Modify the concept of remaining days
                            LastServerDetectDays = 0
                            LastServerDetectDays = tmpCreatedDay
                            pmsLicenseExpired = False
                            LogLicenseValidationMessage("Demo register-warning branch selected. day-diff=" & tmpCreatedDay & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                            ' IIf picks the singular "Day" only when exactly one day remains.
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = (75 - tmpCreatedDay) & IIf(75 - tmpCreatedDay = 1, " Day", " Days") & " remaining to REGISTER"
                        ElseIf tmpCreatedDay = 75 Then
                            pmsLicenseExpired = False
                            LogLicenseValidationMessage("Demo over-today branch selected.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY"
                        ElseIf tmpCreatedDay > 90 Then
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "HEAD/BRANCH IS NOT REGISTERED."
                            pmsLockSALEEntry_Reg = 1
                            pmsLockTOUTEntry_Reg = 1
                            pmsLockPACKEntry_Reg = 1
                            pmsLicenseExpired = True
                            ' Only the lock branch records the demo age in LastServerDetectDays
                            ' outside the warning range.
                            LastServerDetectDays = tmpCreatedDay
                            LogLicenseValidationMessage("Demo hard-lock branch selected. day-diff=" & tmpCreatedDay & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                        ElseIf tmpCreatedDay > 75 And tmpCreatedDay < 90 Then
                            pmsLicenseExpired = False
                            LogLicenseValidationMessage("Demo grace branch selected. day-diff=" & tmpCreatedDay & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = (90 - tmpCreatedDay) & IIf(90 - tmpCreatedDay = 1, " Day", " Days") & " left to REGISTER HEAD/BRANCH (G)"
                        ElseIf tmpCreatedDay = 90 Then
                            pmsLicenseExpired = False
                            LogLicenseValidationMessage("Demo grace limit today branch selected.", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY (G)"
                        Else
                            pmsLicenseExpired = False
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Visible = False
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = False
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = False
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = False
                            If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                        End If
                    Else
                        'Modify the concept of remaining days
                        pmsLicenseExpired = False
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Label18.Visible = False
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRegister.Visible = False
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(0).Visible = False
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Shape2.Item(1).Visible = False
                        If canUseLegacyLicenseUi Then Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                    End If
                    ' The demo path uses the current time as the reference date for the grace
                    ' check rather than an invoice date.
                    pmsCheckGraceRegistrationPeriodFromParameter(Now) 'Check Grace Period registration
                End If
            End If
        End If
        ' Repaints the panel and pumps pending messages so the new label state shows before
        ' startup continues.
        If canUseLegacyLicenseUi Then Sk_FrmCpanel.Update()
        Application.DoEvents()
        LogLicenseValidationMessage("Validation complete. pmsLicenseExpired=" & pmsLicenseExpired & ", LastServerDetectDays=" & LastServerDetectDays & ".", "pmsValidationOfLicense", "PmsMdiMainNew.vb", False)

        Exit Sub
ERR1:
        ' Resume Next continues after the failing statement, so one bad value can leave flags at
        ' their earlier settings instead of stopping the check.
        LogLicenseValidationMessage("VB runtime error " & Err.Number & " in licence validation: " & Err.Description, "pmsValidationOfLicense", "PmsMdiMainNew.vb", True)
        Resume Next
    End Sub
End Class
