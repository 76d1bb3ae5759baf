' Turns a scanned barcode into a filled-in transfer-out line and handles the edit boxes around it.
' The main function splits Combo8's text into a product code and an optional batch, maps the code
' to a pno1 through the product table, and halts on a group remark or billing stop. It then looks
' for earlier transfer-out lines for the party, or falls back to the stock table ordered by the
' diststock setting, and fills the batch, MRP, rate and tax boxes from the match. The party code
' in both that lookup and asToutPartyCode is the number after the last space of the party text.
' Every procedure runs under On Error Resume Next, so a failing statement is skipped instead of
' ending the call.
Imports PmsPartyModificationNet4v2.ModFunctions
Imports PmsEssReportNet4v2.ModFunctions
Imports PmsEssacNet4v2.ModFunctions
Imports ELDETRO.NetConstGen
Imports PmsUserRightsNet4v2.ModFunctions
Imports PmsConversionNet4v2.ModFunctions
Imports PmsEssReport2Net4v2.ModFunctions
Imports PmsEssReportMNet4v2.ModFunctions
Imports PmsSmEssNet4v2.ModFunctions
Imports PmsMGTReportNet4v2
Imports PmsEssReportRNet4v2
Imports PmsGuidSourceNet4v2.ModFunctions
Imports PmsRmAppNet4V2.ModFunctions
Imports ELDETRO.Module1
Imports ELDETRO.ModCommonForAll
Imports ELDETRO.ModuleDbAccess
Imports ELDETRO.ModuleAutoModified
Imports ELDETRO.ModFunctions
Imports ELDETRO.Module7
Imports ELDETRO.Module8
Imports ELDETRO.Module10
Imports ELDETRO.ModadoAccess
Imports ELDETRO.ModuleAutoClose
Imports PmsGstValidationDll.PmsGstValidationDll
Imports ELDETRO.DateFormatDll.Module1
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when no party is chosen, the product is not found, or the product's group has
    ''' billing stopped. Returns True otherwise, including when nothing matched and no box was
    ''' filled. Exactly one match fills the entry boxes; more than one opens the product finder.
    ''' </summary>
    Function asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5() As Boolean
        On Error Resume Next
        Dim i As Integer
        Dim GetPctr As Integer
        Dim GetPAno1 As String = String.Empty
        Dim GetPctr1 As Object
        Dim i1, I2 As Integer
        Dim ASPctr As Object
        Dim asRetQty As Double
        Dim LastCur As String = String.Empty
        Dim FindC As String = String.Empty
        Dim MsgB As String = String.Empty
        Dim FindBRemarks As String = String.Empty
        Dim GetCMPno1 As Object
        Dim ansstopbilling, ansnoofpktstrips As Integer
        Dim asselectsql As String = String.Empty
        Dim ASRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ASRs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ASRs3 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Prd1 As String = String.Empty
        Dim PrdX As Integer
        Dim CpName As String = String.Empty
        Dim CpNameToutCode As Integer
        Dim StrAno As Integer
        Dim ar As Object
        Dim FindStock As Boolean = False

        CpName = TextParty.Text
        If CpName = "" Then
            asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5 = False
            Exit Function
        Else
            ' The party code is the text after the last space. If that text is not numeric, the
            ' Integer conversion fails and is skipped, leaving CpNameToutCode at 0, and the later
            ' pcode filter then matches only party 0.
            PrdX = CpName.LastIndexOf(" ") + 1
            CpNameToutCode = CpName.Substring(PrdX)
        End If

        Dim Prd As String = String.Empty
        Dim Ans12 As Modulebarcode.asGetBarCodeAnswer

        lval = 0
        Dim DiffBatch As String = String.Empty
        Dim SameBatch As String = String.Empty
        Prd1 = Combo8.Text
        ' When the loop exits, PrdX holds the position of the last space, or 0 if Combo8 has no
        ' space. For "A12 B7", PrdX is 4.
        For PrdX = Len(Prd1) To 1 Step -1
            If Mid(Prd1, PrdX, 1) = " " Then Exit For
        Next
        ' With barcodeactive 7 or -7, the part before the last space is the product code and the
        ' part after is the batch. With "A12 B7", SameBatch is "A12" and DiffBatch is "B7". With
        ' no space, the before part comes out empty, so the swap below treats the whole text as
        ' the product code with no batch.
        If GetParameterDataTable("barcodeactive", False, 0) = 7 Or GetParameterDataTable("barcodeactive", False, 0) = -7 Then
            DiffBatch = Mid(Prd1, PrdX + 1, Len(Prd1))
            SameBatch = Mid(Prd1, 1, PrdX - 1)
            If DiffBatch <> "" And SameBatch = "" Then
                SameBatch = DiffBatch
                DiffBatch = ""
            End If
        Else
            ' In every other barcode mode the order is reversed: the batch comes first and the
            ' product code follows the last space.
            SameBatch = Mid(Prd1, PrdX + 1, Len(Prd1))
            DiffBatch = Mid(Prd1, 1, PrdX - 1)
        End If
        Dim ReturnTxt As Object
        Dim FirstPart As String = String.Empty
        Dim SecondPart As String = String.Empty
        Dim ThirdPart As String = String.Empty
        Dim Ans3 As Boolean
        Dim StrWork As String = String.Empty
        Dim Command3 As String = String.Empty
        Dim Command1 As String = String.Empty
        Dim ASRs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Opt As SelectionMethod
        ' With nothing in Combo8, no lookup is done and the function falls through to return True.
        If Combo8.Text = "" Then
            PrdX = 1
            PrdX = GetParameterDataTable("prodselection", False, 0)
        Else
            ' SameBatch goes into the Integer StrAno, so the product lookup searches pno for that
            ' number as text. If no product row matches, the same number is tried directly as
            ' pno1.
            StrAno = SameBatch
            GetPAno1 = "select pno1, pname from product where pno ='" _
                & StrAno.ToString.Trim.ToUpper & "'"
            ASRs = db.OpenRecordset(GetPAno1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If ASRs.RecordCount = 0 Then
                GetPctr = Val(StrAno)
            Else
                If Not IsDBNull(ASRs.Fields("pno1").Value) Then
                    GetPctr = ASRs.Fields("pno1").Value
                Else
                    GetPctr = 0
                End If
            End If
            Ans3 = True
            ' Confirms that the resolved pno1 exists. If it does not, the user sees which barcode
            ' order is active, and focus returns to Combo8 with its text selected.
            Command3 = "select pno1, pname from product where pno1=" & GetPctr
            ASRs2 = db.OpenRecordset(Command3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If ASRs2.RecordCount = 0 Then Ans3 = False
            If Not Ans3 Then
                If GetParameterDataTable("barcodeactive", False, 0) = 7 Or GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    FirstPart = "Current BarCode Format: PRODUCTCODE<>BATCHNO"
                Else
                    FirstPart = "Current BarCode Format: BATCHNO<>PRODUCTCODE"
                End If
                MsgBox("Invalid Entry!" & vbCr & vbCr & "Possible Causes: " & vbCr & "1. Bar Code scanner is not scanning properly." & vbCr & "2. Barcode Format which you are scaned is invalid or not found in product list." & vbCr & vbCr & FirstPart & vbCr & vbCr & "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                Combo8.Focus()
                TextSelect(Combo8)
                asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5 = False
                Exit Function
            End If
            ' Reads the special remark and billing-stop flag of the product's group. A non-empty
            ' remark is only shown; a stopbilling value above 0 ends the function with its default
            ' result of False.
            Command1 = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(GetPctr).ToString.Trim
            ASRs1 = db.OpenRecordset(Command1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            FindBRemarks = ""
            ansstopbilling = 0
            ansnoofpktstrips = 0
            i = 0
            i = ASRs1.RecordCount
            If i > 0 Then
                If Not IsDBNull(ASRs1.Fields("specialRemarks").Value) Then
                    If ASRs1.Fields("specialRemarks").Value <> "" Then
                        FindBRemarks = ASRs1.Fields("specialRemarks").Value.ToString.Trim
                    Else
                        FindBRemarks = ""
                    End If
                Else
                    FindBRemarks = ""
                End If
                If Not IsDBNull(ASRs1.Fields("stopbilling").Value) Then
                    ansstopbilling = ASRs1.Fields("stopbilling").Value
                Else
                    ansstopbilling = 0
                End If
            End If
            If FindBRemarks <> "" Then
                MsgBox(FindBRemarks)
            End If
            If ansstopbilling > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped.")
                Exit Function
            End If
            ' The batch filter is added only when the scan carried a batch. Single quotes in it
            ' are doubled so the batch stays inside the SQL string literal.
            If DiffBatch = "" Then
                FindC = " pno1 = " & (GetPctr).ToString.Trim
            Else
                FindC = " pno1 = " & (GetPctr).ToString.Trim & " and batchno='" & Replace(DiffBatch, "'", "''") & "' "
            End If
            ' Looks for earlier transfer-out lines of this product, and batch if given, billed to
            ' this party, taking the last MRP and rate per group. This lets a repeat scan reuse
            ' the previously billed terms.
            asselectsql = "select b.batchno, last(b.mrp) as mrprate,last(b.rate) as salerate,a.invno,a.invdate  ,b.batchtoprint, b.expdate,b.taxper,b.netrate,b.netamount,b.godownname,b.SalesPersonNo,b.scheme,b.discountper  from transferoutdetail b inner join transferout a on b.invno = a.invno  where b.invno in (select transferout.invno from transferout where pcode=" & CpNameToutCode & ") and " & FindC & " group by b.batchno,a.invno,a.invdate  ,b.batchtoprint,b.expdate,b.taxper,b.netrate, b.netamount,b.godownname,b.SalesPersonNo,b.scheme,b.discountper "
            FindStock = False
            ASRs3 = db.OpenRecordset(asselectsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Rows are counted by walking the recordset to EOF; the RecordCount value read first
            ' is discarded. The recordset is then rewound for reading.
            I1 = ASRs3.RecordCount
            I1 = 0
            While Not ASRs3.EOF
                I1 = I1 + 1
                ASRs3.MoveNext()
            End While
            ' Any number of earlier transfer-out rows is treated as a single match, so the first
            ' row supplies the values and the finder is not opened.
            If I1 > 0 Then
                FindStock = True
                I1 = 1
            Else
                FindStock = False
            End If
            ASRs3.MoveFirst()
            ' With no earlier transfer-out rows, the stock table is queried. diststock 1 to 8
            ' chooses whether zero-quantity rows are skipped and whether rows are ordered by entry
            ' date or expiry date. Any other value reopens the empty transfer-out query, so I1
            ' stays 0.
            If I1 = 0 Then
                If GetParameterDataTable("diststock", False, 0) = 1 Then
                    asselectsql = "select stock.* from stock where " & FindC
                ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
                    asselectsql = "select stock.* from stock where " & FindC & " and quantity > 0"
                ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
                    asselectsql = "select stock.* from stock where " & FindC & " order by entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
                    asselectsql = "select stock.* from stock where " & FindC & " and quantity > 0 order by entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
                    asselectsql = "select stock.* from stock where " & FindC & " order by entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
                    asselectsql = "select stock.* from stock where " & FindC & " and quantity > 0 order by entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
                    asselectsql = "select stock.* from stock where " & FindC & " order by expdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
                    asselectsql = "select stock.* from stock where " & FindC & " and quantity > 0 order by expdate asc"
                End If
                ASRs3 = db.OpenRecordset(asselectsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                I1 = ASRs3.RecordCount
                I1 = 0
                While Not ASRs3.EOF
                    I1 = I1 + 1
                    ASRs3.MoveNext()
                End While
                ASRs3.MoveFirst()
            End If
            ' Several stock rows mean the batch is ambiguous, so the product finder is shown and
            ' the user picks one from Text71 onward.
            If I1 > 1 Then
                If Not ASRs3 Is Nothing Then ASRs3.Close()
                ReturnTxt = ProductShowPno1PNameFindTxt(Combo8, False)
                Text71.Focus()
            ElseIf I1 = 1 Then
                ASRs3.MoveFirst()
                If Not IsDBNull(ASRs3.Fields("batchno").Value) Then
                    Text71.Text = ASRs3.Fields("batchno").Value
                Else
                    Text71.Text = ""
                End If
                ' Column names differ by source: stock rows carry mrp, while the grouped
                ' transfer-out query exposes mrprate and salerate.
                If Not FindStock Then
                    Text62.Text = Format(ASRs3.Fields("mrp").Value, "########0.00")
                Else
                    Text62.Text = Format(ASRs3.Fields("mrprate").Value, "########0.00")

                End If
                LastCur = ""
                Combo8.Text = SameBatch
                ReturnTxt = ProductShowPno1PNameFindTxt(Combo8, False)
                ' Appends five spaces and Str's sign-padded pno1 to Combo8. This keeps the product
                ' number as the text after the last space, which is how it is read back.
                Combo8.Text = Combo8.Text & "     " & Str(GetPctr)
                If FindStock = False Then
                    ' For stock rows the sale-rate column is picked by name, from Combo25 when
                    ' filled or otherwise from the party's billing setting. Quantity starts at 1,
                    ' and discount and tax are then derived from masters.
                    If Trim(Combo25.Text) = "" Then
                        LastCur = PartyBillingOn(TextParty)
                    Else
                        LastCur = Combo25.Text
                    End If
                    Text76.Text = DecimalUpto24Num(Val(ASRs3.Fields(LastCur).Value))
                    Text74.Text = 1
                    MsgB = DiscountMasterDistribution(Me, "")

                    ASPctr = FindRetailTaxTax(Me, Text5, Text5, Val(Combo8.AccessibleDescription), "", 0)
                    Combo7.Text = ASPctr
                Else

                    ' For transfer-out rows the rate, scheme, discount, expiry (shown as MM/yyyy),
                    ' tax, printed batch and godown are copied from the earlier line.
                    Text76.Text = DecimalUpto24Num(Val(ASRs3.Fields("salerate").Value.ToString))
                    Text74.Text = 1
                    If Not IsDBNull(ASRs3.Fields("scheme").Value) Then
                        Text77.Text = ASRs3.Fields("scheme").Value
                    Else
                        Text77.Text = ""
                    End If
                    If Not IsDBNull(ASRs3.Fields("discountper").Value) Then
                        Text72.Text = ASRs3.Fields("discountper").Value
                    Else
                        Text72.Text = 0
                    End If
                    If Not IsDBNull(ASRs3.Fields("salerate").Value) Then
                        Text75.Text = ASRs3.Fields("salerate").Value
                    Else
                        Text75.Text = 0
                    End If
                    If Not IsDBNull(ASRs3.Fields("expdate").Value) Then
                        MaskEdBox1.Text = Format(CDate(ASRs3.Fields("expdate").Value.ToString), "MM/yyyy")
                    Else
                        MaskEdBox1.Text = ""
                    End If
                    If Not IsDBNull(ASRs3.Fields("taxper").Value) Then
                        Combo7.Text = ASRs3.Fields("taxper").Value
                    Else
                        Combo7.Text = ""
                    End If
                    If Not IsDBNull(ASRs3.Fields("batchtoprint").Value) Then
                        Text61.Text = ASRs3.Fields("batchtoprint").Value
                    Else
                        Text61.Text = ""
                    End If
                    If Not IsDBNull(GetParameterDataTable("godown", False, 0)) Then
                        Combo15.Text = ASRs3.Fields("godownname").Value
                    Else
                        Combo15.Text = ""
                    End If
                End If
                If GetParameterDataTable("usepartydetail", False, 0) > 0 Then
                    GetPctr = ar(Cutting(TextParty), Combo8.AccessibleDescription)
                    If Len(GetPctr) > 0 Then Combo7.Text = GetPctr
                End If

                ' Recomputes the rate in Text76 from the tax in Combo7, the product, batch, party
                ' and MRP, after every value above has been set.
                SaleRateInclusiveRateSale(Combo7.Text, Text76, Val(Combo8.AccessibleDescription), Text71, TextParty, Val(Text62.Text), Nothing, "", 0)

                If Not ASRs3 Is Nothing Then ASRs3.Close()
                ' BarCodeActive -5, 6 or -7 stops at the quantity box for manual entry. Other
                ' modes call Command9's click handler straight away, so the scan completes without
                ' further typing.
                If GetParameterDataTable("BarCodeActive", False, 0) = -5 Or GetParameterDataTable("BarCodeActive", False, 0) = 6 Or GetParameterDataTable("BarCodeActive", False, 0) = -7 Then
                    Text74.Focus()
                Else
                    Command9_Click(Command9, New System.EventArgs())
                End If
            End If
        End If
        asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5 = True

        ' Clears every local reference before returning; the function result is already set and is
        ' not affected.
        Ans3 = True
        FirstPart = Nothing
        SecondPart = Nothing
        ThirdPart = Nothing
        StrWork = Nothing
        Command3 = Nothing
        Command1 = Nothing
        I = 0
        ASRs2 = Nothing
        GetPctr = 0
        GetPAno1 = Nothing
        GetPctr1 = Nothing
        ASRs = Nothing
        ASRs1 = Nothing
        DiffBatch = Nothing
        SameBatch = Nothing
        ReturnTxt = Nothing
        I1 = 0
        I2 = 0
        ASPctr = Nothing
        asRetQty = Nothing
        LastCur = Nothing
        FindC = Nothing
        MsgB = Nothing
        FindBRemarks = Nothing
        GetCMPno1 = Nothing
        ansstopbilling = Nothing
        ansnoofpktstrips = Nothing
        asselectsql = Nothing
        ASRs3 = Nothing
        Opt = Nothing
        Prd1 = Nothing
        PrdX = Nothing
        CpName = Nothing
        CpNameToutCode = Nothing
        Prd = Nothing
        Ans12 = Nothing
        FindStock = Nothing
        StrAno = 0
        ar = Nothing

    End Function

    ''' <summary>
    ''' Selects the existing text on entry and marks the box in lime; the Leave handler restores
    ''' white.
    ''' </summary>
    Private Sub txtBatchToPrint2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchToPrint2.Enter
        On Error Resume Next
        TextSelect(txtBatchToPrint2)
        txtBatchToPrint2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtBatchToPrint2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBatchToPrint2.KeyDown
        On Error Resume Next
        ' PageDown runs Command1's click handler before the key is passed to Keyb.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        Keyb(eventArgs)
    End Sub

    Private Sub txtBatchToPrint2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBatchToPrint2.KeyPress
        On Error Resume Next
        ' Enter is handed to KeyF. Lowercase letters are shifted by 32 to uppercase, so 'b' (98)
        ' becomes 'B' (66). An apostrophe (39) is replaced by a null character so it never reaches
        ' the text.
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
    End Sub

    Private Sub txtBatchToPrint2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchToPrint2.Leave
        On Error Resume Next
        txtBatchToPrint2.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Acts only when Shift is -1 and the key is W, and only when the SALEAUTOUPDATERATE parameter
    ''' has a value of 1 or more. That value is passed to RateChangeStock as its mode. A value of
    ''' exactly 4 also creates a batch from the entry boxes, with Text23 plus Text19 as the
    ''' quantity.
    ''' </summary>
    Private Sub asCreateBatchTOUT(ByRef Shift As Short, ByRef KeyCode As Object,
                                  Optional ByRef asUpdateRate As Boolean = True)
        On Error Resume Next
        If Shift = -1 And KeyCode = System.Windows.Forms.Keys.W Then
            Dim grw1 As DataRow()
            grw1 = GetParameter2DataTable("fieldname1='SALEAUTOUPDATERATE'", False, 0, False)
            If grw1.Length > 0 Then
                If grw1(0).Item("fieldvalue1") >= 1 Then
                    ' asUpdateRate lets a caller skip the rate change while still allowing the
                    ' batch to be created when the value is 4.
                    If asUpdateRate = True Then
                        RateChangeStock(TextPrd.AccessibleDescription, Text13.Text, Val(Text43.Text), Val(Text8.Text), 0, 0, 0, 0, grw1(0).Item("fieldvalue1"))
                    End If
                    If grw1(0).Item("fieldvalue1") = 4 Then
                        asCreateBatch(Val(Text70.Text), Text13.Text, Val(Text43.Text), Val(Text8.Text), Val(Text23.Text) + Val(Text19.Text), Combo10.Text, Combo15.Text, Text6.Text, "")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the number after the last space of vl, or 0 for empty text. "RAM TRADERS 45" gives
    ''' LastIndexOf 11, a substring from 12, and 45. Text with no space is read whole. A non-numeric
    ''' tail fails the Integer conversion and leaves 0.
    ''' </summary>
    Private Function asToutPartyCode(ByRef vl As String) As Integer
        On Error Resume Next
        Dim CpName As String = String.Empty
        Dim CpNameToutCode As Integer
        Dim PrdX As Integer

        CpName = vl
        If CpName = "" Then
            asToutPartyCode = 0
        Else
            PrdX = CpName.LastIndexOf(" ") + 1
            CpNameToutCode = CpName.Substring(PrdX)
            asToutPartyCode = Val(CpNameToutCode)

            CpNameToutCode = 0
            PrdX = 0
            CpName = Nothing
        End If
    End Function

    ''' <summary>
    ''' Only txtCommon(0) drives a recalculation. txtCommon(1) gets txtCommon(0) times (Text23 +
    ''' Text19), rounded to two decimals; for example 12.5 × (10 + 2) gives 150.00.
    ''' </summary>
    Private Sub txtCommon_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.TextChanged
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        Dim Val1, Val2 As Double
        If Index = 0 Then
            Val1 = 0
            Val2 = 0
            Val1 = Val(Text23.Text) + Val(Text19.Text)
            Val2 = Val(txtCommon(0).Text) * Val1
            txtCommon(1).Text = Format(Val2, "#######0.00")
        End If
        Val2 = Nothing
        Index = Nothing
        Val1 = Nothing
    End Sub

    ''' <summary>
    ''' Whichever txtCommon box receives focus, txtCommon(0) is selected and coloured lime; index 0
    ''' repeats the same two steps.
    ''' </summary>
    Private Sub txtCommon_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtCommon.Enter
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        TextSelect(txtCommon)
        txtCommon(0).BackColor = System.Drawing.Color.Lime
        If Index = 0 Then
            TextSelect(txtCommon)
            txtCommon(0).BackColor = System.Drawing.Color.Lime
        End If
        Index = Nothing
    End Sub

    Private Sub txtCommon_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCommon.KeyDown
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        ' PageDown in txtCommon(0) runs Command1's click handler; the other boxes ignore it.
        If Index = 0 Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
                Command1_Click(Command1, New System.EventArgs())
            End If
        End If
        Index = Nothing
    End Sub
End Class
