' Builds an e-invoice detail table for a chosen set of sales invoices, credit notes or debit
' notes, reading the database through OleDb. The main routine reads the company row for the
' dispatch fields. It then walks the tax accounts to generate per-account SUM expressions and
' column aliases, and splices them into one of three nested queries chosen by the document type.
' The filled result is trimmed, null-normalised and added to the gstHsn data set as eInvoice
' Detail, and can also be copied cell by cell into dtMain with a summary row. BuildInListLiteral
' turns the caller's bill list into the IN list every query filters on.
Imports System.Data.OleDb
Partial Public Class clsPmsToTallyExport


    ''' <summary>
    ''' The expressions and queries are built only when prjnm is exactly "PMS". InvType must be
    ''' "Sale" in that exact case, or "Credit Note" / "Debit Note" in any case, since those two are
    ''' compared through ToUpper. bill_no is parsed by BuildInListLiteral. FromDate and ToDate bound
    ''' the document date inclusively through BETWEEN. pflag decides whether the rows are also laid
    ''' into dtMain. asCon is used for every query and must stay open for the whole call.
    ''' </summary>
    Private Sub MRV_EINVOICINGREPORT(ByVal dtMain As DataTable, ByVal FromDate As Date, ByVal ToDate As Date, ByVal asCon As OleDbConnection, ByVal bill_no As String, ByVal dtMn As DataTable, Optional ByVal useCusParty As Boolean = True, Optional ByVal ExNilAll As Boolean = False, Optional ByVal ExNilHsn As Boolean = False, Optional ByVal ExAll As Boolean = False, Optional ByVal ExHsn As Boolean = False, Optional ByVal NilAll As Boolean = False, Optional ByVal NilHsn As Boolean = False, Optional ByVal NonGstAll As Boolean = False, Optional ByVal NonGstHsn As Boolean = False, Optional ByVal NonOpt As Boolean = False, Optional ByVal pflag As Boolean = False, Optional ByVal prjnm As String = "PMS", Optional ByVal InvType As String = "")
        Dim dtExportData As New DataTable
        Dim dtTempParty As New DataTable
        Dim dtTempTransport As New DataTable
        Dim rwP As DataRow
        Dim iname As Integer
        Dim cname As Integer
        Dim csname As Integer
        Dim aSBexcelfile As String
        Dim aSBWorksheet As String
        Dim pitem As Integer
        Dim pcname As Integer
        Dim pccsname As Integer
        Dim react2 As Integer
        Dim Header As String
        Dim rcharge As String
        Dim eComm As String
        Dim CrDrN As String
        Dim slryn As String
        Dim dbnn As String
        Dim cdbn As String
        Dim igst As String
        Dim EsFilter As String
        Dim EsFilternonop As String
        Dim BilledInStateFilter As String
        Dim BilledInStateFilterNonOpt As String
        Dim address1 As String
        Dim PLACEOFSUPPLY As String
        Dim address2 As String
        Dim City As String
        Dim state As String
        Dim pincode As String
        Dim phone1 As String
        Dim email As String
        Dim ITEMCODES As String
        Dim Y As Object
        Dim Bill As String
        Dim BILLDATEfilter As String
        Dim ym As String
        Dim X As Object
        Dim igstepayable As String
        Dim Sale_Filter As String
        Dim EsFilterCall As String
        Dim SaleFilterCall As String
        Dim FilterWithDisc As String
        'For Einvoice
        Dim parcnt As Integer
        Dim axiamt As String
        Dim onamount As String
        Dim onamounto As String
        Dim asfetch As Integer
        Dim gsttaxableamt As String

        Dim dtCommDetail As New DataTable
        Dim dtTempTaxPlan As New DataTable
        Dim dtTempTaxPlanStr As New DataTable
        Dim dtMain1 As New DataTable
        Dim igstsaleamount As String
        Dim gstinNILEx As String
        Dim gstinNILExsr As String
        Dim gstinNILEx1B As String
        Dim gstinNILExsr1B As String
        Dim gstinNILEx0C As String
        Dim gstinNILExsr0C As String
        Dim gstinNILEx0D As String
        Dim gstinNILExsr0D As String

        Dim sgstsaleamount As String
        Dim cgstsaleamount As String
        Dim totalcgst As String
        Dim totalsgst As String
        Dim totaligst As String
        Dim totalcess As String
        Dim totalItotal As String
        Dim conv As String

        Dim ssql As String
        Dim cessamtcr As String
        Dim dtproductVat As New DataTable

        dtTempTaxPlan = pmsFillTable("Select * from taxplan", asCon)
        dtTempTaxPlanStr = pmsFillTable("select * from taxplanstructure", asCon)
        dtTempParty = pmsFillTable("select * from Party", asCon)

        Dim dtSTCode As New DataTable

        ' A left join keeps the company row even when its state code has no statemaster entry; in
        ' that case StateName comes back null and ToString below turns it into an empty string.
        dtSTCode = pmsFillTable("select Company.name,Company.address1,Company.address2,Company.city,Company.pincode,Company.statecode as STCODE,statemaster.statename from Company left join statemaster on company.statecode=statemaster.statecode", asCon)

        Dim stcd As Object = 0
        Dim stnm1 As Object = ""
        Dim stnm2 As Object = ""
        Dim stnm3 As Object = ""
        Dim stnm4 As Object = ""
        Dim stnm5 As Object = ""
        Dim stnm6 As Object = ""
        ' Only the first Company row is read, so the table must hold at least one row or Rows(0)
        ' throws. Each value has its single quotes doubled. All but the state code are wrapped in
        ' quotes so they can be spliced into the SELECT lists below as string literals; a city
        ' O'Neil becomes 'O''Neil'. stcd stays unquoted because the query puts it inside quotes
        ' itself when comparing it with Party.STATECODE.
        stcd = dtSTCode.Rows(0)("STCODE").ToString().Replace("'", "''")
        stnm1 = "'" & dtSTCode.Rows(0)("name").ToString().Replace("'", "''") & "'"
        stnm2 = "'" & dtSTCode.Rows(0)("address1").ToString().Replace("'", "''") & "'"
        stnm3 = "'" & dtSTCode.Rows(0)("address2").ToString().Replace("'", "''") & "'"
        stnm4 = "'" & dtSTCode.Rows(0)("city").ToString().Replace("'", "''") & "'"
        stnm5 = "'" & dtSTCode.Rows(0)("pincode").ToString().Replace("'", "''") & "'"
        stnm6 = "'" & dtSTCode.Rows(0)("StateName").ToString().Replace("'", "''") & "'"

        'Doc No. / Inv no.
        Dim inv As String = ""
        Dim Item As Integer = 1
        'Rchage = Reverse Charge
        Dim Rchage As String = ""
        Dim comasSub As String = ""
        iname = 0
        cname = 0
        Dim strCat As String = ""
        Dim impexp As String = ""
        Dim remremk As String = ""
        Dim dsrate As String = ""
        Dim tin As String = ""

        ' This project test goes through UCase, so it ignores case. With useCusParty true, PMS and
        ' TMS set Item to 1 and HMS sets iname to 7.
        If useCusParty = True Then
            If UCase(prjnm) = "PMS" Or UCase(prjnm) = "TMS" Then
                Item = 1

            ElseIf UCase(prjnm) = "HMS" Then
                iname = 7
            End If
        End If

        Dim dtImp As New DataTable
        Dim dtImpRet As New DataTable
        Dim dtSaleAmount As New DataTable
        Dim dtCont As New DataTable
        Dim dtCust As New DataTable

        '3. EINVOICING 
        gstinNILEx = ""
        gstinNILExsr = ""
        gstinNILEx1B = ""
        gstinNILExsr1B = ""
        gstinNILEx0C = ""
        gstinNILExsr0C = ""
        gstinNILEx0D = ""
        gstinNILExsr0D = ""
        ' The flag blocks run in this fixed order and each true flag overwrites gstinNILEx, so the
        ' last true one wins. Any Hsn flag or NonOpt resets all eight strings to empty, while
        ' ExNilAll, ExAll, NilAll and NonGstAll each substitute their own category clause.
        ' Example: ExNilAll and NilAll both true leave " or product.gstProdCategory=2 ". Adding
        ' NonOpt as well leaves an empty string.
        If ExNilAll = True Then

            gstinNILEx = " or product.gstProdCategory=3 or product.gstProdCategory=2 "

        End If
        If ExNilHsn = True Then
            gstinNILEx = ""
            gstinNILExsr = ""
            gstinNILEx1B = ""
            gstinNILExsr1B = ""
            gstinNILEx0C = ""
            gstinNILExsr0C = ""
            gstinNILEx0D = ""
            gstinNILExsr0D = ""
        End If
        If ExAll = True Then
            gstinNILEx = " or product.gstProdCategory=3 "
        End If
        If ExHsn = True Then
            gstinNILEx = ""
            gstinNILExsr = ""
            gstinNILEx1B = ""
            gstinNILExsr1B = ""
            gstinNILEx0C = ""
            gstinNILExsr0C = ""
            gstinNILEx0D = ""
            gstinNILExsr0D = ""
        End If

        If NilAll = True Then
            gstinNILEx = " or product.gstProdCategory=2 "
        End If
        If NilHsn = True Then
            gstinNILEx = ""
            gstinNILExsr = ""
            gstinNILEx1B = ""
            gstinNILExsr1B = ""
            gstinNILEx0C = ""
            gstinNILExsr0C = ""
            gstinNILEx0D = ""
            gstinNILExsr0D = ""
        End If

        If NonGstAll = True Then
            gstinNILEx = " or product.gstProdCategory=4 "
        End If
        If NonGstHsn = True Then
            gstinNILEx = ""
            gstinNILExsr = ""
            gstinNILEx1B = ""
            gstinNILExsr1B = ""
            gstinNILEx0C = ""
            gstinNILExsr0C = ""
            gstinNILEx0D = ""
            gstinNILExsr0D = ""
        End If
        If NonOpt = True Then
            gstinNILEx = ""
            gstinNILExsr = ""
            gstinNILEx1B = ""
            gstinNILExsr1B = ""
            gstinNILEx0C = ""
            gstinNILExsr0C = ""
            gstinNILEx0D = ""
            gstinNILExsr0D = ""
        End If

        ' Unlike the UCase test above, this comparison is case-sensitive, so a value such as "pms"
        ' skips the whole block that builds the expressions and the queries.
        If prjnm = "PMS" Then

            ' Default aliases for the five tax kinds. Each is replaced below by the
            ' taxplanstructure name whose gsttype matches: 0 SGST, 2 CGST, 1 IGST, 4 CESS, 3 ADL
            ' CESS. An alias keeps its default only when no structure row has that gsttype.
            Dim CGSTTAXAlias As String
            Dim SGSTTAXAlias As String
            Dim IGSTTAXAlias As String
            Dim CESSTAXAlias As String
            Dim ADLCESSTAXAlias As String
            CGSTTAXAlias = "[CGST]"
            SGSTTAXAlias = "[SGST]"
            IGSTTAXAlias = "[IGST]"
            CESSTAXAlias = "[CESS]"
            ADLCESSTAXAlias = "[ADL CESS]"
            Dim IntraState As Long = 0
            Dim InterState As Long = 0

            ' Lists the parties with accounttype 20 together with their rate and gsttype. The left
            ' joins keep an account that has no taxplan or structure row, returning it with null
            ' percent and gsttype. ORDER BY pcode makes the generated expressions list accounts in
            ' ascending code order. An account with two distinct percents or structures appears
            ' once per combination, and each row adds its own term.
            ssql = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20) order by pcode"
            dtMain1 = pmsFillTable(ssql, asCon)
            If dtMain1.Rows.Count > 0 Then

                Dim drIntra() As DataRow
                ' DataTable.Select counts the accounts that carry a positive rate: gsttype 2 rows
                ' go into IntraState and gsttype 0 rows into InterState. When IntraState is 0 and
                ' InterState is at least 1, the taxable-amount rule further down takes the ON_AMT
                ' column of every account, not only the gsttype 1 and 2 ones.
                drIntra = dtMain1.Select("gsttype=2 and percent>0")
                IntraState = drIntra.Length
                Dim drInter() As DataRow
                drInter = dtMain1.Select("gsttype=0 and percent>0")
                InterState = drInter.Length
                ' One pass over the accounts grows six SQL fragments at once. Five are tax sums
                ' per gsttype, plus the IGST positivity test and the taxable-base sum. Every row
                ' may add to the base sum, even when its gsttype is null.
                For ctr As Integer = 0 To dtMain1.Rows.Count - 1
                    Dim underscoreWord As String = dtMain1.Rows(ctr)("pname").ToString
                    ' The generated SQL refers to columns named code_name, with dots turned into @
                    ' and spaces removed. Example: pcode "0105" and pname "Out. GST 9" give the
                    ' column [105_Out@GST9], and [105_ON_AMT_Out@GST9] for its base. Val drops the
                    ' leading zeros and stops at the first non-numeric character, so "12A" gives
                    ' 12.
                    underscoreWord = underscoreWord.Replace(".", "@").Replace(" ", "")

                    Dim underscoreCode As Long = Val(dtMain1.Rows(ctr)("pcode").ToString)


                    If IsDBNull(dtMain1.Rows(ctr)("gsttype")) = False Then

                        ' Each gsttype feeds one accumulator: 0 SGST, 2 CGST, 1 IGST, 4 cess, 3
                        ' additional cess. Every term wraps SUM in iif(... is null,0,...), so an
                        ' account with no joined rows adds 0 instead of making the whole sum null.
                        ' Terms are joined with +. For example, gsttype 2 accounts 105 and 107
                        ' give iif(SUM([105_A]) is null,0,SUM([105_A]))+iif(SUM([107_B]) is
                        ' null,0,SUM([107_B])). The = comparisons are late bound against the
                        ' column's object value.
                        If dtMain1.Rows(ctr)("gsttype") = 0 Then
                            If sgstsaleamount = "" Then
                                sgstsaleamount = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            Else
                                sgstsaleamount = sgstsaleamount & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            End If
                        End If
                        If dtMain1.Rows(ctr)("gsttype") = 2 Then
                            If cgstsaleamount = "" Then
                                cgstsaleamount = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            Else
                                cgstsaleamount = cgstsaleamount & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            End If
                        End If
                        If dtMain1.Rows(ctr)("gsttype") = 1 Then
                            If igstsaleamount = "" Then
                                igstsaleamount = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            Else
                                igstsaleamount = igstsaleamount & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            End If
                            ' IGST accounts also build a boolean expression: each account's
                            ' null-safe sum > 0, joined with OR. It drives the Igst On Intra
                            ' column. That column is Y only when the party's state code equals the
                            ' company's and at least one IGST account sum is positive; otherwise
                            ' it is N.
                            If igstepayable = "" Then
                                igstepayable = "val(iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "])))>0"
                            Else
                                igstepayable = igstepayable & " or " & "val(iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "])))>0"
                            End If
                        End If
                        If dtMain1.Rows(ctr)("gsttype") = 4 Then
                            If cessamtcr = "" Then
                                cessamtcr = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            Else
                                cessamtcr = cessamtcr & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            End If
                        End If
                        If dtMain1.Rows(ctr)("gsttype") = 3 Then
                            If axiamt = "" Then
                                axiamt = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            Else
                                axiamt = axiamt & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"
                            End If

                        End If
                    End If
                    ' onamount gathers the ON_AMT base column of selected accounts. An account is
                    ' taken when its gsttype is 2 or 1, when gsttype is null, or when gsttype is 0
                    ' with rate 0. Every account is taken when no gsttype 2 rate is positive but a
                    ' gsttype 0 rate is. Example: a 9% type 2 account and a 9% type 0 account in
                    ' the same plan add only the type 2 account's ON_AMT, so one base sum is
                    ' collected for the pair.
                    gsttaxableamt = "[ON AMT(T)]"
                    ' onamount is not assigned before the loop, and VB string comparison treats
                    ' Nothing as equal to "". Until some account qualifies, each account takes
                    ' this branch, which restarts onamounto with that account's term. Once
                    ' onamount holds a term, later accounts go to the Else branch and append with
                    ' +.
                    If onamount = "" Then
                        onamounto = "iif(SUM([" & underscoreCode & "_" & underscoreWord & "])is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"


                        If IsDBNull(dtMain1.Rows(ctr)("gsttype")) = False Then
                            ' The qualifying rule is repeated in the Else branch, so a change to
                            ' which accounts count toward the taxable base has to be made in both
                            ' places.
                            If dtMain1.Rows(ctr)("gsttype") = 2 Or dtMain1.Rows(ctr)("gsttype") = 1 Or (IntraState = 0 And InterState >= 1) Then
                                onamount = "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"

                            ElseIf Val(dtMain1.Rows(ctr)("gsttype").ToString) = 0 And Val(dtMain1.Rows(ctr)("percent").ToString) = 0 Then

                                onamount = "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"

                            End If

                        Else
                            onamount = "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"

                        End If
                    Else
                        onamounto = onamounto & "+" & "iif(SUM([" & underscoreCode & "_" & underscoreWord & "])is null,0,SUM([" & underscoreCode & "_" & underscoreWord & "]))"


                        If IsDBNull(dtMain1.Rows(ctr)("gsttype")) = False Then
                            If dtMain1.Rows(ctr)("gsttype") = 2 Or dtMain1.Rows(ctr)("gsttype") = 1 Or (IntraState = 0 And InterState >= 1) Then
                                onamount = onamount & "+" & "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"
                            ElseIf Val(dtMain1.Rows(ctr)("gsttype").ToString) = 0 And Val(dtMain1.Rows(ctr)("percent").ToString) = 0 Then

                                onamount = onamount & "+" & "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"

                            End If
                        Else
                            onamount = onamount & "+" & "iif(SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]) is null,0,SUM([" & underscoreCode & "_ON_AMT_" & underscoreWord & "]))"
                        End If
                    End If
                Next
                ' A second pass reads StructureName per gsttype. When several structures share a
                ' gsttype, the last row returned sets the alias. Only the additional-cess name is
                ' wrapped in brackets here; the others are used as stored, so they must already be
                ' usable as SQL aliases.
                ssql = "select distinct taxplanstructure.StructureName,taxplanstructure.gsttype from taxplanstructure"
                dtMain1 = pmsFillTable(ssql, asCon)

                If dtMain1.Rows.Count > 0 Then
                    For ctr As Integer = 0 To dtMain1.Rows.Count - 1
                        If IsDBNull(dtMain1.Rows(ctr)("gsttype")) = False Then
                            If dtMain1.Rows(ctr)("gsttype") = 0 Then
                                SGSTTAXAlias = dtMain1.Rows(ctr)("StructureName").ToString
                            End If

                            If dtMain1.Rows(ctr)("gsttype") = 2 Then
                                CGSTTAXAlias = dtMain1.Rows(ctr)("StructureName").ToString
                            End If
                            If dtMain1.Rows(ctr)("gsttype") = 1 Then
                                IGSTTAXAlias = dtMain1.Rows(ctr)("StructureName").ToString
                            End If
                            If dtMain1.Rows(ctr)("gsttype") = 4 Then
                                CESSTAXAlias = dtMain1.Rows(ctr)("StructureName").ToString
                            End If
                            If dtMain1.Rows(ctr)("gsttype") = 3 Then
                                ADLCESSTAXAlias = "[" & dtMain1.Rows(ctr)("StructureName").ToString & "]"
                            End If
                        End If
                    Next
                End If

                ' Each accumulator becomes one select item "(terms) AS alias" for the innermost
                ' query, and its total becomes SUM(alias) for the middle query. When no account of
                ' that kind exists, the item becomes "0 AS alias" and the total becomes the text
                ' 0, so the middle query still receives a valid operand. Example: a single type 2
                ' account gives "(iif(...)) AS [CGST]" and totalcgst "SUM([CGST])".
                If cgstsaleamount = "" Then
                    cgstsaleamount = "0" & " AS " & CGSTTAXAlias
                    totalcgst = 0
                Else
                    cgstsaleamount = "(" & cgstsaleamount & ")" & " AS " & CGSTTAXAlias
                    totalcgst = "SUM(" & CGSTTAXAlias & ")"
                End If

                If sgstsaleamount = "" Then
                    sgstsaleamount = "0" & " AS " & SGSTTAXAlias
                    totalsgst = 0
                Else
                    sgstsaleamount = "(" & sgstsaleamount & ")" & " AS " & SGSTTAXAlias
                    totalsgst = "SUM(" & SGSTTAXAlias & ")"
                End If

                If igstsaleamount = "" Then
                    igstsaleamount = "0" & " AS " & IGSTTAXAlias
                    totaligst = 0
                Else
                    igstsaleamount = "(" & igstsaleamount & ")" & " AS " & IGSTTAXAlias
                    totaligst = "SUM(" & IGSTTAXAlias & ")"
                End If
                If cessamtcr = "" Then
                    cessamtcr = "0" & " AS " & CESSTAXAlias
                    totalcess = 0
                Else
                    cessamtcr = "(" & cessamtcr & ")" & " AS " & CESSTAXAlias
                    totalcess = "SUM(" & CESSTAXAlias & ")"

                End If
                ' conv holds the additional-cess total. The middle query puts it into Cess Non
                ' Adval Amount5, and the outer query adds that to the ordinary cess to form Cess
                ' Amt.
                If axiamt = "" Then
                    axiamt = "0" & " AS " & ADLCESSTAXAlias
                    conv = 0
                Else
                    axiamt = "(" & axiamt & ")" & " AS " & ADLCESSTAXAlias
                    conv = "SUM(" & ADLCESSTAXAlias & ")"

                End If


                ' The taxable base is aliased [ON AMT(T)] in the innermost query. totalItotal sums
                ' it in the middle query, where it becomes Taxable Value5.
                onamount = "(" & onamount & ")" & " AS " & gsttaxableamt
                totalItotal = "SUM(" & gsttaxableamt & ")"
            End If


            ' Only an InvType of exactly "Sale" builds the sales query. Rows are limited to buyers
            ' with a non-empty GSTIN, invoice dates between the two dates inclusive, detail
            ' quantity above zero, and invoice numbers in the caller's list. The dates are written
            ' as #MM/dd/yyyy# literals, the month-first form Access SQL reads. Buyer POS uses the
            ' sale's supply state when it is set, otherwise the party's state.
            If InvType = "Sale" Then
                ' Shipping fields use the party's address when SUPDELIVERYISSAME is 1, or when it
                ' is null or 0 and all four delivery fields are empty; otherwise they use the
                ' sale's delivery fields, with Addr2 left empty. Discount adds prodwisediscount
                ' only when afterbefore is 2, then adds the cash discount. Other charges is
                ' freight plus other adjustments. Trans Mode maps 1 to 4 to Road, Rail, Air, Ship
                ' and anything else to empty. Vehicle Type is Regular only when an LR number
                ' exists.
                Sale_Filter = ""

                ' The innermost level (mrsql3) yields one row per invoice line group, with the
                ' generated per-account sums. mrsql4 aggregates the tax plans applicable for 1 by
                ' tax name, gsttype and afterbefore, and is joined on the line's TAXPER. The
                ' middle level groups by invoice and rate row and routes each SUM into Taxable
                ' Value5 or one tax column according to mrsql4.GSTTYPE. The outer level sums these
                ' per invoice. Example: an 18% plan with type 0 and type 2 rows puts taxable value
                ' and SGST on the type 0 row and CGST on the type 2 row, so the taxable value is
                ' counted once.
                Sale_Filter = "Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Invoice Number] as [Document Number *],Format([Invoice date],'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],[Buyer GSTIN *] ,[Buyer Legal Name *],'' as [Buyer Trade Name ],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer State *],[Buyer Phone Number],[Buyer Email Id],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],SUM([Taxable Value5]) AS [Total Taxable value *],SUM([State/UT Tax5]) AS [Sgst Amt],SUM([Central Tax5]) AS [Cgst Amt],SUM([Integrated Tax5]) AS [Igst Amt],(SUM([Cess Amount5])+sum([Cess Non Adval Amount5])) AS [Cess Amt], SUM([State Cess Amt5]) AS [State Cess Amt],[Discount],[Other charges],[Round off], " & _
                "[Total Invoice value *],'' as [Shipping Bill No],'' as [Shipping Bill Dt],'' as [Port],'No' as [Supplier Refund],'' as [Foreign Currency],'' as [Country Code],0 as [Export Duty Amount],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , invdate from(" & _
                " Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],iif(afterbefore=2,sale.prodwisediscount,0) + sale.cashdiscount as[Discount],[Other charges],[Round off],bstno as [Buyer GSTIN *] ,PartyName as [Buyer Legal Name *],invno as [Invoice Number],Format(invdate,'dd/MM/yyyy') as [Invoice date], gross as [Total Invoice value *],STATECODE & ' - ' & StateName as [Place Of Supply],iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE) as [Ratetype],mrsql4.taxwprcnt as [Rate5], iif(mrsql4.GSTTYPE=0 or mrsql4.GSTTYPE=1 or mrsql4.GSTTYPE is null," & totalItotal & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1," & totaligst & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2," & totalcgst & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0," & totalsgst & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & totalcess & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & conv & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , invdate from( " & _
                " Select distinct 'B2B' AS [Supply Type code *],'N' AS [Reverse Charge],'' AS [e-Comm GSTIN],iif((Party.STATECODE = '" & stcd & "') AND (" & igstepayable & "),'Y','N') as [Igst On Intra],  " & _
                " 'INV' as [Document Type *],iif(sale.STATECODESUPPLY is null or sale.STATECODESUPPLY =''," & _
                "StateMaster.StateName,state2.StateName) as [Buyer POS *],party.address1 as [Buyer Addr1 *],party.address2 as [Buyer Addr2],party.city as [Buyer Location *],party.pincode as [Buyer Pin Code],party.email as [Buyer Email Id],party.phone1 as [Buyer Phone Number],StateMaster.StateName as [Buyer State *]," & stnm1 & " as [Dispatch Name]," & stnm2 & " as [Dispatch Addr1]," & stnm3 & " as [Dispatch Addr2]," & stnm4 & " as [Dispatch Location]," & stnm5 & " as [Dispatch Pin Code]," & stnm6 & " as [Dispatch State], " & _
                " party.bstno as [Shipping GSTIN],party.pname as [Shipping Legal Name],'' as [Shipping Trade Name], " & _
                " IIf(sale.SUPDELIVERYISSAME = 1 OR ((sale.SUPDELIVERYISSAME IS NULL or sale.SUPDELIVERYISSAME=0) AND ((sale.ADDRESSOFDELIVERY IS NULL OR sale.ADDRESSOFDELIVERY='') AND (sale.PLACEOFDELIVERY IS NULL OR sale.PLACEOFDELIVERY='') AND (sale.DELIVERYSTATE IS NULL OR sale.DELIVERYSTATE='') AND (SALE.Deliverypincode is null or SALE.Deliverypincode=''))),party.address1,sale.ADDRESSOFDELIVERY) as [Shipping Addr1], " & _
                " iif(sale.SUPDELIVERYISSAME = 1 Or ((sale.SUPDELIVERYISSAME Is NULL Or sale.SUPDELIVERYISSAME=0) And ((sale.ADDRESSOFDELIVERY Is NULL Or sale.ADDRESSOFDELIVERY='') AND (sale.PLACEOFDELIVERY IS NULL OR sale.PLACEOFDELIVERY='') AND (sale.DELIVERYSTATE IS NULL OR sale.DELIVERYSTATE='') AND (SALE.Deliverypincode is null or SALE.Deliverypincode=''))),party.address2,'') as [Shipping Addr2], " & _
                " iif(sale.SUPDELIVERYISSAME = 1 OR ((sale.SUPDELIVERYISSAME IS NULL or sale.SUPDELIVERYISSAME=0) AND ((sale.ADDRESSOFDELIVERY IS NULL OR sale.ADDRESSOFDELIVERY='') AND (sale.PLACEOFDELIVERY IS NULL OR sale.PLACEOFDELIVERY='') AND (sale.DELIVERYSTATE IS NULL OR sale.DELIVERYSTATE='') AND (SALE.Deliverypincode is null or SALE.Deliverypincode=''))),party.City,sale.PLACEOFDELIVERY) as [Shipping Location], " & _
                " iif(sale.SUPDELIVERYISSAME = 1 Or ((sale.SUPDELIVERYISSAME Is NULL Or sale.SUPDELIVERYISSAME=0) And ((sale.ADDRESSOFDELIVERY Is NULL Or sale.ADDRESSOFDELIVERY='') AND (sale.PLACEOFDELIVERY IS NULL OR sale.PLACEOFDELIVERY='') AND (sale.DELIVERYSTATE IS NULL OR sale.DELIVERYSTATE='') AND (SALE.Deliverypincode is null or SALE.Deliverypincode=''))),party.pincode,SALE.Deliverypincode) as [Shipping Pin Code],  " & _
                " iif(sale.SUPDELIVERYISSAME = 1 OR ((sale.SUPDELIVERYISSAME IS NULL or sale.SUPDELIVERYISSAME=0) AND ((sale.ADDRESSOFDELIVERY IS NULL OR sale.ADDRESSOFDELIVERY='') AND (sale.PLACEOFDELIVERY IS NULL OR sale.PLACEOFDELIVERY='') AND (sale.DELIVERYSTATE IS NULL OR sale.DELIVERYSTATE='') AND (SALE.Deliverypincode is null or SALE.Deliverypincode=''))),StateMaster.StateName,state1.StateName) as [Shipping State], " & _
                " sale.cashdiscount,sale.prodwisediscount,(sale.frieght+sale.Otheradj) as [Other charges],sale.roundedoff as [Round off],'S' as doctype,sale.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, sale.gross,product.pno1 as ProductCode, " & _
                " product.pname as ProductName,SALEDETAIL.TAXPER , " & _
                " sale_taxac.prodpos,saledetail.productpos,product.gstProdCategory, saledetail.batchno,saledetail.quantity," & onamount & "," & cgstsaleamount & "," & sgstsaleamount & "," & igstsaleamount & "," & cessamtcr & "," & axiamt & ",TransportMaster.transId AS [Trans ID],sale.transport as [Trans Name],IIF(sale.TransModeNo=1,'Road',IIF(sale.TransModeNo=2,'Rail',IIF(sale.TransModeNo=3,'Air',IIF(sale.TransModeNo=4,'Ship','')))) AS [Trans Mode],sale.PartyDistanceInKM as [Distance],sale.lrno as [Trans Doc No],sale.lrdate as [Trans Doc Date],sale.VehicleNo as [Vehicle No],iif(sale.lrno is null or sale.lrno='','','Regular') as [Vehicle Type] from (((((((" & _
                 " sale left join Sale_TaxAc on sale.invno=Sale_TaxAc.invno )left join party on sale.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode) " & _
                 " left JOIN SALEDETAIL ON (SALE_TAXaC.INVNO=SALEDETAIL.INVNO AND SALE_TAXaC.PNO1=SALEDETAIL.PNO1 AND SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO and iif(sale_taxac.prodpos is null,0,sale_taxac.prodpos)=iif(saledetail.productpos is null,0,saledetail.productpos))) " & _
                 " left join product on Saledetail.pno1=product.pno1)LEFT JOIN TransportMaster on ltrim(rtrim(sale.Transport))=ltrim(rtrim(TransportMaster.Transportname)))LEFT JOIN statemaster as state1 on sale.DELIVERYSTATE=state1.statecode)LEFT JOIN statemaster as state2 on sale.STATECODESUPPLY=state2.statecode where party.bstno <>'' and sale.invdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & _
                 Format(ToDate, "MM/dd/yyyy") & "# and saledetail.quantity > 0  and sale.invno in (" & BuildInListLiteral(bill_no) & ") " & _
                 " group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, sale.gross,product.pno1, " & _
                 " Product.pname ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos,product.gstProdCategory, saledetail.batchno, " & _
                 " saledetail.quantity ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,sale.PLACEOFSUPPLY,party.PLACEOFSUPPLY,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,sale.cashdiscount,sale.prodwisediscount,sale.frieght,sale.Otheradj,sale.roundedoff,TransportMaster.transId,sale.transport,sale.TransModeNo,sale.PartyDistanceInKM ,sale.lrno ,sale.lrdate,sale.VehicleNo,sale.SUPDELIVERYISSAME,sale.ADDRESSOFDELIVERY,sale.PLACEOFDELIVERY,state1.StateName,state2.StateName,sale.STATECODESUPPLY,sale.DELIVERYSTATE,sale.Deliverypincode" & _
                 " ) as mrsql3 " & _
                 " left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE from ( " & _
                 " select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt  ,party.pname as tx, " & _
                 " taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby) " & _
                 " group by taxname,GSTTYPE,afterbefore) as mrsql4 on mrsql3.taxper=mrsql4.taxname group by [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],afterbefore,sale.cashdiscount,sale.prodwisediscount,[Other charges],[Round off],bstno ,  PartyName,invdate,invno, STATECODE,SEZTYPE,  StateName, gross,mrsql4.taxwprcnt,mrsql4.GSTTYPE,seriesname,csno,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by invdate,seriesname,csno,mrsql4.taxwprcnt) " & _
                 "GROUP BY [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],[Discount],[Other charges],[Round off],[Buyer GSTIN *] ,[Buyer Legal Name *],[Invoice Number],[Invoice date], [Total Invoice value *],seriesname,csno ,invdate,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by invdate,seriesname,csno "

            ElseIf InvType.ToUpper = "CREDIT NOTE" Then

                ' Mirrors the sales query over Credit, Credit_TaxAc and creditdetail, with
                ' document type CRN, creditdate and creditno. The term iif(afterbefore=2,0,0)
                ' always adds 0, so Discount is just cashdiscountamt. Other charges is fixed at 0.
                ' The tax plan is joined on creditdetail.taxtype. The shipping pin code, and the
                ' empty-delivery test, read DELIVERYPARTYCODE. The select ends with seriesname,
                ' csno and creditdate, which are the three columns removed after the fill.
                Sale_Filter = "Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Invoice Number] as [Document Number *],Format([Invoice date],'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],[Buyer GSTIN *] ,[Buyer Legal Name *],'' as [Buyer Trade Name ],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer State *],[Buyer Phone Number],[Buyer Email Id],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State] ,SUM([Taxable Value5]) AS [Total Taxable value *],SUM([State/UT Tax5]) AS [Sgst Amt],SUM([Central Tax5]) AS [Cgst Amt],SUM([Integrated Tax5]) AS [Igst Amt],(SUM([Cess Amount5])+sum([Cess Non Adval Amount5])) AS [Cess Amt], SUM([State Cess Amt5]) AS [State Cess Amt],[Discount],0 as [Other charges],[Round off], " & _
                "[Total Invoice value *],'' as [Shipping Bill No],'' as [Shipping Bill Dt],'' as [Port],'No' as [Supplier Refund],'' as [Foreign Currency],'' as [Country Code],0 as [Export Duty Amount],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , creditdate from(" & _
                " Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],iif(afterbefore=2,0,0) + credit.cashdiscountamt as[Discount],[Round off],bstno as [Buyer GSTIN *] ,PartyName as [Buyer Legal Name *],creditno as [Invoice Number],Format(creditdate,'dd/MM/yyyy') as [Invoice date], gross as [Total Invoice value *],STATECODE & ' - ' & StateName as [Place Of Supply],iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE) as [Ratetype],mrsql4.taxwprcnt as [Rate5], iif(mrsql4.GSTTYPE=0 or mrsql4.GSTTYPE=1 or mrsql4.GSTTYPE is null," & totalItotal & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1," & totaligst & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2," & totalcgst & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0," & totalsgst & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & totalcess & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & conv & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , creditdate from( " & _
                " Select distinct 'B2B' AS [Supply Type code *],'N' AS [Reverse Charge],'' AS [e-Comm GSTIN],iif((Party.STATECODE = '" & stcd & "') AND (" & igstepayable & "),'Y','N') as [Igst On Intra],  " & _
                " 'CRN' as [Document Type *],iif(Credit.STATECODESUPPLY is null or Credit.STATECODESUPPLY =''," & _
                "StateMaster.StateName,state2.StateName) as [Buyer POS *],party.address1 as [Buyer Addr1 *],party.address2 as [Buyer Addr2],party.city as [Buyer Location *],party.pincode as [Buyer Pin Code],party.email as [Buyer Email Id],party.phone1 as [Buyer Phone Number],StateMaster.StateName as [Buyer State *]," & stnm1 & " as [Dispatch Name]," & stnm2 & " as [Dispatch Addr1]," & stnm3 & " as [Dispatch Addr2]," & stnm4 & " as [Dispatch Location]," & stnm5 & " as [Dispatch Pin Code]," & stnm6 & " as [Dispatch State], " & _
                " party.bstno as [Shipping GSTIN],party.pname as [Shipping Legal Name],'' as [Shipping Trade Name], " & _
                " IIf(Credit.SUPDELIVERYISSAME = 1 OR ((Credit.SUPDELIVERYISSAME IS NULL or Credit.SUPDELIVERYISSAME=0) AND ((Credit.ADDRESSOFDELIVERY IS NULL OR Credit.ADDRESSOFDELIVERY='') AND (Credit.PLACEOFDELIVERY IS NULL OR Credit.PLACEOFDELIVERY='') AND (Credit.DELIVERYSTATE IS NULL OR Credit.DELIVERYSTATE='') AND (Credit.DELIVERYPARTYCODE is null ))),party.address1,Credit.ADDRESSOFDELIVERY) as [Shipping Addr1], " & _
                " iif(Credit.SUPDELIVERYISSAME = 1 Or ((Credit.SUPDELIVERYISSAME Is NULL Or Credit.SUPDELIVERYISSAME=0) And ((Credit.ADDRESSOFDELIVERY Is NULL Or Credit.ADDRESSOFDELIVERY='') AND (Credit.PLACEOFDELIVERY IS NULL OR Credit.PLACEOFDELIVERY='') AND (Credit.DELIVERYSTATE IS NULL OR Credit.DELIVERYSTATE='') AND (Credit.DELIVERYPARTYCODE is null ))),party.address2,'') as [Shipping Addr2], " & _
                " iif(Credit.SUPDELIVERYISSAME = 1 OR ((Credit.SUPDELIVERYISSAME IS NULL or Credit.SUPDELIVERYISSAME=0) AND ((Credit.ADDRESSOFDELIVERY IS NULL OR Credit.ADDRESSOFDELIVERY='') AND (Credit.PLACEOFDELIVERY IS NULL OR Credit.PLACEOFDELIVERY='') AND (Credit.DELIVERYSTATE IS NULL OR Credit.DELIVERYSTATE='') AND (Credit.DELIVERYPARTYCODE is null ))),party.City,Credit.PLACEOFDELIVERY) as [Shipping Location], " & _
                " iif(Credit.SUPDELIVERYISSAME = 1 Or ((Credit.SUPDELIVERYISSAME Is NULL Or Credit.SUPDELIVERYISSAME=0) And ((Credit.ADDRESSOFDELIVERY Is NULL Or Credit.ADDRESSOFDELIVERY='') AND (Credit.PLACEOFDELIVERY IS NULL OR Credit.PLACEOFDELIVERY='') AND (Credit.DELIVERYSTATE IS NULL OR Credit.DELIVERYSTATE='') AND (Credit.DELIVERYPARTYCODE is null ))),party.pincode,Credit.DELIVERYPARTYCODE) as [Shipping Pin Code],  " & _
                " iif(Credit.SUPDELIVERYISSAME = 1 OR ((Credit.SUPDELIVERYISSAME IS NULL or Credit.SUPDELIVERYISSAME=0) AND ((Credit.ADDRESSOFDELIVERY IS NULL OR Credit.ADDRESSOFDELIVERY='') AND (Credit.PLACEOFDELIVERY IS NULL OR Credit.PLACEOFDELIVERY='') AND (Credit.DELIVERYSTATE IS NULL OR Credit.DELIVERYSTATE='') AND (Credit.DELIVERYPARTYCODE is null ))),StateMaster.StateName,state1.StateName) as [Shipping State], " & _
                " credit.cashdiscountamt, Credit.roundedoff as [Round off],Credit.creditno,Credit.seriesname,Credit.csno , Credit.creditdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, Credit.gross,product.pno1 as ProductCode, " & _
                " product.pname as ProductName,creditdetail.taxtype , " & _
                " Credit_TaxAc.prodpos,creditdetail.ProductPos,product.gstProdCategory, creditdetail.batchno,creditdetail.quantity," & onamount & "," & cgstsaleamount & "," & sgstsaleamount & "," & igstsaleamount & "," & cessamtcr & "," & axiamt & ",TransportMaster.transId AS [Trans ID],Credit.transport as [Trans Name],IIF(Credit.TransModeNo=1,'Road',IIF(Credit.TransModeNo=2,'Rail',IIF(Credit.TransModeNo=3,'Air',IIF(Credit.TransModeNo=4,'Ship','')))) AS [Trans Mode],Credit.PartyDistanceInKM as [Distance],Credit.lrno as [Trans Doc No],Credit.lrdate as [Trans Doc Date],Credit.VehicleNo as [Vehicle No],iif(Credit.lrno is null or Credit.lrno='','','Regular') as [Vehicle Type] from (((((((" & _
                 " Credit left join Credit_TaxAc on Credit.creditno=Credit_TaxAc.invno )left join party on Credit.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode) " & _
                 " left JOIN creditdetail ON (Credit_TaxAc.invno=creditdetail.creditno AND Credit_TaxAc.PNO1=creditdetail.PNO1 AND Credit_TaxAc.BATCHNO=creditdetail.BATCHNO and iif(Credit_TaxAc.prodpos is null,0,Credit_TaxAc.prodpos)=iif(creditdetail.productpos is null,0,creditdetail.productpos))) " & _
                 " left join product on creditdetail.pno1=product.pno1)LEFT JOIN TransportMaster on ltrim(rtrim(Credit.Transport))=ltrim(rtrim(TransportMaster.Transportname)))LEFT JOIN statemaster as state1 on Credit.DELIVERYSTATE=state1.statecode)LEFT JOIN statemaster as state2 on Credit.STATECODESUPPLY=state2.statecode where party.bstno <>'' and Credit.creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & _
                 Format(ToDate, "MM/dd/yyyy") & "# and creditdetail.quantity > 0  and Credit.creditno in (" & BuildInListLiteral(bill_no) & ") " & _
                 " group by Credit.creditno,Credit.seriesname,Credit.csno , Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, Credit.gross,product.pno1, " & _
                 " Product.pname ,creditdetail.taxtype ,Credit_TaxAc.prodpos,creditdetail.productpos,product.gstProdCategory, creditdetail.batchno, " & _
                 " creditdetail.quantity,creditdetail.quantityfree , creditdetail.qtyrepl,creditdetail.discount,Credit.PLACEOFSUPPLY,party.PLACEOFSUPPLY,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,Credit.cashdiscountamt,Credit.roundedoff,TransportMaster.transId,Credit.transport,Credit.TransModeNo,Credit.PartyDistanceInKM ,Credit.lrno ,Credit.lrdate,Credit.VehicleNo,Credit.SUPDELIVERYISSAME,Credit.ADDRESSOFDELIVERY,Credit.PLACEOFDELIVERY,state1.StateName,state2.StateName,Credit.STATECODESUPPLY,Credit.DELIVERYSTATE,Credit.DELIVERYPARTYCODE" & _
                 " ) as mrsql3 " & _
                 " left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE from ( " & _
                 " select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt  ,party.pname as tx, " & _
                 " taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby) " & _
                 " group by taxname,GSTTYPE,afterbefore) as mrsql4 on mrsql3.taxtype=mrsql4.taxname group by [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],credit.cashdiscountamt,[Round off],afterbefore,bstno ,  PartyName,creditdate,creditno, STATECODE,SEZTYPE,  StateName, gross,mrsql4.taxwprcnt,mrsql4.GSTTYPE,seriesname,csno,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by creditdate,seriesname,csno,mrsql4.taxwprcnt) " & _
                 "GROUP BY [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],[Discount],[Round off],[Buyer GSTIN *] ,[Buyer Legal Name *],[Invoice Number],[Invoice date], [Total Invoice value *],seriesname,csno ,creditdate,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by creditdate,seriesname,csno "

            ElseIf InvType.ToUpper = "DEBIT NOTE" Then


                ' Debit version with document type DBN. Buyer POS and every shipping field always
                ' come from the party and its state, and Discount is 0. When no plan row matches
                ' (mrsql4.GSTTYPE null), Ratetype is inferred from the totals: 1 if IGST is
                ' positive, else 2 if CGST is positive, else 0. Each tax column is then filled
                ' when its own total is positive. Rate5 falls back to total tax divided by taxable
                ' value times 100, with a zero base replaced by 1. Example: taxable 1000, CGST 90
                ' and SGST 90 give 18.
                Sale_Filter = "Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Invoice Number] as [Document Number *],Format([Invoice date],'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],[Buyer GSTIN *] ,[Buyer Legal Name *],'' as [Buyer Trade Name ],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer State *],[Buyer Phone Number],[Buyer Email Id],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State] ,SUM([Taxable Value5]) AS [Total Taxable value *],SUM([State/UT Tax5]) AS [Sgst Amt],SUM([Central Tax5]) AS [Cgst Amt],SUM([Integrated Tax5]) AS [Igst Amt],(SUM([Cess Amount5])+sum([Cess Non Adval Amount5])) AS [Cess Amt], SUM([State Cess Amt5]) AS [State Cess Amt],[Discount],0 as [Other charges],[Round off], " & _
                "[Total Invoice value *],'' as [Shipping Bill No],'' as [Shipping Bill Dt],'' as [Port],'No' as [Supplier Refund],'' as [Foreign Currency],'' as [Country Code],0 as [Export Duty Amount],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , creditdate from(" & _
                " Select [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], " & _
                "[Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],0 as [Discount],[Round off],bstno as [Buyer GSTIN *] ,PartyName as [Buyer Legal Name *],creditno as [Invoice Number],Format(creditdate,'dd/MM/yyyy') as [Invoice date], gross as [Total Invoice value *],STATECODE & ' - ' & StateName as [Place Of Supply],iif(mrsql4.GSTTYPE is null,iif(" & totaligst & ">0,1,iif(" & totalcgst & ">0,2,iif(" & totalsgst & ">0,0,0))),iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE)) as [Ratetype],iif(mrsql4.taxwprcnt is null or mrsql4.taxwprcnt=0,(((" & totaligst & "+" & totalcgst & "+" & totalsgst & ")/iif(" & totalItotal & "=0,1," & totalItotal & "))*100),mrsql4.taxwprcnt) as [Rate5], iif(mrsql4.GSTTYPE=0 or mrsql4.GSTTYPE=1 or mrsql4.GSTTYPE is null," & totalItotal & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1 or (mrsql4.GSTTYPE is null and " & totaligst & ">0)," & totaligst & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2 or (mrsql4.GSTTYPE is null and " & totalcgst & ">0)," & totalcgst & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0 or (mrsql4.GSTTYPE is null and " & totalsgst & ">0)," & totalsgst & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & totalcess & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & conv & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type],seriesname,csno , creditdate from( " & _
                " Select distinct 'B2B' AS [Supply Type code *],'N' AS [Reverse Charge],'' AS [e-Comm GSTIN],iif((Party.STATECODE = '" & stcd & "') AND (" & igstepayable & "),'Y','N') as [Igst On Intra],  " & _
                " 'DBN' as [Document Type *],StateMaster.StateName as [Buyer POS *],party.address1 as [Buyer Addr1 *],party.address2 as [Buyer Addr2],party.city as [Buyer Location *],party.pincode as [Buyer Pin Code],party.email as [Buyer Email Id],party.phone1 as [Buyer Phone Number],StateMaster.StateName as [Buyer State *]," & stnm1 & " as [Dispatch Name]," & stnm2 & " as [Dispatch Addr1]," & stnm3 & " as [Dispatch Addr2]," & stnm4 & " as [Dispatch Location]," & stnm5 & " as [Dispatch Pin Code]," & stnm6 & " as [Dispatch State], " & _
                " party.bstno as [Shipping GSTIN],party.pname as [Shipping Legal Name],'' as [Shipping Trade Name],party.address1 as [Shipping Addr1],party.address2 as [Shipping Addr2],party.City as [Shipping Location],party.pincode as [Shipping Pin Code],StateMaster.StateName as [Shipping State], " & _
                " Debit.roundedoff as [Round off],Debit.creditno,Debit.seriesname,Debit.csno , Debit.creditdate, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, Debit.gross,product.pno1 as ProductCode, " & _
                " product.pname as ProductName,debitdetail.taxtype , " & _
                " Debit_TaxAc.prodpos,debitdetail.ProductPos,product.gstProdCategory, debitdetail.batchno,debitdetail.quantity," & onamount & "," & cgstsaleamount & "," & sgstsaleamount & "," & igstsaleamount & "," & cessamtcr & "," & axiamt & ",TransportMaster.transId AS [Trans ID],Debit.transport as [Trans Name],IIF(Debit.TransModeNo=1,'Road',IIF(Debit.TransModeNo=2,'Rail',IIF(Debit.TransModeNo=3,'Air',IIF(Debit.TransModeNo=4,'Ship','')))) AS [Trans Mode],Debit.PartyDistanceInKM as [Distance],Debit.lrno as [Trans Doc No],Debit.lrdate as [Trans Doc Date],Debit.VehicleNo as [Vehicle No],iif(Debit.lrno is null or Debit.lrno='','','Regular') as [Vehicle Type] from (((((" & _
                 " Debit left join Debit_TaxAc on Debit.creditno=Debit_TaxAc.invno )left join party on Debit.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode) " & _
                 " left JOIN debitdetail ON (Debit_TaxAc.invno=debitdetail.creditno AND Debit_TaxAc.PNO1=debitdetail.PNO1 AND Debit_TaxAc.BATCHNO=debitdetail.BATCHNO and iif(Debit_TaxAc.prodpos is null,0,Debit_TaxAc.prodpos)=iif(debitdetail.productpos is null,0,debitdetail.productpos))) " & _
                 " left join product on debitdetail.pno1=product.pno1) LEFT JOIN TransportMaster on ltrim(rtrim(Debit.Transport))=ltrim(rtrim(TransportMaster.Transportname)) where party.bstno <>'' and Debit.creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & _
                 Format(ToDate, "MM/dd/yyyy") & "# and debitdetail.quantity > 0  and Debit.creditno in (" & BuildInListLiteral(bill_no) & ") " & _
                 " group by Debit.creditno,Debit.seriesname,Debit.csno , Debit.creditdate, Debit.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, Debit.gross,product.pno1, " & _
                 " Product.pname ,debitdetail.taxtype ,Debit_TaxAc.prodpos,debitdetail.productpos,product.gstProdCategory, debitdetail.batchno, " & _
                 " debitdetail.quantity,debitdetail.quantityfree,debitdetail.discount,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,Debit.roundedoff,TransportMaster.transId,Debit.transport,Debit.TransModeNo,Debit.PartyDistanceInKM ,Debit.lrno ,Debit.lrdate,Debit.VehicleNo" & _
                 " ) as mrsql3 " & _
                 " left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE from ( " & _
                 " select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt  ,party.pname as tx, " & _
                 " taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby) " & _
                 " group by taxname,GSTTYPE,afterbefore) as mrsql4 on mrsql3.taxtype=mrsql4.taxname group by [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],0,[Round off],afterbefore,bstno ,  PartyName,creditdate,creditno, STATECODE,SEZTYPE,  StateName, gross,mrsql4.taxwprcnt,mrsql4.GSTTYPE,seriesname,csno,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by creditdate,seriesname,csno,mrsql4.taxwprcnt) " & _
                 "GROUP BY [Supply Type code *],[Reverse Charge],[e-Comm GSTIN],[Igst On Intra], [Document Type *],[Buyer POS *],[Buyer Addr1 *],[Buyer Addr2],[Buyer Location *],[Buyer Pin Code],[Buyer Email Id],[Buyer Phone Number],[Buyer State *],[Dispatch Name],[Dispatch Addr1],[Dispatch Addr2],[Dispatch Location], " & _
                 "[Dispatch Pin Code],[Dispatch State],[Shipping GSTIN],[Shipping Legal Name],[Shipping Trade Name],[Shipping Addr1],[Shipping Addr2],[Shipping Location],[Shipping Pin Code],[Shipping State],[Discount],[Round off],[Buyer GSTIN *] ,[Buyer Legal Name *],[Invoice Number],[Invoice date], [Total Invoice value *],seriesname,csno ,creditdate,[Trans ID],[Trans Name],[Trans Mode],[Distance],[Trans Doc No],[Trans Doc Date],[Vehicle No],[Vehicle Type] order by creditdate,seriesname,csno "


            End If

        End If

        ' The table is emptied and recreated, but pmsFillTable then supplies the table that is
        ' actually used.
        dtSaleAmount.Clear()
        dtSaleAmount.Columns.Clear()
        dtSaleAmount.Dispose()
        dtSaleAmount = New DataTable
        dtSaleAmount = pmsFillTable(Sale_Filter, asCon)
        ' These three RemoveAt calls drop the last three columns of the outer select: seriesname,
        ' csno and the document date, which the query uses for ordering. This relies on each query
        ' keeping those three columns last; adding a column after them would remove a template
        ' column instead.
        dtSaleAmount.Columns.RemoveAt(dtSaleAmount.Columns.Count - 1)
        dtSaleAmount.Columns.RemoveAt(dtSaleAmount.Columns.Count - 1)
        dtSaleAmount.Columns.RemoveAt(dtSaleAmount.Columns.Count - 1)
        'following snippet is for vb.net to handel null value deu to refresh issue of database on 01 dec 2017 
        For Each row As DataRow In dtSaleAmount.Rows
            For Each col As DataColumn In dtSaleAmount.Columns
                ' Only String and Double columns are normalised. DBNull in other column types,
                ' such as Decimal or DateTime, is left as it is.
                If col.DataType = GetType(String) AndAlso IsDBNull(row(col)) Then
                    row(col) = String.Empty
                ElseIf col.DataType = GetType(Double) AndAlso IsDBNull(row(col)) Then
                    row(col) = 0
                End If
            Next
        Next


        ' DataTableCollection.Add throws DuplicateNameException when gstHsn already holds a table
        ' with this name, so any earlier eInvoice Detail table must be removed before the routine
        ' runs again on the same data set.
        dtSaleAmount.TableName = "eInvoice Detail"
        gstHsn.Tables.Add(dtSaleAmount)


        ' With pflag set, the rows are also copied into dtMain. One blank row is added first, then
        ' one more row for every cell copied, so dtMain grows by 1 + rows × columns and the extra
        ' rows stay empty. Data row Y is written at index Y+3. That requires dtMain to hold at
        ' least two rows on entry and at least as many columns as the trimmed result.
        If pflag Then
            rwP = dtMain.NewRow

            dtMain.Rows.Add(rwP)
            dtSaleAmount.Dispose()
            dtSaleAmount = New DataTable
            If gstHsn.Tables.Contains("eInvoice Detail") Then
                ' Reads back, by name, the table stored in gstHsn above. Y and X are Object loop
                ' variables, so the Rows and Item indexing below is late bound.
                dtSaleAmount = gstHsn.Tables.Item("eInvoice Detail")
                For Y = 0 To dtSaleAmount.Rows.Count - 1
                    For X = 0 To dtSaleAmount.Columns.Count - 1

                        rwP = dtMain.NewRow
                        dtMain.Rows.Add(rwP)

                        dtMain.Rows(Y + 3).Item(X) = dtSaleAmount.Rows(Y).Item(X)

                        ' Positions 4, 11 and 12 are rewritten as two-decimal text. Val reads the
                        ' leading number of the cell text, so 1180.5 becomes "1180.50", and text
                        ' with no leading number becomes "0.00".
                        If X = 4 Or X = 11 Or X = 12 Then

                            dtMain.Rows(Y + 3).Item(X) = Format(Val(dtMain.Rows(Y + 3).Item(X).ToString()), "########0.00")


                        End If


                    Next
                Next

            End If
            Dim n As Integer
            Dim m As Integer
            Dim pinvval As Double
            Dim ptaxval As Double
            Dim cesvalue As Double

            Dim dtGSTR As New DataTable
            Dim dtcus As New DataTable

            ' Counts distinct values of the recipient column to get n, then distinct invoice
            ' numbers to get m. DefaultView.ToTable(True, ...) throws if a named column is absent
            ' from the table, so these names must match columns of the filled result.
            dtcus = dtSaleAmount.DefaultView.ToTable(True, "GSTIN/UIN of Recipient")
            n = dtcus.Rows.Count
            dtcus.Dispose()
            dtcus = New DataTable
            dtcus = dtSaleAmount.DefaultView.ToTable(True, "Invoice Number")
            m = dtcus.Rows.Count
            dtcus.Dispose()
            dtcus = New DataTable
            dtcus = dtSaleAmount.DefaultView.ToTable(True, "Invoice Number", "Invoice Value")
            ' The invoice value is summed over distinct number/value pairs, so an invoice repeated
            ' on several rate rows is counted once: invoice A worth 1180 on two rows adds 1180,
            ' not 2360. Taxable value and cess are summed over every row. On an empty table
            ' Compute returns DBNull, which ToString and Val turn into 0.
            pinvval = Val(dtcus.Compute("sum([Invoice Value])", "").ToString)
            ptaxval = Val(dtSaleAmount.Compute("sum([Taxable Value])", "").ToString)
            cesvalue = Val(dtSaleAmount.Compute("sum([Cess Amount])", "").ToString)

            ' The summary goes into row 1 of dtMain: recipients in column 0, invoices in column 2,
            ' and the three amounts as two-decimal text in columns 4, 11 and 12, matching the
            ' positions formatted above.
            dtMain.Rows(1).Item(0) = n
            dtMain.Rows(1).Item(2) = m

            dtMain.Rows(1).Item(4) = Format(pinvval, "########0.00")
            dtMain.Rows(1).Item(11) = Format(ptaxval, "########0.00")
            dtMain.Rows(1).Item(12) = Format(cesvalue, "########0.00")

        End If

    End Sub

    ''' <summary>
    ''' Turns a free-form list of bill numbers into the body of an SQL IN list. Commas and
    ''' whitespace separate items. A single-quoted item may contain commas, spaces and doubled
    ''' quotes. Other items are written as numbers when they parse, otherwise as quoted strings.
    ''' Example: "'A''1', 12  x7" gives 'A''1',12,'x7'. Nothing or an empty list returns an empty
    ''' string.
    ''' </summary>
    Private Function BuildInListLiteral(ByVal list As String) As String
        Dim items As New System.Collections.Generic.List(Of String)
        Dim s As String = If(list, String.Empty)
        Dim i As Integer = 0
        While i < s.Length
            Dim c As Char = s(i)
            ' Inside quotes, characters are copied until an unpaired quote; a doubled '' adds a
            ' single quote and skips both characters.
            If c = "'"c Then
                Dim sb As New System.Text.StringBuilder
                i += 1
                While i < s.Length
                    If s(i) = "'"c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then
                            sb.Append("'"c)
                            i += 2
                        Else
                            Exit While
                        End If
                    Else
                        sb.Append(s(i))
                        i += 1
                    End If
                End While
                ' Steps past the closing quote. If the quote never closes, the scan stopped at the
                ' end and the rest of the text becomes the item. The value is escaped again by
                ' doubling its quotes, so each quoted item leaves as exactly one SQL string
                ' literal: A'1 becomes 'A''1'.
                i += 1
                items.Add("'" & sb.ToString().Replace("'", "''") & "'")
            ElseIf c = ","c OrElse Char.IsWhiteSpace(c) Then
                i += 1
            Else
                ' A bare token runs up to the next comma, quote or whitespace, so 12x'y' splits
                ' into the token 12x and the quoted item y.
                Dim start As Integer = i
                While i < s.Length AndAlso s(i) <> ","c AndAlso s(i) <> "'"c AndAlso Not Char.IsWhiteSpace(s(i))
                    i += 1
                End While
                Dim token As String = s.Substring(start, i - start)
                Dim num As Decimal
                ' Parsing uses the invariant culture, so the decimal point is always a dot. "007"
                ' becomes 7, "-3" stays -3, and "1.50" stays 1.50 because Decimal keeps the scale
                ' it was parsed with. An exponent form such as 1e3 fails NumberStyles.Number and
                ' is emitted quoted.
                If Decimal.TryParse(token, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, num) Then
                    items.Add(num.ToString(System.Globalization.CultureInfo.InvariantCulture))
                Else
                    items.Add("'" & token.Replace("'", "''") & "'")
                End If
            End If
        End While
        ' Items are joined with a bare comma and no spaces, in input order. Duplicates are kept.
        Return String.Join(",", items)
    End Function

    End Class
