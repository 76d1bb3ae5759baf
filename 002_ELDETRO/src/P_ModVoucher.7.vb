' Lists one party's unsettled documents on a voucher form's grid, then writes a running balance
' below them. The party name in the form's Text3 is looked up to get its code. Six tables are then
' queried for that code's open items. Opening balances are written first. Next the code walks day
' by day from the year start to the date in Text2, adding that day's purchases, transfers, debits,
' vouchers and journals in that fixed order. It uses table objects and date fields shared through
' pms, so the indexes it sets stay in place for other code after it returns.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access.Dao

Partial Module P_ModVoucher
    ''' <summary>
    ''' frmVhr is late bound, so it must expose Text2, Text3, Text15, MSHFlexGrid3, Frame1, Frame3
    ''' and Frame5, or those statements are skipped under the error handler below.
    ''' </summary>
    Public Sub AgeOutPartyForVoucher(ByRef frmVhr As Object)
        ' Any failing statement is skipped and the next one runs, so a bad date or missing field
        ' leaves cells blank instead of stopping the listing.
        On Error Resume Next
        Dim rstOpening As Recordset
        Dim C, jvAmt, jvTotal As Double
        Dim tinvno As String = String.Empty
        Dim X, X1, O As Integer
        Dim balamt As Double
        Dim tmode As Integer
        Dim M, a As Integer
        Dim CC, TCC As String
        Dim ag1, ag2, ag3, ag4, ag5 As Integer
        Dim nm1 As Integer
        Dim pname As String = String.Empty
        Dim tmpname As Object
        Dim pcode As Integer
        Dim tpname As String = String.Empty
        Dim rsttin As Recordset
        Dim tinv As Recordset
        ' These indexes decide which key the later Seek calls use: mytable9 by voucher number,
        ' mytable888 by journal number.
        pms.Mytable3.Index = "party1"
        pms.mytable9.Index = "money1"
        pms.mytable11.Index = "voucher1"
        pms.mytable888.Index = "journal1"
        Dim rstSales As Recordset
        Dim c1 As Recordset
        Dim rstjournal As Recordset
        Dim tno As String = String.Empty
        Dim AmtDr As Field
        Dim DBAmt As Double = 0
        Dim CRAmt As Double = 0
        Dim rcpt As Recordset
        Dim vhr As Recordset
        Dim rstDebit As Recordset
        Dim CRDate As Date
        Dim JDate As Date
        Dim Dr As Field
        Dim arydbarDB(8) As String
        CC = frmVhr.Text3.Text
        ' An empty party box leaves the grid and the controls untouched.
        If CC = "" Then

            Exit Sub
        End If
        tmpname = frmVhr.Text3.Text
        ' The name is looked up through the Party2 index. Mytable3 is switched back to party1
        ' right after, so other code finds its usual index.
        pms.Mytable3.Index = "Party2"
        pms.Mytable3.Seek("=", tmpname)
        If pms.Mytable3.NoMatch = False Then
            pname = pms.Mytable3.Fields("pname").Value
            pcode = pms.Mytable3.Fields("pcode").Value
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If
        pms.Mytable3.Index = "party1"
        ' cdt1 (year start) and cdt2 (the form's date) bound the day walk below. They are shared
        ' fields, so they keep these values after the call.
        pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        pms.cdt2 = Format(CDate(frmVhr.Text2.Text), "dd/MM/yyyy")
        Dim sr As Integer = frmVhr.MSHFlexGrid3.Rows - 1
        ' Every existing cell is blanked before the grid is cut back to three rows and regrown.
        For X = 0 To sr
            Dim sc As Integer = frmVhr.MSHFlexGrid3.get_Cols() - 1
            For X1 = 0 To sc
                frmVhr.MSHFlexGrid3.set_TextMatrix(X, X1, "")

            Next X1
        Next X
        Dim Tot, Tot2, Tot3 As Integer
        Tot = 0
        Tot3 = 0

        ' Only purchase-type opening entries that are not fully paid are read. The code is put
        ' into the SQL text through Str with its leading space trimmed.
        rstOpening = pms.Db.OpenRecordset("select openingbalance.* from " & "openingbalance" & " where paid < cramount and ucase(type) = " & "'PURCHASE'" & " and pcode = " & LTrim(Str(pcode)) & " order by [no1],date", RecordsetTypeEnum.dbOpenDynaset)
        ' Each count loop walks its recordset to EOF. The recordsets are rewound with MoveFirst
        ' before the rows are written.
        If rstOpening.RecordCount > 0 Then
            rstOpening.MoveFirst()
            Do While rstOpening.EOF = False
                Tot3 = Tot3 + 1
                rstOpening.MoveNext()
            Loop
        End If
        ' Purchase bills still owing, that is, paid below gross.
        rstSales = pms.Db.OpenRecordset("select purchase.* from " & "purchase" & " where paid < gross  and pcode = " & LTrim(Str(pcode)) & " order by [sdate],[sno]", RecordsetTypeEnum.dbOpenDynaset)
        If rstSales.RecordCount > 0 Then
            rstSales.MoveFirst()
            Do While rstSales.EOF = False
                Tot = Tot + 1
                rstSales.MoveNext()
            Loop
        End If
        Tot2 = 0
        ' Debit notes use paid <> gross, so overpaid notes are also listed.
        rstDebit = pms.Db.OpenRecordset("select debit.* from " & "debit" & " where paid <> gross and pcode = " & LTrim(Str(pcode)) & " order by [creditdate],[creditno]", RecordsetTypeEnum.dbOpenDynaset)
        If rstDebit.RecordCount > 0 Then
            rstDebit.MoveFirst()
            Do While rstDebit.EOF = False
                Tot2 = Tot2 + 1
                rstDebit.MoveNext()
            Loop
        End If
        Dim Tot1 As Integer
        Tot1 = 0
        ' Transfer-in documents still owing. Their count is added to the same total as purchases.
        rcpt = pms.Db.OpenRecordset("select transferin.* from " & "transferin" & " where paid < gross and pcode = " & LTrim(Str(pcode)) & " Order by [sdate],[sno]", RecordsetTypeEnum.dbOpenDynaset)


        If rcpt.RecordCount > 0 Then
            rcpt.MoveFirst()
            Do While rcpt.EOF = False
                Tot = Tot + 1

                rcpt.MoveNext()
            Loop
        End If
        Dim Tot4 As Integer
        Tot4 = 0
        ' Voucher lines not fully settled against their debit amount.
        vhr = pms.Db.OpenRecordset("select voucherdetail.* from " & "voucherdetail" & " where paid < dramount and pcode = " & LTrim(Str(pcode)) & " order by [mdate],[mno]", RecordsetTypeEnum.dbOpenDynaset)


        If vhr.RecordCount > 0 Then
            vhr.MoveFirst()
            Do While vhr.EOF = False
                Tot4 = Tot4 + 1

                vhr.MoveNext()
            Loop
        End If
        Dim Tot5 As Integer
        Tot5 = 0
        ' Journal lines where either side is not yet fully paid.
        rstjournal = pms.Db.OpenRecordset("select journaldetail.* from " & "journaldetail" & " where (paid < cramount or paid < dramount) and pcode = " & LTrim(Str(pcode)) & " order by [mdate],[mno]", RecordsetTypeEnum.dbOpenDynaset)


        If rstjournal.RecordCount > 0 Then
            rstjournal.MoveFirst()
            Do While rstjournal.EOF = False
                M = M + 1

                rstjournal.MoveNext()
            Loop
        End If

        ' Five columns, with column 0 fixed for the document label. The grid starts at three rows
        ' and gains one row per listed entry.
        a = 5
        frmVhr.MSHFlexGrid3.Visible = True
        frmVhr.MSHFlexGrid3.Rows = 3
        frmVhr.MSHFlexGrid3.set_Cols(a)
        frmVhr.MSHFlexGrid3.FixedCols = 1
        If rstSales.RecordCount > 0 Then
            rstSales.MoveFirst()
        End If
        If vhr.RecordCount > 0 Then
            vhr.MoveFirst()
        End If
        ' Slots 1 to 5 are filled, and the loop below reads slot X1+1, so the headers land in
        ' columns 0 to 4.
        arydbarDB(1) = "No."
        arydbarDB(2) = "Bill Amt."
        arydbarDB(3) = "Bill Date"
        arydbarDB(4) = "Due Amt."
        arydbarDB(5) = "Narration"

        CRDate = pms.cdt1
        O = 0

        For X1 = 0 To 4
            frmVhr.MSHFlexGrid3.set_TextMatrix(0, X1, arydbarDB(X1 + 1))
        Next X1
        frmVhr.MSHFlexGrid3.set_ColAlignment(0, 1)
        frmVhr.MSHFlexGrid3.set_ColAlignment(1, 7)
        frmVhr.MSHFlexGrid3.set_ColAlignment(2, 1)
        frmVhr.MSHFlexGrid3.set_ColAlignment(3, 7)
        frmVhr.MSHFlexGrid3.set_ColAlignment(4, 1)
        ' Each column is 1600 wide, except the narration column, which is 2000.
        frmVhr.MSHFlexGrid3.set_ColWidth(0, 100 * 16)
        frmVhr.MSHFlexGrid3.set_ColWidth(1, 100 * 16)
        frmVhr.MSHFlexGrid3.set_ColWidth(2, 100 * 16)
        frmVhr.MSHFlexGrid3.set_ColWidth(3, 100 * 16)
        frmVhr.MSHFlexGrid3.set_ColWidth(4, 100 * 20)
        CRDate = pms.cdt1
        O = 0
        balamt = 0


        pms.Mytable52.Index = "district1"
        Dim TotalAmt As Double

        TotalAmt = ReturnBalance(pcode, pms.cdt2.AddDays(1), 1, 1, Nothing, Nothing)

        ' X is the next free grid row, because row 0 holds the headers.
        X = 1
        If rstOpening.RecordCount > 0 Then
            rstOpening.MoveFirst()
        End If
        ' Opening entries come first, in no1 then date order, whatever their date. The due amount
        ' is cramount minus paid, for example 1000 - 400 = 600, and it is added to balamt.
        Do While rstOpening.EOF = False
            frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, "Opn. - " & LTrim(rstOpening.Fields("no1").Value))
            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(Val(rstOpening.Fields("cramount").Value.ToString), "########0.00"))
            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CDate(rstOpening.Fields("date").Value), "dd/MM/yyyy"))
            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format(Val(rstOpening.Fields("cramount").Value.ToString) - Val(rstOpening.Fields("paid").Value.ToString), "########0.00"))

            balamt = balamt + Val(rstOpening.Fields("cramount").Value.ToString) - Val(rstOpening.Fields("paid").Value.ToString)

            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, rstOpening.Fields("narration").Value)

            X = X + 1
            rstOpening.MoveNext()
        Loop
        ' On each day every recordset is rescanned from its first record, and only records dated
        ' exactly CRDate are written. Rows therefore come out in date order. Records dated before
        ' cdt1 or after cdt2 are neither listed nor added to balamt. The work grows with the
        ' number of days times the number of records.
        Do While CRDate <= pms.cdt2

            If rstSales.RecordCount > 0 Then
                rstSales.MoveFirst()
            End If
            Do While rstSales.EOF = False

                ' Placement uses invdate, but column 2 shows sdate, so the date shown can differ
                ' from the day the row was placed under.
                If rstSales.Fields("invdate").Value = CRDate Then
                    frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, "Pur.- " & LTrim(rstSales.Fields("sno").Value))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(Val(rstSales.Fields("gross").Value.ToString), "########0.00"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CDate(rstSales.Fields("sdate").Value), "dd/MM/yyyy"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format(Val(rstSales.Fields("gross").Value.ToString) - rstSales.Fields("paid").Value, "########0.00"))

                    balamt = balamt + Val(rstSales.Fields("gross").Value.ToString) - Val(rstSales.Fields("paid").Value.ToString)
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, rstSales.Fields("remarks").Value)
                    X = X + 1
                End If
                rstSales.MoveNext()
            Loop

            If rcpt.RecordCount > 0 Then
                rcpt.MoveFirst()
            End If
            Do While rcpt.EOF = False

                If rcpt.Fields("invdate").Value = CRDate Then
                    frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                    ' The label word comes from the parameter entry "tinreportword".
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, GetParameterDataTable("tinreportword", False, 0) + " - " + LTrim(rcpt.Fields("sno").Value))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(Val(rcpt.Fields("gross").Value.ToString), "########0.00"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CDate(rcpt.Fields("sdate").Value), "dd/MM/yyyy"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format(Val(rcpt.Fields("gross").Value.ToString) - Val(rcpt.Fields("paid").Value.ToString), "########0.00"))

                    balamt = balamt + Val(rcpt.Fields("gross").Value.ToString) - Val(rcpt.Fields("paid").Value.ToString)

                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, rcpt.Fields("remarks").Value)
                    X = X + 1
                End If
                rcpt.MoveNext()
            Loop


            If rstDebit.RecordCount > 0 Then
                rstDebit.MoveFirst()
            End If
            Do While rstDebit.EOF = False

                ' Debit notes reduce what is owed. Gross 300 with 100 paid shows -200 as the due
                ' amount, and balamt falls by 200.
                If rstDebit.Fields("creditdate").Value = CRDate Then
                    frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, "Debit - " & LTrim(RTrim(Str(rstDebit.Fields("creditno").Value))))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(Val(rstDebit.Fields("gross").Value.ToString), "########0.00"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CDate(rstDebit.Fields("creditdate").Value), "dd/MM/yyyy"))
                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format((Val(rstDebit.Fields("gross").Value.ToString) - Val(rstDebit.Fields("paid").Value.ToString)) * -1, "########0.00"))

                    balamt = balamt - (Val(rstDebit.Fields("gross").Value.ToString) - Val(rstDebit.Fields("paid").Value.ToString))

                    frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, rstDebit.Fields("remarks").Value)
                    X = X + 1
                End If
                rstDebit.MoveNext()
            Loop

            If vhr.RecordCount > 0 Then
                vhr.MoveFirst()
            End If

            Do While vhr.EOF = False

                ' Voucher lines are matched on mdate, with pcode checked again. Their due amount
                ' is negated like a debit's, and the date cell shows CRDate itself.
                If vhr.Fields("mdate").Value = CRDate Then
                    If vhr.Fields("pcode").Value = pcode Then
                        frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, "VHR- " & LTrim(vhr.Fields("mno").Value))
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(Val(vhr.Fields("dramount").Value.ToString), "########0.00"))
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CRDate, "dd/MM/yyyy"))
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format((Val(vhr.Fields("dramount").Value.ToString) - Val(vhr.Fields("paid").Value.ToString)) * -1, "########0.00"))
                        balamt = balamt - (Val(vhr.Fields("dramount").Value.ToString) - Val(vhr.Fields("paid").Value.ToString))

                        ' Narration is looked up in mytable9 by mno through the money1 index. If
                        ' no match is found, the cell stays blank.
                        pms.mytable9.Seek("=", vhr.Fields("mno").Value)
                        If pms.mytable9.NoMatch = False Then
                            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, pms.mytable9.Fields("narration").Value)
                        End If
                        X = X + 1
                    End If
                End If
                vhr.MoveNext()
            Loop
            nm1 = 0

            If rstjournal.RecordCount > 0 Then
                rstjournal.MoveFirst()
            End If
            Do While rstjournal.EOF = False
                JDate = rstjournal.Fields("mdate").Value
                If rstjournal.Fields("mdate").Value = CRDate Then
                    If rstjournal.Fields("Pcode").Value = pcode Then
                        frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 2, Format(CRDate, "dd/MM/yyyy"))
                        tinvno = rstjournal.Fields("mno").Value
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 0, "Journal - " & LTrim(rstjournal.Fields("mno").Value))

                        ' A debit amount above zero gives a negative figure (dramount 150 gives
                        ' -150), and otherwise cramount is taken as positive. Columns 1 and 3 both
                        ' show this full amount, with paid not taken off.
                        If Val(rstjournal.Fields("dramount").Value) > 0 Then

                            jvAmt = (rstjournal.Fields("dramount").Value * -1)

                            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(jvAmt, "########0.00"))
                        Else
                            jvAmt = rstjournal.Fields("cramount").Value
                            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 1, Format(jvAmt, "########0.00"))
                        End If

                        frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
                        jvTotal = 0
                        jvTotal = C + jvAmt
                        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format(jvAmt, "########0.00"))
                        ' Journal amounts add with their sign, so a debit journal lowers the
                        ' balance.
                        balamt = balamt + jvAmt
                        ' Narration comes from mytable888 by mno through the journal1 index.
                        pms.mytable888.Seek("=", rstjournal.Fields("mno").Value)
                        If pms.mytable888.NoMatch = False Then
                            frmVhr.MSHFlexGrid3.set_TextMatrix(X, 4, pms.mytable888.Fields("narration").Value)
                        End If
                        X = X + 1
                    End If
                End If


                rstjournal.MoveNext()
            Loop

            ' The loop stops once the day passes cdt2, so the form's date itself is included.
            CRDate = CRDate.AddDays(1)
        Loop

        ' One row is skipped before the total. For example, opening 600 plus purchase 2000, less
        ' debit 200 and journal 150, prints 2250 in the Due column.
        frmVhr.MSHFlexGrid3.Rows = frmVhr.MSHFlexGrid3.Rows + 1
        X = X + 1
        frmVhr.MSHFlexGrid3.set_TextMatrix(X, 3, Format(balamt, "########0.00"))

        frmVhr.MSHFlexGrid3.Focus()
        ' Locking the party box and disabling the frames keeps the selection fixed while the grid
        ' shows this party's items; nothing here re-enables them.
        frmVhr.Text3.ReadOnly = True
        frmVhr.Text15.ReadOnly = True
        If frmVhr.Frame3.Enabled = True Then
            frmVhr.Frame3.Enabled = False
        End If
        If frmVhr.Frame5.Enabled = True Then
            frmVhr.Frame5.Enabled = False
        End If
        If frmVhr.Frame1.Enabled = True Then
            frmVhr.Frame1.Enabled = False
        End If

    End Sub

End Module
