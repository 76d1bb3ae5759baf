' Builds two GST ledger reports, an electronic cash ledger and an electronic credit ledger, and
' opens each through a chosen report file. Each report reads the company's financial year, lets
' the user pick a period through the date-range dialog, and has the user choose a print format
' from a picker form. The cash ledger fills the shared scratch table temp4 itself, one row per
' cash-ledger entry, with opening balances from RG_ReturnECS_TaxBalance and ReturnBalance. The
' credit ledger hands the period to RG_PrepareInvoice_GstTax. Both then preview the company and
' temp4 queries.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Module3

    Public Sub RG_Electronic_Cash_Ledger()
        ' Any failing step, such as a missing parameter row or a Null field, is skipped and the
        ' run continues with the value the variable already held, so unresolved account codes stay
        ' 0.
        On Error Resume Next
        '-------------------------------------
        Dim j As Object
        Dim i As Object
        Dim mT As Object
        Dim k As Object
        '-------------------------------------
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim rsTemp2 As String = ""
        Dim mDispatched As String = ""
        Dim str39 As String = ""
        Dim mTransport As String = ""
        Dim mMode As String = ""
        Dim str40 As String = ""
        Dim sNarration As String = ""
        Dim cond1 As String = ""
        Dim str24 As String = ""
        Dim mG_ENTRYMODE2 As String = ""
        Dim mUSERNAME As String = ""
        Dim str41 As String
        Dim smname As String = ""
        Dim amount As Double
        Dim sBroker As String = ""
        Dim sBills As String = ""
        Dim cleardate As String = ""
        Dim dt1 As Date
        Dim dt2 As Date
        Dim ad As Double = 0
        Dim cd As Double = 0
        Dim ds As Double = 0
        Dim od As Double = 0
        Dim fn As Double = 0
        Dim AcCashInHand As Double
        Dim AcCreceivable As Double
        Dim AcGstPenalty As Double
        Dim AcGstIntrest As Double
        Dim AcGstLiability As Double
        Dim CashInHand As Double
        Dim CashAtBank As Double
        Dim Cpayable As Double
        Dim Creceivable As Double
        Dim GstIntrest As Double
        Dim FrmDate As String = ""
        Dim st6 As String = ""
        Dim st7 As String = ""
        Dim sSQL As String = ""

        ' The company year bounds seed cdt1 and cdt2 before the dialog. FrmDate keeps the year
        ' start as the lower bound for the opening balance, whatever period is picked.
        sSQL = "SELECT yearfrom, yearto,prefix From company"
        Dim rsBW As New ADODB.Recordset
        rsBW.Open(sSQL, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rsBW.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsBW.Fields("yearto").Value
        cdt1.AddDays(+1)
        '------------------------------------------------

        FrmDate = Format(rsBW.Fields("yearfrom").Value, "MM/dd/yyyy")
        rsBW.Close()
        ' A return of 5 ends the report before temp4 is touched.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        ' Dates are formatted month-first because the queries embed them as #...# literals, which
        ' Jet/Access SQL reads as month/day/year.
        st6 = Format(cdt1, "MM/dd/yyyy")
        st7 = Format(cdt2, "MM/dd/yyyy")

        dt1 = cdt1
        dt2 = cdt2
        ds = 0
        cd = 0
        ad = 0
        fn = 0
        od = 0
        AcCashInHand = 0
        AcCreceivable = 0
        AcGstPenalty = 0
        AcGstIntrest = 0
        AcGstLiability = 0

        ' Five account codes come from the parameter table. Under Option Strict Off their text
        ' converts implicitly to Double, and they are used both as numbers in SQL and for matching
        ' pcode values.
        Dim DtAccCode() As DataRow = GetParameter2DataTable("FieldName1='GST_ELCASHLEDGER_AC'", False, 0, False)
        AcCashInHand = DtAccCode(0)("FieldValue1").ToString()
        DtAccCode = GetParameter2DataTable("FieldName1='GST_PENALTY_AC_LIABILITY'", False, 0, False)
        AcGstPenalty = DtAccCode(0)("FieldValue1").ToString()
        DtAccCode = GetParameter2DataTable("FieldName1='GST_FEE_AC_LIABILITY'", False, 0, False)
        AcGstLiability = DtAccCode(0)("FieldValue1").ToString()
        DtAccCode = GetParameter2DataTable("FieldName1='GST_OTHERS_AC_LIABILITY'", False, 0, False)
        AcCreceivable = DtAccCode(0)("FieldValue1").ToString()
        DtAccCode = GetParameter2DataTable("FieldName1='GST_INTEREST_AC_LIABILITY'", False, 0, False)
        AcGstIntrest = DtAccCode(0)("FieldValue1").ToString()

        CashInHand = 0
        CashAtBank = 0
        Cpayable = 0
        Creceivable = 0
        GstIntrest = 0


        ' The opening cash balance covers everything from the year start to the day before the
        ' period. For example, a period starting 01/05 sums through 30/04.
        CashInHand = RG_ReturnECS_TaxBalance(FrmDate, cdt1.AddDays(-1), ADOStrcnn)

        ' The four liability balances are taken as of cdt1 and are forced to zero or below. A
        ' result of 1200 becomes -1200, while -300 stays -300.
        CashAtBank = ReturnBalance(Val(AcGstPenalty), cdt1, 1, 1, Nothing, Nothing)
        If Val(CashAtBank) > 0 Then CashAtBank = CashAtBank * -1

        Cpayable = ReturnBalance(Val(AcGstLiability), cdt1, 1, 1, Nothing, Nothing)
        If Val(Cpayable) > 0 Then Cpayable = Cpayable * -1

        GstIntrest = ReturnBalance(Val(AcGstIntrest), cdt1, 1, 1, Nothing, Nothing)
        If Val(GstIntrest) > 0 Then GstIntrest = GstIntrest * -1

        Creceivable = ReturnBalance(Val(AcCreceivable), cdt1, 1, 1, Nothing, Nothing)
        If Val(Creceivable) > 0 Then Creceivable = Creceivable * -1

        ' temp4 is emptied so the preview shows only this run's rows.
        cn.Execute("delete from temp4")

        str41 = ""
        '------------------------------

        sSQL = "select 1 as tp, journaldetail.mno,journaldetail.dramount,journaldetail.cramount,journaldetail.acctype,journaldetail.mdate,journal.mop,journal.narration, journal.mopdate,journal.mopno,journal.mopbank,journal.moppay, journal.cleardate,party.pname,party.pcode from (journaldetail inner join journal on journaldetail.mno =journal.mno) left join party on journaldetail.pcode = party.pcode where journaldetail.pcode =" & AcCashInHand & " AND journal.mdate between #" & st6 & "# and #" & st7 & "# Union All select 2 as tp,voucherdetail.mno,voucherdetail.dramount,voucherdetail.cramount,voucherdetail.acctype,voucherdetail.mdate,voucher.mop,voucher.narration, voucher.mopdate,voucher.mopno,voucher.mopbank,voucher.moppay,voucher.cleardate,party.pname,party.pcode  from (voucherdetail inner join voucher on voucherdetail.mno =voucher.mno) left join party on voucherdetail.pcode = party.pcode where voucherdetail.pcode =" & AcCashInHand & " AND voucher.mdate between #" & st6 & "# and #" & st7 & "# order by mdate,tp,mno"
        Dim rsc As New ADODB.Recordset
        Dim rs2c As New ADODB.Recordset
        '-----
        rsc.Open(sSQL, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim str42 As String = ""
        Dim sCustomer As String = ""

        str42 = Format(cdt1, "dd/MM/yyyy") & " To " & Format(cdt2, "dd/MM/yyyy")
        ' Each cash-ledger line becomes one temp4 row. The amount buckets are reset per line, but
        ' the opening balances are not.
        While rsc.EOF = False
            amount = 0
            ds = 0
            ad = 0
            cd = 0
            od = 0
            fn = 0

            If rs2c.State = 1 Then rs2c.Close()
            ' For the same mno, the other lines except the cash ledger account are fetched: the
            ' credit amounts for journals and the debit amounts for vouchers.
            If rsc!tp = 1 Then
                rs2c.Open("SELECT party.pname, party.pcode,cramount as amount FROM journaldetail INNER JOIN party ON journaldetail.pcode = party.pcode where party.pcode <> " & AcCashInHand & " and journaldetail.mno='" & rsc!mno & "' ", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Else
                rs2c.Open("SELECT party.pname,party.pcode,dramount as amount FROM voucherdetail INNER JOIN party ON voucherdetail.pcode = party.pcode where party.pcode <>  " & AcCashInHand & " and voucherdetail.mno='" & rsc!mno & "' ", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            End If
            ' Each amount is added to one bucket: penalty goes to ad, fee to cd, others to od,
            ' interest to fn, and any other party to ds. For example, a voucher with fee 500 and
            ' interest 50 gives cd 500, fn 50 and ds 0.
            While rs2c.EOF = False
                amount = rs2c!amount
                If rs2c!pcode = AcGstPenalty Then
                    ad = ad + amount

                ElseIf rs2c!pcode = AcGstLiability Then
                    cd = cd + amount

                ElseIf rs2c!pcode = AcCreceivable Then
                    od = od + amount

                ElseIf rs2c!pcode = AcGstIntrest Then
                    fn = fn + amount
                Else
                    ds = ds + amount
                    ' When there are several unmatched lines, the name of the last one read is the
                    ' one kept.
                    sCustomer = rs2c!pname
                End If
                rs2c.MoveNext()
            End While
            mDispatched = rsc!mno
            mTransport = rsc!mdate
            mMode = rsc!mop
            mG_ENTRYMODE2 = rsc!mopdate
            str39 = rsc!mopno
            str24 = rsc!moppay
            sBills = rsc!mopbank
            sNarration = rsc!narration
            cleardate = rsc!cleardate
            mUSERNAME = rsc!acctype
            smname = rsc!pname
            sBroker = rsc!pcode
            ' string1 to string11 hold the entry fields, the period text and the customer. double1
            ' holds the cash line's party code, double2 to double6 hold ds, fn, ad, cd and od, and
            ' double7 to double11 repeat the opening balances on every row. Single quotes in text
            ' are doubled so the literals stay intact, and numbers go in unquoted.
            str41 = "insert into temp4(InvNo,string1,string2,string3,string4,string5,string6,string7,string8,string9,string10,string11,double1,double2,double3,double4,double5,double6,double7,double8,double9,double10,double11) values('" & Replace(mDispatched, "'", "''") & "','" & Replace(mTransport, "'", "''") & "','" & Replace(mMode, "'", "''") & "','" & Replace(mG_ENTRYMODE2, "'", "''") & "','" & Replace(str39, "'", "''") & "', '" & Replace(str24, "'", "''") & "','" & Replace(sNarration, "'", "''") & "','" & Replace(cleardate, "'", "''") & "','" & Replace(mUSERNAME, "'", "''") & "','" & Replace(smname, "'", "''") & "','" & str42 & "','" & Replace(sCustomer, "'", "''") & "'," & sBroker & "," & ds & "," & fn & "," & ad & "," & cd & "," & od & "," & CashInHand & "," & CashAtBank & "," & Cpayable & "," & GstIntrest & "," & Creceivable & ")"
            cn.Execute(str41)
            rsc.MoveNext()
        End While
        ' The picker lists the DistributionParameter rows tagged 9024, ordered numerically by
        ' partynameprintsize through Val.
        i = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9024 Order by val(partynameprintsize)"
        j = "Select Print Format RPT"
        Sk_LoadCusparty(i, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False,
                        0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0,
                        "1:N", Nothing, Nothing, Nothing, Nothing, j, "")

        ' An unchecked cbCheckReject ends the report, leaving temp4 already filled.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        k = ""
        ' Row 0 is the header. The first row whose column 1 equals 1 supplies the report file name
        ' from column 3.
        For mT = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(mT, 1) = 1 Then
                k = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(mT, 3)
                Exit For
            End If
        Next
        ' The file check runs before the empty-name test. On failure the picker is closed and
        ' disposed.
        If CheckRPTFile(k) = False Then
            MsgBox("File Name: " & k & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If
        If k = "" Then Exit Sub

        str40 = "SELECT * FROM company"
        cond1 = "SELECT * FROM temp4"
        ' The preview receives two queries joined by "::", with the company query first and temp4
        ' second.
        rsTemp2 = str40 & "::" & cond1

        RG_CustomWinPreview(rsTemp2, CStr(k), cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Returns the net balance of parties with accounttype 20 between frdt and todt, where journal
    ''' credits add and voucher debits subtract. For example, credits of 10000 and debits of 4000
    ''' give 6000. frdt is inserted as given, so the caller must pass it already in MM/dd/yyyy,
    ''' while todt is formatted here.
    ''' </summary>
    Public Function RG_ReturnECS_TaxBalance(frdt As String, todt As Date, contsring As String) As Object
        On Error Resume Next
        Dim cnRG As New ADODB.Connection
        cnRG.Open(contsring)
        Dim rsRG As ADODB.Recordset
        Dim RG_RecordCount As Integer
        '----------------------
        Dim sSQL2 As String = ""
        Dim sSQL1 As String = ""
        Dim sToDate As String = ""
        sToDate = Format(todt, "MM/dd/yyyy")

        sSQL1 = "SELECT sum(cramount) as amount FROM journaldetail INNER JOIN party ON journaldetail.pcode = party.pcode where party.accounttype =20 and mdate between #" & frdt & "# and #" & sToDate & "#"
        sSQL2 = "SELECT sum(dramount)*(-1) as amount FROM voucherdetail INNER JOIN party ON voucherdetail.pcode = party.pcode where party.accounttype =20 and mdate between #" & frdt & "# and #" & sToDate & "#"

        rsRG = New ADODB.Recordset
        ' The outer SUM adds the two subtotals from the UNION ALL.
        rsRG.Open("select sum(amount) AS amt from (" & sSQL1 & " UNION ALL " & sSQL2 & " )", cnRG, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RG_RecordCount = 0
        RG_RecordCount = rsRG.RecordCount
        ' The result defaults to 0 and stays 0 if the query fails or returns no row.
        RG_ReturnECS_TaxBalance = 0

        If RG_RecordCount > 0 Then
            ' A Null total, which occurs when no lines match, is returned as 0.
            RG_ReturnECS_TaxBalance = IIf(IsDBNull(rsRG.Fields("amt").Value) = True, 0, (rsRG.Fields("amt").Value))
        End If

        Exit Function

    End Function

    ''' <summary>
    ''' Uses the same year and period handling as the cash ledger, but the print format is chosen
    ''' before any data is prepared. Cancelling the picker therefore leaves temp4 untouched.
    ''' </summary>
    Public Sub RG_Electronic_Credit_Ledger()
        On Error Resume Next
        '----------------
        Dim x As Object
        Dim m As Object
        Dim t As Object
        Dim i As Object
        '--------------
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim str40 As String = ""
        Dim rsTemp2 As String = ""
        Dim cond1 As String = ""
        Dim st6 As String = ""
        Dim st7 As String = ""
        Dim sFrom As String = ""
        Dim tDate As String = ""
        Dim sSQL As String = ""
        '------
        Dim brokerage As Double = 0
        Dim commission As Double = 0
        Dim CardRecd As Double = 0
        Dim Bilty As Double = 0
        Dim Rc As Double = 0
        Dim FrmDate As String = ""
        Dim st21 As Date
        Dim st22 As Date

        sSQL = "SELECT yearfrom, yearto,prefix From company"
        Dim rsBW As New ADODB.Recordset
        rsBW.Open(sSQL, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cdt1 = rsBW.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = rsBW.Fields("yearto").Value
        cdt1.AddDays(+1)
        '------------------------------------------------

        FrmDate = Format(rsBW.Fields("yearfrom").Value, "MM/dd/yyyy")
        rsBW.Close()

        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        st6 = Format(cdt1, "MM/dd/yyyy")
        st7 = Format(cdt2, "MM/dd/yyyy")

        st21 = cdt1
        st22 = cdt2
        ' Format rows for this report are tagged 9025.
        i = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9025 Order by val(partynameprintsize)"
        x = "Select Print Format RPT"
        Sk_LoadCusparty(i, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, cn, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False,
                        0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0,
                        "1:N", Nothing, Nothing, Nothing, Nothing, x, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        t = ""

        ' The same rule applies: the first checked row supplies the file name from column 3.
        For m = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(m, 1) = 1 Then
                t = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(m, 3)
                Exit For
            End If
        Next

        If CheckRPTFile(t) = False Then
            MsgBox("File Name: " & t & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If

        If t = "" Then Exit Sub

        ' The picker is closed before the data is prepared.
        SK_FrmCusparty.Close()
        ' tDate is the day-first display text for the report, and sFrom is the day before the
        ' period start in MM/dd/yyyy.
        tDate = Format(cdt1, "dd/MM/yyyy") & " To " & Format(cdt2, "dd/MM/yyyy")
        sFrom = Format(cdt1.AddDays(-1), "MM/dd/yyyy")
        ' Receives the period bounds, the display text, the year start and the day before the
        ' period.
        Call RG_PrepareInvoice_GstTax(ADOStrcnn, st6, st7, tDate, FrmDate, sFrom)
        str40 = "SELECT * FROM company"
        '--------------------------------------------
        cond1 = "SELECT * FROM temp4"
        rsTemp2 = str40 & "::" & cond1
        ' The preview reads the company table and temp4 after the preparation call has run.
        RG_CustomWinPreview(rsTemp2, CStr(t), cdt1, cdt2, "", 0, True)
        SK_FrmCusparty.Close()

    End Sub

End Module
