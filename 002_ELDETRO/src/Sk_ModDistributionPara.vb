' Saves the invoice print layout entered on the Sk_FrmDistributionPara form into two database
' tables, distributionparameter and distributionpara, keyed by the trimmed record name typed in
' Text1. Sk_AcceptDistributionPara opens one ADO connection and two recordsets on it: rs for
' distributionparameter and rs1 for distributionpara. It then copies each form control into a
' field of one of the two. In each table, a missing name gets a new row, while an existing name
' has its first matching row overwritten field by field. The rs row is committed when the save
' step is reached, but the rs1 row is committed only when Check4 is ticked and is discarded
' otherwise.
Option Strict Off
Option Explicit On

Partial Module Sk_ModDistributionPara
    ''' <summary>
    ''' Takes no arguments and returns nothing: all input comes from the controls of the default
    ''' form instance and all output goes to the database. Each call either inserts a new layout row
    ''' or rewrites every listed column of an existing one. A box left blank therefore replaces a
    ''' stored value with NULL, False or zero rather than keeping the old value.
    ''' </summary>
    Public Sub Sk_AcceptDistributionPara()
        ' Any runtime error after this point jumps to ErrHand, which resumes at the statement
        ' after the one that failed. Examples are a column name not found in Fields, a connection
        ' that will not open, or an update the provider rejects. The method keeps going without a
        ' message, and later statements run against whatever state the failing line left behind.
        On Error GoTo ErrHand
        ' One connection shared by both recordsets. It is opened once per call, used for both
        ' SELECTs and both saves, and closed only after both recordsets are closed.
        Dim cn As ADODB.Connection
        ' Recordset over distributionparameter. Most layout settings (the header, footer, page,
        ' and most grid columns) are written here.
        Dim rs As ADODB.Recordset
        ' Recordset over distributionpara. It receives a smaller set of settings, and its changes
        ' reach the table only when Check4 is ticked at save time.
        Dim rs1 As ADODB.Recordset
        ' The two SELECT texts built from the record name. They are set to Nothing during cleanup.
        Dim strsql As String = String.Empty
        Dim strsql1 As String = String.Empty
        ' Row count from distributionparameter for the typed name. Zero selects the insert path
        ' (AddNew, write recordname, Update), and any other value selects the edit path. It is
        ' read again at the save step, so it must not change between the query and the save.
        Dim mRcount As Integer
        ' Same role as mRcount, but for distributionpara. The two counts are independent, so one
        ' table can get a new row while the other edits an existing one.
        Dim mRcount1 As Integer
        ' Every dotted name inside this block resolves against the default instance of
        ' Sk_FrmDistributionPara. The method therefore saves whatever that form is currently
        ' showing, and it depends on every control referenced below existing on it.
        With Sk_FrmDistributionPara
            ' The record name is the only required input. Trim runs before the test, so "   " is
            ' rejected. " Retail " is accepted and used as "Retail" both in the queries and in a
            ' new row.
            If .Text1.Text.Trim = "" Then
                ' Only the message and the focus change happen on this path: no connection is
                ' opened and nothing is written. Control then falls through to the cleanup after
                ' End With.
                MsgBox("Please Enter Record Name ???", MsgBoxStyle.Information)
                .Text1.Focus()
            Else

                ' Fresh ADO objects are created on every call and released at the end, so no
                ' connection or cursor is held between saves.
                cn = New ADODB.Connection
                ' Both recordsets are created here but stay closed until their queries run on cn
                ' below.
                rs = New ADODB.Recordset
                rs1 = New ADODB.Recordset

                ' The connection string comes from pms.ADOStrcnn. Both Open calls below need this
                ' connection to be open first.
                cn.Open(pms.ADOStrcnn)
                ' The typed name is trimmed and each single quote is doubled before it is placed
                ' inside the SQL literal. For example, A'B becomes 'A''B', so the quote cannot end
                ' the literal early. LTRIM(RTRIM()) on the column side lets a stored name with
                ' leading or trailing blanks still match the trimmed input.
                strsql = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
                ' A static cursor is used because ADO reports a real RecordCount for it; a
                ' forward-only cursor reports -1, which the new-or-existing test below could not
                ' use. Pessimistic locking asks the provider to lock the row as soon as it is
                ' edited, so two people saving the same name do not overwrite each other mid-edit.
                rs.Open(strsql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The same name filter is applied to distributionpara. The two tables are tied
                ' together only by this shared recordname value; no other key links them here.
                strsql1 = "Select * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
                rs1.Open(strsql1, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)



                ' When rows match, the cursor sits on the first one after Open, and every
                ' assignment below edits that row only. Any further row with the same trimmed name
                ' is left untouched. For example, if both "Retail" and " Retail" are stored, only
                ' whichever row the query returns first is changed.
                mRcount = rs.RecordCount
                mRcount1 = rs1.RecordCount
                ' AddNew appends a blank row and makes it current. Without it, the field
                ' assignments below would act on an empty recordset positioned at EOF and raise
                ' errors, which ErrHand would then skip one by one.
                If mRcount = 0 Then
                    rs.AddNew()
                End If
                ' The insert decision for distributionpara is made separately from the one for
                ' distributionparameter.
                If mRcount1 = 0 Then
                    rs1.AddNew()
                End If
                ' recordname is written only for a new row. An existing row keeps its stored
                ' spelling and padding, since the lookup already ignored leading and trailing
                ' blanks.
                If mRcount = 0 Then
                    rs.Fields("recordname").Value = .Text1.Text.Trim
                End If
                ' The new distributionpara row gets the same trimmed name, which is what a later
                ' call will match on.
                If mRcount1 = 0 Then
                    rs1.Fields("recordname").Value = .Text1.Text.Trim
                End If
                ' Numeric settings pass through Val, which reads leading digits and stops at the
                ' first character it cannot use. For example, "12" gives 12, "12.5cm" gives 12.5,
                ' and a blank box or "abc" gives 0. A numeric setting is therefore stored as 0,
                ' never NULL, when its box is blank.
                rs.Fields("invoiceprintno").Value = Val(.Txtinvoiceprintno.Text)
                ' Caption text is trimmed, and an empty result stores DBNull instead of an empty
                ' string, so a box holding only spaces clears the column. The same pattern is used
                ' for most text settings below, except the header and footer lines.
                If .TxtBeforeInvoicePrint.Text.Trim <> "" Then
                    rs.Fields("beforeinvoicehead").Value = .TxtBeforeInvoicePrint.Text.Trim
                Else
                    rs.Fields("beforeinvoicehead").Value = DBNull.Value
                End If
                If .TxtInvoicehead.Text.Trim <> "" Then
                    rs.Fields("invoicehead").Value = .TxtInvoicehead.Text.Trim
                Else
                    rs.Fields("invoicehead").Value = DBNull.Value
                End If
                ' Productorder and InWordsPosition are numbers; text such as "3rd" is stored as 3
                ' by Val.
                rs.Fields("Productorder").Value = Val(.TxtProductOrder.Text)
                rs.Fields("InWordsPosition").Value = Val(.TxtInWordsPosition.Text)
                ' Each checkbox becomes a Boolean column. An unticked box writes False,
                ' overwriting an earlier True, so every flag reflects the form exactly at save
                ' time.
                If .ChkProductheader.Checked = True Then
                    rs.Fields("productheader").Value = True
                Else
                    rs.Fields("productheader").Value = False
                End If
                ' pheadertype is a number read by Val, so a non-numeric entry is stored as 0.
                rs.Fields("pheadertype").Value = Val(.TxtPheadetype.Text)
                ' expdateformat is kept as the trimmed text typed on the form, not converted.
                If .TxtExpdateformat.Text.Trim <> "" Then
                    rs.Fields("expdateformat").Value = .TxtExpdateformat.Text.Trim
                Else
                    rs.Fields("expdateformat").Value = DBNull.Value
                End If
                ' The run of flags from here down to Printtaxtype all go to distributionparameter
                ' through rs.
                If .Chkcasecalculation.Checked = True Then
                    rs.Fields("casecalculation").Value = True
                Else
                    rs.Fields("casecalculation").Value = False
                End If
                If .Chktotalcases.Checked = True Then
                    rs.Fields("totalcases").Value = True
                Else
                    rs.Fields("totalcases").Value = False
                End If
                If .ChkTotalQty.Checked = True Then
                    rs.Fields("totalqty").Value = True
                Else
                    rs.Fields("totalqty").Value = False
                End If
                If .Chktotalfree.Checked = True Then
                    rs.Fields("totalfree").Value = True
                Else
                    rs.Fields("totalfree").Value = False
                End If
                If .ChkPrintCreditAdj.Checked = True Then
                    rs.Fields("printcreditadj").Value = True
                Else
                    rs.Fields("printcreditadj").Value = False
                End If
                If .ChkPrintpaymentAdj.Checked = True Then
                    rs.Fields("printpaymentadj").Value = True
                Else
                    rs.Fields("printpaymentadj").Value = False
                End If
                If .Chkprivatemarkauto.Checked = True Then
                    rs.Fields("privatemarkauto").Value = True
                Else
                    rs.Fields("privatemarkauto").Value = False
                End If
                If .ChkForcompany.Checked = True Then
                    rs.Fields("forcompany").Value = True
                Else
                    rs.Fields("forcompany").Value = False
                End If
                If .Chkcompanyhead.Checked = True Then
                    rs.Fields("companyhead").Value = True
                Else
                    rs.Fields("companyhead").Value = False
                End If
                If .Chkcompheadapp.Checked = True Then
                    rs.Fields("compheadapp").Value = True
                Else
                    rs.Fields("compheadapp").Value = False
                End If
                If .Chkcashcredit.Checked = True Then
                    rs.Fields("cashcredit").Value = True
                Else
                    rs.Fields("cashcredit").Value = False
                End If
                If .Chkamountontax.Checked = True Then
                    rs.Fields("Amountontax").Value = True
                Else
                    rs.Fields("Amountontax").Value = False
                End If
                If .ChkDiscountbeforetax.Checked = True Then
                    rs.Fields("Discountbeforetax").Value = True
                Else
                    rs.Fields("Discountbeforetax").Value = False
                End If
                If .ChkPrintoutstandings.Checked = True Then
                    rs.Fields("printoutstanding").Value = True
                Else
                    rs.Fields("printoutstanding").Value = False
                End If
                If .ChkAmounttotal.Checked = True Then
                    rs.Fields("Amounttotal").Value = True
                Else
                    rs.Fields("Amounttotal").Value = False
                End If
                If .ChkTaxtotal.Checked = True Then
                    rs.Fields("Taxtotal").Value = True
                Else
                    rs.Fields("Taxtotal").Value = False
                End If
                If .ChkDiscounttotal.Checked = True Then
                    rs.Fields("Discounttotal").Value = True
                Else
                    rs.Fields("Discounttotal").Value = False
                End If
                If .ChkLessnetpayable.Checked = True Then
                    rs.Fields("Lessnetpayable").Value = True
                Else
                    rs.Fields("Lessnetpayable").Value = False
                End If
                If .ChkFulladdress.Checked = True Then
                    rs.Fields("FullAddress").Value = True
                Else
                    rs.Fields("FullAddress").Value = False
                End If
                If .Chkactualcases.Checked = True Then
                    rs.Fields("Actualcases").Value = True
                Else
                    rs.Fields("Actualcases").Value = False
                End If
                ' The column name contains an ampersand. It is an ordinary character inside the
                ' string given to Fields, and the provider must report a column under exactly that
                ' name.
                If .EhkEOE.Checked = True Then
                    rs.Fields("E&OE").Value = True
                Else
                    rs.Fields("E&OE").Value = False
                End If
                ' Multimrp, Qtywithpack, DisALPrint, NetwithoutRS, Nettotal and Printtaxtype
                ' follow the same tick-to-Boolean rule and are all written to rs.
                If .ChkMultimrp.Checked = True Then
                    rs.Fields("Multimrp").Value = True
                Else
                    rs.Fields("Multimrp").Value = False
                End If
                If .ChkQtywithpack.Checked = True Then
                    rs.Fields("Qtywithpack").Value = True
                Else
                    rs.Fields("Qtywithpack").Value = False
                End If
                If .ChkDisALprint.Checked = True Then
                    rs.Fields("DisALPrint").Value = True
                Else
                    rs.Fields("DisALPrint").Value = False
                End If
                If .ChknetwithoutRS.Checked = True Then
                    rs.Fields("NetwithoutRS").Value = True
                Else
                    rs.Fields("NetwithoutRS").Value = False
                End If
                If .Chknettotal.Checked = True Then
                    rs.Fields("Nettotal").Value = True
                Else
                    rs.Fields("Nettotal").Value = False
                End If
                If .Chkprinttaxtype.Checked = True Then
                    rs.Fields("Printtaxtype").Value = True
                Else
                    rs.Fields("Printtaxtype").Value = False
                End If
                ' Productmultiline goes to rs1 rather than rs. Like every rs1 value, it reaches
                ' the table only if Check4 is ticked at the save step.
                If .ChkProductmultiline.Checked = True Then
                    rs1.Fields("Productmultiline").Value = True
                Else
                    rs1.Fields("Productmultiline").Value = False
                End If
                ' The two Discount1 flags are stored as separate Booleans, so both can be True at
                ' once; this code enforces no choice between them.
                If .ChkDiscount1printon.Checked = True Then
                    rs.Fields("Discount1printon").Value = True
                Else
                    rs.Fields("Discount1printon").Value = False
                End If
                If .ChkDiscount1printper.Checked = True Then
                    rs.Fields("Discount1printper").Value = True
                Else
                    rs.Fields("Discount1printper").Value = False
                End If
                ' MrpTotalWithFree is another rs1 value inside an otherwise rs-only run of flags.
                If .Chkmrptotalwithfree.Checked = True Then
                    rs1.Fields("MrpTotalWithFree").Value = True
                Else
                    rs1.Fields("MrpTotalWithFree").Value = False
                End If
                ' The subtotal flags (tax, product discount, total, cash discount, other
                ' adjustment) each map one checkbox to one rs column.
                If .Chksubtotaltax.Checked = True Then
                    rs.Fields("Subtotaltax").Value = True
                Else
                    rs.Fields("Subtotaltax").Value = False
                End If
                If .ChkSubtotalproddiscount.Checked = True Then
                    rs.Fields("Subtotalproddiscount").Value = True
                Else
                    rs.Fields("Subtotalproddiscount").Value = False
                End If
                If .Chksubtotaltot.Checked = True Then
                    rs.Fields("Subtotaltot").Value = True
                Else
                    rs.Fields("Subtotaltot").Value = False
                End If
                If .Chksubtotalcashdiscount.Checked = True Then
                    rs.Fields("SubTotalCashDis").Value = True
                Else
                    rs.Fields("SubTotalCashDis").Value = False
                End If
                If .Subtotalotheradj.Checked = True Then
                    rs.Fields("Subtotalotheradj").Value = True
                Else
                    rs.Fields("Subtotalotheradj").Value = False
                End If
                ' Customhead and headrefby are plain flags. The header's size and line style
                ' follow as numbers.
                If .ChkCustomheader.Checked = True Then
                    rs.Fields("Customhead").Value = True
                Else
                    rs.Fields("Customhead").Value = False
                End If
                If .Chkheadrefby.Checked = True Then
                    rs.Fields("headrefby").Value = True
                Else
                    rs.Fields("headrefby").Value = False
                End If
                ' Hline is the flag, and headersize and Hlinestyle below are numeric companions
                ' read through Val.
                If .Chkhline.Checked = True Then
                    rs.Fields("Hline").Value = True
                Else
                    rs.Fields("Hline").Value = False
                End If
                rs.Fields("headersize").Value = Val(.Txtheadersize.Text)
                rs.Fields("Hlinestyle").Value = Val(.TxtHlinestyle.Text)
                ' TxtHeadLine(0) to TxtHeadLine(9) map to HeadLine1 to HeadLine10, each index plus
                ' one. These lines are not trimmed: only a truly empty box stores DBNull, and a
                ' box holding spaces or indented text is stored with its spaces kept.
                If .TxtHeadLine(0).Text <> "" Then
                    rs.Fields("HeadLine1").Value = .TxtHeadLine(0).Text
                Else
                    rs.Fields("HeadLine1").Value = DBNull.Value
                End If
                If .TxtHeadLine(1).Text <> "" Then
                    rs.Fields("HeadLine2").Value = .TxtHeadLine(1).Text
                Else
                    rs.Fields("HeadLine2").Value = DBNull.Value
                End If
                If .TxtHeadLine(2).Text <> "" Then
                    rs.Fields("HeadLine3").Value = .TxtHeadLine(2).Text
                Else
                    rs.Fields("HeadLine3").Value = DBNull.Value
                End If
                If .TxtHeadLine(3).Text <> "" Then
                    rs.Fields("HeadLine4").Value = .TxtHeadLine(3).Text
                Else
                    rs.Fields("HeadLine4").Value = DBNull.Value
                End If
                If .TxtHeadLine(4).Text <> "" Then
                    rs.Fields("HeadLine5").Value = .TxtHeadLine(4).Text
                Else
                    rs.Fields("HeadLine5").Value = DBNull.Value
                End If
                If .TxtHeadLine(5).Text <> "" Then
                    rs.Fields("HeadLine6").Value = .TxtHeadLine(5).Text
                Else
                    rs.Fields("HeadLine6").Value = DBNull.Value
                End If
                If .TxtHeadLine(6).Text <> "" Then
                    rs.Fields("HeadLine7").Value = .TxtHeadLine(6).Text
                Else
                    rs.Fields("HeadLine7").Value = DBNull.Value
                End If
                If .TxtHeadLine(7).Text <> "" Then
                    rs.Fields("HeadLine8").Value = .TxtHeadLine(7).Text
                Else
                    rs.Fields("HeadLine8").Value = DBNull.Value
                End If
                If .TxtHeadLine(8).Text <> "" Then
                    rs.Fields("HeadLine9").Value = .TxtHeadLine(8).Text
                Else
                    rs.Fields("HeadLine9").Value = DBNull.Value
                End If
                If .TxtHeadLine(9).Text <> "" Then
                    rs.Fields("HeadLine10").Value = .TxtHeadLine(9).Text
                Else
                    rs.Fields("HeadLine10").Value = DBNull.Value
                End If
                ' From here the invoice caption texts start. Each is trimmed and stored, or DBNull
                ' when empty; the only number among them is partynameprintsize.
                If .Txtpartynameprint.Text.Trim <> "" Then
                    rs.Fields("Partynameprint").Value = .Txtpartynameprint.Text.Trim
                Else
                    rs.Fields("Partynameprint").Value = DBNull.Value
                End If
                ' partynameprintsize goes through Val, so a blank size box stores 0.
                rs.Fields("partynameprintsize").Value = Val(.Txtpartynameprintsize.Text)
                If .TxtInvnoprint.Text.Trim <> "" Then
                    rs.Fields("invoicenoprint").Value = .TxtInvnoprint.Text.Trim
                Else
                    rs.Fields("invoicenoprint").Value = DBNull.Value
                End If
                If .TxtInvdateprint.Text.Trim <> "" Then
                    rs.Fields("invoicedateprint").Value = .TxtInvdateprint.Text.Trim
                Else
                    rs.Fields("invoicedateprint").Value = DBNull.Value
                End If
                If .Txtordernoprint.Text.Trim <> "" Then
                    rs.Fields("ordernoprint").Value = .Txtordernoprint.Text.Trim
                Else
                    rs.Fields("ordernoprint").Value = DBNull.Value
                End If
                If .Txtorderdateprint.Text.Trim <> "" Then
                    rs.Fields("orderdateprint").Value = .Txtorderdateprint.Text.Trim
                Else
                    rs.Fields("orderdateprint").Value = DBNull.Value
                End If
                If .TxtChallannoprint.Text.Trim <> "" Then
                    rs.Fields("challannoprint").Value = .TxtChallannoprint.Text.Trim
                Else
                    rs.Fields("challannoprint").Value = DBNull.Value
                End If
                If .TxtChallandateprint.Text.Trim <> "" Then
                    rs.Fields("challandateprint").Value = .TxtChallandateprint.Text.Trim
                Else
                    rs.Fields("challandateprint").Value = DBNull.Value
                End If
                If .Txtdlnoprint.Text.Trim <> "" Then
                    rs.Fields("dlnoprint").Value = .Txtdlnoprint.Text.Trim
                Else
                    rs.Fields("dlnoprint").Value = DBNull.Value
                End If
                If .Txtcstnoprint.Text.Trim <> "" Then
                    rs.Fields("cstprint").Value = .Txtcstnoprint.Text.Trim
                Else
                    rs.Fields("cstprint").Value = DBNull.Value
                End If
                If .Txtbstnoprint.Text.Trim <> "" Then
                    rs.Fields("bstnoprint").Value = .Txtbstnoprint.Text.Trim
                Else
                    rs.Fields("bstnoprint").Value = DBNull.Value
                End If
                If .Txtnoofcaseprint.Text.Trim <> "" Then
                    rs.Fields("noofcasesprint").Value = .Txtnoofcaseprint.Text.Trim
                Else
                    rs.Fields("noofcasesprint").Value = DBNull.Value
                End If
                If .Txtrdpermitprint.Text.Trim <> "" Then
                    rs.Fields("rdpermitprint").Value = .Txtrdpermitprint.Text.Trim
                Else
                    rs.Fields("rdpermitprint").Value = DBNull.Value
                End If
                If .Txtbankprint.Text.Trim <> "" Then
                    rs.Fields("bankprint").Value = .Txtbankprint.Text.Trim
                Else
                    rs.Fields("bankprint").Value = DBNull.Value
                End If
                If .Txtthroughprint.Text.Trim <> "" Then
                    rs.Fields("throughprint").Value = .Txtthroughprint.Text.Trim
                Else
                    rs.Fields("throughprint").Value = DBNull.Value
                End If
                If .Txtlrnoprint.Text.Trim <> "" Then
                    rs.Fields("lrnoprint").Value = .Txtlrnoprint.Text.Trim
                Else
                    rs.Fields("lrnoprint").Value = DBNull.Value
                End If
                If .Txtlrdateprint.Text.Trim <> "" Then
                    rs.Fields("lrdateprint").Value = .Txtlrdateprint.Text.Trim
                Else
                    rs.Fields("lrdateprint").Value = DBNull.Value
                End If
                If .Txtfrieghtpaidprint.Text.Trim <> "" Then
                    rs.Fields("freightpaidprint").Value = .Txtfrieghtpaidprint.Text.Trim
                Else
                    rs.Fields("freightpaidprint").Value = DBNull.Value
                End If
                ' discountbyprodprint is a caption, while proddiscountpos just below is stored as
                ' trimmed text rather than through Val, unlike the other position settings.
                If .Txtdisbyprodprint.Text.Trim <> "" Then
                    rs.Fields("discountbyprodprint").Value = .Txtdisbyprodprint.Text.Trim
                Else
                    rs.Fields("discountbyprodprint").Value = DBNull.Value
                End If
                ' Whatever is typed for proddiscountpos is saved verbatim after trimming; "05"
                ' stays "05" and is not turned into a number.
                If .TxtProddispos.Text.Trim <> "" Then
                    rs.Fields("proddiscountpos").Value = .TxtProddispos.Text.Trim
                Else
                    rs.Fields("proddiscountpos").Value = DBNull.Value
                End If
                If .Txtamountprint.Text.Trim <> "" Then
                    rs.Fields("amountprint").Value = .Txtamountprint.Text.Trim
                Else
                    rs.Fields("amountprint").Value = DBNull.Value
                End If
                If .TxtLessdisprint.Text.Trim <> "" Then
                    rs.Fields("lessdiscountprint").Value = .TxtLessdisprint.Text.Trim
                Else
                    rs.Fields("lessdiscountprint").Value = DBNull.Value
                End If
                If .TxtGrandtotalprint.Text.Trim <> "" Then
                    rs.Fields("grandtotalprint").Value = .TxtGrandtotalprint.Text.Trim
                Else
                    rs.Fields("grandtotalprint").Value = DBNull.Value
                End If
                If .TxtOtheradjprint.Text.Trim <> "" Then
                    rs.Fields("otheradjprint").Value = .TxtOtheradjprint.Text.Trim
                Else
                    rs.Fields("otheradjprint").Value = DBNull.Value
                End If
                If .Txtroundedoffprint.Text.Trim <> "" Then
                    rs.Fields("roundedoffprint").Value = .Txtroundedoffprint.Text.Trim
                Else
                    rs.Fields("roundedoffprint").Value = DBNull.Value
                End If
                If .Txtnetpayableprint.Text.Trim <> "" Then
                    rs.Fields("netpayableprint").Value = .Txtnetpayableprint.Text.Trim
                Else
                    rs.Fields("netpayableprint").Value = DBNull.Value
                End If
                ' noofitemprint is a caption, and its column position noofitemcol is saved as a
                ' number below.
                If .Txtnoofitemprint.Text.Trim <> "" Then
                    rs.Fields("noofitemprint").Value = .Txtnoofitemprint.Text.Trim
                Else
                    rs.Fields("noofitemprint").Value = DBNull.Value
                End If
                rs.Fields("noofitemcol").Value = Val(.Txtnoofitemcol.Text)
                ' The five discount captions map discount1print to discount5print one to one, each
                ' trimmed or DBNull.
                If .Txtdiscount1print.Text.Trim <> "" Then
                    rs.Fields("discount1print").Value = .Txtdiscount1print.Text.Trim
                Else
                    rs.Fields("discount1print").Value = DBNull.Value
                End If
                If .txtdiscount2print.Text.Trim <> "" Then
                    rs.Fields("discount2print").Value = .txtdiscount2print.Text.Trim
                Else
                    rs.Fields("discount2print").Value = DBNull.Value
                End If
                If .Txtdiscount3print.Text.Trim <> "" Then
                    rs.Fields("discount3print").Value = .Txtdiscount3print.Text.Trim
                Else
                    rs.Fields("discount3print").Value = DBNull.Value
                End If
                If .Txtdiscount4print.Text.Trim <> "" Then
                    rs.Fields("discount4print").Value = .Txtdiscount4print.Text.Trim
                Else
                    rs.Fields("discount4print").Value = DBNull.Value
                End If
                If .Txtdiscount5print.Text.Trim <> "" Then
                    rs.Fields("discount5print").Value = .Txtdiscount5print.Text.Trim
                Else
                    rs.Fields("discount5print").Value = DBNull.Value
                End If
                ' RemarksPrint holds the remarks caption. The remarks style and the intimation
                ' settings follow as numbers and a caption.
                If .Txtremarksprint.Text.Trim <> "" Then
                    rs.Fields("RemarksPrint").Value = .Txtremarksprint.Text.Trim
                Else
                    rs.Fields("RemarksPrint").Value = DBNull.Value
                End If
                ' RemarksStyle and IntimationType are numeric codes read by Val, so blank gives 0.
                rs.Fields("RemarksStyle").Value = Val(.Txtremarksstyle.Text)
                rs.Fields("IntimationType").Value = Val(.Txtintimationtype.Text)
                ' IntimationPrintName is a caption kept as trimmed text or DBNull.
                If .Txtintimationprint.Text.Trim <> "" Then
                    rs.Fields("IntimationPrintName").Value = .Txtintimationprint.Text.Trim
                Else
                    rs.Fields("IntimationPrintName").Value = DBNull.Value
                End If
                If .Txtremarksprint.Text.Trim <> "" Then
                    rs.Fields("RemarksPrint").Value = .Txtremarksprint.Text.Trim
                Else
                    rs.Fields("RemarksPrint").Value = DBNull.Value
                End If
                ' actualratecol and actualratescheme are numbers, and any text after the leading
                ' digits is dropped.
                rs.Fields("actualratecol").Value = Val(.Txtactualratecol.Text)
                rs.Fields("actualratescheme").Value = Val(.TxtActualratesscheme.Text)
                ' netdiscvalue is stored as trimmed text, not through Val.
                If .Txtnetdisvalueprint.Text.Trim <> "" Then
                    rs.Fields("netdiscvalue").Value = .Txtnetdisvalueprint.Text.Trim
                Else
                    rs.Fields("netdiscvalue").Value = DBNull.Value
                End If
                ' The remaining numeric layout values for the totals area, each 0 when blank.
                rs.Fields("totalvaluepos").Value = Val(.Txttotalvaluepos.Text)
                rs.Fields("QtyFreeLot").Value = Val(.TxtQtyfreeLot.Text)
                rs.Fields("TaxTotalCol").Value = Val(.TxtTaxtotalcol.Text)

                'Product's Starts...

                If .ChkParticulars(0).Checked = True Then
                    rs.Fields("Sno").Value = True
                Else
                    rs.Fields("Sno").Value = False
                End If
                ' The product grid columns follow one pattern keyed by an index i.
                ' ChkParticulars(i) turns the column on, TxtPrint(i) gives its caption, and
                ' TxtPos(i) gives its column number. Where present, TxtSize(i), TxtAlign(i) and
                ' TxtStyle(i) give size, alignment text and style. The index, not the order of the
                ' statements, decides which control feeds which field.
                If .TxtPrint(0).Text.Trim <> "" Then
                    rs.Fields("Snoprint").Value = .TxtPrint(0).Text.Trim
                Else
                    rs.Fields("SnoPrint").Value = DBNull.Value
                End If
                ' The column number goes through Val, so a blank position box stores column 0.
                rs.Fields("Snocol").Value = Val(.TxtPos(0).Text)

                ' Index 1 is the product name, which also has a print size but no alignment or
                ' style.
                If .ChkParticulars(1).Checked = True Then
                    rs.Fields("Product").Value = True
                Else
                    rs.Fields("Product").Value = False
                End If
                If .TxtPrint(1).Text.Trim <> "" Then
                    rs.Fields("Productprint").Value = .TxtPrint(1).Text.Trim
                Else
                    rs.Fields("ProductPrint").Value = DBNull.Value
                End If
                rs.Fields("Productcol").Value = Val(.TxtPos(1).Text)

                rs.Fields("Productprintsize").Value = Val(.TxtSize(1).Text)
                ' Index 2 saves flag, caption, column, size and alignment to rs, but its style to
                ' rs1.
                If .ChkParticulars(2).Checked = True Then
                    rs.Fields("ProductCode").Value = True
                Else
                    rs.Fields("ProductCode").Value = False
                End If
                If .TxtPrint(2).Text.Trim <> "" Then
                    rs.Fields("ProductCodeprint").Value = .TxtPrint(2).Text.Trim
                Else
                    rs.Fields("ProductCodePrint").Value = DBNull.Value
                End If
                rs.Fields("ProductCodecol").Value = Val(.TxtPos(2).Text)

                rs.Fields("ProductCodeprintsize").Value = Val(.TxtSize(2).Text)
                If .TxtAlign(2).Text.Trim <> "" Then
                    rs.Fields("ProductCodeAlign").Value = .TxtAlign(2).Text.Trim
                Else
                    rs.Fields("ProductCodeAlign").Value = DBNull.Value
                End If
                ' Because ProductCodestyle lives in distributionpara, this part of the product
                ' code setting is kept only when Check4 is ticked.
                rs1.Fields("ProductCodestyle").Value = Val(.TxtStyle(2).Text)

                ' Index 3 is split in the same way: flag, caption, column and size go to rs, and
                ' the style goes to rs1.
                If .ChkParticulars(3).Checked = True Then
                    rs.Fields("Mfg").Value = True
                Else
                    rs.Fields("mfg").Value = False
                End If


                If .TxtPrint(3).Text.Trim <> "" Then
                    rs.Fields("mfgprint").Value = .TxtPrint(3).Text.Trim
                Else
                    rs.Fields("mfgPrint").Value = DBNull.Value
                End If
                rs.Fields("mfgcol").Value = Val(.TxtPos(3).Text)

                rs.Fields("mfgprintsize").Value = Val(.TxtSize(3).Text)
                rs1.Fields("mfgPrintstyle").Value = Val(.TxtStyle(3).Text)
                ' QtyFormat is written as trimmed text without the DBNull substitution used
                ' elsewhere, so a blank box stores an empty string.
                rs1.Fields("QtyFormat").Value = .TxtQtyFormat.Text.Trim

                ' From here to exptoprint the checkbox index and the text-box index do not always
                ' match. Weight pairs ChkParticulars(51) with index 47, ProdComp 50 with 48,
                ' MarginAmt 49 with 49, dispertot 48 with 50, and Composition 47 with 51, while
                ' TotMarginAmt 52 and exptoprint 53 match. Moving any of these controls means
                ' keeping both indexes in step.
                If .ChkParticulars(51).Checked = True Then
                    rs1.Fields("Weight").Value = True
                Else
                    rs1.Fields("Weight").Value = False
                End If
                If .TxtPrint(47).Text.Trim <> "" Then
                    rs1.Fields("WtPrintName").Value = .TxtPrint(47).Text.Trim
                Else
                    rs1.Fields("WtPrintName").Value = DBNull.Value
                End If
                rs1.Fields("WtCol").Value = Val(.TxtPos(47).Text)
                rs1.Fields("WtPrintSize").Value = Val(.TxtSize(47).Text)
                rs1.Fields("WtPrintStyle").Value = Val(.TxtStyle(47).Text)

                ' ProdComp saves flag, caption, column and size from index 48, with no style.
                If .ChkParticulars(50).Checked = True Then
                    rs1.Fields("ProdComp").Value = True
                Else
                    rs1.Fields("ProdComp").Value = False
                End If
                If .TxtPrint(48).Text.Trim <> "" Then
                    rs1.Fields("ProdCompPrintName").Value = .TxtPrint(48).Text.Trim
                Else
                    rs1.Fields("ProdCompPrintName").Value = DBNull.Value
                End If
                rs1.Fields("ProdCompCol").Value = Val(.TxtPos(48).Text)
                rs1.Fields("ProdCompPrintSize").Value = Val(.TxtSize(48).Text)

                ' ProdCompType and NetRatePrintSize come from single text boxes, not from the
                ' indexed arrays.
                rs1.Fields("ProdCompType").Value = Val(.TxtProdCompType.Text)
                rs1.Fields("NetRatePrintSize").Value = Val(.TxtNetRatePrintSize.Text)

                ' MarginAmt is the one entry in this run whose checkbox and text boxes share index
                ' 49.
                If .ChkParticulars(49).Checked = True Then
                    rs1.Fields("MarginAmt").Value = True
                Else
                    rs1.Fields("MarginAmt").Value = False
                End If
                If .TxtPrint(49).Text.Trim <> "" Then
                    rs1.Fields("MarginAmtPrintName").Value = .TxtPrint(49).Text.Trim
                Else
                    rs1.Fields("MarginAmtPrintName").Value = DBNull.Value
                End If
                rs1.Fields("MarginAmtCol").Value = Val(.TxtPos(49).Text)
                rs1.Fields("MarginAmtSize").Value = Val(.TxtSize(49).Text)
                rs1.Fields("MarginAmtStyle").Value = Val(.TxtStyle(49).Text)

                ' dispertot is switched by checkbox 48 but takes its caption, column and size from
                ' index 50.
                If .ChkParticulars(48).Checked = True Then
                    rs1.Fields("dispertot").Value = True
                Else
                    rs1.Fields("dispertot").Value = False
                End If
                If .TxtPrint(50).Text.Trim <> "" Then
                    rs1.Fields("dispertotPrintName").Value = .TxtPrint(50).Text.Trim
                Else
                    rs1.Fields("dispertotPrintName").Value = DBNull.Value
                End If
                rs1.Fields("dispertotCol").Value = Val(.TxtPos(50).Text)
                rs1.Fields("dispertotSize").Value = Val(.TxtSize(50).Text)

                ' Composition is switched by checkbox 47 but reads its text boxes at index 51.
                If .ChkParticulars(47).Checked = True Then
                    rs1.Fields("Composition").Value = True
                Else
                    rs1.Fields("Composition").Value = False
                End If
                If .TxtPrint(51).Text.Trim <> "" Then
                    rs1.Fields("CompositionPrintName").Value = .TxtPrint(51).Text.Trim
                Else
                    rs1.Fields("CompositionPrintName").Value = DBNull.Value
                End If
                rs1.Fields("CompositionCol").Value = Val(.TxtPos(51).Text)
                rs1.Fields("CompositionPrintsize").Value = Val(.TxtSize(51).Text)

                ' TotMarginAmt uses index 52 for both the checkbox and the text boxes.
                If .ChkParticulars(52).Checked = True Then
                    rs1.Fields("TotMarginAmt").Value = True
                Else
                    rs1.Fields("TotMarginAmt").Value = False
                End If
                If .TxtPrint(52).Text.Trim <> "" Then
                    rs1.Fields("TotMarginAmtPrintName").Value = .TxtPrint(52).Text.Trim
                Else
                    rs1.Fields("TotMarginAmtPrintName").Value = DBNull.Value
                End If
                rs1.Fields("TotMarginAmtCol").Value = Val(.TxtPos(52).Text)
                rs1.Fields("TotMarginAmtSize").Value = Val(.TxtSize(52).Text)


                ' exptoprint stores flag, caption and column from index 53. Its format comes from
                ' a separate box rather than TxtStyle(53).
                If .ChkParticulars(53).Checked = True Then
                    rs1.Fields("exptoprint").Value = True
                Else
                    rs1.Fields("exptoprint").Value = False
                End If
                If .TxtPrint(53).Text.Trim <> "" Then
                    rs1.Fields("exptoprintname").Value = .TxtPrint(53).Text.Trim
                Else
                    rs1.Fields("exptoprintname").Value = DBNull.Value
                End If
                rs1.Fields("exptoprintcol").Value = Val(.TxtPos(53).Text)
                rs1.Fields("expToprintformat").Value = Val(.TxtexpToprintformat.Text)

                'Product's Ends...

                If .ChkParticulars(4).Checked = True Then
                    ' After the block above, the grid resumes at index 4 and rises in order. These
                    ' values return to rs apart from the rs1 fields named in each block.
                    rs.Fields("pack").Value = True
                Else
                    rs.Fields("pack").Value = False
                End If
                If .TxtPrint(4).Text.Trim <> "" Then
                    rs.Fields("packingprint").Value = .TxtPrint(4).Text.Trim
                Else
                    rs.Fields("packingprint").Value = DBNull.Value
                End If
                rs.Fields("packcol").Value = Val(.TxtPos(4).Text)
                rs.Fields("packprintsize").Value = Val(.TxtSize(4).Text)


                ' Index 5 saves flag, caption and column to rs, and only the style to rs1.
                If .ChkParticulars(5).Checked = True Then
                    rs.Fields("mrp").Value = True
                Else
                    rs.Fields("mrp").Value = False
                End If
                If .TxtPrint(5).Text.Trim <> "" Then
                    rs.Fields("mrpprint").Value = .TxtPrint(5).Text.Trim
                Else
                    rs.Fields("mrpprint").Value = DBNull.Value
                End If
                rs.Fields("mrpcol").Value = Val(.TxtPos(5).Text)
                rs1.Fields("mrpstyle").Value = Val(.TxtStyle(5).Text)
                ' Index 6 keeps flag, caption and column in rs, and size, alignment and style in
                ' rs1.
                If .ChkParticulars(6).Checked = True Then
                    rs.Fields("salerate").Value = True
                Else
                    rs.Fields("salerate").Value = False
                End If


                If .TxtPrint(6).Text.Trim <> "" Then
                    rs.Fields("salerateprint").Value = .TxtPrint(6).Text.Trim
                Else
                    rs.Fields("salerateprint").Value = DBNull.Value
                End If
                rs.Fields("saleratecol").Value = Val(.TxtPos(6).Text)
                rs1.Fields("salerateprintsize").Value = Val(.TxtSize(6).Text)

                ' Alignment is saved as trimmed text (or DBNull when blank), not as a number.
                If .TxtAlign(6).Text.Trim <> "" Then
                    rs1.Fields("salerateAlign").Value = .TxtAlign(6).Text.Trim
                Else
                    rs1.Fields("salerateAlign").Value = DBNull.Value
                End If
                rs1.Fields("saleratestyle").Value = Val(.TxtStyle(6).Text)


                ' Index 7 is split between the tables in the same way as index 6.
                If .ChkParticulars(7).Checked = True Then
                    rs.Fields("traderate").Value = True
                Else
                    rs.Fields("traderate").Value = False
                End If

                If .TxtPrint(7).Text.Trim <> "" Then
                    rs.Fields("traderateprint").Value = .TxtPrint(7).Text.Trim
                Else
                    rs.Fields("traderateprint").Value = DBNull.Value
                End If
                rs.Fields("traderatecol").Value = Val(.TxtPos(7).Text)
                rs1.Fields("traderateprintsize").Value = Val(.TxtSize(7).Text)

                If .TxtAlign(7).Text.Trim <> "" Then
                    rs1.Fields("traderateAlign").Value = .TxtAlign(7).Text.Trim
                Else
                    rs1.Fields("traderateAlign").Value = DBNull.Value
                End If
                rs1.Fields("traderatestyle").Value = Val(.TxtStyle(7).Text)

                ' Index 8 (InstRate) is written entirely to rs1, so none of it is kept unless
                ' Check4 is ticked.
                If .ChkParticulars(8).Checked = True Then
                    rs1.Fields("InstRate").Value = True
                Else
                    rs1.Fields("InstRate").Value = False
                End If

                If .TxtPrint(8).Text.Trim <> "" Then
                    rs1.Fields("InstRatePrint").Value = .TxtPrint(8).Text.Trim
                Else
                    rs1.Fields("InstRatePrint").Value = DBNull.Value
                End If
                rs1.Fields("InstRateCol").Value = Val(.TxtPos(8).Text)
                rs1.Fields("InstRatePrintSize").Value = Val(.TxtSize(8).Text)

                ' Index 9 keeps flag, caption and column in rs, and its style in rs1 under
                ' NetRateStyle.
                If .ChkParticulars(9).Checked = True Then
                    rs.Fields("netsalerate").Value = True
                Else
                    rs.Fields("netsalerate").Value = False
                End If
                If .TxtPrint(9).Text.Trim <> "" Then
                    rs.Fields("netsalerateprint").Value = .TxtPrint(9).Text.Trim
                Else
                    rs.Fields("netsalerateprint").Value = DBNull.Value
                End If
                rs.Fields("netsaleratecol").Value = Val(.TxtPos(9).Text)
                rs1.Fields("NetRateStyle").Value = Val(.TxtStyle(9).Text)

                ' Index 10 (Excise) is written entirely to rs1.
                If .ChkParticulars(10).Checked = True Then
                    rs1.Fields("Excise").Value = True
                Else
                    rs1.Fields("Excise").Value = False
                End If
                If .TxtPrint(10).Text.Trim <> "" Then
                    rs1.Fields("ExcisePrint").Value = .TxtPrint(10).Text.Trim
                Else
                    rs1.Fields("ExcisePrint").Value = DBNull.Value
                End If
                rs1.Fields("ExciseCol").Value = Val(.TxtPos(10).Text)
                rs1.Fields("ExcisePrintSize").Value = Val(.TxtSize(10).Text)

                ' Index 11 saves only flag, caption and column, with no size or style.
                If .ChkParticulars(11).Checked = True Then
                    rs.Fields("mfgdate").Value = True
                Else
                    rs.Fields("mfgdate").Value = False
                End If
                If .TxtPrint(11).Text.Trim <> "" Then
                    rs.Fields("mfgdateprint").Value = .TxtPrint(11).Text.Trim
                Else
                    rs.Fields("mfgdateprint").Value = DBNull.Value
                End If
                rs.Fields("mfgdatecol").Value = Val(.TxtPos(11).Text)


                ' Index 12 follows the same flag, caption and column pattern as index 11.
                If .ChkParticulars(12).Checked = True Then
                    rs.Fields("expdate").Value = True
                Else
                    rs.Fields("expdate").Value = False
                End If
                If .TxtPrint(12).Text.Trim <> "" Then
                    rs.Fields("expdateprint").Value = .TxtPrint(12).Text.Trim
                Else
                    rs.Fields("expdateprint").Value = DBNull.Value
                End If
                rs.Fields("expdatecol").Value = Val(.TxtPos(12).Text)

                ' Index 13 (Rack) is written entirely to rs1.
                If .ChkParticulars(13).Checked = True Then
                    rs1.Fields("Rack").Value = True
                Else
                    rs1.Fields("Rack").Value = False
                End If
                If .TxtPrint(13).Text.Trim <> "" Then
                    rs1.Fields("RackPrintName").Value = .TxtPrint(13).Text.Trim
                Else
                    rs1.Fields("RackPrintName").Value = DBNull.Value
                End If
                rs1.Fields("RackCol").Value = Val(.TxtPos(13).Text)
                rs1.Fields("RackPrintSize").Value = Val(.TxtSize(13).Text)

                ' Index 14 (batch) and index 15 (BatchToPrint) are separate entries with their own
                ' flags, and only index 15 has a size and alignment.
                If .ChkParticulars(14).Checked = True Then
                    rs.Fields("batch").Value = True
                Else
                    rs.Fields("batch").Value = False
                End If
                If .TxtPrint(14).Text.Trim <> "" Then
                    rs.Fields("batchprint").Value = .TxtPrint(14).Text.Trim
                Else
                    rs.Fields("batchprint").Value = DBNull.Value
                End If
                rs.Fields("batchcol").Value = Val(.TxtPos(14).Text)

                If .ChkParticulars(15).Checked = True Then
                    rs.Fields("BatchToPrint").Value = True
                Else
                    rs.Fields("BatchToPrint").Value = False
                End If
                If .TxtPrint(15).Text.Trim <> "" Then
                    rs.Fields("BatchToPrintName").Value = .TxtPrint(15).Text.Trim
                Else
                    rs.Fields("BatchToPrintName").Value = DBNull.Value
                End If
                rs.Fields("BatchToPrintCol").Value = Val(.TxtPos(15).Text)
                rs.Fields("BatchToPrintNameSize").Value = Val(.TxtSize(15).Text)
                If .TxtAlign(15).Text.Trim <> "" Then
                    rs.Fields("BatchToPrintAlign").Value = .TxtAlign(15).Text.Trim
                Else
                    rs.Fields("BatchToPrintAlign").Value = DBNull.Value
                End If

                ' Index 16 stores flag, caption, column and alignment text, with no size.
                If .ChkParticulars(16).Checked = True Then
                    rs.Fields("qty").Value = True
                Else
                    rs.Fields("qty").Value = False
                End If

                If .TxtPrint(16).Text.Trim <> "" Then
                    rs.Fields("qtyprint").Value = .TxtPrint(16).Text.Trim
                Else
                    rs.Fields("qtyprint").Value = DBNull.Value
                End If
                rs.Fields("qtycol").Value = Val(.TxtPos(16).Text)

                If .TxtAlign(16).Text.Trim <> "" Then
                    rs.Fields("qtyalign").Value = .TxtAlign(16).Text.Trim
                Else
                    rs.Fields("qtyalign").Value = DBNull.Value
                End If

                If .ChkParticulars(17).Checked = True Then
                    rs.Fields("free").Value = True
                Else
                    rs.Fields("free").Value = False
                End If
                If .TxtPrint(17).Text.Trim <> "" Then
                    rs.Fields("freeprint").Value = .TxtPrint(17).Text.Trim
                Else
                    rs.Fields("freeprint").Value = DBNull.Value
                End If
                rs.Fields("freecol").Value = Val(.TxtPos(17).Text)

                ' Index 18 (RplQty) is written entirely to rs1, including its alignment.
                If .ChkParticulars(18).Checked = True Then
                    rs1.Fields("RplQty").Value = True
                Else
                    rs1.Fields("RplQty").Value = False
                End If
                If .TxtPrint(18).Text.Trim <> "" Then
                    rs1.Fields("RplQtyPrint").Value = .TxtPrint(18).Text.Trim
                Else
                    rs1.Fields("RplQtyPrint").Value = DBNull.Value
                End If
                rs1.Fields("RplQtyCol").Value = Val(.TxtPos(18).Text)
                rs1.Fields("RplQtyPrintSize").Value = Val(.TxtSize(18).Text)

                If .TxtAlign(18).Text.Trim <> "" Then
                    rs1.Fields("RplQtyAlign").Value = .TxtAlign(18).Text.Trim
                Else
                    rs1.Fields("RplQtyAlign").Value = DBNull.Value
                End If

                ' Index 19 stores flag, caption, column, size and alignment in rs.
                If .ChkParticulars(19).Checked = True Then
                    rs.Fields("PackQty").Value = True
                Else
                    rs.Fields("PackQty").Value = False
                End If
                If .TxtPrint(19).Text.Trim <> "" Then
                    rs.Fields("PackQtyPrint").Value = .TxtPrint(19).Text.Trim
                Else
                    rs.Fields("PackQtyPrint").Value = DBNull.Value
                End If
                rs.Fields("PackQtyCol").Value = Val(.TxtPos(19).Text)
                rs.Fields("PackQtyPrintSize").Value = Val(.TxtSize(19).Text)

                If .TxtAlign(19).Text.Trim <> "" Then
                    rs.Fields("PackQtyAlign").Value = .TxtAlign(19).Text.Trim
                Else
                    rs.Fields("PackQtyAlign").Value = DBNull.Value
                End If

                ' Index 20 adds size and alignment to the usual fields, under the column names
                ' TaxPrintSize and TaxAlign.
                If .ChkParticulars(20).Checked = True Then
                    rs.Fields("taxrate").Value = True
                Else
                    rs.Fields("taxrate").Value = False
                End If

                If .TxtPrint(20).Text.Trim <> "" Then
                    rs.Fields("taxrateprint").Value = .TxtPrint(20).Text.Trim
                Else
                    rs.Fields("taxrateprint").Value = DBNull.Value
                End If
                rs.Fields("taxratecol").Value = Val(.TxtPos(20).Text)
                rs.Fields("TaxPrintSize").Value = Val(.TxtSize(20).Text)
                If .TxtAlign(20).Text.Trim <> "" Then
                    rs.Fields("TaxAlign").Value = .TxtAlign(20).Text.Trim
                Else
                    rs.Fields("TaxAlign").Value = DBNull.Value
                End If


                ' Indexes 21 and 22 store only flag, caption and column.
                If .ChkParticulars(21).Checked = True Then
                    rs.Fields("discountrate").Value = True
                Else
                    rs.Fields("discountrate").Value = False
                End If
                If .TxtPrint(21).Text.Trim <> "" Then
                    rs.Fields("discountrateprint").Value = .TxtPrint(21).Text.Trim
                Else
                    rs.Fields("discountrateprint").Value = DBNull.Value
                End If
                rs.Fields("discountratecol").Value = Val(.TxtPos(21).Text)

                If .ChkParticulars(22).Checked = True Then
                    rs.Fields("amountrate").Value = True
                Else
                    rs.Fields("amountrate").Value = False
                End If
                If .TxtPrint(22).Text.Trim <> "" Then
                    rs.Fields("amountrateprint").Value = .TxtPrint(22).Text.Trim
                Else
                    rs.Fields("amountrateprint").Value = DBNull.Value
                End If
                rs.Fields("amountratecol").Value = Val(.TxtPos(22).Text)

                ' Index 23 (Godown) is written entirely to rs1.
                If .ChkParticulars(23).Checked = True Then
                    rs1.Fields("Godown").Value = True
                Else
                    rs1.Fields("Godown").Value = False
                End If
                If .TxtPrint(23).Text.Trim <> "" Then
                    rs1.Fields("GodownPrintName").Value = .TxtPrint(23).Text.Trim
                Else
                    rs1.Fields("GodownPrintName").Value = DBNull.Value
                End If
                rs1.Fields("GodownCol").Value = Val(.TxtPos(23).Text)
                rs1.Fields("GodownPrintSize").Value = Val(.TxtSize(23).Text)

                ' Index 24 (DiscountRsQty) goes to rs1, while index 25 (DiscountRs) below goes to
                ' rs.
                If .ChkParticulars(24).Checked = True Then
                    rs1.Fields("DiscountRsQty").Value = True
                Else
                    rs1.Fields("DiscountRsQty").Value = False
                End If
                If .TxtPrint(24).Text.Trim <> "" Then
                    rs1.Fields("DiscountRsQtyPrint").Value = .TxtPrint(24).Text.Trim
                Else
                    rs1.Fields("DiscountRsQtyPrint").Value = DBNull.Value
                End If
                rs1.Fields("DiscountRsQtyCol").Value = Val(.TxtPos(24).Text)
                rs1.Fields("DiscountRsqtyprintsize").Value = Val(.TxtSize(24).Text)

                If .ChkParticulars(25).Checked = True Then
                    rs.Fields("DiscountRs").Value = True
                Else
                    rs.Fields("DiscountRs").Value = False
                End If
                If .TxtPrint(25).Text.Trim <> "" Then
                    rs.Fields("DiscountRsPrint").Value = .TxtPrint(25).Text.Trim
                Else
                    rs.Fields("DiscountRsPrint").Value = DBNull.Value
                End If
                rs.Fields("DiscountRsCol").Value = Val(.TxtPos(25).Text)
                rs.Fields("DiscountRsPrintSize").Value = Val(.TxtSize(25).Text)

                ' Index 26 (DisForNet) is written entirely to rs1.
                If .ChkParticulars(26).Checked = True Then
                    rs1.Fields("DisForNet").Value = True
                Else
                    rs1.Fields("DisForNet").Value = False
                End If

                If .TxtPrint(26).Text.Trim <> "" Then
                    rs1.Fields("DisForNetPrint").Value = .TxtPrint(26).Text.Trim
                Else
                    rs1.Fields("DisForNetPrint").Value = DBNull.Value
                End If
                rs1.Fields("DisForNetCol").Value = Val(.TxtPos(26).Text)
                rs1.Fields("DisForNetPrintSize").Value = Val(.TxtSize(26).Text)

                ' Index 27 is written to rs1. FreeAmtType is read from TxtStyle(27), so this row's
                ' style box holds a type value.
                If .ChkParticulars(27).Checked = True Then
                    rs1.Fields("FreeAmt").Value = True
                Else
                    rs1.Fields("FreeAmt").Value = False
                End If
                If .TxtPrint(27).Text.Trim <> "" Then
                    rs1.Fields("FreeAmtPrint").Value = .TxtPrint(27).Text.Trim
                Else
                    rs1.Fields("FreeAmtPrint").Value = DBNull.Value
                End If
                rs1.Fields("FreeAmtCol").Value = Val(.TxtPos(27).Text)
                rs1.Fields("FreeAmtPrintSize").Value = Val(.TxtSize(27).Text)
                rs1.Fields("FreeAmtType").Value = Val(.TxtStyle(27).Text)

                ' Indexes 28 to 31 store only flag, caption and column in rs.
                If .ChkParticulars(28).Checked = True Then
                    rs.Fields("leakage").Value = True
                Else
                    rs.Fields("leakage").Value = False
                End If

                If .TxtPrint(28).Text.Trim <> "" Then
                    rs.Fields("leakageprint").Value = .TxtPrint(28).Text.Trim
                Else
                    rs.Fields("leakageprint").Value = DBNull.Value
                End If
                rs.Fields("leakagecol").Value = Val(.TxtPos(28).Text)

                If .ChkParticulars(29).Checked = True Then
                    rs.Fields("short").Value = True
                Else
                    rs.Fields("short").Value = False
                End If
                If .TxtPrint(29).Text.Trim <> "" Then
                    rs.Fields("shortprint").Value = .TxtPrint(29).Text.Trim
                Else
                    rs.Fields("shortprint").Value = DBNull.Value
                End If
                rs.Fields("shortcol").Value = Val(.TxtPos(29).Text)

                If .ChkParticulars(30).Checked = True Then
                    rs.Fields("cases").Value = True
                Else
                    rs.Fields("cases").Value = False
                End If
                If .TxtPrint(30).Text.Trim <> "" Then
                    rs.Fields("casesprint").Value = .TxtPrint(30).Text.Trim
                Else
                    rs.Fields("casesprint").Value = DBNull.Value
                End If
                rs.Fields("casescol").Value = Val(.TxtPos(30).Text)


                If .ChkParticulars(31).Checked = True Then
                    rs.Fields("PackInv").Value = True
                Else
                    rs.Fields("PackInv").Value = False
                End If
                If .TxtPrint(31).Text.Trim <> "" Then
                    rs.Fields("PackInvPrint").Value = .TxtPrint(31).Text.Trim
                Else
                    rs.Fields("PackInvPrint").Value = DBNull.Value
                End If
                rs.Fields("PackInvCol").Value = Val(.TxtPos(31).Text)


                ' Index 32 (MrpTotal) goes to rs1 with column, size and style.
                If .ChkParticulars(32).Checked = True Then
                    rs1.Fields("MrpTotal").Value = True
                Else
                    rs1.Fields("MrpTotal").Value = False
                End If
                If .TxtPrint(32).Text.Trim <> "" Then
                    rs1.Fields("MrpTotalPrint").Value = .TxtPrint(32).Text.Trim
                Else
                    rs1.Fields("MrpTotalPrint").Value = DBNull.Value
                End If
                rs1.Fields("MrpTotalCol").Value = Val(.TxtPos(32).Text)
                rs1.Fields("MrpTotalPrintSize").Value = Val(.TxtSize(32).Text)
                rs1.Fields("MrpTotalStyle").Value = Val(.TxtStyle(32).Text)

                ' Index 33 (TRateAmount) goes to rs1 with column and size.
                If .ChkParticulars(33).Checked = True Then
                    rs1.Fields("TRateAmount").Value = True
                Else
                    rs1.Fields("TRateAmount").Value = False
                End If
                If .TxtPrint(33).Text.Trim <> "" Then
                    rs1.Fields("TRateAmountPrint").Value = .TxtPrint(33).Text.Trim
                Else
                    rs1.Fields("TRateAmountPrint").Value = DBNull.Value
                End If
                rs1.Fields("TRateAmountCol").Value = Val(.TxtPos(33).Text)
                rs1.Fields("TRateAmountPrintSize").Value = Val(.TxtSize(33).Text)

                ' Index 34 (TradeDisAmt) goes to rs1, while index 35 (TradeDiscount) below stays
                ' in rs.
                If .ChkParticulars(34).Checked = True Then
                    rs1.Fields("TradeDisAmt").Value = True
                Else
                    rs1.Fields("TradeDisAmt").Value = False
                End If
                If .TxtPrint(34).Text.Trim <> "" Then
                    rs1.Fields("TradeDisAmtPrintName").Value = .TxtPrint(34).Text.Trim
                Else
                    rs1.Fields("TradeDisAmtPrintName").Value = DBNull.Value
                End If
                rs1.Fields("TradeDisAmtCol").Value = Val(.TxtPos(34).Text)
                rs1.Fields("TradeDisAmtSize").Value = Val(.TxtSize(34).Text)

                If .ChkParticulars(35).Checked = True Then
                    rs.Fields("TradeDiscount").Value = True
                Else
                    rs.Fields("TradeDiscount").Value = False
                End If
                If .TxtPrint(35).Text.Trim <> "" Then
                    rs.Fields("TradeDiscountPrint").Value = .TxtPrint(35).Text.Trim
                Else
                    rs.Fields("TradeDiscountPrint").Value = DBNull.Value
                End If
                rs.Fields("TradeDiscountcol").Value = Val(.TxtPos(35).Text)

                ' Index 36 stores flag, caption and column in rs.
                If .ChkParticulars(36).Checked = True Then
                    rs.Fields("privatemark").Value = True
                Else
                    rs.Fields("privatemark").Value = False
                End If
                If .TxtPrint(36).Text.Trim <> "" Then
                    rs.Fields("privatemarkprint").Value = .TxtPrint(36).Text.Trim
                Else
                    rs.Fields("privatemarkprint").Value = DBNull.Value
                End If
                rs.Fields("privatemarkcol").Value = Val(.TxtPos(36).Text)


                ' Index 37 (TotQty) goes to rs1 with flag, caption and column but no size.
                If .ChkParticulars(37).Checked = True Then
                    rs1.Fields("TotQty").Value = True
                Else
                    rs1.Fields("TotQty").Value = False
                End If
                If .TxtPrint(37).Text.Trim <> "" Then
                    rs1.Fields("TotQtyPrint").Value = .TxtPrint(37).Text.Trim
                Else
                    rs1.Fields("TotQtyPrint").Value = DBNull.Value
                End If
                rs1.Fields("TotQtyCol").Value = Val(.TxtPos(37).Text)

                ' Index 38 (DSize) has no caption: TxtPrint(38) is not read, and only the flag,
                ' column and size are saved.
                If .ChkParticulars(38).Checked = True Then
                    rs1.Fields("DSize").Value = True
                Else
                    rs1.Fields("DSize").Value = False
                End If
                rs1.Fields("DSizeCol").Value = Val(.TxtPos(38).Text)
                rs1.Fields("DSizePrintSize").Value = Val(.TxtSize(38).Text)


                ' Indexes 39 to 41 store flag, caption and column in rs. Index 41 also sends its
                ' style to rs1 as NetAmountStyle.
                If .ChkParticulars(39).Checked = True Then
                    rs.Fields("discountamount").Value = True
                Else
                    rs.Fields("discountamount").Value = False
                End If
                If .TxtPrint(39).Text.Trim <> "" Then
                    rs.Fields("discountamountprint").Value = .TxtPrint(39).Text.Trim
                Else
                    rs.Fields("discountamountprint").Value = DBNull.Value
                End If
                rs.Fields("discountamountcol").Value = Val(.TxtPos(39).Text)


                If .ChkParticulars(40).Checked = True Then
                    rs.Fields("Taxamount").Value = True
                Else
                    rs.Fields("Taxamount").Value = False
                End If
                If .TxtPrint(40).Text.Trim <> "" Then
                    rs.Fields("Taxamountprint").Value = .TxtPrint(40).Text.Trim
                Else
                    rs.Fields("Taxamountprint").Value = DBNull.Value
                End If
                rs.Fields("Taxamountcol").Value = Val(.TxtPos(40).Text)


                If .ChkParticulars(41).Checked = True Then
                    rs.Fields("netsaleamount").Value = True
                Else
                    rs.Fields("netsaleamount").Value = False
                End If
                If .TxtPrint(41).Text.Trim <> "" Then
                    rs.Fields("netsaleamountprint").Value = .TxtPrint(41).Text.Trim
                Else
                    rs.Fields("netsaleamountprint").Value = DBNull.Value
                End If
                rs.Fields("netsaleamountcol").Value = Val(.TxtPos(41).Text)
                rs1.Fields("NetAmountStyle").Value = Val(.TxtStyle(41).Text)

                ' Indexes 42 to 46 store only a flag and a caption; no column, size or style is
                ' written for them.
                If .ChkParticulars(42).Checked = True Then
                    rs.Fields("asm").Value = True
                Else
                    rs.Fields("asm").Value = False
                End If
                If .TxtPrint(42).Text.Trim <> "" Then
                    rs.Fields("asmprint").Value = .TxtPrint(42).Text.Trim
                Else
                    rs.Fields("asmprint").Value = DBNull.Value
                End If


                If .ChkParticulars(43).Checked = True Then
                    rs.Fields("msr").Value = True
                Else
                    rs.Fields("msr").Value = False
                End If
                If .TxtPrint(43).Text.Trim <> "" Then
                    rs.Fields("msrprint").Value = .TxtPrint(43).Text.Trim
                Else
                    rs.Fields("msrprint").Value = DBNull.Value
                End If


                If .ChkParticulars(44).Checked = True Then
                    rs.Fields("duedate").Value = True
                Else
                    rs.Fields("duedate").Value = False
                End If
                If .TxtPrint(44).Text.Trim <> "" Then
                    rs.Fields("duedateprint").Value = .TxtPrint(44).Text.Trim
                Else
                    rs.Fields("duedateprint").Value = DBNull.Value
                End If

                If .ChkParticulars(45).Checked = True Then
                    rs.Fields("flatrate").Value = True
                Else
                    rs.Fields("flatrate").Value = False
                End If
                If .TxtPrint(45).Text.Trim <> "" Then
                    rs.Fields("flatrateprint").Value = .TxtPrint(45).Text.Trim
                Else
                    rs.Fields("flatrateprint").Value = DBNull.Value
                End If

                If .ChkParticulars(46).Checked = True Then
                    rs.Fields("interestdiscountbillprint").Value = True
                Else
                    rs.Fields("interestdiscountbillprint").Value = False
                End If
                If .TxtPrint(46).Text.Trim <> "" Then
                    rs.Fields("interestdiscountbillprintname").Value = .TxtPrint(46).Text.Trim
                Else
                    rs.Fields("interestdiscountbillprintname").Value = DBNull.Value
                End If
                ' The footer settings start here: a flag, three numbers read by Val, and then the
                ' free-text lines.
                If .Chkcustomfooter.Checked = True Then
                    rs.Fields("customfooter").Value = True
                Else
                    rs.Fields("customfooter").Value = False
                End If
                rs.Fields("FooterSize").Value = Val(.Txtfootersize.Text)
                rs.Fields("bottomstyle").Value = Val(.TxtBottomStyle.Text)
                rs.Fields("bottomlinestyle").Value = Val(.TxtBottomlinestyle.Text)
                ' footerline and lastline are not trimmed, as with the header lines. Only an empty
                ' box stores DBNull, and spaces are kept.
                If .TxtFooterline.Text <> "" Then
                    rs.Fields("footerline").Value = .TxtFooterline.Text
                Else
                    rs.Fields("footerline").Value = DBNull.Value
                End If
                If .TxtLastline.Text <> "" Then
                    rs.Fields("lastline").Value = .TxtLastline.Text
                Else
                    rs.Fields("lastline").Value = DBNull.Value
                End If
                ' lastlinespace is numeric, so a blank box stores 0.
                rs.Fields("lastlinespace").Value = Val(.TxtLastLinespace.Text)
                ' TxtLine(0) to TxtLine(14) map to Line1 to Line15, index plus one. They are
                ' untrimmed, with DBNull only for an empty box.
                If .TxtLine(0).Text <> "" Then
                    rs.Fields("Line1").Value = .TxtLine(0).Text
                Else
                    rs.Fields("Line1").Value = DBNull.Value
                End If
                If .TxtLine(1).Text <> "" Then
                    rs.Fields("Line2").Value = .TxtLine(1).Text
                Else
                    rs.Fields("Line2").Value = DBNull.Value
                End If
                If .TxtLine(2).Text <> "" Then
                    rs.Fields("Line3").Value = .TxtLine(2).Text
                Else
                    rs.Fields("Line3").Value = DBNull.Value
                End If
                If .TxtLine(3).Text <> "" Then
                    rs.Fields("Line4").Value = .TxtLine(3).Text
                Else
                    rs.Fields("Line4").Value = DBNull.Value
                End If
                If .TxtLine(4).Text <> "" Then
                    rs.Fields("Line5").Value = .TxtLine(4).Text
                Else
                    rs.Fields("Line5").Value = DBNull.Value
                End If
                If .TxtLine(5).Text <> "" Then
                    rs.Fields("Line6").Value = .TxtLine(5).Text
                Else
                    rs.Fields("Line6").Value = DBNull.Value
                End If
                If .TxtLine(6).Text <> "" Then
                    rs.Fields("Line7").Value = .TxtLine(6).Text
                Else
                    rs.Fields("Line7").Value = DBNull.Value
                End If
                If .TxtLine(7).Text <> "" Then
                    rs.Fields("Line8").Value = .TxtLine(7).Text
                Else
                    rs.Fields("Line8").Value = DBNull.Value
                End If
                If .TxtLine(8).Text <> "" Then
                    rs.Fields("Line9").Value = .TxtLine(8).Text
                Else
                    rs.Fields("Line9").Value = DBNull.Value
                End If
                If .TxtLine(9).Text <> "" Then
                    rs.Fields("Line10").Value = .TxtLine(9).Text
                Else
                    rs.Fields("Line10").Value = DBNull.Value
                End If
                If .TxtLine(10).Text <> "" Then
                    rs.Fields("Line11").Value = .TxtLine(10).Text
                Else
                    rs.Fields("Line11").Value = DBNull.Value
                End If
                If .TxtLine(11).Text <> "" Then
                    rs.Fields("Line12").Value = .TxtLine(11).Text
                Else
                    rs.Fields("Line12").Value = DBNull.Value
                End If
                If .TxtLine(12).Text <> "" Then
                    rs.Fields("Line13").Value = .TxtLine(12).Text
                Else
                    rs.Fields("Line13").Value = DBNull.Value
                End If
                If .TxtLine(13).Text <> "" Then
                    rs.Fields("Line14").Value = .TxtLine(13).Text
                Else
                    rs.Fields("Line14").Value = DBNull.Value
                End If
                If .TxtLine(14).Text <> "" Then
                    rs.Fields("Line15").Value = .TxtLine(14).Text
                Else
                    rs.Fields("Line15").Value = DBNull.Value
                End If
                ' The page geometry values are all numbers from Val, so blank gives 0.
                rs.Fields("Pagewithoutheader").Value = Val(.TxtPagewithoutheader.Text)
                rs.Fields("pagetotal").Value = Val(.Txtpagetotal.Text)
                rs.Fields("pageend").Value = Val(.TxtPageend.Text)
                ' Page2 is a flag, and its position and line follow as numbers.
                If .ChkPage2.Checked = True Then
                    rs.Fields("Page2").Value = True
                Else
                    rs.Fields("Page2").Value = False
                End If
                rs.Fields("page2pos").Value = Val(.TxtPage2Pos.Text)
                rs.Fields("page2posline").Value = Val(.TxtPage2PosLine.Text)
                ' PageC_FText and PageB_FText are captions, each trimmed or DBNull.
                If .TxtPageC_FText.Text.Trim <> "" Then
                    rs.Fields("PageC_FText").Value = .TxtPageC_FText.Text.Trim
                Else
                    rs.Fields("PageC_FText").Value = DBNull.Value
                End If
                If .TxtPageB_FText.Text.Trim <> "" Then
                    rs.Fields("PageB_FText").Value = .TxtPageB_FText.Text.Trim
                Else
                    rs.Fields("PageB_FText").Value = DBNull.Value
                End If
                ' PageBreakStyle and PageBreakLine are numbers, and the break character below is
                ' saved as trimmed text.
                rs.Fields("PageBreakStyle").Value = Val(.TxtPageBreakstyle.Text)
                rs.Fields("PageBreakLine").Value = Val(.TxtPageBreakLine.Text)
                If .TxtPageBreakLineChar.Text.Trim <> "" Then
                    rs.Fields("PageBreakLineChar").Value = .TxtPageBreakLineChar.Text.Trim
                Else
                    rs.Fields("PageBreakLineChar").Value = DBNull.Value
                End If
                ' These are the overall page and product-line dimensions, each stored through Val.
                rs.Fields("pagelength").Value = Val(.TxtPagelength.Text)
                rs.Fields("PageHeaderSize").Value = Val(.TxtPageheadersize.Text)
                rs.Fields("printmidstyle").Value = Val(.TxtPrintmidstyle.Text)
                rs.Fields("totalmidlinespace").Value = Val(.TxtTotalmidlinespace.Text)
                rs.Fields("ProdLineSpace").Value = Val(.TxtProdlinespace.Text)
                rs.Fields("ProdLineSize").Value = Val(.TxtProdlinesize.Text)
                ' Vline is the flag, with VlineSize and ExtraLines following as numbers.
                If .ChkverticleLine.Checked = True Then
                    rs.Fields("Vline").Value = True
                Else
                    rs.Fields("Vline").Value = False
                End If
                rs.Fields("VlineSize").Value = Val(.TxtVerticlelinesize.Text)
                rs.Fields("ExtraLines").Value = Val(.TxtExtraLines.Text)
                ' A new row (mRcount is 0) is committed with Update, which completes the AddNew.
                ' An existing row goes through UpdateBatch limited to the current record, so only
                ' the row being edited is sent.
                If mRcount = 0 Then
                    rs.Update()
                Else
                    rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If mRcount = 0 Then
                    rs.Update()
                Else
                    rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                ' Check4 alone decides whether distributionpara is written. When it is ticked, rs1
                ' is committed by the same insert-or-edit rule, this time using mRcount1.
                If .Check4.Checked Then
                    If mRcount1 = 0 Then
                        rs1.Update()
                    Else
                        rs1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    If mRcount1 = 0 Then
                        rs1.Update()
                    Else
                        rs1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                Else
                    ' When Check4 is clear, CancelUpdate discards every pending rs1 change,
                    ' including a row started by AddNew, so distributionpara is left as it was
                    ' even though its fields were assigned above.
                    rs1.CancelUpdate()
                End If

                ' Both recordsets are closed before the connection they were opened on.
                rs.Close()
                rs1.Close()
                cn.Close()
            End If
        End With

        ' Releases the COM references. This also runs on the empty-name path, where these
        ' variables were never assigned.
        rs = Nothing
        rs1 = Nothing
        cn = Nothing
        strsql = Nothing
        strsql1 = Nothing
        mRcount = 0
        mRcount1 = 0
        ' Exit Sub keeps normal flow from falling into ErrHand.
        Exit Sub
ErrHand:
        ' Resume Next continues at the statement after the one that raised the error, and every
        ' later failure is handled the same way. Even a run full of errors therefore proceeds line
        ' by line through the cleanup to Exit Sub, showing no message.
        Resume Next
    End Sub
End Module
