' Lists a party's unsettled documents in a flex grid and returns their summed balance. The balance
' comes from purchases, transfers-in, debit notes, voucher lines and journal lines. One UNION
' query over those tables, keyed on the party code, feeds the grid one row per document. Voucher
' rows are rechecked against the adjustment table before display. Rows whose balance rounds to
' zero are dropped, and a total row is added when more than one remains.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

Partial Module SK_ModExtraReport_2
    ''' <summary>
    ''' Every stored item is shown and counted only if its balance differs from zero by more than
    ''' 0.004.
    ''' </summary>
    Public Function Sk_OutstandingDetail_250310(ByRef P_PCODE As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        ' Errors are swallowed, so a failing query or field read leaves the grid and total as far
        ' as they got.
        On Error Resume Next
        Dim I As Integer, J As Integer, TOT As Integer, S_Total As Double = 0, K As Integer
        Dim Sql As String = String.Empty
        Dim Sq1 As String = String.Empty
        Dim Sq2 As String = String.Empty
        Dim Sq3 As String = String.Empty
        Dim Sq4 As String = String.Empty
        Dim Sq5 As String = String.Empty
        Dim Query As String = String.Empty
        Dim Dues As Double, Sno As String = String.Empty
        Dim Gross As Double, AppliedAmount As Double
        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        ' Val turns the party code into a number, so non-numeric input becomes 0. Lsno carries the
        ' number's length for sorting.
        Query = "Select 'PUR-'+ Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Gross As Gross,(Purchase.Gross-Purchase.Paid) As Dues,Purchase.Remarks As Remarks,Len(Purchase.Sno) As Lsno From Purchase Where Purchase.Pcode = (" & Val(P_PCODE) & ") And Purchase.Gross > Purchase.Paid"
        Sq1 = "Select 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Gross As Gross,(Transferin.Gross-Transferin.Paid) As Dues,Transferin.Remarks As Remarks,Len(Transferin.Sno) As Lsno From Transferin Where Transferin.Pcode = (" & Val(P_PCODE) & ") And Transferin.Gross > Transferin.Paid"
        ' Debit and journal-debit balances come out negative, while purchase, transfer-in and
        ' journal-credit balances are positive.
        Sq2 = "Select 'DBT-' + Debit.Creditno As Sno,Debit.Creditdate As Sdate,Debit.Gross As Gross,(0-Debit.Gross-Debit.Paid) As Dues,Debit.Remarks As Remarks,Len(Debit.Creditno) As Lsno From Debit Where Debit.Pcode = (" & Val(P_PCODE) & ") And Debit.Gross > Debit.Paid"
        Sq3 = "Select 'VHR-' + Voucherdetail.mno As Sno,Voucherdetail.mdate As Sdate,Voucherdetail.dramount As Gross,(Voucherdetail.Paid-Voucherdetail.dramount) As Dues,Voucher.Narration As Remarks,Len(Voucherdetail.mno) As Lsno From Voucher INNER JOIN Voucherdetail On VOucher.mno = Voucherdetail.mno Where Voucherdetail.Pcode = (" & Val(P_PCODE) & ") And Voucherdetail.dramount > Voucherdetail.Paid And Voucherdetail.dramount > (0)"
        Sq4 = "Select 'JRL-' + Journaldetail.mno As Sno,Journaldetail.mdate As Sdate,Journaldetail.dramount As Gross,(0-Journaldetail.dramount-Journaldetail.Paid) As Dues,Journal.Narration As Remarks,Len(Journaldetail.mno) As Lsno From Journal INNER JOIN Journaldetail On Journal.mno = Journaldetail.mno Where Journaldetail.Pcode = (" & Val(P_PCODE) & ") And Journaldetail.dramount > Journaldetail.Paid And Journaldetail.dramount > (0)"
        Sq5 = "Select 'JRL-' + Journaldetail.mno As Sno,Journaldetail.mdate As Sdate,Journaldetail.cramount As Gross,(Journaldetail.cramount-Journaldetail.Paid) As Dues,Journal.Narration As Remarks,Len(Journaldetail.mno) As Lsno From Journal INNER JOIN Journaldetail On Journal.mno = Journaldetail.mno Where Journaldetail.Pcode = (" & Val(P_PCODE) & ") And Journaldetail.cramount > Journaldetail.Paid And Journaldetail.cramount > (0)"
        ' Sorting by Lsno before Sno puts "9" ahead of "10" on the same date. UNION also merges
        ' identical rows.
        Sql = Query & " UNION " & Sq1 & " UNION " & Sq2 & " UNION " & Sq3 & " UNION " & Sq4 & " UNION " & Sq5 & " Order By Sdate,Lsno,Sno"

        ' Resetting to one row clears any earlier report and leaves only the header row.
        P_Tgt.Rows = 1
        P_Tgt.Cols = 5


        P_Tgt.set_TextMatrix(0, 0, "NO")
        P_Tgt.set_ColWidth(0, 1500)
        ' Alignment 1 is left-centred; the amount columns use 7, right-centred.
        P_Tgt.set_ColAlignment(0, 1)
        P_Tgt.set_ColAlignmentFixed(0, 1)

        P_Tgt.set_TextMatrix(0, 1, "DATE")
        P_Tgt.set_ColWidth(1, 1200)
        P_Tgt.set_ColAlignment(1, 1)
        P_Tgt.set_ColAlignmentFixed(1, 1)

        P_Tgt.set_TextMatrix(0, 2, "GROSS")
        P_Tgt.set_ColWidth(2, 1500)
        P_Tgt.set_ColAlignment(2, 7)
        P_Tgt.set_ColAlignmentFixed(2, 1)

        P_Tgt.set_TextMatrix(0, 3, "DUES")
        P_Tgt.set_ColWidth(3, 1500)
        P_Tgt.set_ColAlignment(3, 7)
        P_Tgt.set_ColAlignmentFixed(3, 1)

        P_Tgt.set_TextMatrix(0, 4, "NARRATION")
        P_Tgt.set_ColWidth(4, 3000)
        P_Tgt.set_ColAlignment(4, 1)
        P_Tgt.set_ColAlignmentFixed(4, 1)

        ' A static cursor (3) is needed so RecordCount is filled before the loop.
        Rs1.Open(Sql, G_Con, 3, -1)
        K = Rs1.RecordCount
        If K > 0 Then
            Do While Not Rs1.EOF
                Dues = Val(Rs1.Fields("Dues").Value)
                ' Voucher balances from the query are replaced by one that also counts amounts
                ' applied through the adjustment table.
                If UCase(Left(Rs1.Fields("Sno").Value.ToString, 4)) = "VHR-" Then
                    Sno = Mid(Rs1.Fields("Sno").Value.ToString, 5)
                    ' Applied amount sums type 7 and 9 adjustments made to this voucher plus type
                    ' 4 adjustments made from it. Quotes are doubled for the SQL literal.
                    Rs2.Open("Select Sum(Amount) As AppliedAmount From Adjustvalue Where (Tono = '" & Replace(Sno, "'", "''") & "' And Type In (7,9)) Or (Fromno = '" & Replace(Sno, "'", "''") & "' And Type = 4)", G_Con, 3, -1)
                    AppliedAmount = 0
                    If Not Rs2.EOF And Not IsDBNull(Rs2.Fields("AppliedAmount").Value) Then
                        AppliedAmount = Val(Rs2.Fields("AppliedAmount").Value)
                    End If
                    Rs2.Close()
                    ' Gross plus Dues is the voucher line's Paid, so this takes the larger of Paid
                    ' and the applied sum.
                    Gross = Val(Rs1.Fields("Gross").Value) + Dues
                    If AppliedAmount > Gross Then
                        Gross = AppliedAmount
                    End If
                    ' Example: debit 1000, paid 200, applied 500 gives 500 - 1000 = -500
                    ' outstanding.
                    Dues = Gross - Val(Rs1.Fields("Gross").Value)
                End If
                ' 0.004 drops balances that would print as 0.00.
                If Math.Abs(Dues) > 0.004 Then
                    I = P_Tgt.Rows
                    P_Tgt.Rows = I + 1
                    P_Tgt.set_TextMatrix(I, 0, Rs1.Fields("Sno").Value)
                    P_Tgt.set_TextMatrix(I, 1, VB6.Format(Rs1.Fields("Sdate").Value, "dd/mm/yy"))
                    P_Tgt.set_TextMatrix(I, 2, VB6.Format(Rs1.Fields("Gross").Value, "########0.00"))
                    P_Tgt.set_TextMatrix(I, 3, VB6.Format(Dues, "########0.00"))
                    ' Summing the formatted cell text keeps the total equal to the sum of the
                    ' two-decimal figures shown.
                    S_Total = Val(S_Total) + Val(P_Tgt.get_TextMatrix(I, 3))
                    P_Tgt.set_TextMatrix(I, 4, Rs1.Fields("Remarks").Value)
                    TOT = TOT + 1
                End If
                Rs1.MoveNext()
            Loop
            ' A single row needs no total row. Its balance is still returned.
            If TOT > 1 Then
                I = P_Tgt.Rows
                P_Tgt.Rows = I + 1
                P_Tgt.set_TextMatrix(I, 0, "TOTAL")
                P_Tgt.set_TextMatrix(I, 3, VB6.Format(Val(S_Total), "########0.00"))
            End If
            ' The header row becomes fixed only once data rows follow it.
            If P_Tgt.Rows > 1 Then
                P_Tgt.FixedRows = 1
            End If
        Else
            ' With no records, the header cells are painted in the fixed-row colours by hand
            ' instead.
            For J = 0 To P_Tgt.Cols - 1
                P_Tgt.Row = 0
                P_Tgt.Col = J
                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
            Next
        End If
        Rs1.Close()
        ' The total is returned formatted, giving "0.00" when nothing was listed.
        Return VB6.Format(Val(S_Total), "########0.00")
    End Function

End Module
