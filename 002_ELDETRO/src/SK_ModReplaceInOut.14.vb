' Helpers for the replace-in/replace-out screens: a popup that shows a product's conversion factor
' and balance quantity against a replace-out invoice, a tax calculation that walks the rows of a
' named tax plan in order, a rate lookup from stock by billing basis, and two integer flags read
' from a parameter table. Every routine reads through ADODB recordsets on pms.G_Con under On Error
' Resume Next. A failing query or conversion therefore leaves the default or the previous value in
' place rather than raising.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module SK_ModReplaceInOut


    ''' <summary>
    ''' Shows the conversion dialog next to P_Nbox with the factor in Text1 and the balance in
    ''' Text2. The balance is the quantity already sent out on invoice P_Sno, less the quantity
    ''' returned against it, with the returned quantity divided by the factor. Example: factor 10,
    ''' out 5, in 20 gives in 2 and balance 3. If the dialog closes with Text2.Tag other than 15,
    ''' P_Nbox receives Text2 times Text1, so an unchanged balance of 3 writes 30. P_Batchno is not
    ''' read.
    ''' </summary>
    Public Function Sk_ConvFactorQty(ByRef P_Nbox As TextBox, ByRef P_Pno As Object, ByRef P_Sno As Object, ByRef P_Batchno As Object)
        On Error Resume Next
        Dim M_IN As Double
        Dim M_STOCK As Double
        Dim M_DelSign As Integer
        Dim M_Height As Object
        Dim M_Width As Object
        Dim M_Top As Object
        Dim M_Left As Object
        Dim M_Bottom As Object
        Dim M_Right As Object
        Dim RetConvQty As New Sk_FrmRetConvQty
        Dim MChkBoundx As PmsUtl.RECT
        Dim RECLOCAL As Recordset
        With RetConvQty
            .Text1.Text = ""
            .Text2.Text = ""
            ' Reads the textbox's screen rectangle so the dialog opens at the box's top-left
            ' corner.
            PmsUtl.GetWindowRect(P_Nbox.Handle.ToInt32, MChkBoundx)
            M_Top = MChkBoundx.Top
            M_Left = MChkBoundx.Left
            M_Bottom = MChkBoundx.bottom
            M_Right = MChkBoundx.Right
            M_Width = RetConvQty.Width + M_Left
            M_Height = RetConvQty.Height + M_Top

            ' If the dialog would run past the right edge of the primary screen (compared in
            ' twips), it is shifted so its right edge lines up with the box's right edge.
            If M_Width > PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                M_Left = M_Right - RetConvQty.Width
            End If

            ' The same flip applies vertically: the dialog's bottom is aligned with the box's
            ' bottom when it would overflow the screen height.
            If M_Height > PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                M_Top = M_Bottom - RetConvQty.Height
            End If

            .Top = M_Top
            .Left = M_Left

            Dim SSQL As String
            Dim M_ConvFact As Double
            RECLOCAL = New Recordset

            ' Val keeps only the leading numeric part of P_Pno, so only a number reaches the SQL
            ' text.
            SSQL = "Select * From Product Where Saleableno = (" & Val(P_Pno) & ")"
            RECLOCAL.Open(SSQL, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' When no product row is found, Text1 stays empty and the factor counts as 0 in every
            ' later step.
            M_DelSign = RECLOCAL.RecordCount
            If M_DelSign > 0 Then
                .Text1.Text = RECLOCAL.Fields("SampleConvFactor").Value
            End If
            RECLOCAL.Close()
            '----------------------------------------------
            SSQL = "Select Sum(replaceoutdetail.Quantity+replaceoutdetail.freequantity) As Qty From replaceoutdetail INNER JOIN Product On replaceoutdetail.pno1 = Product.pno1  Where replaceoutdetail.Invno = (" & Val(P_Sno) & ") And Product.saleableno = (" & Val(P_Pno) & ")"
            ' The out quantity is paid plus free units from replaceoutdetail for this invoice. It
            ' is matched through Product.saleableno, so every pno1 sharing that saleable number is
            ' summed.
            RECLOCAL.Open(SSQL, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            M_DelSign = RECLOCAL.RecordCount
            If M_DelSign > 0 Then
                ' SUM returns Null when no detail rows match, and that case becomes 0. With no
                ' result row at all, M_STOCK keeps its initial 0.
                If IsDBNull(RECLOCAL.Fields("Qty").Value) = False Then
                    If RECLOCAL.Fields("Qty").Value <> "" Then
                        M_STOCK = RECLOCAL.Fields("Qty").Value
                    Else
                        M_STOCK = 0
                    End If
                Else
                    M_STOCK = 0
                End If
            End If
            RECLOCAL.Close()

            '----------------------------- AGAINST SALERETURN ADD AND REFLECT IN BALANCE QTY
            SSQL = "Select Sum(Replaceindetail.Quantity+Replaceindetail.quantityfree) As Qty From replacein INNER JOIN replaceindetail On replacein.creditno = replaceindetail.creditno Where replacein.Rploutno = (" & Val(P_Sno) & ") And replaceindetail.Pno1 = (" & Val(P_Pno) & ")"
            ' The in quantity is paid plus free units from replace-in documents whose Rploutno
            ' points at this replace-out invoice. This query matches replaceindetail.Pno1 directly
            ' against P_Pno.
            RECLOCAL.Open(SSQL, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            M_DelSign = RECLOCAL.RecordCount
            If M_DelSign > 0 Then
                If IsDBNull(RECLOCAL.Fields("Qty").Value) = False Then
                    If RECLOCAL.Fields("Qty").Value <> "" Then
                        M_IN = RECLOCAL.Fields("Qty").Value
                    Else
                        M_IN = 0
                    End If
                Else
                    M_IN = 0
                End If
            End If
            RECLOCAL.Close()
            '------------------------------------------------------


            If Val(M_IN) > 0 And Val(.Text1.Text) > 0 Then
                M_IN = Val(M_IN) / Val(.Text1.Text)
            End If

            .Text2.Text = Val(M_STOCK) - Val(M_IN)
            .ShowDialog()
            If Not Val(.Text2.Tag) = 15 Then
                P_Nbox.Text = Val(.Text2.Text) * Val(.Text1.Text)
                P_Nbox.Focus()
            End If
            RetConvQty.Close()
        End With
        M_IN = 0
        M_STOCK = 0
        M_DelSign = 0
        M_Height = Nothing
        M_Width = Nothing
        M_Top = Nothing
        M_Left = Nothing
        M_Bottom = Nothing
        M_Right = Nothing
        MChkBoundx = Nothing
        RECLOCAL = Nothing

    End Function

    ''' <summary>
    ''' Returns the total tax, as text with two decimals, for one line under the tax plan named in
    ''' P_Taxper. Plan rows are processed in [orderby] order. M_Expense carries the tax accumulated
    ''' so far, so later rows can compound on earlier ones. An unknown plan name returns "0.00".
    ''' </summary>
    Public Function Sk_CalTaxAmtRplinout(ByRef P_Taxper, ByRef P_Qty, ByRef P_Rate, ByRef P_Mrp, ByRef p_free, ByRef P_DISPER)
        On Error Resume Next

        Dim GrandTaxAmount As Double
        Dim Result As Double
        Dim M_TaxAmount As Double
        Dim M_TaxableAmount As Double
        Dim M_Taxper As Double
        Dim M_TaxAmt1 As Double
        Dim QryTaxPlan As String
        Dim RECTaxPlan As Recordset
        Dim TotalTax As Double
        Dim M_Expense As Double
        Dim M_SurChargeAmount As Double
        Dim M_SurCharge As Double
        Dim BtchBalQty As Double
        Dim M_Discper As Double
        Dim M_DiscAmt As Double
        Dim M_BasicAmount As Double
        Dim M_DiscAmount As Double
        Dim M_PerOnAmt As Double
        Dim M_LessPerOnAmt As Double
        Dim M_Tax As Double
        Dim Gt, Tot, M_Bs As Double

        RECTaxPlan = New Recordset
        ' Single quotes in the plan name are doubled. The inner join drops plan rows whose Account
        ' has no matching Party.
        QryTaxPlan = "Select Party.Pname As Party,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & Replace(P_Taxper & "", "'", "''") & "' Order By [orderby]"

        RECTaxPlan.Open(QryTaxPlan, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim M_DCount = RECTaxPlan.RecordCount
        If M_DCount > 0 Then
            RECTaxPlan.MoveFirst()
            Do While RECTaxPlan.EOF = False
                If ((RECTaxPlan.Fields("Percent").Value).ToString <> "") Then
                    M_Taxper = RECTaxPlan.Fields("Percent").Value
                Else
                    M_Taxper = 0
                End If
                If ((RECTaxPlan.Fields("LessPerOnAmt").Value).ToString <> "") Then
                    M_LessPerOnAmt = Format(Val((RECTaxPlan.Fields("LessPerOnAmt").Value).ToString), "########0.00")
                Else
                    M_LessPerOnAmt = 0
                End If
                ' P_Qty is ByRef, so the caller's quantity grows too, and each row with TaxonFree
                ' set adds p_free again.
                If RECTaxPlan.Fields("TaxonFree").Value = True Then
                    P_Qty = Val(P_Qty) + Val(p_free)
                End If
                ' This combination clears the running tax, so this row does not build on the tax
                ' of earlier rows.
                If ((RECTaxPlan.Fields("CalculateOn").Value).ToString = "2") And ((RECTaxPlan.Fields("TaxSur").Value).ToString = "1") Then
                    M_Expense = 0
                End If
                ' The tax base is qty×rate for mode 1 and qty×MRP for mode 2. Mode 3 treats MRP as
                ' tax-inclusive and backs the tax out. Example: qty 2, MRP 112, percent 12 gives
                ' 224/112×100 = 200.
                If ((RECTaxPlan.Fields("TaxOnRate").Value).ToString = "1") Then
                    M_Tax = Val(P_Qty) * Val(P_Rate)
                    M_BasicAmount = Val(P_Qty) * Val(P_Mrp)
                    M_DiscAmount = Val(P_Qty) * Val(P_Rate)
                ElseIf ((RECTaxPlan.Fields("TaxOnRate").Value).ToString = "2") Then
                    M_Tax = Val(P_Qty) * Val(P_Mrp)
                    M_BasicAmount = Val(P_Qty) * Val(P_Mrp)
                    M_DiscAmount = Val(P_Qty) * Val(P_Rate)
                ElseIf ((RECTaxPlan.Fields("TaxOnRate").Value).ToString = "3") Then
                    Gt = 100 + Val(M_Taxper)
                    Tot = 0
                    M_Bs = 0
                    M_Tax = Val(P_Qty) * Val(P_Mrp)
                    If Val(M_LessPerOnAmt) > 0 Then
                        M_Bs = Val(M_Tax) * Val(M_LessPerOnAmt) / 100
                    End If
                    If Val(M_Tax) > 0 Then
                        If Val(Gt) > 0 Then
                            Tot = Val(M_Tax) / Val(Gt) * 100
                        End If
                    End If
                    M_Tax = Val(Tot)
                    M_BasicAmount = Val(Tot)
                    M_DiscAmount = Val(P_Qty) * Val(P_Rate)
                End If
                ' The discount is taken on the base before any abatement and is only subtracted
                ' further down for mode 1 with afterbefore = 1.
                If Val(M_Tax) > 0 And Val(P_DISPER) > 0 Then
                    M_DiscAmt = Val(M_Tax) * Val(P_DISPER) / 100
                Else
                    M_DiscAmt = 0
                End If

                ' LessPerOnAmt abates the base by that percentage, rounded to two decimals.
                ' Example: base 200 with 40 gives 80 off, leaving 120. M_Bs is only reset in mode
                ' 3, so a later row without abatement still subtracts the last value.
                If Val(M_LessPerOnAmt) > 0 Then
                    M_Bs = Val(M_Tax) * Val(M_LessPerOnAmt) / 100
                    M_Bs = Format(Val(M_Bs), "########0.00")
                End If

                M_Tax = Val(M_Tax) - Val(M_Bs)
                If ((RECTaxPlan.Fields("afterbefore").Value = 1) And ((RECTaxPlan.Fields("TaxOnRate").Value).ToString = "1")) Then
                    M_Tax = Val(M_Tax) - Val(M_DiscAmt)
                End If
                ' Earlier tax is added to the base. With TaxSur = 2 the base becomes the earlier
                ' tax alone, as for a surcharge on tax.
                M_Tax = Val(M_Tax) + Val(M_Expense)
                If RECTaxPlan.Fields("TaxSur").Value = 2 Then
                    M_Tax = M_Expense
                End If
                ' Example: row 1 charges 12% on 1000, giving 120, and M_Expense becomes 120. Row
                ' 2, with TaxSur 2 at 10%, taxes 120 and gives 12. The result is 132.
                M_TaxAmt1 = Val(M_Tax) * Val(M_Taxper) / 100
                M_Expense = Val(M_Expense) + Val(M_TaxAmt1)
                Result = Val(Result) + Val(M_TaxAmt1)

                RECTaxPlan.MoveNext()
            Loop
        End If
        RECTaxPlan.Close()
        Sk_CalTaxAmtRplinout = Format(Val(Result), "########0.00")
        Result = 0
        GrandTaxAmount = 0
        M_TaxAmount = 0
        M_TaxableAmount = 0
        M_Taxper = 0
        M_TaxAmt1 = 0
        TotalTax = 0
        M_Expense = 0
        M_SurChargeAmount = 0
        M_SurCharge = 0
        BtchBalQty = 0
        M_Discper = 0
        M_DiscAmt = 0
        M_BasicAmount = 0
        M_DiscAmount = 0
        M_PerOnAmt = 0
        M_LessPerOnAmt = 0
        M_Tax = 0
        M_Bs = 0
        Tot = 0
        Gt = 0
        M_DCount = 0
        RECTaxPlan = Nothing
    End Function

    ''' <summary>
    ''' Fills Text9 with a rate for product Text70 and batch Text2, taking the stock column named by
    ''' the billing basis in txtbillingon. Text9 is cleared first, so it stays empty when there is
    ''' no stock row, the basis is unrecognised or the chosen field is blank.
    ''' </summary>
    Public Sub RkGetRplinProductBatchdetail(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        On Error Resume Next
        Dim Salestype As String = String.Empty
        Dim M_DelSign As Integer
        Dim RecStockBat As Recordset
        With SK_FrmReplaceInOut
            M_DelSign = 0
            .Text9.Text = ""
            RecStockBat = New Recordset

            ' The stock row is matched on the numeric value of pno1 and on the exact batch text,
            ' with quotes doubled in both inputs. Only the first matching row is read.
            Dim StockBat As String = "Select * From Stock Where Val(pno1) = '" + Replace(.Text70.Text, "'", "''") + "' And Batchno = '" + Replace(.Text2.Text, "'", "''") + "'"
            RecStockBat.Open(StockBat, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            M_DelSign = RecStockBat.RecordCount
            If M_DelSign > 0 Then

                ' The basis is trimmed and uppercased and compared with uppercased names, so the
                ' match ignores case and surrounding spaces.
                Salestype = .txtbillingon.Text.Trim.ToUpper

                If Salestype = "SaleRate".ToUpper Then
                    If (RecStockBat.Fields("salerate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("salerate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "PurchaseRate".ToUpper Then
                    If (RecStockBat.Fields("purchaserate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("purchaserate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "NetRate".ToUpper Then
                    If (RecStockBat.Fields("netrate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("netrate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "TradeRate".ToUpper Then
                    If (RecStockBat.Fields("traderate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("traderate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "MSRRate".ToUpper Then
                    If (RecStockBat.Fields("msrrate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("msrrate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "InstRate".ToUpper Then
                    If (RecStockBat.Fields("instrate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("instrate").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "MRP".ToUpper Then
                    If (RecStockBat.Fields("mrp").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("mrp").Value).ToString), "########0.00")
                    End If
                ElseIf Salestype = "" Then
                    If (RecStockBat.Fields("salerate").Value) <> "" Then
                        .Text9.Text = Format(Val((RecStockBat.Fields("salerate").Value).ToString), "########0.00")
                    End If
                End If


            End If
            RecStockBat.Close()
        End With
        Salestype = Nothing
        M_DelSign = Nothing
        RecStockBat = Nothing
    End Sub


    ''' <summary>
    ''' Returns the UseBalanceQty parameter's FieldValue1 as an Integer. It returns 0 when no
    ''' parameter row exists or when the text will not convert, since the error is skipped after the
    ''' 0 default is set.
    ''' </summary>
    Public Function RkCheckUseBalanceQty() As Integer
        On Error Resume Next
        RkCheckUseBalanceQty = 0
        Dim PRows() As DataRow = GetParameter2DataTable("FieldName1='UseBalanceQty'", False, 0, False)
        If PRows.Length > 0 Then
            RkCheckUseBalanceQty = (PRows(0).Item("FieldValue1").ToString)
        End If
    End Function

    ''' <summary>
    ''' Returns the CSWISERPLINOUT parameter's FieldValue1 through CInt, with the same 0 default for
    ''' a missing row or a value that will not convert.
    ''' </summary>
    Public Function RkCompaySupplierWiseRplInOut() As Integer
        On Error Resume Next
        RkCompaySupplierWiseRplInOut = 0
        Dim PRows() As DataRow = GetParameter2DataTable("FieldName1='CSWISERPLINOUT'", False, 0, False)
        If PRows.Length > 0 Then
            RkCompaySupplierWiseRplInOut = CInt(PRows(0).Item("FieldValue1").ToString)
        End If
    End Function

End Module
