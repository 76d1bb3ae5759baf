' Builds a group-wise ledger summary on the given form: for each chosen account group, each party
' with a balance or movement gets opening, period debit, period credit and closing figures,
' followed by a group total. When group number 20 is chosen, Invtaxdetail is first emptied and
' refilled from the tax plans of every document line in the date range. Two UNION queries then
' return every posting before the range, plus party openings, and every posting inside it. Both
' sets are fetched once and sliced with ADO filters inside nested group and party loops; their tax
' rows are sums over Invtaxdetail, so the rebuild must come first.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Module Module2
	''' <summary>
	''' myform is taken late bound as Object; the code reaches only its MSHFlexGrid1 grid, its
	''' Label3 text, its Text caption and Show, so any form exposing those members can host the
	''' report. The routine returns nothing: its whole result is the grid content, the form being
	''' displayed and one user log entry.
	''' </summary>
	Public Sub SK_GroupLedger_NOV2009(ByVal myform As Object)
'UPGRADE_WARNING: On Error Resume Next is not supported in VB .NET. Click for more: 'ms-help://MS.VSCC.v11.0/dv_commoner/local/redirect.htm?keyword="DDC8A11B-4AE1-48A5-8163-C26714A77008"'
On Error Resume Next

Dim SQry As String
Dim GridColWidth As String
Dim AlignAlignment As String
Dim FixedColHeader As String
Dim WhereCC1 As String 'SUBGROUP
        Dim Where6 As String 'City
        Dim Srt As String
        Dim WhereCC4 As String
        Dim CrReport As Object
        Dim cn As ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Dim VallPartyCode As String
        Dim mCriteria As String
        Dim tempcdate As Object
        ' FDate and TDate hold the range as MM/dd/yyyy text because Jet reads #...# date literals
        ' month first whatever the Windows locale; they are pasted straight into every date
        ' condition below.
        Dim FDate As Object, TDate As Object, Sr As String, FTDate As Object, WhereGrp As Object
        Dim mDistrict, mHead, mqheading, mBatch, mGrp, mGrpName, RepTitle, mSubsidary As String
        Dim mgstno As String
        Dim Wherestr As String
        Dim SqlQuery1 As String
        Dim rs1_Acnt As ADODB.Recordset
        Dim SqlQuery1_Acnt As String
        Dim SqlQuery1_Format As String
        Dim rs_Acnt As ADODB.Recordset
        Dim SqlQuery_Acnt As String
        Dim WhereCC As Object
        Dim rs_Ledger As ADODB.Recordset
        Dim rs_all_group As ADODB.Recordset
        Dim rs_all_party As ADODB.Recordset
        Dim sqlquery_all_group As String
        Dim sqlquery_all_party As String

        Dim rsGstValidation As ADODB.Recordset

        Dim cnt As Integer
        Dim strGrpNo As String
        Dim strWherecondition As String
        Dim CntGrp As Integer
        Dim Accessfilterstr As String
        Dim CntGrpPartyflg As Integer
        Dim CntGrpParty As Integer

        Dim frm As Object

        Dim Query1 As String
        Dim Query2 As String
        Dim Query3 As String
        Dim Query4 As String
        Dim Query5 As String
        Dim Query6 As String
        Dim Query7 As String
        Dim Query8 As String
        Dim Query As String
        Dim Query9 As String
        Dim Query10 As String
        Dim Query11 As String
        Dim Query12 As String
        Dim Query13 As String
        Dim Query14 As String
        Dim Query15 As String
        Dim Query16 As String
        Dim Query17 As String
        Dim Query18 As String
        Dim Query19 As String
        Dim Query20 As String
        Dim Query21 As String
        Dim Query23 As String
        Dim Query24 As String

        Dim Query_Ord As String
        Dim Query1_Ord As String
        Dim Query2_Ord As String
        Dim Query3_Ord As String
        Dim Query4_Ord As String
        Dim Query5_Ord As String
        Dim Query6_Ord As String
        Dim Query7_Ord As String
        Dim Query8_Ord As String
        Dim Query9_Ord As String
        Dim Query10_Ord As String
        Dim Query11_Ord As String
        Dim Query12_Ord As String
        Dim Query13_Ord As String
        Dim Query14_Ord As String
        Dim Query15_Ord As String
        Dim Query16_Ord As String
        Dim Query17_Ord As String
        Dim Query18_Ord As String
        Dim Query19_Ord As String
        Dim Query20_Ord As String

        Dim Query101 As String
        Dim Query102 As String
        Dim Query103 As String
        Dim Query104 As String
        Dim Query105 As String
        Dim Query106 As String
        Dim Query107 As String
        Dim Query108 As String
        Dim Query109 As String
        Dim Query110 As String
        Dim Query111 As String
        Dim Query112 As String
        Dim Query113 As String
        Dim Query114 As String
        Dim Query115 As String
        Dim Query116 As String
        Dim Query117 As String
        Dim Query118 As String
        Dim Query119 As String
        Dim Query120 As String
        Dim Query121 As String
        Dim Query122 As String
        Dim Query123 As String
        Dim Query124 As String
        Dim Query125 As String
        Dim Query126 As String
        Dim Query127 As String
        Dim Query128 As String
        Dim Query129 As String
        Dim Queryt As String


        Dim Query101_Ord As String
        Dim Query102_Ord As String
        Dim Query103_Ord As String
        Dim Query104_Ord As String
        Dim Query105_Ord As String
        Dim Query106_Ord As String
        Dim Query107_Ord As String
        Dim Query108_Ord As String
        Dim Query109_Ord As String
        Dim Query110_Ord As String
        Dim Query111_Ord As String
        Dim Query112_Ord As String
        Dim Query113_Ord As String
        Dim Query114_Ord As String
        Dim Query115_Ord As String
        Dim Query116_Ord As String
        Dim Query117_Ord As String
        Dim Query118_Ord As String
        Dim Query119_Ord As String
        Dim Query120_Ord As String
        Dim Query121_Ord As String
        Dim Query122_Ord As String
        Dim Query123_Ord As String
        Dim Query124_Ord As String
        Dim Query125_Ord As String
        Dim Query126_Ord As String
        Dim Query127_Ord As String
        Dim Query128_Ord As String
        Dim Query129_Ord As String
        Dim Querytord As String

        Dim Query1_Acnt As String
        Dim Query2_Acnt As String
        Dim Query3_Acnt As String
        Dim Query4_Acnt As String
        Dim Query5_Acnt As String
        Dim Query6_Acnt As String
        Dim Query7_Acnt As String
        Dim Query8_Acnt As String
        Dim Query_Acnt As String
        Dim Query9_Acnt As String
        Dim Query10_Acnt As String
        Dim Query11_Acnt As String
        Dim Query12_Acnt As String
        Dim Query13_Acnt As String
        Dim Query14_Acnt As String
        Dim Query15_Acnt As String
        Dim Query16_Acnt As String
        Dim Query17_Acnt As String
        Dim Query18_Acnt As String
        Dim Query19_Acnt As String
        Dim Query20_Acnt As String

        Dim Query101_Acnt As String
        Dim Query102_Acnt As String
        Dim Query103_Acnt As String
        Dim Query104_Acnt As String
        Dim Query105_Acnt As String
        Dim Query106_Acnt As String
        Dim Query107_Acnt As String
        Dim Query108_Acnt As String
        Dim Query109_Acnt As String
        Dim Query110_Acnt As String
        Dim Query111_Acnt As String
        Dim Query112_Acnt As String
        Dim Query113_Acnt As String
        Dim Query114_Acnt As String
        Dim Query115_Acnt As String
        Dim Query116_Acnt As String
        Dim Query117_Acnt As String
        Dim Query118_Acnt As String
        Dim Query119_Acnt As String
        Dim Query120_Acnt As String
        Dim Query121_Acnt As String
        Dim Query122_Acnt As String
        Dim Query123_Acnt As String
        Dim Query124_Acnt As String
        Dim Query125_Acnt As String
        Dim Query126_Acnt As String
        Dim Query127_Acnt As String
        Dim Query128_Acnt As String
        Dim Query129_Acnt As String

        Dim CompleteQuery As String
        Dim CompleteQuery_Ord As String
        Dim Complete_Query As String
        Dim Complete_Query_Acnt As String
        Dim RefTheme As String
        Dim MaxSales As Boolean
        Dim WeeklySales As Boolean
        Dim MonthlySales As Boolean
        Dim YearlySales As Boolean
        Dim SaleRate As Double
        Dim GridSold As Double
        Dim SalesQty As Double
        Dim SaleAmount As Double
        Dim bp As Integer
        Dim cp As Integer
        Dim mg As Integer
        Dim DRINV As String
        Dim TRINV As String
        Dim SALEINV As String
        Dim TROUT As String
        Dim TaxDelRecord As Integer
        Dim rsT As ADODB.Recordset
        Dim TaxPer As String
        Dim DRInvSno As String
        Dim TrType As String
        Dim PartyName As String
        Dim PartyCode As String
        Dim GrandTotal As Double

        Dim Qty As Object
        Dim Fre As Object

        Dim OrgRate As Object
        Dim OrgMRP As Object
        Dim SaleMRP As Object
        Dim Taxper1 As Object
        Dim LessPer As Object
        Dim LessAmt As Object
        Dim TaxPercent As Object
        Dim TaxDivisor As Object
        Dim BaseAmt As Object
        Dim RecPos As Object
        ' PrevInvSno and PrevTaxper remember the line key and tax name of the previous tax row, so
        ' the surcharge carry in VarSur and BTaxOnAmt can be cleared as soon as either changes.
        Dim PrevInvSno As Object
        Dim PrevTaxper As Object

        Dim Disc As Object

        Dim rs2 As ADODB.Recordset

        Dim TaxOnAmt As Object
        Dim TaxAmt As Object

        Dim TotTaxOnAmt As Object
        Dim TotTaxAmt As Object
        Dim TR As Object
        Dim TaxOnAmount As Object
        Dim Taxamount As Object

        Dim BTaxOnAmt As Object
        Dim BTaxAmt As Object

        ' VarSur carries the unrounded tax already worked out for the current document line and
        ' tax name. Each later tax row of that line adds it to its own base or, when its TaxSur is
        ' 2, takes it as the whole base.
        Dim VarSur As Object
        Dim sno As Object
        Dim AccountCode As Object
        Dim AccountName As Object
        Dim Criteria As String
        Dim DefaultSearchOrder As Object
        Dim StrSearchOrder As Object
        Dim TotalOpenSaleAmt As Object
        Dim TotalOpenPurAmt As Object
        Dim TotalOpenBal As Object
        Dim TotalClosingSaleAmt As Object
        Dim TotalClosingPurAmt As Object
        Dim TotalClosingBal As Object
        Dim TotalGrpDr As Object
        Dim TotalGrpCr As Object

        Dim sk_populatecustomer As String
        Dim sk_ApplyFilt As String
        Dim sk_selectstmt As String
        Dim sk_sortfieldname As String


        Dim WinId As Object
        Dim ledger As Object
        Dim RowRTot As Object
        Dim TotalDays As Object
        Dim TotalHours As Object
        Dim SingleWindowFrm As Object

        Dim TotalAmountPaid As Object
        Dim TotalBalAmount As Object
        Dim Filtration As Object
        Dim AmtRestrict As String
        Dim TotalAmount As Object
        Dim TaxOnAmt_New As Object
        Dim TaxAmt_New As Object
        Dim Dramount As Object
        Dim bstapp As Object
        Dim CstApp As Object
        Dim FreighApp As Object
        Dim TaxSur As Object

        Dim TotalTaxOnAmount As Object
        Dim TotalAmountx As Object
        Dim TotalAmount_New As Object
        Dim TotalTaxAmount As Object
        Dim TotalTaxAmount_New As Object
        Dim TotalAmount_New1 As Object
        Dim TotalTaxAmount_New1 As Object
        Dim rs_invtaxdetail As ADODB.Recordset
        Dim MJF As Object
        Dim Cramount As Object
        Dim GrpTime As Object
        Dim GrpSno As Object
        Dim rsBF As ADODB.Recordset
        Dim TotalTaxOnAmountTax As Object
        Dim TotalTaxAmountTax As Object
        Dim amtdifference As Object
        Dim formgrid1 As Object

        Dim fld1 As Object
        Dim fld2 As Object
        Dim qtr As Object

        Dim s As String

        Dim sql1 As String

        Dim cn2 As ADODB.Connection
        Dim rs_Grp As ADODB.Recordset
        Dim rs_Party As ADODB.Recordset
        Dim sqlquery_Grp As String
        Dim sqlquery_Party As String
        ' Per-group accumulators, cleared after each group total row. Going by the code rather
        ' than the names: TotGridDr sums the parties' signed closing balances, TotGridCr sums
        ' their period debits and TotGridCrAmt their period credits.
        Dim TotGridDr As Double
        Dim TotGridCr As Double
        Dim TotGridCrAmt As Double
        ' GrpDr and GrpCr total one party's period debits and credits; they are zeroed at the
        ' start of each party and again after its row is written.
        Dim GrpDr As Double
        Dim GrpCr As Double
        Dim GrandTot As Double
        Dim GrpName As Object
        ' PartyDrGr is a signed debit-minus-credit running sum for one party; its value over the
        ' opening rows becomes OpenBal.
        Dim PartyDrGr As Double
        Dim PartyCrGr As Double

        ' aAllGroup collects chosen group numbers as a comma list for a SQL IN clause, and
        ' aWhereGroup the matching names as an ADO Filter string of Grp = 'name' terms joined by
        ' Or.
        Dim aAllGroup As String
        Dim aWhereGroup As String
        Dim aCnt As Object
        Dim BillWise As Object
        Dim SK_ReportName As Object

        frm = myform

        ' Both lists start empty so the builders below can tell the first entry, written without a
        ' separator, from later ones.
        aAllGroup = String.Empty
        aWhereGroup = String.Empty


        ' When the shared report date setting is off, the range dialog is always shown; a return
        ' value of 5 from Get_Dialog ends the report before any connection is opened.
        If pms.UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range") = 5 Then Exit Sub
        Else
            ' With the shared setting on, the dialog appears only if either stored end is not a
            ' date or equals the bare midnight value that a Date with no day set prints as;
            ' otherwise the stored range is used without asking.
            If Not IsDate(pms.cdt1) Or pms.cdt1 = "12:00:00 AM" Or (Not IsDate(pms.cdt2) Or pms.cdt2 = "12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range") = 5 Then Exit Sub
            End If
        End If


        ' Range conditions use Between FDate and TDate, which includes both end days, while the
        ' opening parts use < FDate. A document dated on the first day of the range therefore
        ' counts in the period and not in the opening balance, and no document counts in both.
        FDate = Format(pms.cdt1, "MM/dd/yyyy")
        TDate = Format(pms.cdt2, "MM/dd/yyyy")


        ' One connection serves every query of the run. rs_Grp and rs_Ledger are reused for
        ' several queries one after another, so each is closed before it is opened on new SQL.
        cn = New ADODB.Connection()
        rs_Grp = New ADODB.Recordset()
        rs_Ledger = New ADODB.Recordset()
        rs_Party = New ADODB.Recordset()

        ' The SQL below uses Jet/Access syntax: iif, First, Val, #date# literals and bracketed
        ' names. The connection string in pms.ADOStrcnn has to reach a database engine that
        ' accepts it.
        cn.Open(pms.ADOStrcnn)


        ' Feeds the group picker with every account group in name order; the group number goes
        ' along so chosen rows can be turned into an IN list later.
        sqlquery_Grp = "Select groupname,groupaccno From groupaccount order By groupname"


        Dim aCaption As String
        Dim aFields As String
        Dim aFieldWidth As String
        Dim aFieldPrecision As String
        Dim avFormatFix As String

        aCaption = "A/C GROUP NAME,NO"
        aFields = "3500,1"
        aFieldWidth = "1,1"
        aFieldPrecision = "DAILY,|SL|MONTHLY"
        avFormatFix = "SELECT"

        Dim aType As String
        Dim aTitle As Object
        Dim aAllFields As String
        Dim aFilterField As String
        Dim aFilterValue As String

        aType = "3500"
        aAllFields = "1"


        ' Fills the picker form SK_FrmCusparty from sqlquery_Grp and shows it. The code below
        ' reads back its MSHFlexGrid1, where row 0 is the header, column 1 holds the tick, column
        ' 2 the group name and column 3 the group number, and rows 1 and 2 of its MSHFlexGrid2;
        ' this routine then closes the form itself.
        Sk_ModCusparty.Sk_LoadCusparty(sqlquery_Grp, 0, aCaption, aFields, aFieldWidth, 1,
                          cn, 1, "", "", aFieldPrecision, 1, avFormatFix, aTitle, aAllFields, 2, cn,
                          Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "",
                          0, 0, 0, 0, 0, 0, 0,
                          False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                          Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A picker grid with only its header row has no group to report on, so the run stops here
        ' before any query is built.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


        Dim SKMsg As String = String.Empty
        SKMsg = "Gathering Information"

        Dim aPercent As Long
        Dim aTotRec As Long


        aPercent = 2000
        aTotRec = 1

        Dim ReportDateTitle As String
        ReportDateTitle = "Account Ledger From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")

        Dim GrandTotRow As Object
        ' GrandTotRow is only a flag: it stays 0 when no group is ticked and becomes 5 once any
        ' is, and only its comparison with 0 is used below.
        GrandTotRow = 0

        Dim TotalGrandAmt As Object


        'Checking for All Groups are selected 

        For aCnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' The cell text is compared with the number 1; Option Strict Off lets the string be
            ' converted for the test. One ticked row is enough to switch to ticked-only mode, so
            ' the scan stops at the first.
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 1) = 1 Then
                GrandTotRow = 5
                Exit For
            End If
        Next


        'Building the list of selected groups

        For aCnt = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            ' With nothing ticked every row is included, so leaving the picker untouched reports
            ' all groups; with any tick only ticked rows count. Example: rows A (ticked, number
            ' 5), B and C (ticked, number 9) give aAllGroup "5,9" and aWhereGroup "Grp = 'A' Or
            ' Grp = 'C'".
            If GrandTotRow = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 1) = 1 Then

                If aAllGroup = "" Then
                    ' Val turns the number cell into a number; text that does not start with
                    ' digits becomes 0 and would add group 0 to the IN list.
                    aAllGroup = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 3))
                Else
                    aAllGroup = aAllGroup & "," & Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 3))
                End If

                If aWhereGroup = "" Then
                    ' Group names are placed inside single quotes in an ADO Filter expression and
                    ' matched against the Grp column of both ledger recordsets.
                    aWhereGroup = "Grp = '" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 2) & "'"
                Else
                    aWhereGroup = aWhereGroup & " Or Grp = '" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 2) & "'"
                End If

                ' Choosing group number 20 sets TotalGrandAmt, and only then does the Invtaxdetail
                ' rebuild below run; with that group left out the ledger uses whatever
                ' Invtaxdetail already contains.
                If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(aCnt, 3)) = 20 Then
                    TotalGrandAmt = 5
                End If
            End If
        Next


        'Bill and Single

        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            BillWise = 1
        End If

        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(2, 1) = 1 Then
            BillWise = 2
        End If

        ' The picker is closed only after both of its grids have been read; everything the report
        ' needs from it is now held in aAllGroup, aWhereGroup and the flags.
        SK_FrmCusparty.Close()


        ' rs_tax is reopened for each tax row on the taxplan rows of that row's tax name, handed
        ' to RG_GetSaleRate, then closed again before the next row.
        Dim rs_tax As ADODB.Recordset = New ADODB.Recordset()


        ' Tax rebuild: every document line in the range is expanded into its taxplan rows, each
        ' row's tax is worked out, and the amounts are summed into Invtaxdetail by document,
        ' source type and tax account. The ledger queries further down read those sums as the tax
        ' postings.
        If Val(TotalGrandAmt) > 0 Then

            'Recalculating tax details of all invoices
            Query1 = "SELECT '1' As Type,Saledetail.orgrate as orgrate, Sale.Invno As Invno,Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno,Saledetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Saledetail.Quantity AS Qty, Saledetail.freequantity AS Free, Saledetail.rate As Rate, iif(Saledetail.orgmrp<>0,Saledetail.orgmrp,Saledetail.mrp) As Mrp, Saledetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,'0' As Amount,Saledetail.Recpos As Recpos  FROM (((Sale INNER JOIN party ON Sale.pcode = party.pcode) INNER JOIN Saledetail ON Sale.Invno = Saledetail.Invno) INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Sale.invdate  between #" & FDate & "# and # " & TDate & " #"
            ' Each of the six selects gives one row per document line per taxplan row of the
            ' line's tax name, with the same 25 columns in the same order, since UNION pairs
            ' columns by position. The literal Type names the source (1 Sale, 2 Transferout, 3
            ' Purchase, 4 Transferin, 5 Credit, 6 Debit); it is stored in Invtaxdetail.Type and
            ' the ledger queries select on it again with InvTaxDetail.Type = (n). Sale and
            ' transfer-out lines prefer orgmrp over mrp when it is nonzero.
            Query2 = "SELECT '2' As Type,Transferoutdetail.orgrate as orgrate, Transferout.Invno As Invno,Transferoutdetail.Pno1 As Pno1,Transferoutdetail.Batchno As Batchno,Transferoutdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Transferoutdetail.Quantity AS Qty, Transferoutdetail.freequantity AS Free, Transferoutdetail.rate As Rate, iif(Transferoutdetail.orgmrp<>0,Transferoutdetail.orgmrp,Transferoutdetail.mrp) As Mrp, Transferoutdetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,'0' As Amount,Transferoutdetail.Recpos As Recpos  FROM (((Transferout INNER JOIN party ON Transferout.pcode = party.pcode) INNER JOIN Transferoutdetail ON Transferout.Invno = Transferoutdetail.Invno) INNER JOIN Taxplan ON Transferoutdetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Transferout.invdate between #" & FDate & "# and # " & TDate & " #"
            ' Purchase and transfer-in lines carry no original rate ('0') and use qtybilled,
            ' qtyfree, purchaserate and discountamount. Their Invno column is the document Sno,
            ' which is what the purchase and transfer-in ledger queries join InvTaxDetail.Invno
            ' against.
            Query3 = "SELECT '3' As Type, '0' as orgrate,Purchase.Sno As Invno,Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno,purchasedetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, purchasedetail.qtybilled AS Qty, purchasedetail.qtyfree AS Free, purchasedetail.purchaserate As Rate, iif(purchasedetail.orgmrp<>0,purchasedetail.orgmrp,purchasedetail.mrp) As Mrp, purchasedetail.discountamount AS Discount, Taxplan.[percent] As [Percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,'0' As Amount,Purchasedetail.AutoInc As Recpos  FROM (((purchase INNER JOIN party ON purchase.pcode = party.pcode) INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) INNER JOIN Taxplan ON purchasedetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Purchase.Sdate between #" & FDate & "# and # " & TDate & " #"
            Query4 = "SELECT '4' As Type, '0' as orgrate, Transferin.Sno As Invno,Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno,Transferindetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Transferindetail.qtybilled AS Qty, Transferindetail.qtyfree AS Free, Transferindetail.purchaserate As Rate, iif(Transferindetail.orgmrp<>0,Transferindetail.orgmrp,Transferindetail.mrp) As Mrp, Transferindetail.discountamount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,'0' As Amount,Transferindetail.AutoInc As Recpos  FROM (((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno) INNER JOIN Taxplan ON Transferindetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Transferin.Sdate between #" & FDate & "# and # " & TDate & " #"
            ' Only credit and debit lines whose status is B, E or F take part in the rebuild;
            ' lines with any other status add nothing to Invtaxdetail.
            Criteria = "'B','E','F'"
            ' Credit and debit lines use taxtype as the tax name, rate1 as the rate and mrp
            ' without the orgmrp fallback; their Amount column is the stored line amount, where
            ' the other sources return '0'.
            Query5 = "SELECT '5' As Type, '0' as orgrate, Credit.Creditno As Invno,Creditdetail.Pno1 As Pno1,Creditdetail.Batchno As Batchno,Creditdetail.taxtype As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Creditdetail.Quantity AS Qty, Creditdetail.quantityfree AS Free, Creditdetail.rate1 As Rate, Creditdetail.mrp As Mrp, Creditdetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,Creditdetail.amount As Amount,Creditdetail.AutoInc As Recpos  FROM (((Credit INNER JOIN party ON Credit.pcode = party.pcode) INNER JOIN Creditdetail ON Credit.Creditno = Creditdetail.Creditno) INNER JOIN Taxplan ON Creditdetail.taxtype = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Credit.Creditdate between #" & FDate & "# and # " & TDate & " # And Creditdetail.status In (" & Criteria & ")"
            Query6 = "SELECT '6' As Type, '0' as orgrate, Debit.Creditno As Invno,Debitdetail.Pno1 As Pno1,Debitdetail.Batchno As Batchno,Debitdetail.taxtype As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Debitdetail.Quantity AS Qty, Debitdetail.quantityfree AS Free, Debitdetail.rate1 As Rate, Debitdetail.mrp As Mrp, Debitdetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,Debitdetail.amount As Amount,Debitdetail.AutoInc As Recpos  FROM (((Debit INNER JOIN party ON Debit.pcode = party.pcode) INNER JOIN Debitdetail ON Debit.Creditno = Debitdetail.Creditno) INNER JOIN Taxplan ON Debitdetail.taxtype = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode Where Debit.Creditdate between #" & FDate & "# and # " & TDate & " # And Debitdetail.status In (" & Criteria & ")"

            ' UNION, unlike UNION ALL, merges rows equal in every column; Recpos (the line
            ' position or AutoInc value) keeps separate lines of one document apart.
            Query7 = "" & Query1 & " UNION " & Query2 & " UNION " & Query3 & " UNION " & Query4 & " UNION " & Query5 & " UNION " & Query6 & ""

            ' Runs a delete through the recordset and returns no rows. It removes every
            ' Invtaxdetail row whatever its date, and only documents inside FDate to TDate are
            ' written back below, so afterwards the table holds tax rows for the chosen range
            ' alone.
            rs_Ledger.Open("Delete * From Invtaxdetail", cn, CursorTypeEnum.adOpenDynamic)
            ' Sorted by Type, Invno and Recpos so that all taxplan rows of one document line
            ' arrive one after another; the VarSur carry below depends on that grouping and is
            ' reset as soon as the line key changes.
            rs_Grp.Open("" & Query7 & " Order By Type,Invno,Recpos", cn, CursorTypeEnum.adOpenStatic)

            ' A static cursor reports a true RecordCount, so with no rows the loop is skipped.
            TaxDelRecord = rs_Grp.RecordCount

            If TaxDelRecord > 0 Then
                Do While rs_Grp.EOF = False
                    ' Per-row amounts start at zero on every tax row; BTaxOnAmt and VarSur are not
                    ' reset here because they carry from one tax row to the next within a line.
                    TotTaxOnAmt = 0
                    TaxOnAmt = 0
                    TotTaxAmt = 0
                    TaxOnAmount = 0
                    TaxAmt = 0
                    LessAmt = 0
                    TaxOnAmt_New = 0
                    TaxAmt_New = 0
                    Disc = 0

                    sno = rs_Grp.Fields("Invno").Value
                    RecPos = rs_Grp.Fields("Recpos").Value
                    TrType = rs_Grp.Fields("Type").Value
                    DRInvSno = sno & "-" & RecPos & "-" & TrType

                    If DRInvSno <> PrevInvSno Then
                        BTaxOnAmt = 0
                        VarSur = 0
                        Taxper1 = ""
                        PrevTaxper = ""
                    End If

                    PrevInvSno = DRInvSno

                    Taxper1 = rs_Grp.Fields("Taxper").Value

                    ' A change of tax name also clears the carry, so one tax plan's amounts never
                    ' feed another's.
                    If Taxper1 <> PrevTaxper Then
                        BTaxOnAmt = 0
                        VarSur = 0
                    End If

                    PrevTaxper = rs_Grp.Fields("Taxper").Value

                    ' Null fields fall back to empty text or zero so that the arithmetic below
                    ' never works on DBNull.
                    If IsDBNull(rs_Grp.Fields("Accname").Value) = False Then
                        AccountName = rs_Grp.Fields("Accname").Value
                    Else
                        AccountName = ""
                    End If

                    If IsDBNull(rs_Grp.Fields("Accno").Value) = False Then
                        AccountCode = rs_Grp.Fields("Accno").Value
                    Else
                        AccountCode = ""
                    End If

                    If IsDBNull(rs_Grp.Fields("Qty").Value) = False Then
                        Qty = rs_Grp.Fields("Qty").Value
                    Else
                        Qty = 0
                    End If

                    If IsDBNull(rs_Grp.Fields("Free").Value) = False Then
                        Fre = rs_Grp.Fields("Free").Value
                    Else
                        Fre = 0
                    End If

                    If IsDBNull(rs_Grp.Fields("Discount").Value) = False Then
                        ' The discount is kept as text with two decimals here and turned back into
                        ' a number through Val where it is subtracted.
                        Disc = Format(rs_Grp.Fields("Discount").Value, "########0.00")
                    Else
                        Disc = 0
                    End If

                    OrgRate = 0
                    If IsDBNull(rs_Grp.Fields("orgrate").Value) = False Then
                        ' Val makes the original rate numeric; a Null leaves it at 0.
                        OrgRate = Val(rs_Grp.Fields("orgrate").Value)
                    End If

                    If rs_tax.State = 1 Then rs_tax.Close()
                    ' Loads the taxplan rows for this line's tax name, with any single quote
                    ' doubled so the name cannot close the SQL literal early. RG_GetSaleRate
                    ' receives them along with the original rate and the line rate, and its result
                    ' is the rate every rate-based base below uses.
                    rs_tax.Open(" select * from taxplan where taxname ='" & Replace("" & rs_Grp.Fields("TaxPer").Value, "'", "''") & "'", cn, CursorTypeEnum.adOpenStatic)
                    SaleRate = RG_GetSaleRate(OrgRate, rs_Grp.Fields("rate").Value, rs_tax)
                    rs_tax.Close()

                    If IsDBNull(rs_Grp.Fields("Mrp").Value) = False Then
                        ' MRP falls back to 0 when Null, so an MRP-based tax on such a line has a
                        ' zero base.
                        SaleMRP = rs_Grp.Fields("Mrp").Value
                    Else
                        SaleMRP = 0
                    End If

                    ' A Null percent gives 0, so the row still adds its base to Invtaxdetail but
                    ' with a tax of 0.
                    If IsDBNull(rs_Grp.Fields("Percent").Value) = False Then
                        TaxPercent = rs_Grp.Fields("Percent").Value
                    Else
                        TaxPercent = 0
                    End If

                    ' LessPerOnAmt is read as two-decimal text and used through Val; Null gives 0,
                    ' which skips the less step.
                    If IsDBNull(rs_Grp.Fields("LessPerOnAmt").Value) = False Then
                        LessPer = Format(rs_Grp.Fields("LessPerOnAmt").Value, "########0.00")
                    Else
                        LessPer = 0
                    End If

                    ' TaxonFree true means free goods are taxed too: Qty 10 with Free 2 becomes 12
                    ' before any amount is worked out.
                    If rs_Grp.Fields("TaxonFree").Value = True Then
                        Qty = Val(Qty) + Val(Fre)
                    End If

                    ' With CalculateOn 2 and TaxSur 1 this row drops any tax carried from earlier
                    ' rows of the line, so its base is the plain amount.
                    If rs_Grp.Fields("CalculateOn").Value = "2" And rs_Grp.Fields("TaxSur").Value = "1" Then
                        VarSur = 0
                    End If

                    ' TaxOnRate chooses the base: 1 quantity times sale rate, 2 quantity times
                    ' MRP, 3 MRP treated as tax-inclusive. With any other value TaxOnAmt stays 0,
                    ' so only the carried VarSur can give that row a base. Example for 1: Qty 10
                    ' at a sale rate of 50 gives 500.
                    If rs_Grp.Fields("TaxOnRate").Value = "1" Then
                        TaxOnAmt = Val(Qty) * Val(SaleRate)
                        TaxOnAmt_New = Val(Qty) * Val(SaleMRP)
                        TaxAmt_New = Val(Qty) * Val(SaleRate)
                    ElseIf rs_Grp.Fields("TaxOnRate").Value = "2" Then
                        TaxOnAmt = Val(Qty) * Val(SaleMRP)
                        TaxOnAmt_New = Val(Qty) * Val(SaleMRP)
                        TaxAmt_New = Val(Qty) * Val(SaleRate)
                    ElseIf rs_Grp.Fields("TaxOnRate").Value = "3" Then
                        ' Case 3 takes the tax back out of an inclusive MRP: Qty 10 at MRP 11 with
                        ' 10 percent gives 110 / 110 * 100 = 100. The checks keep the division
                        ' away from a zero or negative divisor and leave the base at 0 when the
                        ' MRP total is not positive.
                        TaxDivisor = 100 + Val(TaxPercent)
                        BaseAmt = 0
                        LessAmt = 0
                        TaxOnAmt = Val(Qty) * Val(SaleMRP)
                        If Val(LessPer) > 0 Then
                            LessAmt = Val(TaxOnAmt) * Val(LessPer) / 100
                        End If
                        If Val(TaxOnAmt) > 0 Then
                            If Val(TaxDivisor) > 0 Then
                                BaseAmt = Val(TaxOnAmt) / Val(TaxDivisor) * 100
                            End If
                        End If
                        TaxOnAmt = Val(BaseAmt)
                        TaxOnAmt_New = Val(BaseAmt)
                        TaxAmt_New = Val(Qty) * Val(SaleRate)
                    End If

                    ' LessPerOnAmt takes a share off the base before tax, rounded to two decimals,
                    ' in every TaxOnRate case: a base of 500 with 2 percent gives LessAmt 10.00
                    ' and a base of 490.
                    If Val(LessPer) > 0 Then
                        LessAmt = Val(TaxOnAmt) * Val(LessPer) / 100
                        LessAmt = Format(Val(LessAmt), "########0.00")
                    End If

                    TaxOnAmt = Val(TaxOnAmt) - Val(LessAmt)

                    ' The line discount comes off only when afterbefore is 1 and the base is
                    ' rate-based; MRP-based bases keep it. Example: base 490 and discount 15 give
                    ' 475.
                    If rs_Grp.Fields("afterbefore").Value = 1 And rs_Grp.Fields("TaxOnRate").Value = "1" Then
                        TaxOnAmt = Val(TaxOnAmt) - Val(Disc)
                    End If

                    ' Adding VarSur lets this row tax the earlier taxes of the same line as well.
                    ' Example: a 5 percent row on 500 gives 25 and leaves VarSur at 25; a
                    ' following row at 10 percent with TaxSur 2 takes 25 as its base, gives 2.50
                    ' and raises VarSur to 27.5.
                    TaxOnAmt = Val(TaxOnAmt) + Val(VarSur)

                    ' TaxSur 2 replaces the whole base with the carried tax, setting aside rate,
                    ' MRP, less-percent and discount.
                    If rs_Grp.Fields("TaxSur").Value = 2 Then
                        TaxOnAmt = VarSur
                    End If

                    ' VarSur gathers the tax before rounding, so the carry is not shifted by
                    ' display rounding; TaxAmt itself is then rounded to two decimals, e.g.
                    ' 12.3456 is carried in full but stored as 12.35.
                    TaxAmt = Val(TaxOnAmt) * Val(TaxPercent) / 100
                    VarSur = Val(VarSur) + Val(TaxAmt)
                    TaxAmt = Format(Val(TaxAmt), "########0.00")

                    If rs_Ledger.State = 1 Then rs_Ledger.Close()
                    ' Finds the Invtaxdetail row for this document, source and tax account; Type
                    ' and Account go through Jet's Val so they compare as numbers. Several lines
                    ' or taxplan rows posting to one account therefore add into a single row,
                    ' edited in place under a pessimistic lock.
                    rs_Ledger.Open("Select * From Invtaxdetail Where Invno = '" & Replace("" & sno, "'", "''") & "' And Val(Type) = '" & TrType & "' And Val(Account) = '" & Val(AccountCode) & "'", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                    TaxDelRecord = rs_Ledger.RecordCount

                    ' An existing row supplies the totals so far, otherwise both start at zero.
                    ' Example: an earlier line left 500 and 25, this row adds 300 and 15, and the
                    ' row ends at 800 and 40.
                    If TaxDelRecord > 0 Then
                        TotalTaxOnAmount = rs_Ledger.Fields("TaxOnAmt").Value
                    Else
                        TotalTaxOnAmount = 0
                    End If

                    If TaxDelRecord > 0 Then
                        TotalTaxAmount = rs_Ledger.Fields("TaxAmt").Value
                    Else
                        TotalTaxAmount = 0
                    End If

                    TotalAmount_New = Val(TotalTaxOnAmount) + Val(TaxOnAmt)
                    TotalTaxAmount_New = Val(TotalTaxAmount) + Val(TaxAmt)

                    If TaxDelRecord = 0 Then
                        ' A new row gets its key fields once: the document number upper-cased, the
                        ' source type and the numeric account, plus the account name when it is
                        ' not blank.
                        rs_Ledger.AddNew()
                        rs_Ledger.Fields("Invno").Value = UCase(sno)
                        rs_Ledger.Fields("Type").Value = TrType
                        rs_Ledger.Fields("Account").Value = Val(AccountCode)
                        If LTrim(RTrim(AccountName)) <> "" Then
                            rs_Ledger.Fields("Accountname").Value = AccountName
                        End If
                    End If

                    ' Adds this row's base and tax to the running totals, so Invtaxdetail ends
                    ' with one summed row per document, source and tax account.
                    rs_Ledger.Fields("TaxOnAmt").Value = Val(TotalAmount_New)
                    rs_Ledger.Fields("TaxAmt").Value = Val(TotalTaxAmount_New)

                    ' A new row is saved with Update, an existing one with UpdateBatch limited to
                    ' the current record.
                    If TaxDelRecord = 0 Then
                        rs_Ledger.Update()
                    Else
                        rs_Ledger.UpdateBatch(AffectEnum.adAffectCurrent)
                    End If

                    If TaxDelRecord = 0 Then
                        rs_Ledger.Update()
                    Else
                        rs_Ledger.UpdateBatch(AffectEnum.adAffectCurrent)
                    End If

                    ' Closed each time so the next tax row can reopen it on its own key; MoveNext
                    ' then advances to the next tax row.
                    rs_Ledger.Close()
                    rs_Grp.MoveNext()
                Loop
            End If

            rs_Grp.Close()

        End If   'For Group Amount


        ' The host grid is rebuilt from scratch with seven columns: description 4000 wide, then
        ' city, head quarter, opening, debit, credit and closing at 2000 each. Text columns use
        ' alignment 1 and the four amount columns 7, while every header cell uses 1.
        frm.MSHFlexGrid1.Clear()
        ' Rows is set to 2 and new rows are always added at index Rows, so row 1 stays blank and
        ' the first group header lands on row 2.
        frm.MSHFlexGrid1.Rows = 2
        frm.MSHFlexGrid1.set_Cols(7)
        frm.MSHFlexGrid1.set_TextMatrix(0, 0, "DESCRIPTION")
        frm.MSHFlexGrid1.set_ColWidth(0, 4000)
        frm.MSHFlexGrid1.set_ColAlignment(0, 1)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 1, "CITY")
        frm.MSHFlexGrid1.set_ColWidth(1, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(1, 1)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 2, "HEAD QTR")
        frm.MSHFlexGrid1.set_ColWidth(2, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(2, 1)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 3, "OPENING")
        frm.MSHFlexGrid1.set_ColWidth(3, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(3, 7)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(3, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 4, "DEBIT")
        frm.MSHFlexGrid1.set_ColWidth(4, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(4, 7)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(4, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 5, "CREDIT")
        frm.MSHFlexGrid1.set_ColWidth(5, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(5, 7)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(5, 1)
        frm.MSHFlexGrid1.set_TextMatrix(0, 6, "CLOSING")
        frm.MSHFlexGrid1.set_ColWidth(6, 2000)
        frm.MSHFlexGrid1.set_ColAlignment(6, 7)
        frm.MSHFlexGrid1.set_ColAlignmentFixed(6, 1)


        'Party opening balances
        Query_Acnt = "SELECT '0' As Type,'' As Description, '0' As Sno, Party.Cdate As Sdate, '' As Invno, '' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Party.dropening As Dramount,Party.cropening As Cramount,'' As Narration,'0' As Paid FROM (party LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno"

        'Purchase A/C before the period
        Query1_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,purchase.gross As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "#"
        ' Opening-balance parts share one 14-column shape, Type, Description, Sno, Sdate, Invno,
        ' Invdate, Party, City, HQr, Grp, Dramount, Cramount, Narration and Paid, so they can be
        ' joined by UNION. The party's own dropening and cropening row has no date filter; every
        ' other part is dated before FDate. For purchases the supplier is credited the gross
        ' amount, and freight goes to a literal 'FREIGHT A/C' party in 'EXPENSES(DIRECT)':
        ' positive as debit, negative as credit, so -40 gives Cramount 40.
        Query2_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(purchase.Frieght>0,purchase.Frieght,0) As Dramount,iif(purchase.Frieght<0,(0-purchase.Frieght),0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "# And purchase.Frieght <> (0)"
        ' Rounding goes to 'ROUNDED OFF' under 'INCOME' with the same sign split as freight; the
        ' <> (0) test leaves out documents with nothing to post.
        Query3_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(purchase.Roundedoff>0,purchase.Roundedoff,0) As Dramount,iif(purchase.Roundedoff<0,(0-purchase.Roundedoff),0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "# And purchase.Roundedoff <> (0)"
        ' Purchase cash discount uses the opposite sign rule: a positive amount credits 'DISCOUNT
        ' A/C', a negative one debits it.
        Query4_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(purchase.cashdiscountamount<0,(0-purchase.cashdiscountamount),0) As Dramount,iif(purchase.cashdiscountamount>0,purchase.cashdiscountamount,0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "# And purchase.cashdiscountamount <> (0)"
        ' The purchase account comes from Taxplan.taxplanaccount of each line's tax name, so one
        ' purchase yields one row per account, debited with quantity times rate less line discount
        ' summed over its lines. Lines whose tax name has no taxplan row drop out of the inner
        ' join.
        Query5_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(purchasedetail.qtybilled * Purchasedetail.purchaserate - purchasedetail.discountamount) As Dramount,'0' As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((((purchase INNER JOIN Purchasedetail On Purchase.Sno = Purchasedetail.Sno) INNER JOIN Taxplan On Purchasedetail.Taxper = Taxplan.Taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "# Group By purchase.sno, purchase.sdate, purchase.invno, purchase.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Purchase.remarks,Purchase.Paid"
        ' Tax accounts are debited with the summed InvTaxDetail amounts of source 3, joined on the
        ' purchase Sno; only documents that currently have Invtaxdetail rows contribute.
        Query6_Acnt = "SELECT '0' As Type,'' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM (((purchase INNER JOIN InvTaxDetail On Purchase.Sno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate < #" & FDate & "# And InvTaxDetail.Type = (3) Group By purchase.sno, purchase.sdate, purchase.invno, purchase.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Purchase.remarks,Purchase.Paid"

        ' Purchase parts combined; each part returns the same 14 columns in the same order.
        Query7_Acnt = "" & Query1_Acnt & " UNION " & Query2_Acnt & " UNION " & Query3_Acnt & " UNION " & Query4_Acnt & " UNION " & Query5_Acnt & " UNION " & Query6_Acnt & ""

        'Transfer In A/c
        Query101_Acnt = "SELECT '0' As Type,'' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Transferin.gross As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate < #" & FDate & "# And Transferin.postinginaccount = true"
        ' Transfers in follow the purchase rules, but every part also requires postinginaccount to
        ' be true, so a transfer not posted in accounts never reaches the ledger.
        Query102_Acnt = "SELECT '0' As Type,'' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(Transferin.Frieght>0,Transferin.Frieght,0) As Dramount,iif(Transferin.Frieght<0,(0-Transferin.Frieght),0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate < #" & FDate & "# And Transferin.Frieght <> (0) And Transferin.postinginaccount = true"
        Query103_Acnt = "SELECT '0' As Type,'' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(Transferin.Roundedoff>0,Transferin.Roundedoff,0) As Dramount,iif(Transferin.Roundedoff<0,(0-Transferin.Roundedoff),0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate < #" & FDate & "# And Transferin.Roundedoff <> (0) And Transferin.postinginaccount = true"
        Query104_Acnt = "SELECT '0' As Type,'' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(Transferin.cashdiscountamount<0,(0-Transferin.cashdiscountamount),0) As Dramount,iif(Transferin.cashdiscountamount>0,Transferin.cashdiscountamount,0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate < #" & FDate & "# And Transferin.cashdiscountamount <> (0) And Transferin.postinginaccount = true"
        Query105_Acnt = "SELECT '0' As Type,'' As Description, Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(Transferindetail.qtybilled * Transferindetail.purchaserate - Transferindetail.discountamount) As Dramount,'0' As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((((Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno) INNER JOIN Taxplan On Transferindetail.Taxper = Taxplan.Taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno  Where Transferin.Sdate < #" & FDate & "# And Transferin.postinginaccount = true  Group By Transferin.sno, Transferin.sdate, Transferin.invno, Transferin.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Transferin.remarks,Transferin.Paid"
        ' Transfer-in tax uses source 4 of Invtaxdetail.
        Query106_Acnt = "SELECT '0' As Type,'' As Description, Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM (((Transferin INNER JOIN InvTaxDetail On Transferin.Sno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate < #" & FDate & "# And InvTaxDetail.Type = (4) And Transferin.postinginaccount = true Group By Transferin.sno, Transferin.sdate, Transferin.invno, Transferin.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Transferin.remarks,Transferin.Paid"

        Query107_Acnt = "" & Query101_Acnt & " UNION " & Query102_Acnt & " UNION " & Query103_Acnt & " UNION " & Query104_Acnt & " UNION " & Query105_Acnt & " UNION " & Query106_Acnt & ""


        'Sale A/c
        Query8_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, sale.gross As Dramount,'0' As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "#"
        ' Sales mirror purchases: the customer is debited the gross amount (row above); freight
        ' and rounding post the other way from purchases, positive as credit, and a positive cash
        ' discount is a debit. Sale rows carry the invoice number in Sno and leave Invno and
        ' Invdate blank.
        Query9_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(sale.frieght<0,(0-sale.frieght),0) As Dramount,iif(sale.frieght>0,sale.frieght,0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "# And sale.frieght <> (0)"
        Query10_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(sale.Roundedoff<0,(0-sale.Roundedoff),0) As Dramount,iif(sale.Roundedoff>0,sale.Roundedoff,0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "# And sale.Roundedoff <> (0)"
        Query11_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(sale.cashdiscount>0,sale.cashdiscount,0) As Dramount,iif(sale.cashdiscount<0,(0-sale.cashdiscount),0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "# And sale.cashdiscount <> (0)"
        ' Sale accounts are credited with quantity times rate less line discount, per
        ' taxplanaccount of the line's tax name.
        Query12_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(Saledetail.Quantity * Saledetail.rate - Saledetail.discount) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((((sale INNER JOIN Saledetail On Sale.Invno = Saledetail.invno) INNER JOIN Taxplan On Saledetail.taxper = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "# Group By sale.invno,sale.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,sale.remarks,sale.paid"
        ' Sale tax accounts are credited with summed Invtaxdetail amounts of source 1.
        Query13_Acnt = "SELECT '0' As Type,'' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM (((sale INNER JOIN InvTaxDetail On Sale.Invno = InvTaxDetail.invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate < #" & FDate & "# And InvTaxDetail.Type = (1) Group By sale.invno,sale.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,sale.remarks,sale.paid"

        Query14_Acnt = "" & Query8_Acnt & " UNION " & Query9_Acnt & " UNION " & Query10_Acnt & " UNION " & Query11_Acnt & " UNION " & Query12_Acnt & " UNION " & Query13_Acnt & ""

        'Transfer Out Account
        Query108_Acnt = "SELECT '0' As Type,'' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, TransferOut.gross As Dramount,'0' As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate < #" & FDate & "# And Transferout.postinginaccount = true"
        ' Transfers out follow the sale rules and, like transfers in, need postinginaccount true.
        Query109_Acnt = "SELECT '0' As Type,'' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(TransferOut.frieght<0,(0-TransferOut.frieght),0) As Dramount,iif(TransferOut.frieght>0,TransferOut.frieght,0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate < #" & FDate & "# And TransferOut.frieght <> (0) And Transferout.postinginaccount = true"
        Query110_Acnt = "SELECT '0' As Type,'' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(TransferOut.Roundedoff<0,(0-TransferOut.Roundedoff),0) As Dramount,iif(TransferOut.Roundedoff>0,TransferOut.Roundedoff,0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate < #" & FDate & "# And TransferOut.Roundedoff <> (0) And Transferout.postinginaccount = true"
        Query111_Acnt = "SELECT '0' As Type,'' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(TransferOut.cashdiscount>0,TransferOut.cashdiscount,0) As Dramount,iif(TransferOut.cashdiscount<0,(0-TransferOut.cashdiscount),0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate < #" & FDate & "# And TransferOut.cashdiscount <> (0) And Transferout.postinginaccount = true"
        Query112_Acnt = "SELECT '0' As Type,'' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(TransferOutdetail.Quantity * TransferOutdetail.rate - Transferoutdetail.discount) As Cramount, TransferOut.remarks As Narration,TransferOut.Paid As Paid FROM ((((TransferOut INNER JOIN TransferOutdetail On TransferOut.Invno = TransferOutdetail.invno) INNER JOIN Taxplan On TransferOutdetail.taxper = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate < #" & FDate & "# And Transferout.postinginaccount = true Group By TransferOut.invno,TransferOut.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,TransferOut.remarks,TransferOut.paid"
        ' Transfer-out tax uses source 2.
        Query113_Acnt = "SELECT '0' As Type,'' As Description,Transferout.invno As Sno, Transferout.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, Transferout.remarks As Narration,Transferout.Paid As Paid FROM (((Transferout INNER JOIN InvTaxDetail On Transferout.Invno = InvTaxDetail.invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferout.Invdate < #" & FDate & "# And InvTaxDetail.Type = (2) And Transferout.postinginaccount = true Group By Transferout.invno,Transferout.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Transferout.remarks,Transferout.paid"

        Query114_Acnt = "" & Query108_Acnt & " UNION " & Query109_Acnt & " UNION " & Query110_Acnt & " UNION " & Query111_Acnt & " UNION " & Query112_Acnt & " UNION " & Query113_Acnt & ""

        'Credit Account

        Query115_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,credit.gross As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And Credit.postinginaccount = true"
        ' Credit notes credit the party the gross amount (row above) and use the purchase sign
        ' rules for freight, rounding and discount; only documents posted in accounts count.
        Query116_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(credit.freight>0,credit.freight,0) As Dramount,iif(credit.freight<0,(0-credit.freight),0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And credit.freight <> (0) And Credit.postinginaccount = true"
        Query117_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(credit.roundedoff>0,credit.roundedoff,0) As Dramount,iif(credit.roundedoff<0,(0-credit.roundedoff),0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And credit.roundedoff <> (0) And Credit.postinginaccount = true"
        Query118_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(credit.cashdiscountamt<0,(0-credit.cashdiscountamt),0) As Dramount,iif(credit.cashdiscountamt>0,credit.cashdiscountamt,0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And credit.cashdiscountamt <> (0) And Credit.postinginaccount = true"
        ' The credit account is debited with line amount less discount; the tax row below uses
        ' source 5.
        Query119_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(creditdetail.amount - creditdetail.discount) As Dramount,'0' As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((((credit INNER JOIN creditdetail On credit.creditno = creditdetail.creditno) INNER JOIN Taxplan On creditdetail.taxtype = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And Credit.postinginaccount = true Group By credit.creditno,credit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,credit.remarks,credit.paid"
        Query120_Acnt = "SELECT '0' As Type,'' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM (((credit INNER JOIN InvTaxDetail On credit.creditno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate < #" & FDate & "# And InvTaxDetail.type = (5) And Credit.postinginaccount = true Group By credit.creditno,credit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,credit.remarks,credit.paid"

        Query121_Acnt = "" & Query115_Acnt & " UNION " & Query116_Acnt & " UNION " & Query117_Acnt & " UNION " & Query118_Acnt & " UNION " & Query119_Acnt & " UNION " & Query120_Acnt & ""

        'Debit Account

        Query122_Acnt = "SELECT '0' As Type,'' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Debit.gross As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate < #" & FDate & "# And Debit.postinginaccount = true"
        ' Debit notes also post the party's gross as a credit (row above). Their OtherAdj goes to
        ' 'FREIGHT A/C' with the sale sign rule, positive as credit, as does rounding; the debit
        ' account is credited and tax uses source 6.
        Query123_Acnt = "SELECT '0' As Type,'' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(Debit.OtherAdj<0,(0-Debit.OtherAdj),0) As Dramount,iif(Debit.OtherAdj>0,Debit.OtherAdj,0) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate < #" & FDate & "# And Debit.OtherAdj <> (0) And Debit.postinginaccount = true"
        Query124_Acnt = "SELECT '0' As Type,'' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(Debit.roundedoff<0,(0-Debit.roundedoff),0) As Dramount,iif(Debit.roundedoff>0,Debit.roundedoff,0) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate < #" & FDate & "# And Debit.roundedoff <> (0) And Debit.postinginaccount = true"
        Query125_Acnt = "SELECT '0' As Type,'' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(Debitdetail.amount - debitdetail.discount) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((((Debit INNER JOIN Debitdetail On Debit.creditno = Debitdetail.creditno) INNER JOIN Taxplan On Debitdetail.taxtype = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate < #" & FDate & "# And Debit.postinginaccount = true Group By Debit.creditno,Debit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Debit.remarks,Debit.paid"
        Query126_Acnt = "SELECT '0' As Type,'' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM (((Debit INNER JOIN InvTaxDetail On Debit.creditno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate < #" & FDate & "# And InvTaxDetail.type = (6) And Debit.postinginaccount = true Group By Debit.creditno,Debit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Debit.remarks,Debit.paid"

        Query127_Acnt = "" & Query122_Acnt & " UNION " & Query123_Acnt & " UNION " & Query124_Acnt & " UNION " & Query125_Acnt & " UNION " & Query126_Acnt & ""

        'Money RecPayment Account
        Query128_Acnt = "SELECT '0' As Type,'' As Description, [money].mno As Sno, [money].mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, moneydetail.dramount As Dramount, moneydetail.cramount As Cramount, [money].narration As Narration,'0' As Paid FROM ((([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where [Money].Mdate < #" & FDate & "#"
        ' Receipts and payments (row above), vouchers, journals, MJournal and Footerdetail give
        ' one row per detail line for the party on that line, with the line's own debit and credit
        ' amounts; Paid is always '0' for these.
        Query129_Acnt = "SELECT '0' As Type,'' As Description,Voucher.mno As Sno, Voucher.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Voucherdetail.dramount As Dramount, Voucherdetail.cramount As Cramount, Voucher.narration As Narration,'0' As Paid FROM (((Voucher INNER JOIN Voucherdetail ON Voucher.mno = Voucherdetail.mno) INNER JOIN party ON Voucherdetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Voucher.Mdate < #" & FDate & "#"
        Queryt = "SELECT '0' As Type,'' As Description,Journal.mno As Sno, Journal.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Journaldetail.dramount As Dramount, Journaldetail.cramount As Cramount, Journal.narration As Narration,'0' As Paid FROM (((Journal INNER JOIN Journaldetail ON Journal.mno = Journaldetail.mno) INNER JOIN party ON Journaldetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Journal.Mdate < #" & FDate & "#"
        Querytord = "SELECT '0' As Type,'' As Description,MJournal.mno As Sno, MJournal.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, MJournaldetail.dramount As Dramount, MJournaldetail.cramount As Cramount, MJournal.narration As Narration,'0' As Paid FROM (((MJournal INNER JOIN MJournaldetail ON MJournal.mno = MJournaldetail.mno) INNER JOIN party ON MJournaldetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where MJournal.Mdate < #" & FDate & "#"
        'Footerdetail Account
        Query_Ord = "SELECT '0' As Type,'' As Description,Footerdetail.mno As Sno, Footerdetail.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Footerdetail.dramount As Dramount, Footerdetail.cramount As Cramount, Footerdetail.Remarks As Narration,'0' As Paid FROM ((Footerdetail INNER JOIN party ON Footerdetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Footerdetail.Mdate < #" & FDate & "#"


        ' All opening parts in one statement; its row order comes from the ORDER BY appended when
        ' it is opened.
        Complete_Query_Acnt = "" & Query_Acnt & " UNION " & Query7_Acnt & " UNION " & Query107_Acnt & " UNION " & Query14_Acnt & " UNION " & Query114_Acnt & " UNION " & Query121_Acnt & " UNION " & Query127_Acnt & " UNION " & Query128_Acnt & " UNION " & Query129_Acnt & " UNION " & Queryt & " UNION " & Querytord & " UNION " & Query_Ord & ""


        If rs_Ledger.State = 1 Then rs_Ledger.Close()
        ' Grp, Party, Sdate, Sno order keeps each party's rows together; the sums below do not
        ' depend on it.
        rs_Ledger.Open(Complete_Query_Acnt & " Order By Grp,Party,Sdate,Sno", cn, CursorTypeEnum.adOpenStatic)

        If aWhereGroup <> "" Then
            ' At this point keeps only opening rows whose Grp matches a chosen group name; rows
            ' for literal parties such as 'FREIGHT A/C' pass only when their literal group, for
            ' instance 'EXPENSES(DIRECT)', was chosen. The loops below assign their own filters.
            rs_Ledger.Filter = aWhereGroup
        End If

        'Purchase A/C in the period
        Query1_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, " & DRINV & " + purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,purchase.gross As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "#"
        ' Period parts repeat the opening parts with Between FDate and TDate, Type '1' and a
        ' Description for the report such as 'BY PURCHASE A/C'; amounts and sign rules are the
        ' same as before the range.
        Query2_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(purchase.Frieght>0,purchase.Frieght,0) As Dramount,iif(purchase.Frieght<0,(0-purchase.Frieght),0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "# And purchase.Frieght <> (0)"
        Query3_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(purchase.Roundedoff>0,purchase.Roundedoff,0) As Dramount,iif(purchase.Roundedoff<0,(0-purchase.Roundedoff),0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "# And purchase.Roundedoff <> (0)"
        Query4_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(purchase.cashdiscountamount<0,(0-purchase.cashdiscountamount),0) As Dramount,iif(purchase.cashdiscountamount>0,purchase.cashdiscountamount,0) As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((purchase INNER JOIN party ON purchase.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "# And purchase.cashdiscountamount <> (0)"
        Query5_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(purchasedetail.qtybilled * Purchasedetail.purchaserate - purchasedetail.discountamount) As Dramount,'0' As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM ((((purchase INNER JOIN Purchasedetail On Purchase.Sno = Purchasedetail.Sno) INNER JOIN Taxplan On Purchasedetail.Taxper = Taxplan.Taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "# Group By purchase.sno, purchase.sdate, purchase.invno, purchase.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Purchase.remarks,Purchase.Paid"
        ' Purchase tax in the period reads source 3 of Invtaxdetail, the rows rebuilt above when
        ' group 20 was chosen.
        Query6_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, purchase.sno As Sno, purchase.sdate As Sdate, purchase.invno As Invno, purchase.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount,Purchase.Remarks As Narration,Purchase.Paid As Paid FROM (((purchase INNER JOIN InvTaxDetail On Purchase.Sno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Purchase.Sdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.Type = (3) Group By purchase.sno, purchase.sdate, purchase.invno, purchase.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Purchase.remarks,Purchase.Paid"

        Query7_Ord = "" & Query1_Ord & " UNION " & Query2_Ord & " UNION " & Query3_Ord & " UNION " & Query4_Ord & " UNION " & Query5_Ord & " UNION " & Query6_Ord & ""

        'Transfer In
        Query101_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description," & TRINV & " + Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Transferin.gross As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And Transferin.postinginaccount = true"
        ' Transfer-in period parts again require postinginaccount true.
        Query102_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(Transferin.Frieght>0,Transferin.Frieght,0) As Dramount,iif(Transferin.Frieght<0,(0-Transferin.Frieght),0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And Transferin.Frieght <> (0) And Transferin.postinginaccount = true"
        Query103_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(Transferin.Roundedoff>0,Transferin.Roundedoff,0) As Dramount,iif(Transferin.Roundedoff<0,(0-Transferin.Roundedoff),0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And Transferin.Roundedoff <> (0) And Transferin.postinginaccount = true"
        Query104_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description,Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(Transferin.cashdiscountamount<0,(0-Transferin.cashdiscountamount),0) As Dramount,iif(Transferin.cashdiscountamount>0,Transferin.cashdiscountamount,0) As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And Transferin.cashdiscountamount <> (0) And Transferin.postinginaccount = true"
        Query105_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(Transferindetail.qtybilled * Transferindetail.purchaserate - Transferindetail.discountamount) As Dramount,'0' As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM ((((Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno) INNER JOIN Taxplan On Transferindetail.Taxper = Taxplan.Taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno  Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And Transferin.postinginaccount = true Group By Transferin.sno,Transferin.sdate,Transferin.invno,Transferin.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Transferin.remarks,Transferin.Paid"
        Query106_Ord = "SELECT '1' As Type,'BY PURCHASE A/C' As Description, Transferin.sno As Sno, Transferin.sdate As Sdate, Transferin.invno As Invno, Transferin.invdate As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount,Transferin.Remarks As Narration,Transferin.Paid As Paid FROM (((Transferin INNER JOIN InvTaxDetail On Transferin.Sno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferin.Sdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.Type = (4) And Transferin.postinginaccount = true Group By Transferin.sno, Transferin.sdate, Transferin.invno, Transferin.invdate, party.pname,Party.City,District.districtname,groupaccount.groupname,Transferin.remarks,Transferin.Paid"

        Query107_Ord = "" & Query101_Ord & " UNION " & Query102_Ord & " UNION " & Query103_Ord & " UNION " & Query104_Ord & " UNION " & Query105_Ord & " UNION " & Query106_Ord & ""


        'Sale A/C
        Query8_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description," & SALEINV & " + sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, sale.gross As Dramount,'0' As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "#"
        ' Sale period parts use the sale sign rules; Sno carries the invoice number.
        Query9_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(sale.frieght<0,(0-sale.frieght),0) As Dramount,iif(sale.frieght>0,sale.frieght,0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "# And sale.frieght <> (0)"
        Query10_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(sale.Roundedoff<0,(0-sale.Roundedoff),0) As Dramount,iif(sale.Roundedoff>0,sale.Roundedoff,0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "# And sale.Roundedoff <> (0)"
        Query11_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(sale.cashdiscount>0,sale.cashdiscount,0) As Dramount,iif(sale.cashdiscount<0,(0-sale.cashdiscount),0) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((sale INNER JOIN party ON sale.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "# And sale.cashdiscount <> (0)"
        Query12_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(Saledetail.Quantity * Saledetail.rate - Saledetail.discount) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM ((((sale INNER JOIN Saledetail On Sale.Invno = Saledetail.invno) INNER JOIN Taxplan On Saledetail.taxper = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "# Group By sale.invno,sale.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,sale.remarks,sale.paid"
        Query13_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,sale.invno As Sno, sale.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, sale.remarks As Narration,Sale.Paid As Paid FROM (((sale INNER JOIN InvTaxDetail On Sale.Invno = InvTaxDetail.invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Sale.Invdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.Type = (1) Group By sale.invno,sale.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,sale.remarks,sale.paid"

        Query14_Ord = "" & Query8_Ord & " UNION " & Query9_Ord & " UNION " & Query10_Ord & " UNION " & Query11_Ord & " UNION " & Query12_Ord & " UNION " & Query13_Ord & ""

        'Transfer Out A/C
        Query108_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description," & TROUT & " + TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, TransferOut.gross As Dramount,'0' As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate Between #" & FDate & "# And #" & TDate & "# And Transferout.postinginaccount = true"
        ' Transfer-out period parts require postinginaccount true.
        Query109_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(TransferOut.frieght<0,(0-TransferOut.frieght),0) As Dramount,iif(TransferOut.frieght>0,TransferOut.frieght,0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate Between #" & FDate & "# And #" & TDate & "# And TransferOut.frieght <> (0) And Transferout.postinginaccount = true"
        Query110_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(TransferOut.Roundedoff<0,(0-TransferOut.Roundedoff),0) As Dramount,iif(TransferOut.Roundedoff>0,TransferOut.Roundedoff,0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate Between #" & FDate & "# And #" & TDate & "# And TransferOut.Roundedoff <> (0) And Transferout.postinginaccount = true"
        Query111_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(TransferOut.cashdiscount>0,TransferOut.cashdiscount,0) As Dramount,iif(TransferOut.cashdiscount<0,(0-TransferOut.cashdiscount),0) As Cramount, TransferOut.remarks As Narration,Transferout.Paid As Paid FROM ((TransferOut INNER JOIN party ON TransferOut.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where TransferOut.Invdate Between #" & FDate & "# And #" & TDate & "# And TransferOut.cashdiscount <> (0) And Transferout.postinginaccount = true"
        Query112_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,TransferOut.invno As Sno, TransferOut.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(TransferOutdetail.Quantity * TransferOutdetail.rate - Transferoutdetail.discount) As Cramount, TransferOut.remarks As Narration,TransferOut.Paid As Paid FROM ((((TransferOut INNER JOIN TransferOutdetail On TransferOut.Invno = TransferOutdetail.invno) INNER JOIN Taxplan On TransferOutdetail.taxper = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno  Where TransferOut.Invdate Between #" & FDate & "# And #" & TDate & "# And Transferout.postinginaccount = true Group By TransferOut.invno,TransferOut.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,TransferOut.remarks,TransferOut.paid"
        Query113_Ord = "SELECT '1' As Type,'BY SALES A/C' As Description,Transferout.invno As Sno, Transferout.invdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, Transferout.remarks As Narration,Transferout.Paid As Paid FROM (((Transferout INNER JOIN InvTaxDetail On Transferout.Invno = InvTaxDetail.invno) INNER JOIN party ON InvTaxDetail.Account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Transferout.Invdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.Type = (2) And Transferout.postinginaccount = true Group By Transferout.invno,Transferout.invdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Transferout.remarks,Transferout.paid"

        Query114_Ord = "" & Query108_Ord & " UNION " & Query109_Ord & " UNION " & Query110_Ord & " UNION " & Query111_Ord & " UNION " & Query112_Ord & " UNION " & Query113_Ord & ""

        'Credit Account

        Query115_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,'CDT-' + credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,credit.gross As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Credit.postinginaccount = true"
        ' Only the credit party's row prefixes Sno with 'CDT-'; its freight, rounding, discount,
        ' account and tax rows keep the bare number.
        Query116_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(credit.freight>0,credit.freight,0) As Dramount,iif(credit.freight<0,(0-credit.freight),0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And credit.freight <> (0) And Credit.postinginaccount = true"
        Query117_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(credit.roundedoff>0,credit.roundedoff,0) As Dramount,iif(credit.roundedoff<0,(0-credit.roundedoff),0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And credit.roundedoff <> (0) And Credit.postinginaccount = true"
        Query118_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, 'DISCOUNT A/C' As Party,'' As City,'' As HQR,'EXPENSES(INDIRECT)' As Grp, iif(credit.cashdiscountamt<0,(0-credit.cashdiscountamt),0) As Dramount,iif(credit.cashdiscountamt>0,credit.cashdiscountamt,0) As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((credit INNER JOIN party ON credit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And credit.cashdiscountamt <> (0) And Credit.postinginaccount = true"
        Query119_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(creditdetail.amount - creditdetail.discount) As Dramount,'0' As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM ((((credit INNER JOIN creditdetail On credit.creditno = creditdetail.creditno) INNER JOIN Taxplan On creditdetail.taxtype = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Credit.postinginaccount = true Group By credit.creditno,credit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,credit.remarks,credit.paid"
        ' Credit-note tax in the period reads source 5; debit-note tax further down reads source
        ' 6.
        Query120_Ord = "SELECT '1' As Type,'BY CREDIT A/C' As Description,credit.creditno As Sno, credit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Sum(InvTaxDetail.TaxAmt) As Dramount,'0' As Cramount, credit.remarks As Narration,Credit.Paid As Paid FROM (((credit INNER JOIN InvTaxDetail On credit.creditno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Credit.Creditdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.type = (5) And Credit.postinginaccount = true Group By credit.creditno,credit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,credit.remarks,credit.paid"

        Query121_Ord = "" & Query115_Ord & " UNION " & Query116_Ord & " UNION " & Query117_Ord & " UNION " & Query118_Ord & " UNION " & Query119_Ord & " UNION " & Query120_Ord & ""

        'Debit Account

        Query122_Ord = "SELECT '1' As Type,'BY DEBIT A/C' As Description,'DBT-' + Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Debit.gross As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Debit.postinginaccount = true"
        ' Likewise only the debit party's row gets the 'DBT-' prefix.
        Query123_Ord = "SELECT '1' As Type,'BY DEBIT A/C' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, 'FREIGHT A/C' As Party,'' As City,'' As HQR,'EXPENSES(DIRECT)' As Grp, iif(Debit.OtherAdj<0,(0-Debit.OtherAdj),0) As Dramount,iif(Debit.OtherAdj>0,Debit.OtherAdj,0) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Debit.OtherAdj <> (0) And Debit.postinginaccount = true"
        Query124_Ord = "SELECT '1' As Type,'BY DEBIT A/C' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, 'ROUNDED OFF' As Party,'' As City,'' As HQR,'INCOME' As Grp, iif(Debit.roundedoff<0,(0-Debit.roundedoff),0) As Dramount,iif(Debit.roundedoff>0,Debit.roundedoff,0) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((Debit INNER JOIN party ON Debit.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Debit.roundedoff <> (0) And Debit.postinginaccount = true"
        Query125_Ord = "SELECT '1' As Type,'BY DEBIT A/C' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(Debitdetail.amount - Debitdetail.discount) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM ((((Debit INNER JOIN Debitdetail On Debit.creditno = Debitdetail.creditno) INNER JOIN Taxplan On Debitdetail.taxtype = Taxplan.taxname) INNER JOIN party ON Taxplan.taxplanaccount = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate Between #" & FDate & "# And #" & TDate & "# And Debit.postinginaccount = true Group By Debit.creditno,Debit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Debit.remarks,Debit.paid"
        Query126_Ord = "SELECT '1' As Type,'BY DEBIT A/C' As Description,Debit.creditno As Sno, Debit.creditdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, '0' As Dramount,Sum(InvTaxDetail.TaxAmt) As Cramount, Debit.remarks As Narration,Debit.Paid As Paid FROM (((Debit INNER JOIN InvTaxDetail On Debit.creditno = InvTaxDetail.Invno) INNER JOIN party ON InvTaxDetail.account = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Debit.Creditdate Between #" & FDate & "# And #" & TDate & "# And InvTaxDetail.type = (6) And Debit.postinginaccount = true Group By Debit.creditno,Debit.creditdate,party.pname,Party.City,District.districtname,groupaccount.groupname,Debit.remarks,Debit.paid"

        Query127_Ord = "" & Query122_Ord & " UNION " & Query123_Ord & " UNION " & Query124_Ord & " UNION " & Query125_Ord & " UNION " & Query126_Ord & ""

        'Money ReceiptsNPayment

        Query128_Ord = "SELECT '1' As Type,(Select First(Party_1.Pname) FROM moneydetail As Moneydetail_1 INNER JOIN Party As Party_1 On Moneydetail_1.Pcode = Party_1.Pcode Where Moneydetail_1.mno = [Money].Mno And Moneydetail_1.Acctype = iif(Moneydetail.Acctype<>'CR','CR','DR')) As Description, 'MRT-' + [money].mno As Sno, [money].mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, moneydetail.dramount As Dramount, moneydetail.cramount As Cramount, [money].narration As Narration,'0' As Paid FROM ((([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where [Money].Mdate Between #" & FDate & "# And #" & TDate & "#"
        ' For receipts, vouchers, journals and MJournal, Description is the first party on the
        ' opposite side of the same document: a line whose Acctype is not 'CR' looks for a 'CR'
        ' line, and a 'CR' line looks for a 'DR' one. Sno gets MRT-, VHR-, JRL- or the MJournal
        ' vouchertype as prefix so numbers from different books stay distinct.
        Query129_Ord = "SELECT '1' As Type,(Select First(Party_1.Pname) From Voucherdetail As Voucherdetail_1 INNER JOIN Party As Party_1 On Voucherdetail_1.Pcode = Party_1.Pcode Where Voucherdetail_1.mno = [Voucher].Mno And Voucherdetail_1.Acctype = iif(Voucherdetail.Acctype<>'CR','CR','DR')) As Description,'VHR-' + Voucher.mno As Sno, Voucher.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Voucherdetail.dramount As Dramount, Voucherdetail.cramount As Cramount, Voucher.narration As Narration,'0' As Paid FROM (((Voucher INNER JOIN Voucherdetail ON Voucher.mno = Voucherdetail.mno) INNER JOIN party ON Voucherdetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Voucher.Mdate Between #" & FDate & "# And #" & TDate & "#"
        Query15_Ord = "SELECT '1' As Type,(Select First(Party_1.Pname) From Journaldetail As Journaldetail_1 INNER JOIN Party As Party_1 On Journaldetail_1.Pcode = Party_1.Pcode Where Journaldetail_1.mno = [Journal].Mno And Journaldetail_1.Acctype = iif(Journaldetail.Acctype<>'CR','CR','DR')) As Description,'JRL-' + Journal.mno As Sno, Journal.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Journaldetail.dramount As Dramount, Journaldetail.cramount As Cramount, Journal.narration As Narration,'0' As Paid FROM (((Journal INNER JOIN Journaldetail ON Journal.mno = Journaldetail.mno) INNER JOIN party ON Journaldetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Journal.Mdate Between #" & FDate & "# And #" & TDate & "#"
        Query16_Ord = "SELECT '1' As Type,(Select First(Party_1.Pname) From MJournaldetail As MJournaldetail_1 INNER JOIN Party As Party_1 On MJournaldetail_1.Pcode = Party_1.Pcode Where MJournaldetail_1.mno = [MJournal].Mno And MJournaldetail_1.Acctype = iif(MJournaldetail.Acctype<>'CR','CR','DR')) As Description,MJournal.vouchertype + '-' + MJournal.mno As Sno, MJournal.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, MJournaldetail.dramount As Dramount, MJournaldetail.cramount As Cramount, MJournal.narration As Narration,'0' As Paid FROM (((MJournal INNER JOIN MJournaldetail ON MJournal.mno = MJournaldetail.mno) INNER JOIN party ON MJournaldetail.pcode = party.pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where MJournal.Mdate Between #" & FDate & "# And #" & TDate & "#"
        ' Footerdetail takes its description from the party in partycode and prefixes Sno with its
        ' own type; the inner join drops lines whose partycode matches no party.
        Query17_Ord = "SELECT '1' As Type,Party_1.Pname As Description,Footerdetail.type + '-' + Footerdetail.mno As Sno, Footerdetail.mdate As Sdate,'' As Invno,'' As Invdate, party.pname As Party,Party.City As City,District.districtname As HQr,groupaccount.groupname As Grp, Footerdetail.dramount As Dramount, Footerdetail.cramount As Cramount, Footerdetail.Remarks As Narration,'0' As Paid FROM (((Footerdetail INNER JOIN party ON Footerdetail.pcode = party.pcode) INNER JOIN Party As Party_1 On Footerdetail.partycode = Party_1.Pcode) LEFT JOIN Groupaccount On Party.accounttype = groupaccount.groupaccno) LEFT JOIN district On Party.Partydistrict = district.districtno Where Footerdetail.Mdate Between #" & FDate & "# And #" & TDate & "#"

        ' All eleven period parts in one statement, ordered when opened.
        Complete_Query = "" & Query7_Ord & " UNION " & Query107_Ord & " UNION " & Query14_Ord & " UNION " & Query114_Ord & " UNION " & Query121_Ord & " UNION " & Query127_Ord & " UNION " & Query128_Ord & " UNION " & Query129_Ord & " UNION " & Query15_Ord & " UNION " & Query16_Ord & " UNION " & Query17_Ord & ""

        'Finaly Executing Complete_Query

        If rs_Grp.State = 1 Then rs_Grp.Close()
        ' Static cursor: the whole period set is fetched once, and Filter with RecordCount then
        ' work on that copy, so no query runs per party.
        rs_Grp.Open(Complete_Query & " Order By Grp,Party,Sdate,Sno", cn, CursorTypeEnum.adOpenStatic)

        ' Each assignment to Filter replaces the previous one rather than narrowing it; these
        ' group filters hold until the loop below sets its own.
        If aWhereGroup <> "" Then
            rs_Grp.Filter = aWhereGroup
        End If

        If aWhereGroup <> "" Then
            rs_Ledger.Filter = aWhereGroup
        End If


        rs_all_group = New ADODB.Recordset()
        rs_all_party = New ADODB.Recordset()

        Dim GroupName1 As Object

        Dim SK_Groupname As Object
        Dim SK_Partyname As Object

        ' Only the chosen groups, by number, in name order; that order sets the order of group
        ' blocks in the grid.
        sqlquery_all_group = "Select groupname,groupaccno From groupaccount where groupaccno in (" & aAllGroup & ") order By groupname"

        If rs_all_group.State = 1 Then rs_all_group.Close()
        rs_all_group.Open(sqlquery_all_group, cn, CursorTypeEnum.adOpenStatic)

        If rs_all_group.RecordCount > 0 Then

            If rs_all_group.RecordCount > 0 Then rs_all_group.MoveFirst()

            ' One pass per chosen group: a yellow header row, then a row per party with postings,
            ' then the group total row.
            Do While rs_all_group.EOF = False

                SK_Groupname = rs_all_group.Fields("groupname").Value

                ' These group filters are replaced by the party filters below, so inside the party
                ' loop rows are picked by Party name alone, whatever Grp they carry.
                rs_Grp.Filter = "GRP='" & SK_Groupname & "'"
                rs_Ledger.Filter = "GRP='" & SK_Groupname & "'"

                Dim Gridrow As Object

                ' Each header row goes at the current end of the grid; its name cell is painted
                ' yellow by selecting that cell and setting CellBackColor.
                Gridrow = frm.MSHFlexGrid1.Rows

                ' Growing Rows by one appends an empty row at index Gridrow, which is then
                ' written.
                frm.MSHFlexGrid1.Rows = Gridrow + 1
                frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 0, rs_all_group.Fields("GROUPNAME").Value)
                frm.MSHFlexGrid1.Row = Gridrow
                frm.MSHFlexGrid1.Col = 0
                frm.MSHFlexGrid1.CellBackColor = Color.Yellow

                ' Parties come from the party table by accounttype, so each party of the group is
                ' checked even without postings; postings are matched to these parties by name
                ' only.
                sqlquery_all_party = "SELECT PARTY.PNAME,PARTY.CITY, district.districtname FROM PARTY LEFT JOIN district ON district.districtno=party.partydistrict WHERE party.accounttype =" & rs_all_group.Fields("GROUPACCNO").Value & " ORDER BY PARTY.PNAME"

                If rs_all_party.State = 1 Then rs_all_party.Close()
                rs_all_party.Open(sqlquery_all_party, cn, CursorTypeEnum.adOpenStatic)

                If rs_all_party.RecordCount > 0 Then rs_all_party.MoveFirst()

                Do While rs_all_party.EOF = False

                    SK_Partyname = rs_all_party.Fields("PNAME").Value

                    ' Party names go into the filter inside single quotes, so each party's opening
                    ' and period rows are selected by exact name.
                    rs_Grp.Filter = "Party='" & SK_Partyname & "'"
                    rs_Ledger.Filter = "Party='" & SK_Partyname & "'"

                    ' MoveFirst runs only on a non-empty set; an empty filtered set is already at
                    ' EOF and its sum loop does nothing.
                    If rs_Grp.RecordCount > 0 Then rs_Grp.MoveFirst()
                    If rs_Ledger.RecordCount > 0 Then rs_Ledger.MoveFirst()

                    GrpDr = 0
                    GrpCr = 0

                    PartyDrGr = 0

                    ' Opening balance is debit minus credit over all rows before the range plus
                    ' the party's opening figures: dropening 1000 and an earlier sale of 500 give
                    ' 1500, a debit balance; a negative result is a credit balance.
                    Do While rs_Ledger.EOF = False
                        PartyDrGr += Val(rs_Ledger.Fields("DRAMOUNT").Value)
                        PartyDrGr -= Val(rs_Ledger.Fields("CRAMOUNT").Value)
                        rs_Ledger.MoveNext()
                    Loop

                    Dim OpenBal As Double

                    OpenBal = PartyDrGr

                    PartyDrGr = 0


                    If rs_Grp.RecordCount > 0 Then rs_Grp.MoveFirst()


                    ' The period rows keep debits and credits apart in GrpDr and GrpCr, since the
                    ' grid shows them as two columns.
                    Do While rs_Grp.EOF = False

                        ' Null debit or credit amounts are passed over rather than added.
                        If IsDBNull(rs_Grp.Fields("DRAMOUNT").Value) = False Then PartyDrGr += Val(rs_Grp.Fields("DRAMOUNT").Value)
                        If IsDBNull(rs_Grp.Fields("CRAMOUNT").Value) = False Then PartyDrGr -= Val(rs_Grp.Fields("CRAMOUNT").Value)

                        If IsDBNull(rs_Grp.Fields("DRAMOUNT").Value) = False Then GrpDr += Val(rs_Grp.Fields("DRAMOUNT").Value)
                        If IsDBNull(rs_Grp.Fields("CRAMOUNT").Value) = False Then GrpCr += Val(rs_Grp.Fields("CRAMOUNT").Value)

                        rs_Grp.MoveNext()
                    Loop

                    ' A party is listed only with a nonzero opening or some period movement;
                    ' debits and credits that cancel still count as movement.
                    If (OpenBal <> 0 Or GrpDr <> 0 Or GrpCr <> 0) Then

                        Gridrow = frm.MSHFlexGrid1.Rows
                        frm.MSHFlexGrid1.Rows = Gridrow + 1

                        ' Name, city and district come from the party list, not from the postings.
                        frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 0, rs_all_party.Fields("PNAME").Value)
                        frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 1, rs_all_party.Fields("CITY").Value)
                        frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 2, rs_all_party.Fields("DISTRICTNAME").Value)

                        ' A positive opening shows as DR; zero or negative shows as CR with the
                        ' sign removed, so a nil balance reads 0.00 CR.
                        If OpenBal > 0 Then
                            frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 3, Format(OpenBal, "#########0.00") & " DR")
                        Else
                            frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 3, Format(OpenBal * -1, "########0.00") & " CR")
                        End If

                        ' Period debits and credits are shown unsigned with two decimals.
                        frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 4, Format(GrpDr, "#######0.00"))

                        frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 5, Format(GrpCr, "#######0.00"))

                        ' Closing = opening + debits - credits: opening 1000 DR, debits 500 and
                        ' credits 300 give 1200.00 DR; opening 200 CR (-200) with credits 100
                        ' gives -300, shown as 300.00 CR.
                        GrandTot = OpenBal + (GrpDr - GrpCr)

                        If GrandTot > 0 Then
                            frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 6, Format(GrandTot, "#######0.00") & " DR")
                        Else
                            frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 6, Format(GrandTot * -1, "#######0.00") & " CR")
                        End If

                        ' Closings are summed with their sign, so debit and credit balances of
                        ' different parties offset in the group total.
                        TotGridDr += GrandTot
                        TotGridCr += GrpDr
                        TotGridCrAmt += GrpCr

                        'Clearing Variable
                        GrpDr = 0
                        GrpCr = 0
                        GrandTot = 0
                        OpenBal = 0

                    End If

                    rs_all_party.MoveNext()

                Loop

                ' Closed so the next group can reopen it on its own accounttype.
                rs_all_party.Close()

                Gridrow = frm.MSHFlexGrid1.Rows

                frm.MSHFlexGrid1.Rows = Gridrow + 1
                ' The group total row shows summed period debits and credits and the net of the
                ' listed closings; the opening column is not totalled. Example: closings 1200 DR
                ' and 300 CR give 900.00 DR.
                frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 0, "GROUP TOTAL ")
                frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 4, Format(TotGridCr, "########0.00"))
                frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 5, Format(TotGridCrAmt, "########0.00"))

                ' The net closing gets DR when positive, otherwise CR with the sign removed, as
                ' for party rows.
                If TotGridDr > 0 Then

                    frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 6, Format(TotGridDr, "########0.00") & " DR")
                Else
                    frm.MSHFlexGrid1.set_TextMatrix(Gridrow, 6, Format(TotGridDr * -1, "########0.00") & " CR")
                End If

                ' Cleared so totals never run across groups.
                TotGridCr = 0
                TotGridCrAmt = 0
                TotGridDr = 0

                rs_all_group.MoveNext()
            Loop

            rs_all_group.Close()

        End If

        ' The connection is closed only after the last read, since every recordset here was opened
        ' on it.
        rs_Grp.Close()
        cn.Close()

        ' Adds one empty row after the last group total.
        frm.MSHFlexGrid1.Rows = frm.MSHFlexGrid1.Rows + 1

        ' Row 0 becomes the non-scrolling header and the current cell moves to the first body
        ' cell.
        frm.MSHFlexGrid1.FixedRows = 1
        frm.MSHFlexGrid1.Row = 1
        frm.MSHFlexGrid1.Col = 0


        ' The title repeats the range in day-first form, unlike the month-first FDate and TDate
        ' used in SQL.
        frm.Label3.Text = "Group Account Ledger From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")

        frm.Text = "Group Account Ledger"

        ' Sk_HideProgressWnd is called just before the form is shown.
        Call Sk_HideProgressWnd()
        frm.Show()

        ' Logs the run through PMSUtl.WriteUserlog with the caption, the first 200 characters of
        ' the title and the login operator.
        PMSUtl.WriteUserlog(frm.Text, Mid(frm.Label3.Text, 1, 200), SK_ReportName, pms.LoginOperator)

        ' Only this local reference is dropped; the form itself stays shown.
        frm = Nothing
    End Sub

 End Module
