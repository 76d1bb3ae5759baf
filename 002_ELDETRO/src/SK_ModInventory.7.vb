' Recalculates the product rows of the inventory form's grid, MSHFlexGrid1. A rate column is read
' from the Product table, picked by the name typed in Text7, and matched to grid rows through the
' product number in column 11. Column 9 is then rebuilt as column 7 times the rate in column 8.
' Column 12 follows Check5: unchecked subtracts column 9 from columns 13, 14 and 15, and checked
' multiplies column 10 by column 8. The add routine shows a picker that excludes product numbers
' already in column 6, then appends the ticked products. The transit routine derives columns 5, 7,
' 9, 10 and 12 in dependency order.
Partial Module Sk_ModInventory
    Public Sub SK_InventoryRateChangeCal(ByVal Sk_FrmInventory As Sk_FrmInventory)
        ' Each routine here jumps to eDesc on any runtime error, and Resume Next continues at the
        ' statement after the one that failed.
        On Error GoTo eDesc
        Dim RowCnt As Integer, Rate As Double, pno As Object, TpnoCnt As Integer
        Dim ShtType As String, GC As ADODB.Recordset, T As String
        With Sk_FrmInventory
            If .MSHFlexGrid1.Rows > 1 Then

                GC = New ADODB.Recordset

                ' Purchase rate is the default when Text7 matches none of the six names. Only
                ' these fixed column names are concatenated into the SQL.
                ShtType = "PRODUCT.PURCHASERATE"
                If .Text7.Text.Trim = "PURCHASERATE" Then ShtType = "PRODUCT.PURCHASERATE"
                If .Text7.Text.Trim = "SALERATE" Then ShtType = "PRODUCT.SALERATE"
                If .Text7.Text.Trim = "MRP" Then ShtType = "PRODUCT.MRP"
                If .Text7.Text.Trim = "INSTRATE" Then ShtType = "PRODUCT.INSTRATE"
                If .Text7.Text.Trim = "TRADERATE" Then ShtType = "PRODUCT.TRADERATE"
                If .Text7.Text.Trim = "MSRRATE" Then ShtType = "PRODUCT.MSRRATE"

                T = "Select Product.Pno1 As Pno1," & ShtType & " As Rate From Product Order By Product.Pname"
                ' Cursor type 3 is a static ADO cursor, so RecordCount is filled in before the
                ' loop reads it.
                GC.Open(T, pms.G_Con, 3, -1)

                TpnoCnt = GC.RecordCount
                If TpnoCnt > 0 And .MSHFlexGrid1.Rows > 1 Then
                    While GC.EOF = False
                        pno = GC.Fields("Pno1").Value
                        Rate = GC.Fields("rate").Value
                        ' Row 0 is the header and the last grid row is never touched. Exit For
                        ' stops after the first row whose product number matches.
                        For RowCnt = 1 To .MSHFlexGrid1.Rows - 2
                            ' Val compares numerically, so product text "12" matches a database
                            ' value of 12.0.
                            If Val(.MSHFlexGrid1.TextMatrix(RowCnt, 11)) = Val(pno) Then
                                .MSHFlexGrid1.TextMatrix(RowCnt, 8) = Format(Val(Rate), "########0.00")
                                ' Example: quantity 5 in column 7 and rate 20 give 100, stored as
                                ' "100.00" in the next line.
                                .MSHFlexGrid1.TextMatrix(RowCnt, 9) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 7)) * Val(.MSHFlexGrid1.TextMatrix(RowCnt, 8))
                                .MSHFlexGrid1.TextMatrix(RowCnt, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 9)), "########0.00")
                                ' Unchecked: with 500, 0 and 100 in columns 13, 14 and 15 and
                                ' column 9 at 100, the result is 300.00. Checked: column 10 times
                                ' column 8.
                                If .Check5.CheckState = 0 Then
                                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 13)) + Val(.MSHFlexGrid1.TextMatrix(RowCnt, 14)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 15)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 9))
                                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 12)), "########0.00")
                                Else
                                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 10)) * Val(.MSHFlexGrid1.TextMatrix(RowCnt, 8))
                                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 12)), "########0.00")
                                End If
                                Exit For
                            End If
                        Next
                        GC.MoveNext()
                    End While
                    ' Totals are refreshed once, after every product has been applied, and only
                    ' when the query returned rows.
                    Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 1)
                End If
                If GC IsNot Nothing Then GC.Close()

            End If
        End With
        Exit Sub
eDesc:
        Resume Next
    End Sub

    ''' <summary>
    ''' No return type is declared and no value is assigned, so callers get Nothing.
    ''' </summary>
    Public Function Sk_AddInventoryProduct(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo eDesc

        Dim SepCnt As Integer, PrimeRow As Integer, j As Integer, PrimeRow1 As Integer
        Dim S1 As String, Str As String, Str1 As String, Str2 As String, InsertAt As Integer

        ' The controls come from the default Sk_FrmInventory instance, while rows are read from
        ' and added to P_Tgt.
        With Sk_FrmInventory
            Dim TPno As String = ""
            ' Builds a comma list from column 6 of each data row. Example: rows holding 12 and 40
            ' give "12,40" for the NOT IN clause.
            For j = 1 To P_Tgt.Rows - 1
                Dim Pno As Integer = P_Tgt.TextMatrix(j, 6)
                If TPno = "" Then
                    TPno = Val(Pno)
                Else
                    TPno = TPno & "," & Val(Pno)
                End If
            Next
            Dim ShtType As String = "PRODUCT.PURCHASERATE"
            If .Text7.Text.Trim = "PURCHASERATE" Then ShtType = "PRODUCT.PURCHASERATE"
            If .Text7.Text.Trim = "SALERATE" Then ShtType = "PRODUCT.SALERATE"
            If .Text7.Text.Trim = "MRP" Then ShtType = "PRODUCT.MRP"
            If .Text7.Text.Trim = "INSTRATE" Then ShtType = "PRODUCT.INSTRATE"
            If .Text7.Text.Trim = "TRADERATE" Then ShtType = "PRODUCT.TRADERATE"
            If .Text7.Text.Trim = "MSRRATE" Then ShtType = "PRODUCT.MSRRATE"

            ' An empty grid leaves no list to exclude, so the second query lists every product.
            If TPno.Trim <> "" Then
                Str = "SELECT Product.Pno1,Product.Pname," & _
                    "Ltrim(Rtrim(Str(Product.Pack1)))+' X '+ Ltrim(Rtrim(Str(Product.Pack2))) As Packing," & _
                    " Product.groupname,Party.Pname, " & ShtType & " As Rate FROM Product LEFT JOIN Party On Product.Company = Party.Pcode Where Product.Pno1 Not In (" & TPno & ") Order By Product.Pname"
            Else
                Str = "SELECT Product.Pno1,Product.Pname," & _
                    "Ltrim(Rtrim(Str(Product.Pack1)))+' X '+ Ltrim(Rtrim(Str(Product.Pack2))) As Packing," & _
                    " Product.groupname,Party.Pname, " & ShtType & " As Rate FROM Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
            End If
            Str1 = "PROD NO,PRODUCT NAME,PACKING,GROUP NAME,COMPANY,RATE"
            Str2 = "1000,3500,1000,2000,3000,1"
            S1 = "1,1,1,1,1,1"
            Call Sk_LoadCusparty(Str, 0, Str1, Str2, S1, 1, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

            ' A row whose column 1 equals 1 counts as chosen. If the picker grid has only its
            ' header, the function returns before any refocus.
            With SK_FrmCusparty.MSHFlexGrid1
                If .Rows = 1 Then Exit Function
                For j = 1 To .Rows - 1
                    If .TextMatrix(j, 1) = 1 Then
                        ' SepCnt only acts as a flag that at least one row was ticked.
                        SepCnt = 5
                        Exit For
                    End If
                Next
            End With

            ' InsertAt records whether P_Tgt already had data rows before this addition.
            If SepCnt > 0 Then
                If P_Tgt.Rows > 1 Then
                    InsertAt = 1
                Else
                    InsertAt = 0
                End If
                With SK_FrmCusparty.MSHFlexGrid1
                    For j = 1 To .Rows - 1
                        If .TextMatrix(j, 1) = 1 Then

                            ' Each new row is appended, then moved by RowPosition to the former
                            ' last index. Example: with Rows = 5, the row added at index 5 moves
                            ' to 4 and the old row 4 shifts to 5, so the existing last row stays
                            ' last.
                            PrimeRow1 = P_Tgt.Rows - 1

                            PrimeRow = P_Tgt.Rows
                            P_Tgt.Rows = PrimeRow + 1
                            With P_Tgt
                                ' Picker column 3 becomes the name in column 0, column 7 the rate
                                ' in column 8, and column 2 the product number in column 11.
                                ' Column 9 starts at zero.
                                .TextMatrix(PrimeRow, 0) = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                                .TextMatrix(PrimeRow, 8) = Format(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 7)), "########0.00")
                                .TextMatrix(PrimeRow, 9) = "0.00"
                                .TextMatrix(PrimeRow, 11) = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 2)
                                If InsertAt = 1 Then .RowPosition(PrimeRow) = PrimeRow1
                            End With
                        End If
                    Next
                    SK_FrmCusparty.Close()

                    ' A fixed header row is set only once there is a row beneath it.
                    If P_Tgt.Rows > 1 Then P_Tgt.FixedRows = 1

                    ' The totals flag is 0 when the grid had no data rows before, and 1 otherwise.
                    If InsertAt = 0 Then
                        Sk_GetInventoryTotal(Sk_FrmInventory.MSHFlexGrid1, Sk_FrmInventory.Label8, Sk_FrmInventory.Label10, Sk_FrmInventory.Label12, 0)
                    Else
                        Sk_GetInventoryTotal(Sk_FrmInventory.MSHFlexGrid1, Sk_FrmInventory.Label8, Sk_FrmInventory.Label10, Sk_FrmInventory.Label12, 1)
                    End If
                    P_Tgt.Row = P_Tgt.Rows - 1
                    P_Tgt.Col = 1
                    P_Tgt.Focus()
                End With
            End If
            ' Whichever branch ran, the selection ends on row 1, column 1.
            P_Tgt.Row = 1
            P_Tgt.Col = 1
            P_Tgt.Focus()
        End With
        Exit Function
eDesc:
        Resume Next
    End Function

    ''' <summary>
    ''' Derives each data row except the last in a fixed order: column 7 uses column 5, column 9 and
    ''' column 10 use column 7, and column 12 uses column 9 or 10.
    ''' </summary>
    Public Sub Sk_GetCLosingFromTransit(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo eDesc
        Dim RowCnt As Integer
        With Sk_FrmInventory
            For RowCnt = 1 To .MSHFlexGrid1.Rows - 2
                ' Example: 10 and 2.5 give 12.5 in column 5. With 1 in column 6, column 7 becomes
                ' 13.5, and a rate of 4 makes column 9 54.00.
                .MSHFlexGrid1.TextMatrix(RowCnt, 5) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 1)) + Val(.MSHFlexGrid1.TextMatrix(RowCnt, 2))
                .MSHFlexGrid1.TextMatrix(RowCnt, 5) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 5)), "########0.0###")
                ' Formatting to at most four decimals and then applying Val removes trailing
                ' zeros, so 3 ends up as "3", not "3.0".
                .MSHFlexGrid1.TextMatrix(RowCnt, 5) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 5))

                .MSHFlexGrid1.TextMatrix(RowCnt, 7) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 5)) + Val(.MSHFlexGrid1.TextMatrix(RowCnt, 6))
                .MSHFlexGrid1.TextMatrix(RowCnt, 7) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 7)), "########0.0###")
                .MSHFlexGrid1.TextMatrix(RowCnt, 7) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 7))

                .MSHFlexGrid1.TextMatrix(RowCnt, 9) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 7)) * Val(.MSHFlexGrid1.TextMatrix(RowCnt, 8))
                .MSHFlexGrid1.TextMatrix(RowCnt, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 9)), "########0.00")

                ' Continuing the example, 20 in column 3 and 0 in column 4 minus 13.5 leaves 6.5
                ' in column 10.
                .MSHFlexGrid1.TextMatrix(RowCnt, 10) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 3)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 4)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 7))
                .MSHFlexGrid1.TextMatrix(RowCnt, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 10)), "########0.0###")
                .MSHFlexGrid1.TextMatrix(RowCnt, 10) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 10))

                ' The same Check5 rule is used by the rate-change routine, so both routines fill
                ' column 12 the same way.
                If .Check5.CheckState = 0 Then
                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 13)) + Val(.MSHFlexGrid1.TextMatrix(RowCnt, 14)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 15)) - Val(.MSHFlexGrid1.TextMatrix(RowCnt, 9))
                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 12)), "########0.00")
                Else
                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Val(.MSHFlexGrid1.TextMatrix(RowCnt, 10)) * Val(.MSHFlexGrid1.TextMatrix(RowCnt, 8))
                    .MSHFlexGrid1.TextMatrix(RowCnt, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(RowCnt, 12)), "########0.00")
                End If

            Next
        End With
        Exit Sub
eDesc:
        Resume Next
    End Sub

End Module
