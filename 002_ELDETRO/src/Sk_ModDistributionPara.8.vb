' Writes the settings entered on Sk_FrmDistributionPara back to a saved invoice print layout and
' renames it. The layout is stored as one row in each of two tables, distributionparameter and
' distributionpara, and both share the same recordname key. Control passes through three stages.
' First the new name in Text1 is validated. Next both rows are located by the name in Text2 and
' every field is copied from the form into the open recordsets. Finally each recordset is
' committed with UpdateBatch and the ADO objects are closed. An error handler resumes after any
' failing statement, so a failure partway through does not stop the rest of the routine.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Sk_ModDistributionPara
    ''' <summary>
    ''' Gets the form's values into the two stored rows for the layout named in Text2, and that
    ''' stored name becomes Text1. It returns early with a message and focus on Text1 when the new
    ''' name is blank or Sk_DplDistParaRecordName reports True. Otherwise it edits the current row
    ''' of each lookup recordset in memory. Nothing reaches the database until the UpdateBatch calls
    ''' near the end, so the order of the field assignments between those points does not matter.
    ''' </summary>
    Public Sub Sk_AcceptDistributionParaRecordname()
        Dim cn1 As ADODB.Connection
        ' rs1 holds the row from distributionparameter, which carries most header, total, column
        ' and footer settings. rsparticulars holds the row from distributionpara, which carries
        ' the extra column settings, styles and alignments written further down.
        Dim rs1, rsparticulars As ADODB.Recordset
        Dim cmd1, cmdparticulars As ADODB.Command
        Dim Sql1, sqlparticulars As String
        ' recount is the number of distributionparameter rows that match the looked-up name, and
        ' count is the number of distributionpara rows that match it. Together they decide whether
        ' the edit branch below runs.
        Dim recount, count As Integer
        ' Every runtime error from here on jumps to L0, which resumes at the statement after the
        ' one that failed. A missing field, a failed open or a write with no current row is
        ' therefore skipped silently, and the remaining assignments still run.
        On Error GoTo L0
        With Sk_FrmDistributionPara
            ' The new name is checked after trimming, so a name made only of spaces counts as
            ' empty. Returning here happens before any connection is opened, so there is nothing
            ' to clean up.
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Record Name ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' Sk_DplDistParaRecordName is consulted before any data is touched. When it returns
            ' True the rename is refused with the duplicate-name message, focus goes back to
            ' Text1, and neither table is read.
            If Sk_DplDistParaRecordName() = True Then
                MsgBox("Duplicate Record Name Not Allowed ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' A fresh connection and fresh recordsets are created on each call from the shared
            ' ADOStrcnn connection string. They are released again at the end of the routine, so
            ' no ADO state carries over between saves.
            cn1 = New ADODB.Connection
            rs1 = New ADODB.Recordset
            rsparticulars = New ADODB.Recordset
            cn1.Open(ADOStrcnn)
            ' Both sides of the comparison are trimmed, so stored names with leading or trailing
            ' spaces still match. The value itself is bound as a parameter rather than pasted into
            ' the SQL text.
            Sql1 = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = ?"
            cmd1 = New ADODB.Command
            cmd1.ActiveConnection = cn1
            cmd1.CommandText = Sql1
            ' The parameter size follows the trimmed length of Text2, with a floor of 1 because an
            ' ADO variable-length parameter needs a positive size. For example, "  Retail A "
            ' trims to "Retail A" and gives size 8. A blank Text2 gives size 1 with an empty
            ' value, which matches only stored names that trim to empty.
            cmd1.Parameters.Append(cmd1.CreateParameter("recordname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, .Text2.Text.Trim.Length), .Text2.Text.Trim))
            ' The static cursor lets RecordCount report the number of matches, and the pessimistic
            ' lock locks the row for editing on the server. The recordset opens positioned on its
            ' first row when there is one, and that is the only row the assignments below edit.
            rs1.Open(cmd1, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            ' The second table is looked up with the same trimmed key, so both halves of one
            ' layout are found by the same name.
            sqlparticulars = "Select * From distributionpara Where Ltrim(Rtrim(recordname)) = ?"
            cmdparticulars = New ADODB.Command
            cmdparticulars.ActiveConnection = cn1
            cmdparticulars.CommandText = sqlparticulars
            ' This parameter is built exactly like the first one, sized from the trimmed Text2
            ' with a floor of 1, so both lookups use the same key.
            cmdparticulars.Parameters.Append(cmdparticulars.CreateParameter("recordname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, .Text2.Text.Trim.Length), .Text2.Text.Trim))
            rsparticulars.Open(cmdparticulars, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            ' These counts read the sizes of the two result sets opened above, which the static
            ' cursors make available.
            recount = rs1.RecordCount
            count = rsparticulars.RecordCount
            ' The branch runs when either table has a match. If only one does, the other recordset
            ' has no current row, so its field writes raise errors, and L0 skips each of them. The
            ' matching row is still updated.
            If (recount > 0) Or (count > 0) Then
                ' Both rows get the new name from Text1, so the two tables keep sharing one key
                ' after the rename. Later lookups by Text2's old value will no longer find them.
                rs1.Fields("recordname").Value = .Text1.Text.Trim
                rsparticulars.Fields("recordname").Value = .Text1.Text.Trim
                ' Numeric settings go through Val, which reads the leading number and ignores
                ' embedded spaces. For example, "12" gives 12, " 1 2" gives 12, "7cm" gives 7, and
                ' an empty or non-numeric box gives 0, so these fields are never left null.
                rs1.Fields("invoiceprintno").Value = Val(.Txtinvoiceprintno.Text)
                ' Optional text settings are trimmed. A blank box stores DBNull instead of an
                ' empty string, so "no caption" is always null in the table. The same pattern
                ' repeats for the other trimmed text fields below.
                If .TxtBeforeInvoicePrint.Text.Trim <> "" Then
                    rs1.Fields("beforeinvoicehead").Value = .TxtBeforeInvoicePrint.Text.Trim
                Else
                    rs1.Fields("beforeinvoicehead").Value = System.DBNull.Value
                End If
                If .TxtInvoicehead.Text.Trim <> "" Then
                    rs1.Fields("invoicehead").Value = .TxtInvoicehead.Text.Trim
                Else
                    rs1.Fields("invoicehead").Value = System.DBNull.Value
                End If
                rs1.Fields("Productorder").Value = Val(.TxtProductOrder.Text)
                rs1.Fields("InWordsPosition").Value = Val(.TxtInWordsPosition.Text)
                ' Each check box maps directly to a Boolean column: checked stores True and
                ' unchecked stores False. An unchecked option is therefore stored as an explicit
                ' False rather than left unchanged.
                If .ChkProductheader.Checked = True Then
                    rs1.Fields("productheader").Value = True
                Else
                    rs1.Fields("productheader").Value = False
                End If
                ' pheadertype is stored as a number through Val, so a blank box becomes 0.
                rs1.Fields("pheadertype").Value = Val(.TxtPheadetype.Text)
                If .TxtExpdateformat.Text.Trim <> "" Then
                    rs1.Fields("expdateformat").Value = .TxtExpdateformat.Text.Trim
                Else
                    rs1.Fields("expdateformat").Value = System.DBNull.Value
                End If
                If .Chkcasecalculation.Checked = True Then
                    rs1.Fields("casecalculation").Value = True
                Else
                    rs1.Fields("casecalculation").Value = False
                End If
                If .Chktotalcases.Checked = True Then
                    rs1.Fields("totalcases").Value = True
                Else
                    rs1.Fields("totalcases").Value = False
                End If
                If .ChkTotalQty.Checked = True Then
                    rs1.Fields("totalqty").Value = True
                Else
                    rs1.Fields("totalqty").Value = False
                End If
                If .Chktotalfree.Checked = True Then
                    rs1.Fields("totalfree").Value = True
                Else
                    rs1.Fields("totalfree").Value = False
                End If
                If .ChkPrintCreditAdj.Checked = True Then
                    rs1.Fields("printcreditadj").Value = True
                Else
                    rs1.Fields("printcreditadj").Value = False
                End If
                If .ChkPrintpaymentAdj.Checked = True Then
                    rs1.Fields("printpaymentadj").Value = True
                Else
                    rs1.Fields("printpaymentadj").Value = False
                End If
                If .Chkprivatemarkauto.Checked = True Then
                    rs1.Fields("privatemarkauto").Value = True
                Else
                    rs1.Fields("privatemarkauto").Value = False
                End If
                If .ChkForcompany.Checked = True Then
                    rs1.Fields("forcompany").Value = True
                Else
                    rs1.Fields("forcompany").Value = False
                End If
                If .Chkcompanyhead.Checked = True Then
                    rs1.Fields("companyhead").Value = True
                Else
                    rs1.Fields("companyhead").Value = False
                End If
                If .Chkcompheadapp.Checked = True Then
                    rs1.Fields("compheadapp").Value = True
                Else
                    rs1.Fields("compheadapp").Value = False
                End If
                If .Chkcashcredit.Checked = True Then
                    rs1.Fields("cashcredit").Value = True
                Else
                    rs1.Fields("cashcredit").Value = False
                End If
                If .Chkamountontax.Checked = True Then
                    rs1.Fields("Amountontax").Value = True
                Else
                    rs1.Fields("Amountontax").Value = False
                End If
                If .ChkDiscountbeforetax.Checked = True Then
                    rs1.Fields("Discountbeforetax").Value = True
                Else
                    rs1.Fields("Discountbeforetax").Value = False
                End If
                If .ChkPrintoutstandings.Checked = True Then
                    rs1.Fields("printoutstanding").Value = True
                Else
                    rs1.Fields("printoutstanding").Value = False
                End If
                If .ChkAmounttotal.Checked = True Then
                    rs1.Fields("Amounttotal").Value = True
                Else
                    rs1.Fields("Amounttotal").Value = False
                End If
                If .ChkTaxtotal.Checked = True Then
                    rs1.Fields("Taxtotal").Value = True
                Else
                    rs1.Fields("Taxtotal").Value = False
                End If
                If .ChkDiscounttotal.Checked = True Then
                    rs1.Fields("Discounttotal").Value = True
                Else
                    rs1.Fields("Discounttotal").Value = False
                End If
                If .ChkLessnetpayable.Checked = True Then
                    rs1.Fields("Lessnetpayable").Value = True
                Else
                    rs1.Fields("Lessnetpayable").Value = False
                End If
                If .ChkFulladdress.Checked = True Then
                    rs1.Fields("FullAddress").Value = True
                Else
                    rs1.Fields("FullAddress").Value = False
                End If
                If .Chkactualcases.Checked = True Then
                    rs1.Fields("Actualcases").Value = True
                Else
                    rs1.Fields("Actualcases").Value = False
                End If
                ' The check box here is named EhkEOE, and its value goes to the column named
                ' "E&OE". The ampersand is part of the field name string passed to Fields.
                If .EhkEOE.Checked = True Then
                    rs1.Fields("E&OE").Value = True
                Else
                    rs1.Fields("E&OE").Value = False
                End If
                If .ChkMultimrp.Checked = True Then
                    rs1.Fields("Multimrp").Value = True
                Else
                    rs1.Fields("Multimrp").Value = False
                End If
                If .ChkQtywithpack.Checked = True Then
                    rs1.Fields("Qtywithpack").Value = True
                Else
                    rs1.Fields("Qtywithpack").Value = False
                End If
                If .ChkDisALprint.Checked = True Then
                    rs1.Fields("DisALPrint").Value = True
                Else
                    rs1.Fields("DisALPrint").Value = False
                End If
                If .ChknetwithoutRS.Checked = True Then
                    rs1.Fields("NetwithoutRS").Value = True
                Else
                    rs1.Fields("NetwithoutRS").Value = False
                End If
                If .Chknettotal.Checked = True Then
                    rs1.Fields("NetTotal").Value = True
                Else
                    rs1.Fields("NetTotal").Value = False
                End If
                If .Chkprinttaxtype.Checked = True Then
                    rs1.Fields("Printtaxtype").Value = True
                Else
                    rs1.Fields("Printtaxtype").Value = False
                End If
                ' This is the only flag in this run of check boxes that is stored in
                ' distributionpara (rsparticulars) and not in distributionparameter. Moving it
                ' means changing which recordset it is written to.
                If .ChkProductmultiline.Checked = True Then
                    rsparticulars.Fields("Productmultiline").Value = True
                Else
                    rsparticulars.Fields("Productmultiline").Value = False
                End If
                If .ChkDiscount1printon.Checked = True Then
                    rs1.Fields("Discount1printon").Value = True
                Else
                    rs1.Fields("Discount1printon").Value = False
                End If
                If .ChkDiscount1printper.Checked = True Then
                    rs1.Fields("Discount1printper").Value = True
                Else
                    rs1.Fields("Discount1printper").Value = False
                End If
                If .Chkmrptotalwithfree.Checked = True Then
                    rs1.Fields("MrpTotalWithFree").Value = True
                Else
                    rs1.Fields("MrpTotalWithFree").Value = False
                End If
                If .Chksubtotaltax.Checked = True Then
                    rs1.Fields("Subtotaltax").Value = True
                Else
                    rs1.Fields("Subtotaltax").Value = False
                End If
                If .ChkSubtotalproddiscount.Checked = True Then
                    rs1.Fields("Subtotalproddiscount").Value = True
                Else
                    rs1.Fields("Subtotalproddiscount").Value = False
                End If
                If .Chksubtotaltot.Checked = True Then
                    rs1.Fields("Subtotaltot").Value = True
                Else
                    rs1.Fields("Subtotaltot").Value = False
                End If
                If .Chksubtotalcashdiscount.Checked = True Then
                    rs1.Fields("SubTotalCashDis").Value = True
                Else
                    rs1.Fields("SubTotalCashDis").Value = False
                End If
                ' Subtotalotheradj is the form's check box control itself, read through its
                ' Checked property. Its name carries no Chk prefix, but it is handled the same way
                ' as the others.
                If .Subtotalotheradj.Checked = True Then
                    rs1.Fields("Subtotalotheradj").Value = True
                Else
                    rs1.Fields("Subtotalotheradj").Value = False
                End If
                If .ChkCustomheader.Checked = True Then
                    rs1.Fields("Customhead").Value = True
                Else
                    rs1.Fields("Customhead").Value = False
                End If
                If .Chkheadrefby.Checked = True Then
                    rs1.Fields("headrefby").Value = True
                Else
                    rs1.Fields("headrefby").Value = False
                End If
                If .Chkhline.Checked = True Then
                    rs1.Fields("Hline").Value = True
                Else
                    rs1.Fields("Hline").Value = False
                End If
                ' The header size and horizontal line style are numeric. Blank boxes become 0
                ' through Val.
                rs1.Fields("headersize").Value = Val(.Txtheadersize.Text)
                rs1.Fields("Hlinestyle").Value = Val(.TxtHlinestyle.Text)
                ' The ten head lines come from the TxtHeadLine control array. Index 0 maps to
                ' HeadLine1 and index 9 to HeadLine10. Unlike most text settings they are neither
                ' trimmed nor tested after trimming, so leading spaces used for alignment are
                ' kept, and a line of only spaces is stored as-is rather than as null.
                If .TxtHeadLine(0).Text <> "" Then
                    rs1.Fields("HeadLine1").Value = .TxtHeadLine(0).Text
                Else
                    rs1.Fields("HeadLine1").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(1).Text <> "" Then
                    rs1.Fields("HeadLine2").Value = .TxtHeadLine(1).Text
                Else
                    rs1.Fields("HeadLine2").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(2).Text <> "" Then
                    rs1.Fields("HeadLine3").Value = .TxtHeadLine(2).Text
                Else
                    rs1.Fields("HeadLine3").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(3).Text <> "" Then
                    rs1.Fields("HeadLine4").Value = .TxtHeadLine(3).Text
                Else
                    rs1.Fields("HeadLine4").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(4).Text <> "" Then
                    rs1.Fields("HeadLine5").Value = .TxtHeadLine(4).Text
                Else
                    rs1.Fields("HeadLine5").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(5).Text <> "" Then
                    rs1.Fields("HeadLine6").Value = .TxtHeadLine(5).Text
                Else
                    rs1.Fields("HeadLine6").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(6).Text <> "" Then
                    rs1.Fields("HeadLine7").Value = .TxtHeadLine(6).Text
                Else
                    rs1.Fields("HeadLine7").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(7).Text <> "" Then
                    rs1.Fields("HeadLine8").Value = .TxtHeadLine(7).Text
                Else
                    rs1.Fields("HeadLine8").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(8).Text <> "" Then
                    rs1.Fields("HeadLine9").Value = .TxtHeadLine(8).Text
                Else
                    rs1.Fields("HeadLine9").Value = System.DBNull.Value
                End If
                If .TxtHeadLine(9).Text <> "" Then
                    rs1.Fields("HeadLine10").Value = .TxtHeadLine(9).Text
                Else
                    rs1.Fields("HeadLine10").Value = System.DBNull.Value
                End If
                ' The party-name caption is trimmed and stored, or set to null when blank. Its
                ' print size follows as a separate numeric field.
                If .Txtpartynameprint.Text.Trim <> "" Then
                    rs1.Fields("Partynameprint").Value = .Txtpartynameprint.Text.Trim
                Else
                    rs1.Fields("Partynameprint").Value = System.DBNull.Value
                End If
                ' A blank size box stores 0, not null.
                rs1.Fields("partynameprintsize").Value = Val(.Txtpartynameprintsize.Text)
                ' The captions for invoice number, invoice date, order, challan, licence and tax
                ' numbers all follow the trimmed-or-null pattern, each into its own *print column.
                If .TxtInvnoprint.Text.Trim <> "" Then
                    rs1.Fields("invoicenoprint").Value = .TxtInvnoprint.Text.Trim
                Else
                    rs1.Fields("invoicenoprint").Value = System.DBNull.Value
                End If
                If .TxtInvdateprint.Text.Trim <> "" Then
                    rs1.Fields("invoicedateprint").Value = .TxtInvdateprint.Text.Trim
                Else
                    rs1.Fields("invoicedateprint").Value = System.DBNull.Value
                End If
                If .Txtordernoprint.Text.Trim <> "" Then
                    rs1.Fields("ordernoprint").Value = .Txtordernoprint.Text.Trim
                Else
                    rs1.Fields("ordernoprint").Value = System.DBNull.Value
                End If
                If .Txtorderdateprint.Text.Trim <> "" Then
                    rs1.Fields("orderdateprint").Value = .Txtorderdateprint.Text.Trim
                Else
                    rs1.Fields("orderdateprint").Value = System.DBNull.Value
                End If
                If .TxtChallannoprint.Text.Trim <> "" Then
                    rs1.Fields("challannoprint").Value = .TxtChallannoprint.Text.Trim
                Else
                    rs1.Fields("challannoprint").Value = System.DBNull.Value
                End If
                If .TxtChallandateprint.Text.Trim <> "" Then
                    rs1.Fields("challandateprint").Value = .TxtChallandateprint.Text.Trim
                Else
                    rs1.Fields("challandateprint").Value = System.DBNull.Value
                End If
                If .Txtdlnoprint.Text.Trim <> "" Then
                    rs1.Fields("dlnoprint").Value = .Txtdlnoprint.Text.Trim
                Else
                    rs1.Fields("dlnoprint").Value = System.DBNull.Value
                End If
                If .Txtcstnoprint.Text.Trim <> "" Then
                    rs1.Fields("cstprint").Value = .Txtcstnoprint.Text.Trim
                Else
                    rs1.Fields("cstprint").Value = System.DBNull.Value
                End If
                ' This assignment is the last statement of the branch opened by the record-count
                ' test. The matching Else below writes null to bstnoprint when neither table had a
                ' row. Unlike the other captions, a blank Txtbstnoprint here stores an empty
                ' string rather than null.
                rs1.Fields("bstnoprint").Value = .Txtbstnoprint.Text.Trim
            Else
                rs1.Fields("bstnoprint").Value = System.DBNull.Value
            End If
            ' Everything from here down to the UpdateBatch calls runs whatever the record counts
            ' were. When a recordset has no current row, its writes fail one by one and the
            ' handler skips them.
            If .Txtnoofcaseprint.Text.Trim <> "" Then
                rs1.Fields("noofcasesprint").Value = .Txtnoofcaseprint.Text.Trim
            Else
                rs1.Fields("noofcasesprint").Value = System.DBNull.Value
            End If
            If .Txtrdpermitprint.Text.Trim <> "" Then
                rs1.Fields("rdpermitprint").Value = .Txtrdpermitprint.Text.Trim
            Else
                rs1.Fields("rdpermitprint").Value = System.DBNull.Value
            End If
            If .Txtbankprint.Text.Trim <> "" Then
                rs1.Fields("bankprint").Value = .Txtbankprint.Text.Trim
            Else
                rs1.Fields("bankprint").Value = System.DBNull.Value
            End If
            If .Txtthroughprint.Text.Trim <> "" Then
                rs1.Fields("throughprint").Value = .Txtthroughprint.Text.Trim
            Else
                rs1.Fields("throughprint").Value = System.DBNull.Value
            End If
            If .Txtlrnoprint.Text.Trim <> "" Then
                rs1.Fields("lrnoprint").Value = .Txtlrnoprint.Text.Trim
            Else
                rs1.Fields("lrnoprint").Value = System.DBNull.Value
            End If
            If .Txtlrdateprint.Text.Trim <> "" Then
                rs1.Fields("lrdateprint").Value = .Txtlrdateprint.Text.Trim
            Else
                rs1.Fields("lrdateprint").Value = System.DBNull.Value
            End If
            If .Txtfrieghtpaidprint.Text.Trim <> "" Then
                rs1.Fields("freightpaidprint").Value = .Txtfrieghtpaidprint.Text.Trim
            Else
                rs1.Fields("freightpaidprint").Value = System.DBNull.Value
            End If
            If .Txtdisbyprodprint.Text.Trim <> "" Then
                rs1.Fields("discountbyprodprint").Value = .Txtdisbyprodprint.Text.Trim
            Else
                rs1.Fields("discountbyprodprint").Value = System.DBNull.Value
            End If
            If .TxtProddispos.Text.Trim <> "" Then
                rs1.Fields("proddiscountpos").Value = .TxtProddispos.Text.Trim
            Else
                rs1.Fields("proddiscountpos").Value = System.DBNull.Value
            End If
            If .Txtamountprint.Text.Trim <> "" Then
                rs1.Fields("amountprint").Value = .Txtamountprint.Text.Trim
            Else
                rs1.Fields("amountprint").Value = System.DBNull.Value
            End If
            If .TxtLessdisprint.Text.Trim <> "" Then
                rs1.Fields("lessdiscountprint").Value = .TxtLessdisprint.Text.Trim
            Else
                rs1.Fields("lessdiscountprint").Value = System.DBNull.Value
            End If
            If .TxtGrandtotalprint.Text.Trim <> "" Then
                rs1.Fields("grandtotalprint").Value = .TxtGrandtotalprint.Text.Trim
            Else
                rs1.Fields("grandtotalprint").Value = System.DBNull.Value
            End If
            If .TxtOtheradjprint.Text.Trim <> "" Then
                rs1.Fields("otheradjprint").Value = .TxtOtheradjprint.Text.Trim
            Else
                rs1.Fields("otheradjprint").Value = System.DBNull.Value
            End If
            If .Txtroundedoffprint.Text.Trim <> "" Then
                rs1.Fields("roundedoffprint").Value = .Txtroundedoffprint.Text.Trim
            Else
                rs1.Fields("roundedoffprint").Value = System.DBNull.Value
            End If
            If .Txtnetpayableprint.Text.Trim <> "" Then
                rs1.Fields("netpayableprint").Value = .Txtnetpayableprint.Text.Trim
            Else
                rs1.Fields("netpayableprint").Value = System.DBNull.Value
            End If
            If .Txtnoofitemprint.Text.Trim <> "" Then
                rs1.Fields("noofitemprint").Value = .Txtnoofitemprint.Text.Trim
            Else
                rs1.Fields("noofitemprint").Value = System.DBNull.Value
            End If
            ' noofitemcol is the numeric position paired with the noofitemprint caption just
            ' above. A blank box stores 0.
            rs1.Fields("noofitemcol").Value = Val(.Txtnoofitemcol.Text)
            ' The five discount captions map one-to-one, from box 1 to discount1print up to box 5
            ' to discount5print. Each is trimmed and stored as null when blank.
            If .Txtdiscount1print.Text.Trim <> "" Then
                rs1.Fields("discount1print").Value = .Txtdiscount1print.Text.Trim
            Else
                rs1.Fields("discount1print").Value = System.DBNull.Value
            End If
            If .txtdiscount2print.Text.Trim <> "" Then
                rs1.Fields("discount2print").Value = .txtdiscount2print.Text.Trim
            Else
                rs1.Fields("discount2print").Value = System.DBNull.Value
            End If
            If .Txtdiscount3print.Text.Trim <> "" Then
                rs1.Fields("discount3print").Value = .Txtdiscount3print.Text.Trim
            Else
                rs1.Fields("discount3print").Value = System.DBNull.Value
            End If
            If .Txtdiscount4print.Text.Trim <> "" Then
                rs1.Fields("discount4print").Value = .Txtdiscount4print.Text.Trim
            Else
                rs1.Fields("discount4print").Value = System.DBNull.Value
            End If
            If .Txtdiscount5print.Text.Trim <> "" Then
                rs1.Fields("discount5print").Value = .Txtdiscount5print.Text.Trim
            Else
                rs1.Fields("discount5print").Value = System.DBNull.Value
            End If
            If .Txtremarksprint.Text.Trim <> "" Then
                rs1.Fields("RemarksPrint").Value = .Txtremarksprint.Text.Trim
            Else
                rs1.Fields("RemarksPrint").Value = System.DBNull.Value
            End If
            ' RemarksStyle and IntimationType are numeric codes taken through Val. What each
            ' number selects is decided by the code that reads these fields.
            rs1.Fields("RemarksStyle").Value = Val(.Txtremarksstyle.Text)
            rs1.Fields("IntimationType").Value = Val(.Txtintimationtype.Text)
            If .Txtintimationprint.Text.Trim <> "" Then
                rs1.Fields("IntimationPrintName").Value = .Txtintimationprint.Text.Trim
            Else
                rs1.Fields("IntimationPrintName").Value = System.DBNull.Value
            End If
            If .Txtremarksprint.Text.Trim <> "" Then
                rs1.Fields("RemarksPrint").Value = .Txtremarksprint.Text.Trim
            Else
                rs1.Fields("RemarksPrint").Value = System.DBNull.Value
            End If
            ' The actual-rate column and scheme are stored as numbers. A blank box gives 0.
            rs1.Fields("actualratecol").Value = Val(.Txtactualratecol.Text)
            rs1.Fields("actualratescheme").Value = Val(.TxtActualratesscheme.Text)
            ' The net discount caption is stored in the netdiscvalue column, not in a field ending
            ' in print.
            If .Txtnetdisvalueprint.Text.Trim <> "" Then
                rs1.Fields("netdiscvalue").Value = .Txtnetdisvalueprint.Text.Trim
            Else
                rs1.Fields("netdiscvalue").Value = System.DBNull.Value
            End If
            ' These three numeric positions end the block of header and total settings. The
            ' per-column particulars begin after the separator.
            rs1.Fields("totalvaluepos").Value = Val(.Txttotalvaluepos.Text)
            rs1.Fields("QtyFreeLot").Value = Val(.TxtQtyfreeLot.Text)
            rs1.Fields("TaxTotalCol").Value = Val(.TxtTaxtotalcol.Text)
            '------------------------------------------------------------------------
            If .ChkParticulars(0).Checked = True Then
                rs1.Fields("Sno").Value = True
            Else
                rs1.Fields("Sno").Value = False
            End If
            If .TxtPrint(0).Text.Trim <> "" Then
                rs1.Fields("Snoprint").Value = .TxtPrint(0).Text.Trim
            Else
                rs1.Fields("SnoPrint").Value = System.DBNull.Value
            End If
            ' Serial number stores a column position but no size, align or style.
            rs1.Fields("Snocol").Value = Val(.TxtPos(0).Text)
            If .ChkParticulars(1).Checked = True Then
                rs1.Fields("Product").Value = True
            Else
                rs1.Fields("Product").Value = False
            End If
            If .TxtPrint(1).Text.Trim <> "" Then
                rs1.Fields("Productprint").Value = .TxtPrint(1).Text.Trim
            Else
                rs1.Fields("ProductPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("Productcol").Value = Val(.TxtPos(1).Text)
            ' Product adds a print size, taken from TxtSize(1), next to its column position.
            rs1.Fields("Productprintsize").Value = Val(.TxtSize(1).Text)
            '-----------------------------------------------------------------
            If .ChkParticulars(2).Checked = True Then
                rs1.Fields("ProductCode").Value = True
            Else
                rs1.Fields("ProductCode").Value = False
            End If
            If .TxtPrint(2).Text.Trim <> "" Then
                rs1.Fields("ProductCodeprint").Value = .TxtPrint(2).Text.Trim
            Else
                rs1.Fields("ProductCodePrint").Value = System.DBNull.Value
            End If
            rs1.Fields("ProductCodecol").Value = Val(.TxtPos(2).Text)
            rs1.Fields("ProductCodeprintsize").Value = Val(.TxtSize(2).Text)
            ' Alignment is free text that is trimmed and stored, or null when blank. This code
            ' does not check which values are allowed.
            If .TxtAlign(2).Text.Trim <> "" Then
                rs1.Fields("ProductCodeAlign").Value = .TxtAlign(2).Text.Trim
            Else
                rs1.Fields("ProductCodeAlign").Value = System.DBNull.Value
            End If
            ' The product-code style is written to distributionpara (rsparticulars), while its
            ' flag, caption, column, size and alignment go to distributionparameter. Both rows
            ' must exist for the full column setting to be saved.
            rsparticulars.Fields("ProductCodestyle").Value = Val(.TxtStyle(2).Text)
            '----------------------------------------------------------------------
            If .ChkParticulars(3).Checked = True Then
                ' The checked branch writes "Mfg" and the unchecked branch writes "mfg". Both
                ' spell the same column name with different case.
                rs1.Fields("Mfg").Value = True
            Else
                rs1.Fields("mfg").Value = False
            End If
            If .TxtPrint(3).Text.Trim <> "" Then
                rs1.Fields("mfgprint").Value = .TxtPrint(3).Text.Trim
            Else
                rs1.Fields("mfgPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("mfgcol").Value = Val(.TxtPos(3).Text)
            rs1.Fields("mfgprintsize").Value = Val(.TxtSize(3).Text)
            ' The manufacturer column's style also goes to rsparticulars, in the same split as
            ' product code.
            rsparticulars.Fields("mfgPrintstyle").Value = Val(.TxtStyle(3).Text)
            ' QtyFormat is trimmed but has no null fallback, so a blank box stores an empty
            ' string. It is not tied to any particulars index.
            rsparticulars.Fields("QtyFormat").Value = .TxtQtyFormat.Text.Trim

            'Weight
            If .ChkParticulars(51).Checked = True Then
                rsparticulars.Fields("Weight").Value = True
            Else
                rsparticulars.Fields("Weight").Value = False
            End If
            If .TxtPrint(47).Text.Trim <> "" Then
                rsparticulars.Fields("WtPrintName").Value = .TxtPrint(47).Text.Trim
            Else
                rsparticulars.Fields("WtPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("WtCol").Value = Val(.TxtPos(47).Text)
            rsparticulars.Fields("WtPrintSize").Value = Val(.TxtSize(47).Text)
            rsparticulars.Fields("WtPrintStyle").Value = Val(.TxtStyle(47).Text)

            'product compositions
            If .ChkParticulars(50).Checked = True Then
                rsparticulars.Fields("ProdComp").Value = True
            Else
                rsparticulars.Fields("ProdComp").Value = False
            End If
            If .TxtPrint(48).Text.Trim <> "" Then
                rsparticulars.Fields("ProdCompPrintName").Value = .TxtPrint(48).Text.Trim
            Else
                rsparticulars.Fields("ProdCompPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("ProdCompCol").Value = Val(.TxtPos(48).Text)
            rsparticulars.Fields("ProdCompPrintSize").Value = Val(.TxtSize(48).Text)
            rsparticulars.Fields("ProdCompType").Value = Val(.TxtProdCompType.Text)
            ' NetRatePrintSize is set here from its own text box, next to the composition
            ' settings. It does not use the particulars indexes.
            rsparticulars.Fields("NetRatePrintSize").Value = Val(.TxtNetRatePrintSize.Text)

            'marginamt

            If .ChkParticulars(49).Checked = True Then
                rsparticulars.Fields("MarginAmt").Value = True
            Else
                rsparticulars.Fields("MarginAmt").Value = False
            End If
            If .TxtPrint(49).Text.Trim <> "" Then
                rsparticulars.Fields("MarginAmtPrintName").Value = .TxtPrint(49).Text.Trim
            Else
                rsparticulars.Fields("MarginAmtPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("MarginAmtCol").Value = Val(.TxtPos(49).Text)
            rsparticulars.Fields("MarginAmtSize").Value = Val(.TxtSize(49).Text)
            rsparticulars.Fields("MarginAmtStyle").Value = Val(.TxtStyle(49).Text)

            'dispertot
            If .ChkParticulars(48).Checked = True Then
                rsparticulars.Fields("dispertot").Value = True
            Else
                rsparticulars.Fields("dispertot").Value = False
            End If
            If .TxtPrint(50).Text.Trim <> "" Then
                rsparticulars.Fields("dispertotPrintName").Value = .TxtPrint(50).Text.Trim
            Else
                rsparticulars.Fields("dispertotPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("dispertotCol").Value = Val(.TxtPos(50).Text)
            rsparticulars.Fields("dispertotSize").Value = Val(.TxtSize(50).Text)

            ' Composition takes its flag from check box 47 and its caption, column and size from
            ' index 51. This swaps with Weight, which uses check box 51 and text index 47.
            If .ChkParticulars(47).Checked = True Then
                rsparticulars.Fields("Composition").Value = True
            Else
                rsparticulars.Fields("Composition").Value = False
            End If
            If .TxtPrint(51).Text.Trim <> "" Then
                rsparticulars.Fields("CompositionPrintName").Value = .TxtPrint(51).Text.Trim
            Else
                rsparticulars.Fields("CompositionPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("CompositionCol").Value = Val(.TxtPos(51).Text)
            rsparticulars.Fields("CompositionPrintsize").Value = Val(.TxtSize(51).Text)

            'Total MarginAmt
            If .ChkParticulars(52).Checked = True Then
                rsparticulars.Fields("TotMarginAmt").Value = True
            Else
                rsparticulars.Fields("TotMarginAmt").Value = False
            End If
            If .TxtPrint(52).Text.Trim <> "" Then
                rsparticulars.Fields("TotMarginAmtPrintName").Value = .TxtPrint(52).Text.Trim
            Else
                rsparticulars.Fields("TotMarginAmtPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("TotMarginAmtCol").Value = Val(.TxtPos(52).Text)
            rsparticulars.Fields("TotMarginAmtSize").Value = Val(.TxtSize(52).Text)

            ' exptoprint uses index 53 for its flag, caption and column. Its format is a number
            ' from the separate TxtexpToprintformat box, so a blank box gives format 0.
            If .ChkParticulars(53).Checked = True Then
                rsparticulars.Fields("exptoprint").Value = True
            Else
                rsparticulars.Fields("exptoprint").Value = False
            End If
            If .TxtPrint(53).Text.Trim <> "" Then
                rsparticulars.Fields("exptoprintname").Value = .TxtPrint(53).Text.Trim
            Else
                rsparticulars.Fields("exptoprintname").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("exptoprintcol").Value = Val(.TxtPos(53).Text)
            rsparticulars.Fields("expToprintformat").Value = Val(.TxtexpToprintformat.Text)
            '-----------------------------------------------------------------------
            If .ChkParticulars(4).Checked = True Then
                rs1.Fields("pack").Value = True
            Else
                rs1.Fields("pack").Value = False
            End If
            If .TxtPrint(4).Text.Trim <> "" Then
                rs1.Fields("packingprint").Value = .TxtPrint(4).Text.Trim
            Else
                rs1.Fields("packingprint").Value = System.DBNull.Value
            End If
            rs1.Fields("packcol").Value = Val(.TxtPos(4).Text)
            rs1.Fields("packprintsize").Value = Val(.TxtSize(4).Text)
            '------------------------------------------------------------------------
            If .ChkParticulars(5).Checked = True Then
                rs1.Fields("mrp").Value = True
            Else
                rs1.Fields("mrp").Value = False
            End If
            If .TxtPrint(5).Text.Trim <> "" Then
                rs1.Fields("mrpprint").Value = .TxtPrint(5).Text.Trim
            Else
                rs1.Fields("mrpprint").Value = System.DBNull.Value
            End If
            rs1.Fields("mrpcol").Value = Val(.TxtPos(5).Text)
            rsparticulars.Fields("mrpstyle").Value = Val(.TxtStyle(5).Text)
            '-----------------------------------------------------------------------
            If .ChkParticulars(6).Checked = True Then
                rs1.Fields("salerate").Value = True
            Else
                rs1.Fields("salerate").Value = False
            End If
            If .TxtPrint(6).Text.Trim <> "" Then
                rs1.Fields("salerateprint").Value = .TxtPrint(6).Text.Trim
            Else
                rs1.Fields("salerateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("saleratecol").Value = Val(.TxtPos(6).Text)
            rsparticulars.Fields("salerateprintsize").Value = Val(.TxtSize(6).Text)
            If .TxtAlign(6).Text.Trim <> "" Then
                rsparticulars.Fields("salerateAlign").Value = .TxtAlign(6).Text.Trim
            Else
                rsparticulars.Fields("salerateAlign").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("saleratestyle").Value = Val(.TxtStyle(6).Text)
            '----------------------------------------------------------------------------
            If .ChkParticulars(7).Checked = True Then
                rs1.Fields("traderate").Value = True
            Else
                rs1.Fields("traderate").Value = False
            End If
            If .TxtPrint(7).Text.Trim <> "" Then
                rs1.Fields("traderateprint").Value = .TxtPrint(7).Text.Trim
            Else
                rs1.Fields("traderateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("traderatecol").Value = Val(.TxtPos(7).Text)
            rsparticulars.Fields("traderateprintsize").Value = Val(.TxtSize(7).Text)
            If .TxtAlign(7).Text.Trim <> "" Then
                rsparticulars.Fields("traderateAlign").Value = .TxtAlign(7).Text.Trim
            Else
                rsparticulars.Fields("traderateAlign").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("traderatestyle").Value = Val(.TxtStyle(7).Text)

            'installation rate
            '-----------------------------------------------------------------------------
            If .ChkParticulars(8).Checked = True Then
                rsparticulars.Fields("InstRate").Value = True
            Else
                rsparticulars.Fields("InstRate").Value = False
            End If
            If .TxtPrint(8).Text.Trim <> "" Then
                rsparticulars.Fields("InstRatePrint").Value = .TxtPrint(8).Text.Trim
            Else
                rsparticulars.Fields("InstRatePrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("InstRateCol").Value = Val(.TxtPos(8).Text)
            rsparticulars.Fields("InstRatePrintSize").Value = Val(.TxtSize(8).Text)

            ' Net sale rate stores its style in rsparticulars as NetRateStyle. Its size is the
            ' NetRatePrintSize value set earlier, not TxtSize(9).
            If .ChkParticulars(9).Checked = True Then
                rs1.Fields("netsalerate").Value = True
            Else
                rs1.Fields("netsalerate").Value = False
            End If
            If .TxtPrint(9).Text.Trim <> "" Then
                rs1.Fields("netsalerateprint").Value = .TxtPrint(9).Text.Trim
            Else
                rs1.Fields("netsalerateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("netsaleratecol").Value = Val(.TxtPos(9).Text)
            rsparticulars.Fields("NetRateStyle").Value = Val(.TxtStyle(9).Text)
            '-----------------------------------------------------------------------------
            If .ChkParticulars(10).Checked = True Then
                rsparticulars.Fields("Excise").Value = True
            Else
                rsparticulars.Fields("Excise").Value = False
            End If
            If .TxtPrint(10).Text.Trim <> "" Then
                rsparticulars.Fields("ExcisePrint").Value = .TxtPrint(10).Text.Trim
            Else
                rsparticulars.Fields("ExcisePrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("ExciseCol").Value = Val(.TxtPos(10).Text)
            rsparticulars.Fields("ExcisePrintSize").Value = Val(.TxtSize(10).Text)
            '-----------------------------------------------------------------------------
            If .ChkParticulars(11).Checked = True Then
                rs1.Fields("mfgdate").Value = True
            Else
                rs1.Fields("mfgdate").Value = False
            End If
            If .TxtPrint(11).Text.Trim <> "" Then
                rs1.Fields("mfgdateprint").Value = .TxtPrint(11).Text.Trim
            Else
                rs1.Fields("mfgdateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("mfgdatecol").Value = Val(.TxtPos(11).Text)

            '-----------------------------------------------------------------------------
            If .ChkParticulars(12).Checked = True Then
                rs1.Fields("expdate").Value = True
            Else
                rs1.Fields("expdate").Value = False
            End If
            If .TxtPrint(12).Text.Trim <> "" Then
                rs1.Fields("expdateprint").Value = .TxtPrint(12).Text.Trim
            Else
                rs1.Fields("expdateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("expdatecol").Value = Val(.TxtPos(12).Text)
            '---------------------------------------------------------------------------
            If .ChkParticulars(13).Checked = True Then
                rsparticulars.Fields("Rack").Value = True
            Else
                rsparticulars.Fields("Rack").Value = False
            End If
            If .TxtPrint(13).Text.Trim <> "" Then
                rsparticulars.Fields("RackPrintName").Value = .TxtPrint(13).Text.Trim
            Else
                rsparticulars.Fields("RackPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("RackCol").Value = Val(.TxtPos(13).Text)
            rsparticulars.Fields("RackPrintSize").Value = Val(.TxtSize(13).Text)
            '---------------------------------------------------------------------------
            If .ChkParticulars(14).Checked = True Then
                rs1.Fields("batch").Value = True
            Else
                rs1.Fields("batch").Value = False
            End If
            If .TxtPrint(14).Text.Trim <> "" Then
                rs1.Fields("batchprint").Value = .TxtPrint(14).Text.Trim
            Else
                rs1.Fields("batchprint").Value = System.DBNull.Value
            End If
            rs1.Fields("batchcol").Value = Val(.TxtPos(14).Text)
            '----------------------------------------------------------------------------
            If .ChkParticulars(15).Checked = True Then
                rs1.Fields("BatchToPrint").Value = True
            Else
                rs1.Fields("BatchToPrint").Value = False
            End If
            If .TxtPrint(15).Text.Trim <> "" Then
                rs1.Fields("BatchToPrintName").Value = .TxtPrint(15).Text.Trim
            Else
                rs1.Fields("BatchToPrintName").Value = System.DBNull.Value
            End If
            rs1.Fields("BatchToPrintCol").Value = Val(.TxtPos(15).Text)
            rs1.Fields("BatchToPrintNameSize").Value = Val(.TxtSize(15).Text)
            If .TxtAlign(15).Text.Trim <> "" Then
                rs1.Fields("BatchToPrintAlign").Value = .TxtAlign(15).Text.Trim
            Else
                rs1.Fields("BatchToPrintAlign").Value = System.DBNull.Value
            End If
            '----------------------------------------------------------------------------
            If .ChkParticulars(16).Checked = True Then
                rs1.Fields("qty").Value = True
            Else
                rs1.Fields("qty").Value = False
            End If
            If .TxtPrint(16).Text.Trim <> "" Then
                rs1.Fields("qtyprint").Value = .TxtPrint(16).Text.Trim
            Else
                rs1.Fields("qtyprint").Value = System.DBNull.Value
            End If
            rs1.Fields("qtycol").Value = Val(.TxtPos(16).Text)
            If .TxtAlign(16).Text.Trim <> "" Then
                rs1.Fields("qtyalign").Value = .TxtAlign(16).Text.Trim
            Else
                rs1.Fields("qtyalign").Value = System.DBNull.Value
            End If
            '----------------------------------------------------------------------------
            If .ChkParticulars(17).Checked = True Then
                rs1.Fields("free").Value = True
            Else
                rs1.Fields("free").Value = False
            End If
            If .TxtPrint(17).Text.Trim <> "" Then
                rs1.Fields("freeprint").Value = .TxtPrint(17).Text.Trim
            Else
                rs1.Fields("freeprint").Value = System.DBNull.Value
            End If
            rs1.Fields("freecol").Value = Val(.TxtPos(17).Text)

            '----------------------------------------------------------------------------
            If .ChkParticulars(18).Checked = True Then
                rsparticulars.Fields("RplQty").Value = True
            Else
                rsparticulars.Fields("RplQty").Value = False
            End If
            If .TxtPrint(18).Text.Trim <> "" Then
                rsparticulars.Fields("RplQtyPrint").Value = .TxtPrint(18).Text.Trim
            Else
                rsparticulars.Fields("RplQtyPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("RplQtyCol").Value = Val(.TxtPos(18).Text)
            rsparticulars.Fields("RplQtyPrintSize").Value = Val(.TxtSize(18).Text)
            If .TxtAlign(18).Text.Trim <> "" Then
                rsparticulars.Fields("RplQtyAlign").Value = .TxtAlign(18).Text.Trim
            Else
                rsparticulars.Fields("RplQtyAlign").Value = System.DBNull.Value
            End If
            '----------------------------------------------------------------------------
            If .ChkParticulars(19).Checked = True Then
                rs1.Fields("PackQty").Value = True
            Else
                rs1.Fields("PackQty").Value = False
            End If
            If .TxtPrint(19).Text.Trim <> "" Then
                rs1.Fields("PackQtyPrint").Value = .TxtPrint(19).Text.Trim
            Else
                rs1.Fields("PackQtyPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("PackQtyCol").Value = Val(.TxtPos(19).Text)
            rs1.Fields("PackQtyPrintSize").Value = Val(.TxtSize(19).Text)
            If .TxtAlign(19).Text.Trim <> "" Then
                rs1.Fields("PackQtyAlign").Value = .TxtAlign(19).Text.Trim
            Else
                rs1.Fields("PackQtyAlign").Value = System.DBNull.Value
            End If
            '----------------------------------------------------------------------------
            If .ChkParticulars(20).Checked = True Then
                rs1.Fields("taxrate").Value = True
            Else
                rs1.Fields("taxrate").Value = False
            End If
            If .TxtPrint(20).Text.Trim <> "" Then
                rs1.Fields("taxrateprint").Value = .TxtPrint(20).Text.Trim
            Else
                rs1.Fields("taxrateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("taxratecol").Value = Val(.TxtPos(20).Text)
            rs1.Fields("TaxPrintSize").Value = Val(.TxtSize(20).Text)
            If .TxtAlign(20).Text.Trim <> "" Then
                rs1.Fields("TaxAlign").Value = .TxtAlign(20).Text.Trim
            Else
                rs1.Fields("TaxAlign").Value = System.DBNull.Value
            End If
            '----------------------------------------------------------------------------
            If .ChkParticulars(21).Checked = True Then
                rs1.Fields("discountrate").Value = True
            Else
                rs1.Fields("discountrate").Value = False
            End If
            If .TxtPrint(21).Text.Trim <> "" Then
                rs1.Fields("discountrateprint").Value = .TxtPrint(21).Text.Trim
            Else
                rs1.Fields("discountrateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("discountratecol").Value = Val(.TxtPos(21).Text)
            '----------------------------------------------------------------------------
            If .ChkParticulars(22).Checked = True Then
                rs1.Fields("amountrate").Value = True
            Else
                rs1.Fields("amountrate").Value = False
            End If
            If .TxtPrint(22).Text.Trim <> "" Then
                rs1.Fields("amountrateprint").Value = .TxtPrint(22).Text.Trim
            Else
                rs1.Fields("amountrateprint").Value = System.DBNull.Value
            End If
            rs1.Fields("amountratecol").Value = Val(.TxtPos(22).Text)

            'Godownno
            If .ChkParticulars(23).Checked = True Then
                rsparticulars.Fields("Godown").Value = True
            Else
                rsparticulars.Fields("Godown").Value = False
            End If
            If .TxtPrint(23).Text.Trim <> "" Then
                rsparticulars.Fields("GodownPrintName").Value = .TxtPrint(23).Text.Trim
            Else
                rsparticulars.Fields("GodownPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("GodownCol").Value = Val(.TxtPos(23).Text)
            rsparticulars.Fields("GodownPrintSize").Value = Val(.TxtSize(23).Text)

            'discount Rs,Qty
            If .ChkParticulars(24).Checked = True Then
                rsparticulars.Fields("DiscountRsQty").Value = True
            Else
                rsparticulars.Fields("DiscountRsQty").Value = False
            End If
            If .TxtPrint(24).Text.Trim <> "" Then
                rsparticulars.Fields("DiscountRsQtyPrint").Value = .TxtPrint(24).Text.Trim
            Else
                rsparticulars.Fields("DiscountRsQtyPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("DiscountRsQtyCol").Value = Val(.TxtPos(24).Text)
            rsparticulars.Fields("DiscountRsqtyprintsize").Value = Val(.TxtSize(24).Text)

            'discount Rs
            If .ChkParticulars(25).Checked = True Then
                rs1.Fields("DiscountRs").Value = True
            Else
                rs1.Fields("DiscountRs").Value = False
            End If
            If .TxtPrint(25).Text.Trim <> "" Then
                rs1.Fields("DiscountRsPrint").Value = .TxtPrint(25).Text.Trim
            Else
                rs1.Fields("DiscountRsPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("DiscountRsCol").Value = Val(.TxtPos(25).Text)
            rs1.Fields("DiscountRsPrintSize").Value = Val(.TxtSize(25).Text)

            'Discount for net
            If .ChkParticulars(26).Checked = True Then
                rsparticulars.Fields("DisForNet").Value = True
            Else
                rsparticulars.Fields("DisForNet").Value = False
            End If
            If .TxtPrint(26).Text.Trim <> "" Then
                rsparticulars.Fields("DisForNetPrint").Value = .TxtPrint(26).Text.Trim
            Else
                rsparticulars.Fields("DisForNetPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("DisForNetCol").Value = Val(.TxtPos(26).Text)
            rsparticulars.Fields("DisForNetPrintSize").Value = Val(.TxtSize(26).Text)

            'FreeAmt
            If .ChkParticulars(27).Checked = True Then
                rsparticulars.Fields("FreeAmt").Value = True
            Else
                rsparticulars.Fields("FreeAmt").Value = False
            End If
            If .TxtPrint(27).Text.Trim <> "" Then
                rsparticulars.Fields("FreeAmtPrint").Value = .TxtPrint(27).Text.Trim
            Else
                rsparticulars.Fields("FreeAmtPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("FreeAmtCol").Value = Val(.TxtPos(27).Text)
            rsparticulars.Fields("FreeAmtPrintSize").Value = Val(.TxtSize(27).Text)
            rsparticulars.Fields("FreeAmtType").Value = Val(.TxtStyle(27).Text)


            'leakage
            If .ChkParticulars(28).Checked = True Then
                rs1.Fields("leakage").Value = True
            Else
                rs1.Fields("leakage").Value = False
            End If
            If .TxtPrint(28).Text.Trim <> "" Then
                rs1.Fields("leakageprint").Value = .TxtPrint(28).Text.Trim
            Else
                rs1.Fields("leakageprint").Value = System.DBNull.Value
            End If
            rs1.Fields("leakagecol").Value = Val(.TxtPos(28).Text)
            '------------------------------------------------------------------------------------------------------------------------
            'Short
            If .ChkParticulars(29).Checked = True Then
                rs1.Fields("short").Value = True
            Else
                rs1.Fields("short").Value = False
            End If
            If .TxtPrint(29).Text.Trim <> "" Then
                rs1.Fields("shortprint").Value = .TxtPrint(29).Text.Trim
            Else
                rs1.Fields("shortprint").Value = System.DBNull.Value
            End If
            rs1.Fields("shortcol").Value = Val(.TxtPos(29).Text)
            '-----------------------------------------------------------------------------------------
            'cases
            If .ChkParticulars(30).Checked = True Then
                rs1.Fields("cases").Value = True
            Else
                rs1.Fields("cases").Value = False
            End If
            If .TxtPrint(30).Text.Trim <> "" Then
                rs1.Fields("casesprint").Value = .TxtPrint(30).Text.Trim
            Else
                rs1.Fields("casesprint").Value = System.DBNull.Value
            End If
            rs1.Fields("casescol").Value = Val(.TxtPos(30).Text)
            '------------------------------------------------------------------------------------------
            'productpack
            If .ChkParticulars(31).Checked = True Then
                rs1.Fields("PackInv").Value = True
            Else
                rs1.Fields("PackInv").Value = False
            End If
            If .TxtPrint(31).Text.Trim <> "" Then
                rs1.Fields("PackInvPrint").Value = .TxtPrint(31).Text.Trim
            Else
                rs1.Fields("PackInvPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("PackInvCol").Value = Val(.TxtPos(31).Text)

            'mrptotal
            If .ChkParticulars(32).Checked = True Then
                rsparticulars.Fields("MrpTotal").Value = True
            Else
                rsparticulars.Fields("MrpTotal").Value = False
            End If
            If .TxtPrint(32).Text.Trim <> "" Then
                rsparticulars.Fields("MrpTotalPrint").Value = .TxtPrint(32).Text.Trim
            Else
                rsparticulars.Fields("MrpTotalPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("MrpTotalCol").Value = Val(.TxtPos(32).Text)
            rsparticulars.Fields("MrpTotalPrintSize").Value = Val(.TxtSize(32).Text)
            rsparticulars.Fields("MrpTotalStyle").Value = Val(.TxtStyle(32).Text)

            'TRateAmount
            If .ChkParticulars(33).Checked = True Then
                rsparticulars.Fields("TRateAmount").Value = True
            Else
                rsparticulars.Fields("TRateAmount").Value = False
            End If
            If .TxtPrint(33).Text.Trim <> "" Then
                rsparticulars.Fields("TRateAmountPrint").Value = .TxtPrint(33).Text.Trim
            Else
                rsparticulars.Fields("TRateAmountPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("TRateAmountCol").Value = Val(.TxtPos(33).Text)
            rsparticulars.Fields("TRateAmountPrintSize").Value = Val(.TxtSize(33).Text)

            'trade discount
            If .ChkParticulars(34).Checked = True Then
                rsparticulars.Fields("TradeDisAmt").Value = True
            Else
                rsparticulars.Fields("TradeDisAmt").Value = False
            End If
            If .TxtPrint(34).Text.Trim <> "" Then
                rsparticulars.Fields("TradeDisAmtPrintName").Value = .TxtPrint(34).Text.Trim
            Else
                rsparticulars.Fields("TradeDisAmtPrintName").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("TradeDisAmtCol").Value = Val(.TxtPos(34).Text)
            rsparticulars.Fields("TradeDisAmtSize").Value = Val(.TxtSize(34).Text)
            If .ChkParticulars(35).Checked = True Then
                rs1.Fields("TradeDiscount").Value = True
            Else
                rs1.Fields("TradeDiscount").Value = False
            End If
            If .TxtPrint(35).Text.Trim <> "" Then
                rs1.Fields("TradeDiscountPrint").Value = .TxtPrint(35).Text.Trim
            Else
                rs1.Fields("TradeDiscountPrint").Value = System.DBNull.Value
            End If
            rs1.Fields("TradeDiscountcol").Value = Val(.TxtPos(35).Text)
            '-------------------------------------------------------------------------------------------------------------------------

            'privatemark
            If .ChkParticulars(36).Checked = True Then
                rs1.Fields("privatemark").Value = True
            Else
                rs1.Fields("privatemark").Value = False
            End If
            If .TxtPrint(36).Text.Trim <> "" Then
                rs1.Fields("privatemarkprint").Value = .TxtPrint(36).Text.Trim
            Else
                rs1.Fields("privatemarkprint").Value = System.DBNull.Value
            End If
            rs1.Fields("privatemarkcol").Value = Val(.TxtPos(36).Text)
            '--------------------------------------------------------------------------------------------------------------------------


            'totalqty
            If .ChkParticulars(37).Checked = True Then
                rsparticulars.Fields("TotQty").Value = True
            Else
                rsparticulars.Fields("TotQty").Value = False
            End If
            If .TxtPrint(37).Text.Trim <> "" Then
                rsparticulars.Fields("TotQtyPrint").Value = .TxtPrint(37).Text.Trim
            Else
                rsparticulars.Fields("TotQtyPrint").Value = System.DBNull.Value
            End If
            rsparticulars.Fields("TotQtyCol").Value = Val(.TxtPos(37).Text)
            '--------------------------------------------------------------------------------------------------------------------------
            'DSize
            If .ChkParticulars(38).Checked = True Then
                rsparticulars.Fields("DSize").Value = True
            Else
                rsparticulars.Fields("DSize").Value = False
            End If
            rsparticulars.Fields("DSizeCol").Value = Val(.TxtPos(38).Text)
            rsparticulars.Fields("DSizePrintSize").Value = Val(.TxtSize(38).Text)
            '--------------------------------------------------------------------------------------------------------------------------

            'discountamount
            If .ChkParticulars(39).Checked = True Then
                rs1.Fields("discountamount").Value = True
            Else
                rs1.Fields("discountamount").Value = False
            End If
            If .TxtPrint(39).Text.Trim <> "" Then
                rs1.Fields("discountamountprint").Value = .TxtPrint(39).Text.Trim
            Else
                rs1.Fields("discountamountprint").Value = System.DBNull.Value
            End If
            rs1.Fields("discountamountcol").Value = Val(.TxtPos(39).Text)
            '--------------------------------------------------------------------------------------------------------------------------
            'Taxamount
            If .ChkParticulars(40).Checked = True Then
                rs1.Fields("Taxamount").Value = True
            Else
                rs1.Fields("Taxamount").Value = False
            End If
            If .TxtPrint(40).Text.Trim <> "" Then
                rs1.Fields("Taxamountprint").Value = .TxtPrint(40).Text.Trim
            Else
                rs1.Fields("Taxamountprint").Value = System.DBNull.Value
            End If
            rs1.Fields("Taxamountcol").Value = Val(.TxtPos(40).Text)
            '-------------------------------------------------------------------------------------------------------------------------
            'netsaleamount
            If .ChkParticulars(41).Checked = True Then
                rs1.Fields("netsaleamount").Value = True
            Else
                rs1.Fields("netsaleamount").Value = False
            End If
            If .TxtPrint(41).Text.Trim <> "" Then
                rs1.Fields("netsaleamountprint").Value = .TxtPrint(41).Text.Trim
            Else
                rs1.Fields("netsaleamountprint").Value = System.DBNull.Value
            End If
            rs1.Fields("netsaleamountcol").Value = Val(.TxtPos(41).Text)
            '--------------------------------------------------------------------------------------------------------------------------

            rsparticulars.Fields("NetAmountStyle").Value = Val(.TxtStyle(41).Text)


            'asm
            If .ChkParticulars(42).Checked = True Then
                rs1.Fields("asm").Value = True
            Else
                rs1.Fields("asm").Value = False
            End If
            If .TxtPrint(42).Text.Trim <> "" Then
                rs1.Fields("asmprint").Value = .TxtPrint(42).Text.Trim
            Else
                rs1.Fields("asmprint").Value = System.DBNull.Value
            End If

            'msr
            If .ChkParticulars(43).Checked = True Then
                rs1.Fields("msr").Value = True
            Else
                rs1.Fields("msr").Value = False
            End If
            If .TxtPrint(43).Text.Trim <> "" Then
                rs1.Fields("msrprint").Value = .TxtPrint(43).Text.Trim
            Else
                rs1.Fields("msrprint").Value = System.DBNull.Value
            End If

            'duedate
            If .ChkParticulars(44).Checked = True Then
                rs1.Fields("duedate").Value = True
            Else
                rs1.Fields("duedate").Value = False
            End If
            If .TxtPrint(44).Text.Trim <> "" Then
                rs1.Fields("duedateprint").Value = .TxtPrint(44).Text.Trim
            Else
                rs1.Fields("duedateprint").Value = System.DBNull.Value
            End If


            'flatrate
            If .ChkParticulars(45).Checked = True Then
                rs1.Fields("flatrate").Value = True
            Else
                rs1.Fields("flatrate").Value = False
            End If
            If .TxtPrint(45).Text.Trim <> "" Then
                rs1.Fields("flatrateprint").Value = .TxtPrint(45).Text.Trim
            Else
                rs1.Fields("flatrateprint").Value = System.DBNull.Value
            End If


            'interestdiscountbillprintname
            If .ChkParticulars(46).Checked = True Then
                ' Here the flag field is interestdiscountbillprint and the caption goes to
                ' interestdiscountbillprintname, one step off the naming used by the other
                ' columns.
                rs1.Fields("interestdiscountbillprint").Value = True
            Else
                rs1.Fields("interestdiscountbillprint").Value = False
            End If
            If .TxtPrint(46).Text.Trim <> "" Then
                rs1.Fields("interestdiscountbillprintname").Value = .TxtPrint(46).Text.Trim
            Else
                rs1.Fields("interestdiscountbillprintname").Value = System.DBNull.Value
            End If

            ' The footer settings start here with the custom footer flag, followed by the numeric
            ' size, bottom style and bottom line style, which become 0 when blank.
            If .Chkcustomfooter.Checked = True Then
                rs1.Fields("customfooter").Value = True
            Else
                rs1.Fields("customfooter").Value = False
            End If
            rs1.Fields("FooterSize").Value = Val(.Txtfootersize.Text)
            rs1.Fields("bottomstyle").Value = Val(.TxtBottomStyle.Text)
            rs1.Fields("bottomlinestyle").Value = Val(.TxtBottomlinestyle.Text)
            ' The footer line and last line are compared untrimmed, so spacing the user typed is
            ' kept. A value of only spaces is stored rather than nulled.
            If .TxtFooterline.Text <> "" Then
                rs1.Fields("footerline").Value = .TxtFooterline.Text
            Else
                rs1.Fields("footerline").Value = System.DBNull.Value
            End If
            If .TxtLastline.Text <> "" Then
                rs1.Fields("lastline").Value = .TxtLastline.Text
            Else
                rs1.Fields("lastline").Value = System.DBNull.Value
            End If
            rs1.Fields("lastlinespace").Value = Val(.TxtLastLinespace.Text)
            ' The fifteen footer lines come from the TxtLine array. Index 0 maps to Line1 and
            ' index 14 to Line15. Like the head lines, they are stored untrimmed.
            If .TxtLine(0).Text <> "" Then
                rs1.Fields("Line1").Value = .TxtLine(0).Text
            Else
                rs1.Fields("Line1").Value = System.DBNull.Value
            End If
            If .TxtLine(1).Text <> "" Then
                rs1.Fields("Line2").Value = .TxtLine(1).Text
            Else
                rs1.Fields("Line2").Value = System.DBNull.Value
            End If
            If .TxtLine(2).Text <> "" Then
                rs1.Fields("Line3").Value = .TxtLine(2).Text
            Else
                rs1.Fields("Line3").Value = System.DBNull.Value
            End If
            If .TxtLine(3).Text <> "" Then
                rs1.Fields("Line4").Value = .TxtLine(3).Text
            Else
                rs1.Fields("Line4").Value = System.DBNull.Value
            End If
            If .TxtLine(4).Text <> "" Then
                rs1.Fields("Line5").Value = .TxtLine(4).Text
            Else
                rs1.Fields("Line5").Value = System.DBNull.Value
            End If
            If .TxtLine(5).Text <> "" Then
                rs1.Fields("Line6").Value = .TxtLine(5).Text
            Else
                rs1.Fields("Line6").Value = System.DBNull.Value
            End If
            If .TxtLine(6).Text <> "" Then
                rs1.Fields("Line7").Value = .TxtLine(6).Text
            Else
                rs1.Fields("Line7").Value = System.DBNull.Value
            End If
            If .TxtLine(7).Text <> "" Then
                rs1.Fields("Line8").Value = .TxtLine(7).Text
            Else
                rs1.Fields("Line8").Value = System.DBNull.Value
            End If
            If .TxtLine(8).Text <> "" Then
                rs1.Fields("Line9").Value = .TxtLine(8).Text
            Else
                rs1.Fields("Line9").Value = System.DBNull.Value
            End If
            If .TxtLine(9).Text <> "" Then
                rs1.Fields("Line10").Value = .TxtLine(9).Text
            Else
                rs1.Fields("Line10").Value = System.DBNull.Value
            End If
            If .TxtLine(10).Text <> "" Then
                rs1.Fields("Line11").Value = .TxtLine(10).Text
            Else
                rs1.Fields("Line11").Value = System.DBNull.Value
            End If
            If .TxtLine(11).Text <> "" Then
                rs1.Fields("Line12").Value = .TxtLine(11).Text
            Else
                rs1.Fields("Line12").Value = System.DBNull.Value
            End If
            If .TxtLine(12).Text <> "" Then
                rs1.Fields("Line13").Value = .TxtLine(12).Text
            Else
                rs1.Fields("Line13").Value = System.DBNull.Value
            End If
            If .TxtLine(13).Text <> "" Then
                rs1.Fields("Line14").Value = .TxtLine(13).Text
            Else
                rs1.Fields("Line14").Value = System.DBNull.Value
            End If
            If .TxtLine(14).Text <> "" Then
                rs1.Fields("Line15").Value = .TxtLine(14).Text
            Else
                rs1.Fields("Line15").Value = System.DBNull.Value
            End If
            ' Page geometry values are all numeric through Val, so a blank box stores 0 rather
            ' than leaving the old value.
            rs1.Fields("Pagewithoutheader").Value = Val(.TxtPagewithoutheader.Text)
            rs1.Fields("pagetotal").Value = Val(.Txtpagetotal.Text)
            rs1.Fields("pageend").Value = Val(.TxtPageend.Text)
            ' The Page2 flag is followed by its numeric position and line.
            If .ChkPage2.Checked = True Then
                rs1.Fields("Page2").Value = True
            Else
                rs1.Fields("Page2").Value = False
            End If
            rs1.Fields("page2pos").Value = Val(.TxtPage2Pos.Text)
            rs1.Fields("page2posline").Value = Val(.TxtPage2PosLine.Text)
            ' The two page footer texts are trimmed and nulled when blank, unlike the footer lines
            ' above.
            If .TxtPageC_FText.Text.Trim <> "" Then
                rs1.Fields("PageC_FText").Value = .TxtPageC_FText.Text.Trim
            Else
                rs1.Fields("PageC_FText").Value = System.DBNull.Value
            End If
            If .TxtPageB_FText.Text.Trim <> "" Then
                rs1.Fields("PageB_FText").Value = .TxtPageB_FText.Text.Trim
            Else
                rs1.Fields("PageB_FText").Value = System.DBNull.Value
            End If
            rs1.Fields("PageBreakStyle").Value = Val(.TxtPageBreakstyle.Text)
            rs1.Fields("PageBreakLine").Value = Val(.TxtPageBreakLine.Text)
            ' The page-break line character is trimmed, so a space typed as the character becomes
            ' blank and is stored as null.
            If .TxtPageBreakLineChar.Text.Trim <> "" Then
                rs1.Fields("PageBreakLineChar").Value = .TxtPageBreakLineChar.Text.Trim
            Else
                rs1.Fields("PageBreakLineChar").Value = System.DBNull.Value
            End If
            ' Page length and header size, followed by the mid-print style, line spacing and
            ' product line settings, complete the layout numbers.
            rs1.Fields("pagelength").Value = Val(.TxtPagelength.Text)
            rs1.Fields("PageHeaderSize").Value = Val(.TxtPageheadersize.Text)
            rs1.Fields("printmidstyle").Value = Val(.TxtPrintmidstyle.Text)
            rs1.Fields("totalmidlinespace").Value = Val(.TxtTotalmidlinespace.Text)
            rs1.Fields("ProdLineSpace").Value = Val(.TxtProdlinespace.Text)
            rs1.Fields("ProdLineSize").Value = Val(.TxtProdlinesize.Text)
            ' The vertical line flag is paired with a numeric size, and ExtraLines is the last
            ' field written.
            If .ChkverticleLine.Checked = True Then
                rs1.Fields("Vline").Value = True
            Else
                rs1.Fields("Vline").Value = False
            End If
            rs1.Fields("VlineSize").Value = Val(.TxtVerticlelinesize.Text)
            rs1.Fields("ExtraLines").Value = Val(.TxtExtraLines.Text)
            ' UpdateBatch with adAffectCurrent commits the pending edits of each recordset's
            ' current row. distributionparameter is committed before distributionpara, and the two
            ' writes are not in a transaction. If the second commit fails, the first table already
            ' holds the new values, and the handler continues without reporting it.
            rs1.UpdateBatch(AffectEnum.adAffectCurrent)
            rs1.UpdateBatch(AffectEnum.adAffectCurrent)
            rsparticulars.UpdateBatch(AffectEnum.adAffectCurrent)
            rsparticulars.UpdateBatch(AffectEnum.adAffectCurrent)
            ' Focus returns to the name box after a save, matching the early-return paths above.
            .Text1.Focus()
        End With
        ' Closing is guarded because the error handler can bring execution here after an open
        ' failed. A Close that raises is itself skipped through L0.
        If rs1 IsNot Nothing Then rs1.Close()
        If rsparticulars IsNot Nothing Then rsparticulars.Close()
        If cn1 IsNot Nothing Then cn1.Close()
        ' The object references are cleared so the ADO objects can be released. Assigning Nothing
        ' to the Integer and String locals sets them to their defaults of 0 and Nothing.
        cn1 = Nothing
        rs1 = Nothing
        rsparticulars = Nothing
        cmd1 = Nothing
        cmdparticulars = Nothing
        recount = Nothing
        count = Nothing
        Sql1 = Nothing
        sqlparticulars = Nothing
        ' Exit Sub stops normal flow from falling into the L0 handler below.
        Exit Sub
' Only an error raised after On Error GoTo L0 reaches this label.
L0:
        ' Resume Next returns to the statement after the one that failed, inside the With block or
        ' the cleanup. The routine carries on with its remaining assignments and never shows the
        ' error.
        Resume Next
    End Sub
End Module
