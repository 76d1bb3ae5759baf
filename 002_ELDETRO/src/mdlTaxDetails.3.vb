' Builds Access SQL that checks each voucher type's header total against the sum of its
' per-tax-account amount columns. MakeQueryForCompareTaxAcDetailjk first reads the tax accounts
' (parties of account type 20) with their tax plan percent and GST type. Each qualifying account
' becomes an IIF(SUM(...)) term over a column named from its code and cleaned name, and the terms
' are added into one SALE_AMT4 expression. That expression goes into a query template chosen by
' InvType, so the result lists only invoices whose header total and account sum differ. The
' caller's main_sql is also extended with a detail-table filter ending in an open quote.
Partial Module mdlTaxDetails

#Region "Query For Compare Tax Account & Detail"
    ''' <summary>
    ''' Returns the comparison SQL for InvType and extends main_sql by reference. Conjk is only used
    ''' to read the tax account list, so the column names in the returned query match the accounts
    ''' present at call time. An InvType matching none of the listed names leaves main_sql unchanged
    ''' and returns the tax account query text itself.
    ''' </summary>
    Private Function MakeQueryForCompareTaxAcDetailjk(ByVal InvType As String, ByVal Conjk As OleDb.OleDbConnection, ByRef main_sql As String)
        Dim dtTaxaccount As New DataTable
        Dim AccountName_SaleAmt, TaxaccountCode, strSql, TaxAccSaleamt, Pack_New_Tax_Code, tblName_Pack_New_Tax_Code_Parties As String
        Dim cmdTaxaccount As OleDb.OleDbDataAdapter
        Dim i As Integer
        Dim drGstPartyAc() As DataRow
        Dim intTaxGstCode As Long
        ' Each holds a match count minus one, so 0 means exactly one matching row and -1 means
        ' none.
        Dim Total_GST_2_AND_1Taxac, Total_GST_0_AND_1Taxac As Integer

        Pack_New_Tax_Code = "" : tblName_Pack_New_Tax_Code_Parties = ""
        AccountName_SaleAmt = "" : TaxaccountCode = "" : strSql = "" : TaxAccSaleamt = "" : intTaxGstCode = 0 : Total_GST_2_AND_1Taxac = 0 : Total_GST_0_AND_1Taxac = 0
        ' Distinct over name, code, percent and GST type, so a party with several tax plan
        ' percents or structure rows yields one row per combination. The left joins keep parties
        ' with no plan, giving null percent and gsttype. Ordering by pcode fixes the order of
        ' terms in the sum.
        strSql = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20 ) order by pcode"


        ' The whole account list is read into memory, and the adapter is disposed at once because
        ' only the filled table is used afterwards.
        cmdTaxaccount = New OleDb.OleDbDataAdapter(strSql, Conjk) : cmdTaxaccount.Fill(dtTaxaccount) : cmdTaxaccount.Dispose()
        If dtTaxaccount.Rows.Count > 0 Then
            i = 0
            ' Both counts are taken once over all rows before the loop, because the combined
            ' condition in the loop depends on the whole account set, not on the current row.
            drGstPartyAc = dtTaxaccount.Select("gsttype=2 and percent>0") : Total_GST_2_AND_1Taxac = drGstPartyAc.Length - 1 : drGstPartyAc = dtTaxaccount.Select("gsttype=0 and percent>0") : Total_GST_0_AND_1Taxac = drGstPartyAc.Length - 1
            Do Until i > dtTaxaccount.Rows.Count - 1
                ' Column names are built from the code, _SALE_AMT_ and the name with dots turned
                ' into @ and spaces removed. For example, pcode 101 named "Out Tax 5.0" gives
                ' [101_SALE_AMT_OutTax5@0]. Val gives 0 for a non-numeric code.
                AccountName_SaleAmt = dtTaxaccount.Rows(i)("pname").ToString : AccountName_SaleAmt = AccountName_SaleAmt.Replace(".", "@").Replace(" ", "") : intTaxGstCode = Val(dtTaxaccount.Rows(i)("pcode").ToString)
                ' The first included term starts the expression and later ones are joined with +.
                ' TaxAccSaleamt stays empty until some row qualifies, so skipped leading rows
                ' leave no stray plus.
                If (TaxAccSaleamt = "") Then
                    If Not IsDBNull(dtTaxaccount.Rows(i)("gsttype")) Then
                        ' A row qualifies when its GST type is 1 or 2, or when exactly one type-2
                        ' account with a positive percent exists alongside at least two type-0
                        ' accounts with positive percents. The next branch also admits type 0 with
                        ' a zero or null percent. A type-0 row with percent 5 is therefore skipped
                        ' unless the combined condition holds.
                        If dtTaxaccount.Rows(i)("gsttype") = 2 Or dtTaxaccount.Rows(i)("gsttype") = 1 Or (Total_GST_2_AND_1Taxac = 0 And Total_GST_0_AND_1Taxac >= 1) Then
                            ' IIF turns a null column sum into 0, as when the left join finds no
                            ' tax row, so one empty column does not make the whole addition null.
                            TaxAccSaleamt = "IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                        ElseIf Val(dtTaxaccount.Rows(i)("gsttype").ToString) = 0 And Val(dtTaxaccount.Rows(i)("percent").ToString) = 0 Then
                            TaxAccSaleamt = "IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                        End If
                    Else
                        ' Accounts with no structure row, and so a null gsttype, are always
                        ' included.
                        TaxAccSaleamt = "IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                    End If
                Else
                    If Not IsDBNull(dtTaxaccount.Rows(i)("gsttype")) Then
                        ' Same selection rules as the first-term branch; only the leading +
                        ' differs.
                        If dtTaxaccount.Rows(i)("gsttype") = 2 Or dtTaxaccount.Rows(i)("gsttype") = 1 Or (Total_GST_2_AND_1Taxac = 0 And Total_GST_0_AND_1Taxac >= 1) Then
                            TaxAccSaleamt = TaxAccSaleamt & "+IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                        ElseIf Val(dtTaxaccount.Rows(i)("gsttype").ToString) = 0 And Val(dtTaxaccount.Rows(i)("percent").ToString) = 0 Then
                            TaxAccSaleamt = TaxAccSaleamt & "+IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                        End If
                    Else
                        TaxAccSaleamt = TaxAccSaleamt & "+IIF(SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]) IS NULL,0,SUM([" & intTaxGstCode & "_SALE_AMT_" & AccountName_SaleAmt & "]))"
                    End If
                End If
                i = i + 1
            Loop
            ' The alias follows the closing parenthesis directly, so no space is needed. When no
            ' row qualified, nothing is appended.
            If Not TaxAccSaleamt = "" Then : TaxAccSaleamt = TaxAccSaleamt & "AS [SALE_AMT4]" : End If
        End If
        If InvType = "Sale_TaxAc" Then
            ' The innermost select groups by invoice and header total and evaluates SALE_AMT4. The
            ' middle level sums it again per invoice, and the outer filter keeps only nonzero
            ' differences. For example, TOTAL4 1050 against terms 1000 and 50 gives 0 and is
            ' dropped, while 1049.50 gives -0.50 and is listed. The invoice number comes from the
            ' tax table, so a header with no tax row shows a null invno.
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Sale_TaxAc.invno,sale.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (sale left join Sale_TaxAc on sale.invno=Sale_TaxAc.invno )group by Sale_TaxAc.invno,sale.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            ' The fragment ends with an opening quote, so the caller must append the invoice key
            ' and the closing quote.
            main_sql = main_sql & " where saledetail.invno='"
        ElseIf InvType = "Tout_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Tout_TaxAc.invno,transferout.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (transferout left join Tout_TaxAc on transferout.invno=Tout_TaxAc.invno )group by Tout_TaxAc.invno,transferout.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where transferoutdetail.invno='"
        ElseIf InvType = "Pack_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Pack_TaxAc.invno,pack.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (pack left join Pack_TaxAc on pack.invno=Pack_TaxAc.invno )group by Pack_TaxAc.invno,pack.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where packdetail.invno='"
        ElseIf InvType = "Pur_TaxAc" Then
            ' Purchase, transfer-in and challan headers join on sno rather than invno, and their
            ' detail filter also uses sno.
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Pur_TaxAc.invno,purchase.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (purchase left join Pur_TaxAc on purchase.sno=Pur_TaxAc.invno )group by Pur_TaxAc.invno,purchase.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where purchasedetail.sno='"
        ElseIf InvType = "Tin_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Tin_TaxAc.invno,transferin.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (transferin left join Tin_TaxAc on transferin.sno=Tin_TaxAc.invno )group by Tin_TaxAc.invno,transferin.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where transferindetail.sno='"
        ElseIf InvType = "Chal_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Chal_TaxAc.invno,challan.TOTAL AS TOTAL4," & TaxAccSaleamt & " from (challan left join Chal_TaxAc on challan.sno=Chal_TaxAc.invno )group by Chal_TaxAc.invno,challan.TOTAL )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where challandetail.sno='"
        ElseIf InvType = "Credit_TaxAc" Then
            ' Credit and debit notes compare the amount column and join on creditno.
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Credit_TaxAc.invno,credit.amount AS TOTAL4," & TaxAccSaleamt & " from (credit left join Credit_TaxAc on credit.creditno=Credit_TaxAc.invno )group by Credit_TaxAc.invno,credit.amount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where creditdetail.creditno='"
        ElseIf InvType = "Debit_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select Debit_TaxAc.invno,debit.amount AS TOTAL4," & TaxAccSaleamt & " from (debit left join Debit_TaxAc on debit.creditno=Debit_TaxAc.invno )group by Debit_TaxAc.invno,debit.amount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where debitdetail.creditno='"
        ElseIf InvType = "SaleReturn_TaxAc" Then
            ' Return types reuse the forward header table but compare camount. Their detail filter
            ' switches to a return detail table keyed on creditno.
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select SaleReturn_TaxAc.invno,sale.camount AS TOTAL4," & TaxAccSaleamt & " from (sale left join SaleReturn_TaxAc on sale.invno=SaleReturn_TaxAc.invno )group by SaleReturn_TaxAc.invno,sale.camount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where salesreturndetail.creditno='"
        ElseIf InvType = "PurReturn_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select PurReturn_TaxAc.invno,purchase.camount AS TOTAL4," & TaxAccSaleamt & " from (purchase left join PurReturn_TaxAc on purchase.sno=PurReturn_TaxAc.invno )group by PurReturn_TaxAc.invno,purchase.camount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where PurReturnDetail.creditno='"
        ElseIf InvType = "ToutReturn_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select ToutReturn_TaxAc.invno,transferout.camount AS TOTAL4," & TaxAccSaleamt & " from (transferout left join ToutReturn_TaxAc on transferout.invno=ToutReturn_TaxAc.invno )group by ToutReturn_TaxAc.invno,transferout.camount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where toutreturndetail.creditno='"
        ElseIf InvType = "TinReturn_TaxAc" Then
            strSql = "select invno ,TOTAL4 AS SALEAMT,newamt2 as NEWAMT,format(TOTAL4-newamt2,'########0.00') as [DIFF(SAELAMT-NEWAMT)] from ( select invno,TOTAL4,sum([SALE_AMT4]) AS newamt2 FROM(Select TinReturn_TaxAc.invno,transferin.camount AS TOTAL4," & TaxAccSaleamt & " from (transferin left join TinReturn_TaxAc on transferin.sno=TinReturn_TaxAc.invno )group by TinReturn_TaxAc.invno,transferin.camount )GROUP BY INVNO,TOTAL4 ) where  val(TOTAL4-VAL(newAMT2))<> 0"
            main_sql = main_sql & " where TinReturnDetail.creditno='"
        End If
        ' The function declares no return type, so callers receive an Object holding the string.
        Return strSql
    End Function
#End Region

End Module
