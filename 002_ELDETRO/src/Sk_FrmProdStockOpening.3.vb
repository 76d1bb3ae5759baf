' Handles the stock-opening grid's focus and key events. Entering a cell paints it green and, in
' product-modification mode, puts the row's product number into TxtPno1 and can load its image.
' Key presses are routed by whichever mode radio button is checked to routines in
' SK_ModProdStockOpening that delete rows, reload the grid, bulk-replace a column, toggle a flag
' or add products and batches. Reloads with criteria always build TxtCreteria from the grid first
' and then pass its text to the reload routine. Finally the key handler freezes or unfreezes the
' first two columns as the cursor moves.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports Microsoft.Win32
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, entering a row in product-modification mode also calls the routine that reads
    ''' the product image for the product number in TxtPno1.
    ''' </summary>
    Public WithEvents ChkProductImage As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Receives the numeric value of grid column 13 of the current row, set before the image
    ''' routine runs.
    ''' </summary>
    Public WithEvents TxtPno1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Criteria text made of terms joined by " And ", each shaped like "field = value"; the F3
    ''' handler parses and edits it, and the F2 handlers pass it to the reload routines.
    ''' </summary>
    Public WithEvents TxtCreteria As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs on every cell change. The floating editors are hidden first, so an editor never stays
    ''' over a cell the user has left.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        ' The handler at the end resumes at the next statement, so a failing step is skipped and
        ' the rest still runs.
        On Error GoTo errHandler
        Dim cbset As Integer
        Picture2.Visible = False
        MaskEdBox2.Visible = False
        Text21.Visible = False

        ' Row 0 is the header row, so only data rows are coloured. The colour is not reset when
        ' the cursor leaves a cell.
        If (MSHFlexGrid1.Row > 0) Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
        End If
        If RdbProductModification.Checked = True Then
            ' Cleared before the product number changes, so an update flag from an earlier row
            ' does not carry over to this one.
            rKimageUpdate = False
            cbset = MSHFlexGrid1.Row
            ' Val keeps only the leading number, so "125 pcs" becomes 125 and text that is not a
            ' number becomes 0.
            TxtPno1.Text = Val(CStr(MSHFlexGrid1.TextMatrix(cbset, 13)))
            If ChkProductImage.CheckState = System.Windows.Forms.CheckState.Checked Then

                ELDETRO.SK_ModProdStockOpening.rKReadProductImageFromStockEntry(Me)
            End If
            DisplayCheckBoxInProductModify(True)
        End If
        ' Uses cbset, which holds the current row only when the modification branch above set it,
        ' and 0 otherwise.
        If asProjectType() = "PMSR" Then

            If Val(MSHFlexGrid1.TextMatrix(cbset, 22)) = 0 Then
                ' Fills column 22 only when it is empty or zero, using the sum of columns 10 and
                ' 13. For example, 5 and 12 store 17, and a later visit leaves the 17 alone.
                MSHFlexGrid1.TextMatrix(cbset, 22) = Val(MSHFlexGrid1.TextMatrix(cbset, 10)) + Val(MSHFlexGrid1.TextMatrix(cbset, 13))
            End If
        End If
        cbset = 0

        Exit Sub
errHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Differs from EnterCell: the product number and image are loaded only when focus arrives on
    ''' column 35, and the editors are not hidden.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        Dim cbset As Integer
        On Error Resume Next
        If (MSHFlexGrid1.Row > 0) Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
        End If

        If RdbProductModification.Checked = True Then
            If MSHFlexGrid1.Col = 35 Then
                rKimageUpdate = False
                cbset = MSHFlexGrid1.Row
                TxtPno1.Text = Val(CStr(MSHFlexGrid1.TextMatrix(cbset, 13)))
                If ChkProductImage.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ELDETRO.SK_ModProdStockOpening.rKReadProductImageFromStockEntry(Me)
                End If
            End If
        End If
        cbset = 0
    End Sub
    ''' <summary>
    ''' Each branch of the outer If handles one mode, chosen by the checked radio button. In
    ''' eventArgs.shift, 0 means no modifier, 2 means Ctrl and 4 means Alt. The Alt+K product add
    ''' and the column freezing at the end run in every mode.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error GoTo errHandler
        Dim cbSet As Integer
        Dim varAcGName, varAcGNo As String
        varAcGName = String.Empty
        varAcGNo = String.Empty
        Dim varCreteria, varCreteria1 As String
        varCreteria = String.Empty
        varCreteria1 = String.Empty
        Dim iRows As Integer
        Dim j As Integer
        Dim k, p As Integer
        Dim varAnswer As VB.MsgBoxResult
        Dim fStr As String = String.Empty
        Dim fStrArray(), cStrArray() As String
        Dim v, i As Integer
        Dim maxk, mink As Integer
        If RdbProductModification.Checked = True Then
            If RdbAllowModification.Checked = True Then
                ' F3 bulk-replace works only in modification mode with modification allowed. It
                ' applies only to the columns listed next.
                If eventArgs.keyCode = System.Windows.Forms.Keys.F3 Then
                    If MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 20 Or MSHFlexGrid1.Col = 21 Or MSHFlexGrid1.Col = 22 Or MSHFlexGrid1.Col = 23 Or MSHFlexGrid1.Col = 24 Or MSHFlexGrid1.Col = 25 Or MSHFlexGrid1.Col = 26 Or MSHFlexGrid1.Col = 27 Or MSHFlexGrid1.Col = 28 Or MSHFlexGrid1.Col = 31 Then
                        varAnswer = VB.MsgBoxResult.No
                        ' The question is asked even if the edit is not wanted, and varAnswer
                        ' starts as No, so anything except Yes changes nothing.
                        varAnswer = MsgBox("Would You Like To Replace Displaying " & Chr(13) & " Entire Rows For The Column (" & MSHFlexGrid1.TextMatrix(0, MSHFlexGrid1.Col) & " ) With The Persent Cell Value ?", VB.MsgBoxStyle.Question + VB.MsgBoxStyle.YesNo)
                        If varAnswer = VB.MsgBoxResult.Yes Then
                            iRows = MSHFlexGrid1.Row
                            j = MSHFlexGrid1.Col
                            ' Most columns send their own cell value. Unit sends column 15,
                            ' Company sends column 14, gstProdCategory sends column 29 and
                            ' Level4no sends column 30.
                            If MSHFlexGrid1.Col = 12 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "Unit", MSHFlexGrid1.TextMatrix(iRows, 15))
                                varCreteria1 = "unit.Unitname"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 11 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "Groupname", MSHFlexGrid1.TextMatrix(iRows, 11))
                                varCreteria1 = "product.groupname"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 4 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "Company", MSHFlexGrid1.TextMatrix(iRows, 14))
                                varCreteria1 = "party.pname"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 9 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "PURCHASETAX", MSHFlexGrid1.TextMatrix(iRows, 9))
                                varCreteria1 = "product.PURCHASETAX"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 10 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "SALETAX", MSHFlexGrid1.TextMatrix(iRows, 10))
                                varCreteria1 = "product.SALETAX"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 20 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "ProdPack", MSHFlexGrid1.TextMatrix(iRows, 20))
                                varCreteria1 = "product.ProdPack"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 21 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "producttype", MSHFlexGrid1.TextMatrix(iRows, 21))
                                varCreteria1 = "product.producttype"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 22 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "TinTax", MSHFlexGrid1.TextMatrix(iRows, 22))
                                varCreteria1 = "product.TinTax"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 23 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "TINTAXRETAIL", MSHFlexGrid1.TextMatrix(iRows, 23))
                                varCreteria1 = "product.TINTAXRETAIL"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 24 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "ToutTax", MSHFlexGrid1.TextMatrix(iRows, 24))
                                varCreteria1 = "product.ToutTax"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 25 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "TOUTTAXRETAIL", MSHFlexGrid1.TextMatrix(iRows, 25))
                                varCreteria1 = "product.TOUTTAXRETAIL"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 26 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "PURTAXRETAIL", MSHFlexGrid1.TextMatrix(iRows, 26))
                                varCreteria1 = "product.PURTAXRETAIL"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 27 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "SaleTaxRetail", MSHFlexGrid1.TextMatrix(iRows, 27))
                                varCreteria1 = "product.SaleTaxRetail"
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 28 Then
                                ' Unlike the other columns, varCreteria1 here is a category label
                                ' taken from the code in column 29, not a field name. Codes 1 to 5
                                ' map to their labels, and any other value falls back to GST
                                ' APPLICABLE.
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "gstProdCategory", MSHFlexGrid1.TextMatrix(iRows, 29))
                                If Val(MSHFlexGrid1.TextMatrix(iRows, 29)) = 1 Then
                                    varCreteria1 = "GST APPLICABLE"
                                ElseIf Val(MSHFlexGrid1.TextMatrix(iRows, 29)) = 2 Then
                                    varCreteria1 = "NIL RATED"
                                ElseIf Val(MSHFlexGrid1.TextMatrix(iRows, 29)) = 3 Then
                                    varCreteria1 = "EXEMPTED"
                                ElseIf Val(MSHFlexGrid1.TextMatrix(iRows, 29)) = 4 Then
                                    varCreteria1 = "NON GST"
                                ElseIf Val(MSHFlexGrid1.TextMatrix(iRows, 29)) = 5 Then
                                    varCreteria1 = "ZERO RATED"
                                Else
                                    varCreteria1 = "GST APPLICABLE"
                                End If
                                MSHFlexGrid1.Focus()
                            ElseIf MSHFlexGrid1.Col = 31 Then
                                ELDETRO.SK_ModProdStockOpening.JK_ModifyProductAllRowsOfColumn(Me, "Level4no", MSHFlexGrid1.TextMatrix(iRows, 30))
                                varCreteria1 = "ProdLevel4.Sname"
                                MSHFlexGrid1.Focus()
                            End If


                            ' Finds the first criteria term whose field, the text before "=",
                            ' matches varCreteria1 without regard to case. That term is removed so
                            ' the reload is no longer filtered by the value just replaced.
                            fStrArray = Split(TxtCreteria.Text, " And ")
                            If (UBound(fStrArray) >= 0) Then
                                maxk = UBound(fStrArray)
                                mink = LBound(fStrArray)
                                For k = mink To maxk
                                    fStr = fStrArray(k)
                                    cStrArray = Split(fStr, "=")
                                    varCreteria = cStrArray(0).Trim
                                    If varCreteria1.ToUpper = varCreteria.ToUpper Then
                                        Exit For
                                    End If
                                Next
                                ' Checked again because the loop can end without a match. In that
                                ' case varCreteria holds the last term's field and nothing is
                                ' removed.
                                If varCreteria1.ToUpper = varCreteria.ToUpper Then
                                    If UBound(fStrArray) = 0 Then
                                        TxtCreteria.Text = Replace(TxtCreteria.Text, fStr, "")
                                    Else
                                        ' For example, "unit.Unitname = 'KG' And product.SALETAX =
                                        ' 5" edited on column 10 loses " And product.SALETAX = 5"
                                        ' and becomes "unit.Unitname = 'KG'". The second Replace
                                        ' catches a term that had no " And " in front of it.
                                        TxtCreteria.Text = Replace(TxtCreteria.Text, " And " & fStr, "")
                                        TxtCreteria.Text = Replace(TxtCreteria.Text, fStr, "")
                                    End If

                                End If
                            End If
                            ' The criteria routine receives the grid before the reload, so the
                            ' reload uses the updated TxtCreteria.
                            RkPrepareProductCreteria(MSHFlexGrid1)
                            Rk_PrepareProductModificationForm(Me, TxtCreteria.Text)
                        End If
                    End If
                End If
            End If

            If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then

                ' The cursor position is saved before the delete routine runs and written back
                ' afterwards, so focus returns to the same cell.
                iRows = MSHFlexGrid1.Row
                j = MSHFlexGrid1.Col
                If MSHFlexGrid1.Row > 0 Then
                    ELDETRO.SK_ModProdStockOpening.Rk_DeleteProductNo(Me, MSHFlexGrid1.Row)
                End If

                MSHFlexGrid1.Row = iRows
                MSHFlexGrid1.Col = j
                MSHFlexGrid1.Focus()
            End If

            ' Alt+F2 clears the criteria and reloads without a filter. Plain F2 first builds the
            ' criteria from the grid and then reloads with them.
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 4 Then
                TxtCreteria.Text = ""
                ELDETRO.SK_ModProdStockOpening.Rk_PrepareProductModificationForm(Me, "")
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 0 Then
                RkPrepareProductCreteria(MSHFlexGrid1)
                ELDETRO.SK_ModProdStockOpening.Rk_PrepareProductModificationForm(Me, TxtCreteria.Text)
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
                Command3.Focus()
            End If


            ' Space on column 36 toggles the 0/1 flag stored in column 32 and shows Image2 for 1
            ' or PictureBox1 for 0. The form then goes to RK_ModifyProductNo with the new value.
            If eventArgs.keyCode = System.Windows.Forms.Keys.Space And MSHFlexGrid1.Col = 36 Then
                iRows = MSHFlexGrid1.Row
                j = MSHFlexGrid1.Col
                If Val(MSHFlexGrid1.TextMatrix(iRows, 32).ToString) = 0 Then
                    MSHFlexGrid1.TextMatrix(iRows, 32) = 1
                    MSHFlexGrid1.CellPicture = Image2.Image
                Else
                    MSHFlexGrid1.TextMatrix(iRows, 32) = 0

                    MSHFlexGrid1.CellPicture = PictureBox1.Image
                End If

                ELDETRO.SK_ModProdStockOpening.RK_ModifyProductNo(Me)
            End If
        ElseIf RdbOpStockWithNoStockPrd.Checked = True Then

            If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
                If MSHFlexGrid1.Row > 0 Then
                    ELDETRO.SK_ModProdStockOpening.Sk_DeleteProdstockopening(Me, MSHFlexGrid1.Row)
                End If
            End If

            If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
                Command3.Focus()
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 4 Then
                TxtCreteria.Text = ""
                ELDETRO.SK_ModProdStockOpening.rK_PrepareOnlyProductStockOpening(Me, "")
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 0 Then
                RkPrepareCreteria(MSHFlexGrid1)
                ELDETRO.SK_ModProdStockOpening.rK_PrepareOnlyProductStockOpening(Me, TxtCreteria.Text)
            End If

            ' Ctrl+F2 on column 23 opens the group multi-selection list into TxtGroupname and
            ' TxtgroupNo and checks the chosen names against the group table. It then reloads with
            ' empty criteria.
            If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.F2 Then
                If MSHFlexGrid1.Col = 23 Then
                    varAcGName = "Select groupname As B From [group] Order By groupname"
                    ELDETRO.SK_ModSelection.Sk_MultiSelectionwindow(TxtGroupname, varAcGName, "GROUP LIST", pms.G_Con, TxtgroupNo, Nothing)


                    ELDETRO.SK_ModSelection.SK_MultiStrvalidate(TxtGroupname, TxtgroupNo, "gno", "groupname", "[group]", pms.G_Con)


                    ELDETRO.SK_ModProdStockOpening.rK_PrepareOnlyProductStockOpening(Me, "")

                End If
            End If
            ' Insert works only on column 0 and calls RkNewBatchCreateSameproduct.
            If eventArgs.keyCode = System.Windows.Forms.Keys.Insert Then
                If MSHFlexGrid1.Col = 0 Then
                    RkNewBatchCreateSameproduct()
                End If
            End If
        ElseIf RdbProductWithStock.Checked = True Then
            If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
                If MSHFlexGrid1.Row > 0 Then
                    ELDETRO.SK_ModProdStockOpening.rk_DeleteFromStockopening(Me, MSHFlexGrid1.Row)
                End If
            End If

            If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
                Command3.Focus()
            End If

            If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.F2 Then
                If MSHFlexGrid1.Col = 23 Then
                    varAcGName = "Select groupname As B From [group] Order By groupname"
                    ELDETRO.SK_ModSelection.Sk_MultiSelectionwindow(TxtGroupname, varAcGName, "GROUP LIST", pms.G_Con, TxtgroupNo, Nothing)


                    ELDETRO.SK_ModSelection.SK_MultiStrvalidate(TxtGroupname, TxtgroupNo, "gno", "groupname", "[group]", pms.G_Con)


                    ELDETRO.SK_ModProdStockOpening.rK_PrepareAllStockOpening(Me, "")
                End If
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 4 Then
                TxtCreteria.Text = ""
                ELDETRO.SK_ModProdStockOpening.rK_PrepareAllStockOpening(Me, "")
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 0 Then
                RkPrepareForAllStockCreteria(MSHFlexGrid1)
                ELDETRO.SK_ModProdStockOpening.rK_PrepareAllStockOpening(Me, TxtCreteria.Text)
            End If
        Else
            If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
                If MSHFlexGrid1.Row > 0 Then
                    ELDETRO.SK_ModProdStockOpening.Sk_DeleteProdstockopening(Me, MSHFlexGrid1.Row)
                End If
            End If

            If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
                Command3.Focus()
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 4 Then
                TxtCreteria.Text = ""
                ELDETRO.SK_ModProdStockOpening.SK_PrepareProdStockOpeningForm(Me, "")
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.F2 And eventArgs.shift = 0 Then
                RkPrepareCreteria(MSHFlexGrid1)
                ELDETRO.SK_ModProdStockOpening.SK_PrepareProdStockOpeningForm(Me, TxtCreteria.Text)
            End If

            If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.F2 Then
                If MSHFlexGrid1.Col = 23 Then
                    varAcGName = "Select groupname As B From [group] Order By groupname"
                    ELDETRO.SK_ModSelection.Sk_MultiSelectionwindow(TxtGroupname, varAcGName, "GROUP LIST", pms.G_Con, TxtgroupNo, Nothing)


                    ELDETRO.SK_ModSelection.SK_MultiStrvalidate(TxtGroupname, TxtgroupNo, "gno", "groupname", "[group]", pms.G_Con)


                    ELDETRO.SK_ModProdStockOpening.SK_PrepareProdStockOpeningForm(Me, "")

                End If
            End If
            If eventArgs.keyCode = System.Windows.Forms.Keys.Insert Then
                If MSHFlexGrid1.Col = 0 Then
                    RkNewBatchCreateSameproduct()
                End If
            End If
        End If

        ' Alt+K on column 0 works in every mode. It shows the product form modally, so the code
        ' below runs only after that form closes.
        If eventArgs.shift = 4 And eventArgs.keyCode = System.Windows.Forms.Keys.K Then
            If MSHFlexGrid1.Col = 0 Then
                VB6.ShowForm(Sk_FrmProduct, VB6.FormShowConstants.Modal, Nothing)

                ELDETRO.SK_ModProdStockOpening.RkNewProductAddInGrid(Me, Sk_FrmProduct.Text1.Text)
                ' A nonzero pms.rKProductPno adds that product again through the routine for the
                ' current mode. It is then reset to 0 so a later Alt+K does not reuse an old
                ' number.
                If pms.rKProductPno <> 0 Then
                    If RdbProductModification.Checked = True Then
                        ELDETRO.SK_ModProdStockOpening.RkNewProductOnlyAddInGrid(Me, pms.rKProductPno)
                    Else
                        ELDETRO.SK_ModProdStockOpening.RkNewProductAddInGrid(Me, pms.rKProductPno)
                    End If
                End If
                pms.rKProductPno = 0
            End If
        End If

        '******* L E F T - R I G H T * K E Y ********

        If (RdbProductModification.Checked = True) Then
            ' In modification mode this runs for every key. Columns beyond 2 freeze the first two
            ' columns and scroll the current column to the left edge, and columns 0 to 2 unfreeze
            ' them. The Exit Sub below skips the Left/Right handling and the cleanup.
            cbSet = MSHFlexGrid1.Col
            p = MSHFlexGrid1.Col
            k = MSHFlexGrid1.Row
            If cbSet > 2 Then
                If MSHFlexGrid1.FixedCols = 0 And eventArgs.keyCode <> System.Windows.Forms.Keys.F2 Then
                    MSHFlexGrid1.FixedCols = 2
                Else
                End If
                ' Whatever the check above decided, FixedCols ends at 2 here whenever it was 0, so
                ' F2 is no exception.
                If MSHFlexGrid1.FixedCols = 0 Then
                    MSHFlexGrid1.FixedCols = 2
                End If
                MSHFlexGrid1.Col = cbSet
                With MSHFlexGrid1
                    .LeftCol = cbSet
                    .Focus()
                End With
            ElseIf cbSet < 3 Then
                If MSHFlexGrid1.FixedCols > 0 Then
                    MSHFlexGrid1.FixedCols = 0
                    ' The row and column captured before FixedCols changed are written back, so
                    ' the cursor stays on the same cell.
                    MSHFlexGrid1.Row = k
                    MSHFlexGrid1.Col = p
                End If
                MSHFlexGrid1.Col = cbSet
            End If
            Exit Sub
        End If

        ' In the other modes only arrow keys matter. Right on a column past 15 freezes two
        ' columns, and Left on a column before 15 unfreezes them. For example, Right on column 16
        ' sets FixedCols to 2, and column 15 itself changes nothing.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Left Or eventArgs.keyCode = System.Windows.Forms.Keys.Right Then
            cbSet = MSHFlexGrid1.Col
            If eventArgs.keyCode = System.Windows.Forms.Keys.Right And cbSet > 15 Then
                MSHFlexGrid1.FixedCols = 2
                MSHFlexGrid1.Col = cbSet
            ElseIf eventArgs.keyCode = System.Windows.Forms.Keys.Left And cbSet < 15 Then
                MSHFlexGrid1.FixedCols = 0
                MSHFlexGrid1.Col = cbSet
            Else
            End If
        End If

        ' The locals are reset before leaving. This has no effect outside the handler.
        cbSet = 0
        varAcGName = Nothing
        varAcGNo = Nothing
        varCreteria = Nothing
        varCreteria1 = Nothing
        iRows = 0
        j = 0
        k = 0
        varAnswer = Nothing
        fStr = Nothing
        fStrArray = Nothing
        cStrArray = Nothing
        p = 0
        v = 0
        Exit Sub
' As in the other handlers, an error skips only the statement that failed.
errHandler:
        Resume Next
    End Sub
End Class
