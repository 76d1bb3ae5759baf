' Pulls one saved line of a purchase challan back out of the database so the user can edit it. The
' selected grid row is checked for a lock and validated. Its amounts are taken out of the header
' totals, and its values are copied into the entry controls. Its challandetail rows are then
' deleted, its quantity is taken out of stock, and the challan header is rewritten. The grid row
' is cleared except for the key columns, and if no row still holds a product, the whole challan
' and its tax details are deleted. Because of On Error Resume Next, any step that fails is skipped
' and the rest still run.
Partial Module Module1500

    Public Sub PurchaseChaListAddup(ByRef myform As Object, ByVal pmsFrmPURChallanObject As pmsFrmDistributionObj)
        ''  This Sub is used for Add/modify Detail In 'PurChallan' Form
        On Error Resume Next
        Dim mainsno As String
        Dim fquantity As Double
        Dim fundernew As Double
        Dim fprodpos As Integer
        Dim fTotal As Double

        Dim fbatchno As String
        Dim fpno1 As Integer
        Dim pno1 As Integer
        Dim i As Integer

        Dim SqlStr As String
        Dim q1, h1 As Microsoft.Office.Interop.Access.Dao.Recordset
        'Check For Invoice opened another window or another user and is allowed in batch entry
        Dim MsgStr As String
        MsgStr = "challan" & myform.Text26.Text
        ' The lock key is "challan" plus the challan number, checked against this window's handle,
        ' so the same challan open elsewhere blocks the edit before anything changes.
        If asCheckUsedInvoice(MsgStr, myform.Handle.ToInt32) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            GoTo Exit_Sub
        End If
        mainsno = myform.Text26.Text
        fpno1 = myform.ListGrid.Row
        ' A True result from the validation aborts the edit before any total or record is touched.
        If PurchaseChaComboValidate(mainsno) Then
            GoTo Exit_Sub

        End If

        ' An empty column 0 means the selected row holds no product, so there is nothing to take
        ' out.
        If myform.ListGrid.get_TextMatrix(fpno1, 0) = "" Then
            GoTo Exit_Sub
        End If
        'Save Items In Details
        myform.Text20.Text = Val(myform.Text20.Text) - 1
        myform.Text12.Text = Val(myform.Text12.Text) - Val(myform.ListGrid.get_TextMatrix(fpno1, 9))
        myform.Text42.Text = Val(myform.Text42.Text) - Val(myform.ListGrid.get_TextMatrix(fpno1, 19)) 'FoodTax
        myform.Text63.Text = Val(myform.Text63.Text) - Val(myform.ListGrid.get_TextMatrix(fpno1, 25)) 'Excise Amount
        myform.Text43.Text = Val(myform.Text43.Text) - Val(myform.ListGrid.get_TextMatrix(fpno1, 18))
        ' The product number is taken from the column 0 text through DateFormatDll.Cutting1 and
        ' converted with CInt. It is later used as the pno1 key for challandetail and stock.
        pno1 = CInt(DateFormatDll.Cutting1(myform.ListGrid.get_TextMatrix(fpno1, 0)))
        myform.Text7.Text = pno1
        fbatchno = myform.ListGrid.get_TextMatrix(fpno1, 1)
        fTotal = myform.ListGrid.get_TextMatrix(fpno1, 9)
        ' In Modify mode the grid is widened to 58 columns if needed. The row's product number,
        ' column 1 and column 7 are kept in columns 55 to 57, which the clearing loop further down
        ' leaves untouched.
        If myform.Command2.Text = "&Modify" Then
            If myform.ListGrid.get_Cols < 58 Then myform.ListGrid.set_Cols(58)
            myform.ListGrid.set_TextMatrix(fpno1, 55, pno1)
            myform.ListGrid.set_TextMatrix(fpno1, 56, fbatchno)
            myform.ListGrid.set_TextMatrix(fpno1, 57, myform.ListGrid.get_TextMatrix(fpno1, 7))


        End If
        ' Keeps the column 0 text up to its last space, so "Soap Bar 120" gives "Soap Bar". With
        ' no space, LastIndexOf gives -1, Substring throws, and the line is skipped.
        myform.TextPrd.Text = myform.ListGrid.get_TextMatrix(fpno1, 0).Substring(0, myform.ListGrid.get_TextMatrix(fpno1, 0).LastIndexOf(" ")).Trim
        myform.Text13.Text = myform.ListGrid.get_TextMatrix(fpno1, 1)
        myform.Text23.Text = myform.ListGrid.get_TextMatrix(fpno1, 2) 'batchno
        myform.Text8.Text = myform.ListGrid.get_TextMatrix(fpno1, 3) 'qtyfree
        myform.Text22.Text = myform.ListGrid.get_TextMatrix(fpno1, 4) 'qtybilled
        myform.Text21.Text = myform.ListGrid.get_TextMatrix(fpno1, 5) 'freeesper
        myform.Text66.Text = myform.ListGrid.get_TextMatrix(fpno1, 6) 'rate
        myform.Text37.Text = myform.ListGrid.get_TextMatrix(fpno1, 7) 'mrp
        myform.Text1.Text = myform.ListGrid.get_TextMatrix(fpno1, 8) 'netrate
        myform.Text9.Text = myform.ListGrid.get_TextMatrix(fpno1, 9) 'total
        myform.Text3.Text = myform.ListGrid.get_TextMatrix(fpno1, 10) 'vatper
        myform.Combo10.Text = myform.ListGrid.get_TextMatrix(fpno1, 11) 'vatamt
        myform.Text4.Text = myform.ListGrid.get_TextMatrix(fpno1, 12) 'cstper
        myform.Text18.Text = myform.ListGrid.get_TextMatrix(fpno1, 13) 'cstamt
        myform.Text16.Text = myform.ListGrid.get_TextMatrix(fpno1, 14) 'presentvouno
        myform.Text38.Text = myform.ListGrid.get_TextMatrix(fpno1, 15) 'presentvoudate
        myform.Text41.Text = myform.ListGrid.get_TextMatrix(fpno1, 16) 'scheme
        myform.Combo7.Text = myform.ListGrid.get_TextMatrix(fpno1, 17) 'godowncode
        myform.Text36.Text = myform.ListGrid.get_TextMatrix(fpno1, 18) 'purdisc
        myform.Text35.Text = myform.ListGrid.get_TextMatrix(fpno1, 19) 'schdisc
        myform.Text19.Text = myform.ListGrid.get_TextMatrix(fpno1, 20) 'disccommon
        myform.Text2.Text = myform.ListGrid.get_TextMatrix(fpno1, 21) 'unapprovedinvno
        myform.Text24.Text = myform.ListGrid.get_TextMatrix(fpno1, 22) 'unapprovedinvdate
        myform.Text60.Text = myform.ListGrid.get_TextMatrix(fpno1, 23) 'supratecheck
        myform.Text61.Text = myform.ListGrid.get_TextMatrix(fpno1, 24) 'birla disc
        myform.Text62.Text = myform.ListGrid.get_TextMatrix(fpno1, 25) 'excise amt
        myform.Text65.Text = myform.ListGrid.get_TextMatrix(fpno1, 26) 'unitperpack
        ' Column 27 holding 1 checks the box; any other value clears it.
        If myform.ListGrid.get_TextMatrix(fpno1, 27) = 1 Then
            myform.Check1.CheckState = 1
        Else
            myform.Check1.CheckState = 0
        End If
        ' The row index is kept in a text box so other code can find which grid row is being
        ' edited.
        myform.Text80.Text = fpno1.ToString()
        myform.MaskEdBox2.Text = myform.ListGrid.get_TextMatrix(fpno1, 29)
        myform.Text88.Text = myform.ListGrid.get_TextMatrix(fpno1, 30) 'pkgsinpurunit
        myform.Text90.Text = myform.ListGrid.get_TextMatrix(fpno1, 31) 'unitspkgpurunit
        myform.CmbTax(0).Text = myform.ListGrid.get_TextMatrix(fpno1, 32) 'taxstype
        myform.CmbTax(1).Text = myform.ListGrid.get_TextMatrix(fpno1, 33) 'gostype
        myform.txtDiscCommon(4).Text = myform.ListGrid.get_TextMatrix(fpno1, 39) 'cashdisc
        myform.txtDiscCommon(12).Text = myform.ListGrid.get_TextMatrix(fpno1, 40) 'vatdisc
        myform.txtDiscCommon(5).Text = myform.ListGrid.get_TextMatrix(fpno1, 41) 'cddisc
        myform.txtDiscCommon(13).Text = myform.ListGrid.get_TextMatrix(fpno1, 42) 'billdisc
        myform.txtDiscCommon(6).Text = myform.ListGrid.get_TextMatrix(fpno1, 43) 'milkdisc
        myform.txtDiscCommon(14).Text = myform.ListGrid.get_TextMatrix(fpno1, 44) 'invoicedisc
        myform.txtDiscCommon(7).Text = myform.ListGrid.get_TextMatrix(fpno1, 45) 'suppdisc
        myform.txtDiscCommon(15).Text = myform.ListGrid.get_TextMatrix(fpno1, 46) 'tcsdisc
        myform.txtDiscCommon(0).Text = myform.ListGrid.get_TextMatrix(fpno1, 47) 'tobaccodisc
        myform.txtDiscCommon(1).Text = myform.ListGrid.get_TextMatrix(fpno1, 48) 'servicedisc
        myform.txtDiscCommon(2).Text = myform.ListGrid.get_TextMatrix(fpno1, 49)
        myform.txtDiscCommon(3).Text = myform.ListGrid.get_TextMatrix(fpno1, 50) 'addsubdisc
        myform.txtBatchTo.Text = myform.ListGrid.get_TextMatrix(fpno1, 52) 'batchno1
        myform.txtBatchTo2.Text = myform.ListGrid.get_TextMatrix(fpno1, 53) 'batchno2
        myform.txtPrdDisc.Text = myform.ListGrid.get_TextMatrix(fpno1, 54)
        fprodpos = myform.ListGrid.get_TextMatrix(fpno1, 28)
        myform.txtProdPos.Text = fprodpos
        ' The billed quantity is one of the keys for matching the challandetail row to delete.
        fquantity = Val(myform.ListGrid.get_TextMatrix(fpno1, 4))
        ' The stock reduction is columns 4, 5 and 8 added together. For example, 10 + 2 + 0 gives
        ' 12 units taken out of stock below.
        fundernew = Val(myform.ListGrid.get_TextMatrix(fpno1, 4)) + Val(myform.ListGrid.get_TextMatrix(fpno1, 5)) + Val(myform.ListGrid.get_TextMatrix(fpno1, 8))

        '''''''''''''''''''''' For Multi Unit Purchase
        If pms.sectorId = 5 Or myform.useMultiUnit = 1 Then
            Dim cMultiUnit As New pmsClsMultiUnit_UC
            With cMultiUnit
                .dmAddUpMultiUnitList(myform.PmsUCMultiUnit1, _
                                  myform.Text22, myform.dtMUnitPurchl, CLng(pno1), _
                                  myform.ListGrid.get_TextMatrix(fpno1, 28), CStr(myform.ListGrid.get_TextMatrix(fpno1, 1)), myform.lblUnitNo.Text, _
                                  myform.txtStripBoxLocation, False, myform.lblpack.Text, False, myform.Text21.Name, myform.Text8.Name, myform.Text22.Name, myform.txtMUnitShow)
            End With
        End If
        '''''''''''''''''''''' For Multi Unit Purchase - End

        SqlStr = "select  challandetail.* from challandetail where sno ='" & Replace(mainsno.Trim, "'", "''") & "' " _
         & "and pno1 = " & pno1 & " and batchno = '" & Replace(fbatchno.Trim, "'", "''") & "' " _
         & "and qtybilled=" & fquantity & " and total = " & fTotal & " and productpos = " & fprodpos

        q1 = pms.Db.OpenRecordset(SqlStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If q1.RecordCount > 0 Then
            q1.MoveFirst()
            ' Each matched row is deleted in its own transaction, then the recordset moves on. The
            ' loop ends once EOF is reached, so duplicates with equal keys are all removed.
            Do While Not q1.EOF
                DAODBEngine_definst.Workspaces(0).BeginTrans()

                q1.Delete()
                DAODBEngine_definst.Workspaces(0).CommitTrans()
                q1.MoveNext()
                If q1.EOF Then
                    Exit Do
                End If
            Loop
        End If

        DAODBEngine_definst.Workspaces(0).BeginTrans()

        ' Takes the summed quantity from the stock row for this product and column 1 value, inside
        ' a single transaction.
        SqlStr = "update stock set quantity = quantity - " & fundernew & " where pno1 = " & pno1 & " and batchno = '" & Replace(fbatchno.Trim, "'", "''") & "'"
        pms.Db.Execute(SqlStr)
        DAODBEngine_definst.Workspaces(0).CommitTrans()

        ' Godown stock is adjusted only when the godown combo is shown and the row names a godown
        ' in column 17. The call passes mode "M" and column 2.
        If myform.Combo7.Visible = True Then
            If Trim(myform.ListGrid.get_TextMatrix(fpno1, 17)) <> "" Then
                dmSaveGodownStock(0, pno1, fbatchno.Trim, fundernew, Val(myform.ListGrid.get_TextMatrix(fpno1, 2)), Trim(myform.ListGrid.get_TextMatrix(fpno1, 17)), "M", "")
            End If
        End If

        ' The challan header is found by sno equal to the challan number. It is rewritten from the
        ' form so the reduced totals and counts are stored.
        h1 = pms.Db.OpenRecordset("select challan.* from challan where sno ='" & Replace(mainsno, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If h1.RecordCount > 0 Then
            h1.Edit()
            h1.Fields("invno").Value = myform.Text5.Text
            If IsMaskDateBlank(myform.Text6) = True Then
                h1.Fields("invdate").Value = Nothing
            Else
                h1.Fields("invdate").Value = CDate(myform.Text6.Text)
            End If
            h1.Fields("challanno").Value = myform.Text7.Text
            If IsMaskDateBlank(myform.Text29) = True Then
                h1.Fields("challandate").Value = Nothing
            Else
                h1.Fields("challandate").Value = CDate(myform.Text29.Text)
            End If
            h1.Fields("noitem").Value = Val(myform.Text20.Text)
            h1.Fields("total").Value = Val(myform.Text12.Text)
            h1.Fields("cashdiscountper").Value = Val(myform.Text15.Text)
            h1.Fields("cashdiscountamount").Value = Val(myform.Text10.Text)
            h1.Fields("cashdiscounton").Value = Val(myform.Text45.Text)
            Dim pcode1 As Integer
            Dim pname As String
            pcode1 = 0
            pname = myform.txtPname.Text
            ' An empty party name leaves the sub at once, so Update is not called and the header
            ' edits above are not written.
            If pname = "" Then
                Exit Sub
            End If
            pcode1 = myform.txtPcode.Text
            h1.Fields("pcode").Value = CInt(pcode1)
            h1.Fields("transport").Value = pmsFrmPURChallanObject.Text29.Text
            h1.Fields("lrno").Value = pmsFrmPURChallanObject.Text26.Text
            If IsMaskDateBlank(pmsFrmPURChallanObject.Text30) = True Then
                h1.Fields("lrdate").Value = Nothing
            Else
                h1.Fields("lrdate").Value = CDate(pmsFrmPURChallanObject.Text30.Text)
            End If
            h1.Fields("noofcases").Value = pmsFrmPURChallanObject.Text25.Text
            h1.Fields("remarks").Value = myform.Text28.Text
            h1.Fields("rdpermitno").Value = pmsFrmPURChallanObject.txtRDPermit.Text
            h1.Fields("prodtax").Value = Format(Val(myform.Text42.Text), "########0.00")
            h1.Fields("ExciseAmt").Value = Format(Val(myform.Text63.Text), "########0.00")
            h1.Fields("proddis").Value = Format(Val(myform.Text43.Text), "########0.00")
            If IsMaskDateBlank(myform.Text11) = True Then
                h1.Fields("duedate").Value = Nothing
            Else
                ' The due date is written as a dd/MM/yyyy formatted string, while the other dates
                ' go through CDate.
                h1.Fields("duedate").Value = Format(myform.Text11.Text, "dd/MM/yyyy")
            End If
            h1.Fields("invamt").Value = Format(Val(myform.Text39.Text), "########0.00")
            h1.Fields("invamtother").Value = Format(Val(myform.Text33.Text), "########0.00")
            If myform.Option1.Checked = True Then
                h1.Fields("message").Value = 1
            Else
                h1.Fields("message").Value = 0
            End If
            h1.Fields("frieght").Value = Val(myform.Text25.Text)
            h1.Fields("otheradj").Value = Val(myform.Text44.Text)
            h1.Fields("roundedoff").Value = Val(myform.Text46.Text)
            If IsMaskDateBlank(myform.Text29) = True Then
                h1.Fields("sdate").Value = Nothing
            Else
                h1.Fields("sdate").Value = CDate(myform.Text29.Text)
            End If
            ' CASH stores 1 and CREDIT stores 2. Any other text leaves the stored invoice type as
            ' it was.
            If myform.Combo9.Text.ToUpper = "CASH" Then
                h1.Fields("invoicetype").Value = 1
            Else
                If UCase(myform.Combo9.Text) = "CREDIT" Then
                    h1.Fields("invoicetype").Value = 2
                End If
            End If
            h1.Fields("gross").Value = Val(myform.Text14.Text)
            h1.Fields("openloc").Value = False
            DAODBEngine_definst.Workspaces(0).BeginTrans()

            h1.Update()

            DAODBEngine_definst.Workspaces(0).CommitTrans()
        End If

        ' Removes this line's tax entries from the tax detail form, keyed by the product position
        ' shown in the text box.
        pmsSetTaxDetails_Remove_Account(myform.pmsFrmTaxDetail_CHAL, myform.txtProdPos.Text)

        If myform.Combo7.Visible = True Then
            ' Rechecks godown stock for this product and column 1 value after the change.
            Call asVerifyStockGodown(pno1, fbatchno, False)
        End If


        Dim TaxCode As String
        TaxCode = String.Empty

        ' Delete Item In Records
        TaxCode = ""
        ' Blanks the edited row except columns 28, 38, 51 and 55 to 57. This keeps the product
        ' position, the status marker and the key columns saved in Modify mode.
        For i = 0 To myform.ListGrid.get_Cols - 1
            If i = 28 Or i = 38 Or i = 51 Or i = 55 Or i = 56 Or i = 57 Then Continue For
            myform.ListGrid.set_TextMatrix(fpno1, i, "")
        Next
        ' Joins column 0 of every non-empty row with commas. Only whether the result is empty is
        ' used, to tell if any line remains.
        For i = 0 To myform.ListGrid.Rows - 1
            If myform.ListGrid.get_TextMatrix(i, 0) <> "" Then
                If TaxCode = "" Then
                    TaxCode = myform.ListGrid.get_TextMatrix(i, 0)
                Else
                    TaxCode = TaxCode & "," & myform.ListGrid.get_TextMatrix(i, 0)
                End If
            End If
        Next


        If myform.Command2.Text = "&Modify" Then



            ' A blank or "M" marker becomes "D" for the edited row; any other marker is left as it
            ' is.
            If myform.ListGrid.get_TextMatrix(fpno1, 51).ToString.Trim = "" Or myform.ListGrid.get_TextMatrix(fpno1, 51).ToString.Trim = "M" Then
                myform.ListGrid.set_TextMatrix(fpno1, 51, "D")
            End If

        End If
        myform.Text10.Text = ""
        myform.Text14.Text = ""
        myform.Text45.Text = ""


        ' With more than one discount setting, the discount frame is placed beside Text2, just
        ' above the bottom of Frame1, and shown on top.
        If multiDiscountPurCha > 1 Then
            myform._Frame1_3.Left = myform.Text2.Left - 5
            myform._Frame1_3.Top = myform.Frame1.Bottom - 88
            myform._Frame1_3.BringToFront()
            myform._Frame1_3.Visible = True
        End If

        ' With a value in TextPPlan, focus goes to the control that follows the product box;
        ' otherwise it goes to Text23.
        If myform.TextPPlan.Text.ToString.Trim.Length > 0 Then
            Dim cntrl As System.Windows.Forms.Control = Sk_GetNextControl(myform.TextPrd)
            cntrl.Focus()
        Else
            myform.Text23.Focus()
        End If

        myform.Text23.Focus()
        ' When no row still holds a product, the challan's tax details are deleted. The challan
        ' header matching invno is removed, and the buttons go back to Accept so the next save
        ' adds a new challan.
        If TaxCode = "" Then

            Call pmsSaveModifyTaxDetails(myform.pmsFrmTaxDetail_CHAL, "DELETE", "CHAL", myform.Text26.Text, 0)

            pms.G_Con.Execute("Delete * from challan where invno='" & Replace(myform.Text26.Text, "'", "''") & "'")


            myform.Command2.Text = "&Accept"
            myform.Command4.Text = "Accept &Print"

        End If
Exit_Sub:
    End Sub


End Module
