' Maintenance routines driven by a form's grid, plus two lookups of settings. The first two
' functions walk the rows of the form's MSHFlexGrid1, read key columns from each row, and act on
' database records through ADODB recordsets opened on the shared connection pms.G_Con. Afterwards
' they refresh the form's Label13 total. An opening-stock record is read before it is deleted, so
' the amount it held can then be taken back out of the matching Stock row. Every routine runs
' under On Error Resume Next, so a failing statement is skipped and execution carries on with the
' next one.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ADODB
Imports System.Math
Imports System.Windows.Forms
Imports System.Data

Partial Module SK_ModProdStockOpening

    ''' <summary>
    ''' Deletes the opening-stock record of each grid row whose batch FindBatch does not report,
    ''' then lowers Stock by the removed amount. Returns 1 once any row passes the FindBatch check,
    ''' otherwise the Integer default 0.
    ''' </summary>
    Public Function rKChkAllDeleteProdstockopening(ByRef rKfrm) As Integer

        On Error Resume Next

        Dim rKCount As Integer
        Dim rKbatchExists As Integer
        Dim rKQty As Double
        Dim rKQtyFree As Double
        Dim rKTotQty As Double
        Dim rKBalQty As Double
        Dim rKsqlOP As String = String.Empty
        Dim rKsql As String = String.Empty
        Dim rKAmt As Double
        Dim rKq2 As ADODB.Recordset
        Dim rKRecordCount As Integer

        Dim rKpno As Integer
        Dim rKpno1 As Integer
        Dim rKbatchno As String = String.Empty
        Dim x As Integer
        Dim rKQtyTab As Integer
        Dim rKQtyStrip As Integer
        Dim rKGridStrip As Integer

        rKQty = 0
        rKQtyFree = 0

        With rKfrm
            For x = 1 To .MSHFlexGrid1.Rows - 1
                ' Column 15 is matched against Pno1 and column 1 is the batch number. Columns 19
                ' and 20 are only passed on to the strip/tab split.
                rKpno1 = .MSHFlexGrid1.get_TextMatrix(x, 15)
                rKbatchno = .MSHFlexGrid1.get_TextMatrix(x, 1)
                rKpno = .MSHFlexGrid1.get_TextMatrix(x, 19)   'tmp p/u
                rKGridStrip = .MSHFlexGrid1.get_TextMatrix(x, 20)

                ' A positive result from FindBatch leaves both the opening record and the stock
                ' for this row untouched.
                rKbatchExists = FindBatch(rKpno1, rKbatchno)

                If rKbatchExists > 0 Then
                    Continue For
                End If


                rKq2 = New ADODB.Recordset

                ' Single quotes in the batch number are doubled so the SQL literal stays intact.
                rKsqlOP = "Select * from Prodstockopening Where Val(Pno1) = '" & rKpno1.ToString.Trim & "' And batchno = '" & Replace(rKbatchno, "'", "''") & "'"

                rKq2.Open(rKsqlOP, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                rKRecordCount = rKq2.RecordCount

                If rKRecordCount > 0 Then

                    ' PMSR projects count only Quantity. Other projects add quantityfree, so 10
                    ' and 2 give a removed amount of 12.
                    If asProjectType() = "PMSR" Then
                        rKAmt = Val(rKq2.Fields("Quantity").Value.ToString)
                    Else
                        rKQty = Val(rKq2.Fields("Quantity").Value.ToString)
                        rKQtyFree = Val(rKq2.Fields("quantityfree").Value.ToString)
                        rKAmt = Val(rKQty.ToString) + Val(rKQtyFree.ToString)
                    End If

                    ' Only the current record, the first match, is deleted.
                    rKq2.Delete(ADODB.AffectEnum.adAffectCurrent)

                End If


                If rKq2 IsNot Nothing Then
                    rKq2.Close()
                End If

                ' Stock is only adjusted when a positive amount was removed.
                If Val(rKAmt) > 0 Then

                    rKsql = "Select * From Stock Where Val(Pno1) = '" & rKpno1.ToString.Trim & "' And batchno = '" & Replace(rKbatchno, "'", "''") & "'"

                    rKq2.Open(rKsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                    rKRecordCount = rKq2.RecordCount

                    If rKRecordCount > 0 Then
                        If asProjectType() = "PMSR" Then
                            rKTotQty = Val(rKq2.Fields("Quantity").Value.ToString)
                            ' For example, a stock of 50 with 12 removed leaves a balance of 38.
                            ' SK_GetProdStockOpQtyStripTab then fills rKQtyStrip and rKQtyTab from
                            ' that balance.
                            rKBalQty = Val(rKTotQty) - Val(rKAmt)

                            SK_GetProdStockOpQtyStripTab(Val(rKpno1), Val(rKBalQty), rKQtyStrip, rKQtyTab, Val(rKpno), Val(rKGridStrip), 1)

                            rKq2.Fields("Quantitystrip").Value = Val(rKQtyStrip)
                            rKq2.Fields("Quantitytab").Value = Val(rKQtyTab)
                            rKq2.Fields("Quantity").Value = Val(rKBalQty)
                        Else
                            ' Outside PMSR, the subtraction uses grid columns 3 and 4 of the row
                            ' instead of the amount read from the opening record.
                            rKq2.Fields("quantity").Value = Val(rKq2.Fields("quantity").Value.ToString) - (Val(.MSHFlexGrid1.TextMatrix(x, 3)) + Val(.MSHFlexGrid1.TextMatrix(x, 4)))

                        End If

                        rKq2.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        rKq2.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If

                    If rKq2 IsNot Nothing Then
                        rKq2.Close()
                    End If
                End If

                rKChkAllDeleteProdstockopening = 1
            Next

            ' Row 0 is the header, so the total counts only data rows.
            rKCount = .MSHFlexGrid1.Rows - 1
            .Label13.Text = "TOTAL :" & Val(rKCount)
        End With

        rKCount = 0
        rKQty = 0
        rKQtyFree = 0
        rKTotQty = 0
        rKBalQty = 0
        rKsql = Nothing
        rKsqlOP = Nothing
        rKAmt = 0
        rKRecordCount = 0
        rKbatchExists = 0
        rKpno = 0
        rKpno1 = 0
        rKbatchno = Nothing
        x = 0
        rKQtyTab = 0
        rKQtyStrip = 0
        rKGridStrip = 0
        rKq2 = Nothing

    End Function

    ''' <summary>
    ''' Deletes the Product record for each grid row whose product number (column 13)
    ''' Sk_ProductNoDelPermission does not return True for, and also removes that row from the grid.
    ''' Returns 1 once any row is processed this way, otherwise 0.
    ''' </summary>
    Public Function RkDeleteWithALLProductNo(ByRef rKfrm) As Integer

        On Error Resume Next

        Dim rKCount As Integer
        Dim rKsql3 As String = String.Empty

        Dim rKTotalRecs As Integer
        Dim x As Integer
        Dim rKProdno As Integer
        Dim rKRec4 As ADODB.Recordset

        With rKfrm
            For x = 1 To .MSHFlexGrid1.Rows - 1
                rKProdno = .MSHFlexGrid1.get_TextMatrix(x, 13)

                If Sk_ProductNoDelPermission(rKProdno) = True Then
                    Continue For
                Else

                    rKRec4 = New ADODB.Recordset
                    ' Only the first matching Product record is deleted.
                    rKsql3 = "Select * from Product Where Val(Pno1) = '" & rKProdno.ToString.Trim & "'"
                    rKRec4.Open(rKsql3, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    rKTotalRecs = rKRec4.RecordCount
                    If rKTotalRecs > 0 Then
                        rKRec4.Delete(ADODB.AffectEnum.adAffectCurrent)
                    End If

                    If rKRec4 IsNot Nothing Then
                        rKRec4.Close()
                    End If

                    ' Row x is moved to the last position and Rows is then reduced by one, which
                    ' drops that row from the grid.
                    .MSHFlexGrid1.RowPosition(x) = .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

                    If .MSHFlexGrid1.Row > 0 Then
                        .MSHFlexGrid1.CellBackColor = &HFF00&
                    End If

                    ' The label is refreshed after every removal so it follows the shrinking grid.
                    rKCount = .MSHFlexGrid1.Rows - 1
                    .Label13.text = "TOTAL :" & Val(rKCount)

                    ' The selection moves to the row that slid into position x, or to the row
                    ' before it when x was the last row.
                    If x < .MSHFlexGrid1.Rows - 1 Then
                        .MSHFlexGrid1.Row = x
                    Else
                        .MSHFlexGrid1.Row = x - 1
                    End If

                    .MSHFlexGrid1.Focus()

                    RkDeleteWithALLProductNo = 1
                End If
            Next

            rKCount = .MSHFlexGrid1.Rows - 1
            .Label13.Text = "TOTAL :" & Val(rKCount)
        End With

        rKCount = 0
        rKTotalRecs = 0
        rKsql3 = Nothing
        rKProdno = 0
        x = 0

        rKRec4 = Nothing

    End Function

    ''' <summary>
    ''' Returns the FieldValue1 of the first DeleteAllStockEntry parameter row, converted to
    ''' Integer. Returns 0 when no such row exists.
    ''' </summary>
    Public Function RkChkDeleteAllStockEntry() As Integer

        On Error Resume Next

        Dim rKS() As DataRow
        RkChkDeleteAllStockEntry = 0
        rKS = GetParameter2DataTable("FieldName1='DeleteAllStockEntry'", False, 0, False)
        If rKS.Length > 0 Then
            RkChkDeleteAllStockEntry = rKS(0).Item("FieldValue1").ToString
        End If

    End Function

    ''' <summary>
    ''' Returns the UseExpDate flag of the first record in the parameter table. When the table is
    ''' empty the result stays at the Boolean default, False.
    ''' </summary>
    Public Function rKActivateExpdate() As Boolean

        On Error Resume Next

        Dim rKq As New ADODB.Recordset
        Dim rKtuf As Boolean
        Dim rKsql As String = String.Empty
        Dim rKRet As Boolean
        Dim rKRecordCount As Integer = 0
        Dim rKExpstr As String = String.Empty

        If rKq.State = ADODB.ObjectStateEnum.adStateOpen Then
            If rKq IsNot Nothing Then
                rKq.Close()
            End If
        End If

        rKsql = "select * from parameter"
        ' The recordset is static, so RecordCount reports the real number of rows.
        rKq.Open(rKsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        rKRecordCount = rKq.RecordCount
        If rKRecordCount > 0 Then
            ' Only the first parameter record is consulted, even if the table holds more than one.
            If rKq.Fields("UseExpDate").Value = True Then
                rKRet = True
            Else
                rKRet = False
            End If
            rKtuf = rKRet

            rKActivateExpdate = rKtuf
        End If
        If rKq IsNot Nothing Then
            rKq.Close()
        End If

        rKq = Nothing
        rKtuf = Nothing
        rKsql = Nothing
        rKRet = Nothing
        rKRecordCount = Nothing

    End Function

End Module
