' Maps a key string written as SOURCE->FIELD to one value, read from one of three places. The
' first two are the current rows of the already-open recordsets Mytable3 (used by several PARTY->
' keys) and Mytable1000 (used by the COMPANY-> keys). The third is a fresh query on G_Con, keyed
' by a column of the MyTempSale row the caller passes in. The query-backed keys look up a party in
' the party table by pcode, or through the money, voucher, journal or Mjournal detail tables by
' mno and a Cr or Dr account side, or total a discount column of saledetail by invno. Every branch
' only reads, and a key that matches no case is returned unchanged.
Option Strict Off
Option Explicit On

Partial Module ModDos
    ''' <summary>
    ''' Returns Object because different branches yield trimmed strings, raw field values, a
    ''' concatenated string or a literal. Every branch that reads MyTempSale uses it without a
    ''' Nothing check. Callers passing such a key must therefore supply a recordset whose current
    ''' row holds the pcode, mno or invno column that branch reads.
    ''' </summary>
    Public Function ParameterValueNextFour(ByVal d1 As String, ByVal d4 As Integer, Optional ByVal MyTempSale As ADODB.Recordset = Nothing) As Object
        ' One recordset serves whichever query branch runs. Only one Case executes per call, so no
        ' branch sees data left in it by another.
        Dim rs As New ADODB.Recordset
        Dim anunit As Double
        Dim ArraySelected() As String
        ' The key is upper-cased before matching, so party->panno and PARTY->PanNo both select the
        ' first case. Because of this, every Case label must be written in upper case or it can
        ' never match.
        Select Case UCase(d1)
            Case "PARTY->PANNO"

                ' Reads the current row of Mytable3 rather than querying, so the result depends on
                ' where the caller left that recordset's cursor. LTrim(RTrim()) strips padding on
                ' both sides, so a stored value of "  ABC  " comes back as "ABC".
                ParameterValueNextFour = LTrim(RTrim(Mytable3.Fields("pancardno").Value))
            Case "PARTY->AADHARNO"

                ParameterValueNextFour = LTrim(RTrim(Mytable3.Fields("Aadhaarno").Value))
            ' COMPANY-> keys read Mytable1000's current row the same way, so it must already be
            ' open and positioned. Its column names differ from the party side, for example
            ' adharno here against Aadhaarno for the party, which matters when adding or copying a
            ' key.
            Case "COMPANY->STATECODE"

                ' statecode is returned trimmed here, while COMPANY->STATENAMECODE below puts the
                ' same column into its combined text untrimmed.
                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("statecode").Value))
            Case "COMPANY->PANNO"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("pancardno").Value))
            Case "COMPANY->AADHARNO"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("adharno").Value))
            ' The bank keys from here on each return one trimmed column of the company row. They
            ' run no lookup and do not touch MyTempSale, so they work even when the optional
            ' recordset is omitted.
            Case "COMPANY->BANK"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("bname").Value))
            Case "COMPANY->ACCOUNTNO"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("baccountNo").Value))
            Case "COMPANY->BRANCHNAME"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("bbranchName").Value))
            Case "COMPANY->BRANCHCODE"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("bbranchcode").Value))
            Case "COMPANY->IFSCCODE"

                ParameterValueNextFour = LTrim(RTrim(Mytable1000.Fields("IFSCCODE").Value))
            ' Unlike the single-field company keys, this one joins two columns with no trimming. A
            ' state of X and a statecode of 07 give "X - 07", and any padding stored in either
            ' column stays in the result.
            Case "COMPANY->STATENAMECODE"

                ParameterValueNextFour = Mytable1000.Fields("state").Value & " - " & Mytable1000.Fields("statecode").Value
            ' The PARTY-> keys that need state or place details query the party table by the pcode
            ' on MyTempSale's current row, instead of reading Mytable3. They therefore describe
            ' the party on that sale row even if Mytable3 is positioned on another party.
            Case "PARTY->STATENAMECODE"
                ' pcode is concatenated without quotes, so the SQL reads it as a numeric literal.
                ' The field reads that follow take the recordset's current row straight after
                ' Open, which is the first returned row.
                rs.Open("select state,statecode from party where pcode=" & MyTempSale.Fields("pcode").Value, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            ' Returns the raw statecode value, untrimmed, unlike PARTY->PANNO, which trims. The
            ' parentheses around the expression do not change the result.
            Case "PARTY->STATECODE"

                rs.Open("select statecode from party where pcode=" & MyTempSale.Fields("pcode").Value, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ParameterValueNextFour = (rs.Fields("statecode").Value)
            ' Returns only the state column from the same pcode lookup. The combined STATENAMECODE
            ' form above reads both columns from a single query.
            Case "PARTY->STATENAME"
                rs.Open("select state from party where pcode=" & MyTempSale.Fields("pcode").Value, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ParameterValueNextFour = (rs.Fields("state").Value)
            ' PLACEOFSUPPLY and PLACEOFDELIVERY follow the same one-column pattern, selecting and
            ' returning a single party column by pcode.
            Case "PARTY->PLACEOFSUPPLY"
                rs.Open("select PLACEOFSUPPLY from party where pcode=" & MyTempSale.Fields("pcode").Value, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ParameterValueNextFour = (rs.Fields("PLACEOFSUPPLY").Value)
            Case "PARTY->PLACEOFDELIVERY"
                rs.Open("select PLACEOFDELIVERY from party where pcode=" & MyTempSale.Fields("pcode").Value, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ParameterValueNextFour = (rs.Fields("PLACEOFDELIVERY").Value)

            ' MONEY-> keys find the party on the credit side of a money entry. moneydetail rows
            ' are filtered by the entry number mno and acctype Cr, then joined to party on pcode
            ' so the party's column can be read.
            Case "MONEY->CRPARTYPANNO"
                ' mno is read once into a local so it can be trimmed and escaped before it goes
                ' into the SQL text. Each Case declares its own tmno, which VB allows because
                ' every Case block has its own scope.
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                ' LTrim removes only leading spaces from mno. Doubling every single quote turns a
                ' value like O'1 into O''1, which keeps it inside the quoted literal, so the WHERE
                ' clause compares against the whole number.
                rs.Open("select party.pancardno from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' When one entry has several credit lines, the value comes from whichever row the
                ' provider returns first, since the query has no ORDER BY. MoveFirst is called
                ' only when RecordCount reports rows, a count the static cursor can supply.
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ' Unlike PARTY->PANNO, the money-side PAN is returned untrimmed, so any padding
                ' stored in pancardno reaches the caller.
                ParameterValueNextFour = (rs.Fields("pancardno").Value)

            ' The Aadhaar, state code, state-and-code, supply and delivery variants below repeat
            ' the credit-side query. Only the selected column and the field read change between
            ' them.
            Case "MONEY->CRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "MONEY->CRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("statecode").Value)
            ' Selecting both state and statecode lets one query build the combined text, such as
            ' "X - 07", with the same " - " separator used by the company and party forms.
            Case "MONEY->CRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ' Both fields come from the same row of the same query, so the state name and code
                ' always belong to one party.
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "MONEY->CRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "MONEY->CRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from moneydetail inner join party on party.pcode=moneydetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' VOUCHER-> keys use voucherdetail instead of moneydetail but otherwise follow the
            ' MONEY-> pattern. This CR group reads the credit-side party of voucher mno.
            Case "VOUCHER->CRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                ' The join columns are qualified with the table name, while mno and acctype are
                ' not. Those two names must exist in only one of the two joined tables for the
                ' statement to run.
                rs.Open("select party.pancardno from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "VOUCHER->CRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "VOUCHER->CRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "VOUCHER->CRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "VOUCHER->CRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "VOUCHER->CRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' The DR group matches the CR group above except for acctype='Dr', so it returns the
            ' debit-side party. The two groups differ in that single literal, which must keep the
            ' value the detail rows store for the filter to match.
            Case "VOUCHER->DRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.pancardno from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "VOUCHER->DRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "VOUCHER->DRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "VOUCHER->DRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "VOUCHER->DRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "VOUCHER->DRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from voucherdetail inner join party on party.pcode=voucherdetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' JOURNAL-> keys apply the same credit-side lookup to journaldetail, keyed by the same
            ' mno column of MyTempSale.
            Case "JOURNAL->CRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.pancardno from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "JOURNAL->CRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "JOURNAL->CRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "JOURNAL->CRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ' As in the money and voucher groups, the name and code come from one row, joined
                ' with " - ".
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "JOURNAL->CRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "JOURNAL->CRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' Debit-side journal lookup, with the same shape as the journal credit group but
            ' filtered on acctype='Dr'.
            Case "JOURNAL->DRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.pancardno from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "JOURNAL->DRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "JOURNAL->DRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "JOURNAL->DRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "JOURNAL->DRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "JOURNAL->DRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from journaldetail inner join party on party.pcode=journaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' MJOURNAL-> keys run the credit-side lookup against Mjournaldetail. When copying a
            ' group, the key prefix, the table name in FROM and both sides of the join condition
            ' must all be changed together.
            Case "MJOURNAL->CRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.pancardno from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "MJOURNAL->CRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "MJOURNAL->CRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "MJOURNAL->CRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "MJOURNAL->CRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "MJOURNAL->CRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Cr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' Debit-side Mjournaldetail group, mirroring the credit group above with acctype='Dr'.
            Case "MJOURNAL->DRPARTYPANNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.pancardno from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("pancardno").Value)
            Case "MJOURNAL->DRPARTYAADHARNO"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.Aadhaarno from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = (rs.Fields("Aadhaarno").Value)
            Case "MJOURNAL->DRPARTYSTATECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.statecode from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("statecode").Value
            Case "MJOURNAL->DRPARTYSTATENAMECODE"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.state,party.statecode from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("state").Value & " - " & rs.Fields("statecode").Value
            Case "MJOURNAL->DRPARTYPLACEOFSUPPLY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFSUPPLY from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFSUPPLY").Value
            Case "MJOURNAL->DRPARTYPLACEOFDELIVERY"
                Dim tmno As Object = MyTempSale.Fields("mno").Value
                rs.Open("select party.PLACEOFDELIVERY from Mjournaldetail inner join party on party.pcode=Mjournaldetail.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and acctype='Dr'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                End If
                ParameterValueNextFour = rs.Fields("PLACEOFDELIVERY").Value

            ' Totals discount3Amt over every saledetail line whose invno matches MyTempSale's
            ' current row. An invoice with lines of 10 and 5.5 yields 15.5.
            Case "SALE->DIS3AMTTOTAL"
                ' invno gets the same leading-space trim and quote doubling as mno above. An
                ' aggregate with no GROUP BY returns exactly one row, which holds NULL when no
                ' lines match.
                rs.Open("select sum(discount3Amt) as disamt from saledetail where invno ='" & Replace(LTrim(MyTempSale.Fields("invno").Value), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(rs.Fields("").Value) = False Then
                    ParameterValueNextFour = (rs.Fields("disamt").Value)
                Else
                    ' The fallback is the string 0.00 rather than a number, so the returned Object
                    ' is numeric on one branch and text on the other. Callers that format it need
                    ' to allow for both.
                    ParameterValueNextFour = "0.00"
                End If
            ' Same totalling for discount4Amt. The alias disamt is reused, so the code that reads
            ' the result is identical for both discount keys.
            Case "SALE->DIS4AMTTOTAL"
                rs.Open("select sum(discount4Amt) as disamt from saledetail where invno ='" & Replace(LTrim(MyTempSale.Fields("invno").Value), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(rs.Fields("").Value) = False Then
                    ParameterValueNextFour = (rs.Fields("disamt").Value)
                Else
                    ParameterValueNextFour = "0.00"
                End If
            ' Returns to Mytable3's current row: the interest rate is returned trimmed as text,
            ' the same way as the party PAN and Aadhaar keys.
            Case "PARTY->INTERESTRATE"


                ParameterValueNextFour = LTrim(RTrim(Mytable3.Fields("interestrate").Value))
            ' The key DUEDAYS reads the creditdays column, not a column named duedays, so renaming
            ' either side needs both kept in step.
            Case "PARTY->DUEDAYS"


                ParameterValueNextFour = LTrim(RTrim(Mytable3.Fields("creditdays").Value))
            ' Keys that match no case return d1 exactly as passed, in its original casing rather
            ' than the upper-cased form used for matching, so "Total Amt" comes back as "Total
            ' Amt".
            Case Else
                ParameterValueNextFour = d1

        End Select

    End Function


End Module
