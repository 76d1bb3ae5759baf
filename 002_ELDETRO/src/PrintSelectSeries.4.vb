' Lists e-invoiced sales, credit notes or debit notes for a date range in DataGridView1 and shows
' the row count in lblTotRec. Each routine builds one SQL string with #-delimited date literals,
' fills a DataTable through pmsFillDataTable on ADOStrcnn, binds it to the grid, and then sets
' column widths, alignment and visibility by index. All three write to the same grid and label, so
' each call replaces whatever list was shown before. Only the sales list changes individual cells,
' marking the Delete cell by e-invoice state.
Option Strict Off
Option Explicit On
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    Private Sub fnShowEInvList(ByVal FromDate As Date, ByVal Todate As Date)
        Dim SqlSt, str As String
        Dim Dr3 As Object
        str = String.Empty
        ' Rows come from sale and from Einvoice, combined with UNION ALL, so duplicates are kept
        ' and both parts are sorted together by autoinc. The sale part hard-codes EInvDelete as 0,
        ' so its rows never get the Deleted label or the button. Dates are written month first, so
        ' the 5th of March becomes 03/05/yyyy. The party.bstno <> '' test in WHERE drops any sale
        ' with no matching party, even though the join is a LEFT JOIN.
        str = "SELECT sale.invno as [Inv No], sale.invdate as [Inv Date],party.pname as Party, format(sale.gross,'#########0.00') as Gross,Sale.noitem as [No Of Items], Sale.IRN,0 as EInvDelete,'' as [Delete],autoinc " & _
        " FROM sale LEFT JOIN party ON sale.pcode = party.pcode" & _
        " WHERE party.bstno <>'' and invdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#  " & Dr3 & " "
        str = str & " UNION ALL SELECT sale.invno as [Inv No], sale.invdate as [Inv Date],party.pname as Party, format(sale.gross,'#########0.00') as Gross,Sale.noitem as [No Of Items], Sale.IRN,IRNState as EInvDelete,'' as [Delete],autoinc " & _
        " FROM Einvoice as sale LEFT JOIN party ON sale.pcode = party.pcode" & _
        " WHERE party.bstno <>'' and invdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#  " & Dr3 & _
        "order by autoinc"
        Dim dt As New DataTable
        dt = pmsFillDataTable(str, ADOStrcnn)
        DataGridView1.DataSource = dt


        Dim buttoncolumn As New DataGridViewButtonColumn
        buttoncolumn.Name = "Delete"

        ' Cell changes are made after binding because they apply to the grid rows, not to the
        ' DataTable.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If IsDBNull(row.Cells("IRN").Value) = False Then
                ' State 2 becomes a grey read-only "Deleted" label. State 1 becomes a red button
                ' cell. Any other state keeps an empty text cell.
                If row.Cells("EInvDelete").Value = 2 Then
                    row.Cells("Delete").Value = "Deleted"
                    row.Cells("Delete").ReadOnly = True
                    row.Cells("Delete").Style.BackColor = Color.LightGray
                ElseIf row.Cells("EInvDelete").Value = 1 Then
                    row.Cells("Delete") = New DataGridViewButtonCell
                    row.Cells("Delete").Value = "Delete"
                    row.Cells("Delete").ReadOnly = True
                    row.Cells("Delete").Style.BackColor = Color.Red
                    row.Cells("Delete").Value = "Delete"
                End If
            Else
                ' A row with no IRN has never been e-invoiced, so its Delete cell is a plain
                ' read-only text cell.
                row.Cells("Delete") = New DataGridViewTextBoxCell
                row.Cells("Delete").ReadOnly = True
            End If
        Next
        DataGridView1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)
        DataGridView1.AutoResizeColumn(9)

        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The count covers the rows from both tables.
        lblTotRec.Text = "Total EInv Bill: " & dt.Rows.Count.ToString
        DataGridView1.Columns(0).Visible = True
        ' Hides autoinc, which is selected only so the rows can be sorted.
        DataGridView1.Columns(8).Visible = False
        DataGridView1.Columns(10).Visible = False
    End Sub
    Private Sub fnShowCreditNoteEInvList(ByVal FromDate As Date, ByVal Todate As Date)
        ' From here on, a failing statement is skipped and the routine carries on with the next
        ' one.
        On Error Resume Next
        Dim SqlSt, str As String
        Dim Dr3, Dr4 As Object
        Dim IsDate As Boolean, bBlank, bInvPrf As Boolean
        str = String.Empty
        ' The query returns five columns, numbered 0 to 4, with IRN at index 4. Column indexes
        ' used below assume this order.
        str = "SELECT credit.creditno as [Inv No], credit.creditdate as [Inv Date],party.pname as Party," & _
        " format( credit.gross,'########0.00') as Gross,credit.IRN" & _
        " FROM (credit LEFT JOIN party ON credit.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno" & _
        " WHERE " & Dr3 & "  party.bstno <>'' and creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#  " & _
        Dr4 & " ORDER BY autoinc"
        Dim dt As New DataTable
        dt = pmsFillDataTable(str, ADOStrcnn)
        DataGridView1.DataSource = dt
        DataGridView1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)

        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        lblTotRec.Text = "Total EInv Bill: " & dt.Rows.Count.ToString
        DataGridView1.Columns(0).Visible = True

    End Sub
    Private Sub fnShowDebitNoteEInvList(ByVal FromDate As Date, ByVal Todate As Date)
        On Error Resume Next
        Dim SqlSt, str As String
        Dim Dr3, Dr4 As Object
        Dim IsDate As Boolean, bBlank, bInvPrf As Boolean
        str = String.Empty
        str = "SELECT debit.creditno as [Inv No], debit.creditdate as [Inv Date],party.pname as Party," & _
        " format( debit.gross,'########0.00') as Gross,debit.IRN" & _
        " FROM ((Select * from debit WHERE  creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#) as debit LEFT JOIN party ON debit.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno" & _
        " WHERE " & Dr3 & "  party.bstno <>'' " & _
                Dr4 & " ORDER BY autoinc"
        Dim dt As New DataTable
        dt = pmsFillDataTable(str, ADOStrcnn)
        DataGridView1.DataSource = dt
        DataGridView1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)

        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        lblTotRec.Text = "Total EInv Bill: " & dt.Rows.Count.ToString
        DataGridView1.Columns(0).Visible = True
    End Sub
End Class
