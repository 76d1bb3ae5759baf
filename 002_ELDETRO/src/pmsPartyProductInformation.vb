' Loads side information for a selected party or product on background workers and leaves each
' result in a public field for the caller: the party's latest invoices go to dtTopInv, its most
' frequently bought products to dtMFP, and products sharing a composition to dtSimilarPrd, while
' unadjusted credits are drawn straight into a grid the caller supplies. Each public starter packs
' its inputs into a dictionary, the matching DoWork handler reads them back and sets e.Result, and
' the RunWorkerCompleted handler copies that result out on the caller's thread. Several paths open
' a local Access file named PmsArAi plus the code from dmGetDtabaseCode. Other routines refresh
' that file or the frequent-products XML from the WArea folder, or launch pmsLt.exe. Results exist
' only after a worker completes, so callers must read the public fields after completion and not
' straight after starting a worker.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Public Class pmsPartyProductInformation
    ''' <summary>
    ''' Worker for the latest-invoices query; it is recreated on every asShowTopInvoices call.
    ''' </summary>
    Private WithEvents bg As BackgroundWorker
    Private gObj1 As Object
    Private asPartyCode As Long
    Private asConnectionString As String = String.Empty

    ''Most Frequenty Bought Products
    Private gMostFrequent As New DataGridView
    Private asPartyCodeMostFrequent As Long
    Private asConnectionStringMostFrequent As String = String.Empty
    ''' <summary>
    ''' The most-frequent-products worker fields follow the same pattern: the starter creates the
    ''' worker, and WithEvents wires the handlers below to each new instance.
    ''' </summary>
    Private WithEvents bgMostFrequentProducts As BackgroundWorker
    Private WithEvents bgMostFrequentProductsXML As BackgroundWorker
    ''' <summary>
    ''' The two copy workers have DoWork handlers here but are neither created nor started in this
    ''' class.
    ''' </summary>
    Private WithEvents bgCopyXml As BackgroundWorker
    Private WithEvents bgCopyFolderF2 As BackgroundWorker

    ''Similar Products by composition
    Private OBJ2 As New DataGridView
    ''' <summary>
    ''' Product code and connection string slots for the composition lookup; the worker itself reads
    ''' its values from the argument dictionary.
    ''' </summary>
    Private asProductCode2 As Long
    Private asConnectionString2 As String = String.Empty
    Private WithEvents bg2 As BackgroundWorker


    ''Unadjusted Credits
    Private WithEvents bg4 As BackgroundWorker
    Private asPartyCode4 As Long
    ''' <summary>
    ''' Target grid for the unadjusted credits; it is late-bound, so its ROWS, set_TextMatrix and
    ''' similar members are resolved at run time.
    ''' </summary>
    Private gObj4 As Object
    ''' <summary>
    ''' Grid that the credits grid is placed below and whose width it copies.
    ''' </summary>
    Private gObjTop4 As Object
    Private asConnectionString4 As String = String.Empty
    ''' <summary>
    ''' Guard for bg4_RunWorkerCompleted: 0 allows one fill of the credits grid, 1 blocks further
    ''' fills until asShowUnadjustedCredits resets it.
    ''' </summary>
    Private CHK4 As Integer = 0

    ''New Table for Most frequent product
    Property dsMFP As New DataSet
    ''' <summary>
    ''' Relative name of the frequent-products XML file. The leading backslash lets it be appended
    ''' directly to WArea or Application.StartupPath, and it is trimmed before Path.Combine.
    ''' </summary>
    Public xmlMFP As String = String.Empty
    ''' <summary>
    ''' Result slots filled by the RunWorkerCompleted handlers; they stay empty until the matching
    ''' worker has finished.
    ''' </summary>
    Public dtTopInv As New DataTable
    Public dtMFP As New DataTable
    Public dtSimilarPrd As New DataTable
    Public chkTop As New CheckBox
    Public ChkMFP As New CheckBox
    Public chkSMPrd As New CheckBox
    Private bgArgs As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Builds the XML file name from the database code. With code "12" the name becomes
    ''' "\PmsLtMFP12.xml". If the code is empty, the name has nothing between the prefix and ".xml".
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        xmlMFP = "\PmsLtMFP"
        xmlMFP += dmGetDtabaseCode()
        xmlMFP += ".xml"
    End Sub
    Private Sub bg_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg.DoWork
        On Error Resume Next
        ' Cancellation is checked only once, before any work starts; a query already running is
        ' not interrupted.
        If bg.CancellationPending = True Then
            e.Cancel = True
            If bg.WorkerSupportsCancellation Then bg.CancelAsync()
            Exit Sub
        End If
        Dim dtShowTop As New DataTable
        Dim adp As Object
        Dim SqlStr As String = String.Empty
        Dim strCon As String = String.Empty
        Dim strPcode As String = String.Empty
        Dim useName As String = String.Empty
        Dim psitemTop As Object
        Dim lngPartyCode As Long

        Dim DicSaleArgs As New Dictionary(Of String, Object)
        DicSaleArgs = e.Argument
        lngPartyCode = DicSaleArgs("asPartyCode")
        strCon = DicSaleArgs("asConnectionString")

        '-CUSTINFO - topinvll


        Dim Rows = KbModCommonForAll.GetParameter2DataTable("fieldname1='CUSTINFO'", False, 0, False)
        If Rows.Length > 0 Then
            If Not IsDBNull(Rows(0)("FiledUsedName").ToString) Then
                Dim bb As String() = Split(Rows(0)("FiledUsedName").ToString, ",")
                Dim topCount As Integer = 0
                If bb.Length > 0 Then
                    topCount = Val(bb(0))

                End If
                If topCount > 0 Then
                    psitemTop = topCount
                End If
            End If
        End If
        ' Clamps the invoice count to 1..99. psitemTop starts as Nothing, which compares as 0, so
        ' a missing or zero setting gives 10. For example, "150,20" gives 99 and "25,40" gives 25.
        If psitemTop > 99 Then
            psitemTop = 99
        ElseIf psitemTop < 1 Then
            psitemTop = 10
        End If
        ' Returns the party's newest invoices by date, then series and number descending. Tax and
        ' discount are formatted as text, and invoicetype 1 is shown as CASH with every other
        ' value shown as CREDIT.
        SqlStr = "SELECT TOP " & psitemTop.ToString & " sale.invno, FORMAT(sale.invdate,'dd/MM/yy') as idate,  format(sale.gross,'########0.00') as grs, sale.noitem,  format(sale.prodwisetax,'#######0.00##') as STax,format(sale.prodwisediscount,'#######0.00##') as SDisc,  iif(sale.invoicetype=1,'CASH','CREDIT') AS ITYPE FROM sale  WHERE PCODE = " & lngPartyCode.ToString & " ORDER BY INVDATE DESC,SERIESNAME,CSNO DESC"

        dtShowTop = New DataTable

        ' The result table is named "aa", and bg_RunWorkerCompleted hands it on as dtTopInv.
        dtShowTop.TableName = "aa"
        adp = New OleDbDataAdapter(SqlStr, strCon)
        adp.Fill(dtShowTop)
        adp.Dispose()
        e.Result = dtShowTop
    End Sub
    ''' <summary>
    ''' Starts the latest-invoices query for a party. The ConnectionString argument is stored in
    ''' asConnectionString, but the worker is given a connection to the local PmsArAi file instead.
    ''' </summary>
    Public Sub asShowTopInvoices(ByVal PartyCode As String, ByVal ConnectionString As String, ByRef tmrLifting As Object)
        On Error Resume Next
        bg = New BackgroundWorker
        bg.WorkerSupportsCancellation = True
        Dim dicTopInv As New Dictionary(Of String, Object)


        dicTopInv.Add("asPartyCode", Val(PartyCode))
        asConnectionString = ConnectionString
        Dim mycom As String = dmGetDtabaseCode() ''Security
        ' Exits without starting the worker when no database code can be derived or the local
        ' Access file is absent, so dtTopInv keeps its previous contents.
        If String.IsNullOrWhiteSpace(mycom) Then Exit Sub
        Dim fileLtcust As String = Path.Combine(Application.StartupPath, "PmsArAi" & mycom & ".accdb")
        If Not System.IO.File.Exists(fileLtcust) Then
            Exit Sub
        End If

        Dim fileLt = fileLtcust & ";"
        ' Overwrites the shared common.Constr, so any other code reading it afterwards also points
        ' at this local file.
        common.Constr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileLt & "Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd

        dicTopInv.Add("asConnectionString", common.Constr)
        bg.RunWorkerAsync(dicTopInv)
    End Sub
    Private Sub bg_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bg.RunWorkerCompleted
        On Error Resume Next
        ' Leaves the result untouched if the worker is still reported busy.
        If bg.IsBusy Then Exit Sub
        Dim dtShowTop As New DataTable
        dtShowTop = e.Result

        dtTopInv = New DataTable
        dtTopInv = dtShowTop

        Exit Sub
    End Sub
    ''' <summary>
    ''' Produces up to 15 frequent products for one party from the XML snapshot and caches the
    ''' party's rows in dsMFP under a table named after the party code. The result is an ArrayList
    ''' holding the limit 15 and then the table.
    ''' </summary>
    Private Sub bgMostFrequentProductsXML_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgMostFrequentProductsXML.DoWork
        On Error Resume Next

        Dim strCon As String = String.Empty
        Dim DicMFP As New Dictionary(Of String, Object)
        DicMFP = e.Argument
        If bgMostFrequentProductsXML.CancellationPending = True Then
            e.Cancel = True
            If bgMostFrequentProductsXML.WorkerSupportsCancellation Then bgMostFrequentProductsXML.CancelAsync()
            Exit Sub
        End If

        Dim dtMFP As New DataTable
        Dim astrMFP As New ArrayList
        Dim dtFiltered As New DataTable
        Dim dv As New DataView
        Dim lngPartyCodeMFP As Long
        lngPartyCodeMFP = DicMFP("asPartyCodeMostFrequent")
        Dim IsXMLData As Boolean = False
        ' Cache hit: a table for this party with at least one row is used as is, and the XML file
        ' is not read again. A cached table with no rows falls through and reloads.
        If dsMFP.Tables.Contains(lngPartyCodeMFP.ToString) Then
            If dsMFP.Tables(lngPartyCodeMFP.ToString).Rows.Count > 0 Then

                dtMFP = dsMFP.Tables(lngPartyCodeMFP.ToString)
                IsXMLData = True
                GoTo Tab4
            End If
        End If

        If dtMFP.Rows.Count = 0 Then
            ' Trims the leading separator because Path.Combine would otherwise treat xmlMFP as
            ' rooted and drop the startup folder.
            Dim xmlFile As String = Path.Combine(Application.StartupPath, xmlMFP.TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar))
            If File.Exists(xmlFile) Then

                ' The schema is read before the data so that column types such as PARTYCODE and
                ' TOTTIMESQTY are typed for the filter and sort below.
                dtMFP.ReadXmlSchema(xmlFile)
                dtMFP.ReadXml(xmlFile)
                dsMFP.Tables.Add(dtMFP)
            End If
        End If

        If dtMFP.Rows.Count > 0 Then
            dv.Table = dtMFP
            ' Keeps only this party's rows, ordered by TOTTIMESQTY from highest to lowest, as a
            ' new table that can be cached separately.
            dv.RowFilter = "PARTYCODE =" & lngPartyCodeMFP
            dv.Sort = "TOTTIMESQTY desc"
            dtFiltered = dv.ToTable
        End If
        ' Adds the filtered table under the party code name so later calls for the same party take
        ' the cache path.
        If Not dsMFP.Tables.Contains(lngPartyCodeMFP.ToString) Then
            dtFiltered.TableName = lngPartyCodeMFP.ToString
            dsMFP.Tables.Add(dtFiltered)
        End If

Tab4:

        astrMFP.Add(15)
        Dim dtTemp As New DataTable
        Dim dtTemp1 As New DataTable
        If IsXMLData = True Then
            dtTemp = dtMFP
        Else
            dtTemp = dtFiltered
        End If
        dtTemp1 = dtTemp.Clone
        Dim cnt As Int16
        ' Copies at most 15 rows into a clone with the same columns. For example, 40 matching rows
        ' give a 15-row table and 6 rows give all 6.
        For Each ROW As DataRow In dtTemp.Rows
            dtTemp1.ImportRow(ROW)
            cnt = cnt + 1
            If cnt = 15 Then Exit For
        Next

        astrMFP.Add(dtTemp1)
        e.Result = astrMFP
    End Sub
    ''' <summary>
    ''' Only the party code reaches the worker; the data comes from the XML file and the dsMFP
    ''' cache, not from the connection passed in.
    ''' </summary>
    Public Sub asShowMostFrequentProducstXML(ByVal PartyCode As String, ByVal ConnectionString As OleDb.OleDbConnection, ByVal tmrLifting As Object)
        On Error Resume Next
        Dim DicMostFrequentProducts As New Dictionary(Of String, Object)
        bgMostFrequentProductsXML = New BackgroundWorker
        bgMostFrequentProductsXML.WorkerSupportsCancellation = True
        DicMostFrequentProducts.Add("asPartyCodeMostFrequent", Val(PartyCode))
        bgMostFrequentProductsXML.RunWorkerAsync(DicMostFrequentProducts)
    End Sub

    ''' <summary>
    ''' Builds the party's most-bought products directly from the local PmsArAi database, summing
    ''' quantities over sales and transfers out and adding current stock. It returns Nothing when
    ''' the code or file is missing, the connection stays closed, or any step throws.
    ''' </summary>
    Public Function dmMostFrequentPrd(pcode As Long) As DataTable
        Dim cy As Double, dt As Integer
        Dim mystr As String = String.Empty
        Dim mycom As String = dmGetDtabaseCode()
        If String.IsNullOrWhiteSpace(mycom) Then Return Nothing
        Dim filep As String = Path.Combine(Application.StartupPath, "PmsArAi" & mycom & ".accdb")
        If Not System.IO.File.Exists(filep) Then
            Return Nothing
        End If
        Dim fileLt = filep & ";"

        mystr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileLt & "Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
        Dim dtMFP1 As New DataTable
        Dim SQLSTR As String = String.Empty
        Dim sqlstr1 As String = String.Empty
        Dim cnLt As OleDbConnection = Nothing
        Dim da As OleDbDataAdapter = Nothing
        Dim dr As OleDbDataReader = Nothing
        Dim cmd As OleDbCommand = Nothing
        Try

            cnLt = New OleDbConnection(mystr)
            cnLt.Open()
            If cnLt.State = ConnectionState.Closed Then Return Nothing
            Dim psitemTop As Integer = 10
            Dim Rows = KbModCommonForAll.GetParameter2DataTable("fieldname1='CUSTINFO'", False, 0, False)
            If Rows.Length > 0 Then
                If Not IsDBNull(Rows(0)("FiledUsedName").ToString) Then
                    Dim bb As String() = Split(Rows(0)("FiledUsedName").ToString, ",")
                    ' The second comma entry of FiledUsedName sets the row limit here, so "25,40"
                    ' gives 40. A missing entry leaves the default of 10, and the limit is then
                    ' clamped to 1..99.
                    If bb.Length > 1 Then

                        dt = Val(bb(1))
                    End If
                    If dt > 0 Then
                        psitemTop = dt
                    End If
                End If
            End If
            If psitemTop > 99 Then
                psitemTop = 99
            ElseIf psitemTop < 1 Then
                psitemTop = 10
            End If

            ' Each inner branch groups quantity plus free quantity per invoice and product, and
            ' the TOP limit applies to each branch and to the outer query. The literal tp column
            ' keeps sale and transfer rows distinct under UNION. The outer query then merges them
            ' per product and invoice.
            sqlstr1 = "select TOP " & psitemTop.ToString & " a.pno1,a.pname,sum(a.totQty) as totQty1, a.invno, 0 as totStock1  from ( select TOP " & psitemTop.ToString & " 'sale' as tp, a.invno, sum(b.quantity+b.freequantity) as totqty, product.pname, product.pno1  from ((sale a inner join saledetail b on a.invno=b.invno) left join product on b.pno1=product.pno1)   where a.pcode=" & pcode & " group by a.invno, product.pname, product.pno1  UNION  select TOP " & psitemTop.ToString & " 'tout' as tp, a.invno, sum(b.quantity+b.freequantity) as totqty, product.pname , product.pno1  from ((transferout a inner join transferoutdetail b on a.invno=b.invno) left join product on b.pno1=product.pno1)    where a.pcode=" & pcode & " group by a.invno, product.pname, product.pno1) a  group by a.pname, a.pno1, a.invno"

            Dim dt1 As New DataTable
            Dim dv As DataView
            Dim sortedProductsDT As New DataTable
            Dim result As New DataTable
            Dim filledProductsDT As New DataTable
            Dim dtStock As New DataTable
            ' Typed copy of the query rows; the reader values are assigned as strings and
            ' converted to the column types by the DataTable.
            filledProductsDT.Columns.Add("pno1", GetType(Int64))
            filledProductsDT.Columns.Add("pname")
            filledProductsDT.Columns.Add("totQty1", GetType(Double))
            filledProductsDT.Columns.Add("invno")
            filledProductsDT.Columns.Add("totStock1", GetType(Double))
            filledProductsDT.TableName = "tblMostFrequentProducts"
            Dim totStock As Double
            Dim invCount As Integer
            cmd = New OleDbCommand(sqlstr1, cnLt)
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                Dim newRow As DataRow
                While dr.Read
                    newRow = filledProductsDT.NewRow
                    newRow("pno1") = dr("pno1").ToString
                    newRow("pname") = dr("pname").ToString
                    newRow("totQty1") = dr("totQty1").ToString
                    newRow("invno") = dr("invno").ToString
                    newRow("totStock1") = dr("totStock1").ToString
                    filledProductsDT.Rows.Add(newRow)
                End While
            End If
            dr.Close() : dr.Dispose() : dr = Nothing
            cmd.Dispose() : cmd = Nothing
            dv = filledProductsDT.DefaultView
            ' Reduces the rows to one per distinct product name and number, and adds empty total
            ' columns for the loop below to fill.
            sortedProductsDT = filledProductsDT.DefaultView.ToTable(True, "pname", "pno1")
            sortedProductsDT.Columns.Add(New DataColumn("TotQty", GetType(Double)))
            sortedProductsDT.Columns.Add(New DataColumn("TotStock", GetType(Double)))
            sortedProductsDT.Columns.Add(New DataColumn("TotInv", GetType(Double)))

            Dim filterString As String = ""
            Dim PNO1Collection As String = String.Empty

            ' Collects the product numbers into a comma list for a single stock query covering all
            ' products.
            For Each atProd As DataRow In sortedProductsDT.Rows
                If PNO1Collection = "" Then
                    PNO1Collection = atProd("PNO1")
                Else
                    PNO1Collection = PNO1Collection & "," & atProd("PNO1")
                End If
            Next

            If PNO1Collection.Trim <> "" Then
                sqlstr1 = "select pno1,sum(quantity) as quantity from stock where pno1 in(" & PNO1Collection & ") group by pno1"
                da = New OleDbDataAdapter(sqlstr1, cnLt)
                da.Fill(dtStock)
            End If

            For Each atProd As DataRow In sortedProductsDT.Rows
                dv = filledProductsDT.DefaultView

                ' Totals come from the per-invoice rows. If product 7 has invoice 101 with
                ' quantity 3 and invoice 105 with quantity 2, then TotQty is 5 and TotInv is 2.
                ' Despite its name, totStock holds this quantity sum.
                totStock = filledProductsDT.Compute("SUM(TOTQTY1)", "PNO1=" & atProd("PNO1"))
                invCount = filledProductsDT.Compute("count(invno)", "PNO1=" & atProd("PNO1"))
                If dtStock.Rows.Count > 0 Then
                    ' Stock is summed per product from the stock table; the step is skipped when
                    ' the stock query returned no rows.
                    cy = dtStock.Compute("SUM(quantity)", "PNO1=" & atProd("PNO1"))
                End If

                atProd("totQty") = totStock
                atProd("totInv") = invCount
                atProd("totstock") = cy
                If filterString = "" Then
                    filterString = atProd("pno1").ToString
                Else
                    filterString = filterString & "," & atProd("pno1").ToString
                End If
            Next

            filledProductsDT.Dispose()
            filledProductsDT.Clear()

            dv = sortedProductsDT.DefaultView
            ' Orders the products by summed quantity, largest first, and returns a detached copy
            ' of that order.
            dv.Sort = "totqty desc"
            result = dv.ToTable


            Return result
        Catch ex As Exception
            Return Nothing
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()
            If da IsNot Nothing Then
                da.Dispose()
                da = Nothing
            End If


            If cnLt IsNot Nothing Then
                ' A connection state other than Closed converts to a nonzero value, so only an
                ' open connection is closed before it is disposed.
                If CInt(cnLt.State) Then cnLt.Close()
                cnLt.Dispose()
                cnLt = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Unpacks the worker's ArrayList, with the limit at index 0 and the table at index 1, and
    ''' publishes the table as dtMFP.
    ''' </summary>
    Private Sub bgMostFrequentProductsXML_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgMostFrequentProductsXML.RunWorkerCompleted
        On Error Resume Next
        If bgMostFrequentProductsXML.IsBusy Then Exit Sub
        Dim ArMFP As New ArrayList
        Dim Cnt As Integer = 0
        ArMFP = e.Result
        Dim dicMFP As New DataTable
        Cnt = Val(ArMFP(0))
        dicMFP = ArMFP(1)
        dtMFP = New DataTable
        dtMFP = dicMFP

    End Sub
    ''' <summary>
    ''' Finds other products that share at least one composition with the given product, with their
    ''' maker, highest sale rate, highest MRP and total stock quantity.
    ''' </summary>
    Private Sub bg2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg2.DoWork
        On Error Resume Next
        If bg2.CancellationPending = True Then
            e.Cancel = True
            If bg2.WorkerSupportsCancellation Then bg2.CancelAsync()
            Exit Sub
        End If
        Dim dt2 As New DataTable
        Dim SQLSTR As String = String.Empty
        Dim sqlstr1 As String = String.Empty
        Dim cn As New OleDb.OleDbConnection
        Dim DicSimPrd As New Dictionary(Of String, Object)
        Dim lngProductCode As Long
        Dim strCon2 As String = String.Empty
        DicSimPrd = e.Argument
        lngProductCode = DicSimPrd("asProductCode2")
        strCon2 = DicSimPrd("asConnectionString2").ToString
        cn.ConnectionString = strCon2
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        ' First gets every composition number linked to the product, then joins them into a comma
        ' list for the IN clause.
        sqlstr1 = "SELECT COMPNO FROM PRODCOMPDETAIL WHERE PNO=" & lngProductCode
        Dim dt As New DataTable
        Dim daT As New OleDbDataAdapter

        daT = New OleDbDataAdapter(sqlstr1, cn)
        daT.Fill(dt)
        daT.Dispose()
        Dim comdt As String = String.Empty
        For i As Int32 = 0 To dt.Rows.Count - 1
            If comdt = "" Then
                comdt = dt.Rows(i).Item("COMPNO")
            Else
                comdt = comdt & "," & dt.Rows(i).Item("COMPNO")
            End If
        Next
        Dim dtS As New DataTable
        dtS.TableName = "tbl2"
        ' A product with no compositions yields an empty table named "tbl2", and the connection is
        ' closed before leaving.
        If String.IsNullOrWhiteSpace(comdt) Then
            e.Result = dtS
            cn.Close()
            cn.Dispose()
            Exit Sub
        End If
        sqlstr1 = ""
        ' The inner join to stock drops products that have no stock rows. The left join to party
        ' keeps products without a matching company, whose Company value is then null. The product
        ' itself is excluded by its pno1.
        sqlstr1 = "SELECT distinct product.pno1,product.pname, party.pname as [Company], max(stock.salerate) as SaleR,  max(stock.mrp) as MRPR, sum(stock.quantity) as stockQty FROM ((product INNER JOIN prodcompdetail ON product.pno1 = prodcompdetail.pno)  LEFT JOIN party ON product.company = party.pcode) INNER JOIN stock ON product.pno1 = stock.pno1  where prodcompdetail.compno in (" & comdt & ") and product.pno1<>" & lngProductCode.ToString & " group by product.pno1,product.pname, party.pname order by product.pname"

        daT = New OleDbDataAdapter
        daT = New OleDbDataAdapter(sqlstr1, cn)
        daT.Fill(dtS)
        daT.Dispose()
        e.Result = dtS

        cn.Close()
        cn.Dispose()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Starts the composition lookup. The worker uses G_OleCon's connection string rather than the
    ''' ConnectionString argument.
    ''' </summary>
    Public Sub asSimilarProductsByComposition(ByVal ProductCode As String, ByVal ConnectionString As String, ByRef tmrLifting As Object)
        On Error Resume Next
        Dim DicSimPrd As New Dictionary(Of String, Object)

        bg2 = New BackgroundWorker
        bg2.WorkerSupportsCancellation = True
        DicSimPrd.Add("asProductCode2", Val(ProductCode))
        DicSimPrd.Add("asConnectionString2", G_OleCon.ConnectionString)
        bg2.RunWorkerAsync(DicSimPrd)
    End Sub
    ''' <summary>
    ''' Publishes the worker's table as dtSimilarPrd once the worker is no longer busy.
    ''' </summary>
    Private Sub bg2_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bg2.RunWorkerCompleted
        On Error Resume Next
        If bg2.IsBusy Then Exit Sub
        Dim dtproduct As New DataTable
        dtproduct = e.Result
        dtSimilarPrd = New DataTable
        dtSimilarPrd = dtproduct
        Exit Sub
    End Sub

    ''BG4 UnadjstedCredit
    Private Sub bg4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg4.DoWork
        On Error Resume Next
        If bg4.CancellationPending = True Then
            e.Cancel = True
            If bg4.WorkerSupportsCancellation Then bg4.CancelAsync()
            Exit Sub
        End If
        Dim dt4 As New DataTable
        Dim SQLSTR As String = String.Empty
        Dim primaryKey As String = String.Empty
        Dim astr As New ArrayList
        Dim advancestr As String = String.Empty
        Dim cn4 As New OleDb.OleDbConnection
        Dim DicUnadjustedCredit As New Dictionary(Of String, Object)
        Dim lngPartyCode4 As Long
        Dim strCon4 As String = String.Empty
        DicUnadjustedCredit = e.Argument
        lngPartyCode4 = DicUnadjustedCredit("asPartyCode4")
        strCon4 = DicUnadjustedCredit("asConnectionString4")
        cn4.ConnectionString = strCon4
        cn4.Open()

        ' Credits are listed only when a parameter2 row named SHOWDUEADJ, in any letter case, has
        ' FIELDVALUE1 above 0.
        advancestr = "select * from parameter2 where ucase(fieldname1)='SHOWDUEADJ' AND FIELDVALUE1>0"
        Dim dtustcred As New DataTable
        dtustcred.TableName = "tbl1"
        Dim da4 As New OleDbDataAdapter
        da4 = New OleDbDataAdapter
        da4 = New OleDbDataAdapter(advancestr, cn4)
        da4.Fill(dtustcred)
        If dtustcred.Rows.Count > 0 Then
            ' Selects credits not fully paid. Each is built as "CDT|number|date|gross|due", where
            ' due is gross minus paid, and rows are ordered by series and number. Access STR puts
            ' a leading space before positive numbers.
            SQLSTR = "SELECT 'CDT|' +STR(CREDITNO) +'|'+format(CREDITDATE,'dd/MM/yy')+'|'+format(gross,'#######0.00')+'|'+format(gross-paid,'#######0.00') as tt  FROM CREDIT  WHERE PAID<GROSS  AND CREDIT.Pcode = (" & lngPartyCode4.ToString & ") ORDER BY SERIESNAME, CSNO"
            dt4 = New DataTable
            da4 = New OleDbDataAdapter(SQLSTR, cn4)
            da4.Fill(dt4)
            cn4.Close()

            Dim series4 As String = String.Empty
            Dim number4 As String = String.Empty


            primaryKey = String.Empty

            astr.Clear()
            For j As Int32 = 0 To dt4.Rows.Count - 1
                astr.Add(dt4.Rows(j).Item("tt"))
            Next
            e.Result = astr
            Exit Sub
        Else
            cn4.Close()
            astr.Clear()
            ' "1" is the sentinel that tells the completion handler to hide the grid.
            astr.Add("1")
            e.Result = astr
        End If

    End Sub
    ''' <summary>
    ''' Records the target grids, resets the one-fill guard and starts the credit worker for the
    ''' party.
    ''' </summary>
    Public Sub asShowUnadjustedCredits(ByVal asPartyCode As Object, ByVal asConnectionString As Object, ByVal asGrd As Object, ByVal asTopGrd As Object)
        On Error Resume Next
        Dim DicUnadjustedCredit As New Dictionary(Of String, Object)
        gObj4 = asGrd
        gObjTop4 = asTopGrd
        DicUnadjustedCredit.Add("asPartyCode4", Val(asPartyCode))
        DicUnadjustedCredit.Add("asConnectionString4", asConnectionString.ToString)
        CHK4 = 0
        bg4 = New BackgroundWorker
        bg4.WorkerSupportsCancellation = True
        bg4.RunWorkerAsync(DicUnadjustedCredit)

    End Sub

    Private Sub bg4_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bg4.RunWorkerCompleted
        On Error Resume Next
        If bg4.IsBusy Then Exit Sub
        Dim ArUnadjust As New ArrayList
        ArUnadjust.Clear()
        ArUnadjust = e.Result
        ' The sentinel clears and hides the grid. Any other result fills it once, guarded by CHK4.
        If ArUnadjust(0) = "1" Then
            gObj4.ROWS = 0
            gObj4.set_COLS(0)
            gObj4.Visible = False
        Else
            If CHK4 = 1 Then Exit Sub '' hope by this unwated refresh not happen
            CHK4 = 1

            ' Row 1 is the header row. Its first cell shows the number of strings returned,
            ' counted before consecutive duplicates are skipped.
            gObj4.set_TextMatrix(1, 0, "NO [" & ArUnadjust.Count.ToString & "]")
            gObj4.set_TextMatrix(1, 1, "DATE")
            gObj4.set_TextMatrix(1, 2, "GROSS/DUE")

            gObj4.set_COLWIDTH(0, "500")
            gObj4.set_COLWIDTH(1, "850")
            gObj4.set_COLWIDTH(2, "1500")

            Dim str As String = String.Empty
            Dim i As Integer = 0
            For i = 0 To ArUnadjust.Count - 1
                If i > 0 Then
                    ' Skips an entry equal to the one just before it, so only back-to-back repeats
                    ' are dropped.
                    If str = ArUnadjust(i) Then
                        Continue For

                    End If
                End If

                gObj4.ROWS = gObj4.ROWS + 1
                Dim r As Integer = 0
                r = gObj4.ROWS - 1
                ' Splits the entry on "|". Fields 1 to 4 fill number, date and "gross/due", so
                ' "CDT|12|d|1500.00|700.00" shows 12, d and "1500.00/700.00".
                Dim s() As String = Split(ArUnadjust(i), "|")
                gObj4.set_TextMatrix(r, 0, s(1))
                gObj4.set_TextMatrix(r, 1, s(2))
                gObj4.set_TextMatrix(r, 2, s(3) & "/" & s(4))
                str = ArUnadjust(i)
            Next
            If i > 3 Then
                gObj4.set_COLWIDTH(2, "1500")
            End If
            ' Two fixed rows keep row 0 and the header in row 1 frozen above the credit rows.
            gObj4.FIXEDROWS = 2
            gObj4.FIXEDCOLS = 0
            gObj4.set_ColAlignmentFixed(0, 3)
            gObj4.Visible = True
            ' Places the grid 20 units below the top grid when that grid is visible, otherwise at
            ' 45, and gives it the top grid's width.
            If gObjTop4.visible = True Then
                gObj4.top = gObjTop4.top + gObjTop4.height + 20
            Else
                gObj4.top = 45
            End If
            gObj4.WIDTH = gObjTop4.WIDTH

        End If

        Exit Sub

    End Sub

    Public Function dmCopyDatabaseToClientForLifting() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Decides whether to launch pmsLt.exe to refresh the local PmsArAi file from the copy in
    ''' WArea, passing the connection string, tp, WArea and database code as one argument string.
    ''' </summary>
    Public Sub dmOpenPmsLtExe(ByVal conStr As String, Optional tp As Int32 = 0)
        On Error Resume Next

        Dim IsAuto As Boolean = False
        Dim CustInfo As String = String.Empty
        Dim Rows = KbModCommonForAll.GetParameter2DataTable("FieldName1='CUSTINFO'", False, 0, False)
        If Rows.Length > 0 Then
            CustInfo = Rows(0)("FiledValue2").ToString
            If CustInfo <> "" Then
                Dim bb As String() = Split(CustInfo, ",")

                If bb.Length > 0 Then
                    ' Auto mode is on if any comma entry of CUSTINFO's FiledValue2 equals exactly
                    ' "1".
                    For Each rr As String In bb
                        If rr = "1" Then
                            IsAuto = True
                        End If
                    Next

                End If

            End If
        End If

        Dim dtSales As New DataTable
        Dim IsAutoShow As Boolean = False
        dtSales = KbModCommonForAll.pmsFillDataTable("select SaleAutoshowqtyF2 from parameter", conStr)
        If dtSales IsNot Nothing Then
            If dtSales.Rows.Count > 0 Then
                IsAutoShow = dtSales.Rows(0)("SaleAutoshowqtyF2")
            End If
        End If
        ' Runs only on a node session, and only when at least one of the sale auto-show setting or
        ' the CUSTINFO auto flag is set.
        If RunFromNode = False Then Exit Sub

        If IsAutoShow = False Then
            If IsAuto = False Then Exit Sub
        End If

        Dim comCode As String = dmGetDtabaseCode() ''Security
        If String.IsNullOrWhiteSpace(WArea) Then Exit Sub
        If String.IsNullOrWhiteSpace(comCode) Then Exit Sub

        Dim fileLtNode As String = Path.Combine(WArea, "PmsArAi" & comCode & ".accdb")
        If Not System.IO.File.Exists(fileLtNode) Then
            Exit Sub
        End If
        Dim dtDateNode As DateTime = File.GetLastWriteTime(fileLtNode).Date

        Dim dateNow = Now.Date

        ' The node file must have been written today, comparing dates only; an older file never
        ' triggers a launch.
        If Date.Compare(dtDateNode, dateNow) <> 0 Then
            Exit Sub
        End If

        Dim fileLtcust As String = Path.Combine(Application.StartupPath, "PmsArAi" & comCode & ".accdb")
        ' A missing local copy jumps straight to the launch.
        If Not System.IO.File.Exists(fileLtcust) Then
            GoTo openPmsLt
        End If
        Dim dtDate As DateTime = File.GetLastWriteTime(fileLtcust)
        Dim FI As New System.IO.FileInfo(fileLtcust)
        Dim FI1 As New System.IO.FileInfo(fileLtNode)
        Dim flSize As Long = FI.Length

        Dim nfl As Long = FI1.Length
        ' The local copy counts as current only when its last-write time equals the node file's
        ' exactly and the sizes match. Any difference leads to the launch.
        If Date.Compare(dtDate, File.GetLastWriteTime(fileLtNode)) = 0 Then
            If flSize = nfl Then

                Exit Sub
            End If

        End If
openPmsLt:
        Dim p = Path.Combine(Application.StartupPath, "pmsLt.exe")
        If File.Exists(p) = True Then
            ' Joins the values with "|PMS|". For example, conStr "X", tp 0, WArea "W" and code
            ' "12" give "X|PMS|0|PMS|W|PMS|12". The process starts minimized without taking focus.
            Shell("""" & p & """" & " " & conStr & "|PMS|" & tp.ToString & "|PMS|" & WArea & "|PMS|" & comCode, AppWinStyle.MinimizedNoFocus)


        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Reports a file as open when it cannot be opened for exclusive read and write. Any exception
    ''' counts as open, including a missing file or denied access.
    ''' </summary>
    Private Function IsFileOpen(ByVal filePath As String) As Boolean
        Dim fi As New FileInfo(filePath)
        Dim st As FileStream = Nothing
        Try
            st = fi.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            st.Close()
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Sub bgCopyXML_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgCopyXml.DoWork
        On Error Resume Next
        If RunFromNode = False Then Exit Sub
        If String.IsNullOrWhiteSpace(WArea) Then Exit Sub
        ' Overwrites the local XML with the node copy. Plain concatenation works because xmlMFP
        ' starts with a backslash.
        System.IO.File.Copy(WArea & xmlMFP, Application.StartupPath & xmlMFP, True)
    End Sub

    ''' <summary>
    ''' Copies the node's PmsArAi database over the local one, but only on a node session and only
    ''' if the node file was written today. A copy failure is shown in a message box.
    ''' </summary>
    Private Sub bgCopyFolderF2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgCopyFolderF2.DoWork
        If RunFromNode = False Then Exit Sub
        If String.IsNullOrWhiteSpace(WArea) Then Exit Sub
        Dim mycom As String = dmGetDtabaseCode() ''Security
        Dim fileNode As String = Path.Combine(WArea, "PmsArAi" & mycom & ".accdb")
        Dim fileLtcust As String = Path.Combine(Application.StartupPath, "PmsArAi" & mycom & ".accdb")
        If Not System.IO.File.Exists(fileNode) Then
            Exit Sub
        End If
        Dim dtDate As DateTime = File.GetLastWriteTime(fileNode).Date

        Dim dateNow = Now.Date

        If Date.Compare(dtDate, dateNow) <> 0 Then
            Exit Sub
        End If
        Try
            My.Computer.FileSystem.CopyFile(fileNode, fileLtcust, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region " dm functions "

    ''' <summary>
    ''' Derives the database code from the file name in pms.G_Con's connection string. It takes the
    ''' text before ".accdb", keeps the part after the last backslash, then returns the piece after
    ''' the first "S" in uppercase. For example, "...\PMS12.accdb" gives "PMS12", which splits into
    ''' "PM" and "12" and returns "12". No connection gives an empty string.
    ''' </summary>
    Public Function dmGetDtabaseCode() As String
        On Error Resume Next
        Dim ConnectionString As String
        If pms.G_Con IsNot Nothing Then
            ConnectionString = pms.G_Con.ConnectionString
        End If

        Dim sdatabasecode As String = String.Empty
        If ConnectionString Is Nothing Then
            Return sdatabasecode
        Else
            If ConnectionString.Trim <> "" Then
                Dim dtbasename As String = CType(Split(ConnectionString, ".accdb").GetValue(0), String)
                If dtbasename.Trim <> "" Then
                    ' LastIndexOf is zero-based while Mid is one-based, so adding 2 starts right
                    ' after the backslash. With no backslash, the result is 1 and the whole text
                    ' is kept.
                    dtbasename = Mid(dtbasename, dtbasename.LastIndexOf("\") + 2, Len(dtbasename))
                    dtbasename = CType(Split(UCase(dtbasename), "S").GetValue(1), String)
                    sdatabasecode = dtbasename
                End If
            End If
        End If
        Return sdatabasecode
    End Function

#End Region


End Class
