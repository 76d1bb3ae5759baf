' Turns a named print-layout token into the text printed in its place. The caller passes the
' token, a line width and, for document tokens, an open ADO recordset on the current sale,
' transfer-out or packing-slip header row. Company tokens read the current row of pms.Mytable1000
' and party tokens read pms.Mytable3. Totals, names and linked-record tokens run one query on
' pms.G_Con, and amounts in words go through RupeesInWords, whose text is read back from pms.rps
' after each call. Option Strict Off allows the implicit string-to-number conversions used
' throughout, and any token not matched here goes, with the same arguments, to ParameterValueNext.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Module ModDos
    ''' <summary>
    ''' d1 is the token and d4 is a column width that only the rule tokens use. MyTempSale must be
    ''' supplied for every SALE-&gt;, TRANSFEROUT-&gt;, PACKINGSLIP-&gt; and INWORDS token, because
    ''' all three prefixes read from it. The result is an Object: usually a string, but the balance
    ''' and total tokens return whatever their helper returns, and a branch that assigns nothing
    ''' leaves the function returning Nothing.
    ''' </summary>
    Public Function ParaMeterValue(ByVal d1 As String, ByVal d4 As Integer, Optional ByVal MyTempSale As ADODB.Recordset = Nothing) As Object
        ' mytemp1 and rsNO are scratch recordsets for the query-based tokens. Only one Case branch
        ' runs per call, and no branch opens more than one query, so each scratch recordset is
        ' opened at most once per call.
        Dim MyTemp As New ADODB.Recordset
        Dim mytemp1 As New ADODB.Recordset
        ' qty receives the space-separated denomination counts in the currency tokens. str1 starts
        ' as String.Empty, so those tokens return an empty string when the stored detail text is
        ' blank.
        Dim qty() As String
        Dim str1 As String = String.Empty
        ' Holds the copy-count text read from pcopymaster in the SALE and TRANSFEROUT COPYCOUNT
        ' branches.
        Dim mybatno As Object
        Dim rsNO As New ADODB.Recordset
        Dim rsAmt As New ADODB.Recordset
        Dim rssale As New ADODB.Recordset
        Dim rstout As New ADODB.Recordset
        Dim rspack As New ADODB.Recordset

        ' All three aliases point at the caller's recordset, replacing the New objects created
        ' above. As a result, SALE->, TRANSFEROUT-> and PACKINGSLIP-> tokens read columns from the
        ' same current row. A pack-style column such as lrno, read through rspack under a SALE->
        ' token, must therefore exist in the recordset the caller passes.
        rssale = MyTempSale
        rstout = MyTempSale
        rspack = MyTempSale

        ' UCase makes the match case-insensitive, so "sale->invno" and "SALE->INVNO" select the
        ' same branch. Text outside the listed keys, including surrounding spaces, does not match
        ' and falls through to the final Case Else.
        Select Case UCase(d1)
            Case "COMPANY->NAME"
                ' Company values use LTrim only, so leading padding is removed but trailing spaces
                ' stored in the column are printed. Every company branch reads whatever row
                ' pms.Mytable1000 is positioned on.
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("name").Value.ToString)
            Case "COMPANY->ADDRESS1"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("address1").Value.ToString)
            Case "COMPANY->ADDRESS2"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("address2").Value.ToString)
            Case "COMPANY->CITY"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("city").Value.ToString)
            Case "COMPANY->STATE"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("state").Value.ToString)
            Case "COMPANY->PINCODE"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("pincode").Value.ToString)
            Case "COMPANY->PHONE1"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("phone1").Value.ToString)
            Case "COMPANY->PHONE2"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("phone2").Value.ToString)
            Case "COMPANY->PHONE3"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("phone3").Value.ToString)
            Case "COMPANY->FAXNO"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("faxno").Value.ToString)
            Case "COMPANY->EMAIL"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("email").Value.ToString)
            Case "COMPANY->WEBSITE"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("WEBSITE").Value.ToString)
            Case "COMPANY->DLNO"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("DLNO").Value.ToString)
            Case "COMPANY->BSTNO"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("bstno").Value.ToString)
            Case "COMPANY->CSTNO"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("cstno").Value.ToString)
            Case "COMPANY->TELEGRAM"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("TELEGRAM").Value.ToString)
            Case "COMPANY->NATURE"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("nature").Value.ToString)
            Case "COMPANY->PREFIX"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("prefix").Value.ToString)
            Case "COMPANY->SUFFIX"
                ParaMeterValue = LTrim(pms.Mytable1000.Fields("suffix").Value.ToString)
            Case "COMPANY->YEARFROM"
                ' The financial-year bounds are trimmed on both sides, unlike the other company
                ' fields. This lets them sit flush next to other text, for example "2023" rather
                ' than "2023   ".
                ParaMeterValue = LTrim(RTrim(pms.Mytable1000.Fields("yearfrom").Value.ToString))
            Case "COMPANY->YEARTO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable1000.Fields("yearto").Value.ToString))
            Case "COMPANY->USERNAME"
                ' The user name comes from the logged-in operator held in pms, not from the
                ' company table.
                ParaMeterValue = pms.LoginOperator
            Case "COMPANY->REGNO"
                ParaMeterValue = LTrim((pms.Mytable1000.Fields("Regno").Value.ToString))
            Case "DASH"
                ' The rule is six characters shorter than the width passed in: d4 = 80 gives 74
                ' hyphens. New String raises ArgumentOutOfRangeException for a negative count, so
                ' d4 must be at least 6, and d4 = 6 gives an empty string.
                ParaMeterValue = New String("-", d4 - 6)
            Case "DDASH"
                ParaMeterValue = New String("=", d4 - 6)
            Case "SLINE"
                ' Returns a single line-feed character, so a layout can force a line break through
                ' a token.
                ParaMeterValue = Chr(10)
            Case "SLINE1"
                ' Both SLINE1 and SLINE2 return the same fixed run of spaces, whatever d4 is.
                ParaMeterValue = "          "
            Case "SLINE2"
                ParaMeterValue = "          "
            Case "GDASH"
                ' Prefixes the rule with an ESC-led two-character sequence, then repeats character
                ' code 196 (GDASH) or 205 (GDDASH) d4 - 6 times. The same width rule applies as
                ' for DASH.
                ParaMeterValue = Chr(27) & Chr(6) & New String(VB.Chr(196), d4 - 6)
            Case "GDDASH"
                ParaMeterValue = Chr(27) & Chr(6) & New String(VB.Chr(205), d4 - 6)
            Case "SDASH"
                ' The S variants use the full width with no reduction: d4 = 40 gives exactly 40
                ' characters.
                ParaMeterValue = New String("-", d4)
            Case "SDDASH"
                ParaMeterValue = New String("=", d4)
            Case "SALE->INVNO"
                ' Sale header values are read from the current row of MyTempSale. If MyTempSale is
                ' Nothing, the field access raises NullReferenceException, so callers must pass
                ' the positioned header recordset for every SALE-> token.
                ParaMeterValue = LTrim(RTrim(MyTempSale.Fields("invno").Value.ToString))
            Case "SALE->INVDATE"
                ParaMeterValue = LTrim(RTrim(MyTempSale.Fields("invdate").Value.ToString))
            Case "SALE->RMDATE"
                ParaMeterValue = LTrim(RTrim(MyTempSale.Fields("RMdate").Value.ToString))
            Case "SALE->RMTIME"
                ParaMeterValue = Format(MyTempSale.Fields("rmtime").Value.ToString, "MEDIUM TIME")
            Case "SALE->INVTIME"
                ParaMeterValue = Format(MyTempSale.Fields("invtime").Value.ToString, "MEDIUM TIME")
            Case "SALE->LRNO"
                ' rspack is the same object as MyTempSale, so lrno and the other pack-style
                ' columns read under SALE-> come from the caller's sale row.
                ParaMeterValue = RTrim(rspack.Fields("lrno").Value.ToString)
            Case "SALE->ORDERDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("orderdate").Value.ToString))
            Case "SALE->TRANSPORT"
                ParaMeterValue = RTrim(rspack.Fields("transport").Value.ToString)
            Case "SALE->NOFCASES"
                ' Val reads the leading numeric part of the text, and the result is converted back
                ' to a string. For example, "12" gives "12", "12 boxes" gives "12", and an empty
                ' or non-numeric value gives "0", so these counts print 0 rather than blank.
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("nofcases").Value.ToString)))
            Case "SALE->INTACTCASE"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("INTACTCASE").Value.ToString)))
            Case "SALE->NONINTACTCASE"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("NONINTACTCASE").Value.ToString)))
            Case "SALE->CHALLANNO"
                ParaMeterValue = RTrim(rspack.Fields("challanno").Value.ToString)
            Case "SALE->CHALLANDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("challandate").Value.ToString))
            Case "SALE->AMOUNT"
                ' The pattern always yields two decimals and at least one integer digit: 1234.5
                ' gives "1234.50" and 0 gives "0.00". Val turns an empty or non-numeric column
                ' into 0 before formatting.
                ParaMeterValue = Format(Val(MyTempSale.Fields("amount").Value.ToString), "########0.00")
            Case "SALE->SALETAX"
            Case "SALE->SALETAXPER"
                ' The tax percentage uses one fewer # than the amounts. Extra # placeholders only
                ' permit digits, they do not pad, so 18 gives "18.00" under either pattern.
                ParaMeterValue = Format(Val(rspack.Fields("saletaxper").Value.ToString), "#######0.00")
            Case "SALE->TOT"
                ParaMeterValue = Format(Val(rspack.Fields("tot").Value.ToString), "########0.00")
            Case "SALE->TOTPER"
                ParaMeterValue = Format(Val(rspack.Fields("totper").Value.ToString), "########0.00")
            Case "SALE->GROSS"
                ParaMeterValue = Format(Val(MyTempSale.Fields("gross").Value.ToString), "########0.00")
            Case "SALE->CASHDISCOUNT"
                ParaMeterValue = Format(Val(MyTempSale.Fields("cashdiscount").Value.ToString), "########0.00")
            Case "SALE->CASHDISCOUNTPER"
                ' This pattern has one more # than the other amounts, but that does not change the
                ' output: 2.5 gives "2.50" under either pattern.
                ParaMeterValue = Format(Val(MyTempSale.Fields("cashdiscountper").Value.ToString), "#########0.00")
            Case "SALE->NOITEM"
                ' The item count is printed as a plain number with no decimals forced, so 7 prints
                ' as "7", and a value such as 7.5 would print as "7.5".
                ParaMeterValue = LTrim(RTrim(Val(MyTempSale.Fields("noitem").Value.ToString)))
            Case "SALE->PAID"
                ParaMeterValue = Format(Val(MyTempSale.Fields("paid").Value.ToString), "########0.00")
            Case "SALE->TOTAL"
                ParaMeterValue = Format(Val(MyTempSale.Fields("total").Value.ToString), "########0.00")
            Case "SALE->TAXES"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("taxes").Value.ToString)))
            Case "SALE->EXTRATOT"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("extratot").Value.ToString)))
            Case "SALE->EXTRATOTPER"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("extratotper").Value.ToString)))
            Case "SALE->LRDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("lrdate").Value.ToString))
            Case "SALE->FRIEGHT"
                ParaMeterValue = Format(Val(MyTempSale.Fields("frieght").Value.ToString), "########0.00")
            Case "SALE->REMARKS"
                ' Only trailing spaces are removed from remarks, so any leading indentation typed
                ' into the remark is kept on the printout.
                ParaMeterValue = RTrim(MyTempSale.Fields("remarks").Value.ToString)
            Case "SALE->REMARKS2"
                ParaMeterValue = RTrim(MyTempSale.Fields("remarks2").Value.ToString)
            Case "SALE->TAXNO"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("taxno").Value.ToString)))
            Case "SALE->TOTALTAX"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("totaltax").Value.ToString)))
            Case "SALE->DUEDATE"
                ParaMeterValue = LTrim(RTrim(MyTempSale.Fields("duedate").Value.ToString))
            Case "SALE->OVERDUEDATE"
                ParaMeterValue = LTrim(RTrim(MyTempSale.Fields("duedate").Value.ToString + 1))
            Case "SALE->BANK"
                ParaMeterValue = RTrim(MyTempSale.Fields("bank").Value.ToString)
            Case "SALE->PRODWISETAX"
                ParaMeterValue = Format(Val(MyTempSale.Fields("prodwisetax").Value.ToString), "########0.00")
            Case "SALE->PRODWISEDISCOUNT"
                ParaMeterValue = Format(Val(MyTempSale.Fields("prodwisediscount").Value.ToString), "########0.00")
            Case "SALE->ADDRESS1"
                ParaMeterValue = RTrim(MyTempSale.Fields("address1").Value.ToString)
            Case "SALE->ADDRESS2"
                ParaMeterValue = RTrim(MyTempSale.Fields("address2").Value.ToString)
            Case "SALE->MOBILE"
                ' The mobile token reads the phone1 column of the sale row, not a separate mobile
                ' column.
                ParaMeterValue = RTrim(MyTempSale.Fields("phone1").Value.ToString)
            Case "SALE->RDPERMIT"
                ParaMeterValue = RTrim(rspack.Fields("rdpermit").Value.ToString)
            Case "SALE->ORDERNO"
                ParaMeterValue = RTrim(rspack.Fields("orderno").Value.ToString)
            Case "SALE->SORDERBY"
                ParaMeterValue = RTrim(rspack.Fields("sorderby").Value.ToString)
            Case "SALE->ROUNDEDOFF"
                ' The narrower pattern still forces two decimals and keeps the sign: -0.4 gives
                ' "-0.40" and 0.25 gives "0.25".
                ParaMeterValue = Format(Val(MyTempSale.Fields("roundedoff").Value.ToString), "##0.00")
            Case "SALE->PRIVATEMARK"
                ParaMeterValue = RTrim(rspack.Fields("privatemark").Value.ToString)
            Case "SALE->NUMBERD"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("numberd").Value.ToString)))
            Case "SALE->CASHDISCOUNTON"
                ParaMeterValue = Format(Val(MyTempSale.Fields("cashdiscounton").Value.ToString), "#########0.00")

            Case "SALE->CAMOUNT"
                ' CAMOUNT and CPRODTAX are fixed to two decimals. The remaining C-prefixed values
                ' below pass through Val only, so 12.5 prints as "12.5" and 12 as "12".
                ParaMeterValue = Format(Val(rspack.Fields("camount").Value.ToString), "########0.00")
            Case "SALE->CPRODTAX"
                ParaMeterValue = Format(Val(rspack.Fields("cprodtax").Value.ToString), "#########0.00")
            Case "SALE->CPRODDISCOUNT"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cproddiscount").Value.ToString)))
            Case "SALE->CROUNDEDOFF"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("croundedoff").Value.ToString)))
            Case "SALE->CGROSS"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cgross").Value.ToString)))
            Case "SALE->CNOOFITEM"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cnoofitem").Value.ToString)))
            Case "SALE->MASTERDIS"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("masterdis").Value.ToString)))
            Case "SALE->MASTERTAX"
                ' Master tax and type are printed as stored text with no numeric conversion, so
                ' non-numeric codes pass through unchanged apart from trimming.
                ParaMeterValue = LTrim(RTrim(rspack.Fields("mastertax").Value.ToString))
            Case "SALE->TYPE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("type").Value.ToString))
            Case "SALE->PACKNO"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("packno").Value.ToString)))
            Case "SALE->BOOKNO"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("BOOKno").Value.ToString))
            Case "SALE->INTIMATIONDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("IntimationDate").Value.ToString))
            Case "SALE->INVOICETYPE"
                ' With Option Strict Off, the field text is compared numerically with 1 and 2. The
                ' returned labels carry a leading space. Any other value, including an empty
                ' field, leaves the function returning Nothing.
                If rspack.Fields("invoicetype").Value.ToString = 1 Then
                    ParaMeterValue = " CASH"
                ElseIf rspack.Fields("invoicetype").Value.ToString = 2 Then
                    ParaMeterValue = " CREDIT"
                End If
            Case "SALE->ADJUSTMENT"
                ' The adjustment values go through Val before formatting, so an empty column
                ' prints "0.00".
                ParaMeterValue = Format(Val(rspack.Fields("adjustment").Value.ToString), "#########0.00")
            Case "SALE->PADJUSTMENT"
                ParaMeterValue = Format(Val(rspack.Fields("padjustment").Value.ToString), "#########0.00")
            Case "SALE->OTHERADJ"
                ParaMeterValue = Format(Val(rspack.Fields("OTHERADJ").Value.ToString), "#########0.00")
            Case "SALE->EXCISEVALUE"
                ParaMeterValue = Format(Val(rspack.Fields("EXCISEVALUE").Value.ToString), "#########0.00")
            Case "SALE->PRINTCOPY"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("PRINTCOPY").Value.ToString)))
            Case "SALE->COPYCOUNT"
                ' The numeric print-copy code from the sale row selects the matching pcopymaster
                ' row. Val with LTrim produces a bare number for the numeric comparison, for
                ' example "3" gives "pcopyno = 3". The branch reads the first returned row's
                ' printcopy as the copy count.
                rsNO.Open("select printcopy as qqt from pcopymaster where pcopyno = " & LTrim(Val(rspack.Fields("printcopy").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                mybatno = rsNO.Fields("qqt").Value.ToString
                If Not IsDBNull(mybatno) Then
                    ParaMeterValue = mybatno
                Else
                    ParaMeterValue = rspack.Fields("printcopy").Value.ToString
                End If
            Case "SALE->QTY"
                ' Sums quantity over every saledetail line of this invoice. Single quotes in the
                ' invoice number are doubled so the SQL string literal stays well formed: O'12
                ' becomes 'O''12'. A static cursor is opened, so the single aggregate row can be
                ' read at once.
                rsNO.Open("select sum(quantity) as qqt from saledetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->FREEQTY"
                ' Free quantity here counts replacement quantity too: a line with freequantity 2
                ' and repqty 1 adds 3.
                rsNO.Open("select sum(freequantity+repqty) as qqt from saledetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->TOTALQTY"
                ' The total quantity adds paid, free and replacement units per line. For example,
                ' lines (10, 2, 0) and (5, 0, 1) give 18.
                rsNO.Open("select sum(quantity+freequantity+repqty) as qqt from saledetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->TOTALWT"
                ' Weight comes from the product table, joined on pno1. Each line contributes all
                ' its units times the product weight, so 10 paid plus 2 free units of weight 0.5
                ' adds 6. The result is formatted with no decimals.
                rsNO.Open("select sum((quantity+freequantity+repqty)*weight) as qqt from saledetail inner join product on saledetail.pno1 = product.pno1 where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = Format(rsNO.Fields("qqt").Value().ToString, "######0")
                Else
                    ParaMeterValue = " "
                End If
            ' Spells out the gross as "Rupees <words> and Paise <words> Only.", or "Rupees <words>
            ' Only." when there is no fractional part. The integer and paise parts each go through
            ' RupeesInWords separately.
            Case "INWORDS(SALE->GROSS)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                ' Under Option Strict Off, the field text is converted to Double here. Text that
                ' is not numeric raises InvalidCastException instead of yielding 0, unlike the
                ' Val-based tokens.
                Amount = MyTempSale.Fields("gross").Value.ToString
                ' The fraction is rounded to two decimals as text, which absorbs binary error. For
                ' example, 10.1 - 10 is 0.0999…, which formats as "0.10" rather than a long
                ' fraction.
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                ' The text "0.00" compares equal to 0 after implicit conversion, so a whole amount
                ' such as 500 takes the Else branch and gets no paise clause.
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    ' Only the integer part is passed here. The code then reads pms.rps as the
                    ' words for that number, so pms.rps must not be read between the call and the
                    ' concatenation.
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    ' The two-decimal fraction is scaled to whole paise: "0.10" * 100 gives 10 and
                    ' "0.75" gives 75. Because the text was already rounded, the product is the
                    ' intended paise count.
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    ' In the whole-number case, Amount is passed unchanged. Since its fraction
                    ' formatted as "0.00", it is within half a paisa of an integer.
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            ' The same rupees-and-paise spelling is applied to the product-wise tax column instead
            ' of the gross.
            Case "INWORDS(SALE->PRODWISETAX)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                Amount = MyTempSale.Fields("prodwisetax").Value.ToString
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            Case "INWORDS(SALE->GROSS-SALE->ROUNDEDOFF)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                ' Subtracts the round-off from the gross before spelling. For example, gross
                ' 1000.40 and round-off 0.40 gives 1000, which takes the whole-number branch and
                ' reads "Rupees <words> Only.".
                Amount = rssale.Fields("gross").Value.ToString - rssale.Fields("ROUNDEDOFF").Value.ToString
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            Case "INWORDS(SALE->GROSS-SALE->ADJUSTMENT)"
                Dim TWord As Object

                ' This variant has no paise split and places "Rupees" after the words. For
                ' example, gross 1000 minus adjustment 100 spells 900 followed by " Rupees Only.".
                ' Both fields are converted from text implicitly, so they must be numeric.
                RupeesInWords(rssale.Fields("gross").Value.ToString - rssale.Fields("adjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "INWORDS(SALE->GROSS-SALE->PADJUSTMENT)"
                Dim TWord As Object

                ' Same layout as the adjustment variant, subtracting padjustment from the gross
                ' instead.
                RupeesInWords(rssale.Fields("gross").Value.ToString - rssale.Fields("padjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "SALE->SALESPERSON"
                ' The salesperson is stored on the sale as a party code. Val makes it a bare
                ' number for the query, and the name comes from the party table.
                rsNO.Open("select pname from party where pcode=" & Val(rssale.Fields("salespersonno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                ' With a static cursor, RecordCount gives the real row count. An unknown code
                ' therefore yields a single space, so the layout slot is still filled.
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("pname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->SALESPERSONNO"
                ' Runs the same party lookup as the salesperson token and returns the name, not
                ' the code.
                rsNO.Open("select pname from party where pcode=" & Val(rssale.Fields("salespersonno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("pname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->SALERPLTOTAL"
                ' The rate and MRP totals are delegated to separate helpers, each given the same
                ' sale recordset. Their return values are passed back as is, without extra
                ' formatting.
                ParaMeterValue = SaleRplTotal(MyTempSale)
            Case "SALE->SALERPLTOTALMRP"
                ParaMeterValue = SaleRplTotalMrp(MyTempSale)
            Case "SALE->SALEMRPTOTAL"
                ParaMeterValue = SaleMrpTotal(MyTempSale)
            Case "SALE->SALEMRPTOTALFREE"
                ParaMeterValue = SaleMrpTotalFree(MyTempSale)
            Case "SALE->SALEMRPTOTALWITHFREE"
                ParaMeterValue = SaleMrpTotalWithFree(MyTempSale)
            Case "SALE->SALEPRINTMRPTOTAL"
                ParaMeterValue = SalePrintMrpTotal(MyTempSale)
            Case "SALE->SALEPRINTMRPTOTALFREE"
                ParaMeterValue = SalePrintMrpTotalFree(MyTempSale)
            Case "SALE->SALEPRINTMRPTOTALWITHFREE"
                ParaMeterValue = SalePrintMrpTotalWithFree(MyTempSale)
            Case "SALE->MSR"
                ' The MSR is looked up through the msrno of the current party row in pms.Mytable3,
                ' not through a column of the sale. A missing MSR yields a single space.
                rsNO.Open("select msrname from msr where msrno=" & Val(pms.Mytable3.Fields("msrno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("msrname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->PARTYDISTRICT"
                ' The district name is resolved from the party's district number in pms.Mytable3.
                ' A missing district yields a single space.
                rsNO.Open("select districtname from district where districtno=" & Val(pms.Mytable3.Fields("partydistrict").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("districtname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->PARTYNAME"
                ' Party tokens read whatever row pms.Mytable3 is positioned on. The caller must
                ' have moved it to the document's party before asking for these values, because
                ' nothing here checks that it matches the sale's pcode.
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pname").Value.ToString))
            Case "SALE->PARTYADDRESS1"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address1").Value.ToString))
            Case "SALE->PARTYADDRESS2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address2").Value.ToString))
            Case "SALE->PARTYADDRESS3"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address3").Value.ToString))
            Case "SALE->PARTYCITY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("city").Value.ToString))
            Case "SALE->PARTYPINCODE"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pincode").Value.ToString))
            Case "SALE->PARTYPHONE1"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("phone1").Value.ToString))
            Case "SALE->PARTYDLNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO").Value.ToString))
            Case "SALE->PARTYDLNO2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO2").Value.ToString))
            Case "SALE->PARTYCSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("CSTNO").Value.ToString))
            Case "SALE->PARTYBSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("BSTNO").Value.ToString))
            Case "SALE->PARTYTRANSPORT"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("transport").Value.ToString))
            Case "SALE->PARTYBANK"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("bname").Value.ToString))
            Case "SALE->PARTYCONTACTPERSON"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("contactperson").Value.ToString))
            Case "SALE->PARTYREFBY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("prefby").Value.ToString))
            Case "SALE->PARTYSTATE"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("state").Value.ToString))
            Case "SALE->PARTYDESTINATION"
                ' The destination comes from the partydetail row for the current party's pcode.
                ' When no such row exists, nothing is assigned and the function returns Nothing
                ' rather than a blank.
                mytemp1.Open("select partydetail.destination from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("destination").Value.ToString))
                End If
            Case "SALE->PARTYBANKADD1"

                ' The bank and correspondence address tokens below each query a single partydetail
                ' column for the current party. They share the rule that a missing partydetail row
                ' returns Nothing.
                mytemp1.Open("select partydetail.BANKADD1 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKADD1").Value.ToString))
                End If
            Case "SALE->PARTYBANKADD2"

                mytemp1.Open("select partydetail.BANKADD2 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKADD2").Value.ToString))
                End If
            Case "SALE->PARTYBANKCITY"

                mytemp1.Open("select partydetail.BANKCITY from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKCITY").Value.ToString))
                End If
            Case "SALE->PARTYBANKPINCODE"

                mytemp1.Open("select partydetail.BANKPINCODE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKPINCODE").Value.ToString))
                End If
            Case "SALE->PARTYCADD1"

                mytemp1.Open("select partydetail.CADD1 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CADD1").Value.ToString))
                End If
            Case "SALE->PARTYCADD2"

                mytemp1.Open("select partydetail.CADD2 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CADD2").Value.ToString))
                End If
            Case "SALE->PARTYCCITY"

                mytemp1.Open("select partydetail.CCITY from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CCITY").Value.ToString))
                End If
            Case "SALE->PARTYCPINCODE"

                mytemp1.Open("select partydetail.CPINCODE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CPINCODE").Value.ToString))
                End If
            Case "SALE->PARTYPARTYRANGE"

                ' The range, ECC, division and commissionerate tokens follow the same partydetail
                ' lookup by party code.
                mytemp1.Open("select partydetail.PARTYRANGE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("PARTYRANGE").Value.ToString))
                End If
            Case "SALE->PARTYECC"

                mytemp1.Open("select partydetail.ECC from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("ECC").Value.ToString))
                End If
            Case "SALE->PARTYDIVISION"

                mytemp1.Open("select partydetail.DIVISION from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("DIVISION").Value.ToString))
                End If
            Case "SALE->PARTYCOMMISSIONERATE"

                mytemp1.Open("select partydetail.COMMISSIONERATE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("COMMISSIONERATE").Value.ToString))
                End If
            Case "SALE->DISCOUNTRS"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' The invoice number is taken through rstout, which is the same recordset as the
                ' sale row, so this still targets the current sale. The sum covers the discountrs
                ' column of all its detail lines and is formatted to two decimals.
                mytemp1.Open("select sum(discountrs) as m2 from saledetail where invno='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = Format(Val(mytemp1.Fields("m2").Value.ToString), "#######0.00")
                Else
                    ParaMeterValue = Format(0, "####0.00")
                End If
            Case "SALE->DISCOUNTAMT"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' This total subtracts both the rupee discount and disfornet from each line's
                ' discount. For example, discount 50, discountrs 10 and disfornet 5 adds 35. The
                ' transfer-out version subtracts only discountrs.
                mytemp1.Open("select sum(discount-discountrs-disfornet) as m2 from saledetail where invno='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = Format(Val(mytemp1.Fields("m2").Value.ToString), "#######0.00")
                Else
                    ParaMeterValue = Format(0, "####0.00")
                End If
            Case "SALE->DISFORNET"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' Sums only the disfornet part of each line's discount, so this value, the
                ' DISCOUNTRS total and the DISCOUNTAMT total add up to the summed line discount.
                mytemp1.Open("select sum(disfornet) as m2 from saledetail where invno='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = Format(Val(mytemp1.Fields("m2").Value.ToString), "#######0.00")
                Else
                    ParaMeterValue = Format(0, "####0.00")
                End If
            Case "SALE->PARTYPRINTNAME"
                ' The print name wins when it has any non-space text. Otherwise the party name is
                ' used, so a print name of "   " falls back to the name.
                If Len(LTrim(RTrim(pms.Mytable3.Fields("printname").Value.ToString))) > 0 Then
                    ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("printname").Value.ToString))
                Else
                    ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pname").Value.ToString))
                End If
            Case "SALE->PARTYCURRENTBAL"
                Dim mypcode As Integer
                Dim mdate As Date
                Dim mrcc As Object
                Dim myobal As Object
                ' The party code text is converted implicitly to Integer, so a non-numeric or very
                ' large code raises an exception here.
                mypcode = pms.Mytable3.Fields("pcode").Value.ToString
                ' Passes tomorrow's date and 1 for the two following arguments to ReturnBalance.
                ' The balance it returns is handed back unformatted.
                mdate = Now.AddDays(1)
                mrcc = 1
                myobal = 1
                ParaMeterValue = Module2.ReturnBalance(mypcode, mdate, mrcc, myobal, Nothing, Nothing)
            Case "SALE->PARTYOLDBAL"
                Dim rwcnt2 As Object
                Dim mypcode As Integer
                Dim mdate As Date
                Dim mdate1 As Object
                Dim myobal As Object
                rwcnt2 = 0
                mypcode = pms.Mytable3.Fields("pcode").Value.ToString
                mdate = Now.AddDays(1)
                mdate1 = 1
                myobal = 1
                ' The old balance starts from the same ReturnBalance call used for the current
                ' balance.
                rwcnt2 = Module2.ReturnBalance(mypcode, mdate, mdate1, myobal, Nothing, Nothing)
                ' Removes this invoice's gross so the printout shows what was owed before it. For
                ' example, a balance of 1200 minus gross 800 leaves 400.
                rwcnt2 = rwcnt2 - MyTempSale.Fields("gross").Value.ToString

                ' A negative result prints as its magnitude with " Cr." and anything else with "
                ' Dr.". For example, -300 gives "300.00 Cr.", 400 gives "400.00 Dr.", and exactly
                ' 0 gives "0.00 Dr.".
                If rwcnt2 < 0 Then
                    ParaMeterValue = Format(rwcnt2 * (-1), "######0.00") & " Cr."
                Else
                    ParaMeterValue = Format(rwcnt2, "#######0.00") & " Dr."
                End If
            Case "SALE->TOTALCASES"
                ' Case totals are computed by SaleTotalCases over a fresh connection string. The
                ' "SALE" tag selects sale data, while the transfer-out branch passes "TOUT".
                ParaMeterValue = SaleTotalCases("SALE", common.Constr, rssale.Fields("invno").Value.ToString)
            Case "SALE->MARGINTOTSTYLE1"
                Dim mydis As Object
                mydis = 0
                ' Style 1 margin sums MRP minus rate across the invoice's detail lines. For
                ' example, lines with MRP 100/rate 80 and MRP 50/rate 45 give 25.
                rsNO.Open("select sum(mrp-rate) as style1 from saledetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                ' An aggregate query with no GROUP BY returns exactly one row. So this check
                ' passes whenever the query runs, and mydis takes the text of the sum, which is
                ' empty when no lines match.
                If rsNO.RecordCount > 0 Then
                    mydis = rsNO.Fields("style1").Value.ToString
                End If
                ParaMeterValue = Format((mydis), "########0.00")
            Case "SALE->MARGINTOTSTYLE2"
                Dim mydis As Object
                mydis = 0
                ' Style 2 uses the net rate instead of the rate, so line-level discounts already
                ' taken off the net rate widen the margin.
                rsNO.Open("select sum(mrp-NetRate) as style2 from saledetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    mydis = rsNO.Fields("style2").Value.ToString
                End If
                ParaMeterValue = Format((mydis), "########0.00")
            Case "SALE->MARGINTOTSTYLE3"
                Dim mydis As Object
                mydis = 0
                ' Style 3 measures selling rate over purchase cost by joining each line to its
                ' stock row on product and batch. If a product-batch has several stock rows, each
                ' of them adds a term to the sum.
                rsNO.Open("SELECT sum(saledetail.rate-stock.purchaserate) as style3 FROM saledetail INNER JOIN stock ON (saledetail.pno1 = stock.pno1) AND (saledetail.batchno = stock.batchno) where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    mydis = rsNO.Fields("style3").Value.ToString
                End If
                ParaMeterValue = Format(mydis, "########0.00")
            Case "SALE->MARGINTOTSTYLE4"
                Dim mydis As Object
                mydis = 0
                ' Style 4 repeats the stock join but subtracts the stock net rate. It reuses the
                ' style3 column alias, which the next line reads.
                rsNO.Open("SELECT sum(saledetail.rate-stock.netrate) as style3 FROM saledetail INNER JOIN stock ON (saledetail.pno1 = stock.pno1) AND (saledetail.batchno = stock.batchno) where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    mydis = rsNO.Fields("style3").Value.ToString
                End If
                ParaMeterValue = Format(mydis, "########0.00")
            Case "SALE->CURRENCYRECEIVE"
                ' Currency details are kept per invoice in RsCollectionDetail, restricted to rows
                ' tagged SALE. The first matching row is used.
                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    If rsNO.Fields("Detail").Value.ToString <> "" Then
                        ' The stored detail is nine counts separated by single spaces, in the
                        ' order 1000, 500, 100, 50, 20, 10, 5, 2, 1. For example, "2 1 0 0 0 0 0 0
                        ' 3" gives "1000->2 , 500->1 , … , 1->3". Fewer than nine parts raises
                        ' IndexOutOfRangeException, and a double space shifts the counts.
                        qty = Split(rsNO.Fields("Detail").Value.ToString, " ")
                        str1 = "1000->" & qty(0) & " , "
                        str1 = str1 & "500->" & qty(1) & " , "
                        str1 = str1 & "100->" & qty(2) & " , "
                        str1 = str1 & "50->" & qty(3) & " , "
                        str1 = str1 & "20->" & qty(4) & " , "
                        str1 = str1 & "10->" & qty(5) & " , "
                        str1 = str1 & "5->" & qty(6) & " , "
                        str1 = str1 & "2->" & qty(7) & " , "
                        ' The last denomination is appended without a trailing separator, so the
                        ' text ends cleanly after the rupee count.
                        str1 = str1 & "1->" & qty(8)
                    End If
                    ' str1 is still String.Empty when the detail text was blank, so a collection
                    ' row with no breakdown prints nothing.
                    ParaMeterValue = (str1)
                Else
                    ParaMeterValue = ""
                End If
            Case "SALE->CURRENCYREFUND"
                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    If rsNO.Fields("DetailRefund").Value.ToString <> "" Then
                        ' Refund denominations use the same nine-slot order and separator rules,
                        ' read from DetailRefund instead of Detail.
                        qty = Split(rsNO.Fields("DetailRefund").Value.ToString, " ")
                        str1 = "1000->" & qty(0) & " , "
                        str1 = str1 & "500->" & qty(1) & " , "
                        str1 = str1 & "100->" & qty(2) & " , "
                        str1 = str1 & "50->" & qty(3) & " , "
                        str1 = str1 & "20->" & qty(4) & " , "
                        str1 = str1 & "10->" & qty(5) & " , "
                        str1 = str1 & "5->" & qty(6) & " , "
                        str1 = str1 & "2->" & qty(7) & " , "
                        str1 = str1 & "1->" & qty(8)
                    End If
                    ParaMeterValue = str1
                Else
                    ParaMeterValue = ""
                End If
            Case "SALE->CURRENCYRECEIVETOT"

                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ' The received, refunded and collected totals are the amtreceived, amtrefund
                    ' and CAmount columns of the same collection row. A missing collection row
                    ' returns an empty string.
                    ParaMeterValue = Format(rsNO.Fields("amtreceived").Value.ToString, "########0.00")
                Else
                    ParaMeterValue = ""
                End If
            Case "SALE->CURRENCYREFUNDTOT"
                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = Format(rsNO.Fields("amtrefund").Value.ToString, "########0.00")
                Else
                    ParaMeterValue = ""
                End If

            Case "SALE->CURRENCYCOLLECTED"

                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = Format(rsNO.Fields("CAmount").Value.ToString, "########0.00")
                Else
                    ParaMeterValue = ""
                End If

            Case "SALE->CURRENCYPMOD"
                rsNO.Open("select * from RsCollectionDetail where invno='" & MyTempSale.Fields("invno").Value.ToString.Replace("'", "''") + "' AND Invtype='SALE'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ' Any transaction detail that begins with CASH is shortened to "CASH". For
                    ' example, "CASH 500" prints "CASH", while "CHEQUE 1234" prints in full.
                    If Mid(rsNO.Fields("transdetail").Value.ToString, 1, 4) = "CASH" Then
                        ParaMeterValue = "CASH"
                    Else
                        ParaMeterValue = (rsNO.Fields("transdetail").Value.ToString)
                    End If
                Else
                    ParaMeterValue = ""
                End If
            Case "SALE->PARTYDLVALIDUPTO1"
                ' Licence validity dates for the party are passed to Format with a
                ' day/month/two-digit-year pattern.
                If Not (IsDBNull(pms.Mytable3.Fields("Validupto1").Value.ToString)) Then
                    ParaMeterValue = Format(pms.Mytable3.Fields("Validupto1").Value.ToString, "dd/MM/yy")
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->PARTYDLVALIDUPTO2"
                If Not (IsDBNull(pms.Mytable3.Fields("Validupto2").Value.ToString)) Then
                    ParaMeterValue = Format(pms.Mytable3.Fields("Validupto2").Value.ToString, "dd/MM/yy")
                Else
                    ParaMeterValue = " "
                End If
            Case "SALE->PARTYFOODLICNO"
                ' The food licence number is returned exactly as stored, with no trimming, unlike
                ' the other party fields.
                ParaMeterValue = (pms.Mytable3.Fields("FoodLicenceNo").Value.ToString)
            Case "SALE->SALEPARTYNAME"
                ' A saledefpcode setting of 0 means no default party is configured, and the party
                ' name is used. Otherwise the sale's pcode is compared with the setting. For
                ' example, with setting 5 and sale pcode 5, the sale's address1 text is printed as
                ' the name, and any other party prints its own name.
                If KbModCommonForAll.GetParameterDataTable("saledefpcode", False, 0) = 0 Then
                    ParaMeterValue = (pms.Mytable3.Fields("pname").Value.ToString)
                Else
                    If KbModCommonForAll.GetParameterDataTable("saledefpcode", False, 0) = rssale.Fields("pcode").Value.ToString Then
                        ParaMeterValue = LTrim(RTrim(rssale.Fields("address1").Value.ToString))
                    Else
                        ParaMeterValue = (pms.Mytable3.Fields("pname").Value.ToString)
                    End If
                End If
            Case "SALE->SALEPARTYADDRESS"
                ' The address follows the same rule: the default party takes the address2 text
                ' stored on the sale, and every other party takes address1 from the party row.
                If KbModCommonForAll.GetParameterDataTable("saledefpcode", False, 0) = 0 Then
                    ParaMeterValue = (pms.Mytable3.Fields("address1").Value.ToString)
                Else
                    If KbModCommonForAll.GetParameterDataTable("saledefpcode", False, 0) = rssale.Fields("pcode").Value.ToString Then
                        ParaMeterValue = LTrim(RTrim(rssale.Fields("address2").Value.ToString))
                    Else
                        ParaMeterValue = (pms.Mytable3.Fields("address1").Value.ToString)
                    End If
                End If
            Case "TRANSFEROUT->INVNO"
                ' The TRANSFEROUT tokens mirror the SALE tokens but read through rstout. Their
                ' quantity and discount totals query transferoutdetail instead of saledetail.
                ParaMeterValue = LTrim(RTrim(rstout.Fields("invno").Value.ToString))
            Case "TRANSFEROUT->INVDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("invdate").Value.ToString))
            Case "TRANSFEROUT->LRNO"
                ParaMeterValue = RTrim(rstout.Fields("lrno").Value.ToString)
            Case "TRANSFEROUT->ORDERDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("orderdate").Value.ToString))
            Case "TRANSFEROUT->TRANSPORT"
                ParaMeterValue = RTrim(rstout.Fields("transport").Value.ToString)
            Case "TRANSFEROUT->NOFCASES"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("nofcases").Value.ToString)))
            Case "TRANSFEROUT->CHALLANNO"
                ParaMeterValue = RTrim(rstout.Fields("challanno").Value.ToString)
            Case "TRANSFEROUT->CHALLANDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("challandate").Value.ToString))
            Case "TRANSFEROUT->AMOUNT"
                ParaMeterValue = Format(Val(rstout.Fields("amount").Value.ToString), "########0.00")
            Case "TRANSFEROUT->SALETAX"
                ParaMeterValue = Format(Val(rstout.Fields("saletax").Value.ToString), "########0.00")
            Case "TRANSFEROUT->SALETAXPER"
                ParaMeterValue = Format(Val(rstout.Fields("saletaxper").Value.ToString), "#######0.00")
            Case "TRANSFEROUT->TOT"
                ParaMeterValue = Format(Val(rstout.Fields("tot").Value.ToString), "########0.00")
            Case "TRANSFEROUT->TOTPER"
                ParaMeterValue = Format(Val(rstout.Fields("totper").Value.ToString), "########0.00")
            Case "TRANSFEROUT->GROSS"
                ParaMeterValue = Format(Val(rstout.Fields("gross").Value.ToString), "########0.00")
            Case "TRANSFEROUT->CASHDISCOUNT"
                ParaMeterValue = Format(Val(rstout.Fields("cashdiscount").Value.ToString), "########0.00")
            Case "TRANSFEROUT->CASHDISCOUNTPER"
                ParaMeterValue = Format(Val(rstout.Fields("cashdiscountper").Value.ToString), "#########0.00")
            Case "TRANSFEROUT->NOITEM"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("noitem").Value.ToString)))
            Case "TRANSFEROUT->PAID"
                ParaMeterValue = Format(Val(rstout.Fields("paid").Value.ToString), "########0.00")
            Case "TRANSFEROUT->TOTAL"
                ParaMeterValue = Format(Val(rstout.Fields("total").Value.ToString), "########0.00")
            Case "TRANSFEROUT->TAXES"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("taxes").Value.ToString)))
            Case "TRANSFEROUT->EXTRATOT"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("extratot").Value.ToString)))
            Case "TRANSFEROUT->EXTRATOTPER"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("extratotper").Value.ToString)))
            Case "TRANSFEROUT->LRDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("lrdate").Value.ToString))
            Case "TRANSFEROUT->FRIEGHT"
                ParaMeterValue = Format(Val(rstout.Fields("frieght").Value.ToString), "########0.00")
            Case "TRANSFEROUT->REMARKS"
                ParaMeterValue = RTrim(rstout.Fields("remarks").Value.ToString)
            Case "TRANSFEROUT->REMARKS2"
                ParaMeterValue = RTrim(rstout.Fields("remarks2").Value.ToString)
            Case "TRANSFEROUT->TAXNO"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("taxno").Value.ToString)))
            Case "TRANSFEROUT->TOTALTAX"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("totaltax").Value.ToString)))
            Case "TRANSFEROUT->DUEDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("duedate").Value.ToString))
            Case "TRANSFEROUT->OVERDUEDATE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("duedate").Value.ToString + 1))
            Case "TRANSFEROUT->BANK"
                ParaMeterValue = RTrim(rstout.Fields("bank").Value.ToString)
            Case "TRANSFEROUT->PRODWISETAX"
                ParaMeterValue = Format(Val(rstout.Fields("prodwisetax").Value.ToString), "########0.00")
            Case "TRANSFEROUT->PRODWISEDISCOUNT"
                ParaMeterValue = Format(Val(rstout.Fields("prodwisediscount").Value.ToString), "########0.00")
            Case "TRANSFEROUT->ADDRESS1"
                ParaMeterValue = RTrim(rstout.Fields("address1").Value.ToString)
            Case "TRANSFEROUT->ADDRESS2"
                ParaMeterValue = RTrim(rstout.Fields("address2").Value.ToString)
            Case "TRANSFEROUT->RDPERMIT"
                ParaMeterValue = RTrim(rstout.Fields("rdpermit").Value.ToString)
            Case "TRANSFEROUT->ORDERNO"
                ParaMeterValue = RTrim(rstout.Fields("orderno").Value.ToString)
            Case "TRANSFEROUT->SORDERBY"
                ParaMeterValue = RTrim(rstout.Fields("sorderby").Value.ToString)
            Case "TRANSFEROUT->ROUNDEDOFF"
                ' Unlike the sale versions, these transfer-out amounts pass the field text to
                ' Format without Val first.
                ParaMeterValue = Format(rstout.Fields("roundedoff").Value.ToString, "##0.00")
            Case "TRANSFEROUT->PRIVATEMARK"
                ParaMeterValue = RTrim(rstout.Fields("privatemark").Value.ToString)
            Case "TRANSFEROUT->NUMBERD"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("numberd").Value.ToString)))
            Case "TRANSFEROUT->CASHDISCOUNTON"
                ParaMeterValue = Format(rstout.Fields("cashdiscounton").Value.ToString, "#########0.00")
            Case "TRANSFEROUT->CAMOUNT"
                ' Transfer-out CAMOUNT and CPRODTAX are Val numbers without forced decimals,
                ' unlike their sale counterparts.
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("camount").Value.ToString)))
            Case "TRANSFEROUT->CPRODTAX"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("cprodtax").Value.ToString)))
            Case "TRANSFEROUT->CPRODDISCOUNT"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("cproddiscount").Value.ToString)))
            Case "TRANSFEROUT->CROUNDEDOFF"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("croundedoff").Value.ToString)))
            Case "TRANSFEROUT->CGROSS"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("cgross").Value.ToString)))
            Case "TRANSFEROUT->CNOOFITEM"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("cnoofitem").Value.ToString)))
            Case "TRANSFEROUT->MASTERDIS"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("masterdis").Value.ToString)))
            Case "TRANSFEROUT->MASTERTAX"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("mastertax").Value.ToString))
            Case "TRANSFEROUT->TYPE"
                ParaMeterValue = LTrim(RTrim(rstout.Fields("type").Value.ToString))
            Case "TRANSFEROUT->PACKNO"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("packno").Value.ToString)))
            Case "TRANSFEROUT->INVOICETYPE"
                ' The transfer-out invoice type uses the same 1 = CASH and 2 = CREDIT mapping.
                ' Other values leave the result as Nothing.
                If rstout.Fields("invoicetype").Value.ToString = 1 Then
                    ParaMeterValue = " CASH"
                ElseIf rstout.Fields("invoicetype").Value.ToString = 2 Then
                    ParaMeterValue = " CREDIT"
                End If
            Case "TRANSFEROUT->ADJUSTMENT"
                ParaMeterValue = Format(rstout.Fields("adjustment").Value.ToString, "#########0.00")
            Case "TRANSFEROUT->PADJUSTMENT"
                ParaMeterValue = Format(rstout.Fields("padjustment").Value.ToString, "#########0.00")
            Case "TRANSFEROUT->OTHERADJ"
                ParaMeterValue = Format(rstout.Fields("OTHERADJ").Value.ToString, "#########0.00")
            Case "TRANSFEROUT->PRINTCOPY"
                ParaMeterValue = LTrim(RTrim(Val(rstout.Fields("PRINTCOPY").Value.ToString)))
            Case "TRANSFEROUT->COPYCOUNT"
                ' The copy count is resolved through pcopymaster exactly as for sales, keyed by
                ' the transfer's own printcopy code.
                rsNO.Open("select printcopy as qqt from pcopymaster where pcopyno = " & LTrim(Val(rstout.Fields("printcopy").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                mybatno = rsNO.Fields("qqt").Value.ToString
                If Not IsDBNull(mybatno) Then
                    ParaMeterValue = mybatno
                Else
                    ParaMeterValue = rstout.Fields("printcopy").Value.ToString
                End If
            Case "TRANSFEROUT->QTY"
                ' Transfer-out quantities sum transferoutdetail lines for this transfer number,
                ' doubling any single quote in the key.
                rsNO.Open("select sum(quantity) as qqt from transferoutdetail where invno = '" & rstout.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "TRANSFEROUT->FREEQTY"
                rsNO.Open("select sum(freequantity+repqty) as qqt from transferoutdetail where invno = '" & rstout.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "TRANSFEROUT->TOTALQTY"
                rsNO.Open("select sum(quantity+freequantity+repqty) as qqt from transferoutdetail where invno = '" & rstout.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "INWORDS(TRANSFEROUT->GROSS)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                ' Spells the transfer gross with the same rupees-and-paise rules as the sale
                ' gross. For example, 250.50 spells 250 and then 50 paise.
                Amount = rstout.Fields("gross").Value.ToString
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            Case "INWORDS(TRANSFEROUT->GROSS-TRANSFEROUT->ROUNDEDOFF)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                ' Subtracts the round-off before spelling. For example, 999.60 minus -0.40 gives
                ' 1000, which takes the whole-number branch.
                Amount = rstout.Fields("gross").Value.ToString - rstout.Fields("ROUNDEDOFF").Value.ToString
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            Case "INWORDS(TRANSFEROUT->GROSS-TRANSFEROUT->ADJUSTMENT)"
                Dim TWord As Object

                ' As with sales, the adjustment variants skip the paise split and end with "
                ' Rupees Only.".
                RupeesInWords(rstout.Fields("gross").Value.ToString - rstout.Fields("adjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "INWORDS(TRANSFEROUT->GROSS-TRANSFEROUT->PADJUSTMENT)"
                Dim TWord As Object

                RupeesInWords(rstout.Fields("gross").Value.ToString - rstout.Fields("padjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "TRANSFEROUT->SALESPERSON"
                ' The transfer salesperson is resolved through the party table from the numeric
                ' salespersonno, returning a single space when the code is unknown.
                rsNO.Open("select pname from party where pcode=" & Val(rstout.Fields("salespersonno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("pname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "TRANSFEROUT->MSR"
                ' MSR and district for transfers come from the current party row, not from the
                ' transfer record.
                rsNO.Open("select msrname from msr where msrno=" & Val(pms.Mytable3.Fields("msrno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("msrname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "TRANSFEROUT->PARTYDISTRICT"
                rsNO.Open("select districtname from district where districtno=" & Val(pms.Mytable3.Fields("partydistrict").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("districtname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "TRANSFEROUT->PARTYNAME"
                ' Transfer party fields come from pms.Mytable3, which the caller must position on
                ' the receiving party.
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pname").Value.ToString))
            Case "TRANSFEROUT->PARTYADDRESS1"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address1").Value.ToString))
            Case "TRANSFEROUT->PARTYADDRESS2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address2").Value.ToString))
            Case "TRANSFEROUT->PARTYADDRESS3"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address3").Value.ToString))
            Case "TRANSFEROUT->PARTYCITY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("city").Value.ToString))
            Case "TRANSFEROUT->PARTYPINCODE"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pincode").Value.ToString))
            Case "TRANSFEROUT->PARTYPHONE1"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("phone1").Value.ToString))
            Case "TRANSFEROUT->PARTYDLNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO").Value.ToString))
            Case "TRANSFEROUT->PARTYDLNO2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO2").Value.ToString))
            Case "TRANSFEROUT->PARTYCSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("CSTNO").Value.ToString))
            Case "TRANSFEROUT->PARTYBSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("BSTNO").Value.ToString))
            Case "TRANSFEROUT->PARTYTRANSPORT"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("transport").Value.ToString))
            Case "TRANSFEROUT->PARTYBANK"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("bname").Value.ToString))
            Case "TRANSFEROUT->PARTYCONTACTPERSON"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("contactperson").Value.ToString))
            Case "TRANSFEROUT->PARTYREFBY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("prefby").Value.ToString))
            Case "TRANSFEROUT->PARTYSTATE"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("STATE").Value.ToString))
            Case "TRANSFEROUT->DISCOUNTRS"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' Sums the rupee discount over all transferoutdetail lines of this transfer.
                mytemp1.Open("select sum(discountrs) as m2 from transferoutdetail where invno='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = Format(Val(mytemp1.Fields("m2").Value.ToString), "#######0.00")
                Else
                    ParaMeterValue = Format(0, "####0.00")
                End If
            Case "TRANSFEROUT->DISCOUNTAMT"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' For transfers, the discount amount is discount minus discountrs only, with no
                ' disfornet term. For example, 50 and 10 give 40.
                mytemp1.Open("select sum(discount-discountrs) as m2 from transferoutdetail where invno='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = Format(Val(mytemp1.Fields("m2").Value.ToString), "#######0.00")
                Else
                    ParaMeterValue = Format(0, "#####0.00")
                End If
            Case "TRANSFEROUT->GROSSWITHSALE"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' Finds the sale linked to this transfer by matching pack.con_InvTout to the
                ' transfer number, then following pack.con_inv to the sale.
                mytemp1.Open("select sale.gross as m2 from sale left join pack on sale.invno = pack.con_inv where pack.con_InvTout ='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ' Adds the linked sale's gross to the transfer's gross. For example, 1000 +
                    ' 250 gives "1250.00".
                    ParaMeterValue = Format(mytemp1.Fields("m2").Value + rstout.Fields("gross").Value, "#######0.00")
                Else
                    ParaMeterValue = Format(rstout.Fields("gross").Value.ToString, "#####0.00")
                End If
            Case "TRANSFEROUT->SALEINVNO"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' Returns the linked sale's invoice number found through the same pack join.
                mytemp1.Open("select sale.invno as m2 from sale left join pack on sale.invno = pack.con_inv where pack.con_InvTout ='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = mytemp1.Fields("m2").Value.ToString
                Else
                    ParaMeterValue = ""
                End If
            Case "TRANSFEROUT->SALEINVDATE"
                Dim mystr As Object
                mystr = rstout.Fields("invno").Value.ToString
                ' Returns the linked sale's invoice date, found through the same pack join.
                mytemp1.Open("select sale.invdate as m2 from sale left join pack on sale.invno = pack.con_inv where pack.con_InvTout ='" & LTrim(mystr).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(mytemp1.Fields("m2").Value.ToString) Then
                    ParaMeterValue = mytemp1.Fields("m2").Value.ToString
                Else
                    ParaMeterValue = ""
                End If
            Case "TRANSFEROUT->PARTYPRINTNAME"
                ' The transfer print name has no fallback to the party name, so a blank print name
                ' prints blank.
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("printname").Value.ToString))
            Case "TRANSFEROUT->PARTYCURRENTBAL"
                Dim mypcode As Integer
                Dim mdate As Date
                Dim mrcc As Object
                Dim myobal As Object
                ' The current balance for transfers uses the same ReturnBalance call and arguments
                ' as the sale token.
                mypcode = pms.Mytable3.Fields("pcode").Value.ToString
                mdate = Now.AddDays(1)
                mrcc = 1
                myobal = 1
                ParaMeterValue = Module2.ReturnBalance(mypcode, mdate, mrcc, myobal, Nothing, Nothing)
            Case "TRANSFEROUT->TOTALCASES"
                ' The "TOUT" tag makes SaleTotalCases count cases for a transfer-out instead of a
                ' sale.
                ParaMeterValue = SaleTotalCases("TOUT", common.Constr, rstout.Fields("invno").Value.ToString)
            Case "TRANSFEROUT->TOUTMRPTOTAL"
                ' The MRP total is computed by RG_ToutMrpTotal from the trimmed transfer number
                ' and a fresh connection string.
                ParaMeterValue = RG_ToutMrpTotal(LTrim(RTrim(rstout.Fields("invno").Value.ToString)), common.Constr)

            Case "PACKINGSLIP->INVNO"
                ' The packing-slip number goes through Val, so it prints as a number: "00042"
                ' gives "42" and "A12" gives "0". The detail queries below use the raw invno text
                ' instead.
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("invno").Value.ToString)))
            Case "PACKINGSLIP->INVDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("invdate").Value.ToString))
            Case "PACKINGSLIP->LRNO"
                ParaMeterValue = RTrim(rspack.Fields("lrno").Value.ToString)
            Case "PACKINGSLIP->ORDERDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("orderdate").Value.ToString))
            Case "PACKINGSLIP->TRANSPORT"
                ParaMeterValue = RTrim(rspack.Fields("transport").Value.ToString)
            Case "PACKINGSLIP->NOFCASES"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("nofcases").Value.ToString)))
            Case "PACKINGSLIP->CHALLANNO"
                ParaMeterValue = RTrim(rspack.Fields("challanno").Value.ToString)
            Case "PACKINGSLIP->CHALLANDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("challandate").Value.ToString))
            Case "PACKINGSLIP->AMOUNT"
                ' The packing-slip amounts mirror the sale formatting, using Val and then two
                ' forced decimals.
                ParaMeterValue = Format(Val(rspack.Fields("amount").Value.ToString), "########0.00")
            Case "PACKINGSLIP->SALETAX"
                ParaMeterValue = Format(Val(rspack.Fields("saletax").Value.ToString), "########0.00")
            Case "PACKINGSLIP->SALETAXPER"
                ParaMeterValue = Format(Val(rspack.Fields("saletaxper").Value.ToString), "#######0.00")
            Case "PACKINGSLIP->TOT"
                ParaMeterValue = Format(Val(rspack.Fields("tot").Value.ToString), "########0.00")
            Case "PACKINGSLIP->TOTPER"
                ParaMeterValue = Format(Val(rspack.Fields("totper").Value.ToString), "########0.00")
            Case "PACKINGSLIP->GROSS"
                ParaMeterValue = Format(Val(rspack.Fields("gross").Value.ToString), "########0.00")
            Case "PACKINGSLIP->CASHDISCOUNT"
                ParaMeterValue = Format(Val(rspack.Fields("cashdiscount").Value.ToString), "########0.00")
            Case "PACKINGSLIP->CASHDISCOUNTPER"
                ParaMeterValue = Format(Val(rspack.Fields("cashdiscountper").Value.ToString), "#########0.00")
            Case "PACKINGSLIP->NOITEM"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("noitem").Value.ToString)))
            Case "PACKINGSLIP->PAID"
                ParaMeterValue = Format(Val(rspack.Fields("paid").Value.ToString), "########0.00")
            Case "PACKINGSLIP->TOTAL"
                ParaMeterValue = Format(Val(rspack.Fields("total").Value.ToString), "########0.00")
            Case "PACKINGSLIP->TAXES"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("taxes").Value.ToString)))
            Case "PACKINGSLIP->EXTRATOT"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("extratot").Value.ToString)))
            Case "PACKINGSLIP->EXTRATOTPER"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("extratotper").Value.ToString)))
            Case "PACKINGSLIP->LRDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("lrdate").Value.ToString))
            Case "PACKINGSLIP->FRIEGHT"
                ParaMeterValue = Format(Val(rspack.Fields("frieght").Value.ToString), "########0.00")
            Case "PACKINGSLIP->REMARKS"
                ParaMeterValue = RTrim(rspack.Fields("remarks").Value.ToString)
            Case "PACKINGSLIP->TAXNO"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("taxno").Value.ToString)))
            Case "PACKINGSLIP->TOTALTAX"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("totaltax").Value.ToString)))
            Case "PACKINGSLIP->DUEDATE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("duedate").Value.ToString))
            Case "PACKINGSLIP->BANK"
                ParaMeterValue = RTrim(rspack.Fields("bank").Value.ToString)
            Case "PACKINGSLIP->PRODWISETAX"
                ParaMeterValue = Format(Val(rspack.Fields("prodwisetax").Value.ToString), "########0.00")
            Case "PACKINGSLIP->PRODWISEDISCOUNT"
                ParaMeterValue = Format(Val(rspack.Fields("prodwisediscount").Value.ToString), "########0.00")
            Case "PACKINGSLIP->ADDRESS1"
                ParaMeterValue = RTrim(rspack.Fields("address1").Value.ToString)
            Case "PACKINGSLIP->ADDRESS2"
                ParaMeterValue = RTrim(rspack.Fields("address2").Value.ToString)
            Case "PACKINGSLIP->RDPERMIT"
                ParaMeterValue = RTrim(rspack.Fields("rdpermit").Value.ToString)
            Case "PACKINGSLIP->ORDERNO"
                ParaMeterValue = RTrim(rspack.Fields("orderno").Value.ToString)
            Case "PACKINGSLIP->SORDERBY"
                ParaMeterValue = RTrim(rspack.Fields("sorderby").Value.ToString)
            Case "PACKINGSLIP->ROUNDEDOFF"
                ParaMeterValue = Format(Val(rspack.Fields("roundedoff").Value.ToString), "##0.00")
            Case "PACKINGSLIP->PRIVATEMARK"
                ParaMeterValue = RTrim(rspack.Fields("privatemark").Value.ToString)
            Case "PACKINGSLIP->NUMBERD"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("numberd").Value.ToString)))
            Case "PACKINGSLIP->CASHDISCOUNTON"
                ' For packing slips, cash-discount-on is a plain Val number, not a two-decimal
                ' amount as in the sale version.
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cashdiscounton").Value.ToString)))
            Case "PACKINGSLIP->CAMOUNT"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("camount").Value.ToString)))
            Case "PACKINGSLIP->CPRODTAX"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cprodtax").Value.ToString)))
            Case "PACKINGSLIP->CPRODDISCOUNT"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cproddiscount").Value.ToString)))
            Case "PACKINGSLIP->CROUNDEDOFF"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("croundedoff").Value.ToString)))
            Case "PACKINGSLIP->CGROSS"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cgross").Value.ToString)))
            Case "PACKINGSLIP->CNOOFITEM"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("cnoofitem").Value.ToString)))
            Case "PACKINGSLIP->MASTERDIS"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("masterdis").Value.ToString)))
            Case "PACKINGSLIP->MASTERTAX"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("mastertax").Value.ToString))
            Case "PACKINGSLIP->TYPE"
                ParaMeterValue = LTrim(RTrim(rspack.Fields("type").Value.ToString))
            Case "PACKINGSLIP->PACKNO"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("packno").Value.ToString)))
            Case "PACKINGSLIP->QTY"
                ' Packing-slip quantities sum packdetail lines whose invno matches the slip's raw
                ' invno text.
                rsNO.Open("select sum(quantity) as qqt from packdetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "PACKINGSLIP->FREEQTY"
                ' On packing slips, free and replacement quantities are separate tokens. So
                ' FREEQTY here excludes repqty, unlike the sale and transfer FREEQTY.
                rsNO.Open("select sum(freequantity) as qqt from packdetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "PACKINGSLIP->REPQTY"
                ' Replacement quantity on its own, summed over the slip's packdetail lines.
                rsNO.Open("select sum(repqty) as qqt from packdetail where invno = '" & rspack.Fields("invno").Value().ToString.Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = " "
                End If
            Case "PACKINGSLIP->PRINTCOPY"
                ParaMeterValue = LTrim(RTrim(Val(rspack.Fields("PRINTCOPY").Value.ToString)))
            Case "PACKINGSLIP->COPYCOUNT"
                ' Resolves the copy count from pcopymaster using the slip's numeric printcopy
                ' code.
                rsNO.Open("select printcopy as qqt from pcopymaster where pcopyno = " & LTrim(Val(rspack.Fields("printcopy").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rsNO.Fields("qqt").Value.ToString) Then
                    ParaMeterValue = rsNO.Fields("qqt").Value().ToString
                Else
                    ParaMeterValue = rspack.Fields("printcopy").Value.ToString
                End If
            Case "INWORDS(PACKINGSLIP->GROSS)"
                Dim TInWords As Object
                Dim TPaiseWords As Object
                Dim TWord As Object

                Dim Amount As Double

                ' Spells the packing-slip gross with the same rupees-and-paise rules as the sale
                ' gross.
                Amount = rspack.Fields("gross").Value.ToString
                TPaiseWords = Format(Amount - Int(Amount), "########0.00")

                TWord = "Rupees "
                If TPaiseWords <> 0 Then
                    TInWords = Int(Amount)
                    RupeesInWords(TInWords, pms.rps)
                    TWord = TWord + pms.rps + " and Paise "
                    RupeesInWords(TPaiseWords * 100, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                Else
                    RupeesInWords(Amount, pms.rps)
                    TWord = TWord + pms.rps + " Only."
                End If
                ParaMeterValue = TWord
            Case "INWORDS(PACKINGSLIP->GROSS-PACKINGSLIP->ADJUSTMENT)"
                Dim TWord As Object

                ' Gross minus adjustment, spelled with " Rupees Only." and no paise clause.
                RupeesInWords(rspack.Fields("gross").Value.ToString - rspack.Fields("adjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "INWORDS(PACKINGSLIP->GROSS-PACKINGSLIP->PADJUSTMENT)"
                Dim TWord As Object

                RupeesInWords(rspack.Fields("gross").Value.ToString - rspack.Fields("padjustment").Value.ToString, pms.rps)
                TWord = pms.rps & " Rupees Only."
                ParaMeterValue = (TWord)
            Case "PACKINGSLIP->SALESPERSON"
                ' The packing slip stores the salesperson as text, so it is printed directly
                ' without a party lookup.
                ParaMeterValue = LTrim(RTrim(rspack.Fields("salesperson").Value.ToString))
            Case "PACKINGSLIP->MSR"
                ' MSR and district are resolved through the current party row, as for sales and
                ' transfers.
                rsNO.Open("select msrname from msr where msrno=" & Val(pms.Mytable3.Fields("msrno").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("msrname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "PACKINGSLIP->PARTYDISTRICT"
                rsNO.Open("select districtname from district where districtno=" & Val(pms.Mytable3.Fields("partydistrict").Value.ToString), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If rsNO.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(rsNO.Fields("districtname").Value.ToString))
                Else
                    ParaMeterValue = " "
                End If
            Case "PACKINGSLIP->PARTYNAME"
                ' Packing-slip party fields read pms.Mytable3, which the caller must position on
                ' the slip's party.
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("pname").Value.ToString))
            Case "PACKINGSLIP->PARTYADDRESS1"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address1").Value.ToString))
            Case "PACKINGSLIP->PARTYADDRESS2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address2").Value.ToString))
            Case "PACKINGSLIP->PARTYADDRESS3"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("address3").Value.ToString))
            Case "PACKINGSLIP->PARTYCITY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("city").Value.ToString))
            Case "PACKINGSLIP->PARTYDLNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO").Value.ToString))
            Case "PACKINGSLIP->PARTYDLNO2"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("DLNO2").Value.ToString))
            Case "PACKINGSLIP->PARTYCSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("CSTNO").Value.ToString))
            Case "PACKINGSLIP->PARTYBSTNO"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("BSTNO").Value.ToString))
            Case "PACKINGSLIP->PARTYTRANSPORT"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("transport").Value.ToString))
            Case "PACKINGSLIP->PARTYBANK"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("bname").Value.ToString))
            Case "PACKINGSLIP->PARTYCONTACTPERSON"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("contactperson").Value.ToString))
            Case "PACKINGSLIP->PARTYREFBY"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("prefby").Value.ToString))
            Case "PACKINGSLIP->PARTYSTATE"
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("STATE").Value.ToString))
            Case "PACKINGSLIP->PARTYPRINTNAME"
                ' As for transfers, the print name is returned even when blank, with no fallback
                ' to the party name.
                ParaMeterValue = LTrim(RTrim(pms.Mytable3.Fields("printname").Value.ToString))
            Case "PACKINGSLIP->PARTYDESTINATION"
                ' The partydetail tokens for packing slips use the same per-party lookups as the
                ' sale versions and return Nothing when the party has no detail row.
                mytemp1.Open("select partydetail.destination from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("destination").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYBANKADD1"
                mytemp1.Open("select partydetail.BANKADD1 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKADD1").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYBANKADD2"
                mytemp1.Open("select partydetail.BANKADD2 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKADD2").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYBANKCITY"
                mytemp1.Open("select partydetail.BANKCITY from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKCITY").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYBANKPINCODE"
                mytemp1.Open("select partydetail.BANKPINCODE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("BANKPINCODE").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYCADD1"
                mytemp1.Open("select partydetail.CADD1 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CADD1").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYCADD2"
                mytemp1.Open("select partydetail.CADD2 from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CADD2").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYCCITY"
                mytemp1.Open("select partydetail.CCITY from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CCITY").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYCPINCODE"
                mytemp1.Open("select partydetail.CPINCODE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("CPINCODE").Value.ToString))
                End If
            Case "PACKINGSLIP->PARTYPARTYRANGE"
                mytemp1.Open("select partydetail.PARTYRANGE from partydetail where pcode = " & LTrim(Val(pms.Mytable3.Fields("pcode").Value.ToString)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If mytemp1.RecordCount > 0 Then
                    ParaMeterValue = LTrim(RTrim(mytemp1.Fields("PARTYRANGE").Value.ToString))
                End If
            Case Else
                ' Any token not listed above is resolved by ParameterValueNext with the original,
                ' un-uppercased token, the width and the recordset. Its result is returned
                ' unchanged.
                ParaMeterValue = ParameterValueNext(d1, d4, MyTempSale)

        End Select
    End Function
End Module
