' Prints report headings, estimates the printed width of grid columns, pads text to fixed widths
' and builds short text summaries from the database. GridPrintHead and GetPaperSize are print
' helpers: GetPaperSize reads the PrintDialog option buttons and the grid's column widths and
' colours, and GridPrintHead writes the form's Label3 title to file number 1, which must already
' be open. Sk_InvSummaryAsString runs a parameterised ADODB query per document type and joins the
' rows into one string. CheckAccount checks grid rows against the table indexed as party2, and
' GetPaperSize shares the module-level GrdPrint counter, leaving it at 0.
Imports ADODB
Partial Module Module3
    ''' <summary>
    ''' Returns how many title lines were written: 0 for a blank title, 1 for a short one, 2 when it
    ''' is split.
    ''' </summary>
    Public Function GridPrintHead(ByRef target As Object, ByRef PrintSize As Object) As Object
        On Error Resume Next
        On Error Resume Next
        Dim TempTitle, Part2Title As Object
        Dim PageHead As String = String.Empty
        ' A control character is always sent first, even when no title follows.
        Print(1, Chr(18))
        PageHead = LTrim(RTrim(target.Label3.Text))
        GridPrintHead = 0
        ' PrintSize 1 centres the title in 70 columns; any other value uses 120.
        If PrintSize = 1 Then
            If Len(PageHead) > 0 Then
                ' A 100-character title becomes the first 69 characters centred in 70 plus a
                ' hyphen, then characters 70 to 100 (31 of them) centred on a second line.
                If Len(PageHead) > 70 Then
                    TempTitle = AlignCentre(Mid(PageHead, 1, 69), 70) + "-"
                    Part2Title = AlignCentre(Mid(PageHead, 70), 70)
                    ' Only the first of the two split lines ends with Chr(18).
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & TempTitle & Chr(18)) : GridPrintHead = GridPrintHead + 1
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & Part2Title) : GridPrintHead = GridPrintHead + 1
                Else
                    TempTitle = AlignCentre(PageHead, 70)
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & TempTitle) : GridPrintHead = GridPrintHead + 1
                End If
            End If
        Else
            If Len(PageHead) > 0 Then
                If Len(PageHead) > 120 Then
                    TempTitle = AlignCentre(Mid(PageHead, 1, 119), 120) + "-"
                    Part2Title = AlignCentre(Mid(PageHead, 120), 120)
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & TempTitle & Chr(18)) : GridPrintHead = GridPrintHead + 1
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & Part2Title) : GridPrintHead = GridPrintHead + 1
                Else
                    TempTitle = AlignCentre(PageHead, 120)
                    Print(1, Chr(14)) : PrintLine(1, Chr(15) & TempTitle) : GridPrintHead = GridPrintHead + 1
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns "name-qty" pairs joined by commas, or an empty value when nothing matches.
    ''' </summary>
    Public Function Sk_InvSummaryAsString(P_Inv As Object, P_Tbl As Object)
        On Error Resume Next
        Dim RsTmp As New Recordset
        Dim CnTmp As New Connection
        Dim CmdTmp As New ADODB.Command
        Dim CursorMode As Object
        Dim MyStr1 As Object
        Dim MyStr2 As Object
        Dim MyStr3 As Object
        Dim MyStr4 As Object
        Dim Tmpcnt As Object
        CnTmp.Open(pms.ADOStrcnn)
        CmdTmp.ActiveConnection = CnTmp
        ' The invoice or serial number is bound to the single ? placeholder in whichever query is
        ' chosen below.
        CmdTmp.Parameters.Append(CmdTmp.CreateParameter("Invno", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, P_Inv))
        ' P_Tbl is matched case-insensitively; any other value opens no recordset, so Tmpcnt stays
        ' empty and the loop is skipped.
        Select Case UCase(P_Tbl)
            Case "SALE"
                CmdTmp.CommandText = "Select Product.Pname As Product , Saledetail.Quantity As Qty From Saledetail INNER JOIN Product On Saledetail.Pno1 = Product.Pno1 Where Saledetail.Invno = ?"
                RsTmp.Open(CmdTmp, , CursorMode)
                Tmpcnt = RsTmp.RecordCount
            Case "TRANSFEROUT"
                CmdTmp.CommandText = "Select Product.Pname As Product ,Transferoutdetail.Quantity As Qty From Transferoutdetail INNER JOIN Product On Transferoutdetail.Pno1 = Product.Pno1 Where Transferoutdetail.Invno = ?"
                RsTmp.Open(CmdTmp, , CursorMode)
                Tmpcnt = RsTmp.RecordCount
            Case "PURCHASE"
                ' Purchase and transfer-in rows are keyed by Sno on the header table and use
                ' qtybilled as the quantity.
                CmdTmp.CommandText = "Select Product.Pname As Product ,Purchasedetail.qtybilled As Qty From Purchase INNER JOIN (Purchasedetail INNER JOIN Product On Purchasedetail.Pno1 = Product.Pno1) On Purchase.Sno = Purchasedetail.Sno Where Purchase.sno = ?"
                RsTmp.Open(CmdTmp, , CursorMode)
                Tmpcnt = RsTmp.RecordCount
            Case "TRANSFERIN"
                CmdTmp.CommandText = "Select Product.Pname As Product ,Transferindetail.qtybilled As Qty From Transferin INNER JOIN (Transferindetail INNER JOIN Product On Transferindetail.Pno1 = Product.Pno1) On Transferin.Sno = Transferindetail.Sno Where Transferin.sno = ?"
                RsTmp.Open(CmdTmp, , CursorMode)
                Tmpcnt = RsTmp.RecordCount
        End Select
        ' Two rows, Pen with 3 and Ink with 2, give "Pen-3,Ink-2".
        If Tmpcnt > 0 Then
            Do While Not RsTmp.EOF
                MyStr1 = RsTmp.Fields("Product")
                MyStr2 = RsTmp.Fields("Qty")
                MyStr3 = MyStr1 & "-" & MyStr2
                ' MyStr4 starts as Nothing, which compares equal to "", so the first pair gets no
                ' leading comma.
                If MyStr4 = "" Then
                    MyStr4 = MyStr3
                Else
                    MyStr4 = MyStr4 & "," & MyStr3
                End If
                RsTmp.MoveNext()
            Loop
        End If
        Sk_InvSummaryAsString = MyStr4
    End Function

    ''' <summary>
    ''' Returns 1 only when some row has the wanted DR/CR type and some such row's account has
    ''' accounttype equal to AGrp.
    ''' </summary>
    Public Function CheckAccount(target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, AGrp As Object, AType As Object) As Object
        On Error Resume Next
        Dim ATyp As Object
        pms.Mytable3.Index = "party2"
        ' AType 1 means DR and 2 means CR; any other value leaves ATyp empty, so no row matches
        ' and the result is 0.
        If AType = 1 Then ATyp = "DR" Else If AType = 2 Then ATyp = "CR"
        Dim TypeValid As Object = 0
        Dim AGroupValid As Object = 0
        Dim I As Object
        Dim GType As Object
        Dim LType As Object
        For I = 0 To target.Rows - 1
            GType = UCase(LTrim(RTrim(target.TextMatrix(I, 0))))
            If ATyp = GType Then
                TypeValid = 1
                LType = LTrim(RTrim(target.TextMatrix(I, 1)))
                ' Column 1 of a matching row is the key sought in Mytable3 through the party2
                ' index set above.
                pms.Mytable3.Seek("=", LType)
                If pms.Mytable3.NoMatch = False Then
                    If pms.Mytable3.Fields("accounttype").Value = AGrp Then
                        AGroupValid = 1
                    End If
                End If
            End If
        Next
        If TypeValid = 1 And AGroupValid = 1 Then
            CheckAccount = 1
        Else
            CheckAccount = 0
        End If
    End Function

    Public Function AllTrim(ByRef txt As Object) As Object
        On Error Resume Next
        Dim txt1 As String
        txt1 = txt
        AllTrim = LTrim(RTrim(txt1))
    End Function


    Public Function AllTrimT(ByRef txt As Object) As Object
        On Error Resume Next
        ' Str gives positive numbers a leading space, which the trims remove.
        AllTrimT = LTrim(RTrim(Str(txt)))
    End Function

    ''' <summary>
    ''' Returns a size code 1 to 3 or, for wide grids under Option2, the estimated width itself.
    ''' </summary>
    Public Function GetPaperSize(ByRef tar As Object) As Object
        On Error Resume Next
        On Error Resume Next
        Dim target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Dim AColIndx As Object, AColIndx1 As Object, AnyRedColor As Object, PrtGridWidth As Object, A1RowIndex As Object, A1ColSelIndex As Object
        target = tar
        PrtGridWidth = 0
        Dim TotalLen As Short = 0
        ' Option3 counts every column, Option4 the fixed columns plus red ones (or all when none
        ' are red), Option5 the fixed columns plus red ones.
        If PrintDialog.Option3.Checked = True Then
            AnyRedColor = 1
        ElseIf PrintDialog.Option4.Checked = True Then
            AnyRedColor = 2
        ElseIf PrintDialog.Option5.Checked = True Then
            AnyRedColor = 3
        End If
        If AnyRedColor = 1 Then
            For AColIndx = 0 To target.Cols - 1
                target.Row = 1
                target.Col = AColIndx
                ' Each column adds ColWidth / 135; widths 1350 and 2700 add 10 and 20, giving 30.
                ' Each sum is rounded when stored in the Short TotalLen.
                PrtGridWidth = target.ColWidth(AColIndx) / 135
                TotalLen = TotalLen + PrtGridWidth
            Next
        ElseIf AnyRedColor = 2 Then
            GrdPrint = 0
            ' Row and RowSel are saved because reading cell colours moves the current cell; they
            ' are restored after the loops.
            A1RowIndex = target.Row
            A1ColSelIndex = target.RowSel
            For AColIndx = 0 To target.FixedCols - 1
                GrdPrint = GrdPrint + 1
                PrtGridWidth = target.ColWidth(AColIndx) / 135
                TotalLen = TotalLen + PrtGridWidth
            Next AColIndx
            AColIndx1 = 0
            For AColIndx = 0 To target.Cols - 1
                target.Row = 1
                target.Col = AColIndx
                ' A column is chosen when its row 1 cell is red.
                If target.CellBackColor.Equals(Color.Red) Then
                    GrdPrint = GrdPrint + 1
                    PrtGridWidth = target.ColWidth(AColIndx) / 135
                    TotalLen = TotalLen + PrtGridWidth
                    AColIndx1 = 1
                End If
            Next AColIndx
            If AColIndx1 = 0 Then
                ' With no red cell, GrdPrint equals the number of fixed columns, so this adds
                ' every remaining column.
                For AColIndx = GrdPrint To target.Cols - 1
                    target.Row = 1
                    target.Col = AColIndx
                    PrtGridWidth = target.ColWidth(AColIndx) / 135
                    TotalLen = TotalLen + PrtGridWidth
                    AColIndx1 = 1
                Next AColIndx
            End If
            target.Row = A1RowIndex
            target.RowSel = A1ColSelIndex
        ElseIf AnyRedColor = 3 Then
            For AColIndx = 0 To target.FixedCols - 1
                target.Row = 0
                target.Col = AColIndx
                PrtGridWidth = target.ColWidth(AColIndx) / 135
                TotalLen = TotalLen + PrtGridWidth
            Next
            For AColIndx = 0 To target.Cols - 1
                target.Row = 1
                target.Col = AColIndx
                If target.CellBackColor.Equals(Color.Red) Then
                    PrtGridWidth = target.ColWidth(AColIndx) / 135
                    TotalLen = TotalLen + PrtGridWidth
                End If
            Next
        End If
        ' GrdPrint is reset so the shared counter does not carry into later calls.
        GrdPrint = 0
        ' Option1 maps up to 80 to 1, up to 132 to 2, wider to 3; a total of 150 gives 3 here but
        ' 2 under Option2. With neither option checked the result is Nothing.
        If PrintDialog.Option1.Checked = True Then
            If TotalLen <= 80 Then
                GetPaperSize = 1
            ElseIf TotalLen > 80 And TotalLen <= 132 Then
                GetPaperSize = 2
            Else
                GetPaperSize = 3
            End If
        ElseIf PrintDialog.Option2.Checked = True Then
            If TotalLen <= 120 Then
                GetPaperSize = 1
            ElseIf TotalLen > 120 And TotalLen <= 190 Then
                GetPaperSize = 2
            Else
                GetPaperSize = TotalLen
            End If
        End If
    End Function

    ''' <summary>
    ''' Pads by the trimmed length but appends the spaces to the untrimmed text.
    ''' </summary>
    Public Function AlignLeft(ByRef txt As String, ByRef within As Short) As Object
        On Error Resume Next
        On Error Resume Next
        Dim Alzeros As Object
        Dim AlLen As Object
        ' For " ab" within 5, the trimmed length is 2, so 3 spaces are added and the result is 6
        ' wide.
        AlLen = Len(LTrim(RTrim(txt)))
        Alzeros = within - AlLen
        ' If the text is wider than within, Space fails, the handler skips this line, and the
        ' result is Nothing.
        AlignLeft = txt & Space(Alzeros)
    End Function

    ' Pads on the left so that the trimmed text ends at column within; wider text is returned as it is.
    Public Function AlignRight(ByVal txt As String, ByVal within As Integer) As String
        ' For "ab" within 5 this gives three spaces then "ab".
        Return Space(Math.Max(within - Len(LTrim(RTrim(txt))), 0)) & txt
    End Function
End Module
