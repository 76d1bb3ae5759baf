' Saves a quotation entered on a form into the database. It writes one header row into the
' quotation table, then replaces that quotation's line items in quotationDetail with the rows of
' the form's product grid. DistributionAddQ reads header values from Form33 and pmsFrmQuotForm and
' writes them through ADO recordsets on the shared connection G_Con; it can also store long
' product narrations through the DAO database Db. The header is written first, and the detail rows
' use the same invoice number, taken from Form33.Text5. After the grid is written, the
' additional-info form is saved and SalesReturnAddQ is run for the same quotation.
Option Strict Off
Option Explicit On

Imports ADODB
Imports BaseClass
Imports DateFormatDll
Imports PmsUtl

Partial Module Module777
	
	''' <summary>
	''' The header is written first, then the old detail rows are removed and the grid rows are
	''' inserted again. Calling it twice with the same invoice number therefore rewrites the
	''' quotation instead of duplicating its lines. userLogProduct is always replaced with a new
	''' list, and because it is ByRef the caller receives one entry for each grid row that is saved.
	''' </summary>
	Public Sub DistributionAddQ(ByRef pmsFrmOInfoQuot As System.Windows.Forms.Form, ByRef pmsFrmQuotForm As Object, ByVal Form33 As Object, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
		' Any failing statement is skipped and execution continues with the next one, so no error
		' ever reaches the caller. If an Open or a CDate fails, the remaining steps still run
		' against whatever state was left.
		On Error Resume Next
		
        Dim lCnt As Integer
        Dim lPno1, I As Integer
        Dim lPno2 As Integer
        Dim strPno2 As String = String.Empty
        Dim lComapnyPno As Integer
        Dim lNewInvNo As Integer
        Dim lBatchPno1 As Integer
        Dim txtSearchText As String
        Dim lStockPNO1 As Integer
        Dim Tmpstr As String
        Dim sSName As String = String.Empty
        Dim strSQL1 As String
        Dim MyStrtmp As String
        Dim rsParty As New ADODB.Recordset
        Dim rsQuotation As New ADODB.Recordset
        Dim rsQuotDetail As New ADODB.Recordset
        Dim rsStock As New ADODB.Recordset
        Dim lNewInvMOdNo As Integer = 0
        Dim myStr3 As String
        Dim NarrationOn As Boolean
        Dim rstl As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing

        'new code for narration from pms.ini file on 29/01/2018
        Dim aValue As String
        ' The trimmed invoice number is the key for every query below; single quotes in it are
        ' doubled before it is placed in SQL text.
        aValue = Form33.Text5.Text.ToString().Trim()
        Dim strPar As String = String.Empty
        ' Decides whether grid descriptions are also stored in full in ProductDetailDescription,
        ' beyond the 200 characters kept in quotationDetail.
        NarrationOn = GetParameter2TrueFalse("ProductDetailDes200CharPlus")
        strPar = "select * from quotation where invno='" & Replace(aValue, "'", "''") & "'"
        rsQuotation.Open(strPar, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' If a quotation with this number already exists, its last matching row is edited in
        ' place; otherwise a new row is started. The same code therefore handles both new entries
        ' and modifications.
        If rsQuotation.RecordCount > 0 Then
            rsQuotation.MoveLast()
        Else
            rsQuotation.AddNew()
        End If

        ' The party code from Text28 is written into the header and is later used to look up the
        ' party row; an empty or non-numeric box gives 0.
        Dim ADDPCODE As Integer = Val(Form33.Text28.Text)
        rsQuotation.Fields("pcode").Value = ADDPCODE

        rsQuotation.Fields("invno").Value = Form33.Text5.Text.ToString().Trim

        ' Blank masked dates are stored as database nulls instead of being passed to CDate.
        If IsMaskDateBlank(Form33.Text6) Then
            rsQuotation.Fields("invdate").Value = DBNull.Value
        Else
            rsQuotation.Fields("invdate").Value = CDate(Form33.Text6.Text)
        End If

        rsQuotation.Fields("noitem").Value = Val(Form33.Text20.Text)

        If IsMaskDateBlank(Form33.Text18) Then
            rsQuotation.Fields("duedate").Value = DBNull.Value
        Else
            rsQuotation.Fields("duedate").Value = CDate(Form33.Text18.Text)
        End If

        rsQuotation.Fields("billingon").Value = Form33.txtbilllingon.Text.ToString().Trim
        ' Money fields are stored as text with two decimals, e.g. Val("12.5") gives 12.5, which is
        ' formatted to "12.50".
        rsQuotation.Fields("total").Value = Format(Val(Form33.Text12.Text), "########0.00")
        rsQuotation.Fields("cashdiscountper").Value = Val(Form33.Text11.Text)
        rsQuotation.Fields("cashdiscount").Value = Val(Form33.Text10.Text)

        myStr3 = String.Empty
        Dim qwert As String = String.Empty

        ' In multiline mode the remarks are split on carriage returns and rejoined, with each line
        ' read from a start position that lComapnyPno raises by one per line. The joined text is
        ' cut to 80 characters for remarks, while remarks2 receives the text exactly as typed.
        If RkCheckRemarksMultiline() = 1 Then
            myStr3 = Form33.Text37.Text.ToString().Trim()

            Dim remarkLines As String() = Split(myStr3, vbCr, , vbBinaryCompare)

            For I = 0 To UBound(remarkLines)

                lComapnyPno = lComapnyPno + 1

                qwert = qwert & Mid$(remarkLines(I), lComapnyPno)

            Next I

            myStr3 = Left$(qwert, 80)
            rsQuotation.Fields("remarks").Value = myStr3
            rsQuotation.Fields("remarks2").Value = Form33.Text37.Text
        Else
            rsQuotation.Fields("remarks").Value = Form33.Text37.Text
        End If


        'IF INVOICEMODE IS ACCEPT OR ACCEPT & PRINT THEN WRITE A IN INVMODE

        If Form33.Command2.Text = "&Accept" Or Form33.Command4.Text = "Accept &Print" Then
            ' Accept mode is recognised from either button caption. If neither an Accept nor a
            ' Modify caption matches, INVMODE keeps its stored value.
            rsQuotation.Fields("INVMODE").Value = "A"
        ElseIf Form33.Command2.Text = "&Modify" Or Form33.Command4.Text = "Modify &Print" Then
            rsQuotation.Fields("INVMODE").Value = "M"
        End If

        lPno2 = 0
        lPno2 = Val(Form33.Text46.Text)
        ' A zero or non-numeric salesperson number leaves salespersonno untouched, so a modified
        ' quotation keeps its earlier salesperson.
        If lPno2 > 0 Then
            rsQuotation.Fields("salespersonno").Value = lPno2
        End If

        rsQuotation.Fields("SeriesName").Value = Form33.Text83.Text
        sSName = Form33.Text83.Text.ToString().Trim()
        If sSName = "" Then
            lBatchPno1 = 0
        Else
            lBatchPno1 = Len(sSName)
        End If
        ' CSNO is the numeric part after the series prefix. With series "QT" and invoice "QT125",
        ' Mid starts at position 3 and Val gives 125. With no series the whole invoice number is
        ' read, and Val stops at the first non-digit, so "A12" gives 0.
        lNewInvNo = Val(Mid(aValue, lBatchPno1 + 1))
        rsQuotation.Fields("CSNO").Value = lNewInvNo
        rsQuotation.Fields("frieght").Value = Val(Form33.Text31.Text)
        rsQuotation.Fields("masterdis").Value = Format(Val(Form33.Text57.Text), "########0.00")
        rsQuotation.Fields("mastertax").Value = LTrim(RTrim(CStr(Form33.Text39.Text)))
        rsQuotation.Fields("prodwisetax").Value = Val(Form33.Text40.Text)
        rsQuotation.Fields("prodwisediscount").Value = Val(Form33.Text4.Text)

        rsQuotation.Fields("invnature").Value = asConvertInvoiceNatureInNumber(Form33.LabelShow(39).Text, 1)


        rsQuotation.Fields("address1").Value = Form33.Text2.Text
        rsQuotation.Fields("address2").Value = Form33.Text3.Text
        rsQuotation.Fields("roundedoff").Value = Format(Val(Form33.Text52.Text), "########0.00")
        rsQuotation.Fields("cnoofitem").Value = Val(Form33.Text67.Text)
        rsQuotation.Fields("camount").Value = Format(Val(Form33.Text63.Text), "########0.00")
        rsQuotation.Fields("cprodtax").Value = Format(Val(Form33.Text66.Text), "########0.00")
        rsQuotation.Fields("cproddiscount").Value = Format(Val(Form33.Text65.Text), "########0.00")
        rsQuotation.Fields("cgross").Value = Format(Val(Form33.Text64.Text), "########0.00")

        ' sPlan is written only while the sale-plan box is shown.
        If Form33.txtSalePlan.Visible = True Then rsQuotation.Fields("sPlan").Value = Form33.txtSalePlan.Text

        '060104 Combine Sale  writing code for RMDATE,RMTIME,LR.No.
        If pmsFrmQuotForm.txtRMDate.Text.ToString().Trim <> "/  /" Then
            ' After trimming, an empty masked date reads as "/  /" and an empty time as ":"; those
            ' values are stored as null.
            rsQuotation.Fields("rmdate").Value = CDate(pmsFrmQuotForm.txtRMDate.Text)
        Else
            rsQuotation.Fields("rmdate").Value = DBNull.Value
        End If
        If pmsFrmQuotForm.txtRMTime.Text.ToString().Trim <> ":" Then
            rsQuotation.Fields("rmtime").Value = CDate(pmsFrmQuotForm.txtRMTime.Text)
        Else
            rsQuotation.Fields("rmtime").Value = DBNull.Value
        End If
        rsQuotation.Fields("lrno").Value = pmsFrmQuotForm.Text26.Text
        ' The order-release detail is saved only for the "&Accept" caption of Command2, not for
        ' "Accept &Print", unlike the INVMODE check above.
        If Form33.Command2.Text = "&Accept" Then
            Call rKSaveOrderReleseDetail_Grid(pmsFrmQuotForm.txtOrderNo.Text, Form33.ListGrid3, 0)
        End If
        rsQuotation.Fields("nofcases").Value = Val(pmsFrmQuotForm.Text25.Text)

        If IsMaskDateBlank(pmsFrmQuotForm.Text30) Then
            rsQuotation.Fields("lrdate").Value = Nothing
        Else
            rsQuotation.Fields("lrdate").Value = CDate(pmsFrmQuotForm.Text30.Text)
        End If

        'COMBINESALE
        rsQuotation.Fields("challanno").Value = pmsFrmQuotForm.txtChallanNo.Text.ToString().Trim
        If LTrim(RTrim(pmsFrmQuotForm.txtChallanDate.Text)) <> "/  /" Then
            rsQuotation.Fields("challandate").Value = CDate(pmsFrmQuotForm.txtChallanDate.Text)
        Else
            rsQuotation.Fields("challandate").Value = DBNull.Value
        End If
        rsQuotation.Fields("bank").Value = pmsFrmQuotForm.txtBank.Text.ToString().Trim

        'COMBINED SALE
        If pmsFrmQuotForm.txtOrderNo.Text.ToString().Trim <> "" Then rsQuotation.Fields("orderno").Value = pmsFrmQuotForm.txtOrderNo.Text.ToString().Trim

        If pmsFrmQuotForm.txtOrderDate.Text.ToString().Trim <> "/  /" Then
            rsQuotation.Fields("orderdate").Value = CDate(pmsFrmQuotForm.txtOrderDate.Text)
        Else
            rsQuotation.Fields("orderdate").Value = DBNull.Value
        End If

        rsQuotation.Fields("sorderby").Value = pmsFrmQuotForm.txtOrderBy.Text.ToString().Trim
        rsQuotation.Fields("rdpermit").Value = pmsFrmQuotForm.txtRDPermit.Text.ToString().Trim

        ' STORE VALUE IN PRIVATEMARK FIELD OF QUOTATIONTABLE FROM FORM NOTES
        rsQuotation.Fields("privatemark").Value = LTrim(RTrim(CStr(pmsFrmQuotForm.txtPrivateMark.Text)))
        rsQuotation.Fields("transport").Value = pmsFrmQuotForm.Text29.Text

        ' Intactcase is stored as the text of its numeric value, e.g. " 5 " becomes "5".
        rsQuotation.Fields("Intactcase").Value = Val(pmsFrmQuotForm.txtCaseIntact.Text).ToString().Trim
        rsQuotation.Fields("nonintactcase").Value = Val(LTrim(RTrim(CStr(pmsFrmQuotForm.txtLoose.Text))))

        rsQuotation.Fields("dstring1").Value = pmsFrmQuotForm.txtDstring1.Text.ToString().Trim
        rsQuotation.Fields("dstring2").Value = pmsFrmQuotForm.txtDstring2.Text.ToString().Trim

        ' Supply and delivery fields are first reset to blanks, with supply and delivery marked as
        ' the same, so they stay blank when GST is off.
        rsQuotation.Fields("PLACEOFSUPPLY").Value = ""
        rsQuotation.Fields("ADDRESSOFSUPPLY").Value = ""
        rsQuotation.Fields("STATECODESUPPLY").Value = ""
        rsQuotation.Fields("PLACEOFDELIVERY").Value = ""
        rsQuotation.Fields("ADDRESSOFDELIVERY").Value = ""
        rsQuotation.Fields("DELIVERYSTATE").Value = ""
        rsQuotation.Fields("SUPDELIVERYISSAME").Value = 1

        If pmsGSTActive = True Then
            rsQuotation.Fields("PLACEOFSUPPLY").Value = pmsFrmQuotForm.txtPlaceOfSupply.Text.ToString().Trim
            rsQuotation.Fields("ADDRESSOFSUPPLY").Value = pmsFrmQuotForm.txtAddressOfSupply.Text.ToString().Trim
            rsQuotation.Fields("STATECODESUPPLY").Value = pmsFrmQuotForm.txtSupplyStateCode.Text.ToString().Trim

            ' When Check1 is cleared, delivery details come from their own fields and
            ' SUPDELIVERYISSAME becomes 0; otherwise delivery is recorded as the same as supply.
            If pmsFrmQuotForm.Check1.Checked = False Then
                rsQuotation.Fields("PLACEOFDELIVERY").Value = pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Text.ToString().Trim
                rsQuotation.Fields("ADDRESSOFDELIVERY").Value = pmsFrmQuotForm.txtDeliveryAddress.Text.ToString().Trim
                rsQuotation.Fields("DELIVERYSTATE").Value = pmsFrmQuotForm.txtDeliveryStateCode.Text.ToString().Trim
                rsQuotation.Fields("SUPDELIVERYISSAME").Value = 0
            Else
                rsQuotation.Fields("SUPDELIVERYISSAME").Value = 1
            End If

        End If
        rsQuotation.Fields("statecode").Value = Form33.txtCommon(5).Text.ToString().Trim
        ' The GSTIN and its type are written only when Label65 shows a value; the type number is
        ' read from the label's Tag.
        If Form33.Label65.Text.ToString().Trim <> "" Then
            rsQuotation.Fields("bstno").Value = Form33.Label65.Text.ToString().Trim
            rsQuotation.Fields("GSTINTYPE").Value = Val(Form33.Label65.Tag)
        End If

        Tmpstr = UCase(Form33.LabelShow(36).Text)
        ' The comparison uses the upper-cased caption, so any letter case of "inter-state supply"
        ' gives invtype 2; every other caption gives 1.
        If Tmpstr = "INTER-STATE SUPPLY" Then
            rsQuotation.Fields("invtype").Value = 2
        Else
            rsQuotation.Fields("invtype").Value = 1
        End If
        rsQuotation.Fields("otheradj").Value = Val(Form33.txtExAdj.Text)

        Dim strPos1 As String = String.Empty

        strPos1 = "select * from party where pcode=" & ADDPCODE & ""

        rsParty.Open(strPos1, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        lNewInvMOdNo = rsParty.RecordCount

        If lNewInvMOdNo > 0 Then
        Else
            rsParty.Fields("debit").Value = rsParty.Fields("debit").Value + Val(Form33.Text14.Text)
            rsParty.Update()
        End If

        If Not rsParty Is Nothing Then
            rsParty.Close()
        End If

        ' Only the exact captions "Cash" and "Credit" set invoicetype to 1 or 2; any other text
        ' leaves the field as it was.
        If Form33.Text38.Text = "Cash" Then
            rsQuotation.Fields("invoicetype").Value = 1
        ElseIf Form33.Text38.Text = "Credit" Then
            rsQuotation.Fields("invoicetype").Value = 2
        End If

        rsQuotation.Fields("gross").Value = Val(Form33.Text14.Text)


        If rsQuotation.RecordCount > 0 Then
            rsQuotation.Update()

            rsQuotation.Update()
        Else
            rsQuotation.UpdateBatch(AffectEnum.adAffectCurrent)

            rsQuotation.UpdateBatch(AffectEnum.adAffectCurrent)
        End If

        ' The header recordset is closed before the detail recordset is opened for the same
        ' invoice number.
        rsQuotation.Close()

        MyStrtmp = String.Empty
        MyStrtmp = "select * from quotationDetail where invno='" & Replace(aValue, "'", "''") & " '"
        rsQuotDetail.Open(MyStrtmp, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' Every existing detail row for this invoice is deleted one by one, so the grid can then
        ' be written back as the complete set of lines.
        lNewInvMOdNo = rsQuotDetail.RecordCount
        'Checking record is present or not
        If lNewInvMOdNo > 0 Then

            Do While rsQuotDetail.Fields("invno").Value = aValue
                rsStock.Open("select * from stock where pno1= " & rsQuotDetail.Fields("pno1").Value, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                lNewInvMOdNo = rsStock.RecordCount
                If lNewInvMOdNo > 0 Then
                    Do While rsStock.Fields("pno1").Value = rsQuotDetail.Fields("pno1").Value
                        If rsStock.Fields("batchno").Value = rsQuotDetail.Fields("batchno").Value Then

                        End If
                        rsStock.MoveNext()

                        If rsStock.EOF Then
                            Exit Do
                        End If
                    Loop
                Else

                End If
                If Not rsStock Is Nothing Then
                    rsStock.Close()
                End If

                ' The current detail row is deleted after the stock lookup for its product, and
                ' the cursor then advances until EOF ends the loop.
                rsQuotDetail.Delete()

                rsQuotDetail.MoveNext()
                If rsQuotDetail.EOF Then
                    Exit Do
                End If
            Loop
        End If

        rsQuotDetail.Close()

        I = -1
        strPno2 = I
        Dim strPos4 As String = String.Empty

        strPos4 = "select * from quotationDetail where invno='" & Replace(aValue, "'", "''") & " '"

        ' The recordset is reopened after the deletions so it can receive the new rows.
        rsQuotDetail.Open(strPos4, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        userLogProduct = New List(Of UserLogModel)
        If NarrationOn = True Then

            ' Earlier narrations for this quotation are deleted first, so rewriting a quotation
            ' leaves no stale descriptions. The table is then opened directly for appending.
            sql1 = "delete * from ProductDetailDescription Where RecordType= 'QUOTATION' and invno='" & Replace(aValue, "'", "''") & "'"
            Db.Execute(sql1)
            rstl = Db.OpenRecordset("ProductDetailDescription", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        End If
        ' Grid rows 1 to Rows-1 are written, and row 0 is not read. A row is skipped only when its
        ' product number (column 14) is zero and its name (column 0) is blank, so a named row with
        ' no product number is still saved with pno1 0.
        For lCnt = 1 To (Form33.ListGrid3.Rows - 1)
            If Val(Form33.ListGrid3.TextMatrix(lCnt, 14)) = 0 And LTrim(RTrim(Form33.ListGrid3.TextMatrix(lCnt, 0))) = "" Then GoTo QUOTATION_HERE
            ' One log entry is recorded for each saved row, using the batch text, rate and
            ' discount columns of that row.
            userLogProduct.Add(New UserLogModel(lPno1, Form33.ListGrid3.TextMatrix(lCnt, 1), Val(Form33.ListGrid3.TextMatrix(lCnt, 3)), Val(Form33.ListGrid3.TextMatrix(lCnt, 17)), "N", Form33.ListGrid3.TextMatrix(lCnt, 40)))

            rsQuotDetail.AddNew()

            rsQuotDetail.Fields("invno").Value = aValue

            ' Column 14 holds the product number, which links the detail row and the narration row
            ' to a stock record.
            lPno1 = Val(Form33.ListGrid3.TextMatrix(lCnt, 14))

            rsQuotDetail.Fields("pno1").Value = lPno1

            rsQuotDetail.Fields("freequantity").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 5))
            rsQuotDetail.Fields("quantity").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 4))

            rsQuotDetail.Fields("amount").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 8))
            rsQuotDetail.Fields("rate").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 3))
            rsQuotDetail.Fields("netrate").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 15))
            rsQuotDetail.Fields("netamount").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 16))

            rsQuotDetail.Fields("discountper").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 7))
            rsQuotDetail.Fields("discountRs").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 12))

            rsQuotDetail.Fields("discount").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 17))
            rsQuotDetail.Fields("taxper").Value = Form33.ListGrid3.TextMatrix(lCnt, 10)
            rsQuotDetail.Fields("godownname").Value = Form33.ListGrid3.TextMatrix(lCnt, 13)
            rsQuotDetail.Fields("tax").Value = Form33.ListGrid3.TextMatrix(lCnt, 18)
            rsQuotDetail.Fields("plantaxdis").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 19))
            rsQuotDetail.Fields("batchtoprint").Value = Form33.ListGrid3.TextMatrix(lCnt, 9)
            rsQuotDetail.Fields("DisQty").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 11))
            rsQuotDetail.Fields("orgrate").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 20))
            rsQuotDetail.Fields("flatrate").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 21))
            rsQuotDetail.Fields("scheme").Value = Form33.ListGrid3.TextMatrix(lCnt, 22)
            rsQuotDetail.Fields("batchno").Value = Form33.ListGrid3.TextMatrix(lCnt, 1)
            rsQuotDetail.Fields("mrp").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 2))
            rsQuotDetail.Fields("repqty").Value = Form33.ListGrid3.TextMatrix(lCnt, 6)
            rsQuotDetail.Fields("packno").Value = Val(Form33.ListGrid3.TextMatrix(lCnt, 23))
            rsQuotDetail.Fields("packing").Value = Form33.ListGrid3.TextMatrix(lCnt, 24)
            ' ProdDetail keeps at most the first 200 characters; when NarrationOn is set, the full
            ' text goes to the narration table.
            rsQuotDetail.Fields("ProdDetail").Value = Left(Form33.ListGrid3.TextMatrix(lCnt, 25), 200)

            If NarrationOn = True Then

                rstl.AddNew()
                ' Each narration row uses Sno 1 and is tied to its line by invoice number, product
                ' position (column 40) and product number.
                rstl.Fields("Sno").Value = 1
                rstl.Fields("invno").Value = aValue
                rstl.Fields("ProductPos").Value = Form33.ListGrid3.TextMatrix(lCnt, 40)
                rstl.Fields("pno1").Value = lPno1

                rstl.Fields("RecordType").Value = "QUOTATION"

                ' ShortDescription receives the length of the description as text, e.g. a
                ' 250-character narration stores "250".
                rstl.Fields("ShortDescription").Value = (Form33.ListGrid3.TextMatrix(lCnt, 25)).ToString().Length.ToString
                rstl.Fields("Description").Value = Form33.ListGrid3.TextMatrix(lCnt, 25)
                rstl.Update(1)

            End If


            rsQuotDetail.Fields("HSNCODE").Value = Form33.ListGrid3.TextMatrix(lCnt, 26)
            rsQuotDetail.Fields("TYPEOFHSNCODE").Value = Form33.ListGrid3.TextMatrix(lCnt, 27)

            rsQuotDetail.Fields("PRODUCTNAME").Value = Form33.ListGrid3.TextMatrix(lCnt, 0)
            rsQuotDetail.Fields("discount1").Value = Form33.ListGrid3.TextMatrix(lCnt, 28)
            rsQuotDetail.Fields("discount2").Value = Form33.ListGrid3.TextMatrix(lCnt, 30)
            rsQuotDetail.Fields("discount3").Value = Form33.ListGrid3.TextMatrix(lCnt, 32)
            rsQuotDetail.Fields("discount4").Value = Form33.ListGrid3.TextMatrix(lCnt, 34)
            rsQuotDetail.Fields("discount1Amt").Value = Form33.ListGrid3.TextMatrix(lCnt, 29)
            rsQuotDetail.Fields("discount2Amt").Value = Form33.ListGrid3.TextMatrix(lCnt, 31)
            rsQuotDetail.Fields("discount3Amt").Value = Form33.ListGrid3.TextMatrix(lCnt, 33)
            rsQuotDetail.Fields("discount4Amt").Value = Form33.ListGrid3.TextMatrix(lCnt, 35)

            rsQuotDetail.Fields("Dis1Conv").Value = Form33.ListGrid3.TextMatrix(lCnt, 36)
            rsQuotDetail.Fields("Dis2Conv").Value = Form33.ListGrid3.TextMatrix(lCnt, 37)
            rsQuotDetail.Fields("Dis3Conv").Value = Form33.ListGrid3.TextMatrix(lCnt, 38)
            rsQuotDetail.Fields("Dis4Conv").Value = Form33.ListGrid3.TextMatrix(lCnt, 39)
            rsQuotDetail.Fields("ProductPos").Value = Form33.ListGrid3.TextMatrix(lCnt, 40)


            strSQL1 = String.Empty
            strSQL1 = "select * from stock where pno1=" & lPno1 & ""
            rsStock.Open(strSQL1, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            lStockPNO1 = 0

            If Not rsStock Is Nothing Then
                rsStock.Close()
            End If

            rsQuotDetail.Fields("pno2").Value = strPno2

            rsQuotDetail.Update()

            rsQuotDetail.Update()

' The skip label sits just before Next, so a skipped row goes straight on to the next grid row.
QUOTATION_HERE:
        Next lCnt


        ' The DAO narration table and the detail recordset are closed once every grid row has been
        ' processed.
        If Not rstl Is Nothing Then
            rstl.Close()
        End If
        rstl = Nothing
        If Not rsQuotDetail Is Nothing Then
            rsQuotDetail.Close()
        End If

        ' Extra quotation details are saved under the "QUOT" type only when the additional-info
        ' button is visible.
        If Form33.cmdAddlInfo.Visible = True Then
            Call asSaveOtherInfoForm(pmsFrmOInfoQuot, Form33.Text5.Text, "QUOT", 1)
        End If

        ' SalesReturnAddQ runs last, after the quotation header and its lines have been written.
        Call SalesReturnAddQ(Form33)

        lPno1 = Nothing
        lPno2 = Nothing
        lCnt = Nothing
        strPno2 = Nothing
        lNewInvNo = Nothing
        lComapnyPno = Nothing
        lBatchPno1 = Nothing
        txtSearchText = Nothing
        lStockPNO1 = Nothing
        I = Nothing
        ADDPCODE = Nothing
        Tmpstr = Nothing
        sSName = Nothing
        strSQL1 = Nothing
        MyStrtmp = Nothing
        rsParty = Nothing
        rsQuotation = Nothing
        rsQuotDetail = Nothing
        rsStock = Nothing
        lNewInvMOdNo = Nothing
        myStr3 = Nothing
        NarrationOn = Nothing
        aValue = Nothing
        strPar = Nothing
        strPos1 = Nothing
        strPos4 = Nothing

    End Sub

End Module
