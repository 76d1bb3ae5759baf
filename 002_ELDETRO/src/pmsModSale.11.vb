' Rebuilds the per-account tax summary of one sale invoice in the Invtaxdetail table from the
' invoice's line items and their tax plans. The routine first clears the invoice's existing
' summary rows, then reads every sale line joined to each tax plan row that applies to it. For
' each joined row it works out a taxable base and a tax amount. It then adds both into a single
' Invtaxdetail row per tax account, inserting the row the first time an account is seen and
' updating it afterwards. All database work goes through as_RunQuery and
' as_TableDataListInDataTable on the connection passed in.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Math
Imports PMSWNET.PmsCommon
Imports PMSWNET.pmsModSale
Imports System
Imports System.Data
Imports Newtonsoft.Json

Partial Module pmsModSale

    ''' <summary>
    ''' P_Type selects the query; only "SALE" builds one. Under On Error Resume Next a failing
    ''' statement is skipped and the routine carries on with the next line.
    ''' </summary>
    Public Sub SK_InvTaxDetail_Sql(ByVal P_Invno As String, ByVal P_Con As Object, ByVal P_Type As String)
        On Error Resume Next
        ' Quotes are doubled so the invoice number can sit inside SQL string literals, and a
        ' Nothing invoice becomes an empty string.
        Dim mInvno As String = If(P_Invno, "").Replace("'", "''")
        Dim mSqlStr As String = ""
        Dim mSaleCondition As String = ""
        If P_Type = "SALE" Then
            ' Grouping by line position, product, batch, tax name and plan settings yields one row
            ' per sale line and tax plan entry. Ordering by RecPos, tax name and orderby processes
            ' each line's taxes in plan order.
            mSqlStr = "SELECT Saledetail.RecPos As RecPos,Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno," _
                & "Saledetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, " _
                & "Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, " _
                & "Taxplan.TaxOnFree As TaxonFree, " _
                & "Sum(Saledetail.Quantity) AS Qty, Sum(Saledetail.freequantity) AS Free, " _
                & "Saledetail.rate As Rate, Saledetail.mrp As Mrp, " _
                & "Sum(Saledetail.discount) AS Discount, " _
                & "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, " _
                & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " _
                & " FROM (((Sale INNER JOIN party ON Sale.pcode = party.pcode) INNER JOIN Saledetail ON Sale.Invno = Saledetail.Invno)" _
                & " INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname)" _
                & " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" _
                & " Where Sale.Invno = '" & mInvno & "'" _
                & " GROUP BY Saledetail.RecPos,Saledetail.Pno1,Saledetail.Batchno,Saledetail.taxper,Taxplan.Account, " _
                & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Saledetail.rate, Saledetail.mrp, " _
                & "Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " _
                & "Order By Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby "
            ' Type 1 tags sale rows in Invtaxdetail and is reused in the delete, lookup, insert
            ' and update statements.
            mSaleCondition = "1"

        End If
        Dim mTaxType As String = ""
        Dim mDt As New DataTable
        Dim mDt2 As New DataTable

        ' Clearing first matters because later steps add to whatever row exists, so rerunning
        ' without the delete would double every total.
        mTaxType = "Delete  From Invtaxdetail Where Invno = '" & mInvno & "' And Type = " & mSaleCondition
        as_RunQuery(mTaxType, P_Con, False)

        mDt = as_TableDataListInDataTable(mSqlStr, P_Con)

        Dim mTax As Double = 0
        Dim mSaleTax As Double = 0
        Dim mSaleTaxsur As Double = 0
        Dim mAddtax As Double = 0
        Dim mTotRefund As Long = 0
        mTotRefund = mDt.Rows.Count
        Dim mFNqty As Double = 0
        Dim mFTaxonAmt As Double = 0
        Dim mFPrate As Double = 0
        Dim mFPmrp As Double = 0
        Dim mFTaxAmt As Double = 0
        Dim mFLessperamt As Double = 0
        Dim mFTaxOnMrpAmt As Double = 0
        Dim mFRateAmt As Double = 0
        Dim mFDis As Double = 0
        Dim mFRecPos As Integer = 0
        Dim mFPno1 As Double = 0
        Dim mbatch As String = ""
        Dim mrate As Double = 0
        Dim mmrp As Double = 0
        Dim mIsUsed As String = ""
        Dim mLastIsUsed As String = ""

        If mTotRefund > 0 Then


            Dim mi As Integer = 0
            ' The per-row running totals are reset at the top of each row before the plan settings
            ' are read.
            For mi = 0 To mDt.Rows.Count - 1
                mSaleTax = 0
                mSaleTaxsur = 0
                mAddtax = 0
                Dim mFDisprimary As Integer = 0
                Dim mFAfterBefore As Integer = 0
                Dim mFTaxonRate As Integer = 0
                Dim mFTaxonFree As Integer = 0
                Dim mFCalculateOn As Integer = 0
                Dim mFLessPerOnAmt As Integer = 0

                mFDisprimary = mDt.Rows(mi)("taxsur")
                mFAfterBefore = mDt.Rows(mi)("afterbefore")

                mFTaxonRate = mDt.Rows(mi)("taxonrate")
                mFTaxonFree = mDt.Rows(mi)("taxonfree")
                mFCalculateOn = mDt.Rows(mi)("calculateon")
                mFLessPerOnAmt = mDt.Rows(mi)("LessPerOnAmt")
                mFNqty = 0
                mFTaxonAmt = 0
                mFPrate = 0
                mFPmrp = 0
                mFTaxAmt = 0
                mFLessperamt = 0
                mFTaxOnMrpAmt = 0
                mFRateAmt = 0
                mFDis = 0

                mFRecPos = mDt.Rows(mi)("RecPos")
                Dim mFRefund As Double = 0
                Dim mFaddedRefund As Double = 0
                Dim mFTaxName As String = ""
                Dim mLastTaxName As String = ""

                If mDt.Rows(mi)("Pno1") <> 0 Then
                    mFPno1 = mDt.Rows(mi)("Pno1")
                Else
                    mFPno1 = 0
                End If

                ' Batch is compared against an empty string, so a row needs a batch value for this
                ' branch to copy it.
                If mDt.Rows(mi)("Batchno") <> "" Then
                    mbatch = mDt.Rows(mi)("Batchno")
                Else
                    mbatch = ""
                End If
                ' Rate and MRP are read here at up to 4 decimals for the grouping key. They are
                ' re-read below at up to 6 decimals for the arithmetic.
                If mDt.Rows(mi)("Rate") <> 0 Then
                    mrate = Val(Format(mDt.Rows(mi)("Rate"), "########0.00##"))
                Else
                    mrate = 0
                End If
                If mDt.Rows(mi)("Mrp") <> 0 Then
                    mmrp = Val(Format(mDt.Rows(mi)("Mrp"), "########0.00##"))
                Else
                    mmrp = 0
                End If

                ' The key concatenates product, batch, rate and MRP. When it changes from the
                ' previous row, the refund accumulators start again from zero.
                mIsUsed = mFPno1 & mbatch & mrate & mmrp
                If mIsUsed <> mLastIsUsed Then
                    mFRefund = 0
                    mFaddedRefund = 0
                End If
                mLastIsUsed = mFPno1 & mbatch & mrate & mmrp

                mFTaxName = mDt.Rows(mi)("Taxper")
                If mFTaxName <> mLastTaxName Then
                    mFRefund = 0
                    mFaddedRefund = 0
                End If
                mLastTaxName = mDt.Rows(mi)("Taxper")


                Dim mFAccname As String = ""
                Dim mFAccno As Long = 0
                Dim mFqty As Long = 0
                Dim mFFree As Long = 0
                Dim mFPer As Double = 0
                Dim mFLessper As Integer = 0
                Dim mfTaxPer As Double = 0
                Dim mfTaxOnAmt2 As Double = 0

                If mDt.Rows(mi)("Accname") <> "" Then
                    mFAccname = mDt.Rows(mi)("Accname")
                Else
                    mFAccname = ""
                End If
                ' Accno becomes the key that ties each computed amount to one Invtaxdetail row.
                If mDt.Rows(mi)("Accno") <> 0 Then
                    mFAccno = mDt.Rows(mi)("Accno")
                Else
                    mFAccno = ""
                End If
                If mDt.Rows(mi)("Qty") <> 0 Then
                    mFqty = Val(Format(mDt.Rows(mi)("Qty"), "########0.00####"))
                Else
                    mFqty = 0
                End If
                If mDt.Rows(mi)("Free") <> 0 Then
                    mFFree = Val(Format(mDt.Rows(mi)("Free"), "########0.00####"))
                Else
                    mFFree = 0
                End If

                If mDt.Rows(mi)("Discount") <> 0 Then
                    mFDis = Val(Format(mDt.Rows(mi)("Discount"), "########0.00####"))
                Else
                    mFDis = 0
                End If
                If mDt.Rows(mi)("Rate") <> 0 Then
                    mrate = Val(Format(mDt.Rows(mi)("Rate"), "########0.00####"))
                Else
                    mrate = 0
                End If
                If mDt.Rows(mi)("Mrp") <> 0 Then
                    mmrp = Val(Format(mDt.Rows(mi)("Mrp"), "########0.00####"))
                Else
                    mmrp = 0
                End If
                If mDt.Rows(mi)("Percent") <> 0 Then
                    mFPer = mDt.Rows(mi)("Percent")
                Else
                    mFPer = 0
                End If

                If mDt.Rows(mi)("LessPerOnAmt") <> 0 Then
                    mFLessper = Val(Format(mDt.Rows(mi)("LessPerOnAmt"), "########0.00####"))
                Else
                    mFLessper = 0
                End If

                ' With TaxonFree set, free goods are taxed too; for example 10 sold plus 2 free
                ' gives a taxable quantity of 12.
                If mDt.Rows(mi)("TaxonFree") = True Then
                    mFqty = Val(mFqty) + Val(mFFree)
                End If

                mFaddedRefund = 0
                ' Rate mode 1 taxes quantity times rate, less the line discount when afterbefore
                ' is 1. For example, 10 x 5 = 50, less a discount of 5, gives 45.
                If mDt.Rows(mi)("TaxOnRate") = "1" Then
                    mFTaxonAmt = Val(mFqty) * Val(mrate)
                    mFTaxOnMrpAmt = Val(mFqty) * Val(mmrp)
                    mFRateAmt = Val(mFqty) * Val(mrate)
                    If mDt.Rows(mi)("afterbefore") = 1 Then
                        mFTaxonAmt = Val(mFTaxonAmt) - Val(mFDis)
                    End If
                ElseIf mDt.Rows(mi)("TaxOnRate") = "2" Then
                    mFTaxonAmt = Val(mFqty) * Val(mmrp)
                    mFTaxOnMrpAmt = Val(mFqty) * Val(mmrp)
                    mFRateAmt = Val(mFqty) * Val(mrate)
                ElseIf mDt.Rows(mi)("TaxOnRate") = "3" Then
                    mfTaxPer = 100 + Val(mFPer)
                    mfTaxOnAmt2 = 0
                    mFLessperamt = 0
                    mFTaxonAmt = Val(mFqty) * Val(mmrp)
                    If Val(mFLessper) > 0 Then mFLessperamt = Val(mFTaxonAmt) * Val(mFLessper) / 100


                    If Val(mFTaxonAmt) > 0 Then
                        If Val(mfTaxPer) > 0 Then
                            mfTaxOnAmt2 = Val(mFTaxonAmt) / Val(mfTaxPer) * 100
                        End If
                    End If

                    mFTaxonAmt = Val(mfTaxOnAmt2)
                    mFTaxOnMrpAmt = Val(mfTaxOnAmt2)
                    mFRateAmt = Val(mFqty) * Val(mrate)
                    mFTaxAmt = Format(Val(mfTaxOnAmt2), "########0.00####")
                End If
                ' The less-percent deduction is taken on the base as it stands now; for example 10
                ' percent of 45 is 4.5. It is rounded through Format to at most 6 decimals.
                If Val(mFLessper) > 0 Then
                    mFLessperamt = Val(mFTaxonAmt) * Val(mFLessper) / 100
                    mFLessperamt = Format(Val(mFLessperamt), "########0.00####")
                End If
                ' Modes 1 and 2 subtract the deduction, so 45 becomes 40.5. Mode 3 keeps its
                ' extracted base unchanged.
                If mDt.Rows(mi)("TaxOnRate") <> "3" Then mFTaxonAmt = Val(mFTaxonAmt) - Val(mFLessperamt) + Val(mFaddedRefund)
                ' With taxsur 2 the base is replaced by a running total instead of the line
                ' amount. CalculateOn 2 uses the first tax, 3 adds the additional tax, and any
                ' other value uses the summed tax. Without taxsur 2, CalculateOn 3 and other
                ' values add onto the line base.
                If mDt.Rows(mi)("taxsur") = 2 Then
                    If mDt.Rows(mi)("CalculateOn") = "2" Then
                        mFTaxonAmt = Val(mSaleTax)
                    ElseIf mDt.Rows(mi)("CalculateOn") = "3" Then
                        mFTaxonAmt = Val(mSaleTax) + Val(mAddtax)
                    Else
                        mFTaxonAmt = Val(mSaleTaxsur)
                    End If
                Else
                    If mDt.Rows(mi)("CalculateOn") = "2" Then

                        mFTaxonAmt = Val(mFTaxonAmt)
                    ElseIf mDt.Rows(mi)("CalculateOn") = "3" Then
                        mFTaxonAmt = Val(mFTaxonAmt) + Val(mAddtax)
                    Else
                        mFTaxonAmt = Val(mFTaxonAmt) + Val(mSaleTaxsur)
                    End If
                End If

                ' Tax is base times percent over 100, rounded to 2 decimals by Format. For
                ' example, 40.5 at 4 percent gives 1.62.
                mFTaxAmt = Val(mFTaxonAmt) * Val(mFPer) / 100
                mFTaxAmt = Format(Val(mFTaxAmt), "########0.00")
                mFaddedRefund = Val(mFaddedRefund) + Val(mFTaxAmt)

                ' The first nonzero tax of the row is kept as the sale tax, while the sum collects
                ' every tax. The additional tax is skipped for CalculateOn 3 and taxsur 2.
                If mSaleTax = 0 Then mSaleTax = Val(mFTaxAmt)
                mSaleTaxsur = Val(mSaleTaxsur) + Val(mFTaxAmt)
                If Not mFCalculateOn = 3 And Not mFDisprimary = 2 Then mAddtax = Val(mFTaxAmt)

                ' This looks up the summary row already built for this invoice, type and account,
                ' so several lines sharing one tax account collapse into one row.
                mSqlStr = "Select * From Invtaxdetail Where Invno = '" & mInvno & "' And Type = " & mSaleCondition & " And Account = " & mFAccno.ToString.Trim
                ' A fresh table is used for each lookup so that rows from the previous account
                ' cannot be read as this account's totals.
                mDt2.Dispose()
                mDt2 = New DataTable
                mDt2.Clear()

                mDt2 = as_TableDataListInDataTable(mSqlStr, P_Con)
                mTotRefund = mDt2.Rows.Count

                Dim mTaxOnAmt As Double = 0
                Dim mTaxAmt As Double = 0
                Dim mTaxOnAmtPlus As Double = 0
                Dim mTaxAmtPlus As Double = 0

                ' Only the first matching row is used, and zeros are used when none exists yet.
                If mTotRefund > 0 Then
                    mTaxOnAmt = mDt2.Rows(0)("TaxOnAmt")
                Else
                    mTaxOnAmt = 0
                End If
                If mTotRefund > 0 Then
                    mTaxAmt = mDt2.Rows(0)("TaxAmt")
                Else
                    mTaxAmt = 0
                End If

                ' For example, bases of 100 and 50 with taxes of 5 and 2.5 on the same account
                ' leave the row holding 150 and 7.5.
                mTaxOnAmtPlus = Val(mTaxOnAmt) + Val(mFTaxonAmt)
                mTaxAmtPlus = Val(mTaxAmt) + Val(mFTaxAmt)

                ' No existing row means an insert with the account name quoted for SQL. Otherwise
                ' the stored totals are overwritten with the new sums.
                If mTotRefund = 0 Then

                    mSqlStr = "Insert into invtaxdetail(invno,type,account,accountname,taxonamt,taxamt) values('" & mInvno.Trim & "'," & mSaleCondition & "," & mFAccno.ToString & ",'" & Replace(mFAccname, "'", "''") & "'," & mTaxOnAmtPlus.ToString & "," & mTaxAmtPlus.ToString & ")"

                Else

                    mSqlStr = "update invtaxdetail set  taxonamt=" & mTaxOnAmtPlus.ToString & ",taxamt=" & mTaxAmtPlus.ToString & " Where Invno = '" & mInvno & "' And Type = " & mSaleCondition & " And Account = " & mFAccno.ToString.Trim

                End If
                as_RunQuery(mSqlStr, P_Con, False)

            Next

        End If

    End Sub

End Module
