' Prints vouchers as fixed-column text to print.txt and then shows the print dialog. It first
' picks the voucher recordset and positions Mytable900 on a layout record. That record's fields
' drive every later step: page length, header flags, column positions, rules and footer size. For
' each voucher, header lines are written first. Each voucher-detail row is then built as
' column/text pairs, sorted by column and printed against the positions in ar, optionally repeated
' at a second offset. The line counter acc decides continuation breaks and the blank-line padding
' that starts the next voucher on a fresh page.
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module P_ModVoucher

    Public Sub VoucherPrintDosGeneral4444Half(ByRef inv As Object, ByRef PrintDialog As PrintDialog)
        ' Any failing statement, such as a Seek, a conversion or a field read, is skipped and
        ' execution carries on with the next one, so output can continue with stale or empty
        ' values instead of stopping.
        On Error Resume Next
        Dim st As String = String.Empty
        Dim x As Object, v As Object, inu As Object, t As Object
        Dim sp As Object, sb As Object, c As Integer
        Dim cn As Object, de As Object, mm As Object
        Dim i As Object, j As Object, q As Object
        Dim p As Object, ncol As Object, s As Object, r As Object, cb As Object, t2 As Object, m As Object
        Dim ich As Object, ch As Object, w As Object, cl As Object
        Dim cc As Object, ucc As Object, ucount As Object, inn As Object, drtotal As Object
        Dim rr As Object, rs As Object, rt As Object
        ' amtw is 9 characters wide, so amounts are right-aligned into 9 columns by RSet. ltnumber
        ' is 11 wide.
        Dim amtw As New FixedLengthString(9)
        Dim ltnumber As New FixedLengthString(11)
        Dim acc As Integer
        Dim nos As Object
        Dim pagesno As Object
        ' ar/arno receive the layout's column positions and captions. arnocol/arnoprint hold, for
        ' one detail row, each enabled field's target column and its formatted text, indexed from
        ' 1.
        Dim ar(20) As Short, arno(20) As String, mpp As Integer
        Dim arnocol(20) As Integer, arnoprint(20) As String
        Dim arb(10) As Integer, arnob(10) As String
        Dim inv1 As Dao.Recordset

        ' Index names are set before any Seek, because Seek matches against the current index's
        ' key.
        Mytable11.Index = "voucher1"
        Mytable13.Index = "voucherdetail1"
        Mytable32.Index = "msr1"
        Mytable31.Index = "asm1"
        Mytable70.Index = "taxplan1"
        Mytable3.Index = "Party1"
        Mytable901.Index = "distributionpara1"
        Dim mrs As Dao.Recordset, exr As Double
        ' With 199, the vouchers are those whose mno appears in temp.dstring. Otherwise inv is
        ' used as both bounds of BETWEEN, which selects the single voucher whose mno matches inv
        ' after LTrim.
        If rs = 199 Then
            mrs = Db.OpenRecordset("select voucher.* from voucher where mno in (select temp.dstring from temp) order by mdate,mno", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf rt = 8011 Then
            ' Single quotes are doubled so an mno that contains a quote stays a valid SQL string
            ' literal.
            st = inv
            sp = st
            sb = st
            mrs = Db.OpenRecordset("select voucher.* from voucher where mno between '" & Replace(LTrim(sp), "'", "''") & "' and '" & Replace(LTrim(sb), "'", "''") & "' order by mdate,mno", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf rt = 8012 Then
            st = inv
            sp = st
            sb = st
            mrs = Db.OpenRecordset("select voucher.* from voucher where mno between '" & Replace(LTrim(sp), "'", "''") & "' and '" & Replace(LTrim(sb), "'", "''") & "' order by mdate,mno", Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else

            st = inv
            sp = st
            sb = st
            ' This branch sorts numerically by val(mno) within a date, so "10" follows "9". The
            ' branches above sort mno as text.
            mrs = Db.OpenRecordset("select voucher.* from voucher where mno between '" & Replace(LTrim(sp), "'", "''") & "' and '" & Replace(LTrim(sb), "'", "''") & "' order by mdate,val(mno)", Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If

        If rt = 8011 Or rt = 8012 Then
            ' When format selection is on and the dialog's frame is visible, the layout is the
            ' Mytable900 record whose trimmed, upper-cased recordname equals the combo text.
            ' Mytable901 is then sought on the same name.
            If KbModCommonForAll.GetParameterDataTable("InvoiceFormatSelection", False, 0) = True Then
                If PrintDialog.Frame8.Visible = True Then
                    If Mytable900.RecordCount > 0 Then Mytable900.MoveFirst()
                    Do While Not Mytable900.EOF
                        If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = UCase(LTrim(RTrim(PrintDialog.Combo1.Text))) Then
                            Mytable901.Seek("=", UCase(LTrim(RTrim(PrintDialog.Combo1.Text))))
                            Exit Do
                        End If

                        Mytable900.MoveNext()
                    Loop
                End If
            Else
                ' Otherwise the layout record named VOUCHER is used. Mytable900 stays on the
                ' matching record, and every later Mytable900.Fields read comes from it.
                If mrs.Fields("numberd").Value = 0 Then
                    Mytable900.MoveFirst()
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While Not Mytable900.EOF
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "VOUCHER" Then rr = 1
                            If rr = 1 Then Exit Do
                            Mytable900.MoveNext()
                        Loop
                    End If
                Else
                    ' This scan continues from Mytable900's current position rather than calling
                    ' MoveFirst first.
                    Do While Not Mytable900.EOF
                        If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "VOUCHER" Then Exit Do
                        Mytable900.MoveNext()
                    Loop
                End If
            End If

        End If
        ' ncol is the number of header columns. ar(1..ncol) are the print positions that each
        ' row's field columns are matched against.
        ncol = ProdColumnHeaderAccount(ar, arno)
        Dim Openingtitle As Object, nom As Object
        ' These are parties whose account type is group 20 or a group directly under 20. They are
        ' counted first so that ot/ott/ottt can be sized to c, with slots 1..c used.
        Openingtitle = Db.OpenRecordset("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where groupaccno = 20 or groupunder = 20) order by accountorder,pname", Dao.RecordsetTypeEnum.dbOpenDynaset)
        c = 0
        If Openingtitle.RecordCount > 0 Then
            Openingtitle.MoveFirst()
            Do While Openingtitle.EOF = False
                c = c + 1
                Openingtitle.MoveNext()
            Loop
        End If
        Dim ot(c) As String, ott(c) As Double, ottt(c) As Double
        mm = 0
        If Openingtitle.RecordCount > 0 Then
            Openingtitle.MoveFirst()
            Do While Openingtitle.EOF = False
                mm = mm + 1
                ' ot holds each of those parties' pcode as trimmed text, in the query's
                ' accountorder, pname order.
                ot(mm) = LTrim(Str(Openingtitle.Fields("pcode").Value))
                Openingtitle.MoveNext()
            Loop
        End If
        ' All output goes to file number 1, which stays open until FileClose at the end.
        FileOpen(1, WAreaAppPath & "\print.txt", OpenMode.Output)
        TearOff()
        If mrs.RecordCount > 0 Then mrs.MoveFirst()
        Dim vars As New FixedLengthString(6)
        Do While mrs.EOF = False
            st = mrs.Fields("mno").Value
            Mytable11.Seek("=", st)
            acc = 0
            ' Per-voucher totals for the group-20 parties are cleared before each voucher's lines
            ' are read.
            For cl = 1 To c
                ott(cl) = 0
                ottt(cl) = 0
            Next
            inu = mrs.Fields("mno").Value
            ' inv1 holds this voucher's detail rows. The loop below consumes it across page
            ' breaks.
            inv1 = Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(LTrim(inu), "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)

            If inv1.RecordCount > 0 Then inv1.MoveFirst()
            ' The page length of 0 disables both the continuation test and the end padding.
            pagesno = Mytable900.Fields("pagelength").Value
            drtotal = 0
            exr = 0

200:
            ' Label 200 starts a page with the company header. acc restarts at 0 and then adds the
            ' header's line count cn.
            acc = 0
            If Mytable900.Fields("companyhead").Value = True Then
                If Mytable900.Fields("customhead").Value = False Then
                    cn = CompanyHeadDosGeneral4Half()
                Else
                    cn = HeaderDosGeneralCustom(Nothing, 0, Nothing)
                End If
                acc = acc + cn
            End If
210:
            ' Label 210 writes the product header only when it is enabled and pheadertype is 1.
            ' Its line count ch is added to acc.
            If Mytable900.Fields("productheader").Value = False Then GoTo 220
            If Mytable900.Fields("pheadertype").Value = 1 Then
                ch = VoucherPrintDosGeneral4444HalfPageHead((mrs.Fields("mno").Value), ar, arno)
            ElseIf Mytable900.Fields("pheadertype").Value = 2 Then
            End If
            acc = acc + ch
220:

            Mytable11.Seek("=", mrs.Fields("mno").Value)
            cb = 0
            Do While inv1.EOF = False
                ich = inv1.Fields("pcode").Value
                ' The party table is keyed numerically, so the detail pcode is converted with Val
                ' before the Seek.
                Mytable3.Seek("=", Val(ich))
                ' de and nos come from wherever Mytable8 is currently positioned. nos is trimmed
                ' and cut to at most 4 characters.
                de = Mytable8.Fields("unit").Value
                nos = Mytable8.Fields("pno").Value
                If Len(nos) > 0 Then nos = Mid(LTrim(RTrim(nos)), 1, 4) Else nos = ""
                ' vars holds the 1-based row number right-aligned in 6 characters, for example "
                ' 3" for the third row.
                vars.Value = RSet(LTrim(Str(cb + 1)), Len(vars.Value))
                x = 0
                ' x counts the enabled fields in the current row. Each enabled field appends its
                ' column and text at index x.
                If Mytable900.Fields("sno").Value = True Then
                    x = x + 1
                    arnocol(x) = Mytable900.Fields("snocol").Value
                    arnoprint(x) = LTrim(Str(cb + 1)) & "."
                End If

                mpp = Mytable900.Fields("productprintsize").Value
                If Mytable900.Fields("product").Value = True Then
                    x = x + 1                                   'productprint
                    arnocol(x) = Mytable900.Fields("productcol").Value
                    ' The product name is cut to mpp-1 characters and left-aligned in mpp, leaving
                    ' at least one blank before the next column. With mpp 20, a 25-character name
                    ' prints as its first 19 characters plus one space.
                    arnoprint(x) = AlignLeft(Mid(RTrim(Mytable3.Fields("pname").Value), 1, mpp - 1), mpp)
                End If

                If Mytable900.Fields("netsaleamount").Value = True Then
                    w = inv1.Fields("cramount").Value
                    amtw.Value = RSet(Format((w), "########0.00"), Len(amtw.Value))
                    x = x + 1
                    arnocol(x) = Mytable900.Fields("netsaleamountcol").Value
                    arnoprint(x) = amtw.Value
                End If
                ' exr accumulates credit amounts after rounding them to two decimals through
                ' Format. drtotal sums the raw debit amounts.
                exr = exr + Val(Format((w), "########0.00"))
                amtw.Value = RSet(Format(Val(inv1.Fields("dramount").Value.ToString), "########0.00"), Len(amtw.Value))
                If Mytable900.Fields("amountrate").Value = True Then
                    x = x + 1
                    arnocol(x) = Mytable900.Fields("amountratecol").Value
                    arnoprint(x) = amtw.Value
                End If
                drtotal = drtotal + inv1.Fields("dramount").Value
                ' This is an exchange sort, so that arnocol ascends with arnoprint kept in step.
                ' For example, columns (40,5,12) become (5,40,12) at v=2 and then (5,12,40) at
                ' v=3.
                For v = 1 To x
                    For t = 1 To v - 1
                        If arnocol(v) < arnocol(t) Then
                            mm = arnocol(v)
                            arnocol(v) = arnocol(t)
                            arnocol(t) = mm
                            s = arnoprint(v)
                            arnoprint(v) = arnoprint(t)
                            arnoprint(t) = s
                        End If
                    Next
                Next
                PrintStyle(Mytable900)
                ' For each header column in order, the first row field with the same column is
                ' printed at that TAB position. A field whose column is not among ar(1..ncol) is
                ' never printed.
                For v = 1 To ncol
                    For r = 1 To x
                        If ar(v) = arnocol(r) Then
                            If Mytable900.Fields("hline").Value = False Then
                                Print(1, TAB(ar(v)), arnoprint(r))
                            Else
                                Print(1, TAB(ar(v)), "|" & arnoprint(r))
                            End If
                            ' q is the position just past the last printed field plus one. The
                            ' closing "|" of a ruled row goes there.
                            q = ar(v) + Len(arnoprint(r)) + 1
                            Exit For
                        End If
                    Next
                Next
                If Mytable900.Fields("hline").Value = False Then
                Else
                    Print(1, TAB(q), "|")
                End If
                ' When page2 is set, the same row is written again, shifted right by page2pos,
                ' giving a second copy beside the first.
                If Mytable900.Fields("page2").Value = True Then
                    p = Mytable900.Fields("page2pos").Value
                    For v = 1 To ncol
                        For r = 1 To x
                            If ar(v) = arnocol(r) Then
                                If Mytable900.Fields("hline").Value = False Then
                                    Print(1, TAB(p + ar(v)), arnoprint(r))
                                Else
                                    Print(1, TAB(p + ar(v)), "|" & arnoprint(r))
                                End If
                                q = p + ar(v) + Len(arnoprint(r)) + 1
                                Exit For
                            End If
                        Next
                    Next
                    If Mytable900.Fields("hline").Value = False Then
                    Else
                        Print(1, TAB(q), "|")
                    End If
                End If
                cb = cb + 1

                acc = acc + 1
                ' ESC ! 0 selects normal print mode and ESC - 0 turns underline off, so each row
                ' ends in plain style.
                Print(1, Chr(27) & Chr(33) & Chr(0) & Chr(27) & Chr(45) & Chr(48))
                If Mytable900.Fields("vline").Value = True Then
                    ' A rule of prodlinesize dashes follows every vlinesize-th row, and it counts
                    ' as a page line.
                    If cb Mod Mytable900.Fields("vlinesize").Value = 0 Then PrintLine(1, TAB(1), New String("-"c, Mytable900.Fields("prodlinesize").Value)) : acc = acc + 1
                End If
                inv1.MoveNext()
                ' A page breaks when acc plus footersize plus 1 is a multiple of the page length.
                ' With pagelength 33 and footersize 6, the break happens at acc 26, since
                ' 26+6+1=33. The break skips the totals and jumps to 400.
                If pagesno > 0 AndAlso ((acc + Mytable900.Fields("footersize").Value + 1) Mod pagesno) = 0 Then
                    PrintLine(1, TAB(60), "Cont.. on Next Page")
                    GoTo 400
                End If
                If inv1.EOF Then Exit Do
            Loop
            nom = 0
            ' At most one item-count label is collected, so nom is 0 or 1 and the sort that
            ' follows changes nothing.
            If Len(LTrim(RTrim(Mytable900.Fields("noofitemprint").Value))) > 0 Then
                nom = nom + 1
                arb(nom) = Mytable900.Fields("noofitemcol").Value
                arnob(nom) = Mytable900.Fields("noofitemprint").Value
            End If
            For t2 = 1 To nom
                For m = 1 To nom - 1
                    If arb(m) > arb(t2) Then
                        mm = arb(t2)
                        arb(t2) = arb(m)
                        arb(m) = mm
                        s = arnob(t2)
                        arnob(t2) = arnob(m)
                        arnob(m) = s
                    End If
                Next
            Next
            ' Chr(15) turns on condensed printing for the footer text, and Chr(18) below turns it
            ' off.
            Print(1, Chr(15)) : acc = acc + 1
            For t2 = 1 To nom
                Print(1, TAB(arb(t2)), arnob(t2))
            Next
            ' cc counts the group-20 parties with a positive total. The arrays get 16 spare slots
            ' beyond that count.
            cc = 0
            For i = 1 To c
                If ott(i) > 0 Then cc = cc + 1
            Next
            Dim s1c() As String, wc() As Double, s2c() As String
            ReDim s1c(cc + 16), wc(cc + 16), s2c(cc + 16)
            inn = 0
            ucount = cc
            ucc = 0
            cc = 0

            Mytable.Index = "purchase1"
            Mytable1201.Index = "purchase1"
            If Mytable900.Fields("printpaymentadj").Value = True Then
                If mrs.Fields("padjustment").Value <> 0 Then
                    Dim dramt As Dao.Recordset = Nothing
                    ' The adjustment rows are those of type 1 whose fromno equals the current
                    ' voucher number, which is converted with CDbl. This assumes mno is numeric.
                    dramt = Db.OpenRecordset("select adjustvalue.* from adjustvalue where fromno = " & LTrim(RTrim(Str(CDbl(st)))) & " and type = 1", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If dramt.RecordCount > 0 Then
                        dramt.MoveFirst()
                        Do While dramt.EOF = False
                            Mytable18.Seek("=", dramt.Fields("tono").Value)
                            If Mytable18.NoMatch = False Then
                                inn = inn + 1
                                ' Only adjustments whose credit note is found in Mytable18 produce
                                ' a line. The line combines the note number, the date as dd/MM/YY,
                                ' the gross amount and the adjusted amount.
                                s2c(inn) = "[#]C.Note No.:" + AllTrimT((dramt.Fields("tono").Value)) + " " + "Dt.:" + Format(CDate(Mytable18.Fields("creditdate").Value), "dd/MM/YY") + " Total:" + Format(AllTrimT(Val(Mytable18.Fields("gross").Value.ToString)), "########0.00") + " " + "Adj.Amt.:" + Format(AllTrimT(Val(dramt.Fields("amount").Value.ToString)), "#######0.00")

                                If ucc < cc Then
                                    ucc = ucc + 1
                                    ltnumber.Value = RSet(Format(AllTrimT(wc(ucc)), "########0.00"), Len(ltnumber.Value))
                                End If
                            Else
                            End If
                            dramt.MoveNext()
                        Loop
                    End If
                End If

            End If
            Print(1, Chr(18))
400:
            ' Label 400 is reached both after a page break and after a voucher's last row.
            If Mytable900.Fields("pagewithoutheader").Value = 0 Then
                acc = acc + cn
            Else
            End If
            ' Rows remain only after a continuation break. With pagewithoutheader 0, control
            ' returns to 200, which reprints the company header and resets acc. Otherwise it
            ' returns to 210, where only the product header repeats and acc keeps counting.
            If inv1.EOF = False Then
                If Mytable900.Fields("pagewithoutheader").Value = 0 Then GoTo 200 Else GoTo 210
            End If

            If Mytable900.Fields("pagelength").Value > 0 Then
                If Mytable900.Fields("pagelength").Value Mod acc = 0 Then GoTo 430
                ' The padding equals the page length minus acc Mod pagelength, so the next voucher
                ' starts on a fresh form. With pagelength 33 and acc 20, 13 blank lines are
                ' written.
                v = acc Mod Mytable900.Fields("pagelength").Value
                For j = 1 To Mytable900.Fields("pagelength").Value - v
                    PrintLine(1, " ")
                Next
            End If
430:
            mrs.MoveNext()
        Loop
        ' rs is cleared once the whole run is written, and file 1 is closed before the dialog is
        ' shown.
        TearOffPrint()
        rs = 0

        FileClose(1) 'Close the File

        PrintDialog.ShowDialog()
    End Sub

End Module
