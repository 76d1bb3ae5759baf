' Validation, form-reset and batch-entry helpers for the product master screen, all working on a
' Form4 instance passed in by the caller. ProductCheck walks the required fields in a fixed order
' and stops at the first failure, returning 2. ProductClear blanks the whole form, and
' ProdOpeningGridAdd moves one batch's entry fields into the opening-stock grid and then clears
' just those fields for the next batch. rkBatchduplicatecheck compares the typed batch number with
' the grid, and rkMakeScheme builds a "qty+free" scheme string. Every routine runs under On Error
' Resume Next, so a failing statement is skipped and execution carries on with the next one.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports pmsCommonNet4v2.PmsUtl
Partial Module Module20

    ''' <summary>
    ''' Returns True as soon as any row's first grid column, trimmed, equals the trimmed batch
    ''' number in Text12, and False after scanning every row. Blank cells are skipped, so an empty
    ''' batch number never counts as a duplicate.
    ''' </summary>
    Public Function rkBatchduplicatecheck(ByVal rKfrm As Form4) As Boolean
        On Error Resume Next
        Dim inext As Integer
        Dim BatchNo As String = String.Empty
        Dim GridBatchNo As String = String.Empty
        BatchNo = rKfrm.Text12.Text.ToString.Trim
        For inext = 0 To rKfrm.DataGridView1.RowCount - 1
            GridBatchNo = rKfrm.DataGridView1(0, inext).Value.ToString.Trim
            If GridBatchNo <> "" Then
                If GridBatchNo = BatchNo Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds a "qty+free" scheme string. A non-empty SCHEME is returned unchanged, and a zero Free
    ''' gives an empty string. Otherwise both numbers are made whole and reduced by common divisors,
    ''' e.g. Qty 10, Free 4: 10 Mod 4 is 2, so the loop runs, i=2 divides both to 5 and 2, i=3 and
    ''' i=4 divide neither, result "5+2".
    ''' </summary>
    Private Function rkMakeScheme(Qty As Double, Free As Double, SCHEME As String) As String
        On Error Resume Next
        Dim i, sQTY, Maxsts, scm, strFree, strQty As Integer

        Dim ss As String = String.Empty
        If SCHEME <> "" Then
            ss = SCHEME
        Else
            If Free = 0 Then
                ss = ""
            Else
                ' Int keeps only the whole part of the quantity, so a Qty below 1 becomes 0, the
                ' Mod test below turns it into 0 and 1, and the final check returns "".
                strQty = Int(Qty)
                ' Free is turned into text for the search. A value showing a decimal point goes
                ' through CInt, which rounds to the nearest whole number, while a whole value goes
                ' through Int; both give the same result for whole numbers.
                If InStr(Free, ".") > 0 Then
                    strFree = CInt(Free)
                Else
                    strFree = Int(Free)
                End If
                ' Maxsts is the smaller of the two numbers and is the largest divisor the loop
                ' below tries.
                If strQty < strFree Then
                    Maxsts = strQty
                Else
                    Maxsts = strFree
                End If
                ' When Free divides the quantity exactly, the pair collapses straight to n+1, e.g.
                ' 20 and 5 become 4 and 1. That leaves Maxsts at or above 2, but no i greater than
                ' 1 divides 1, so nothing further changes.
                If strQty Mod strFree = 0 Then
                    strQty = CInt(strQty / strFree)
                    strFree = 1
                End If
                sQTY = strQty
                scm = strFree
                i = 2
                ' Each divisor i is tried once and i always moves on afterwards, so a factor is
                ' removed at most once per value of i. E.g. 24 and 16: i=2 gives 12 and 8, i=4
                ' gives 3 and 2.
                Do Until i > Maxsts
                    If sQTY Mod i = 0 And scm Mod i = 0 Then
                        sQTY = sQTY / i
                        scm = scm / i
                        i = i + 1
                    Else
                        i = i + 1
                    End If
                Loop
                ' A zero on either side (for example from the sub-1 quantity case) yields an empty
                ' scheme rather than "0+1".
                If sQTY > 0 And scm > 0 Then
                    ss = sQTY.ToString.Trim & "+" & scm.ToString.Trim
                Else
                    ss = ""
                End If
            End If
        End If
        Return ss
    End Function

    ''' <summary>
    ''' Validates the product form before it is saved. Each failed check shows a message, switches
    ''' to the first tab, focuses the offending control and returns 2. When every check passes, the
    ''' function falls off the end and returns the Integer default 0.
    ''' </summary>
    Public Function ProductCheck(ByVal rKfrm As Form4) As Integer
        On Error Resume Next
        Dim FoundProduct As Integer
        Dim curproduct As Object
        Dim msg1 As String = String.Empty

        ' Sets the index used on Mytable8 before any checks run, so it is set even when validation
        ' fails early.
        Mytable8.Index = "product1"
        ' Only mode 501 requires a non-zero product number in Text7. Modes 502 and 503 skip this
        ' check.
        If Menu4 = 501 Then
            If Val(rKfrm.Text7.Text) = 0 Then
                MsgBox("Please Enter The Product Code.")
                rKfrm.SSTab1.SelectedIndex = 0
                rKfrm.Text7.Focus()
                ProductCheck = 2
                Exit Function
            End If
        ElseIf Menu4 = 502 Or Menu4 = 503 Then
        End If

        ' The required-field checks run in on-screen order: name, unit, pack 2 value, group,
        ' company, purchase tax, sales tax. Only the first missing field is reported.
        If rKfrm.Text2.Text.Trim.Length = 0 Then
            MsgBox("Please Enter The Name For The Product.")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.Text2.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.txtUnit.Text.Trim.Length = 0 Then
            MsgBox("Please Select Unit.")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.txtUnit.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.Text6.Text.Trim.Length = 0 Then
            MsgBox("Please Enter Pack 2 Value.")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.Text6.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.txtGroupName.Text = "" Then
            MsgBox("Please Select The Product Group.")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.txtGroupName.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.txtCompany.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Company For The Product")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.txtCompany.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.Combo5.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Purchase Tax")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.Combo5.Focus()
            ProductCheck = 2
            Exit Function
        End If

        If rKfrm.Combo7.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Sales Tax")
            rKfrm.SSTab1.SelectedIndex = 0
            rKfrm.Combo7.Focus()
            ProductCheck = 2
            Exit Function
        End If

        ' The P.Code is mandatory only when RkCheckPnoNoMendatry returns 1; for any other return
        ' value an empty code is accepted.
        If RkCheckPnoNoMendatry() = 1 Then
            If rKfrm.txtCode.Text.Trim.Length = 0 Then
                MsgBox("Please Enter The P.Code")
                rKfrm.SSTab1.SelectedIndex = 0
                rKfrm.txtCode.Focus()
                ProductCheck = 2
                Exit Function
            End If
        End If

        Dim pno As String = String.Empty
        ' The duplicate P.Code check runs only when the "barcodeactive" parameter is above zero
        ' and a code was typed.
        If GetParameterDataTable("barcodeactive", False, 0) > 0 Then
            Dim intRecdPno, intFindPno As Integer
            intRecdPno = CInt(Val(rKfrm.Text7.Text))
            pno = rKfrm.txtCode.Text.Trim
            If pno = "" Then
            Else
                intFindPno = ReturnPCodeFromProduct("Pno", "Pno1", pno, "Product", G_Con)
                ' A code already stored against another product number is rejected. A code found
                ' on the same product (the one being edited) passes, and a lookup result of 0
                ' means the code is unused.
                If Val(intFindPno) > 0 And Val(intFindPno) <> intRecdPno Then
                    MsgBox("Duplicate Pcode Not Allowed!")
                    rKfrm.SSTab1.SelectedIndex = 0
                    rKfrm.txtCode.Focus()
                    ProductCheck = 2
                    Exit Function
                End If
            End If
        End If
        ' In mode 503, whose message refuses deletion, a positive FindProduct result for the
        ' product number blocks the operation with 2. No Exit Function is needed because this is
        ' the last check.
        If Menu4 = 503 Then
            FoundProduct = CInt(Val(rKfrm.Text7.Text))
            curproduct = FindProduct(FoundProduct)
            If curproduct > 0 Then
                msg1 = MsgBox("Can Not Delete Product" & Chr(13) & "  Transactions Exists ", vbOKOnly + vbCritical + vbQuestion + vbMsgBoxSetForeground)
                rKfrm.SSTab1.SelectedIndex = 0
                rKfrm.Text7.Focus()
                ProductCheck = 2
            End If
        Else
            msg1 = Nothing
            curproduct = Nothing
            pno = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns every input, grid, image and option on the product form to its empty state and hides
    ''' the multi-unit control and product search panel, ready for a new entry.
    ''' </summary>
    Public Sub ProductClear(ByVal rKfrm As Form4)
        On Error Resume Next
        rKfrm.ChkLoose.Checked = False
        rKfrm.Chkdeemedexport.Checked = False
        rKfrm.ChkNoDisPrd.Checked = False
        rKfrm.txtITC.Text = ""
        rKfrm.txtgno.Text = ""
        rKfrm.Text1.Text = ""
        rKfrm.Txtstatus(0).Text = ""
        ' Sub-group boxes 0 and 1 are set to a single space, while box 2 further down is set to an
        ' empty string.
        rKfrm.txtsubgroup(0).Text = " "
        rKfrm.txtsubgroup(1).Text = " "
        rKfrm.txtchargeValue(0).Text = ""
        rKfrm.txtchargeValue(1).Text = ""
        rKfrm.txtchargeValue(2).Text = ""
        rKfrm.txtchargeValue(3).Text = ""
        rKfrm.Text2.Text = ""
        rKfrm.lblProductShow.Text = ""
        rKfrm.TxtProdGetup.Text = ""
        rKfrm.TxtPotancil.Text = ""
        rKfrm.txtcspoint.Text = ""
        rKfrm.Text33.Text = ""
        rKfrm.Textprddetail.Text = ""
        rKfrm.Text4.Text = ""
        rKfrm.Text6.Text = ""
        rKfrm.Text32.Text = ""
        rKfrm.Text52.Text = ""
        rKfrm.Text41.Text = ""
        rKfrm.Text42.Text = ""
        rKfrm.Text36.Text = ""
        rKfrm.Text34.Text = ""
        rKfrm.Text8.Text = ""
        rKfrm.Text9.Text = ""
        rKfrm.Combo18.Text = ""
        rKfrm.txtUnit.Text = ""
        rKfrm.txtComposition.Text = ""
        rKfrm.txtCompany.Text = ""
        rKfrm.Combo5.Text = ""
        rKfrm.Combo14.Text = ""
        rKfrm.Combo19.Text = ""
        rKfrm.Combo20.Text = ""
        rKfrm.Combo21.Text = ""
        rKfrm.Combo7.Text = ""
        rKfrm.Text30.Text = ""
        rKfrm.txtTaxSample.Text = ""
        rKfrm.Combo16.Text = ""
        rKfrm.Combo11.Text = ""
        rKfrm.Text46.Text = ""
        rKfrm.Text37.Text = ""
        rKfrm.Text10.Text = ""
        rKfrm.Text51.Text = ""
        rKfrm.txtPGrading.Text = ""
        rKfrm.Text38.Text = ""
        rKfrm.Text47.Text = ""
        ' Masked date boxes follow a three-step pattern: remove the mask, blank the text, then put
        ' the date mask back. This way the empty text is not pushed through the mask, and the box
        ' still shows the date pattern afterwards.
        rKfrm.Text101.Mask = ""
        rKfrm.Text101.Text = ""
        rKfrm.Text101.Mask = "##/##/####"
        rKfrm.Text102.Mask = ""
        rKfrm.Text102.Text = ""
        rKfrm.Text102.Mask = "##/##/####"
        rKfrm.Text16.Mask = ""
        rKfrm.Text16.Text = ""
        rKfrm.Text16.Mask = "##/##/####"
        rKfrm.Text19.Mask = ""
        rKfrm.Text19.Text = ""
        rKfrm.Text19.Mask = "##/##/####"
        rKfrm.Text11.Text = ""
        rKfrm.Text40.Text = ""
        rKfrm.Text17.Mask = ""
        rKfrm.Text17.Text = ""
        rKfrm.Text17.Mask = "##/##/####"
        rKfrm.Text18.Mask = ""
        rKfrm.Text18.Text = ""
        rKfrm.Text18.Mask = "##/##/####"

        rKfrm.Text1.Text = ""
        rKfrm.Text13.Text = ""
        rKfrm.Text43.Text = ""
        rKfrm.Text14.Text = ""
        rKfrm.Text3.Text = ""
        rKfrm.Text12.Text = ""
        rKfrm.Text27.Mask = ""
        rKfrm.Text27.Text = ""
        ' The expiry box takes a full day/month/year mask when UseDateInDMY is set and a
        ' month/year mask otherwise.
        rKfrm.Text27.Mask = If(UseDateInDMY, "##/##/####", "##/####")
        rKfrm.MaskEdBox1.Mask = ""
        rKfrm.MaskEdBox1.Text = ""
        rKfrm.MaskEdBox1.Mask = "##/####"
        rKfrm.Text15.Text = ""

        rKfrm.txtGodown.Text = ""
        rKfrm.Text23.Text = ""
        rKfrm.Text28.Text = ""
        rKfrm.Text21.Text = ""
        rKfrm.Text20.Text = ""
        rKfrm.Text22.Text = ""
        rKfrm.Text26.Text = ""
        rKfrm.Text24.Text = ""
        rKfrm.Text25.Text = ""
        rKfrm.Text44.Text = ""
        rKfrm.txtGroupName.Text = ""
        rKfrm.txtproducttype.Text = ""
        rKfrm.txtProdCategory.Text = ""
        rKfrm.Text45.Text = ""
        rKfrm.txtsubgroup(2).Text = ""
        rKfrm.Text29.Mask = ""
        rKfrm.Text29.Text = ""
        rKfrm.Text29.Mask = "##/##/####"
        rKfrm.Text31.Text = ""
        rKfrm.Text14.Text = ""
        rKfrm.Text4.Text = ""
        rKfrm.txtPGrading.Text = ""
        rKfrm.Check4.Checked = False
        rKfrm.ChkNoDisPrd.Checked = False
        rKfrm.CmbSaLeTax.Text = ""
        rKfrm.CmbToutTax.Text = ""
        rKfrm.TxtOldBatch.Text = ""
        rKfrm.ListOldBatch.Items.Clear()
        rKfrm.dgComposition.Rows.Clear()
        rKfrm.DataGridView1.Rows.Clear()
        rKfrm.TxtGridIndex.Text = ""
        rKfrm.Text39.Text = ""
        rKfrm.txtCode.Text = ""
        rKfrm.Text53.Text = ""

        rKfrm.chkViewOnly.Checked = False

        rKfrm.Image3.Image = Nothing
        rKfrm.Image1.Image = Nothing

        rKfrm.Picture1.BackgroundImage = Nothing
        rKfrm.dg.DataSource = Nothing
        rKfrm.dg.Rows.Clear()
        rKfrm.Text6.Enabled = True
        rKfrm.txtUnit.Enabled = True
        Dim strBrowse As String = String.Empty
        Dim strRemove As String = String.Empty
        strBrowse = "BROWSE"
        strRemove = "REMOVE"
        ' Image3 was cleared a few lines above, so this normally sets the button caption to
        ' BROWSE. The caption follows whether an image is present.
        If IsNothing(rKfrm.Image3.Image) = True Then
            rKfrm.Command17.Text = strBrowse
        Else
            rKfrm.Command17.Text = strRemove
        End If

        ' Clears the purchase multi-unit rows held on the form, so no unit data from the previous
        ' product is left behind.
        rKfrm.dtMUnitPUR.Rows.Clear()
        rKfrm.PmsUCMultiUnit1.Visible = False


        rKfrm.pnlProductSearch.Visible = False
        rKfrm.chkScheduleH.Checked = False

        strBrowse = Nothing
        strRemove = Nothing
        rKfrm.txtSubGroupNoOld.Text = ""
    End Sub

    ''' <summary>
    ''' Copies the batch entry fields into the opening-stock grid, either as a new row or over the
    ''' row being edited. It also appends the DGrid entry row to DGrid1 and records multi-unit data
    ''' through pmsClsMultiUnit_UC, then clears the batch fields for the next entry. A missing batch
    ''' number stops everything before any grid is touched.
    ''' </summary>
    Public Sub ProdOpeningGridAdd(ByVal rKfrm As Form4)
        On Error Resume Next
        Dim lRow, intRow As Integer
        If rKfrm.Text12.Text.Trim.Length = 0 Then

            MsgBox("Please Enter The Batch No.")
            rKfrm.Text12.Focus()
            Exit Sub
        Else
            'BILL PRICE ZERO AT PRODUCT OPENING ISSUE 77HALF - START
            If Val(rKfrm.Text21.Text) <= 0 And Val(rKfrm.Text15.Text) <= 0 Then
                ' Both rate messages are warnings only; the row is still added with zero rates.
                MsgBox("Please Check The Sale Rate")
            End If


            If Val(rKfrm.Text22.Text) <= 0 And Val(rKfrm.Text15.Text) <= 0 Then
                MsgBox("Please Check The Net Rate")
            End If
            'BILL PRICE ZERO AT PRODUCT OPENING ISSUE 77HALF - END
            If rKfrm.TxtGridIndex.Text = "" Then
                ' An empty or negative TxtGridIndex means a new batch, so a row is appended. A
                ' value of 0 or more, e.g. "3", overwrites that existing row in place.
                rKfrm.DataGridView1.Rows.Add()
                intRow = rKfrm.DataGridView1.RowCount - 1
            Else
                If Val(rKfrm.TxtGridIndex.Text) <= -1 Then
                    rKfrm.DataGridView1.Rows.Add()
                    intRow = rKfrm.DataGridView1.RowCount - 1
                Else
                    intRow = Val(rKfrm.TxtGridIndex.Text)
                End If

            End If
            ' Grid columns: 0 batch, 1 expiry, 2 Text15, 3 qty, 4 Text39, 5 MRP, 6 to 9 rates and
            ' free, 10 and 11 tax names, 12 and 13 Text44/Text45, 14 godown, 15 manufacture date,
            ' 16 cost, 17 MaskEdBox1 month, 18 net rate.
            rKfrm.DataGridView1(0, intRow).Value = rKfrm.Text12.Text.ToString.Trim
            ' An expiry box holding only its mask stores "" instead of the mask's literal
            ' characters.
            If DateFormatDll.Module1.IsMaskDateBlankExp(rKfrm.Text27, False) = True Then
                rKfrm.DataGridView1(1, intRow).Value = ""
            Else
                rKfrm.DataGridView1(1, intRow).Value = rKfrm.Text27.Text.ToString
            End If

            If DateFormatDll.Module1.IsMaskDateBlankExp(rKfrm.MaskEdBox1, False) = True Then
                rKfrm.DataGridView1(17, intRow).Value = ""
            Else
                ' The month box is parsed with CDate and stored as MM/yyyy. If parsing fails, On
                ' Error Resume Next leaves the cell unchanged.
                rKfrm.DataGridView1(17, intRow).Value = Format(CDate(rKfrm.MaskEdBox1.Text), "MM/yyyy")
            End If
            'PRODUCT CSPOINT ADD - start
            rKfrm.DataGridView1(18, intRow).Value = Val(rKfrm.Text22.Text)
            rKfrm.DataGridView1(2, intRow).Value = LTrim(RTrim(rKfrm.Text15.Text))
            'PRODUCT CSPOINT ADD - end
            rKfrm.DataGridView1(6, intRow).Value = DecimalUpto24(rKfrm.Text21) 'Nrate
            rKfrm.DataGridView1(9, intRow).Value = DecimalUpto24(rKfrm.Text20)
            ' The format gives two decimals and at least one whole digit, e.g. Val("12.5") becomes
            ' "12.50" and an empty box becomes "0.00".
            rKfrm.DataGridView1(5, intRow).Value = Format(Val(rKfrm.Text23.Text), "########0.00") 'MRP
            rKfrm.DataGridView1(3, intRow).Value = Val(rKfrm.Text24.Text) 'Qty
            rKfrm.DataGridView1(4, intRow).Value = Val(rKfrm.Text39.Text) 'IO
            rKfrm.DataGridView1(8, intRow).Value = DecimalUpto24(rKfrm.Text26) 'Pts
            rKfrm.DataGridView1(7, intRow).Value = DecimalUpto24(rKfrm.Text28) 'Free
            rKfrm.DataGridView1(10, intRow).Value = rKfrm.CmbSaLeTax.Text
            rKfrm.DataGridView1(11, intRow).Value = rKfrm.CmbToutTax.Text
            rKfrm.DataGridView1(14, intRow).Value = rKfrm.txtGodown.Text
            ' An empty cost box stores 0 instead of passing the blank box to DecimalUpto24.
            If rKfrm.Text25.Text = "" Then
                rKfrm.DataGridView1(16, intRow).Value = 0
            Else
                rKfrm.DataGridView1(16, intRow).Value = DecimalUpto24(rKfrm.Text25) 'Cost
            End If
            rKfrm.DataGridView1(12, intRow).Value = rKfrm.Text44.Text
            rKfrm.DataGridView1(13, intRow).Value = Format(Val(rKfrm.Text45.Text), "########0.00")
            Dim mfgdt As String = String.Empty
            mfgdt = rKfrm.Text29.Text
            ' A blank dd/MM/yyyy mask reads as slashes and spaces, so removing the spaces leaves
            ' "//", and the manufacture date is stored as empty.
            If mfgdt.ToString.Replace(" ", "") = "//" Then
                rKfrm.DataGridView1(15, intRow).Value = ""
            Else
                rKfrm.DataGridView1(15, intRow).Value = Format(CDate(rKfrm.Text29.Text), "dd/MM/yyyy")
            End If


            ' Clearing the edit index here means the next add creates a new row unless a row is
            ' selected for editing again.
            rKfrm.TxtGridIndex.Text = ""
            rKfrm.TxtOldBatch.Text = ""
            ' Adds one row to DGrid1, makes it current and matches DGrid1's column count to DGrid
            ' before copying.
            rKfrm.DGrid1.Rows = rKfrm.DGrid1.Rows + 1
            rKfrm.DGrid1.Row = rKfrm.DGrid1.Rows - 1
            rKfrm.DGrid1.Cols = rKfrm.DGrid.Cols

            Dim i As Integer = 0
            Dim lCol As Integer

            ' Copies DGrid's row 2 into the new last row of DGrid1, one column at a time, only
            ' when that row is past row 0.
            If rKfrm.DGrid1.Row > 0 Then
                If rKfrm.DGrid1.Cols > 0 Then
                    For lCol = 0 To rKfrm.DGrid.Cols - 1
                        rKfrm.DGrid1.TextMatrix(rKfrm.DGrid1.Row, lCol) = rKfrm.DGrid.TextMatrix(2, lCol)
                    Next lCol
                End If
            End If
            rKfrm.DText2.Text = ""

            ' Blanks DGrid row 2 across every column (lRow counts columns here), once it has been
            ' copied, so it is ready for the next batch.
            If rKfrm.DGrid.Row >= 2 Then
                If rKfrm.DGrid.Cols > 0 Then
                    For lRow = 0 To rKfrm.DGrid.Cols - 1
                        rKfrm.DGrid.TextMatrix(2, lRow) = ""
                    Next lRow
                End If
            End If
            Dim clsMu As New pmsClsMultiUnit_UC
            ' Passes the product number, batch number and a pack string built as Text5 & "X" &
            ' Text6. TxtGridIndex was already cleared above, so Val of it gives 0 here.
            clsMu.dmAddMultiUnit(rKfrm.PmsUCMultiUnit1, rKfrm.dtMUnitPUR, Val(rKfrm.Text7.Text), rKfrm.Text12.Text, Val(rKfrm.TxtGridIndex.Text), rKfrm.Text5.Text & "X" & rKfrm.Text6.Text, "Q")
            rKfrm.Text39.Text = ""
            rKfrm.Text12.Text = ""
            'BLANK MFGDT ISSUE SOLVE - start
            rKfrm.Text27.Mask = ""
            rKfrm.Text27.Text = ""
            rKfrm.Text27.Mask = If(UseDateInDMY, "##/##/####", "##/####")
            rKfrm.MaskEdBox1.Mask = ""
            rKfrm.MaskEdBox1.Text = ""
            rKfrm.MaskEdBox1.Mask = "##/####"
            rKfrm.Text15.Text = ""
            rKfrm.txtGodown.Text = ""
            rKfrm.CmbSaLeTax.Text = ""
            rKfrm.CmbToutTax.Text = ""
            rKfrm.Text20.Text = ""
            rKfrm.Text21.Text = ""
            rKfrm.Text22.Text = ""
            rKfrm.Text23.Text = ""
            rKfrm.Text24.Text = ""
            rKfrm.Text26.Text = ""
            rKfrm.Text25.Text = ""
            rKfrm.Text44.Text = ""
            rKfrm.Text45.Text = ""
            rKfrm.Text28.Text = ""
            rKfrm.Text29.Mask = ""
            rKfrm.Text29.Text = ""
            rKfrm.Text29.Mask = "##/##/####"
            ' After the reset, the manufacture date defaults to today's date in dd/MM/yyyy.
            rKfrm.Text29.Text = Format(Today, "dd/MM/yyyy")
            'BLANK MFGDT ISSUE SOLVE - end
            rKfrm.Text12.ReadOnly = False
            ' Puts the cursor back on the now editable batch number box so the next batch can be
            ' typed straight away.
            rKfrm.Text12.Focus()
            rKfrm.Text39.ReadOnly = False
            mfgdt = Nothing
        End If
    End Sub
End Module
