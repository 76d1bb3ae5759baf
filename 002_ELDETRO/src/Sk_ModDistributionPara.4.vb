' Loads one saved invoice print layout, named by the text in Text1, from two tables into
' Sk_FrmDistributionPara for editing. The form's boxes are blanked first. Then
' distributionparameter supplies most header flags, body columns, footer lines and page settings,
' and distributionpara supplies the remaining particulars and several size and style values. If
' the first table has a match, the form is filled, particulars 0 to 46 that end up unchecked are
' blanked again, and the form enters modify mode; otherwise Sk_DefaultDistributionPara is called
' and the form enters accept mode. Any runtime error resumes at the next statement.
Imports ADODB
Partial Module Sk_ModDistributionPara

    ''' <summary>
    ''' Call this only once Text1 holds the record name, because that text is the sole key for both
    ''' queries. The method returns nothing. Its result is the state of the form's controls, plus
    ''' the cmdAcptPara caption and the visibility of Check1, which together show whether an
    ''' existing record was found.
    ''' </summary>
    Public Sub Sk_ReadDistributionPara()
        ' From here on any error jumps to L0, where Resume Next continues with the following
        ' statement. A missing column, an empty RsPara or a failed conversion therefore never
        ' stops the load. Only the failing statement is dropped; the remaining controls are still
        ' filled and the connection is still closed.
        On Error GoTo L0
        ' The connection is opened and closed within this call, and nothing from it outlives the
        ' method.
        Dim CON As ADODB.Connection
        ' In VB.NET this single Dim gives both names the Recordset type. RsTemp holds the
        ' distributionparameter row and RsPara the distributionpara row. After Open each sits on
        ' its first matching row, and every Fields read below uses that row, so any further rows
        ' with the same name are ignored.
        Dim RsTemp, RsPara As ADODB.Recordset
        Dim sqlstring As String = String.Empty
        Dim strSqlP As String = String.Empty
        ' Typed Object so the clearing loop can set Text and Checked through late binding on
        ' whatever control it meets.
        Dim Ctrl As Object
        ' Loop index for the final pass that blanks the unchecked particulars 0 to 46.
        Dim i As Integer
        ' Row count of distributionparameter; this count alone decides between modify mode and
        ' default mode.
        Dim counttmp As Integer
        Dim countParatmp As Integer
        ' Every leading-dot member resolves to Sk_FrmDistributionPara until End With. That
        ' includes the closing of the recordsets and the connection, which runs after both
        ' branches.
        With Sk_FrmDistributionPara
            ' New Connection and New Recordset resolve to the ADODB types through the Imports at
            ' the top of the file.
            CON = New Connection
            RsTemp = New Recordset
            RsPara = New Recordset
            ' ADOStrcnn supplies the connection string. If Open fails, the handler resumes, both
            ' recordset opens fail on the closed connection, and RecordCount errors too. counttmp
            ' then keeps its initial 0, so the form falls through to the default branch.
            CON.Open(ADOStrcnn)

            ' Check1 starts every load unchecked. Later only its visibility changes: it is shown
            ' for a found record and hidden for a new one.
            .Check1.Checked = False

            ' Every text box and check box in the form's Controls collection is cleared before
            ' anything is read. Without this, a column that fails to read would leave the
            ' previously loaded record's value showing in that control.
            For Each Ctrl In Sk_FrmDistributionPara.Controls
                ' Text1 is left alone because both queries below are built from its text; blanking
                ' it here would make them search for an empty name.
                If Ctrl.Name <> "Text1" Then

                    ' The TypeOf tests keep each late-bound assignment to controls that have the
                    ' property: Text is set only on text boxes and Checked only on check boxes.
                    ' Controls of any other type keep their current state.
                    If TypeOf Ctrl Is TextBox Then
                        Ctrl.Text = ""
                    End If

                    If TypeOf Ctrl Is CheckBox Then
                        Ctrl.Checked = False
                    End If

                End If

            Next

            ' Trim removes stray spaces from the typed name, and Replace doubles each single quote
            ' so the name stays inside the SQL string literal. For example, a typed value of A'B
            ' with surrounding spaces becomes the literal 'A''B'. Ltrim(Rtrim(...)) on the column
            ' side lets rows stored with padding match the same name.
            sqlstring = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & .Text1.Text.Trim().Replace("'", "''") & "'"
            ' A static cursor makes RecordCount return the true number of matching rows. With a
            ' forward-only cursor ADO reports -1 there, and the counttmp test below would then
            ' always choose the default branch.
            RsTemp.Open(sqlstring, CON, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            ' distributionpara is filtered by the same trimmed name, so both halves of one layout
            ' are expected under identical record names.
            strSqlP = "Select * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & .Text1.Text.Trim().Replace("'", "''") & "'"
            RsPara.Open(strSqlP, CON, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            ' RecordCount is read right after Open, while the static cursor holds the full result;
            ' 0 means no layout with this name has been saved yet.
            counttmp = RsTemp.RecordCount
            countParatmp = RsPara.RecordCount

            ' Only the distributionparameter count selects this branch. If that table has the row
            ' but distributionpara does not, RsPara is empty and every RsPara read below raises an
            ' error that the handler absorbs. The text boxes fed from RsPara therefore keep the
            ' blank left by the clearing loop.
            If counttmp > 0 Then 'Modify
                'To Check beforeinvoicehead
                If Not IsDBNull(RsTemp.Fields("beforeinvoicehead").Value) Then
                    ' The IsDBNull test comes first because a DBNull cannot be converted to the
                    ' String that Text expects; that conversion would fail and the handler would
                    ' drop the statement. Null and empty both end as an empty box, and only a
                    ' non-empty value is copied.
                    If RsTemp.Fields("beforeinvoicehead").Value <> "" Then
                        ' Here the raw Value is compared with an empty string, while most later
                        ' blocks compare Value.ToString; for a text column both forms give the
                        ' same outcome.
                        .TxtBeforeInvoicePrint.Text = RsTemp.Fields("beforeinvoicehead").Value
                    Else
                        .TxtBeforeInvoicePrint.Text = ""
                    End If
                Else
                    .TxtBeforeInvoicePrint.Text = ""
                End If

                'To Check invoicehead
                If Not IsDBNull(RsTemp.Fields("invoicehead").Value) Then
                    ' ToString turns the column value into a string before the test, so any column
                    ' type is compared the same way; an empty result and a null both leave
                    ' TxtInvoicehead blank.
                    If RsTemp.Fields("invoicehead").Value.ToString <> "" Then
                        .TxtInvoicehead.Text = RsTemp.Fields("invoicehead").Value
                    Else
                        .TxtInvoicehead.Text = ""
                    End If
                Else
                    .TxtInvoicehead.Text = ""
                End If

                'To Check Productorder
                If Not IsDBNull(RsTemp.Fields("Productorder").Value) Then
                    ' Only the null test is applied here. An empty column still produces an empty
                    ' box, so this shorter form behaves like the two-level checks used elsewhere.
                    .TxtProductOrder.Text = RsTemp.Fields("Productorder").Value
                Else
                    .TxtProductOrder.Text = ""
                End If

                'To Check InWordsPosition
                If Not IsDBNull(RsTemp.Fields("InWordsPosition").Value) Then
                    ' The value is assigned to Text, so a numeric column would show as its text
                    ' form; for example, 12 becomes "12".
                    .TxtInWordsPosition.Text = RsTemp.Fields("InWordsPosition").Value
                Else
                    .TxtInWordsPosition.Text = ""
                End If

                'To check productheader  
                If (RsTemp.Fields("productheader").Value = True) Then
                    ' Flags are compared directly with True and, unlike the text columns, have no
                    ' IsDBNull guard. A bit column holding 1 reads as True and checks the box; 0
                    ' reads as False and unchecks it. Each flag is therefore written explicitly
                    ' rather than left from the clearing pass.
                    .ChkProductheader.Checked = True                    'Checkbox checking
                Else
                    .ChkProductheader.Checked = False
                End If

                'To Check Pheadertype
                If Not IsDBNull(RsTemp.Fields("pheadertype").Value) Then
                    .TxtPheadetype.Text = RsTemp.Fields("pheadertype").Value
                Else
                    .TxtPheadetype.Text = ""
                End If

                'To Check Expdateformat
                If Not IsDBNull(RsTemp.Fields("expdateformat").Value) Then
                    ' The expiry date format is held as text; an empty or null value leaves
                    ' TxtExpdateformat blank, which matches what the clearing pass already set.
                    If (RsTemp.Fields("expdateformat").Value.ToString <> "") Then
                        .TxtExpdateformat.Text = RsTemp.Fields("expdateformat").Value
                    Else
                        .TxtExpdateformat.Text = ""
                    End If
                Else
                    .TxtExpdateformat.Text = ""
                End If

                'To check casecalculation  
                If (RsTemp.Fields("casecalculation").Value = True) Then
                    .Chkcasecalculation.Checked = True                    'Checkbox checking
                Else
                    .Chkcasecalculation.Checked = False
                End If

                'To check Totalcases  
                If (RsTemp.Fields("totalcases").Value = True) Then
                    .Chktotalcases.Checked = True                    'Checkbox checking
                Else
                    .Chktotalcases.Checked = False
                End If

                'To check Totalqty  
                If (RsTemp.Fields("totalqty").Value = True) Then
                    .ChkTotalQty.Checked = True                    'Checkbox checking
                Else
                    .ChkTotalQty.Checked = False
                End If

                'To check Totalfree 
                If (RsTemp.Fields("totalfree").Value = True) Then
                    .Chktotalfree.Checked = True                    'Checkbox checking
                Else
                    .Chktotalfree.Checked = False
                End If

                'To check PrintCreditAdj
                If (RsTemp.Fields("printcreditadj").Value = True) Then
                    .ChkPrintCreditAdj.Checked = True                    'Checkbox checking
                Else
                    .ChkPrintCreditAdj.Checked = False
                End If

                'To check printpaymentadj
                If (RsTemp.Fields("printpaymentadj").Value = True) Then
                    .ChkPrintpaymentAdj.Checked = True                    'Checkbox checking
                Else
                    .ChkPrintpaymentAdj.Checked = False
                End If

                'To check privatemarkauto
                If (RsTemp.Fields("privatemarkauto").Value = True) Then
                    .Chkprivatemarkauto.Checked = True                    'Checkbox checking
                Else
                    .Chkprivatemarkauto.Checked = False
                End If

                'To check forcompany
                If (RsTemp.Fields("forcompany").Value = True) Then
                    ' forcompany, companyhead and compheadapp are three separate
                    ' distributionparameter flags, each feeding its own check box; loading one
                    ' never changes another.
                    .ChkForcompany.Checked = True
                Else
                    .ChkForcompany.Checked = False
                End If

                'To Check companyhead
                If (RsTemp.Fields("companyhead").Value = True) Then
                    .Chkcompanyhead.Checked = True
                Else
                    .Chkcompanyhead.Checked = False
                End If


                'To check compheadapp
                If (RsTemp.Fields("compheadapp").Value = True) Then
                    .Chkcompheadapp.Checked = True                    'Checkbox checking
                Else
                    .Chkcompheadapp.Checked = False
                End If

                'TO check cashcredit or total adj
                If (RsTemp.Fields("cashcredit").Value = True) Then
                    .Chkcashcredit.Checked = True
                Else
                    .Chkcashcredit.Checked = False
                End If

                'To check Amountontax
                If (RsTemp.Fields("Amountontax").Value = True) Then
                    .Chkamountontax.Checked = True                    'Checkbox checking
                Else
                    .Chkamountontax.Checked = False
                End If

                'To check Discountbeforetax
                If (RsTemp.Fields("Discountbeforetax").Value = True) Then
                    .ChkDiscountbeforetax.Checked = True                    'Checkbox checking
                Else
                    .ChkDiscountbeforetax.Checked = False
                End If

                'To check printoutstanding
                If (RsTemp.Fields("printoutstanding").Value = True) Then
                    .ChkPrintoutstandings.Checked = True                    'Checkbox checking
                Else
                    .ChkPrintoutstandings.Checked = False
                End If

                'to check 'Amounttotal  
                If (RsTemp.Fields("Amounttotal").Value = True) Then
                    ' Amounttotal, Taxtotal, Discounttotal and Lessnetpayable each map one
                    ' distributionparameter flag to one check box, with no ordering dependence
                    ' between them.
                    .ChkAmounttotal.Checked = True                    'Checkbox checking  
                Else
                    .ChkAmounttotal.Checked = False
                End If

                'to check 'Taxtotal  
                If (RsTemp.Fields("Taxtotal").Value = True) Then
                    .ChkTaxtotal.Checked = True                    'Checkbox checking  
                Else
                    .ChkTaxtotal.Checked = False
                End If

                'to check 'Discounttotal  
                If (RsTemp.Fields("Discounttotal").Value = True) Then
                    .ChkDiscounttotal.Checked = True                    'Checkbox checking  
                Else
                    .ChkDiscounttotal.Checked = False
                End If

                'to check 'Lessnetpayable
                If (RsTemp.Fields("Lessnetpayable").Value = True) Then
                    .ChkLessnetpayable.Checked = True                    'Checkbox checking  
                Else
                    .ChkLessnetpayable.Checked = False
                End If

                'to check 'Full Address
                If (RsTemp.Fields("FullAddress").Value = True) Then
                    .ChkFulladdress.Checked = True                    'Checkbox checking  
                Else
                    .ChkFulladdress.Checked = False
                End If

                'to check 'Actualcases
                If (RsTemp.Fields("Actualcases").Value = True) Then
                    .Chkactualcases.Checked = True                    'Checkbox checking  
                Else
                    .Chkactualcases.Checked = False
                End If

                'to check 'EOE
                If (RsTemp.Fields("E&OE").Value = True) Then
                    ' The column name E&OE is looked up as a literal string, so the ampersand is
                    ' part of the name. The check box it feeds is named EhkEOE.
                    .EhkEOE.Checked = True                    'Checkbox checking  
                Else
                    .EhkEOE.Checked = False
                End If

                'to check 'Multimrp
                If (RsTemp.Fields("Multimrp").Value = True) Then
                    .ChkMultimrp.Checked = True                    'Checkbox checking  
                Else
                    .ChkMultimrp.Checked = False
                End If

                'to check 'QtyWithPack
                If (RsTemp.Fields("Qtywithpack").Value = True) Then
                    .ChkQtywithpack.Checked = True                    'Checkbox checking  
                Else
                    .ChkQtywithpack.Checked = False
                End If

                'to check 'DisAlprint
                If (RsTemp.Fields("DisALPrint").Value = True) Then
                    .ChkDisALprint.Checked = True                    'Checkbox checking  
                Else
                    .ChkDisALprint.Checked = False
                End If

                'To check Netwithoutrs  
                If (RsTemp.Fields("NetwithoutRS").Value = True) Then
                    .ChknetwithoutRS.Checked = True                    'Checkbox checking
                Else
                    .ChknetwithoutRS.Checked = False
                End If

                'to check 'Nettotal
                If (RsTemp.Fields("Nettotal").Value = True) Then
                    .Chknettotal.Checked = True                    'Checkbox checking  
                Else
                    .Chknettotal.Checked = False
                End If

                'To check Printtaxtype
                If (RsTemp.Fields("Printtaxtype").Value = True) Then
                    .Chkprinttaxtype.Checked = True                    'Checkbox checking
                Else
                    .Chkprinttaxtype.Checked = False
                End If

                'To check Productmultiline
                If (RsPara.Fields("Productmultiline").Value = True) Then
                    .ChkProductmultiline.Checked = True                    'Checkbox checking
                Else
                    .ChkProductmultiline.Checked = False
                End If

                'To check Discount1printon  
                If (RsTemp.Fields("Discount1printon").Value = True) Then
                    .ChkDiscount1printon.Checked = True                    'Checkbox checking
                Else
                    .ChkDiscount1printon.Checked = False
                End If

                'To check Discount1printper  
                If (RsTemp.Fields("Discount1printper").Value = True) Then
                    .ChkDiscount1printper.Checked = True                    'Checkbox checking
                Else
                    .ChkDiscount1printper.Checked = False
                End If

                'To check Mrptotalwithfree   
                If (RsPara.Fields("MrpTotalWithFree").Value = True) Then
                    ' MrpTotalWithFree also comes from RsPara; the discount and subtotal flags on
                    ' either side of it come from RsTemp.
                    .Chkmrptotalwithfree.Checked = True                    'Checkbox checking
                Else
                    .Chkmrptotalwithfree.Checked = False
                End If

                'To check Subtotaltax  
                If (RsTemp.Fields("Subtotaltax").Value = True) Then
                    .Chksubtotaltax.Checked = True                    'Checkbox checking
                Else
                    .Chksubtotaltax.Checked = False
                End If

                'To check Subtotalproddiscount  
                If (RsTemp.Fields("Subtotalproddiscount").Value = True) Then
                    .ChkSubtotalproddiscount.Checked = True                    'Checkbox checking
                Else
                    .ChkSubtotalproddiscount.Checked = False
                End If

                'To check Subtotaltot
                If (RsTemp.Fields("Subtotaltot").Value = True) Then
                    .Chksubtotaltot.Checked = True                    'Checkbox checking
                Else
                    .Chksubtotaltot.Checked = False
                End If

                'To check SubTotalCashDis
                If (RsTemp.Fields("SubTotalCashDis").Value = True) Then
                    .Chksubtotalcashdiscount.Checked = True                    'Checkbox checking
                Else
                    .Chksubtotalcashdiscount.Checked = False
                End If

                'To check Subtotalotheradj
                If (RsTemp.Fields("Subtotalotheradj").Value = True) Then
                    .Subtotalotheradj.Checked = True                    'Checkbox checking
                Else
                    .Subtotalotheradj.Checked = False
                End If

                'To check customhead  
                If (RsTemp.Fields("Customhead").Value = True) Then
                    ' Customhead, headrefby and Hline are header flags from distributionparameter.
                    ' Hline drives Chkhline, while the matching line style is copied into
                    ' TxtHlinestyle just below.
                    .ChkCustomheader.Checked = True                    'Checkbox checking
                Else
                    .ChkCustomheader.Checked = False
                End If

                'To check headrefby  
                If (RsTemp.Fields("headrefby").Value = True) Then
                    .Chkheadrefby.Checked = True                    'Checkbox checking
                Else
                    .Chkheadrefby.Checked = False
                End If

                'To check headline  
                If (RsTemp.Fields("Hline").Value = True) Then
                    .Chkhline.Checked = True                    'Checkbox checking
                Else
                    .Chkhline.Checked = False
                End If

                'To Check headersize
                .Txtheadersize.Text = RsTemp.Fields("headersize").Value

                'To Check Hlinestyle
                .TxtHlinestyle.Text = RsTemp.Fields("Hlinestyle").Value

                'To check Headline1 
                If Not IsDBNull(RsTemp.Fields("HeadLine1").Value) Then
                    If (RsTemp.Fields("HeadLine1").Value.ToString <> "") Then
                        ' HeadLine1 to HeadLine10 fill the zero-based array TxtHeadLine(0) to
                        ' TxtHeadLine(9), so column HeadLineN lands at index N-1. For example,
                        ' HeadLine4 appears in TxtHeadLine(3).
                        .TxtHeadLine(0).Text = RsTemp.Fields("HeadLine1").Value
                    Else
                        .TxtHeadLine(0).Text = ""
                    End If
                Else
                    .TxtHeadLine(0).Text = ""
                End If

                'To check Headline2
                If Not IsDBNull(RsTemp.Fields("HeadLine2").Value) Then
                    If (RsTemp.Fields("HeadLine2").Value.ToString <> "") Then
                        .TxtHeadLine(1).Text = RsTemp.Fields("HeadLine2").Value
                    Else
                        .TxtHeadLine(1).Text = ""
                    End If
                Else
                    .TxtHeadLine(1).Text = ""
                End If

                'To check Headline3
                If Not IsDBNull(RsTemp.Fields("HeadLine3").Value) Then
                    If (RsTemp.Fields("HeadLine3").Value.ToString <> "") Then
                        .TxtHeadLine(2).Text = RsTemp.Fields("HeadLine3").Value
                    Else
                        .TxtHeadLine(2).Text = ""
                    End If
                Else
                    .TxtHeadLine(2).Text = ""
                End If

                'To check Headline4 
                If Not IsDBNull(RsTemp.Fields("HeadLine4").Value) Then
                    If (RsTemp.Fields("HeadLine4").Value.ToString <> "") Then
                        .TxtHeadLine(3).Text = RsTemp.Fields("HeadLine4").Value
                    Else
                        .TxtHeadLine(3).Text = ""
                    End If
                Else
                    .TxtHeadLine(3).Text = ""
                End If

                'To check Headline5
                If Not IsDBNull(RsTemp.Fields("HeadLine5").Value) Then
                    If (RsTemp.Fields("HeadLine5").Value.ToString <> "") Then
                        .TxtHeadLine(4).Text = RsTemp.Fields("HeadLine5").Value
                    Else
                        .TxtHeadLine(4).Text = ""
                    End If
                Else
                    .TxtHeadLine(4).Text = ""
                End If

                'To check Headline6
                If Not IsDBNull(RsTemp.Fields("HeadLine6").Value) Then
                    If (RsTemp.Fields("HeadLine6").Value.ToString <> "") Then
                        .TxtHeadLine(5).Text = RsTemp.Fields("HeadLine6").Value
                    Else
                        .TxtHeadLine(5).Text = ""
                    End If
                Else
                    .TxtHeadLine(5).Text = ""
                End If

                'To check Headline7 
                If Not IsDBNull(RsTemp.Fields("HeadLine7").Value) Then
                    If (RsTemp.Fields("HeadLine7").Value.ToString <> "") Then
                        .TxtHeadLine(6).Text = RsTemp.Fields("HeadLine7").Value
                    Else
                        .TxtHeadLine(6).Text = ""
                    End If
                Else
                    .TxtHeadLine(6).Text = ""
                End If

                'To check Headline8
                If Not IsDBNull(RsTemp.Fields("HeadLine8").Value) Then
                    If (RsTemp.Fields("HeadLine8").Value.ToString <> "") Then
                        .TxtHeadLine(7).Text = RsTemp.Fields("HeadLine8").Value
                    Else
                        .TxtHeadLine(7).Text = ""
                    End If
                Else
                    .TxtHeadLine(7).Text = ""
                End If

                'To check Headline9
                If Not IsDBNull(RsTemp.Fields("HeadLine9").Value) Then
                    If (RsTemp.Fields("HeadLine9").Value.ToString <> "") Then
                        .TxtHeadLine(8).Text = RsTemp.Fields("HeadLine9").Value
                    Else
                        .TxtHeadLine(8).Text = ""
                    End If
                Else
                    .TxtHeadLine(8).Text = ""
                End If

                'To check Headline10
                If Not IsDBNull(RsTemp.Fields("HeadLine10").Value) Then
                    If (RsTemp.Fields("HeadLine10").Value.ToString <> "") Then
                        .TxtHeadLine(9).Text = RsTemp.Fields("HeadLine10").Value
                    Else
                        .TxtHeadLine(9).Text = ""
                    End If
                Else
                    .TxtHeadLine(9).Text = ""
                End If


                'To check Partynameprint  
                If Not IsDBNull(RsTemp.Fields("Partynameprint").Value) Then
                    If (RsTemp.Fields("Partynameprint").Value.ToString <> "") Then
                        ' Partynameprint gets the full null-and-empty check, while its size just
                        ' below is copied whenever it is not null.
                        .Txtpartynameprint.Text = RsTemp.Fields("Partynameprint").Value
                    Else
                        .Txtpartynameprint.Text = ""
                    End If
                Else
                    .Txtpartynameprint.Text = ""
                End If


                'To check partynameprintsize  
                If Not IsDBNull(RsTemp.Fields("partynameprintsize").Value) Then
                    ' partynameprintsize takes only the null test; an empty column still yields an
                    ' empty box.
                    .Txtpartynameprintsize.Text = RsTemp.Fields("partynameprintsize").Value
                Else
                    .Txtpartynameprintsize.Text = ""
                End If

                'To check invoicenoprint   
                If Not IsDBNull(RsTemp.Fields("invoicenoprint").Value) Then
                    If (RsTemp.Fields("invoicenoprint").Value.ToString <> "") Then
                        ' The invoiceno, invoicedate, orderno, orderdate, challanno, challandate,
                        ' dlno, cst, bstno, noofcases, rdpermit, bank, through, lrno, lrdate and
                        ' freightpaid print columns that follow all use the same two-level
                        ' pattern. A null or empty column blanks the box; anything else is copied
                        ' as is.
                        .TxtInvnoprint.Text = RsTemp.Fields("invoicenoprint").Value
                    Else
                        .TxtInvnoprint.Text = ""
                    End If
                Else
                    .TxtInvnoprint.Text = ""
                End If

                'To check invoicedateprint  
                If Not IsDBNull(RsTemp.Fields("invoicedateprint").Value) Then
                    If (RsTemp.Fields("invoicedateprint").Value.ToString <> "") Then
                        .TxtInvdateprint.Text = RsTemp.Fields("invoicedateprint").Value
                    Else
                        .TxtInvdateprint.Text = ""
                    End If
                Else
                    .TxtInvdateprint.Text = ""
                End If

                'To check ordernoprint  
                If Not IsDBNull(RsTemp.Fields("ordernoprint").Value) Then
                    If (RsTemp.Fields("ordernoprint").Value.ToString <> "") Then
                        .Txtordernoprint.Text = RsTemp.Fields("ordernoprint").Value
                    Else
                        .Txtordernoprint.Text = ""
                    End If
                Else
                    .Txtordernoprint.Text = ""
                End If

                'To check orderdateprint  
                If Not IsDBNull(RsTemp.Fields("orderdateprint").Value) Then
                    If (RsTemp.Fields("orderdateprint").Value.ToString <> "") Then
                        .Txtorderdateprint.Text = RsTemp.Fields("orderdateprint").Value
                    Else
                        .Txtorderdateprint.Text = ""
                    End If
                Else
                    .Txtorderdateprint.Text = ""
                End If


                'To check Challanno print
                If Not IsDBNull(RsTemp.Fields("challannoprint").Value) Then
                    If (RsTemp.Fields("challannoprint").Value.ToString <> "") Then
                        .TxtChallannoprint.Text = RsTemp.Fields("challannoprint").Value
                    Else
                        .TxtChallannoprint.Text = ""
                    End If
                Else
                    .TxtChallannoprint.Text = ""
                End If

                'To check Challandateprint 
                If Not IsDBNull(RsTemp.Fields("challandateprint").Value) Then
                    If (RsTemp.Fields("challandateprint").Value.ToString <> "") Then
                        .TxtChallandateprint.Text = RsTemp.Fields("challandateprint").Value
                    Else
                        .TxtChallandateprint.Text = ""
                    End If
                Else
                    .TxtChallandateprint.Text = ""
                End If


                'To check Dlnoprint 
                If Not IsDBNull(RsTemp.Fields("dlnoprint").Value) Then
                    If (RsTemp.Fields("dlnoprint").Value.ToString <> "") Then
                        .Txtdlnoprint.Text = RsTemp.Fields("dlnoprint").Value
                    Else
                        .Txtdlnoprint.Text = ""
                    End If
                Else
                    .Txtdlnoprint.Text = ""
                End If

                'To check Cstprint
                If Not IsDBNull(RsTemp.Fields("cstprint").Value) Then
                    If (RsTemp.Fields("cstprint").Value.ToString <> "") Then
                        ' The column is cstprint but the box is Txtcstnoprint; this assignment is
                        ' the only place in this method that links the two.
                        .Txtcstnoprint.Text = RsTemp.Fields("cstprint").Value
                    Else
                        .Txtcstnoprint.Text = ""
                    End If
                Else
                    .Txtcstnoprint.Text = ""
                End If

                'To check Bstprint
                If Not IsDBNull(RsTemp.Fields("bstnoprint").Value) Then
                    If (RsTemp.Fields("bstnoprint").Value.ToString <> "") Then
                        .Txtbstnoprint.Text = RsTemp.Fields("bstnoprint").Value
                    Else
                        .Txtbstnoprint.Text = ""
                    End If
                Else
                    .Txtbstnoprint.Text = ""
                End If

                'To check Noofcasesprint
                If Not IsDBNull(RsTemp.Fields("noofcasesprint").Value) Then
                    If (RsTemp.Fields("noofcasesprint").Value.ToString <> "") Then
                        .Txtnoofcaseprint.Text = RsTemp.Fields("noofcasesprint").Value
                    Else
                        .Txtnoofcaseprint.Text = ""
                    End If
                Else
                    .Txtnoofcaseprint.Text = ""
                End If

                'To check rdpermitprint  
                If Not IsDBNull(RsTemp.Fields("rdpermitprint").Value) Then
                    If (RsTemp.Fields("rdpermitprint").Value.ToString <> "") Then
                        .Txtrdpermitprint.Text = RsTemp.Fields("rdpermitprint").Value
                    Else
                        .Txtrdpermitprint.Text = ""
                    End If
                Else
                    .Txtrdpermitprint.Text = ""
                End If

                'To check bankprint  
                If Not IsDBNull(RsTemp.Fields("bankprint").Value) Then
                    If (RsTemp.Fields("bankprint").Value.ToString <> "") Then
                        .Txtbankprint.Text = RsTemp.Fields("bankprint").Value
                    Else
                        .Txtbankprint.Text = ""
                    End If
                Else
                    .Txtbankprint.Text = ""
                End If

                'To check throughprint  
                If Not IsDBNull(RsTemp.Fields("throughprint").Value) Then
                    If (RsTemp.Fields("throughprint").Value.ToString <> "") Then
                        .Txtthroughprint.Text = RsTemp.Fields("throughprint").Value
                    Else
                        .Txtthroughprint.Text = ""
                    End If
                Else
                    .Txtthroughprint.Text = ""
                End If

                'To check Lrnoprint
                If Not IsDBNull(RsTemp.Fields("lrnoprint").Value) Then
                    If (RsTemp.Fields("lrnoprint").Value.ToString <> "") Then
                        .Txtlrnoprint.Text = RsTemp.Fields("lrnoprint").Value
                    Else
                        .Txtlrnoprint.Text = ""
                    End If
                Else
                    .Txtlrnoprint.Text = ""
                End If

                'To check Lrdateprint  
                If Not IsDBNull(RsTemp.Fields("lrdateprint").Value) Then
                    If (RsTemp.Fields("lrdateprint").Value.ToString <> "") Then
                        .Txtlrdateprint.Text = RsTemp.Fields("lrdateprint").Value
                    Else
                        .Txtlrdateprint.Text = ""
                    End If
                Else
                    .Txtlrdateprint.Text = ""
                End If

                'To check Freightpaidprint 
                If Not IsDBNull(RsTemp.Fields("freightpaidprint").Value) Then
                    If (RsTemp.Fields("freightpaidprint").Value.ToString <> "") Then
                        ' The box name Txtfrieghtpaidprint is spelled differently from the
                        ' freightpaidprint column, so any code that refers to the box must use
                        ' that exact spelling.
                        .Txtfrieghtpaidprint.Text = RsTemp.Fields("freightpaidprint").Value
                    Else
                        .Txtfrieghtpaidprint.Text = ""
                    End If
                Else
                    .Txtfrieghtpaidprint.Text = ""
                End If


                'To check discountbyprodprint
                If Not IsDBNull(RsTemp.Fields("discountbyprodprint").Value) Then
                    If (RsTemp.Fields("discountbyprodprint").Value.ToString <> "") Then
                        ' discountbyprodprint and proddiscountpos feed Txtdisbyprodprint and
                        ' TxtProddispos, and both use the full null-and-empty check.
                        .Txtdisbyprodprint.Text = RsTemp.Fields("discountbyprodprint").Value
                    Else
                        .Txtdisbyprodprint.Text = ""
                    End If
                Else
                    .Txtdisbyprodprint.Text = ""
                End If

                'To check Proddiscount pos 
                If Not IsDBNull(RsTemp.Fields("proddiscountpos").Value) Then
                    If (RsTemp.Fields("proddiscountpos").Value.ToString <> "") Then
                        .TxtProddispos.Text = RsTemp.Fields("proddiscountpos").Value
                    Else
                        .TxtProddispos.Text = ""
                    End If
                Else
                    .TxtProddispos.Text = ""
                End If


                'To check amountprint
                If Not IsDBNull(RsTemp.Fields("amountprint").Value) Then
                    If (RsTemp.Fields("amountprint").Value.ToString <> "") Then
                        ' amountprint, lessdiscountprint, grandtotalprint, otheradjprint,
                        ' roundedoffprint and netpayableprint each follow the same rule: a null or
                        ' empty column leaves its box empty, and any other value is copied.
                        .Txtamountprint.Text = RsTemp.Fields("amountprint").Value
                    Else
                        .Txtamountprint.Text = ""
                    End If
                Else
                    .Txtamountprint.Text = ""
                End If

                'To check Lessdiscountprint 
                If Not IsDBNull(RsTemp.Fields("lessdiscountprint").Value) Then
                    If (RsTemp.Fields("lessdiscountprint").Value.ToString <> "") Then
                        .TxtLessdisprint.Text = RsTemp.Fields("lessdiscountprint").Value
                    Else
                        .TxtLessdisprint.Text = ""
                    End If
                Else
                    .TxtLessdisprint.Text = ""
                End If

                'To check Grandtotalprint 
                If Not IsDBNull(RsTemp.Fields("grandtotalprint").Value) Then
                    If (RsTemp.Fields("grandtotalprint").Value.ToString <> "") Then
                        .TxtGrandtotalprint.Text = RsTemp.Fields("grandtotalprint").Value
                    Else
                        .TxtGrandtotalprint.Text = ""
                    End If
                Else
                    .TxtGrandtotalprint.Text = ""
                End If

                'To check otheradjprint 
                If Not IsDBNull(RsTemp.Fields("otheradjprint").Value) Then
                    If (RsTemp.Fields("otheradjprint").Value.ToString <> "") Then
                        .TxtOtheradjprint.Text = RsTemp.Fields("otheradjprint").Value
                    Else
                        .TxtOtheradjprint.Text = ""
                    End If
                Else
                    .TxtOtheradjprint.Text = ""
                End If

                'To check Roundedoffprint 
                If Not IsDBNull(RsTemp.Fields("roundedoffprint").Value) Then
                    If (RsTemp.Fields("roundedoffprint").Value.ToString <> "") Then
                        .Txtroundedoffprint.Text = RsTemp.Fields("roundedoffprint").Value
                    Else
                        .Txtroundedoffprint.Text = ""
                    End If
                Else
                    .Txtroundedoffprint.Text = ""
                End If

                'To check Netpayableprint 
                If Not IsDBNull(RsTemp.Fields("netpayableprint").Value) Then
                    If (RsTemp.Fields("netpayableprint").Value.ToString <> "") Then
                        .Txtnetpayableprint.Text = RsTemp.Fields("netpayableprint").Value
                    Else
                        .Txtnetpayableprint.Text = ""
                    End If
                Else
                    .Txtnetpayableprint.Text = ""
                End If

                'To check Noofitemprint
                If Not IsDBNull(RsTemp.Fields("noofitemprint").Value) Then
                    If (RsTemp.Fields("noofitemprint").Value.ToString <> "") Then
                        .Txtnoofitemprint.Text = RsTemp.Fields("noofitemprint").Value
                    Else
                        .Txtnoofitemprint.Text = ""
                    End If
                Else
                    .Txtnoofitemprint.Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("noofitemcol").Value) Then
                    ' noofitemcol pairs with the noofitemprint label above but is copied with only
                    ' the null test, so any non-null value appears as text in Txtnoofitemcol.
                    .Txtnoofitemcol.Text = RsTemp.Fields("noofitemcol").Value
                Else
                    .Txtnoofitemcol.Text = ""
                End If

                'To check Discount1print
                If Not IsDBNull(RsTemp.Fields("discount1print").Value) Then
                    If (RsTemp.Fields("discount1print").Value.ToString <> "") Then
                        ' discount1print to discount5print fill five separately named boxes rather
                        ' than an array. txtdiscount2print starts with a lower-case t, which
                        ' Visual Basic ignores because names are not case-sensitive.
                        .Txtdiscount1print.Text = RsTemp.Fields("discount1print").Value
                    Else
                        .Txtdiscount1print.Text = ""
                    End If
                Else
                    .Txtdiscount1print.Text = ""
                End If

                'To check Discount2print
                If Not IsDBNull(RsTemp.Fields("discount2print").Value) Then
                    If (RsTemp.Fields("discount2print").Value.ToString <> "") Then
                        .txtdiscount2print.Text = RsTemp.Fields("discount2print").Value
                    Else
                        .txtdiscount2print.Text = ""
                    End If
                Else
                    .txtdiscount2print.Text = ""
                End If

                'To check Discount3print 
                If Not IsDBNull(RsTemp.Fields("discount3print").Value) Then
                    If (RsTemp.Fields("discount3print").Value.ToString <> "") Then
                        .Txtdiscount3print.Text = RsTemp.Fields("discount3print").Value
                    Else
                        .Txtdiscount3print.Text = ""
                    End If
                Else
                    .Txtdiscount3print.Text = ""
                End If

                'To check Discount4print
                If Not IsDBNull(RsTemp.Fields("discount4print").Value) Then
                    If (RsTemp.Fields("discount4print").Value.ToString <> "") Then
                        .Txtdiscount4print.Text = RsTemp.Fields("discount4print").Value
                    Else
                        .Txtdiscount4print.Text = ""
                    End If
                Else
                    .Txtdiscount4print.Text = ""
                End If

                'To check Discount5print
                If Not IsDBNull(RsTemp.Fields("discount5print").Value) Then
                    If (RsTemp.Fields("discount5print").Value.ToString <> "") Then
                        .Txtdiscount5print.Text = RsTemp.Fields("discount5print").Value
                    Else
                        .Txtdiscount5print.Text = ""
                    End If
                Else
                    .Txtdiscount5print.Text = ""
                End If

                'To check Remarksprint  
                If Not IsDBNull(RsTemp.Fields("RemarksPrint").Value) Then
                    If (RsTemp.Fields("RemarksPrint").Value.ToString <> "") Then
                        .Txtremarksprint.Text = RsTemp.Fields("RemarksPrint").Value
                    Else
                        .Txtremarksprint.Text = ""
                    End If
                Else
                    .Txtremarksprint.Text = ""
                End If

                'To check Remarksstyle  
                If Not IsDBNull(RsTemp.Fields("RemarksStyle").Value) Then
                    ' RemarksStyle and IntimationType use only the null test, while
                    ' IntimationPrintName, which follows them, uses the full check.
                    .Txtremarksstyle.Text = RsTemp.Fields("RemarksStyle").Value
                Else
                    .Txtremarksstyle.Text = ""
                End If

                'To check intimationtype  
                If Not IsDBNull(RsTemp.Fields("IntimationType").Value) Then
                    .Txtintimationtype.Text = RsTemp.Fields("IntimationType").Value
                Else
                    .Txtintimationtype.Text = ""
                End If

                'To check IntimationPrintName
                If Not IsDBNull(RsTemp.Fields("IntimationPrintName").Value) Then
                    If (RsTemp.Fields("IntimationPrintName").Value.ToString <> "") Then
                        .Txtintimationprint.Text = RsTemp.Fields("IntimationPrintName").Value
                    Else
                        .Txtintimationprint.Text = ""
                    End If
                Else
                    .Txtintimationprint.Text = ""
                End If

                'To check Netdiscvalue  
                If Not IsDBNull(RsTemp.Fields("netdiscvalue").Value) Then
                    If (RsTemp.Fields("netdiscvalue").Value.ToString <> "") Then
                        .Txtnetdisvalueprint.Text = RsTemp.Fields("netdiscvalue").Value
                    Else
                        .Txtnetdisvalueprint.Text = ""
                    End If
                Else
                    .Txtnetdisvalueprint.Text = ""
                End If

                'To check invoiceprintno  
                If Not IsDBNull(RsTemp.Fields("invoiceprintno").Value) Then
                    .Txtinvoiceprintno.Text = RsTemp.Fields("invoiceprintno").Value
                Else
                    .Txtinvoiceprintno.Text = ""
                End If


                'To check actualratecol
                If Not IsDBNull(RsTemp.Fields("actualratecol").Value) Then
                    ' actualratecol and actualratescheme are copied whenever they are not null.
                    ' The box for the second is named TxtActualratesscheme, with a double s.
                    .Txtactualratecol.Text = RsTemp.Fields("actualratecol").Value
                Else
                    .Txtactualratecol.Text = ""
                End If

                'To check actualratesscheme  
                If Not IsDBNull(RsTemp.Fields("actualratescheme").Value) Then
                    .TxtActualratesscheme.Text = RsTemp.Fields("actualratescheme").Value
                Else
                    .TxtActualratesscheme.Text = ""
                End If

                'To check Remarksprint  
                If Not IsDBNull(RsTemp.Fields("netdiscvalue").Value) Then
                    If (RsTemp.Fields("netdiscvalue").Value.ToString <> "") Then
                        .Txtremarksprint.Text = RsTemp.Fields("netdiscvalue").Value
                    Else
                        .Txtremarksprint.Text = ""
                    End If
                Else
                    .Txtremarksprint.Text = ""
                End If

                'To check totalvaluepos  
                If Not IsDBNull(RsTemp.Fields("totalvaluepos").Value) Then
                    ' totalvaluepos, QtyFreeLot and TaxTotalCol close the header section. Each is
                    ' copied whenever it is not null, so a numeric zero shows as "0" rather than
                    ' as a blank box.
                    .Txttotalvaluepos.Text = RsTemp.Fields("totalvaluepos").Value
                Else
                    .Txttotalvaluepos.Text = ""
                End If

                'To check Qty,Free
                If Not IsDBNull(RsTemp.Fields("QtyFreeLot").Value) Then
                    .TxtQtyfreeLot.Text = RsTemp.Fields("QtyFreeLot").Value
                Else
                    .TxtQtyfreeLot.Text = ""
                End If
                'To check tax total col 
                If Not IsDBNull(RsTemp.Fields("TaxTotalCol").Value) Then
                    .TxtTaxtotalcol.Text = RsTemp.Fields("TaxTotalCol").Value
                Else
                    .TxtTaxtotalcol.Text = ""
                End If

                'Table Fields

                'To check Sno and sno pos 
                If (RsTemp.Fields("Sno").Value = True) Then
                    ' Body particulars start here. Each particular k has a flag that sets
                    ' ChkParticulars(k), plus up to five settings at the same index k in TxtPrint,
                    ' TxtPos, TxtSize, TxtAlign and TxtStyle. Sno is particular 0 and fills only
                    ' TxtPrint(0) and TxtPos(0).
                    .ChkParticulars(0).Checked = True                    'Checkbox checking
                Else
                    .ChkParticulars(0).Checked = False
                End If

                ' A particular's print name gets the null-and-empty check; a blank value leaves
                ' its TxtPrint entry empty.
                If Not IsDBNull(RsTemp.Fields("Snoprint").Value) Then
                    If (RsTemp.Fields("Snoprint").Value.ToString <> "") Then
                        .TxtPrint(0).Text = RsTemp.Fields("Snoprint").Value
                    Else
                        .TxtPrint(0).Text = ""
                    End If
                Else : .TxtPrint(0).Text = ""
                End If

                ' The ...col fields go to TxtPos and take only the null test, so a stored value
                ' shows as its text form; for example, a numeric 5 shows as "5".
                If Not IsDBNull(RsTemp.Fields("Snocol").Value) Then
                    .TxtPos(0).Text = RsTemp.Fields("Snocol").Value
                Else : .TxtPos(0).Text = ""
                End If


                ' Product is particular 1. Besides its print name and position it fills TxtSize(1)
                ' from Productprintsize, but nothing here writes its align or style entries.
                If (RsTemp.Fields("Product").Value = True) Then
                    .ChkParticulars(1).Checked = True
                Else
                    .ChkParticulars(1).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("Productprint").Value) Then
                    If (RsTemp.Fields("Productprint").Value.ToString <> "") Then
                        .TxtPrint(1).Text = RsTemp.Fields("Productprint").Value
                    Else
                        .TxtPrint(1).Text = ""
                    End If
                Else
                    .TxtPrint(1).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("Productcol").Value) Then
                    .TxtPos(1).Text = RsTemp.Fields("Productcol").Value
                Else
                    .TxtPos(1).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("Productprintsize").Value) Then
                    .TxtSize(1).Text = RsTemp.Fields("Productprintsize").Value
                Else
                    .TxtSize(1).Text = "" : End If

                'To check ProductCode
                If (RsTemp.Fields("ProductCode").Value = True) Then
                    ' ProductCode is particular 2 and the first to fill all five settings. Its
                    ' print name, position, size and align come from RsTemp, but its style comes
                    ' from ProductCodestyle in RsPara.
                    .ChkParticulars(2).Checked = True
                Else
                    .ChkParticulars(2).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("ProductCodeprint").Value) Then
                    If (RsTemp.Fields("ProductCodeprint").Value.ToString <> "") Then
                        .TxtPrint(2).Text = RsTemp.Fields("ProductCodeprint").Value
                    Else
                        .TxtPrint(2).Text = ""
                    End If
                Else
                    .TxtPrint(2).Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("ProductCodecol").Value) Then
                    .TxtPos(2).Text = RsTemp.Fields("ProductCodecol").Value
                Else
                    .TxtPos(2).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("ProductCodeprintsize").Value) Then
                    .TxtSize(2).Text = RsTemp.Fields("ProductCodeprintsize").Value
                Else : .TxtSize(2).Text = ""
                End If

                ' Align values get the full null-and-empty check, like print names, while sizes
                ' and styles are copied whenever they are not null.
                If Not IsDBNull(RsTemp.Fields("ProductCodeAlign").Value) Then
                    If (RsTemp.Fields("ProductCodeAlign").Value.ToString <> "") Then
                        .TxtAlign(2).Text = RsTemp.Fields("ProductCodeAlign").Value
                    Else
                        .TxtAlign(2).Text = ""
                    End If
                Else
                    .TxtAlign(2).Text = ""
                End If

                ' This style read needs a row in RsPara. With no distributionpara row the
                ' statement fails, the handler skips it, and TxtStyle(2) keeps whatever the
                ' clearing pass left.
                If Not IsDBNull(RsPara.Fields("ProductCodestyle").Value) Then
                    .TxtStyle(2).Text = RsPara.Fields("ProductCodestyle").Value
                Else : .TxtStyle(2).Text = ""
                End If

                'To check Mfg
                If (RsTemp.Fields("Mfg").Value = True) Then
                    .ChkParticulars(3).Checked = True
                Else
                    .ChkParticulars(3).Checked = False
                End If
                ' Mfg is particular 3: its print name, position and size come from RsTemp, and its
                ' style comes from mfgPrintstyle in RsPara.
                If Not IsDBNull(RsTemp.Fields("mfgprint").Value) Then
                    If (RsTemp.Fields("mfgprint").Value.ToString <> "") Then
                        .TxtPrint(3).Text = RsTemp.Fields("mfgprint").Value
                    Else
                        .TxtPrint(3).Text = ""
                    End If
                Else
                    .TxtPrint(3).Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("mfgcol").Value) Then
                    .TxtPos(3).Text = RsTemp.Fields("mfgcol").Value
                Else
                    .TxtPos(3).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("mfgprintsize").Value) Then
                    .TxtSize(3).Text = RsTemp.Fields("mfgprintsize").Value
                Else : .TxtSize(3).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("mfgPrintstyle").Value) Then
                    .TxtStyle(3).Text = RsPara.Fields("mfgPrintstyle").Value
                Else : .TxtStyle(3).Text = ""
                End If

                ' QtyFormat is not a particular. It fills the single box TxtQtyFormat from
                ' distributionpara, and the final clearing loop does not touch it.
                If Not IsDBNull(RsPara.Fields("QtyFormat").Value) Then
                    .TxtQtyFormat.Text = RsPara.Fields("QtyFormat").Value
                Else : .TxtQtyFormat.Text = ""
                End If

                'To check Weight
                If (RsPara.Fields("Weight").Value = True) Then
                    ' From here to exptoprint, a particular's check box index and text-box index
                    ' can differ. Weight sets ChkParticulars(51) but fills slot 47 of TxtPrint,
                    ' TxtPos, TxtSize and TxtStyle. The final clearing loop covers only indices 0
                    ' to 46, so it never blanks any of these slots.
                    .ChkParticulars(51).Checked = True
                Else
                    .ChkParticulars(51).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("WtPrintName").Value) Then
                    If (RsPara.Fields("WtPrintName").Value.ToString <> "") Then
                        ' This Else is written on the same line after a colon, and it still blanks
                        ' TxtPrint(47) when the print name is empty.
                        .TxtPrint(47).Text = RsPara.Fields("WtPrintName").Value
                    Else : .TxtPrint(47).Text = ""
                    End If
                Else
                    .TxtPrint(47).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("WtCol").Value) Then
                    .TxtPos(47).Text = RsPara.Fields("WtCol").Value
                Else : .TxtPos(47).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("WtPrintSize").Value) Then
                    .TxtSize(47).Text = RsPara.Fields("WtPrintSize").Value
                Else : .TxtSize(47).Text = "" : End If


                If Not IsDBNull(RsPara.Fields("WtPrintStyle").Value) Then
                    .TxtStyle(47).Text = RsPara.Fields("WtPrintStyle").Value
                Else : .TxtStyle(47).Text = ""
                End If

                'To check Product Components
                If (RsPara.Fields("ProdComp").Value = True) Then
                    ' Product Components pairs ChkParticulars(50) with slot 48 of the text arrays.
                    .ChkParticulars(50).Checked = True
                Else
                    .ChkParticulars(50).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("ProdCompPrintName").Value) Then
                    If (RsPara.Fields("ProdCompPrintName").Value.ToString <> "") Then
                        .TxtPrint(48).Text = RsPara.Fields("ProdCompPrintName").Value
                    Else
                        .TxtPrint(48).Text = ""
                    End If
                Else
                    .TxtPrint(48).Text = ""
                End If
                If Not IsDBNull(RsPara.Fields("ProdCompCol").Value) Then
                    .TxtPos(48).Text = RsPara.Fields("ProdCompCol").Value
                Else
                    .TxtPos(48).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("ProdCompPrintSize").Value) Then
                    .TxtSize(48).Text = RsPara.Fields("ProdCompPrintSize").Value
                Else
                    .TxtSize(48).Text = ""
                End If

                ' ProdCompType and NetRatePrintSize go to their own single boxes, not to the
                ' particular arrays.
                If Not IsDBNull(RsPara.Fields("ProdCompType").Value) Then
                    .TxtProdCompType.Text = RsPara.Fields("ProdCompType").Value
                Else
                    .TxtProdCompType.Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("NetRatePrintSize").Value) Then
                    .TxtNetRatePrintSize.Text = RsPara.Fields("NetRatePrintSize").Value
                Else
                    .TxtNetRatePrintSize.Text = ""
                End If

                'To check Margin Amount
                If (RsPara.Fields("MarginAmt").Value = True) Then
                    ' Margin Amount is the one pair in this group whose indices agree:
                    ' ChkParticulars(49) with slot 49.
                    .ChkParticulars(49).Checked = True
                Else
                    .ChkParticulars(49).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("MarginAmtPrintName").Value) Then
                    If (RsPara.Fields("MarginAmtPrintName").Value.ToString <> "") Then
                        .TxtPrint(49).Text = RsPara.Fields("MarginAmtPrintName").Value
                    Else
                        .TxtPrint(49).Text = ""
                    End If
                Else
                    .TxtPrint(49).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("MarginAmtCol").Value) Then
                    .TxtPos(49).Text = RsPara.Fields("MarginAmtCol").Value
                Else : .TxtPos(49).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("MarginAmtSize").Value) Then
                    .TxtSize(49).Text = RsPara.Fields("MarginAmtSize").Value
                Else : .TxtSize(49).Text = "" : End If


                If Not IsDBNull(RsPara.Fields("MarginAmtStyle").Value) Then
                    .TxtStyle(49).Text = RsPara.Fields("MarginAmtStyle").Value
                Else : .TxtStyle(49).Text = ""
                End If

                'To check Displayed Total
                If (RsPara.Fields("dispertot").Value = True) Then
                    ' dispertot pairs ChkParticulars(48) with slot 50 and fills only the print
                    ' name, position and size.
                    .ChkParticulars(48).Checked = True
                Else
                    .ChkParticulars(48).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("dispertotPrintName").Value) Then
                    If (RsPara.Fields("dispertotPrintName").Value.ToString <> "") Then
                        .TxtPrint(50).Text = RsPara.Fields("dispertotPrintName").Value
                    Else
                        .TxtPrint(50).Text = ""
                    End If
                Else
                    .TxtPrint(50).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("dispertotCol").Value) Then
                    .TxtPos(50).Text = RsPara.Fields("dispertotCol").Value
                Else : .TxtPos(50).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("dispertotSize").Value) Then
                    .TxtSize(50).Text = RsPara.Fields("dispertotSize").Value
                Else : .TxtSize(50).Text = "" : End If


                'To check Composition
                If (RsPara.Fields("Composition").Value = True) Then
                    ' Composition pairs ChkParticulars(47) with slot 51. Across Weight, Product
                    ' Components, Margin Amount, dispertot and Composition, each check box index
                    ' plus its slot index sums to 98; for example, 47 + 51 and 51 + 47.
                    .ChkParticulars(47).Checked = True
                Else
                    .ChkParticulars(47).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("CompositionPrintName").Value) Then
                    If (RsPara.Fields("CompositionPrintName").Value.ToString <> "") Then
                        .TxtPrint(51).Text = RsPara.Fields("CompositionPrintName").Value
                    Else
                        .TxtPrint(51).Text = ""
                    End If
                Else
                    .TxtPrint(51).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("CompositionCol").Value) Then
                    .TxtPos(51).Text = RsPara.Fields("CompositionCol").Value
                Else : .TxtPos(51).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("CompositionPrintsize").Value) Then
                    .TxtSize(51).Text = RsPara.Fields("CompositionPrintsize").Value
                Else : .TxtSize(51).Text = "" : End If

                'To check TotMarginAmt
                If (RsPara.Fields("TotMarginAmt").Value = True) Then
                    ' TotMarginAmt and exptoprint go back to matching indices, 52 and 53.
                    .ChkParticulars(52).Checked = True
                Else
                    .ChkParticulars(52).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("TotMarginAmtPrintName").Value) Then
                    If (RsPara.Fields("TotMarginAmtPrintName").Value.ToString <> "") Then
                        .TxtPrint(52).Text = RsPara.Fields("TotMarginAmtPrintName").Value
                    Else
                        .TxtPrint(52).Text = ""
                    End If
                Else
                    .TxtPrint(52).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("TotMarginAmtCol").Value) Then
                    .TxtPos(52).Text = RsPara.Fields("TotMarginAmtCol").Value
                Else : .TxtPos(52).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("TotMarginAmtSize").Value) Then
                    .TxtSize(52).Text = RsPara.Fields("TotMarginAmtSize").Value
                Else : .TxtSize(52).Text = "" : End If

                'To check ExpToPrint
                If (RsPara.Fields("exptoprint").Value = True) Then
                    .ChkParticulars(53).Checked = True
                Else
                    .ChkParticulars(53).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("exptoprintname").Value) Then
                    If (RsPara.Fields("exptoprintname").Value.ToString <> "") Then
                        .TxtPrint(53).Text = RsPara.Fields("exptoprintname").Value
                    Else
                        .TxtPrint(53).Text = ""
                    End If
                Else
                    .TxtPrint(53).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("exptoprintcol").Value) Then
                    .TxtPos(53).Text = RsPara.Fields("exptoprintcol").Value
                Else : .TxtPos(53).Text = ""
                End If

                ' expToprintformat fills TxtexpToprintformat directly and is the only extra
                ' setting read for particular 53.
                If Not IsDBNull(RsPara.Fields("expToprintformat").Value) Then
                    .TxtexpToprintformat.Text = RsPara.Fields("expToprintformat").Value
                Else : .TxtexpToprintformat.Text = ""
                End If

                'To check Pack
                If (RsTemp.Fields("pack").Value = True) Then
                    ' Pack is particular 4, back in the ordinary range 0 to 46 where the check box
                    ' and text-box indices match, so the clearing loop can blank this slot when
                    ' the flag is off.
                    .ChkParticulars(4).Checked = True
                Else
                    .ChkParticulars(4).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("packingprint").Value) Then
                    If (RsTemp.Fields("packingprint").Value.ToString <> "") Then
                        .TxtPrint(4).Text = RsTemp.Fields("packingprint").Value
                    Else
                        .TxtPrint(4).Text = ""
                    End If
                Else
                    .TxtPrint(4).Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("packcol").Value) Then
                    .TxtPos(4).Text = RsTemp.Fields("packcol").Value
                Else
                    .TxtPos(4).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("packprintsize").Value) Then
                    .TxtSize(4).Text = RsTemp.Fields("packprintsize").Value
                Else : .TxtSize(4).Text = "" : End If

                'To check Mrp 
                If (RsTemp.Fields("mrp").Value = True) Then
                    ' Mrp, particular 5, takes its print name and position from RsTemp and its
                    ' style from mrpstyle in RsPara; no size is loaded for it.
                    .ChkParticulars(5).Checked = True
                Else
                    .ChkParticulars(5).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("mrpprint").Value) Then
                    If (RsTemp.Fields("mrpprint").Value.ToString <> "") Then
                        .TxtPrint(5).Text = RsTemp.Fields("mrpprint").Value
                    Else
                        .TxtPrint(5).Text = ""
                    End If
                Else
                    .TxtPrint(5).Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("mrpcol").Value) Then
                    .TxtPos(5).Text = RsTemp.Fields("mrpcol").Value
                Else
                    .TxtPos(5).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("mrpstyle").Value) Then
                    .TxtStyle(5).Text = RsPara.Fields("mrpstyle").Value
                Else : .TxtStyle(5).Text = ""
                End If

                'To check Salerate
                If (RsTemp.Fields("salerate").Value = True) Then
                    ' Salerate, particular 6, reads its print name and position from RsTemp but
                    ' its size, align and style from RsPara, so half of its slot depends on
                    ' distributionpara having a row.
                    .ChkParticulars(6).Checked = True
                Else
                    .ChkParticulars(6).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("salerateprint").Value) Then
                    If (RsTemp.Fields("salerateprint").Value.ToString <> "") Then
                        .TxtPrint(6).Text = RsTemp.Fields("salerateprint").Value
                    Else
                        .TxtPrint(6).Text = ""
                    End If
                Else
                    .TxtPrint(6).Text = ""
                End If
                If Not IsDBNull(RsTemp.Fields("saleratecol").Value) Then
                    .TxtPos(6).Text = RsTemp.Fields("saleratecol").Value
                Else
                    .TxtPos(6).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("salerateprintsize").Value) Then
                    .TxtSize(6).Text = RsPara.Fields("salerateprintsize").Value
                Else
                    .TxtSize(6).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("salerateAlign").Value) Then
                    If (RsPara.Fields("salerateAlign").Value.ToString <> "") Then
                        .TxtAlign(6).Text = RsPara.Fields("salerateAlign").Value
                    Else
                        .TxtAlign(6).Text = ""
                    End If
                Else : .TxtAlign(6).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("saleratestyle").Value) Then
                    .TxtStyle(6).Text = RsPara.Fields("saleratestyle").Value
                Else
                    .TxtStyle(6).Text = ""
                End If

                'To check Traderate
                If (RsTemp.Fields("traderate").Value = True) Then
                    ' Traderate, particular 7, splits its sources between the two tables in the
                    ' same way as Salerate.
                    .ChkParticulars(7).Checked = True
                Else
                    .ChkParticulars(7).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("traderateprint").Value) Then
                    If (RsTemp.Fields("traderateprint").Value.ToString <> "") Then
                        .TxtPrint(7).Text = RsTemp.Fields("traderateprint").Value
                    Else
                        .TxtPrint(7).Text = ""
                    End If
                Else
                    .TxtPrint(7).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("traderatecol").Value) Then
                    .TxtPos(7).Text = RsTemp.Fields("traderatecol").Value
                Else
                    .TxtPos(7).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("traderateprintsize").Value) Then
                    .TxtSize(7).Text = RsPara.Fields("traderateprintsize").Value
                Else
                    .TxtSize(7).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("traderateAlign").Value) Then
                    If (RsPara.Fields("traderateAlign").Value.ToString <> "") Then
                        .TxtAlign(7).Text = RsPara.Fields("traderateAlign").Value
                    Else
                        .TxtAlign(7).Text = ""
                    End If
                Else
                    .TxtAlign(7).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("traderatestyle").Value) Then
                    .TxtStyle(7).Text = RsPara.Fields("traderatestyle").Value
                Else
                    .TxtStyle(7).Text = ""
                End If

                'To check InstRate
                If (RsPara.Fields("InstRate").Value = True) Then
                    ' InstRate, particular 8, is read entirely from RsPara.
                    .ChkParticulars(8).Checked = True
                Else
                    .ChkParticulars(8).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("InstRatePrint").Value) Then
                    If (RsPara.Fields("InstRatePrint").Value.ToString <> "") Then
                        .TxtPrint(8).Text = RsPara.Fields("InstRatePrint").Value
                    Else
                        .TxtPrint(8).Text = ""
                    End If
                Else
                    .TxtPrint(8).Text = ""
                End If

                ' Whatever is loaded into TxtPos(8) and TxtSize(8) here is blanked again by the
                ' final loop if ChkParticulars(8) ends up unchecked.
                .TxtPos(8).Text = RsPara.Fields("InstRateCol").Value
                .TxtSize(8).Text = RsPara.Fields("InstRatePrintSize").Value

                'To check Netsalerate
                If (RsTemp.Fields("netsalerate").Value = True) Then
                    ' Netsalerate, particular 9, takes its print name and position from RsTemp and
                    ' its style from NetRateStyle in RsPara. Its size is not kept in the TxtSize
                    ' array but in TxtNetRatePrintSize, which was loaded earlier.
                    .ChkParticulars(9).Checked = True
                Else
                    .ChkParticulars(9).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("netsalerateprint").Value) Then
                    If (RsTemp.Fields("netsalerateprint").Value.ToString <> "") Then
                        .TxtPrint(9).Text = RsTemp.Fields("netsalerateprint").Value
                    Else
                        .TxtPrint(9).Text = ""
                    End If
                Else
                    .TxtPrint(9).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("netsaleratecol").Value) Then
                    .TxtPos(9).Text = RsTemp.Fields("netsaleratecol").Value
                Else
                    .TxtPos(9).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("NetRateStyle").Value) Then
                    .TxtStyle(9).Text = RsPara.Fields("NetRateStyle").Value
                Else : .TxtStyle(9).Text = ""
                End If

                'To check Excise
                If (RsPara.Fields("Excise").Value = True) Then
                    ' Excise, particular 10, comes entirely from RsPara and fills the print name,
                    ' position and size.
                    .ChkParticulars(10).Checked = True
                Else
                    .ChkParticulars(10).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("ExcisePrint").Value) Then
                    If (RsPara.Fields("ExcisePrint").Value.ToString <> "") Then
                        .TxtPrint(10).Text = RsPara.Fields("ExcisePrint").Value
                    Else
                        .TxtPrint(10).Text = ""
                    End If
                Else
                    .TxtPrint(10).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("ExciseCol").Value) Then
                    .TxtPos(10).Text = RsPara.Fields("ExciseCol").Value
                Else : .TxtPos(10).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("ExcisePrintSize").Value) Then
                    .TxtSize(10).Text = RsPara.Fields("ExcisePrintSize").Value
                Else : .TxtSize(10).Text = "" : End If


                'To check mfgdate
                If (RsTemp.Fields("mfgdate").Value = True) Then
                    ' mfgdate and expdate, particulars 11 and 12, carry only a print name and a
                    ' position; the expiry date format is held separately in TxtExpdateformat.
                    .ChkParticulars(11).Checked = True
                Else
                    .ChkParticulars(11).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("mfgdateprint").Value) Then
                    If (RsTemp.Fields("mfgdateprint").Value.ToString <> "") Then
                        .TxtPrint(11).Text = RsTemp.Fields("mfgdateprint").Value
                    Else
                        .TxtPrint(11).Text = ""
                    End If
                Else
                    .TxtPrint(11).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("mfgdatecol").Value) Then
                    .TxtPos(11).Text = RsTemp.Fields("mfgdatecol").Value
                Else : .TxtPos(11).Text = ""
                End If

                'To check expdate
                If (RsTemp.Fields("expdate").Value = True) Then
                    .ChkParticulars(12).Checked = True
                Else
                    .ChkParticulars(12).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("expdateprint").Value) Then
                    If (RsTemp.Fields("expdateprint").Value.ToString <> "") Then
                        .TxtPrint(12).Text = RsTemp.Fields("expdateprint").Value
                    Else
                        .TxtPrint(12).Text = ""
                    End If
                Else
                    .TxtPrint(12).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("expdatecol").Value) Then
                    .TxtPos(12).Text = RsTemp.Fields("expdatecol").Value
                Else
                    .TxtPos(12).Text = ""
                End If

                'To check Rack
                If (RsPara.Fields("Rack").Value = True) Then
                    ' Rack, particular 13, comes from RsPara with a print name, position and size.
                    .ChkParticulars(13).Checked = True
                Else
                    .ChkParticulars(13).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("RackPrintName").Value) Then
                    If (RsPara.Fields("RackPrintName").Value.ToString <> "") Then
                        .TxtPrint(13).Text = RsPara.Fields("RackPrintName").Value
                    Else
                        .TxtPrint(13).Text = ""
                    End If
                Else
                    .TxtPrint(13).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("RackCol").Value) Then
                    .TxtPos(13).Text = RsPara.Fields("RackCol").Value
                Else : .TxtPos(13).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("RackPrintSize").Value) Then
                    .TxtSize(13).Text = RsPara.Fields("RackPrintSize").Value
                Else
                    .TxtSize(13).Text = ""
                End If

                'To check batch
                If (RsTemp.Fields("batch").Value = True) Then
                    ' batch is particular 14 and BatchToPrint is particular 15. BatchToPrint also
                    ' has a size and an align, and both particulars read all their values from
                    ' RsTemp.
                    .ChkParticulars(14).Checked = True
                Else
                    .ChkParticulars(14).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("batchprint").Value) Then
                    If (RsTemp.Fields("batchprint").Value.ToString <> "") Then
                        .TxtPrint(14).Text = RsTemp.Fields("batchprint").Value
                    Else
                        .TxtPrint(14).Text = ""
                    End If
                Else
                    .TxtPrint(14).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("batchcol").Value) Then
                    .TxtPos(14).Text = RsTemp.Fields("batchcol").Value
                Else : .TxtPos(14).Text = ""
                End If

                'To Check BatchToPrint
                If (RsTemp.Fields("BatchToPrint").Value = True) Then
                    .ChkParticulars(15).Checked = True
                Else
                    .ChkParticulars(15).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("BatchToPrintName").Value) Then
                    If (RsTemp.Fields("BatchToPrintName").Value.ToString <> "") Then
                        .TxtPrint(15).Text = RsTemp.Fields("BatchToPrintName").Value
                    Else
                        .TxtPrint(15).Text = ""
                    End If
                Else
                    .TxtPrint(15).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("BatchToPrintCol").Value) Then
                    .TxtPos(15).Text = RsTemp.Fields("BatchToPrintCol").Value
                Else : .TxtPos(15).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("BatchToPrintNameSize").Value) Then
                    .TxtSize(15).Text = RsTemp.Fields("BatchToPrintNameSize").Value
                Else
                    .TxtSize(15).Text = "" : End If

                If Not IsDBNull(RsTemp.Fields("BatchToPrintAlign").Value) Then
                    If (RsTemp.Fields("BatchToPrintAlign").Value.ToString <> "") Then
                        .TxtAlign(15).Text = RsTemp.Fields("BatchToPrintAlign").Value
                    Else
                        .TxtAlign(15).Text = ""
                    End If
                Else
                    .TxtAlign(15).Text = ""
                End If

                'To check Qty
                If (RsTemp.Fields("qty").Value = True) Then
                    ' Qty, particular 16, has a print name, position and align, but no size.
                    .ChkParticulars(16).Checked = True
                Else
                    .ChkParticulars(16).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("qtyprint").Value) Then
                    If (RsTemp.Fields("qtyprint").Value.ToString <> "") Then
                        .TxtPrint(16).Text = RsTemp.Fields("qtyprint").Value
                    Else
                        .TxtPrint(16).Text = ""
                    End If
                Else
                    .TxtPrint(16).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("qtycol").Value) Then
                    .TxtPos(16).Text = RsTemp.Fields("qtycol").Value
                Else : .TxtPos(16).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("qtyalign").Value) Then
                    If (RsTemp.Fields("qtyalign").Value.ToString <> "") Then
                        .TxtAlign(16).Text = RsTemp.Fields("qtyalign").Value
                    Else
                        .TxtAlign(16).Text = ""
                    End If
                Else
                    .TxtAlign(16).Text = ""
                End If

                'To check Free
                If (RsTemp.Fields("free").Value = True) Then
                    ' Free, particular 17, has only a print name and a position.
                    .ChkParticulars(17).Checked = True
                Else
                    .ChkParticulars(17).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("freeprint").Value) Then
                    If (RsTemp.Fields("freeprint").Value.ToString <> "") Then
                        .TxtPrint(17).Text = RsTemp.Fields("freeprint").Value
                    Else
                        .TxtPrint(17).Text = ""
                    End If
                Else
                    .TxtPrint(17).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("freecol").Value) Then
                    .TxtPos(17).Text = RsTemp.Fields("freecol").Value
                Else
                    .TxtPos(17).Text = ""
                End If

                'To check RplQty
                If (RsPara.Fields("RplQty").Value = True) Then
                    ' RplQty, particular 18, comes from RsPara with a print name, position, size
                    ' and align.
                    .ChkParticulars(18).Checked = True
                Else
                    .ChkParticulars(18).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("RplQtyPrint").Value) Then
                    If (RsPara.Fields("RplQtyPrint").Value.ToString <> "") Then
                        .TxtPrint(18).Text = RsPara.Fields("RplQtyPrint").Value
                    Else
                        .TxtPrint(18).Text = ""
                    End If
                Else
                    .TxtPrint(18).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("RplQtyCol").Value) Then
                    .TxtPos(18).Text = RsPara.Fields("RplQtyCol").Value
                Else
                    .TxtPos(18).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("RplQtyPrintSize").Value) Then
                    .TxtSize(18).Text = RsPara.Fields("RplQtyPrintSize").Value
                Else : .TxtSize(18).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("RplQtyAlign").Value) Then
                    If (RsPara.Fields("RplQtyAlign").Value.ToString <> "") Then
                        .TxtAlign(18).Text = RsPara.Fields("RplQtyAlign").Value
                    Else
                        .TxtAlign(18).Text = ""
                    End If
                Else
                    .TxtAlign(18).Text = ""
                End If

                'To check Packqty
                If (RsTemp.Fields("PackQty").Value = True) Then
                    ' PackQty, particular 19, comes from RsTemp and fills the print name,
                    ' position, size and align.
                    .ChkParticulars(19).Checked = True
                Else
                    .ChkParticulars(19).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("PackQtyPrint").Value) Then
                    If (RsTemp.Fields("PackQtyPrint").Value.ToString <> "") Then
                        .TxtPrint(19).Text = RsTemp.Fields("PackQtyPrint").Value
                    Else
                        .TxtPrint(19).Text = ""
                    End If
                Else
                    .TxtPrint(19).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PackQtyCol").Value) Then
                    .TxtPos(19).Text = RsTemp.Fields("PackQtyCol").Value
                Else
                    .TxtPos(19).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("PackQtyPrintSize").Value) Then
                    .TxtSize(19).Text = RsTemp.Fields("PackQtyPrintSize").Value
                Else : .TxtSize(19).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PackQtyAlign").Value) Then
                    If (RsTemp.Fields("PackQtyAlign").Value.ToString <> "") Then
                        .TxtAlign(19).Text = RsTemp.Fields("PackQtyAlign").Value
                    Else : .TxtAlign(19).Text = ""
                    End If
                Else
                    .TxtAlign(19).Text = ""
                End If

                'To check Taxt rate
                If (RsTemp.Fields("taxrate").Value = True) Then
                    ' Tax rate is particular 20. Its size and align come from TaxPrintSize and
                    ' TaxAlign rather than from columns starting with taxrate.
                    .ChkParticulars(20).Checked = True
                Else
                    .ChkParticulars(20).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("taxrateprint").Value) Then
                    If (RsTemp.Fields("taxrateprint").Value.ToString <> "") Then
                        .TxtPrint(20).Text = RsTemp.Fields("taxrateprint").Value
                    Else
                        .TxtPrint(20).Text = ""
                    End If
                Else
                    .TxtPrint(20).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("taxratecol").Value) Then
                    .TxtPos(20).Text = RsTemp.Fields("taxratecol").Value
                Else : .TxtPos(20).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("TaxPrintSize").Value) Then
                    .TxtSize(20).Text = RsTemp.Fields("TaxPrintSize").Value
                Else : .TxtSize(20).Text = "" : End If

                If Not IsDBNull(RsTemp.Fields("TaxAlign").Value) Then
                    If (RsTemp.Fields("TaxAlign").Value.ToString <> "") Then
                        .TxtAlign(20).Text = RsTemp.Fields("TaxAlign").Value
                    Else : .TxtAlign(20).Text = ""
                    End If
                Else
                    .TxtAlign(20).Text = ""
                End If

                'To check Discountrate
                If (RsTemp.Fields("discountrate").Value = True) Then
                    ' discountrate and amountrate, particulars 21 and 22, load only a print name
                    ' and a position.
                    .ChkParticulars(21).Checked = True
                Else
                    .ChkParticulars(21).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("discountrateprint").Value) Then
                    If (RsTemp.Fields("discountrateprint").Value.ToString <> "") Then
                        .TxtPrint(21).Text = RsTemp.Fields("discountrateprint").Value
                    Else
                        .TxtPrint(21).Text = ""
                    End If
                Else
                    .TxtPrint(21).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("discountratecol").Value) Then
                    .TxtPos(21).Text = RsTemp.Fields("discountratecol").Value
                Else : .TxtPos(21).Text = ""
                End If

                'To check amountrate
                If (RsTemp.Fields("amountrate").Value = True) Then
                    .ChkParticulars(22).Checked = True
                Else
                    .ChkParticulars(22).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("amountrateprint").Value) Then
                    If (RsTemp.Fields("amountrateprint").Value.ToString <> "") Then
                        .TxtPrint(22).Text = RsTemp.Fields("amountrateprint").Value
                    Else
                        .TxtPrint(22).Text = ""
                    End If
                Else
                    .TxtPrint(22).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("amountratecol").Value) Then
                    .TxtPos(22).Text = RsTemp.Fields("amountratecol").Value
                Else : .TxtPos(22).Text = ""
                End If


                'To check Godown  
                If (RsPara.Fields("Godown").Value = True) Then
                    ' Godown, particular 23, comes from RsPara with a print name, position and
                    ' size.
                    .ChkParticulars(23).Checked = True
                Else
                    .ChkParticulars(23).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("GodownPrintName").Value) Then
                    If (RsPara.Fields("GodownPrintName").Value.ToString <> "") Then
                        .TxtPrint(23).Text = RsPara.Fields("GodownPrintName").Value
                    Else
                        .TxtPrint(23).Text = ""
                    End If
                Else
                    .TxtPrint(23).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("GodownCol").Value) Then
                    .TxtPos(23).Text = RsPara.Fields("GodownCol").Value
                Else
                    .TxtPos(23).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("GodownPrintSize").Value) Then
                    .TxtSize(23).Text = RsPara.Fields("GodownPrintSize").Value
                Else
                    .TxtSize(23).Text = ""
                End If

                'To check Discountrs/Qty 
                If (RsPara.Fields("DiscountRsQty").Value = True) Then
                    ' DiscountRsQty, particular 24, comes from RsPara; its size column is written
                    ' DiscountRsqtyprintsize in the lookup.
                    .ChkParticulars(24).Checked = True
                Else
                    .ChkParticulars(24).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("DiscountRsQtyPrint").Value) Then
                    If (RsPara.Fields("DiscountRsQtyPrint").Value.ToString <> "") Then
                        .TxtPrint(24).Text = RsPara.Fields("DiscountRsQtyPrint").Value
                    Else
                        .TxtPrint(24).Text = ""
                    End If
                Else
                    .TxtPrint(24).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("DiscountRsQtyCol").Value) Then
                    .TxtPos(24).Text = RsPara.Fields("DiscountRsQtyCol").Value
                Else
                    .TxtPos(24).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("DiscountRsqtyprintsize").Value) Then
                    .TxtSize(24).Text = RsPara.Fields("DiscountRsqtyprintsize").Value
                Else
                    .TxtSize(24).Text = ""
                End If


                'To check DiscountRs
                If (RsTemp.Fields("DiscountRs").Value = True) Then
                    ' DiscountRs, particular 25, comes from RsTemp with a print name, position and
                    ' size.
                    .ChkParticulars(25).Checked = True
                Else
                    .ChkParticulars(25).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("DiscountRsPrint").Value) Then
                    If (RsTemp.Fields("DiscountRsPrint").Value.ToString <> "") Then
                        .TxtPrint(25).Text = RsTemp.Fields("DiscountRsPrint").Value
                    Else
                        .TxtPrint(25).Text = ""
                    End If
                Else : .TxtPrint(25).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("DiscountRsCol").Value) Then
                    .TxtPos(25).Text = RsTemp.Fields("DiscountRsCol").Value
                Else : .TxtPos(25).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("DiscountRsPrintSize").Value) Then
                    .TxtSize(25).Text = RsTemp.Fields("DiscountRsPrintSize").Value
                Else
                    .TxtSize(25).Text = ""
                End If

                'To check Discountfornet
                If (RsPara.Fields("DisForNet").Value = True) Then
                    ' DisForNet, particular 26, comes from RsPara with a print name, position and
                    ' size.
                    .ChkParticulars(26).Checked = True
                Else
                    .ChkParticulars(26).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("DisForNetPrint").Value) Then
                    If (RsPara.Fields("DisForNetPrint").Value.ToString <> "") Then
                        .TxtPrint(26).Text = RsPara.Fields("DisForNetPrint").Value
                    Else
                        .TxtPrint(26).Text = ""
                    End If
                Else
                    .TxtPrint(26).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("DisForNetCol").Value) Then
                    .TxtPos(26).Text = RsPara.Fields("DisForNetCol").Value
                Else
                    .TxtPos(26).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("DisForNetPrintSize").Value) Then
                    .TxtSize(26).Text = RsPara.Fields("DisForNetPrintSize").Value
                Else
                    .TxtSize(26).Text = ""
                End If


                'To check Freeamt
                If (RsPara.Fields("FreeAmt").Value = True) Then
                    ' FreeAmt, particular 27, comes from RsPara, and its style slot is filled from
                    ' the FreeAmtType column.
                    .ChkParticulars(27).Checked = True
                Else
                    .ChkParticulars(27).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("FreeAmtPrint").Value) Then
                    If (RsPara.Fields("FreeAmtPrint").Value.ToString <> "") Then
                        .TxtPrint(27).Text = RsPara.Fields("FreeAmtPrint").Value
                    Else
                        .TxtPrint(27).Text = ""
                    End If
                Else
                    .TxtPrint(27).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("FreeAmtCol").Value) Then
                    .TxtPos(27).Text = RsPara.Fields("FreeAmtCol").Value
                Else
                    .TxtPos(27).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("FreeAmtPrintSize").Value) Then
                    .TxtSize(27).Text = RsPara.Fields("FreeAmtPrintSize").Value
                Else
                    .TxtSize(27).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("FreeAmtType").Value) Then
                    .TxtStyle(27).Text = RsPara.Fields("FreeAmtType").Value
                Else : .TxtStyle(27).Text = ""
                End If


                'To check leakage
                If (RsTemp.Fields("leakage").Value = True) Then
                    ' leakage, short, cases and PackInv, particulars 28 to 31, all come from
                    ' RsTemp with only a print name and a position.
                    .ChkParticulars(28).Checked = True
                Else
                    .ChkParticulars(28).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("leakageprint").Value) Then
                    If (RsTemp.Fields("leakageprint").Value.ToString <> "") Then
                        .TxtPrint(28).Text = RsTemp.Fields("leakageprint").Value
                    Else
                        .TxtPrint(28).Text = ""
                    End If
                Else
                    .TxtPrint(28).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("leakagecol").Value) Then
                    .TxtPos(28).Text = RsTemp.Fields("leakagecol").Value
                Else
                    .TxtPos(28).Text = ""
                End If


                'To check short 
                If (RsTemp.Fields("short").Value = True) Then
                    .ChkParticulars(29).Checked = True
                Else
                    .ChkParticulars(29).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("shortprint").Value) Then
                    If (RsTemp.Fields("shortprint").Value.ToString <> "") Then
                        .TxtPrint(29).Text = RsTemp.Fields("shortprint").Value
                    Else
                        .TxtPrint(29).Text = ""
                    End If
                Else
                    .TxtPrint(29).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("shortcol").Value) Then
                    .TxtPos(29).Text = RsTemp.Fields("shortcol").Value
                Else
                    .TxtPos(29).Text = ""
                End If

                'To Check cases
                If (RsTemp.Fields("cases").Value = True) Then
                    .ChkParticulars(30).Checked = True
                Else
                    .ChkParticulars(30).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("casesprint").Value) Then
                    If (RsTemp.Fields("casesprint").Value.ToString <> "") Then
                        .TxtPrint(30).Text = RsTemp.Fields("casesprint").Value
                    Else
                        .TxtPrint(30).Text = ""
                    End If
                Else
                    .TxtPrint(30).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("casescol").Value) Then
                    .TxtPos(30).Text = RsTemp.Fields("casescol").Value
                Else
                    .TxtPos(30).Text = ""
                End If

                'To Check PackInv
                If (RsTemp.Fields("PackInv").Value = True) Then
                    .ChkParticulars(31).Checked = True
                Else
                    .ChkParticulars(31).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("PackInvPrint").Value) Then
                    If (RsTemp.Fields("PackInvPrint").Value.ToString <> "") Then
                        .TxtPrint(31).Text = RsTemp.Fields("PackInvPrint").Value
                    Else
                        .TxtPrint(31).Text = ""
                    End If
                Else
                    .TxtPrint(31).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PackInvCol").Value) Then
                    .TxtPos(31).Text = RsTemp.Fields("PackInvCol").Value
                Else
                    .TxtPos(31).Text = ""
                End If

                'To Check MrpTotal
                If (RsPara.Fields("MrpTotal").Value = True) Then
                    ' MrpTotal, particular 32, comes from RsPara and fills every setting except
                    ' align.
                    .ChkParticulars(32).Checked = True
                Else
                    .ChkParticulars(32).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("MrpTotalPrint").Value) Then
                    If (RsPara.Fields("MrpTotalPrint").Value.ToString <> "") Then
                        .TxtPrint(32).Text = RsPara.Fields("MrpTotalPrint").Value
                    Else
                        .TxtPrint(32).Text = ""
                    End If
                Else
                    .TxtPrint(32).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("MrpTotalCol").Value) Then
                    .TxtPos(32).Text = RsPara.Fields("MrpTotalCol").Value
                Else
                    .TxtPos(32).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("MrpTotalPrintSize").Value) Then
                    .TxtSize(32).Text = RsPara.Fields("MrpTotalPrintSize").Value
                Else
                    .TxtSize(32).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("MrpTotalStyle").Value) Then
                    .TxtStyle(32).Text = RsPara.Fields("MrpTotalStyle").Value
                Else
                    .TxtStyle(32).Text = ""
                End If

                'To Check TRateAmount
                If (RsPara.Fields("TRateAmount").Value = True) Then
                    ' TRateAmount and TradeDisAmt, particulars 33 and 34, come from RsPara with a
                    ' print name, position and size.
                    .ChkParticulars(33).Checked = True
                Else
                    .ChkParticulars(33).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("TRateAmountPrint").Value) Then
                    If (RsPara.Fields("TRateAmountPrint").Value.ToString <> "") Then
                        .TxtPrint(33).Text = RsPara.Fields("TRateAmountPrint").Value
                    Else
                        .TxtPrint(33).Text = ""
                    End If
                Else
                    .TxtPrint(33).Text = ""
                End If
                If Not IsDBNull(RsPara.Fields("TRateAmountCol").Value) Then
                    .TxtPos(33).Text = RsPara.Fields("TRateAmountCol").Value
                Else
                    .TxtPos(33).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("TRateAmountPrintSize").Value) Then
                    .TxtSize(33).Text = RsPara.Fields("TRateAmountPrintSize").Value
                Else
                    .TxtSize(33).Text = ""
                End If

                'To Check TradeDisAmt
                If (RsPara.Fields("TradeDisAmt").Value = True) Then
                    .ChkParticulars(34).Checked = True
                Else
                    .ChkParticulars(34).Checked = False
                End If


                If Not IsDBNull(RsPara.Fields("TradeDisAmtPrintName").Value) Then
                    If (RsPara.Fields("TradeDisAmtPrintName").Value.ToString <> "") Then
                        .TxtPrint(34).Text = RsPara.Fields("TradeDisAmtPrintName").Value
                    Else
                        .TxtPrint(34).Text = ""
                    End If
                Else
                    .TxtPrint(34).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("TradeDisAmtCol").Value) Then
                    .TxtPos(34).Text = RsPara.Fields("TradeDisAmtCol").Value
                Else
                    .TxtPos(34).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("TradeDisAmtSize").Value) Then
                    .TxtSize(34).Text = RsPara.Fields("TradeDisAmtSize").Value
                Else
                    .TxtSize(34).Text = ""
                End If
                'To Check TradeDiscount
                If (RsTemp.Fields("TradeDiscount").Value = True) Then
                    ' TradeDiscount and privatemark, particulars 35 and 36, come from RsTemp with
                    ' a print name and position. privatemark is separate from the
                    ' Chkprivatemarkauto flag loaded in the header section.
                    .ChkParticulars(35).Checked = True
                Else
                    .ChkParticulars(35).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("TradeDiscountPrint").Value) Then
                    If (RsTemp.Fields("TradeDiscountPrint").Value.ToString <> "") Then
                        .TxtPrint(35).Text = RsTemp.Fields("TradeDiscountPrint").Value
                    Else
                        .TxtPrint(35).Text = ""
                    End If
                Else
                    .TxtPrint(35).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("TradeDiscountcol").Value) Then
                    .TxtPos(35).Text = RsTemp.Fields("TradeDiscountcol").Value
                Else
                    .TxtPos(35).Text = ""
                End If

                'To check privatemark
                If (RsTemp.Fields("privatemark").Value = True) Then
                    .ChkParticulars(36).Checked = True
                Else
                    .ChkParticulars(36).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("privatemarkprint").Value) Then
                    If (RsTemp.Fields("privatemarkprint").Value.ToString <> "") Then
                        .TxtPrint(36).Text = RsTemp.Fields("privatemarkprint").Value
                    Else
                        .TxtPrint(36).Text = ""
                    End If
                Else
                    .TxtPrint(36).Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("privatemarkcol").Value) Then
                    .TxtPos(36).Text = RsTemp.Fields("privatemarkcol").Value
                Else
                    .TxtPos(36).Text = ""
                End If

                'To check TotQty
                If (RsPara.Fields("TotQty").Value = True) Then
                    ' TotQty, particular 37, comes from RsPara with a print name and position.
                    .ChkParticulars(37).Checked = True
                Else
                    .ChkParticulars(37).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("TotQtyPrint").Value) Then
                    If (RsPara.Fields("TotQtyPrint").Value.ToString <> "") Then
                        .TxtPrint(37).Text = RsPara.Fields("TotQtyPrint").Value
                    Else
                        .TxtPrint(37).Text = ""
                    End If
                Else
                    .TxtPrint(37).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("TotQtyCol").Value) Then
                    .TxtPos(37).Text = RsPara.Fields("TotQtyCol").Value
                Else
                    .TxtPos(37).Text = ""
                End If

                'To check DSize
                If (RsPara.Fields("DSize").Value = True) Then
                    ' DSize, particular 38, has no print name. Only TxtPos(38) and TxtSize(38) are
                    ' filled, and nothing here writes TxtPrint(38).
                    .ChkParticulars(38).Checked = True
                Else
                    .ChkParticulars(38).Checked = False
                End If

                If Not IsDBNull(RsPara.Fields("DSizeCol").Value) Then
                    .TxtPos(38).Text = RsPara.Fields("DSizeCol").Value
                Else
                    .TxtPos(38).Text = ""
                End If


                If Not IsDBNull(RsPara.Fields("DSizePrintSize").Value) Then
                    .TxtSize(38).Text = RsPara.Fields("DSizePrintSize").Value
                Else
                    .TxtSize(38).Text = ""
                End If

                'To check discountamount   
                If (RsTemp.Fields("discountamount").Value = True) Then
                    ' discountamount and Taxamount, particulars 39 and 40, come from RsTemp with a
                    ' print name and position.
                    .ChkParticulars(39).Checked = True
                Else
                    .ChkParticulars(39).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("discountamountprint").Value) Then
                    If (RsTemp.Fields("discountamountprint").Value.ToString <> "") Then
                        .TxtPrint(39).Text = RsTemp.Fields("discountamountprint").Value
                    Else
                        .TxtPrint(39).Text = ""
                    End If
                Else
                    .TxtPrint(39).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("discountamountcol").Value) Then
                    .TxtPos(39).Text = RsTemp.Fields("discountamountcol").Value
                Else
                    .TxtPos(39).Text = ""
                End If

                'To check Tax Amount
                If (RsTemp.Fields("Taxamount").Value = True) Then
                    .ChkParticulars(40).Checked = True
                Else
                    .ChkParticulars(40).Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("Taxamountprint").Value) Then
                    If (RsTemp.Fields("Taxamountprint").Value.ToString <> "") Then
                        .TxtPrint(40).Text = RsTemp.Fields("Taxamountprint").Value
                    Else
                        .TxtPrint(40).Text = ""
                    End If
                Else
                    .TxtPrint(40).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("Taxamountcol").Value) Then
                    .TxtPos(40).Text = RsTemp.Fields("Taxamountcol").Value
                Else
                    .TxtPos(40).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("Taxamountcol").Value) Then
                    .TxtPos(40).Text = RsTemp.Fields("Taxamountcol").Value
                Else
                    .TxtPos(40).Text = ""
                End If

                'netsaleamount
                If (RsTemp.Fields("netsaleamount").Value = True) Then
                    ' netsaleamount is particular 41. Its print name and position come from
                    ' RsTemp, and its style comes from NetAmountStyle in RsPara.
                    .ChkParticulars(41).Checked = True
                Else
                    .ChkParticulars(41).Checked = False
                End If
                If Not IsDBNull(RsTemp.Fields("netsaleamountprint").Value) Then
                    If (RsTemp.Fields("netsaleamountprint").Value.ToString <> "") Then
                        .TxtPrint(41).Text = RsTemp.Fields("netsaleamountprint").Value
                    Else
                        .TxtPrint(41).Text = ""
                    End If
                Else
                    .TxtPrint(41).Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("netsaleamountcol").Value) Then
                    .TxtPos(41).Text = RsTemp.Fields("netsaleamountcol").Value
                Else
                    .TxtPos(41).Text = ""
                End If

                If Not IsDBNull(RsPara.Fields("NetAmountStyle").Value) Then
                    .TxtStyle(41).Text = RsPara.Fields("NetAmountStyle").Value
                Else
                    .TxtStyle(41).Text = ""
                End If

                'To check ASM
                If (RsTemp.Fields("asm").Value = True) Then
                    ' asm, msr, duedate, flatrate and interestdiscountbillprint, particulars 42 to
                    ' 46, load only a flag and a print name. Nothing here fills their position,
                    ' size, align or style slots.
                    .ChkParticulars(42).Checked = True
                Else
                    .ChkParticulars(42).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("asmprint").Value) Then
                    If (RsTemp.Fields("asmprint").Value.ToString <> "") Then
                        .TxtPrint(42).Text = RsTemp.Fields("asmprint").Value
                    Else
                        .TxtPrint(42).Text = ""
                    End If
                Else
                    .TxtPrint(42).Text = ""
                End If

                'To check MSR
                If (RsTemp.Fields("msr").Value = True) Then
                    .ChkParticulars(43).Checked = True
                Else
                    .ChkParticulars(43).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("msrprint").Value) Then
                    If (RsTemp.Fields("msrprint").Value.ToString <> "") Then
                        .TxtPrint(43).Text = RsTemp.Fields("msrprint").Value
                    Else
                        .TxtPrint(43).Text = ""
                    End If
                Else
                    .TxtPrint(43).Text = ""
                End If
                'To check duedate
                If (RsTemp.Fields("duedate").Value = True) Then
                    .ChkParticulars(44).Checked = True
                Else
                    .ChkParticulars(44).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("duedateprint").Value) Then
                    If (RsTemp.Fields("duedateprint").Value.ToString <> "") Then
                        .TxtPrint(44).Text = RsTemp.Fields("duedateprint").Value
                    Else
                        .TxtPrint(44).Text = ""
                    End If
                Else
                    .TxtPrint(44).Text = ""
                End If

                'To check Flatrate  
                If (RsTemp.Fields("flatrate").Value = True) Then
                    .ChkParticulars(45).Checked = True
                Else
                    .ChkParticulars(45).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("flatrateprint").Value) Then
                    If (RsTemp.Fields("flatrateprint").Value.ToString <> "") Then
                        .TxtPrint(45).Text = RsTemp.Fields("flatrateprint").Value
                    Else
                        .TxtPrint(45).Text = ""
                    End If
                Else
                    .TxtPrint(45).Text = ""
                End If

                'To check interestdiscountbillprint 
                If (RsTemp.Fields("interestdiscountbillprint").Value = True) Then
                    ' interestdiscountbillprint is particular 46, the last index covered by the
                    ' clearing loop at the end.
                    .ChkParticulars(46).Checked = True
                Else
                    .ChkParticulars(46).Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("interestdiscountbillprintname").Value) Then
                    If (RsTemp.Fields("interestdiscountbillprintname").Value.ToString <> "") Then
                        .TxtPrint(46).Text = RsTemp.Fields("interestdiscountbillprintname").Value
                    Else
                        .TxtPrint(46).Text = ""
                    End If
                Else
                    .TxtPrint(46).Text = ""
                End If

                'Footer coding
                'Custom footer
                If (RsTemp.Fields("customfooter").Value = True) Then
                    ' Footer settings start here. All of them come from distributionparameter and
                    ' sit outside the particular arrays, so the final clearing loop leaves them
                    ' alone.
                    .Chkcustomfooter.Checked = True
                Else
                    .Chkcustomfooter.Checked = False
                End If

                ' FooterSize, bottomstyle and bottomlinestyle need only the null test, because an
                ' empty string in the column gives an empty box anyway.
                If Not IsDBNull(RsTemp.Fields("FooterSize").Value) Then
                    .Txtfootersize.Text = RsTemp.Fields("FooterSize").Value
                Else
                    .Txtfootersize.Text = ""
                End If

                'To check Bottomstyle
                If Not IsDBNull(RsTemp.Fields("bottomstyle").Value) Then
                    .TxtBottomStyle.Text = RsTemp.Fields("bottomstyle").Value
                Else
                    .TxtBottomStyle.Text = ""
                End If


                'To check Bottomlinestyle   
                If Not IsDBNull(RsTemp.Fields("bottomlinestyle").Value) Then
                    .TxtBottomlinestyle.Text = RsTemp.Fields("bottomlinestyle").Value
                Else
                    .TxtBottomlinestyle.Text = ""
                End If
                'To check Footerline   
                If Not IsDBNull(RsTemp.Fields("footerline").Value) Then
                    ' footerline and lastline get the full null-and-empty check, while
                    ' lastlinespace below gets only the null test.
                    If (RsTemp.Fields("footerline").Value.ToString <> "") Then
                        .TxtFooterline.Text = RsTemp.Fields("footerline").Value
                    Else
                        .TxtFooterline.Text = ""
                    End If
                Else
                    .TxtFooterline.Text = ""
                End If

                'To check Lastline   
                If Not IsDBNull(RsTemp.Fields("lastline").Value) Then
                    If (RsTemp.Fields("lastline").Value.ToString <> "") Then
                        .TxtLastline.Text = RsTemp.Fields("lastline").Value
                    Else
                        .TxtLastline.Text = ""
                    End If
                Else
                    .TxtLastline.Text = ""
                End If

                'To check lastlinespace   
                If Not IsDBNull(RsTemp.Fields("lastlinespace").Value) Then
                    .TxtLastLinespace.Text = RsTemp.Fields("lastlinespace").Value
                Else
                    .TxtLastLinespace.Text = ""
                End If

                'To check line1
                If Not IsDBNull(RsTemp.Fields("Line1").Value) Then
                    If (RsTemp.Fields("Line1").Value.ToString <> "") Then
                        ' Line1 to Line15 fill the zero-based TxtLine(0) to TxtLine(14), so LineN
                        ' lands at index N-1; for example, Line11 shows in TxtLine(10).
                        .TxtLine(0).Text = RsTemp.Fields("Line1").Value
                    Else
                        .TxtLine(0).Text = ""
                    End If
                Else
                    .TxtLine(0).Text = ""
                End If


                'To check line2
                If Not IsDBNull(RsTemp.Fields("Line2").Value) Then
                    If (RsTemp.Fields("Line2").Value.ToString <> "") Then
                        .TxtLine(1).Text = RsTemp.Fields("Line2").Value
                    Else
                        .TxtLine(1).Text = ""
                    End If
                Else
                    .TxtLine(1).Text = ""
                End If


                'To check line3
                If Not IsDBNull(RsTemp.Fields("Line3").Value) Then
                    If (RsTemp.Fields("Line3").Value.ToString <> "") Then
                        .TxtLine(2).Text = RsTemp.Fields("Line3").Value
                    Else
                        .TxtLine(2).Text = ""
                    End If
                Else
                    .TxtLine(2).Text = ""
                End If

                'To check line4
                If Not IsDBNull(RsTemp.Fields("Line4").Value) Then
                    If (RsTemp.Fields("Line4").Value.ToString <> "") Then
                        .TxtLine(3).Text = RsTemp.Fields("Line4").Value
                    Else
                        .TxtLine(3).Text = ""
                    End If
                Else
                    .TxtLine(3).Text = ""
                End If

                'To check line5
                If Not IsDBNull(RsTemp.Fields("Line5").Value) Then
                    If (RsTemp.Fields("Line5").Value.ToString <> "") Then
                        .TxtLine(4).Text = RsTemp.Fields("Line5").Value
                    Else
                        .TxtLine(4).Text = ""
                    End If
                Else
                    .TxtLine(4).Text = ""
                End If


                'To check line6
                If Not IsDBNull(RsTemp.Fields("Line6").Value) Then
                    If (RsTemp.Fields("Line6").Value.ToString <> "") Then
                        .TxtLine(5).Text = RsTemp.Fields("Line6").Value
                    Else
                        .TxtLine(5).Text = ""
                    End If
                Else
                    .TxtLine(5).Text = ""
                End If

                'To check line7
                If Not IsDBNull(RsTemp.Fields("Line7").Value) Then
                    If (RsTemp.Fields("Line7").Value.ToString <> "") Then
                        .TxtLine(6).Text = RsTemp.Fields("Line7").Value
                    Else
                        .TxtLine(6).Text = ""
                    End If
                Else
                    .TxtLine(6).Text = ""
                End If

                'To check line8
                If Not IsDBNull(RsTemp.Fields("Line8").Value) Then
                    If (RsTemp.Fields("Line8").Value.ToString <> "") Then
                        .TxtLine(7).Text = RsTemp.Fields("Line8").Value
                    Else
                        .TxtLine(7).Text = ""
                    End If
                Else
                    .TxtLine(7).Text = ""
                End If

                'To check line9
                If Not IsDBNull(RsTemp.Fields("Line9").Value) Then
                    If (RsTemp.Fields("Line9").Value.ToString <> "") Then
                        .TxtLine(8).Text = RsTemp.Fields("Line9").Value
                    Else
                        .TxtLine(8).Text = ""
                    End If
                Else
                    .TxtLine(8).Text = ""
                End If

                'To check line10 
                If Not IsDBNull(RsTemp.Fields("Line10").Value) Then
                    If (RsTemp.Fields("Line10").Value.ToString <> "") Then
                        .TxtLine(9).Text = RsTemp.Fields("Line10").Value
                    Else
                        .TxtLine(9).Text = ""
                    End If
                Else
                    .TxtLine(9).Text = ""
                End If

                'To check line11
                If Not IsDBNull(RsTemp.Fields("Line11").Value) Then
                    If (RsTemp.Fields("Line11").Value.ToString <> "") Then
                        .TxtLine(10).Text = RsTemp.Fields("Line11").Value
                    Else
                        .TxtLine(10).Text = ""
                    End If
                Else
                    .TxtLine(10).Text = ""
                End If

                'To check line12
                If Not IsDBNull(RsTemp.Fields("Line12").Value) Then
                    If (RsTemp.Fields("Line12").Value.ToString <> "") Then
                        .TxtLine(11).Text = RsTemp.Fields("Line12").Value
                    Else
                        .TxtLine(11).Text = ""
                    End If
                Else
                    .TxtLine(11).Text = ""
                End If

                'To check line13
                If Not IsDBNull(RsTemp.Fields("Line13").Value) Then
                    If (RsTemp.Fields("Line13").Value.ToString <> "") Then
                        .TxtLine(12).Text = RsTemp.Fields("Line13").Value
                    Else
                        .TxtLine(12).Text = ""
                    End If
                Else
                    .TxtLine(12).Text = ""
                End If

                'To check line14
                If Not IsDBNull(RsTemp.Fields("Line14").Value) Then
                    If (RsTemp.Fields("Line14").Value.ToString <> "") Then
                        .TxtLine(13).Text = RsTemp.Fields("Line14").Value
                    Else
                        .TxtLine(13).Text = ""
                    End If
                Else
                    .TxtLine(13).Text = ""
                End If

                'To check line15
                If Not IsDBNull(RsTemp.Fields("Line15").Value) Then
                    If (RsTemp.Fields("Line15").Value.ToString <> "") Then
                        .TxtLine(14).Text = RsTemp.Fields("Line15").Value
                    Else
                        .TxtLine(14).Text = ""
                    End If
                Else
                    .TxtLine(14).Text = ""
                End If
                'TotalPage and Page no
                'print starting page no
                If Not IsDBNull(RsTemp.Fields("Pagewithoutheader").Value) Then
                    ' Page numbering and page-break settings follow, again all from
                    ' distributionparameter.
                    .TxtPagewithoutheader.Text = RsTemp.Fields("Pagewithoutheader").Value
                Else
                    .TxtPagewithoutheader.Text = ""
                End If

                'To check print pagetotal 
                If Not IsDBNull(RsTemp.Fields("pagetotal").Value) Then
                    .Txtpagetotal.Text = RsTemp.Fields("pagetotal").Value
                Else
                    .Txtpagetotal.Text = ""
                End If

                'To check print pageend 
                If Not IsDBNull(RsTemp.Fields("pageend").Value) Then
                    .TxtPageend.Text = RsTemp.Fields("pageend").Value
                Else
                    .TxtPageend.Text = ""
                End If

                ' Page2 is a flag compared with True, like the header flags. Its position and line
                ' are loaded next into TxtPage2Pos and TxtPage2PosLine.
                If (RsTemp.Fields("Page2").Value = True) Then
                    .ChkPage2.Checked = True
                Else
                    .ChkPage2.Checked = False
                End If

                If Not IsDBNull(RsTemp.Fields("page2pos").Value) Then
                    .TxtPage2Pos.Text = RsTemp.Fields("page2pos").Value
                Else
                    .TxtPage2Pos.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("page2posline").Value) Then
                    .TxtPage2PosLine.Text = RsTemp.Fields("page2posline").Value
                Else
                    .TxtPage2PosLine.Text = ""
                End If

                ' PageC_FText and PageB_FText get the full null-and-empty check, while
                ' PageBreakStyle and PageBreakLine just below get only the null test.
                If Not IsDBNull(RsTemp.Fields("PageC_FText").Value) Then
                    If (RsTemp.Fields("PageC_FText").Value.ToString <> "") Then
                        .TxtPageC_FText.Text = RsTemp.Fields("PageC_FText").Value
                    Else
                        .TxtPageC_FText.Text = ""
                    End If
                Else
                    .TxtPageC_FText.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PageB_FText").Value) Then
                    If (RsTemp.Fields("PageB_FText").Value.ToString <> "") Then
                        .TxtPageB_FText.Text = RsTemp.Fields("PageB_FText").Value
                    Else
                        .TxtPageB_FText.Text = ""
                    End If
                Else
                    .TxtPageB_FText.Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("PageBreakStyle").Value) Then
                    .TxtPageBreakstyle.Text = RsTemp.Fields("PageBreakStyle").Value
                Else
                    .TxtPageBreakstyle.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PageBreakLine").Value) Then
                    .TxtPageBreakLine.Text = RsTemp.Fields("PageBreakLine").Value
                Else
                    .TxtPageBreakLine.Text = ""
                End If

                ' PageBreakLineChar gets the full check, so an empty column and a null both leave
                ' TxtPageBreakLineChar blank.
                If Not IsDBNull(RsTemp.Fields("PageBreakLineChar").Value) Then
                    If (RsTemp.Fields("PageBreakLineChar").Value.ToString <> "") Then
                        .TxtPageBreakLineChar.Text = RsTemp.Fields("PageBreakLineChar").Value
                    Else
                        .TxtPageBreakLineChar.Text = ""
                    End If
                Else
                    .TxtPageBreakLineChar.Text = ""
                End If

                ' pagelength, PageHeaderSize, printmidstyle, totalmidlinespace, ProdLineSpace and
                ' ProdLineSize are copied whenever they are not null.
                If Not IsDBNull(RsTemp.Fields("pagelength").Value) Then
                    .TxtPagelength.Text = RsTemp.Fields("pagelength").Value
                Else
                    .TxtPagelength.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("PageHeaderSize").Value) Then
                    .TxtPageheadersize.Text = RsTemp.Fields("PageHeaderSize").Value
                Else
                    .TxtPageheadersize.Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("printmidstyle").Value) Then
                    .TxtPrintmidstyle.Text = RsTemp.Fields("printmidstyle").Value
                Else
                    .TxtPrintmidstyle.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("totalmidlinespace").Value) Then
                    .TxtTotalmidlinespace.Text = RsTemp.Fields("totalmidlinespace").Value
                Else
                    .TxtTotalmidlinespace.Text = ""
                End If

                If Not IsDBNull(RsTemp.Fields("ProdLineSpace").Value) Then
                    .TxtProdlinespace.Text = RsTemp.Fields("ProdLineSpace").Value
                Else
                    .TxtProdlinespace.Text = ""
                End If


                If Not IsDBNull(RsTemp.Fields("ProdLineSize").Value) Then
                    .TxtProdlinesize.Text = RsTemp.Fields("ProdLineSize").Value
                Else
                    .TxtProdlinesize.Text = ""
                End If

                ' Vline drives ChkverticleLine, and its size goes to TxtVerticlelinesize; the
                ' control names keep the spelling verticle.
                If (RsTemp.Fields("Vline").Value = True) Then
                    .ChkverticleLine.Checked = True
                Else
                    .ChkverticleLine.Checked = False
                End If


                If Not IsDBNull(RsTemp.Fields("VlineSize").Value) Then
                    .TxtVerticlelinesize.Text = RsTemp.Fields("VlineSize").Value
                Else
                    .TxtVerticlelinesize.Text = ""
                End If
                ' ExtraLines is the last column read from the row before the form is switched into
                ' modify mode.
                If Not IsDBNull(RsTemp.Fields("ExtraLines").Value) Then
                    .TxtExtraLines.Text = RsTemp.Fields("ExtraLines").Value
                Else
                    .TxtExtraLines.Text = ""
                End If
                ' The caption becomes Modify to mark that a saved layout was found. The ampersand
                ' makes M the button's access key, so Alt+M activates it.
                .cmdAcptPara.Text = "&Modify"
                ' Check1 is shown only in modify mode, and it was unchecked at the start of the
                ' call.
                .Check1.Visible = True

                'Clear the columns of unchecked particulars
                For i = 0 To 46
                    ' For particulars 0 to 46, the check box and the text boxes share one index,
                    ' so an unchecked flag blanks that particular's whole slot. For example, if
                    ' the Mfg flag is false, ChkParticulars(3) is unchecked and TxtPrint(3),
                    ' TxtPos(3), TxtSize(3), TxtAlign(3) and TxtStyle(3) are emptied even if
                    ' mfgprint held a value. This loop must run after the loading above, or the
                    ' loads would overwrite the blanks. Slots 47 to 53 fall outside the range and
                    ' keep their loaded values.
                    If .ChkParticulars(i).Checked = False Then
                        .TxtPrint(i).Text = ""
                        .TxtPos(i).Text = ""
                        .TxtSize(i).Text = ""
                        .TxtAlign(i).Text = ""
                        .TxtStyle(i).Text = ""
                    End If
                Next i
            Else 'Default and accept
                ' Reached when no distributionparameter row matched, or when counttmp stayed 0
                ' because the queries failed. The clearing pass at the top has already blanked the
                ' form, so Sk_DefaultDistributionPara starts from empty boxes and unchecked flags.
                Sk_DefaultDistributionPara()
                ' Accept marks a layout name that has no saved row yet, and the ampersand makes A
                ' the access key.
                .cmdAcptPara.Text = "&Accept"
                ' Check1 is hidden for a layout that has no saved row.
                .Check1.Visible = False
            End If
            ' Close raises an error on a recordset that is not open, which happens when Open
            ' failed, so each object's State is tested before closing.
            If RsTemp IsNot Nothing Then
                If RsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTemp.Close()
            End If
            If RsPara IsNot Nothing Then
                If RsPara.State = ADODB.ObjectStateEnum.adStateOpen Then RsPara.Close()
            End If
            ' The connection is closed last, after both recordsets that used it.
            If CON IsNot Nothing Then
                If CON.State = ADODB.ObjectStateEnum.adStateOpen Then CON.Close()
            End If
        End With
        ' Releasing the references ends this method's hold on the ADO COM objects; assigning
        ' Nothing to the Integer locals simply sets them to 0.
        CON = Nothing
        RsTemp = Nothing
        RsPara = Nothing
        sqlstring = Nothing
        strSqlP = Nothing
        Ctrl = Nothing
        counttmp = Nothing
        countParatmp = Nothing
        i = Nothing
        ' Exit Sub stops normal flow from falling into the L0 handler below.
        Exit Sub
L0:
        ' Resume Next clears the error and continues at the statement after the one that failed,
        ' with the handler still active. Each later error is handled the same way, so execution
        ' always carries on to the cleanup and Exit Sub.
        Resume Next
    End Sub
End Module
