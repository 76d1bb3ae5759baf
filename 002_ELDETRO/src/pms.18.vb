' Credit checks and rate lookups used while entering sale bills, reading party, series and stock
' data through DAO recordsets on the shared Db connection and the Mytable3 table.
' PartyLockAmtCheck takes the party code from the end of the form's party text and reads the
' party's credit limit, locking days and bill count from Mytable3. A series-specific
' partycreditdetail row can override these, and the function then applies the checks selected by
' the distlock parameter. CaseConvFull splits a quantity into whole cases and loose units as text.
' RateReturnSale and RateReturn fetch one rate from the stock row matching a product code and
' batch, and differ only in how they parse the product code.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Math
Imports System.Data.OleDb
Partial Module pms

    ''' <summary>
    ''' Returns 1 when the party passes every check that distlock enables, and 0 when the party text
    ''' is empty or a lock stops it; on a lock it shows a message and moves focus back to TextParty.
    ''' The form passed in must expose TextParty, Text6, Text14 and Combo17. With On Error GoTo L1
    ''' and Resume Next at L1, any statement that raises an error is skipped and execution carries
    ''' on with the next one.
    ''' </summary>
    Function PartyLockAmtCheck(ByRef asFrm As Object) As Integer
        On Error GoTo L1
        Dim Rst7 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rst8 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rst9 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rst11 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim MyString As String = String.Empty
        Dim MyString1 As String = String.Empty
        Dim MyPcode As Integer
        Dim Ctr As Integer
        Dim Ctr1 As Integer
        Dim CrBalance As Double
        Dim LockIfDays As Integer
        Dim SerialNo As String = String.Empty
        Dim CrBills As Integer
        Dim BillsForLock As Integer
        Dim CreditLimit As Double
        Dim CptLength As Integer
        Dim PartyName As String = String.Empty
        Dim SqlStr As String = String.Empty
        Dim SqlStr1 As String = String.Empty
        Dim SqlStr2 As String = String.Empty
        Dim SqlStr3 As String = String.Empty
        Dim SqlStr4 As String = String.Empty
        PartyName = asFrm.TextParty.Text
        If PartyName = "" Then Exit Function
        ' The party code is the text after the last space: for "ABC TRADERS 1024", LastIndexOf
        ' gives 11, so CptLength is 12 and Substring yields "1024"; with no space, CptLength is 0
        ' and the whole text is used.
        CptLength = PartyName.LastIndexOf(" ") + 1
        MyPcode = PartyName.Substring(CptLength)
        Ctr1 = 0
        Dim DueDate As Date
        Dim DueDate1 As Date
        DueDate = Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy")
        ' Seek on the party1 index positions Mytable3 on the party's row; the three fields below
        ' default to 0 when null, and a credit limit of 0 switches off the amount check further
        ' down.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", MyPcode)
        If Not IsDBNull(Mytable3.Fields("creditlimit").Value) Then
            CreditLimit = Mytable3.Fields("creditlimit").Value
        Else
            CreditLimit = 0
        End If

        If Not IsDBNull(Mytable3.Fields("LockingDays").Value) Then
            LockIfDays = Mytable3.Fields("LockingDays").Value
        Else
            LockIfDays = 0
        End If

        If Not IsDBNull(Mytable3.Fields("billsforlock").Value) Then
            BillsForLock = Mytable3.Fields("billsforlock").Value
        Else
            BillsForLock = 0
        End If

        ' When a bill series is chosen, a partycreditdetail row for this party and series replaces
        ' all three limits, setting each to 0 where its field is null.
        If Len((LTrim(RTrim(asFrm.Combo17.Text)))) > 0 Then
            SerialNo = LTrim(RTrim(asFrm.Combo17.Text))
            MyString = "select partycreditdetail.* from partycreditdetail where seriesno in (select billseries.serialno from billseries where seriesname='" & Replace(SerialNo, "'", "''") & "') and pcode = " & MyPcode.ToString.Trim()
            Rst8 = Db.OpenRecordset(MyString, RecordsetTypeEnum.dbOpenDynaset)
            If Rst8.RecordCount > 0 Then
                If Not IsDBNull(Rst8.Fields("Creditlimit").Value) Then
                    CreditLimit = Rst8.Fields("Creditlimit").Value
                Else
                    CreditLimit = 0
                End If
                If Not IsDBNull(Rst8.Fields("Lockingdays").Value) Then
                    LockIfDays = Rst8.Fields("Lockingdays").Value
                Else
                    LockIfDays = 0
                End If
                If Not IsDBNull(Rst8.Fields("billsforlocking").Value) Then
                    BillsForLock = Rst8.Fields("billsforlocking").Value
                Else
                    BillsForLock = 0
                End If
            End If
        End If
        If CreditLimit <> 0 Then
            Ctr1 = 0
            DueDate = Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy")
            CrBalance = 0
            ' Without a series row the balance comes from ReturnBalance as of the day after the
            ' Text6 date; with one, it is the unpaid gross-minus-paid of this party's sales whose
            ' invoice number starts with the series text, '*' being the Access LIKE wildcard.
            ' Either way the Text14 amount is added before comparing with the limit.
            If Rst8.RecordCount = 0 Then
                CrBalance = ReturnBalance(MyPcode, DueDate.AddDays(1), 1, 1, Nothing, Nothing) + Val(asFrm.Text14.Text)
            Else
                MyString1 = "select sum(gross-paid) as cr1 from sale where pcode = " & MyPcode.ToString.Trim() & " and invno like '" & Replace(LTrim(SerialNo), "'", "''") & "*'"
                Rst7 = Db.OpenRecordset(MyString1, RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(Rst7.Fields("cr1").Value) Then
                    CrBalance = Rst7.Fields("cr1").Value + Val(asFrm.Text14.Text)
                Else
                    CrBalance = Val(asFrm.Text14.Text)
                End If
            End If
            ' distlock decides the outcome when the limit is exceeded: 1 continues silently, 2
            ' warns and continues, 3 or 6 locks by leaving without setting the result to 1.
            ' Example: limit 50000, balance 48000 and Text14 3000 give 51000, which exceeds the
            ' limit.
            If CrBalance > CreditLimit Then
                If GetParameterDataTable("distlock", False, 0) = 1 Then
                ElseIf GetParameterDataTable("distlock", False, 0) = 2 Then
                    MsgBox("Credit Limit Of The Party Has Been Exceeded. Please Check It.")
                ElseIf GetParameterDataTable("distlock", False, 0) = 3 Or GetParameterDataTable("distlock", False, 0) = 6 Then
                    MsgBox("Credit Limit Of The Party Has Been Exceeded. It Has Been Locked.")
                    asFrm.TextParty.Focus()
                    Exit Function
                End If
            End If
        End If
        Dim LCheck As Integer
        ' LCheck takes the distlock value, or 0 when it is null; values 4 and 6 enable the
        ' due-date step.
        If Not IsDBNull(GetParameterDataTable("distlock", False, 0)) Then LCheck = GetParameterDataTable("distlock", False, 0) Else LCheck = 0
        If LCheck = 4 Or LCheck = 6 Then
            If Rst8.RecordCount = 0 Then
                ' The union lists unpaid sales plus unpaid opening balances of type DISTRIBUTION
                ' for the party, sorted on invdate.
                SqlStr2 = "Select sale.duedate As duedate,sale.invdate As invdate from sale where ((paid < gross) And (pcode =" & MyPcode.ToString.Trim() & ")) union (Select openingbalance.Date As invdate,openingbalance.duedate As duedate from openingbalance where ((paid < dramount) And (pcode =" & MyPcode.ToString.Trim() & ")And ucase(type)='DISTRIBUTION'))   order by invdate"
                Rst9 = Db.OpenRecordset(SqlStr2, RecordsetTypeEnum.dbOpenDynaset)
            Else
                SqlStr = "Select sale.duedate As duedate,sale.invdate As invdate from sale where ((paid < gross) And (pcode =" & MyPcode.ToString.Trim() & ") And invno Like '" & Replace(LTrim(SerialNo), "'", "''") & "*')    order by invdate"
                Rst9 = Db.OpenRecordset(SqlStr, RecordsetTypeEnum.dbOpenDynaset)
            End If
            Mytable3.Seek("=", MyPcode)
            If Not Mytable3.NoMatch Then
                ' Ctr takes the locking days, and DueDate1 takes the due date of the first row,
                ' falling back to its invoice date when the due date is null.
                Ctr = LockIfDays
                If Rst9.RecordCount > 0 Then
                    Rst9.MoveFirst()
                    If Not IsDBNull(Rst9.Fields("duedate").Value) Then
                        DueDate1 = Format(Rst9.Fields("duedate").Value, "dd/MM/yyyy")
                    Else
                        DueDate1 = Format(Rst9.Fields("invdate").Value, "dd/MM/yyyy")
                    End If
                End If
            End If
        End If
        Dim LCheck1 As Integer
        If Not IsDBNull(GetParameterDataTable("distlock", False, 0)) Then LCheck1 = GetParameterDataTable("distlock", False, 0) Else LCheck1 = 0
        ' Values 5 and 6 enable the bill-count lock: without a series row, open sales and open
        ' DISTRIBUTION opening balances are counted separately and added; with one, only open
        ' sales in that series are counted.
        If LCheck1 = 5 Or LCheck1 = 6 Then
            If Rst8.RecordCount = 0 Then
                SqlStr1 = "select count(*) as aaa from sale where ((paid < gross) and (pcode =" & MyPcode.ToString.Trim() & "))"
                Rst9 = Db.OpenRecordset(SqlStr1, RecordsetTypeEnum.dbOpenDynaset)
                SqlStr3 = "select count(*) as aaa from openingbalance where ((paid < dramount) and (pcode =" & MyPcode.ToString.Trim() & ") and ucase(type)='DISTRIBUTION')"
                Rst11 = Db.OpenRecordset(SqlStr3, RecordsetTypeEnum.dbOpenDynaset)
            Else
                SqlStr4 = "select count(*) as aaa from sale where ((paid < gross) and (pcode =" & MyPcode.ToString.Trim() & ") and invno like '" & Replace(LTrim(SerialNo), "'", "''") & "*')"
                Rst9 = Db.OpenRecordset(SqlStr4, RecordsetTypeEnum.dbOpenDynaset)
            End If
            Mytable3.Seek("=", MyPcode)
            If Not Mytable3.NoMatch Then
                Ctr = BillsForLock
                CrBills = 0
                If Not IsDBNull(Rst9.Fields("AAA").Value) Then CrBills = Rst9.Fields("AAA").Value
                If Not IsDBNull(Rst11.Fields("AAA").Value) Then CrBills = CrBills + Rst11.Fields("AAA").Value
                ' A party is locked once its open bills reach BillsForLock, and a BillsForLock of
                ' 0 disables this check; for example, with BillsForLock 5, three open sales plus
                ' two open opening balances give 5 and lock it.
                If CrBills >= Ctr And Ctr > 0 Then
                    MsgBox("No. Of Bills In Credit Of The Party Has Been Exceeded. It Has Been Locked.")
                    asFrm.TextParty.Focus()
                    Exit Function
                End If
            End If
        End If

        ' Reached only when no lock applied, so a result of 1 marks that the party may continue.
        PartyLockAmtCheck = 1
        Exit Function
        CrBills = 0
        Rst8 = Nothing
        Ctr = 0
        Rst9 = Nothing
        CrBalance = 0
        LCheck1 = 0
        SerialNo = Nothing
        BillsForLock = 0
        LockIfDays = 0
        CreditLimit = 0
        CptLength = 0
        MyPcode = 0
        PartyName = Nothing
        DueDate = Nothing
        Rst11 = Nothing
        Ctr1 = 0
        MyString = Nothing
        MyString1 = Nothing
        SqlStr = Nothing
        SqlStr1 = Nothing
        SqlStr2 = Nothing
        SqlStr3 = Nothing
        SqlStr4 = Nothing
        Rst7 = Nothing
        Exit Function
L1:
        Resume Next
    End Function
    ''' <summary>
    ''' Converts a quantity into cases of NoofCase units as text: with Qty 25 and NoofCase 12,
    ''' ReturnType 0 gives "2-1", 1 gives "2" and 2 gives "1". Str puts a leading space before
    ''' positive numbers, which LTrim strips. A zero quantity or a case size of zero or less yields
    ''' "0"; ReturnType 2 with no remainder, or any other ReturnType, yields an empty string.
    ''' </summary>
    Function CaseConvFull(ByVal NoofCase As Short, ByVal Qty As Double, Optional ByVal ReturnType As Short = 0) As Object
        On Error Resume Next
        Dim pcode As Integer
        Dim OnlineCode As Double

        CaseConvFull = ""
        pcode = 0
        pcode = NoofCase
        OnlineCode = Qty
        If OnlineCode <> 0 And pcode > 0 Then
            If ReturnType = 0 Then
                CaseConvFull = Int(OnlineCode / pcode).ToString.Trim
                CaseConvFull = CaseConvFull + "-" + LTrim(Str(Int(OnlineCode Mod pcode)))
            ElseIf ReturnType = 1 Then
                CaseConvFull = LTrim(Str(Int(OnlineCode / pcode)))
            ElseIf ReturnType = 2 Then
                If Int(OnlineCode Mod pcode) > 0 Then CaseConvFull = LTrim(Str(Int(OnlineCode Mod pcode)))
            End If
        Else
            CaseConvFull = "0"
        End If
        OnlineCode = 0
        pcode = 0
    End Function
    ''' <summary>
    ''' Returns traderate for PFlag 1, instrate for PFlag 2 and salerate for any other flag, taken
    ''' from the stock row whose pno1 and batchno match. Val reads the leading number of PCombo, so
    ''' "1024 ABC" gives 1024. When PCombo is empty or no stock row matches, the result is left
    ''' unset, which is Nothing for an Object return.
    ''' </summary>
    Function RateReturnSale(ByVal PCombo As String, ByVal PBatch As String, ByVal PFlag As Short) As Object
        On Error GoTo L0
        Dim Rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Pcode As Integer
        Dim SqlStr As String = String.Empty
        Dim MyStr As String = String.Empty

        MyStr = PCombo
        If MyStr = "" Then Exit Function
        Pcode = Val(PCombo)

        ' Single quotes in the batch are doubled so the batch text stays inside its SQL string
        ' literal.
        SqlStr = "select stock.* from stock where (pno1=" & Pcode.ToString.Trim() & " and batchno='" & Replace(PBatch.Trim(), "'", "''") & "')"
        Rst = Db.OpenRecordset(SqlStr, RecordsetTypeEnum.dbOpenDynaset)
        If Rst.RecordCount > 0 Then
            If PFlag = 1 Then
                RateReturnSale = Rst.Fields("traderate").Value
            ElseIf PFlag = 2 Then
                RateReturnSale = Rst.Fields("instrate").Value
            ElseIf PFlag = 3 Then
                RateReturnSale = Rst.Fields("salerate").Value
            Else
                RateReturnSale = Rst.Fields("salerate").Value
            End If
        End If

        Rst = Nothing
        Pcode = Nothing
        SqlStr = Nothing
        MyStr = Nothing
        Exit Function
L0:
        Resume Next
    End Function
    ''' <summary>
    ''' Same lookup as RateReturnSale, but the product code is the text after the last space in
    ''' PCombo, so an entry such as "ABC TABLETS 1024" gives 1024.
    ''' </summary>
    Function RateReturn(ByVal PCombo As String, ByVal PBatch As String, ByVal PFlag As Short) As Object
        On Error GoTo L0
        Dim Rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Pcode As Integer
        Dim SqlStr As String = String.Empty
        Dim CptLength As Integer
        Dim MyStr As String = String.Empty

        MyStr = PCombo
        If MyStr = "" Then Exit Function
        CptLength = MyStr.LastIndexOf(" ") + 1
        Pcode = MyStr.Substring(CptLength)


        SqlStr = "select stock.* from stock where (pno1=" & Pcode.ToString.Trim() & " and batchno='" & Replace(PBatch.Trim(), "'", "''") & "')"
        Rst = Db.OpenRecordset(SqlStr, RecordsetTypeEnum.dbOpenDynaset)
        If Rst.RecordCount > 0 Then
            If PFlag = 1 Then
                RateReturn = Rst.Fields("traderate").Value
            ElseIf PFlag = 2 Then
                RateReturn = Rst.Fields("instrate").Value
            ElseIf PFlag = 3 Then
                RateReturn = Rst.Fields("salerate").Value
            Else
                RateReturn = Rst.Fields("salerate").Value
            End If
        End If

        Rst = Nothing
        Pcode = Nothing
        SqlStr = Nothing
        CptLength = Nothing
        MyStr = Nothing
        Exit Function
L0:
        Resume Next
    End Function
End Module
