' Splits decimal quantities from transaction detail tables into a whole-unit count and a sub-unit
' count, where the sub-unit count is the fraction times the product's Pack2. The results go into
' variety tables, one row for each nonzero billed, free or replacement quantity.
' SK_ConvQStripTab_RetailConversion does the split for a single quantity and is shared by two
' callers: asInsertDataInVarietyForPMSRConversion, which converts one named detail table from one
' connection to another, and asVerifyVarietyForPMSR, which empties and rebuilds all five variety
' tables from a UNION over the detail tables. asRetailRemarksStyleConversion supplies the numeric
' EntType code written with each row. makeUnitPlanForRetail creates the two-level STRIP/TAB unit
' layout; UpdateUnitPlanForRetailForExistingUnitPlan reshapes older UNITDETAIL rows into that
' layout once, and UpdateAutoProductPos fills missing ProductPos values before verification when
' asked.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb
Module pmsRetailCommonCode
    ''' <summary>
    ''' Returns a three-slot list: slot 0 is the whole-unit count as text, slot 1 is the rounded
    ''' sub-unit count as text, and slot 2 is the product's Pack2. Callers read slot 0 and slot 2
    ''' through Val and paste slot 1 straight into SQL, so slot 1 must stay numeric text.
    ''' </summary>
    Public Function SK_ConvQStripTab_RetailConversion(ByVal ProductCode As Integer, ByVal Qty As Object, ByVal productTbl As DataTable) As ArrayList
        Dim vQty As Object
        Dim VQty1 As Object
        Dim VQty2 As Object
        ' All three slots are created up front so the early returns below can assign by index
        ' without adding items.
        Dim ReturnValArr As New ArrayList()
        ReturnValArr.Add(0)
        ReturnValArr.Add(0)
        ReturnValArr.Add(0)
        ' ProductCode is an integer, so the filter compares pno1 numerically. When several
        ' products share a pno1, only the first match is used.
        Dim Rows() As DataRow = productTbl.Select("pno1=" & ProductCode.ToString, "")
        ' An unknown product passes the quantity through unchanged, with no sub-units and a Pack2
        ' of 0.
        If Rows.Length = 0 Then
            ReturnValArr(0) = Qty.ToString
            ReturnValArr(1) = "0"
            ReturnValArr(2) = 0
            Return ReturnValArr
        End If
        Dim Pack1 As Integer
        Dim Pack2 As Integer
        Dim IsFraction As Boolean = False
        Dim Left As String
        Dim Right As String
        Pack1 = Rows(0)("Pack1")
        Pack2 = Rows(0)("Pack2")
        ' Pack2 is reported for every known product, including whole quantities that are never
        ' split.
        ReturnValArr(2) = Pack2
        ' Fraction detection works on the quantity's text, not its numeric value. A value
        ' formatted as "3.0" counts as fractional but yields a sub-unit count of 0.
        If Qty.ToString.Contains(".") Then
            IsFraction = True
            Left = Qty.ToString.Substring(0, Qty.ToString.IndexOf("."))
            ' The leading dot is kept so that Val reads the digits as a fraction. For "2.25", Left
            ' is "2" and Right is ".25".
            Right = "." & Qty.ToString.Substring(Qty.ToString.IndexOf(".") + 1, Qty.ToString.Length - (Qty.ToString.IndexOf(".") + 1))
        End If
        If IsFraction Then
            VQty1 = Left
            ' The fraction is scaled to sub-units. For example, ".25" with Pack2 = 10 gives 2.5.
            VQty2 = Val(Right) * Pack2
            VQty = Fix(Val(VQty2))
            ' VQty becomes the integer part plus 0.5, which is the halfway point used to round
            ' VQty2 to the nearest whole sub-unit, with halves rounding up.
            VQty = VQty + 0.5
            ' Worked rounding examples: 2.5 against 2.5 gives 3; 0.99 (".33" with Pack2 = 3)
            ' against 0.5 gives 1; 4.2 against 4.5 gives 4.
            If VQty2 >= VQty Then
                VQty2 = VQty + 0.5
            ElseIf VQty2 < VQty Then
                VQty2 = VQty - 0.5
            End If
            ' When a pack holds a single sub-unit there is nothing to split, so the original
            ' quantity text is returned whole.
            If Pack2 = 1 Then
                ReturnValArr(0) = Qty.ToString
                ReturnValArr(1) = "0"
                Return ReturnValArr
            End If
            ' Rounding can reach a full pack. For example, 1.99 with Pack2 = 10 gives 9.9, which
            ' rounds to 10, so the whole count carries to 2 and the sub-units reset to 0.
            If VQty2 = Pack2 Then
                VQty1 = Val(VQty1) + 1
                VQty2 = 0
                ReturnValArr(0) = Val(VQty1).ToString
                ReturnValArr(1) = "0"
                Return ReturnValArr
            End If
            ' Normal fractional result. For example, 2.5 with Pack2 = 10 returns "2", "5", 10.
            ReturnValArr(0) = Val(VQty1).ToString
            ReturnValArr(1) = Val(VQty2).ToString
            Return ReturnValArr
        End If
        ' A quantity with no decimal point is all whole units.
        ReturnValArr(0) = Qty.ToString
        ReturnValArr(1) = "0"
        Return ReturnValArr
    End Function
    ''' <summary>
    ''' Converts one detail table (the name must include its brackets, for example "[saledetail]")
    ''' by reading it through PMSWConn and inserting converted rows through URCon. Returns -1 for an
    ''' unrecognised name and 1 otherwise, even when individual inserts failed.
    ''' </summary>
    Public Function asInsertDataInVarietyForPMSRConversion(ByVal tblName As String, ByVal ProductTbl As DataTable, ByVal PMSWConn As OleDbConnection, ByVal URCon As OleDbConnection, ByVal PMSRConnectionString As String) As Long
        ''tblName with [ or ]
        On Error GoTo Handle
        Dim strsql As String
        Dim varietyName As String = "OutDetailVariety"
        Dim ExcludeProdPos As Boolean = True
        ' The name is lowercased so matching is case-insensitive, but the brackets must still be
        ' present for a branch to match.
        tblName = tblName.ToLower
        If tblName = "[breakagedetail]".ToLower Then
            ' Every branch aliases its source columns to the same set (InvNo, pno1, batchno,
            ' Quantity, FQty, rplQty, ProductPos), so the single loop below can handle any table.
            ' Tables without a replacement column select 0 as rplQty, so that insert never fires
            ' for them.
            strsql = "Select InvNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty,  ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[challandetail]".ToLower Then
            strsql = "Select sno as InvNo,pno1, batchno, qtybilled as Quantity,qtyfree  as FQty,qtyrepl as rplQty, ProductPos from " & tblName & " order by sno,pno1, batchno, productpos"
            varietyName = "InDetailVariety"
        ElseIf tblName = "[creditdetail]".ToLower Then
            strsql = "Select creditno as InvNo,pno1, batchno, Quantity,quantityfree  as FQty,qtyrepl as rplQty, ProductPos from " & tblName & " order by creditno, pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[debitdetail]".ToLower Then
            strsql = "Select creditno as InvNo,pno1, batchno, Quantity,quantityfree  as FQty,0 as rplQty,  ProductPos from " & tblName & " order by creditno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[holddetail]".ToLower Then
            strsql = "Select InvNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[packreturndetail]".ToLower Then
            strsql = "Select creditno as InvNo,pno1, batchno, Quantity,quantityfree  as FQty,0 as rplQty, ProductPos from " & tblName & " order by creditno, pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[purchasedetail]".ToLower Then
            strsql = "Select sno as InvNo,pno1, batchno, qtybilled as Quantity,qtyfree  as FQty,qtyrepl as rplQty, ProductPos from " & tblName & " order by sno,pno1, batchno, productpos"
            varietyName = "purchaseDetailVariety"
        ElseIf tblName = "[purreturndetail]".ToLower Then
            strsql = "Select creditno as InvNo,pno1, batchno, Quantity,quantityfree  as FQty,0 as rplQty, ProductPos from " & tblName & " order by creditno,pno1, batchno, productpos"
        ElseIf tblName = "[quotationdetail]".ToLower Then
            strsql = "Select InvNo,pno1, batchno, Quantity,freequantity  as FQty,repqty as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[releasedetail]".ToLower Then
            strsql = "Select InvNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[replaceindetail]".ToLower Then
            strsql = "Select creditno as InvNo,pno1, batchno, Quantity,quantityfree  as FQty,0 as rplQty, ProductPos from " & tblName & " order by creditno, pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[replaceoutdetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno, Quantity,freequantity  as FQty,repqty as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[sampledetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[shortagedetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[surplusdetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno, Quantity,freequantity  as FQty,0 as rplQty, ProductPos from " & tblName & " order by invno, pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[tinreturndetail]".ToLower Then
            strsql = "Select creditno as invNo,pno1, batchno, Quantity,quantityfree  as FQty,0 as rplQty, ProductPos from " & tblName & " order by creditno, pno1, batchno"
            ExcludeProdPos = False
        ElseIf tblName = "[transferindetail]".ToLower Then
            strsql = "Select sno as invNo,pno1, batchno,qtybilled as  Quantity,qtyfree  as FQty,qtyrepl as rplQty, ProductPos from " & tblName & " order by sno, pno1, batchno,ProductPos"
            varietyName = "InDetailVariety"
        ElseIf tblName = "[prodstockopening]".ToLower Then
            ' Opening stock has no invoice or position, so it selects an empty InvNo and a
            ' ProductPos of 0. Those constants are what get written to InDetailVariety.
            strsql = "Select '' as invNo,pno1, batchno,Quantity,quantityfree  as FQty,0 as rplQty,  0 as ProductPos from " & tblName & " order by pno1, batchno"
            ExcludeProdPos = False
            varietyName = "InDetailVariety"
        ElseIf tblName = "[saledetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno,Quantity,freequantity  as FQty,repqty as rplQty,  ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "saleDetailVariety"
        ElseIf tblName = "[transferoutdetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno,Quantity,freequantity as FQty,repqty as rplQty,  ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "OutDetailVariety"
        ElseIf tblName = "[packdetail]".ToLower Then
            strsql = "Select invNo,pno1, batchno,Quantity,freequantity as FQty,repqty as rplQty,  ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "OutDetailVariety"
        ElseIf tblName = "[salesreturndetail]".ToLower Then
            strsql = "Select creditno as invNo,pno1, batchno,Quantity,quantityfree as FQty,0 as rplQty,  ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "InDetailVariety"
        ElseIf tblName = "[toutreturndetail]".ToLower Then
            strsql = "Select creditno as invNo,pno1, batchno,Quantity,quantityfree as FQty,0 as rplQty,  ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "InDetailVariety"

        ElseIf tblName = "[stock]".ToLower Then
            ' The stock table's free column is named fquantity. Stock rows go to stockVariety,
            ' which is written without EntType, invno, ProductPos or unitType.
            strsql = "Select '' as invNo,pno1, batchno,Quantity,fquantity as FQty,0 as rplQty,  0 as ProductPos from " & tblName & " order by pno1, batchno"
            varietyName = "stockVariety"
        Else
            ' Unrecognised tables return before any query runs, so nothing is read or written.
            Return -1
        End If
        Dim tbl As New DataTable()
        Dim da As New OleDbDataAdapter()
        ' Rows are read from PMSWConn, while all inserts go through URCon.
        da = New OleDbDataAdapter(strsql, PMSWConn)
        da.Fill(tbl)
        ' Every table accepted above has a non-empty code. The code is concatenated unquoted as
        ' the EntType value, so it is stored as a number.
        Dim remarks As String = asRetailRemarksStyleConversion(tblName)
        Dim cmd As New OleDbCommand
        Dim retVal As Object = 0
        Dim scopeid As Integer = 0
        Dim maxvouno As Integer = 0
        Dim InsStr As String
        Dim InsValueStr As String
        ' Non-stock rows are tagged with unitType 'R'. The stock branch below blanks both the
        ' column name and its value.
        Dim UnitTypeStr As String = ",[unitType] "
        Dim UnitTypeValStr As String = ",'R' "
        ' For stock, the extra column lists are cleared before the loop as well as inside it, so
        ' the insert omits them entirely.
        If tblName = "[stock]".ToLower Then
            UnitTypeStr = ""
            UnitTypeValStr = ""
            InsStr = ""
            InsValueStr = ""
        End If
        For Each ro As DataRow In tbl.Rows
            ' ProductPos is read first because it is written inline as the row's position column.
            ' The loop resets InsStr and InsValueStr for each row.
            maxvouno = ro("productpos")
            If Not tblName = "[stock]".ToLower Then
                ' The "?" in InsValueStr is the invno placeholder. It sits before the batchno
                ' placeholder in the SQL text.
                InsStr = "EntType,invno,ProductPos, "
                InsValueStr = remarks.ToString & ", ?, " & maxvouno.ToString & ", "
            Else
                InsStr = ""
                InsValueStr = ""
            End If
            Dim returnValArr As New ArrayList()
            ' Each quantity kind is written only when positive. Zero or negative quantities
            ' produce no row.
            If ro("Quantity") > 0 Then
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("Quantity"), ProductTbl)
                ' Whole units go to column [1], sub-units to [2] and Pack2 to pack2. QFR records
                ' which quantity kind the row came from: 'Q' billed, 'F' free, 'R' replacement.
                strsql = "Insert Into " & varietyName & "(" & InsStr & " pno1,batchno,[1],[2],pack2,[QFR]" & UnitTypeStr & ") values(" & InsValueStr & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'Q'" & UnitTypeValStr & ")"
                cmd = New OleDbCommand(strsql, URCon)
                ' OleDb binds "?" placeholders by position, not by name, so invno must be added
                ' before batchno to match their order in the SQL. For stock, batchno is the only
                ' placeholder.
                If Not tblName = "[stock]".ToLower Then cmd.Parameters.AddWithValue("@invno", ro("invno").ToString)
                cmd.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                ' retVal accumulates rows affected across all inserts, but the function returns
                ' the constant 1 rather than this total.
                retVal = retVal + cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If
            ' Free quantities are converted independently of the billed quantity, so a row with
            ' both produces two variety rows.
            If ro("FQty") > 0 Then
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("FQty"), ProductTbl)
                strsql = "Insert Into " & varietyName & "(" & InsStr & " pno1,batchno,[1],[2],pack2,[QFR]" & UnitTypeStr & ") values(" & InsValueStr & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'F'" & UnitTypeValStr & ")"
                cmd = New OleDbCommand(strsql, URCon)
                If Not tblName = "[stock]".ToLower Then cmd.Parameters.AddWithValue("@invno", ro("invno").ToString)
                cmd.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                retVal = retVal + cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If
            ' Replacement quantities get a third row tagged 'R'.
            If ro("rplQty") > 0 Then
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("rplQty"), ProductTbl)
                strsql = "Insert Into " & varietyName & "(" & InsStr & " pno1,batchno,[1],[2],pack2,[QFR]" & UnitTypeStr & ") values(" & InsValueStr & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'R'" & UnitTypeValStr & ")"
                cmd = New OleDbCommand(strsql, URCon)
                If Not tblName = "[stock]".ToLower Then cmd.Parameters.AddWithValue("@invno", ro("invno").ToString)
                cmd.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                retVal = retVal + cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If
        Next
        If tblName.ToLower = "[purchasedetail]".ToLower Then
            Dim slv As String = retVal.ToString
        End If
        ' Return sits above the Handle label so the normal path never runs the error handler.
        Return 1
Handle:
        ' Any error shows its message, then Resume Next continues with the statement after the one
        ' that failed. A bad insert therefore skips that row and the loop carries on.
        MsgBox(Err.Description)
        Resume Next
    End Function
    ''' <summary>
    ''' Maps a detail table name to the numeric code stored as EntType. Brackets and letter case are
    ''' ignored.
    ''' </summary>
    Public Function asRetailRemarksStyleConversion(ByVal tbl As String) As String
        ' Brackets are stripped and the name is lowercased, so "[SaleDetail]" and "saledetail" map
        ' to the same code.
        tbl = tbl.Replace("[", "").Replace("]", "").ToLower
        If tbl = "breakagedetail" Then
            Return "3801"
        ElseIf tbl = "challandetail" Then
            Return "2201"
        ElseIf tbl = "challandetail_free" Then
            Return "2202"
        ElseIf tbl = "companyorderdetail" Then
            Return "2401"
        ElseIf tbl = "creditdetail" Then
            Return "3101"
        ElseIf tbl = "debitdetail" Then
            Return "31301"
        ElseIf tbl = "holddetail" Then
            Return "31101"
        ElseIf tbl = "orderindetail" Then
            Return "1301"
        ElseIf tbl = "packreturndetail" Then
            Return "9011"
        ElseIf tbl = "purchasedetail" Then
            Return "2101"
        ElseIf tbl = "purchasedetail_free" Then
            Return "2102"
        ElseIf tbl = "purreturndetail" Then
            Return "9012"
        ElseIf tbl = "purrevchargedetail" Then
            Return "9013"
        ElseIf tbl = "quotationdetail" Then
            Return "31001"
        ElseIf tbl = "regularcustdetail" Then
            Return "9014"
        ElseIf tbl = "releasedetail" Then
            Return "31201"
        ElseIf tbl = "replaceindetail" Then
            Return "3401"
        ElseIf tbl = "replaceoutdetail" Then
            Return "3501"
        ElseIf tbl = "sampledetail" Then
            Return "1401"
        ElseIf tbl = "shortagedetail" Then
            Return "3601"
        ElseIf tbl = "stocktransfer" Then
            Return "3901"
        ElseIf tbl = "surplusdetail" Then
            Return "3701"
        ElseIf tbl = "targetdetail" Then
            Return "1915"
        ElseIf tbl = "tinreturndetail" Then
            Return "1916"
        ElseIf tbl = "transferindetail" Then
            Return "3201"
        ElseIf tbl = "transferindetail_free" Then
            Return "3202"
        ElseIf tbl = "prodstockopening" Then
            Return "9004"
        ElseIf tbl = "saledetail" Then
            Return "1101"
        ElseIf tbl = "transferoutdetail" Then
            Return "3301"
        ElseIf tbl = "packdetail" Then
            Return "1201"
        ElseIf tbl = "countersale" Then
            Return "9002"
        ElseIf tbl = "salesreturndetail" Then
            Return "9005"
        ElseIf tbl = "toutreturndetail" Then
            Return "9006"

        ElseIf tbl = "stock" Then
            Return "9003"
        Else
            ' Unknown names yield an empty string.
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Brings UNITDETAIL rows on mCon into the STRIP/TAB layout that makeUnitPlanForRetail writes,
    ''' then records a flag on con so that later calls return at once.
    ''' </summary>
    Public Sub UpdateUnitPlanForRetailForExistingUnitPlan(ByVal con As OleDbConnection, ByVal mCon As OleDbConnection)
        ' With Resume Next every failing statement is skipped, so the flag insert at the end runs
        ' even if an update failed.
        On Error Resume Next
        Dim sqlStr As String
        sqlStr = "Select * from INTERNALPARA where fieldname1='UNITDETAILVER_ONCE'"
        Dim allparas As New DataTable
        Using da As New OleDbDataAdapter(sqlStr, con)
            da.Fill(allparas)
        End Using
        ' The flag row must exist with fieldvalue1 = 1 for the updates to be skipped. A missing
        ' row lets them run.
        If allparas.Rows.Count > 0 Then
            If allparas.Rows(0)("fieldvalue1") = 1 Then
                Exit Sub
            End If
        End If
        ' Unit-name 1 rows are converted from the primary '*' form to a non-primary row with an
        ' empty pack factor and position 1. This matches mCondition in asVerifyVarietyForPMSR.
        sqlStr = "update UNITDETAIL SET PACKFACTOR='', PRIMARYUNIT=0, UNITPOS=1 WHERE UNITNAMENO=1 AND packFactor='*' AND primaryUnit=1"
        Using cmd As New OleDbCommand
            cmd.Connection = mCon
            cmd.CommandText = sqlStr
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        End Using

        ' Unit-name 2 rows that already use '/' only need their position set to 2.
        sqlStr = "update UNITDETAIL SET UNITPOS=2 WHERE UNITNAMENO=2 AND packFactor='/' AND primaryUnit=0"
        Using cmd As New OleDbCommand
            cmd.Connection = mCon
            cmd.CommandText = sqlStr
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        End Using
        ' The flag goes to INTERNALPARA on con, which is the connection the check above reads, not
        ' mCon.
        sqlStr = "INSERT INTO INTERNALPARA (FIELDNAME1,FIELDVALUE1)VALUES('UNITDETAILVER_ONCE',1)"
        Using cmd As New OleDbCommand
            cmd.Connection = con
            cmd.CommandText = sqlStr
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Creates the STRIP (1) and TAB (2) unit names, then adds one UNITDETAIL row for each name for
    ''' every unit in [unit]. Errors are skipped, so inserts that fail, for example for names that
    ''' already exist, do not stop the rest.
    ''' </summary>
    Public Sub makeUnitPlanForRetail(ByVal con As OleDbConnection)
        On Error Resume Next
        Dim sqlStr As String
        Dim cmd As New OleDbCommand()
        ' The sno values 1 and 2 are the unitNameNo values that the UNITDETAIL rows below and the
        ' verification query refer to.
        sqlStr = "insert into UnitName(sno,unitname)values(1,'STRIP')"
        cmd = New OleDbCommand(sqlStr, con)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        sqlStr = "insert into UnitName(sno,unitname)values(2,'TAB')"
        cmd = New OleDbCommand(sqlStr, con)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        sqlStr = "Select * from [unit]"
        Dim tbl As New DataTable()
        Dim da As New OleDbDataAdapter()
        da = New OleDbDataAdapter(sqlStr, con)
        da.Fill(tbl)
        da.Dispose()
        ' Each unit gets a STRIP row and a TAB row. Running this again attempts the same inserts
        ' again.
        For Each ro As DataRow In tbl.Rows
            ' The STRIP row has factorValue 1, empty factors, primaryUnit 0 and position 1. Its
            ' pipe-joined form is exactly "1||||1|0", which asVerifyVarietyForPMSR treats as the
            ' retail layout.
            sqlStr = "INSERT INTO UNITDETAIL(unitno,unitNameNo,FACTOR,factorValue,primaryUnit,batchFactor,packFactor,unitPos)VALUES(" & ro("unitno") & ",1,'',1,0,'','',1)"
            cmd = New OleDbCommand(sqlStr, con)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' The TAB row differs only by unit name 2, pack factor '/' and position 2.
            sqlStr = "INSERT INTO UNITDETAIL(unitno,unitNameNo,FACTOR,factorValue,primaryUnit,batchFactor,packFactor,unitPos)VALUES(" & ro("unitno") & ",2,'',1,0,'','/',2)"
            cmd = New OleDbCommand(sqlStr, con)
            cmd.ExecuteNonQuery()
        Next
        cmd.Dispose()
        tbl.Dispose()
    End Sub

    ''' <summary>
    ''' Fills missing ProductPos values in the listed detail tables, each from its own source
    ''' column. Tables not listed keep their stored ProductPos.
    ''' </summary>
    Public Sub UpdateProdPosIfNotFoundWithAutoNumber()
        UpdateAutoProductPos("breakagedetail", "AutoNumber")
        UpdateAutoProductPos("Creditdetail", "AutoInc")
        UpdateAutoProductPos("debitdetail", "AutoInc")
        UpdateAutoProductPos("holddetail", "AutoInc")
        UpdateAutoProductPos("packreturndetail", "AutoInc")
        UpdateAutoProductPos("quotationdetail", "AutoInc")
        UpdateAutoProductPos("releasedetail", "AutoInc")
        UpdateAutoProductPos("replaceindetail", "AutoInc")
        UpdateAutoProductPos("replaceoutdetail", "AutoInc")
        UpdateAutoProductPos("sampledetail", "recpos")
        UpdateAutoProductPos("shortagedetail", "AutoNumber")
        UpdateAutoProductPos("surplusdetail", "AutoInc")
        UpdateAutoProductPos("salesreturndetail", "RecPos")
        UpdateAutoProductPos("toutreturndetail", "RecPos")
    End Sub

    ''' <summary>
    ''' Copies SourceFieldName into productpos for every row of tblName whose ProductPos is null or
    ''' 0. Both names are concatenated into the SQL unescaped.
    ''' </summary>
    Public Sub UpdateAutoProductPos(ByVal tblName As String, ByVal SourceFieldName As String)
        Dim sqlStr As String
        Dim tbl As New DataTable
        Dim da As New OleDbDataAdapter
        ' G_OleCon is shared module-wide. It is created and opened with ADOStrcnn here if needed,
        ' and asVerifyVarietyForPMSR later reuses it for its flag insert.
        If G_OleCon Is Nothing Then G_OleCon = New OleDbConnection
        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.ConnectionString = ADOStrcnn
            G_OleCon.Open()
        End If
        ' Null is treated as 0 so that both missing and zero positions count as unset.
        sqlStr = "Select count(*) as tot from " & tblName & " where iif(ProductPos is null,0,ProductPos)=0"
        tbl = New DataTable
        Using adapter As New OleDbDataAdapter(sqlStr, G_OleCon)
            adapter.Fill(tbl)
        End Using
        If tbl.Rows.Count > 0 Then
            If tbl.Rows(0)("tot") > 0 Then
                ' The update runs only when at least one unset row exists. Rows that already have
                ' a position are never overwritten.
                sqlStr = "update " & tblName & " set productpos=" & SourceFieldName & " where iif(ProductPos is null,0,ProductPos)=0"
                Using cn As New OleDbCommand(sqlStr, G_OleCon)
                    cn.ExecuteNonQuery()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds all five variety tables from scratch on the ADOStrcnn4 connection, using detail
    ''' rows read through ADOStrcnn. Returns 0 when tp = 1 and the one-time flag is already set, and
    ''' 1 otherwise. The total of inserted rows goes to the user log.
    ''' </summary>
    Public Function asVerifyVarietyForPMSR(Optional ByVal tp As Integer = 0, Optional ByVal checkProductPos As Boolean = False) As Long
        ' Filling positions first means the inserts below carry a real productPos instead of 0 or
        ' null for the listed tables.
        If checkProductPos = True Then UpdateProdPosIfNotFoundWithAutoNumber()
        Dim sqlstr As Object
        Dim da As Object
        Dim tbl As Object
        Dim cnP As OleDbConnection
        Dim mCondition As String
        Dim mOtherCondition As String
        Dim mTable As Object
        Dim mUnitVal As String
        Dim retval As Object
        Dim prod As DataTable
        Dim TBL1 As String
        Dim prodpack As Integer
        Dim remarks As String
        Dim Str1 As String
        ' With tp = 1 the rebuild runs once: a parameter2 flag equal to 1 skips it. Other tp
        ' values always rebuild.
        If tp = 1 Then
            sqlstr = "Select * from parameter2 where fieldname1='RETAILSTRIPTABVERIFICATION'"
            da = New OleDbDataAdapter(sqlstr, ADOStrcnn)
            tbl = New DataTable
            da.Fill(tbl)
            da.Dispose()
            If tbl.Rows.Count > 0 Then
                If tbl.Rows(0)("fieldvalue1") = 1 Then
                    tbl.Dispose()
                    Return 0
                End If
            End If
        End If
        ' cnP is the write target for the deletes and inserts. Source data is read through
        ' ADOStrcnn.
        cnP = New OleDbConnection
        cnP.ConnectionString = ADOStrcnn4
        cnP.Open()
        JK_ShowProgressbar("PMS-Multi Unit", "Stock Verification...", Nothing, 0, 0, "Stock Verification May Take Upto 3 Minutes....", False)
        ' Joins the unit-name-1 UNITDETAIL fields into a single pipe-separated string per row, so
        ' the unit layout can be compared to mCondition as text.
        mUnitVal = " ltrim(rtrim(str(c.unitNameNo)))+'|'+c.packFactor+'|'+ c.batchFactor+'|'+c.factor+'|'+ltrim(rtrim(str(c.unitPos)))+'|'+ltrim(rtrim(str(c.primaryUnit))) as UnitVal "
        ' Layout written by makeUnitPlanForRetail: unit name 1, empty pack, batch and factor
        ' fields, position 1, primaryUnit 0. Rows matching it are tagged unitType 'R'.
        mCondition = "1||||1|0"
        ' Each SELECT labels its source (TP), its target variety table (TBL) and the table name
        ' used for the EntType code (MainTbl), and aliases columns to one shape. The WHERE on
        ' c.unitNameNo drops rows whose product or unit has no unit-name-1 detail, despite the
        ' left joins. Nonzero quantities are formatted as text with at least one decimal digit.
        ' UNION keeps only one copy of rows identical in every column.
        sqlstr = "Select 'BREAKAGE' AS TP,'OutDetailVariety' AS TBL,'breakagedetail' as MainTbl,  " & _
            "a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "" & _
            " from ([breakagedetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'CHALLAN' AS TP,'InDetailVariety' AS TBL,'challandetail' as MainTbl, " & _
            "a.sno as InvNo,a.pno1, a.batchno,IIf(Abs(a.qtybilled)> 0,FORMAT([a.qtybilled], '#0.0#####'), [a.qtybilled])  as Quantity,a.qtyfree  as FQty,a.qtyrepl as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([challandetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'CREDIT' AS TP, 'InDetailVariety' AS TBL,'creditdetail' as MainTbl," & _
            "a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,a.qtyrepl as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([creditdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'DEBIT' AS TP,'OutDetailVariety' AS TBL,'debitdetail' as MainTbl,  " & _
            "a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([debitdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'HOLD' AS TP,'OutDetailVariety' AS TBL,'holddetail' as MainTbl,  " & _
            "a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([holddetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'PACK_R' AS TP,'InDetailVariety' AS TBL,'packreturndetail' as MainTbl, " & _
            "a.creditno as InvNo,a.pno1, a.batchno, IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, 0 as ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([packreturndetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'PURCHASE' AS TP,'purchaseDetailVariety' AS TBL,'purchasedetail' as MainTbl, " & _
            "a.sno as InvNo,a.pno1, a.batchno,IIf(Abs(a.qtybilled)> 0,FORMAT([a.qtybilled], '#0.0#####'), [a.qtybilled])  as Quantity,a.qtyfree  as FQty,a.qtyrepl as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([purchasedetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'PURCHASE_R' AS TP, 'OutDetailVariety' AS TBL,'purreturndetail' as MainTbl, " & _
            "a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([purreturndetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'QUOTATIN' AS TP,'OutDetailVariety' AS TBL,'quotationdetail' as MainTbl,  " & _
            "a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,a.repqty as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([quotationdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'RELEASE' AS TP, 'InDetailVariety' AS TBL,'releasedetail' as MainTbl," & _
            "a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([releasedetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'REPLACEIN' AS TP,'InDetailVariety'AS TBL,'replaceindetail' as MainTbl, " & _
            "a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([replaceindetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'REPLACEOUT' AS TP,'OutDetailVariety' AS TBL,'replaceoutdetail' as MainTbl,  " & _
            "a.invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,a.repqty as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([replaceoutdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'SAMPLE' AS TP,'OutDetailVariety' AS TBL,'sampledetail' as MainTbl,  " & _
            "a.invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([sampledetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'SHORTAGE' AS TP,'OutDetailVariety' AS TBL,'shortagedetail' as MainTbl,  " & _
            "a.invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([shortagedetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'SURPLUS' AS TP,'InDetailVariety' AS TBL,'surplusdetail' as MainTbl, " & _
            "a.invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,0 as rplQty, a.ProductPos , b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([surplusdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'TRANSFERIN_R' AS TP,'OutDetailVariety' AS TBL,'tinreturndetail' as MainTbl,  " & _
            "a.creditno as invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([tinreturndetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'TRANSFERIN' AS TP,'InDetailVariety' AS TBL,'transferindetail' as MainTbl," & _
            " a.sno as invNo,a.pno1, a.batchno,IIf(Abs(a.qtybilled)> 0,FORMAT([a.qtybilled], '#0.0#####'), [a.qtybilled])  as Quantity,a.qtyfree  as FQty,a.qtyrepl as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([transferindetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select  'STOCKOPENING' AS TP,'InDetailVariety' AS TBL,'prodstockopening' as MainTbl," & _
            " '' as invNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty,  0 as ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([prodstockopening] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'SALE' AS TP, 'saleDetailVariety' AS TBL,'saledetail' as MainTbl," & _
            " a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,a.repqty as rplQty,a.ProductPos, b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([saledetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'SALE_R' AS TP, 'InDetailVariety' AS TBL,'salesreturndetail' as MainTbl," & _
            " a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & " " & _
            " from ([salesreturndetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'TRANSFEROUT' AS TP, 'OutDetailVariety' AS TBL,'transferoutdetail' as MainTbl," & _
            " a.InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,a.repqty as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([transferoutdetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'TRANSFEROUT_R' AS TP, 'InDetailVariety' AS TBL,'toutreturndetail' as MainTbl," & _
            " a.creditno as InvNo,a.pno1, a.batchno,IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.quantityfree  as FQty,0 as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([toutreturndetail] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'PACK' AS TP, 'OutDetailVariety' AS TBL,'packdetail' as MainTbl," & _
            " a.InvNo,a.pno1, a.batchno, IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,a.freequantity  as FQty,a.repqty as rplQty, a.ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([PACKDETAIL] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
            " where c.unitNameNo=1 " & _
            " UNION " & _
            " Select 'STOCK' AS TP, 'stockVariety' AS TBL,'stock' as MainTbl," & _
            " '' AS InvNo,a.pno1, a.batchno, IIf(Abs(a.Quantity)> 0,FORMAT([a.Quantity], '#0.0#####'), [a.Quantity])  as Quantity,0 as FQty,0 as rplQty, 0 as ProductPos, b.pack1, b.pack2," & mUnitVal & "  " & _
            " from ([STOCK] a left join product b on a.pno1=b.pno1) left join unitdetail c on b.unit=c.unitno" & _
          " where c.unitNameNo=1 "
        JK_ReSetProgressbar("PMS-Multi Unit", "Data For Stock Verification Fetching...", 0, 0, "Stock Verification May Take Upto 3 Minutes....", -1)
        ' Rows are read through ADOStrcnn, the connection also used for parameter2 and the product
        ' list.
        da = New OleDbDataAdapter(sqlstr, ADOStrcnn)
        tbl = New DataTable
        da.Fill(tbl)
        retval = 0
        ' The variety tables are emptied only when there is something to rebuild, so an empty
        ' source leaves the existing contents in place.
        If tbl.Rows.Count > 0 Then
            Dim DellTbl As New System.Collections.ArrayList
            DellTbl.Add("OutDetailVariety")
            DellTbl.Add("InDetailVariety")
            DellTbl.Add("purchaseDetailVariety")
            DellTbl.Add("saleDetailVariety")
            DellTbl.Add("stockVariety")
            For co As Integer = 0 To DellTbl.Count - 1
                Using cm As New OleDbCommand
                    cm.CommandText = "DELETE FROM [" & DellTbl(co) & "]"
                    cm.Connection = cnP
                    cm.ExecuteNonQuery()
                End Using
            Next
        End If
        prod = New DataTable
        ' Product pack data is loaded once and passed to every conversion call instead of being
        ' queried per row.
        da = New OleDbDataAdapter("Select pno1, pname, pack1, pack2 from product", ADOStrcnn)
        da.Fill(prod)
        da.Dispose()
        TBL1 = ""
        prodpack = 0
        remarks = "R"
        For Each ro As DataRow In tbl.Rows
            ' The unitType tag is decided per row: 'R' for products on the retail layout, empty
            ' for any other layout.
            If Not ro("UnitVal").ToString = mCondition Then
                remarks = ""
            Else
                remarks = "R"
            End If
            ' prodpack counts processed rows and is passed with the row total to update the
            ' progress display.
            prodpack = prodpack + 1
            JK_ReSetProgressbar("PMS-Multi Unit", "Stock Verification For Table: " & ro("TP"), tbl.Rows.Count, prodpack, "Stock Verification May Take Upto 3 Minutes....", -1)
            Dim returnValArr As New ArrayList()
            TBL1 = ro("TBL")
            mTable = ro("MainTbl")
            ' The EntType code comes from the source table name, not the variety table, so rows in
            ' a shared variety table stay distinguishable.
            Str1 = asRetailRemarksStyleConversion(mTable)
            ' Quantity arrives as formatted text and Option Strict Off coerces it for the
            ' comparison. Text like "3.0" reaches the converter with a dot and yields a sub-unit
            ' count of 0.
            If ro("Quantity") > 0 Then
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("Quantity"), prod)
                If Not TBL1 = "stockVariety" Then
                    ' The insert carries EntType, the productpos value inline and unitType. The
                    ' invno and batchno placeholders follow in that order.
                    sqlstr = "Insert Into " & TBL1 & "(EntType,invno,pno1,batchno,productPos,[1],[2],pack2,[QFR],unitType) values(" & Str1 & ",?," & ro("pno1") & ",?," & ro("productpos") & "," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'Q','" & remarks & "')"
                Else
                    If ro("pno1") = 94 Then
                        Dim kk As String = ""
                        kk = "'"
                    End If
                    ' stockVariety rows carry only product, batch and the converted amounts.
                    sqlstr = "Insert Into " & TBL1 & "(pno1,batchno,[1],[2],pack2,[QFR]) values(" & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'Q')"
                End If

                Using cmm As New OleDbCommand
                    cmm.CommandText = sqlstr
                    cmm.Connection = cnP
                    ' Parameters are positional, so invno is added before batchno. Stock rows have
                    ' only the batchno placeholder.
                    If Not TBL1 = "stockVariety" Then cmm.Parameters.AddWithValue("@invno", ro("invno").ToString)
                    cmm.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                    retval = retval + cmm.ExecuteNonQuery()
                End Using
            End If
            ' Free quantities are handled exactly like billed ones but tagged 'F'.
            If ro("FQty") > 0 Then
                If mTable = "purchasedetail" And ro("invno") = "6" And ro("pno1") = 3404 Then
                    Dim kk As String = ""
                    kk = "'"
                End If
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("FQty"), prod)
                If Not TBL1 = "stockVariety" Then
                    sqlstr = "Insert Into " & TBL1 & "(EntType,invno,pno1,batchno,productPos,[1],[2],pack2,[QFR],UnitType) values(" & Str1 & ",?," & ro("pno1") & ",?," & ro("productpos") & "," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'F','" & remarks & "')"
                Else
                    sqlstr = "Insert Into " & TBL1 & "(pno1,batchno,[1],[2],pack2,[QFR]) values(" & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'F')"
                End If

                Using cm As New OleDbCommand
                    cm.CommandText = sqlstr
                    cm.Connection = cnP
                    If Not TBL1 = "stockVariety" Then cm.Parameters.AddWithValue("@invno", ro("invno").ToString)
                    cm.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                    retval = retval + cm.ExecuteNonQuery()
                End Using
            End If

            ' Replacement quantities get their own row tagged 'R'.
            If ro("rplQty") > 0 Then
                returnValArr = SK_ConvQStripTab_RetailConversion(ro("pno1"), ro("rplQty"), prod)
                If Not TBL1 = "stockVariety" Then
                    sqlstr = "Insert Into " & TBL1 & "(EntType,invno,pno1,batchno,productPos,[1],[2],pack2,[QFR],UnitType) values(" & Str1 & ",?," & ro("pno1") & ",?," & ro("productpos") & "," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'R','" & remarks & "')"
                Else
                    sqlstr = "Insert Into " & TBL1 & "(pno1,batchno,[1],[2],pack2,[QFR]) values(" & ro("pno1") & ",?," & Val(returnValArr(0)).ToString & "," & returnValArr(1).ToString & "," & Val(returnValArr(2)).ToString & ",'R')"
                End If

                Using cm As New OleDbCommand
                    cm.CommandText = sqlstr
                    cm.Connection = cnP
                    If Not TBL1 = "stockVariety" Then cm.Parameters.AddWithValue("@invno", ro("invno").ToString)
                    cm.Parameters.AddWithValue("@batchno", ro("batchno").ToString)
                    retval = retval + cm.ExecuteNonQuery()
                End Using
            End If
        Next
        ' The write connection is closed before the flag and log steps, which use other
        ' connections.
        cnP.Close()
        JK_CloseProgressbar()
        ' The flag is recorded only for tp = 1 and only if no flag row exists yet, so a later tp =
        ' 1 call returns early.
        If tp = 1 Then
            sqlstr = "Select * from parameter2 where fieldname1='RETAILSTRIPTABVERIFICATION'"
            da = New OleDbDataAdapter(sqlstr, ADOStrcnn)
            tbl = New DataTable
            da.Fill(tbl)
            da.Dispose()
            If tbl.Rows.Count = 0 Then
                sqlstr = "INSERT INTO PARAMETER2(FIELDNAME1,FIELDVALUE1)VALUES('RETAILSTRIPTABVERIFICATION',1)"
                Using cnmm As New OleDbCommand()
                    cnmm.CommandText = sqlstr
                    cnmm.Connection = G_OleCon
                    cnmm.ExecuteNonQuery()
                End Using
            End If
        End If
        ' retval, the total rows inserted across all variety tables, is the logged figure.
        PmsUtl.WriteUserlog("PMS Retail -> Stock And Strip-Tab Verification", retval.ToString, "", "", "", "", "", "", Nothing, 1, 0)
        ' Reaching this point returns 1 whether or not any rows were found.
        Return 1
    End Function
End Module
