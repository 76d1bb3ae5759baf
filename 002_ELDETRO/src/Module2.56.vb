' Builds a party-wise master ledger report in a form's MSHFlexGrid from an ADO database.
' LedgerMasterSub lays out a ten-column grid and reads the master ledger entries whose serial
' numbers are listed in P_TPROD1. For each entry it writes a yellow heading row and an opening
' balance from ReturnMasterBalance, then passes the next row index to LedgerMaster for the
' transaction lines. With p_wise 0 the member parties of an entry are reported as one group;
' otherwise each member party gets its own heading and balance, followed by a party total. The
' tTrDeposits and tTrWithdrawals arrays go to every LedgerMaster call and are read back here for
' the total rows, and ToNumericList cleans each list before it is spliced into SQL.
Partial Module Module2

    ''' <summary>
    ''' Fills myform.MSHFlexGrid1 row by row, using j as the index of the row being written. Before
    ''' writing a row it always grows the grid by one, so the grid stays one row ahead of j.
    ''' </summary>
    Sub LedgerMasterSub(ByVal myform As Object, ByVal constring As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByVal P_TPROD1 As String, ByVal nmm As String, ByVal p_wise As Integer, ByVal LoginOperator As String)
        ' Any runtime error, such as a failed query or a missing field, is skipped and execution
        ' goes on with the next statement, so the routine never raises to its caller.
        On Error Resume Next
        Dim ii As Integer
        Dim a, b, c
        Dim L_Cn As New ADODB.Connection
        L_Cn.Open(constring)

        Dim L_Rs As New ADODB.Recordset
        Dim tPartycode As String = String.Empty
        Dim i, j As Integer
        Dim tPartyname As String = String.Empty
        Dim tAddress As String = String.Empty
        Dim SQL As String = String.Empty
        Dim cnt As Integer

        Dim tHeader(15) As String
        Dim op1 As Double
        Dim tTrDeposits(3) As Double
        Dim tTrWithdrawals(3) As Double

        If a = 0 Then
            myform.Show()
        Else
            myform.Hide()
        End If
        ' Keeps the label's font name and size and only makes it bold.
        myform.Label3.Font = New Font(myform.Label3.Font.name.ToString, myform.Label3.Font.size, FontStyle.Bold)
        myform.text = "|| Party Wise Master Ledger ||"
        ' Both dates are shown as day/month/two-digit year, and nmm has its outer spaces trimmed.
        myform.Label3.text = "Party Wise Master Ledger,  " & LTrim(RTrim(nmm)) & " From : " & Format(cdt1, "dd/MM/yy") & " To: " & Format(cdt2, "dd/MM/yy")
        ii = 10
        myform.MSHFlexGrid1.rows = 3
        myform.MSHFlexGrid1.set_cols(ii)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.Fixedrows = 1


        tHeader(1) = "Date"
        tHeader(2) = "Particulars"
        tHeader(3) = "No."
        tHeader(4) = "Debit Amt."
        tHeader(5) = "Credit Amt."
        tHeader(6) = "Balance"
        tHeader(7) = "Narration"
        tHeader(8) = "Adjustment"
        tHeader(9) = "DD/CH Details"
        tHeader(10) = "Details"

        ' Header text is stored from index 1, so grid column i takes tHeader(i + 1): column 0 is
        ' Date, column 3 is Debit Amt., column 4 is Credit Amt. and column 5 is Balance.
        For i = 0 To 9
            myform.MSHFlexGrid1.set_ColWidth(i, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, i, tHeader(i + 1))
        Next
        ' Alignment 1 is left-centre and 7 is right-centre in the flex grid constants, so only the
        ' amount and balance columns 3 to 5 are right-aligned.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        myform.MSHFlexGrid1.set_ColAlignment(7, 1)
        myform.MSHFlexGrid1.set_ColAlignment(8, 1)


        ' These widths replace the uniform 1500 set in the loop for columns 0 to 8, and column 9
        ' keeps 1500.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 4500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)
        myform.MSHFlexGrid1.set_ColWidth(7, 3000)
        myform.MSHFlexGrid1.set_ColWidth(8, 3500)


        ' The grid starts at 3 rows and becomes 4 here, with j = 1. The first heading then grows
        ' it to 5 and is written at row 2.
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        j = j + 1


        myform.Show()
        Dim ldt As New ADODB.Recordset
        Dim L_Rs1 As New ADODB.Recordset
        SQL = "SELECT party.pname AS party, mledger.sno, party.address1 AS address, party.city AS city FROM party INNER JOIN Mledger ON Mledger.Pcode=party.pcode  WHERE Sno IN (" & ToNumericList(P_TPROD1) & ") ORDER BY party.pname"
        ' Cursor type 3 is a static cursor, which gives a usable RecordCount for the empty check
        ' below.
        L_Rs1.Open(SQL, L_Cn, 3)
        If L_Rs1.RecordCount > 0 Then
            ' Mode 0 treats all member parties of a master entry as one account. Any other value
            ' reports each member party separately.
            If p_wise = 0 Then

                While L_Rs1.EOF = False

                    myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                    j = j + 1
                    myform.MSHFlexGrid1.row = j
                    myform.MSHFlexGrid1.col = 1
                    myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                    myform.MSHFlexGrid1.set_TextMatrix(j, 1, L_Rs1.Fields("PARTY").Value)
                    myform.MSHFlexGrid1.row = j
                    myform.MSHFlexGrid1.col = 2
                    myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, L_Rs1.Fields("ADDRESS").Value & ", " & L_Rs1.Fields("CITY").Value)
                    ' From here P_TPROD1 holds only this entry's serial number. The detail query
                    ' and LedgerMaster therefore see one Sno, and the caller's value is untouched
                    ' because the parameter is ByVal.
                    P_TPROD1 = L_Rs1.Fields("SNO").Value
                    SQL = "SELECT * FROM Mledgerdetail WHERE Sno IN (" & ToNumericList(P_TPROD1) & ")"
                    ldt.Open(SQL, L_Cn, 3)
                    If ldt.RecordCount > 0 Then
                        ldt.MoveFirst()
                        ' Builds an SQL-style list of member party codes. For codes 12 and 15 this
                        ' gives "(12,15)". LTrim strips the leading space that Str puts before
                        ' positive numbers, and the EOF check before the comma stops a trailing
                        ' comma.
                        tPartyname = "("
                        While ldt.EOF = False
                            tPartyname = tPartyname & LTrim(Str(ldt.Fields("pcode").Value))
                            ldt.MoveNext()
                            If ldt.EOF = True Then Exit While
                            tPartyname = tPartyname & ","
                        End While
                    End If

                    tPartyname = tPartyname & ")"
                    ' ldt is reused for every master entry, so it must be closed before the next
                    ' Open on the following pass.
                    ldt.Close()
                    ' A non-negative result is shown as debit. A negative one is negated and shown
                    ' as credit, so -250.5 appears as "250.50 Cr.".
                    op1 = ReturnMasterBalance(cnt, cdt1, tPartyname)
                    myform.MSHFlexGrid1.set_TextMatrix(j, 4, "Op. Bal. :")
                    If op1 >= 0 Then
                        myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(op1, "########0.00") & " Dr.")
                    ElseIf op1 < 0 Then
                        myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(op1 * (-1), "########0.00") & " Cr.")
                    End If
                    myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                    j = j + 1

                    ' Opening balance and party-code list are handed to LedgerMaster together with
                    ' the row index, so the transactions continue the running balance below the
                    ' heading.
                    LedgerMaster(myform, constring, p_Dt1, p_Dt2, cdt1, cdt2, P_TPROD1, j, op1, tPartyname, tTrDeposits,
                        tTrWithdrawals, LoginOperator, b, c)

                    L_Rs1.MoveNext()
                End While
            Else
                Do While L_Rs1.EOF = False
                    myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                    j = j + 1
                    myform.MSHFlexGrid1.row = j
                    myform.MSHFlexGrid1.col = 1
                    myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                    myform.MSHFlexGrid1.CellFontBold = True
                    myform.MSHFlexGrid1.set_TextMatrix(j, 1, L_Rs1.Fields("PARTY").Value)
                    myform.MSHFlexGrid1.row = j
                    myform.MSHFlexGrid1.col = 2
                    myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                    myform.MSHFlexGrid1.CellFontBold = True
                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, L_Rs1.Fields("ADDRESS").Value & ", " & L_Rs1.Fields("CITY").Value)
                    P_TPROD1 = L_Rs1.Fields("SNO").Value
                    ' Joins each detail line to its party, so every member party gets its own
                    ' name, address and pcode, ordered by party name.
                    SQL = "SELECT party.pname AS party, party.address1 AS address, party.city AS city, Mledgerdetail.* FROM Mledgerdetail INNER JOIN party ON party.pcode=Mledgerdetail.Pcode WHERE Sno IN (" & ToNumericList(P_TPROD1) & ") order by party.pname"
                    ldt.Open(SQL, L_Cn, 3)
                    If ldt.RecordCount > 0 Then
                        ldt.MoveFirst()
                        Do While ldt.EOF = False
                            myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                            j = j + 1
                            myform.MSHFlexGrid1.row = j
                            myform.MSHFlexGrid1.col = 1
                            myform.MSHFlexGrid1.CellFontBold = True
                            myform.MSHFlexGrid1.set_TextMatrix(j, 1, ldt.Fields("PARTY").Value)
                            myform.MSHFlexGrid1.row = j
                            myform.MSHFlexGrid1.col = 2
                            myform.MSHFlexGrid1.CellFontBold = True
                            myform.MSHFlexGrid1.set_TextMatrix(j, 2, ldt.Fields("ADDRESS").Value & ", " & ldt.Fields("CITY").Value)


                            ' Here the list holds a single code, such as "(12)", so the opening
                            ' balance and transactions cover one party only.
                            tPartyname = "(" & LTrim(Str(ldt.Fields("pcode").Value)) & ")"
                            op1 = ReturnMasterBalance(cnt, cdt1, tPartyname)
                            myform.MSHFlexGrid1.set_TextMatrix(j, 4, "Op. Bal. :")
                            If op1 >= 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(op1, "########0.00") & " Dr.")
                            ElseIf op1 < 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(op1 * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                            j = j + 1

                            LedgerMaster(myform, constring, p_Dt1, p_Dt2, cdt1, cdt2, P_TPROD1, j, op1, tPartyname, tTrDeposits, tTrWithdrawals, LoginOperator, b, c)

                            ldt.MoveNext()
                        Loop
                        ' The party total is written only when the entry had detail rows. It reads
                        ' tTrWithdrawals as filled by the LedgerMaster calls for this entry: index
                        ' 0 goes under Credit Amt., index 1 under Debit Amt. and index 2 is the
                        ' balance.
                        myform.MSHFlexGrid1.row = j
                        myform.MSHFlexGrid1.col = 1
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                        myform.MSHFlexGrid1.set_TextMatrix(j, 1, "Party Total : ")
                        myform.MSHFlexGrid1.row = j
                        myform.MSHFlexGrid1.col = 3
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(tTrWithdrawals(0), "########0.00"))
                        myform.MSHFlexGrid1.row = j
                        myform.MSHFlexGrid1.col = 4
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                        myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(tTrWithdrawals(1), "########0.00"))
                        myform.MSHFlexGrid1.row = j
                        myform.MSHFlexGrid1.col = 5
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

                        ' Unlike the opening balance, a zero total falls to the else branch and
                        ' shows as "0.00 Cr.".
                        If tTrWithdrawals(2) > 0.0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(tTrWithdrawals(2), "########0.00") & " Dr.")
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(tTrWithdrawals(2) * (-1), "########0.00") & " Cr.")
                        End If

                        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                        j = j + 1

                        ' These totals are cleared after each master entry so that the next
                        ' entry's party total starts from zero. tTrDeposits is not cleared and
                        ' keeps adding up across all entries for the grand total.
                        tTrWithdrawals(0) = 0.0
                        tTrWithdrawals(1) = 0.0
                        tTrWithdrawals(2) = 0.0

                    End If
                    ldt.Close()
                    L_Rs1.MoveNext()
                Loop
            End If

            ' The grand total row uses the same column layout as the party total, taken from
            ' tTrDeposits. It is written only when the first query returned rows.
            myform.MSHFlexGrid1.row = j
            myform.MSHFlexGrid1.col = 1
            myform.MSHFlexGrid1.CellBackColor = Color.Yellow
            myform.MSHFlexGrid1.set_TextMatrix(j, 1, "Grand Total : ")
            myform.MSHFlexGrid1.row = j
            myform.MSHFlexGrid1.col = 3
            myform.MSHFlexGrid1.CellBackColor = Color.Yellow
            myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(tTrDeposits(0), "########0.00"))
            myform.MSHFlexGrid1.row = j
            myform.MSHFlexGrid1.col = 4
            myform.MSHFlexGrid1.CellBackColor = Color.Yellow
            myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(tTrDeposits(1), "########0.00"))
            myform.MSHFlexGrid1.row = j
            myform.MSHFlexGrid1.col = 5
            myform.MSHFlexGrid1.CellBackColor = Color.Yellow

            If tTrDeposits(2) > 0.0 Then
                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(tTrDeposits(2), "########0.00") & " Dr.")
            Else
                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(tTrDeposits(2) * (-1), "########0.00") & " Cr.")
            End If

            myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
            j = j + 1
        End If
        ' Logs Form11's caption and the first 200 characters of its Label3 text under
        ' LoginOperator.
        PmsUtl.WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
        L_Rs1.Close()
    End Sub

    ''' <summary>
    ''' Turns a comma-separated string into a list of numbers that is safe to splice into an SQL IN
    ''' clause. "12, 15" becomes "12,15".
    ''' </summary>
    Private Function ToNumericList(ByVal values As String) As String
        Dim parts() As String = Convert.ToString(values).Split(","c)
        For k As Integer = 0 To parts.Length - 1
            Dim number As Decimal
            ' Parsing uses the invariant culture, so the decimal separator is always a point
            ' whatever the machine settings. NumberStyles.Float allows surrounding spaces, a sign,
            ' a decimal point and an exponent.
            If Not Decimal.TryParse(parts(k).Trim(), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, number) Then
                ' A single bad or empty element rejects the whole list. "12,abc" and "" both give
                ' "NULL", and "IN (NULL)" matches no rows.
                Return "NULL"
            End If
            parts(k) = number.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(",", parts)
    End Function

End Module
