' Builds the ListGrid3 detail rows of a Form1300 from breakage and expired stock returned within a
' date range for one company. It reads five sources in turn: sales returns, transfer-out returns,
' credit lines, replace-in lines and breakage lines. Each source line is matched by product and
' batch against a stock table that is loaded once. dmGetSchemeAndDisFromPurchasePrd and TaxCal
' then supply its scheme, percentage and tax. The line is traced to its latest purchase invoice,
' first in Db and then in each companylist data file. Totals gathered across all five sections are
' added to the form's summary boxes at the end.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll

Partial Module Module1300

    ''' <summary>
    ''' Reads its inputs from frmdbt: Text49 and Text50 give the date range, Text40 the company
    ''' number, Text32 the rate column name and Text31 a tax override. Text43 names a row to
    ''' overwrite, and Command2's caption and txtProdpos decide row positions. It writes ListGrid3
    ''' and the total boxes Text7, Text5, Text18, Text17, Text25 and Text16. With compWise False the
    ''' company is matched on product.company; with True it is matched on the pcode of the purchases
    ''' that brought the product in.
    ''' </summary>
    Sub ExpiryReturn(ByRef frmdbt As Form1300, Optional ByRef compWise As Boolean = False)

        ' Any statement that raises an error is skipped and execution resumes at the next one. So
        ' the routine always runs through to the totals and the completion message, and a row
        ' whose lookup fails can be left partly filled instead of stopping the run.
        On Error Resume Next

        Dim tot1 As Double
        ' Set only in the credit section, from the stock expiry in display format converted back
        ' to a Date.
        Dim cxpdt As Date
        Dim tot2, tot3 As Double
        Dim pendper As Double
        ' tot4 sums the discount values and tot5 the TaxCal results across all five sections. dex
        ' holds the current row's excise from the stock cache, defaulted to 0 in the sections that
        ' test it for null.
        Dim tot4, tot5, dex As Double
        Dim K, K1 As Double
        Dim K2, K3 As Integer
        ' Per-unit rate worked out for each row from the stock cache or from RSSS8; grid column 11
        ' shows the source line's own rate2 field instead.
        Dim rate2 As Double
        Dim cheqno As String = ""
        Dim namount As Double
        Dim slex3, wpos, jjk, spos, idn As Integer
        Dim mblt As Integer = 0
        ' Running gross: the sum over every row of quantity times purchase rate plus excise, each
        ' term rounded to two decimals before it is added.
        Dim lastcomp As Double = 0
        Dim rtyp1, invnovr, invnomail As Integer
        Dim svchr As String = ""
        Dim dbcomp As Integer
        Dim TotSold, TotFreq, TotSold1, TotFreq1, TotRatePur, TotSchDis As Double
        Dim VatAmount As Double = 0
        Dim brkst As String = ""
        Dim TotQty As Integer = 0
        ' Counts one per processed source line, whether appended or overwritten, and is added to
        ' Text7 at the end.
        Dim tlines As Integer
        Dim mb1 As String = String.Empty
        Dim papbrd As String = String.Empty
        ' Four-slot array replaced by each dmGetSchemeAndDisFromPurchasePrd call. Slot 0 is read
        ' as scheme text of the form "a+b", and slot 2 as the percentage used for columns 9 and 13
        ' and passed to TaxCal.
        Dim datarr(3) As Object

        Dim ss9 As String = String.Empty
        ' In-memory copy of the stock table, filled once below and searched with DataTable.Select
        ' for every row of every section. Expiry, MRP, purchase rate and excise therefore come
        ' from stock rather than from the return line.
        Dim Mytble As New DataTable("STOCK")

        ' One forward-only reader per source: RSSS2 sales returns, RSSS5 transfer-out returns,
        ' RSSS3 credit lines, RSSS6 replace-in lines and RSSS7 breakage lines. RSSS8 is a per-row
        ' reader on the source's own detail table, used when the batch is missing from stock and
        ' whenever a rate column named by ER1 is read.
        Dim RSSS2 As OleDbDataReader
        Dim RSSS3 As OleDbDataReader
        Dim CMD1 As OleDbCommand
        Dim RSSS4 As OleDbDataReader
        Dim RSSS5 As OleDbDataReader
        Dim RSSS6 As OleDbDataReader
        Dim RSSS7 As OleDbDataReader
        Dim RSSS8 As OleDbDataReader

        spos = 0

        ' Rows already in the grid are kept and new rows go after them, so the user is asked
        ' first. DefaultButton2 makes No the default, and MsgBox returns 7 (vbNo) for No, which
        ' leaves before anything is changed.
        If frmdbt.ListGrid3.Rows.Count > 0 Then
            Dim Msg As String = ""
            Msg = MsgBox(" Item(s) Exists in List " & Chr(13) & "Continue ? ", vbInformation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If Msg = 7 Then
                Exit Sub
            End If
        End If
        ' The masked text is normalised first so that both the blank test and CDate below see the
        ' converted form.
        frmdbt.Text49.Text = Sk_MaskDateConversion(frmdbt.Text49.Text)
        frmdbt.Text50.Text = Sk_MaskDateConversion(frmdbt.Text50.Text)
        ' Both bounds end up as dd/MM/yyyy text. A blank From falls back to the yearfrom field of
        ' Mytable1000's current record, and a blank To falls back to today, so leaving both blank
        ' covers the year up to now. The fixed layout matters because every query cuts the day,
        ' month and year out by character position.
        If IsMaskDateBlank(frmdbt.Text49) Then
            cdt1 = Format(Mytable1000.Fields("yearfrom").Value, "dd/MM/yyyy")
        Else
            cdt1 = Format(CDate(frmdbt.Text49.Text), "dd/MM/yyyy")
        End If
        If IsMaskDateBlank(frmdbt.Text50) Then
            cdt2 = Format(Today, "dd/MM/yyyy")
        Else
            cdt2 = Format(CDate(frmdbt.Text50.Text), "dd/MM/yyyy")
        End If
        Dim comp As Integer
        ' Val takes the leading number of the text, so blank text gives 0 and "12 A" gives 12. The
        ' value is spliced unquoted into every company filter below.
        comp = Val(frmdbt.Text40.Text)

        Dim ER1 As String = String.Empty
        ' Any value other than PURCHASERATE makes the amount and rate steps read that column from
        ' RSSS8. The fallback queries expose SALERATE, PURCHASERATE, EXCISE, INSTRATE, TRADERATE
        ' and NETRATE, and upper-casing lets lower-case entries name them.
        If frmdbt.Text32.Text.Trim.Length > 0 Then
            ER1 = frmdbt.Text32.Text.Trim.ToUpper
        Else
            ER1 = "PURCHASERATE"
        End If
        Dim Rstax As Double
        ' The text converts implicitly to Double. A positive Rstax replaces each product's ptax in
        ' TaxCal and in column 14, while 0 keeps the product's own ptax. Non-numeric text raises a
        ' conversion error that is resumed, leaving Rstax at its default 0.
        If frmdbt.Text31.Text.Trim.Length > 0 Then
            Rstax = frmdbt.Text31.Text.Trim.ToUpper
        Else
            Rstax = 0
        End If
        tlines = 0
        lastcomp = 0
        tot4 = 0
        tot5 = 0

        spos = 0
        ' Clearing Text43 before the loops sends every row of every section down the append
        ' branch, so each source line gets a new grid row.
        RK_ResizeDebitDetailGrid(frmdbt)
        frmdbt.Text43.Text = ""


        ss9 = String.Empty

        ' Loading the whole stock table once avoids a database round trip per row; these six
        ' columns are all that the per-row lookups read from it.
        ss9 = "select pno1,batchno,expdate,mrp,purchaserate,excise from stock "

        ' Given a connection string, the adapter opens and closes its own connection, separate
        ' from G_OleCon used by the readers.
        Dim Mydatt As New OleDb.OleDbDataAdapter(ss9, ADOStrcnn)
        Mydatt.Fill(Mytble)


        ' Each date bound is rearranged from dd/MM/yyyy text into an Access #MM-dd-yyyy# literal
        ' by position: characters 4-5 give the month, 1-2 the day and 7-10 the year. Only status B
        ' and E lines are taken, ordered by product. Because the WHERE tests columns of the joined
        ' tables, lines with no matching sale or product are not returned.
        If compWise = False Then
            ss9 = " Select DISTINCT SD.creditno,SD.pno1,SD.batchno,SD.quantity,SD.quantityfree,SD.rate1,SD.rate2,SD.status,SD.scheme,SD.discount,SD.discountper,SD.taxtype,SD.taxamount,SD.amount,SD.expdate,SD.mrp,SD.batchtoprint,SD.godownname  from((salesreturndetail as SD left join sale AS S on SD.creditno = S.invno)  left join product As PD On SD.pno1 = PD.pno1)  where  s.invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#  And (SD.status = 'B' or SD.status = 'E') and  PD.company=" & (LTrim(RTrim(comp))) & " order by SD.pno1"

        Else
            ' Same query, but the company is matched through the product's purchase lines and the
            ' pcode of their purchase header, so a product qualifies if any of its purchases
            ' carries that pcode. The extra joins can yield one row per purchase line; DISTINCT
            ' collapses those rows when the selected columns agree.
            ss9 = " Select DISTINCT SD.creditno,SD.pno1,SD.batchno,SD.quantity,SD.quantityfree,SD.rate1,SD.rate2,SD.status,SD.scheme,SD.discount,SD.discountper,SD.taxtype,SD.taxamount,SD.amount,SD.expdate,SD.mrp,SD.batchtoprint,SD.godownname  from(((salesreturndetail as SD left join sale AS S on SD.creditno = S.invno)  left join purchasedetail As PD On SD.pno1 = PD.pno1) left join purchase P On PD.sno = P.sno )  where  s.invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#  And (SD.status = 'B' or SD.status = 'E') and  P.pcode=" & (LTrim(RTrim(comp))) & " order by SD.pno1"

        End If

        ' The reader stays open on G_OleCon for the whole loop. CMD1 is replaced with an empty
        ' command so the Dispose call at the top of each row has an object to act on.
        CMD1 = New OleDbCommand(ss9, G_OleCon)
        RSSS2 = CMD1.ExecuteReader
        CMD1.Dispose()
        CMD1 = New OleDbCommand
        Dim RATE1 As String = String.Empty

        ' The shared Product table supplies name, packing, ptax and pno1 for every row, so it is
        ' loaded first when it holds no rows.
        If Product Is Nothing Or Product.Rows.Count = 0 Then
            JKProductThreadTsk(Product, "", Nothing, "")
        End If

        Do While RSSS2.Read()
            ' Product numbers are numeric, so pno1 goes into the filter unquoted; R55(0), the
            ' first match, supplies the product fields.
            Dim R55() As DataRow = Product.Select("pno1=" & RSSS2("pno1"))
            CMD1.Dispose()
            CMD1 = New OleDbCommand




            spos = 0
            Dim prdpno1 As Integer
            Dim prdbno As String = ""
            prdpno1 = RSSS2.Item("pno1")
            prdbno = RSSS2.Item("batchno")
            ' Batch lookup in the stock cache: the product number is unquoted and the batch number
            ' is trimmed and quoted.
            Dim dr51() As DataRow = Mytble.Select("pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "'")

            ' A batch present in stock needs nothing more here. Otherwise the same line is re-read
            ' from salesreturndetail with rate1 exposed as SALERATE and the other rate columns
            ' fixed at '0', so RSSS8.Item(ER1) can resolve whichever rate name ER1 holds.
            If dr51.Length > 0 Then


            Else


                papbrd = "select pno1,batchno,quantity,quantityfree,rate1 as salerate,'0' as purchaserate,'0' as excise,'0' as instrate, '0' as traderate, '0' as netrate,status,scheme,discount,discountper,taxtype,taxamount,amount,expdate,mrp from  salesreturndetail where (creditno =" & "'" & RSSS2.Item("creditno") & "')" & " and (pno1 =" & prdpno1.ToString.Trim & ")" & " and (batchno='" & prdbno.Trim & "')"
                papbrd = papbrd & " order by pno1"
                CMD1 = New OleDbCommand(papbrd, G_OleCon)
                RSSS8 = CMD1.ExecuteReader
                ' Read positions RSSS8 on the first matching line so its columns can be read
                ' below.
                RSSS8.Read()

                CMD1.Dispose()
                CMD1 = New OleDbCommand

            End If


            ' With Text43 blank, the new row's index is the row count taken before Add. For
            ' example, with 4 rows present slex3 is 4 and the added row has index 4. A number in
            ' Text43 instead overwrites that existing row, and idn records which branch ran.
            If frmdbt.Text43.Text = "" Then
                idn = 0
                slex3 = frmdbt.ListGrid3.Rows.Count

                frmdbt.ListGrid3.Rows.Add()
            Else
                slex3 = Val(frmdbt.Text43.Text)
                idn = 1

            End If
            ' The source query keeps only status B and E, so one of these two labels always
            ' replaces RATE1 for the row.
            If RSSS2.Item("status") = "B" Then
                RATE1 = "Breakage"
            End If
            If RSSS2.Item("status") = "E" Then
                RATE1 = "Expired"
            End If
            Dim sq1234 As Integer
            sq1234 = RSSS2.Item("pno1")
            Dim sq12345 As String
            sq12345 = RSSS2.Item("batchno")

            ' Scheme and percentage are looked up for this exact product and batch; the same
            ' datarr feeds columns 7, 9 and 13 and TaxCal.
            datarr = dmGetSchemeAndDisFromPurchasePrd(sq1234, sq12345)

            frmdbt.ListGrid3.Item(0, slex3).Value = RATE1
            frmdbt.ListGrid3.Item(1, slex3).Value = R55(0).Item("pname")
            frmdbt.ListGrid3.Item(2, slex3).Value = RSSS2.Item("batchno")

            ' Expiry comes from the stock cache, shown as dd/MM/yyyy or MM/yyyy depending on
            ' UseDateInDMY. The "########0.00" pattern always gives two decimals and at least one
            ' integer digit.
            frmdbt.ListGrid3.Item(3, slex3).Value = Format(dr51(0).Item("expdate"), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

            frmdbt.ListGrid3.Item(4, slex3).Value = Format(dr51(0).Item("mrp"), "########0.00")
            frmdbt.ListGrid3.Item(5, slex3).Value = RSSS2.Item("quantity")
            frmdbt.ListGrid3.Item(6, slex3).Value = RSSS2.Item("quantityfree")
            frmdbt.ListGrid3.Item(7, slex3).Value = datarr(0)


            ' tot1 is the returned quantity and tot2 the stock purchase rate; both feed the amount
            ' split below and TaxCal.
            namount = 0
            tot1 = 0
            tot2 = 0
            tot1 = RSSS2.Item("quantity")
            tot2 = dr51(0).Item("purchaserate")
            dex = dr51(0).Item("excise")


            ' With a scheme such as "10+2", the amount is the paid share of the quantity at the
            ' chosen rate. K2 is 3, K is 10, K1 is 2 and tot3 is 12, so 24 units at 5.00 give 10 *
            ' 5 / 12 * 24 = 100.00, against 120.00 with no scheme. When ER1 is not PURCHASERATE,
            ' the rate comes from the RSSS8 column it names.
            If datarr(0) <> "" Then
                mb1 = ""
                mb1 = datarr(0)

                If mb1 = "" Then
                    If ER1 = "PURCHASERATE" Then
                        namount = tot1 * tot2
                    Else
                        namount = tot1 * RSSS8.Item(ER1)
                    End If
                Else
                    K2 = InStr(mb1, "+")
                    K3 = mb1.Trim.Length
                    K = Val(Mid(mb1, 1, K2 - 1))
                    ' Taking K3 characters after the "+" always reaches the end of the text,
                    ' because the remainder is shorter than the whole trimmed length.
                    K1 = Val(Mid(mb1, K2 + 1, K3))
                    tot3 = K + K1
                    If ER1 = "PURCHASERATE" Then
                        namount = K * tot2 / tot3 * tot1
                    Else
                        namount = K * RSSS8.Item(ER1) / tot3 * tot1
                    End If
                End If
            Else
                If ER1 = "PURCHASERATE" Then
                    namount = tot1 * tot2
                Else
                    namount = tot1 * RSSS8.Item(ER1)
                End If
            End If


            ' Purchase rate plus excise, or the stock column named by ER1, is formatted to two
            ' decimals and then converted by CInt. CInt rounds to the nearest whole number with
            ' halves going to the even neighbour, so 12.35 becomes 12 and 12.50 also becomes 12.
            If ER1 = "PURCHASERATE" Then

                rate2 = CInt(Format(dr51(0).Item("purchaserate") + dr51(0).Item("excise"), "########0.00"))
            Else
                rate2 = CInt(Format(dr51(0).Item(ER1), "########0.00"))
            End If

            ' Column 10 takes the Text8 figure first; later in the same row it is overwritten with
            ' quantity times purchase rate.
            frmdbt.ListGrid3.Item(10, slex3).Value = Format(Val(frmdbt.Text8.Text), "########0.00")

            frmdbt.ListGrid3.Item(12, slex3).Value = R55(0).Item("packing")
            ' Column 13 applies the datarr(2) percentage to quantity times stock purchase rate,
            ' rounded to two decimals. For example, 24 units at 5.00 with 10 give 120.00 * 10 /
            ' 100 = 12. This column is what tot4 sums for the row.
            frmdbt.ListGrid3.Item(13, slex3).Value = CDbl(Format(Val(RSSS2.Item("quantity")) * Val(dr51(0).Item("purchaserate")), "########0.00")) * (datarr(2)) / 100
            frmdbt.ListGrid3.Item(16, slex3).Value = RSSS2.Item("batchtoprint")
            frmdbt.ListGrid3.Item(17, slex3).Value = RSSS2.Item("godownname")
            frmdbt.ListGrid3.Item(18, slex3).Value = R55(0).Item("pno1")
            ' co is one more than the number of companylist rows, so the search below visits Db
            ' plus each listed data file; two listed files give co = 3.
            Dim co As Integer = 1
            Dim Rstx As DAO.Recordset
            Rstx = Db.OpenRecordset("select count(*) as mx from  companylist", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(Rstx.Fields("mx").Value) = False Then
                co = co + Rstx.Fields("mx").Value
            End If
            Rstx.Close()


            ' Data files are walked in descending companyno order, and the cursor moves on one
            ' record each time a file is opened.
            Dim SS12 As String = String.Empty
            SS12 = "select companylist.datafile from  companylist order by companyno desc"
            Dim Rsty As DAO.Recordset
            Rsty = Db.OpenRecordset(SS12, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rsty.RecordCount > 0 Then
                Rsty.MoveFirst()
            End If




            Dim Rstz As DAO.Recordset, NewRstz As Object
            Dim XX2 As String
            Dim XX4 As Object
            Dim XX3 As DAO.Database
            Dim XX5 As Object
            Dim X1, BB1 As Integer
            X1 = 1
            ' The first and second passes both query Db, although the second pass also opens the
            ' first listed file into XX3. From the third pass on, the query runs on the file
            ' opened in that pass. Each file is opened from WArea plus its datafile name plus
            ' ".accdb", non-exclusive and not read-only, with D_pwd in the connect string.
            Do While X1 <= co
                If X1 = 1 Then
                Else
                    If X1 >= 2 Then
                        XX2 = ""
                        XX5 = Rsty.Fields("datafile").Value
                        XX4 = WArea + XX5
                        XX3 = DAODBEngine_definst.Workspaces(0).OpenDatabase(XX4 & ".accdb", False, False, ";pwd=" & D_pwd)
                        NewRstz = XX3
                        XX2 = XX4
                        If Rsty.EOF = False Then
                            Rsty.MoveNext()
                        End If


                    End If
                End If

                If X1 > 2 Then
                    ss9 = ""
                    ' Sorting by sno descending puts the newest purchase of the same product and
                    ' batch first.
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno  where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = XX3.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Else
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = Db.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                End If

                ' The first database holding a purchase of this batch supplies the invoice number
                ' to column 19 and its date, as dd/MM/yyyy, to column 20, and the search stops
                ' there. If no database has one, both columns end as a single space.
                If Rstz.RecordCount > 0 Then
                    frmdbt.ListGrid3.Item(19, slex3).Value() = Rstz.Fields("invno").Value
                    frmdbt.ListGrid3.Item(20, slex3).Value() = Format(CDate(Rstz.Fields("invdate").Value), "dd/MM/yyyy")
                    Exit Do
                Else

                    frmdbt.ListGrid3.Item(19, slex3).Value() = " "
                    frmdbt.ListGrid3.Item(20, slex3).Value() = " "
                End If

                X1 = X1 + 1

            Loop
            ' Column 35 holds a position number. Under the "&Accept" caption it is the row index.
            ' Under "&Modify" it is the number typed in txtProdpos, or else one more than the
            ' previous row's column 35, so a previous value of 7 gives 8.
            BB1 = slex3
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(35, slex3).Value = slex3
            Else
                If frmdbt.Command2.Text = "&Modify" Then
                    If frmdbt.txtProdpos.Text <> "" Then
                        BB1 = frmdbt.txtProdpos.Text
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1

                    Else
                        Dim nn As Integer = slex3 - 1
                        BB1 = frmdbt.ListGrid3.Item(35, nn).Value
                        BB1 = BB1 + 1
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1


                    End If
                End If
            End If

            ' Clearing txtProdpos here means a typed position applies to the first row processed
            ' only; later rows count on from their predecessor.
            frmdbt.txtProdpos.Text = ""
            ' Column 36 is blank under "&Accept". Otherwise a row already marked "D" becomes "M",
            ' and any other value becomes "N".
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(36, slex3).Value = ""
            Else
                If frmdbt.ListGrid3.Item(36, slex3).Value = "D" Then
                    frmdbt.ListGrid3.Item(36, slex3).Value = "M"
                Else
                    frmdbt.ListGrid3.Item(36, slex3).Value = "N"
                End If
            End If

            ' Rstax is a Double, so IsDBNull is False and the choice rests on Rstax > 0: a
            ' positive override goes to TaxCal, otherwise the product's ptax does. The other
            ' inputs are stock purchase rate, stock MRP, quantity, free quantity, datarr(2) and
            ' excise, with the trailing arguments fixed at 0.
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS2.Item("quantityfree"), Val(datarr(2)), Rstax, dex, 0, 0, 0, 0, 0, 0)
                Else
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS2.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
                End If
            Else
                pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS2.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    frmdbt.ListGrid3.Item(14, slex3).Value = Rstax
                Else
                    frmdbt.ListGrid3.Item(14, slex3).Value = R55(0).Item("ptax")
                End If
            End If
            ' Column 11 shows the return line's own rate2 field, not the rate2 worked out above.
            frmdbt.ListGrid3.Item(9, slex3).Value = Format(CDbl(datarr(2)), "########0.00")
            frmdbt.ListGrid3.Item(11, slex3).Value = Format(CDbl(RSSS2.Item("rate2")), "########0.00")
            frmdbt.ListGrid3.Item(15, slex3).Value = Format(pendper, "########0.00")


            ' Column 10 now becomes quantity times stock purchase rate, replacing the Text8
            ' figure.
            frmdbt.ListGrid3.Item(8, slex3).Value = Format(Val(dr51(0).Item("purchaserate")), "########0.00")
            frmdbt.ListGrid3.Item(10, slex3).Value = Format((Val(RSSS2.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")
            ' Each total adds a value formatted to two decimals, and the text converts back to
            ' Double in the addition, so every term is rounded before summing. For example, 3
            ' units at 4.333 plus 0.5 excise add 14.50 to lastcomp.
            lastcomp = lastcomp + Format(RSSS2.Item("quantity") * (dr51(0).Item("purchaserate") + dr51(0).Item("excise")), "########0.00")
            tot5 = tot5 + Format(pendper, "########0.00")
            tot4 = tot4 + Format(Val(frmdbt.ListGrid3.Item(13, slex3).Value), "########0.00")

            tlines = tlines + 1
        Loop
        ' The fallback reader is closed before the transfer-out section so that section's per-row
        ' queries start on a fresh reader.
        If RSSS8.IsClosed = False Then
            RSSS8.Close()
        End If
        If RSSS4.IsClosed = False Then
            RSSS4.Close()
        End If


        ' Transfer-out returns are toutreturndetail lines whose creditno is a transferout invoice
        ' dated inside the range, with status B or E and the company found through
        ' product.company. Subqueries take the place of joins, so each detail line appears at most
        ' once without DISTINCT.
        ss9 = ""
        If compWise = False Then
            ss9 = "select * from  toutreturndetail where creditno in (select transferout.invno from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in (select pno1 from  product where company=" & (LTrim(RTrim(comp))) & "))) order by pno1"
        Else
            ' The compWise form finds products through purchasedetail lines whose purchase header
            ' carries the given pcode.
            ss9 = "select * from  toutreturndetail where creditno in (select transferout.invno from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in (select purchasedetail.pno1 from purchasedetail where sno in (select sno from purchase where pcode=" & (LTrim(RTrim(comp))) & ")))) order by pno1"
        End If


        CMD1 = New OleDbCommand(ss9, G_OleCon)
        RSSS5 = CMD1.ExecuteReader
        CMD1.Dispose()
        CMD1 = New OleDbCommand

        ' Each transfer-out line follows the same steps as a sales-return line; the differences in
        ' columns 3, 7, 10 and 13 are noted below.
        Do While RSSS5.Read
            Dim R55() As DataRow = Product.Select("pno1=" & RSSS5("pno1"))

            spos = 0
            Dim prdpno1 As Integer
            Dim prdbno As String = ""
            prdpno1 = RSSS5.Item("pno1")
            prdbno = RSSS5.Item("batchno")
            Dim dr51() As DataRow = Mytble.Select("pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "'")

            If dr51.Length > 0 Then

            Else

                ' The fallback line comes from toutreturndetail using the quoted creditno, and it
                ' is read only when HasRows reports a match.
                papbrd = "select pno1,batchno,quantity,quantityfree,rate1 as salerate,'0' as purchaserate,'0' as excise,'0' as instrate, '0' as traderate, '0' as netrate,status,scheme,discount,discountper,taxtype,taxamount,amount,expdate,mrp from  toutreturndetail where (creditno ='" + RSSS5.Item("creditno") + "') and (pno1 =" + prdpno1.ToString.Trim + ") and (batchno='" + prdbno.Trim + "')"
                papbrd = papbrd + " order by pno1"
                CMD1 = New OleDbCommand(papbrd, G_OleCon)
                RSSS8 = CMD1.ExecuteReader
                CMD1.Dispose()
                CMD1 = New OleDbCommand
                If RSSS8.HasRows Then
                    RSSS8.Read()
                End If
            End If


            If frmdbt.Text43.Text = "" Then
                idn = 0
                slex3 = frmdbt.ListGrid3.Rows.Count

                frmdbt.ListGrid3.Rows.Add()
            Else
                slex3 = Val(frmdbt.Text43.Text)
                idn = 1

            End If
            If RSSS5.Item("status") = "B" Then
                RATE1 = "Breakage"
            End If
            If RSSS5.Item("status") = "E" Then
                RATE1 = "Expired"
            End If
            ' datarr is reset to four empty slots before each lookup.
            ReDim datarr(3)
            Dim sq1234 As Integer
            sq1234 = RSSS5.Item("pno1")
            Dim sq12345 As String
            sq12345 = RSSS5.Item("batchno")
            datarr = dmGetSchemeAndDisFromPurchasePrd(sq1234, sq12345)

            frmdbt.ListGrid3.Item(0, slex3).Value = RATE1
            frmdbt.ListGrid3.Item(1, slex3).Value = R55(0).Item("pname")
            frmdbt.ListGrid3.Item(2, slex3).Value = RSSS5.Item("batchno")
            ' Here the stock expiry passes through CDate before formatting, and the MRP through
            ' Val.
            frmdbt.ListGrid3.Item(3, slex3).Value = Format(CDate(dr51(0).Item("expdate")), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

            frmdbt.ListGrid3.Item(4, slex3).Value = Format(Val(dr51(0).Item("mrp")), "########0.00")
            frmdbt.ListGrid3.Item(5, slex3).Value = RSSS5.Item("quantity")
            frmdbt.ListGrid3.Item(6, slex3).Value = RSSS5.Item("quantityfree")
            ' Column 7 first takes the line's own scheme and is then replaced by datarr(0), so the
            ' looked-up scheme is what shows.
            frmdbt.ListGrid3.Item(7, slex3).Value = RSSS5.Item("scheme")
            frmdbt.ListGrid3.Item(7, slex3).Value = datarr(0)


            namount = 0
            tot1 = 0
            tot2 = 0
            tot1 = RSSS5.Item("quantity")
            tot2 = dr51(0).Item("purchaserate")
            dex = dr51(0).Item("excise")

            If datarr(0) <> "" Then
                mb1 = ""
                mb1 = datarr(0)

                If mb1 = "" Then
                    If ER1 = "PURCHASERATE" Then
                        namount = tot1 * tot2
                    Else
                        namount = tot1 * RSSS8.Item(ER1)
                    End If
                Else
                    K2 = InStr(mb1, "+")
                    K3 = mb1.Trim.Length
                    K = Val(Mid(mb1, 1, K2 - 1))
                    K1 = Val(Mid(mb1, K2 + 1, K3))
                    tot3 = K + K1
                    If ER1 = "PURCHASERATE" Then
                        namount = K * tot2 / tot3 * tot1
                    Else
                        namount = K * RSSS8.Item(ER1) / tot3 * tot1
                    End If
                End If
            Else
                If ER1 = "PURCHASERATE" Then
                    namount = tot1 * tot2
                Else
                    namount = tot1 * RSSS8.Item(ER1)
                End If
            End If

            If ER1 = "PURCHASERATE" Then

                rate2 = CInt(Format(dr51(0).Item("purchaserate") + dr51(0).Item("excise"), "########0.00"))
            Else
                rate2 = CInt(Format(dr51(0).Item(ER1), "########0.00"))
            End If
            frmdbt.ListGrid3.Item(12, slex3).Value = R55(0).Item("packing")
            ' Unlike the sales-return section, column 13 applies the datarr(2) percentage to the
            ' line's stored amount, so an amount of 250.00 with 4 gives 10.
            frmdbt.ListGrid3.Item(13, slex3).Value = CDbl(Format(RSSS5.Item("amount"), "########0.00")) * (datarr(2)) / 100
            frmdbt.ListGrid3.Item(16, slex3).Value = RSSS5.Item("batchtoprint")
            frmdbt.ListGrid3.Item(17, slex3).Value = RSSS5.Item("godownname")
            frmdbt.ListGrid3.Item(18, slex3).Value = R55(0).Item("pno1")
            Dim co As Integer = 1
            Dim Rstx As DAO.Recordset
            Rstx = Db.OpenRecordset("select count(*) as mx from  companylist", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(Rstx.Fields("mx").Value) = False Then
                co = co + Rstx.Fields("mx").Value
            End If
            Rstx.Close()
            Dim SS12 As String = String.Empty
            SS12 = "select companylist.datafile from  companylist order by companyno desc"
            Dim Rsty As DAO.Recordset
            Rsty = Db.OpenRecordset(SS12, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rsty.RecordCount > 0 Then
                Rsty.MoveFirst()

            End If


            Dim Rstz As DAO.Recordset, NewRstz As Object
            Dim XX2 As String
            Dim XX4 As Object
            Dim XX3 As DAO.Database
            Dim XX5 As Object
            Dim X1, BB1 As Integer
            X1 = 1
            Do While X1 <= co
                If X1 = 1 Then
                Else
                    If X1 >= 2 Then
                        XX2 = ""
                        XX5 = Rsty.Fields("datafile").Value
                        XX4 = WArea + XX5
                        XX3 = DAODBEngine_definst.Workspaces(0).OpenDatabase(XX4 & ".accdb", False, False, ";pwd=" & D_pwd)
                        NewRstz = XX3
                        XX2 = XX4
                        If Rsty.EOF = False Then
                            Rsty.MoveNext()
                        End If


                    End If
                End If

                ' As in the sales-return section, passes 1 and 2 query Db and later passes query
                ' the file opened in that pass.
                If X1 > 2 Then
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno  where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = XX3.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Else
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = Db.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                End If

                If Rstz.RecordCount > 0 Then
                    frmdbt.ListGrid3.Item(19, slex3).Value() = Rstz.Fields("invno").Value
                    frmdbt.ListGrid3.Item(20, slex3).Value() = Format(CDate(Rstz.Fields("invdate").Value), "dd/MM/yyyy")
                    Exit Do
                Else

                    frmdbt.ListGrid3.Item(19, slex3).Value() = " "
                    frmdbt.ListGrid3.Item(20, slex3).Value() = " "
                End If

                X1 = X1 + 1
            Loop
            BB1 = slex3
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(35, slex3).Value = slex3
            Else
                If frmdbt.Command2.Text = "&Modify" Then
                    If frmdbt.txtProdpos.Text <> "" Then
                        BB1 = frmdbt.txtProdpos.Text
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1

                    Else
                        Dim nn As Integer = slex3 - 1
                        BB1 = frmdbt.ListGrid3.Item(35, nn).Value
                        BB1 = BB1 + 1
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1


                    End If
                End If
            End If

            frmdbt.txtProdpos.Text = ""
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(36, slex3).Value = ""
            Else
                If frmdbt.ListGrid3.Item(36, slex3).Value = "D" Then
                    frmdbt.ListGrid3.Item(36, slex3).Value = "M"
                Else
                    frmdbt.ListGrid3.Item(36, slex3).Value = "N"
                End If
            End If

            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS5.Item("quantityfree"), Val(datarr(2)), Rstax, dex, 0, 0, 0, 0, 0, 0)
                Else
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS5.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
                End If
            Else
                pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS5.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    frmdbt.ListGrid3.Item(14, slex3).Value = Rstax
                Else
                    frmdbt.ListGrid3.Item(14, slex3).Value = R55(0).Item("ptax")
                End If
            End If


            ' Column 10 is set from the stored amount here, then replaced by quantity times
            ' purchase rate a few statements later, so the latter is what remains.
            frmdbt.ListGrid3.Item(10, slex3).Value = Format(Val(RSSS5.Item("amount")), "########0.00")
            frmdbt.ListGrid3.Item(9, slex3).Value = Format(CDbl(datarr(2)), "########0.00")

            frmdbt.ListGrid3.Item(11, slex3).Value = Format(CDbl(RSSS5.Item("rate2")), "########0.00")

            frmdbt.ListGrid3.Item(15, slex3).Value = Format(pendper, "########0.00")



            frmdbt.ListGrid3.Item(8, slex3).Value = Format(Val(dr51(0).Item("purchaserate")), "########0.00")
            frmdbt.ListGrid3.Item(10, slex3).Value = Format((Val(RSSS5.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")

            ' Excise is added without a null check in this section, unlike the credit and breakage
            ' sections.
            lastcomp += Format(RSSS5.Item("quantity") * (dr51(0).Item("purchaserate") + dr51(0).Item("excise")), "########0.00")
            tot5 = tot5 + Format(pendper, "########0.00")
            tot4 = tot4 + Format(Val(frmdbt.ListGrid3.Item(13, slex3).Value), "########0.00")

            tlines = tlines + 1
        Loop
        ' Credit lines are creditdetail rows whose credit header falls in the range by creditdate,
        ' with status B or E and the same two company filters.
        ss9 = ""
        If compWise = False Then
            ss9 = "select * from creditdetail where creditno in (select credit.creditno from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in (select pno1 from  product where company=" & (LTrim(RTrim(comp))) & "))) order by pno1"
        Else
            ss9 = "select * from creditdetail where creditno in (select credit.creditno from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in(select purchasedetail.pno1 from purchasedetail where sno in (select sno from purchase where pcode=" & (LTrim(RTrim(comp))) & ")))) order by pno1"
        End If

        CMD1 = New OleDbCommand(ss9, G_OleCon)
        RSSS3 = CMD1.ExecuteReader
        CMD1.Dispose()
        CMD1 = New OleDbCommand



        Do While RSSS3.Read()
            Dim R55() As DataRow = Product.Select("pno1=" & RSSS3("pno1"))
            CMD1.Dispose()
            CMD1 = New OleDbCommand
            spos = 0
            Dim prdpno1 As Integer
            Dim prdbno As String = ""
            prdpno1 = RSSS3.Item("pno1")
            prdbno = RSSS3.Item("batchno")
            ' Each credit line first closes the reader left by the previous row before a new
            ' fallback query may open one.
            RSSS8.Close()
            Dim dr51() As DataRow = Mytble.Select("pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "'")
            If dr51.Length > 0 Then
                cxpdt = Format(dr51(0).Item("expdate"), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            Else

                ' The fallback reads creditdetail using the quoted creditno, with the same rate
                ' aliases as the other sections.
                papbrd = "select pno1,batchno,quantity,quantityfree,rate1 as salerate,'0' as purchaserate,'0' as excise,'0' as instrate, '0' as traderate, '0' as netrate, status,scheme,discount,discountper,taxtype,taxamount,amount,expdate,mrp from  creditdetail where (creditno =" & "'" & RSSS3.Item("creditno") & "')" & " and (pno1 =" & prdpno1.ToString.Trim & ")" & " and (batchno='" & prdbno.Trim & "')"
                papbrd = papbrd & " order by pno1"
                CMD1 = New OleDbCommand(papbrd, G_OleCon)
                RSSS8 = CMD1.ExecuteReader
                cxpdt = Format(dr51(0).Item("expdate"), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                CMD1.Dispose()
                CMD1 = New OleDbCommand

            End If

            If frmdbt.Text43.Text = "" Then
                idn = 0
                slex3 = frmdbt.ListGrid3.Rows.Count

                frmdbt.ListGrid3.Rows.Add()
            Else
                slex3 = Val(frmdbt.Text43.Text)
                idn = 1

            End If
            If RSSS3.Item("status") = "B" Then
                RATE1 = "Breakage"
            End If
            If RSSS3.Item("status") = "E" Then
                RATE1 = "Expired"
            End If

            frmdbt.ListGrid3.Item(0, slex3).Value = RATE1
            ' The product name comes from the credit line's PRODUCTNAME column rather than from
            ' the Product table.
            frmdbt.ListGrid3.Item(1, slex3).Value = RSSS3.Item("PRODUCTNAME")
            frmdbt.ListGrid3.Item(2, slex3).Value = RSSS3.Item("batchno")
            frmdbt.ListGrid3.Item(3, slex3).Value = Format(CDate(dr51(0).Item("expdate")), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            ' The line's own MRP is shown unless Val reads it as 0, in which case the stock MRP is
            ' used.
            If Val(RSSS3.Item("mrp")) = 0 Then

                frmdbt.ListGrid3.Item(4, slex3).Value = Format(dr51(0).Item("mrp"), "########0.00")
            Else
                frmdbt.ListGrid3.Item(4, slex3).Value = Format(RSSS3.Item("mrp"), "########0.00")
            End If


            frmdbt.ListGrid3.Item(5, slex3).Value = RSSS3.Item("quantity")
            frmdbt.ListGrid3.Item(6, slex3).Value = RSSS3.Item("quantityfree")
            ReDim datarr(3)
            Dim sq1234 As Integer
            sq1234 = RSSS3.Item("pno1")
            Dim sq12345 As String
            sq12345 = RSSS3.Item("batchno")
            datarr = dmGetSchemeAndDisFromPurchasePrd(sq1234, sq12345)
            frmdbt.ListGrid3.Item(7, slex3).Value = datarr(0)


            namount = 0
            tot1 = 0
            tot2 = 0
            tot1 = RSSS3.Item("quantity")
            tot2 = dr51(0).Item("purchaserate")
            ' A null excise in the stock cache counts as 0 in this section.
            If IsDBNull(dr51(0).Item("excise")) = False Then
                dex = dr51(0).Item("excise")
            Else
                dex = 0
            End If
            If datarr(0) <> "" Then
                mb1 = ""
                mb1 = datarr(0)

                If mb1 = "" Then
                    If ER1 = "PURCHASERATE" Then
                        namount = tot1 * tot2
                    Else
                        namount = tot1 * RSSS8.Item(ER1)
                    End If
                Else
                    K2 = InStr(mb1, "+")
                    K3 = mb1.Trim.Length
                    K = Val(Mid(mb1, 1, K2 - 1))
                    K1 = Val(Mid(mb1, K2 + 1, K3))
                    tot3 = K + K1
                    If ER1 = "PURCHASERATE" Then
                        namount = K * tot2 / tot3 * tot1
                    Else
                        namount = K * RSSS8.Item(ER1) / tot3 * tot1
                    End If
                End If
            Else
                If ER1 = "PURCHASERATE" Then
                    namount = tot1 * tot2
                Else
                    namount = tot1 * RSSS8.Item(ER1)
                End If
            End If


            ' p1, p2 and p3 turn a null purchase rate, excise or ER1 rate into 0.
            Dim p1, p2, p3 As Double

            If Not IsDBNull(dr51(0).Item("purchaserate")) Then
                p1 = dr51(0).Item("purchaserate")
            Else
                p1 = 0
            End If
            If Not IsDBNull(dr51(0).Item("excise")) Then
                p2 = dr51(0).Item("excise")
            Else
                p2 = 0
            End If
            If Not IsDBNull(RSSS8.Item(ER1)) Then
                p3 = RSSS8.Item(ER1)
            Else
                p3 = 0
            End If

            If ER1 = "PURCHASERATE" Then

                ' Without CInt, rate2 keeps two decimals in this section, so 4.333 + 0.5 gives
                ' 4.83.
                rate2 = Format(p1 + p2, "########0.00")
            Else
                rate2 = Format(p3, "#########0.00")
            End If

            frmdbt.ListGrid3.Item(12, slex3).Value = R55(0).Item("packing")
            ' Column 13 uses the sales-return formula but is itself formatted to two decimals, so
            ' 120.00 with 12.5 gives "15.00".
            frmdbt.ListGrid3.Item(13, slex3).Value = Format(CDbl(Format((Val(RSSS3.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")) * (datarr(2)) / 100, "########0.00")
            frmdbt.ListGrid3.Item(16, slex3).Value = RSSS3.Item("batchtoprint")

            frmdbt.ListGrid3.Item(17, slex3).Value = RSSS3.Item("godownname")
            frmdbt.ListGrid3.Item(18, slex3).Value = R55(0).Item("pno1")
            Dim co As Integer = 1
            Dim Rstx As DAO.Recordset
            Rstx = Db.OpenRecordset("select count(*) as mx from  companylist", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(Rstx.Fields("mx").Value) = False Then
                co = co + Rstx.Fields("mx").Value
            End If
            Rstx.Close()

            Dim SS12 As String = String.Empty
            SS12 = "select companylist.datafile from  companylist order by companyno desc"
            Dim Rsty As DAO.Recordset
            Rsty = Db.OpenRecordset(SS12, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rsty.RecordCount > 0 Then
                Rsty.MoveFirst()

            End If


            Dim Rstz As DAO.Recordset, NewRstz As Object
            Dim XX2 As String
            Dim XX4 As Object
            Dim XX3 As DAO.Database
            Dim XX5 As Object
            Dim X1, BB1 As Integer
            X1 = 1
            Do While X1 <= co
                If X1 = 1 Then
                Else
                    If X1 >= 2 Then
                        XX2 = ""
                        XX5 = Rsty.Fields("datafile").Value
                        XX4 = WArea + XX5
                        XX3 = DAODBEngine_definst.Workspaces(0).OpenDatabase(XX4 & ".accdb", False, False, ";pwd=" & D_pwd)
                        NewRstz = XX3
                        XX2 = XX4
                        If Rsty.EOF = False Then
                            Rsty.MoveNext()
                        End If


                    End If
                End If

                ' In this section the test is X1 >= 2, so the second pass already queries the
                ' first listed data file; the other sections start using opened files from the
                ' third pass.
                If X1 >= 2 Then
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno  where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = XX3.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Else
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = Db.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                End If

                If Rstz.RecordCount > 0 Then
                    frmdbt.ListGrid3.Item(19, slex3).Value() = Rstz.Fields("invno").Value
                    frmdbt.ListGrid3.Item(20, slex3).Value() = Format(CDate(Rstz.Fields("invdate").Value), "dd/MM/yyyy")
                    Exit Do
                Else

                    frmdbt.ListGrid3.Item(19, slex3).Value() = " "
                    frmdbt.ListGrid3.Item(20, slex3).Value() = " "
                End If


                X1 = X1 + 1


            Loop
            BB1 = slex3
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(35, slex3).Value = slex3
            Else
                If frmdbt.Command2.Text = "&Modify" Then
                    If frmdbt.txtProdpos.Text <> "" Then
                        BB1 = frmdbt.txtProdpos.Text
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1

                    Else
                        Dim nn As Integer = slex3 - 1
                        BB1 = frmdbt.ListGrid3.Item(35, nn).Value
                        BB1 = BB1 + 1
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1


                    End If
                End If
            End If

            frmdbt.txtProdpos.Text = ""
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(36, slex3).Value = ""
            Else
                If frmdbt.ListGrid3.Item(36, slex3).Value = "D" Then
                    frmdbt.ListGrid3.Item(36, slex3).Value = "M"
                Else
                    frmdbt.ListGrid3.Item(36, slex3).Value = "N"
                End If
            End If
            ' The tax choice matches the other sections, with dex already defaulted to 0 when
            ' excise is null.
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS3.Item("quantityfree"), Val(datarr(2)), Rstax, dex, 0, 0, 0, 0, 0, 0)
                Else
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS3.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
                End If
            Else
                pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS3.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    frmdbt.ListGrid3.Item(14, slex3).Value = Rstax
                Else
                    frmdbt.ListGrid3.Item(14, slex3).Value = R55(0).Item("ptax")
                End If
            End If
            frmdbt.ListGrid3.Item(9, slex3).Value = Format(CDbl(datarr(2)), "########0.00")
            ' Column 8 shows the credit line's own rate1 rather than the stock purchase rate shown
            ' by the other sections.
            frmdbt.ListGrid3.Item(8, slex3).Value = Format(RSSS3.Item("rate1"), "########0.00")
            frmdbt.ListGrid3.Item(11, slex3).Value = Format(CDbl(RSSS3.Item("rate2")), "########0.00")
            frmdbt.ListGrid3.Item(15, slex3).Value = Format(pendper, "########0.00")

            frmdbt.ListGrid3.Item(10, slex3).Value = Format((Val(RSSS3.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")
            ' IIf maps a null excise to 0 inside the gross term.
            lastcomp += Format(RSSS3.Item("quantity") * (dr51(0).Item("purchaserate") + IIf(IsDBNull(dr51(0).Item("excise")), 0, dr51(0).Item("excise"))), "########0.00")
            tot5 = tot5 + Format(pendper, "########0.00")
            tot4 = tot4 + Format(Val(frmdbt.ListGrid3.Item(13, slex3).Value), "########0.00")
            tlines = tlines + 1
            ' Zeroing p1, p2 and p3 stops their values carrying into the next credit line.
            p1 = 0
            p2 = 0
            p3 = 0
        Loop
        ' Replace-in lines are replaceindetail rows whose replacein header falls in the range by
        ' creditdate, with status B or E and the same company filters.
        ss9 = ""
        If compWise = False Then
            ss9 = "select * from replaceindetail where creditno in (select replacein.creditno from replacein where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in (select pno1 from product where company=" & (LTrim(RTrim(comp))) & "))) order by pno1"
        Else
            ss9 = "select * from replaceindetail where creditno in (select replacein.creditno from replacein where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " and ((status = 'B' or status = 'E') and (pno1 in (select purchasedetail.pno1 from purchasedetail where sno in (select sno from purchase where pcode=" & (LTrim(RTrim(comp))) & ")))) order by pno1"
        End If
        CMD1 = New OleDbCommand(ss9, G_OleCon)
        RSSS6 = CMD1.ExecuteReader
        CMD1.Dispose()
        CMD1 = New OleDbCommand
        Do While RSSS6.Read

            ' datarr is reset at the top of each replace-in row and refilled for this product and
            ' batch just below.
            ReDim datarr(3)
            Dim R55() As DataRow = Product.Select("pno1=" & RSSS6("pno1"))
            CMD1.Dispose()
            CMD1 = New OleDbCommand
            spos = 0
            Dim prdpno1 As Integer
            Dim prdbno As String = ""
            prdpno1 = RSSS6.Item("pno1")
            prdbno = RSSS6.Item("batchno")
            Dim sq1234 As Integer
            sq1234 = RSSS6.Item("pno1")
            Dim sq12345 As String
            sq12345 = RSSS6.Item("batchno")
            datarr = dmGetSchemeAndDisFromPurchasePrd(sq1234, sq12345)
            ' Closes the reader left open by the previous row.
            RSSS8.Close()
            Dim dr51() As DataRow = Mytble.Select("pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "'")
            If dr51.Length > 0 Then
                RSSS8.Read()

            Else

                ' Here creditno is compared unquoted, as a number, unlike the quoted comparisons
                ' in the other fallback queries.
                papbrd = "select pno1,batchno,quantity,quantityfree,rate1 as salerate,'0' as purchaserate,'0' as excise,'0' as instrate, '0' as traderate, '0' as netrate,status,scheme,discount,discountper,taxtype,taxamount,amount,expdate,mrp from  replaceindetail where (creditno =" & RSSS6.Item("creditno").ToString.Trim & ") and (pno1 =" & prdpno1.ToString.Trim & ")" & " and (batchno='" & prdbno.Trim & "') order by pno1"
                CMD1 = New OleDbCommand(papbrd, G_OleCon)
                RSSS8 = CMD1.ExecuteReader
                RSSS8.Read()
                CMD1.Dispose()
                CMD1 = New OleDbCommand
            End If

            If frmdbt.Text43.Text = "" Then
                idn = 0
                slex3 = frmdbt.ListGrid3.Rows.Count

                frmdbt.ListGrid3.Rows.Add()
            Else
                slex3 = Val(frmdbt.Text43.Text)
                idn = 1

            End If
            If RSSS6.Item("status") = "B" Then
                RATE1 = "Breakage"
            End If
            If RSSS6.Item("status") = "E" Then
                RATE1 = "Expired"
            End If
            frmdbt.ListGrid3.Item(0, slex3).Value = RATE1
            frmdbt.ListGrid3.Item(1, slex3).Value = R55(0).Item("pname")
            frmdbt.ListGrid3.Item(2, slex3).Value = RSSS6.Item("batchno")

            frmdbt.ListGrid3.Item(3, slex3).Value = Format(CDate(dr51(0).Item("expdate")), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

            frmdbt.ListGrid3.Item(4, slex3).Value = Format(Val(dr51(0).Item("mrp")), "########0.00")

            frmdbt.ListGrid3.Item(5, slex3).Value = RSSS6.Item("quantity")

            frmdbt.ListGrid3.Item(6, slex3).Value = RSSS6.Item("quantityfree")
            frmdbt.ListGrid3.Item(7, slex3).Value = datarr(0)


            namount = 0
            tot1 = 0
            tot2 = 0
            tot1 = RSSS6.Item("quantity")
            tot2 = dr51(0).Item("purchaserate")
            dex = dr51(0).Item("excise")

            If datarr(0) <> "" Then
                mb1 = ""
                mb1 = datarr(0)

                If mb1 = "" Then
                    If ER1 = "PURCHASERATE" Then
                        namount = tot1 * tot2
                    Else
                        namount = tot1 * RSSS8.Item(ER1)
                    End If
                Else
                    K2 = InStr(mb1, "+")
                    K3 = mb1.Trim.Length
                    K = Val(Mid(mb1, 1, K2 - 1))
                    K1 = Val(Mid(mb1, K2 + 1, K3))
                    tot3 = K + K1
                    If ER1 = "PURCHASERATE" Then
                        namount = K * tot2 / tot3 * tot1
                    Else
                        namount = K * RSSS8.Item(ER1) / tot3 * tot1
                    End If
                End If
            Else
                If ER1 = "PURCHASERATE" Then
                    namount = tot1 * tot2
                Else
                    namount = tot1 * RSSS8.Item(ER1)
                End If
            End If


            If ER1 = "PURCHASERATE" Then

                rate2 = CInt(Format(dr51(0).Item("purchaserate") + dr51(0).Item("excise"), "########0.00"))
            Else
                rate2 = CInt(Format(dr51(0).Item(ER1), "########0.00"))
            End If


            frmdbt.ListGrid3.Item(12, slex3).Value = R55(0).Item("packing")
            ' Column 13 follows the sales-return rule: quantity times stock purchase rate, rounded
            ' to two decimals, times datarr(2) over 100.
            frmdbt.ListGrid3.Item(13, slex3).Value = CDbl(Format(Val(RSSS6.Item("quantity")) * Val(dr51(0).Item("purchaserate")), "########0.00")) * (datarr(2)) / 100
            frmdbt.ListGrid3.Item(16, slex3).Value = RSSS6.Item("batchtoprint")
            frmdbt.ListGrid3.Item(17, slex3).Value = RSSS6.Item("godownname")
            frmdbt.ListGrid3.Item(18, slex3).Value = R55(0).Item("pno1")
            Dim co As Integer = 1
            Dim Rstx As DAO.Recordset
            Rstx = Db.OpenRecordset("select count(*) as mx from  companylist", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(Rstx.Fields("mx").Value) = False Then
                co = co + Rstx.Fields("mx").Value
            End If
            Rstx.Close()
            Dim SS12 As String = String.Empty
            SS12 = "select companylist.datafile from  companylist order by companyno desc"
            Dim Rsty As DAO.Recordset
            Rsty = Db.OpenRecordset(SS12, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rsty.RecordCount > 0 Then
                Rsty.MoveFirst()

            End If
            Dim Rstz As DAO.Recordset, NewRstz As Object
            Dim XX2 As String
            Dim XX4 As Object
            Dim XX3 As DAO.Database
            Dim XX5 As Object
            Dim X1, BB1 As Integer
            X1 = 1
            Do While X1 <= co
                If X1 = 1 Then
                Else
                    If X1 >= 2 Then
                        XX2 = ""
                        XX5 = Rsty.Fields("datafile").Value
                        XX4 = WArea + XX5
                        XX3 = DAODBEngine_definst.Workspaces(0).OpenDatabase(XX4 & ".accdb", False, False, ";pwd=" & D_pwd)
                        NewRstz = XX3
                        XX2 = XX4
                        If Rsty.EOF = False Then
                            Rsty.MoveNext()
                        End If


                    End If
                End If

                ' Passes 1 and 2 use Db, and later passes use the file opened in that pass, as in
                ' the sales-return section.
                If X1 > 2 Then
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno  where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = XX3.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Else
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = Db.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                End If

                If Rstz.RecordCount > 0 Then
                    frmdbt.ListGrid3.Item(19, slex3).Value() = Rstz.Fields("invno").Value
                    frmdbt.ListGrid3.Item(20, slex3).Value() = Format(CDate(Rstz.Fields("invdate").Value), "dd/MM/yyyy")
                    Exit Do
                Else

                    frmdbt.ListGrid3.Item(19, slex3).Value() = " "
                    frmdbt.ListGrid3.Item(20, slex3).Value() = " "
                End If

                X1 = X1 + 1

            Loop
            BB1 = slex3
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(35, slex3).Value = slex3
            Else
                If frmdbt.Command2.Text = "&Modify" Then
                    If frmdbt.txtProdpos.Text <> "" Then
                        BB1 = frmdbt.txtProdpos.Text
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1

                    Else
                        Dim nn As Integer = slex3 - 1
                        BB1 = frmdbt.ListGrid3.Item(35, nn).Value
                        BB1 = BB1 + 1
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1


                    End If
                End If
            End If

            frmdbt.txtProdpos.Text = ""
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(36, slex3).Value = ""
            Else
                If frmdbt.ListGrid3.Item(36, slex3).Value = "D" Then
                    frmdbt.ListGrid3.Item(36, slex3).Value = "M"
                Else
                    frmdbt.ListGrid3.Item(36, slex3).Value = "N"
                End If
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS6.Item("quantityfree"), Val(datarr(2)), Rstax, dex, 0, 0, 0, 0, 0, 0)
                Else
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS6.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
                End If
            Else
                pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS6.Item("quantityfree"), Val(datarr(2)), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    frmdbt.ListGrid3.Item(14, slex3).Value = Rstax
                Else
                    frmdbt.ListGrid3.Item(14, slex3).Value = R55(0).Item("ptax")
                End If
            End If
            frmdbt.ListGrid3.Item(9, slex3).Value = Format(CDbl(datarr(2)), "########0.00")
            frmdbt.ListGrid3.Item(8, slex3).Value = Format(Val(dr51(0).Item("purchaserate")), "########0.00")
            frmdbt.ListGrid3.Item(11, slex3).Value = Format(CDbl(RSSS6.Item("rate2")), "########0.00")

            frmdbt.ListGrid3.Item(10, slex3).Value = Format((Val(RSSS6.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")
            frmdbt.ListGrid3.Item(15, slex3).Value = Format(pendper, "########0.00")
            ' Excise enters the gross term without a null check here.
            lastcomp += Format(RSSS6.Item("quantity") * (dr51(0).Item("purchaserate") + dr51(0).Item("excise")), "########0.00")

            tot5 = tot5 + Format(pendper, "########0.00")
            tot4 = tot4 + Format(Val(frmdbt.ListGrid3.Item(13, slex3).Value), "########0.00")
            tlines = tlines + 1
        Loop
        ' Breakage lines are breakagedetail rows whose breakage invoice falls in the range, with
        ' no status filter. The constant '0' columns named discountper, rate2 and discount let the
        ' later code read the same names as in the other sections.
        ss9 = ""
        If compWise = False Then
            ss9 = "select invno,pno1,batchno,quantity,freequantity,rate,amount,godownname,'0' AS discountper, '0' AS rate2, '0' AS discount from  breakagedetail where invno in (select breakage.invno from  breakage where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " " & " and (pno1 in (select pno1 from  product where company=" & (LTrim(RTrim(comp))) & ")) order by pno1"
        Else
            ss9 = "select invno,pno1,batchno,quantity,freequantity,rate,amount,godownname,'0' AS discountper, '0' AS rate2, '0' AS discount from  breakagedetail where invno in (select breakage.invno from  breakage where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)" & " " & " and (pno1 in (select purchasedetail.pno1 from purchasedetail where sno in (select sno from purchase where pcode=" & (LTrim(RTrim(comp))) & "))) order by pno1"
        End If
        CMD1 = New OleDbCommand(ss9, G_OleCon)
        RSSS7 = CMD1.ExecuteReader

        Do While RSSS7.Read

            ' Product details come from the shared Product table as in the other sections, keyed
            ' by the breakage line's pno1.
            Dim R55() As DataRow = Product.Select("pno1=" & RSSS7("pno1"))
            spos = 0
            Dim prdpno1 As Integer
            Dim prdbno As String = ""
            prdpno1 = RSSS7.Item("pno1")
            prdbno = RSSS7.Item("batchno")
            ReDim datarr(3)
            Dim sq1234 As Integer
            sq1234 = RSSS7.Item("pno1")
            Dim sq12345 As String
            sq12345 = RSSS7.Item("batchno")
            datarr = dmGetSchemeAndDisFromPurchasePrd(sq1234, sq12345)

            RSSS8.Close()
            Dim dr51() As DataRow = Mytble.Select("pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "'")
            If dr51.Length > 0 Then


            Else

                ' The fallback maps rate to SALERATE and total to AMOUNT, and fills the scheme,
                ' discount and tax fields with constants.
                papbrd = "select pno1,batchno,quantity,freequantity,rate as salerate,'0' as purchaserate,'0' as excise,'0' as instrate, '0' as traderate, '0' as netrate,status,'' as scheme,'0' as discount,'0' as discountper,'' as taxtype,'0' as taxamount,total as amount,expdate,mrp from  breakagedetail where (invno =" & RSSS7.Item("invno").ToString.Trim & ") and (pno1 =" & prdpno1.ToString.Trim & ")" & " and (batchno='" & prdbno.Trim & "')"
                papbrd = papbrd & " order by pno1"
                CMD1 = New OleDbCommand(papbrd, G_OleCon)
                RSSS8 = CMD1.ExecuteReader
                RSSS8.Read()


            End If


            If frmdbt.Text43.Text = "" Then
                idn = 0
                slex3 = frmdbt.ListGrid3.Rows.Count

                frmdbt.ListGrid3.Rows.Add()
            Else
                slex3 = Val(frmdbt.Text43.Text)
                idn = 1

            End If
            ' No status column is selected, so every breakage line is labelled Breakage.
            RATE1 = "Breakage"

            frmdbt.ListGrid3.Item(0, slex3).Value = RATE1
            frmdbt.ListGrid3.Item(1, slex3).Value = R55(0).Item("pname")
            frmdbt.ListGrid3.Item(2, slex3).Value = RSSS7.Item("batchno")

            frmdbt.ListGrid3.Item(3, slex3).Value = Format(CDate(dr51(0).Item("expdate")), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

            frmdbt.ListGrid3.Item(4, slex3).Value = Format(Val(dr51(0).Item("mrp")), "########0.00")

            frmdbt.ListGrid3.Item(5, slex3).Value = RSSS7.Item("quantity")

            frmdbt.ListGrid3.Item(6, slex3).Value = RSSS7.Item("freequantity")
            ' Breakage rows carry no scheme text, so column 7 is left empty.
            frmdbt.ListGrid3.Item(7, slex3).Value = ""
            frmdbt.ListGrid3.Item(17, slex3).Value = RSSS7.Item("godownname")


            namount = 0
            tot1 = 0
            tot2 = 0
            tot1 = RSSS7.Item("quantity")
            ' Excise defaults to 0 when null, as in the credit section.
            tot2 = dr51(0).Item("purchaserate")
            If Not IsDBNull(dr51(0).Item("excise")) Then
                dex = dr51(0).Item("excise")
            Else
                dex = 0
            End If


            ' mb1 is blanked, so the scheme split never applies; the amount is quantity times the
            ' chosen rate, and it is computed the same way again right after.
            mb1 = ""

            If mb1 = "" Then
                If ER1 = "PURCHASERATE" Then
                    namount = tot1 * tot2
                Else
                    namount = tot1 * RSSS8.Item(ER1)
                End If
            Else
                K2 = InStr(mb1, "+")
                K3 = mb1.Trim.Length
                K = Val(Mid(mb1, 1, K2 - 1))
                K1 = Val(Mid(mb1, K2 + 1, K3))
                tot3 = K + K1
                If ER1 = "PURCHASERATE" Then
                    namount = K * tot2 / tot3 * tot1
                Else
                    namount = K * RSSS8.Item(ER1) / tot3 * tot1
                End If
            End If
            If ER1 = "PURCHASERATE" Then
                namount = tot1 * tot2
            Else
                namount = tot1 * RSSS8.Item(ER1)
            End If


            Dim p1, p2, p3 As Double

            If Not IsDBNull(dr51(0).Item("purchaserate")) Then
                p1 = dr51(0).Item("purchaserate")
            Else
                p1 = 0
            End If
            If Not IsDBNull(dr51(0).Item("excise")) Then
                p2 = dr51(0).Item("excise")
            Else
                p2 = 0
            End If
            If Not IsDBNull(RSSS8.Item(ER1)) Then
                p3 = RSSS8.Item(ER1)
            Else
                p3 = 0
            End If

            If ER1 = "PURCHASERATE" Then

                ' As in the credit section, rate2 keeps two decimals rather than going through
                ' CInt.
                rate2 = Format(p1 + p2, "########0.00")
            Else
                rate2 = Format(p3, "#########0.00")
            End If

            frmdbt.ListGrid3.Item(8, slex3).Value = Format(Val(dr51(0).Item("purchaserate")), "########0.00")
            ' Column 10 first shows Text8 and is replaced with quantity times purchase rate later
            ' in the row.
            frmdbt.ListGrid3.Item(10, slex3).Value = Format(Val(frmdbt.Text8.Text), "########0.00")
            frmdbt.ListGrid3.Item(12, slex3).Value = R55(0).Item("packing")
            frmdbt.ListGrid3.Item(18, slex3).Value = R55(0).Item("pno1")
            RSSS4.Close()
            Dim co As Integer = 1
            Dim Rstx As DAO.Recordset
            Rstx = Db.OpenRecordset("select count(*) as mx from  companylist", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(Rstx.Fields("mx").Value) = False Then
                co = co + Rstx.Fields("mx").Value
            End If
            Rstx.Close()
            Dim SS12 As String = String.Empty
            SS12 = "select companylist.datafile from  companylist order by companyno desc"
            Dim Rsty As DAO.Recordset
            Rsty = Db.OpenRecordset(SS12, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rsty.RecordCount > 0 Then
                Rsty.MoveFirst()

            End If
            Dim Rstz As DAO.Recordset, NewRstz As Object
            Dim XX2 As String
            Dim XX4 As Object
            Dim XX3 As DAO.Database
            Dim XX5 As Object
            Dim X1, BB1 As Integer
            X1 = 1
            Do While X1 <= co
                If X1 = 1 Then
                Else
                    If X1 >= 2 Then
                        XX2 = ""
                        XX5 = Rsty.Fields("datafile").Value
                        XX4 = WArea + XX5
                        XX3 = DAODBEngine_definst.Workspaces(0).OpenDatabase(XX4 & ".accdb", False, False, ";pwd=" & D_pwd)
                        NewRstz = XX3
                        XX2 = XX4
                        If Rsty.EOF = False Then
                            Rsty.MoveNext()
                        End If


                    End If
                End If

                ' Passes 1 and 2 use Db and later passes the opened file, matching the
                ' sales-return and replace-in sections.
                If X1 > 2 Then
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno  where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = XX3.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Else
                    ss9 = ""
                    ss9 = "select purchasedetail.*,purchase.invno,purchase.invdate from  purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno where (pno1=" & prdpno1.ToString.Trim & " and batchno='" & prdbno.Trim & "') order by purchasedetail.sno desc"

                    Rstz = Db.OpenRecordset(ss9, DAO.RecordsetTypeEnum.dbOpenDynaset)
                End If

                If Rstz.RecordCount > 0 Then
                    frmdbt.ListGrid3.Item(19, slex3).Value() = Rstz.Fields("invno").Value
                    frmdbt.ListGrid3.Item(20, slex3).Value() = Format(CDate(Rstz.Fields("invdate").Value), "dd/MM/yyyy")
                    Exit Do
                Else

                    frmdbt.ListGrid3.Item(19, slex3).Value() = " "
                    frmdbt.ListGrid3.Item(20, slex3).Value() = " "
                End If

                X1 = X1 + 1

            Loop
            BB1 = slex3
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(35, slex3).Value = slex3
            Else
                If frmdbt.Command2.Text = "&Modify" Then
                    If frmdbt.txtProdpos.Text <> "" Then
                        BB1 = frmdbt.txtProdpos.Text
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1

                    Else
                        Dim nn As Integer = slex3 - 1
                        BB1 = frmdbt.ListGrid3.Item(35, nn).Value
                        BB1 = BB1 + 1
                        frmdbt.ListGrid3.Item(35, slex3).Value = BB1


                    End If
                End If
            End If

            frmdbt.txtProdpos.Text = ""
            If frmdbt.Command2.Text = "&Accept" Then
                frmdbt.ListGrid3.Item(36, slex3).Value = ""
            Else
                If frmdbt.ListGrid3.Item(36, slex3).Value = "D" Then
                    frmdbt.ListGrid3.Item(36, slex3).Value = "M"
                Else
                    frmdbt.ListGrid3.Item(36, slex3).Value = "N"
                End If
            End If


            ' Columns 9 and 11 show the constant '0' aliases, so they read 0.00.
            frmdbt.ListGrid3.Item(9, slex3).Value = Format(CDbl(RSSS7.Item("discountper")), "########0.00")

            frmdbt.ListGrid3.Item(11, slex3).Value = Format(CDbl(RSSS7.Item("rate2")), "########0.00")
            Dim svcmt As String = String.Empty
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    ' TaxCal receives the line's discountper, the constant 0, in place of
                    ' datarr(2), and the free quantity comes from the freequantity column.
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS7.Item("freequantity"), RSSS7.Item("discountper"), Rstax, dex, 0, 0, 0, 0, 0, 0)
                Else
                    pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS7.Item("freequantity"), RSSS7.Item("discountper"), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
                End If
            Else
                pendper = TaxCal(tot2, dr51(0).Item("mrp"), tot1, RSSS7.Item("freequantity"), RSSS7.Item("discountper"), R55(0).Item("ptax"), dex, 0, 0, 0, 0, 0, 0)
            End If
            If Not IsDBNull(Rstax) Then
                If Rstax > 0 Then
                    frmdbt.ListGrid3.Item(14, slex3).Value = Rstax
                Else
                    frmdbt.ListGrid3.Item(14, slex3).Value = R55(0).Item("ptax")
                End If
            End If
            frmdbt.ListGrid3.Item(15, slex3).Value = Format(pendper, "########0.00")


            frmdbt.ListGrid3.Item(8, slex3).Value = Format(Val(dr51(0).Item("purchaserate")), "########0.00")
            frmdbt.ListGrid3.Item(10, slex3).Value = Format((Val(RSSS7.Item("quantity")) * Val(dr51(0).Item("purchaserate"))), "########0.00")
            ' A null excise counts as 0 in the gross term, as in the credit section.
            lastcomp += Format(RSSS7.Item("quantity") * (dr51(0).Item("purchaserate") + IIf(Not IsDBNull(dr51(0).Item("excise")), dr51(0).Item("excise"), 0)), "########0.00")
            tot5 = tot5 + Format(pendper, "########0.00")
            ' tot4 adds the constant discount of 0, so breakage lines add nothing to the discount
            ' total; column 13 is not set for them.
            tot4 = tot4 + Format(Val(RSSS7.Item("discount")), "########0.00")

            tlines = tlines + 1
            p1 = 0
            p2 = 0
            p3 = 0
            svcmt = Nothing

        Loop
        ' Results are added to whatever the boxes already hold. Text7 gains the line count, Text5
        ' the gross, Text18 the TaxCal total and Text17 the discount total, so a second run adds
        ' its figures again.
        frmdbt.Text7.Text = Val(frmdbt.Text7.Text) + tlines
        frmdbt.Text5.Text = Val(frmdbt.Text5.Text) + Format(lastcomp, "########0.00")
        frmdbt.Text18.Text = Format(Val(frmdbt.Text18.Text) + tot5, "########0.00")
        frmdbt.Text17.Text = Format(Val(frmdbt.Text17.Text) + tot4, "########0.00")
        ' The net uses only this run's gross, tax and discount, not the earlier box contents.
        tot1 = lastcomp + tot5 - tot4
        ' Math.Round rounds halves to even. For example, a gross of 1000.40, tax of 50.25 and
        ' discount of 20.00 give a net of 1030.65, so Text25 shows the round-off 0.35 and Text16
        ' shows 1031.00.
        frmdbt.Text25.Text = Format(System.Math.Round(tot1) - tot1, "########0.00")
        frmdbt.Text16.Text = Format(System.Math.Round(tot1), "########0.00")


        ' Shown once all five sections have run, whether or not any rows were added.
        MsgBox("Process Completed !!!")

        ' Every local is reset before returning; the grid and the total boxes hold the results.
        tot1 = 0
        cxpdt = Nothing
        tot2 = 0
        tot3 = 0
        pendper = 0
        tot4 = 0
        tot5 = 0
        dex = 0
        K = 0
        K1 = 0
        K2 = 0
        K3 = 0
        rate2 = 0
        cheqno = Nothing
        namount = 0
        slex3 = 0
        wpos = 0
        jjk = 0
        spos = 0
        idn = 0
        mblt = 0
        lastcomp = 0
        rtyp1 = 0
        invnovr = 0
        invnomail = 0
        svchr = Nothing
        dbcomp = 0
        TotSold = 0
        TotFreq = 0
        TotSold1 = 0
        TotFreq1 = 0
        TotRatePur = 0
        TotSchDis = 0
        VatAmount = 0
        brkst = Nothing
        TotQty = 0
        tlines = 0
        mb1 = Nothing
        Rstax = 0
        ER1 = Nothing
        comp = 0
        RATE1 = Nothing
        papbrd = Nothing
        datarr = Nothing
        ss9 = Nothing
        RSSS2 = Nothing
        RSSS3 = Nothing
        CMD1 = Nothing
        RSSS4 = Nothing
        RSSS5 = Nothing
        RSSS6 = Nothing
        RSSS7 = Nothing
        RSSS8 = Nothing
    End Sub

End Module
