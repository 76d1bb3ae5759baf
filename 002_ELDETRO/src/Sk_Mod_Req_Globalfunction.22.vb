' Guards sales entry: it checks a party's gross limits per invoice, day, month or year, reports
' the party's invoice count for a day against a configured maximum, and warns or blocks when a
' sale would push stock to its minimum. It also rewrites EMI paid amounts from a money receipt's
' journal adjustments and sets the shared pmsLock registration flags, besides two small helpers
' for the product form and the exe timestamp. Configurable behaviour comes from rows fetched
' through KbModCommonForAll.GetParameter2DataTable, and most SQL runs on G_Con through ADODB.
' Every routine uses On Error Resume Next, so a failing step is skipped and any unassigned result
' keeps its default of False, 0 or Nothing.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Returns True when the invoice may go ahead, and False after showing a message for the first
    ''' party limit the invoice would exceed. asParameterValue below 1 disables the check. Values 1
    ''' and 2 both return False on a breach and differ only in the message wording.
    ''' </summary>
    Public Function asPartyInvDailyMonthlyYearlyGrossCheck_Plain(ByRef asPartyCode As Integer, ByRef asCurrentInvNo As String, ByRef asInvDate As Date, ByRef asCurrentGrossAmount As Double, ByRef asInvTypeTable As String, ByRef asParameterValue As Short) As Boolean

        'Note: This function should be called always after giving all discount and only invoice values should be passed as parameter...

        ' 0 = 'NO CHECK DAY WISE
        ' 2 = 'RESTRICT TO MAKE INVOICE,OR ENTERY

        On Error Resume Next

        Dim lblnStatus As Boolean
        Dim RsCheck As Recordset
        Dim gdbTotalOutStandingOnDayWiseCheck As Double
        Dim lstrSql As String
        Dim lblnShowExis As Boolean
        Dim lstrTempMsg As String
        Dim lstrCheckPeriodType As String
        Dim gstrPeriodName As String
        Dim lstrPeriodCon As String
        Dim lstrPeriodConDate As String

        Dim lstrPeriodOpenFromDate As String
        Dim lstrPeriodOpenToDate As String

        Dim asNewDailyGrossAmount As Double
        Dim OrgAmt As Double = 0

        If asParameterValue < 1 Then
            asPartyInvDailyMonthlyYearlyGrossCheck_Plain = True
            Exit Function
        End If

        lblnStatus = False

        ' Positions Mytable3 on the party's record so that the messages below can read its pname
        ' field.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", asPartyCode)

        lstrSql = String.Empty

        lblnShowExis = False
        lstrTempMsg = String.Empty

        gdbTotalOutStandingOnDayWiseCheck = IIf(IsDBNull(Mytable3.Fields("monthlygross").Value) = True, 0, Mytable3.Fields("monthlygross").Value)

        ' Only stype 5 rows with a positive limit are read. Ascending DailyMonthlyWise puts the
        ' per-invoice limits (below 2) first, then daily (2), monthly (3) and yearly (4).
        lstrSql = "select iif(monthlygross is null,0,monthlygross) as MGross,DailyMonthlyWise from partycreditdetail" & "   " & _
            " WHERE pcode = " & asPartyCode & " and monthlygross>0 and stype=5 order by DailyMonthlyWise asc"

        RsCheck = Db.OpenRecordset(lstrSql, RecordsetTypeEnum.dbOpenDynaset)

        ' A party with no such limit rows is allowed without any further queries.
        If RsCheck.RecordCount = 0 Then
            RsCheck.Close()
            asPartyInvDailyMonthlyYearlyGrossCheck_Plain = True
            Exit Function
        End If

        gstrPeriodName = String.Empty
        lstrPeriodCon = String.Empty
        lstrPeriodOpenFromDate = String.Empty
        lstrPeriodOpenToDate = String.Empty
        lstrPeriodConDate = String.Empty
        Dim lstrExceedingMsg As String = String.Empty

        'Check every period limit of the party (daily, monthly, yearly or per invoice)
        Do Until RsCheck.EOF
            gdbTotalOutStandingOnDayWiseCheck = RsCheck.Fields("MGross").Value
            lstrCheckPeriodType = RsCheck.Fields("DailyMonthlyWise").Value

            lstrPeriodConDate = ""
            If lstrCheckPeriodType = 2 Then
                gstrPeriodName = "DAILY"
                ' Daily and monthly matching compares formatted date strings. Daily compares the
                ' full MM/dd/yyyy and monthly compares only MM/yyyy against the invoice date.
                lstrPeriodConDate = " and format(invdate,'MM/dd/yyyy')='" & Format(asInvDate, "MM/dd/yyyy") & "'"
            ElseIf lstrCheckPeriodType = 3 Then
                gstrPeriodName = "MONTH"
                lstrPeriodConDate = " and format(invdate,'MM/yyyy')='" & Format(asInvDate, "MM/yyyy") & "'"
            ElseIf lstrCheckPeriodType = 4 Then
                gstrPeriodName = "YEAR"
                ' The yearly range comes from Mytable1000's current yearfrom/yearto record, not
                ' from asInvDate.
                lstrPeriodConDate = " and invdate between #" & Format(Mytable1000.Fields("yearfrom").Value, "MM/dd/yyyy") & "# and #" & Format(Mytable1000.Fields("yearto").Value, "MM/dd/yyyy") & "#"
            Else
                gstrPeriodName = "INVOICE"
            End If

            ' For types above 4 the date condition stays empty, so the sum covers every invoice of
            ' the party in the table.
            If Val(lstrCheckPeriodType) > 1 Then
                ' The current invoice number is excluded so that re-saving an edited invoice does
                ' not count its stored gross twice. The new amount is added in SQL instead. If no
                ' rows match, SUM is null, Amt comes back null, and the branch below falls back to
                ' the current amount alone.
                lstrSql = "select sum(iif(gross is null,0,gross)) +" & asCurrentGrossAmount & " as Amt,sum(iif(gross is null,0,gross)) as OrgGross from " & asInvTypeTable & " where pcode=" & asPartyCode & " " & lstrPeriodConDate & " and invno <>'" & Replace(asCurrentInvNo, "'", "''") & "'"

                Dim RsCheckMaxInvoice As Recordset
                RsCheckMaxInvoice = Db.OpenRecordset(lstrSql, RecordsetTypeEnum.dbOpenDynaset)
                If RsCheckMaxInvoice.RecordCount > 0 Then
                    If IsDBNull(RsCheckMaxInvoice.Fields("amt").Value) = False Then
                        asNewDailyGrossAmount = RsCheckMaxInvoice.Fields("Amt").Value
                        OrgAmt = RsCheckMaxInvoice.Fields("orggross").Value
                    Else
                        asNewDailyGrossAmount = asCurrentGrossAmount
                    End If
                Else
                    asNewDailyGrossAmount = asCurrentGrossAmount
                End If
                RsCheckMaxInvoice.Close()
            Else
                asNewDailyGrossAmount = asCurrentGrossAmount
            End If

            ' The test is strictly greater than, so reaching the limit exactly still passes. For
            ' example, with a monthly limit of 10000, earlier sales of 8000 and a current invoice
            ' of 2500, Amt is 10500. Line E then shows -(10000 - 10500) = 500 excess.
            If asNewDailyGrossAmount > gdbTotalOutStandingOnDayWiseCheck Then
                If asParameterValue = 1 Then
                    lstrExceedingMsg = gstrPeriodName & " Gross Amount is exceeding for Party: " & Mytable3.Fields("pname").Value & ", details are as under:"
                Else
                    lstrExceedingMsg = "You can not make Invoice for Party: " & Mytable3.Fields("pname").Value & " due to following reason:"
                End If

                If Val(lstrCheckPeriodType) > 1 Then
                    lstrExceedingMsg = "Sorry!" & vbCr & lstrExceedingMsg & vbCr & vbCr & "A. " & gstrPeriodName & " Gorss Limit:                                            " & Format(gdbTotalOutStandingOnDayWiseCheck, "#######0.00") & vbCr & "B. Total Sold In " & gstrPeriodName & ":                                         " & Format(OrgAmt, "#######0.00") & vbCr & "C. Inv Amount:                                                    " & Format(asCurrentGrossAmount, "#######0.00") & vbCr & "D. Total Sold Amount+Current Inv Amount:       " & Format(OrgAmt + asCurrentGrossAmount, "#######0.00") & vbCr & "E. Total Excess Amount:                                      " & Format(-1 * (gdbTotalOutStandingOnDayWiseCheck - asNewDailyGrossAmount), "#######0.00")
                Else
                    lstrExceedingMsg = "Sorry!" & vbCr & lstrExceedingMsg & vbCr & vbCr & "A. INVOICE Gorss Limit:                                      " & Format(gdbTotalOutStandingOnDayWiseCheck, "#######0.00") & vbCr & "B. Inv Amount:                                                    " & Format(asCurrentGrossAmount, "#######0.00") & vbCr & "C. Total Excess Amount:                                     " & Format(-1 * (gdbTotalOutStandingOnDayWiseCheck - asCurrentGrossAmount), "#######0.00")
                End If

                MsgBox((lstrExceedingMsg), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gstrPeriodName & " Gross Limit")

                asPartyInvDailyMonthlyYearlyGrossCheck_Plain = False
                RsCheck.Close()
                Exit Function

            End If

            RsCheck.MoveNext()
        Loop

        asPartyInvDailyMonthlyYearlyGrossCheck_Plain = True
    End Function
    ''' <summary>
    ''' Returns "max:checktype:count" for the party on asInvDate, for example "5:1:3". It returns
    ''' "0:0:0" when no CHECKMAXINVOFPARTY row has a positive fieldvalue1. The function only reports
    ''' these figures and does not decide anything itself.
    ''' </summary>
    Public Function asCheckMaximumInvoiceForParty(ByRef asTableName As String, ByRef asInvDate As String, ByRef asPartyCode As Integer) As String
        'Purpose:This function is to check maximum number of invoices allowed to party in a day,
        'after that only confirmation is given.
        'This function return MaxAllowed:CheckType:Total for the day
        On Error Resume Next

        Dim lADORs As New ADODB.Recordset
        Dim lstrSQL As String
        Dim lintMaxVouchers As Short
        Dim lintCheckType As Short

        lintMaxVouchers = 0
        lintCheckType = 0
        Dim lRow2Found As Integer = 0
        'when party wise maximum for day parameter is set then take fieldvalue1 and fieldvalue2
        Dim pRow2() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='CHECKMAXINVOFPARTY' and fieldvalue1>0", False, 0, False)
        lRow2Found = pRow2.Length
        If lRow2Found > 0 Then
            lRow2Found = 0
            ' With Option Strict Off, the string is converted implicitly to Short. Only the first
            ' matching parameter row is used.
            lintMaxVouchers = pRow2(0)("fieldvalue1").ToString
            lintCheckType = Val(pRow2(0)("fieldvalue2").ToString)
        End If
        '--------------------

        Dim lstrInvDate As String = String.Empty

        'only if maximum vouchers are set we have to count the invoices of the party for the day
        If lintMaxVouchers > 0 Then
            lADORs = New ADODB.Recordset
            'PARTY WISE CHECK
            lstrInvDate = Mid(asInvDate, 4, 2) & "/" & Left(asInvDate, 2) & "/" & Right(asInvDate, 4)
            lstrSQL = "select count(*) as tot from " & asTableName & " where invdate=#" & lstrInvDate & "# and pcode=" & asPartyCode
            lADORs.Open(lstrSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            lRow2Found = 0
            ' COUNT(*) yields one row even when nothing matches, so once a maximum is set the
            ' result carries the real count, including 0.
            lRow2Found = lADORs.RecordCount
            If lRow2Found > 0 Then
                'maximum voucher/check type/total number
                asCheckMaximumInvoiceForParty = lintMaxVouchers & ":" & lintCheckType & ":" & lADORs.Fields("tot").Value

                lADORs.Close()
                Exit Function
            End If
        End If

        asCheckMaximumInvoiceForParty = "0:0:0"
    End Function
    ''' <summary>
    ''' Prefills the product form's Text1 only when pno is non-empty, then opens the form modally.
    ''' </summary>
    Public Sub asCreateProductFromALT_C(Optional ByRef pno As String = "")
        'Purpose: Calls form to create new product from alter customer.
        On Error Resume Next

        If pno <> "" Then Sk_FrmProduct.Text1.Text = pno

        Sk_FrmProduct.ShowDialog()

    End Sub
    ''' <summary>
    ''' Returns the exe's last write time as a 14-character yyyyMMddHHmmss string, or "" when the
    ''' exe is not found beside the application.
    ''' </summary>
    Public Function pmsExeModifiedDate()
        'PURPOSE:RETURN EXE FILE MODIFIED YEAR,MM,DD,MINUTE ETC
        On Error Resume Next
        Dim lstrappPath As String
        lstrappPath = IO.Path.Combine(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName & ".exe")
        If Not (IO.File.Exists(lstrappPath)) Then Return ""
        Return IO.File.GetLastWriteTime(lstrappPath).ToString("yyyyMMddHHmmss")
    End Function
    ''' <summary>
    ''' Returns 0, 1 or 2 as its own comment describes, and sets the four pmsLock*_Reg flags as side
    ''' effects.
    ''' </summary>
    Public Function pmsCheckValidEntryAccordingToRegistration() As Short
        'Purpose:This is the funtion which return 1 when registration has expired and all entries are locked.
        'Returns 2 when last Entry is more than 5 days older than the exe, otherwise returns 0....
        On Error Resume Next

        Dim lstrSQL As String
        Dim lADORs As Object
        Dim lshtRecCount As Short

        Dim lvntFileObject
        Dim lObjFso
        Dim lintDiffdays As Short

        Dim lDteExeModified As Date

        ' The flags are cleared first so that a lock set by an earlier call does not survive a run
        ' that no longer finds a reason for it.
        pmsLockSALEEntry_Reg = 0
        pmsLockTOUTEntry_Reg = 0
        pmsLockPACKEntry_Reg = 0
        pmsLockALL_Reg = 0


        ''Check If Parameters Table Then no condition applied
        Dim p() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='STOPREGCHECKING'", False, 0, False)
        ' STOPREGCHECKING with fieldvalue1 = 1 returns the default 0 with all flags cleared.
        If p.Length > 0 Then
            If IsDBNull(p(0)("fieldvalue1").ToString) = False Then
                If p(0)("fieldvalue1").ToString = 1 Then Return pmsCheckValidEntryAccordingToRegistration
            End If
        End If


        ''Check WHether Exists exe in the Current Path ,if Not THEN JUST RETURN WITH 0
        lObjFso = New IWshRuntimeLibrary.FileSystemObject
        Dim lstrExeName As String = String.Empty
        lstrExeName = My.Application.Info.AssemblyName
        If lObjFso.FileExists(My.Application.Info.DirectoryPath & "\" & lstrExeName & ".exe") = False Then
            ' If the exe cannot be found, the function returns 0 with no locks.
            Exit Function
        End If

        lvntFileObject = lObjFso.GetFile(My.Application.Info.DirectoryPath & "\" & lstrExeName & ".exe")
        lDteExeModified = lvntFileObject.DateLastModified

        lvntFileObject = Nothing
        lObjFso = Nothing

        'If Now Date greater Than Registration Expired Date
        '=========================================
        Dim dteCurDt As DateTime = Now
        Dim pmsL4 As PmsGuidSourceNet4.main
        pmsL4 = New PmsGuidSourceNet4.main
        pmsL4.main(G_Con, "")
        Dim lStrTillValid As String = String.Empty
        lStrTillValid = LTrim(RTrim(pmsL4.getTillValid))
        If lStrTillValid <> "" Then
            Dim dteTillExp As Date
            ' The expiry string is read as dd/MM/yyyy and converted to midnight of that day. Since
            ' Now is compared against it, any time during the expiry day itself already counts as
            ' past.
            dteTillExp = Mid(lStrTillValid, 4, 2) & "/" & Left(lStrTillValid, 2) & "/" & Right(lStrTillValid, 4)
            ' Expiry locks all four areas at once and skips the last-entry check.
            If dteCurDt > dteTillExp Then
                pmsLockALL_Reg = 1
                pmsLockSALEEntry_Reg = 1
                pmsLockTOUTEntry_Reg = 1
                pmsLockPACKEntry_Reg = 1

                pmsCheckValidEntryAccordingToRegistration = 1
                Exit Function
            End If
        End If
        '============================================
        If LTrim(RTrim(asMdlXML.RegistrationNo)) = "" Then
            ' Yields one row per table (SALE, TOUT, PACK) holding that table's latest invdate. An
            ' empty table gives a null date, and that row is skipped below.
            lstrSQL = "select 'SALE' AS TP, max(invdate) as tot from sale union " & _
     " select  'TOUT' AS TP,max(invdate) as tot from transferout  union " & _
      " select  'PACK' AS TP,max(invdate) as tot from PACK"


            lADORs = New ADODB.Recordset
            lADORs.Open(lstrSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            lshtRecCount = lADORs.RecordCount
            If lshtRecCount > 0 Then

                Do While lADORs.EOF = False
                    If IsDBNull(lADORs.Fields("tot").Value) = False Then

                        lintDiffdays = 0

                        ' This is the exe modification date minus the latest entry date. For
                        ' example, a last sale on day 1 and an exe modified on day 10 gives 9,
                        ' which is more than 5, so SALE is locked and the result becomes 2.
                        lintDiffdays = DateDiff(DateInterval.Day, lADORs.Fields("tot").Value, lDteExeModified)

                        'if 5 days passed it means exe does not upgrade and setup has been used illegally
                        ' so lock the entry in that form
                        If lintDiffdays > 5 Then
                            pmsCheckValidEntryAccordingToRegistration = 2
                            If lADORs.Fields("tp").Value = "SALE" Then
                                pmsLockSALEEntry_Reg = 1
                            Else
                                If lADORs.Fields("tp").Value = "TOUT" Then
                                    pmsLockTOUTEntry_Reg = 1
                                Else
                                    If lADORs.Fields("tp").Value = "PACK" Then
                                        pmsLockPACKEntry_Reg = 1
                                    End If
                                End If
                            End If

                        End If
                    End If
                    lADORs.MoveNext()
                Loop
            End If
            lADORs.Close()
        End If
    End Function
    ''' <summary>
    ''' Runs in two passes. The first pass clears paid on every EMI journal this receipt adjusted
    ''' before, and the second writes the new amounts parsed from lblAdj. Clearing first means
    ''' journals dropped from the receipt end up back at 0.
    ''' </summary>
    Public Sub asUpdateEMIFromMoneyReceipt(ByRef lblAdj As System.Windows.Forms.Label, ByVal asMno As String, Optional ByVal tp As Short = 0)
        'Purpose:This to update the amount paid in emi detail from the journals adjusted in the money receipt
        'lblAdj contains jrlno,,,::amt,,,::date,,,::type,,,
        'PARAMETER TP IS 1 THEN NEED TO JUST CLEAR.
        On Error Resume Next

        Dim strSQL As String
        Dim lADORs As ADODB.Recordset
        strSQL = String.Empty
        strSQL = "select * from adjustvalue where fromno='" & Replace(asMno, "'", "''") & "' and totype='Journal' and [type]=15"

        lADORs = New ADODB.Recordset
        lADORs.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        Do Until lADORs.EOF

            ' adjustvalue rows with type 15 and totype Journal link the receipt number (fromno) to
            ' the journal numbers (tono) whose EMI paid value it set.
            strSQL = "update emidetail set paid=0 where jrlno='" & lADORs.Fields("tono").Value & "'"
            G_Con.Execute(strSQL)
            lADORs.MoveNext()

        Loop
        lADORs.Close()

        ' tp = 1 stops after the clearing pass.
        If tp = 1 Then Exit Sub

        If LTrim(RTrim(lblAdj.Text)) = "" Then Exit Sub

        Dim lStrArr() As String
        Dim jrlMNo() As String
        Dim adjVal() As String
        Dim adjDate() As String
        Dim tblType() As String
        Dim lshtCtr As Short

        ' The label text holds four "::"-separated sections, each a comma list aligned by
        ' position. For example, "J1,J2::500,250::d1,d2::Journal,Bill" sets paid 500 on J1 and
        ' skips J2 because its type is not JOURNAL.
        lStrArr = Split(lblAdj.Text, "::")
        jrlMNo = Split(lStrArr(0), ",")
        adjVal = Split(lStrArr(1), ",")
        adjDate = Split(lStrArr(2), ",")
        tblType = Split(lStrArr(3), ",")

        ' The bounds come from the journal list, so the amount and type lists need at least as
        ' many items as it has.
        For lshtCtr = LBound(jrlMNo) To UBound(jrlMNo)
            'UCase is applied so that the type matches whatever case it was stored in
            If UCase(tblType(lshtCtr)) = "JOURNAL" Then
                strSQL = ""
                strSQL = "Update emidetail set paid=" & Val(adjVal(lshtCtr)) & " where JRLNO='" & Replace(jrlMNo(lshtCtr), "'", "''") & "'"
                G_Con.Execute(strSQL)
            End If
        Next lshtCtr

    End Sub
    ''' <summary>
    ''' Returns 1 to stop the sale and 0 to allow it. asCurQty is ByRef, so the caller's variable
    ''' also receives the grid quantities added below.
    ''' </summary>
    Public Function asCheckMinimumQty(ByRef asMinQty As Double, ByRef asStockQty As Double, ByRef asCurQty As Double, ByRef dg As Object, ByRef PrdName As String, ByRef BatchNo As String) As Short
        'Purpose:This function return 1 if stock is not continue else return 0
        On Error Resume Next

        ' A minimum of 0 means there is nothing to check, so the function returns 0.
        If asMinQty = 0 Then Exit Function
        Dim Tot As Short
        ' CHECKMINQTY defaults to 1 (ask) when the parameter row is absent. A value of 0 disables
        ' the check, and any other positive value blocks the sale outright.
        Dim lintCheckMinQty As Short = 1

        Tot = 0

        Dim pRow() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='CHECKMINQTY'", False, 0, False)
        Tot = pRow.Length
        If Tot > 0 Then
            lintCheckMinQty = pRow(0)("fieldvalue1").ToString
        End If

        If lintCheckMinQty = 0 Then Exit Function

        Dim lshtDG As Short
        Dim lDblAvailableQty As Double
        Dim lstrMMsg As String = String.Empty

        If lintCheckMinQty > 0 Then
            For lshtDG = 0 To dg.rows - 1
                ' Rows match on product and batch concatenated. For each matching row, the
                ' quantities in grid columns 4, 5 and 6 are added to the current quantity.
                If dg.get_TextMatrix(lshtDG, 0) & dg.get_TextMatrix(lshtDG, 1) = PrdName & BatchNo Then
                    asCurQty = asCurQty + Val(dg.get_TextMatrix(lshtDG, 4)) + Val(dg.get_TextMatrix(lshtDG, 5)) + Val(dg.get_TextMatrix(lshtDG, 6))
                End If
            Next

            lDblAvailableQty = 0
            lDblAvailableQty = asStockQty - asCurQty
            ' Reaching the minimum exactly also triggers the check. For example, with stock 50,
            ' current 10 and grid rows adding 15, asCurQty becomes 25 and 25 remain available.
            ' Against a minimum of 30, that triggers the check.
            If lDblAvailableQty <= asMinQty Then
                lstrMMsg = ""
                If lintCheckMinQty = 1 Then
                    lstrMMsg = "Sorry! Minimum Quantity for Product is:" & " " & asMinQty & vbCr & _
                               "After SALE, only" & " " & lDblAvailableQty & " " & "quantity will remain in stock!" & vbCr & _
                               "Do you want to continue?"

                    ' Answering No returns 1 (stop) and answering Yes returns 0 (continue).
                    If MsgBox(lstrMMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "MINIMUM QUANTITY") = MsgBoxResult.No Then
                        asCheckMinimumQty = 1
                        Exit Function
                    End If

                    asCheckMinimumQty = 0
                    Exit Function
                Else
                    lstrMMsg = "Sorry! Minimum Quantity for Product is:" & " " & asMinQty & vbCr & _
                               "After SALE, only" & " " & lDblAvailableQty & " " & "quantity will remain in stock!" & vbCr & _
                               "You can not continue to Sale."

                    MsgBox(lstrMMsg, MsgBoxStyle.Information, "MINIMUM QUANTITY")
                    asCheckMinimumQty = 1
                    Exit Function
                End If
            End If
        End If

        asCheckMinimumQty = 0
    End Function
End Module
