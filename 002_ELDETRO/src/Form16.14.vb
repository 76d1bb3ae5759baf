' Handles keyboard, focus and lookup events for a master-entry form. Focused number boxes are
' highlighted. The sale type, bill series, group and product boxes resolve a typed name to its
' number box through shared validation and selection-list helpers, opened on Enter or
' double-click. Two grids collect rows: product with rate, and operator with credit limit. Each
' row is staged in text boxes and committed on Enter in the rate or credit-limit box, where an
' index box decides between appending a row and overwriting one. Every handler starts with On
' Error Resume Next, so a failing statement is skipped and the next one runs.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyb sees the key first. After that, Escape on the destination box sends focus to Command1.
    ''' </summary>
    Private Sub TxtDestination_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDestination.KeyDown
        ' Any runtime error here, including one raised inside a called helper, is skipped and
        ' execution resumes at the next statement. Every handler below uses the same pattern.
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A focused box turns lime and selects all its text, so typing replaces the old value. The
    ''' matching LostFocus handler restores white. The same pair is repeated for the rate, discount,
    ''' amount and credit-limit boxes.
    ''' </summary>
    Private Sub TxtCashDis_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCashDis.GotFocus
        On Error Resume Next
        TxtCashDis.BackColor = System.Drawing.Color.Lime
        TxtCashDis.SelectAll()
    End Sub

    Private Sub TxtCashDis_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCashDis.LostFocus
        On Error Resume Next
        TxtCashDis.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Character input is passed to KeyF and key-down events to Keyb. Most boxes in this form use
    ''' this split.
    ''' </summary>
    Private Sub TxtCashDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtCashDis.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub TxtCashDis_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCashDis.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub ChKReferenceNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChKReferenceNo.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub ChKReferenceNo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChKReferenceNo.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Escape from the reference-number box jumps back to TxtConsigAdd1.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtConsigAdd1.Focus()
        End If
    End Sub

    Private Sub Chkinvno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkinvno.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Chkinvno_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkinvno.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub ChkCases_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkCases.KeyPress
        On Error Resume Next
        ' Enter (character 13) on this box moves focus straight to TxtConsigAdd1 instead of going
        ' through KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then TxtConsigAdd1.Focus()
    End Sub

    Private Sub ChkCases_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkCases.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Commits the staged product, product number and rate into DgPartyWiseProductRate when Enter
    ''' is pressed in the rate box.
    ''' </summary>
    Private Sub TxtRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtRate.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Val reads only the leading numeric part of the text. An empty box or "abc" gives 0
            ' and "-5" gives a negative number, and both are rejected here. Only this branch marks
            ' the keystroke as handled.
            If Val(TxtRate.Text) <= 0 Then
                MsgBox("Please Enter Rate", MsgBoxStyle.Information)
                eventArgs.Handled = True
                TxtRate.Focus()
                Exit Sub
            End If
            If TxtPartyWiseProduct.Text = "" Then
                MsgBox("Please Enter Product", MsgBoxStyle.Information)
                TxtPartyWiseProduct.Focus()
                Exit Sub
            End If

            Dim M As Integer
            If TxtPartyWiseProduct.Text.Trim <> "" Then
                Dim DuplicateFound As Boolean
                ' Looks for the product text in column 0 of the rate grid. A hit aborts the commit
                ' and returns focus to the product box.
                DuplicateFound = Rk_Duplicate_Product_INGrid(DgPartyWiseProductRate, TxtPartyWiseProduct.Text, 0)
                If DuplicateFound = True Then
                    MsgBox("Duplicate Product Not Allowed", MsgBoxStyle.Information)
                    TxtPartyWiseProduct.Focus()
                    Exit Sub
                End If
            End If
            ' txtcindexparticularR picks the target row. If it is empty or holds a value of -1 or
            ' less, a new row is appended; otherwise that row index is overwritten. With three
            ' rows, "1" overwrites the second row, while "" or "-1" appends a row at index 3.
            If txtcindexparticularR.Text.Trim = "" Then
                DgPartyWiseProductRate.Rows.Add()
                ' The return value of Rows.Add is not captured in this branch, so the new row's
                ' index is taken as the last index, Count - 1.
                M = DgPartyWiseProductRate.Rows.Count - 1
            Else
                If Val(txtcindexparticularR.Text) <= -1 Then
                    M = DgPartyWiseProductRate.Rows.Add()
                Else
                    ' CInt rounds the Val result, so "2.6" targets row 3.
                    M = CInt(Val(txtcindexparticularR.Text))
                End If
            End If

            ' Column 0 gets the trimmed name. Column 1 gets the product number through Val, so an
            ' empty box stores 0. Column 2 gets the rate as text with two decimals: 12.5 becomes
            ' "12.50" and 1234 becomes "1234.00".
            DgPartyWiseProductRate.Item(0, M).Value = Trim(TxtPartyWiseProduct.Text)
            DgPartyWiseProductRate.Item(1, M).Value = Val(Txtpartyproductno.Text)
            DgPartyWiseProductRate.Item(2, M).Value = Format(Val(TxtRate.Text), "#######0.00")

            ' Clearing the index box makes the next commit append again. Clearing the product box
            ' fires its TextChanged handler before the number box is blanked.
            txtcindexparticularR.Text = ""
            TxtPartyWiseProduct.Text = ""
            TxtRate.Text = ""
            Txtpartyproductno.Text = ""
            TxtPartyWiseProduct.Focus()
        End If
    End Sub

    Private Sub TxtRate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRate.GotFocus
        On Error Resume Next
        TxtRate.BackColor = System.Drawing.Color.Lime
        TxtRate.SelectAll()
    End Sub

    Private Sub TxtRate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRate.LostFocus
        On Error Resume Next
        TxtRate.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' When the text is empty, the number box is set to "0" and Command9 becomes a tab stop, so Tab
    ''' reaches that button only while no product is entered. Every change, including clearing,
    ''' calls rK_Product_Read_RATE with the current number text.
    ''' </summary>
    Private Sub TxtPartyWiseProduct_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPartyWiseProduct.TextChanged
        On Error Resume Next
        If TxtPartyWiseProduct.Text.Trim = "" Then Txtpartyproductno.Text = 0
        If TxtPartyWiseProduct.Text.Trim = "" Then
            Command9.TabStop = True
        Else
            Command9.TabStop = False
        End If
        Call rK_Product_Read_RATE(Me, Txtpartyproductno.Text)
    End Sub


    Private Sub Txtdisc_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtdisc.GotFocus
        On Error Resume Next
        Txtdisc.BackColor = System.Drawing.Color.Lime
        Txtdisc.SelectAll()
    End Sub

    Private Sub Txtdisc_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtdisc.LostFocus
        On Error Resume Next
        Txtdisc.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Txtdisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtdisc.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Txtdisc_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtdisc.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub TxtAmount_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAmount.GotFocus
        On Error Resume Next
        TxtAmount.BackColor = System.Drawing.Color.Lime
        TxtAmount.SelectAll()
    End Sub

    Private Sub TxtAmount_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAmount.LostFocus
        On Error Resume Next
        TxtAmount.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub TxtCreditLimit_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCreditLimit.GotFocus
        On Error Resume Next
        TxtCreditLimit.BackColor = System.Drawing.Color.Lime
        TxtCreditLimit.SelectAll()
    End Sub

    Private Sub TxtCreditLimit_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCreditLimit.LostFocus
        On Error Resume Next
        TxtCreditLimit.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Commits the staged operator and credit limit into DgoperatorWiseCreditLimit on Enter. It
    ''' follows the same flow as the rate grid, with txtcindexparticularA as the row index.
    ''' </summary>
    Private Sub TxtCreditLimit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditLimit.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            If TxtOperatorName.Text.Trim = "" Then
                MsgBox("Please Select The Operator Name.", MsgBoxStyle.Information)
                TxtOperatorName.Focus()
                Exit Sub
            End If
            ' Only emptiness is checked here. "0" or "abc" passes and is stored as 0.00 through
            ' Val.
            If TxtCreditLimit.Text.Trim = "" Then
                MsgBox("Please Enter The Credit Limit.", MsgBoxStyle.Information)
                TxtCreditLimit.Focus()
                Exit Sub
            End If

            Dim M As Integer
            If TxtOperatorName.Text.Trim <> "" Then
                Dim DuplicateFound As Boolean
                DuplicateFound = Rk_Duplicate_Product_INGrid(DgoperatorWiseCreditLimit, TxtOperatorName.Text, 0)
                If DuplicateFound = True Then
                    MsgBox("Duplicate Operator Name Not Allowed.", MsgBoxStyle.Information)
                    TxtOperatorName.Focus()
                    Exit Sub
                End If
            End If
            ' Both append cases take the new row's index directly from the return value of
            ' Rows.Add.
            If txtcindexparticularA.Text.Trim = "" Then
                M = DgoperatorWiseCreditLimit.Rows.Add()
            Else
                If Val(txtcindexparticularA.Text) <= -1 Then
                    M = DgoperatorWiseCreditLimit.Rows.Add()
                Else
                    M = CInt(Val(txtcindexparticularA.Text))
                End If
            End If

            DgoperatorWiseCreditLimit.Item(0, M).Value = TxtOperatorName.Text.Trim
            DgoperatorWiseCreditLimit.Item(1, M).Value = Val(TxtOperatorNo.Text)
            ' A limit of 50000 is stored as "50000.00".
            DgoperatorWiseCreditLimit.Item(2, M).Value = Format(Val(TxtCreditLimit.Text), "########0.00")

            txtcindexparticularA.Text = ""
            TxtOperatorName.Text = ""
            TxtOperatorNo.Text = ""
            TxtCreditLimit.Text = ""
            TxtOperatorName.Focus()
        End If
    End Sub

    Private Sub TxtCreditLimit_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCreditLimit.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Clearing the sale type resets its number box to "0". Command10 is a tab stop only while the
    ''' box is empty.
    ''' </summary>
    Private Sub TxtSaleType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleType.TextChanged
        On Error Resume Next
        If TxtSaleType.Text.Trim = "" Then TxtSaleTypeNo.Text = 0
        If TxtSaleType.Text.Trim = "" Then
            Command10.TabStop = True
        Else
            Command10.TabStop = False
        End If
    End Sub

    Private Sub TxtSaleType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSaleType.KeyPress
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim StrValidate As Boolean = False
        ' On Enter, the list opens when the box is empty or when SK_Strvalidate reports no match.
        ' After a pick, validation runs again to fill TxtSaleTypeNo. A name that already validates
        ' passes Enter on to KeyF instead.
        If Asc(eventArgs.KeyChar) = 13 Then

            StrValidate = TxtSaleType.Text.Trim = ""
            ' Or does not short-circuit, so SK_Strvalidate runs even when the text is empty.
            StrValidate = StrValidate Or Not SK_Strvalidate(TxtSaleType, TxtSaleTypeNo, "sno", "saletype", "saletype", G_Con, "")
            If StrValidate = True Then
                SqlStr = "Select saletype As B From saletype Order By saletype"
                Sk_Selectionwindow(TxtSaleType, SqlStr, "SALE TYPE LIST", G_Con, TxtDivision, 0)
                ' The result of this call is ignored. It runs only to refresh the number box from
                ' whatever the list put into the text box.
                SK_Strvalidate(TxtSaleType, TxtSaleTypeNo, "sno", "saletype", "saletype", G_Con, "")
            Else
                KeyF(eventArgs)
            End If


        End If
    End Sub
    ''' <summary>
    ''' Double-click opens the sale type list whatever the box currently holds, then resolves the
    ''' chosen name.
    ''' </summary>
    Private Sub TxtSaleType_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleType.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty


        SqlStr = "Select saletype As B From saletype Order By saletype"
        Sk_Selectionwindow(TxtSaleType, SqlStr, "SALE TYPE LIST", G_Con, TxtDivision, 0)
        Call SK_Strvalidate(TxtSaleType, TxtSaleTypeNo, "sno", "saletype", "saletype", G_Con, "")
    End Sub

    ''' <summary>
    ''' Leaving the box is cancelled when the name does not validate. If SK_Strvalidate raises an
    ''' error, the assignment is skipped and StrValidate stays False, so focus is also kept.
    ''' </summary>
    Private Sub TxtSaleType_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtSaleType.Validating
        On Error Resume Next
        Dim StrValidate As Boolean = False
        StrValidate = SK_Strvalidate(TxtSaleType, TxtSaleTypeNo, "sno", "saletype", "saletype", G_Con, "")
        If StrValidate = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Bill series mirrors the sale type handling, using the billseries table with its seriesname
    ''' and serialno columns and the Command11 button.
    ''' </summary>
    Private Sub TxtBillSeries_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBillSeries.TextChanged
        On Error Resume Next
        If TxtBillSeries.Text.Trim = "" Then TxtBillSeriesNo.Text = 0
        If TxtBillSeries.Text.Trim = "" Then
            Command11.TabStop = True
        Else
            Command11.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the series list when the box is empty or unmatched; otherwise it hands the key
    ''' to KeyF.
    ''' </summary>
    Private Sub TxtBillSeries_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBillSeries.KeyPress
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim StrValidate As Boolean = False
        If Asc(eventArgs.KeyChar) = 13 Then
            StrValidate = TxtBillSeries.Text.Trim = ""
            StrValidate = StrValidate Or Not SK_Strvalidate(TxtBillSeries, TxtBillSeriesNo, "serialno", "seriesname", "billseries", G_Con, "")
            If StrValidate = True Then
                SqlStr = "Select seriesname As B From billseries Order By seriesname"
                Sk_Selectionwindow(TxtBillSeries, SqlStr, "SERIES NAME LIST", G_Con, Text32, 0)
                SK_Strvalidate(TxtBillSeries, TxtBillSeriesNo, "serialno", "seriesname", "billseries", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub TxtBillSeries_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBillSeries.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty


        SqlStr = "Select seriesname As B From billseries Order By seriesname"
        Sk_Selectionwindow(TxtBillSeries, SqlStr, "SERIES NAME LIST", G_Con, Text32, 0)
        Call SK_Strvalidate(TxtBillSeries, TxtBillSeriesNo, "serialno", "seriesname", "billseries", G_Con, "")
    End Sub

    ''' <summary>
    ''' Keeps focus in the bill series box until its name validates.
    ''' </summary>
    Private Sub TxtBillSeries_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtBillSeries.Validating
        On Error Resume Next
        Dim StrValidate As Boolean = False
        StrValidate = SK_Strvalidate(TxtBillSeries, TxtBillSeriesNo, "serialno", "seriesname", "billseries", G_Con, "")
        If StrValidate = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Double-click opens the product grid in mode 2, which fills the party-wise product and number
    ''' boxes.
    ''' </summary>
    Private Sub TxtPartyWiseProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPartyWiseProduct.DoubleClick
        On Error Resume Next
        asLoadProductListForpartyrtyMaster(2)
    End Sub

    ''' <summary>
    ''' Validates the name against the product table, filling Txtpartyproductno. A failure keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub TxtPartyWiseProduct_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtPartyWiseProduct.Validating
        On Error Resume Next
        Dim StrValidate As Boolean = False
        StrValidate = SK_Strvalidate(TxtPartyWiseProduct, Txtpartyproductno, "pno1", "pname", "product", G_Con, "")
        If StrValidate = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only Command12's tab stop is toggled here. Unlike the other lookups, Textgpno keeps its
    ''' previous value when the text is cleared.
    ''' </summary>
    Private Sub TxtGroup_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtGroup.TextChanged
        On Error Resume Next
        If TxtGroup.Text.Trim = "" Then
            Command12.TabStop = True
        Else
            Command12.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' Same Enter flow as the sale type box. The group table name is bracketed in every query and
    ''' validation call.
    ''' </summary>
    Private Sub TxtGroup_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtGroup.KeyPress
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim StrValidate As Boolean = False
        If Asc(eventArgs.KeyChar) = 13 Then
            StrValidate = TxtGroup.Text.Trim = ""
            StrValidate = StrValidate Or Not SK_Strvalidate(TxtGroup, Textgpno, "gno", "groupname", "[group]", G_Con, "")
            If StrValidate = True Then
                SqlStr = "Select groupname As B From [group] Order By groupname"
                Sk_Selectionwindow(TxtGroup, SqlStr, "GROUP NAME LIST", G_Con, TxtProduct, 0)
                SK_Strvalidate(TxtGroup, Textgpno, "gno", "groupname", "[group]", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub TxtGroup_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtGroup.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty


        SqlStr = "Select groupname As B From [group] Order By groupname"
        Sk_Selectionwindow(TxtGroup, SqlStr, "GROUP NAME LIST", G_Con, TxtProduct, 0)
        Call SK_Strvalidate(TxtGroup, Textgpno, "gno", "groupname", "[group]", G_Con, "")
    End Sub

    Private Sub TxtGroup_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtGroup.Validating
        On Error Resume Next
        Dim StrValidate As Boolean = False
        StrValidate = SK_Strvalidate(TxtGroup, Textgpno, "gno", "groupname", "[group]", G_Con, "")
        If StrValidate = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the product sets Textproductno to "0". Every change then calls rK_Tax_Read with Val
    ''' of the number box, so an empty box passes 0.
    ''' </summary>
    Private Sub TxtProduct_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProduct.TextChanged
        On Error Resume Next
        If TxtProduct.Text.Trim = "" Then Textproductno.Text = 0
        If TxtProduct.Text.Trim = "" Then
            Command13.TabStop = True
        Else
            Command13.TabStop = False
        End If
        Call rK_Tax_Read(Me, Val(Textproductno.Text))
    End Sub
    ''' <summary>
    ''' Shows the product selection grid and writes the pick into one pair of boxes. tp 1 fills
    ''' TxtProduct and Textproductno; tp 2 fills TxtPartyWiseProduct and Txtpartyproductno.
    ''' </summary>
    Private Sub asLoadProductListForpartyrtyMaster(ByVal tp As Integer)
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        ' The LEFT JOINs keep products that have no company, composition or stock row. GROUP BY
        ' collapses the extra rows that several composition or stock matches produce, and First
        ' keeps one composition name per product. Str gives non-negative numbers a leading space,
        ' so packs 10 and 15 show as " 10 X  15".
        SqlStr = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,First([Comp].Compname) AS Cm FROM (((product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN [ProdCompdetail] ON product.Pno1 = [ProdCompdetail].Pno) LEFT JOIN stock ON product.Pno1 = stock.pno1) LEFT JOIN [Comp] ON ProdCompdetail.[Compno] = [Comp].[Compno] GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname Order By product.pname"
        Dim dt As DataTable = New DataTable
        dt = pmsFillDataTable(SqlStr, ADOStrcnn)
        ' Seven headers, alignments and widths, in the same order as the seven query columns.
        KbSetColWidthAndColAlign("product", "NO,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,COMPOSITION", "1,1,1,1,1,1,1", "1000,3000,1500,1000,3000,2000,4000")
        Dim SearchStr As String = String.Empty
        ' The grid dialog is created per call and closed and disposed once KbBindDataGrid returns,
        ' so nothing carries over between lookups.
        Dim f As New KbFrmCommonDataGrid
        ' tp 1 passes TxtTaxPlan and tp 2 passes TxtRate as a further control argument. Any other
        ' tp leaves SearchStr empty and changes nothing.
        If tp = 1 Then
            SearchStr = KbBindDataGrid(TxtProduct, f, dt, 1, 0, "PRODUCT SELECTION WINDOW", G_con1, TxtTaxPlan, ColWidth, ColAlign, "", "MS Sans Serif;10;0;0;0;1", "0,1", SqlStr, "", "PARTY", False)
        ElseIf tp = 2 Then
            SearchStr = KbBindDataGrid(TxtPartyWiseProduct, f, dt, 1, 0, "PRODUCT SELECTION WINDOW", G_con1, TxtRate, ColWidth, ColAlign, "", "MS Sans Serif;10;0;0;0;1", "0,1", SqlStr, "", "PARTY", False)
        End If
        f.Close()
        f.Dispose()

        ' An empty result means nothing was chosen. Otherwise the result is split on "|PMS|":
        ' element 0 goes to the number box and element 1 to the name box, so "7|PMS|Item" gives
        ' number "7" and name "Item".
        If SearchStr <> "" Then
            Dim SecSplit() As String = Split(SearchStr, "|PMS|")
            If SecSplit.Length > 0 Then
                If tp = 1 Then
                    ' Assigning the name fires TxtProduct_TextChanged, which reads Textproductno
                    ' as it stands before the next line updates it. The tp 2 branch has the same
                    ' order.
                    TxtProduct.Text = SecSplit(1)
                    Textproductno.Text = SecSplit(0)
                ElseIf tp = 2 Then
                    TxtPartyWiseProduct.Text = SecSplit(1)
                    Txtpartyproductno.Text = SecSplit(0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keyb handles the key first. Enter then opens the product grid in mode 1.
    ''' </summary>
    Private Sub TxtProduct_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProduct.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Call asLoadProductListForpartyrtyMaster(1)
        End If
    End Sub

    Private Sub TxtProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProduct.DoubleClick
        On Error Resume Next
        Call asLoadProductListForpartyrtyMaster(1)
    End Sub

    ''' <summary>
    ''' Enter opens the product grid in mode 2. Escape and PageDown (Keys.Next) both move focus to
    ''' TxtGroup.
    ''' </summary>
    Private Sub TxtPartyWiseProduct_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPartyWiseProduct.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Call asLoadProductListForpartyrtyMaster(2)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtGroup.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            TxtGroup.Focus()
        End If
        ' And binds tighter than Or, so this matches F9 without Shift, or Ctrl+A. It focuses the
        ' rate grid and selects its first cell. With no rows, the selection line raises an error
        ' that is skipped, and only the focus moves.
        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Or eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            DgPartyWiseProductRate.Focus()
            DgPartyWiseProductRate.Rows(0).Cells(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Command14 is a tab stop only while the tax plan box is empty.
    ''' </summary>
    Private Sub TxtTaxPlan_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtTaxPlan.TextChanged
        On Error Resume Next
        If TxtTaxPlan.Text.Trim = "" Then
            Command14.TabStop = True
        Else
            Command14.TabStop = False
        End If

    End Sub
End Class
