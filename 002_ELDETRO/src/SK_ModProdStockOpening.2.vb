' Deletes opening-stock batch rows selected in a form's grid and checks for duplicate opening
' batches, using the Prodstockopening and Stock tables through the shared connection pms.G_Con.
' Both delete routines read the product number, batch and two further codes from the selected grid
' row. They refuse deletion when FindBatch returns a positive value, ask for confirmation, and
' delete the matching table record. They then drop the row from the grid and refresh the total
' label. Only the Prodstockopening delete also adjusts the quantities of the matching Stock
' record. The duplicate check is a read-only lookup on product and trimmed batch.
Partial Module SK_ModProdStockOpening
    Public Function Sk_DeleteProdstockopening(ByRef rKfrm As Object, ByRef P_Row As Integer)
        ' Any runtime error jumps to M_ERR, whose Resume Next continues at the statement after the
        ' failing one, so a failed query or field access does not stop the remaining steps.
        On Error GoTo M_ERR
        Dim PQTY As Double, PQTYSTRIP As Double, PQTYTAB As Double
        Dim SQRY As String = String.Empty
        Dim SQRY1 As String = String.Empty
        Dim DIFF As Double
        Dim PRECORD As Double
        Dim TOTREC As Integer
        Dim Ans As MsgBoxResult
        Dim STNO As Integer, SBATCHNO As String = String.Empty
        Dim rsTemp As ADODB.Recordset
        Dim P_SPNO As Long
        Dim cnt As Integer
        Dim MildStock As Integer = 0
        Dim FlgAction As Integer = 0
        With rKfrm
            ' Grid column 15 holds the product number and column 1 the batch; columns 19 and 20
            ' are used only as arguments to the strip/tab quantity calculation.
            P_SPNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 15)
            SBATCHNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 1)
            STNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 19)
            MildStock = .MSHFlexGrid1.get_TextMatrix(P_Row, 20)
            FlgAction = FindBatch(P_SPNO, SBATCHNO)
            ' A positive FindBatch result blocks the delete before the user is asked to confirm.
            If FlgAction > 0 Then
                MsgBox("Cannot Delete The Batch No")
                .MSHFlexGrid1.Focus()
                Exit Function
            End If
            Ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Ans = MsgBoxResult.Yes Then
                rsTemp = New ADODB.Recordset
                ' Apostrophes in the batch are doubled so the value stays inside its SQL string
                ' literal; the product number is numeric and needs no escaping.
                SQRY = "Select * from Prodstockopening Where Val(Pno1) = '" & P_SPNO.ToString.Trim & "' And batchno = '" & SBATCHNO.Replace("'", "''") & "'"
                ' A static cursor gives a usable RecordCount, and pessimistic locking lets the
                ' record be deleted through this recordset.
                rsTemp.Open(SQRY, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                TOTREC = rsTemp.RecordCount
                If TOTREC > 0 Then
                    ' The deleted quantity is kept because the Stock update below depends on it;
                    ' with no match PRECORD stays 0 and Stock is left untouched.
                    PRECORD = Val(rsTemp.Fields("Quantity").Value.ToString)
                    ' Delete acts on the current record right after Open, so only the first
                    ' matching record is removed.
                    rsTemp.Delete()
                End If
                If rsTemp IsNot Nothing Then rsTemp.Close()
                ' Moving the row to the last position and then shrinking Rows by one removes
                ' exactly that row from the grid.
                .MSHFlexGrid1.set_RowPosition(P_Row, .MSHFlexGrid1.Rows - 1)

                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Row > 0 Then .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Subtracting one excludes the header row, so the label counts data rows only.
                cnt = .MSHFlexGrid1.Rows - 1
                .Label13.Text = "TOTAL :" & Val(cnt)
                If Val(PRECORD) > 0 Then
                    SQRY1 = "Select * From Stock Where Val(Pno1) = '" & P_SPNO.ToString.Trim & "' And batchno = '" & SBATCHNO.Replace("'", "''") & "'"
                    rsTemp.Open(SQRY1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    TOTREC = rsTemp.RecordCount

                    If TOTREC > 0 Then
                        If asProjectType() = "PMSR" Then
                            DIFF = Val(rsTemp.Fields("Quantity").Value.ToString)
                            ' For example, a Stock quantity of 100 and a deleted opening quantity
                            ' of 30 give 70. That result and the row's codes go to
                            ' SK_GetProdStockOpQtyStripTab, and its PQTYSTRIP and PQTYTAB values
                            ' are written back with it.
                            PQTY = Val(DIFF) - Val(PRECORD)
                            Call SK_GetProdStockOpQtyStripTab(Val(P_SPNO), Val(PQTY), PQTYSTRIP, PQTYTAB, Val(STNO), Val(MildStock), 1)

                            rsTemp.Fields("Quantitystrip").Value = Val(PQTYSTRIP)
                            rsTemp.Fields("Quantitytab").Value = Val(PQTYTAB)
                            rsTemp.Fields("Quantity").Value = Val(PQTY)
                        Else
                            ' Outside the PMSR project type only the total quantity changes. It is
                            ' reduced by the sum of grid columns 3 and 4, read at P_Row at this
                            ' point.
                            rsTemp.Fields("quantity").Value = Val(rsTemp.Fields("quantity").Value.ToString) - _
                                              (Val(.MSHFlexGrid1.get_TextMatrix(P_Row, 3)) + _
                                              Val(.MSHFlexGrid1.get_TextMatrix(P_Row, 4)))
                        End If

                        ' UpdateBatch with adAffectCurrent writes the pending field changes of the
                        ' current record to the database.
                        rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                    End If

                    If rsTemp IsNot Nothing Then rsTemp.Close()
                End If
                ' Selection stays at the same index, which now holds the row that followed. If the
                ' deleted row was the last one, the previous row is selected instead.
                If P_Row < .MSHFlexGrid1.Rows Then
                    .MSHFlexGrid1.Row = P_Row
                Else
                    .MSHFlexGrid1.Row = P_Row - 1
                End If
                .MSHFlexGrid1.Focus()
            Else
                .MSHFlexGrid1.Focus()
            End If
        End With
        PQTYTAB = 0
        PQTYSTRIP = 0
        PQTY = 0
        DIFF = 0
        SQRY1 = Nothing
        SQRY = Nothing
        cnt = 0
        PRECORD = 0
        TOTREC = 0
        Ans = Nothing
        FlgAction = 0
        MildStock = 0
        STNO = 0
        SBATCHNO = Nothing
        P_SPNO = 0
        rsTemp = Nothing

        Exit Function
M_ERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Performs the same checks, confirmation and grid removal as the Prodstockopening delete, but
    ''' deletes the matching record from Stock itself and adjusts no other table.
    ''' </summary>
    Public Function rk_DeleteFromStockopening(ByRef rKfrm As Object, ByRef P_Row As Integer)

        On Error GoTo M_ERR
        Dim i As Integer, Entries As Integer
        Dim SQRY As String = String.Empty
        Dim PRECORD As Double
        Dim Ans As MsgBoxResult
        Dim BATCHNO As Integer
        Dim SBATCHNO As String = String.Empty
        Dim rsTemp As ADODB.Recordset
        Dim STNO As Integer, SPNO As Integer, PNO As Integer

        With rKfrm
            PNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 15)
            SBATCHNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 1)
            STNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 19)
            SPNO = .MSHFlexGrid1.get_TextMatrix(P_Row, 20)
            BATCHNO = FindBatch(PNO, SBATCHNO)
            If BATCHNO > 0 Then
                MsgBox("Cannot Delete The Batch No")
                .MSHFlexGrid1.Focus()
                Exit Function
            End If
            Ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Ans = MsgBoxResult.Yes Then
                rsTemp = New ADODB.Recordset
                ' Only the first matching Stock record is removed, because Delete acts on the
                ' current record right after Open.
                SQRY = "Select * from Stock Where Val(Pno1) = '" & PNO.ToString.Trim & "' And batchno = '" & SBATCHNO.Replace("'", "''") & "'"

                rsTemp.Open(SQRY, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Entries = rsTemp.RecordCount

                If Entries > 0 Then
                    PRECORD = Val(rsTemp.Fields("Quantity").Value.ToString)
                    rsTemp.Delete()

                End If
                If rsTemp IsNot Nothing Then rsTemp.Close()
                .MSHFlexGrid1.set_RowPosition(P_Row, .MSHFlexGrid1.Rows - 1)

                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Row > 0 Then .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                i = .MSHFlexGrid1.Rows - 1
                .Label13.Text = "TOTAL :" & Val(i)
                If P_Row < .MSHFlexGrid1.Rows Then
                    .MSHFlexGrid1.Row = P_Row
                Else
                    .MSHFlexGrid1.Row = P_Row - 1
                End If
                .MSHFlexGrid1.Focus()
            Else
                .MSHFlexGrid1.Focus()
            End If

        End With
        i = 0
        PRECORD = 0
        Entries = 0
        Ans = Nothing
        BATCHNO = 0
        SQRY = Nothing
        SPNO = 0
        STNO = 0
        SBATCHNO = Nothing
        PNO = 0
        rsTemp = Nothing
        Exit Function
M_ERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True when Prodstockopening already has a record for this product whose trimmed batch
    ''' equals the trimmed input.
    ''' </summary>
    Public Function Sk_DuplicateProdstockOpening(ByRef P_Pno As Long, ByRef P_BATCH As String) As Boolean
        ' If the query fails, reading RecordCount also raises an error that is skipped, so RECS
        ' stays 0 and the result is False.
        On Error Resume Next
        Dim SQRY As String = String.Empty
        Dim rsTemp As New ADODB.Recordset
        Dim RECS As Integer
        Dim SBATCODE As String = P_BATCH.ToString.Trim.Replace("'", "''")
        SQRY = "Select * from Prodstockopening Where Val(Pno1) = '" & P_Pno.ToString.Trim & "' And Trim(batchno) = '" & SBATCODE & "'"
        ' A keyset cursor reports an actual RecordCount, which the test below relies on.
        rsTemp.Open(SQRY, pms.G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        RECS = rsTemp.RecordCount
        If RECS > 0 Then
            Sk_DuplicateProdstockOpening = True
        Else
            Sk_DuplicateProdstockOpening = False
        End If
        If rsTemp IsNot Nothing Then rsTemp.Close()
        RECS = 0
        rsTemp = Nothing
        SQRY = Nothing
    End Function
End Module
