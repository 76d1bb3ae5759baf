' Builds the working data for a VAT report in a separate Access database and keeps that database's
' file and tables in place. asPrepairVatReport saves the report options into vatPARAMETER and
' empties the temp tables for the transaction types selected. For each of those types it calls
' asBreakInvoiceInTaxDetails and then asMakeVatDataFromInvoiceWiseTaxDetailTable, and it can add a
' shortage/breakage summary row. The other routines create the database file, its tables and
' copied table structures when they are missing. Every routine runs under On Error Resume Next, so
' a failing statement is skipped silently and only return values show success.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop.Access
Partial Module as_mdlInvoiceWiseTaxCalculation

    ''' <summary>
    ''' Returns 1 plus one for each call to asBreakInvoiceInTaxDetails that returned True. For
    ''' example, with sale and purchase selected and both breaks succeeding, the result is 3. Each
    ''' type flag is compared with 1, so any other value leaves that type out. With asRefreshData
    ''' False, no break runs and the result stays 1, but the VAT aggregation still runs on whatever
    ''' tax detail already exists.
    ''' </summary>
    Public Function asPrepairVatReport(ByRef stateCode As Integer, ByRef xDt1 As Date, ByRef xDt2 As Date, Optional ByRef sSale As Integer = 0, Optional ByRef sTout As Integer = 0, Optional ByRef sPur As Integer = 0, Optional ByRef sTin As Integer = 0, Optional ByRef sCredit As Integer = 0, Optional ByRef sDebit As Integer = 0, Optional ByRef asRefreshData As Boolean = True, Optional ByRef MakeVatSeparate As Boolean = True, Optional ByRef asOnAmount As String = "NETAMOUNT", Optional ByRef sShortage As Integer = 0, Optional ByRef sBreakage As Integer = 0, Optional ByRef VoucherAmountCash As Double = 0, Optional ByRef VoucherAmountCheque As Double = 0, Optional ByRef asDateType As String = "INVDATE", Optional ByRef asIncludeCST As Boolean = False, Optional ByRef asInputTaxCarryForword As Boolean = False, Optional ByRef CalculateAllInvoice As Boolean = False, Optional ByRef grossFld As Integer = 0) As Integer
        ' From here on an error does not stop the report. A failed statement is skipped and the
        ' next one runs on whatever state is left, such as an unopened recordset or an unchanged
        ' table.
        On Error Resume Next
        Dim TotalInvoice, RetVal As Integer
        Dim xdt1St, xdt2St, sqlSt As String
        xdt1St = Format(xDt1, "MM/dd/yyyy")
        xdt2St = Format(xDt2, "MM/dd/yyyy")
        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        Dim cn As ADODB.Connection
        cn = New ADODB.Connection
        cn.ConnectionString = vatConStr
        cn.Open()
        Dim xdtFrom, xdtTo As Date
        xdtFrom = xDt1
        xdtTo = xDt2
        sqlSt = "SELECT * FROM vatPARAMETER"
        ' Cursor type 3 (static) gives a reliable RecordCount, which the next check needs to
        ' choose between insert and update.
        rs.Open(sqlSt, cn, 3)
        ' An empty table gets one new row with includecst set to 0. Otherwise onamount is changed
        ' in every existing row. Quotes in asOnAmount are doubled so the SQL literal stays intact.
        If rs.RecordCount = 0 Then
            sqlSt =
            "insert into vatparameter (onamount,includecst)values('" &
            Replace(asOnAmount, "'", "''") & "',0" & ")"
        Else
            sqlSt =
            "Update vatparameter set onamount='" &
            Replace(asOnAmount, "'", "''") & "'"
        End If
        cn.Execute(sqlSt)
        ' This UPDATE has no WHERE clause, so every row of vatparameter gets the same print flags,
        ' voucher amounts and gross field. It relies on the insert or update above having left at
        ' least one row.
        sqlSt = "Update vatparameter set printsale=" & sSale & ", " &
        "printtout=" & sTout & ", " &
        "printpur=" & sPur & ", " &
        "printtin=" & sTin & ", " &
        "printcredit=" & sCredit & ", " &
        "printdebit=" & sDebit & ", " &
        "printshortage=" & sShortage & ", " &
        "printbreakage=" & sBreakage & "," &
        "VoucherDrAmountcash=" & VoucherAmountCash & "," &
        "VoucherDrAmountcheque=" & VoucherAmountCheque & "," &
        "sumfieldsforgrossturnover=" & grossFld.ToString

        cn.Execute(sqlSt)
        If rs IsNot Nothing Then
            rs.Close()
        End If
        rs = New ADODB.Recordset
        ' The temp table for a type is emptied only when that type is selected and a refresh is
        ' asked for. This keeps the earlier rows when asRefreshData is False.
        If sCredit = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp06credit"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If

        If sDebit = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp05debit"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If
        If sSale = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp01Sale"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If
        If sTout = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp02Tout"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If
        If sPur = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp03Purchase"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If
        If sTin = 1 Then
            If asRefreshData Then
                sqlSt = ""
                sqlSt = "delete * from temp04Tin"
                rs.Open(sqlSt, cn, 3, 2)
            End If
        End If
        ' Unlike the per-type tables, the breakage table is emptied on every call, so a
        ' shortage/breakage row from an earlier run never stays.
        cn.Execute("delete * from temp07breakage")
        Dim sDate1, sDate2, sinvno1, sinvno2, sLocCode, saccType, sTaxName, asMultiTaxName As String
        sDate1 = ""
        sDate2 = ""
        sinvno1 = ""
        sinvno2 = ""
        sLocCode = ""
        saccType = ""
        sTaxName = ""
        asMultiTaxName = ""
        Dim v As Integer
        v = 0
        ' The counter starts at 1 before any break runs. The return value is therefore never below
        ' 1, even when nothing succeeds.
        v = v + 1
        TotalInvoice = 0
        Dim xdt As Date
        ' The window for the earlier credit and debit pass ends one day before the report end date
        ' and starts six months before that. For example, an end date on the 31st gives a window
        ' from the 30th six months earlier to the 30th.
        xdt = DateAdd(DateInterval.Day, -1, xdtTo)
        Dim xDate1, xDate2 As String
        xDate1 = Format((DateAdd(DateInterval.Month, -6, xdt)), "MM/dd/yyyy")
        xDate2 = Format((xdt), "MM/dd/yyyy")
        Dim xTransName As String = ""
        Dim retFlag As Boolean = False
        ' Credit (code 6) and debit (code 5) are first broken and aggregated over that earlier
        ' six-month window, always by SDATE and invdate. Their report-period pass comes later,
        ' after the transfers in.
        If sCredit = 1 Then
            If asRefreshData Then
                RetVal = 6
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, _
                (DateAdd(DateInterval.Month, -6, xdt)), xdt, 1, TotalInvoice, "SDATE")
                ' A True return adds one to the result. A False return changes nothing and is not
                ' reported in any other way.
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("CREDIT", stateCode,
                (DateAdd(DateInterval.Month, -6, xdt)), xdt, "invdate")
            End If
        End If
        retFlag = False
        If sDebit = 1 Then
            If asRefreshData Then
                RetVal = 5
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName,
                (DateAdd(DateInterval.Month, -6, xdt)), xdt, 1, TotalInvoice, "SDATE")
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("DEBIT", stateCode,
                (DateAdd(DateInterval.Month, -6, xdt)), xdt, "invdate")
            End If
        End If
        retFlag = False
        ' Sale (1) and transfer out (2) use the report dates as given, filtered on SDATE for the
        ' break and invdate for the aggregation.
        If sSale = 1 Then
            If asRefreshData Then
                RetVal = 1
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, "SDATE")
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("SALE", stateCode, xdtFrom, xdtTo, "invdate")
            End If
        End If
        retFlag = False
        If sTout = 1 Then
            If asRefreshData Then
                RetVal = 2
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, "SDATE")
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("TRANSFEROUT", stateCode, xdtFrom, xdtTo, "invdate")
            End If
        End If
        retFlag = False
        If sPur = 1 Then
            If asRefreshData Then
                RetVal = 3
                xTransName = ""
                ' Purchase (3) and transfer in (4) differ from the other types: both the break and
                ' the aggregation use the caller's asDateType instead of the fixed SDATE or
                ' invdate.
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, asDateType)
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("PURCHASE", stateCode, xdtFrom, xdtTo, asDateType)
            End If
        End If
        retFlag = False
        If sTin = 1 Then
            If asRefreshData Then
                RetVal = 4
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, asDateType)
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("TRANSFERIN", stateCode, xdtFrom, xdtTo, asDateType)
            End If
        End If
        retFlag = False
        ' This is the second debit pass, now over the report period. With a refresh it runs the
        ' break again and can add a second point to the result. The aggregation also builds a
        ' DEBIT-BACK set next to DEBIT.
        If sDebit = 1 Then
            If asRefreshData Then
                RetVal = 5
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, "SDATE")
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("DEBIT", stateCode, xdtFrom, xdtTo, "invdate")
                asMakeVatDataFromInvoiceWiseTaxDetailTable("DEBIT-BACK", stateCode, xdtFrom, xdtTo, "invdate")
            End If
        End If
        retFlag = False
        ' The second credit pass, over the report period, mirrors the debit one and adds
        ' CREDIT-BACK after CREDIT.
        If sCredit = 1 Then
            If asRefreshData Then
                RetVal = 6
                xTransName = ""
                retFlag = asBreakInvoiceInTaxDetails(RetVal, xTransName, xdtFrom, xdtTo, 1, TotalInvoice, "SDATE")
                If retFlag = False Then
                Else
                    v = v + 1
                End If
            End If
            If MakeVatSeparate = True Then
                asMakeVatDataFromInvoiceWiseTaxDetailTable("CREDIT", stateCode, xdtFrom, xdtTo, "invdate")
                asMakeVatDataFromInvoiceWiseTaxDetailTable("CREDIT-BACK", stateCode, xdtFrom, xdtTo, "invdate")
            End If
        End If
        retFlag = False
        Dim asPcs, asQty, asTotalAmount As Double
        Dim asBrPcs, asBrQty, asBrTotalAmount As Double
        asPcs = 0
        asQty = 0
        asTotalAmount = 0
        asBrPcs = 0
        asBrQty = 0
        asBrTotalAmount = 0
        ' invtaxdetail is emptied whenever shortage or breakage is selected, before either
        ' calculation runs.
        If (sShortage + sBreakage) > 0 Then
            cn.Execute("delete from invtaxdetail")
        End If
        If sShortage = 1 Then
            ' Both calculations use cdt1 and cdt2 rather than xDt1 and xDt2. They receive the open
            ' connection and fill their totals through ByRef arguments.
            asShortageBreakageCalcTest("SHORTAGE", cdt1, cdt2, cn, asQty, asPcs, asTotalAmount)
        End If
        If sBreakage = 1 Then
            asShortageBreakageCalcTest("BREAKAGE", cdt1, cdt2, cn, asBrQty, asBrPcs, asBrTotalAmount)
        End If
        If (sShortage + sBreakage) > 0 Then
            Dim asOnAmount1, aspcs1, asQty1 As Double
            ' The row is written as follows: summed quantities go to OnAmount, summed pieces go to
            ' NetAmount, and summed total amounts go to TaxAmount, in that column order.
            asOnAmount1 = asQty + asBrQty
            aspcs1 = asPcs + asBrPcs
            asQty1 = asTotalAmount + asBrTotalAmount
            sqlSt = "Insert into temp07breakage (transname,OnAmount,NetAmount,TaxAmount)values('SHORTBREAK'," &
      asOnAmount1 & "," &
      aspcs1 & "," &
      asQty1 & ")"
            cn.Execute(sqlSt)
        End If

        asPrepairVatReport = v
    End Function

    Public Sub asCheckVatDatabase(Optional ByRef ClearTableIfExist As Boolean = True)
        On Error Resume Next
        Dim n As String
        Dim tbl() As String
        Dim i As Integer
        Dim vatDbName As String
        i = 0
        vatDbName = asVatDbName()
        ' The VAT database is created only when its .mdb file is missing from WArea. An existing
        ' file is left as it is.
        If Not (System.IO.File.Exists(WArea & "\" & vatDbName & ".mdb")) Then
            asCreateNewDatabase(vatDbName & ".mdb")
        End If
        n = " "
        tbl = Split(n, ":")
    End Sub

    ''' <summary>
    ''' Reports whether tblName exists in the VAT database. When it does and ClearIfTableFound is
    ''' True, all its rows are deleted and the table is kept. It returns False when the table is
    ''' absent or the catalog cannot be read.
    ''' </summary>
    Private Function asCheckTable090713(ByRef tblName As String, Optional ByRef ClearIfTableFound As Boolean = True) As Boolean
        On Error Resume Next
        Dim dbp1 As String
        Dim retFlag As Boolean
        Dim cn As ADODB.Connection
        cn = New ADODB.Connection
        dbp1 = vatConStr
        cn.Open(dbp1)
        Dim objCat As ADOX.Catalog
        objCat = New ADOX.Catalog
        retFlag = False
        ' Giving the catalog the connection string opens its own connection to read the schema,
        ' separate from cn.
        objCat.ActiveConnection = dbp1
        Dim row As ADOX.Table
        For Each row In objCat.Tables
            ' Names are compared in upper case, so the match ignores case.
            If tblName.ToUpper = row.Name.ToUpper Then
                retFlag = True
                Exit For
            End If
        Next
        ' The catalog is released before the delete, so only cn is still in use when the rows are
        ' removed.
        objCat = Nothing
        If retFlag Then
            If ClearIfTableFound Then
                cn.Execute("delete * from " & tblName)
            End If
        End If
        ' State 1 means open. Checking it avoids calling Close on a connection whose Open failed.
        If cn.State = 1 Then
            cn.Close()
        End If
        asCheckTable090713 = retFlag
    End Function

    Public Sub asCreateNewDatabase(ByRef dbName As String, Optional ByRef dbLocation As String = "")
        On Error Resume Next
        Dim dbNameNew As String
        If Not (System.IO.File.Exists(WArea & "\" & dbNameNew & ".mdb")) Then
            asCreateTableFromMainDatabase(dbNameNew & ".mdb", "company", 0)
        End If
        ' The name comes from asVatDbName. The file must be created before
        ' asCreateTableForVatComputation can add tables to it, which is why these calls run in
        ' this order.
        dbNameNew = asVatDbName()
        asCreateAccessDatabaseForVatComputation(WArea & "\" & dbNameNew & ".mdb")
        asCreateTableForVatComputation(WArea & "\" & dbNameNew & ".mdb")
    End Sub

    ''' <summary>
    ''' Copies a table's columns from the main database into the VAT database. A SELECT INTO builds
    ''' the table with its rows, and with ClearTable True those rows are then deleted, leaving the
    ''' structure only.
    ''' </summary>
    Public Function asCreateTableFromMainDatabase(ByRef CallerDatabaseName As String, ByRef tblName As String, Optional ByRef ClearTable As Boolean = True) As String
        On Error Resume Next
        Dim sqlSt As String
        Dim wrkSpaces As Object
        ' When the table is not in the main database, a message naming it is returned and nothing
        ' is opened. No message is set on the other path.
        If as_CheckTableExisting(tblName) = False Then
            Return tblName & " not found in main database"
        End If
        Dim CurnConfig As DAO.Database
        Dim configDBName As String
        configDBName = asVatDbName()
        ' The VAT database is opened through DAO with the password D_pwd as a non-exclusive,
        ' writable database.
        CurnConfig = wrkSpaces(0).OpenDatabase(WArea & "\" & configDBName & ".mdb", False, False, ";pwd=" & D_pwd)
        sqlSt = ""
        sqlSt = "select * into " & tblName &
        " from " & fileName & "." & tblName
        CurnConfig.Execute(sqlSt)
        If ClearTable Then
            sqlSt = "delete * from " & tblName
            CurnConfig.Execute(sqlSt)
        End If
    End Function
    ''' <summary>
    ''' Creates an empty Access file at the given path through a late-bound ADOX catalog using the
    ''' Jet 4.0 provider.
    ''' </summary>
    Public Sub asCreateAccessDatabaseForVatComputation(ByRef sDatabaseToCreate)
        On Error Resume Next
        Dim cat
        cat = CreateObject("ADOX.Catalog")
        ' Catalog.Create raises an error when the file already exists. On Error Resume Next hides
        ' that error, so the call then does nothing.
        cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDatabaseToCreate & ";Jet OLEDB:Engine Type=4;")
        cat = Nothing
    End Sub
End Module
