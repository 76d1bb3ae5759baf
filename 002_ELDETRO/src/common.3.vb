' Opens the application's Access database through one shared ADO connection and binds a long set
' of module-level recordsets to its tables, then computes a cumulative tax amount for a
' closing-stock quantity. The connection must be opened before any recordset opens on it, so
' pmsclDbopen sets up all the shared state in a fixed order. Sk_StockClTax_100909 is separate from
' that state. It walks a caller-supplied recordset of tax rule rows, where each row adds a tax
' that can be charged on the earlier rows' taxes. It returns the running total as a two-decimal
' string.
Imports System.Data.OleDb
Imports ELDETRO.pms
Imports System.Windows.Forms
Imports System.IO.File
Imports ADODB
Imports MANTRA.MFS100
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Security.Cryptography
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Management
Partial Module common
#Region "Account Opening"


#End Region


#Region "Punch On Column"


#End Region


#Region "Back and Forward Button Click"


#End Region


#Region "Current Date Variable Start"


#End Region

#Region "Current Date Variable End"


#End Region

#Region "DataBase Open"
    ''' <summary>
    ''' Rebuilds the global connection G_Con from the module values fileName and D_pwd, then opens
    ''' every table recordset on it. Calling it again closes the previous connection first, so it
    ''' can also switch to a different database file.
    ''' </summary>
    Public Sub pmsclDbopen()
        ' Each failing statement goes to ERR1, which shows the error and resumes at the next
        ' statement. A table that fails to open is reported but does not stop the rest of the
        ' tables from opening.
        On Error GoTo ERR1
        ' Uses the ACE OLEDB 12.0 provider. The ".accdb" extension is appended here, so fileName
        ' must hold the path without its extension.
        ADOStrcnn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd & ""
        ' Closes an open connection only. Calling Close on a connection that is already closed
        ' would raise an error.
        If G_Con.State = ObjectStateEnum.adStateOpen Then
            G_Con.Close()
        End If
        ' A fresh Connection object is created instead of reusing the old one, so the recordsets
        ' below always attach to the newly opened database.
        G_Con = New ADODB.Connection
        G_Con.Open(ADOStrcnn)
        ' Every table is opened with a keyset cursor, which supports RecordCount and movement in
        ' both directions, and with pessimistic locking, which locks a record as soon as it is
        ' edited. These recordsets stay bound to G_Con, so they depend on that connection
        ' remaining open.
        pmsclMytable.Open("purchase", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1.Open("purchasedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable2.Open("stock", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3.Open("party", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4.Open("unit", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable5.Open("sale", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6.Open("saledetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable8.Open("product", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable10.Open("moneydetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclmytable11.Open("voucher", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable12.Open("taxsaledetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable13.Open("voucherdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable17.Open("StockTransfer", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable18.Open("credit", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable19.Open("creditdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable20.Open("groupaccount", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable29.Open("dsm", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable30.Open("rsm", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable31.Open("asm", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable32.Open("msr", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable40.Open("employee", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable50.Open("state", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable51.Open("area", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable52.Open("district", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable70.Open("taxplan", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable80.Open("target", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable81.Open("targetdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable82.Open("inventory", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable83.Open("inventorydetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable84.Open("transit", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable85.Open("transitdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable86.Open("readytodispatch", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable87.Open("readytodispatchdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable88.Open("partyshare", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable89.Open("partysharedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable301.Open("pack", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable302.Open("packdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable303.Open("challan", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable304.Open("challandetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable305.Open("sample", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable306.Open("sampledetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable307.Open("closing", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable308.Open("sadj", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable309.Open("sadjdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable311.Open("prodcompdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable313.Open("orderdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable314.Open("taxpurchasedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable315.Open("scheme", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable317.Open("discount", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable319.Open("prodstockopening", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable321.Open("adjustvalue", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable323.Open("openingbalance", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable325.Open("purchaseplan", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable327.Open("message", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable328.Open("parameter", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable329.Open("salesreturndetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable330.Open("toutreturndetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable331.Open("commtt", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable332.Open("commttdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable333.Open("temp1", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable334.Open("temp", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable335.Open("voucherheadadj", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable33111.Open("lrdispatch", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable33112.Open("lrdispatchdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable340.Open("packreturndetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable341.Open("BillSeries", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable342.Open("Quotreturndetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable701.Open("meeting", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclmytable888.Open("journal", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable889.Open("journaldetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable890.Open("mjournal", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable891.Open("mjournaldetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable100.Open("config", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1000.Open("company", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1companylist.Open("CompanyList", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable900.Open("distributionparameter", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable901.Open("distributionpara", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable970.Open("mdi_menu", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable980.Open("reportf6_menu", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable990.Open("reportf7_menu", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1001.Open("companyorder", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1002.Open("companyorderdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1003.Open("companyscheme", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1004.Open("companyschemedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1101.Open("transferout", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1102.Open("transferoutdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1201.Open("transferin", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1202.Open("transferindetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1300.Open("debit", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1301.Open("debitdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1500.Open("lettermaster", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable1600.Open("letter", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3101.Open("breakage", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3102.Open("breakagedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3103.Open("surplus", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3104.Open("surplusdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3105.Open("shortage", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3106.Open("shortagedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3107.Open("hold", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3108.Open("holddetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3109.Open("release", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable3110.Open("releasedetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4101.Open("replacein", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4102.Open("replaceindetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4103.Open("replaceout", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4104.Open("replaceoutdetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4105.Open("inventorydetailtransitsale", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable4106.Open("inventorydetailtransittout", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6001.Open("orderin", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6002.Open("orderindetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6003.Open("interestrate", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6005.Open("godown", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6007.Open("Quotation", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMytable6008.Open("QuotationDetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclCoupon1.Open("coupon", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclCoupon2.Open("coupondetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclCoupon3.Open("coupon1", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclCoupon4.Open("coupon1detail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMyYear1.Open("fyear", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        pmsclMyYear2.Open("fyeardetail", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        ' Mytable328 is guaranteed to hold a row after opening. When it has rows, it is positioned
        ' on the first one. When it is empty, a blank row is added and saved, so later code can
        ' read fields from a current record without finding the table empty.
        If Mytable328.RecordCount > 0 Then
            Mytable328.MoveFirst()
        Else
            Mytable328.AddNew()
            Mytable328.Update(1, False)
        End If
        Exit Sub
' Error handler: shows the provider's message in a message box, and Resume Next continues with the
' statement after the one that failed.
ERR1:
        MsgBox(Err.Description)
        Resume Next
    End Sub
#End Region

#Region "Stock Calculation Function With Taxes"
    ''' <summary>
    ''' rsD2 holds tax rule rows, processed in order. P_CLQ and P_CLF are the closing quantity and
    ''' the free quantity, and P_TXRATE and P_TXMRP are the rate and MRP per unit. msurval carries
    ''' the total tax of the rows processed so far, and each later row may add that total to its own
    ''' base. The result is returned as a string with two decimals.
    ''' </summary>
    Public Function Sk_StockClTax_100909(ByVal rsD2 As Recordset, ByVal P_CLQ As Double, ByVal P_CLF As Double, ByVal P_TXRATE As Double, ByVal P_TXMRP As Double)
        ' Any failing statement is skipped. With an empty rsD2, MoveFirst fails, the loop does not
        ' run, and the function returns "0.00".
        On Error Resume Next
        ' In VB.NET the "As Double" at the end of each Dim list applies to every name in that
        ' list, so all of these locals are Double and start at 0.
        Dim mqty As Double, mfree As Double, mrate, mtax, mdisc As Double
        Dim mlessper, mless, msurval, percentval, afterbeforeval As Double, aft_befval As Double, taxamt As Double
        rsD2.MoveFirst()
        Do While rsD2.EOF = False
            ' Quantities are reloaded from the parameters on every row. Adding free stock for one
            ' row therefore does not carry into the next row.
            mqty = Val(P_CLQ)
            mfree = Val(P_CLF)
            mtax = 0
            mdisc = 0
            ' The string "0.0" is converted to the number 0 for this comparison, so the test just
            ' checks whether the row's Percent is nonzero.
            If Val((rsD2.Fields("Percent").Value).ToString) <> "0.0" Then
                percentval = rsD2.Fields("Percent").Value
            Else
                percentval = 0
            End If
            If Val((rsD2.Fields("LessPerOnAmt").Value).ToString) <> "0.0" Then
                ' Formatting to "########0.00" and assigning the result back to a Double rounds
                ' the discount percentage to two decimals.
                mlessper = Format(rsD2.Fields("LessPerOnAmt").Value, "########0.00")
            Else
                mlessper = 0
            End If
            ' When TaxonFree is -1, the free quantity is added to the taxable quantity. For
            ' example, 10 units plus 2 free gives 12 units.
            If Val((rsD2.Fields("TaxonFree").Value).ToString) = -1 Then mqty = Val(mqty) + Val(mfree)
            ' For a row with CalculateOn 2 and TaxSur 1, the running total is reset to zero. That
            ' row's base then excludes the earlier taxes, and the returned total counts only from
            ' this row onward.
            If Val((rsD2.Fields("CalculateOn").Value).ToString) = "2" And rsD2.Fields("TaxSur").Value = "1" Then msurval = 0
            ' TaxOnRate chooses the base. A value of 1 gives quantity times rate, and a value of 2
            ' gives quantity times MRP. If the value is none of 1, 2 or 3, mrate keeps the
            ' previous row's value.
            If Val((rsD2.Fields("TaxOnRate").Value).ToString) = "1" Then mrate = Val(mqty) * Val(P_TXRATE)
            If Val((rsD2.Fields("TaxOnRate").Value).ToString) = "2" Then mrate = Val(mqty) * Val(P_TXMRP)
            ' TaxOnRate 3 takes the tax out of the MRP. For example, 10 units at MRP 112 with
            ' Percent 12 gives 1120 / 112 * 100 = 1000.
            If Val((rsD2.Fields("TaxOnRate").Value).ToString) = "3" Then mrate = Val(mqty) * Val(P_TXMRP) / (100 + Val(percentval)) * 100
            ' The discount is a percentage of the base, rounded to two decimals before it is
            ' subtracted. For example, a base of 1000 with LessPerOnAmt 5 gives a discount of
            ' 50.00, leaving 950.
            If Val(mlessper) > 0 Then mdisc = Val(mrate) * Val(mlessper) / 100
            mdisc = Format(Val(mdisc), "########0.00")
            mrate = Val(mrate) - Val(mdisc)
            If rsD2.Fields("afterbefore").Value = 1 And rsD2.Fields("TaxOnRate").Value = "1" Then mrate = Val(mrate) - Val(mless)
            ' Adding the running total charges this row's tax on the earlier taxes as well. For
            ' example, with 114 already accumulated from a 12% tax on 950, a 1% row gets a base of
            ' 950 + 114 = 1064, giving 10.64.
            mrate = Val(mrate) + Val(msurval)
            ' TaxSur 2 makes the base only the tax accumulated so far, so the row acts as a
            ' surcharge. For example, 10% on 114 gives 11.40.
            If rsD2.Fields("TaxSur").Value = 2 Then mrate = msurval
            ' Each row's tax is rounded to two decimals before it is accumulated. This keeps the
            ' total equal to the sum of the rounded amounts per row.
            taxamt = Val(mrate) * Val(percentval) / 100
            taxamt = Format(Val(taxamt), "########0.00")
            msurval = Val(msurval) + Val(taxamt)
            rsD2.MoveNext()
        Loop
        mqty = 0
        mfree = 0
        mtax = 0
        mdisc = 0
        percentval = 0
        mlessper = 0
        mrate = 0
        taxamt = 0
        mless = 0
        ' The function has no declared return type, so it returns the formatted String as an
        ' Object. Following the examples above, 114.00 plus a 10% surcharge would give "125.40".
        Return Format(Val(msurval), "########0.00")
    End Function
#End Region
End Module
