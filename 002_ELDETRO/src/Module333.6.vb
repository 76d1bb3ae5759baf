' Removes the selected product line from a packing slip and reverses its database effects. The
' routine first copies the grid row into the form's edit controls, then lowers the linked
' quotation's released quantity and deletes the matching packdetail records. It then adds the
' quantity back to stock and godown stock, reduces the linked order line's released quantity and
' drops the row's tax details. Next it blanks the row, refreshes the form totals and rewrites the
' pack header. When no product rows remain, it deletes the header and its tax details. Because of
' On Error Resume Next, a failing statement is skipped and the steps after it still run.
Imports DateFormatDll

Partial Module Module333

    ''' <summary>
    ''' The form is late-bound, so every control reference is resolved at run time. The order of
    ''' steps matters: the row is read into the form before the row is cleared, and the header is
    ''' saved only after the totals helpers have run.
    ''' </summary>
    Public Sub DistributionListProdAddUp_SP(myform As Object, ByVal FrmPackObj As Object)
        On Error Resume Next

        Dim sno As Integer
        Dim strsql1, strsql As String
        Dim q, p As Double
        Dim REKSNO As Integer
        Dim FREE, bAMT As Double
        Dim BATCH As String
        Dim PNO1 As Integer
        Dim packingnumber As String
        Dim row As Integer
        Dim dr11, dr As ADODB.Recordset
        Dim rk1 As Integer
        Dim dr3, AAA As ADODB.Recordset
        Dim pno As Integer
        Dim QNO, strsql22 As String
        Dim RELQTY, totqty, bQty As Double
        Dim k As Integer
        Dim vlDic As String
        Dim strsql9, strsql2 As String
        Dim GDN As String
        Dim cnumm As Double

        ' This runs before the row and record checks, so it also happens when the routine leaves
        ' early on an empty row or an unmatched record.
        JournalReceiptPackFormAddDAO(myform, "DELETE", FrmPackObj)

        strsql1 = String.Empty
        strsql = String.Empty
        BATCH = String.Empty
        packingnumber = String.Empty
        dr11 = New ADODB.Recordset
        dr = New ADODB.Recordset
        rk1 = 0
        dr3 = New ADODB.Recordset
        AAA = New ADODB.Recordset
        QNO = String.Empty
        strsql22 = String.Empty
        strsql9 = String.Empty
        strsql2 = String.Empty

        ' When this test fails, row stays 0, and the Modify marking below then acts on grid row 0.
        If myform.ListGrid.Col >= 0 Then
            row = myform.ListGrid.Row
            ' An empty product cell in column 0 means there is no line to remove.
            If myform.ListGrid.get_TextMatrix(row, 0).Trim.Length <= 0 Then
                Exit Sub
            End If
            packingnumber = myform.Text5.Text

            ' Column 20 holds the product number. Val turns non-numeric text into 0, which then
            ' matches no pno1.
            PNO1 = Val(myform.ListGrid.get_TextMatrix(row, 20))

            myform.TextPrd.AccessibleDescription = myform.ListGrid.get_TextMatrix(row, 20)

            myform.Text70.Text = myform.ListGrid.get_TextMatrix(row, 20)
            myform.TextPrd.Text = myform.ListGrid.get_TextMatrix(row, 0)
            myform.Text13.Text = myform.ListGrid.get_TextMatrix(row, 1)
            BATCH = myform.ListGrid.get_TextMatrix(row, 1)

            ' Frame8 is shown only when column 21 holds product detail text.
            myform.Textprddetail.Text = myform.ListGrid.get_TextMatrix(row, 21)
            If Trim(myform.Textprddetail.Text) <> "" Then
                myform.Frame8.Visible = True
            Else
                myform.Frame8.Visible = False
            End If

            ' The rate in column 3 is also kept in Text8.Tag and txtCommon(2), so later edits can
            ' compare against the loaded value.
            myform.Text8.Text = myform.ListGrid.get_TextMatrix(row, 3)
            myform.Text8.Tag = myform.Text8.Text
            myform.txtCommon(2).Text = myform.Text8.Text
            myform.txtCommon(2).Tag = 1
            myform.Text9.Text = myform.ListGrid.get_TextMatrix(row, 8)


            ' bAMT (column 8) is one of the keys used below to find the exact packdetail record.
            bAMT = Val(myform.ListGrid.get_TextMatrix(row, 8))
            myform.Text32.Text = myform.ListGrid.get_TextMatrix(row, 7)
            myform.Text43.Text = myform.ListGrid.get_TextMatrix(row, 2)
            myform.Text19.Text = myform.ListGrid.get_TextMatrix(row, 5)
            FREE = Val(myform.ListGrid.get_TextMatrix(row, 5))
            myform.Text23.Text = Val(myform.ListGrid.get_TextMatrix(row, 4))
            myform.Text45.Text = Val(myform.ListGrid.get_TextMatrix(row, 6))
            ' Text80 keeps the grid row index. The quotation lock below reads it back.
            myform.Text80.Text = row
            myform.txtProdPos.Text = myform.ListGrid.get_TextMatrix(row, 14)
            'QUOTATION MODIFICATION
            If pmsIxvalinEnt Then
                If myform.TxtQuotNo.Text.ToString().Trim().Length > 0 Then
                    If Val(myform.Text80.Text) > 0 Then
                        myform.Text23.ReadOnly = True
                        myform.Text19.ReadOnly = True
                        myform.Text45.ReadOnly = True
                    Else
                        myform.Text23.ReadOnly = False
                        myform.Text19.ReadOnly = False
                        myform.Text45.ReadOnly = False
                    End If
                End If
            End If

            ' REKSNO (column 14) is the product position, another key for the packdetail match.
            REKSNO = Val(myform.ListGrid.get_TextMatrix(row, 14))
            myform.Text21.Text = myform.ListGrid.get_TextMatrix(row, 15)
            myform.Text16.Text = myform.ListGrid.get_TextMatrix(row, 16)
            myform.Text17.Text = myform.ListGrid.get_TextMatrix(row, 17)
            myform.Text50.Text = myform.ListGrid.get_TextMatrix(row, 18)
            myform.Text34.Text = myform.ListGrid.get_TextMatrix(row, 19)


            '***********************
            If Not (Trim(myform.ListGrid.get_TextMatrix(row, 23)) = "") Then
                ' CDate parses column 23, and only month and year are kept. A blank cell leaves
                ' MaskEdBox1 as it was.
                myform.MaskEdBox1.Text = Format(CDate(myform.ListGrid.get_TextMatrix(row, 23)), "MM/yyyy")
            Else
            End If

            asSetPackPolDari(myform, myform.ListGrid.get_TextMatrix(row, 28))

            myform.txtCommon(6).Text = myform.ListGrid.get_TextMatrix(row, 29)
            myform.txtCommon(6).Tag = myform.ListGrid.get_TextMatrix(row, 30)

            ' The discount frames are shown only when the multidiscount parameter is not zero.
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                myform.Frame1(3).Visible = True
                myform.Frame1(2).Visible = True
                myform.Frame1(3).BringToFront()
            End If

            ' Grid columns 34 to 45 map to discount boxes in the order 4, 12, 5, 13, 6, 14, 7, 15,
            ' 0, 1, 2, 3. Keep this mapping in step with whatever code fills these columns.
            myform.txtDiscCommon(4).Text = myform.ListGrid.get_TextMatrix(row, 34)

            myform.txtDiscCommon(12).Text = myform.ListGrid.get_TextMatrix(row, 35)

            myform.txtDiscCommon(5).Text = myform.ListGrid.get_TextMatrix(row, 36)

            myform.txtDiscCommon(13).Text = myform.ListGrid.get_TextMatrix(row, 37)

            myform.txtDiscCommon(6).Text = myform.ListGrid.get_TextMatrix(row, 38)

            myform.txtDiscCommon(14).Text = myform.ListGrid.get_TextMatrix(row, 39)

            myform.txtDiscCommon(7).Text = myform.ListGrid.get_TextMatrix(row, 40)

            myform.txtDiscCommon(15).Text = myform.ListGrid.get_TextMatrix(row, 41)

            myform.txtDiscCommon(0).Text = myform.ListGrid.get_TextMatrix(row, 42)

            myform.txtDiscCommon(1).Text = myform.ListGrid.get_TextMatrix(row, 43)

            myform.txtDiscCommon(2).Text = myform.ListGrid.get_TextMatrix(row, 44)

            myform.txtDiscCommon(3).Text = myform.ListGrid.get_TextMatrix(row, 45)


            ' Text1 starts with column 22, but the loop below overwrites it with batchtoprint from
            ' the stored record.
            myform.Text1.Text = myform.ListGrid.get_TextMatrix(row, 22)
            ' p is the billed quantity (column 4), used to match the stored record. q adds free
            ' and column 6, giving the amount to return to stock. Example: 10 + 2 + 1 = 13.
            p = Val(myform.ListGrid.get_TextMatrix(row, 4))
            q = Val(myform.ListGrid.get_TextMatrix(row, 4)) + Val(myform.ListGrid.get_TextMatrix(row, 5)) + Val(myform.ListGrid.get_TextMatrix(row, 6))

            'Multi Unit
            Dim mu As New pmsClsMultiUnit_UC
            ' Multi-unit data is loaded only for sector 5 or when the form's useMultiUnit flag is
            ' 1.
            If pms.sectorId = 5 Or myform.useMultiUnit = 1 Then
                mu.dmAddUpMultiUnitList(myform.PmsUCMultiUnit1, myform.Text23, myform.dtMUnitPack, myform.ListGrid.get_TextMatrix(row, 20), myform.ListGrid.get_TextMatrix(row, 14), myform.ListGrid.get_TextMatrix(row, 1), myform.lblUnitNo.Text, myform.txtStripBoxLocation, False, myform.lblPack.Text, False, myform.Text19.Name, myform.Text8.Name, myform.Text23.Name, myform._txtCommon_4)
            End If

            strsql22 = ""
            rk1 = 0

            ''''''''''''''''''=========================== Deduct 1st Step Packing Qty from Q.R.Qty =========================================================
            If pmsIxvalinEnt Then
                dr3 = New ADODB.Recordset

                If myform.TxtQuotNo.Text.ToString.Length > 0 Then
                    QNO = Trim(myform.TxtQuotNo.Text)

                    ' The join is filtered on p.invno, so only quotation lines that have packing
                    ' lines on this slip come back.
                    strsql22 = "Select  q.invno, q.pno1 AS qpno1, q.quantity, q.PackReleaseqty, p.invno, p.pno1, p.quantity As PackQty, p.quotinvno " &
                                " From quotationdetail As q LEFT Join packdetail As p On q.invno=p.quotinvno " &
                                " where p.invno='" & Replace(packingnumber, "'", "''") & "'"

                    ' A static cursor (3) is opened so RecordCount gives a real count.
                    AAA.Open(strsql22, pms.G_Con, 3, -1)
                    rk1 = AAA.RecordCount

                    If rk1 > 0 Then
                        ' Only the first joined row is read. Its PackQty replaces q, so stock is
                        ' later restored by this value rather than by the grid sum.
                        pno = AAA.Fields("qpno1").Value
                        q = AAA.Fields("PackQty").Value

                        ' This runs before the packdetail record is found, so the quotation is
                        ' adjusted even when the routine exits at the no-match branch below.
                        strsql22 = "update QuotationDetail set PackReleaseQty=PackReleaseQty -" & LTrim(q) &
                            " where invno='" & Replace(QNO, "'", "''") & "' and pno1=" & pno

                        pms.G_Con.Execute(strsql22)
                    End If
                    If Not IsNothing(AAA) Then
                        AAA.Close()
                    End If
                End If
            End If

            ' The record must match slip, product, batch, quantity, amount and position exactly.
            ' Example: p = 10 and bAMT = 250.5 need a stored quantity of 10 and an amount of
            ' 250.5; any difference gives no rows and the routine exits.
            strsql9 = "select  packdetail.* from packdetail where invno ='" & Replace(packingnumber.Trim, "'", "''") & "' and pno1 = " & PNO1.ToString.Trim &
                " and batchno = '" & Replace(BATCH.Trim, "'", "''") & "' and quantity=" & p.ToString.Trim & " and amount = " & bAMT.ToString.Trim & " and productpos = " & REKSNO.ToString.Trim

            ' Static cursor with pessimistic locking (3, 2) so the matched records can be deleted
            ' through this recordset.
            dr.Open(strsql9, pms.G_Con, 3, 2)
            GDN = String.Empty
            ' Each matched record is copied into the form and then deleted. When several records
            ' match, the controls, GDN and cnumm end up holding the last one.
            If dr.RecordCount > 0 Then
                dr.MoveFirst()
                Do While dr.EOF = False

                    ' GDN stays empty when no godown is recorded, and the godown stock update
                    ' below is then skipped.
                    If Not IsDBNull(dr.Fields("godownname").Value) Then
                        GDN = dr.Fields("godownname").Value.ToString.Trim
                    Else
                        GDN = ""
                    End If
                    If Not IsDBNull(dr.Fields("mrp").Value) Then
                        cnumm = Val(dr.Fields("mrp").Value)
                    Else
                        cnumm = 0
                    End If

                    If Not IsDBNull(dr.Fields("packing").Value) Then
                        myform.Text51.Text = dr.Fields("packing").Value
                    Else
                        myform.Text51.Text = ""
                    End If

                    If Not IsDBNull(dr.Fields("packingrate").Value) Then
                        myform.Text51.Tag = dr.Fields("packingrate").Value
                    Else
                        myform.Text51.Tag = ""
                    End If

                    If Not IsDBNull(dr.Fields("taxper").Value) Then
                        myform.Text47.Text = dr.Fields("taxper").Value
                    Else
                        myform.Text47.Text = ""
                    End If

                    myform.Text33.Text = dr.Fields("discount").Value

                    myform.Text59.Text = dr.Fields("discountrs").Value

                    If Not IsDBNull(dr.Fields("plantaxdis").Value) Then
                        myform.Text54.Text = dr.Fields("plantaxdis").Value
                    Else
                        myform.Text54.Text = ""
                    End If

                    If Not IsDBNull(dr.Fields("batchtoprint").Value) Then
                        myform.Text1.Text = dr.Fields("batchtoprint").Value
                    Else
                        myform.Text1.Text = ""
                    End If

                    If Not IsDBNull(dr.Fields("batchtoprint2").Value) Then
                        myform.txtBatchToPrint2.Text = dr.Fields("batchtoprint2").Value
                    Else
                        myform.txtBatchToPrint2.Text = ""
                    End If

                    myform.Text35.Text = dr.Fields("tax").Value

                    If Not IsDBNull(dr.Fields("scheme").Value) Then
                        myform.Text42.Text = dr.Fields("scheme").Value
                    Else
                        myform.Text42.Text = ""
                    End If

                    ' Text41 gets orgrate passed through Val and DecimalUpto24Num.
                    myform.Text41.Text = DecimalUpto24Num(Val(dr.Fields("orgrate").Value.ToString))

                    ' A null EntryType matches neither branch, so Check1 keeps its previous state.
                    If dr.Fields("EntryType").Value = True Then
                        myform.Check1.Checked = True
                    Else
                        If dr.Fields("EntryType").Value = False Then
                            myform.Check1.Checked = False
                        End If
                    End If

                    ' The record is deleted before the loop moves on, so no deleted record is
                    ' revisited.
                    dr.Delete()

                    dr.MoveNext()

                    If dr.EOF Then
                        Exit Do
                    End If
                Loop
            Else
                ' With no matching packdetail record, stock, order and grid are left untouched.
                Exit Sub
            End If
            If Not IsNothing(dr) Then
                dr.Close()
            End If


            'UPDATING THE STOCK AC^CORDING TO NEW QTY

            strsql = "update stock" & " set" &
            " " & "quantity = " & "quantity " & "+ " & q.ToString.Trim & " where" & " " & "pno1 = " & PNO1.ToString.Trim & " and" & " " & "batchno = " & "'" & Replace(BATCH.Trim, "'", "''") & "'"
            pms.G_Con.Execute(strsql)
            If GDN.Trim() <> "" Then
                ' The godown update gets the same q plus the mrp taken from the deleted record.
                asUpdateGodownStockFromInvoice(GDN, PNO1, BATCH.Trim(), q, 1, cnumm, "")
            End If


            strsql = ""
            'PACKING REVERSES
            myform.Label80(7).Text = Val(myform.ListGrid.get_TextMatrix(row, 25))
            If Val(myform.Label80(7).Text) > 0 Then
                strsql1 = "select * from orderindetail where sno=" & Val(myform.ListGrid.get_TextMatrix(row, 25)) & " and pno1=" & PNO1
                dr3.Open(strsql1, pms.G_Con, 3)

                If dr3.RecordCount > 0 Then
                    RELQTY = 0.0
                    totqty = 0.0
                    bQty = 0.0
                    RELQTY = dr3.Fields("ReleaseQty").Value
                    totqty = dr3.Fields("quantity").Value + dr3.Fields("free").Value
                    ' bQty = min(q, ReleaseQty), so the released quantity is never reduced by more
                    ' than it holds. Example: q = 13 and ReleaseQty = 8 gives bQty = 8, leaving 0;
                    ' q = 5 gives 3.
                    If Val(q) > RELQTY Then
                        bQty = RELQTY
                    ElseIf q <= RELQTY Then
                        bQty = q
                    End If

                    strsql = "update OrderIndetail" & " set" &
                   " " & "ReleaseQty= ReleaseQty" & "-" & bQty & " where pno1 = " & PNO1.ToString.Trim & " and sno=" & Val(myform.Label80(7).Text)

                    pms.G_Con.Execute(strsql)
                End If
                If Not IsNothing(dr3) Then
                    dr3.Close()
                End If

            End If

            ' Tax details are removed by product position, read from column 14 through txtProdPos.
            mdlTaxDetails.pmsSetTaxDetails_Remove_Account(myform.pmsFrmTaxDetail_pack, myform.txtProdPos.Text)

            ' Columns 14, 20, 21 and 46 are not blanked here, so position, product number, detail
            ' and row status stay in the row.
            myform.ListGrid.set_TextMatrix(row, 0, "")
            myform.ListGrid.set_TextMatrix(row, 1, "")
            myform.ListGrid.set_TextMatrix(row, 3, "")
            myform.ListGrid.set_TextMatrix(row, 8, "")
            myform.ListGrid.set_TextMatrix(row, 7, "")
            myform.ListGrid.set_TextMatrix(row, 2, "")
            myform.ListGrid.set_TextMatrix(row, 5, "")
            myform.ListGrid.set_TextMatrix(row, 4, "")
            myform.ListGrid.set_TextMatrix(row, 6, "")
            myform.ListGrid.set_TextMatrix(row, 9, "")
            myform.ListGrid.set_TextMatrix(row, 10, "")
            myform.ListGrid.set_TextMatrix(row, 11, "")
            myform.ListGrid.set_TextMatrix(row, 12, "")
            myform.ListGrid.set_TextMatrix(row, 13, "")
            myform.ListGrid.set_TextMatrix(row, 15, "")
            myform.ListGrid.set_TextMatrix(row, 16, "")
            myform.ListGrid.set_TextMatrix(row, 17, "")
            myform.ListGrid.set_TextMatrix(row, 18, "")
            myform.ListGrid.set_TextMatrix(row, 19, "")
            myform.ListGrid.set_TextMatrix(row, 22, "")
            myform.ListGrid.set_TextMatrix(row, 23, "")
            myform.ListGrid.set_TextMatrix(row, 24, "")
            myform.ListGrid.set_TextMatrix(row, 25, "")
            myform.ListGrid.set_TextMatrix(row, 26, "")
            myform.ListGrid.set_TextMatrix(row, 27, "")
            myform.ListGrid.set_TextMatrix(row, 28, "")
            myform.ListGrid.set_TextMatrix(row, 29, "")
            myform.ListGrid.set_TextMatrix(row, 30, "")
            myform.ListGrid.set_TextMatrix(row, 31, "")
            myform.ListGrid.set_TextMatrix(row, 32, "")
            myform.ListGrid.set_TextMatrix(row, 33, "")
            myform.ListGrid.set_TextMatrix(row, 34, "")
            myform.ListGrid.set_TextMatrix(row, 35, "")
            myform.ListGrid.set_TextMatrix(row, 36, "")
            myform.ListGrid.set_TextMatrix(row, 37, "")
            myform.ListGrid.set_TextMatrix(row, 38, "")
            myform.ListGrid.set_TextMatrix(row, 39, "")
            myform.ListGrid.set_TextMatrix(row, 40, "")
            myform.ListGrid.set_TextMatrix(row, 41, "")
            myform.ListGrid.set_TextMatrix(row, 42, "")
            myform.ListGrid.set_TextMatrix(row, 43, "")
            myform.ListGrid.set_TextMatrix(row, 44, "")
            myform.ListGrid.set_TextMatrix(row, 45, "")

            ' These two helpers run after the row is blanked and before the header is written, so
            ' the form values saved below are whatever they leave on the form.
            asPrepaidFlxGridForPackingSlip(myform)
            asCalculatePackingItems300913(myform)

            ' The pack header is rewritten only if it exists. With no header, nothing is saved.
            strsql2 = "select * from pack where invno='" & Replace(packingnumber, "'", "''") & "'"
            dr11.Open(strsql2, pms.G_Con, 3, 2)

            rk1 = dr11.RecordCount
            If rk1 > 0 Then

                dr11.Fields("noitem").Value = Val(myform.Text20.Text)

                ' A blank due-date mask stores Nothing. Otherwise CDate parses the text.
                If IsMaskDateBlank(myform.Text18) = True Then
                    dr11.Fields("duedate").Value = Nothing
                Else
                    dr11.Fields("duedate").Value = CDate(myform.Text18.Text)
                End If
                dr11.Fields("remarks").Value = myform.Text37.Text
                sno = 0
                ' The salesperson number is written only when Cutting returns a positive value.
                ' Otherwise the stored value is kept.
                sno = Cutting(myform.Text44)
                If sno > 0 Then
                    dr11.Fields("salespersonno").Value = sno
                End If
                ' Money fields use the format "########0.00", giving two decimals. Example: 1234.5
                ' becomes "1234.50".
                dr11.Fields("total").Value = Format(Val(myform.Text12.Text), "########0.00")
                dr11.Fields("cashdiscountper").Value = Val(myform.Text11.Text)
                dr11.Fields("cashdiscount").Value = Val(myform.Text10.Text)

                dr11.Fields("frieght").Value = Val(myform.Text31.Text)

                dr11.Fields("masterdis").Value = Format(Val(myform.Text57.Text), "########0.00")
                dr11.Fields("mastertax").Value = myform.Text39.Text
                dr11.Fields("prodwisetax").Value = Val(myform.Text40.Text)
                dr11.Fields("prodwisediscount").Value = Val(myform.Text4.Text)
                dr11.Fields("address1").Value = myform.Text2.Text
                dr11.Fields("address2").Value = myform.Text3.Text
                dr11.Fields("roundedoff").Value = Format(Val(myform.Text52.Text), "########0.00")
                dr11.Fields("cnoofitem").Value = Val(myform.Text67.Text)
                dr11.Fields("camount").Value = Format(Val(myform.Text63.Text), "########0.00")
                dr11.Fields("cprodtax").Value = Format(Val(myform.Text66.Text), "########0.00")
                dr11.Fields("cproddiscount").Value = Format(Val(myform.Text65.Text), "########0.00")
                dr11.Fields("cgross").Value = Format(Val(myform.Text64.Text), "########0.00")

                ' Only "Cash" (1) and "Credit" (2) set invoicetype. Any other text leaves the
                ' stored type unchanged.
                If myform.Text36.Text = "Cash" Then
                    dr11.Fields("invoicetype").Value = 1
                Else
                    If myform.Text36.Text = "Credit" Then
                        dr11.Fields("invoicetype").Value = 2
                    End If
                End If

                dr11.Fields("gross").Value = Val(myform.Text14.Text)

                dr11.Update()
            End If

            If Not IsNothing(dr11) Then
                dr11.Close()
            End If

            ' The stoponrate parameter decides whether focus goes to the rate box or the quantity
            ' box.
            If GetParameterDataTable("stoponrate", False, 0) = True Then
                myform.Text8.Focus()
            Else
                myform.Text23.Focus()
            End If

            myform.Check8.CheckState = Windows.Forms.CheckState.Checked
            myform.Check8.CheckState = Windows.Forms.CheckState.Checked

        End If
        ' Check33 is set even when the outer block was skipped.
        myform.Check33.Checked = True

        vlDic = String.Empty
        vlDic = ""

        ' Collects column 0 of the grid rows into a comma list, skipping row indexes 20, 14 and
        ' 46. The list is used only to check whether any product row remains.
        For k = 0 To myform.ListGrid.Rows - 1
            If k = 20 Or k = 14 Or k = 46 Then Continue For
            If myform.ListGrid.get_TextMatrix(k, 0) <> "" Then
                If vlDic = "" Then
                    vlDic = myform.ListGrid.get_TextMatrix(k, 0)
                Else
                    vlDic = vlDic & "," & myform.ListGrid.get_TextMatrix(k, 0)
                End If
            End If
        Next

        ' In Modify mode, an unmarked row or one marked "M" becomes "D". A row already carrying
        ' another status keeps it.
        If myform.Command2.Text = "&Modify" Then
            If myform.ListGrid.get_TextMatrix(row, 46).ToString.Trim = "" Or myform.ListGrid.get_TextMatrix(row, 46).ToString.Trim = "M" Then
                myform.ListGrid.set_TextMatrix(row, 46, "D")
            End If
        End If

        ' With no product rows left, the slip's tax details and header are deleted, and the
        ' buttons switch back to Accept mode for a new entry.
        If vlDic = "" Then
            mdlTaxDetails.pmsSaveModifyTaxDetails(myform.pmsFrmTaxDetail_pack, "DELETE", "PACK", myform.Text5.Text, 0)
            pms.G_Con.Execute("Delete * from pack where invno='" & Replace(myform.Text5.Text, "'", "''") & "'")
            myform.Command2.Text = "&Accept"
            myform.Command4.Text = "Accept &Print"
        End If

        ' All locals are reset and the recordset references released before the routine returns.
        sno = 0
        strsql1 = Nothing
        strsql = Nothing
        q = 0
        p = 0
        REKSNO = 0
        FREE = 0
        bAMT = 0
        BATCH = Nothing
        PNO1 = 0
        packingnumber = Nothing
        row = 0
        dr11 = Nothing
        dr = Nothing
        rk1 = 0
        dr3 = Nothing
        AAA = Nothing
        pno = 0
        QNO = Nothing
        strsql22 = Nothing
        RELQTY = 0
        totqty = 0
        bQty = 0
        k = 0
        vlDic = Nothing
        strsql9 = Nothing
        strsql2 = Nothing
    End Sub

End Module
