' Decides whether the party entered on the form passed in must be blocked, returning 1 when it is
' and 0 otherwise. The party code is taken from the last word of the form's party text. The
' party's credit limit, locking days and bill-count limit are read from Mytable3, and are replaced
' by series-specific values when partycreditdetail has a row for the selected series. The
' "distlock" parameter chooses which checks run: outstanding balance against the credit limit, age
' of the oldest unpaid bill, and number of unpaid bills. Mode 6 runs all three. Mytable3 must
' already be open on a table with a "party1" index, because the code sets that index and seeks on
' it.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.SqlClient


Partial Module pms

    ''' <summary>
    ''' Returns 1 when a check locks the party, after showing a message and putting focus back on
    ''' the party box. Returns 0 when nothing locks it, including when the party box is empty.
    ''' </summary>
    Public Function PartyLock(ByRef asFrm As Object) As Short
        ' Any runtime error jumps to L1, whose Resume Next continues at the statement after the
        ' one that failed. Later checks therefore still run, using whatever values had been set
        ' before the error.
        On Error GoTo L1

        Dim myPartyName As String = asFrm.TextParty.Text
        Dim pcode As Integer
        If myPartyName = "" Then
            PartyLock = 0
            Exit Function
        End If
        ' The code is the text after the last space: "ABC 105" gives n = 4 and pcode 105. A
        ' non-numeric tail leaves pcode at 0.
        Dim n As Integer = myPartyName.LastIndexOf(" ") + 1
        If Integer.TryParse(myPartyName.Substring(n), pcode) Then
            pcode = myPartyName.Substring(n)
        End If
        Dim myYear As Integer = 0
        Dim myDate As Date
        myDate = asFrm.Text6.Text
        Mytable3.Index = "party1"
        ' The seek puts Mytable3 on the party row whose limit fields are read just below when
        ' pcode is positive.
        Mytable3.Seek("=", pcode)
        Dim mCreditLimit As Double
        Dim lockingDays, billsforLock As Integer
        If pcode > 0 Then
            mCreditLimit = If(IsDBNull(Mytable3.Fields("creditlimit").Value) = False, CDbl(Mytable3.Fields("creditlimit").Value), 0)
            lockingDays = If(IsDBNull(Mytable3.Fields("LockingDays").Value) = False, CInt(Mytable3.Fields("LockingDays").Value), 0)
            billsforLock = If(IsDBNull(Mytable3.Fields("billsforlock").Value) = False, CInt(Mytable3.Fields("billsforlock").Value), 0)
        Else
            mCreditLimit = 0
            lockingDays = 0
            billsforLock = 0
        End If
        Dim mrecordcount As Integer = 0
        Dim myseries As String = ""
        ' A non-empty series replaces the party-wide limits with those stored for that series,
        ' taken from the first matching partycreditdetail row. A nonzero mrecordcount then steers
        ' every later query to that series' bills only.
        If Len(LTrim(RTrim(asFrm.Combo17.Text))) > 0 Then
            myseries = LTrim(RTrim(asFrm.Combo17.Text))
            ' Single quotes in the series name are doubled so the name stays one SQL string
            ' literal.
            Dim mySqlParty As String = "select partycreditdetail.* from partycreditdetail where seriesno in (select billseries.serialno from billseries where seriesname='" & myseries.Replace("'", "''") & "') and pcode = " & pcode.ToString.Trim

            Dim mytbl As Recordset = pms.Db.OpenRecordset(mySqlParty, RecordsetTypeEnum.dbOpenDynaset)
            mrecordcount = mytbl.RecordCount
            If mrecordcount > 0 Then
                mCreditLimit = If(IsDBNull(mytbl.Fields("Creditlimit").Value) = False, CDbl(mytbl.Fields("Creditlimit").Value), 0)
                lockingDays = If(IsDBNull(mytbl.Fields("Lockingdays").Value) = False, CInt(mytbl.Fields("Lockingdays").Value), 0)
                billsforLock = If(IsDBNull(mytbl.Fields("billsforlocking").Value) = False, CInt(mytbl.Fields("billsforlocking").Value), 0)
            End If
        End If

        Dim mypend As Double

        ' A zero credit limit means no limit, so the balance comparison is skipped.
        If mCreditLimit = 0 Then GoTo DaysBill

        myYear = 0

        myDate = Format(asFrm.Text6.Text, "dd/MM/yyyy")

        mypend = 0

        ' Without a series row, the party's balance comes from ReturnBalance, passed the day after
        ' the entry date. With one, the pending amount is the sum of gross minus paid over sales
        ' whose invoice number starts with the series text, "*" being the Access wildcard.
        If mrecordcount = 0 Then
            mypend = ReturnBalance(pcode, myDate.AddDays(+1), 1, 1, Nothing, Nothing)
        Else
            Dim mysqlstring = "select sum(gross-paid) as cr1 from sale where pcode = " & pcode.ToString.Trim & " and invno like '" & LTrim(myseries).Replace("'", "''") & "*'"
            Dim mytbl As Recordset = pms.Db.OpenRecordset(mysqlstring, RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(mytbl.Fields("cr1").Value) = False Then
                mypend = CDbl(mytbl.Fields("cr1").Value)
            End If

        End If

        ' distlock 1 ignores an exceeded limit. Mode 2 only warns, leaving the result at 0. Modes
        ' 3 and 6 lock the party at once.
        If mypend > mCreditLimit Then
            If GetParameterDataTable("distlock", False, 0) = 1 Then

            ElseIf GetParameterDataTable("distlock", False, 0) = 2 Then
                MsgBox("Credit Limit Of The Party Has Been Exceeded. Please Check It.")

            ElseIf GetParameterDataTable("distlock", False, 0) = 3 Or GetParameterDataTable("distlock", False, 0) = 6 Then
                MsgBox("Credit Limit Of The Party Has Been Exceeded. It Has Been Locked.")
                asFrm.TextParty.Focus()
                PartyLock = 1
                Exit Function
            End If
        End If

DaysBill:
        ' Modes 4 and 6 lock by the age of the oldest unpaid bill. Without a series row, unpaid
        ' opening balances of type DISTRIBUTION are included alongside unpaid sales.
        If GetParameterDataTable("distlock", False, 0) = 4 Or GetParameterDataTable("distlock", False, 0) = 6 Then
            Dim mysqlstring As String = ""

            Dim duedaysforparty As Integer
            Dim duedate As Date

            Dim rs2 As Recordset
            If mrecordcount = 0 Then
                mysqlstring = "select sale.duedate as duedate,sale.invdate as invdate from sale where ((paid < gross) and (pcode =" & pcode.ToString.Trim & ")) union " &
                              "(select openingbalance.date as invdate,openingbalance.duedate as duedate from openingbalance where ((paid < dramount) and (pcode =" & pcode.ToString.Trim & ") and ucase(type)='DISTRIBUTION'))  " &
                              " order by invdate"

                rs2 = Db.OpenRecordset(mysqlstring, RecordsetTypeEnum.dbOpenDynaset)

            Else
                mysqlstring = "select sale.duedate as duedate,sale.invdate as invdate from sale where ((paid < gross) and (pcode =" &
                pcode.ToString.Trim & ") and invno like '" & LTrim(myseries).Replace("'", "''") & "*')   " &
                " order by invdate"

                rs2 = Db.OpenRecordset(mysqlstring, RecordsetTypeEnum.dbOpenDynaset)
            End If

            Mytable3.Seek("=", pcode)
            ' The re-seek confirms the party exists in Mytable3 before its locking days are
            ' applied.
            If Not Mytable3.NoMatch Then
                duedaysforparty = lockingDays

                If rs2.RecordCount > 0 Then

                    ' Only the first row in invdate order is examined.
                    rs2.MoveFirst()

                    Dim flag2 As Boolean = False
                    ' The bill's age is measured from its due date, or from its invoice date when
                    ' no due date is stored. When locking days are set, the invoice date takes
                    ' over whenever it is present.
                    If IsDBNull(rs2.Fields("duedate").Value) = False Then
                        duedate = Format(rs2.Fields("duedate").Value, "dd/MM/yyyy")
                        flag2 = True
                    ElseIf IsDBNull(rs2.Fields("invdate").Value) = False Then
                        duedate = Format(rs2.Fields("invdate").Value, "dd/MM/yyyy")
                        flag2 = True
                    End If
                    If lockingDays > 0 Then
                        If IsDBNull(rs2.Fields("invdate").Value) = False Then
                            duedate = Format(rs2.Fields("invdate").Value, "dd/MM/yyyy")
                            flag2 = True
                        End If
                    End If

                    If flag2 = True Then
                        ' A bill dated 30 days before the entry date, with lockingDays 30, gives
                        ' duedatediff 30 and locks the party. A lockingDays of 0 never locks.
                        Dim duedatediff As Integer = DateDiff(DateInterval.Day, duedate, myDate)
                        If duedatediff >= duedaysforparty And duedaysforparty <> 0 Then
                            MsgBox("Locking Days Of The Party Has Been Exceeded. It Has Been Locked.")
                            asFrm.TextParty.FOCUS()
                            PartyLock = 1
                            Exit Function
                        End If
                    End If


                End If
            End If
        End If

BillsinCredit:
        ' Modes 5 and 6 lock by the count of unpaid bills. Without a series row, the count is
        ' unpaid sales plus unpaid DISTRIBUTION opening balances; with one, it is unpaid sales in
        ' that series.
        If GetParameterDataTable("distlock", False, 0) = 5 Or GetParameterDataTable("distlock", False, 0) = 6 Then
            Dim rs2 As Recordset
            Dim rs1 As Recordset
            Dim mycount As String = ""
            Dim mycount1 As String = ""
            Dim mysqlstring As String = ""
            If mrecordcount = 0 Then
                mycount = "Select count(*) As aaa from sale where ((paid < gross) And (pcode =" & pcode.ToString.Trim & "))"
                rs2 = Db.OpenRecordset(mycount, RecordsetTypeEnum.dbOpenDynaset)
                mycount1 = "Select count(*) As aaa from openingbalance where ((paid < dramount) And (pcode =" & pcode.ToString.Trim & ") And ucase(type)='DISTRIBUTION')"
                rs1 = Db.OpenRecordset(mycount1, RecordsetTypeEnum.dbOpenDynaset)
            Else
                mysqlstring = "Select count(*) As aaa from sale where ((paid < gross) And (pcode =" & pcode.ToString.Trim & ") And invno Like '" &
                                          LTrim(myseries).Replace("'", "''") & "*')"

                rs2 = Db.OpenRecordset(mysqlstring, RecordsetTypeEnum.dbOpenDynaset)

            End If
            Mytable3.Seek("=", pcode)
            If Not Mytable3.NoMatch Then

                Dim billsinlock As Integer = billsforLock
                Dim pcodeNoofbills As Integer = 0


                If IsDBNull(rs2.Fields("AAA").Value) = False Then    'sale bills in credit pending
                    pcodeNoofbills = rs2.Fields("AAA").Value
                End If

                If IsDBNull(rs1.Fields("AAA").Value) = False Then    'openingbal bills in credit pending
                    pcodeNoofbills = pcodeNoofbills + rs1.Fields("AAA").Value
                End If
                ' With billsforLock 5, three unpaid sales plus two unpaid opening balances give 5
                ' and lock the party. A billsforLock of 0 disables this check.
                If pcodeNoofbills >= billsinlock And billsinlock > 0 Then
                    MsgBox("No. Of Bills In Credit Of The Party Has Been Exceeded. It Has Been Locked.")
                    PartyLock = 1
                    asFrm.TextParty.Focus()
                    Exit Function
                End If
            End If
        End If
        ' Reached only when no check locked the party.
        Return 0
L1:
        Resume Next
    End Function

End Module
