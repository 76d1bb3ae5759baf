Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms

' Small shared helpers: the recent-menu list, the sale-template file, the information grids of the
' invoice screens and the helper-process wait. pmsPartyProductInformation and clsPMSCloud are the
' program's own classes of the same names.
Namespace Global.pmsCommonNet4

    Public Class xmlUtility

        ''' <summary>
        ''' Records the menu command in the recent-menu list (folder\RecentMenu.rmw) and shows the
        ''' list, newest first, in the control panel's recent grid: caption, then handler.
        ''' </summary>
        Public Sub asWriteMostRecentFiles(ByVal menuName As String, ByVal methodName As String, ByVal folder As String,
                                          ByVal grid As Object, ByVal mainForm As String, Optional ByVal menuType As Integer = 1)
            Global.PmsRmAppNet4.Main.jkWriteRmwFiles(menuName, methodName, folder, mainForm, menuType)
            If grid Is Nothing Then Exit Sub
            Dim rows As New List(Of Object())
            For Each e As String() In Global.PmsRmAppNet4.Main.ReadRecentMenus(folder)
                rows.Add(New Object() {e(0), e(1)})
            Next
            InfoGrid.FillInfoGrid(grid, New String() {"Recent Menu", "Handler"}, rows)
        End Sub

        ''' <summary>
        ''' Reads the sale template file the template helper wrote and returns its values in
        ''' document order joined by "|PMS|": the kind (INV, TEMPLATE or ITEMS) first, then its
        ''' fields. An unreadable or empty file gives "".
        ''' </summary>
        Public Function asReadXMLFileForSaleTemplate(ByVal fileName As String) As String
            Try
                Dim doc As XDocument = XDocument.Load(fileName)
                Dim values As New List(Of String)
                For Each el As XElement In doc.Descendants()
                    If Not el.HasElements Then values.Add(el.Value.Trim())
                Next
                Return String.Join("|PMS|", values)
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' A fresh six-digit request code for the registration number, to quote to support.
        ''' </summary>
        Public Function asReturnOTP(ByVal registrationNo As String) As String
            Return New Random().Next(100000, 1000000).ToString()
        End Function

        ''' <summary>
        ''' The answer to a request code is issued only by the maker's support server, which is not
        ''' here, so there is no local answer and no code typed in matches.
        ''' </summary>
        Public Function asDecryptOTP(ByVal registrationNo As String, ByVal requestCode As String) As String
            Return String.Empty
        End Function

    End Class

    ''' <summary>
    ''' The small information grids of the invoice screens (FLX1 panels).
    ''' </summary>
    Public Class clsSmallUtilities

        ''' <summary>
        ''' The last saved invoice of the kind (SALE or TOUT): number, date, party and, when
        ''' showGross, its gross.
        ''' </summary>
        Public Sub asShowLastFinishedInvoiceAndGross(ByVal conStr As String, ByVal grid As Object, ByVal kind As String,
                                                     ByVal operatorName As String, Optional ByVal showGross As Boolean = True)
            Dim table As String = If(String.Equals(kind, "TOUT", StringComparison.OrdinalIgnoreCase), "transferout", "sale")
            Dim dt As DataTable = Query(conStr, "select top 1 t.invno, t.invdate, p.pname, t.gross from " & table &
                                        " as t left join party as p on t.pcode = p.pcode order by t.invdate desc, t.invtime desc")
            Dim rows As New List(Of Object())
            For Each r As DataRow In dt.Rows
                If showGross Then
                    rows.Add(New Object() {r(0), DateText(r(1)), r(2), Money(r(3))})
                Else
                    rows.Add(New Object() {r(0), DateText(r(1)), r(2)})
                End If
            Next
            InfoGrid.FillInfoGrid(grid, If(showGross, New String() {"Last Inv.", "Date", "Party", "Gross"}, New String() {"Last Inv.", "Date", "Party"}), rows)
        End Sub

        ''' <summary>
        ''' The party's credit limit and days and its outstanding sale dues (gross less paid).
        ''' </summary>
        Public Sub asShowPartyCreditLimit(ByVal conStr As String, ByVal grid As Object, ByVal partyCode As Long, ByVal kind As String)
            Dim party As DataTable = Query(conStr, "select creditlimit, creditdays from party where pcode = ?", partyCode)
            Dim dues As DataTable = Query(conStr, "select sum(gross - paid) from sale where pcode = ?", partyCode)
            Dim rows As New List(Of Object())
            If party.Rows.Count > 0 Then
                Dim limit As Double = Val(Convert.ToString(party.Rows(0)(0)))
                Dim due As Double = If(dues.Rows.Count > 0, Val(Convert.ToString(dues.Rows(0)(0))), 0)
                rows.Add(New Object() {Money(limit), Convert.ToString(party.Rows(0)(1)), Money(due), Money(limit - due)})
            End If
            InfoGrid.FillInfoGrid(grid, New String() {"Credit Limit", "Days", "Dues", "Available"}, rows)
        End Sub

        ''' <summary>
        ''' Packing slips / challans not yet turned into an invoice, up to the invoice date, for the
        ''' party (all parties when partyCode is 0).
        ''' </summary>
        Public Sub asShowPendingOrderAndChallan(ByVal partyCode As Long, ByVal upToDate As String, ByVal conStr As String,
                                                ByVal grid As Object, ByVal kind As String)
            Dim sql As String = "select pk.invno, pk.invdate, p.pname from pack as pk left join party as p on pk.pcode = p.pcode where len(pk.con_inv & '') = 0"
            Dim args As New List(Of Object)
            If partyCode <> 0 Then sql &= " and pk.pcode = ?" : args.Add(partyCode)
            If IsDate(upToDate) Then sql &= " and pk.invdate <= ?" : args.Add(CDate(upToDate))
            Dim dt As DataTable = Query(conStr, sql & " order by pk.invdate", args.ToArray())
            Dim rows As New List(Of Object())
            For Each r As DataRow In dt.Rows
                rows.Add(New Object() {r(0), DateText(r(1)), r(2)})
            Next
            InfoGrid.FillInfoGrid(grid, New String() {"Pending Challan", "Date", "Party"}, rows)
        End Sub

        ''' <summary>
        ''' The party's quotations not yet converted to an invoice.
        ''' </summary>
        Public Sub asShowPendingQuotationInfo(ByVal conStr As String, ByVal partyCode As Long, ByVal grid As Object)
            Dim dt As DataTable = Query(conStr, "select invno, invdate, gross from quotation where pcode = ? and len(convertedinvno & '') = 0 order by invdate", partyCode)
            Dim rows As New List(Of Object())
            For Each r As DataRow In dt.Rows
                rows.Add(New Object() {r(0), DateText(r(1)), Money(r(2))})
            Next
            InfoGrid.FillInfoGrid(grid, New String() {"Quotation", "Date", "Gross"}, rows)
        End Sub

        ''' <summary>
        ''' The party's credit notes; with a product, only that product's credit-note lines.
        ''' </summary>
        Public Sub asShowPartyProductCreditInfo(ByVal conStr As String, ByVal grid As Object, ByVal partyCode As Long,
                                                ByVal productCode As Object, ByVal productName As String)
            If Val(Convert.ToString(productCode)) <> 0 Then
                ProdReturnInfo(partyCode, productCode, grid, conStr)
                Exit Sub
            End If
            Dim dt As DataTable = Query(conStr, "select creditno, creditdate, gross, paid from credit where pcode = ? order by creditdate desc", partyCode)
            Dim rows As New List(Of Object())
            For Each r As DataRow In dt.Rows
                rows.Add(New Object() {r(0), DateText(r(1)), Money(r(2)), Money(r(3))})
            Next
            InfoGrid.FillInfoGrid(grid, New String() {"Credit Note", "Date", "Gross", "Adjusted"}, rows)
        End Sub

        ''' <summary>
        ''' The product's returns from the party (credit-note lines), newest first.
        ''' </summary>
        Public Sub ProdReturnInfo(ByVal partyCode As Long, ByVal productCode As Object, ByVal grid As Object, ByVal conStr As String)
            Dim dt As DataTable = Query(conStr, "select c.creditno, c.creditdate, d.batchno, d.quantity, d.quantityfree, d.amount from credit as c inner join creditdetail as d on c.creditno = d.creditno where c.pcode = ? and d.pno1 = ? order by c.creditdate desc",
                                        partyCode, CLng(Val(Convert.ToString(productCode))))
            Dim rows As New List(Of Object())
            For Each r As DataRow In dt.Rows
                rows.Add(New Object() {r(0), DateText(r(1)), r(2), r(3), r(4), Money(r(5))})
            Next
            InfoGrid.FillInfoGrid(grid, New String() {"Credit Note", "Date", "Batch", "Qty", "Free", "Amount"}, rows)
        End Sub

        Private Shared Function Query(ByVal conStr As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using cn As New OleDbConnection(conStr)
                Using cmd As New OleDbCommand(sql, cn)
                    For Each a As Object In args
                        cmd.Parameters.AddWithValue("?", a)
                    Next
                    Using da As New OleDbDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function

        Private Shared Function DateText(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsDate(v) Then Return ""
            Return Format(CDate(v), "dd/MM/yyyy")
        End Function

        Private Shared Function Money(ByVal v As Object) As String
            Return Format(Val(Convert.ToString(v)), "0.00")
        End Function

    End Class

    ''' <summary>
    ''' Fills a flex grid (Rows, Cols, TextMatrix) or a DataGridView with a header row and rows.
    ''' </summary>
    Friend Module InfoGrid
        Friend Sub FillInfoGrid(ByVal grid As Object, ByVal headers As String(), ByVal rows As List(Of Object()))
            If grid Is Nothing Then Exit Sub
            If TypeOf grid Is DataGridView Then
                Dim dg As DataGridView = DirectCast(grid, DataGridView)
                dg.Rows.Clear() : dg.Columns.Clear()
                For Each h As String In headers
                    dg.Columns.Add(h, h)
                Next
                For Each r As Object() In rows
                    dg.Rows.Add(r)
                Next
                Exit Sub
            End If
            grid.Cols = headers.Length
            grid.Rows = rows.Count + 1
            For c As Integer = 0 To headers.Length - 1
                grid.TextMatrix(0, c) = headers(c)
            Next
            For r As Integer = 0 To rows.Count - 1
                For c As Integer = 0 To headers.Length - 1
                    grid.TextMatrix(r + 1, c) = If(c < rows(r).Length, Convert.ToString(rows(r)(c)), "")
                Next
            Next
        End Sub
    End Module

    ''' <summary>
    ''' The party and product information panels (top invoices, most frequent products, similar
    ''' products by composition, unadjusted credits): the program's own pmsPartyProductInformation.
    ''' </summary>
    Public Class pmsPartyProductInformation
        Inherits Global.ELDETRO.pmsPartyProductInformation
    End Class

    Public Class pmsProcessClass
        ''' <summary>True while the process with this id has not exited.</summary>
        Public Function CheckIfProcessIsRunning(ByVal processId As Integer) As Boolean
            If processId <= 0 Then Return False
            Try
                Using p As Process = Process.GetProcessById(processId)
                    Return Not p.HasExited
                End Using
            Catch ex As ArgumentException
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' The cloud backup download and unpacking, done by the program's own clsPMSCloud.
    ''' </summary>
    Public Class clsPMSCloud
        Inherits Global.ELDETRO.clsPMSCloud

        ''' <summary>Downloads the registration's backup file into the folder: "OK" or "FAIL".</summary>
        Public Function asDownLoadFiles(ByVal fileName As String, ByVal folder As String, ByVal registrationNo As String, ByVal progressControl As Object) As String
            Return DownLoadFilesjk(fileName, folder, registrationNo, progressControl)
        End Function

        ''' <summary>Unpacks the zip into the folder; True when a file was extracted.</summary>
        Public Function asExtractFile(ByVal zipFile As String, ByVal folder As String) As Boolean
            Return ExtractFilejk(zipFile, folder)
        End Function

    End Class

End Namespace
