' Checks tax-account data and the shared database for a tax-account tool. One function builds a
' SQL query for each invoice type that compares each document's stored product tax with the sum of
' per-party GST columns in its tax-account table, and appends a matching detail filter to a
' caller's query. Other routines release every database connection and DAO engine the program
' holds, and list the other computers that have the database open so the user can close the
' program there. A row-updated handler drives a shared progress bar through the counter
' JK_Modprogress.RecordEfected and the module value dt_Count.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports ADODB
Imports pmsCommonNet4v2.Interface_Module
Imports pmsCommonNet4v2.Module_Common
Imports pmsCommonNet4v2.Module_ConStr
Imports pmsSmEssNet4v2
Imports PMSWNET.mdlLicence
Partial Module mdlTaxDetails

    ''' <summary>
    ''' Returns a query that lists documents of type InvType whose stored tax differs by more than 1
    ''' from the tax recomputed from the tax-account table. It also appends an open detail filter to
    ''' main_sql. The party column expression is built from the party, taxplan and taxplanstructure
    ''' tables on Conjk, and is built only once per PartyQueryForValidate value.
    ''' </summary>
    Private Function MakeQueryForValidateTaxAcDetailjk(InvType As String, Conjk As OleDbConnection, ByRef main_sql As String)
        Dim pDtjk As New DataTable
        Dim pNamejk As String = String.Empty
        Dim sNamejk As String = String.Empty
        Dim partyquery As String = String.Empty
        Dim sql As String = String.Empty
        Dim prodwiseSGSTCOLS As String = String.Empty
        Dim prodwiseCGSTCOLS As String = String.Empty
        Dim prodwiseIGSTCOLS As String = String.Empty
        Dim prodwiseCESSCOLS As String = String.Empty
        Dim i As Integer
        Dim pCode As Long
        Dim OleDbDataAdapter As OleDbDataAdapter
        ' PartyQueryForValidate acts as a cache. The party lookup runs only while it is empty, and
        ' later calls reuse the stored column list until something clears it, so parties added
        ' afterwards are not picked up.
        If PartyQueryForValidate = "" Then
            partyquery = ""
            ' The left joins keep accounts of type 20 that have no tax plan or structure. For such
            ' accounts gsttype is null, and the loop below skips them. The result is sorted by
            ' pcode, so the terms in each sum follow pcode order.
            sql = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20 ) order by pcode"
            OleDbDataAdapter = New OleDbDataAdapter(sql, Conjk)
            OleDbDataAdapter.Fill(pDtjk)
            OleDbDataAdapter.Dispose()

            If pDtjk.Rows.Count > 0 Then
                For i = 0 To pDtjk.Rows.Count - 1
                    pNamejk = pDtjk.Rows(i)("pname").ToString
                    ' The tax-account column name is the code, an underscore, and the name with
                    ' dots turned into "@" and spaces dropped. For example, pcode 105 with pname
                    ' "S.G. Tax" gives the column [105_S@G@Tax].
                    pNamejk = pNamejk.Replace(".", "@").Replace(" ", "")
                    pCode = Val(pDtjk.Rows(i)("pcode").ToString)
                    ' Rows with a null gsttype add nothing. Only gsttype 0, 2, 1 and 4 are used,
                    ' feeding the SGST, CGST, IGST and CESS totals in that order, and any other
                    ' value is ignored.
                    If IsDBNull(pDtjk.Rows(i)("gsttype")) = False Then
                        If pDtjk.Rows(i)("gsttype") = 0 Then
                            If prodwiseSGSTCOLS = "" Then
                                ' Each party column is summed and wrapped in iif so that an
                                ' all-null column counts as 0. Without the wrapper, one null SUM
                                ' would make the whole added total null.
                                prodwiseSGSTCOLS = "iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            Else
                                prodwiseSGSTCOLS = prodwiseSGSTCOLS & "+iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            End If
                        End If
                        If pDtjk.Rows(i)("gsttype") = 2 Then
                            If prodwiseCGSTCOLS = "" Then
                                prodwiseCGSTCOLS = "iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            Else
                                prodwiseCGSTCOLS = prodwiseCGSTCOLS & "+iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            End If
                        End If

                        If pDtjk.Rows(i)("gsttype") = 1 Then
                            If prodwiseIGSTCOLS = "" Then
                                prodwiseIGSTCOLS = "iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            Else
                                prodwiseIGSTCOLS = prodwiseIGSTCOLS & "+iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            End If
                        End If

                        If pDtjk.Rows(i)("gsttype") = 4 Then
                            If prodwiseCESSCOLS = "" Then
                                prodwiseCESSCOLS = "iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            Else
                                prodwiseCESSCOLS = prodwiseCESSCOLS & "+iif(SUM([" & pCode & "_" & pNamejk & "]) is null,0,SUM([" & pCode & "_" & pNamejk & "]))"
                            End If
                        End If

                    End If
                Next
                ' This step runs only when the lookup returned rows. A group with no parties
                ' becomes the text '0.00' under its alias, and a group with parties becomes its
                ' parenthesised sum. Either way the alias CGST4, SGST4, IGST4 or CESS4 exists for
                ' the outer query.
                If prodwiseCGSTCOLS = "" Then prodwiseCGSTCOLS = "'0.00' AS [CGST4]" Else prodwiseCGSTCOLS = "(" & prodwiseCGSTCOLS & ") AS [CGST4]"
                If prodwiseSGSTCOLS = "" Then prodwiseSGSTCOLS = "'0.00' AS [SGST4]" Else prodwiseSGSTCOLS = "(" & prodwiseSGSTCOLS & ") AS [SGST4]"
                If prodwiseIGSTCOLS = "" Then prodwiseIGSTCOLS = "'0.00' AS [IGST4]" Else prodwiseIGSTCOLS = "(" & prodwiseIGSTCOLS & ") AS [IGST4]"
                If prodwiseCESSCOLS = "" Then prodwiseCESSCOLS = "'0.00' AS [CESS4]" Else prodwiseCESSCOLS = "(" & prodwiseCESSCOLS & ") AS [CESS4]"
            End If

            ' The column order is CGST4, SGST4, IGST4, CESS4. The outer queries refer to the
            ' columns only by alias, so the order does not matter to them.
            partyquery = prodwiseCGSTCOLS & "," & prodwiseSGSTCOLS & "," & prodwiseIGSTCOLS & "," & prodwiseCESSCOLS
            PartyQueryForValidate = partyquery
        Else
            partyquery = PartyQueryForValidate
        End If

        ' Each branch has the same three levels. The inner select left-joins the document table to
        ' its tax-account table by document number and groups by number, tax-account number and
        ' stored tax. The middle level adds the four aliases into newtax2. The outer level formats
        ' the values to two decimals and keeps only mismatches. txinv is null when the tax-account
        ' table has no row for that document.
        If InvType = "Sale_TaxAc" Then
            ' A row is kept only when stored tax minus newtax2 is nonzero and the gap exceeds 1
            ' either way. For example, prodwisetax 100.00 with newtax2 101.50 gives 101.50 − 100 =
            ' 1.5 > 1, so the row is listed. With newtax2 100.50 the gap is 0.5, so the row is not
            ' listed.
            sql = "select invno,txinv,format(prodwisetax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodwisetax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodwisetax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select sale.invno, Sale_TaxAc.invno as txinv,sale.prodwisetax," & partyquery & " from " _
                & "(sale left join Sale_TaxAc on sale.invno=Sale_TaxAc.invno )group by sale.invno, Sale_TaxAc.invno,sale.prodwisetax )GROUP BY INVNO,txinv,prodwisetax ) where  (val(prodwisetax-val(newtax2))<> 0 and (val(prodwisetax-val(newtax2))>1 or val(val(newtax2)-prodwisetax)>1))"
            ' The appended filter ends with an open quote. The caller must add the document number
            ' and a closing quote before main_sql is run.
            main_sql = main_sql & " where saledetail.invno='"

        ElseIf InvType = "Tout_TaxAc" Then
            sql = "select invno,txinv,format(prodwisetax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodwisetax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodwisetax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select transferout.invno,Tout_TaxAc.invno as txinv,transferout.prodwisetax," & partyquery & " from " _
                & "(transferout left join Tout_TaxAc on transferout.invno=Tout_TaxAc.invno )group by transferout.invno, Tout_TaxAc.invno,transferout.prodwisetax )GROUP BY INVNO,txinv,prodwisetax ) where  (val(prodwisetax-val(newtax2))<> 0 and (val(prodwisetax-val(newtax2))>1 or val(val(newtax2)-prodwisetax)>1))"
            main_sql = main_sql & " where transferoutdetail.invno='"

        ElseIf InvType = "Pack_TaxAc" Then
            sql = "select invno,txinv,format(prodwisetax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodwisetax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodwisetax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select pack.invno,Pack_TaxAc.invno as txinv,pack.prodwisetax," & partyquery & " from " _
               & "(pack left join Pack_TaxAc on pack.invno=Pack_TaxAc.invno )group by pack.invno, Pack_TaxAc.invno,pack.prodwisetax )GROUP BY INVNO,txinv,prodwisetax ) where  (val(prodwisetax-val(newtax2))<> 0 and (val(prodwisetax-val(newtax2))>1 or val(val(newtax2)-prodwisetax)>1))"
            main_sql = main_sql & " where packdetail.invno='"

        ElseIf InvType = "Pur_TaxAc" Then
            ' Purchase-side documents (purchase, transfer-in, challan) are keyed by sno. The query
            ' renames sno to invno so the outer levels stay the same as the sale-side queries, and
            ' it compares against prodtax instead of prodwisetax.
            sql = "select invno,txinv,format(prodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select purchase.sno as invno, Pur_TaxAc.invno as txinv,purchase.prodtax," & partyquery & " from " _
                & "(purchase left join Pur_TaxAc on purchase.sno=Pur_TaxAc.invno )group by purchase.sno,Pur_TaxAc.invno,purchase.prodtax )GROUP BY INVNO,txinv,prodtax ) where  (val(prodtax-val(newtax2))<> 0 and (val(prodtax-val(newtax2))>1 or val(val(newtax2)-prodtax)>1))"
            main_sql = main_sql & " where purchasedetail.sno='"
        ElseIf InvType = "Tin_TaxAc" Then
            sql = "select invno,txinv,format(prodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select transferin.sno as invno,Tin_TaxAc.invno as txinv,transferin.prodtax," & partyquery & " from " _
                & "(transferin left join Tin_TaxAc on transferin.sno=Tin_TaxAc.invno )group by transferin.sno,Tin_TaxAc.invno,transferin.prodtax )GROUP BY INVNO,txinv,prodtax ) where  (val(prodtax-val(newtax2))<> 0 and (val(prodtax-val(newtax2))>1 or val(val(newtax2)-prodtax)>1))"
            main_sql = main_sql & " where transferindetail.sno='"

        ElseIf InvType = "Chal_TaxAc" Then

            sql = "select invno,txinv,format(prodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select challan.sno as invno, Chal_TaxAc.invno as txinv,challan.prodtax," & partyquery & " from " _
                & "(challan left join Chal_TaxAc on challan.sno=Chal_TaxAc.invno )group by challan.sno,Chal_TaxAc.invno,challan.prodtax )GROUP BY INVNO,txinv,prodtax ) where  (val(prodtax-val(newtax2))<> 0 and (val(prodtax-val(newtax2))>1 or val(val(newtax2)-prodtax)>1))"
            main_sql = main_sql & " where challandetail.sno='"

        ElseIf InvType = "Credit_TaxAc" Then
            ' Credit and debit notes join on creditno, which is aliased to invno. The detail
            ' filter uses the matching detail table's creditno.
            sql = "select invno,txinv,format(prodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select credit.creditno as invno,Credit_TaxAc.invno as txinv,credit.prodtax," & partyquery & " from " _
                & "(credit left join Credit_TaxAc on credit.creditno=Credit_TaxAc.invno )group by credit.creditno,Credit_TaxAc.invno,credit.prodtax )GROUP BY INVNO,txinv,prodtax ) where  (val(prodtax-val(newtax2))<> 0 and (val(prodtax-val(newtax2))>1 or val(val(newtax2)-prodtax)>1))"
            main_sql = main_sql & " where creditdetail.creditno='"

        ElseIf InvType = "Debit_TaxAc" Then
            sql = "select invno,txinv,format(prodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(prodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,prodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select debit.creditno as invno,Debit_TaxAc.invno as txinv,debit.prodtax," & partyquery & " from " _
                & "(debit left join Debit_TaxAc on debit.creditno=Debit_TaxAc.invno )group by debit.creditno,Debit_TaxAc.invno,debit.prodtax )GROUP BY INVNO,txinv,prodtax ) where  (val(prodtax-val(newtax2))<> 0 and (val(prodtax-val(newtax2))>1 or val(val(newtax2)-prodtax)>1))"
            main_sql = main_sql & " where debitdetail.creditno='"

        ElseIf InvType = "SaleReturn_TaxAc" Then
            ' Return types reuse the sale, purchase or transfer document tables but compare
            ' against cprodtax instead of the forward tax field.
            sql = "select invno,txinv,format(cprodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(cprodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,cprodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select sale.invno,SaleReturn_TaxAc.invno as txinv,sale.cprodtax," & partyquery & " from " _
                & "(sale left join SaleReturn_TaxAc on sale.invno=SaleReturn_TaxAc.invno )group by sale.invno,SaleReturn_TaxAc.invno,sale.cprodtax )GROUP BY INVNO,txinv,cprodtax ) where  (val(cprodtax-val(newtax2))<> 0 and (val(cprodtax-val(newtax2))>1 or val(val(newtax2)-cprodtax)>1))"
            main_sql = main_sql & " where salesreturndetail.creditno='"
        ElseIf InvType = "PurReturn_TaxAc" Then
            sql = "select invno,txinv,format(cprodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(cprodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,cprodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select purchase.sno as invno,PurReturn_TaxAc.invno as txinv,purchase.cprodtax," & partyquery & " from " _
                & "(purchase left join PurReturn_TaxAc on purchase.sno=PurReturn_TaxAc.invno )group by purchase.sno,PurReturn_TaxAc.invno,purchase.cprodtax )GROUP BY INVNO,txinv,cprodtax ) where  (val(cprodtax-val(newtax2))<> 0 and (val(cprodtax-val(newtax2))>1 or val(val(newtax2)-cprodtax)>1))"
            main_sql = main_sql & " where PurReturnDetail.creditno='"

        ElseIf InvType = "ToutReturn_TaxAc" Then
            sql = "select invno,txinv,format(cprodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(cprodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,cprodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select transferout.invno,ToutReturn_TaxAc.invno as txinv,transferout.cprodtax," & partyquery & " from " _
           & "(transferout left join ToutReturn_TaxAc on transferout.invno=ToutReturn_TaxAc.invno )group by transferout.invno,ToutReturn_TaxAc.invno,transferout.cprodtax )GROUP BY INVNO,txinv,cprodtax ) where  (val(cprodtax-val(newtax2))<> 0 and (val(cprodtax-val(newtax2))>1 or val(val(newtax2)-cprodtax)>1))"
            main_sql = main_sql & " where toutreturndetail.creditno='"

        ElseIf InvType = "TinReturn_TaxAc" Then

            sql = "select invno,txinv,format(cprodtax,'########0.00') AS SALETAX,format(newtax2,'########0.00') as NEWTAX,format(cprodtax-newtax2,'########0.00') as [DIFF(SAEL-NEWTAX)] from ( select invno,txinv,cprodtax,sum( [CGST4]+ [SGST4]+ [IGST4]+ [CESS4]) AS newtax2 FROM(Select transferin.sno as invno,TinReturn_TaxAc.invno as txinv,transferin.cprodtax," & partyquery & " from " _
           & "(transferin left join TinReturn_TaxAc on transferin.sno=TinReturn_TaxAc.invno )group by transferin.sno,TinReturn_TaxAc.invno,transferin.cprodtax )GROUP BY INVNO,txinv,cprodtax ) where  (val(cprodtax-val(newtax2))<> 0 and (val(cprodtax-val(newtax2))>1 or val(val(newtax2)-cprodtax)>1))"
            main_sql = main_sql & " where toutreturndetail.creditno='"
        End If

        ' The query text is returned as is. Only main_sql, passed ByRef, is changed as a side
        ' effect.
        Return sql
    End Function


    ''' <summary>
    ''' Releases every connection and engine the program holds. Timer4 on the main form is stopped
    ''' first, and then the DAO database, the ADO and OleDb connections, both DAO engines, the
    ''' shared OleDb connection, the marquee process and the tax database connection are closed in
    ''' that order.
    ''' </summary>
    Private Function IsConnectionClosejk() As Boolean
        ' With Resume Next, a failure in any one close is skipped and the remaining closes still
        ' run.
        On Error Resume Next

        ' The main form may be absent, so it is checked before its timer is touched.
        If MDIForm1 IsNot Nothing Then
            MDIForm1.Timer4.Enabled = False
        End If

        Module10.SafeCloseDaoDb(Db)
        Module10.SafeCloseAdoConnection(G_Con)
        Module10.SafeCloseOleDbConnection(G_con1)
        Module10.SafeCloseAdoConnection(G_Con2)
        ' The DAO engines are reset only after the database and connections that use them have
        ' been closed above.
        Module10.SafeResetDaoEngine(Module10.DAODBEngine_definst)
        Module10.SafeResetDaoEngine(AccessApplication_definst)
        pmsessgb.DisposeOleCon()
        pmsmarquee.ProcessClose()
        Module10.SafeCloseOleDbConnection(G_Con5_TaxDB)


        Dim ModConnection As New Hashtable
        Dim Cnnenum As IDictionaryEnumerator = ModConnection.GetEnumerator
        While (Cnnenum.MoveNext())
            Dim Key0 As Object = Cnnenum.Current

            Dim G_Con As OleDbConnection = New OleDbConnection
            G_Con = DirectCast(ModConnection.Item(ADOStrcnn), OleDbConnection)
            G_Con.Dispose()
            G_Con = Nothing

            Dim G_Con2 As OleDbConnection = New OleDbConnection
            G_Con2 = DirectCast(ModConnection.Item(ADOStrcnn2), OleDbConnection)
            G_Con2.Dispose()
            G_Con2 = Nothing

            Dim G_Con3 As OleDbConnection = New OleDbConnection
            G_Con3 = DirectCast(ModConnection.Item(ADOStrcnn3), OleDbConnection)
            G_Con3.Dispose()
            G_Con3 = Nothing

        End While
    End Function

    ''' <summary>
    ''' Returns True when other computers have the database open and the user confirms the notice.
    ''' It returns False when there are no such computers, when the program is already closing, or
    ''' when the dialog is not confirmed. A showCancel value of 3 or more adds a second button.
    ''' IgnoreCurrentComputer leaves this machine out of the list entirely.
    ''' </summary>
    Private Function IsOpenCurrentAccdbOnNetworkjk(Optional ByVal showCancel As Integer = 0, Optional IgnoreCurrentComputer As Boolean = False) As Boolean
        ' Errors are skipped statement by statement. A failing schema read leaves the tables
        ' empty, and the function then returns False.
        On Error Resume Next

        Dim IsRunOther As Boolean = False
        Dim Dbase As Recordset = New RecordsetClass
        Dim dtUsr As New DataTable, dtUsr2 As New DataTable, dt As New DataTable

        ' The provider-specific schema returns a list of connections, which the adapter copies
        ' from the ADO recordset into dtUsr.
        Dbase = G_Con.OpenSchema(SchemaEnum.adSchemaProviderSpecific, , "{947bb102-5d43-11d1-bdbf-00c04fb92675}")

        Dim da As Object = New OleDbDataAdapter
        da.Fill(dtUsr, Dbase)
        da.Dispose()

        Dim DRow() As DataRow
        ' Only rows flagged as connected are kept, sorted by computer name, and then copied into
        ' dt. dtUsr is cleared so it can be reused for the per-computer summary.
        DRow = dtUsr.Select("CONNECTED=true", "COMPUTER_NAME asc")

        dt = dtUsr.Clone
        For Each row1 As DataRow In DRow
            dt.ImportRow(row1)
        Next
        dtUsr.Clear()

        Dim linkview As DataView = dt.DefaultView
        ' Reduces the list to one row per distinct computer name. A PROGRAMME_COUNT column is then
        ' added to hold each computer's count.
        dtUsr = linkview.ToTable(True, "COMPUTER_NAME")
        If dtUsr.Rows.Count > 0 Then
            dtUsr.Columns.Add("PROGRAMME_COUNT")
            If dtUsr.Rows.Count > 0 Then
                ' The loop runs backwards so that RemoveAt does not shift rows that have not been
                ' visited yet.
                For i As Integer = dtUsr.Rows.Count - 1 To 0 Step -1
                    Dim COMP_S As String = dtUsr.Rows(i).Item(0).ToString.Split(DBNull.Value.ToString)(0)
                    ' Each computer's connection row count is halved with integer division. For
                    ' example, 5 rows give 2 and 1 row gives 0.
                    Dim COMP_N As Integer = dt.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & dtUsr.Rows(i).Item(0).ToString & "'") \ 2
                    '' --- Remove Current Computer Name
                    If String.Equals(My.Computer.Name, COMP_S, StringComparison.OrdinalIgnoreCase) Then

                        ' For this computer, the row is dropped when IgnoreCurrentComputer is set.
                        ' Otherwise the count is lowered by one, so a halved count of 3 shows as 2
                        ' and a count of 1 or 0 removes the row.
                        If IgnoreCurrentComputer Then
                            dtUsr.Rows.RemoveAt(i)
                        Else
                            If COMP_N > 1 Then
                                dtUsr.Rows(i).Item(1) = COMP_N - 1
                            Else
                                dtUsr.Rows.RemoveAt(i)
                            End If
                        End If
                    Else
                        dtUsr.Rows(i).Item(1) = COMP_N
                    End If
                Next
            End If
            ' If no computer is left, the function exits early and returns the default False.
            If dtUsr.Rows.Count > 0 Then
                IsRunOther = True
            Else
                IsRunOther = False
                Exit Function
            End If

            dtUsr2 = dtUsr.Clone
            Dim drnew = dtUsr2.Rows.Add()
            ' A one-row summary table holds the padded label and the number of computers listed.
            drnew(0) = "Total computer                "
            drnew(1) = dtUsr.Compute("COUNT(COMPUTER_NAME)", "")

            ' When the program is already closing, the dialog is skipped and False is returned.
            If IsNewlyClosing Then
                IsRunOther = False
                Exit Function
            End If

            ' The shared message form is laid out by hand. The upper grid lists the computers and
            ' counts, and the lower grid shows the total row.
            With pmsFrmCommanMsgDisplay
                .Text = ""

                .DataGridView1.Visible = True
                .DataGridView1.Size = New Size(418, 135)
                .DataGridView1.Location = New Point(47, 135)
                .DataGridView1.AutoGenerateColumns = False
                .DataGridView1.DataSource = dtUsr

                .DataGridView2.Visible = True
                .DataGridView2.Size = New Size(418, 27)
                .DataGridView2.Location = New Point(47, 271)
                .DataGridView2.AutoGenerateColumns = True
                .DataGridView2.DataSource = dtUsr2

                .LabHeadMsg.Visible = True
                .LabHeadMsg.Location = New Point(39, 8)
                .LabHeadMsg.Size = New Size(432, 27)
                .LabHeadMsg.Text = "Enhance Tax Account Database"

                .labBodyMessage.Visible = True
                .labBodyMessage.Location = New Point(44, 35)
                .labBodyMessage.Size = New Size(421, 86)
                .labBodyMessage.Text = "Close all the running PMS software." & vbNewLine & vbNewLine & "The PMS software is working on local network. Tax Account Database cannot perform fast until close the PMS software on all computer. The PMS software is working on following computer."

                .labFinalMessage.Visible = True
                .labFinalMessage.Location = New Point(58, 308)
                .labFinalMessage.Size = New Size(387, 27)
                .labFinalMessage.Text = "Conform all these computer to close the PMS software."

                .btnok.Location = New Point(207, 344)
                .btnok.Size = New Size(75, 23)
                .btnok.Visible = True
                .btnok.Text = "Ok"

                .btnCanc.Visible = False
                ' Below 3 only the Ok button is visible. From 3 upward the second button appears
                ' with the label Ok Anyway.
                If showCancel >= 3 Then
                    .btnCanc.Text = "Ok Anyway"
                    .btnCanc.Size = New Size(110, 23)
                    .btnCanc.Visible = True
                Else
                    .btnCanc.Visible = False
                End If


                .ShowDialog()
                ' IsRunOther stays True only when the form's ansOk flag is set after the dialog
                ' closes.
                If Not .ansOk Then
                    IsRunOther = False
                End If
                .Close()

            End With

        End If

        Return IsRunOther
    End Function



    ''' <summary>
    ''' Handles RowUpdated for an adapter update, advancing the shared progress bar once per row.
    ''' When JK_ReSetProgressbar returns True, the remaining rows are skipped. Any exception is
    ''' swallowed, so a progress failure never stops the update.
    ''' </summary>
    Private Sub dan_RowUpdated(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)
        Try

            ' A zero counter marks the first row of an update. Only then is dt_Count taken from
            ' the row's table, so RecordEfected must be reset to 0 before each new Update. For
            ' example, with 50 rows the first call shows "1 of 50 rows updated ...".
            If JK_Modprogress.RecordEfected = 0 Then
                JK_Modprogress.RecordEfected = JK_Modprogress.RecordEfected + 1
                dt_Count = e.Row.Table.Rows.Count
                If JK_Modprogress.JK_ReSetProgressbar("", "", dt_Count, RecordEfected, RecordEfected & " of " & dt_Count & " rows updated ...", -1) Then
                    e.Status = UpdateStatus.SkipAllRemainingRows
                End If
            Else
                ' Later rows only advance the counter and reuse the dt_Count captured on the first
                ' row.
                JK_Modprogress.RecordEfected = JK_Modprogress.RecordEfected + 1
                If JK_Modprogress.JK_ReSetProgressbar("", "", dt_Count, RecordEfected, RecordEfected & " of " & dt_Count & " rows updated ...", -1) Then
                    e.Status = UpdateStatus.SkipAllRemainingRows
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

End Module
