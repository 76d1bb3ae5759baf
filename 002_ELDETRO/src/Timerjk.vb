' Extends System.Timers.Timer to hold the state of a tax-account job: two OleDb connections, a
' notify icon, a result table and view, and four index-aligned lists that give, for each of twelve
' _TaxAc tables, a detail query and two ProductPos repair updates. A plain-text queue in the
' OPERATION folder is written from a table's invno values and then handed out in batches by
' marking lines with a tab, TAKEN and a date; single lines can also be deleted from it. A separate
' routine adds, drops or renames six Double columns per party account in each of the twelve _TaxAc
' tables of the tax database, reading the party's stored name from the main database. Dispose
' closes the connections and clears the lists the constructor built.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Timers
Imports System.IO
Imports System.Windows
''' <summary>
''' Each field below is exposed one-to-one through a public property; the four table lists are
''' read-only properties, but they return the live ArrayList, so callers can still change its
''' contents.
''' </summary>
Public Class Timerjk
    Inherits System.Timers.Timer

#Region "Private Variables"

    Private _Tag As Integer
    ''' <summary>
    ''' Starts at -1, and Dispose sets it back to -1 rather than to 0 as it does for _Tag.
    ''' </summary>
    Private _CopyOfBinu As Integer = -1
    ''' <summary>
    ''' Dispose disposes this icon, so an icon assigned through the property belongs to the timer
    ''' from then on.
    ''' </summary>
    Private _NotifyIconTaxAc As NotifyIcon
    ''' <summary>
    ''' _Conjk and _ConMjk are only assigned from outside; Dispose closes them if they are open and
    ''' then disposes them, so a caller must not keep using a connection it handed over.
    ''' </summary>
    Private _Conjk As OleDbConnection
    Private _ConMjk As OleDbConnection
    ''' <summary>
    ''' These four lists are index-aligned: entry i of each belongs to the table named in
    ''' _tblList(i), and the constructor adds to all four in the same order, so adding or removing a
    ''' table means changing every list together.
    ''' </summary>
    Private _tblList As ArrayList
    ''' <summary>
    ''' Detail SELECTs joined to their header tables; each returns twelve columns in the same slot
    ''' order (document number, pno1, batchno, ProductPos, rate, mrp, quantity, free quantity,
    ''' discountper, tax, original rate, RsDis), even where the source column names differ.
    ''' </summary>
    Private _tblListSql As ArrayList
    ''' <summary>
    ''' UPDATEs that fill a null ProductPos from the row's RecPos or AutoInc column.
    ''' </summary>
    Private _tblListSql1 As ArrayList
    ''' <summary>
    ''' UPDATEs that reset ProductPos from RecPos or AutoInc for every row of any document in which
    ''' two or more rows share the same non-null ProductPos.
    ''' </summary>
    Private _tblListSql2 As ArrayList
    ''' <summary>
    ''' Dispose clears and disposes this table, so a table assigned here must not be used elsewhere
    ''' after the timer is disposed.
    ''' </summary>
    Private _dtTax As DataTable
    ''' <summary>
    ''' Receives the lines handed out by OccupiedTaxAcTxt and OccupiedTaxAcTakenTxt; Dispose does
    ''' not clear it.
    ''' </summary>
    Private _OccupiedData As ArrayList
    ''' <summary>
    ''' _DView, _OperationCount, _main_sql and _TotRecjk are only stored and returned through their
    ''' properties in this class, and Dispose leaves them as they are.
    ''' </summary>
    Private _DView As DataView
    Private _OperationCount As Integer = 0
    Private _main_sql As String = String.Empty
    Private _TotRecjk As Long = 0

#End Region

#Region "Constructor"

    ''' <summary>
    ''' On Error Resume Next makes any failure in the constructor skip to the next statement instead
    ''' of stopping construction.
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        _tblList = New ArrayList
        _tblListSql = New ArrayList
        _tblListSql1 = New ArrayList
        _tblListSql2 = New ArrayList
        _OccupiedData = New ArrayList
        Dim sql_s As String = String.Empty

        _tblList.Add("Sale_TaxAc")
        ' RsDis adds discountrs and DisForNet and reads a null as 0, so 5 and null give 5; only
        ' the sale and transfer-out queries compute it this way.
        sql_s = "Select saledetail.invno, saledetail.pno1, saledetail.batchno, saledetail.ProductPos, saledetail.rate, saledetail.mrp, saledetail.quantity, saledetail.freequantity, saledetail.discountper, saledetail.taxper, saledetail.orgrate, (iif(discountrs is null,0,discountrs)+ iif(DisForNet is null,0,DisForNet)) as RsDis from saledetail inner join sale on sale.invno = saledetail.invno"
        _tblListSql.Add(sql_s)
        ' Sale, transfer-out, pack and all four return tables fill ProductPos from RecPos;
        ' purchase, transfer-in, challan, credit and debit use AutoInc.
        _tblListSql1.Add("update saledetail set ProductPos=RecPos Where saledetail.ProductPos is null ")
        ' The innermost query counts non-null positions per (ProductPos, invno), the middle one
        ' keeps the groups with a count above 1, and the outer UPDATE resets every row of those
        ' invoices. Example: invoice 101 with rows at positions 1, 3 and 3 gives group (3, 101)
        ' with count 2, so all three rows of 101 get ProductPos = RecPos.
        _tblListSql2.Add("UPDATE saledetail SET productpos = recpos WHERE invno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, invno as inv, ProductPos as pos from saledetail Where ProductPos is not null group by ProductPos, invno) WHERE pcount>1) )")

        _tblList.Add("Tout_TaxAc")
        sql_s = "Select transferoutdetail.invno, transferoutdetail.pno1, transferoutdetail.batchno, transferoutdetail.ProductPos, transferoutdetail.rate, transferoutdetail.mrp, transferoutdetail.quantity, transferoutdetail.freequantity, transferoutdetail.discountper, transferoutdetail.taxper, transferoutdetail.orgrate, (iif(discountrs is null,0,discountrs)+ iif(DisForNet is null,0,DisForNet)) as RsDis from transferoutdetail inner join transferout on transferout.invno = transferoutdetail.invno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update transferoutdetail set ProductPos=RecPos Where transferoutdetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE transferoutdetail SET productpos = recpos WHERE invno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, invno as inv, ProductPos as pos from transferoutdetail Where ProductPos is not null group by ProductPos, invno) WHERE pcount>1) )")

        _tblList.Add("Pack_TaxAc")
        ' Pack and every query after it supply RsDis as the constant text '0' rather than a
        ' computed number.
        sql_s = "Select packdetail.invno, packdetail.pno1, packdetail.batchno, packdetail.ProductPos, packdetail.rate, packdetail.mrp, packdetail.quantity, packdetail.freequantity, packdetail.discountper, packdetail.taxper, packdetail.orgrate, '0' as RsDis from packdetail inner join pack on pack.invno = packdetail.invno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update packdetail set ProductPos=RecPos Where packdetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE packdetail SET productpos = recpos WHERE invno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, invno as inv, ProductPos as pos from packdetail Where ProductPos is not null group by ProductPos, invno) WHERE pcount>1) )")

        _tblList.Add("Pur_TaxAc")
        ' Purchase-type queries put purchaserate, qtybilled, qtyfree and actualrate in the rate,
        ' quantity, free-quantity and original-rate slots the sale queries use, and key on sno
        ' instead of invno.
        sql_s = "Select purchasedetail.sno, purchasedetail.pno1, purchasedetail.batchno, purchasedetail.ProductPos, purchasedetail.purchaserate, purchasedetail.mrp, purchasedetail.qtybilled, purchasedetail.qtyfree, purchasedetail.discountper, purchasedetail.taxper, purchasedetail.actualrate, '0' as RsDis from purchasedetail inner join purchase on purchase.sno = purchasedetail.sno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update purchasedetail set ProductPos=AutoInc Where purchasedetail.ProductPos is null")
        _tblListSql2.Add("UPDATE purchasedetail SET productpos = AutoInc WHERE sno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, sno as inv, ProductPos as pos from purchasedetail Where ProductPos is not null group by ProductPos, sno) WHERE pcount>1) )")

        _tblList.Add("Tin_TaxAc")
        sql_s = "Select transferindetail.sno, transferindetail.pno1, transferindetail.batchno, transferindetail.ProductPos, transferindetail.purchaserate, transferindetail.mrp, transferindetail.qtybilled, transferindetail.qtyfree, transferindetail.discountper, transferindetail.taxper, transferindetail.actualrate, '0' as RsDis from transferindetail inner join transferin on transferin.sno = transferindetail.sno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update transferindetail set ProductPos=AutoInc Where transferindetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE transferindetail SET productpos = AutoInc WHERE sno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, sno as inv, ProductPos as pos from transferindetail Where ProductPos is not null group by ProductPos, sno) WHERE pcount>1) )")

        _tblList.Add("Chal_TaxAc")
        sql_s = "Select challandetail.sno, challandetail.pno1, challandetail.batchno, challandetail.ProductPos, challandetail.purchaserate, challandetail.mrp, challandetail.qtybilled, challandetail.qtyfree, challandetail.discountper, challandetail.taxper, challandetail.actualrate, '0' as RsDis from challandetail inner join challan on challan.sno = challandetail.sno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update challandetail set ProductPos=AutoInc Where challandetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE challandetail SET productpos = AutoInc WHERE sno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, sno as inv, ProductPos as pos from challandetail Where ProductPos is not null group by ProductPos, sno) WHERE pcount>1) )")

        _tblList.Add("Credit_TaxAc")
        ' Credit and debit queries key on creditno and put taxtype in the slot where the other
        ' queries put taxper.
        sql_s = "Select creditdetail.creditno, creditdetail.pno1, creditdetail.batchno, creditdetail.ProductPos, creditdetail.rate1, creditdetail.mrp, creditdetail.quantity, creditdetail.quantityfree, creditdetail.discountper, creditdetail.taxtype, creditdetail.orgrate, '0' as RsDis from creditdetail inner join credit on credit.creditno = creditdetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update creditdetail set ProductPos=AutoInc Where creditdetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE creditdetail SET productpos = AutoInc WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from creditdetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

        _tblList.Add("Debit_TaxAc")
        sql_s = "Select debitdetail.creditno, debitdetail.pno1, debitdetail.batchno, debitdetail.ProductPos, debitdetail.rate1, debitdetail.mrp, debitdetail.quantity, debitdetail.quantityfree, debitdetail.discountper, debitdetail.taxtype, debitdetail.orgrate, '0' as RsDis from debitdetail inner join debit on debit.creditno = debitdetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update debitdetail set ProductPos=AutoInc Where debitdetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE debitdetail SET productpos = AutoInc WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from debitdetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

        _tblList.Add("SaleReturn_TaxAc")
        ' Return queries inner-join to the header of the original document type (sale, purchase,
        ' transferout or transferin) on creditno, so only return lines whose creditno matches such
        ' a header are listed, and orgrate comes back as the constant '0'.
        sql_s = "Select salesreturndetail.creditno, salesreturndetail.pno1, salesreturndetail.batchno, salesreturndetail.ProductPos, salesreturndetail.rate1, salesreturndetail.mrp, salesreturndetail.quantity, salesreturndetail.quantityfree, salesreturndetail.discountper, salesreturndetail.taxtype, '0' as orgrate, '0' as RsDis from salesreturndetail inner join sale on sale.invno = salesreturndetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update salesreturndetail set ProductPos=Recpos Where salesreturndetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE salesreturndetail SET productpos = Recpos WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from salesreturndetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

        _tblList.Add("PurReturn_TaxAc")
        sql_s = "Select PurReturnDetail.creditno, PurReturnDetail.pno1, PurReturnDetail.batchno, PurReturnDetail.ProductPos, PurReturnDetail.rate1, PurReturnDetail.mrp, PurReturnDetail.quantity, PurReturnDetail.quantityfree, PurReturnDetail.discountper, PurReturnDetail.taxtype, '0' as orgrate, '0' as RsDis from PurReturnDetail inner join purchase on purchase.sno = PurReturnDetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update PurReturnDetail set ProductPos=Recpos Where PurReturnDetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE PurReturnDetail SET productpos = Recpos WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from PurReturnDetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

        _tblList.Add("ToutReturn_TaxAc")
        sql_s = "Select toutreturndetail.creditno, toutreturndetail.pno1, toutreturndetail.batchno, toutreturndetail.ProductPos, toutreturndetail.rate1, toutreturndetail.mrp, toutreturndetail.quantity, toutreturndetail.quantityfree, toutreturndetail.discountper, toutreturndetail.taxtype, '0' as orgrate, '0' as RsDis from toutreturndetail inner join transferout on transferout.invno = toutreturndetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update toutreturndetail set ProductPos=RecPos Where toutreturndetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE toutreturndetail SET productpos = Recpos WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from toutreturndetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

        _tblList.Add("TinReturn_TaxAc")
        sql_s = "Select TinReturnDetail.creditno, TinReturnDetail.pno1, TinReturnDetail.batchno, TinReturnDetail.ProductPos, TinReturnDetail.rate1, TinReturnDetail.mrp, TinReturnDetail.quantity, TinReturnDetail.quantityfree, TinReturnDetail.discountper, TinReturnDetail.taxtype, '0' as orgrate, '0' as RsDis from TinReturnDetail inner join transferin on transferin.sno = TinReturnDetail.creditno"
        _tblListSql.Add(sql_s)
        _tblListSql1.Add("update TinReturnDetail set ProductPos=Recpos Where TinReturnDetail.ProductPos is null ")
        _tblListSql2.Add("UPDATE TinReturnDetail SET productpos = Recpos WHERE creditno in ( select inv from( SELECT pcount, inv, pos FROM (select count(ProductPos) as pcount, creditno as inv, ProductPos as pos from TinReturnDetail Where ProductPos is not null group by ProductPos, creditno) WHERE pcount>1) )")

    End Sub

#End Region


    ''' <summary>
    ''' Resets _Tag to 0 and _CopyOfBinu to -1, disposes the icon, closes any open connection before
    ''' disposing it, clears the lists and the table, and sets each of these fields to Nothing, so a
    ''' second call finds nothing left to release. Every exception is swallowed, so a failure
    ''' partway through leaves the later fields as they were.
    ''' </summary>
    Public Sub Dispose()
        Try
            _Tag = 0
            _CopyOfBinu = -1
            If Not _NotifyIconTaxAc Is Nothing Then
                _NotifyIconTaxAc.Dispose()
                _NotifyIconTaxAc = Nothing
            End If
            If Not _Conjk Is Nothing Then
                If Not _Conjk.State = ConnectionState.Closed Then _Conjk.Close()
                _Conjk.Dispose()
                _Conjk = Nothing
            End If

            If Not _ConMjk Is Nothing Then
                If Not _ConMjk.State = ConnectionState.Closed Then _ConMjk.Close()
                _ConMjk.Dispose()
                _ConMjk = Nothing
            End If

            ' From here on the read-only list properties return Nothing, so nothing may read them
            ' once the timer is disposed.
            If Not _tblList Is Nothing Then
                _tblList.Clear()
                _tblList = Nothing
            End If

            If Not _tblListSql Is Nothing Then
                _tblListSql.Clear()
                _tblListSql = Nothing
            End If

            If Not _tblListSql1 Is Nothing Then
                _tblListSql1.Clear()
                _tblListSql1 = Nothing
            End If

            If Not _tblListSql2 Is Nothing Then
                _tblListSql2.Clear()
                _tblListSql2 = Nothing
            End If

            If Not _dtTax Is Nothing Then
                _dtTax.Clear()
                _dtTax.Dispose()
                _dtTax = Nothing
            End If

        Catch ex As Exception
        End Try
    End Sub

#Region "Public Properties"

    Public Property Tag() As Integer
        Get
            Return _Tag
        End Get
        Set(ByVal value As Integer)
            _Tag = value
        End Set
    End Property

    Public Property CopyOfBinu() As Integer
        Get
            Return _CopyOfBinu
        End Get
        Set(ByVal value As Integer)
            _CopyOfBinu = value
        End Set
    End Property
    Public Property NotifyIconTaxAc() As NotifyIcon
        Get
            Return _NotifyIconTaxAc
        End Get
        Set(ByVal value As NotifyIcon)
            _NotifyIconTaxAc = value
        End Set
    End Property


    Public Property Conjk() As OleDbConnection
        Get
            Return _Conjk
        End Get
        Set(ByVal value As OleDbConnection)
            _Conjk = value
        End Set
    End Property

    Public Property ConMjk() As OleDbConnection
        Get
            Return _ConMjk
        End Get
        Set(ByVal value As OleDbConnection)
            _ConMjk = value
        End Set
    End Property

    Public ReadOnly Property tblList() As ArrayList
        Get
            Return _tblList
        End Get

    End Property
    Public ReadOnly Property tblListSql() As ArrayList
        Get
            Return _tblListSql
        End Get

    End Property
    Public ReadOnly Property tblListSql1() As ArrayList
        Get
            Return _tblListSql1
        End Get

    End Property
    Public ReadOnly Property tblListSql2() As ArrayList
        Get
            Return _tblListSql2
        End Get
    End Property
    Public Property dtTax() As DataTable
        Get
            Return _dtTax
        End Get
        Set(ByVal value As DataTable)
            _dtTax = value
        End Set
    End Property
    Public Property OccupiedData() As ArrayList
        Get
            Return _OccupiedData
        End Get
        Set(ByVal value As ArrayList)
            _OccupiedData = value
        End Set
    End Property
    Public Property OperationCount() As Integer
        Get
            Return _OperationCount
        End Get
        Set(ByVal value As Integer)
            _OperationCount = value
        End Set
    End Property
    Public Property DView() As DataView
        Get
            Return _DView
        End Get
        Set(ByVal value As DataView)
            _DView = value
        End Set
    End Property
    Public Property main_sql() As String
        Get
            Return _main_sql
        End Get
        Set(ByVal value As String)
            _main_sql = value
        End Set
    End Property
    Public Property TotRec() As Long
        Get
            Return _TotRecjk
        End Get

        Set(ByVal value As Long)
            _TotRecjk = value
        End Set

    End Property


#End Region

    ' Step 1: Create and write data to the file
    Public Sub CreateTaxAcTxt(ByVal dt As DataTable)
        ' Processes pending window messages once before the work starts; nothing else in this
        ' method yields.
        Application.DoEvents()
        ' Takes the invno value of every row, in row order, and joins the values with newlines, so
        ' rows 101, 102 and 103 give three lines. The table must have an invno column, a DBNull
        ' value becomes an empty line, and an empty table writes an empty file.
        Dim itemList = System.String.Join(Environment.NewLine, dt.Rows.Cast(Of Object).Select(Function(row As Object) row.item("invno")).ToArray())

        ' Define the file path
        Dim path As String = String.Empty
        ' Creates the OPERATION folder on first use; the other queue methods read the file without
        ' any such check, so they throw if this method has never run.
        If Not Directory.Exists(Application.StartupPath & "\OPERATION") Then
            Directory.CreateDirectory(Application.StartupPath & "\OPERATION")
        End If
        ' The write below overwrites any earlier queue, which drops all TAKEN marks, and it turns
        ' every ':' into a line break, so a value A:B becomes two queue lines.
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"

        ' Write the list to the file
        My.Computer.FileSystem.WriteAllText(path, itemList.ToString.Replace(":", vbNewLine), False)
    End Sub

    ' Step 2: Read the file and retrieve the occupied data (up to `total` elements)
    Public Function OccupiedTaxAcTxt(Optional ByVal total As Integer = 25) As ArrayList
        ' Define the file path
        Dim path As String = String.Empty
        ' The file is read, marked and rewritten as one batch step, and it must already exist.
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"

        ' Read all lines from the file
        Dim arr() As String = My.Computer.FileSystem.ReadAllText(path).Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim list As New ArrayList()

        ' Find the last occupied item (containing "TAKEN")
        Dim lastIndex As Integer
        Try
            ' Last throws when no line contains TAKEN, and the handler recognises that case by its
            ' message text and sets -1. The match is a substring test, so any line that contains
            ' the text TAKEN counts as taken.
            lastIndex = Enumerable.Range(0, arr.Count()).Where(Function(x) arr(x).Contains("TAKEN")).Last
        Catch ex As Exception
            If ex.Message.Contains("Sequence contains no elements") Then
                lastIndex = -1
                If arr.Length = 0 Then
                    OccupiedData = list
                    Return list ' No occupied items
                End If
                If arr.Length > 0 Then
                    If arr(0).Trim = "" Then
                        OccupiedData = list
                        Return list ' No occupied items
                    End If
                End If
            End If
        End Try


        Dim index As Integer = 0
        ' The batch is the next total lines after the last taken one, cut off at the array end.
        ' Example: lastIndex 24, total 25 and 60 elements give 25..49; with no marks, lastIndex -1
        ' gives 0..24. If the last element is taken, startIdx passes endIdx, the list comes back
        ' empty, and the file is still rewritten.
        Dim startIdx As Integer = Math.Max(lastIndex + 1, 0)
        Dim endIdx As Integer = Math.Min(lastIndex + total, arr.Length - 1)

        If startIdx <= endIdx Then
            For i As Integer = startIdx To endIdx
                ' Blank lines in the range are skipped but still use up a slot, so a batch can
                ' hold fewer than total items; each returned item is the line as it was before the
                ' marker is added.
                If arr(i).ToString.Trim <> "" Then
                    list.Add(arr(i).ToString())
                    ' The tab, TAKEN and dd/MM/yyyy suffix is added in the array, and later calls
                    ' search for this suffix to find where the next batch starts.
                    arr(i) = arr(i) & vbTab & "TAKEN" & vbTab & Format(Now, "dd/MM/yyyy")
                End If
            Next
        End If

        ' Save updated content back to file
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"
        ' WriteAllLines ends every line, the last one included, with a newline, so the next read
        ' sees an extra blank element at the end, which the blank-line check skips.
        System.IO.File.WriteAllLines(path, arr)
        OccupiedData = list
        Return list
    End Function
    Public Sub removeItemInTaxAcTxt(ByVal itm As String)
        Dim path As String = String.Empty
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"
        Dim arr() As String = My.Computer.FileSystem.ReadAllText(path).Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim indexToRemove As Integer
        Try
            indexToRemove = Enumerable.Range(0, arr.Count()).Where(Function(x) arr(x).Contains(itm)).First
        Catch ex As Exception
            If ex.Message.Contains("Sequence contains no elements") Then
                indexToRemove = -1
            End If
        End Try

        ' Copying into an ArrayList allows one element to be removed by index; the join and split
        ' below turn it back into a String array for WriteAllLines.
        Dim list As New ArrayList(arr)

        ' The -1 set by the handler falls outside this range, so nothing is removed.
        If indexToRemove >= 0 AndAlso indexToRemove < list.Count Then
            list.RemoveAt(indexToRemove)
        End If

        ' Save updated content back to file
        Dim updatedList As Object = String.Join(vbNewLine, list.ToArray).Split(New String() {vbNewLine}, StringSplitOptions.None)
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"
        File.WriteAllLines(path, updatedList)

    End Sub
    Public Function OccupiedTaxAcTakenTxt(Optional ByVal total As Integer = 25) As ArrayList
        ' Define the file path
        Dim path As String = String.Empty
        path = Application.StartupPath & "\OPERATION\" & "Operation_TaxAcTxt.txt"

        ' Read all lines from the file
        Dim arr() As String = My.Computer.FileSystem.ReadAllText(path).Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim list As New ArrayList()

        ' Find the last occupied item (containing "TAKEN")
        Dim lastIndex As Integer
        Try
            lastIndex = Enumerable.Range(0, arr.Count()).Where(Function(x) arr(x).Contains("TAKEN")).Last
        Catch ex As Exception
            If ex.Message.Contains("Sequence contains no elements") Then
                lastIndex = -1
                If arr.Length = 0 Then
                    OccupiedData = list
                    Return list ' No occupied items
                End If
                If arr.Length > 0 Then
                    If arr(0).Trim = "" Then
                        OccupiedData = list
                        Return list ' No occupied items
                    End If
                End If
            End If
        End Try


        ' Reached when the file has lines but none is marked; unlike the returns above, this path
        ' does not update OccupiedData.
        If lastIndex = -1 Then
            Return list ' No occupied items
        End If

        ' Mark the first 'total' items as taken and collect them in the list
        Dim index As Integer = 0
        Try
            ' An index past the last element throws, and the empty handler ends the loop, so a
            ' short file returns every element it has. Example: 10 lines written by WriteAllLines
            ' split into 11 elements, so with total 25 eleven items come back, the last one empty.
            For i As Integer = 0 To total - 1
                list.Add(arr(i).ToString())
                arr(i) = arr(i) & vbTab & "TAKEN" & vbTab & Format(Now, "dd/MM/yyyy")
            Next
        Catch ex As Exception

        End Try

        OccupiedData = list
        Return list
    End Function

#Region " To Restore Sales And Purchase DataBase"

    ''' <summary>
    ''' Applies one schema change for the account pcode/Pname to each of the twelve _TaxAc tables in
    ''' the tax database: Remove 0 adds six Double columns, Remove 2 renames them from the name
    ''' stored in party to Pname, and any other value drops them. The statements are built once, for
    ''' the first table, and re-targeted to each later table by replacing the table name.
    ''' </summary>
    Public Sub RemoveUnusedFieldForTaxAcDetailsTable(ByVal Pname As String, ByVal pcode As String, Optional ByVal Remove As Integer = 0)
        Dim daa As New OleDbDataAdapter
        Dim sql As String = String.Empty
        Dim table As String = String.Empty
        Dim prevtable As String = String.Empty
        Dim addcol As String = String.Empty
        Dim prefix As String = String.Empty
        Dim upcon As String = String.Empty
        Dim upset As String = String.Empty
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Strupsql As String = String.Empty
        Dim shortnamecursor As String = String.Empty

        Dim AccountOfConAccount As String = String.Empty
        Dim AccountSaleFld As String = String.Empty
        Dim AccountNetSaleFld As String = String.Empty
        Dim AccountOnFld As String = String.Empty
        Dim AccountOnFldForFree As String = String.Empty
        Dim AccountOnFldForFreeOrNot As String = String.Empty
        Dim AccountOnFldForFreeOrNotForFree As String = String.Empty

        Dim OldSaleFld As String = String.Empty
        Dim OldNetSaleFld As String = String.Empty
        Dim OldOnFld As String = String.Empty
        Dim OldOnFldForFree As String = String.Empty
        Dim OldOnFldForFreeOrNot As String = String.Empty
        Dim OldOnFldForFreeOrNotForFree As String = String.Empty

        Dim PcodeBls As String = String.Empty

        Dim con As OleDbConnection
        Dim c1 As OleDbConnection
        Dim dt As DataTable = New DataTable
        ' c1 opens the database behind ADOStrcnn, where party is read; con opens ADOStrcnn5_TaxDB,
        ' where the _TaxAc tables are altered.
        Try
            c1 = New OleDbConnection
            c1.ConnectionString = ADOStrcnn
            c1.Open()

            con = New OleDbConnection
            con.ConnectionString = ADOStrcnn5_TaxDB
            con.Open()

        Catch ex As Exception
            con.Close()
            c1.Close()
        End Try

        ' The same twelve names, in the same order, as _tblList.
        Dim Talist As New ArrayList
        Talist.Add("Sale_TaxAc")
        Talist.Add("Tout_TaxAc")
        Talist.Add("Pack_TaxAc")
        Talist.Add("Pur_TaxAc")
        Talist.Add("Tin_TaxAc")
        Talist.Add("Chal_TaxAc")
        Talist.Add("Credit_TaxAc")
        Talist.Add("Debit_TaxAc")
        Talist.Add("SaleReturn_TaxAc")
        Talist.Add("PurReturn_TaxAc")
        Talist.Add("ToutReturn_TaxAc")
        Talist.Add("TinReturn_TaxAc")

        Dim Tilist As New ArrayList
        Tilist.Add("saledetail")
        Tilist.Add("purchasedetail")
        Tilist.Add("transferoutdetail")
        Tilist.Add("transindetail")
        Tilist.Add("packdetail")
        Tilist.Add("creditdetail")
        Tilist.Add("debitdetail")
        Tilist.Add("salesreturndetail")
        Tilist.Add("PurReturnDetail")
        Tilist.Add("toutreturndetail")
        Tilist.Add("TinReturnDetail")

        Dim accounts As String = String.Empty
        ' KbPartyThreadTsk is called when PartyTableAll is Nothing or has no rows; the second If
        ' reads its Rows, so PartyTableAll must be set after the first call.
        If PartyTableAll Is Nothing Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If
        If PartyTableAll.Rows.Count = 0 Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If
        ' For each detail table, the account values of the distinct tax rates that match a taxplan
        ' name are added to a comma list, which then selects party rows of accounttype 20 that are
        ' not in the list. dt is never cleared, so each Fill adds to the rows of earlier tables
        ' and earlier accounts are added again.
        For i As Integer = 0 To Tilist.Count - 1
            sql = "select distinct SD.taxper,B.taxname,B.account from " & Tilist(i).ToString & " as SD inner join taxplan as B on SD.taxper = B.taxname"
            daa = New OleDbDataAdapter(sql, ADOStrcnn)
            daa.Fill(dt)
            For Each rows As DataRow In dt.Rows
                If accounts.Trim <> "" Then
                    accounts = accounts & "," & rows("account")
                Else
                    accounts = rows("account")
                End If
            Next
            Dim foundRows As DataRow() = PartyTableAll.Select("pcode not in(" & accounts & ") and accounttype=20")

        Next


        For i As Integer = 0 To Talist.Count - 1
            ' prevtable is the table handled in this pass, and table is the one from the pass
            ' before, which is the name the stored statements still carry.
            prevtable = Talist(i)
            If i > 0 Then
                table = Talist(i - 1)
            Else
                table = ""
            End If


            Try
                ' Probe query on the tax database; if it fails, the failure is caught and the pass
                ' still goes on to run its statements, whose errors are shown further down.
                cmd = New OleDbCommand("SELECT * FROM " & prevtable, con)
                dr = cmd.ExecuteReader()
                If IsNothing(dr) Then
                    cmd.Dispose()
                    Continue For
                Else
                    dr.Close()
                    cmd.Dispose()
                End If
            Catch ex As Exception
                cmd.Dispose()

            End Try

            ' Only the first pass that reaches this point builds the statements; every later pass
            ' re-targets them in the Else branch.
            If addcol = "" Then
                If Remove = 0 Then
                    addcol = "ALTER TABLE " & prevtable & " ADD COLUMN "

                    ' ColumnNamePart strips square brackets so the names can sit inside [ ]; in
                    ' Pname, dots also become @ and spaces are removed. Example: pcode P01 and
                    ' Pname "Cash Sale." give the name part CashSale@ and columns such as
                    ' [P01_SALE_AMT_CashSale@] and [P01_CashSale@_FR].
                    PcodeBls = ColumnNamePart(pcode)
                    shortnamecursor = Replace(Pname, ".", "@")
                    shortnamecursor = ColumnNamePart(Replace(shortnamecursor, " ", ""))

                    AccountSaleFld = PcodeBls & "_SALE_AMT_" & shortnamecursor.Trim
                    AccountNetSaleFld = PcodeBls & "_NET_SALE_" & shortnamecursor.Trim
                    AccountOnFld = PcodeBls & "_ON_AMT_" & shortnamecursor.Trim
                    AccountOnFldForFree = PcodeBls & "_ON_AMT_FR_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNot = PcodeBls & "_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNotForFree = PcodeBls & "_" & shortnamecursor.Trim & "_FR"


                    addcol = addcol & " [" & AccountSaleFld & "] Double, [" & AccountNetSaleFld & "] Double, [" & AccountOnFld & "] Double, [" & AccountOnFldForFree & "] Double, [" & AccountOnFldForFreeOrNot & "] Double, [" & AccountOnFldForFreeOrNotForFree & "] Double"

                ElseIf Remove = 2 Then
                    ' Reads the party's current name by pcode and cleans it the same way as Pname
                    ' to form the old column suffix, so the party row must still hold the old name
                    ' when this runs. If the lookup fails or finds no row, AccountOfConAccount
                    ' stays empty.
                    Try
                        cmd = New OleDbCommand("SELECT pname FROM party where pcode=?", c1)
                        cmd.Parameters.AddWithValue("?", pcode)
                        dr = cmd.ExecuteReader()
                        If IsNothing(dr) Then
                            cmd.Dispose()
                            Continue For
                        End If
                        If dr.HasRows Then
                            dr.Read()
                            AccountOfConAccount = dr(0)
                            AccountOfConAccount = Replace(AccountOfConAccount, ".", "@")
                            AccountOfConAccount = ColumnNamePart(Replace(AccountOfConAccount, " ", ""))
                        End If
                        dr.Close()
                        cmd.Dispose()
                    Catch ex As Exception

                    End Try
                    ' The old columns are dropped only after the new ones are added and filled;
                    ' see the run order below.
                    Strupsql = "ALTER TABLE " & prevtable & " DROP COLUMN  "
                    PcodeBls = ColumnNamePart(pcode)

                    OldSaleFld = PcodeBls & "_SALE_AMT_" & AccountOfConAccount.Trim
                    OldNetSaleFld = PcodeBls & "_NET_SALE_" & AccountOfConAccount.Trim
                    OldOnFld = PcodeBls & "_ON_AMT_" & AccountOfConAccount.Trim
                    OldOnFldForFree = PcodeBls & "_ON_AMT_FR_" & AccountOfConAccount.Trim
                    OldOnFldForFreeOrNot = PcodeBls & "_" & AccountOfConAccount.Trim
                    OldOnFldForFreeOrNotForFree = PcodeBls & "_" & AccountOfConAccount.Trim & "_FR"

                    Strupsql = Strupsql & " [" & OldSaleFld & "], [" & OldNetSaleFld & "], [" & OldOnFld & "], [" & OldOnFldForFree & "], [" & OldOnFldForFreeOrNot & "], [" & OldOnFldForFreeOrNotForFree & "]"

                    addcol = "ALTER TABLE " & prevtable & " ADD COLUMN "

                    PcodeBls = ColumnNamePart(pcode)
                    shortnamecursor = Replace(Pname, ".", "@")
                    shortnamecursor = ColumnNamePart(Replace(shortnamecursor, " ", ""))
                    ' When the stored name already equals Pname, ignoring case, there is nothing
                    ' to rename: this pass is skipped, and the same test in the Else branch skips
                    ' every later pass, CreateLinkTablejk included.
                    If AccountOfConAccount.ToUpper = shortnamecursor.ToUpper Then
                        Continue For
                    End If
                    AccountSaleFld = PcodeBls & "_SALE_AMT_" & shortnamecursor.Trim
                    AccountNetSaleFld = PcodeBls & "_NET_SALE_" & shortnamecursor.Trim
                    AccountOnFld = PcodeBls & "_ON_AMT_" & shortnamecursor.Trim
                    AccountOnFldForFree = PcodeBls & "_ON_AMT_FR_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNot = PcodeBls & "_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNotForFree = PcodeBls & "_" & shortnamecursor.Trim & "_FR"

                    addcol = addcol & " [" & AccountSaleFld & "] Double, [" & AccountNetSaleFld & "] Double, [" & AccountOnFld & "] Double, [" & AccountOnFldForFree & "] Double, [" & AccountOnFldForFreeOrNot & "] Double, [" & AccountOnFldForFreeOrNotForFree & "] Double"

                    upset = "UPDATE " & prevtable & " SET "

                    ' Copies each old column into its new counterpart, for example
                    ' [P01_SALE_AMT_CashSale@] = [P01_SALE_AMT_<old name>].
                    upset = upset & " [" & AccountSaleFld & "]=[" & OldSaleFld & "], [" & AccountNetSaleFld & "]=[" & OldNetSaleFld & "], [" & AccountOnFld & "]=[" & OldOnFld & "], [" & AccountOnFldForFree & "]=[" & OldOnFldForFree & "], [" & AccountOnFldForFreeOrNot & "]=[" & OldOnFldForFreeOrNot & "], [" & AccountOnFldForFreeOrNotForFree & "]=[" & OldOnFldForFreeOrNotForFree & "]"


                Else
                    ' Any Remove value other than 0 and 2 drops the six columns built from Pname.
                    addcol = "ALTER TABLE " & prevtable & " DROP COLUMN  "

                    PcodeBls = ColumnNamePart(pcode)
                    shortnamecursor = Replace(Pname, ".", "@")
                    shortnamecursor = ColumnNamePart(Replace(shortnamecursor, " ", ""))

                    AccountSaleFld = PcodeBls & "_SALE_AMT_" & shortnamecursor.Trim
                    AccountNetSaleFld = PcodeBls & "_NET_SALE_" & shortnamecursor.Trim
                    AccountOnFld = PcodeBls & "_ON_AMT_" & shortnamecursor.Trim
                    AccountOnFldForFree = PcodeBls & "_ON_AMT_FR_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNot = PcodeBls & "_" & shortnamecursor.Trim
                    AccountOnFldForFreeOrNotForFree = PcodeBls & "_" & shortnamecursor.Trim & "_FR"

                    addcol = addcol & " [" & AccountSaleFld & "], [" & AccountNetSaleFld & "], [" & AccountOnFld & "], [" & AccountOnFldForFree & "], [" & AccountOnFldForFreeOrNot & "], [" & AccountOnFldForFreeOrNotForFree & "]"

                End If

            Else
                If Remove = 2 Then

                    If AccountOfConAccount.ToUpper = shortnamecursor.ToUpper Then
                        Continue For
                    End If

                    ' Replace swaps every occurrence of the previous table name in the whole
                    ' statement, so this relies on that name not appearing inside a column name.
                    ' Example: ALTER TABLE Sale_TaxAc ADD COLUMN ... becomes ALTER TABLE
                    ' Tout_TaxAc ADD COLUMN ... on the second pass.
                    addcol = Replace(addcol, table, prevtable)
                    Strupsql = Replace(Strupsql, table, prevtable)
                    upset = Replace(upset, table, prevtable)

                Else

                    addcol = Replace(addcol, table, prevtable)

                End If

            End If

            Try
                ' A rename runs ADD, then UPDATE to copy the values, then DROP; any other order
                ' would either drop values before they are copied or copy into columns that do not
                ' exist yet. A failure shows its message and skips only the rest of that table's
                ' statements.
                If Remove = 2 Then
                    cmd = New OleDbCommand(addcol, con)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    cmd = New OleDbCommand(upset, con)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    cmd = New OleDbCommand(Strupsql, con)
                    cmd.ExecuteNonQuery()

                Else
                    cmd = New OleDbCommand(addcol, con)
                    cmd.ExecuteNonQuery()


                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try
            ' Runs on every pass that reaches this point, whether or not the statements succeeded.
            CreateLinkTablejk(prevtable, "")
            cmd.Dispose()
        Next


        ' Final cleanup; any error here is ignored.
        Try
            cmd.Dispose()
            con.Close()
            c1.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the text with every [ and ] removed, and an empty string for Nothing, so callers can
    ''' wrap the result in brackets.
    ''' </summary>
    Private Shared Function ColumnNamePart(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("[", "").Replace("]", "")
    End Function

#End Region

End Class
