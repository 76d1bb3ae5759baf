' Decides whether the license counts as expired, leaves the answer in pmsLicenseExpired, and shows
' the result on Sk_FrmCpanel's labels and shapes. It first reads the earliest sale invoice date,
' and while a 303-day window from a fixed start has not passed, it clears the flag and returns at
' once. After that window, a registered install compares pmslic's till-valid date with today. An
' unregistered install counts the days since a start value stored in company or parameter2. Both
' paths can end by passing the latest sale invoice date to
' pmsCheckGraceRegistrationPeriodFromParameter.
Imports ADODB
Imports PMSWNET.SPMSExtraction
Imports PMSWNET.JK_ModUserRightGlobalfunction

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

#Region "Form Event"
#Region "Private Function"
    ''' <summary>
    ''' The result is left in pmsLicenseExpired, and the flag is set on every route before the sub
    ''' ends, including each Exit Sub.
    ''' </summary>
    Private Sub pmsValidationOfLicense_G()
        Dim llTillDate As DateTime
        Dim llGraceTillDate As DateTime
        Dim ltilldate As DateTime
        Dim lnRemDay As Short
        Dim lnExpFlag As Object
        Dim lnCountFlag As Object
        Dim lnRemFlag As Object
        Dim lnCount As Object
        ' With On Error Resume Next, a failed query, a DBNull assigned to a Date or a bad CDate
        ' skips only that statement, and the variable keeps its earlier or default value.
        On Error Resume Next
        ' Starts with all renewal indicators hidden, so later branches turn on only the ones they
        ' need.
        Sk_FrmCpanel.lblRegister.Visible = False
        Sk_FrmCpanel.Shape2(0).Visible = False
        Sk_FrmCpanel.Shape2(1).Visible = False
        Sk_FrmCpanel.lblRemainingDays(0).Visible = False

        ' Defaults to expired, so only a branch that finds time left clears it.
        pmsLicenseExpired = True
        Dim llSql As Object = "Select min(invdate) as mindate from sale"
        Dim llRs As New ADODB.Recordset
        ' A static cursor is opened so that RecordCount returns a real count instead of -1.
        llRs.Open(llSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim lnDateCheck As Short = 0
        Dim lldate As Date
        ' An aggregate query returns one row even when the sale table is empty, so an empty table
        ' normally shows up as a null mindate.
        If llRs.RecordCount() > 0 Then

            If IsDBNull(llRs.Fields("mindate").Value) = True Then
                lldate = Nothing
                lnDateCheck = 1
            Else
                lldate = llRs.Fields("mindate").Value
            End If

            ' With no sales, the window is counted from the fixed reference date literal. Up to
            ' 303 days after it, the license is treated as valid and every later check is skipped.
            If lnDateCheck = 1 Then
                If DateDiff(DateInterval.Day, CDate("01/07/2017"), Now) > 303 Then
                    pmsLicenseExpired = True
                Else
                    pmsLicenseExpired = False

                    If asMdlXML.RegistrationNo <> "" Then
                        Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
                    Else
                        Sk_FrmCpanel.lblLicNo.Text = "License number not found."
                    End If
                    llRs.Close()
                    Exit Sub
                End If
            Else
                ' When the first sale's month is above 6 in the fixed year, the 303-day window
                ' starts from that sale. For example, a first sale 100 days ago gives 100, which
                ' is not above 303, so the flag is cleared.
                If Month(lldate) > 6 And Year(lldate) = 2017 Then

                    If DateDiff(DateInterval.Day, lldate, Now) > 303 Then
                        pmsLicenseExpired = True
                    Else
                        pmsLicenseExpired = False

                        If asMdlXML.RegistrationNo <> "" Then
                            Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
                        Else
                            Sk_FrmCpanel.lblLicNo.Text = "License number not found."
                        End If
                        llRs.Close()
                        Exit Sub
                    End If
                Else
                    ' Any other first-sale date falls back to the fixed reference date literal.
                    If DateDiff(DateInterval.Day, CDate("01/07/2017"), Now) > 303 Then
                        pmsLicenseExpired = True
                    Else
                        pmsLicenseExpired = False

                        If asMdlXML.RegistrationNo <> "" Then
                            Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
                        Else
                            Sk_FrmCpanel.lblLicNo.Text = "License number not found."
                        End If
                        llRs.Close()
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' The same fallback applies when the query returns no rows at all.
            If DateDiff(DateInterval.Day, CDate("01/07/2017"), Now) > 303 Then
                pmsLicenseExpired = True
            Else
                pmsLicenseExpired = False

                If asMdlXML.RegistrationNo <> "" Then
                    Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
                Else
                    Sk_FrmCpanel.lblLicNo.Text = "License number not found."
                End If
                llRs.Close()
                Exit Sub
            End If
        End If

        ' Reached only once the window has passed, so the flag is still True here.
        llRs.Close()

        Dim llRs1 As New ADODB.Recordset
        Dim llRs2 As New ADODB.Recordset
        Dim llGst As String = String.Empty
        ' Used only to decrypt the stored start value on the unregistered path.
        Dim gencrypt As New PmsGuidSourceNet4.Encrypt
        Dim ldDemoDate As String = String.Empty
        Dim ldfromDate As Date
        Dim lncountday As Short
        Dim lntilldateCount As Short
        Dim ltilldate1 As Date

        If Trim(asMdlXML.RegistrationNo) <> "" Then
            Dim CloudValidateDate = Trim(pmslic.getTillValid)
            ' An unreadable till-valid value becomes a date two years back, about -730 days, which
            ' lands in the LicenseOver band below.
            If LicenseDateParser.TryParseLicenseDateValue(CloudValidateDate, llTillDate) = False Then
                llTillDate = Now.AddYears(-2)
            End If
            ' Positive while the till date is ahead. For example, a till date 40 days away gives
            ' 40, and one 10 days ago gives -10.
            lnRemDay = DateDiff(DateInterval.Day, Now, llTillDate)
            If lnRemDay > 0 Then
                pmsLicenseExpired = False
            End If
            Sk_FrmCpanel.lblLicNo.Text = "Lic No. - " & asMdlXML.RegistrationNo
            Sk_FrmCpanel.lblRegister.Visible = False
            Sk_FrmCpanel.Shape2(0).Visible = False
            Sk_FrmCpanel.Shape2(1).Visible = False
            Sk_FrmCpanel.lblRemainingDays(0).Visible = False

            ' The Tag marks the panel as being in registered grace mode, as opposed to the
            ' DEMOGRACE tag set on the unregistered path.
            Sk_FrmCpanel.Label18.Tag = "REGGRACE"
            Sk_FrmCpanel.lblRegister.Text = "Renew"

            ' The branches split lnRemDay into bands. 1 to 250 shows the renew controls. 0 means
            ' the license ends today. -1 to -302 is the grace period. -303 is its last day.
            ' Anything below -303 goes to LicenseOver. Values above 250 match no branch, so the
            ' controls stay hidden and the flag stays False.
            If 1 <= lnRemDay And lnRemDay <= 250 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                lnCount = 0
                lnCount = lnRemDay
                pmsLicenseExpired = False
                If lnRemDay > 250 Then
                    Sk_FrmCpanel.lblRemainingDays(0).Text = lnRemDay & " Days remaining to RENEW LICENSE"
                End If
            ElseIf lnRemDay = 0 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                lnCount = 0
                lnCount = lnRemDay
                pmsLicenseExpired = False
                Sk_FrmCpanel.lblRemainingDays(0).Text = "Your LICENSE will OVER today."
            ElseIf (0 <= lnRemDay * -1 And lnRemDay * -1 < 303) Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                lnCount = 0
                lnCount = lnRemDay
                If lnRemDay * -1 < 303 Then
                    pmsLicenseExpired = False
                    If lnRemDay * -1 > 250 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = (303 - lnRemDay * -1) & " day(s) left to RENEW (G)."
                    Else
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE IS EXPIRED. RENEW IT."
                    End If
                ElseIf lnRemDay * -1 = 303 Then
                    pmsLicenseExpired = False
                    If lnRemDay * -1 > 250 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period will OVER today (G)."
                    End If
                ElseIf lnRemDay * -1 > 303 Then
                    GoTo LicenseOver
                End If
            ElseIf lnRemDay * -1 = 303 Then
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                lnCount = 0
                lnCount = lnRemDay
                pmsLicenseExpired = False
                Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE valid till TODAY (G)."
            ElseIf lnRemDay * -1 > 303 Then
' This label is the target of the GoTo above. More than 303 days past the till date leaves the
' flag True, and lnCount becomes 303 plus the days past (310 days past gives 613).
LicenseOver:
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.Label18.Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                lnCount = 0
                lnCount = 303 + lnRemDay * -1
                Sk_FrmCpanel.lblRemainingDays(0).Text = "LICENSE period OVER. RENEW now (G)."
                ' Fixed offsets chain the shapes, the remaining-days label, the register link and
                ' Label18 from Shape2(0)'s position.
                Sk_FrmCpanel.Shape2(0).Left = 7130
                Sk_FrmCpanel.Shape2(1).Left = Sk_FrmCpanel.Shape2(0).Left + 75
                Sk_FrmCpanel.lblRemainingDays(0).Left = Sk_FrmCpanel.Shape2(1).Left
                Sk_FrmCpanel.lblRegister.Left = Sk_FrmCpanel.Shape2(0).Left + 5950
                Sk_FrmCpanel.Label18.Left = Sk_FrmCpanel.lblRegister.Left - 800
                lnExpFlag = 1
                lnCountFlag = 1
                lnRemFlag = 1
                pmsLicenseExpired = True

            End If
            ' Only an expired registered license hands the latest invoice date to the grace check.
            ' If the value cannot be assigned, llGraceTillDate keeps its default.
            If pmsLicenseExpired Then
                llSql = "SELECT MAX(INVDATE) AS TOT FROM SALE"
                llRs1.Open(llSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If llRs1.RecordCount > 0 Then
                    llGraceTillDate = llRs1.Fields("tot").Value
                End If
                llRs1.Close()
                pmsCheckGraceRegistrationPeriodFromParameter(llGraceTillDate)
            End If
        Else
            ' The unregistered path starts as not expired and turns True only when the day count
            ' passes the demo limits.
            pmsLicenseExpired = False
            Sk_FrmCpanel.Label18.Tag = "DEMOGRACE"
            Sk_FrmCpanel.lblLicNo.Text = "License number not found."
            Sk_FrmCpanel.lblRegister.Visible = True
            ' The stored rdlog value is read as an empty string when it is null.
            llSql = "Select iif(rdlog is null,'',rdlog) as vl from company"
            llRs2.Open(llSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If llRs2.RecordCount > 0 Then
                ' Values longer than 17 characters are decrypted first, and shorter ones are used
                ' as they are.
                If Len(llRs2.Fields("vl").Value) > 17 Then
                    llGst = gencrypt.decryption(llRs2.Fields("vl").Value)
                Else
                    llGst = llRs2.Fields("vl").Value
                End If
            End If
            llRs2.Close()
            ' Falls back to the GSTACTIVE row of parameter2, reading its FiledValue2 column, when
            ' company gives nothing.
            If llGst = "" Then
                llSql = "Select * from parameter2 where ucase(fieldname1)='GSTACTIVE'"
                llRs2.Open(llSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If llRs2.RecordCount > 0 Then
                    llGst = llRs2.Fields("FiledValue2").Value
                End If
            End If
            llRs2.Close()
            ' With no start value at all, the flag stays False and the panel shows only the
            ' register label.
            If llGst = "" Then
                Exit Sub
            End If
            If llGst <> "" Then
                ldDemoDate = llGst
                ' The digits are read as day (first two), month (next two) and year (next four).
                ' DateSerial then overwrites the CDate result, so the stored layout decides the
                ' date rather than the regional format.
                ldfromDate = CDate(Mid(ldDemoDate, 3, 2) & "/" & Strings.Left(ldDemoDate, 2) & "/" & Mid(ldDemoDate, 5, 4))
                ldfromDate = DateSerial(Val(Mid(ldDemoDate, 5, 4)), Val(Mid(ldDemoDate, 3, 2)), Val(Strings.Left(ldDemoDate, 2)))

                lncountday = 0
                llSql = "SELECT MAX(INVDATE) AS TOT FROM SALE"
                llRs2.Open(llSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Set to 1 when MAX(INVDATE) returns a row, so Today is used only when no row
                ' comes back.
                Dim lnLastCount As Short = 0
                If llRs2.RecordCount > 0 Then
                    ltilldate1 = llRs2.Fields("TOT").Value
                    ltilldate = llRs2.Fields("tot").Value
                    lnLastCount = 1
                End If
                llRs2.Close()
                If lnLastCount = 0 Then
                    ltilldate1 = Today
                End If

                ' Days since the demo start. For example, a start 305 days ago gives 305, which
                ' falls in the 303 to 312 band and shows 313 - 305 = 8 Days remaining.
                lntilldateCount = DateDiff(DateInterval.Day, ldfromDate, Now)
                lncountday = lntilldateCount
                Sk_FrmCpanel.lblRegister.Visible = True
                Sk_FrmCpanel.Label18.Visible = True
                Sk_FrmCpanel.Shape2(0).Visible = True
                Sk_FrmCpanel.Shape2(1).Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Visible = True
                Sk_FrmCpanel.lblRemainingDays(0).Text = ""
                ' The positive counts fall into bands. Under 303 hides every indicator. 303 to 312
                ' counts down to 313, and 313 ends today. 314 to 322 counts down to 323 in the (G)
                ' grace, and 323 ends today (G). Above 323 marks the install as expired.
                If lncountday > 0 Then
                    If lncountday >= 303 And lncountday < 313 Then
                        lnCount = 0
                        lnCount = lncountday
                        pmsLicenseExpired = False
                        Sk_FrmCpanel.lblRemainingDays(0).Text = ((313 - lncountday) & IIf(((313 - lncountday) = 1), " Day", " Days")) & " remaining to REGISTER"
                    ElseIf lncountday = 313 Then
                        pmsLicenseExpired = False
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY"
                    ElseIf lncountday > 323 Then
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "HEAD/BRANCH IS NOT REGISTERED."
                        lnExpFlag = 1
                        lnCountFlag = 1
                        lnRemFlag = 1
                        pmsLicenseExpired = True
                        lnCount = lncountday
                    ElseIf 313 < lncountday And lncountday < 323 Then
                        pmsLicenseExpired = False
                        Sk_FrmCpanel.lblRemainingDays(0).Text = ((323 - lncountday) & IIf(((323 - lncountday) = 1), " Day", " Days")) & " left to REGISTER HEAD/BRANCH (G)"
                    ElseIf lncountday = 323 Then
                        pmsLicenseExpired = False
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "DEMO period will OVER TODAY (G)"
                    Else
                        pmsLicenseExpired = False
                        Sk_FrmCpanel.Label18.Visible = False
                        Sk_FrmCpanel.lblRegister.Visible = False
                        Sk_FrmCpanel.Shape2(0).Visible = False
                        Sk_FrmCpanel.Shape2(1).Visible = False
                        Sk_FrmCpanel.lblRemainingDays(0).Visible = False
                    End If
                Else
                    ' Zero and negative counts (a start date today or ahead) come here. The
                    ' absolute value is checked against 313, so up to 313 days ahead stays valid,
                    ' and exactly 303 ahead shows the two-line critical message.
                    lnCount = 0
                    lnCount = lncountday * -1
                    If lncountday * -1 <= 313 Then
                        pmsLicenseExpired = False
                        If (303 - lncountday * -1) = 0 Then
                            Sk_FrmCpanel.lblRemainingDays(0).Text = "Critical: LAST Day to REGISTER HEAD/BRANCH"
                            Sk_FrmCpanel.lblRemainingDays(1).Text = "Some FEATURES might not work after that."
                        Else
                            Sk_FrmCpanel.lblRemainingDays(0).Text = (313 - lncountday * -1) & " Days left to REGISTER HEAD/BRANCH"
                        End If

                    Else
                        Sk_FrmCpanel.lblRemainingDays(0).Text = "HEAD/BRANCH IS NOT REGISTERED."
                        lnExpFlag = 1
                        lnCountFlag = 1
                        lnRemFlag = 1
                        pmsLicenseExpired = True
                        lnCount = lncountday * -1
                    End If
                End If
                ' Unlike the registered path, this call runs whatever the flag is, with ltilldate
                ' left at its default if MAX(INVDATE) gave no usable value.
                pmsCheckGraceRegistrationPeriodFromParameter(ltilldate)
            End If
        End If

    End Sub
#End Region 'PMS(Private Function)
#End Region 'PMS(Form Event)
End Class
