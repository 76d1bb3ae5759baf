' Writes the item currently keyed into a purchase form into that form's item grid,
' MSHFlexItemList. It writes to the row named by the shared curIndex, or appends a new row when
' curIndex is empty. Every call also rewrites the 62 column captions, widths and alignments, then
' copies each entry control into its cell. The caption of Command2 decides the position number
' stored in column 60 and the status flag stored in column 61. Afterwards curIndex is cleared,
' ClearPurGridEditSnapshot runs, ListGrid2's column widths are reset, and asResizeForm is called
' last.
Partial Module Module15000

#Region "Purchase Code"
    ''' <summary>
    ''' frmpur is late-bound as Object, so each member it uses is looked up at run time. indR
    ''' returns the grid row that was written. pInd first gets that row too, but ends holding the
    ''' position number. newBatch is used only when changeBatch is 1.
    ''' </summary>
    Public Sub dm_AddProductItemInGrid(ByVal frmpur As Object, Optional ByRef pInd As Integer = 0, Optional ByVal newBatch As String = "", Optional ByRef indR As Integer = 0)
        ' A failing statement is skipped and the next one runs, so one missing control or bad
        ' conversion does not stop the remaining cells from being written.
        On Error Resume Next
        Dim i As Integer
        Dim indx As Integer
        Dim indx2 As Integer
        Dim prodPos As Integer

        With frmpur
            With .MSHFlexItemList
                ' Forcing 62 columns guarantees that indices 0 to 61 exist for the captions and
                ' cells below.
                .Cols = 62

                ' A non-empty curIndex means an existing row is being rewritten, and its text is
                ' taken as that row number.
                If curIndex <> "" Then
                    indx2 = CShort(curIndex)
                Else

                    ' An empty grid first gets a row for the captions. Rows 0 becomes 1, indx
                    ' becomes 2 and the item lands in row 1; with 5 rows, Rows becomes 6 and the
                    ' item lands in row 5.
                    If .Rows = 0 Then
                        .Rows = 1
                    End If
                    indx = .Rows + 1
                    .Rows = indx
                    indx2 = indx - 1
                End If

                ' Row 0 is kept fixed as the caption row, and its captions are written again on
                ' every call.
                .FixedRows = 1
                .set_TextMatrix(0, 0, "Product Info.")
                .set_TextMatrix(0, 1, pms.batchName())
                .set_TextMatrix(0, 2, "MRP")
                .set_TextMatrix(0, 3, "Pur. Rate")
                .set_TextMatrix(0, 4, "Qty.")
                .set_TextMatrix(0, 5, "Free")
                .set_TextMatrix(0, 6, "S.Disc%")
                .set_TextMatrix(0, 7, "Disc%")
                .set_TextMatrix(0, 8, "Rpl")
                .set_TextMatrix(0, 9, "Amount")
                .set_TextMatrix(0, 10, "Mfg. Date")
                .set_TextMatrix(0, 11, "Exp. Date")
                .set_TextMatrix(0, 12, "Tax Plan")
                .set_TextMatrix(0, 13, "T.Rate")
                .set_TextMatrix(0, 14, "S.Rate")
                .set_TextMatrix(0, 15, "Inst.Rate")
                .set_TextMatrix(0, 16, "Net Rate")
                .set_TextMatrix(0, 17, "Net Amount")
                .set_TextMatrix(0, 18, "Godown")
                .set_TextMatrix(0, 19, "Mfg.")
                .set_TextMatrix(0, 20, "Excise.")
                .set_TextMatrix(0, 21, "Less Per Excise")
                .set_TextMatrix(0, 22, "P.Rate W. Excise")
                .set_TextMatrix(0, 23, "CSC Suf.")
                .set_TextMatrix(0, 24, "F.EX.")
                .set_TextMatrix(0, 25, "Excise CST.")
                .set_TextMatrix(0, 26, "KOT Mas.")
                .set_TextMatrix(0, 27, "KOT")
                .set_TextMatrix(0, 28, "KOT Amt.")
                .set_TextMatrix(0, 29, "Org. MRP")
                .set_TextMatrix(0, 30, "New MRP")
                .set_TextMatrix(0, 31, "New S. Rate")
                .set_TextMatrix(0, 32, "Disc. Amt.")
                .set_TextMatrix(0, 33, "Batch To Print")
                .set_TextMatrix(0, 34, "TAX")
                .set_TextMatrix(0, 35, "Scheme")
                .set_TextMatrix(0, 36, "Packing")
                .set_TextMatrix(0, 37, "False Scheme")
                .set_TextMatrix(0, 38, "pno")
                .set_TextMatrix(0, 39, "Actual Rate")
                .set_TextMatrix(0, 40, "Frt.")
                .set_TextMatrix(0, 42, "S.Tax")
                .set_TextMatrix(0, 43, "Tout Tax")
                '**************************************
                .set_TextMatrix(0, 44, "Batch To")
                .set_TextMatrix(0, 45, "Prd. Info.")
                .set_TextMatrix(0, 46, "HSNCode")
                .set_TextMatrix(0, 47, "Prd Type")

                '**************************************
                .set_TextMatrix(0, 48, "Disc1%")
                .set_TextMatrix(0, 49, "Disc1Amt")
                .set_TextMatrix(0, 50, "Disc2%")
                .set_TextMatrix(0, 51, "Disc2Amt")
                .set_TextMatrix(0, 52, "Disc3%")
                .set_TextMatrix(0, 53, "Disc3Amt")
                .set_TextMatrix(0, 54, "Disc4%")
                .set_TextMatrix(0, 55, "Disc4Amt")
                .set_TextMatrix(0, 56, "Dis1Conv")
                .set_TextMatrix(0, 57, "Dis2Conv")
                .set_TextMatrix(0, 58, "Dis3Conv")
                .set_TextMatrix(0, 59, "Dis4Conv")
                .set_TextMatrix(0, 60, "ProdPos")
                .set_TextMatrix(0, 61, "")
                '*************************************************
                .set_ColWidth(0, 3595)
                .set_ColWidth(1, 1525)
                .set_ColWidth(2, 1165)
                .set_ColWidth(3, 1315)
                .set_ColWidth(4, 1045)
                .set_ColWidth(5, 750)
                .set_ColWidth(6, 820)
                .set_ColWidth(7, 850)
                .set_ColWidth(8, 600)
                .set_ColWidth(9, 1715)
                .set_ColWidth(16, 1100)
                .set_ColWidth(17, 1200)
                ' Column 41 gets no caption and a width of 1, and each row stores an empty string
                ' there.
                .set_ColWidth(41, 1)
                .set_ColWidth(42, 1000)
                .set_ColWidth(43, 1000)
                .set_ColWidth(44, 1500)
                .set_ColWidth(45, 1500)
                .set_ColWidth(46, 1500)
                .set_ColWidth(47, 1500)
                For i = 48 To 59
                    .set_ColWidth(i, 1000)
                Next
                .set_ColWidth(60, 1200)
                .set_ColWidth(61, 300)


                .set_ColAlignment(0, 1)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(12, 1)
                .set_ColAlignment(18, 1)
                .set_ColAlignment(19, 1)
                .set_ColAlignment(45, 1)
                .set_ColAlignment(16, 1)

            End With

            ' Both ByRef outputs get the row index here; pInd is replaced later by the position
            ' number.
            pInd = indx2
            indR = indx2

            ' Numeric fields pass through Val, which reads only a leading number: "12abc" gives 12
            ' and "abc" gives 0.
            .MSHFlexItemList.set_TextMatrix(indx2, 0, .TextPrd.Text)
            ' The shared changeBatch flag picks the batch: newBatch when it is 1, otherwise the
            ' form's batch box.
            If changeBatch = 1 Then
                .MSHFlexItemList.set_TextMatrix(indx2, 1, newBatch)
            Else
                .MSHFlexItemList.set_TextMatrix(indx2, 1, .Text13.Text)
            End If
            ' The format gives two decimals with at least one integer digit: 5 becomes "5.00" and
            ' 1234.567 becomes "1234.57".
            .MSHFlexItemList.set_TextMatrix(indx2, 2, Format(Val(.Text23.Text), "########0.00"))
            .MSHFlexItemList.set_TextMatrix(indx2, 3, pms.DecimalUpto24Num(Val(.Text8.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 4, Val(.Text22.Text))
            .MSHFlexItemList.set_TextMatrix(indx2, 5, Val(.Text21.Text))
            .MSHFlexItemList.set_TextMatrix(indx2, 6, Format(Val(.Text66.Text), "########0.00"))

            ' With format setting 1, the discount is rounded to dmPurDisDecimal places (2 turns
            ' 7.456 into 7.46), or kept as typed when that setting is 0 or less. Other formats go
            ' through pms.DecimalUpto24Num.
            If dmPurDisFormat = 1 Then
                'Find out setting of Discount Decimal setting..
                If dmPurDisDecimal > 0 Then
                    .MSHFlexItemList.set_TextMatrix(indx2, 7, Math.Round(Val(.Text37.Text), dmPurDisDecimal))
                Else
                    .MSHFlexItemList.set_TextMatrix(indx2, 7, Val(.Text37.Text))
                End If
            Else
                .MSHFlexItemList.set_TextMatrix(indx2, 7, pms.DecimalUpto24Num(Val(.Text37.Text)))
            End If

            .MSHFlexItemList.set_TextMatrix(indx2, 8, Val(.Text1.Text))
            .MSHFlexItemList.set_TextMatrix(indx2, 9, Format(Val(.Text9.Text), "########0.00"))

            ' When the date text is only "/" once spaces are removed, the mask was left unfilled
            ' and the cell is stored empty.
            If Replace(.MaskEdBox2.Text.ToString, " ", "") = "/" Then
                .MSHFlexItemList.set_TextMatrix(indx2, 10, "")
            Else
                .MSHFlexItemList.set_TextMatrix(indx2, 10, .MaskEdBox2.Text)
            End If

            If Replace(.Text3.Text.ToString, " ", "") = "/" Then
                .MSHFlexItemList.set_TextMatrix(indx2, 11, "")
            Else
                .MSHFlexItemList.set_TextMatrix(indx2, 11, .Text3.Text)
            End If

            .MSHFlexItemList.set_TextMatrix(indx2, 12, .Combo10.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 13, pms.DecimalUpto24Num(Val(.Text4.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 14, pms.DecimalUpto24Num(Val(.Text18.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 15, pms.DecimalUpto24Num(Val(.Text16.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 16, Val(.Text38.Text))
            .MSHFlexItemList.set_TextMatrix(indx2, 17, pms.DecimalUpto24Num(Val(.Text41.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 18, .Combo7.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 19, .Text50.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 20, .Text60.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 21, .Text49.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 22, .Text88.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 23, .Text61.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 24, .Text90.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 25, .Text62.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 26, .Text186.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 27, .Text187.Text)

            .MSHFlexItemList.set_TextMatrix(indx2, 28, pms.DecimalUpto24Num(Val(.Text188.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 29, pms.DecimalUpto24Num(Val(.Text488.Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 30, pms.DecimalUpto24Num(Val(.Text95.Text)))
            ' The control itself is passed here, not Val of its text as in the neighbouring
            ' columns.
            .MSHFlexItemList.set_TextMatrix(indx2, 31, pms.DecimalUpto24(.Text96))
            .MSHFlexItemList.set_TextMatrix(indx2, 32, Format(Val(.Text36.Text), "########0.00"))
            .MSHFlexItemList.set_TextMatrix(indx2, 33, .txtBatchTo.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 34, Format(Val(.Text35.Text), "########0.00"))
            .MSHFlexItemList.set_TextMatrix(indx2, 35, .Text19.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 36, .Text24.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 37, .Text65.Text)
            ' Column 38 takes its number from TextPrd's AccessibleDescription, made numeric by
            ' Val.
            .MSHFlexItemList.set_TextMatrix(indx2, 38, Val(frmpur.TextPrd.AccessibleDescription))
            .MSHFlexItemList.set_TextMatrix(indx2, 39, Format(Val(.Text2.Text), "########0.00"))
            .MSHFlexItemList.set_TextMatrix(indx2, 40, Format(Val(.txtFrt.Text), "########0.00"))
            .MSHFlexItemList.set_TextMatrix(indx2, 41, "") 'challan no.
            .MSHFlexItemList.set_TextMatrix(indx2, 42, .CmbTax(0).Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 43, .CmbTax(1).Text)
            '********************************************
            .MSHFlexItemList.set_TextMatrix(indx2, 44, .Text89.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 45, .txtPrdDisc.Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 47, .Label23(17).Text)
            .MSHFlexItemList.set_TextMatrix(indx2, 46, .txtProdPack.Text)

            '*************************************************
            'disc from disc common
            .MSHFlexItemList.set_TextMatrix(indx2, 48, pms.DecimalUpto24Num(Val(.txtDiscCommon(4).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 49, pms.DecimalUpto24Num(Val(.txtDiscCommon(12).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 50, pms.DecimalUpto24Num(Val(.txtDiscCommon(5).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 51, pms.DecimalUpto24Num(Val(.txtDiscCommon(13).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 52, pms.DecimalUpto24Num(Val(.txtDiscCommon(6).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 53, pms.DecimalUpto24Num(Val(.txtDiscCommon(14).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 54, pms.DecimalUpto24Num(Val(.txtDiscCommon(7).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 55, pms.DecimalUpto24Num(Val(.txtDiscCommon(15).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 56, pms.DecimalUpto24Num(Val(.txtDiscCommon(0).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 57, pms.DecimalUpto24Num(Val(.txtDiscCommon(1).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 58, pms.DecimalUpto24Num(Val(.txtDiscCommon(2).Text)))
            .MSHFlexItemList.set_TextMatrix(indx2, 59, pms.DecimalUpto24Num(Val(.txtDiscCommon(3).Text)))
            ' The position defaults to the grid row index.
            prodPos = indx2
            ' Under "&Accept" the position equals the row. Under "&Modify" it comes from
            ' txtProdPos or from the previous row's position plus one. Any other caption leaves
            ' column 60 untouched.
            If .Command2.Text = "&Accept" Then
                .MSHFlexItemList.set_TextMatrix(indx2, 60, indx2)
            Else
                If .Command2.Text = "&Modify" Then
                    If .txtProdPos.text <> "" Then
                        prodPos = CInt(.txtProdPos.text)
                        .MSHFlexItemList.set_TextMatrix(indx2, 60, prodPos)
                    Else
                        indx = indx2 - 1
                        ' With no typed position, editing row 4 whose row 3 holds position 3
                        ' stores 4.
                        prodPos = .MSHFlexItemList.get_TextMatrix(indx, 60)
                        prodPos = prodPos + 1
                        .MSHFlexItemList.set_TextMatrix(indx2, 60, prodPos)
                    End If
                End If
            End If
            pInd = prodPos
            ' txtProdPos is cleared so a later Modify without a new value falls back to the
            ' previous row's position.
            .txtProdPos.text = ""

            ' Column 61 is empty for accepted rows. For other rows, a "D" flag becomes "M" and
            ' anything else becomes "N".
            If .Command2.Text = "&Accept" Then
                .MSHFlexItemList.set_TextMatrix(indx2, 61, "")
            Else
                If .MSHFlexItemList.get_TextMatrix(indx2, 61) = "D" Then
                    .MSHFlexItemList.set_TextMatrix(indx2, 61, "M")
                Else
                    .MSHFlexItemList.set_TextMatrix(indx2, 61, "N")
                End If
            End If

            ' Scrolls so the written row is shown at the top of the grid.
            .MSHFlexItemList.TopRow = indx2
            ' Clearing curIndex makes the next call append a row unless the caller sets it again.
            curIndex = ""

            ' Runs only after the row, its position and its flag are written and curIndex is
            ' cleared.
            ClearPurGridEditSnapshot()

            'define column
            If .MSHFlexItemList.Rows > 6 Then
                .MSHFlexItemList.set_ColWidth(9, 1515)
            ElseIf .MSHFlexItemList.Rows < 7 Then
                .MSHFlexItemList.set_ColWidth(9, 1715)
            End If
        End With


        ' ListGrid2's widths are reset on every call; column 18 is set to width 1.
        frmpur.ListGrid2.set_ColWidth(0, 1200)
        frmpur.ListGrid2.set_ColWidth(1, 2900)
        frmpur.ListGrid2.set_ColWidth(2, 1200)
        frmpur.ListGrid2.set_ColWidth(3, 1000)
        frmpur.ListGrid2.set_ColWidth(4, 1000)
        frmpur.ListGrid2.set_ColWidth(5, 850)
        frmpur.ListGrid2.set_ColWidth(6, 850)
        frmpur.ListGrid2.set_ColWidth(7, 830)
        frmpur.ListGrid2.set_ColWidth(8, 730)
        frmpur.ListGrid2.set_ColWidth(9, 990)
        frmpur.ListGrid2.set_ColWidth(10, 900)
        frmpur.ListGrid2.set_ColWidth(11, 900)
        frmpur.ListGrid2.set_ColWidth(12, 1000)
        frmpur.ListGrid2.set_ColWidth(13, 1000)
        frmpur.ListGrid2.set_ColWidth(14, 1000)
        frmpur.ListGrid2.set_ColWidth(15, 1000)
        frmpur.ListGrid2.set_ColWidth(16, 1100)
        frmpur.ListGrid2.set_ColWidth(17, 1200)
        frmpur.ListGrid2.set_ColWidth(18, 1)
        frmpur.ListGrid2.set_ColWidth(40, 800)

        ' Runs last, after both grids' column widths are in place.
        asResizeForm(frmpur, True, 0, 0)
    End Sub


#End Region
End Module
