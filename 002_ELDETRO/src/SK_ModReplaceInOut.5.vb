' Saves a replacement-in voucher from the form. It validates the header fields and asks for
' confirmation. It then undoes the stock effect of the voucher's stored detail rows and deletes
' them, applies the stock effect of each grid row, and inserts that row again into
' Replaceindetail. Next it inserts or updates the Replacein header, saves the extra-info and
' multi-unit data, and on a normal accept moves the form to the next voucher number. The
' ChKCompSuppRplin checkbox decides, both when undoing and when reapplying, whether "PURCHASE
' RETURN" rows (stock removed) or "SALE RETURN" rows (stock added) carry stock.
Option Strict Off
Option Explicit On
Imports PmsUtl
Partial Module SK_ModReplaceInOut
    ''' <summary>
    ''' P_Type 0 is the accept/modify flow, which renumbers the form afterwards; any other value is
    ''' the print-preview flow. userLogProduct is always replaced with a new list holding one entry
    ''' per grid row. The function never assigns a return value, so callers see its effect only
    ''' through the database and the form.
    ''' </summary>
    Public Function SK_AcceptReplaceInSno(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef pmsFrmOInfoRplin As Object, Optional ByRef P_Type As Integer = 0, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next

        Dim Msg As MsgBoxResult
        Dim R_Rate As Double
        Dim R_Mrp As Double
        Dim R_MUnit As Double
        Dim R_Exp As String
        Dim R_Batch As String
        Dim R_Pno As Integer
        Dim n As Integer
        Dim R_SaleQty As Double
        Dim R_FreeQty As Double
        Dim R_Qty As Double
        Dim rsdna As ADODB.Recordset

        Dim recst As Integer
        Dim pmsClsMultiUnit_Cls As pmsClsMultiUnit_UC
        Dim sinsdatakK As String
        With SK_FrmReplaceInOut
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter In No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Function
            End If
            ' With Option Strict Off the text is converted to a number for this comparison, so "0"
            ' and "00" are both rejected.
            If .Text1.Text = 0 Then
                MsgBox("In No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Function
            End If
            ' An empty date mask reads like "  /  /    ", so stripping the spaces leaves exactly
            ' "//".
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter In Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Function
            End If
            If .Text26.Text.Trim = "" Then
                MsgBox("Please Enter Party ???", MsgBoxStyle.Information)
                .Text26.Focus()
                Exit Function
            End If
            If .txtbillingon.Text.Trim = "" Then
                MsgBox("Please Enter Billing On ???", MsgBoxStyle.Information)
                .txtbillingon.Focus()
                Exit Function
            End If
            ' Row 0 of the grid is the header, so a count of 1 means no detail lines were entered.
            If .MSHFlexGrid1.Rows = 1 Then
                MsgBox("Please Enter Replace In Detail ???", MsgBoxStyle.Information)
                .Text43.Focus()
                Exit Function
            End If

            ' In the accept flow, a form already in Modify mode gets no prompt here; it falls
            ' through to the Modify prompt below.
            If P_Type = 0 Then
                'Accept Message
                If .Command2.Text = "&Accept" Then
                    Msg = MsgBox("Accept ???" & vbCr + "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If Msg = MsgBoxResult.Yes Then
                    Else
                        Exit Function
                    End If
                Else
                    .Text1.Focus()

                End If
            Else
                'Print Preview Message
                Msg = MsgBox("Print Preview ???" & vbCr + "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If Msg = MsgBoxResult.Yes Then
                Else
                    Exit Function
                End If
            End If

            'Modify Message
            If .Command2.Text = "&Modify" Then
                Msg = MsgBox("Modify ???" & vbCr + "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If Msg = MsgBoxResult.Yes Then
                Else
                    Exit Function
                End If
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False

            End If
            'Updating Stock At Top vch.

            rsdna = New ADODB.Recordset
            ' Every stored detail row of this voucher is read so its stock effect can be undone
            ' before the grid is written again.
            rsdna.Open("Select * From Replaceindetail where val(creditno) = '" & Replace(.Text1.Text, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Do Until rsdna.EOF
                ' Only rows with status "F" ever moved stock; rows marked "E", "B" or "P", or with
                ' no status, are only deleted.
                If IsDBNull(rsdna.Fields("Status").Value) = False Then
                    If rsdna.Fields("Status").Value = "F" Then
                        R_Pno = rsdna.Fields("Pno1").Value
                        If IsDBNull(rsdna.Fields("Batchno").Value) = False Then
                            R_Batch = rsdna.Fields("Batchno").Value
                        Else
                            R_Batch = ""
                        End If
                        R_SaleQty = Val(rsdna.Fields("Quantity").Value.ToString)
                        R_FreeQty = Val(rsdna.Fields("quantityfree").Value.ToString)
                        ' Stock moves by billed plus free quantity, e.g. quantity 10 and free 2
                        ' undo 12 units.
                        R_Qty = Val(R_SaleQty) + Val(R_FreeQty)

                        ' The direction comes from the checkbox's current state. A checked box
                        ' adds back purchase-return stock (godown code 3); an unchecked box takes
                        ' back sale-return stock (godown code 2). Each is the opposite of what the
                        ' grid loop below does.
                        If .ChKCompSuppRplin.Checked = True Then
                            Rk_AddToStockByPurchaseReturn(R_Pno, R_Batch, R_Qty)
                            Call PmsUtl.asUpdateGodownStockFromInvoice(rsdna.Fields("godownname").Value.ToString, R_Pno, R_Batch, R_Qty, 3, 0, "")
                        Else
                            Sk_RemoveFromStock(R_Pno, R_Batch, R_Qty)
                            Call PmsUtl.asUpdateGodownStockFromInvoice(rsdna.Fields("Godownname").Value.ToString, R_Pno, R_Batch, R_Qty, 2, 0, "")
                        End If

                    End If
                End If
                ' Each row is deleted whatever its status, so the detail table for this voucher
                ' ends up empty before the grid rows are inserted.
                rsdna.Delete(ADODB.AffectEnum.adAffectCurrent)
                rsdna.MoveNext()
            Loop

            rsdna.Close()
            userLogProduct = New List(Of UserLogModel)

            ' Starts at 1 to skip the grid's header row.
            For n = 1 To SK_FrmReplaceInOut.MSHFlexGrid1.Rows - 1

                If .ChKCompSuppRplin.Checked = True Then
                    ' With the checkbox set, only "PURCHASE RETURN" rows touch stock; all other
                    ' types are saved below without any stock change.
                    If UCase(.MSHFlexGrid1.TextMatrix(n, 0)) = "PURCHASE RETURN" Then
                        R_Pno = Val(.MSHFlexGrid1.TextMatrix(n, 17))
                        R_Batch = LTrim(RTrim(.MSHFlexGrid1.TextMatrix(n, 2)))
                        R_Exp = LTrim(RTrim(.MSHFlexGrid1.TextMatrix(n, 3)))
                        R_Mrp = Val(.MSHFlexGrid1.TextMatrix(n, 4))
                        ' Column 5 is billed quantity and column 6 free quantity, so 10 and 2
                        ' remove 12 units from godown and stock.
                        R_Qty = Val(.MSHFlexGrid1.TextMatrix(n, 5)) + Val(.MSHFlexGrid1.TextMatrix(n, 6))
                        R_Rate = Val(.MSHFlexGrid1.TextMatrix(n, 21))
                        R_MUnit = Val(.MSHFlexGrid1.TextMatrix(n, 8))

                        ' Godown code 2 goes with removing stock here, matching the reversal
                        ' pairing above.
                        Call PmsUtl.asUpdateGodownStockFromInvoice(LTrim(RTrim(.MSHFlexGrid1.TextMatrix(n, 16))), R_Pno, R_Batch, R_Qty, 2, 0, "")

                        Call Rk_RemoveFromStockByPurchaseReturn(R_Pno, R_Batch, R_Mrp, R_Rate, R_MUnit, R_Qty, R_Exp, Val(.MSHFlexGrid1.TextMatrix(n, 18)), Val(.MSHFlexGrid1.TextMatrix(n, 19)), Val(.MSHFlexGrid1.TextMatrix(n, 20)), SK_FrmReplaceInOut.MaskEdBox1.Text)
                    End If
                Else
                    ' With the checkbox clear, only "SALE RETURN" rows touch stock, adding their
                    ' quantity back with godown code 3.
                    If UCase(.MSHFlexGrid1.TextMatrix(n, 0)) = "SALE RETURN" Then
                        R_Pno = Val(.MSHFlexGrid1.TextMatrix(n, 17))
                        'Trim spaces before and after batch no and exp date.
                        R_Batch = .MSHFlexGrid1.TextMatrix(n, 2).Trim
                        R_Exp = .MSHFlexGrid1.TextMatrix(n, 3).Trim
                        R_Mrp = Val(.MSHFlexGrid1.TextMatrix(n, 4))
                        R_Qty = Val(.MSHFlexGrid1.TextMatrix(n, 5)) + Val(.MSHFlexGrid1.TextMatrix(n, 6))
                        R_Rate = Val(.MSHFlexGrid1.TextMatrix(n, 21))
                        R_MUnit = Val(.MSHFlexGrid1.TextMatrix(n, 8))
                        Call PmsUtl.asUpdateGodownStockFromInvoice(LTrim(RTrim(.MSHFlexGrid1.TextMatrix(n, 16))), R_Pno, R_Batch, R_Qty, 3, 0, "")
                        Call Sk_AddtoStock(R_Pno, R_Batch, R_Mrp, R_Rate, R_MUnit, R_Qty, R_Exp, Val(.MSHFlexGrid1.TextMatrix(n, 18)), Val(.MSHFlexGrid1.TextMatrix(n, 19)), Val(.MSHFlexGrid1.TextMatrix(n, 20)), SK_FrmReplaceInOut.MaskEdBox1.Text)
                    End If
                End If
                ' The full table is opened only to append one row; it is closed at the end of each
                ' pass so rsdna can be reopened for the next grid row and then for the header.
                rsdna.Open("Select * From Replaceindetail", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The log entry takes product number (col 17), batch, rate (col 8), discount (col
                ' 12) and position (col 24) from the grid, and a fixed "N".
                userLogProduct.Add(New UserLogModel(Val(.MSHFlexGrid1.TextMatrix(n, 17)), .MSHFlexGrid1.TextMatrix(n, 2).Trim, Val(.MSHFlexGrid1.TextMatrix(n, 8)), Val(.MSHFlexGrid1.TextMatrix(n, 12)), "N", Val(.MSHFlexGrid1.TextMatrix(n, 24))))
                rsdna.AddNew()

                rsdna.Fields("Creditno").Value = .Text1.Text
                rsdna.Fields("Pno1").Value = Val(.MSHFlexGrid1.TextMatrix(n, 17))
                ' Status "F" marks exactly the rows whose stock was moved above, so a later save
                ' can find and undo them.
                If .ChKCompSuppRplin.Checked = True Then
                    rsdna.Fields("CompSupplierWise").Value = 1
                    If .MSHFlexGrid1.TextMatrix(n, 0).ToUpper = "PURCHASE RETURN" Then
                        rsdna.Fields("Status").Value = "F"
                    End If
                Else
                    If .MSHFlexGrid1.TextMatrix(n, 0).ToUpper = "SALE RETURN" Then
                        rsdna.Fields("Status").Value = "F"
                    End If
                    rsdna.Fields("CompSupplierWise").Value = 0
                End If
                '------------------------------------------------------
                If .MSHFlexGrid1.TextMatrix(n, 0).ToUpper = "EXPIRED" Then
                    rsdna.Fields("Status").Value = "E"
                End If

                If .MSHFlexGrid1.TextMatrix(n, 0).ToUpper = "BREAKAGE" Then
                    rsdna.Fields("Status").Value = "B"
                End If

                If .MSHFlexGrid1.TextMatrix(n, 0).ToUpper = "PRICE DIFF" Then
                    rsdna.Fields("Status").Value = "P"
                End If
                '========================================================
                rsdna.Fields("Batchno").Value = .MSHFlexGrid1.TextMatrix(n, 2).Trim
                rsdna.Fields("expdate").Value = .MSHFlexGrid1.TextMatrix(n, 3).Trim
                rsdna.Fields("mrp").Value = Val(.MSHFlexGrid1.TextMatrix(n, 4))
                rsdna.Fields("quantity").Value = Val(.MSHFlexGrid1.TextMatrix(n, 5))
                rsdna.Fields("quantityfree").Value = Val(.MSHFlexGrid1.TextMatrix(n, 6))
                rsdna.Fields("scheme").Value = .MSHFlexGrid1.TextMatrix(n, 7).Trim
                rsdna.Fields("rate1").Value = Val(.MSHFlexGrid1.TextMatrix(n, 8))
                rsdna.Fields("amount").Value = Val(.MSHFlexGrid1.TextMatrix(n, 9))
                rsdna.Fields("rate2").Value = Val(.MSHFlexGrid1.TextMatrix(n, 10))
                rsdna.Fields("discountper").Value = Val(.MSHFlexGrid1.TextMatrix(n, 11))
                rsdna.Fields("discount").Value = Val(.MSHFlexGrid1.TextMatrix(n, 12))
                rsdna.Fields("taxtype").Value = .MSHFlexGrid1.TextMatrix(n, 13).Trim
                rsdna.Fields("taxamount").Value = Val(.MSHFlexGrid1.TextMatrix(n, 14))
                rsdna.Fields("batchtoprint").Value = .MSHFlexGrid1.TextMatrix(n, 15).Trim
                rsdna.Fields("godownname").Value = .MSHFlexGrid1.TextMatrix(n, 16).Trim
                rsdna.Fields("Netrate").Value = Val(.MSHFlexGrid1.TextMatrix(n, 18))
                rsdna.Fields("packing").Value = .MSHFlexGrid1.TextMatrix(n, 22).Trim
                'Removing spaces from prod details field
                rsdna.Fields("ProdDetail").Value = .MSHFlexGrid1.TextMatrix(n, 23).Trim
                rsdna.Fields("ProductPos").Value = Val(.MSHFlexGrid1.TextMatrix(n, 24))
                ' The new row is committed before the recordset closes, because the next pass
                ' reopens rsdna.
                rsdna.Update()
                rsdna.Close()
            Next

            'Updating Main Record
            sinsdatakK = ""
            ' The header is matched by numeric value of creditno, the same way the detail rows
            ' were found above.
            sinsdatakK = "Select * From Replacein where val(creditno) = '" & Replace(.Text1.Text, "'", "''") & "'"

            rsdna.Open(sinsdatakK, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            recst = rsdna.RecordCount

            ' No existing header means a new record is appended and its number stored; otherwise
            ' the first matched record is edited in place.
            If recst = 0 Then
                rsdna.AddNew()
            End If
            If recst = 0 Then
                rsdna.Fields("Creditno").Value = .Text1.Text
            End If

            If Replace(SK_FrmReplaceInOut.MaskEdBox1.Text, " ", "") <> "//" Then
                rsdna.Fields("Creditdate").Value = SK_FrmReplaceInOut.MaskEdBox1.Text
            Else
                rsdna.Fields("Creditdate").Value = DBNull.Value
            End If
            'Val is used in the case of empty strings
            If .Text26.Text.Trim <> "" Then
                ' The party code is taken from Text71, not from the party text in Text26, which
                ' only gates the write.
                rsdna.Fields("Pcode").Value = Val(.Text71.Text)
            End If

            ' Blank optional text fields are stored as database nulls, not empty strings.
            If .Text31.Text.Trim <> "" Then
                rsdna.Fields("Transport").Value = .Text31.Text.Trim
            Else
                rsdna.Fields("Transport").Value = DBNull.Value
            End If

            If .Text32.Text.Trim <> "" Then
                rsdna.Fields("Privatemark").Value = .Text32.Text.Trim
            Else
                rsdna.Fields("Privatemark").Value = DBNull.Value
            End If

            If .Text30.Text.Trim <> "" Then
                rsdna.Fields("Lrno").Value = .Text30.Text.Trim
            Else
                rsdna.Fields("Lrno").Value = DBNull.Value
            End If

            If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                rsdna.Fields("Lrdate").Value = .MaskEdBox3.Text
            Else
                rsdna.Fields("Lrdate").Value = DBNull.Value
            End If

            ' Val of a blank box gives 0, so the case count is never null.
            rsdna.Fields("Nofcases").Value = Val(.Text33.Text)

            If Replace(.MaskEdBox4.Text, " ", "") <> "//" Then
                rsdna.Fields("Claimdate").Value = .MaskEdBox4.Text
            Else
                rsdna.Fields("Claimdate").Value = DBNull.Value
            End If

            ' Reference text and its date are joined with one space, and the date is reformatted
            ' as dd/MM/yyyy. If MaskEdBox5 is blank, CDate fails, and On Error Resume Next skips
            ' the line, so Refno keeps its earlier value.
            rsdna.Fields("Refno").Value = .Text34.Text.Trim & " " & Format(CDate(.MaskEdBox5.Text), "dd/MM/yyyy")
            rsdna.Fields("noofitem").Value = Val(.Label27.Text)
            rsdna.Fields("amount").Value = Val(.Text12.Text)

            rsdna.Fields("lessdiscounton").Value = Val(.Text15.Text)
            rsdna.Fields("lessdiscountper").Value = Val(.Text16.Text)
            rsdna.Fields("lessdiscount").Value = Val(.Text17.Text)
            rsdna.Fields("Frieght").Value = Val(.Text18.Text)
            rsdna.Fields("prodtax").Value = Val(.Text13.Text)
            ' Product tax and total tax both come from Text13.
            rsdna.Fields("totaltax").Value = Val(.Text13.Text)
            rsdna.Fields("roundedoff").Value = Val(.Text19.Text)
            rsdna.Fields("Gross").Value = Val(.Text20.Text)
            rsdna.Fields("Rploutno").Value = Val(.Text77.Text)

            ' Because either caption satisfies the first test, a form showing "&Modify" with
            ' Command7 reading "&Print Preview" is stored as "A"; "M" is written only when
            ' Command7 shows another caption.
            If .Command2.Text = "&Accept" Or .Command7.Text = "&Print Preview" Then
                rsdna.Fields("INVMODE").Value = "A"
            ElseIf .Command2.Text = "&Modify" Or .Command7.Text = "&Print Preview" Then
                rsdna.Fields("INVMODE").Value = "M"
            End If
            rsdna.Fields("calculationon").Value = .txtbillingon.Text.Trim

            If .ChKCompSuppRplin.Checked = True Then
                rsdna.Fields("CompSupplierWise").Value = 1
            Else
                rsdna.Fields("CompSupplierWise").Value = 0
            End If
            ' In multiline mode, remarks gets a flattened copy capped at 100 characters and
            ' remarks2 the full text. Piece J of the split is taken from character J+1 onward, so
            ' "AB" & vbCrLf & "CD" flattens to "ABCD", the second piece losing its leading line
            ' feed.
            If RkCheckRemarksMultiline() = 1 Then
                Dim L As String = .Text3.Text.Trim
                Dim c As String
                Dim D() As String = Split(L, vbCr)
                Dim K As Integer, J As Integer
                For J = 0 To UBound(D)
                    K = K + 1
                    c = c & Mid(D(J), K)
                Next
                L = Left(c, 100)
                rsdna.Fields("remarks").Value = L
                rsdna.Fields("remarks2").Value = .Text3.Text
            Else
                rsdna.Fields("remarks").Value = .Text3.Text
            End If
            ' A new record is saved with Update; an existing one is written with UpdateBatch for
            ' the current record only.
            If recst = 0 Then
                rsdna.Update()
            Else
                rsdna.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If recst = 0 Then
                rsdna.Update()
            Else
                rsdna.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            rsdna.Close()


            ' Extra information is saved under the voucher number and the "RPLIN" tag only when
            ' its button is visible.
            If .cmdAddlInfo.Visible = True Then
                Call asSaveOtherInfoForm(pmsFrmOInfoRplin, .Text1.Text, "RPLIN", 1)
            End If
            pmsClsMultiUnit_Cls = New pmsClsMultiUnit_UC

            ' The third argument is 0 for a new accept and 1 otherwise; the other numbers are
            ' passed unchanged.
            If .Command2.Text = "&Accept" Then
                Call pmsClsMultiUnit_Cls.dmAcceptMultiUnit(.dtMUnitrplinoutIn, .Text1.Text, 0, 3401, 2, False)
            Else
                Call pmsClsMultiUnit_Cls.dmAcceptMultiUnit(.dtMUnitrplinoutIn, .Text1.Text, 1, 3401, 2, False)
            End If

            ' Only the normal flow changes the form afterwards: an accept loads the next free
            ' number for the entry date and moves to the party box. Print preview leaves Text1
            ' unchanged.
            If P_Type = 0 Then

                If .Command2.Text = "&Accept" Then
                    .Text1.Text = SK_NewMultiIntSNo("Creditno", "Replacein", pms.G_Con, .MaskEdBox1.Text, "Creditdate")
                    .Text26.Focus()
                Else
                    .Text1.Focus()
                End If

            Else

            End If
            ' When the company/supplier-wise setting is on, the checkbox stays visible and keeps
            ' its state; otherwise it is cleared and hidden, so later saves follow the unchecked
            ' (sale return) path.
            If RkCompaySupplierWiseRplInOut() = 1 Then
                If .ChKCompSuppRplin.Checked = True Then
                    .ChKCompSuppRplin.Checked = True
                    .ChKCompSuppRplin.Visible = True

                Else
                    .ChKCompSuppRplin.Checked = False
                    .ChKCompSuppRplin.Visible = True

                End If

            Else
                .ChKCompSuppRplin.Checked = False
                .ChKCompSuppRplin.Visible = False

            End If

        End With
    End Function
End Module
