' Event handlers for the product stock-opening form that fill its rate boxes and pick-list fields
' from the database through the shared ADO connection G_Con. When the batch box loses focus, the
' handler looks up the batch in prodstockopening for the product number in Text11. If no row
' matches, rates come from the product's stock rows, falling back rate by rate to the product row,
' and the results go into the rate text boxes. Double-clicking Text21 opens a pick list chosen by
' the current grid column and by whether product modification mode is on, and Text30 carries the
' matching code. Both handlers absorb runtime errors and carry on with the next statement.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports PmsGuidSourceNet4v2

Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the code that goes with the text picked in Text21. It is set to 1 to 5 for the
    ''' product category column and is passed to SK_Strvalidate for the unit, group and party
    ''' columns.
    ''' </summary>
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the instrate value found by the batch lookup, formatted by DecimalUpto24Num.
    ''' </summary>
    Public WithEvents TxtInstRate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the traderate value found by the batch lookup, formatted by DecimalUpto24Num.
    ''' </summary>
    Public WithEvents TxtTradeRate As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Fills MRP, purchase, trade, sale, instrate and net rate boxes for the product in Text11 and
    ''' the batch in Text2. An opening-stock row for that batch wins; otherwise stock and product
    ''' rows are used.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        ' Any runtime error jumps to mildError, which resumes at the statement after the failing
        ' one. A failed read or close therefore does not stop the handler, and values already set
        ' stay as they are.
        On Error GoTo mildError

        Dim asSetString As String = String.Empty
        Dim asSetString2 As String = String.Empty
        Dim asSelect As String = String.Empty
        Dim asBatchNo As String = String.Empty
        Dim rs_StkOp As Recordset
        Dim RsStkOp As Recordset
        Dim Rs_Product As Recordset
        Dim cmdStkOp As ADODB.Command
        Dim lnLenBatch As Integer
        Dim lnMrp As Double
        Dim lnpRate As Double
        Dim lnTRate As Double
        Dim lnInstRate As Double
        Dim lnPack As Double
        Dim lnPno1 As Double
        Dim LnSaleRate As Double
        Dim lnMcgNetRate As Double
        Dim asExpDate As String = String.Empty

        ' PMSR projects skip the lookup entirely, leaving the rate boxes untouched.
        If asProjectType() = "PMSR" Then
            Exit Sub
        End If

        rs_StkOp = New ADODB.Recordset
        RsStkOp = New ADODB.Recordset
        Rs_Product = New ADODB.Recordset


        LnSaleRate = 0
        lnMcgNetRate = 0
        lnMrp = 0
        lnpRate = 0
        lnTRate = 0
        lnInstRate = 0
        ' Val turns the product number text into a number, so the SQL below only ever gets a
        ' numeric literal; non-numeric text gives 0.
        lnPno1 = Val(Text11.Text)

        lnLenBatch = Text2.Text.Length
        ' An empty batch box ends the handler before any query. A box of only spaces passes this
        ' check because the length is taken before trimming.
        If lnLenBatch = 0 Then Exit Sub

        asBatchNo = Text2.Text.Trim
        asExpDate = ""

        If RsStkOp.State = 1 Then
            If Not RsStkOp Is Nothing Then RsStkOp.Close()
        End If
        ' The product number is concatenated into the SQL, while the batch number goes through a
        ' parameter bound to the ? placeholder.
        asSetString2 = "select prodstockopening.* from prodstockopening where pno1 = " & lnPno1.ToString.Trim & " and  batchno = ?"
        cmdStkOp = New ADODB.Command
        cmdStkOp.ActiveConnection = G_Con
        cmdStkOp.CommandText = asSetString2
        ' The parameter size is the batch length but never below 1. For a box of three spaces,
        ' asBatchNo trims to empty and the size becomes 1.
        cmdStkOp.Parameters.Append(cmdStkOp.CreateParameter("batchno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, asBatchNo.Length), asBatchNo))
        RsStkOp.Open(cmdStkOp, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' With a static cursor RecordCount is the real row count, so a value above zero means at
        ' least one opening row exists for this product and batch.
        If RsStkOp.RecordCount > 0 Then
            ' The loop exits after the first row, so only one matching row is read even when
            ' several exist.
            Do While RsStkOp.EOF = False
                lnMrp = Val(RsStkOp.Fields("mrp").Value)
                lnpRate = Val(RsStkOp.Fields("purchaserate").Value)
                lnTRate = Val(RsStkOp.Fields("traderate").Value)
                LnSaleRate = Val(RsStkOp.Fields("salerate").Value)
                lnInstRate = Val(RsStkOp.Fields("instrate").Value)
                lnMcgNetRate = Val(RsStkOp.Fields("netrate").Value)
                ' The expiry date is formatted as day/month/year when UseDateInDMY is set,
                ' otherwise as month/year. A non-date value leaves asExpDate empty.
                If IsDate(RsStkOp.Fields("expdate").Value) Then
                    asExpDate = VB.Format(RsStkOp.Fields("expdate").Value, If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                End If
                Exit Do
            Loop

        Else

            ' No opening row for this batch: fall back to the product's stock rows and its product
            ' row.
            If rs_StkOp.State = 1 Then
                If Not rs_StkOp Is Nothing Then rs_StkOp.Close()
            End If
            If Rs_Product.State = 1 Then
                If Not Rs_Product Is Nothing Then Rs_Product.Close()
            End If
            ' Ordering by pno2 descending puts the stock row with the highest pno2 first, and that
            ' is the one read below.
            asSetString = "select stock.*  from stock where pno1 = " & lnPno1.ToString.Trim & " order by pno2 desc"
            asSelect = "select product.*  from product where pno1 = " & lnPno1.ToString.Trim & " "
            rs_StkOp.Open(asSetString, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Rs_Product.Open(asSelect, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If rs_StkOp.RecordCount > 0 Then
                rs_StkOp.MoveFirst()
            End If
            If Rs_Product.RecordCount > 0 Then
                Rs_Product.MoveFirst()
            End If
            ' The loop runs if either recordset has a row and leaves after one pass, so at most
            ' the first stock row and the first product row are used.
            Do While rs_StkOp.EOF = False Or Rs_Product.EOF = False

                ' Each rate takes the stock value unless it reads as zero, and then takes the
                ' product value. A stock mrp of 0 with a product mrp of 45 gives lnMrp 45, while a
                ' stock mrp of 50 gives 50 whatever the product row holds.
                If VB.Val(rs_StkOp.Fields("mrp").Value.ToString) = 0 Then
                    lnMrp = Rs_Product.Fields("mrp").Value
                Else
                    lnMrp = rs_StkOp.Fields("mrp").Value
                End If


                If VB.Val(rs_StkOp.Fields("purchaserate").Value.ToString) = 0 Then
                    lnpRate = Rs_Product.Fields("purchaserate").Value
                Else
                    lnpRate = rs_StkOp.Fields("purchaserate").Value
                End If

                If VB.Val(rs_StkOp.Fields("traderate").Value.ToString) = 0 Then
                    lnTRate = Rs_Product.Fields("traderate").Value
                Else
                    lnTRate = rs_StkOp.Fields("traderate").Value
                End If
                If VB.Val(rs_StkOp.Fields("salerate").Value.ToString) = 0 Then
                    LnSaleRate = Rs_Product.Fields("salerate").Value
                Else
                    LnSaleRate = rs_StkOp.Fields("salerate").Value
                End If
                If VB.Val(rs_StkOp.Fields("instrate").Value.ToString) = 0 Then
                    lnInstRate = Rs_Product.Fields("instrate").Value
                Else
                    lnInstRate = rs_StkOp.Fields("instrate").Value
                End If
                ' Net rate has no product fallback and comes only from the stock row.
                lnMcgNetRate = rs_StkOp.Fields("netrate").Value

                Exit Do
            Loop


        End If


        ' MRP is shown with two decimals, so 45 becomes 45.00. The other rates go through
        ' DecimalUpto24Num.
        Text5.Text = VB.Format(lnMrp, "########0.00")

        Text7.Text = DecimalUpto24Num(lnpRate)
        TxtTradeRate.Text = DecimalUpto24Num(lnTRate)
        Text6.Text = DecimalUpto24Num(LnSaleRate)
        TxtInstRate.Text = DecimalUpto24Num(lnInstRate)
        Text16.Text = DecimalUpto24Num(lnMcgNetRate)
        ' When an opening row supplied an expiry date, that date replaces the MRP text in Text5.
        ' The stock fallback never sets asExpDate, so in that path Text5 keeps the MRP.
        If asExpDate <> "" Then
            Text5.Text = asExpDate
        End If

        asSetString = Nothing
        asSetString2 = Nothing
        asSelect = Nothing

        asExpDate = Nothing

        asBatchNo = Nothing
        lnLenBatch = Nothing


        ' All three recordsets are closed even if one was never opened. An error from Close is
        ' absorbed by the handler, so the rest of the cleanup still runs.
        If Not rs_StkOp Is Nothing Then
            rs_StkOp.Close()
        End If
        rs_StkOp = Nothing
        If Not RsStkOp Is Nothing Then
            RsStkOp.Close()
        End If
        RsStkOp = Nothing
        If Not Rs_Product Is Nothing Then
            Rs_Product.Close()
        End If
        Rs_Product = Nothing
        lnMrp = Nothing
        lnpRate = Nothing
        lnTRate = Nothing
        lnInstRate = Nothing
        lnPack = Nothing
        lnPno1 = Nothing

        LnSaleRate = Nothing
        lnMcgNetRate = Nothing
        Exit Sub
mildError:
        Resume Next

    End Sub


    ''' <summary>
    ''' Opens a pick list for Text21 based on the current grid column. The same column number gives
    ''' a different list depending on whether product modification mode is checked.
    ''' </summary>
    Private Sub Text21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.DoubleClick

        On Error GoTo mildError

        Dim sSql As String = String.Empty

        If RdbProductModification.Checked = True Then
            ' Each query aliases its display column as B. For the unit, group and party lists,
            ' SK_Strvalidate is then called with that table's key and name columns and Text30. In
            ' this mode, columns not listed here do nothing.
            If MSHFlexGrid1.Col = 12 Then
                sSql = "Select Unitname As B From Unit Order By Unitname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "UNIT LIST", G_Con, Text21, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Unitno", "Unitname", "Unit", G_Con, "")
            ElseIf MSHFlexGrid1.Col = 9 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 10 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 11 Then
                sSql = "Select Groupname As B From [Group] Order By Groupname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "GROUP LIST", G_Con, Text21, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Gno", "Groupname", "[Group]", G_Con, "")
            ElseIf MSHFlexGrid1.Col = 4 Then
                ' Modification mode lists parties with accounttype 2 that are not suppliers; the
                ' other mode lists suppliers at column 26.
                sSql = "Select pname As B From Party Where accounttype = (2) And Supplier = false Order By pname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "COMPANY LIST", G_Con, Text21, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", G_Con, "")
            ElseIf MSHFlexGrid1.Col = 21 Then
                ' Fixed lists are passed as comma-separated text to Sk_SelectionwindowTx instead
                ' of a query.
                sSql = "G,S"
                Sk_ModSelection.Sk_SelectionwindowTx(Text21, sSql, "G & S LIST", Text21)
            ElseIf MSHFlexGrid1.Col = 22 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 23 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 24 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 25 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 26 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 27 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 28 Then
                sSql = "GST APPLICABLE, NIL RATED, EXEMPTED, NON GST,ZERO RATED"
                Sk_ModSelection.Sk_SelectionwindowTx(Text21, sSql, "LIST OF PRODUCT CATEGORY", Text21)
                ' The picked category maps to a code from 1 to 5 in Text30; for example, NIL RATED
                ' gives 2. Matching ignores case and surrounding spaces, a blank box defaults to
                ' 1, and any other text leaves Text30 unchanged.
                If Text21.Text.Trim.ToUpper = "GST APPLICABLE" Then
                    Text30.Text = "1"
                ElseIf Text21.Text.Trim.ToUpper = "NIL RATED" Then
                    Text30.Text = "2"
                ElseIf Text21.Text.Trim.ToUpper = "EXEMPTED" Then
                    Text30.Text = "3"
                ElseIf Text21.Text.Trim.ToUpper = "NON GST" Then
                    Text30.Text = "4"
                ElseIf Text21.Text.Trim.ToUpper = "ZERO RATED" Then
                    Text30.Text = "5"
                ElseIf Text21.Text.Trim = "" Then
                    Text30.Text = "1"
                End If

                ' After the category choice, Picture2 is shown and focus returns to Text21.
                Picture2.Visible = True
                Text21.Focus()
            ElseIf MSHFlexGrid1.Col = 31 Then
                sSql = "Select Sname As B From ProdLevel4 Order By Sname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "SUBGROUP LIST", G_Con, Text21, 0)
            End If
        Else
            ' Outside modification mode only columns 26 and 31 to 34 have lists. Double-clicking
            ' any other column does nothing.
            If MSHFlexGrid1.Col = 26 Then
                sSql = "Select pname As B From Party Where accounttype = (2) And Supplier = True Order By pname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "COMPANY LIST", G_Con, Text21, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", G_Con, "")
            ElseIf MSHFlexGrid1.Col = 31 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 32 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (1) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 33 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            ElseIf MSHFlexGrid1.Col = 34 Then
                sSql = "Select Distinct Taxname As B From Taxplan Where Applicablefor = (2) Order By Taxname"
                Sk_ModSelection.Sk_Selectionwindow(Text21, sSql, "TAX PLAN LIST", G_Con, Text21, 0)
            End If
        End If

        sSql = Nothing

        Exit Sub
mildError:
        Resume Next
    End Sub


    ''' <summary>
    ''' Selecting all text on entry lets typed input replace the old value instead of being added to
    ''' it.
    ''' </summary>
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
    End Sub

End Class
