' Builds SQL text for a voucher listing, one row per voucher, without running it. Each function
' builds one SELECT per payment mode code (C, H, D and E, labelled CASH, CHEQUE, DRAFT and ECS),
' joins them with UNION and appends an ORDER BY on Mdate then Mno. Sk_MultiVchNoGridSQL reads a
' voucher type from Text2 and a mode number from Text14 on the passed form, then picks credit
' lines, debit lines or lines tested on their credit amount. Sk_MultiVchNoGridSQLAll builds those
' three row sets for every voucher type at once, choosing each set by the Entype of the joined
' vchtype row. Every SELECT in both functions lists the same eleven columns in the same order,
' which the UNION needs.
Option Strict Off
Option Explicit On

Partial Module SK_ModMultiVoucher

    ''' <summary>
    ''' Returns the UNION query as an Object holding a String; the caller must run it. The form
    ''' supplies only two inputs: Text14 selects the row set and Text2 selects the voucher type.
    ''' </summary>
    Public Function Sk_MultiVchNoGridSQL(SK_FrmMultiVoucher As SK_FrmMultiVoucher) As Object
        ' Any runtime error, for example while reading the form's controls, is skipped and the
        ' next statement runs. The function therefore still returns a string built from whatever
        ' parts were assigned, and unassigned parts stay empty.
        On Error Resume Next
        ' Each of these holds one SELECT of the UNION: RStemp12 is cash, RStemp10 cheque, RStemp6
        ' draft and RStemp4 ECS. RStemp8 is used only in mode 3, as the amount spliced into the
        ' filter. All start empty, so a Text14 value other than 1, 2 or 3 leaves every part empty.
        Dim RStemp6 As String = String.Empty
        Dim RStemp4 As String = String.Empty
        Dim RStemp10 As String = String.Empty
        Dim RStemp8 As String = String.Empty
        Dim RStemp12 As String = String.Empty


        With SK_FrmMultiVoucher
            ' Val reads leading digits, so "1" and "1x" both give 1, while "" gives 0 and matches
            ' no branch. Mode 1 keeps detail lines whose Acctype is CR and reports their cramount.
            If Val(.Text14.Text) = 1 Then
                ' Joins each voucher header to its detail lines, each line to its party, and each
                ' line's type to vchtype. It then groups by the header fields, so each cash
                ' voucher yields one row, and First takes one party name and one amount from the
                ' group's lines. The WHERE tests detail columns, so vouchers with no matching
                ' detail line drop out despite the LEFT JOIN. Text2 has each apostrophe doubled,
                ' so a typed O'Neil becomes O''Neil and the literal stays closed. Only the stored
                ' Type is trimmed, not the typed text. The amount format turns 1234.5 into 1234.50
                ' and 0 into 0.00.
                RStemp12 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Same query as the cash part, except that it filters Mop code H and labels the
                ' rows CHEQUE.
                RStemp10 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Same query again for Mop code D, labelled DRAFT.
                RStemp6 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Same query again for Mop code E, labelled ECS. All four parts must keep
                ' identical column lists, or the UNION fails.
                RStemp4 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ElseIf Val(.Text14.Text) = 2 Then
                ' Mode 2 mirrors mode 1 for the other side: lines with Acctype DR, with the Amount
                ' column taken from dramount instead of cramount.
                RStemp12 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Debit-side cheque part: Mop code H, labelled CHEQUE.
                RStemp10 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Debit-side draft part: Mop code D, labelled DRAFT.
                RStemp6 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Debit-side ECS part: Mop code E, labelled ECS.
                RStemp4 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ElseIf Val(.Text14.Text) = 3 Then
                ' Under Option Strict Off the integer 0 is converted to the string "0". The
                ' clauses below therefore read Val(Mjournaldetail.Cramount) > '0'.
                RStemp8 = 0
                ' Mode 3 has no Acctype test. Instead, a line qualifies through the credit amount
                ' comparison against the bound set above. The Amount column again comes from
                ' cramount.
                RStemp12 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Mode 3 cheque part, using the same amount clause with Mop code H.
                RStemp10 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Mode 3 draft part, using the same amount clause with Mop code D.
                RStemp6 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
                ' Mode 3 ECS part, using the same amount clause with Mop code E.
                RStemp4 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where ltrim(rtrim(Mjournal.Type)) = '" & Replace(.Text2.Text, "'", "''") & "' And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            End If
        End With
        ' UNION drops identical rows across the four parts. The trailing ORDER BY sorts the
        ' combined result by the Mdate alias, which is the formatted date text, and then by Mno.
        ' When no branch ran, the result is just " UNION  UNION  UNION  order By Mdate,Mno".
        Sk_MultiVchNoGridSQL = RStemp12 & " UNION " & RStemp10 & " UNION " & RStemp6 & " UNION " & RStemp4 & " order By Mdate,Mno"
        ' The return value is already assigned, so clearing the locals here does not change what
        ' the caller receives.
        RStemp8 = Nothing
        RStemp4 = Nothing
        RStemp6 = Nothing
        RStemp10 = Nothing
        RStemp12 = Nothing
    End Function
    ''' <summary>
    ''' Returns one UNION query covering all three row sets that Sk_MultiVchNoGridSQL builds one at
    ''' a time. Here each set is chosen by Val(Vchtype.Entype) being 1, 2 or 3, not by Text14, and
    ''' no voucher type filter is applied.
    ''' </summary>
    Public Function Sk_MultiVchNoGridSQLAll(SK_FrmMultiVoucher As SK_FrmMultiVoucher) As Object
        On Error Resume Next
        ' Parts for Entype 1 are RStemp26, 24, 22 and 20. Parts for Entype 2 are RStemp18, 16, 14
        ' and 2. Parts for Entype 3 are RStemp12, 10, 6 and 4. Within each group the order is
        ' cash, cheque, draft, ECS.
        Dim RStemp12 As String = String.Empty
        Dim RStemp10 As String = String.Empty
        Dim RStemp6 As String = String.Empty
        Dim RStemp4 As String = String.Empty
        ' RStemp8 is never assigned in this function. It stays empty, so the Entype 3 clauses
        ' below read Val(Mjournaldetail.Cramount) > ''.
        Dim RStemp8 As String = String.Empty

        Dim RStemp2 As String = String.Empty
        Dim RStemp14 As String = String.Empty
        Dim RStemp16 As String = String.Empty
        Dim RStemp18 As String = String.Empty
        Dim RStemp20 As String = String.Empty
        Dim RStemp22 As String = String.Empty
        Dim RStemp24 As String = String.Empty
        Dim RStemp26 As String = String.Empty

        ' None of the SQL below reads the form's controls, so every call returns the same string.
        With SK_FrmMultiVoucher
            ' Entype 1 rows match mode 1 of Sk_MultiVchNoGridSQL: credit lines with cramount as
            ' Amount, here cash vouchers. The voucher type comes through the vchtype join on the
            ' detail line's type.
            RStemp26 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '1'  And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 1 cheque part, with Mop code H.
            RStemp24 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '1' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 1 draft part, with Mop code D.
            RStemp22 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '1' And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 1 ECS part, with Mop code E.
            RStemp20 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '1'  And Mjournaldetail.Acctype = 'CR' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "

            ' Entype 2 rows match mode 2: lines with Acctype DR, with dramount as Amount, starting
            ' with cash.
            RStemp18 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '2'  And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 2 cheque part, with Mop code H.
            RStemp16 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '2' And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 2 draft part, with Mop code D.
            RStemp14 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '2'  And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 2 ECS part, with Mop code E, held in RStemp2.
            RStemp2 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.dramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '2'  And Mjournaldetail.Acctype = 'DR' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "

            ' Entype 3 rows match mode 3: no Acctype test and a credit amount comparison, with the
            ' bound spliced from RStemp8, which is empty here.
            RStemp12 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CASH' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '3'  And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'C' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 3 cheque part, with Mop code H.
            RStemp10 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'CHEQUE' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '3'  And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'H' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 3 draft part, with Mop code D.
            RStemp6 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'DRAFT' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '3'  And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'D' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "
            ' Entype 3 ECS part, with Mop code E.
            RStemp4 = "SELECT Mjournal.mno As Mno, Format(Mjournal.mdate,'dd/MM/yyyy') As Mdate, First(party.pname) AS FirstOfpname, Format(First(Mjournaldetail.cramount),'########0.00') AS Amount, 'ECS' As Mop, Format(Mjournal.mopdate,'dd/MM/yyyy'), Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Format(Mjournal.cleardate,'dd/MM/yyyy'), Mjournal.narration FROM ((Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode) LEFT JOIN vchtype ON Mjournaldetail.type = vchtype.VchName Where Val(Vchtype.Entype) = '3'  And Val(Mjournaldetail.Cramount) > '" & RStemp8 & "' And Mjournal.Mop = 'E' GROUP BY Mjournal.mno, Mjournal.mdate, Mjournal.mop, Mjournal.mopdate, Mjournal.mopno, Mjournal.moppay, Mjournal.mopbank, Mjournal.cleardate, Mjournal.narration "

        End With


        ' Joins all twelve parts, so the first part, RStemp26, supplies the result's column names.
        ' The order of the parts does not affect row order, because the final ORDER BY sorts the
        ' whole union by Mdate text and then Mno. A voucher whose row comes out identical in two
        ' parts appears only once, because UNION removes duplicates.
        Sk_MultiVchNoGridSQLAll = RStemp26 & " UNION " & RStemp24 & " UNION " & RStemp22 & " UNION " & RStemp20 & " UNION " & RStemp18 & " UNION " & RStemp16 & " UNION " & RStemp14 & "  UNION " & RStemp2 & " UNION " & RStemp12 & " UNION " & RStemp10 & " UNION " & RStemp6 & " UNION " & RStemp4 & " order By Mdate,Mno"
        ' These resets come after the return value is set, so they leave the returned query
        ' unchanged.
        RStemp8 = Nothing
        RStemp4 = Nothing
        RStemp6 = Nothing
        RStemp10 = Nothing
        RStemp12 = Nothing

        RStemp2 = Nothing
        RStemp14 = Nothing
        RStemp16 = Nothing
        RStemp18 = Nothing
        RStemp20 = Nothing
        RStemp22 = Nothing
        RStemp24 = Nothing
        RStemp26 = Nothing
    End Function

End Module
