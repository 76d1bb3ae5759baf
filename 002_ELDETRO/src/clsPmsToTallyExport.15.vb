' Builds the item-level e-invoice table for a chosen set of sales invoices, credit notes or debit
' notes and, on request, copies it into a caller-supplied sheet table with summary totals. The
' flow starts by reading tax plans, tax structures, parties and company data. It then turns each
' tax ledger party into SQL column expressions and picks output aliases from the tax structures.
' Those pieces are spliced into one four-level nested Access query for the document type. The
' filled result is normalised, its trailing sort columns are dropped, and nulls are cleared before
' it is stored in the shared gsthsn data set under a fixed table name. The expressions must be
' complete before the query text is assembled, because the query only concatenates them.
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2.clsCommon
Imports pmsCommonNet4v2.PmsReasonNet4v2
Imports System.Data.OleDb
Imports System.Net.Http
Imports System.Security.Cryptography

Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Only a prjnm of exactly "PMS" (case-sensitive) builds a query. InvType "Sale" is matched
    ''' case-sensitively, while "Credit Note" and "Debit Note" are matched through ToUpper. bill_no
    ''' is inserted verbatim inside IN ( ), so it must already be a valid SQL list such as 101,102.
    ''' dtMn must have at least eight rows, because its eighth row's second cell switches batch
    ''' columns on. When pflag is set, dtMain must have at least the columns of the item table, and
    ''' its second row receives the summary.
    ''' </summary>
    Private Sub MRV_EINVOICINGITEMSREPORT(ByVal dtMain As DataTable, ByVal FromDate As Date, ByVal ToDate As Date, ByVal asCon As OleDbConnection, ByVal bill_no As String, ByVal dtMn As DataTable, Optional ByVal useCusParty As Boolean = True, Optional ByVal ExNilAll As Boolean = False, Optional ByVal ExNilHsn As Boolean = False, Optional ByVal ExAll As Boolean = False, Optional ByVal ExHsn As Boolean = False, Optional ByVal NilAll As Boolean = False, Optional ByVal NilHsn As Boolean = False, Optional ByVal NonGstAll As Boolean = False, Optional ByVal NonGstHsn As Boolean = False, Optional ByVal NonOpt As Boolean = False, Optional ByVal pflag As Boolean = False, Optional ByVal prjnm As String = "PMS", Optional ByVal InvType As String = "Sale")
        Dim itemRowNo, itemColNo As Object
        Dim newRow As DataRow
        Dim rowNo, lthsn, cnsq, invoiceCount, recipientCount, rowIndex As Integer
        Dim lookupQuery As String
        Dim qry As String
        Dim eflagstr, consigneenumber, oldinvoicenumber, oldinvoicedate, pstr1, partyemail, partyphone1 As String
        Dim categoryFilter, hsnFilter1, hsnFilter2, hsnFilter3, hsnFilter4, hsnFilter5, hsnFilter6, hsnFilter7 As String
        Dim cgstColumn, sgstColumn, igstColumn, cessColumn, adlCessColumn As String
        Dim onAmtExpr, onAmtSum, taxAmtExpr, onAmtColumn, fpcode As String
        Dim cgstExpr, sgstExpr, igstExpr, cessExpr, igstCondition, adlCessExpr As String
        Dim partyNo, cgstPartyCount, sgstPartyCount As Long
        Dim cgstSum, sgstSum, igstSum, cessSum, adlCessSum As String
        Dim batchquery1 As String = ""
        Dim batchquery2 As String = ""
        Dim batchColumns As String = ""
        Dim pstr As String = ""
        Dim batchquery As String = ""
        Dim countTable As New DataTable
        Dim invoiceTotal As Double = 0.0
        Dim taxableTotal As Double = 0.0
        Dim cessTotal As Double = 0.0
        Dim drs() As DataRow
        Dim statecode, companyname, companyadd1, companyadd2, companycity, companypincode, companystate As Object
        Dim taxPlanTable As New DataTable
        Dim taxStructureTable As New DataTable
        Dim partyTable As New DataTable
        Dim companyTable As New DataTable
        Dim partyTaxTable As New DataTable

        ' taxPlanTable is kept for the normalisation call after the query runs. The party and tax
        ' structure tables are read here but are not used further in this method.
        taxPlanTable = pmsFillTable("Select * from taxplan", asCon)
        taxStructureTable = pmsFillTable("select * from taxplanstructure", asCon)
        partyTable = pmsFillTable("select * from Party", asCon)
        ' The left join keeps the company row even when its state code has no StateMaster match;
        ' StateName is then null.
        companyTable = pmsFillTable("select Company.*, statemaster.statename from Company left join statemaster on company.statecode=statemaster.statecode", asCon)

        statecode = 0
        companyname = ""
        companyadd1 = ""
        companyadd2 = ""
        companycity = ""
        companypincode = ""
        companystate = ""

        ' Rows(0) needs at least one Company row; an empty table throws here. Only the first
        ' company row is read. Text fields are wrapped in single quotes, so they are ready to be
        ' used as SQL literals.
        statecode = companyTable.Rows(0).Item("statecode")
        companyname = "'" & companyTable.Rows(0).Item("name") & "'"
        companyadd1 = "'" & companyTable.Rows(0).Item("address1") & "'"
        companyadd2 = "'" & companyTable.Rows(0).Item("address2") & "'"
        companycity = "'" & companyTable.Rows(0).Item("city") & "'"
        companypincode = "'" & companyTable.Rows(0).Item("pincode") & "'"
        companystate = "'" & companyTable.Rows(0).Item("StateName") & "'"

        rowNo = 1
        eflagstr = ""
        consigneenumber = ""
        cnsq = 0
        lthsn = 0
        oldinvoicenumber = ""
        oldinvoicedate = ""
        pstr1 = ""
        partyemail = ""
        partyphone1 = ""

        ' The value "TMS" also counts as the first case. The prjnm check here goes through UCase,
        ' unlike the exact "PMS" test further down.
        If useCusParty = True Then
            If UCase(prjnm) = "PMS" Or UCase(prjnm) = "TMS" Then
                rowNo = 1
            ElseIf UCase(prjnm) = "HMS" Then
                lthsn = 7
            End If
        End If

        Dim itemTable As New DataTable

        categoryFilter = ""
        hsnFilter1 = ""
        hsnFilter2 = ""
        hsnFilter3 = ""
        hsnFilter4 = ""
        hsnFilter5 = ""
        hsnFilter6 = ""
        hsnFilter7 = ""
        ' The flags are checked in a fixed order, so a later flag overrides an earlier one. For
        ' example, ExNilAll and NilAll together leave only the gstProdCategory=2 clause. Any of
        ' the *Hsn flags or NonOpt clears every filter that was set before it.
        If ExNilAll = True Then
            categoryFilter = " or product.gstProdCategory=3 or product.gstProdCategory=2 "
        End If
        If ExNilHsn = True Then
            categoryFilter = ""
            hsnFilter1 = ""
            hsnFilter2 = ""
            hsnFilter3 = ""
            hsnFilter4 = ""
            hsnFilter5 = ""
            hsnFilter6 = ""
            hsnFilter7 = ""
        End If
        If ExAll = True Then
            categoryFilter = " or product.gstProdCategory=3 "
        End If
        If ExHsn = True Then
            categoryFilter = ""
            hsnFilter1 = ""
            hsnFilter2 = ""
            hsnFilter3 = ""
            hsnFilter4 = ""
            hsnFilter5 = ""
            hsnFilter6 = ""
            hsnFilter7 = ""
        End If

        If NilAll = True Then
            categoryFilter = " or product.gstProdCategory=2 "
        End If
        If NilHsn = True Then
            categoryFilter = ""
            hsnFilter1 = ""
            hsnFilter2 = ""
            hsnFilter3 = ""
            hsnFilter4 = ""
            hsnFilter5 = ""
            hsnFilter6 = ""
            hsnFilter7 = ""
        End If
        If NonGstAll = True Then
            categoryFilter = " or product.gstProdCategory=4 "
        End If
        If NonGstHsn = True Then
            categoryFilter = ""
            hsnFilter1 = ""
            hsnFilter2 = ""
            hsnFilter3 = ""
            hsnFilter4 = ""
            hsnFilter5 = ""
            hsnFilter6 = ""
            hsnFilter7 = ""
        End If

        ' NonOpt is checked after all the category flags, so when it is set the filters always end
        ' up empty, whatever else is passed.
        If NonOpt = True Then
            categoryFilter = ""
            hsnFilter1 = ""
            hsnFilter2 = ""
            hsnFilter3 = ""
            hsnFilter4 = ""
            hsnFilter5 = ""
            hsnFilter6 = ""
            hsnFilter7 = ""
        End If

        ' The bracketed defaults are the output aliases used when no tax structure row supplies a
        ' name for that GST type.
        If prjnm = "PMS" Then
            cgstColumn = "[CGST]"
            sgstColumn = "[SGST]"
            igstColumn = "[IGST]"
            cessColumn = "[CESS]"
            adlCessColumn = "[ADL CESS]"
            cgstPartyCount = 0
            sgstPartyCount = 0
            ' One row is returned for each distinct combination of a tax ledger party (accounttype
            ' 20), its tax plan percent and its structure. A party with several plans or
            ' structures therefore appears several times and contributes its column more than
            ' once. Ordering by pcode fixes the order of the terms in every expression.
            lookupQuery = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20) order by pcode"
            partyTaxTable = pmsFillTable(lookupQuery, asCon)

            If partyTaxTable.Rows.Count > 0 Then
                ' The counts cover only accounts with a positive percent. When there are no
                ' gsttype 2 accounts but at least one gsttype 0 account, the taxable base has to
                ' come from the gsttype 0 accounts below.
                drs = partyTaxTable.Select("gsttype=2 and percent>0")
                cgstPartyCount = drs.Length
                drs = partyTaxTable.Select("gsttype=0 and percent>0")
                sgstPartyCount = drs.Length
                rowIndex = 0
                ' Each pass appends the party's SUM term to the expression for its gsttype. The
                ' mapping is: 0 to sgstExpr, 2 to cgstExpr, 1 to igstExpr, 4 to cessExpr and 3 to
                ' adlCessExpr. A null gsttype adds to no tax expression.
                Do While rowIndex <= partyTaxTable.Rows.Count - 1

                    fpcode = partyTaxTable.Rows(rowIndex).Item("pname").ToString
                    ' Builds the per-party column name that must exist in the joined tables. For
                    ' example, pcode 101 with pname "Out. Tax 9" gives the bracketed name
                    ' 101_Out@Tax9. Its taxable-base partner is 101_ON_AMT_Out@Tax9.
                    fpcode = fpcode.Replace(".", "@").Replace(" ", "")
                    ' Val reads leading digits only, so a pcode with no leading number becomes 0
                    ' and the column name starts with 0_.
                    partyNo = CLng(Val(partyTaxTable.Rows(rowIndex)("pcode").ToString))
                    If Not IsDBNull(partyTaxTable.Rows(rowIndex).Item("gsttype")) Then
                        If partyTaxTable.Rows(rowIndex).Item("gsttype") = 0 Then
                            ' The expression strings are never given a starting value. An
                            ' unassigned String compares equal to "" in VB, so the first matching
                            ' party starts the expression and later parties are joined with +.
                            If sgstExpr = "" Then
                                sgstExpr = "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            Else
                                sgstExpr = sgstExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            End If
                        End If

                        If partyTaxTable.Rows(rowIndex).Item("gsttype") = 2 Then

                            If cgstExpr = "" Then

                                cgstExpr = "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            Else
                                cgstExpr = cgstExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            End If

                        End If
                        ' An IGST party also adds a "> 0" test to igstCondition, with the tests
                        ' joined by "or". igstCondition is not placed in any of the queries below.
                        If partyTaxTable.Rows(rowIndex).Item("gsttype") = 1 Then

                            If igstExpr = "" Then

                                igstExpr = "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            Else

                                igstExpr = igstExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            End If

                            If igstCondition = "" Then

                                igstCondition = "val(iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & ")))>0"
                            Else
                                igstCondition = igstCondition & " or " & "val(iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & ")))>0"
                            End If
                        End If
                        If partyTaxTable.Rows(rowIndex).Item("gsttype") = 4 Then
                            If cessExpr = "" Then
                                cessExpr = "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            Else
                                cessExpr = cessExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            End If
                        End If
                        If partyTaxTable.Rows(rowIndex).Item("gsttype") = 3 Then
                            If adlCessExpr = "" Then
                                adlCessExpr = "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            Else
                                adlCessExpr = adlCessExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_" & fpcode & "]" & "))"
                            End If
                        End If
                    End If

                    onAmtColumn = "[ON AMT(T)]"
                    ' While onAmtExpr is still empty, each row restarts taxAmtExpr. Once a party
                    ' has contributed an ON_AMT term, every later row appends to both onAmtExpr
                    ' and taxAmtExpr.
                    If onAmtExpr = "" Then
                        taxAmtExpr = "iif(SUM([" & partyNo & "_" & fpcode & "])is null,0,SUM([" & partyNo & "_" & fpcode & "]" & "))"

                        If Not IsDBNull(partyTaxTable.Rows(rowIndex).Item("gsttype")) Then

                            ' The taxable base (ON_AMT column) is added for gsttype 2 and 1
                            ' parties, and for gsttype 0 only when no positive gsttype 2 account
                            ' exists. In effect, when both halves of a split tax exist, the base
                            ' comes from the gsttype 2 account alone and is not added twice.
                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 2 Or partyTaxTable.Rows(rowIndex).Item("gsttype") = 1 Or (cgstPartyCount = 0 And sgstPartyCount >= 1) Then
                                onAmtExpr = "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"
                            ElseIf (Val(partyTaxTable.Rows(rowIndex).Item("gsttype").ToString) = 0 And Val(partyTaxTable.Rows(rowIndex).Item("percent").ToString) = 0) Then
                                onAmtExpr = "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"
                            End If
                        Else

                            ' A party with no structure (null gsttype) always contributes its
                            ' base.
                            onAmtExpr = "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"

                        End If

                    Else
                        taxAmtExpr = taxAmtExpr & "+" & "iif(SUM([" & partyNo & "_" & fpcode & "])is null,0,SUM([" & partyNo & "_" & fpcode & "]" & "))"
                        If Not IsDBNull(partyTaxTable.Rows(rowIndex).Item("gsttype")) Then
                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 2 Or partyTaxTable.Rows(rowIndex).Item("gsttype") = 1 Or (cgstPartyCount = 0 And sgstPartyCount >= 1) Then
                                onAmtExpr = onAmtExpr & "+" & "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"

                            ElseIf Val(partyTaxTable.Rows(rowIndex).Item("gsttype").ToString) = 0 And Val(partyTaxTable.Rows(rowIndex).Item("percent").ToString) = 0 Then

                                onAmtExpr = onAmtExpr & "+" & "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"
                            End If
                        Else
                            onAmtExpr = onAmtExpr & "+" & "iif(SUM([" & partyNo & "_ON_AMT_" & fpcode & "]) is null,0," & "SUM([" & partyNo & "_ON_AMT_" & fpcode & "]" & "))"
                        End If
                    End If
                    rowIndex = rowIndex + 1
                Loop
                ' The second lookup only names the output columns. When several structures share a
                ' gsttype, the last row returned wins the alias.
                lookupQuery = "select distinct taxplanstructure.StructureName,taxplanstructure.gsttype from taxplanstructure"
                partyTaxTable = pmsFillTable(lookupQuery, asCon)
                If partyTaxTable.Rows.Count > 0 Then
                    rowIndex = 0
                    Do While rowIndex <= partyTaxTable.Rows.Count - 1
                        If Not IsDBNull(partyTaxTable.Rows(rowIndex).Item("gsttype")) Then
                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 0 Then
                                ' These names are used without brackets. Only the additional-cess
                                ' alias is bracketed, so names that contain spaces rely on the
                                ' default bracketed aliases.
                                sgstColumn = partyTaxTable.Rows(rowIndex).Item("StructureName").ToString

                            End If

                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 2 Then
                                cgstColumn = partyTaxTable.Rows(rowIndex).Item("StructureName").ToString

                            End If
                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 1 Then
                                igstColumn = partyTaxTable.Rows(rowIndex).Item("StructureName").ToString

                            End If
                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 4 Then
                                cessColumn = partyTaxTable.Rows(rowIndex).Item("StructureName").ToString

                            End If

                            If partyTaxTable.Rows(rowIndex).Item("gsttype") = 3 Then
                                adlCessColumn = "[" & partyTaxTable.Rows(rowIndex).Item("StructureName").ToString & "]"

                            End If

                        End If

                        rowIndex = rowIndex + 1
                    Loop
                End If
                ' Finalises each expression in two forms. The first, "(a+b) AS alias", goes into
                ' the innermost SELECT. The second, "SUM(alias)", is used one level up. When no
                ' party matched, a literal 0 column is used and the Sum string becomes "0",
                ' because assigning an integer to a String converts it.
                If cgstExpr = "" Then
                    cgstExpr = "0" & " AS " & cgstColumn
                    cgstSum = 0
                Else
                    cgstExpr = "(" & cgstExpr & ")" & " AS " & cgstColumn
                    cgstSum = "SUM(" & cgstColumn & ")"
                End If

                If sgstExpr = "" Then
                    sgstExpr = "0" & " AS " & sgstColumn
                    sgstSum = 0
                Else
                    sgstExpr = "(" & sgstExpr & ")" & " AS " & sgstColumn
                    sgstSum = "SUM(" & sgstColumn & ")"
                End If
                If igstExpr = "" Then
                    igstExpr = "0" & " AS " & igstColumn
                    igstSum = 0
                Else
                    igstExpr = "(" & igstExpr & ")" & " AS " & igstColumn
                    igstSum = "SUM(" & igstColumn & ")"
                End If

                If cessExpr = "" Then
                    cessExpr = "0" & " AS " & cessColumn
                    cessSum = 0
                Else
                    cessExpr = "(" & cessExpr & ")" & " AS " & cessColumn
                    cessSum = "SUM(" & cessColumn & ")"
                End If

                If adlCessExpr = "" Then
                    adlCessExpr = "0" & " AS " & adlCessColumn
                    adlCessSum = 0
                Else
                    adlCessExpr = "(" & adlCessExpr & ")" & " AS " & adlCessColumn
                    adlCessSum = "SUM(" & adlCessColumn & ")"
                End If

                ' onAmtExpr is wrapped even if it is still empty, so at least one party must have
                ' contributed a base column for the query to parse.
                onAmtExpr = "(" & onAmtExpr & ")" & " AS " & onAmtColumn
                onAmtSum = "SUM(" & onAmtColumn & ")"

            End If


            ' The second cell of dtMn's eighth row decides whether batch number and expiry take
            ' part in grouping and output. Each level of the query gets its own fragment so that
            ' the GROUP BY lists match the SELECT lists at every level.
            If dtMn.Rows(7)(1) = "Yes" Then

                batchColumns = ",Stock.batchno,stock.expdate"

                pstr = ",Stock.batchno,expdate"
                batchquery = ",batchno,expdate"
                ' Expiry is formatted as dd/MM/yyyy text, and an empty Warranty Dt column is added
                ' so the batch layout has a fixed width.
                batchquery1 = ",batchno as [Batch Name],Format(expdate,'dd/MM/yyyy')  as [Batch Expiry Dt],'' as [Warranty Dt] "
                batchquery2 = ",batchno,expdate "
            Else
                batchColumns = ""
                pstr = ""
                batchquery = ""

                batchquery1 = ""
                batchquery2 = ""


            End If
            ' The sale query nests four levels. The innermost level (mrsql3) returns one row per
            ' invoice line and batch, with its per-party tax columns. It is joined to mrsql4,
            ' which gives one row per tax plan and GST type. The next level spreads amounts into
            ' per-type columns. The level after that merges CGST and SGST. The outer level
            ' collapses the rows back to one per item line.
            If InvType = "Sale" Then

                qry = ""
                ' In mrsql4, GSTTYPE 0 is mapped to Ratetype 2, so the CGST and SGST rows of a
                ' line merge and their rates add up. For example, 9% plus 9% gives a Rate of 18.
                ' The taxable value is taken only from GSTTYPE 0, 1 or null rows, which counts it
                ' once. When afterbefore is 2, the discount is shown separately; otherwise it is
                ' netted into the gross amount. Dates are written as #MM/dd/yyyy# Access literals.
                ' Only parties with a non-empty bstno and lines with a positive quantity are kept.
                qry = "Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *],[Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],SUM([Taxable value4 *]) AS [Taxable value *],sum([Rate4]) as [Rate],SUM([Sgst Amt(Rs)4]) AS [Sgst Amt(Rs)],SUM([Cgst Amt (Rs)4]) AS [Cgst Amt (Rs)],SUM([Igst Amt (Rs)4]) AS [Igst Amt (Rs)],sum([Cess Rate (%)4]) as [Cess Rate (%)],SUM([Cess Amt Adval (Rs)4]) AS [Cess Amt Adval (Rs)],sum([Cess Non Adval Amt (Rs)4]) as [Cess Non Adval Amt (Rs)],sum([State Cess Rate (%)4]) as [State Cess Rate (%)],sum([State Cess Adval Amt (Rs)4]) as [State Cess Adval Amt (Rs)], SUM([State Cess Non-Adval Amt (Rs)4]) AS [State Cess Non-Adval Amt (Rs)],[Other charges],[Item Total *],[_TaxPlanName] " & batchquery1 & " ,seriesname,csno , invdate from(  Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],([Quantity5 *]) as [Quantity *],([Free Quantity5]) as [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],([Discount5]) as [Discount],0 AS [Pre Tax Value],SUM([Taxable Value5]) AS [Taxable value4 *],iif([Ratetype]=2 OR [Ratetype]=1,sum([Rate5]),0) as [Rate4],SUM([State/UT Tax5]) AS [Sgst Amt(Rs)4],SUM([Central Tax5]) AS [Cgst Amt (Rs)4],SUM([Integrated Tax5]) AS [Igst Amt (Rs)4],iif([Ratetype]=4,sum([Rate5]),0) as [Cess Rate (%)4],iif([Ratetype]=3,sum([Rate5]),0) as [Cess Non Adval Rate4],iif([cessperorqty]=1,SUM([Cess Amount5]),0) AS [Cess Amt Adval (Rs)4],iif([cessperorqty]=2,SUM([Cess Non Adval Amount5]),0) AS [Cess Non Adval Amt (Rs)4],0 as [State Cess Rate (%)4], iif([cessperorqty]=3,SUM([State Cess Amt5]),0) AS [State Cess Adval Amt (Rs)4], iif([cessperorqty]=4,SUM([State Cess Amt5]),0) AS [State Cess Non-Adval Amt (Rs)4],([Other charges5]) as [Other charges],([Item Total5 *]) as [Item Total *],[_TaxPlanName] " & batchquery & ",[Ratetype],[cessperorqty],seriesname,csno , invdate from( Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],sum(saledetail.quantity) as [Quantity5 *],sum(saledetail.freequantity) as [Free Quantity5],[Unit *],[Unit Price *],  iif(afterbefore=2,sum(saledetail.amount),sum(saledetail.amount-saledetail.discount)) as [Gross Amount *],iif(afterbefore=2,sum(saledetail.discount),0) as [Discount5] ,0 as [Other charges5],sum(saledetail.netamount) as [Item Total5 *],iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE) as [Ratetype],mrsql4.taxwprcnt as [Rate5], iif(mrsql4.GSTTYPE=0 or mrsql4.GSTTYPE=1 or mrsql4.GSTTYPE is null ," & onAmtSum & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1," & igstSum & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2," & cgstSum & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0," & sgstSum & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & cessSum & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & adlCessSum & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],SALEDETAIL.TAXPER as [_TaxPlanName] " & pstr & ",[cessperorqty],seriesname,csno , invdate from(  Select distinct 'INV' as [Document Type *],sale.invno as [Document Number *], Format(sale.invdate,'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],0 as [SlNo *],product.pname as [Product Description],iif(Product.producttype='' or Product.producttype='G','N','Y') as [Is_Service *],IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as [HSN code *],product.pno as [Bar code],saledetail.quantity,saledetail.freequantity ,unit.unitname as [Unit *],saledetail.rate as [Unit Price *],  saledetail.amount ,saledetail.discount ,sale.otheradj,saledetail.netamount ,sale.roundedoff as [Round off],Stock.batchno,stock.expdate,'S' as doctype,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, sale.gross,product.pno1 as ProductCode,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos,product.gstProdCategory, saledetail.batchno," & onAmtExpr & "," & cgstExpr & "," & sgstExpr & "," & igstExpr & "," & cessExpr & "," & adlCessExpr & " from (((((( sale left join Sale_TaxAc on sale.invno=Sale_TaxAc.invno )left join party on sale.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode)  left JOIN SALEDETAIL ON (SALE_TAXaC.INVNO=SALEDETAIL.INVNO AND SALE_TAXaC.PNO1=SALEDETAIL.PNO1 AND SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO and iif(sale_taxac.prodpos is null,0,sale_taxac.prodpos)=iif(saledetail.productpos is null,0,saledetail.productpos)))  left join product on Saledetail.pno1=product.pno1)left join stock on (saledetail.pno1=stock.pno1 and saledetail.batchno=stock.batchno))left join [unit] on product.unit=[unit].unitno where party.bstno <>'' and sale.invdate between #" & Format$(FromDate, "MM/dd/yyyy") & "# and #" & Format$(ToDate, "MM/dd/yyyy") & "# and saledetail.quantity > 0 and sale.invno in (" & bill_no & ") " &
                    " group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, sale.gross,product.pno1,  Product.pname,Product.producttype,product.prodpack,product.pno ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos,product.gstProdCategory, saledetail.batchno,  saledetail.quantity,saledetail.freequantity,unit.unitname,saledetail.amount,saledetail.netamount,saledetail.discount,saledetail.rate ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,sale.PLACEOFSUPPLY,party.PLACEOFSUPPLY,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,sale.otheradj,sale.roundedoff ,Stock.batchno,stock.expdate " &
                    ") as mrsql3  left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE,[cessperorqty] from (  select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt,iif(taxplanstructure.GSTTYPE=4 and taxplan.percent<>0,1,iif(taxplanstructure.GSTTYPE=3 ,2,0)) as [cessperorqty]  ,party.pname as tx,  taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,GSTTYPE,afterbefore,[cessperorqty]) as mrsql4 on mrsql3.taxper=mrsql4.taxname group by [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],mrsql4.taxwprcnt,mrsql4.GSTTYPE,[cessperorqty] , invdate,afterbefore " & pstr & ",seriesname,csno,SALEDETAIL.TAXPER order by invdate,seriesname,csno,mrsql4.taxwprcnt)  GROUP BY [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],[Quantity5 *],[Free Quantity5],[Discount5],[Other charges5],[Item Total5 *],[Gross Amount *],[_TaxPlanName],[Ratetype],seriesname,csno , invdate,[cessperorqty] " & batchquery & " order by invdate,seriesname,csno,sum([Rate5]))  GROUP BY  [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *], [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],[Other charges],[Item Total *],[_TaxPlanName],seriesname,csno , invdate " & batchquery2 & " order by invdate,seriesname,csno,sum([Rate4])"

            ElseIf InvType.ToUpper = "CREDIT NOTE" Then
                qry = ""
                ' pstr is reset here whatever the batch setting, so the per-type level always
                ' groups by creditdetail batch and expiry.
                pstr = ",creditdetail.batchno,expdate"
                ' This mirrors the sale query using Credit, creditdetail and Credit_TaxAc, joined
                ' to tax plans through taxtype. The unit price is rate1 when rate2 is 0; otherwise
                ' it is rate2 minus rate1. The item total is amount plus taxamount minus discount.
                ' The document type stays 'INV'.
                qry = "Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *],[Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],SUM([Taxable value4 *]) AS [Taxable value *],sum([Rate4]) as [Rate],SUM([Sgst Amt(Rs)4]) AS [Sgst Amt(Rs)],SUM([Cgst Amt (Rs)4]) AS [Cgst Amt (Rs)],SUM([Igst Amt (Rs)4]) AS [Igst Amt (Rs)],sum([Cess Rate (%)4]) as [Cess Rate (%)],SUM([Cess Amt Adval (Rs)4]) AS [Cess Amt Adval (Rs)],sum([Cess Non Adval Amt (Rs)4]) as [Cess Non Adval Amt (Rs)],sum([State Cess Rate (%)4]) as [State Cess Rate (%)],sum([State Cess Adval Amt (Rs)4]) as [State Cess Adval Amt (Rs)], SUM([State Cess Non-Adval Amt (Rs)4]) AS [State Cess Non-Adval Amt (Rs)],[Other charges],[Item Total *],[_TaxPlanName] " & batchquery1 & " ,seriesname,csno , creditdate from(  Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],([Quantity5 *]) as [Quantity *],([Free Quantity5]) as [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],([Discount5]) as [Discount],0 AS [Pre Tax Value],SUM([Taxable Value5]) AS [Taxable value4 *],iif([Ratetype]=2 Or [Ratetype]=1,sum([Rate5]),0) as [Rate4],SUM([State/UT Tax5]) AS [Sgst Amt(Rs)4],SUM([Central Tax5]) AS [Cgst Amt (Rs)4],SUM([Integrated Tax5]) AS [Igst Amt (Rs)4],iif([Ratetype]=4,sum([Rate5]),0) as [Cess Rate (%)4],iif([Ratetype]=3,sum([Rate5]),0) as [Cess Non Adval Rate4],iif([cessperorqty]=1,SUM([Cess Amount5]),0) AS [Cess Amt Adval (Rs)4],iif([cessperorqty]=2,SUM([Cess Non Adval Amount5]),0) AS [Cess Non Adval Amt (Rs)4],0 as [State Cess Rate (%)4], iif([cessperorqty]=3,SUM([State Cess Amt5]),0) AS [State Cess Adval Amt (Rs)4], iif([cessperorqty]=4,SUM([State Cess Amt5]),0) AS [State Cess Non-Adval Amt (Rs)4],([Other charges5]) as [Other charges],([Item Total5 *]) as [Item Total *],[_TaxPlanName] " & batchquery & ",[Ratetype],[cessperorqty],seriesname,csno , creditdate from( Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],sum(creditdetail.quantity) as [Quantity5 *],sum(creditdetail.quantityfree) as [Free Quantity5],[Unit *],[Unit Price *],  iif(afterbefore=2,sum(creditdetail.amount),sum(creditdetail.amount-creditdetail.discount)) as [Gross Amount *],iif(afterbefore=2,sum(creditdetail.discount),0) as [Discount5] ,0 as [Other charges5],sum( creditdetail.amount +creditdetail.taxamount  - creditdetail.discount ) as [Item Total5 *],iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE) as [Ratetype],mrsql4.taxwprcnt as [Rate5], iif(mrsql4.GSTTYPE=0 Or mrsql4.GSTTYPE=1 Or mrsql4.GSTTYPE Is null ," & onAmtSum & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1," & igstSum & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2," & cgstSum & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0," & sgstSum & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & cessSum & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & adlCessSum & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],creditdetail.taxtype as [_TaxPlanName] " & pstr & ",[cessperorqty],seriesname,csno , creditdate from(  Select distinct 'INV' as [Document Type *],Credit.creditno as [Document Number *], Format(Credit.creditdate,'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],0 as [SlNo *],product.pname as [Product Description],iif(Product.producttype='' or Product.producttype='G','N','Y') as [Is_Service *],IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as [HSN code *],product.pno as [Bar code],creditdetail.quantity,creditdetail.quantityfree ,unit.unitname as [Unit *],iif(creditdetail.rate2=0,creditdetail.rate1,creditdetail.rate2-creditdetail.rate1) as [Unit Price *],  creditdetail.amount, creditdetail.taxamount,creditdetail.discount ,Credit.adjustment,creditdetail.amount ,Credit.roundedoff as [Round off],Stock.batchno,stock.expdate,'S' as doctype,Credit.seriesname,Credit.csno , Credit.creditdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, Credit.gross,product.pno1 as ProductCode,creditdetail.taxtype ,Credit_TaxAc.prodpos,creditdetail.productpos,product.gstProdCategory, creditdetail.batchno," & onAmtExpr & "," & cgstExpr & "," & sgstExpr & "," & igstExpr & "," & cessExpr & "," & adlCessExpr & " from (((((( Credit left join Credit_TaxAc on Credit.creditno=Credit_TaxAc.Invno )left join party on Credit.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode)  left JOIN creditdetail ON (Credit_TaxAc.InvNo=creditdetail.creditno AND Credit_TaxAc.PNO1=creditdetail.PNO1 AND Credit_TaxAc.BATCHNO=creditdetail.BATCHNO and iif(Credit_TaxAc.prodpos is null,0,Credit_TaxAc.prodpos)=iif(creditdetail.productpos is null,0,creditdetail.productpos)))  left join product on creditdetail.pno1=product.pno1)left join stock on (creditdetail.pno1=stock.pno1 and creditdetail.batchno=stock.batchno))left join [unit] on product.unit=[unit].unitno where party.bstno <>'' and Credit.creditdate between #" & Format$(FromDate, "MM/dd/yyyy") & "# and #" & Format$(ToDate, "MM/dd/yyyy") & "# and creditdetail.quantity > 0 and Credit.creditno in (" & bill_no & ") " &
                    " group by Credit.creditno,Credit.seriesname,Credit.csno , Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, Credit.gross,product.pno1,  Product.pname,Product.producttype,product.prodpack,product.pno ,creditdetail.taxtype ,Credit_TaxAc.prodpos,creditdetail.productpos,product.gstProdCategory, creditdetail.batchno,  creditdetail.quantity,creditdetail.quantityfree,unit.unitname,creditdetail.amount,creditdetail.amount,creditdetail.discount,creditdetail.Rate1 ,  creditdetail.rate2, creditdetail.quantityfree , creditdetail.qtyrepl, creditdetail.taxamount , creditdetail.discount, creditdetail.discount,Credit.PLACEOFSUPPLY,party.PLACEOFSUPPLY,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,Credit.adjustment,Credit.roundedoff ,Stock.batchno,stock.expdate " &
                    ") as mrsql3  left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE,[cessperorqty] from (  select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt,iif(taxplanstructure.GSTTYPE=4 and taxplan.percent<>0,1,iif(taxplanstructure.GSTTYPE=3,2,0)) as [cessperorqty]  ,party.pname as tx,  taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,GSTTYPE,afterbefore,[cessperorqty]) as mrsql4 on mrsql3.taxtype=mrsql4.taxname group by [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],mrsql4.taxwprcnt,mrsql4.GSTTYPE,[cessperorqty] , creditdate,afterbefore " & pstr & ",seriesname,csno,creditdetail.taxtype order by creditdate,seriesname,csno,mrsql4.taxwprcnt)  GROUP BY [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],[Quantity5 *],[Free Quantity5],[Discount5],[Other charges5],[Item Total5 *],[Gross Amount *],[_TaxPlanName],[Ratetype],seriesname,csno , creditdate,[cessperorqty] " & batchquery & " order by creditdate,seriesname,csno,sum([Rate5]))  GROUP BY  [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *], [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],[Other charges],[Item Total *],[_TaxPlanName],seriesname,csno , creditdate " & batchquery2 & " order by creditdate,seriesname,csno,sum([Rate4])"

            ElseIf InvType.ToUpper = "DEBIT NOTE" Then

                qry = ""
                pstr = ",debitdetail.batchno,expdate"
                ' This mirrors the credit note query for Debit tables, with document type 'DBN'.
                ' When a line's tax plan has no mrsql4 match, Ratetype is inferred from the sums
                ' in the order IGST (1), then CGST (2), else 0. The rate is rebuilt as tax divided
                ' by base times 100, with a zero base replaced by 1. For example, a base of 1000
                ' with 90 CGST and 90 SGST gives 18.
                qry = "Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *],[Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],SUM([Taxable value4 *]) AS [Taxable value *],sum([Rate4]) as [Rate],SUM([Sgst Amt(Rs)4]) AS [Sgst Amt(Rs)],SUM([Cgst Amt (Rs)4]) AS [Cgst Amt (Rs)],SUM([Igst Amt (Rs)4]) AS [Igst Amt (Rs)],sum([Cess Rate (%)4]) as [Cess Rate (%)],SUM([Cess Amt Adval (Rs)4]) AS [Cess Amt Adval (Rs)],sum([Cess Non Adval Amt (Rs)4]) as [Cess Non Adval Amt (Rs)],sum([State Cess Rate (%)4]) as [State Cess Rate (%)],sum([State Cess Adval Amt (Rs)4]) as [State Cess Adval Amt (Rs)], SUM([State Cess Non-Adval Amt (Rs)4]) AS [State Cess Non-Adval Amt (Rs)],[Other charges],[Item Total *],[_TaxPlanName] " & batchquery1 & " ,seriesname,csno , creditdate from(  Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],([Quantity5 *]) as [Quantity *],([Free Quantity5]) as [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],([Discount5]) as [Discount],0 AS [Pre Tax Value],SUM([Taxable Value5]) AS [Taxable value4 *],iif([Ratetype]=2 Or [Ratetype]=1,sum([Rate5]),0) as [Rate4],SUM([State/UT Tax5]) AS [Sgst Amt(Rs)4],SUM([Central Tax5]) AS [Cgst Amt (Rs)4],SUM([Integrated Tax5]) AS [Igst Amt (Rs)4],iif([Ratetype]=4,sum([Rate5]),0) as [Cess Rate (%)4],iif([Ratetype]=3,sum([Rate5]),0) as [Cess Non Adval Rate4],iif([cessperorqty]=1,SUM([Cess Amount5]),0) AS [Cess Amt Adval (Rs)4],iif([cessperorqty]=2,SUM([Cess Non Adval Amount5]),0) AS [Cess Non Adval Amt (Rs)4],0 as [State Cess Rate (%)4], iif([cessperorqty]=3,SUM([State Cess Amt5]),0) AS [State Cess Adval Amt (Rs)4], iif([cessperorqty]=4,SUM([State Cess Amt5]),0) AS [State Cess Non-Adval Amt (Rs)4],([Other charges5]) as [Other charges],([Item Total5 *]) as [Item Total *],[_TaxPlanName] " & batchquery & ",[Ratetype],[cessperorqty],seriesname,csno , creditdate from( Select [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],sum(debitdetail.quantity) as [Quantity5 *],sum(debitdetail.quantityfree) as [Free Quantity5],[Unit *],[Unit Price *],  iif(afterbefore=2,sum(debitdetail.amount),sum(debitdetail.amount-debitdetail.discount)) as [Gross Amount *],iif(afterbefore=2,sum(debitdetail.discount),0) as [Discount5] ,0 as [Other charges5],sum( debitdetail.amount +debitdetail.taxamount  - debitdetail.discount ) as [Item Total5 *],iif(mrsql4.GSTTYPE is null,iif(" & igstSum & ">0,1,iif(" & cgstSum & ">0,2,iif(" & sgstSum & ">0,0,0))),iif(mrsql4.GSTTYPE=0,2,mrsql4.GSTTYPE)) as [Ratetype],iif(mrsql4.taxwprcnt is null or mrsql4.taxwprcnt=0,(((" & igstSum & "+" & cgstSum & "+" & sgstSum & ")/iif(" & onAmtSum & "=0,1," & onAmtSum & "))*100),mrsql4.taxwprcnt) as [Rate5], iif(mrsql4.GSTTYPE=0 Or mrsql4.GSTTYPE=1 Or mrsql4.GSTTYPE Is null ," & onAmtSum & ",0) as [Taxable Value5],iif(mrsql4.GSTTYPE=1 or (mrsql4.GSTTYPE is null and " & igstSum & ">0)," & igstSum & ",0) as [Integrated Tax5], iif(mrsql4.GSTTYPE=2 or (mrsql4.GSTTYPE is null and " & cgstSum & ">0)," & cgstSum & ",0) as [Central Tax5], iif(mrsql4.GSTTYPE=0 or (mrsql4.GSTTYPE is null and " & sgstSum & ">0)," & sgstSum & ",0) as [State/UT Tax5], iif(mrsql4.GSTTYPE=4," & cessSum & ",0) as [Cess Amount5],iif(mrsql4.GSTTYPE=3," & adlCessSum & ",0) AS [Cess Non Adval Amount5], 0 as [State Cess Amt5],debitdetail.taxtype as [_TaxPlanName] " & pstr & ",[cessperorqty],seriesname,csno , creditdate from(  Select distinct 'DBN' as [Document Type *],Debit.creditno as [Document Number *], Format(Debit.creditdate,'dd/MM/yyyy') as [Document Date (DD/MM/YYYY) *],0 as [SlNo *],product.pname as [Product Description],iif(Product.producttype='' or Product.producttype='G','N','Y') as [Is_Service *],IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as [HSN code *],product.pno as [Bar code],debitdetail.quantity,debitdetail.quantityfree ,unit.unitname as [Unit *],iif(debitdetail.rate2=0,debitdetail.rate1,debitdetail.rate2-debitdetail.rate1) as [Unit Price *],  debitdetail.amount, debitdetail.taxamount,debitdetail.discount ,debitdetail.amount ,Debit.roundedoff as [Round off],Stock.batchno,stock.expdate,'S' as doctype,Debit.seriesname,Debit.csno , Debit.creditdate, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,party.SEZTYPE,StateMaster.StateName, Debit.gross,product.pno1 as ProductCode,debitdetail.taxtype ,Debit_TaxAc.prodpos,debitdetail.productpos,product.gstProdCategory, debitdetail.batchno," & onAmtExpr & "," & cgstExpr & "," & sgstExpr & "," & igstExpr & "," & cessExpr & "," & adlCessExpr & " from (((((( Debit left join Debit_TaxAc on Debit.creditno=Debit_TaxAc.Invno )left join party on Debit.pcode=party.pcode)left JOIN StateMaster ON party.STATECODE = StateMaster.StateCode)  left JOIN debitdetail ON (Debit_TaxAc.InvNo=debitdetail.creditno AND Debit_TaxAc.PNO1=debitdetail.PNO1 AND Debit_TaxAc.BATCHNO=debitdetail.BATCHNO and iif(Debit_TaxAc.prodpos is null,0,Debit_TaxAc.prodpos)=iif(debitdetail.productpos is null,0,debitdetail.productpos)))  left join product on debitdetail.pno1=product.pno1)left join stock on (debitdetail.pno1=stock.pno1 and debitdetail.batchno=stock.batchno))left join [unit] on product.unit=[unit].unitno where party.bstno <>'' and Debit.creditdate between #" & Format$(FromDate, "MM/dd/yyyy") & "# and #" & Format$(ToDate, "MM/dd/yyyy") & "# and debitdetail.quantity > 0 and Debit.creditno in (" & bill_no & ") " &
                    " group by Debit.creditno,Debit.seriesname,Debit.csno , Debit.creditdate, Debit.pcode , party.pname , party.bstno, party.STATECODE,party.SEZTYPE,  StateMaster.StateName, Debit.gross,product.pno1,  Product.pname,Product.producttype,product.prodpack,product.pno ,debitdetail.taxtype ,Debit_TaxAc.prodpos,debitdetail.productpos,product.gstProdCategory, debitdetail.batchno,  debitdetail.quantity,debitdetail.quantityfree,unit.unitname,debitdetail.amount,debitdetail.amount,debitdetail.discount,debitdetail.Rate1 ,  debitdetail.rate2, debitdetail.quantityfree , debitdetail.taxamount , debitdetail.discount, debitdetail.discount,party.address1,party.address2,party.city,party.pincode,party.email,party.phone1,Debit.roundedoff ,Stock.batchno,stock.expdate " &
                    ") as mrsql3  left join (select taxname,afterbefore,first(LessPerOnAmt) as lponamt, sum(txpercnt) as taxwprcnt,GSTTYPE,[cessperorqty] from (  select distinct  taxplan.taxname,taxplan.LessPerOnAmt,taxplan.orderby,iif((taxplanstructure.GSTTYPE=0 or taxplanstructure.GSTTYPE=1 or taxplanstructure.GSTTYPE=2 or taxplanstructure.GSTTYPE=4),taxplan.percent,iif(taxplanstructure.GSTTYPE=3,taxplan.TAXINQTY,taxplan.percent)) as txpercnt,iif(taxplanstructure.GSTTYPE=4 and taxplan.percent<>0,1,iif(taxplanstructure.GSTTYPE=3,2,0)) as [cessperorqty]  ,party.pname as tx,  taxplanstructure.GSTTYPE,taxplan.afterbefore from ( taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,GSTTYPE,afterbefore,[cessperorqty]) as mrsql4 on mrsql3.taxtype=mrsql4.taxname group by [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],mrsql4.taxwprcnt,mrsql4.GSTTYPE,[cessperorqty] , creditdate,afterbefore " & pstr & ",seriesname,csno,debitdetail.taxtype order by creditdate,seriesname,csno,mrsql4.taxwprcnt)  GROUP BY [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Unit *],[Unit Price *],[Quantity5 *],[Free Quantity5],[Discount5],[Other charges5],[Item Total5 *],[Gross Amount *],[_TaxPlanName],[Ratetype],seriesname,csno , creditdate,[cessperorqty] " & batchquery & " order by creditdate,seriesname,csno,sum([Rate5]))  GROUP BY  [Document Type *],[Document Number *], [Document Date (DD/MM/YYYY) *],[SlNo *],[Product Description], [Is_Service *],[HSN code *],[Bar code],[Quantity *], [Free Quantity],[Unit *],[Unit Price *],  [Gross Amount *],[Discount],[Pre Tax Value],[Other charges],[Item Total *],[_TaxPlanName],seriesname,csno , creditdate " & batchquery2 & " order by creditdate,seriesname,csno,sum([Rate4])"

            End If


        End If


        ' The table is rebuilt rather than reused, because the previous schema would not match the
        ' new query's columns.
        itemTable.Clear()
        itemTable.Columns.Clear()
        itemTable.Dispose()
        itemTable = New DataTable
        ' If prjnm is not "PMS", qry is never assigned, because every query text is built inside
        ' that branch.
        itemTable = pmsFillTable(qry, asCon)
        ' The line values are passed together with the tax plans read at the start, before the
        ' sort columns are dropped and before nulls are cleared.
        NormalizeInclusiveEInvoiceItemValues(itemTable, taxPlanTable)


        ' The final SELECT ends with seriesname, csno and the document date, which are kept only
        ' for ordering. These three removals depend on those columns staying last in the column
        ' list.
        itemTable.Columns.RemoveAt(itemTable.Columns.Count - 1)
        itemTable.Columns.RemoveAt(itemTable.Columns.Count - 1)
        itemTable.Columns.RemoveAt(itemTable.Columns.Count - 1)

        ' Only String and Double columns are cleared: nulls become "" or 0. Columns of any other
        ' type keep their DBNull values.
        For Each dr1 As DataRow In itemTable.Rows
            For Each c As DataColumn In itemTable.Columns
                If c.DataType = GetType(String) AndAlso IsDBNull(dr1(c)) Then
                    dr1(c) = String.Empty
                ElseIf c.DataType = GetType(Double) AndAlso IsDBNull(dr1(c)) Then
                    dr1(c) = 0
                End If
            Next
        Next

        itemTable.TableName = "eInvoiceItems Detail"
        ' DataSet.Tables.Add throws when a table with the same name is already present, so gsthsn
        ' must not already hold "eInvoiceItems Detail" when this runs.
        gsthsn.Tables.Add(itemTable)

        If pflag = True Then
            ' A blank row is appended first. Item rows are then written from index 3 onward, which
            ' leaves the first three rows of dtMain for headings and the summary written to the
            ' second row.
            newRow = dtMain.NewRow()
            dtMain.Rows.Add(newRow)

            itemTable.Dispose()
            itemTable = New DataTable
            If gsthsn.Tables.Contains("eInvoiceItems Detail") Then
                itemTable = gsthsn.Tables("eInvoiceItems Detail")
                ' A new row is appended for every cell, not only for every item row. This keeps
                ' dtMain longer than the index itemRowNo + 3 being written, at the cost of
                ' trailing blank rows. The loop counters are Objects, so the indexing is late
                ' bound.
                For itemRowNo = 0 To itemTable.Rows.Count - 1
                    For itemColNo = 0 To itemTable.Columns.Count - 1

                        newRow = dtMain.NewRow()
                        dtMain.Rows.Add(newRow)

                        ' Cells are copied by position, so dtMain's column order must match the
                        ' item table's column order.
                        dtMain.Rows(itemRowNo + 3).Item(itemColNo) = itemTable.Rows(itemRowNo).Item(itemColNo)

                        ' The cells at positions 4, 11 and 12 are rewritten as text with two
                        ' decimals. For example, "1234.5" becomes "1234.50". Val turns text
                        ' without a leading number into 0.00.
                        If itemColNo = 4 Or itemColNo = 11 Or itemColNo = 12 Then
                            dtMain.Rows(itemRowNo + 3).Item(itemColNo) = Format(Val(dtMain.Rows(itemRowNo + 3).Item(itemColNo).ToString), "########0.00")

                        End If
                    Next
                Next
            End If

            ' Taking distinct values of one column and then counting the rows gives the number of
            ' different recipients, and the same method gives the number of invoices below.
            countTable = itemTable.DefaultView.ToTable(True, "GSTIN/UIN of Recipient")

            recipientCount = countTable.Rows.Count
            countTable.Dispose()
            countTable = New DataTable
            countTable = itemTable.DefaultView.ToTable(True, "Invoice Number")

            invoiceCount = countTable.Rows.Count
            countTable.Dispose()
            countTable = New DataTable
            ' Taking distinct pairs of invoice number and value makes each invoice's value count
            ' once in the total. For example, one invoice whose three lines each carry 1180 adds
            ' 1180, not 3540.
            countTable = itemTable.DefaultView.ToTable(True, "Invoice Number", "Invoice Value")

            ' On an empty table, Compute returns DBNull. Its ToString is "", which Val turns into
            ' 0, so each total becomes 0.
            invoiceTotal = Val(countTable.Compute("sum([Invoice Value])", "").ToString)
            taxableTotal = Val(itemTable.Compute("sum([Taxable Value])", "").ToString)
            cessTotal = Val(itemTable.Compute("sum([Cess Amount])", "").ToString)


            ' The summary goes into fixed positions of the second row: recipients, invoices,
            ' invoice value, taxable value and cess. The money figures are written as text with
            ' two decimals.
            dtMain.Rows(1)(0) = recipientCount
            dtMain.Rows(1)(2) = invoiceCount
            dtMain.Rows(1)(4) = Format(invoiceTotal, "########0.00")
            dtMain.Rows(1)(11) = Format(taxableTotal, "########0.00")

            dtMain.Rows(1)(12) = Format(cessTotal, "########0.00")

        End If

    End Sub


End Class
