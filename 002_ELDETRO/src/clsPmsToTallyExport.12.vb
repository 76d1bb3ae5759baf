' Builds e-invoice tables for one bill and shows them in a DataGridView. Each public entry point
' first reads the company table to get the financial-year bounds. It then creates an empty
' DataTable named SaleTable, lets a column builder define its schema and hands it to a report
' routine that fills the rows through the shared connection pmsCon. The invoice-level and
' item-level entry points follow the same steps. They differ only in which builder and report
' routine they call and in the invoice type they forward. After binding, an optional fixed layout
' styles the first thirteen columns and three rows, and the connection is closed.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports Microsoft.Office.Interop.Word
Imports Newtonsoft.Json
Imports System.Threading.Thread


Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Fills dg with invoice-level rows for bill_no. src decides the seventh argument of the report
    ''' call: 0 sends True, and any other value sends False. The Boolean flags from ExNilAll to
    ''' mrflag, plus prjnm and InvType, go to the report unchanged. mrflag is also read here to
    ''' switch on the positional grid layout after binding.
    ''' </summary>
    Public Sub MRV_EINVOICING_MAIN(ByVal dg As DataGridView, ByVal prjname As String, ByVal bill_no As String, ByVal dtMn As DataTable, Optional src As Integer = 0, Optional ByVal ExNilAll As Boolean = False, Optional ByVal ExNilHsn As Boolean = False, Optional ByVal ExAll As Boolean = False, Optional ByVal ExHsn As Boolean = False, Optional ByVal NilAll As Boolean = False, Optional ByVal NilHsn As Boolean = False, Optional ByVal NonGstAll As Boolean = False, Optional ByVal NonGstHsn As Boolean = False, Optional ByVal NonOpt As Boolean = False, Optional ByVal mrflag As Boolean = False, Optional ByVal prjnm As String = "PMS", Optional ByVal InvType As String = "")
        '********* SALE STARTS *******************
        On Error Resume Next
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim adpN As OleDbDataAdapter
        Dim rdr As OleDbDataReader
        Dim dttAcc As New DataTable
        Dim dttAcc1 As New DataTable
        Dim dttAcc2 As New DataTable

        dttAcc = New DataTable
        dttAcc1 = New DataTable
        dttAcc2 = New DataTable

        Dim dtr As DataRow


        ' Declared As Object, so the Rows(0)("yearfrom") lookups below are resolved by late
        ' binding at run time. The New DataTable and its clears are superseded by the table
        ' pmsFillTable returns.
        Dim dtCompany As Object
        dtCompany = New DataTable
        dtCompany.Rows.Clear()
        dtCompany.Columns.Clear()
        ' Only the first company row is read; its yearfrom and yearto are passed as the period
        ' bounds for the report.
        dtCompany = pmsFillTable("Select * from company", pmsCon)

        ' dt is replaced by a fresh instance after the clears, so only the new table named
        ' SaleTable reaches the column builder and the report routine.
        Dim dt As New DataTable
        dt.Clear()
        dt.Columns.Clear()
        dt = New DataTable
        dt.TableName = "SaleTable"
        ' Columns must be defined before dt goes to the report routine, which receives the table
        ' already shaped and works on the same instance that is later bound to dg.
        MRV_EINVOICINGCOLUMN1(dt)
        ' Both calls are identical except for the seventh argument. With src = 0 it is True; with
        ' src = 1 or src = -1 it is False.
        If src = 0 Then
            MRV_EINVOICINGREPORT(dt, dtCompany.Rows(0)("yearfrom"), dtCompany.Rows(0)("yearto"), pmsCon, bill_no, dtMn, True, ExNilAll, ExNilHsn, ExAll, ExHsn, NilAll, NilHsn, NonGstAll, NonGstHsn, NonOpt, mrflag, prjnm, InvType)
        Else
            MRV_EINVOICINGREPORT(dt, dtCompany.Rows(0)("yearfrom"), dtCompany.Rows(0)("yearto"), pmsCon, bill_no, dtMn, False, ExNilAll, ExNilHsn, ExAll, ExHsn, NilAll, NilHsn, NonGstAll, NonGstHsn, NonOpt, mrflag, prjnm, InvType)
        End If

        ' A DataGridView rejects Rows.Clear while it is bound, so DataSource is set to Nothing
        ' first. Clearing the columns as well lets rebinding to dt regenerate them from dt's
        ' schema.
        dg.DataSource = Nothing
        dg.Rows.Clear()
        dg.Columns.Clear()
        dg.DataSource = dt
        ' The layout addresses columns 0 to 12 and rows 0 to 2 by position. Under On Error Resume
        ' Next, a grid with fewer rows or columns skips only the out-of-range statements, and the
        ' rest still apply.
        If mrflag Then
            ' Captions of columns 1 to 12 are blanked. Column 0 keeps the name given by the column
            ' builder, Supply Type code *, so it is the only header text left visible.
            dg.Columns(1).HeaderText = ""
            dg.Columns(2).HeaderText = ""
            dg.Columns(3).HeaderText = ""
            dg.Columns(4).HeaderText = ""
            dg.Columns(5).HeaderText = ""
            dg.Columns(6).HeaderText = ""
            dg.Columns(7).HeaderText = ""
            dg.Columns(8).HeaderText = ""
            dg.Columns(9).HeaderText = ""
            dg.Columns(10).HeaderText = ""
            dg.Columns(11).HeaderText = ""
            dg.Columns(12).HeaderText = ""

            ' Widths are in pixels. The thirteen values add up to 1350
            ' (120+170+105+75+130+120+100+70+70+130+50+125+85).
            dg.Columns(0).Width = 120
            dg.Columns(1).Width = 170
            dg.Columns(2).Width = 105
            dg.Columns(3).Width = 75
            dg.Columns(4).Width = 130
            dg.Columns(5).Width = 120
            dg.Columns(6).Width = 100
            dg.Columns(7).Width = 70
            dg.Columns(8).Width = 70
            dg.Columns(9).Width = 130
            dg.Columns(10).Width = 50
            dg.Columns(11).Width = 125
            dg.Columns(12).Width = 85


            ' Column defaults right-align columns 4, 10, 11 and 12 and centre columns 6 and 7. The
            ' per-cell styles set below override these defaults for the cells they touch in rows 0
            ' to 2.
            dg.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Every header cell from 0 to 12 is centred, including column 0, which carries the
            ' only visible caption.
            dg.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Rows 0 and 2 are centred in all thirteen cells. For those two rows this overrides
            ' the right alignment that columns 4, 10, 11 and 12 would otherwise give.
            dg.Rows(0).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(6).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(7).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(8).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(9).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(10).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(11).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(12).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Row 1 centres only cells 0 and 2. Its other cells keep the column defaults, so cell
            ' 4 stays right-aligned, cell 6 stays centred and cell 1 uses the grid's default
            ' alignment.
            dg.Rows(1).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(1).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dg.Rows(2).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(6).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(7).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(8).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(9).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(10).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(11).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(12).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Cell 7 of row 2 sits in a column only 70 pixels wide. Wrapping plus a 30-pixel row
            ' height gives a longer value room for a second line.
            dg.Rows(2).Cells(7).Style.WrapMode = DataGridViewTriState.True
            dg.Rows(2).Height = 30
        End If


        ' pmsCon was also handed to the report routine, and it is left closed when this method
        ' returns.
        pmsCon.Close()
        prjname = Nothing
    End Sub
    ''' <summary>
    ''' Follows the same steps as MRV_EINVOICING_MAIN, but the item-level column builder and report
    ''' routine shape and fill dt. The invoice type is handled differently. With src = 0 the literal
    ''' Sale is sent whatever InvType holds, so an InvType of any other text still yields Sale. With
    ''' any other src, InvType is passed through, and its default here is Sale rather than an empty
    ''' string.
    ''' </summary>
    Public Sub MRV_EINVOICINGITEMS_MAIN(ByVal dg As DataGridView, ByVal prjname As String, ByVal bill_no As String, ByVal dtMn As DataTable, Optional src As Integer = 0, Optional ByVal ExNilAll As Boolean = False, Optional ByVal ExNilHsn As Boolean = False, Optional ByVal ExAll As Boolean = False, Optional ByVal ExHsn As Boolean = False, Optional ByVal NilAll As Boolean = False, Optional ByVal NilHsn As Boolean = False, Optional ByVal NonGstAll As Boolean = False, Optional ByVal NonGstHsn As Boolean = False, Optional ByVal NonOpt As Boolean = False, Optional ByVal mrflag As Boolean = False, Optional ByVal prjnm As String = "PMS", Optional ByVal InvType As String = "Sale")
        '********* SALE STARTS *******************
        On Error Resume Next
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim adpN As OleDbDataAdapter
        Dim rdr As OleDbDataReader
        Dim dttAcc As New DataTable
        Dim dttAcc1 As New DataTable
        Dim dttAcc2 As New DataTable
        ' Typed As DataTable here, so the Rows(0) lookups bind early, unlike the Object
        ' declaration in the invoice variant.
        Dim dtCompany As New DataTable

        dttAcc = New DataTable
        dttAcc1 = New DataTable
        dttAcc2 = New DataTable
        dtCompany = New DataTable

        Dim dtr As DataRow


        dtCompany.Rows.Clear()
        dtCompany.Columns.Clear()
        dtCompany = pmsFillTable("Select * from company", pmsCon)

        Dim dt As New DataTable
        dt.Clear()
        dt.Columns.Clear()
        dt = New DataTable
        dt.TableName = "SaleTable"
        MRV_EINVOICINGITEMSCOLUMN1(dt)
        ' Apart from the seventh argument (True for src = 0, False otherwise), the two calls
        ' differ only in the last argument, which is fixed to Sale in the first branch.
        If src = 0 Then
            MRV_EINVOICINGITEMSREPORT(dt, dtCompany.Rows(0)("yearfrom"), dtCompany.Rows(0)("yearto"), pmsCon, bill_no, dtMn, True, ExNilAll, ExNilHsn, ExAll, ExHsn, NilAll, NilHsn, NonGstAll, NonGstHsn, NonOpt, mrflag, prjnm, "Sale")
        Else
            MRV_EINVOICINGITEMSREPORT(dt, dtCompany.Rows(0)("yearfrom"), dtCompany.Rows(0)("yearto"), pmsCon, bill_no, dtMn, False, ExNilAll, ExNilHsn, ExAll, ExHsn, NilAll, NilHsn, NonGstAll, NonGstHsn, NonOpt, mrflag, prjnm, InvType)
        End If

        ' The grid is unbound before Rows.Clear for the same reason as in the invoice variant.
        ' Rebinding then builds the columns from the item schema.
        dg.DataSource = Nothing
        dg.Rows.Clear()
        dg.Columns.Clear()
        dg.DataSource = dt
        ' The same widths and alignments are applied by position, whichever item columns sit at
        ' indexes 0 to 12. A schema with fewer than thirteen columns makes only the out-of-range
        ' statements fail silently.
        If mrflag Then
            dg.Columns(1).HeaderText = ""
            dg.Columns(2).HeaderText = ""
            dg.Columns(3).HeaderText = ""
            dg.Columns(4).HeaderText = ""
            dg.Columns(5).HeaderText = ""
            dg.Columns(6).HeaderText = ""
            dg.Columns(7).HeaderText = ""
            dg.Columns(8).HeaderText = ""
            dg.Columns(9).HeaderText = ""
            dg.Columns(10).HeaderText = ""
            dg.Columns(11).HeaderText = ""
            dg.Columns(12).HeaderText = ""

            dg.Columns(0).Width = 120
            dg.Columns(1).Width = 170
            dg.Columns(2).Width = 105
            dg.Columns(3).Width = 75
            dg.Columns(4).Width = 130
            dg.Columns(5).Width = 120
            dg.Columns(6).Width = 100
            dg.Columns(7).Width = 70
            dg.Columns(8).Width = 70
            dg.Columns(9).Width = 130
            dg.Columns(10).Width = 50
            dg.Columns(11).Width = 125
            dg.Columns(12).Width = 85


            dg.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dg.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dg.Rows(0).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(6).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(7).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(8).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(9).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(10).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(11).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(0).Cells(12).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dg.Rows(1).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(1).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dg.Rows(2).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(6).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(7).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(8).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(9).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(10).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(11).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Rows(2).Cells(12).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' As in the invoice layout, the row 2 cell under the 70-pixel column 7 wraps, and the
            ' row is heightened to 30 pixels to fit it.
            dg.Rows(2).Cells(7).Style.WrapMode = DataGridViewTriState.True
            dg.Rows(2).Height = 30
        End If


        ' The shared connection is closed after the item grid is filled, so it is not left open
        ' for the next caller.
        pmsCon.Close()
        prjname = Nothing
    End Sub
    ''' <summary>
    ''' Adds the invoice-level schema to dtAdv in place. There are 57 columns, each typed Object, so
    ''' a cell can hold text, a number, a date or DBNull without conversion. Column order is display
    ''' order once bound. Indexes 0 to 12, which the mrflag layout styles, run from Supply Type code
    ''' * (index 0) to Buyer Addr2 (index 12).
    ''' </summary>
    Private Sub MRV_EINVOICINGCOLUMN1(ByVal dtAdv As DataTable)
        ' Adding a name the table already has raises an error, and that line is skipped. For
        ' example, calling this twice on the same table leaves the original 57 columns with
        ' nothing duplicated.
        On Error Resume Next
        dtAdv.Columns.Add(New DataColumn("Supply Type code *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Reverse Charge", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("e-Comm GSTIN", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Igst On Intra", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Document Type *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Document Number *", GetType(Object)))
        ' The name states DD/MM/YYYY, but an Object column does not enforce a format. What appears
        ' depends on the value the report routine stores.
        dtAdv.Columns.Add(New DataColumn("Document Date (DD/MM/YYYY) *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer GSTIN *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Legal Name *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Trade Name", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer POS *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Addr1 *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Addr2", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Location *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Pin Code", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer State *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Phone Number", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Buyer Email Id", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch Name", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch Addr1", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch Addr2", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch Location", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch Pin Code", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Dispatch State", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping GSTIN", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Legal Name", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Trade Name", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Addr1", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Addr2", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Location", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Pin Code", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping State", GetType(Object)))
        ' The amount columns from Total Taxable value * to Total Invoice value * are also
        ' Object-typed. The table itself performs no sums, rounding or numeric checks on them.
        dtAdv.Columns.Add(New DataColumn("Total Taxable value *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Sgst Amt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Cgst Amt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Igst Amt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Cess Amt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("State Cess Amt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Discount", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Other charges", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Round off", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Total Invoice value *", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Bill No", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Shipping Bill Dt", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Port", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Supplier Refund", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Foreign Currency", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Country Code", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Export Duty Amount", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Trans ID", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Trans Name", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Trans Mode", GetType(Object)))
        ' This name ends with a space. Any lookup by name, such as dt.Columns("Distance "), must
        ' include that space to find the column.
        dtAdv.Columns.Add(New DataColumn("Distance ", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Trans Doc No.", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Trans Doc Date", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Vehicle No.", GetType(Object)))
        dtAdv.Columns.Add(New DataColumn("Vehicle Type", GetType(Object)))

    End Sub

End Class
