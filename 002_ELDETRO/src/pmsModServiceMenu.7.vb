' Provides helpers over ADO connections: one compares the columns of two tables, one qualifies a
' column list with a table name, and one adds missing Stock rows for a product's batches.
' Sk_SameFldTwoTbl returns a comma list of the columns that both tables share with the same type,
' and its output has the plain "A,B" form that jkMakeProperField expects.
' mkm_AddMissedBatchWithoutMfg_Product opens its own connection from pms.ADOStrcnn. It unions the
' batch rows for one product from opening stock and 21 transaction tables, then inserts a Stock
' record for each batch that Stock does not yet hold. The members share no module state.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Partial Module pmsModServiceMenu
    ''' <summary>
    ''' Returns a comma-separated list of the column names of P_Tbl1 that also exist in P_Tbl2 with
    ''' the same ADO type code. Columns named in the comma list P_WithoutFld are left out. The names
    ''' keep P_Tbl1's spelling and column order. Example: table 1 has ID(3), NAME(202), QTY(5),
    ''' table 2 has id(3), Name(200), QTY(5), and P_WithoutFld is "Qty". The result is "ID", because
    ''' NAME's type differs and QTY is excluded. If nothing matches, the result is the empty string.
    ''' </summary>
    Public Function Sk_SameFldTwoTbl(ByRef P_Tbl1 As Object, ByRef P_Tbl2 As Object, ByRef Con As ADODB.Connection, ByRef P_WithoutFld As Object) As Object
        'On Error Resume Next
        Dim L_Rs1 As New ADODB.Recordset
        Dim L_Rs2 As New ADODB.Recordset
        Dim L_CommFieldName As String
        Dim L_F1 As String
        Dim L_F2 As Object
        Dim L_FldType1 As String
        Dim L_FldType2 As String
        Dim L_ArrayField() As String
        Dim L_Counter As Integer
        Dim L_Counter1 As Integer
        Dim L_FldChk As Integer
        Dim L_Sno As Integer
        Dim L_Select As String
        ' Starts empty so the first matching name is added without a leading comma.
        L_CommFieldName = ""
        ' The table name is concatenated straight into the SQL, so P_Tbl1 and P_Tbl2 must be plain
        ' table names. Only the Fields collection of each recordset is read; the rows are never
        ' visited.
        L_Select = "Select * From " & P_Tbl1 & ""
        ' Cursor type 3 is a static cursor, and the -1 leaves the lock type unspecified; nothing
        ' is written through either recordset.
        L_Rs1.Open(L_Select, Con, 3, -1)
        L_Select = "Select * From " & P_Tbl2 & ""
        L_Rs2.Open(L_Select, Con, 3, -1)
        For L_Counter = 0 To L_Rs1.Fields.Count - 1
            L_F1 = L_Rs1.Fields(L_Counter).Name
            ' The ADO DataTypeEnum value is kept as text and compared numerically through Val
            ' further down, e.g. 3 for an integer column.
            L_FldType1 = CStr(L_Rs1.Fields(L_Counter).Type)
            'Check The Fieldname Is Promsted In Without Fieldlist
            L_FldChk = 5
            ' The exclusion list is split again for every column of table 1. An empty P_WithoutFld
            ' yields one empty entry, which matches no column name.
            L_ArrayField = Split(CStr(P_WithoutFld), ",")
            For L_Counter1 = LBound(L_ArrayField) To UBound(L_ArrayField)
                ' The exclusion match ignores case and surrounding spaces on both sides, so " qty
                ' " excludes a column named QTY.
                If L_ArrayField(L_Counter1).ToUpper.Trim = L_F1.ToUpper.Trim Then
                    L_FldChk = 0
                    Exit For
                End If
            Next
            ' Only columns that survived the exclusion check are searched for in table 2.
            If L_FldChk > 0 Then
                For L_Sno = 0 To L_Rs2.Fields.Count - 1
                    L_F2 = L_Rs2.Fields(L_Sno).Name
                    L_FldType2 = CStr(L_Rs2.Fields(L_Sno).Type)
                    ' Names are compared case-insensitively but without trimming, unlike the
                    ' exclusion check above.
                    If L_F1.ToUpper = L_F2.ToString.ToUpper Then
                        'CR CHANGE FOR CHECKING DATATYPE 
                        If Val(L_FldType1) = Val(L_FldType2) Then
                            If L_CommFieldName = "" Then
                                L_CommFieldName = L_F1
                            Else
                                L_CommFieldName = L_CommFieldName & "," & L_F1
                            End If
                            ' Stops at the first column of table 2 that matches, so each name of
                            ' table 1 is appended at most once.
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        ' The return value is assigned before the cleanup below, so setting L_CommFieldName to
        ' Nothing afterwards does not change what the caller receives.
        Sk_SameFldTwoTbl = L_CommFieldName
        ' State 1 means open; both recordsets are closed before the locals are cleared.
        If L_Rs1 IsNot Nothing Then
            If L_Rs1.State = 1 Then L_Rs1.Close()
        End If
        If L_Rs2 IsNot Nothing Then
            If L_Rs2.State = 1 Then L_Rs2.Close()
        End If
        ' These assignments only reset local references and zero the integers; they have no effect
        ' outside the function.
        L_F1 = Nothing
        L_F2 = Nothing
        L_FldType1 = Nothing
        L_FldType2 = Nothing
        L_ArrayField = Nothing
        L_Counter = Nothing
        L_Counter1 = Nothing
        L_FldChk = Nothing
        L_Sno = Nothing
        L_CommFieldName = Nothing
        L_Rs1 = Nothing
        L_Rs2 = Nothing
        L_Select = Nothing
    End Function
    ''' <summary>
    ''' Prefixes every entry of a comma list with TName and a dot. For example, "ID,NAME" with
    ''' "Stock" gives "Stock.ID,Stock.NAME". Entries are not trimmed, so "ID, NAME" gives
    ''' "Stock.ID,Stock. NAME". An empty rfields splits into one empty entry and yields "Stock.".
    ''' The result is returned as Object because the function declares no return type.
    ''' </summary>
    Public Function jkMakeProperField(ByVal rfields As String, ByVal TName As String)
        'On Error Resume Next
        Dim L_arrayname() As String
        Dim L_Counter1 As Integer
        Dim L_withTname As String
        L_arrayname = Split(rfields, ",")
        For L_Counter1 = LBound(L_arrayname) To UBound(L_arrayname)
            ' L_withTname starts as Nothing, which VB treats as equal to "", so the first entry is
            ' written without a leading comma.
            If L_withTname = "" Then
                L_withTname = TName & "." & L_arrayname(L_Counter1) & ""
            Else
                L_withTname = L_withTname & "," & TName & "." & L_arrayname(L_Counter1) & ""
            End If
        Next L_Counter1
        jkMakeProperField = L_withTname
        L_Counter1 = Nothing
        L_withTname = Nothing
        L_arrayname = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds missing Stock rows for the product numbered P_Pno. It collects every distinct
    ''' product/batch pair seen in opening stock or in any of 21 transaction tables and adds a Stock
    ''' record for each pair that has no Stock row yet. It uses its own connection, not one supplied
    ''' by the caller.
    ''' </summary>
    Public Sub mkm_AddMissedBatchWithoutMfg_Product(ByVal P_Pno As Long)
        'On Error Resume Next
        Dim Qry1, Qry2, Qry3, Qry4, Qry5, Qry6, Qry7, Qry8, Qry9, Qry10, _
        Qry11, Qry12, Qry13, Qry14, Qry15, Qry16, Qry17, Qry18, Qry19, Qry20, _
        Qry21, Qry22, Qry As String
        Dim L_RecordCount As Integer
        Dim L_BatchNo, L_LastBatchNo, L_MatchBatch As String
        Dim L_Pno As String
        Dim L_Recover As Integer
        Dim CN As New Connection
        ' The -1 leaves the connection options unspecified; every recordset in this routine runs
        ' on this connection.
        CN.Open(pms.ADOStrcnn, "", "", -1)
        Dim L_Rs As New ADODB.Recordset
        Dim L_Rs1 As New ADODB.Recordset
        'From Prodstockopening---STKOPN

        Qry1 = "SELECT Prodstockopening.pno1 As Pno1,Prodstockopening.Batchno As Batchno,'' As sdate,First(Prodstockopening.Expdate) As Expdate," & _
        "First(prodstockopening.Mrp) As mrp,First(prodstockopening.Purchaserate) As purchaserate," & _
        "First(prodstockopening.Salerate) As salerate,First(prodstockopening.Netrate) As netrate FROM " & _
        "prodstockopening  where prodstockopening.pno1=" & CStr(P_Pno) & " " & _
        " Group By Prodstockopening.pno1,Prodstockopening.Batchno"

        'From Purchase---PUR

        Qry2 = "SELECT purchasedetail.pno1 As Pno1, purchasedetail.batchno As Batchno, First(purchase.sdate) AS sdate," & _
        "First(Purchasedetail.Expdate) As Expdate, First(purchasedetail.mrp) AS mrp, First(purchasedetail.purchaserate) AS purchaserate, " & _
        "First(purchasedetail.salerate) AS salerate, First(purchasedetail.netrate) AS netrate FROM " & _
        "purchase INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno Where purchasedetail.pno1=" & CStr(P_Pno) & " GROUP BY purchasedetail.pno1,purchasedetail.batchno"

        'From Transferin---TIN

        Qry3 = "SELECT Transferindetail.pno1 As Pno1, Transferindetail.batchno As Batchno, First(Transferin.sdate) AS sdate," & _
        "First(Transferindetail.Expdate) As Expdate, First(Transferindetail.mrp) AS mrp, First(Transferindetail.purchaserate) AS purchaserate," & _
        " First(Transferindetail.salerate) AS salerate, First(Transferindetail.netrate) AS netrate FROM Transferin INNER JOIN" & _
        " Transferindetail ON Transferin.sno = Transferindetail.sno where TransferInDetail.pno1=" & CStr(P_Pno) & " GROUP BY Transferindetail.pno1,Transferindetail.batchno"

        'From Challan---CHA

        Qry4 = "SELECT challandetail.pno1 As Pno1, challandetail.batchno As Batchno, First(challan.sdate) AS sdate," & _
        "First(Challandetail.Expdate) As Expdate, First(challandetail.mrp) AS mrp, First(challandetail.purchaserate) AS purchaserate," & _
        " First(challandetail.salerate) AS salerate, First(challandetail.netrate) AS netrate FROM challan INNER JOIN challandetail ON challan.sno = challandetail.sno Where " & _
        " challandetail.pno1=" & CStr(P_Pno) & "  GROUP BY challandetail.pno1, challandetail.batchno"

        'From Sale---SAL

        Qry5 = "SELECT saledetail.pno1 As Pno1, saledetail.batchno As Batchno, First(sale.invdate) AS sdate," & _
        "First(Saledetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (sale INNER JOIN saledetail ON sale.invno = saledetail.invno)" & _
        " INNER JOIN product ON saledetail.pno1 = product.pno1 Where " & _
        " saledetail.pno1=" & CStr(P_Pno) & "  GROUP BY saledetail.pno1, saledetail.batchno"

        'From Transferout---TOUT

        Qry6 = "SELECT Transferoutdetail.pno1 As Pno1, Transferoutdetail.batchno As Batchno, First(Transferout.invdate) AS sdate," & _
        "First(Transferoutdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno)" & _
        " INNER JOIN product ON Transferoutdetail.pno1 = product.pno1 Where " & _
        " TransferOutdetail.pno1=" & CStr(P_Pno) & "  GROUP BY Transferoutdetail.pno1, Transferoutdetail.batchno"

        'From Pack---PACK

        Qry7 = "SELECT Packdetail.pno1 As Pno1, Packdetail.batchno As Batchno, First(Pack.invdate) AS sdate," & _
        "First(Packdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Pack INNER JOIN" & _
        " Packdetail ON Pack.invno = Packdetail.invno) INNER JOIN product ON Packdetail.pno1 = product.pno1 Where " & _
        " Packdetail.pno1=" & CStr(P_Pno) & "  GROUP BY Packdetail.pno1, Packdetail.batchno"

        'From Sample---SAMP

        Qry8 = "SELECT Sampledetail.pno1 As Pno1, Sampledetail.batchno As Batchno, First(Sample.invdate) AS sdate," & _
        "First(Sampledetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Sample INNER JOIN Sampledetail" & _
        " ON Sample.invno = Sampledetail.invno) INNER JOIN product ON Sampledetail.pno1 = product.pno1 Where " & _
        " Sampledetail.pno1=" & CStr(P_Pno) & "  GROUP BY Sampledetail.pno1, Sampledetail.batchno"

        'From Credit--CR

        Qry9 = "SELECT creditdetail.pno1 As Pno1, creditdetail.batchno As Batchno, First(credit.creditdate) AS sdate," & _
        " First(creditdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (credit INNER JOIN creditdetail ON credit.creditno = creditdetail.creditno) INNER JOIN product ON creditdetail.pno1 = product.pno1 Where " & _
        "[creditdetail].[STATUS]='F' And creditdetail.pno1=" & CStr(P_Pno) & "  GROUP BY creditdetail.pno1, creditdetail.batchno"

        'From Debit---DR

        Qry10 = "SELECT Debitdetail.pno1 As Pno1, Debitdetail.batchno As Batchno, First(Debit.creditdate) AS sdate," & _
        " First(Debitdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (Debit INNER JOIN Debitdetail ON Debit.Creditno = Debitdetail.creditno) INNER JOIN product ON Debitdetail.pno1 = product.pno1 Where " & _
        "[Debitdetail].[STATUS]='F' And Debitdetail.pno1=" & CStr(P_Pno) & "  GROUP BY Debitdetail.pno1, Debitdetail.batchno"

        'From Replacein---RIN

        Qry11 = "SELECT replaceindetail.pno1 As Pno1, replaceindetail.batchno As Batchno, First(replacein.creditdate) AS sdate," & _
        " First(replaceindetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (replacein INNER JOIN replaceindetail ON replacein.creditno = replaceindetail.creditno) INNER JOIN product ON replaceindetail.pno1 = product.pno1 Where " & _
        "[replaceindetail].[STATUS]='F' And  replaceindetail.pno1=" & CStr(P_Pno) & "  GROUP BY replaceindetail.pno1, replaceindetail.batchno"

        'From Replaceout---ROUT

        Qry12 = "SELECT replaceoutdetail.pno1 As Pno1, replaceoutdetail.batchno As Batchno, First(replaceout.invdate) AS sdate," & _
        " First(replaceoutdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (replaceout INNER JOIN replaceoutdetail ON replaceout.invno = replaceoutdetail.invno) INNER JOIN product ON replaceoutdetail.pno1 = product.pno1 Where " & _
        " replaceoutdetail.pno1=" & CStr(P_Pno) & "  GROUP BY replaceoutdetail.pno1, replaceoutdetail.batchno"

        'From Shortage---SHORT

        Qry13 = "SELECT Shortagedetail.pno1 As Pno1, Shortagedetail.batchno As Batchno, First(Shortage.invdate) AS sdate," & _
        "First(Shortagedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Shortage INNER JOIN Shortagedetail" & _
        " ON Shortage.invno = Shortagedetail.invno) INNER JOIN product ON Shortagedetail.pno1 = product.pno1 Where " & _
        " Shortagedetail.pno1=" & CStr(P_Pno) & "  GROUP BY Shortagedetail.pno1, Shortagedetail.batchno"

        'From Surplus---SURP

        Qry14 = "SELECT Surplusdetail.pno1 As Pno1, Surplusdetail.batchno As Batchno, First(Surplus.invdate) AS sdate," & _
        "First(Surplusdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Surplus INNER JOIN Surplusdetail" & _
        " ON Surplus.invno = Surplusdetail.invno) INNER JOIN product ON Surplusdetail.pno1 = product.pno1 Where " & _
        " Surplusdetail.pno1=" & CStr(P_Pno) & "  GROUP BY Surplusdetail.pno1, Surplusdetail.batchno"

        'From Breakage---BRKG

        Qry15 = "SELECT Breakagedetail.pno1 As Pno1, Breakagedetail.batchno As Batchno, First(Breakage.invdate) AS sdate," & _
        "First(Breakagedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Breakage INNER JOIN Breakagedetail" & _
        " ON Breakage.invno = Breakagedetail.invno) INNER JOIN product ON Breakagedetail.pno1 = product.pno1 Where " & _
        " Breakagedetail.pno1=" & CStr(P_Pno) & "  GROUP BY Breakagedetail.pno1, Breakagedetail.batchno"

        'From Hold---HOLD

        Qry16 = "SELECT Holddetail.pno1 As Pno1, Holddetail.batchno As Batchno, First(Hold.invdate) AS sdate," & _
        "First(Holddetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Hold INNER JOIN Holddetail" & _
        " ON Hold.invno = Holddetail.invno) INNER JOIN product ON Holddetail.pno1 = product.pno1 Where " & _
        " Holddetail.pno1=" & CStr(P_Pno) & "  GROUP BY Holddetail.pno1, Holddetail.batchno"

        'From Release---RELS

        Qry17 = "SELECT Releasedetail.pno1 As Pno1, Releasedetail.batchno As Batchno, First(Release.invdate) AS sdate," & _
        "First(Releasedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate," & _
        " First(product.salerate) AS salerate,'0' As netrate FROM (Release INNER JOIN Releasedetail" & _
        " ON Release.invno = Releasedetail.invno) INNER JOIN product ON Releasedetail.pno1 = product.pno1 Where " & _
        " Releasedetail.pno1=" & CStr(P_Pno) & "  GROUP BY Releasedetail.pno1, Releasedetail.batchno"

        'From SalesReturn---SRTN

        Qry18 = "SELECT salesreturndetail.pno1 As Pno1, salesreturndetail.batchno As Batchno, First(sale.invdate) AS sdate," & _
        " First(salesreturndetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (sale INNER JOIN salesreturndetail ON sale.invno = salesreturndetail.creditno) INNER JOIN product ON salesreturndetail.pno1 = product.pno1 Where " & _
        "[salesreturndetail].[STATUS]='F' And salesreturndetail.pno1=" & CStr(P_Pno) & "  GROUP BY salesreturndetail.pno1, salesreturndetail.batchno"

        'From ToutReturn---TOUTRETURN

        Qry19 = "SELECT toutreturndetail.pno1 As Pno1, toutreturndetail.batchno As Batchno, First(transferout.invdate) AS sdate," & _
        " First(toutreturndetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.creditno) INNER JOIN product ON toutreturndetail.pno1 = product.pno1 Where " & _
        "[toutreturndetail].[STATUS]='F' And toutreturndetail.pno1=" & CStr(P_Pno) & "  GROUP BY toutreturndetail.pno1, toutreturndetail.batchno"

        'From TinReturn---TINRETURN

        Qry20 = "SELECT TinReturnDetail.pno1 As Pno1, TinReturnDetail.batchno As Batchno, First(transferin.sdate) AS sdate," & _
        " First(TinReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (transferin INNER JOIN TinReturnDetail ON transferin.sno = TinReturnDetail.creditno) INNER JOIN product ON TinReturnDetail.pno1 = product.pno1 Where " & _
        "[TinReturnDetail].[STATUS]='F' And TinReturnDetail.pno1=" & CStr(P_Pno) & "  GROUP BY TinReturnDetail.pno1, TinReturnDetail.batchno"

        'From PurReturn---PURRETURN

        Qry21 = "SELECT PurReturnDetail.pno1 As Pno1, PurReturnDetail.batchno As Batchno, First(purchase.sdate) AS sdate," & _
        " First(PurReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (purchase INNER JOIN PurReturnDetail ON purchase.sno = PurReturnDetail.creditno) INNER JOIN product ON PurReturnDetail.pno1 = product.pno1 Where " & _
        "[PurReturnDetail].[STATUS]='F' And PurReturnDetail.pno1=" & CStr(P_Pno) & "  GROUP BY PurReturnDetail.pno1, PurReturnDetail.batchno"

        'From PackReturn---PACKRETURN

        Qry22 = "SELECT PackReturnDetail.pno1 As Pno1, PackReturnDetail.batchno As Batchno, First(pack.invdate) AS sdate," & _
        " First(PackReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate," & _
        "'0' As netrate FROM (pack INNER JOIN PackReturnDetail ON pack.invno = PackReturnDetail.creditno) INNER JOIN product ON PackReturnDetail.pno1 = product.pno1 Where " & _
        " PackReturnDetail.pno1=" & CStr(P_Pno) & "  GROUP BY PackReturnDetail.pno1, PackReturnDetail.batchno"

        'Union Over Here
        Qry = Qry1 & " UNION " & Qry2 & " UNION " & Qry3 & " UNION " & Qry4 & " UNION " & Qry5 & " UNION " & Qry6 & " UNION " & Qry7 & " UNION " & Qry8 & " UNION " & Qry9 & " UNION " & Qry10 & " UNION " & Qry11 & " UNION " & Qry12 & " UNION " & Qry13 & " UNION " & Qry14 & " UNION " & Qry15 & " UNION " & Qry16 & " UNION " & Qry17 & " UNION " & Qry18 & " UNION " & Qry19 & " UNION " & Qry20 & " UNION " & Qry21 & " UNION " & Qry22 & " Order By Pno1,Batchno"
        ' Every one of the 22 SELECTs filters on P_Pno, so all rows belong to one product. UNION
        ' only merges rows whose columns are all identical, so the same batch can still appear
        ' several times with different dates or rates. ORDER BY keeps those repeats next to each
        ' other, which the duplicate check in the loop relies on. First() is the Access/Jet
        ' aggregate. The opening-stock part returns '' as its date. From the sale query onward,
        ' rates come from the product table and netrate is the literal '0'.
        L_Rs.Open(Qry, CN, 3, -1)
        ' A static cursor (type 3) gives a reliable RecordCount, so a zero count skips the loop
        ' entirely.
        L_RecordCount = L_Rs.RecordCount
        If L_RecordCount > 0 Then
            Do While L_Rs.EOF = False
                ' Rows whose batch number is null or empty are skipped before the last-key
                ' tracking below, so they never create a Stock row.
                L_BatchNo = IIf(IsDBNull(L_Rs.Fields("Batchno").Value) = True, "", L_Rs.Fields("Batchno").Value)
                If L_BatchNo = "" Then
                    L_Rs.MoveNext()
                    Continue Do
                End If
                If IsDBNull(L_Rs.Fields("Pno1").Value) = False Then
                    If L_Rs.Fields("Pno1").Value.ToString <> "" Then
                        L_Pno = L_Rs.Fields("Pno1").Value
                    Else
                        L_Pno = ""
                    End If
                Else
                    L_Pno = ""
                End If
                If IsDBNull(L_Rs.Fields("Batchno").Value) = False Then
                    If L_Rs.Fields("Batchno").Value.ToString <> "" Then
                        L_BatchNo = L_Rs.Fields("Batchno").Value
                    Else
                        L_BatchNo = ""
                    End If
                Else
                    L_BatchNo = ""
                End If
                ' The key is the product number followed by the batch. Because all rows share one
                ' product, this in effect compares batches.
                L_MatchBatch = L_Pno & L_BatchNo
                ' Only the first row of each run of equal keys is processed. L_LastBatchNo starts
                ' as Nothing, which compares as "", so the first non-empty batch always passes.
                If L_MatchBatch <> L_LastBatchNo Then

                    ' Stock's batch is compared after trimming both sides, and single quotes in
                    ' the batch are doubled so the literal stays valid. For example, a batch of
                    ' "A'1 " is searched as 'A''1'.
                    Qry = "Select * From Stock Where Pno1 = (" & Val(L_Pno) & ") And Ltrim(Rtrim(Batchno)) = '" & Replace(L_BatchNo.Trim, "'", "''") & "'"
                    ' Lock type 2 is pessimistic locking, which lets AddNew and Update write
                    ' through this recordset.
                    L_Rs1.Open(Qry, CN, 3, 2)
                    L_RecordCount = L_Rs1.RecordCount
                    If L_RecordCount = 0 Then
                        ' The new Stock row takes its values from the first union row for this
                        ' batch, in whatever order the union returned rows sharing the same key.
                        L_Rs1.AddNew()
                        L_Rs1.Fields("Pno1").Value = Val(L_Pno)
                        ' The untrimmed batch value is stored, although the existence check above
                        ' compared trimmed values.
                        L_Rs1.Fields("Batchno").Value = L_Rs.Fields("Batchno").Value
                        ' A DBNull value turns into "" through ToString, so null expiry dates and
                        ' rates leave the Stock column at its default rather than writing a null.
                        If L_Rs.Fields("Expdate").Value.ToString <> "" Then
                            L_Rs1.Fields("Expdate").Value = L_Rs.Fields("Expdate").Value
                        End If
                        If L_Rs.Fields("Mrp").Value.ToString <> "" Then
                            L_Rs1.Fields("Mrp").Value = L_Rs.Fields("Mrp").Value
                        End If
                        If L_Rs.Fields("Purchaserate").Value.ToString <> "" Then
                            L_Rs1.Fields("Purchaserate").Value = L_Rs.Fields("Purchaserate").Value
                        End If
                        If L_Rs.Fields("Salerate").Value.ToString <> "" Then
                            L_Rs1.Fields("Salerate").Value = L_Rs.Fields("Salerate").Value
                        End If
                        ' For rows from the product-joined queries, netrate is the string "0",
                        ' which is not empty, so Stock's Netrate is set to 0 for those batches.
                        If L_Rs.Fields("Netrate").Value.ToString <> "" Then
                            L_Rs1.Fields("Netrate").Value = L_Rs.Fields("Netrate").Value
                        End If
                        ' Only the opening-stock part returns '' for sdate, so Entdate is set only
                        ' for batches whose chosen row carries a transaction date.
                        If L_Rs.Fields("Sdate").Value.ToString <> "" Then
                            L_Rs1.Fields("Entdate").Value = L_Rs.Fields("Sdate").Value
                        End If

                        L_Rs1.Update()
                        ' Counts the rows inserted; the count is not returned or shown.
                        L_Recover = L_Recover + 1
                    End If
                    ' Closing L_Rs1 here lets the same recordset object be reopened for the next
                    ' batch.
                    If L_Rs1 IsNot Nothing Then
                        If L_Rs1.State = 1 Then L_Rs1.Close()
                    End If
                End If
                ' Updated even when the Stock check was skipped, so a long run of one batch is
                ' checked against Stock only once.
                L_LastBatchNo = L_Pno & L_BatchNo
                L_Rs.MoveNext()
            Loop

        End If
        ' Only the union recordset is closed here; L_Rs1 is already closed after each batch it was
        ' opened for.
        If L_Rs IsNot Nothing Then
            If L_Rs.State = 1 Then L_Rs.Close()
        End If
        ' These assignments only clear locals before the routine returns.
        Qry1 = Nothing
        Qry2 = Nothing
        Qry3 = Nothing
        Qry4 = Nothing
        Qry5 = Nothing
        Qry6 = Nothing
        Qry7 = Nothing
        Qry8 = Nothing
        Qry9 = Nothing
        Qry10 = Nothing
        Qry11 = Nothing
        Qry12 = Nothing
        Qry13 = Nothing
        Qry14 = Nothing
        Qry15 = Nothing
        Qry16 = Nothing
        Qry17 = Nothing
        Qry18 = Nothing
        Qry19 = Nothing
        Qry20 = Nothing
        Qry21 = Nothing
        Qry22 = Nothing
        Qry = Nothing
        L_RecordCount = Nothing
        L_BatchNo = Nothing
        L_LastBatchNo = Nothing
        L_MatchBatch = Nothing
        L_Pno = Nothing
        L_Recover = Nothing
    End Sub
End Module
