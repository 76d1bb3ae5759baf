' Builds and shows a payment history grid for one sale or transfer-out invoice. One parameterised
' query unions the invoice's own row with the receipts adjusted against it. Each result row is
' turned into a row of a six-column string table, holding the credit days, the paid amount and the
' collector name. A closing BALANCE row sets the total received against the invoice gross. The
' table is shown in a modal dialog, and the function returns the number of query rows processed.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Word = Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop


Partial Module SK_ModExtraReport_2

    Public Function Sk_GetBillPaymentDetail(ByVal P_Invno As String, ByVal P_Invtype As String) As Integer
        ' Errors are swallowed, so a failing statement is skipped and the following ones still
        ' run, including the cleanup and the return of d.
        On Error Resume Next
        Dim Billbal, Cramount As Double
        Dim CrDays, CollbyCode As Integer
        Dim Collby3, Collby2, Collby1, CollbyName As String
        Collby3 = String.Empty : Collby2 = String.Empty : Collby1 = String.Empty : CollbyName = String.Empty
        Dim RowCnt As Integer
        Dim Sailstr As String
        Sailstr = String.Empty
        Dim MRtstr As String
        MRtstr = String.Empty
        Dim d As Integer = 0
        Dim DT As New DataTable
        Dim DAG As New OleDbDataAdapter
        Dim Cmd1 As String
        Cmd1 = String.Empty
        Dim DR1 As DataRow
        Dim DG As New DataTable
        DG.Columns.Add(New DataColumn("INV NO", GetType(String)))
        DG.Columns.Add(New DataColumn("INV DATE", GetType(String)))
        DG.Columns.Add(New DataColumn("GROSS", GetType(String)))
        DG.Columns.Add(New DataColumn("PAID", GetType(String)))
        DG.Columns.Add(New DataColumn("DUE", GetType(String)))
        DG.Columns.Add(New DataColumn("COLLECTED BY", GetType(String)))
        ' Only SALE and TOUT, compared case-insensitively, build a query.
        If UCase(P_Invtype) = "SALE" Then
            ' The Type '1' row carries the invoice gross with a zero amount and blank collector
            ' fields, so it matches the column list of the receipt half.
            Sailstr = "SELECT '1' As Type, 'SALE-' + Sale.invno As Mno, Sale.invdate As Mdate, 'SALE-' + Sale.invno As Invno, Sale.invdate As Invdate, Sale.Duedate As Duedate,Sale.Gross As Gross, '0' As Amount, '' As Mop, '' As mopno, '' As mopdate,'' As Collby1,'' As Collby2, '' As Collby3 FROM Sale WHERE Sale.Invno = ?"
            ' Type '2' rows come one per adjustment from a receipt with a positive credit amount
            ' to this invoice. The three LEFT JOINs fetch the names of the collector, the receipt
            ' salesperson and the invoice salesperson, and any of these may be missing.
            MRtstr = "SELECT '2' As Type,'MRT-' + moneydetail.mno As Mno, moneydetail.mdate As mdate, 'SALE-' + Sale.invno As Invno, Sale.invdate As Invdate, Sale.Duedate As Duedate,Sale.Gross As Gross, adjustvalue.amount As Amount, money.mop As Mop, money.mopno As mopno, money.mopdate As mopdate,Party.Pname As Collby1,Party_1.Pname As Collby2, Party_2.Pname As Collby3 FROM ((((([money] INNER JOIN moneydetail ON money.mno = moneydetail.mno) INNER JOIN adjustvalue ON moneydetail.mno = adjustvalue.fromno) INNER JOIN Sale ON adjustvalue.tono = Sale.invno) LEFT JOIN Party On Party.Pcode = [Money].Collectedby) LEFT JOIN Party As Party_1 On Party_1.Pcode = [Money].SalesPersonNo) LEFT JOIN Party As Party_2 On Party_2.Pcode = Sale.SalesPersonNo WHERE Sale.Invno = ? And (((moneydetail.cramount)>0)) And adjustvalue.ToType = 'Distribution' And adjustvalue.type = (15)"
            ' Ordering by Type puts the invoice row first, followed by the receipts with the
            ' newest first.
            Cmd1 = Sailstr & " UNION " & MRtstr & " Order By Type,Mdate DESC"
        ElseIf UCase(P_Invtype) = "TOUT" Then
            Sailstr = "SELECT '1' As Type, 'TOUT-' + Transferout.invno As Mno, Transferout.invdate As Mdate, 'TOUT-' + Transferout.invno As Invno, Transferout.invdate As Invdate, Transferout.Duedate As Duedate,Transferout.Gross As Gross, '0' As Amount, '' As Mop, '' As mopno, '' As mopdate,'' As Collby1,'' As Collby2, '' As Collby3 FROM Transferout WHERE Transferout.Invno = ?"
            MRtstr = "SELECT '2' As Type,'MRT-' + moneydetail.mno As Mno, moneydetail.mdate As mdate, 'TOUT-' + Transferout.invno As Invno, Transferout.invdate As Invdate, Transferout.Duedate As Duedate,Transferout.Gross As Gross, adjustvalue.amount As Amount, money.mop As Mop, money.mopno As mopno, money.mopdate As mopdate,Party.Pname As Collby1,Party_1.Pname As Collby2, Party_2.Pname As Collby3 FROM ((((([money] INNER JOIN moneydetail ON money.mno = moneydetail.mno) INNER JOIN adjustvalue ON moneydetail.mno = adjustvalue.fromno) INNER JOIN Transferout ON adjustvalue.tono = Transferout.invno) LEFT JOIN Party On Party.Pcode = [Money].Collectedby) LEFT JOIN Party As Party_1 On Party_1.Pcode = [Money].SalesPersonNo) LEFT JOIN Party As Party_2 On Party_2.Pcode = Transferout.SalesPersonNo WHERE Transferout.Invno = ? And (((moneydetail.cramount)>0)) And adjustvalue.ToType = 'Transferout' And adjustvalue.type = (15)"
            Cmd1 = Sailstr & " UNION " & MRtstr & " Order By Type,Mdate DESC"
        End If
        DAG = New OleDbDataAdapter(Cmd1, ADOStrcnn)
        ' OleDb binds ? placeholders by position, not by name, so these two values fill the ? in
        ' each half of the UNION in order.
        DAG.SelectCommand.Parameters.AddWithValue("@Invno1", P_Invno)
        DAG.SelectCommand.Parameters.AddWithValue("@Invno2", P_Invno)
        DAG.Fill(DT)
        RowCnt = DT.Rows.Count
        DR1 = Nothing
        If RowCnt > 0 Then
            For Each DR As DataRow In DT.Rows
                DR1 = DG.NewRow
                ' The row is added before it is filled; the later assignments still show, because
                ' DR1 refers to the row now held in DG.
                DG.Rows.Add(DR1)
                If Val(DR("Type")) = 1 Then
                    DR1(0) = DR("Mno")
                    DR1(1) = Format(DR("Mdate"), "dd/MM/yy")
                    DR1(2) = Format(DR("Gross"), "########0.00")
                    ' Billbal uses the gross rounded through formatting, e.g. 1234.567 becomes
                    ' "1234.57" and then 1234.57.
                    Billbal = Val(Format(DR("Gross"), "########0.00"))
                Else
                    CollbyName = ""
                    CollbyCode = 0
                    If DR("Collby1") <> "" Then Collby1 = DR("Collby1") Else Collby1 = ""
                    If DR("Collby2") <> "" Then Collby2 = DR("Collby2") Else Collby2 = ""
                    If DR("Collby3") <> "" Then Collby3 = DR("Collby3") Else Collby3 = ""
                    ' CollbyCode works as a found flag, so the first non-blank name wins. For
                    ' example, a blank Collby1, "A" in Collby2 and "B" in Collby3 give "A".
                    If Collby1.Trim <> "" Then CollbyName = Collby1 : CollbyCode = 5
                    If Collby2.Trim <> "" And CollbyCode = 0 Then CollbyName = Collby2 : CollbyCode = 5
                    If Collby3.Trim <> "" And CollbyCode = 0 Then CollbyName = Collby3 : CollbyCode = 5
                    DR1(0) = DR("Mno")
                    DR1(1) = Format(DR("Mdate"), "dd/MM/yy")
                    If DR("invdate").ToString <> "" And DR("Mdate").ToString <> "" Then
                        ' Credit days count from the invoice date to the receipt date. An invoice
                        ' on 01/03 paid on 15/03 gives 14, shown as "(14 Days)" in the GROSS
                        ' column.
                        CrDays = DateDiff(DateInterval.Day, CDate(DR("Invdate")), CDate(DR("mdate")))
                        DR1(2) = "(" & CrDays.ToString & " Days)"
                    End If
                    DR1(3) = Format(Val(DR("Amount")), "########0.00")
                    ' The total adds up the rounded amounts, so it matches the figures shown in
                    ' the PAID column.
                    Cramount += Val(Format(Val(DR("Amount")), "########0.00"))
                    If CollbyName.Trim <> "" Then DR1(5) = CollbyName
                End If
                ' d counts every query row, including the invoice row.
                d = d + 1
            Next
            ' With receipts present, a blank spacer row and a BALANCE row are added. For example,
            ' gross 1000 with receipts of 300 and 200 gives 1000.00, 500.00 and 500.00.
            If d > 1 Then
                DR1 = DG.NewRow
                DG.Rows.Add(DR1)
                DR1 = DG.NewRow
                DG.Rows.Add(DR1)
                DR1(0) = "BALANCE"
                DR1(2) = Format(Val(Billbal), "########0.00")
                DR1(3) = Format(Cramount, "########0.00")
                DR1(4) = Format(Billbal - Cramount, "########0.00")
            Else
                ' When the invoice row is the only row, DR1 still points to it and Cramount is 0,
                ' so its DUE column shows the full gross.
                DR1(4) = Format(Billbal - Cramount, "########0.00")
            End If
            Dim ObjForm As New pmsFrmFormInformations
            ObjForm.Text = "Payment Details For Invoice No: " & P_Invno
            ObjForm.DG.DataSource = DG
            ' The column indexes follow the six columns added to DG, in the same order.
            ObjForm.DG.Columns(0).Width = 100
            ObjForm.DG.Columns(1).Width = 80
            ObjForm.DG.Columns(2).Width = 90
            ObjForm.DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ObjForm.DG.Columns(3).Width = 90
            ObjForm.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ObjForm.DG.Columns(4).Width = 90
            ObjForm.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ObjForm.DG.Columns(5).Width = 110
            ' The dialog is modal, so the cleanup and the return wait until the user closes it.
            ObjForm.ShowDialog()
        End If
        DR1 = Nothing
        DG.Dispose()
        DAG.Dispose()
        DT.Dispose()
        ' The function returns 0 when nothing matched, and in that case no dialog was shown.
        Sk_GetBillPaymentDetail = d
    End Function

End Module
