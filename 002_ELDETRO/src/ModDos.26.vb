' Resolves one report placeholder key, such as "PURCHASE->GROSS" or "INWORDS(DEBIT->GROSS)", into
' the text or number to print for journal, purchase, transfer-in, stock-transfer, sample,
' company-order and debit documents. The key is upper-cased and matched in a single Select Case.
' Header values come from the recordset passed as MyTempSale, party values from the shared
' Mytable3 row, and sums or joined names from small queries run on G_Con. Amount-in-words keys
' assemble a sentence from RupeesInWords output. Any key not matched here goes on unchanged to
' ParameterValueNextFour, so callers must position MyTempSale and Mytable3 on the right rows
' before calling.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports pmsCommonNet4v2
Imports pmsGstValidationDll
Imports PmsRmAppNet4V2
Imports Pmsw_Gst.Payment
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Windows.Forms.DataVisualization.Charting


Partial Module ModDos

    ''' <summary>
    ''' Returns the value for placeholder d1 as an Object: usually a trimmed string or a string
    ''' formatted to two decimals, sometimes a raw numeric sum, and Nothing when a branch assigns no
    ''' value (for example an unrecognised payment mode). d4 and MyTempSale are not used by the
    ''' cases here except to pass them on unchanged in the fall-through at the end.
    ''' </summary>
    Public Function ParameterValueNextSecond(d1 As String, d4 As Integer, Optional MyTempSale As ADODB.Recordset = Nothing) As Object

        ' RRR builds the amount-in-words sentence, tmp holds the two-decimal fractional part as
        ' formatted text, ll1 holds the voucher number used in detail queries, ll2 holds the
        ' whole-rupee part and ll3 holds the paise figure passed to RupeesInWords.
        Dim RRR, tmp, ll1, ll2, ll3 As Object
        ' Rbal is the amount being spelled out. It is a Double, so header or summed values are
        ' converted to Double when assigned.
        Dim Rbal As Double
        ' rsRecord is a fresh recordset on every call. Each case opens it at most once, so an Open
        ' never meets a recordset left open by another case in the same call.
        Dim rsRecord As New ADODB.Recordset
        Dim rsRecord1 As New ADODB.Recordset
        Dim rsRecord2 As New ADODB.Recordset
        Dim rsRecord3 As New ADODB.Recordset
        Dim rsRecord4 As New ADODB.Recordset
        Dim rsRecord5 As New ADODB.Recordset
        Dim rsRecord6 As New ADODB.Recordset
        Dim rsRecord7 As New ADODB.Recordset
        Dim rsRecord8 As New ADODB.Recordset
        Dim rsRecord9 As New ADODB.Recordset
        ' rsRecord11 receives the quantity and MRP sums from the detail tables. rsRecord7,
        ' declared above and never aliased, is the other fresh recordset, used for partydetail and
        ' discount lookups.
        Dim rsRecord11 As New ADODB.Recordset

        ' Every header alias below points to the same MyTempSale recordset. The separate names
        ' only group the cases by document type. The caller must pass the header row of the
        ' document type named in the key prefix, because a PURCHASE key reads rsRecord2 and a
        ' DEBIT key reads rsRecord9, yet both are the same object.
        rsRecord1 = MyTempSale
        rsRecord2 = MyTempSale
        rsRecord3 = MyTempSale
        rsRecord4 = MyTempSale
        rsRecord6 = MyTempSale
        rsRecord8 = MyTempSale
        rsRecord9 = MyTempSale
        rsRecord5 = MyTempSale

        ' UCase makes the match case-insensitive, so "purchase->gross" and "PURCHASE->GROSS"
        ' choose the same branch. Spaces are not stripped, so the key must match a Case label
        ' exactly apart from letter case.
        Select Case UCase(d1)
            ' REPLACEOUT keys read only the shared Mytable3 party row, not MyTempSale.
            ' LTrim(RTrim(...)) strips padding on both sides, so a value stored as "  ABC  " is
            ' returned as "ABC".
            Case "REPLACEOUT->PARTYDLNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "REPLACEOUT->PARTYCSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "REPLACEOUT->PARTYBSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))

            Case "REPLACEOUT->PARTYTRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "REPLACEOUT->PARTYBANK" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "REPLACEOUT->PARTYCONTACTPERSON" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "REPLACEOUT->PARTYREFBY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("prefby").Value))
            Case "REPLACEOUT->PARTYPRINTNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("printname").Value))
            Case "REPLACEOUT->PARTYCURRENTBAL"
                ' The party balance comes from ReturnBalance for the current party code, with a
                ' date one day ahead of the current clock. The remaining arguments are passed as
                ' literals exactly as shown.
                ParameterValueNextSecond = ReturnBalance(Mytable3.Fields("pcode").Value, Now.AddDays(1), 1, 1, Nothing, Nothing)

            ' MJOURNAL keys read the voucher header through rsRecord1, which is MyTempSale. mdate
            ' has only its leading spaces removed.
            Case "MJOURNAL->MNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("mno").Value))
            Case "MJOURNAL->MDATE" : ParameterValueNextSecond = LTrim(rsRecord1.Fields("mdate").Value)
            ' This single-line If/Else If chain maps the stored payment-mode letter to a word: C
            ' gives Cash, H gives Cheque, D gives D.Draft and E gives ECS. Any other letter
            ' matches no branch, so the function result stays Nothing for this key.
            Case "MJOURNAL->MOP" : If rsRecord1.Fields("mop").Value = "C" Then ParameterValueNextSecond = "Cash" Else If rsRecord1.Fields("mop").Value = "H" Then ParameterValueNextSecond = "Cheque" Else If rsRecord1.Fields("mop").Value = "D" Then ParameterValueNextSecond = "D.Draft" Else If rsRecord1.Fields("mop").Value = "E" Then ParameterValueNextSecond = "ECS"
            ' Calling ToString on the field value means a database Null becomes an empty string
            ' rather than reaching LTrim as DBNull.
            Case "MJOURNAL->MOPDATE" : ParameterValueNextSecond = LTrim(rsRecord1.Fields("mopdate").Value.ToString())
            Case "MJOURNAL->MOPNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("MOPNO").Value.ToString))
            Case "MJOURNAL->MOPBANK" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("MOPbank").Value.ToString))
            Case "MJOURNAL->MOPPAY" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("MOPpay").Value.ToString))
            Case "MJOURNAL->NARRATION" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("narration").Value.ToString))
            ' The value passes through ToString and then Val. A Null count becomes "" and then 0,
            ' so the result is "0". A text such as "12" becomes 12 and then "12".
            Case "MJOURNAL->NOOFITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord1.Fields("noofitem").Value.ToString())))
            Case "MJOURNAL->NUMBERD" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord1.Fields("numberd").Value.ToString())))
            Case "MJOURNAL->CLEARDATE" : ParameterValueNextSecond = LTrim(rsRecord1.Fields("cleardate").Value.ToString())
            ' AUTOINC goes to Val directly without ToString, and the resulting number is converted
            ' to text by LTrim.
            Case "MJOURNAL->AUTOINC" : ParameterValueNextSecond = LTrim(Val(rsRecord1.Fields("AUTOINC").Value))
            Case "MJOURNAL->REMARKS1" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks1").Value.ToString))
            Case "MJOURNAL->REMARKS2" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks2").Value.ToString))
            Case "MJOURNAL->REMARKS3" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks3").Value.ToString))
            Case "MJOURNAL->REMARKS4" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks4").Value.ToString))
            Case "MJOURNAL->REMARKS5" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks5").Value.ToString))
            Case "MJOURNAL->REMARKS6" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks6").Value.ToString))
            Case "MJOURNAL->REMARKS7" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks7").Value.ToString))
            Case "MJOURNAL->REMARKS8" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks8").Value.ToString))
            Case "MJOURNAL->REMARKS9" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks9").Value.ToString))
            Case "MJOURNAL->REMARKS10" : ParameterValueNextSecond = LTrim(RTrim(rsRecord1.Fields("remarks10").Value.ToString))

            ' The debit-side party is found by joining the journal's detail lines to party on
            ' pcode, keeping only rows with acctype 'Dr' for this voucher number.
            Case "MJOURNAL->DRPARTYNAME"
                ll1 = rsRecord1.Fields("mno").Value
                ' Doubling each single quote keeps a voucher number that contains an apostrophe
                ' inside the SQL string literal. Open uses CursorType 3 (adOpenStatic), so
                ' RecordCount gives a real count. MoveFirst runs only when rows exist, and the
                ' field is then read from the current row. When several Dr lines exist, the first
                ' row returned supplies the name.
                rsRecord.Open("select party.pname from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("pname").Value.ToString

            Case "MJOURNAL->DRPARTYADDRESS1"
                ll1 = rsRecord1.Fields("mno").Value
                ' The address, city and state cases repeat the same Dr-side join and differ only
                ' in the party column selected and returned.
                rsRecord.Open("select party.address1 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address1").Value.ToString
            Case "MJOURNAL->DRPARTYADDRESS2"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.address2 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address2").Value.ToString
            Case "MJOURNAL->DRPARTYADDRESS3"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.address3 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address3").Value.ToString
            Case "MJOURNAL->DRPARTYCITY"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.CITY from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("CITY").Value.ToString
            Case "MJOURNAL->DRPARTYSTATE"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.STATE from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("STATE").Value.ToString
            ' The Dr amount is read from the first matching Dr detail line, not summed. Val turns
            ' the value into a number, and "########0.00" always gives two decimals, at least one
            ' integer digit and no grouping, so 1500 prints as "1500.00".
            Case "MJOURNAL->DRAMOUNT"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select mJOURNALdetail.dramount from mJOURNALdetail where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Dr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = Format(Val(rsRecord.Fields("dramount").Value), "########0.00")

            ' The credit-side cases mirror the debit-side ones, filtering the same join on acctype
            ' 'Cr'.
            Case "MJOURNAL->CRPARTYNAME"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.pname from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("pname").Value.ToString
            Case "MJOURNAL->CRPARTYADDRESS1"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.address1 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address1").Value.ToString
            Case "MJOURNAL->CRPARTYADDRESS2"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.address2 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address2").Value.ToString
            Case "MJOURNAL->CRPARTYADDRESS3"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.address3 from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("address3").Value.ToString
            Case "MJOURNAL->CRPARTYCITY"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.CITY from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("CITY").Value.ToString
            Case "MJOURNAL->CRPARTYSTATE"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select party.STATE from mJOURNALdetail inner join party on mJOURNALdetail.pcode=party.pcode where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = rsRecord.Fields("STATE").Value.ToString
            Case "MJOURNAL->CRAMOUNT"
                ll1 = rsRecord1.Fields("mno").Value
                ' This query selects every column of the Cr detail lines, but only cramount of the
                ' first row is formatted and returned.
                rsRecord.Open("select mJOURNALdetail.* from mJOURNALdetail where mno ='" & Replace(LTrim(ll1), "'", "''") & "' and acctype='Cr'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                ParameterValueNextSecond = Format(Val(rsRecord.Fields("cramount").Value), "########0.00")

            ' The amount to spell out is the sum of cramount over all detail lines of the voucher.
            ' Unlike the single-line CRAMOUNT case, this query has no acctype filter.
            Case "INWORDS(MJOURNAL->CRGROSS)"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select sum(cramount) as cr1 from mJOURNALdetail where mno ='" & Replace(LTrim(ll1), "'", "''") & "'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                Rbal = rsRecord.Fields("cr1").Value
                ' The fractional part is formatted to exactly two decimals as text. For 1234.75,
                ' Int gives 1234, the difference is 0.75, and tmp becomes "0.75". Int floors, so
                ' for a negative amount the fraction is measured up from the next lower whole
                ' number.
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                ' Comparing the text tmp with 0 converts it to a number. "0.75" is non-zero, so
                ' the paise branch runs. "0.00" equals 0, so a whole amount takes the Else branch.
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    ' RupeesInWords is given the full Rbal, fraction included. Its words are read
                    ' back from rps, which is shared outside this function, and appended to the
                    ' sentence.
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ' The text fraction is multiplied by 100 to get the paise count: "0.75" times
                    ' 100 gives 75. For 1234.75 the result is "Rupees " + words for the amount + "
                    ' and Paise " + words for 75 + " Only.".
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    ' With no paise, the result is "Rupees " + words for the amount + " Only.".
                    ' For example, a total of 500 gives "Rupees " followed by the words for 500
                    ' and " Only.".
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            ' This case is the same as the Cr version but sums dramount over all detail lines of
            ' the voucher. The alias cr1 is reused for the sum.
            Case "INWORDS(MJOURNAL->DRGROSS)"
                ll1 = rsRecord1.Fields("mno").Value
                rsRecord.Open("select sum(dramount) as cr1 from mJOURNALdetail where mno ='" & Replace(LTrim(ll1), "'", "''") & "'", G_Con, 3, -1) : If rsRecord.RecordCount > 0 Then rsRecord.MoveFirst()
                Rbal = rsRecord.Fields("cr1").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR

            ' PURCHASE keys read the purchase header through rsRecord2, which is MyTempSale. Text
            ' fields are trimmed, and monetary fields are converted with Val and formatted to two
            ' decimals.
            Case "PURCHASE->SNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("sno").Value))
            Case "PURCHASE->INVNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("INVNO").Value))
            Case "PURCHASE->SDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("sdate").Value))
            Case "PURCHASE->INVDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("INVDATE").Value.ToString))
            Case "PURCHASE->CHALLANNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("CHALLANNO").Value.ToString))
            Case "PURCHASE->CHALLANDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("CHALLANDATE").Value.ToString))
            Case "PURCHASE->NOFCASES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord2.Fields("NOFCASES").Value)))
            Case "PURCHASE->DUEDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("DUEDATE").Value))
            Case "PURCHASE->NOITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord2.Fields("NOITEM").Value)))
            ' Amount fields use "#######0.00" and percentage fields use "###0.00" or "####0.00".
            ' The number of # signs only limits optional digits, so a larger value still prints in
            ' full, for example 12345678.9 prints as "12345678.90".
            Case "PURCHASE->TOTAL" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("TOTAL").Value), "#######0.00")
            Case "PURCHASE->CASHDISCOUNTAMOUNT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("CASHDISCOUNTAMOUNT").Value), "#######0.00")
            Case "PURCHASE->CASHDISCOUNTPER" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("CASHDISCOUNTPER").Value), "###0.00")
            Case "PURCHASE->CASHDISCOUNT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("CASHDISCOUNT").Value), "#######0.00")
            Case "PURCHASE->SALETAXPER" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("SALETAXPER").Value), "####0.00")
            Case "PURCHASE->SALETAX" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("SALETAX").Value), "#######0.00")
            Case "PURCHASE->TOTPER" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("TOTPER").Value), "####0.00")
            Case "PURCHASE->TOT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("TOT").Value), "#######0.00")
            Case "PURCHASE->GROSS" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("GROSS").Value), "#######0.00")
            Case "PURCHASE->PAID" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("PAID").Value), "#######0.00")
            Case "PURCHASE->TRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("TRANSPORT").Value))
            Case "PURCHASE->FRIEGHT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("frieght").Value), "#######0.00")
            Case "PURCHASE->REMARKS" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("REMARKS").Value))
            Case "PURCHASE->LRNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("LRNO").Value))
            Case "PURCHASE->LRDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("LRDATE").Value))
            Case "PURCHASE->NOOFCASES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord2.Fields("NOOFCASES").Value)))
            Case "PURCHASE->BEFOREFRIEGHT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("BEFOREfrieght").Value), "#######0.00")
            Case "PURCHASE->RDPERMITNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord2.Fields("RDPERMITNO").Value))
            Case "PURCHASE->TAXNO" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("TAXNO").Value), "#######0.00")
            Case "PURCHASE->PRODTAX" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("PRODTAX").Value), "#######0.00")
            Case "PURCHASE->PRODDIS" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("PRODDIS").Value), "#######0.00")
            Case "PURCHASE->PADJUSTMENT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("PADJUSTMENT").Value), "#######0.00")
            Case "PURCHASE->ADJUSTMENT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("ADJUSTMENT").Value), "#######0.00")
            Case "PURCHASE->INVAMT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("INVAMT").Value), "#######0.00")
            Case "PURCHASE->INVAMTOTHER" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("INVAMTOTHER").Value), "#######0.00")
            Case "PURCHASE->CASHDISCOUNTON" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("CASHDISCOUNTON").Value), "#######0.00")
            ' ROUNDEDOFF is formatted from the raw field value without Val. The result keeps the
            ' value's own sign and always shows two decimals.
            Case "PURCHASE->ROUNDEDOFF" : ParameterValueNextSecond = Format(rsRecord2.Fields("ROUNDEDOFF").Value, "#######0.00")
            Case "PURCHASE->NUMBERD" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord2.Fields("NUMBERD").Value)))
            Case "PURCHASE->OTHERADJ" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("OTHERADJ").Value), "#######0.00")
            Case "PURCHASE->EXCISEAMT" : ParameterValueNextSecond = Format(Val(rsRecord2.Fields("EXCISEAMT").Value), "#######0.00")
            ' The billed MRP value is the sum of qtybilled*MRP over the purchase detail lines with
            ' the header's sno. For two lines of 10 at 5.50 and 4 at 20, the result is 55+80=135.
            ' The sum is returned unformatted.
            Case "PURCHASE->MRPVALUE"
                rsRecord11.Open("select sum(qtybilled*MRP) as qqt from purchasedetail where sno = '" + Replace(rsRecord2.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                ' SUM returns Null when no detail line matches, and that case gives a single space
                ' so the report field is not empty.
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            ' This case is the same as the billed value but uses the free quantity: the sum of
            ' qtyfree*MRP for the purchase.
            Case "PURCHASE->MRPFREEVALUE"
                rsRecord11.Open("select sum(qtyfree*MRP) as qqt from purchasedetail where sno = '" + Replace(rsRecord2.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            ' Billed and free quantities are added on each line before multiplying by MRP. A line
            ' with 10 billed, 2 free and MRP 5 contributes 60.
            Case "PURCHASE->MRPTOTALVALUE"
                rsRecord11.Open("select sum((qtybilled+qtyfree)*MRP) as qqt from purchasedetail where sno = '" + Replace(rsRecord2.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            ' This case spells out the purchase header's gross amount, using the same
            ' rupees-and-paise assembly as the journal totals.
            Case "INWORDS(PURCHASE->GROSS)"
                Rbal = rsRecord2.Fields("gross").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            ' This variant spells out gross minus adjustment with no "Rupees " prefix and no paise
            ' split, giving words followed by " Rupees Only.". Gross 1000 and adjustment 150 give
            ' the words for 850. How any fraction is worded depends entirely on RupeesInWords.
            Case "INWORDS(PURCHASE->GROSS-PURCHASE->ADJUSTMENT)"
                Rbal = rsRecord2.Fields("gross").Value - rsRecord2.Fields("adjustment").Value
                RupeesInWords(Rbal, rps)
                RRR = rps + " Rupees Only."
                ParameterValueNextSecond = RRR
            ' This case is the same as the previous one but subtracts padjustment instead of
            ' adjustment.
            Case "INWORDS(PURCHASE->GROSS-PURCHASE->PADJUSTMENT)"
                Rbal = rsRecord2.Fields("gross").Value - rsRecord2.Fields("padjustment").Value
                RupeesInWords(Rbal, rps)
                RRR = rps + " Rupees Only."
                ParameterValueNextSecond = RRR

            ' The district name is looked up from the party's partydistrict number. Val keeps the
            ' unquoted SQL operand numeric, so a blank field becomes districtno=0. When no
            ' district row exists, a single space is returned.
            Case "PURCHASE->PARTYDISTRICT"
                rsRecord.Open("select districtname from district where districtno=" & Val(Mytable3.Fields("partydistrict").Value), G_Con, 3, -1)
                If rsRecord.RecordCount > 0 Then
                    ParameterValueNextSecond = LTrim(RTrim(rsRecord.Fields("districtname").Value))
                Else
                    ParameterValueNextSecond = " "
                End If
            ' PURCHASE party keys read the shared Mytable3 row. For the address, city, pincode,
            ' phone and licence-number fields, ToString turns a Null into an empty string.
            Case "PURCHASE->PARTYNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "PURCHASE->PARTYADDRESS1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address1").Value.ToString))
            Case "PURCHASE->PARTYADDRESS2" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address2").Value.ToString))
            Case "PURCHASE->PARTYADDRESS3" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address3").Value.ToString))
            Case "PURCHASE->PARTYCITY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("city").Value.ToString))
            Case "PURCHASE->PARTYPINCODE" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pincode").Value.ToString))
            Case "PURCHASE->PARTYPHONE1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("phone1").Value.ToString))
            Case "PURCHASE->PARTYDLNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("DLNO").Value.ToString))
            Case "PURCHASE->PARTYCSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("CSTNO").Value.ToString))
            Case "PURCHASE->PARTYBSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("BSTNO").Value.ToString))
            Case "PURCHASE->PARTYTRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "PURCHASE->PARTYBANK" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "PURCHASE->PARTYCONTACTPERSON" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "PURCHASE->PARTYREFBY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("prefby").Value))

            ' TRANSFERIN keys mirror the PURCHASE keys field for field, reading the header through
            ' rsRecord3.
            Case "TRANSFERIN->SNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("sno").Value))
            Case "TRANSFERIN->INVNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("INVNO").Value))
            Case "TRANSFERIN->SDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("sdate").Value))
            Case "TRANSFERIN->INVDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("INVDATE").Value))
            Case "TRANSFERIN->CHALLANNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("CHALLANNO").Value.ToString))
            Case "TRANSFERIN->CHALLANDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("CHALLANDATE").Value.ToString))
            Case "TRANSFERIN->NOFCASES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord3.Fields("NOFCASES").Value)))
            Case "TRANSFERIN->DUEDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("DUEDATE").Value.ToString))
            Case "TRANSFERIN->NOITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord3.Fields("NOITEM").Value)))
            Case "TRANSFERIN->TOTAL" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("TOTAL").Value), "#######0.00")
            Case "TRANSFERIN->CASHDISCOUNTAMOUNT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("CASHDISCOUNTAMOUNT").Value), "#######0.00")
            Case "TRANSFERIN->CASHDISCOUNTPER" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("CASHDISCOUNTPER").Value), "###0.00")
            Case "TRANSFERIN->CASHDISCOUNT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("CASHDISCOUNT").Value), "#######0.00")
            Case "TRANSFERIN->SALETAXPER" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("SALETAXPER").Value), "####0.00")
            Case "TRANSFERIN->SALETAX" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("SALETAX").Value), "#######0.00")
            Case "TRANSFERIN->TOTPER" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("TOTPER").Value), "####0.00")
            Case "TRANSFERIN->TOT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("TOT").Value), "#######0.00")
            Case "TRANSFERIN->GROSS" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("GROSS").Value), "#######0.00")
            Case "TRANSFERIN->PAID" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("PAID").Value), "#######0.00")
            Case "TRANSFERIN->TRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("TRANSPORT").Value.ToString))
            Case "TRANSFERIN->FRIEGHT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("frieght").Value), "#######0.00")
            Case "TRANSFERIN->REMARKS" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("REMARKS").Value.ToString))
            Case "TRANSFERIN->LRNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("LRNO").Value.ToString))
            Case "TRANSFERIN->LRDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("LRDATE").Value.ToString))
            Case "TRANSFERIN->NOOFCASES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord3.Fields("NOOFCASES").Value)))
            Case "TRANSFERIN->BEFOREFRIEGHT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("BEFOREfrieght").Value), "#######0.00")
            Case "TRANSFERIN->RDPERMITNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord3.Fields("RDPERMITNO").Value.ToString))
            Case "TRANSFERIN->TAXNO" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("TAXNO").Value), "#######0.00")
            Case "TRANSFERIN->PRODTAX" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("PRODTAX").Value), "#######0.00")
            Case "TRANSFERIN->PRODDIS" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("PRODDIS").Value), "#######0.00")
            Case "TRANSFERIN->PADJUSTMENT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("PADJUSTMENT").Value), "#######0.00")
            Case "TRANSFERIN->ADJUSTMENT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("ADJUSTMENT").Value), "#######0.00")
            Case "TRANSFERIN->INVAMT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("INVAMT").Value), "#######0.00")
            Case "TRANSFERIN->INVAMTOTHER" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("INVAMTOTHER").Value), "#######0.00")
            Case "TRANSFERIN->CASHDISCOUNTON" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("CASHDISCOUNTON").Value), "#######0.00")
            ' Unlike the purchase case, ROUNDEDOFF here passes through Val before formatting.
            Case "TRANSFERIN->ROUNDEDOFF" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("ROUNDEDOFF").Value), "#######0.00")
            Case "TRANSFERIN->NUMBERD" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord3.Fields("NUMBERD").Value.ToString())))
            Case "TRANSFERIN->OTHERADJ" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("OTHERADJ").Value), "#######0.00")
            Case "TRANSFERIN->EXCISEAMT" : ParameterValueNextSecond = Format(Val(rsRecord3.Fields("EXCISEAMT").Value), "#######0.00")
            ' The transfer-in MRP sums have the same shape as the purchase ones but read
            ' TRANSFERINdetail for the header's sno. A missing or all-Null sum gives a single
            ' space.
            Case "TRANSFERIN->MRPVALUE"
                rsRecord11.Open("select sum(qtybilled*MRP) as qqt from TRANSFERINdetail where sno = '" + Replace(rsRecord3.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            Case "TRANSFERIN->MRPFREEVALUE"
                rsRecord11.Open("select sum(qtyfree*MRP) as qqt from TRANSFERINdetail where sno = '" + Replace(rsRecord3.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            Case "TRANSFERIN->MRPTOTALVALUE"
                rsRecord11.Open("select sum((qtybilled+qtyfree)*MRP) as qqt from TRANSFERINdetail where sno = '" + Replace(rsRecord3.Fields("sno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            ' This case spells out the transfer-in gross with the rupees-and-paise assembly. For a
            ' gross of 250.5 it gives "Rupees " + words for 250.5 + " and Paise " + words for 50 +
            ' " Only.".
            Case "INWORDS(TRANSFERIN->GROSS)"
                Rbal = rsRecord3.Fields("gross").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            ' These two cases spell out gross minus adjustment, or gross minus padjustment, for
            ' the transfer-in header as words followed by " Rupees Only.", without a paise part.
            Case "INWORDS(TRANSFERIN->GROSS-TRANSFERIN->ADJUSTMENT)"
                Rbal = rsRecord3.Fields("gross").Value - rsRecord3.Fields("adjustment").Value
                RupeesInWords(Rbal, rps)
                RRR = rps + " Rupees Only."
                ParameterValueNextSecond = RRR
            Case "INWORDS(TRANSFERIN->GROSS-TRANSFERIN->PADJUSTMENT)"
                Rbal = rsRecord3.Fields("gross").Value - rsRecord3.Fields("padjustment").Value
                RupeesInWords(Rbal, rps)
                RRR = rps + " Rupees Only."
                ParameterValueNextSecond = RRR

            ' This case uses the same district lookup from the party row as the purchase version.
            Case "TRANSFERIN->PARTYDISTRICT"
                rsRecord.Open("select districtname from district where districtno=" & Val(Mytable3.Fields("partydistrict").Value), G_Con, 3, -1)
                If rsRecord.RecordCount > 0 Then
                    ParameterValueNextSecond = LTrim(RTrim(rsRecord.Fields("districtname").Value))
                Else
                    ParameterValueNextSecond = " "
                End If
            ' TRANSFERIN party keys read the same Mytable3 fields as PURCHASE, but without
            ' ToString on the field values.
            Case "TRANSFERIN->PARTYNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "TRANSFERIN->PARTYADDRESS1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "TRANSFERIN->PARTYADDRESS2" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "TRANSFERIN->PARTYADDRESS3" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "TRANSFERIN->PARTYCITY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "TRANSFERIN->PARTYPINCODE" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "TRANSFERIN->PARTYPHONE1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "TRANSFERIN->PARTYDLNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "TRANSFERIN->PARTYCSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "TRANSFERIN->PARTYBSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "TRANSFERIN->PARTYTRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "TRANSFERIN->PARTYBANK" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "TRANSFERIN->PARTYCONTACTPERSON" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "TRANSFERIN->PARTYREFBY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("prefby").Value))


            ' STOCKTRANSFER keys return four trimmed header fields from rsRecord4: the transfer
            ' number, the source and target numbers, and the date.
            Case "STOCKTRANSFER->TRANSFERNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord4.Fields("TRANSFERNO").Value))
            Case "STOCKTRANSFER->FROMGNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord4.Fields("FROMGNO").Value))
            Case "STOCKTRANSFER->TOGNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord4.Fields("TOGNO").Value))
            Case "STOCKTRANSFER->SDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord4.Fields("SDATE").Value))

            ' SAMPLE keys read the sample header through rsRecord5. Some text fields use only
            ' RTrim, so leading spaces in lrno, transport, challanno, remarks, bank, address,
            ' order number and privatemark are kept.
            Case "SAMPLE->INVNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("invno").Value))
            Case "SAMPLE->INVDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("invdate").Value))
            Case "SAMPLE->LRNO" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("lrno").Value)
            Case "SAMPLE->ORDERDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("orderdate").Value))
            Case "SAMPLE->TRANSPORT" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("transport").Value)
            Case "SAMPLE->NOFCASES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("nofcases").Value)))
            Case "SAMPLE->CHALLANNO" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("challanno").Value)
            Case "SAMPLE->CHALLANDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("challandate").Value))
            Case "SAMPLE->AMOUNT" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("amount").Value), "########0.00")
            Case "SAMPLE->SALETAX" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("saletax").Value), "########0.00")
            Case "SAMPLE->SALETAXPER" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("saletaxper").Value), "#######0.00")
            Case "SAMPLE->TOT" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("tot").Value), "########0.00")
            Case "SAMPLE->TOTPER" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("totper").Value), "########0.00")
            Case "SAMPLE->GROSS" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("gross").Value), "########0.00")
            Case "SAMPLE->CASHDISCOUNT" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("cashdiscount").Value), "########0.00")
            ' Sample amounts mostly use "########0.00", and the two-decimal output is the same
            ' whatever the pattern width. TAXES, EXTRATOT and EXTRATOTPER are returned as Val
            ' numbers converted to text, with no fixed decimals.
            Case "SAMPLE->CASHDISCOUNTPER" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("cashdiscountper").Value), "#########0.00")
            Case "SAMPLE->NOITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("noitem").Value)))
            Case "SAMPLE->PAID" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("paid").Value), "########0.00")
            Case "SAMPLE->TOTAL" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("total").Value), "########0.00")
            Case "SAMPLE->TAXES" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("taxes").Value)))
            Case "SAMPLE->EXTRATOT" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("extratot").Value)))
            Case "SAMPLE->EXTRATOTPER" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("extratotper").Value)))
            Case "SAMPLE->LRDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("lrdate").Value))
            Case "SAMPLE->FRIEGHT" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("frieght").Value), "########0.00")
            Case "SAMPLE->REMARKS" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("remarks").Value)
            Case "SAMPLE->REMARKS2" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("remarks2").Value)
            Case "SAMPLE->PROMOCYCLE" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("PROMOCYCLE").Value)
            Case "SAMPLE->TAXNO" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("taxno").Value)))
            Case "SAMPLE->TOTALTAX" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("totaltax").Value)))
            Case "SAMPLE->DUEDATE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("duedate").Value))
            Case "SAMPLE->BANK" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("bank").Value)
            Case "SAMPLE->PRODWISETAX" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("prodwisetax").Value), "########0.00")
            Case "SAMPLE->PRODWISEDISCOUNT" : ParameterValueNextSecond = Format(Val(rsRecord5.Fields("prodwisediscount").Value), "########0.00")

            Case "SAMPLE->ADDRESS1" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("address1").Value)
            Case "SAMPLE->ADDRESS2" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("address2").Value)
            Case "SAMPLE->RDPERMIT" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("rdpermit").Value)
            Case "SAMPLE->ORDERNO" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("orderno").Value)
            ' The rounded-off amount is formatted from the raw field with "##0.00", so 0.4 prints
            ' as "0.40" and -0.3 as "-0.30".
            Case "SAMPLE->ROUNDEDOFF" : ParameterValueNextSecond = Format(rsRecord5.Fields("roundedoff").Value, "##0.00")
            Case "SAMPLE->PRIVATEMARK" : ParameterValueNextSecond = RTrim(rsRecord5.Fields("privatemark").Value)
            Case "SAMPLE->NUMBERD" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("numberd").Value)))
            Case "SAMPLE->CASHDISCOUNTON" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("cashdiscounton").Value)))
            Case "SAMPLE->MASTERDIS" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord5.Fields("masterdis").Value)))
            Case "SAMPLE->MASTERTAX" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("mastertax").Value))
            Case "SAMPLE->TYPE" : ParameterValueNextSecond = LTrim(RTrim(rsRecord5.Fields("type").Value))
            ' invoicetype 1 gives " CASH" and 2 gives " CREDIT", each with a leading space. Any
            ' other value leaves the result as Nothing.
            Case "SAMPLE->INVOICETYPE"
                If rsRecord5.Fields("invoicetype").Value = 1 Then
                    ParameterValueNextSecond = " CASH"
                Else
                    If rsRecord5.Fields("invoicetype").Value = 2 Then ParameterValueNextSecond = " CREDIT"
                End If
            Case "SAMPLE->QTY"
                ' This case returns the total quantity over sampledetail lines with the header's
                ' invno, unformatted, or a single space when no line matches.
                rsRecord11.Open("select sum(quantity) as qqt from sampledetail where invno = '" + Replace(rsRecord5.Fields("invno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            Case "SAMPLE->FREEQTY"
                ' Free and replacement quantities are added per line before summing. A line where
                ' either column is Null yields Null, and SUM skips it.
                rsRecord11.Open("select sum(freequantity+repqty) as qqt from sampledetail where invno = '" + Replace(rsRecord5.Fields("invno").Value.ToString, "'", "''") + "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord11.Fields("qqt").Value) Then ParameterValueNextSecond = rsRecord11.Fields("qqt").Value Else ParameterValueNextSecond = " "
            ' This case spells out the sample gross with the same rupees-and-paise assembly as the
            ' other INWORDS keys.
            Case "INWORDS(SAMPLE->GROSS)"
                Rbal = rsRecord5.Fields("gross").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            ' HEADQTR and PARTYDISTRICT run the same district lookup, so both keys print the
            ' party's district name, or a single space when none is found.
            Case "SAMPLE->HEADQTR"
                rsRecord.Open("select districtname from district where districtno=" & Val(Mytable3.Fields("partydistrict").Value), G_Con, 3, -1)
                If rsRecord.RecordCount > 0 Then
                    ParameterValueNextSecond = LTrim(RTrim(rsRecord.Fields("districtname").Value))
                Else
                    ParameterValueNextSecond = " "
                End If
            ' The salesperson is not looked up for samples, so this key always prints a single
            ' space.
            Case "SAMPLE->SALESPERSON" : ParameterValueNextSecond = " "
            Case "SAMPLE->PARTYDISTRICT"
                rsRecord.Open("select districtname from district where districtno=" & Val(Mytable3.Fields("partydistrict").Value), G_Con, 3, -1)
                If rsRecord.RecordCount > 0 Then
                    ParameterValueNextSecond = LTrim(RTrim(rsRecord.Fields("districtname").Value))
                Else
                    ParameterValueNextSecond = " "
                End If
            Case "SAMPLE->PARTYNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "SAMPLE->PARTYADDRESS1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "SAMPLE->PARTYADDRESS2" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "SAMPLE->PARTYADDRESS3" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "SAMPLE->PARTYCITY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "SAMPLE->PARTYPINCODE" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "SAMPLE->PARTYPHONE1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "SAMPLE->PARTYDLNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "SAMPLE->PARTYCSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "SAMPLE->PARTYBSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "SAMPLE->PARTYTRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "SAMPLE->PARTYBANK" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "SAMPLE->PARTYCONTACTPERSON" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "SAMPLE->PARTYREFBY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("prefby").Value))
            ' These partydetail lookups select one column for the party's numeric pcode. When
            ' there is no partydetail row, the result stays Nothing. Otherwise the first row's
            ' value is trimmed and returned.
            Case "SAMPLE->PARTYDESTINATION"
                rsRecord7.Open("select partydetail.destination from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("destination").Value))
            Case "SAMPLE->PARTYBANKADD1"
                rsRecord7.Open("select partydetail.BANKADD1 from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("BANKADD1").Value))
            Case "SAMPLE->PARTYBANKADD2"
                rsRecord7.Open("select partydetail.BANKADD2 from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("BANKADD2").Value))
            Case "SAMPLE->PARTYBANKCITY"
                rsRecord7.Open("select partydetail.BANKCITY from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("BANKCITY").Value))
            Case "SAMPLE->PARTYBANKPINCODE"
                rsRecord7.Open("select partydetail.BANKPINCODE from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("BANKPINCODE").Value))

            ' The CADD, CCITY and CPINCODE cases follow the same single-column partydetail pattern
            ' as the bank fields above.
            Case "SAMPLE->PARTYCADD1"
                rsRecord7.Open("select partydetail.CADD1 from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("CADD1").Value))
            Case "SAMPLE->PARTYCADD2"
                rsRecord7.Open("select partydetail.CADD2 from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("CADD2").Value))
            Case "SAMPLE->PARTYCCITY"
                rsRecord7.Open("select partydetail.CCITY from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("CCITY").Value))
            Case "SAMPLE->PARTYCPINCODE"
                rsRecord7.Open("select partydetail.CPINCODE from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("CPINCODE").Value))

            ' The range, ECC, division and commissionerate cases are further single-column
            ' partydetail reads with the same Nothing result when no row exists.
            Case "SAMPLE->PARTYPARTYRANGE"
                rsRecord7.Open("select partydetail.PARTYRANGE from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("PARTYRANGE").Value))
            Case "SAMPLE->PARTYECC"
                rsRecord7.Open("select partydetail.ECC from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("ECC").Value))
            Case "SAMPLE->PARTYDIVISION"
                rsRecord7.Open("select partydetail.DIVISION from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("DIVISION").Value))
            Case "SAMPLE->PARTYCOMMISSIONERATE"
                rsRecord7.Open("select partydetail.COMMISSIONERATE from partydetail where pcode = " & LTrim(Val(Mytable3.Fields("pcode").Value)), G_Con, 3, -1)
                If rsRecord7.RecordCount > 0 Then ParameterValueNextSecond = LTrim(RTrim(rsRecord7.Fields("COMMISSIONERATE").Value))

            ' The discount total is the sum of discount minus discountrs over saledetail lines
            ' sharing the sample's invno. Lines discount 100, discountrs 20 and discount 50,
            ' discountrs 0 give 130.00. When no line matches, it prints "0.00".
            Case "SAMPLE->DISCOUNTAMT"
                ll1 = rsRecord5.Fields("invno").Value
                rsRecord7.Open("select sum(discount-discountrs) as m2 from saledetail where invno='" & Replace(LTrim(ll1), "'", "''") & "'", G_Con, 3, -1)
                If Not IsDBNull(rsRecord7.Fields("m2").Value) Then ParameterValueNextSecond = Format(rsRecord7.Fields("m2").Value, "########0.00") Else ParameterValueNextSecond = Format(0, "####0.00")

            Case "SAMPLE->PARTYPRINTNAME"
                ' The print name is preferred when it still has text after trimming. A printname
                ' of "   " trims to length 0, so pname is used instead.
                If Len(LTrim(RTrim(Mytable3.Fields("printname").Value))) > 0 Then ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("printname").Value)) Else ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value))

            ' COMPANYORDER keys read the order header through rsRecord8, and party fields read
            ' Mytable3.
            Case "COMPANYORDER->SNO" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord8.Fields("sno").Value)))
            ' Dates are formatted with "dd/MM/yyyy": two-digit day, two-digit month and four-digit
            ' year, separated by slashes.
            Case "COMPANYORDER->DATE" : ParameterValueNextSecond = Format(rsRecord8.Fields("date").Value, "dd/MM/yyyy")
            Case "COMPANYORDER->PARTYNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value.ToString))
            Case "COMPANYORDER->PARTYADDRESS1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address1").Value.ToString))
            Case "COMPANYORDER->PARTYADDRESS2" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address2").Value.ToString))
            Case "COMPANYORDER->PARTYCITY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("city").Value.ToString))
            Case "COMPANYORDER->PARTYPINCODE" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pincode").Value.ToString))
            Case "COMPANYORDER->CALCULATIONON" : ParameterValueNextSecond = LTrim(RTrim(rsRecord8.Fields("calculationon").Value.ToString))
            Case "COMPANYORDER->NOOFITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord8.Fields("noofitem").Value.ToString)))
            ' Order totals are formatted from the raw field values without Val, always with two
            ' decimals.
            Case "COMPANYORDER->TOTAL" : ParameterValueNextSecond = Format(rsRecord8.Fields("total").Value, "#######0.00")
            Case "COMPANYORDER->OTHERADJ" : ParameterValueNextSecond = Format(rsRecord8.Fields("otheradj").Value, "#######0.00")
            Case "COMPANYORDER->GROSS" : ParameterValueNextSecond = Format(rsRecord8.Fields("gross").Value, "#######0.00")
            Case "COMPANYORDER->HEADER" : ParameterValueNextSecond = LTrim(rsRecord8.Fields("header").Value.ToString)
            Case "COMPANYORDER->FOOTER" : ParameterValueNextSecond = LTrim(rsRecord8.Fields("footer").Value.ToString)
            Case "COMPANYORDER->NARRATION" : ParameterValueNextSecond = LTrim(rsRecord8.Fields("narration").Value.ToString)
            ' The salesperson's name comes from party, where party.pcode equals the order's
            ' salespersonno. The filter is on that number, so the first joined row supplies the
            ' name. A blank name prints as a single space.
            Case "COMPANYORDER->SALESPERSONNO"
                rsRecord.Open("SELECT party.pname FROM companyorder INNER JOIN party ON companyorder.salespersonno = party.pcode where companyorder.salespersonno=" & Val(rsRecord8.Fields("salespersonno").Value), G_Con, 3, -1)
                If CStr(rsRecord.Fields("pname").Value) <> "" Then ParameterValueNextSecond = LTrim(RTrim((CStr(rsRecord.Fields("pname").Value)))) Else ParameterValueNextSecond = " "
            ' This case spells out the order gross with the same rupees-and-paise assembly as the
            ' other INWORDS keys.
            Case "INWORDS(COMPANYORDER->GROSS)"
                Rbal = rsRecord8.Fields("gross").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            Case "COMPANYORDER->SALEEFFECTIVEDATE" : ParameterValueNextSecond = Format(rsRecord8.Fields("saleeffectivedate").Value, "dd/MM/yyyy")
            ' Day counts go through Val, so a blank or Null-free non-numeric value prints as "0"
            ' and "15" prints as "15".
            Case "COMPANYORDER->TOTALSALESDAY" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord8.Fields("totalsalesday").Value)))
            Case "COMPANYORDER->TOTALSTOCKDAY" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord8.Fields("totalstockday").Value)))
            Case "COMPANYORDER->LRNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord8.Fields("lrno").Value))
            ' A Null LR date gives an empty string. Any other value is formatted as dd/MM/yyyy.
            Case "COMPANYORDER->LRDATE" : ParameterValueNextSecond = If(Not IsDBNull(rsRecord8.Fields("lrdate").Value), Format(rsRecord8.Fields("lrdate").Value, "dd/MM/yyyy"), "")
            Case "COMPANYORDER->TRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(rsRecord8.Fields("transport").Value))

            ' DEBIT keys read the debit-note header through rsRecord9. Amounts and percentages are
            ' formatted from the raw field values without Val, and dates use dd/MM/yyyy.
            Case "DEBIT->CREDITNO" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord9.Fields("creditno").Value)))
            Case "DEBIT->CREDITDATE" : ParameterValueNextSecond = Format(rsRecord9.Fields("CREDITdate").Value, "dd/MM/yyyy")
            Case "DEBIT->NOOFITEM" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord9.Fields("noofitem").Value)))
            Case "DEBIT->AMOUNT" : ParameterValueNextSecond = Format(rsRecord9.Fields("amount").Value, "#######0.00")
            Case "DEBIT->GROSS" : ParameterValueNextSecond = Format(rsRecord9.Fields("GROSS").Value, "#######0.00")
            Case "DEBIT->LESSDISCOUNT" : ParameterValueNextSecond = Format(rsRecord9.Fields("lessdiscount").Value, "#######0.00")
            Case "DEBIT->PRODTAX" : ParameterValueNextSecond = Format(rsRecord9.Fields("PRODTAX").Value, "#######0.00")
            Case "DEBIT->TOTALTAX" : ParameterValueNextSecond = Format(rsRecord9.Fields("TOTALTAX").Value, "#######0.00")
            Case "DEBIT->TOTALTAXPER" : ParameterValueNextSecond = Format(rsRecord9.Fields("TOTALTAXPER").Value, "#######0.00")
            Case "DEBIT->LESSDISCOUNTPER" : ParameterValueNextSecond = Format(rsRecord9.Fields("LESSDISCOUNTPER").Value, "#######0.00")
            Case "DEBIT->PRODTAXPER" : ParameterValueNextSecond = Format(rsRecord9.Fields("PRODTAXPER").Value, "#######0.00")
            Case "DEBIT->REMARKS" : ParameterValueNextSecond = LTrim(RTrim(rsRecord9.Fields("REMARKS").Value))
            Case "DEBIT->PAID" : ParameterValueNextSecond = Format(rsRecord9.Fields("PAID").Value, "#######0.00")
            Case "DEBIT->ADJUSTMENT" : ParameterValueNextSecond = Format(rsRecord9.Fields("ADJUSTMENT").Value, "#######0.00")
            Case "DEBIT->REFNO" : ParameterValueNextSecond = LTrim(RTrim(rsRecord9.Fields("REFNO").Value))
            Case "DEBIT->ROUNDEDOFF" : ParameterValueNextSecond = Format(rsRecord9.Fields("ROUNDEDOFF").Value, "#######0.00")
            Case "DEBIT->NUMBERD" : ParameterValueNextSecond = LTrim(RTrim(Val(rsRecord9.Fields("NUMBERD").Value)))
            Case "DEBIT->FROMDATE" : ParameterValueNextSecond = Format(rsRecord9.Fields("FROMDATE").Value, "dd/MM/yyyy")
            Case "DEBIT->TODATE" : ParameterValueNextSecond = Format(rsRecord9.Fields("TODATE").Value, "dd/MM/yyyy")
            ' The representative's name is reached through two joins, debit to party on pcode and
            ' party to msr on msrno, filtered on the header's numeric pcode. The first row's
            ' msrname is returned, or a single space when it is blank.
            Case "DEBIT->MSR"
                rsRecord.Open("SELECT msr.msrname FROM (debit INNER JOIN party ON debit.pcode = party.pcode) INNER JOIN msr ON party.msrno = msr.msrno where debit.pcode=" & Val(rsRecord9.Fields("pcode").Value), G_Con, 3, -1)
                If CStr(rsRecord.Fields("msrname").Value) <> "" Then ParameterValueNextSecond = LTrim(RTrim((CStr(rsRecord.Fields("msrname").Value)))) Else ParameterValueNextSecond = " "
            ' This case uses the same district lookup from Mytable3 as the other document types.
            Case "DEBIT->PARTYDISTRICT"
                rsRecord.Open("select districtname from district where districtno=" & Val(Mytable3.Fields("partydistrict").Value), G_Con, 3, -1)
                If rsRecord.RecordCount > 0 Then
                    ParameterValueNextSecond = LTrim(RTrim(rsRecord.Fields("districtname").Value))
                Else
                    ParameterValueNextSecond = " "
                End If
            ' This case spells out the debit-note gross with the same rupees-and-paise assembly as
            ' the other INWORDS keys.
            Case "INWORDS(DEBIT->GROSS)"
                Rbal = rsRecord9.Fields("gross").Value
                tmp = Format(Rbal - Int(Rbal), "########0.00")
                RRR = "Rupees "
                If tmp <> 0 Then
                    ll2 = Int(Rbal)
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " and Paise "
                    ll3 = tmp * 100
                    RupeesInWords(ll3, rps)
                    RRR = RRR + rps + " Only."
                Else
                    RupeesInWords(Rbal, rps)
                    RRR = RRR + rps + " Only."
                End If
                ParameterValueNextSecond = RRR
            ' DEBIT party keys read the shared Mytable3 row in the same way as the SAMPLE and
            ' TRANSFERIN party keys.
            Case "DEBIT->PARTYNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pname").Value))
            Case "DEBIT->PARTYADDRESS1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address1").Value))
            Case "DEBIT->PARTYADDRESS2" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address2").Value))
            Case "DEBIT->PARTYADDRESS3" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("address3").Value))
            Case "DEBIT->PARTYCITY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("city").Value))
            Case "DEBIT->PARTYPINCODE" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("pincode").Value))
            Case "DEBIT->PARTYPHONE1" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("phone1").Value))
            Case "DEBIT->PARTYDLNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("DLNO").Value))
            Case "DEBIT->PARTYCSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("CSTNO").Value))
            Case "DEBIT->PARTYBSTNO" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("BSTNO").Value))
            Case "DEBIT->PARTYTRANSPORT" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("transport").Value))
            Case "DEBIT->PARTYBANK" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("bname").Value))
            Case "DEBIT->PARTYCONTACTPERSON" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("contactperson").Value))
            Case "DEBIT->PARTYREFBY" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("prefby").Value))
            ' PRINTNAME is returned as stored, trimmed, with no fallback to pname, unlike the
            ' SAMPLE version.
            Case "DEBIT->PARTYPRINTNAME" : ParameterValueNextSecond = LTrim(RTrim(Mytable3.Fields("PRINTNAME").Value))
            ' Any key not matched above is passed on, with the same arguments, to
            ' ParameterValueNextFour, and its result becomes this function's result. A new key
            ' added here takes precedence over the same key handled further down the chain.
            Case Else : ParameterValueNextSecond = ParameterValueNextFour(d1, d4, MyTempSale)
        End Select
    End Function

End Module
