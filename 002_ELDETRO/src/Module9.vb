' Saves, reloads and totals per-size quantities in the SizeData table, where each row is keyed by
' a record number (rno) and a record kind (recordof). The two Accept routines replace every
' SizeData row for one rno/recordof pair with the rows of a flex grid. In that grid, column 0
' holds the batch number and columns 1 to 15 map to fields s1 to s15. Search_Record123 reads those
' rows back into a grid with the same column layout, and Delete_Record123 removes them. CalSizeQty
' and ShowCalSizeQty total size fields with SQL SUM queries. Every routine uses the shared Db
' object and runs under On Error Resume Next, so a failing statement is skipped rather than
' raised.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Module Module9
    ''' <summary>
    ''' Rewrites the SizeData rows for invno and Recordof from pGrid1. Existing rows are deleted
    ''' first, then one record is added per grid row, and finally the list and grid are emptied.
    ''' </summary>
    Public Sub Accept_Record123(ByRef pList1 As Object, ByRef pGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Recordof As String, ByRef FactorVal As Short, ByRef invno As String, ByRef invDate As Date)
        On Error Resume Next
        Dim Sno, N, i, j, rowSize, ColSize As Integer
        Dim purDate As String = String.Empty
        Dim rnoinv As String = String.Empty
        Dim factor As Double
        Dim r_of As String = String.Empty
        r_of = Recordof
        factor = FactorVal
        rnoinv = invno
        ' The date is held as a string here and turned back into a date by CDate for each record
        ' at the rdate assignment.
        purDate = invDate
        Dim rs1 As Recordset
        ' Apostrophes are doubled so a quote in the key cannot end the SQL literal. LTrim strips
        ' only leading spaces, so trailing spaces still take part in the match.
        rs1 = Db.OpenRecordset("select SizeData.* from SizeData where rno='" & Replace(LTrim(invno), "'", "''") & "' and recordof ='" & Replace(LTrim(Recordof), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If rs1.RecordCount > 0 Then rs1.MoveFirst()
        If rs1.RecordCount > 0 Then
            ' Delete leaves the cursor on the removed record, and MoveNext steps past it until
            ' EOF, clearing the whole pair.
            Do Until rs1.EOF
                rs1.Delete()
                rs1.MoveNext()
            Loop
        End If
        If rs1.RecordCount > 0 Then rs1.MoveLast()
        rowSize = pGrid1.Rows
        ColSize = pGrid1.Cols
        ' One SizeData record is added per grid row. With zero grid rows nothing is added, so the
        ' pair ends up with no rows at all.
        For i = 0 To rowSize - 1
            rs1.AddNew()
            ' pList1 is positioned on entry i before it is handed to Cutting for the pno1 value of
            ' this record.
            pList1.ListIndex = i
            Sno = pList1.List(i)
            rs1.Fields("pno1").Value = DateFormatDllClass1_definst.Cutting(pList1)
            rs1.Fields("recordof").Value = Trim(r_of)
            rs1.Fields("factorvalue").Value = Val(factor)
            rs1.Fields("rno").Value = Trim(rnoinv)
            rs1.Fields("rdate").Value = CDate(purDate)
            For j = 0 To ColSize - 1
                Sno = pGrid1.get_TextMatrix(i, j)
                ' The cell text is converted to the Integer Sno, so a fractional quantity is
                ' rounded when stored; for example, "3.7" is saved as 4.
                If Sno = 0 Or Sno = "" Then Sno = 0
                ' Column 0 goes to batchno as raw text rather than through Sno. Columns past 15
                ' match no branch and are not stored.
                If j = 0 Then
                    rs1.Fields("batchno").Value = pGrid1.get_TextMatrix(i, 0)
                ElseIf j = 1 Then
                    rs1.Fields("s1").Value = Sno
                ElseIf j = 2 Then
                    rs1.Fields("s2").Value = Sno
                ElseIf j = 3 Then
                    rs1.Fields("s3").Value = Sno
                ElseIf j = 4 Then
                    rs1.Fields("s4").Value = Sno
                ElseIf j = 5 Then
                    rs1.Fields("s5").Value = Sno
                ElseIf j = 6 Then
                    rs1.Fields("s6").Value = Sno
                ElseIf j = 7 Then
                    rs1.Fields("s7").Value = Sno
                ElseIf j = 8 Then
                    rs1.Fields("s8").Value = Sno
                ElseIf j = 9 Then
                    rs1.Fields("s9").Value = Sno
                ElseIf j = 10 Then
                    rs1.Fields("s10").Value = Sno
                ElseIf j = 11 Then
                    rs1.Fields("s11").Value = Sno
                ElseIf j = 12 Then
                    rs1.Fields("s12").Value = Sno
                ElseIf j = 13 Then
                    rs1.Fields("s13").Value = Sno
                ElseIf j = 14 Then
                    rs1.Fields("s14").Value = Sno
                ElseIf j = 15 Then
                    rs1.Fields("s15").Value = Sno
                End If
            Next
            ' Commits the new record before the next AddNew starts another one.
            rs1.Update(1, False)
            Db.Recordsets.Refresh()
        Next
        rs1.Close()

        ' The list and grid are emptied, and the grid is left with zero rows and two columns for
        ' the next entry.
        pList1.Clear()
        pGrid1.Clear()
        pGrid1.Rows = 0
        pGrid1.Cols = 2
    End Sub

    ''' <summary>
    ''' Same rewrite as Accept_Record123, with three differences. The list index is never moved, so
    ''' every record gets pno1 from pList1's current state. The list is not cleared, and the grid is
    ''' reset to one row instead of zero.
    ''' </summary>
    Public Sub Accept_RecordProdOpen(ByRef pList1 As Object, ByRef pGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Recordof As String, ByRef FactorVal As Short, ByRef invno As String, ByRef invDate As Date)
        On Error Resume Next
        Dim Sno, N, i, j, rowSize, ColSize As Integer
        Dim purDate As String = String.Empty
        Dim rnoinv As String = String.Empty
        Dim factor As Double
        Dim r_of As String = String.Empty
        r_of = Recordof
        factor = FactorVal
        rnoinv = invno
        purDate = invDate
        Dim rs1 As Recordset
        rs1 = Db.OpenRecordset("select SizeData.* from SizeData where rno='" & Replace(LTrim(invno), "'", "''") & "' and recordof ='" & Replace(LTrim(Recordof), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If rs1.RecordCount > 0 Then rs1.MoveFirst()
        ' Unlike Accept_Record123 this loop has no RecordCount guard; on an empty recordset EOF is
        ' already true, so it does not run.
        Do Until rs1.EOF
            rs1.Delete()
            rs1.MoveNext()
        Loop
        If rs1.RecordCount > 0 Then rs1.MoveLast()
        rowSize = pGrid1.Rows
        ColSize = pGrid1.Cols
        For i = 0 To rowSize - 1
            rs1.AddNew()
            rs1.Fields("pno1").Value = DateFormatDllClass1_definst.Cutting(pList1)
            rs1.Fields("recordof").Value = Trim(r_of)
            rs1.Fields("factorvalue").Value = Val(factor)
            rs1.Fields("rno").Value = Trim(rnoinv)
            rs1.Fields("rdate").Value = CDate(purDate)
            For j = 0 To ColSize - 1
                ' The same Integer conversion and zero default as in Accept_Record123 apply to
                ' columns 1 to 15.
                Sno = pGrid1.get_TextMatrix(i, j)
                If Sno = 0 Or Sno = "" Then Sno = 0
                If j = 0 Then
                    rs1.Fields("batchno").Value = pGrid1.get_TextMatrix(i, 0)
                ElseIf j = 1 Then
                    rs1.Fields("s1").Value = Sno
                ElseIf j = 2 Then
                    rs1.Fields("s2").Value = Sno
                ElseIf j = 3 Then
                    rs1.Fields("s3").Value = Sno
                ElseIf j = 4 Then
                    rs1.Fields("s4").Value = Sno
                ElseIf j = 5 Then
                    rs1.Fields("s5").Value = Sno
                ElseIf j = 6 Then
                    rs1.Fields("s6").Value = Sno
                ElseIf j = 7 Then
                    rs1.Fields("s7").Value = Sno
                ElseIf j = 8 Then
                    rs1.Fields("s8").Value = Sno
                ElseIf j = 9 Then
                    rs1.Fields("s9").Value = Sno
                ElseIf j = 10 Then
                    rs1.Fields("s10").Value = Sno
                ElseIf j = 11 Then
                    rs1.Fields("s11").Value = Sno
                ElseIf j = 12 Then
                    rs1.Fields("s12").Value = Sno
                ElseIf j = 13 Then
                    rs1.Fields("s13").Value = Sno
                ElseIf j = 14 Then
                    rs1.Fields("s14").Value = Sno
                ElseIf j = 15 Then
                    rs1.Fields("s15").Value = Sno
                End If
            Next
            rs1.Update(1, False)
            Db.Recordsets.Refresh()
        Next
        rs1.Close()
        pGrid1.Clear()
        pGrid1.Rows = 1
        pGrid1.Cols = 2
    End Sub

    ''' <summary>
    ''' Deletes every SizeData row for the rno/recordof pair, which is the same step the Accept
    ''' routines take before re-adding rows.
    ''' </summary>
    Public Sub Delete_Record123(ByRef Recordof As String, ByRef invno As String)
        On Error Resume Next
        Dim rs1 As Recordset
        ' The key quoting matches the Accept routines, so the same pair values select the same
        ' rows.
        rs1 = Db.OpenRecordset("select SizeData.* from SizeData where rno='" & Replace(LTrim(invno), "'", "''") & "' and recordof ='" & Replace(LTrim(Recordof), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If rs1.RecordCount > 0 Then rs1.MoveFirst()
        Do Until rs1.EOF
            rs1.Delete()
            rs1.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Loads the stored rows for the pair into pGrid1. The grid is emptied first, so when nothing
    ''' matches it is left with zero rows.
    ''' </summary>
    Public Sub Search_Record123(ByRef pGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Recordof As String, ByRef invno As String)
        On Error Resume Next
        pGrid1.Clear()
        pGrid1.Rows = 0
        Dim Row, col, Sno As Integer
        Dim rs1 As Recordset
        rs1 = Db.OpenRecordset("select * from SizeData where rno='" & Replace(LTrim(invno), "'", "''") & "' and recordof = '" & Replace(LTrim(Recordof), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

        If rs1.RecordCount > 0 Then

            ' For a DAO dynaset, RecordCount covers all rows only after moving to the last one,
            ' and the grid is sized from that count.
            rs1.MoveLast()

            Sno = rs1.RecordCount
            Row = Sno

            ' There are 16 columns: batch number plus s1 to s15. For example, 4 stored rows give a
            ' grid of 4 rows by 16 columns.
            col = 15
            pGrid1.Rows = Row
            pGrid1.Cols = col + 1
            rs1.MoveFirst()
            Row = 0
            Do Until rs1.EOF
                col = 0
                ' The column layout mirrors what the Accept routines read: column 0 is batchno and
                ' columns 1 to 15 are s1 to s15.
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("batchno").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s1").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s2").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s3").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s4").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s5").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s6").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s7").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s8").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s9").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s10").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s11").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s12").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s13").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s14").Value)
                col = col + 1
                pGrid1.set_TextMatrix(Row, col, rs1.Fields("s15").Value)
                col = 0
                Row = Row + 1
                rs1.MoveNext()
            Loop
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Writes into row 1 of target the factor-weighted total of each size field over the SizeData
    ''' rows for Pno1 and BatNo. Column 0 receives pms.batchName and the totals start at column 1.
    ''' </summary>
    Public Sub CalSizeQty(ByRef target As Object, ByRef Pno1 As Object, ByRef BatNo As Object)
        On Error Resume Next
        Dim scol As String = String.Empty
        Dim rowno, coll, SizeNo, totrecord As Integer
        Dim rs As Recordset
        rs = Db.OpenRecordset("select SizeMaster.* from SizeMaster", RecordsetTypeEnum.dbOpenDynaset)
        Dim rsSizeDataqty As Recordset
        If rs.RecordCount > 0 Then rs.MoveLast()
        totrecord = rs.RecordCount

        rs.MoveFirst()

        coll = 1
        ' From here totrecord serves as the target column index, starting at 1 beside the batch
        ' name.
        totrecord = 1
        SizeNo = 1
        target.set_TextMatrix(coll, 0, pms.batchName)
        ' One size column is summed per SizeMaster record, so three SizeMaster rows give totals
        ' for s1, s2 and s3 in columns 1 to 3.
        Do While Not rs.EOF
            scol = "s" & LTrim(Str(SizeNo))
            ' Each quantity is multiplied by its row's factorvalue before summing; for example, s2
            ' values 5 with factor 1 and 3 with factor -1 total 2. Str puts a leading space before
            ' positive numbers, which LTrim removes, and Pno1 is inserted unquoted as a number.
            rsSizeDataqty = Db.OpenRecordset("select sum((" & LTrim(RTrim(scol)) & "*factorvalue)) as stot  from sizedata where pno1 =" & LTrim(Str(Pno1)) & " and batchno ='" & Replace(LTrim(BatNo), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
            target.set_TextMatrix(coll, totrecord, rsSizeDataqty.Fields("stot").Value)
            totrecord = totrecord + 1
            SizeNo = SizeNo + 1
            rs.MoveNext()
        Loop

        rs = Nothing

    End Sub

    ''' <summary>
    ''' Returns the SQL SUM for the rows matching Recordof, RNo, Pno1 and BatNo. The integer from
    ''' SizeNo is placed into the SELECT as the summed expression.
    ''' </summary>
    Public Function ShowCalSizeQty(ByRef Recordof As Object, ByRef RNo As Object, ByRef Pno1 As Object, ByRef BatNo As Object, ByRef SizeNo As Object) As Object
        On Error Resume Next
        Dim scol As Integer
        scol = SizeNo
        Dim rsSizeDataqty As Recordset
        rsSizeDataqty = Db.OpenRecordset("Select sum(" & LTrim(RTrim(scol)) & ") as stot  from sizedata where recordof ='" & Replace(LTrim(Recordof), "'", "''") & "' and rno ='" & Replace(LTrim(RNo), "'", "''") & "' and pno1 =" & LTrim(Str(Pno1)) & " and batchno ='" & Replace(LTrim(BatNo), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        ' SUM over no matching rows yields Null, and this returns 0 so callers always receive a
        ' number.
        If IsDBNull(rsSizeDataqty.Fields("stot").Value) Then
            ShowCalSizeQty = 0
            Exit Function
        End If
        ShowCalSizeQty = rsSizeDataqty.Fields("stot").Value

    End Function

End Module
