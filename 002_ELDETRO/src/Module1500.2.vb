' Saves a purchase challan from the entry form and its additional-info form into the Access
' database through DAO. PurchaseChaAdd writes the header row in the challan table keyed by the
' serial in Text26. It then reverses the stock of the challan's old lines, rewrites the lines from
' ListGrid and adds their quantities back into stock. It fills a user-log list for the caller,
' rewrites the labour detail rows and saves the other-info form and multi-unit data when they are
' enabled. It relies on the shared pms database and the recordsets hanging off it, and every step
' runs under On Error Resume Next.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Partial Module Module1500
    Public Sub PurchaseChaAdd(ByRef myform As Form21, ByRef pmsFrmOInfoPurCha As Object, ByRef pmsFrmPURChaAddlInfo As pmsFrmDistributionObj, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' Any failing statement is skipped and the routine carries on. So an unparsable date or
        ' code leaves that one field unset instead of aborting the whole save, and later steps
        ' still run.
        On Error Resume Next
        Dim S As Double
        Dim A As String
        Dim j As Integer
        Dim i As Integer
        pms.Mytable3.Index = "party1"
        pms.Mytable2.Index = "stock1"

        Dim S10 As String
        ' The challan serial is the key for every table written below. numberd keeps the raw text
        ' for field values, and numberdSql doubles single quotes so it can sit inside a SQL
        ' literal, e.g. O'12 becomes O''12.
        Dim numberd As String = myform.Text26.Text.Trim
        Dim numberdSql As String = Replace(numberd, "'", "''")

        Dim Rs1 As Dao.Recordset = pms.Db.OpenRecordset("select challan.* from challan where sno ='" & numberdSql & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Upsert on the header: an existing challan with this serial is edited in place, otherwise
        ' a new row is started. Nothing is written until Rs1.Update further down.
        If Rs1.RecordCount > 0 Then
            Rs1.MoveFirst()
            Rs1.Edit()
        Else
            Rs1.AddNew()
        End If

        ' sno is only assigned in Accept mode. When modifying, the found row already carries this
        ' serial.
        If myform.Command2.Text = "&Accept" Then
            Rs1.Fields("sno").Value = numberd
        End If

        Rs1.Fields("numberd").Value = Val(myform.Text47.Text)

        Rs1.Fields("invno").Value = myform.Text5.Text


        If DateFormatDll.Module1.IsMaskDateBlank(myform.Text6) Then
            Rs1.Fields("invdate").Value = Nothing
        Else
            Rs1.Fields("invdate").Value = CDate(myform.Text6.Text)
        End If
        Rs1.Fields("challanno").Value = pmsFrmPURChaAddlInfo.txtChallanNo.Text

        If DateFormatDll.Module1.IsMaskDateBlank(pmsFrmPURChaAddlInfo.txtChallanDate) Then
            Rs1.Fields("challandate").Value = System.DBNull.Value
        Else
            Rs1.Fields("challandate").Value = CDate(pmsFrmPURChaAddlInfo.txtChallanDate.Text)
        End If
        Rs1.Fields("transport").Value = pmsFrmPURChaAddlInfo.Text29.Text
        Rs1.Fields("lrno").Value = pmsFrmPURChaAddlInfo.Text26.Text
        If DateFormatDll.Module1.IsMaskDateBlank(pmsFrmPURChaAddlInfo.Text30) Then
            Rs1.Fields("lrdate").Value = System.DBNull.Value
        Else
            Rs1.Fields("lrdate").Value = CDate(pmsFrmPURChaAddlInfo.Text30.Text)
        End If

        Rs1.Fields("noofcases").Value = Val(pmsFrmPURChaAddlInfo.Text25.Text)
        Rs1.Fields("rdpermitno").Value = pmsFrmPURChaAddlInfo.txtRDPermit.Text

        If DateFormatDll.Module1.IsMaskDateBlank(pmsFrmPURChaAddlInfo.txtRMDate) Then
            Rs1.Fields("RmDate").Value = System.DBNull.Value
        Else
            ' RmDate and orderdate are stored as dd/MM/yyyy strings, and RmTime as a 12-hour
            ' string, e.g. 14:05 becomes 02:05 PM. The other dates are stored as CDate values.
            Rs1.Fields("RmDate").Value = Format(CDate(pmsFrmPURChaAddlInfo.txtRMDate.Text), "dd/MM/yyyy")
        End If
        If IsDate(pmsFrmPURChaAddlInfo.txtRMTime.Text) = False Then
            Rs1.Fields("RmTime").Value = System.DBNull.Value
        Else
            Rs1.Fields("RmTime").Value = Format(CDate(pmsFrmPURChaAddlInfo.txtRMTime.Text), "hh:mm tt")
        End If
        Rs1.Fields("orderno").Value = pmsFrmPURChaAddlInfo.txtOrderNo.Text
        If DateFormatDll.Module1.IsMaskDateBlank(pmsFrmPURChaAddlInfo.txtOrderDate) Then
            Rs1.Fields("orderdate").Value = Nothing
        Else
            Rs1.Fields("orderdate").Value = Format(CDate(pmsFrmPURChaAddlInfo.txtOrderDate.Text), "dd/MM/yyyy")
        End If
        Rs1.Fields("Intactcase").Value = Val(pmsFrmPURChaAddlInfo.txtCaseIntact.Text)
        Rs1.Fields("NonIntactcase").Value = Val(pmsFrmPURChaAddlInfo.txtLoose.Text)
        Rs1.Fields("privatemark").Value = pmsFrmPURChaAddlInfo.txtPrivateMark.Text
        Rs1.Fields("bank").Value = pmsFrmPURChaAddlInfo.txtBank.Text
        Rs1.Fields("SOrderBy").Value = pmsFrmPURChaAddlInfo.txtOrderBy.Text.Trim
        Rs1.Fields("dstring1").Value = pmsFrmPURChaAddlInfo.txtDstring1.Text.Trim
        Rs1.Fields("dstring2").Value = pmsFrmPURChaAddlInfo.txtDstring2.Text.Trim
        Rs1.Fields("noitem").Value = Val(myform.Text20.Text)
        Rs1.Fields("total").Value = Val(myform.Text12.Text)
        Rs1.Fields("cashdiscountper").Value = Val(myform.Text15.Text)
        Rs1.Fields("cashdiscountamount").Value = Val(myform.Text10.Text)
        Rs1.Fields("cashdiscounton").Value = Val(myform.Text45.Text)

        Rs1.Fields("PPlan").Value = myform.TextPPlan.Text

        ' The invoice mode follows the caption of either accept button, A for accept and M for
        ' modify. If neither caption matches, INVMODE keeps whatever the row already had.
        If myform.Command2.Text = "&Accept" Or myform.Command4.Text = "Accept &Print" Then
            Rs1.Fields("INVMODE").Value = "A"
        ElseIf myform.Command2.Text = "&Modify" Or myform.Command4.Text = "Modify &Print" Then
            Rs1.Fields("INVMODE").Value = "M"
        End If

        Rs1.Fields("STATECODE").Value = myform.Label23.Item(15).Text
        ' When the GSTIN label is blank, bstno is cleared and GSTINTYPE is reset to 0, so a party
        ' without a GSTIN never keeps a stale type. Otherwise the type comes from the label's Tag.
        If LTrim(RTrim(myform.Label23.Item(12).Text)) <> "" Then
            Rs1.Fields("bstno").Value = LTrim(RTrim(myform.Label23.Item(12).Text))
            Rs1.Fields("GSTINTYPE").Value = Val(myform.Label23.Item(12).Tag)
        Else
            Rs1.Fields("bstno").Value = ""
            Rs1.Fields("GSTINTYPE").Value = 0
        End If

        j = 0

        ' With no party name the routine leaves before Rs1.Update. The header edits are then never
        ' committed, and no lines, stock, log or labour rows are written.
        Select Case myform.txtPname.Text
            Case ""
                Exit Sub
            Case Else
                ' Option Strict Off converts the text implicitly. If the code is not numeric the
                ' assignment fails and is skipped, so j stays 0 and pcode is written as 0.
                j = myform.txtPcode.Text

                Rs1.Fields("pcode").Value = j
        End Select
        ' In multiline-remarks mode, remarks gets a single-line copy and remarks2 the full text.
        ' Splitting on CR and removing LF joins the lines without separators, e.g. "ab" CR LF "cd"
        ' becomes "abcd", and the result is cut to 100 characters.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            A = LTrim(RTrim(myform.Text28.Text))
            Dim parts() As String = Split(A, vbCr)
            Dim maxIndex As Integer = UBound(parts)
            i = 0
            While i <= maxIndex
                S10 &= Replace(parts(i), vbLf, "")
                i += 1
            End While

            A = Left(S10, 100)
            Rs1.Fields("remarks").Value = A
            Rs1.Fields("remarks2").Value = myform.Text28.Text
        Else
            Rs1.Fields("remarks").Value = myform.Text28.Text
        End If

        ' Amounts are normalised through Val and a two-decimal format before storing, e.g. "12.5"
        ' becomes "12.50", and empty text gives "0.00".
        Rs1.Fields("prodtax").Value = Format(Val(myform.Text42.Text), "########0.00")
        Rs1.Fields("ExciseAmt").Value = Format(Val(myform.Text63.Text), "########0.00")
        Rs1.Fields("proddis").Value = Format(Val(myform.Text43.Text), "########0.00")
        If DateFormatDll.Module1.IsMaskDateBlank(myform.Text11) Then
            Rs1.Fields("duedate").Value = Nothing
        Else
            Rs1.Fields("duedate").Value = Format(CDate(myform.Text11.Text), "dd/MM/yyyy")
        End If
        Rs1.Fields("invamt").Value = Format(Val(myform.Text39.Text), "########0.00")
        Rs1.Fields("invamtother").Value = Format(Val(myform.Text33.Text), "########0.00")
        ' message is a 0/1 flag taken from Option1.
        If myform.Option1.Checked = True Then
            Rs1.Fields("message").Value = 1
        Else
            Rs1.Fields("message").Value = 0
        End If
        Select Case myform.txtPname.Text
            Case ""
                Exit Sub
            Case Else
                S = myform.txtPcode.Text

                Rs1.Fields("frieght").Value = Val(myform.Text25.Text)
                Rs1.Fields("otheradj").Value = Val(myform.Text44.Text)
                Rs1.Fields("roundedoff").Value = Val(myform.Text46.Text)
                If DateFormatDll.Module1.IsMaskDateBlank(myform.Text29) Then
                    Rs1.Fields("sdate").Value = Nothing
                Else
                    Rs1.Fields("sdate").Value = CDate(myform.Text29.Text)
                End If
                Rs1.Fields("gross").Value = Val(myform.Text14.Text)
                ' The payment combo maps CASH to 1 and CREDIT to 2, ignoring case. Any other text
                ' leaves invoicetype as it was.
                If UCase(myform.Combo9.Text) = "CASH" Then
                    Rs1.Fields("invoicetype").Value = 1
                ElseIf UCase(myform.Combo9.Text) = "CREDIT" Then
                    Rs1.Fields("invoicetype").Value = 2

                End If
                Rs1.Fields("cnoofitem").Value = Val(myform.Text67.Text)
                Rs1.Fields("camount").Value = Format(Val(myform.Text79.Text), "########0.00")
                Rs1.Fields("cprodtax").Value = Format(Val(myform.Text70.Text), "########0.00")
                Rs1.Fields("cproddiscount").Value = Format(Val(myform.Text78.Text), "########0.00")
                Rs1.Fields("cgross").Value = Format(Val(myform.Text666.Text), "########0.00")

                ' This is the only commit of the header row. Everything assigned to Rs1 above is
                ' written here.
                Rs1.Update(1)
        End Select

        ' The challan's lines, in the grid columns PurEditReadCha reads them back into (38 product,
        ' 1 batch, 4 billed, 5 free, 8 replacement …). The old lines take their quantity back out of
        ' stock and are removed as in PurchaseChaDelete; each new line adds billed + free + replacement
        ' to its batch, and a batch the product does not have yet gets its stock row.
        Dim rsLine As Dao.Recordset = pms.Db.OpenRecordset("select challandetail.* from challandetail where sno ='" & numberdSql & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Each old line is removed only after its quantity leaves stock. For example, billed 10,
        ' free 2 and replacement 0 subtracts 12 from the batch given by pno1 and batchno. A new
        ' challan has no lines, so the loop does nothing.
        Do While Not rsLine.EOF
            pms.Db.Execute("update stock set quantity=quantity-" & (Val(rsLine("qtybilled").Value & "") + Val(rsLine("qtyfree").Value & "") + Val(rsLine("qtyrepl").Value & "")) & " where pno1=" & Val(rsLine("pno1").Value & "") & " and batchno='" & Replace(Trim(rsLine("batchno").Value & ""), "'", "''") & "'")
            rsLine.Delete()
            rsLine.MoveNext()
        Loop
        ' Rows whose product column is empty or non-numeric give 0 and are skipped. That covers
        ' the header row and blank rows.
        For ii As Integer = 0 To myform.ListGrid.Rows - 1
            Dim linePno As Integer = Val(myform.ListGrid.TextMatrix(ii, 38))
            If linePno = 0 Then Continue For
            Dim lineBatch As String = Trim(myform.ListGrid.TextMatrix(ii, 1))
            Dim lineExp As String = Trim(myform.ListGrid.TextMatrix(ii, 10))
            ' Expiry is shown as MM/yyyy (dd/MM/yyyy when UseDateInDMY): the first of the month.
            Dim lineExpDate As Object = System.DBNull.Value
            ' A value longer than seven characters that already parses is used as is. A
            ' seven-character month/year such as 03/2025 is prefixed with 01/. Anything else stays
            ' DBNull in both the line and a new stock row.
            If IsDate(lineExp) And lineExp.Length > 7 Then
                lineExpDate = CDate(lineExp)
            ElseIf IsDate("01/" & lineExp) Then
                lineExpDate = CDate("01/" & lineExp)
            End If
            ' The stock movement for a line counts billed, free and replacement units together,
            ' matching what the reversal loop above subtracts. For example, 10 + 2 + 1 gives 13.
            Dim lineQty As Double = Val(myform.ListGrid.TextMatrix(ii, 4)) + Val(myform.ListGrid.TextMatrix(ii, 5)) + Val(myform.ListGrid.TextMatrix(ii, 8))
            rsLine.AddNew()
            rsLine("sno").Value = numberd
            rsLine("pno1").Value = linePno
            rsLine("batchno").Value = lineBatch
            rsLine("mrp").Value = Val(myform.ListGrid.TextMatrix(ii, 2))
            rsLine("purchaserate").Value = Val(myform.ListGrid.TextMatrix(ii, 3))
            rsLine("qtybilled").Value = Val(myform.ListGrid.TextMatrix(ii, 4))
            rsLine("qtyfree").Value = Val(myform.ListGrid.TextMatrix(ii, 5))
            rsLine("schdis").Value = myform.ListGrid.TextMatrix(ii, 6)
            rsLine("discountper").Value = Val(myform.ListGrid.TextMatrix(ii, 7))
            rsLine("qtyrepl").Value = Val(myform.ListGrid.TextMatrix(ii, 8))
            rsLine("total").Value = Val(myform.ListGrid.TextMatrix(ii, 9))
            rsLine("expdate").Value = lineExpDate
            rsLine("taxper").Value = myform.ListGrid.TextMatrix(ii, 11)
            rsLine("traderate").Value = Val(myform.ListGrid.TextMatrix(ii, 12))
            rsLine("salerate").Value = Val(myform.ListGrid.TextMatrix(ii, 13))
            rsLine("instrate").Value = Val(myform.ListGrid.TextMatrix(ii, 14))
            rsLine("netrate").Value = Val(myform.ListGrid.TextMatrix(ii, 15))
            rsLine("netamount").Value = Val(myform.ListGrid.TextMatrix(ii, 16))
            rsLine("godownname").Value = Trim(myform.ListGrid.TextMatrix(ii, 17))
            rsLine("discountamount").Value = Val(myform.ListGrid.TextMatrix(ii, 18))
            rsLine("tax").Value = Val(myform.ListGrid.TextMatrix(ii, 19))
            rsLine("scheme").Value = myform.ListGrid.TextMatrix(ii, 20)
            rsLine("actualrate").Value = Val(myform.ListGrid.TextMatrix(ii, 21))
            rsLine("packing").Value = myform.ListGrid.TextMatrix(ii, 22)
            rsLine("excise").Value = Val(myform.ListGrid.TextMatrix(ii, 23))
            rsLine("cstsuffered").Value = myform.ListGrid.TextMatrix(ii, 24)
            rsLine("excisecstamt").Value = Val(myform.ListGrid.TextMatrix(ii, 25))
            rsLine("falsescheme").Value = myform.ListGrid.TextMatrix(ii, 26)
            rsLine("productpos").Value = Val(myform.ListGrid.TextMatrix(ii, 28))
            rsLine("batchtoprint").Value = myform.ListGrid.TextMatrix(ii, 52)
            rsLine("convqty").Value = 0
            rsLine.Update()
            ' If the batch already exists, stock only gains lineQty. Otherwise a new stock row is
            ' created for this product.
            Dim rsBatch As Dao.Recordset = pms.Db.OpenRecordset("select stock.* from stock where pno1=" & linePno & " and batchno='" & Replace(lineBatch, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsBatch.RecordCount > 0 Then
                pms.Db.Execute("update stock set quantity=quantity+" & lineQty & " where pno1=" & linePno & " and batchno='" & Replace(lineBatch, "'", "''") & "'")
            Else
                Dim rsPno2 As Dao.Recordset = pms.Db.OpenRecordset("select max(pno2) as m1 from stock where pno1=" & linePno, Dao.RecordsetTypeEnum.dbOpenDynaset)
                rsBatch.AddNew()
                rsBatch("pno1").Value = linePno
                ' The new batch takes the next pno2 for the product. A maximum of 4 gives 5, and
                ' when the product has no stock rows the maximum is Null, which becomes "" and
                ' then 0, so the batch gets 1.
                rsBatch("pno2").Value = Val(rsPno2("m1").Value & "") + 1
                rsBatch("batchno").Value = lineBatch
                rsBatch("quantity").Value = lineQty
                rsBatch("mrp").Value = Val(myform.ListGrid.TextMatrix(ii, 2))
                rsBatch("purchaserate").Value = Val(myform.ListGrid.TextMatrix(ii, 3))
                rsBatch("salerate").Value = Val(myform.ListGrid.TextMatrix(ii, 13))
                rsBatch("netrate").Value = Val(myform.ListGrid.TextMatrix(ii, 15))
                rsBatch("scheme").Value = myform.ListGrid.TextMatrix(ii, 20)
                rsBatch("expdate").Value = lineExpDate
                ' The batch entry date is the challan's sdate from Text29. If that is blank, CDate
                ' fails and the field is skipped, but the row is still saved.
                rsBatch("entdate").Value = CDate(myform.Text29.Text)
                rsBatch.Update()
            End If
        Next

        '----------User log entry Start---------------'
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' The list is rebuilt on every save and handed back through the ByRef parameter. It has
        ' one entry per grid row that has a product name or carries the D flag.
        For ii As Integer = 0 To myform.ListGrid.Rows - 1
            Dim pname As String = myform.ListGrid.TextMatrix(ii, 0)
            Dim edit As String = myform.ListGrid.TextMatrix(ii, 51).ToString().Trim()
            Dim pcode As Integer
            Dim previousQty As String
            Dim newQty As Double
            ' Column 51 holds the row's edit flag. When it is empty, the flag becomes M if the
            ' form is in modify mode and N otherwise.
            If edit = "" Then
                edit = IIf(myform.Command2.Text = "&Modify", "M", "N").ToString()
            End If
            ' A row with a blank name is logged only when flagged D. Its code and quantities then
            ' come from columns 55 to 57 instead of the visible columns.
            If pname.Trim = "" Then
                'delete name
                If edit <> "D" Then
                    Continue For
                End If
                pcode = Val(myform.ListGrid.TextMatrix(ii, 55))
                previousQty = myform.ListGrid.TextMatrix(ii, 56)
                newQty = Val(myform.ListGrid.TextMatrix(ii, 57))
            Else
                ' The product code is the text after the last space in the name, e.g. "Syrup 100ml
                ' 1234" gives 1234. With no space, LastIndexOf returns -1, so the whole name is
                ' used.
                Dim lastSpacePosition As Integer = pname.LastIndexOf(" ") + 1
                Dim lastPart As String = pname.Substring(lastSpacePosition)
                pcode = lastPart
                previousQty = myform.ListGrid.TextMatrix(ii, 1)
                newQty = Val(myform.ListGrid.TextMatrix(ii, 7))
            End If
            userLogProduct.Add(New PmsUtl.UserLogModel(pcode, previousQty, 0.0, newQty, edit, Val(myform.ListGrid.TextMatrix(ii, 28))))
        Next
        '----------User log entry End---------------'
        If pms.useLabourDetail = True Then
            With pmsFrmPURChaAddlInfo
                Dim rsLD As Dao.Recordset
                ' The previous labour rows for this challan are cleared in their own transaction
                ' before the new ones are written. The select that follows uses the same filter,
                ' so rowCnt is normally 0 and each qualifying grid row is added.
                pms.Db.BeginTrans()
                Dim sqlLD As String = "delete * from PurchaseLabourDetail Where sno = '" & numberdSql & "' and type='PURCHALLAN'"
                pms.Db.Execute(sqlLD)
                pms.Db.CommitTrans()
                sqlLD = "select * from PurchaseLabourDetail where sno='" & numberdSql & "' and type='PURCHALLAN'"
                rsLD = pms.Db.OpenRecordset(sqlLD, Dao.RecordsetTypeEnum.dbOpenDynaset)
                Dim rowCnt As Integer
                rowCnt = rsLD.RecordCount
                ' The grid starts at row 1, which skips its header. prodPos records the grid row
                ' number.
                For i = 1 To .MSHFlexGrid1.Rows - 1
                    ' Two grid layouts are supported. In the pmsIxvalinEnt layout the product
                    ' number is in column 17 and shortage, surplus and direct/indirect loading
                    ' quantities and rates are stored. In the other layout the product number is
                    ' in column 10 with a single unloading rate. A row is written only when that
                    ' product number is non-zero.
                    If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                        If Val(.MSHFlexGrid1.TextMatrix(i, 17)) <> 0 Then
                            If rowCnt = 0 Then
                                rsLD.AddNew()
                            Else
                                rsLD.Edit()
                            End If
                            rsLD.Fields("type").Value = "PURCHALLAN"
                            rsLD.Fields("sno").Value = numberd
                            rsLD.Fields("pno1").Value = .MSHFlexGrid1.TextMatrix(i, 17)
                            rsLD.Fields("batchno").Value = LTrim(RTrim(.MSHFlexGrid1.TextMatrix(i, 4)))
                            rsLD.Fields("qty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 5))
                            rsLD.Fields("shortageQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 6))
                            rsLD.Fields("surplusQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 7))
                            rsLD.Fields("totalQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 8))
                            rsLD.Fields("loadingdirectqty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 9))
                            rsLD.Fields("loadingindirectqty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 10))
                            rsLD.Fields("ratedirect").Value = Val(.MSHFlexGrid1.TextMatrix(i, 11))
                            rsLD.Fields("rateindirect").Value = Val(.MSHFlexGrid1.TextMatrix(i, 12))
                            rsLD.Fields("unloadingToPay").Value = Val(.MSHFlexGrid1.TextMatrix(i, 13))
                            rsLD.Fields("labourName").Value = .MSHFlexGrid1.TextMatrix(i, 14).Trim
                            rsLD.Fields("loadingType").Value = .MSHFlexGrid1.TextMatrix(i, 15).Trim
                            rsLD.Fields("PCODE").Value = .MSHFlexGrid1.TextMatrix(i, 18).Trim
                            rsLD.Fields("prodPos").Value = i
                            rsLD.Update(1)
                        End If
                    Else
                        If Val(.MSHFlexGrid1.TextMatrix(i, 10)) <> 0 Then
                            If rowCnt = 0 Then
                                rsLD.AddNew()
                            Else
                                rsLD.Edit()
                            End If
                            rsLD.Fields("type").Value = "PURCHALLAN"
                            rsLD.Fields("sno").Value = numberd
                            rsLD.Fields("pno1").Value = .MSHFlexGrid1.TextMatrix(i, 10)
                            rsLD.Fields("batchno").Value = .MSHFlexGrid1.TextMatrix(i, 3).Trim
                            rsLD.Fields("qty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 4))
                            rsLD.Fields("unloadingRate").Value = Val(.MSHFlexGrid1.TextMatrix(i, 5))
                            rsLD.Fields("unloadingToPay").Value = Val(.MSHFlexGrid1.TextMatrix(i, 6))
                            rsLD.Fields("labourName").Value = .MSHFlexGrid1.TextMatrix(i, 7).Trim
                            rsLD.Fields("loadingType").Value = .MSHFlexGrid1.TextMatrix(i, 8).Trim
                            rsLD.Fields("prodPos").Value = i
                            rsLD.Update(1)
                        End If
                    End If

                Next
            End With
        End If
        ' The other-info form is saved under this challan serial only when its button is visible
        ' on the entry form.
        If myform.cmdAddlInfo.Visible = True Then

            Sk_Mod_Req_Globalfunction.asSaveOtherInfoForm(pmsFrmOInfoPurCha, myform.Text26.Text, "PURCHALAN", 1)
        End If

        '16-oct-2023, This logic for sectorId =5 temporarily
        If pms.sectorId = 5 Or myform.useMultiUnit = 1 Then
            Dim clsMultiUnit As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
            'Updating acceptance record
            If myform.Command2.Text = "&Accept" Then
                clsMultiUnit.dmAcceptMultiUnit(myform.dtMUnitPurchl, myform.Text26.Text, 0, 2201, 2)
            Else
                clsMultiUnit.dmAcceptMultiUnit(myform.dtMUnitPurchl, myform.Text26.Text, 1, 2201, 2)
            End If
        End If


    End Sub
    Public Sub PurEditInvComboAddCha(ByRef myform As Object)
        On Error Resume Next
    End Sub

End Module
