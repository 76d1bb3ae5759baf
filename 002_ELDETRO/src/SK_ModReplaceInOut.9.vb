' Saves a replacement-out voucher from its form into the database and keeps stock in step with it.
' The function first checks the form and asks for confirmation. It then undoes the stock effect of
' any detail rows already stored under the same Out number and deletes them. Next it writes each
' grid row back as a new detail row, taking that row's quantity out of stock and godown stock.
' Finally it inserts or updates the header row, saves additional and multi-unit data, and either
' moves to the next number or shows a print preview.
Imports ADODB
Imports System.Data.SqlClient
Partial Module SK_ModReplaceInOut
    ''' <summary>
    ''' Numeric flags written to the database and passed to the helpers as 0 and 1.
    ''' </summary>
    Private Const GNumericValueZero As Integer = 0
    Private Const GNumericValueOne As Integer = 1

    ''' <summary>
    ''' P_Type 0 is the normal accept or modify path, and any other value saves and then previews.
    ''' userLogProduct is replaced with a fresh list that the caller gets back by reference.
    ''' </summary>
    Public Function SK_AcceptReplaceOutSno(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef pmsFrmOInfoRplout As Object, Optional ByRef P_Type As Integer = 0, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing) As Object
        ' Any runtime error below is skipped and execution carries on with the next statement.
        On Error Resume Next

        Dim ans As MsgBoxResult
        Dim K, I As Integer
        Dim qty As Double
        Dim acbatch As String = String.Empty
        Dim qty1, qty2, mrpu As Double
        Dim mrp As Double
        Dim expdate As Date
        Dim rno As Integer
        Dim batch As String = String.Empty
        Dim rs As ADODB.Recordset
        Dim Ival As Integer
        Dim T_StrRemarks As String = String.Empty
        Dim P_StrRemarks As String = String.Empty
        Dim arrStr As String()

        With SK_FrmReplaceInOut
            ' Each check shows a message, moves focus to a field and leaves before anything is
            ' written.
            If .Text37.Text.Trim = "" Then MsgBox("Please Enter Out No. ???", MsgBoxStyle.Information) : .Text1.Focus() : Exit Function
            If .Text37.Text = 0 Then MsgBox("Out No Cannot Be Zero ???", MsgBoxStyle.Information) : .Text1.Focus() : Exit Function
            ' An empty date mask reads as slashes and spaces, so stripping the spaces from "  /  /
            ' " leaves "//".
            If (Replace(.MaskEdBox6.Text, " ", "")) = "//" Then MsgBox("Please Enter Out Date ???", MsgBoxStyle.Information) : .MaskEdBox6.Focus() : Exit Function
            If LTrim(RTrim(.Text21.Text)) = "" Then MsgBox("Please Enter Party ???", MsgBoxStyle.Information) : .Text21.Focus() : Exit Function
            If .txtoutbillingon.Text.Trim = "" Then MsgBox("Please Enter Billing On ???", MsgBoxStyle.Information) : .txtoutbillingon.Focus() : Exit Function 'BILLING ON CHANGES
            ' Row 0 of the grid is the header, so one row means no detail lines.
            If .MSHFlexGrid2.Rows = 1 Then MsgBox("Please Enter ReplaceOutdetail ???", MsgBoxStyle.Information) : .Text53.Focus() : Exit Function

            ' On the normal path, only accept mode asks here. Modify mode is confirmed in the
            ' block below.
            If P_Type = 0 Then
                If .Command13.Text = "&Accept" Then
                    ans = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If ans = MsgBoxResult.Yes Then

                    Else
                        Exit Function
                    End If
                Else
                    .Text37.Focus()
                End If
            Else
                ans = MsgBox("Print Preview ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then

                Else
                    Exit Function
                End If
                .Text37.Focus()
            End If
            ' upstackmodify is a shared flag. It is set to True in modify mode and False
            ' otherwise.
            If .Command13.Text = "&Modify" Then
                ans = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then

                Else
                    Exit Function

                End If
                upstackmodify = True
            Else
                upstackmodify = False
            End If
            rs = New ADODB.Recordset
            ' Single quotes in the Out number are doubled before it goes into the query text.
            rs.Open("Select * From Replaceoutdetail where val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Reverses the stock effect of the previously saved lines and deletes them. This lets
            ' a modified voucher be rewritten from the grid without counting stock twice.
            Do While rs.EOF = False
                rno = rs("Pno1").Value
                If Not IsDBNull(rs("Batchno").Value) = True Then
                    batch = rs("Batchno").Value
                Else
                    batch = ""
                End If
                expdate = rs("Expdate").Value
                mrpu = Val(rs("Mrp").Value.ToString)
                qty2 = Val(rs("Quantity").Value.ToString)
                qty1 = Val(rs("freequantity").Value.ToString)
                ' Free quantity is restocked along with the billed quantity. For example, quantity
                ' 10 and free 2 return 12 units.
                qty = Val(qty2) + Val(qty1)
                acbatch = rs("orgrate").Value
                mrp = Val(rs("rate").Value.ToString)
                Sk_AddtoStock(rno, batch, mrpu, acbatch, mrp, qty, expdate, 0, 0, 0, Nothing)
                ' Mode 3 is used when stock is given back, and mode 2 (below) when it is taken
                ' out.
                Call asUpdateGodownStockFromInvoice(rs("godownname").Value.ToString, rno, batch, qty, 3, 0, "")
                rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                rs.MoveNext()
            Loop
            rs.Close()
            'Update Offline User Log in Memory
            userLogProduct = New List(Of UserLogModel)
            ' Grid rows start at 1. Column 16 holds the product number, 1 the batch, 4 and 5 the
            ' quantity and free quantity, and 15 the godown.
            For I = 1 To .MSHFlexGrid2.Rows - 1
                rno = Val(.MSHFlexGrid2.TextMatrix(I, 16))
                batch = .MSHFlexGrid2.TextMatrix(I, 1).Trim
                qty = Val(.MSHFlexGrid2.TextMatrix(I, 4)) + Val(.MSHFlexGrid2.TextMatrix(I, 5))
                Sk_RemoveFromStock(rno, batch, qty)
                Call asUpdateGodownStockFromInvoice(.MSHFlexGrid2.TextMatrix(I, 15).Trim, rno, batch, Val(qty), 2, 0, "")
                ' The table is opened only to add one row, and it is closed again at the end of
                ' each pass.
                rs.Open("Select * From ReplaceOutdetail", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                'Update Offline User Log in Memory
                userLogProduct.Add(New UserLogModel(Val(.MSHFlexGrid2.TextMatrix(I, 16)), .MSHFlexGrid2.TextMatrix(I, 1).Trim, Val(.MSHFlexGrid2.TextMatrix(I, 7)), Val(.MSHFlexGrid2.TextMatrix(I, 11)), "N", Val(.MSHFlexGrid2.TextMatrix(I, 21))))

                rs.AddNew()
                rs("Invno").Value = .Text37.Text
                rs("Pno1").Value = Val(.MSHFlexGrid2.TextMatrix(I, 16))
                rs("Batchno").Value = .MSHFlexGrid2.TextMatrix(I, 1).Trim
                If .MSHFlexGrid2.TextMatrix(I, 2).Trim = "" Then
                    ' A blank expiry cell stores no date.
                    rs("expdate").Value = Nothing
                Else
                    rs("expdate").Value = .MSHFlexGrid2.TextMatrix(I, 2).Trim()
                End If
                rs("mrp").Value = Val(.MSHFlexGrid2.TextMatrix(I, 3))
                rs("quantity").Value = Val(.MSHFlexGrid2.TextMatrix(I, 4))
                rs("freequantity").Value = Val(.MSHFlexGrid2.TextMatrix(I, 5))
                rs("scheme").Value = .MSHFlexGrid2.TextMatrix(I, 6).Trim
                rs("rate").Value = Val(.MSHFlexGrid2.TextMatrix(I, 7))
                rs("amount").Value = Val(.MSHFlexGrid2.TextMatrix(I, 8))
                rs("orgrate").Value = Val(.MSHFlexGrid2.TextMatrix(I, 9))
                rs("discountper").Value = Val(.MSHFlexGrid2.TextMatrix(I, 10))
                rs("discount").Value = Val(.MSHFlexGrid2.TextMatrix(I, 11))
                rs("taxper").Value = .MSHFlexGrid2.TextMatrix(I, 12).Trim
                rs("tax").Value = Val(.MSHFlexGrid2.TextMatrix(I, 13))
                rs("batchtoprint").Value = .MSHFlexGrid2.TextMatrix(I, 14).Trim
                rs("godownname").Value = .MSHFlexGrid2.TextMatrix(I, 15).Trim

                rs("packing").Value = .MSHFlexGrid2.TextMatrix(I, 17).Trim
                rs("FixQty").Value = Val(.MSHFlexGrid2.TextMatrix(I, 18))
                rs("FixRate").Value = Val(.MSHFlexGrid2.TextMatrix(I, 19))
                rs("ProdDetail").Value = .MSHFlexGrid2.TextMatrix(I, 20).Trim
                rs("ProductPos").Value = Val(.MSHFlexGrid2.TextMatrix(I, 21))

                rs.Update()
                rs.Close()
            Next
            rs.Open("Select * From Replaceout where val(Invno) = '" & Replace(.Text37.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' A count of zero means no header exists for this Out number, so a new row is added
            ' and given the number. Otherwise the existing row is overwritten.
            K = rs.RecordCount
            If K = 0 Then
                rs.AddNew()
            End If
            If K = 0 Then
                rs("Invno").Value = .Text37.Text
            End If
            ' The same "//" test as above stores DBNull for an empty date.
            If Replace(.MaskEdBox6.Text, " ", "") <> "//" Then
                rs("Invdate").Value = .MaskEdBox6.Text
            Else
                rs("Invdate").Value = DBNull.Value
            End If
            ''UPDATION FOR SUPPLIER RPL
            If Not .Text21.Text.Trim = "" Then
                rs("Pcode").Value = Val(.Text73.Text) 'tbl_supplier
            End If
            If Not .Text35.Text.Trim = "" Then
                rs("Transport").Value = .Text35.Text.Trim
            Else
                rs("Transport").Value = DBNull.Value
            End If
            If Not .Text39.Text.Trim = "" Then
                rs("Lrno").Value = .Text39.Text.Trim
            Else
                rs("Lrno").Value = DBNull.Value
            End If
            If Replace(.MaskEdBox7.Text, " ", "") <> "//" Then
                rs("Lrdate").Value = .MaskEdBox7.Text
            Else
                rs("Lrdate").Value = DBNull.Value
            End If
            rs("Nofcases").Value = Val(.Text25.Text)

            If Not .Text23.Text.Trim = "" Then
                rs("Challanno").Value = .Text23.Text.Trim
            Else
                rs("Challanno").Value = DBNull.Value
            End If
            If Replace(.MaskEdBox8.Text, " ", "") <> "//" Then
                rs("Challandate").Value = .MaskEdBox8.Text
            Else
                rs("Challandate").Value = DBNull.Value
            End If
            rs("noitem").Value = Val(.Label70.Text)
            rs("amount").Value = Val(.Text66.Text)
            rs("Cashdiscounton").Value = Val(.Text63.Text)
            rs("Cashdiscountper").Value = Val(.Text62.Text)
            rs("Cashdiscount").Value = Val(.Text61.Text)
            rs("prodwisetax").Value = Val(.Text65.Text)
            rs("prodwisediscount").Value = Val(.Text64.Text)
            rs("roundedoff").Value = Val(.Text59.Text)
            rs("Gross").Value = Val(.Text58.Text)
            ' "A" is written in accept mode or when Command11 reads print preview, and "M" in
            ' modify mode. If neither holds, INVMODE keeps its current value.
            If .Command13.Text = "&Accept" Or .Command11.Text = "&Print Preview" Then
                rs("INVMODE").Value = "A"
            ElseIf .Command13.Text = "&Modify" Or .Command11.Text = "&Print Preview" Then
                rs("INVMODE").Value = "M"

            End If
            rs("TotalFixQty").Value = Val(.Label89.Text)
            rs("TotalFixRate").Value = Val(.Label92.Text)

            ''OUT ADD ON SUPPLIER COMPANY WISE
            If .ChkCompSuppOut.Checked = True Then
                rs("CompSupplierWise").Value = GNumericValueOne
            Else
                rs("CompSupplierWise").Value = GNumericValueZero
            End If

            ''REMARKS ENHANCEMENT
            If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = GNumericValueOne Then
                T_StrRemarks = .Text36.Text.Trim
                arrStr = Split(T_StrRemarks, Chr(13))
                For I = 0 To UBound(arrStr)
                    Ival = Ival + 1
                    P_StrRemarks = P_StrRemarks + Mid(arrStr(I), Ival)

                Next
                T_StrRemarks = Left(P_StrRemarks, 80)
                rs("Remarks").Value = T_StrRemarks
                rs("Remarks2").Value = .Text36.Text
            Else
                rs("Remarks").Value = .Text36.Text.Trim
            End If
            ' The linked In number is stored only when it is positive, and zero otherwise.
            If Val(.Text27.Text) > 0 Then
                rs("Rplinno").Value = Val(.Text27.Text)
            Else
                rs("Rplinno").Value = 0
            End If
            rs("Frieght").Value = Val(.Text60.Text)
            rs("calculationon").Value = .txtoutbillingon.Text.Trim 'BILLING ON CHANGES
            ' A new row is committed with Update, and an existing row with UpdateBatch on the
            ' current record.
            If K = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            rs.Close()

            ''ADDITIONAL INFO
            If .CmdAdditionalInfo.Visible = True Then
                Sk_Mod_Req_Globalfunction.asSaveOtherInfoForm(pmsFrmOInfoRplout, .Text37.Text, "RPLOUT", 1)
            End If
            Dim clsMultiUnit_UC = New pmsClsMultiUnit_UC()
            ' Command2's caption decides whether the multi-unit data is saved with flag 0 or 1.
            If .Command2.Text = "&Accept" Then
                clsMultiUnit_UC.dmAcceptMultiUnit(.dtMUnitrplinoutout, .Text37.Text,
                  GNumericValueZero, 3501, GNumericValueOne, False)
            Else
                clsMultiUnit_UC.dmAcceptMultiUnit(.dtMUnitrplinoutout, .Text37.Text, GNumericValueOne, 3501, GNumericValueOne, False)
            End If
            If P_Type = 0 Then

                ' After a new voucher is accepted, the next Out number is fetched for the voucher
                ' date and focus moves to the party field. After a modify, focus stays on the Out
                ' number.
                If .Command13.Text = "&Accept" Then
                    .Text37.Text = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Invno", "Replaceout", G_Con, .MaskEdBox6.Text, "Invdate") 'Multiple Series Change
                    .Text21.Focus()
                Else
                    .Text37.Focus()
                End If
            Else
                ' The preview path shows the combined report for this Out number together with the
                ' linked In number.
                SK_RplCombinedInvPreview("ReplaceCombined.Rpt", .Text37.Text, .Text27.Text)
                .Text37.Focus()
            End If

            '''This isChkStatus.to be Out Supplier wise Company wise not for CC
            If RkCompaySupplierWiseRplInOut() = GNumericValueOne Then
                If .ChkCompSuppOut.Checked = True Then
                    .ChkCompSuppOut.Checked = True : .ChkCompSuppOut.Visible = True
                Else
                    .ChkCompSuppOut.Checked = False : .ChkCompSuppOut.Visible = True
                End If
            Else
                .ChkCompSuppOut.Checked = False : .ChkCompSuppOut.Visible = False
            End If

        End With

    End Function

End Module
