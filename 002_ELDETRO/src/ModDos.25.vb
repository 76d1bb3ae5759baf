' Turns a field key such as "MONEY->MNO" or "INWORDS(QUOTATION->GROSS)" into display text. The key
' is upper-cased and matched in one Select Case. Each branch reads a column of the recordset
' passed as MyTempSale, reads the current row of Mytable3 for party details, or runs a read-only
' static query on G_Con keyed by a number from one of those rows. Amounts come back as two-decimal
' text, balances carry a Cr. or Dr. suffix, and INWORDS keys build a rupee-and-paise sentence
' through RupeesInWords and the shared rps variable. Keys not matched here pass unchanged to
' ParameterValueNextSecond.
Imports ADODB

Partial Module ModDos
    ''' <summary>
    ''' The function returns Nothing when the chosen branch assigns no value, for example an
    ''' unlisted payment-mode code or a lookup that found no row. MyTempSale defaults to Nothing,
    ''' yet every branch that reads one of the Auto*Rs aliases reads through it. Callers of those
    ''' keys must therefore pass a recordset positioned on the wanted row. d4 is not read in this
    ''' function; it is only forwarded to ParameterValueNextSecond in the Case Else branch.
    ''' </summary>
    Function ParameterValueNext(ByVal d1 As String, ByVal d4 As Integer, Optional ByVal MyTempSale As Recordset = Nothing) As Object
        ' These are scratch variables shared by the branches. Exactly one Case runs per call, so
        ' none of them carries a value from one key to another. Mbrs and MBrs are the same
        ' variable because Visual Basic names are not case-sensitive; it holds the document number
        ' used in the detail-table queries.
        Dim Mi, Mbrs, Mpcode As Object
        Dim Mq As Double
        Dim Minvno As Object
        ' AutoFcmsRs is the lookup recordset for the party, detail, sum, district, MSR and
        ' salesperson queries. It is created New on each call and only one branch runs, so it is
        ' still closed when its single Open executes and no branch needs to close it first.
        Dim AutoFcmsRs As New ADODB.Recordset
        ' AutoBalancePaymentRs is opened only by the CREDIT->COPYCOUNT branch to read pcopymaster.
        Dim AutoBalancePaymentRs As New ADODB.Recordset
        Dim Mdate As Date
        ' Mt is the second lookup recordset. It serves the three PACKINGSLIP party-detail queries
        ' and the QUOTATION->DISCOUNTAMT sum over saledetail.
        Dim Mt As New ADODB.Recordset
        Dim Mrecno As Object
        Dim MInwordVal As Object
        Dim MInwordValue As Object
        Dim MBalanceamt, Mvno As Object

        ' These give seven names for the source record: MONEY branches read AutoMoneyRs, QUOTATION
        ' branches read AutoQuotationRs, and so on. After the assignments below, all seven refer
        ' to the one recordset passed as MyTempSale.
        Dim AutoMoneyRs As New ADODB.Recordset
        Dim AutoVoucherRs As New ADODB.Recordset
        Dim AutoCreditRs As New ADODB.Recordset
        Dim AutoReplaceInRs As New ADODB.Recordset
        Dim AutoReplaceOutRs As New ADODB.Recordset
        Dim AutoQuotationRs As New ADODB.Recordset
        Dim AutoJournalRs As New ADODB.Recordset
        ' Object assignment copies the reference, so the New recordsets from the declarations are
        ' replaced and each alias reads the current row of MyTempSale. Moving MyTempSale to
        ' another row before the call changes what every branch sees. If MyTempSale is Nothing,
        ' every alias becomes Nothing as well.
        AutoMoneyRs = MyTempSale
        AutoVoucherRs = MyTempSale
        AutoCreditRs = MyTempSale
        AutoReplaceInRs = MyTempSale
        AutoReplaceOutRs = MyTempSale
        AutoQuotationRs = MyTempSale
        AutoJournalRs = MyTempSale
        ' UCase makes key matching case-insensitive, so "money->mno" and "MONEY->MNO" select the
        ' same branch. Apart from case, the key must match a label character for character,
        ' including the arrow, the INWORDS( ) wrapper and the absence of extra spaces.
        Select Case UCase(d1)
            ' The three PACKINGSLIP keys look up one column of partydetail for the party whose
            ' pcode is on the current row of Mytable3. When no partydetail row matches, the result
            ' is left as Nothing.
            Case "PACKINGSLIP->PARTYECC"
                ' Val reads the leading number of pcode and LTrim turns it back into text for the
                ' SQL. A pcode of "  45" becomes 45, and a non-numeric code becomes 0, which finds
                ' only a partydetail row whose pcode is 0.
                Mt.Open("select partydetail.ECC from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' The static cursor makes RecordCount a real row count. With a forward-only cursor
                ' ADO can report -1, and this test would then skip the value even when a row
                ' exists.
                If Mt.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(Mt.Fields("ECC").Value))
                End If
            Case "PACKINGSLIP->PARTYDIVISION"
                Mt.Open("select partydetail.DIVISION from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Mt.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(Mt.Fields("DIVISION").Value))
                End If
            Case "PACKINGSLIP->PARTYCOMMISSIONERATE"
                Mt.Open("select partydetail.COMMISSIONERATE from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Mt.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(Mt.Fields("COMMISSIONERATE").Value))
                End If
            Case "MONEY->MNO"
                ' MONEY keys either read the header columns held in AutoMoneyRs directly, or use
                ' its mno to query moneydetail joined to party. Text is trimmed on both sides, so
                ' a padded "R12  " comes back as "R12".
                ParameterValueNext = LTrim(RTrim(AutoMoneyRs.Fields("mno").Value))
            Case "MONEY->MDATE"
                ' LTrim on a date converts it to text in the current culture's short date form
                ' before trimming. The CREDIT branches use an explicit dd/MM/yyyy pattern instead,
                ' so the two groups can print the same date differently.
                ParameterValueNext = LTrim(AutoMoneyRs.Fields("mdate").Value)
            Case "MONEY->MOP"
                ' Payment-mode codes map to labels: C to Cash, H to Cheque, D to D.Draft and E to
                ' ECS. Any other code assigns nothing, so the function returns Nothing for it. The
                ' VOUCHER list below has no E entry, and the JOURNAL list sends every code other
                ' than C and H to D.Draft.
                If AutoMoneyRs.Fields("mop").Value = "C" Then
                    ParameterValueNext = "Cash"
                ElseIf AutoMoneyRs.Fields("mop").Value = "H" Then
                    ParameterValueNext = "Cheque"
                ElseIf AutoMoneyRs.Fields("mop").Value = "D" Then
                    ParameterValueNext = "D.Draft"
                ElseIf AutoMoneyRs.Fields("mop").Value = "E" Then
                    ParameterValueNext = "ECS"
                End If
            Case "MONEY->MOPDATE"
                ' Calling ToString on the field value turns a database Null into an empty string,
                ' so an unset mopdate yields "" instead of a conversion error inside LTrim. MOPNO,
                ' MOPbank, MOPpay, narration and cleardate follow the same pattern.
                ParameterValueNext = LTrim(AutoMoneyRs.Fields("mopdate").Value.ToString)
            Case "MONEY->MOPNO"
                ParameterValueNext = LTrim(RTrim(AutoMoneyRs.Fields("MOPNO").Value.ToString))
            Case "MONEY->MOPBANK"
                ParameterValueNext = LTrim(RTrim(AutoMoneyRs.Fields("MOPbank").Value.ToString))
            Case "MONEY->MOPPAY"
                ParameterValueNext = LTrim(RTrim(AutoMoneyRs.Fields("MOPpay").Value.ToString))
            Case "MONEY->NARRATION"
                ParameterValueNext = LTrim(RTrim(AutoMoneyRs.Fields("narration").Value.ToString))
            Case "MONEY->NOOFITEM"
                ' Val over the text form always yields a number. A Null becomes "", and Val("") is
                ' 0, so an empty noofitem prints as "0". A value of "12 pcs" prints as "12"
                ' because Val stops at the first character that cannot continue a number.
                ParameterValueNext = LTrim(RTrim(Val(AutoMoneyRs.Fields("noofitem").Value.ToString)))
            Case "MONEY->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoMoneyRs.Fields("numberd").Value.ToString)))
            Case "MONEY->CLEARDATE"
                ParameterValueNext = LTrim(AutoMoneyRs.Fields("cleardate").Value.ToString)
            Case "MONEY->AUTOINC"
                ' AUTOINC is passed to Val without ToString, so this key needs a non-null column.
                ' A stored 57 comes back as the text "57" once LTrim converts the number.
                ParameterValueNext = LTrim(Val(AutoMoneyRs.Fields("AUTOINC").Value))
            Case "MONEY->DRPARTYNAME"
                ' Each Dr-side party key re-reads mno from the header and queries moneydetail
                ' lines with acctype 'Dr', joined to party on pcode, returning one party column.
                ' mno is written into the SQL as a quoted literal, so it is compared as text.
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' A static recordset with rows already opens on its first row, so MoveFirst only
                ' confirms that position and the result is the first matching line's party. Later
                ' Dr lines are not read. The document needs at least one Dr line, or there is no
                ' current row for the field read that follows.
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
            Case "MONEY->DRPARTYADDRESS1"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value
            Case "MONEY->DRPARTYADDRESS2"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value
            Case "MONEY->DRPARTYADDRESS3"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address3 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value
            Case "MONEY->DRPARTYCITY"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.CITY from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value
            Case "MONEY->DRPARTYSTATE"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value
            ' DRAMOUNT returns the amount of a single Dr line, the first the query returns.
            ' INWORDS(MONEY->DRGROSS) below sums dramount over all lines of the same mno.
            Case "MONEY->DRAMOUNT"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select moneydetail.dramount from moneydetail where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ' The pattern ########0.00 keeps at least one integer digit and exactly two
                ' decimals, rounding the rest. For example, 1234.5 gives "1234.50" and 0.456 gives
                ' "0.46". The extra # positions add no padding, so the text is not right-aligned.
                ParameterValueNext = Format(AutoFcmsRs.Fields("dramount").Value, "########0.00")
            Case "MONEY->CRPARTYNAME"

                ' The Cr-side keys repeat the Dr-side queries with acctype 'Cr', so the party and
                ' amount come from the first credit line of the document.
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
            Case "MONEY->CRPARTYADDRESS1"

                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value
            Case "MONEY->CRPARTYADDRESS2"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value
            Case "MONEY->CRPARTYADDRESS3"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address3 from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value
            Case "MONEY->CRPARTYCITY"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.CITY from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value
            Case "MONEY->CRPARTYSTATE"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from moneydetail inner join party on moneydetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value
            Case "MONEY->CRAMOUNT"
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select moneydetail.cramount from moneydetail where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = Format(AutoFcmsRs.Fields("cramount").Value, "########0.00")
            ' The wording is built from the sum of cramount over every moneydetail line of this
            ' mno, with no acctype filter. SUM always returns one row, so RecordCount is 1 even
            ' with no lines, but cr1 is then Null and cannot be stored in the Double Mq. This key
            ' therefore needs at least one detail line.
            Case "INWORDS(MONEY->CRGROSS)"
                Mrecno = 0
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(cramount) as cr1 from moneydetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                ' MInwordVal is the fractional part rounded to two places, held as text: 125.5
                ' gives "0.50" and 125.004 gives "0.00". Comparing that text with 0 converts it
                ' back to a number, so a fraction that rounds to zero is handled as a whole
                ' amount.
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    ' In the paise path, RupeesInWords receives Mq itself, then the paise as
                    ' MInwordVal * 100, which is 50 for "0.50". Rps and rps are one variable. The
                    ' text RupeesInWords leaves in it is joined as "Rupees ", the rupee words, "
                    ' and Paise ", the paise words and " Only.".
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    ' A whole amount gives "Rupees " plus the words for Mq plus " Only.", with no
                    ' paise clause. For 125.004 this path runs and passes 125.004 unchanged.
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            ' The debit total reuses the alias cr1 for sum(dramount), so the field read below is
            ' the same as in the credit branch. Renaming the alias in the SQL means renaming it in
            ' the Fields call as well.
            Case "INWORDS(MONEY->DRGROSS)"
                Mrecno = 0
                MBrs = AutoMoneyRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(dramount) as cr1 from moneydetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "MONEY->INVTIME"
                ' The named format MEDIUM TIME gives hours and minutes on a 12-hour clock with an
                ' AM/PM designator; any date part of invtime is dropped.
                ParameterValueNext = Format(AutoMoneyRs.Fields("invtime").Value, "MEDIUM TIME")
            ' This branch finds the party on the document's first Cr line and asks ReturnBalance
            ' for that party's balance, passing the day after the entry's date. It then labels the
            ' figure Cr. or Dr. by sign. The two trailing 1 arguments are passed as they stand.
            Case "MONEY->CURRENTBAL"
                MBrs = AutoMoneyRs.Fields("mno").Value
                ' top 1 with no ORDER BY takes whichever Cr line the database returns first. With
                ' several Cr parties, the balance shown belongs to one of them.
                AutoFcmsRs.Open("select top 1  mdate,pcode FROM moneydetail where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Starting from 0 means a document with no Cr line prints "0.00 Dr." without
                ' calling ReturnBalance.
                MBalanceamt = 0
                If AutoFcmsRs.RecordCount > 0 Then
                    Mpcode = AutoFcmsRs.Fields("pcode").Value
                    Mdate = AutoFcmsRs.Fields("mdate").Value
                    ' One day is added before the call, so an entry dated on a given day hands the
                    ' following day to ReturnBalance.
                    Mdate = Mdate.AddDays(1)
                    MBalanceamt = ReturnBalance(Microsoft.VisualBasic.Val(Mpcode), Mdate, 1, 1)
                End If
                ' Negative balances are flipped and tagged Cr., while zero and positive ones are
                ' tagged Dr. For example, -1500.5 gives "1500.50 Cr." and 320 gives "320.00 Dr.".
                ' The two patterns differ only in optional # positions, which do not change the
                ' output.
                If MBalanceamt < 0 Then Mvno = Format(MBalanceamt * -1, "######0.00") & " Cr." Else Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt), "#######0.00") & " Dr."
                ParameterValueNext = Mvno
            Case "MONEY->BOOKRECNO"
                ' MRecno is returned as the raw field value with no trimming or formatting, so its
                ' type and any padding reach the caller unchanged.
                ParameterValueNext = AutoMoneyRs.Fields("MRecno").Value
            Case "MONEY->SALESPERSON"
                MBrs = AutoMoneyRs.Fields("mno").Value
                ' money is bracketed because MONEY is also a SQL data type name. The header's
                ' SalesPersonNo is matched against party.pcode. No row count is checked before the
                ' read, so the document needs a SalesPersonNo that exists in party.
                AutoFcmsRs.Open("select party.pname from [money] inner join party on [money].SalesPersonNo=party.pcode where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
                'VOUCHER  
            Case "VOUCHER->MNO"
                ' VOUCHER keys repeat the MONEY ones against voucherdetail, reading the header
                ' through AutoVoucherRs, which is the same MyTempSale recordset.
                ParameterValueNext = LTrim(RTrim(AutoVoucherRs.Fields("mno").Value))
            Case "VOUCHER->MDATE"
                ParameterValueNext = LTrim(AutoVoucherRs.Fields("mdate").Value)
            ' Voucher payment modes map C, H and D as MONEY does; E and every other code leave the
            ' result as Nothing.
            Case "VOUCHER->MOP"
                If AutoVoucherRs.Fields("mop").Value = "C" Then
                    ParameterValueNext = "Cash"
                ElseIf AutoVoucherRs.Fields("mop").Value = "H" Then
                    ParameterValueNext = "Cheque"
                ElseIf AutoVoucherRs.Fields("mop").Value = "D" Then
                    ParameterValueNext = "D.Draft"
                End If
            Case "VOUCHER->MOPDATE"
                ParameterValueNext = LTrim(AutoVoucherRs.Fields("mopdate").Value.ToString)
            Case "VOUCHER->MOPNO"
                ParameterValueNext = LTrim(RTrim(AutoVoucherRs.Fields("MOPNO").Value.ToString))
            Case "VOUCHER->MOPBANK"
                ParameterValueNext = LTrim(RTrim(AutoVoucherRs.Fields("MOPbank").Value.ToString))
            Case "VOUCHER->MOPPAY"
                ParameterValueNext = LTrim(RTrim(AutoVoucherRs.Fields("MOPpay").Value.ToString))
            Case "VOUCHER->NARRATION"
                ParameterValueNext = LTrim(RTrim(AutoVoucherRs.Fields("narration").Value.ToString))
            Case "VOUCHER->NOOFITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoVoucherRs.Fields("noofitem").Value.ToString)))
            Case "VOUCHER->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoVoucherRs.Fields("numberd").Value.ToString)))
            Case "VOUCHER->CLEARDATE"
                ParameterValueNext = LTrim(AutoVoucherRs.Fields("cleardate").Value.ToString)
            Case "VOUCHER->AUTOINC"
                ParameterValueNext = LTrim(Val(AutoVoucherRs.Fields("AUTOINC").Value))
            Case "VOUCHER->DRPARTYNAME"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
            Case "VOUCHER->DRPARTYADDRESS1"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ' Adding ToString to the party column turns a Null address into an empty string,
                ' so a party without address1 prints blank. The MONEY and JOURNAL address keys
                ' return the raw field value instead, which can be DBNull.
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value.ToString
            Case "VOUCHER->DRPARTYADDRESS2"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value.ToString
            Case "VOUCHER->DRPARTYADDRESS3"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address3 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value.ToString
            Case "VOUCHER->DRPARTYCITY"
                MBrs = AutoVoucherRs.Fields("mno").Value.ToString
                AutoFcmsRs.Open("select party.CITY from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value.ToString
            Case "VOUCHER->DRPARTYSTATE"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value.ToString
            Case "VOUCHER->DRAMOUNT"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select voucherdetail.dramount from voucherdetail where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = Format(AutoFcmsRs.Fields("dramount").Value, "########0.00")
            Case "VOUCHER->CRPARTYNAME"


                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value.ToString
            Case "VOUCHER->CRPARTYADDRESS1"

                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value.ToString
            Case "VOUCHER->CRPARTYADDRESS2"

                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value.ToString
            Case "VOUCHER->CRPARTYADDRESS3"
                MBrs = AutoVoucherRs.Fields("mno").Value.ToString
                AutoFcmsRs.Open("select party.address3 from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value
            Case "VOUCHER->CRPARTYCITY"

                MBrs = AutoVoucherRs.Fields("mno").Value.ToString
                AutoFcmsRs.Open("select party.CITY from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value.ToString
            Case "VOUCHER->CRPARTYSTATE"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from voucherdetail inner join party on voucherdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value.ToString
            Case "VOUCHER->CRAMOUNT"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select voucherdetail.cramount from voucherdetail where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = Format(AutoFcmsRs.Fields("cramount").Value, "########0.00")
            ' The voucher total in words follows the MONEY procedure over voucherdetail: cramount
            ' is summed across all lines, the fraction is rounded to two places, and the paise
            ' clause appears only when that rounded fraction is non-zero.
            Case "INWORDS(VOUCHER->CRGROSS)"
                Mrecno = 0
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(cramount) as cr1 from voucherdetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "INWORDS(VOUCHER->DRGROSS)"
                Mrecno = 0
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(dramount) as cr1 from voucherdetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            ' The voucher balance takes its party from the first Dr line, whereas the MONEY
            ' version uses the first Cr line. The sign rule and the "0.00 Dr." default are the
            ' same.
            Case "VOUCHER->CURRENTBAL"
                MBrs = AutoVoucherRs.Fields("mno").Value
                AutoFcmsRs.Open("select top 1  mdate,pcode FROM voucherdetail where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                MBalanceamt = 0
                If AutoFcmsRs.RecordCount > 0 Then
                    Mpcode = AutoFcmsRs.Fields("pcode").Value
                    Mdate = AutoFcmsRs.Fields("mdate").Value
                    Mdate = Mdate.AddDays(1)
                    MBalanceamt = ReturnBalance(Microsoft.VisualBasic.Val(Mpcode), Mdate, 1, 1)
                End If
                ' Val on the negated balance returns the same number, so -75.25 still prints as
                ' "75.25 Cr.".
                If MBalanceamt < 0 Then Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt * -1), "######0.00") & " Cr." Else Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt), "#######0.00") & " Dr."
                ParameterValueNext = Mvno
            Case "JOURNAL->MNO"
                ' JOURNAL keys read AutoJournalRs and query JOURNALdetail with the same shapes as
                ' the MONEY and VOUCHER groups.
                ParameterValueNext = LTrim(RTrim(AutoJournalRs.Fields("mno").Value))
            Case "JOURNAL->MDATE"
                ParameterValueNext = LTrim(AutoJournalRs.Fields("mdate").Value)
            ' Unlike MONEY and VOUCHER, the journal mapping ends in Else, so every code other than
            ' C or H, including a blank one, prints as D.Draft.
            Case "JOURNAL->MOP"
                If AutoJournalRs.Fields("mop").Value = "C" Then
                    ParameterValueNext = "Cash"
                ElseIf AutoJournalRs.Fields("mop").Value = "H" Then
                    ParameterValueNext = "Cheque"
                Else
                    ParameterValueNext = "D.Draft"
                End If
            Case "JOURNAL->MOPDATE"
                ParameterValueNext = LTrim(AutoJournalRs.Fields("mopdate").Value.ToString)
            Case "JOURNAL->MOPNO"
                ParameterValueNext = LTrim(RTrim(AutoJournalRs.Fields("MOPNO").Value.ToString))
            Case "JOURNAL->MOPBANK"
                ParameterValueNext = LTrim(RTrim(AutoJournalRs.Fields("MOPbank").Value.ToString))
            Case "JOURNAL->MOPPAY"
                ParameterValueNext = LTrim(RTrim(AutoJournalRs.Fields("MOPpay").Value.ToString))
            Case "JOURNAL->NARRATION"
                ParameterValueNext = LTrim(RTrim(AutoJournalRs.Fields("narration").Value.ToString))
            Case "JOURNAL->NOOFITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoJournalRs.Fields("noofitem").Value.ToString)))
            Case "JOURNAL->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoJournalRs.Fields("numberd").Value.ToString)))
            Case "JOURNAL->CLEARDATE"
                ParameterValueNext = LTrim(AutoJournalRs.Fields("cleardate").Value.ToString)
            Case "JOURNAL->AUTOINC"
                ParameterValueNext = LTrim(Val(AutoJournalRs.Fields("AUTOINC").Value))
            Case "JOURNAL->DRPARTYNAME"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
            Case "JOURNAL->DRPARTYADDRESS1"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value
            Case "JOURNAL->DRPARTYADDRESS2"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value
            Case "JOURNAL->DRPARTYADDRESS3"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address3 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value
            Case "JOURNAL->DRPARTYCITY"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.CITY from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value
            Case "JOURNAL->DRPARTYSTATE"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value
            Case "JOURNAL->DRAMOUNT"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select JOURNALdetail.dramount from JOURNALdetail where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = Format(AutoFcmsRs.Fields("dramount").Value, "########0.00")
            Case "JOURNAL->CRPARTYNAME"


                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.pname from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("pname").Value
            Case "JOURNAL->CRPARTYADDRESS1"

                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address1 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address1").Value
            Case "JOURNAL->CRPARTYADDRESS2"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address2 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address2").Value
            Case "JOURNAL->CRPARTYADDRESS3"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.address3 from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("address3").Value
            Case "JOURNAL->CRPARTYCITY"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.CITY from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("CITY").Value
            Case "JOURNAL->CRPARTYSTATE"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select party.STATE from JOURNALdetail inner join party on JOURNALdetail.pcode=party.pcode where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = AutoFcmsRs.Fields("STATE").Value
            Case "JOURNAL->CRAMOUNT"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select JOURNALdetail.cramount from JOURNALdetail where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                ParameterValueNext = Format(AutoFcmsRs.Fields("cramount").Value, "########0.00")
            Case "INWORDS(JOURNAL->CRGROSS)"
                ' The journal total is worded as in the MONEY branch, summing cramount across all
                ' JOURNALdetail lines of the mno whatever their acctype.
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(cramount) as cr1 from JOURNALdetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "INWORDS(JOURNAL->DRGROSS)"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select sum(dramount) as cr1 from JOURNALdetail where mno ='" & LTrim(MBrs) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then AutoFcmsRs.MoveFirst()
                Mq = AutoFcmsRs.Fields("cr1").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            ' A journal has two balance keys. DRCURRENTBAL takes the party from the first Dr line
            ' and CRCURRENTBAL from the first Cr line. Each passes that line's date plus one day
            ' to ReturnBalance and falls back to "0.00 Dr." when no line matches.
            Case "JOURNAL->DRCURRENTBAL"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select top 1  mdate,pcode FROM journaldetail where mno ='" & LTrim(MBrs) & "' and acctype='Dr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                MBalanceamt = 0
                If AutoFcmsRs.RecordCount > 0 Then
                    Mpcode = AutoFcmsRs.Fields("pcode").Value
                    Mdate = AutoFcmsRs.Fields("mdate").Value
                    Mdate = Mdate.AddDays(1)
                    MBalanceamt = ReturnBalance(Microsoft.VisualBasic.Val(Mpcode), Mdate, 1, 1)
                End If
                If MBalanceamt < 0 Then Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt * -1), "######0.00") & " Cr." Else Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt), "#######0.00") & " Dr."
                ParameterValueNext = Mvno
            Case "JOURNAL->CRCURRENTBAL"
                MBrs = AutoJournalRs.Fields("mno").Value
                AutoFcmsRs.Open("select top 1  mdate,pcode FROM journaldetail where mno ='" & LTrim(MBrs) & "' and acctype='Cr'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                MBalanceamt = 0
                If AutoFcmsRs.RecordCount > 0 Then
                    Mpcode = AutoFcmsRs.Fields("pcode").Value
                    Mdate = AutoFcmsRs.Fields("mdate").Value
                    Mdate = Mdate.AddDays(1)
                    MBalanceamt = ReturnBalance(Microsoft.VisualBasic.Val(Mpcode), Mdate, 1, 1)
                End If
                ' Here Val is applied before negating, while the other balance branches negate
                ' first. Both orders give the same positive figure; for example, -40 becomes
                ' "40.00 Cr.".
                If MBalanceamt < 0 Then Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt) * -1, "######0.00") & " Cr." Else Mvno = Format(Microsoft.VisualBasic.Val(MBalanceamt), "#######0.00") & " Dr."
                ParameterValueNext = Mvno
                'QUOTATION
            Case "QUOTATION->INVNO"
                ' QUOTATION keys read the header through AutoQuotationRs. Party columns come from
                ' the current row of Mytable3, and the salesperson, MSR, district and discount
                ' lookups go through AutoFcmsRs or Mt.
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("invno").Value))
            Case "QUOTATION->INVDATE"
                ' Date columns such as invdate, orderdate, challandate, lrdate and duedate become
                ' text through LTrim/RTrim in the current culture's short date form, not a fixed
                ' pattern.
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("invdate").Value))
            Case "QUOTATION->LRNO"
                ' These text columns use RTrim only, keeping leading spaces. No ToString is
                ' applied, so the column must not be Null.
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("lrno").Value)
            Case "QUOTATION->ORDERDATE"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("orderdate").Value))
            Case "QUOTATION->TRANSPORT"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("transport").Value)
            Case "QUOTATION->NOFCASES"
                ' Val on the raw field returns plain digits for counts, so 5 prints as "5", not
                ' "5.00".
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("nofcases").Value)))
            Case "QUOTATION->CHALLANNO"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("challanno").Value)
            Case "QUOTATION->CHALLANDATE"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("challandate").Value))
            Case "QUOTATION->AMOUNT"
                ' Amount-like columns go through Val first and then the two-decimal pattern, so
                ' 2500 gives "2500.00" and a non-numeric value gives "0.00".
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("amount").Value), "########0.00")
            Case "QUOTATION->SALETAX"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("saletax").Value), "########0.00")
            Case "QUOTATION->SALETAXPER"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("saletaxper").Value), "#######0.00")
            Case "QUOTATION->TOT"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("tot").Value), "########0.00")
            Case "QUOTATION->TOTPER"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("totper").Value), "########0.00")
            Case "QUOTATION->GROSS"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("gross").Value), "########0.00")
            Case "QUOTATION->CASHDISCOUNT"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("cashdiscount").Value), "########0.00")
            Case "QUOTATION->CASHDISCOUNTPER"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("cashdiscountper").Value), "#########0.00")
            Case "QUOTATION->NOITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("noitem").Value)))
            Case "QUOTATION->PAID"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("paid").Value), "########0.00")
            Case "QUOTATION->TOTAL"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("total").Value), "########0.00")
            Case "QUOTATION->TAXES"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("taxes").Value)))
            Case "QUOTATION->EXTRATOT"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("extratot").Value)))
            Case "QUOTATION->EXTRATOTPER"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("extratotper").Value)))
            Case "QUOTATION->LRDATE"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("lrdate").Value))
            Case "QUOTATION->FRIEGHT"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("frieght").Value), "########0.00")
            Case "QUOTATION->REMARKS"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("remarks").Value)
            Case "QUOTATION->TAXNO"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("taxno").Value)))
            Case "QUOTATION->TOTALTAX"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("totaltax").Value)))
            Case "QUOTATION->DUEDATE"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("duedate").Value))
            Case "QUOTATION->BANK"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("bank").Value)
            Case "QUOTATION->PRODWISETAX"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("prodwisetax").Value), "########0.00")
            Case "QUOTATION->PRODWISEDISCOUNT"
                ParameterValueNext = Format(Val(AutoQuotationRs.Fields("prodwisediscount").Value), "########0.00")
            Case "QUOTATION->ADDRESS1"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("address1").Value)
            Case "QUOTATION->ADDRESS2"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("address2").Value)
            Case "QUOTATION->RDPERMIT"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("rdpermit").Value)
            Case "QUOTATION->ORDERNO"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("orderno").Value)
            Case "QUOTATION->ROUNDEDOFF"
                ' ##0.00 shows the sign and two decimals of the rounding figure: -0.4 gives
                ' "-0.40" and 0.25 gives "0.25".
                ParameterValueNext = Format(AutoQuotationRs.Fields("roundedoff").Value, "##0.00")
            Case "QUOTATION->PRIVATEMARK"
                ParameterValueNext = RTrim(AutoQuotationRs.Fields("privatemark").Value)
            Case "QUOTATION->CASHDISCOUNTON"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("cashdiscounton").Value)))
            Case "QUOTATION->MASTERDIS"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("masterdis").Value)))
            Case "QUOTATION->MASTERTAX"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("mastertax").Value))
            Case "QUOTATION->TYPE"
                ParameterValueNext = LTrim(RTrim(AutoQuotationRs.Fields("type").Value))
            Case "QUOTATION->PACKNO"
                ParameterValueNext = LTrim(RTrim(Val(AutoQuotationRs.Fields("packno").Value)))
            Case "QUOTATION->INVOICETYPE"
                ' invoicetype 1 maps to " CASH" and 2 to " CREDIT", each keeping its leading space
                ' in the output. Any other value returns Nothing.
                If AutoQuotationRs.Fields("invoicetype").Value = 1 Then
                    ParameterValueNext = " CASH"
                ElseIf AutoQuotationRs.Fields("invoicetype").Value = 2 Then
                    ParameterValueNext = " CREDIT"
                End If
            Case "QUOTATION->ADJUSTMENT"
                ParameterValueNext = Format(AutoQuotationRs.Fields("adjustment").Value, "#########0.00")
            Case "INWORDS(QUOTATION->GROSS)"
                ' The gross is read straight from the quotation record, so no query runs here. A
                ' Null gross cannot be stored in the Double Mq.
                Mq = AutoQuotationRs.Fields("gross").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "INWORDS(QUOTATION->GROSS-QUOTATION->ADJUSTMENT)"
                ' This variant subtracts adjustment from gross and words the difference with no
                ' paise clause. It puts " Rupees Only." after the words instead of "Rupees "
                ' before them. For example, gross 1050 with adjustment 50 passes 1000 to
                ' RupeesInWords.
                Call RupeesInWords(AutoQuotationRs.Fields("gross").Value - AutoQuotationRs.Fields("adjustment").Value, rps)
                MInwordValue = Rps & " Rupees Only."
                ParameterValueNext = MInwordValue
            Case "INWORDS(QUOTATION->GROSS-QUOTATION->PADJUSTMENT)"
                ' This works like the adjustment variant above but subtracts the quotation
                ' record's padjustment column.
                Call RupeesInWords(AutoQuotationRs.Fields("gross").Value - AutoQuotationRs.Fields("padjustment").Value, rps)
                MInwordValue = Rps & " Rupees Only."
                ParameterValueNext = MInwordValue
            Case "QUOTATION->SALESPERSON"
                ' salespersonno is joined into the SQL unquoted, so it is compared as a number.
                ' When no party matches, the result stays Nothing, unlike the MSR and district
                ' lookups, which return a single space.
                AutoFcmsRs.Open("select pname from party where pcode=" & AutoQuotationRs.Fields("salespersonno").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("pname").Value.ToString))
                End If

            Case "QUOTATION->MSR"
                ' The MSR name is looked up by the msrno on Mytable3's current row, not on the
                ' quotation record. When no row matches, the result is a single space rather than
                ' an empty string.
                AutoFcmsRs.Open("select msrname from msr where msrno=" & Mytable3.Fields("msrno").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("msrname").Value))
                Else
                    ParameterValueNext = " "
                End If

            Case "QUOTATION->PARTYDISTRICT"

                ' The district name comes from the district table using Mytable3's partydistrict
                ' number. A missing district yields " ".
                AutoFcmsRs.Open("select districtname from district where districtno=" & Mytable3.Fields("partydistrict").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("districtname").Value))
                Else
                    ParameterValueNext = " "
                End If

            Case "QUOTATION->PARTYNAME"
                ' Party fields are read from Mytable3's current row, which the caller must have
                ' positioned on this document's party. LTrim/RTrim here requires a non-null
                ' column.
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "QUOTATION->PARTYADDRESS1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "QUOTATION->PARTYADDRESS2"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "QUOTATION->PARTYADDRESS3"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "QUOTATION->PARTYCITY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "QUOTATION->PARTYPINCODE"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "QUOTATION->PARTYPHONE1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "QUOTATION->PARTYDLNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "QUOTATION->PARTYCSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "QUOTATION->PARTYBSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "QUOTATION->PARTYTRANSPORT"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "QUOTATION->PARTYBANK"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "QUOTATION->PARTYCONTACTPERSON"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "QUOTATION->DISCOUNTAMT"


                ' This totals discount minus discountrs over all saledetail lines of the invno. A
                ' line with discount 100 and discountrs 25 contributes 75, giving "75.00" on its
                ' own.
                Minvno = AutoQuotationRs.Fields("invno").Value
                Mt.Open("select sum(discount-discountrs) as m2 from saledetail where invno='" & LTrim(Minvno) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' When no saledetail line matches, SUM returns Null rather than zero, and this
                ' test turns it into "0.00".
                If Not IsDBNull(Mt.Fields("m2").Value) Then
                    ParameterValueNext = Format(Mt.Fields("m2").Value, "########0.00")
                Else
                    ParameterValueNext = Format(0, "####0.00")
                End If
            Case "QUOTATION->PARTYPRINTNAME"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("printname").Value))
            Case "CREDIT->CREDITNO"
                ' CREDIT keys read the header through AutoCreditRs. Numeric columns are formatted
                ' directly with #######0.00, without the Val step the QUOTATION keys use.
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("creditno").Value))
            Case "CREDIT->CREDITDATE"
                ' dd/MM/yyyy gives a two-digit day, a two-digit month and a four-digit year. In
                ' .NET formatting, the / is replaced by the current culture's date separator.
                ParameterValueNext = Format(AutoCreditRs.Fields("CREDITdate").Value, "dd/MM/yyyy")
            Case "CREDIT->NOOFITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoCreditRs.Fields("noofitem").Value)))
            Case "CREDIT->AMOUNT"
                ParameterValueNext = Format(AutoCreditRs.Fields("amount").Value, "#######0.00")
            Case "CREDIT->GROSS"
                ParameterValueNext = Format(AutoCreditRs.Fields("GROSS").Value, "#######0.00")
            Case "CREDIT->LESSDISCOUNT"
                ParameterValueNext = Format(AutoCreditRs.Fields("lessdiscount").Value, "#######0.00")
            Case "CREDIT->PRODTAX"
                ParameterValueNext = Format(AutoCreditRs.Fields("PRODTAX").Value, "#######0.00")
            Case "CREDIT->TOTALTAX"
                ParameterValueNext = Format(AutoCreditRs.Fields("TOTALTAX").Value, "#######0.00")
            Case "CREDIT->TOTALTAXPER"
                ParameterValueNext = Format(AutoCreditRs.Fields("TOTALTAXPER").Value, "#######0.00")
            Case "CREDIT->LESSDISCOUNTPER"
                ParameterValueNext = Format(AutoCreditRs.Fields("LESSDISCOUNTPER").Value, "#######0.00")
            Case "CREDIT->PRODTAXPER"
                ParameterValueNext = Format(AutoCreditRs.Fields("PRODTAXPER").Value, "#######0.00")
            Case "CREDIT->REMARKS"
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("REMARKS").Value))
            Case "CREDIT->PAID"
                ParameterValueNext = Format(AutoCreditRs.Fields("PAID").Value, "#######0.00")
            Case "CREDIT->ADJUSTMENT"
                ParameterValueNext = Format(AutoCreditRs.Fields("ADJUSTMENT").Value, "#######0.00")
            Case "CREDIT->REFNO"
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("REFNO").Value))
            Case "CREDIT->ROUNDEDOFF"
                ParameterValueNext = Format(AutoCreditRs.Fields("roundedoff").Value, "#######0.00")
            Case "CREDIT->FREIGHT"
                ParameterValueNext = Format(AutoCreditRs.Fields("FREIGHT").Value, "#######0.00")
            Case "CREDIT->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoCreditRs.Fields("NUMBERD").Value)))
            Case "CREDIT->CASHDISCOUNTON"
                ParameterValueNext = Format(AutoCreditRs.Fields("cashdiscounton").Value, "#######0.00")
            Case "CREDIT->CASHDISCOUNTPER"
                ParameterValueNext = Format(AutoCreditRs.Fields("cashdiscountPER").Value, "#######0.00")
            Case "CREDIT->CASHDISCOUNTAMT"
                ParameterValueNext = Format(AutoCreditRs.Fields("cashdiscountAMT").Value, "#######0.00")
            Case "CREDIT->CLAIMDATE"
                ParameterValueNext = Format(AutoCreditRs.Fields("CLAIMdate").Value, "dd/MM/yyyy")
            Case "CREDIT->NOFCASES"
                ParameterValueNext = LTrim(RTrim(Val(AutoCreditRs.Fields("NOFCASES").Value)))
            Case "CREDIT->LRNO"
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("LRNO").Value))
            Case "CREDIT->LRDATE"
                ParameterValueNext = Format(AutoCreditRs.Fields("LRDATE").Value, "dd/MM/yyyy")
            Case "CREDIT->TRANSPORT"
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("TRANSPORT").Value))
            Case "CREDIT->PRIVATEMARK"
                ParameterValueNext = LTrim(RTrim(AutoCreditRs.Fields("PRIVATEMARK").Value))
            Case "CREDIT->COPYCOUNT"
                ' This looks up pcopymaster by the numeric value of the credit record's printcopy;
                ' Val turns a blank or non-numeric printcopy into 0. When the printcopy found
                ' there is Null, the credit record's own printcopy is returned instead.
                AutoBalancePaymentRs.Open("select printcopy as qqt from pcopymaster where pcopyno = " & LTrim(Val(AutoCreditRs.Fields("printcopy").Value)), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Not IsDBNull(AutoBalancePaymentRs.Fields("qqt").Value) Then
                    ParameterValueNext = AutoBalancePaymentRs.Fields("qqt").Value
                Else
                    ParameterValueNext = AutoCreditRs.Fields("printcopy").Value
                End If
            Case "INWORDS(CREDIT->GROSS)"
                ' The credit note's gross is worded from the record with the same rupee-and-paise
                ' split as the other single-amount INWORDS keys.
                Mq = AutoCreditRs.Fields("gross").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "CREDIT->PARTYDISTRICT"
                ' This is the same district lookup as in QUOTATION, again keyed by Mytable3 rather
                ' than by the credit record.
                AutoFcmsRs.Open("select districtname from district where districtno=" & Mytable3.Fields("partydistrict").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("districtname").Value))
                Else
                    ParameterValueNext = " "
                End If
            Case "CREDIT->PARTYNAME"
                ' CREDIT adds party STATE, prefby and PRINTNAME to the QUOTATION party set. All of
                ' them read Mytable3's current row.
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "CREDIT->PARTYADDRESS1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "CREDIT->PARTYADDRESS2"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "CREDIT->PARTYADDRESS3"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "CREDIT->PARTYCITY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "CREDIT->PARTYSTATE"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("STATE").Value))
            Case "CREDIT->PARTYPINCODE"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "CREDIT->PARTYPHONE1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "CREDIT->PARTYDLNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "CREDIT->PARTYCSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "CREDIT->PARTYBSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "CREDIT->PARTYTRANSPORT"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "CREDIT->PARTYBANK"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "CREDIT->PARTYCONTACTPERSON"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "CREDIT->PARTYREFBY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("prefby").Value))
            Case "CREDIT->PARTYPRINTNAME"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("PRINTNAME").Value))
            Case "CREDIT->ADDRESS1"
                ' address1 and address2 here are the credit record's own columns, separate from
                ' PARTYADDRESS1 and PARTYADDRESS2, which come from the party row.
                ParameterValueNext = RTrim(AutoCreditRs.Fields("address1").Value)
            Case "CREDIT->ADDRESS2"
                ParameterValueNext = RTrim(AutoCreditRs.Fields("address2").Value)
            Case "REPLACEIN->CREDITNO"
                ' REPLACEIN reads AutoReplaceInRs with the CREDIT set of columns. creditno goes
                ' through Val here, so a stored "0042" prints as "42".
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceInRs.Fields("creditno").Value)))
            Case "REPLACEIN->CREDITDATE"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("CREDITdate").Value, "dd/MM/yyyy")
            Case "REPLACEIN->NOOFITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceInRs.Fields("noofitem").Value)))
            Case "REPLACEIN->AMOUNT"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("amount").Value, "#######0.00")
            Case "REPLACEIN->GROSS"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("GROSS").Value, "#######0.00")
            Case "REPLACEIN->LESSDISCOUNT"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("lessdiscount").Value, "#######0.00")
            Case "REPLACEIN->PRODTAX"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("PRODTAX").Value, "#######0.00")
            Case "REPLACEIN->TOTALTAX"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("TOTALTAX").Value, "#######0.00")
            Case "REPLACEIN->TOTALTAXPER"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("TOTALTAXPER").Value, "#######0.00")
            Case "REPLACEIN->LESSDISCOUNTPER"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("LESSDISCOUNTPER").Value, "#######0.00")
            Case "REPLACEIN->PRODTAXPER"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("PRODTAXPER").Value, "#######0.00")
            Case "REPLACEIN->REMARKS"
                ParameterValueNext = LTrim(RTrim(AutoReplaceInRs.Fields("REMARKS").Value))
            Case "REPLACEIN->PAID"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("PAID").Value, "#######0.00")
            Case "REPLACEIN->ADJUSTMENT"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("ADJUSTMENT").Value, "#######0.00")
            Case "REPLACEIN->REFNO"
                ParameterValueNext = LTrim(RTrim(AutoReplaceInRs.Fields("REFNO").Value))
            Case "REPLACEIN->ROUNDEDOFF"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("roundedoff").Value, "#######0.00")
            Case "REPLACEIN->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceInRs.Fields("NUMBERD").Value)))
            Case "REPLACEIN->NOFCASES"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceInRs.Fields("NOFCASES").Value)))
            Case "REPLACEIN->LRNO"
                ParameterValueNext = LTrim(RTrim(AutoReplaceInRs.Fields("LRNO").Value))
            Case "REPLACEIN->LRDATE"
                ParameterValueNext = Format(AutoReplaceInRs.Fields("LRdate").Value, "dd/MM/yyyy")
            Case "REPLACEIN->TRANSPORT"
                ParameterValueNext = LTrim(RTrim(AutoReplaceInRs.Fields("TRANSPORT").Value))
            Case "REPLACEIN->PRIVATEMARK"
                ParameterValueNext = LTrim(RTrim(AutoReplaceInRs.Fields("PRIVATEMARK").Value))
            Case "INWORDS(REPLACEIN->GROSS)"
                ' The gross is worded from the replacement-in record with the same two-decimal
                ' paise test as the other INWORDS keys.
                Mq = AutoReplaceInRs.Fields("gross").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "REPLACEIN->PARTYDISTRICT"
                ' This is the district lookup keyed by Mytable3, as in the other groups, returning
                ' " " when the district is absent.
                AutoFcmsRs.Open("select districtname from district where districtno=" & Mytable3.Fields("partydistrict").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("districtname").Value))
                Else
                    ParameterValueNext = " "
                End If
            Case "REPLACEIN->PARTYNAME"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "REPLACEIN->PARTYADDRESS1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "REPLACEIN->PARTYADDRESS2"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "REPLACEIN->PARTYADDRESS3"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "REPLACEIN->PARTYCITY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "REPLACEIN->PARTYPINCODE"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "REPLACEIN->PARTYPHONE1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "REPLACEIN->PARTYDLNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "REPLACEIN->PARTYCSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "REPLACEIN->PARTYBSTNO"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "REPLACEIN->PARTYTRANSPORT"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "REPLACEIN->PARTYBANK"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "REPLACEIN->PARTYCONTACTPERSON"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "REPLACEIN->PARTYREFBY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("prefby").Value))
            Case "REPLACEIN->PARTYPRINTNAME"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("PRINTNAME").Value))
                'REPLACEOUT
            Case "REPLACEOUT->INVNO"
                ' REPLACEOUT keys mirror QUOTATION against AutoReplaceOutRs. invno goes through
                ' Val here, unlike QUOTATION->INVNO, so only its leading number is printed.
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("invno").Value)))
            Case "REPLACEOUT->INVDATE"
                ParameterValueNext = LTrim(RTrim(AutoReplaceOutRs.Fields("invdate").Value))
            Case "REPLACEOUT->LRNO"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("lrno").Value)
            Case "REPLACEOUT->ORDERDATE"
                ' Several REPLACEOUT text and date keys add ToString, so a Null column returns an
                ' empty string instead of failing the trim.
                ParameterValueNext = LTrim(RTrim(AutoReplaceOutRs.Fields("orderdate").Value.ToString))
            Case "REPLACEOUT->TRANSPORT"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("transport").Value.ToString)
            Case "REPLACEOUT->NOFCASES"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("nofcases").Value.ToString)))
            Case "REPLACEOUT->CHALLANNO"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("challanno").Value.ToString)
            Case "REPLACEOUT->CHALLANDATE"
                ParameterValueNext = LTrim(RTrim(AutoReplaceOutRs.Fields("challandate").Value.ToString))
            Case "REPLACEOUT->AMOUNT"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("amount").Value), "########0.00")
            Case "REPLACEOUT->SALETAX"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("saletax").Value), "########0.00")
            Case "REPLACEOUT->SALETAXPER"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("saletaxper").Value), "#######0.00")
            Case "REPLACEOUT->TOT"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("tot").Value), "########0.00")
            Case "REPLACEOUT->TOTPER"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("totper").Value), "########0.00")
            Case "REPLACEOUT->GROSS"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("gross").Value), "########0.00")
            Case "REPLACEOUT->CASHDISCOUNT"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("cashdiscount").Value), "########0.00")
            Case "REPLACEOUT->CASHDISCOUNTPER"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("cashdiscountper").Value), "#########0.00")
            Case "REPLACEOUT->NOITEM"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("noitem").Value)))
            Case "REPLACEOUT->PAID"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("paid").Value), "########0.00")
            Case "REPLACEOUT->TOTAL"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("total").Value), "########0.00")
            Case "REPLACEOUT->TAXES"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("taxes").Value.ToString)))
            Case "REPLACEOUT->EXTRATOT"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("extratot").Value.ToString)))
            Case "REPLACEOUT->EXTRATOTPER"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("extratotper").Value.ToString)))
            Case "REPLACEOUT->LRDATE"
                ParameterValueNext = LTrim(RTrim(AutoReplaceOutRs.Fields("lrdate").Value.ToString))
            Case "REPLACEOUT->FRIEGHT"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("frieght").Value), "########0.00")
            Case "REPLACEOUT->REMARKS"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("remarks").Value.ToString)
            Case "REPLACEOUT->TAXNO"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("taxno").Value.ToString)))
            Case "REPLACEOUT->TOTALTAX"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("totaltax").Value.ToString)))
            Case "REPLACEOUT->DUEDATE"
                ParameterValueNext = LTrim(RTrim(AutoReplaceOutRs.Fields("duedate").Value.ToString))
            Case "REPLACEOUT->BANK"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("bank").Value.ToString)
            Case "REPLACEOUT->PRODWISETAX"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("prodwisetax").Value), "########0.00")
            Case "REPLACEOUT->PRODWISEDISCOUNT"
                ParameterValueNext = Format(Val(AutoReplaceOutRs.Fields("prodwisediscount").Value), "########0.00")
            Case "REPLACEOUT->ADDRESS1"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("address1").Value)
            Case "REPLACEOUT->ADDRESS2"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("address2").Value)
            Case "REPLACEOUT->RDPERMIT"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("rdpermit").Value)
            Case "REPLACEOUT->ORDERNO"
                ParameterValueNext = RTrim(AutoReplaceOutRs.Fields("orderno").Value)
            Case "REPLACEOUT->ROUNDEDOFF"
                ' This uses the same ##0.00 pattern as QUOTATION->ROUNDEDOFF, keeping the sign of
                ' the rounding figure.
                ParameterValueNext = Format(AutoReplaceOutRs.Fields("roundedoff").Value, "##0.00")
            Case "REPLACEOUT->NUMBERD"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("numberd").Value)))
            Case "REPLACEOUT->PACKNO"
                ParameterValueNext = LTrim(RTrim(Val(AutoReplaceOutRs.Fields("packno").Value)))
            Case "REPLACEOUT->INVOICETYPE"
                ' This is the same 1/2 mapping as QUOTATION->INVOICETYPE; other values leave the
                ' result as Nothing.
                If AutoReplaceOutRs.Fields("invoicetype").Value = 1 Then
                    ParameterValueNext = " CASH"
                ElseIf AutoReplaceOutRs.Fields("invoicetype").Value = 2 Then
                    ParameterValueNext = " CREDIT"
                End If
            Case "REPLACEOUT->ADJUSTMENT"
                ParameterValueNext = Format(AutoReplaceOutRs.Fields("adjustment").Value, "#########0.00")
            Case "INWORDS(REPLACEOUT->GROSS)"
                Mq = AutoReplaceOutRs.Fields("gross").Value
                MInwordVal = Format((Mq - Int(Mq)), "########0.00")
                MInwordValue = "Rupees "
                If MInwordVal <> 0 Then
                    Mi = Int(Mq)
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " and Paise "
                    Call RupeesInWords(MInwordVal * 100, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                Else
                    Call RupeesInWords(Mq, rps)
                    MInwordValue = MInwordValue + Rps + " Only."
                End If
                ParameterValueNext = MInwordValue
            Case "INWORDS(REPLACEOUT->GROSS-REPLACEOUT->ADJUSTMENT)"
                ' Gross minus adjustment is worded with no paise clause and " Rupees Only." after
                ' the words, as in the quotation variant.
                Call RupeesInWords(AutoReplaceOutRs.Fields("gross").Value - AutoReplaceOutRs.Fields("adjustment").Value, rps)
                MInwordValue = Rps & " Rupees Only."
                ParameterValueNext = MInwordValue
            Case "REPLACEOUT->MSRNO"
                ' The key ends in MSRNO, but the result is the MSR name from the msr table, found
                ' through Mytable3's msrno. The result is " " when no row matches.
                AutoFcmsRs.Open("select msrname from msr where msrno=" & Mytable3.Fields("msrno").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("msrname").Value))
                Else
                    ParameterValueNext = " "
                End If
            Case "REPLACEOUT->PARTYDISTRICT"
                AutoFcmsRs.Open("select districtname from district where districtno=" & Mytable3.Fields("partydistrict").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If AutoFcmsRs.RecordCount > 0 Then
                    ParameterValueNext = LTrim(RTrim(AutoFcmsRs.Fields("districtname").Value))
                Else
                    ParameterValueNext = " "
                End If
            Case "REPLACEOUT->PARTYNAME"
                ' REPLACEOUT lists a shorter party set that ends at PARTYPHONE1, so other
                ' REPLACEOUT party keys reach Case Else.
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "REPLACEOUT->PARTYADDRESS1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "REPLACEOUT->PARTYADDRESS2"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "REPLACEOUT->PARTYADDRESS3"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "REPLACEOUT->PARTYCITY"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "REPLACEOUT->PARTYPINCODE"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "REPLACEOUT->PARTYPHONE1"
                ParameterValueNext = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            ' Any key not listed above, including one with a typing slip, goes to
            ' ParameterValueNextSecond, and that call's result becomes this function's result.
            Case Else
                ' d1 is forwarded as received, not upper-cased, together with d4 and MyTempSale.
                ParameterValueNext = ParameterValueNextSecond(d1, d4, MyTempSale)


        End Select
    End Function
End Module
