' Supports bill collection over the shared ADODB connection G_Con. It looks up a party code by
' account type, builds a per-party SQL statement of outstanding dues, and checks the adjustment
' amounts, account boxes and bill numbers entered on collection forms. Outstanding bills come from
' three sources: Sale, Transferout, and openingbalance rows of type 'Distribution'. A bill counts
' as due only while its gross or debit amount exceeds what has been paid. Every function uses On
' Error with Resume Next, so a failing statement is skipped rather than raised to the caller.
Imports ADODB

Partial Module Sk_ModBillCollection

    ''' <summary>
    ''' Returns the Pcode of the first Party row whose account type is 17, read through a static
    ''' cursor. If no row matches, reading the field on the empty recordset raises an error that
    ''' Resume Next skips, so the function returns with no value assigned.
    ''' </summary>
    Public Function Sk_ChequeAccountNo()
        On Error GoTo PError
        Dim Ssql As String = String.Empty
        Dim Rs As Recordset = New Recordset
        Ssql = "Select * From Party Where accounttype = (17)"
        Rs.Open(Ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Sk_ChequeAccountNo = Rs.Fields("Pcode").Value
        If Rs Is Nothing = False Then Rs.Close()
        Rs = Nothing : Ssql = Nothing
        Exit Function
PError:
        Resume Next
    End Function
    ''' <summary>
    ''' Builds, but does not run, a query that returns one party's total outstanding amount and its
    ''' number of unpaid bills. A positive Val(P_SalesPerson) restricts every subquery to that sales
    ''' person, e.g. "5" adds Salespersonno = (5). Zero, blank or non-numeric text leaves the
    ''' subqueries unfiltered.
    ''' </summary>
    Public Function Sk_PartyBillAdjSQL(ByVal P_Type, ByVal P_SalesPerson)
        On Error GoTo Err_Renamed
        Dim PartySql As String = String.Empty
        Dim PartySqlCount As String = String.Empty
        Dim PartySql_SuMPrimary As String = String.Empty
        Dim PartySqlCount_Primary As String = String.Empty
        Dim PartySql_SuM_Primary As String = String.Empty
        Dim PartySql_SuMSec As String = String.Empty
        Dim PartySqlCount_Sec As String = String.Empty
        Dim PartySql_SuM_Sec As String = String.Empty
        Dim PartySqlCount_OpBal As String = String.Empty
        Dim SaleSql As String = String.Empty
        Dim TransferOutSql As String = String.Empty
        Dim OpBalanceSql As String = String.Empty
        Dim SaleSqlCount As String = String.Empty
        Dim TransferOutSqlCount As String = String.Empty
        Dim OpBalanceSqlCount As String = String.Empty
        If Val(P_SalesPerson) > 0 Then
            ' Each subquery is correlated on Party.Pcode and takes a row only while Gross exceeds
            ' Paid, so fully paid bills add nothing to either the sum or the count.
            SaleSql = "Select Sum(Sale.Gross-Sale.Paid) From Sale Where Sale.Pcode = Party.Pcode And Sale.Gross > Sale.Paid And Sale.Salespersonno = (" & Val(P_SalesPerson) & ")"
            TransferOutSql = "Select Sum(Transferout.Gross-Transferout.Paid) From Transferout Where Transferout.Pcode = Party.Pcode And Transferout.Gross > Transferout.Paid And Transferout.Salespersonno = (" & Val(P_SalesPerson) & ")"
            OpBalanceSql = "Select Sum(openingbalance.dramount-openingbalance.Paid) From openingbalance Where openingbalance.Pcode = Party.Pcode And openingbalance.Type = 'Distribution' And openingbalance.Dramount > openingbalance.Paid And Openingbalance.Salespersonno = (" & Val(P_SalesPerson) & ")"
            SaleSqlCount = "Select Count(Sale.Invno) From Sale Where Sale.Pcode = Party.Pcode And Sale.Gross > Sale.Paid And Sale.Salespersonno = (" & Val(P_SalesPerson) & ")"
            TransferOutSqlCount = "Select Count(Transferout.Invno) From Transferout Where Transferout.Pcode = Party.Pcode And Transferout.Gross > Transferout.Paid And Transferout.Salespersonno = (" & Val(P_SalesPerson) & ")"
            OpBalanceSqlCount = "Select Count(openingbalance.no1) From openingbalance Where openingbalance.Pcode = Party.Pcode And openingbalance.Type = 'Distribution' And openingbalance.Dramount > openingbalance.Paid And Openingbalance.Salespersonno = (" & Val(P_SalesPerson) & ")"
        Else
            SaleSql = "Select Sum(Sale.Gross-Sale.Paid) From Sale Where Sale.Pcode = Party.Pcode And Sale.Gross > Sale.Paid"
            TransferOutSql = "Select Sum(Transferout.Gross-Transferout.Paid) From Transferout Where Transferout.Pcode = Party.Pcode And Transferout.Gross > Transferout.Paid"
            OpBalanceSql = "Select Sum(openingbalance.dramount-openingbalance.Paid) From openingbalance Where openingbalance.Pcode = Party.Pcode And openingbalance.Type = 'Distribution' And openingbalance.Dramount > openingbalance.Paid"
            SaleSqlCount = "Select Count(Sale.Invno) From Sale Where Sale.Pcode = Party.Pcode And Sale.Gross > Sale.Paid"
            TransferOutSqlCount = "Select Count(Transferout.Invno) From Transferout Where Transferout.Pcode = Party.Pcode And Transferout.Gross > Transferout.Paid"
            OpBalanceSqlCount = "Select Count(openingbalance.no1) From openingbalance Where openingbalance.Pcode = Party.Pcode And openingbalance.Type = 'Distribution' And openingbalance.Dramount > openingbalance.Paid"
        End If
        ' Each subquery is wrapped in an iif whose result is either the subquery's value or 0.
        PartySql_SuM_Primary = "iif((" & SaleSql & ")<>null,(" & SaleSql & "),0)"
        PartySql_SuMSec = "iif((" & TransferOutSql & ")<>null,(" & TransferOutSql & "),0)"
        PartySql_SuM_Sec = "iif((" & OpBalanceSql & ")<>null,(" & OpBalanceSql & "),0)"
        PartySqlCount_Primary = "iif((" & SaleSqlCount & ")<>null,(" & SaleSqlCount & "),0)"
        PartySqlCount_Sec = "iif((" & TransferOutSqlCount & ")<>null,(" & TransferOutSqlCount & "),0)"
        PartySqlCount_OpBal = "iif((" & OpBalanceSqlCount & ")<>null,(" & OpBalanceSqlCount & "),0)"
        ' The due amount adds the three sources. For example, a sale of 1000 with 400 paid plus a
        ' transfer of 200 with nothing paid gives 800.00 from 2 due bills.
        PartySql_SuMPrimary = "((" & PartySql_SuM_Primary & ") + (" & PartySql_SuMSec & ") + (" & PartySql_SuM_Sec & "))"
        PartySqlCount = "((" & PartySqlCount_Primary & ") + (" & PartySqlCount_Sec & ") + (" & PartySqlCount_OpBal & "))"
        ' The party is matched against the literal token SP_CRVALUE, which this function leaves in
        ' the text, so the caller must replace it before opening the query. Format with
        ' '########0.00' renders the due amount with two decimals.
        PartySql = "Select Party.Pcode As Pcode,Format(" & PartySql_SuMPrimary & ",'########0.00') As [DUE AMT]," & PartySqlCount & " As [NO OF DUE BILLS] From Party Where Party.Pcode = (SP_CRVALUE)"
        Sk_PartyBillAdjSQL = PartySql
        PartySql = Nothing : PartySqlCount = Nothing : PartySql_SuMPrimary = Nothing : PartySqlCount_Primary = Nothing
        PartySql_SuM_Primary = Nothing : PartySql_SuMSec = Nothing : PartySqlCount_Sec = Nothing : PartySql_SuM_Sec = Nothing : PartySqlCount_OpBal = Nothing : SaleSql = Nothing : TransferOutSql = Nothing
        OpBalanceSql = Nothing : SaleSqlCount = Nothing : TransferOutSqlCount = Nothing : OpBalanceSqlCount = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Checks that the adjustments in grid column 5 do not add up to more than the collected amount
    ''' P_Amt. Rows start at 1, so grid row 0 is skipped. Example: amount 500 with adjustments 200
    ''' and 350 sums to 550 and returns False, while a sum of exactly 500 returns True. When P_Amt
    ''' is zero, negative or non-numeric, the grid is not read and True is returned.
    ''' </summary>
    Public Function Sk_ValidBillAdjAmt(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Amt As Object, ByVal P_GAmt As Object, ByVal P_Adj As Object) As Boolean
        On Error GoTo Err_Renamed
        Dim Tmpt As Double, Tmpa As Double
        Dim I As Integer, Tmpi As Integer
        Sk_ValidBillAdjAmt = True
        If Val(P_Amt) > 0 Then
            Tmpi = P_Tgt.Row
            For I = 1 To P_Tgt.Rows - 1
                Tmpa = Val(Tmpa) + Val(P_Tgt.get_TextMatrix(I, 5))
            Next
            Tmpt = Val(P_Amt) - Val(Tmpa)
            If Val(Tmpa) > Val(P_Amt) Then
                Sk_ValidBillAdjAmt = False
                P_Adj = Val(Tmpa)
            End If
        End If
        Tmpt = 0 : Tmpa = 0 : I = 0 : Tmpi = 0
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Compares P_Total with the sum of a comma-separated adjustment list and reports the result as
    ''' text. It returns "False" when the list sums above the total, "True" when below, and an empty
    ''' string when they are equal or the list is blank. Example: total 1000 with "300,200" sums to
    ''' 500 and gives "True", while "300,200,500" gives "". Pieces that Val cannot read count as 0.
    ''' </summary>
    Public Function Sk_ValidBillAdjTotal(ByVal P_Total, ByVal P_Adjustments, ByVal P_Adj) As String
        On Error GoTo Err_Renamed
        Dim I As Integer, Tmpt As Double
        Dim V() As String
        Sk_ValidBillAdjTotal = ""
        If P_Adjustments.ToString.Trim <> "" Then
            V = Split(P_Adjustments, ",")
            For I = LBound(V) To UBound(V)
                Tmpt = Val(Tmpt) + Val(V(I))
            Next
            If Val(P_Total) < Val(Tmpt) Then
                Sk_ValidBillAdjTotal = "False"
                P_Adj = Val(Tmpt)
            End If
            If Val(P_Total) > Val(Tmpt) Then
                Sk_ValidBillAdjTotal = "True"
                P_Adj = Val(Tmpt)
            End If
        End If
        Tmpt = 0 : I = 0
        V = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Checks the cash, cheque and discount account boxes (Text2, Text3, Text4) on a late-bound
    ''' form, but only when some grid row needs them. If all three boxes are filled, the grid is not
    ''' scanned at all.
    ''' </summary>
    Public Function SK_ValidCashDisAccount(ByVal P_Frm, ByVal P_MSG, ByVal P_Ac) As Boolean
        On Error GoTo PError
        Dim Fid As String = String.Empty
        Dim Tmp9 As String, Tmp10 As String
        Dim I As Integer
        Dim Frm As Object
        Frm = P_Frm
        SK_ValidCashDisAccount = True
        If Frm.Text2.Text.ToString.Trim = "" Or Frm.Text3.Text.ToString.Trim = "" Or Frm.Text4.Text.ToString.Trim = "" Then
            With Frm
                ' For each row, column 2 holds the amount, column 3 the discount, and column 12
                ' the text that decides cash versus cheque. Rows are checked in order, and the
                ' first missing account shows a message box and stops the loop, with P_Ac set to
                ' 1, 2 or 3 for cash, cheque or discount.
                For I = 1 To (.MSHFlexGrid1.Rows - 1)
                    Tmp9 = .MSHFlexGrid1.get_TextMatrix(I, 2)
                    Tmp10 = .MSHFlexGrid1.get_TextMatrix(I, 3)
                    Fid = .MSHFlexGrid1.get_TextMatrix(I, 12)
                    ' A positive amount with a blank column 12 is treated as cash, so it needs
                    ' Text2.
                    If Val(Tmp9) > 0 And Fid.Trim = "" Then
                        If Frm.Text2.Text.ToString.Trim = "" Then
                            P_MSG = "Please Enter Cash Account Name."
                            MsgBox(P_MSG)
                            P_Ac = 1
                            SK_ValidCashDisAccount = False
                            Exit For
                        End If
                    End If
                    ' Contains is case-sensitive, so only an upper-case CHEQUE in column 12
                    ' demands Text3. Other non-blank values in column 12 require neither account.
                    If Val(Tmp9) > 0 And Fid.Trim <> "" And Fid.Contains("CHEQUE") Then
                        If Frm.Text3.Text.ToString.Trim = "" Then
                            P_MSG = "Please Enter Cheque Account Name."
                            MsgBox(P_MSG)
                            P_Ac = 2
                            SK_ValidCashDisAccount = False
                            Exit For
                        End If
                    End If
                    ' Any positive discount needs Text4, whatever is in column 12.
                    If Val(Tmp10) > 0 Then
                        If Frm.Text4.Text.ToString.Trim = "" Then
                            P_MSG = "Please Enter Discount Account Name."
                            MsgBox(P_MSG)
                            P_Ac = 3
                            SK_ValidCashDisAccount = False
                            Exit For
                        End If
                    End If
                Next
            End With
        End If
        Frm = Nothing
        Fid = Nothing
        Tmp10 = Nothing
        Tmp9 = Nothing
        I = Nothing
        Exit Function
PError:
        Resume Next
    End Function
    ''' <summary>
    ''' Finds an unpaid bill by number and, on success, returns True and sets P_PCODE and P_Party
    ''' from the joined Party row, with a Null name becoming an empty string. Sources are tried in
    ''' the order Sale, Transferout, then openingbalance, so a number present in two tables resolves
    ''' to the first match.
    ''' </summary>
    Public Function Sk_ValidBillNoForCOllection(ByVal P_Invno, ByRef P_PCODE, ByRef P_Party) As Boolean
        On Error GoTo PError
        Dim cnt As Integer
        Dim Tmp1 As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim Ssql As String = String.Empty
        Dim Ssql1 As String = String.Empty
        Dim Ssql2 As String = String.Empty
        Tmp1 = Left(P_Invno, 7)
        Rs = New ADODB.Recordset
        Sk_ValidBillNoForCOllection = False
        ' Single quotes in the bill number are doubled so they stay inside the SQL string literal.
        Ssql = "Select Sale.*,Party.Pname As Party,Party.Pcode As Partycode From Sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno = '" & Replace(P_Invno, "'", "''") & "' And Sale.Gross > Sale.Paid"
        Rs.Open(Ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' ADO reports a real RecordCount for a static cursor, so a count above zero means the bill
        ' exists and is still unpaid.
        cnt = Rs.RecordCount
        If cnt > 0 Then
            P_PCODE = Rs.Fields("Partycode").Value
            If IsDBNull(Rs.Fields("Party").Value) = False Then
                P_Party = Rs.Fields("Party").Value
            Else
                P_Party = ""
            End If
            Sk_ValidBillNoForCOllection = True
            If Rs Is Nothing = False Then Rs.Close()
            Exit Function
        End If
        ' The same recordset object is closed here and then reopened for the next source.
        If Rs Is Nothing = False Then Rs.Close()
        Ssql1 = "Select Transferout.*,Party.Pname As Party,Party.Pcode As Partycode From Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno = '" & Replace(P_Invno, "'", "''") & "' And Transferout.Gross > Transferout.Paid"
        Rs.Open(Ssql1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cnt = Rs.RecordCount
        If cnt > 0 Then
            P_PCODE = Rs.Fields("Partycode").Value
            If IsDBNull(Rs.Fields("Party").Value) = False Then
                P_Party = Rs.Fields("Party").Value
            Else
                P_Party = ""
            End If
            Sk_ValidBillNoForCOllection = True
            Exit Function
        End If
        If Rs Is Nothing = False Then Rs.Close()
        ' Opening-balance bills are addressed with an O-DIST- prefix. For example, "O-DIST-42" has
        ' its first seven characters removed and is looked up as no1 = '42'. Numbers without the
        ' prefix never reach this table.
        If Tmp1 = "O-DIST-" Then
            P_Invno = Mid(P_Invno, 8, P_Invno.ToString.Length)
            Ssql2 = "Select Party.Pname As Party,Party.Pcode As Partycode From openingbalance INNER JOIN Party On openingbalance.Pcode = Party.Pcode Where openingbalance.no1 = '" & Replace(P_Invno, "'", "''") & "' And openingbalance.dramount > openingbalance.Paid"
            Rs.Open(Ssql2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cnt = Rs.RecordCount
            If cnt > 0 Then
                P_PCODE = Rs.Fields("Partycode").Value
                If IsDBNull(Rs.Fields("Party").Value) = False Then
                    P_Party = Rs.Fields("Party").Value
                Else
                    P_Party = ""
                End If
                Sk_ValidBillNoForCOllection = True
                Exit Function
            End If
            If Rs Is Nothing = False Then Rs.Close()
        End If
        cnt = Nothing : Tmp1 = Nothing : Rs = Nothing : Ssql = Nothing : Ssql1 = Nothing : Ssql2 = Nothing
        Exit Function
PError:
        Resume Next
    End Function
End Module
