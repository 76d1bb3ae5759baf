' Fills the grid on the strans stock-transfer form: GridAdd writes the entry fields into a row of
' MSHFlexGrid1, and MsGrid2 lists a product's stock batches in MsFlexGrid2. GridAdd either appends
' a row or overwrites the row index typed in Text14. It then adds to the running amount, stores a
' product position in column 7, optionally records multi-unit data, and resets the entry fields.
' MsGrid2 lists only batches whose godown quantity from StockPno1BatchGodown is positive.
' Afterwards it passes each listed product/batch pair to PmsUtl.asVerifyStockGodown. Both methods
' use On Error Resume Next, so a failing statement is skipped and execution continues.
Imports ADODB
Partial Module Stra
    Public Sub GridAdd(ByVal strans As strans)
        On Error Resume Next
        Dim i As Integer
        Dim j As Integer

        ' Eight columns: 0 to 6 take the entry fields written below, and column 7 takes the
        ' product position.
        strans.MSHFlexGrid1.Cols = 8

        Dim iRow As Integer
        ' An empty Text14 means add: write into the last row, which stays blank because each add
        ' appends a fresh row. Otherwise Text14 holds the row being edited, and Val turns
        ' non-numeric text into 0.
        If strans.Text14.Text = "" Then
            iRow = strans.MSHFlexGrid1.Rows - 1
        Else
            iRow = Val(strans.Text14.Text)
        End If

        j = 0
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.Text10.Text)
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.Text1.Text)
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.Text6.Text)
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.Text8.Text)
        'N171 start
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.txtqtyG.Text)
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.Text11.Text)
        'N171 end
        'BC60 Add Begin
        j = j + 1
        strans.MSHFlexGrid1.set_TextMatrix(iRow, j, strans.txtqtyfarechargeperqtyamt.Text)
        ' Running total, for example "100" plus a charge of "25" gives 125.
        strans.LblAmount.Text = Val(strans.LblAmount.Text) + Val(strans.txtqtyfarechargeperqtyamt.Text)
        'BC60 Add End
        If strans.Text14.Text = "" Then
            strans.MSHFlexGrid1.Rows = strans.MSHFlexGrid1.Rows + 1
        End If

        ' Here j is 6, so this tests the charge column just written: a non-empty value increments
        ' the Label8 counter, and an empty one resets it to 0.
        If strans.MSHFlexGrid1.get_TextMatrix(iRow, j) <> "" Then
            strans.Label8.Text = strans.Label8.Text + 1
        Else
            strans.Label8.Text = 0
        End If


        'N297 added
        'N9741 - Set iProdPos for Both Add and Modify
        Dim iProdPos As Integer
        iProdPos = iRow 'For Add Case
        ' Column 7 holds the product position. On Accept it equals the row index. On Modify it is
        ' the user's txtProdPos, or else the previous row's column-7 value plus one (a previous
        ' value of 3 gives 4).
        If (strans.Command2.Text = "&Accept") Then
            strans.MSHFlexGrid1.set_TextMatrix(iRow, 7, iRow)
        ElseIf (strans.Command2.Text = "&Modify") Then
            'If set Position is entered by user
            If (strans.txtProdPos.Text <> "") Then
                ' Assigning text to an Integer converts implicitly. For non-numeric text the error
                ' is skipped, iProdPos keeps iRow, and the next line writes iRow.
                iProdPos = strans.txtProdPos.Text
                strans.MSHFlexGrid1.set_TextMatrix(iRow, 7, iProdPos) 'Which Row we are modifying
            Else 'If set Position is not entered by user e.g. Called from Modify from Grid Event
                Dim iLastProdPosValue As Integer
                iLastProdPosValue = strans.MSHFlexGrid1.get_TextMatrix(iRow - 1, 7)
                iProdPos = iLastProdPosValue + 1
                strans.MSHFlexGrid1.set_TextMatrix(iRow, 7, iProdPos) 'Which Row we are modifying
            End If
        End If
        ' Cleared so that the next Modify without a typed position falls back to the previous-row
        ' rule.
        strans.txtProdPos.Text = ""

        ' In multi-unit mode the row is registered under iProdPos. Column 4 is then rewritten as
        ' the numeric txtqtyG value followed by the text returned by getTabStripQtyInfo.
        If pms.sectorId = 5 Or Form6001.useMultiUnit = 1 Then
            With strans
                Dim objMultiUnitUC As New pmsClsMultiUnit_UC
                Dim multiunitstr As String = String.Empty
                'N236 added
                'qty, pno1, prodPos, packingLbl, 
                objMultiUnitUC.dmAddMultiUnit(.PmsUCMultiUnit1, .dtMUnitGdwTrnsfr, Val(.Text11.Text), .Text1.Text, iProdPos, .lblPack.Text, "Q")
                multiunitstr = objMultiUnitUC.getTabStripQtyInfo(.dtMUnitGdwTrnsfr, Val(.Text11.Text), .Text1.Text, iProdPos, "Q")
                .MSHFlexGrid1.set_TextMatrix(iRow, 4, Val(.txtqtyG.Text) & multiunitstr)
            End With
        End If

        ' Text2 and Text4 are cleared first, then refilled from Text6 and Text8 only when those
        ' are non-empty, so those values carry into the next entry.
        j = 0
        strans.txtqtyG.Text = ""
        strans.Text2.Text = ""
        strans.Text4.Text = ""
        strans.Text1.Text = ""
        If strans.Text6.Text <> "" Then
            strans.Text2.Text = strans.Text6.Text
        End If
        If strans.Text8.Text <> "" Then
            strans.Text4.Text = strans.Text8.Text
        End If
        j = 0
        iRow = 0

    End Sub
    ''' <summary>
    ''' Rebuilds MsFlexGrid2 as a batch list for the product code found at the end of Text11 and the
    ''' godown text in Text6.
    ''' </summary>
    Public Sub MsGrid2(ByVal strans As Object)
        On Error Resume Next
        Dim j As Integer
        Dim i As Integer
        Dim IPNO1 As Integer
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer


        Dim str As String
        Dim str2 As String


        ' The grid is emptied before the empty-Text11 check, so an empty Text11 leaves a blank
        ' grid.
        strans.MsFlexGrid2.Clear()
        strans.MsFlexGrid2.Rows = 0
        strans.MsFlexGrid2.set_Cols(0)

        Dim result() As String
        ReDim result(10)
        str = strans.Text11.Text
        str2 = str     'N099 added
        If str = "" Then Exit Sub
        ' The code is the text after the last space: "ABC 1234" gives LastIndexOf 3, z 4 and code
        ' 1234. With no space, LastIndexOf is -1, z is 0, and Val reads the whole string.
        z = str.LastIndexOf(" ") + 1
        IPNO1 = Val(str.Substring(z))
        ' The str2 copy of Text11 is replaced by the trimmed Text6, and that value goes to
        ' StockPno1BatchGodown as its third argument.
        str2 = strans.Text6.Text.Trim()
        j = 0
        Dim objRs As Recordset
        Dim strSQL As String = ""
        '------------------------------------
        strSQL = "select stock.* from stock where pno1 =" & IPNO1.ToString.Trim & " and quantity > 0"

        objRs = New Recordset
        objRs.Open(strSQL, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        strans.MsFlexGrid2.set_Cols(10)
        ' Header row plus one empty row. Each listed batch fills the current last row and appends
        ' another, so one blank row always trails.
        strans.MsFlexGrid2.Rows = 2
        strans.MsFlexGrid2.Row = 1
        strans.MsFlexGrid2.Col = 1
        strans.MsFlexGrid2.FixedRows = 1
        strans.MsFlexGrid2.BackColorFixed = ColorTranslator.FromOle(&HFFFFC0)
        strans.MsFlexGrid2.ForeColor = ColorTranslator.FromOle(&H80000012)
        strans.MsFlexGrid2.ForeColorFixed = ColorTranslator.FromOle(&H80000012)
        strans.MsFlexGrid2.ForeColorSel = ColorTranslator.FromOle(&H8000000E)
        Dim iRowForStockBatches As Integer = 1
        Dim transferBatches As New Dictionary(Of Integer, HashSet(Of String))
        '-----------------------------------------------------------------------
        strans.MsFlexGrid2.set_TextMatrix(0, 0, ELDETRO.pms.batchName)
        strans.MsFlexGrid2.set_TextMatrix(0, 1, "Quantity")
        strans.MsFlexGrid2.set_TextMatrix(0, 2, "MRP")
        strans.MsFlexGrid2.set_TextMatrix(0, 3, "Sale Rate")
        strans.MsFlexGrid2.set_TextMatrix(0, 4, "TRate")
        strans.MsFlexGrid2.set_TextMatrix(0, 5, "PRate")
        strans.MsFlexGrid2.set_TextMatrix(0, 6, "InstRate")
        strans.MsFlexGrid2.set_TextMatrix(0, 7, "Scheme")
        strans.MsFlexGrid2.set_TextMatrix(0, 8, "DIS%")
        strans.MsFlexGrid2.set_TextMatrix(0, 9, "NetRate")

        ' RecordCount is read here; the query opened the recordset with a static cursor.
        If objRs.RecordCount > 0 Then
            objRs.MoveFirst()

            Do While Not objRs.EOF
                i = 0
                j = StockPno1BatchGodown(CInt(objRs.Fields("pno1").Value), objRs.Fields("batchno").Value, str2)
                i = j
                ' Only batches with a positive result are shown, and column 1 shows that result
                ' rather than the stock.quantity field.
                If i > 0 Then
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 0, objRs.Fields("batchno").Value)
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 1, j)
                    ' The pair is collected now and verified only after the loop and the recordset
                    ' close.
                    RememberTransferStockBatch(transferBatches, IPNO1, objRs.Fields("batchno").Value)
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 2, Format(Val(objRs.Fields("mrp").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 3, Format(Val(objRs.Fields("salerate").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 4, Format(Val(objRs.Fields("TradeRate").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 5, Format(Val(objRs.Fields("purchaserate").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 6, Format(Val(objRs.Fields("instrate").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 7, objRs.Fields("scheme").Value)
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 8, Format(Val(objRs.Fields("discount").Value.ToString), "########0.00"))
                    strans.MsFlexGrid2.set_TextMatrix(iRowForStockBatches, 6, Format(Val(objRs.Fields("instrate").Value.ToString), "########0.00"))
                    iRowForStockBatches = iRowForStockBatches + 1
                    strans.MsFlexGrid2.Rows = strans.MsFlexGrid2.Rows + 1
                End If
                objRs.MoveNext()
            Loop
        End If

        If objRs IsNot Nothing Then objRs.Close()

        RefreshTransferStockBatches(transferBatches)
        i = 0 : j = 0 : x = 0 : y = 0 : z = 0 : str = Nothing : str2 = Nothing
        Erase result
        strSQL = Nothing
    End Sub

    ''' <summary>
    ''' Groups batch numbers by product code in a case-insensitive set, so "b1" and "B1" are kept
    ''' once. A code of zero or less, or a blank batch, is ignored.
    ''' </summary>
    Private Sub RememberTransferStockBatch(ByVal batches As Dictionary(Of Integer, HashSet(Of String)), ByVal productCode As Integer, ByVal batchNo As String)
        If productCode <= 0 OrElse String.IsNullOrWhiteSpace(batchNo) Then Return
        If Not batches.ContainsKey(productCode) Then
            batches.Add(productCode, New HashSet(Of String)(StringComparer.OrdinalIgnoreCase))
        End If
        batches(productCode).Add(batchNo)
    End Sub

    ''' <summary>
    ''' Calls asVerifyStockGodown with True once for each distinct product/batch pair, applying the
    ''' same code and blank-batch checks again.
    ''' </summary>
    Private Sub RefreshTransferStockBatches(ByVal batches As Dictionary(Of Integer, HashSet(Of String)))
        For Each batch In batches
            For Each batchNo In batch.Value
                If batch.Key > 0 AndAlso Not String.IsNullOrWhiteSpace(batchNo) Then
                    PmsUtl.asVerifyStockGodown(batch.Key, batchNo, True)
                End If
            Next
        Next
    End Sub
End Module
