' Saves the invoice print layout settings shown on Sk_FrmDistributionPara into two tables,
' distributionparameter and distributionpara, under the record name typed in Text3. One procedure
' does all the work in a fixed order. It checks two required inputs, opens one connection and
' looks up any row with that name in each table. It then adds a row to whichever table has none,
' copies every control value into its column, saves both rows and closes everything. Most settings
' go to distributionparameter, while a subset of per-column options goes to distributionpara, so a
' complete layout needs a row in both tables. Option Strict Off lets the late-bound field
' assignments and the Double results of Val go into columns without explicit casts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Sk_ModDistributionPara
    ''' <summary>
    ''' Writes the form's current control values to both tables under the name in Text3, inserting
    ''' rows where the name is absent and overwriting them where it exists. The only value not taken
    ''' from a control is jkRemarksStyle, which arrives as text and goes through Val into
    ''' RemarksStyle: "3" stores 3, and an empty or non-numeric string stores 0. The user sees a
    ''' message only when a required input is blank; nothing is returned, and there is no
    ''' confirmation after a save.
    ''' </summary>
    Public Sub JK_CopyDistributionPara(ByVal jkRemarksStyle As String)
        ' Any runtime error jumps to ProcError, whose Resume Next continues at the statement after
        ' the one that failed. A single bad assignment, such as a value the column rejects, leaves
        ' that column as it was, and the rest of the copy, the saves and the closes still run.
        On Error GoTo ProcError
        ' One connection serves both recordsets. It is opened from the ADOStrcnn connection string
        ' and closed at the end of the With block, after both recordsets are closed.
        Dim mConDistributionPara As ADODB.Connection
        ' Holds the distributionparameter row for the record name. Each field assignment below
        ' targets either this recordset or mRsDistributionPara1, so moving a setting to the other
        ' table means changing which recordset it is written to.
        Dim mRsDistributionPara As ADODB.Recordset
        ' Holds the distributionpara row for the same record name. This row carries the extra
        ' per-column settings such as weight, margin, rack, godown and several style and size
        ' values.
        Dim mRsDistributionPara1 As ADODB.Recordset
        Dim mSqlDistributionPara As String = ""
        Dim mSqlDistributionPara1 As String = ""
        ' The row counts are read once, right after the two queries. They decide whether a row is
        ' added, whether the name is written and, at the end, which save call is used, so all
        ' three decisions stay consistent for each table.
        Dim mRecordCountDistributionPara As Integer
        Dim mRecordCountDistributionPara1 As Integer
        ' Every dotted control reference inside this block reads from the Sk_FrmDistributionPara
        ' form instance, so the values saved are whatever its controls hold at the moment of the
        ' call.
        With Sk_FrmDistributionPara

            ' The record name is required. A blank or whitespace-only name shows a message,
            ' returns focus to the box and exits before the connection is created, so there is
            ' nothing to close on this path.
            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter New Record Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            ' Combo1 must also be non-blank. Like the name check, this check exits before any
            ' database work, so a failed check leaves both tables untouched.
            If .Combo1.Text.Trim = "" Then
                MsgBox("Please Enter New Invoice Type ???", MsgBoxStyle.Information)
                .Combo1.Focus()
                Exit Sub
            End If

            mConDistributionPara = New ADODB.Connection


            ' Opens the shared connection. If this fails, the error handler resumes at the next
            ' line, every later call that needs the connection fails the same way, and no row is
            ' saved.
            mConDistributionPara.Open(ADOStrcnn)

            mRsDistributionPara = New ADODB.Recordset
            mRsDistributionPara1 = New ADODB.Recordset
            ' Matches the stored name with its spaces trimmed against the trimmed typed name, so a
            ' stored value " North " matches a typed "North". Each single quote in the name is
            ' doubled before it is placed in the literal, so a name such as A's becomes 'A''s' and
            ' the statement stays well formed.
            mSqlDistributionPara = "Select * From distributionparameter Where " & _
            "Ltrim(Rtrim(recordname)) = '" & .Text3.Text.Trim.Replace("'", "''") & "'"
            ' A static cursor gives an exact RecordCount, which the insert-or-update decision
            ' needs. Pessimistic locking is requested because the current row is edited field by
            ' field before it is saved.
            mRsDistributionPara.Open(mSqlDistributionPara, mConDistributionPara, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Applies the same name filter to the second table. The two lookups are independent,
            ' so a name can already exist in one table and be missing from the other.
            mSqlDistributionPara1 = "Select * From distributionpara Where " & _
            "Ltrim(Rtrim(recordname)) = '" & .Text3.Text.Trim.Replace("'", "''") & "'"
            mRsDistributionPara1.Open(mSqlDistributionPara1, mConDistributionPara, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            ' When a name matches, each recordset sits on its first matching row, and that row is
            ' the one overwritten. If several rows share the trimmed name, only the first one in
            ' each table changes.
            mRecordCountDistributionPara = mRsDistributionPara.RecordCount
            mRecordCountDistributionPara1 = mRsDistributionPara1.RecordCount

            ' A count of zero means a new row is started in that table; otherwise the existing row
            ' is edited in place. Each table decides this on its own: for example, count 1 in
            ' distributionparameter and 0 in distributionpara overwrites the first row and inserts
            ' into the second.
            If mRecordCountDistributionPara = 0 Then
                mRsDistributionPara.AddNew()
            End If
            If mRecordCountDistributionPara1 = 0 Then
                mRsDistributionPara1.AddNew()
            End If

            ' The record name is written only to new rows. An existing row was found by trimmed
            ' name, so it keeps its stored spelling and any padding.
            If mRecordCountDistributionPara = 0 Then
                mRsDistributionPara!recordname = .Text3.Text.Trim
            End If

            If mRecordCountDistributionPara1 = 0 Then
                mRsDistributionPara1!recordname = .Text3.Text.Trim
            End If

            ' Numeric settings go through Val, which reads the leading number and stops at the
            ' first character it cannot parse: "12" gives 12, "12ab" gives 12, and an empty box
            ' gives 0. Columns filled this way therefore receive 0, never NULL, when their box is
            ' blank.
            mRsDistributionPara!invoiceprintno = Val(.Txtinvoiceprintno.Text)
            ' Optional text settings follow one rule throughout: the trimmed text when something
            ' was typed, otherwise DBNull, so the column becomes NULL rather than an empty string.
            ' Clearing such a box on an existing record clears the stored value.
            If .TxtBeforeInvoicePrint.Text.Trim <> "" Then
                mRsDistributionPara!beforeinvoicehead = .TxtBeforeInvoicePrint.Text.Trim
            Else : mRsDistributionPara!beforeinvoicehead = DBNull.Value
            End If

            If .TxtInvoicehead.Text.Trim <> "" Then
                mRsDistributionPara!invoicehead = .TxtInvoicehead.Text.Trim
            Else : mRsDistributionPara!invoicehead = DBNull.Value
            End If
            mRsDistributionPara!Productorder = Val(.TxtProductOrder.Text)
            mRsDistributionPara!InWordsPosition = Val(.TxtInWordsPosition.Text)
            ' Check boxes are stored as True or False, never NULL. Unchecking a box before saving
            ' an existing record therefore turns that flag off in the database.
            If .ChkProductheader.Checked = True Then
                mRsDistributionPara!productheader = True
            Else : mRsDistributionPara!productheader = False
            End If
            ' Like the other Val fields, pheadertype becomes 0 when its box is empty or starts
            ' with a letter.
            mRsDistributionPara!pheadertype = Val(.TxtPheadetype.Text)
            If .TxtExpdateformat.Text.Trim <> "" Then
                mRsDistributionPara!expdateformat = .TxtExpdateformat.Text.Trim
            Else : mRsDistributionPara!expdateformat = DBNull.Value
            End If
            If .Chkcasecalculation.Checked = True Then
                mRsDistributionPara!casecalculation = True
            Else : mRsDistributionPara!casecalculation = False
            End If
            If .Chktotalcases.Checked = True Then
                mRsDistributionPara!totalcases = True
            Else : mRsDistributionPara!totalcases = False
            End If

            If .ChkTotalQty.Checked = True Then
                mRsDistributionPara!totalqty = True
            Else : mRsDistributionPara!totalqty = False
            End If

            If .Chktotalfree.Checked = True Then
                mRsDistributionPara!totalfree = True
            Else : mRsDistributionPara!totalfree = False
            End If

            If .ChkPrintCreditAdj.Checked = True Then
                mRsDistributionPara!printcreditadj = True
            Else : mRsDistributionPara!printcreditadj = False
            End If
            If .ChkPrintpaymentAdj.Checked = True Then
                mRsDistributionPara!printpaymentadj = True
            Else : mRsDistributionPara!printpaymentadj = False
            End If
            If .Chkprivatemarkauto.Checked = True Then
                mRsDistributionPara!privatemarkauto = True
            Else : mRsDistributionPara!privatemarkauto = False
            End If

            If .ChkForcompany.Checked = True Then
                mRsDistributionPara!forcompany = True
            Else : mRsDistributionPara!forcompany = False
            End If
            If .Chkcompanyhead.Checked = True Then
                mRsDistributionPara!companyhead = True
            Else : mRsDistributionPara!companyhead = False
            End If
            If .Chkcompheadapp.Checked = True Then
                mRsDistributionPara!compheadapp = True
            Else : mRsDistributionPara!compheadapp = False
            End If
            If .Chkcashcredit.Checked = True Then
                mRsDistributionPara!cashcredit = True
            Else : mRsDistributionPara!cashcredit = False
            End If
            If .Chkamountontax.Checked = True Then
                mRsDistributionPara!Amountontax = True
            Else : mRsDistributionPara!Amountontax = False
            End If

            If .ChkDiscountbeforetax.Checked = True Then
                mRsDistributionPara!Discountbeforetax = True
            Else : mRsDistributionPara!Discountbeforetax = False
            End If
            If .ChkPrintoutstandings.Checked = True Then
                mRsDistributionPara!Printoutstanding = True
            Else : mRsDistributionPara!Printoutstanding = False
            End If


            If .ChkAmounttotal.Checked = True Then
                mRsDistributionPara!Amounttotal = True
            Else : mRsDistributionPara!Amounttotal = False
            End If
            If .ChkTaxtotal.Checked = True Then
                mRsDistributionPara!Taxtotal = True
            Else : mRsDistributionPara!Taxtotal = False
            End If
            If .ChkDiscounttotal.Checked = True Then
                mRsDistributionPara!Discounttotal = True
            Else : mRsDistributionPara!Discounttotal = False
            End If

            If .ChkLessnetpayable.Checked = True Then
                mRsDistributionPara!Lessnetpayable = True
            Else : mRsDistributionPara!Lessnetpayable = False
            End If
            If .ChkFulladdress.Checked = True Then
                mRsDistributionPara!FullAddress = True
            Else : mRsDistributionPara!FullAddress = False
            End If

            If .Chkactualcases.Checked = True Then
                mRsDistributionPara!actualcases = True
            Else : mRsDistributionPara!actualcases = False
            End If
            'FOR E&OE ON 28/03/2008

            If .EhkEOE.Checked = True Then
                ' The column name contains an ampersand, which cannot follow the ! operator, so
                ' this field is reached through the Fields collection by its string name.
                mRsDistributionPara.Fields("E&OE").Value = True
            Else : mRsDistributionPara.Fields("E&OE").Value = False
            End If

            If .ChkMultimrp.Checked = True Then
                mRsDistributionPara!Multimrp = True
            Else : mRsDistributionPara!Multimrp = False
            End If
            If .ChkQtywithpack.Checked = True Then
                mRsDistributionPara!Qtywithpack = True
            Else : mRsDistributionPara!Qtywithpack = False
            End If

            If .ChkDisALprint.Checked = True Then
                mRsDistributionPara!DisALPrint = True
            Else : mRsDistributionPara!DisALPrint = False
            End If
            If .ChknetwithoutRS.Checked = True Then
                mRsDistributionPara!NetwithoutRS = True
            Else : mRsDistributionPara!NetwithoutRS = False
            End If
            If .Chknettotal.Checked = True Then
                mRsDistributionPara!nettotal = True
            Else : mRsDistributionPara!nettotal = False
            End If
            If .Chkprinttaxtype.Checked = True Then
                mRsDistributionPara!Printtaxtype = True
            Else : mRsDistributionPara!Printtaxtype = False
            End If

            If .ChkProductmultiline.Checked = True Then
                ' This flag goes to distributionpara, while the surrounding flags go to
                ' distributionparameter. Its value depends on the second table's row, which is
                ' inserted or updated in the same run.
                mRsDistributionPara1!Productmultiline = True
            Else : mRsDistributionPara1!Productmultiline = False
            End If
            If .ChkDiscount1printon.Checked = True Then
                mRsDistributionPara!Discount1printon = True
            Else : mRsDistributionPara!Discount1printon = False
            End If
            If .ChkDiscount1printper.Checked = True Then
                mRsDistributionPara!Discount1printper = True
            Else : mRsDistributionPara!Discount1printper = False
            End If
            If .Chkmrptotalwithfree.Checked = True Then
                mRsDistributionPara!MrpTotalWithFree = True
            Else : mRsDistributionPara!MrpTotalWithFree = False
            End If
            If .Chksubtotaltax.Checked = True Then
                mRsDistributionPara!Subtotaltax = True
            Else : mRsDistributionPara!Subtotaltax = False
            End If
            If .ChkSubtotalproddiscount.Checked = True Then
                mRsDistributionPara!Subtotalproddiscount = True
            Else : mRsDistributionPara!Subtotalproddiscount = False
            End If
            If .Chksubtotaltot.Checked = True Then
                mRsDistributionPara!Subtotaltot = True
            Else : mRsDistributionPara!Subtotaltot = False
            End If
            If .Chksubtotalcashdiscount.Checked = True Then
                mRsDistributionPara!SubTotalCashDis = True
            Else : mRsDistributionPara!SubTotalCashDis = False
            End If
            If .Subtotalotheradj.Checked = True Then
                mRsDistributionPara!Subtotalotheradj = True
            Else : mRsDistributionPara!Subtotalotheradj = False
            End If
            If .ChkCustomheader.Checked = True Then
                mRsDistributionPara!Customhead = True
            Else : mRsDistributionPara!Customhead = False
            End If
            If .Chkheadrefby.Checked = True Then
                mRsDistributionPara!headrefby = True
            Else : mRsDistributionPara!headrefby = False
            End If
            If .Chkhline.Checked = True Then
                mRsDistributionPara!Hline = True
            Else : mRsDistributionPara!Hline = False
            End If
            ' Header size and line style are numbers; a blank box saves 0 for each.
            mRsDistributionPara!headersize = Val(.Txtheadersize.Text)
            mRsDistributionPara!Hlinestyle = Val(.TxtHlinestyle.Text)
            ' The ten header boxes are offset by one: TxtHeadLine(0) fills HeadLine1, and so on
            ' through TxtHeadLine(9) into HeadLine10. They are tested and stored without trimming,
            ' so leading spaces are kept, and a box holding only spaces is saved as spaces rather
            ' than NULL.
            If .TxtHeadLine(0).Text <> "" Then
                mRsDistributionPara!HeadLine1 = .TxtHeadLine(0).Text
            Else : mRsDistributionPara!HeadLine1 = DBNull.Value
            End If
            If .TxtHeadLine(1).Text <> "" Then
                mRsDistributionPara!HeadLine2 = .TxtHeadLine(1).Text
            Else : mRsDistributionPara!HeadLine2 = DBNull.Value
            End If
            If .TxtHeadLine(2).Text <> "" Then
                mRsDistributionPara!HeadLine3 = .TxtHeadLine(2).Text
            Else : mRsDistributionPara!HeadLine3 = DBNull.Value
            End If
            If .TxtHeadLine(3).Text <> "" Then
                mRsDistributionPara!HeadLine4 = .TxtHeadLine(3).Text
            Else : mRsDistributionPara!HeadLine4 = DBNull.Value
            End If
            If .TxtHeadLine(4).Text <> "" Then
                mRsDistributionPara!HeadLine5 = .TxtHeadLine(4).Text
            Else : mRsDistributionPara!HeadLine5 = DBNull.Value
            End If
            If .TxtHeadLine(5).Text <> "" Then
                mRsDistributionPara!HeadLine6 = .TxtHeadLine(5).Text
            Else : mRsDistributionPara!HeadLine6 = DBNull.Value
            End If
            If .TxtHeadLine(6).Text <> "" Then
                mRsDistributionPara!HeadLine7 = .TxtHeadLine(6).Text
            Else : mRsDistributionPara!HeadLine7 = DBNull.Value
            End If
            If .TxtHeadLine(7).Text <> "" Then
                mRsDistributionPara!HeadLine8 = .TxtHeadLine(7).Text
            Else : mRsDistributionPara!HeadLine8 = DBNull.Value
            End If
            If .TxtHeadLine(8).Text <> "" Then
                mRsDistributionPara!HeadLine9 = .TxtHeadLine(8).Text
            Else : mRsDistributionPara!HeadLine9 = DBNull.Value
            End If
            If .TxtHeadLine(9).Text <> "" Then
                mRsDistributionPara!HeadLine10 = .TxtHeadLine(9).Text
            Else : mRsDistributionPara!HeadLine10 = DBNull.Value
            End If
            ' The party name caption is trimmed and becomes NULL when blank; its print size beside
            ' it is numeric.
            If .Txtpartynameprint.Text.Trim <> "" Then
                mRsDistributionPara!Partynameprint = .Txtpartynameprint.Text.Trim
            Else : mRsDistributionPara!Partynameprint = DBNull.Value
            End If
            mRsDistributionPara!partynameprintsize = Val(.Txtpartynameprintsize.Text)
            '29/06/2006
            If .TxtInvnoprint.Text.Trim <> "" Then
                mRsDistributionPara!invoicenoprint = .TxtInvnoprint.Text.Trim
            Else : mRsDistributionPara!invoicenoprint = DBNull.Value
            End If
            If .TxtInvdateprint.Text.Trim <> "" Then
                mRsDistributionPara!invoicedateprint = .TxtInvdateprint.Text.Trim
            Else : mRsDistributionPara!invoicedateprint = DBNull.Value
            End If
            If .Txtordernoprint.Text.Trim <> "" Then
                mRsDistributionPara!ordernoprint = .Txtordernoprint.Text.Trim
            Else : mRsDistributionPara!ordernoprint = DBNull.Value
            End If
            If .Txtorderdateprint.Text.Trim <> "" Then
                mRsDistributionPara!orderdateprint = .Txtorderdateprint.Text.Trim
            Else : mRsDistributionPara!orderdateprint = DBNull.Value
            End If
            If .TxtChallannoprint.Text.Trim <> "" Then
                mRsDistributionPara!challannoprint = .TxtChallannoprint.Text.Trim
            Else : mRsDistributionPara!challannoprint = DBNull.Value
            End If
            If .TxtChallandateprint.Text.Trim <> "" Then
                mRsDistributionPara!challandateprint = .TxtChallandateprint.Text.Trim
            Else : mRsDistributionPara!challandateprint = DBNull.Value
            End If
            If .Txtdlnoprint.Text.Trim <> "" Then
                mRsDistributionPara!dlnoprint = .Txtdlnoprint.Text.Trim
            Else : mRsDistributionPara!dlnoprint = DBNull.Value
            End If
            If .Txtcstnoprint.Text.Trim <> "" Then
                mRsDistributionPara!cstprint = .Txtcstnoprint.Text.Trim
            Else : mRsDistributionPara!cstprint = DBNull.Value
            End If
            If .Txtbstnoprint.Text.Trim <> "" Then
                mRsDistributionPara!bstnoprint = .Txtbstnoprint.Text.Trim
            Else : mRsDistributionPara!bstnoprint = DBNull.Value
            End If
            If .Txtnoofcaseprint.Text.Trim <> "" Then
                mRsDistributionPara!noofcasesprint = .Txtnoofcaseprint.Text.Trim
            Else : mRsDistributionPara!noofcasesprint = DBNull.Value
            End If

            If .Txtrdpermitprint.Text.Trim <> "" Then
                mRsDistributionPara!rdpermitprint = .Txtrdpermitprint.Text.Trim
            Else : mRsDistributionPara!rdpermitprint = DBNull.Value
            End If
            If .Txtbankprint.Text.Trim <> "" Then
                mRsDistributionPara!bankprint = .Txtbankprint.Text.Trim
            Else : mRsDistributionPara!bankprint = DBNull.Value
            End If
            If .Txtthroughprint.Text.Trim <> "" Then
                mRsDistributionPara!throughprint = .Txtthroughprint.Text.Trim
            Else : mRsDistributionPara!throughprint = DBNull.Value
            End If
            If .Txtlrnoprint.Text.Trim <> "" Then
                mRsDistributionPara!lrnoprint = .Txtlrnoprint.Text.Trim
            Else : mRsDistributionPara!lrnoprint = DBNull.Value
            End If
            If .Txtlrdateprint.Text.Trim <> "" Then
                mRsDistributionPara!lrdateprint = .Txtlrdateprint.Text.Trim
            Else : mRsDistributionPara!lrdateprint = DBNull.Value
            End If
            If .Txtfrieghtpaidprint.Text.Trim <> "" Then
                mRsDistributionPara!freightpaidprint = .Txtfrieghtpaidprint.Text.Trim
            Else : mRsDistributionPara!freightpaidprint = DBNull.Value
            End If
            If .Txtdisbyprodprint.Text.Trim <> "" Then
                mRsDistributionPara!discountbyprodprint = .Txtdisbyprodprint.Text.Trim
            Else : mRsDistributionPara!discountbyprodprint = DBNull.Value
            End If

            ' proddiscountpos is stored as the typed text, not through Val, so whatever is typed
            ' in the box, digits or not, is kept exactly after trimming.
            If .TxtProddispos.Text.Trim <> "" Then
                mRsDistributionPara!proddiscountpos = .TxtProddispos.Text.Trim
            Else : mRsDistributionPara!proddiscountpos = DBNull.Value
            End If
            If .Txtamountprint.Text.Trim <> "" Then
                mRsDistributionPara!amountprint = .Txtamountprint.Text.Trim
            Else : mRsDistributionPara!amountprint = DBNull.Value
            End If
            If .TxtLessdisprint.Text.Trim <> "" Then
                mRsDistributionPara!lessdiscountprint = .TxtLessdisprint.Text.Trim
            Else : mRsDistributionPara!lessdiscountprint = DBNull.Value
            End If
            If .TxtGrandtotalprint.Text.Trim <> "" Then
                mRsDistributionPara!grandtotalprint = .TxtGrandtotalprint.Text.Trim
            Else : mRsDistributionPara!grandtotalprint = DBNull.Value
            End If
            If .TxtOtheradjprint.Text.Trim <> "" Then
                mRsDistributionPara!otheradjprint = .TxtOtheradjprint.Text.Trim
            Else : mRsDistributionPara!otheradjprint = DBNull.Value
            End If
            If .Txtroundedoffprint.Text.Trim <> "" Then
                mRsDistributionPara!roundedoffprint = .Txtroundedoffprint.Text.Trim
            Else : mRsDistributionPara!roundedoffprint = DBNull.Value
            End If
            If .Txtnetpayableprint.Text.Trim <> "" Then
                mRsDistributionPara!netpayableprint = .Txtnetpayableprint.Text.Trim
            Else : mRsDistributionPara!netpayableprint = DBNull.Value
            End If
            If .Txtnoofitemprint.Text.Trim <> "" Then
                mRsDistributionPara!noofitemprint = .Txtnoofitemprint.Text.Trim
            Else : mRsDistributionPara!noofitemprint = DBNull.Value
            End If
            ' The item-count column position is numeric and becomes 0 when blank.
            mRsDistributionPara!noofitemcol = Val(.Txtnoofitemcol.Text)


            If .Txtdiscount1print.Text.Trim <> "" Then
                mRsDistributionPara!discount1print = .Txtdiscount1print.Text.Trim
            Else : mRsDistributionPara!discount1print = DBNull.Value
            End If
            If .txtdiscount2print.Text.Trim <> "" Then
                mRsDistributionPara!discount2print = .txtdiscount2print.Text.Trim
            Else : mRsDistributionPara!discount2print = DBNull.Value
            End If
            If .Txtdiscount3print.Text.Trim <> "" Then
                mRsDistributionPara!discount3print = .Txtdiscount3print.Text.Trim
            Else : mRsDistributionPara!discount3print = DBNull.Value
            End If
            If .Txtdiscount4print.Text.Trim <> "" Then
                mRsDistributionPara!discount4print = .Txtdiscount4print.Text.Trim
            Else : mRsDistributionPara!discount4print = DBNull.Value
            End If
            ' This test reads the box before trimming, unlike its neighbours. A box holding only
            ' spaces passes the test, and its trimmed value, an empty string, is stored instead of
            ' NULL.
            If .Txtdiscount5print.Text <> "" Then
                mRsDistributionPara!discount5print = .Txtdiscount5print.Text.Trim
            Else : mRsDistributionPara!discount5print = DBNull.Value
            End If
            If .Txtremarksprint.Text.Trim <> "" Then
                mRsDistributionPara!RemarksPrint = .Txtremarksprint.Text.Trim
            Else : mRsDistributionPara!RemarksPrint = DBNull.Value
            End If
            ' RemarksStyle is the one setting that comes from the procedure's argument: Val("2")
            ' stores 2, and an empty argument stores 0.
            mRsDistributionPara!RemarksStyle = Val(jkRemarksStyle)
            ' The intimation type is numeric, and its caption below uses the trimmed-or-NULL rule.
            mRsDistributionPara!intimationtype = Val(.Txtintimationtype.Text)
            If .Txtintimationprint.Text.Trim <> "" Then
                mRsDistributionPara!IntimationPrintName = .Txtintimationprint.Text.Trim
            Else : mRsDistributionPara!IntimationPrintName = DBNull.Value
            End If
            '=========end

            If .Txtremarksprint.Text.Trim <> "" Then
                mRsDistributionPara!RemarksPrint = .Txtremarksprint.Text.Trim
            Else : mRsDistributionPara!RemarksPrint = DBNull.Value
            End If

            ' The actual-rate column, scheme, total-value position, lot and tax-total column are
            ' all numeric and become 0 when their boxes are blank.
            mRsDistributionPara!actualratecol = Val(.Txtactualratecol.Text)
            mRsDistributionPara!actualratescheme = Val(.TxtActualratesscheme.Text)
            If .Txtnetdisvalueprint.Text.Trim <> "" Then
                mRsDistributionPara!netdiscvalue = .Txtnetdisvalueprint.Text.Trim
            Else : mRsDistributionPara!netdiscvalue = DBNull.Value
            End If
            mRsDistributionPara!totalvaluepos = Val(.Txttotalvaluepos.Text)
            mRsDistributionPara!QtyFreeLot = Val(.TxtQtyfreeLot.Text)
            mRsDistributionPara!TaxTotalCol = Val(.TxtTaxtotalcol.Text)


            '27/06/2006
            '======================================================
            If .ChkParticulars(0).Checked = True Then
                ' The particulars section repeats one pattern for each printed column: a
                ' ChkParticulars flag, a TxtPrint caption, a TxtPos position and, for some
                ' columns, TxtSize, TxtAlign and TxtStyle values. For most columns one index links
                ' all these controls, so index 0 fills Sno, Snoprint and Snocol.
                mRsDistributionPara!Sno = True
            Else : mRsDistributionPara!Sno = False
            End If
            If .TxtPrint(0).Text.Trim <> "" Then
                mRsDistributionPara!Snoprint = .TxtPrint(0).Text.Trim
            Else : mRsDistributionPara!SnoPrint = DBNull.Value
            End If
            mRsDistributionPara!Snocol = Val(.TxtPos(0).Text)

            If .ChkParticulars(1).Checked = True Then
                mRsDistributionPara!Product = True
            Else : mRsDistributionPara!Product = False
            End If
            If .TxtPrint(1).Text.Trim <> "" Then
                mRsDistributionPara!Productprint = .TxtPrint(1).Text.Trim
            Else : mRsDistributionPara!ProductPrint = DBNull.Value
            End If
            mRsDistributionPara!Productcol = Val(.TxtPos(1).Text)
            ' Only some particulars have a print size. The product block saves one, but the
            ' serial-number block above does not.
            mRsDistributionPara!Productprintsize = Val(.TxtSize(1).Text)


            If .ChkParticulars(2).Checked = True Then
                mRsDistributionPara!ProductCode = True
            Else : mRsDistributionPara!ProductCode = False
            End If
            If .TxtPrint(2).Text.Trim <> "" Then
                mRsDistributionPara!ProductCodeprint = .TxtPrint(2).Text.Trim
            Else : mRsDistributionPara!ProductCodePrint = DBNull.Value
            End If
            mRsDistributionPara!ProductCodecol = Val(.TxtPos(2).Text)
            mRsDistributionPara!ProductCodeprintsize = Val(.TxtSize(2).Text)
            ' Alignment is saved as trimmed text rather than through Val, so the code typed in
            ' TxtAlign is kept as written, and a blank box gives NULL.
            If .TxtAlign(2).Text.Trim <> "" Then
                mRsDistributionPara!ProductCodeAlign = .TxtAlign(2).Text.Trim
            Else : mRsDistributionPara!ProductCodeAlign = DBNull.Value
            End If
            ' The product-code style goes to distributionpara, while the product code's flag,
            ' caption, position, size and alignment go to distributionparameter.
            mRsDistributionPara1!ProductCodestyle = Val(.TxtStyle(2).Text)

            If .ChkParticulars(3).Checked = True Then
                mRsDistributionPara!Mfg = True
            Else : mRsDistributionPara!mfg = False
            End If
            If .TxtPrint(3).Text.Trim <> "" Then
                mRsDistributionPara!mfgprint = .TxtPrint(3).Text.Trim
            Else : mRsDistributionPara!mfgPrint = DBNull.Value
            End If
            mRsDistributionPara!mfgcol = Val(.TxtPos(3).Text)
            mRsDistributionPara!mfgprintsize = Val(.TxtSize(3).Text)
            ' The manufacturer style likewise goes to the second table, apart from the other
            ' manufacturer settings.
            mRsDistributionPara1!mfgPrintstyle = Val(.TxtStyle(3).Text)

            ' QtyFormat is stored trimmed with no blank test, so an empty box saves an empty
            ' string rather than NULL.
            mRsDistributionPara1!QtyFormat = .TxtQtyFormat.Text.Trim
            '=========================
            If .ChkParticulars(51).Checked = True Then
                ' In this group the check-box index and the text-box index differ:
                ' ChkParticulars(51) pairs with TxtPrint, TxtPos, TxtSize and TxtStyle index 47,
                ' then 50 pairs with 48, 49 with 49, 48 with 50 and 47 with 51. Any change to
                ' these blocks must keep both indices matched to the form.
                mRsDistributionPara1!Weight = True
            Else : mRsDistributionPara1!Weight = False
            End If
            If .TxtPrint(47).Text.Trim <> "" Then
                mRsDistributionPara1!WtPrintName = .TxtPrint(47).Text.Trim
            Else : mRsDistributionPara1!WtPrintName = DBNull.Value
            End If
            mRsDistributionPara1!WtCol = Val(.TxtPos(47).Text)
            mRsDistributionPara1!WtPrintSize = Val(.TxtSize(47).Text)
            mRsDistributionPara1!WtPrintStyle = Val(.TxtStyle(47).Text)
            '=========
            If .ChkParticulars(50).Checked = True Then
                mRsDistributionPara1!ProdComp = True
            Else : mRsDistributionPara1!ProdComp = False
            End If
            If .TxtPrint(48).Text.Trim <> "" Then
                mRsDistributionPara1!ProdCompPrintName = .TxtPrint(48).Text.Trim
            Else : mRsDistributionPara1!ProdCompPrintName = DBNull.Value
            End If
            mRsDistributionPara1!ProdCompCol = Val(.TxtPos(48).Text)
            mRsDistributionPara1!ProdCompPrintSize = Val(.TxtSize(48).Text)
            ' The product-company type and the net-rate print size come from separate boxes rather
            ' than the indexed arrays, but still go through Val into distributionpara.
            mRsDistributionPara1!ProdCompType = Val(.TxtProdCompType.Text)
            mRsDistributionPara1!NetRatePrintSize = Val(.TxtNetRatePrintSize.Text)

            If .ChkParticulars(49).Checked = True Then
                mRsDistributionPara1!MarginAmt = True
            Else : mRsDistributionPara1!MarginAmt = False
            End If
            If .TxtPrint(49).Text.Trim <> "" Then
                mRsDistributionPara1!MarginAmtPrintName = .TxtPrint(49).Text.Trim
            Else : mRsDistributionPara1!MarginAmtPrintName = DBNull.Value
            End If
            mRsDistributionPara1!MarginAmtCol = Val(.TxtPos(49).Text)
            mRsDistributionPara1!MarginAmtSize = Val(.TxtSize(49).Text)
            mRsDistributionPara1!MarginAmtStyle = Val(.TxtStyle(49).Text)

            If .ChkParticulars(48).Checked = True Then
                mRsDistributionPara1!dispertot = True
            Else : mRsDistributionPara1!dispertot = False
            End If
            If .TxtPrint(50).Text.Trim <> "" Then
                mRsDistributionPara1!dispertotPrintName = .TxtPrint(50).Text.Trim
            Else : mRsDistributionPara1!dispertotPrintName = DBNull.Value
            End If
            mRsDistributionPara1!dispertotCol = Val(.TxtPos(50).Text)
            mRsDistributionPara1!dispertotSize = Val(.TxtSize(50).Text)

            If .ChkParticulars(47).Checked = True Then
                mRsDistributionPara1!Composition = True
            Else : mRsDistributionPara1!Composition = False
            End If
            If .TxtPrint(51).Text.Trim <> "" Then
                mRsDistributionPara1!CompositionPrintName = .TxtPrint(51).Text.Trim
            Else : mRsDistributionPara1!CompositionPrintName = DBNull.Value
            End If
            mRsDistributionPara1!CompositionCol = Val(.TxtPos(51).Text)
            mRsDistributionPara1!CompositionPrintsize = Val(.TxtSize(51).Text)

            '================
            If .ChkParticulars(52).Checked = True Then
                ' From index 52 onward, the check box and the text boxes share the same index
                ' again, and all of these columns go to distributionpara.
                mRsDistributionPara1!TotMarginAmt = True
            Else : mRsDistributionPara1!TotMarginAmt = False
            End If
            If .TxtPrint(52).Text.Trim <> "" Then
                mRsDistributionPara1!TotMarginAmtPrintName = .TxtPrint(52).Text.Trim
            Else : mRsDistributionPara1!TotMarginAmtPrintName = DBNull.Value
            End If
            mRsDistributionPara1!TotMarginAmtCol = Val(.TxtPos(52).Text)
            mRsDistributionPara1!TotMarginAmtSize = Val(.TxtSize(52).Text)


            '28/12/09
            If .ChkParticulars(53).Checked = True Then
                mRsDistributionPara1!exptoprint = True
            Else : mRsDistributionPara1!exptoprint = False
            End If
            If .TxtPrint(53).Text.Trim <> "" Then
                mRsDistributionPara1!exptoprintname = .TxtPrint(53).Text.Trim
            Else : mRsDistributionPara1!exptoprintname = DBNull.Value
            End If
            mRsDistributionPara1!exptoprintcol = Val(.TxtPos(53).Text)
            ' The print format is a number from its own box, and a blank box stores 0.
            mRsDistributionPara1!expToprintformat = Val(.TxtexpToprintformat.Text)

            '=======================
            If .ChkParticulars(4).Checked = True Then
                ' The remaining particulars, indices 4 to 46, are assigned column by column and
                ' are split between the tables. For example, mrp's flag, caption and position go
                ' to distributionparameter, while mrpstyle goes to distributionpara.
                mRsDistributionPara!pack = True
            Else : mRsDistributionPara!pack = False
            End If
            If .TxtPrint(4).Text.Trim <> "" Then
                mRsDistributionPara!packingprint = .TxtPrint(4).Text.Trim
            Else : mRsDistributionPara!packingprint = DBNull.Value
            End If
            mRsDistributionPara!packcol = Val(.TxtPos(4).Text)
            mRsDistributionPara!packprintsize = Val(.TxtSize(4).Text)


            If .ChkParticulars(5).Checked = True Then
                mRsDistributionPara!mrp = True
            Else : mRsDistributionPara!mrp = False
            End If
            If .TxtPrint(5).Text.Trim <> "" Then
                mRsDistributionPara!mrpprint = .TxtPrint(5).Text.Trim
            Else : mRsDistributionPara!mrpprint = DBNull.Value
            End If
            mRsDistributionPara!mrpcol = Val(.TxtPos(5).Text)
            mRsDistributionPara1!mrpstyle = Val(.TxtStyle(5).Text)

            If .ChkParticulars(6).Checked = True Then
                mRsDistributionPara!salerate = True
            Else : mRsDistributionPara!salerate = False
            End If
            If .TxtPrint(6).Text.Trim <> "" Then
                mRsDistributionPara!salerateprint = .TxtPrint(6).Text.Trim
            Else : mRsDistributionPara!salerateprint = DBNull.Value
            End If
            mRsDistributionPara!saleratecol = Val(.TxtPos(6).Text)
            ' The sale-rate size, alignment and style go to distributionpara, while the flag,
            ' caption and position stay in distributionparameter.
            mRsDistributionPara1!salerateprintsize = Val(.TxtSize(6).Text)
            If .TxtAlign(6).Text.Trim <> "" Then
                mRsDistributionPara1!salerateAlign = .TxtAlign(6).Text.Trim
            Else : mRsDistributionPara1!salerateAlign = DBNull.Value
            End If
            mRsDistributionPara1!saleratestyle = Val(.TxtStyle(6).Text)

            If .ChkParticulars(7).Checked = True Then
                mRsDistributionPara!traderate = True
            Else : mRsDistributionPara!traderate = False
            End If
            If .TxtPrint(7).Text.Trim <> "" Then
                mRsDistributionPara!traderateprint = .TxtPrint(7).Text.Trim
            Else : mRsDistributionPara!traderateprint = DBNull.Value
            End If
            mRsDistributionPara!traderatecol = Val(.TxtPos(7).Text)
            mRsDistributionPara1!traderateprintsize = Val(.TxtSize(7).Text)
            If .TxtAlign(7).Text.Trim <> "" Then
                mRsDistributionPara1!traderateAlign = .TxtAlign(7).Text.Trim
            Else : mRsDistributionPara1!traderateAlign = DBNull.Value
            End If
            mRsDistributionPara1!traderatestyle = Val(.TxtStyle(7).Text)

            If .ChkParticulars(8).Checked = True Then
                ' Every instant-rate setting goes to distributionpara, including the flag.
                mRsDistributionPara1!InstRate = True
            Else : mRsDistributionPara1!InstRate = False
            End If
            If .TxtPrint(8).Text.Trim <> "" Then
                mRsDistributionPara1!InstRatePrint = .TxtPrint(8).Text.Trim
            Else : mRsDistributionPara1!InstRatePrint = DBNull.Value
            End If
            mRsDistributionPara1!InstRateCol = Val(.TxtPos(8).Text)
            mRsDistributionPara1!InstRatePrintSize = Val(.TxtSize(8).Text)


            If .ChkParticulars(9).Checked = True Then
                mRsDistributionPara!netsalerate = True
            Else : mRsDistributionPara!netsalerate = False
            End If
            If .TxtPrint(9).Text.Trim <> "" Then
                mRsDistributionPara!netsalerateprint = .TxtPrint(9).Text.Trim
            Else : mRsDistributionPara!netsalerateprint = DBNull.Value
            End If
            mRsDistributionPara!netsaleratecol = Val(.TxtPos(9).Text)
            ' The net-rate style goes to the second table; the net-rate print size was already
            ' read earlier from TxtNetRatePrintSize rather than from TxtSize(9).
            mRsDistributionPara1!NetRateStyle = Val(.TxtStyle(9).Text)

            If .ChkParticulars(10).Checked = True Then
                ' Every excise setting is written to distributionpara.
                mRsDistributionPara1!excise = True
            Else : mRsDistributionPara1!excise = False
            End If
            If .TxtPrint(10).Text.Trim <> "" Then
                mRsDistributionPara1!excisePrint = .TxtPrint(10).Text.Trim
            Else : mRsDistributionPara1!excisePrint = DBNull.Value
            End If
            mRsDistributionPara1!ExciseCol = Val(.TxtPos(10).Text)
            mRsDistributionPara1!ExcisePrintSize = Val(.TxtSize(10).Text)

            If .ChkParticulars(11).Checked = True Then
                mRsDistributionPara!mfgdate = True
            Else : mRsDistributionPara!mfgdate = False
            End If
            If .TxtPrint(11).Text.Trim <> "" Then
                mRsDistributionPara!mfgdateprint = .TxtPrint(11).Text.Trim
            Else : mRsDistributionPara!mfgdateprint = DBNull.Value
            End If
            mRsDistributionPara!mfgdatecol = Val(.TxtPos(11).Text)


            If .ChkParticulars(12).Checked = True Then
                mRsDistributionPara!expdate = True
            Else : mRsDistributionPara!expdate = False
            End If
            If .TxtPrint(12).Text.Trim <> "" Then
                mRsDistributionPara!expdateprint = .TxtPrint(12).Text.Trim
            Else : mRsDistributionPara!expdateprint = DBNull.Value
            End If
            mRsDistributionPara!expdatecol = Val(.TxtPos(12).Text)

            If .ChkParticulars(13).Checked = True Then
                ' Every rack setting is written to distributionpara.
                mRsDistributionPara1!Rack = True
            Else : mRsDistributionPara1!Rack = False
            End If
            If .TxtPrint(13).Text.Trim <> "" Then
                mRsDistributionPara1!RackPrintName = .TxtPrint(13).Text.Trim
            Else : mRsDistributionPara1!RackPrintName = DBNull.Value
            End If
            mRsDistributionPara1!RackCol = Val(.TxtPos(13).Text)
            mRsDistributionPara1!RackPrintSize = Val(.TxtSize(13).Text)

            If .ChkParticulars(14).Checked = True Then
                mRsDistributionPara!batch = True
            Else : mRsDistributionPara!batch = False
            End If
            If .TxtPrint(14).Text.Trim <> "" Then
                mRsDistributionPara!batchprint = .TxtPrint(14).Text.Trim
            Else : mRsDistributionPara!batchprint = DBNull.Value
            End If
            mRsDistributionPara!batchcol = Val(.TxtPos(14).Text)


            If .ChkParticulars(15).Checked = True Then
                ' BatchToPrint keeps its flag, caption, position, size and alignment together in
                ' distributionparameter, separate from the batch column above.
                mRsDistributionPara!BatchToPrint = True
            Else : mRsDistributionPara!BatchToPrint = False
            End If
            If .TxtPrint(15).Text.Trim <> "" Then
                mRsDistributionPara!BatchToPrintName = .TxtPrint(15).Text.Trim
            Else : mRsDistributionPara!BatchToPrintName = DBNull.Value
            End If
            mRsDistributionPara!BatchToPrintCol = Val(.TxtPos(15).Text)
            mRsDistributionPara!BatchToPrintNameSize = Val(.TxtSize(15).Text)
            If .TxtAlign(15).Text.Trim <> "" Then
                mRsDistributionPara!BatchToPrintAlign = .TxtAlign(15).Text.Trim
            Else : mRsDistributionPara!BatchToPrintAlign = DBNull.Value
            End If


            If .ChkParticulars(16).Checked = True Then
                mRsDistributionPara!qty = True
            Else : mRsDistributionPara!qty = False
            End If
            If .TxtPrint(16).Text.Trim <> "" Then
                mRsDistributionPara!qtyprint = .TxtPrint(16).Text.Trim
            Else : mRsDistributionPara!qtyprint = DBNull.Value
            End If
            mRsDistributionPara!qtycol = Val(.TxtPos(16).Text)
            ' Quantity alignment is trimmed text, and a blank box gives NULL.
            If .TxtAlign(16).Text.Trim <> "" Then
                mRsDistributionPara!qtyalign = .TxtAlign(16).Text.Trim
            Else : mRsDistributionPara!qtyalign = DBNull.Value
            End If

            '=========================
            If .ChkParticulars(17).Checked = True Then
                mRsDistributionPara!free = True
            Else : mRsDistributionPara!free = False
            End If
            If .TxtPrint(17).Text.Trim <> "" Then
                mRsDistributionPara!freeprint = .TxtPrint(17).Text.Trim
            Else : mRsDistributionPara!freeprint = DBNull.Value
            End If
            mRsDistributionPara!freecol = Val(.TxtPos(17).Text)

            If .ChkParticulars(18).Checked = True Then
                ' The flag, caption, position, size and alignment for this column all go to
                ' distributionpara.
                mRsDistributionPara1!RplQty = True
            Else : mRsDistributionPara1!RplQty = False
            End If
            If .TxtPrint(18).Text.Trim <> "" Then
                mRsDistributionPara1!RplQtyPrint = .TxtPrint(18).Text.Trim
            Else : mRsDistributionPara1!RplQtyPrint = DBNull.Value
            End If
            mRsDistributionPara1!RplQtyCol = Val(.TxtPos(18).Text)
            mRsDistributionPara1!RplQtyPrintSize = Val(.TxtSize(18).Text)
            If .TxtAlign(18).Text.Trim <> "" Then
                mRsDistributionPara1!RplQtyAlign = .TxtAlign(18).Text.Trim
            Else : mRsDistributionPara1!RplQtyAlign = DBNull.Value
            End If

            '=======================
            If .ChkParticulars(19).Checked = True Then
                mRsDistributionPara!PackQty = True
            Else : mRsDistributionPara!PackQty = False
            End If
            If .TxtPrint(19).Text.Trim <> "" Then
                mRsDistributionPara!PackQtyPrint = .TxtPrint(19).Text.Trim
            Else : mRsDistributionPara!PackQtyPrint = DBNull.Value
            End If
            mRsDistributionPara!PackQtyCol = Val(.TxtPos(19).Text)
            mRsDistributionPara!PackQtyPrintSize = Val(.TxtSize(19).Text)
            If .TxtAlign(19).Text.Trim <> "" Then
                mRsDistributionPara!PackQtyAlign = .TxtAlign(19).Text.Trim
            Else : mRsDistributionPara!PackQtyAlign = DBNull.Value
            End If

            If .ChkParticulars(20).Checked = True Then
                mRsDistributionPara!taxrate = True
            Else : mRsDistributionPara!taxrate = False
            End If
            If .TxtPrint(20).Text.Trim <> "" Then
                mRsDistributionPara!taxrateprint = .TxtPrint(20).Text.Trim
            Else : mRsDistributionPara!taxrateprint = DBNull.Value
            End If
            mRsDistributionPara!taxratecol = Val(.TxtPos(20).Text)
            ' The tax print size and alignment go to distributionparameter along with the tax flag
            ' and caption.
            mRsDistributionPara!TaxPrintSize = Val(.TxtSize(20).Text)
            If .TxtAlign(20).Text.Trim <> "" Then
                mRsDistributionPara!TaxAlign = .TxtAlign(20).Text.Trim
            Else : mRsDistributionPara!TaxAlign = DBNull.Value
            End If

            If .ChkParticulars(21).Checked = True Then
                mRsDistributionPara!discountrate = True
            Else : mRsDistributionPara!discountrate = False
            End If
            If .TxtPrint(21).Text.Trim <> "" Then
                mRsDistributionPara!discountrateprint = .TxtPrint(21).Text.Trim
            Else : mRsDistributionPara!discountrateprint = DBNull.Value
            End If
            mRsDistributionPara!discountratecol = Val(.TxtPos(21).Text)
            '==================================
            If .ChkParticulars(22).Checked = True Then
                mRsDistributionPara!amountrate = True
            Else : mRsDistributionPara!amountrate = False
            End If
            If .TxtPrint(22).Text.Trim <> "" Then
                mRsDistributionPara!amountrateprint = .TxtPrint(22).Text.Trim
            Else : mRsDistributionPara!amountrateprint = DBNull.Value
            End If
            mRsDistributionPara!amountratecol = Val(.TxtPos(22).Text)

            If .ChkParticulars(23).Checked = True Then
                mRsDistributionPara1!Godown = True
            Else : mRsDistributionPara1!Godown = False
            End If
            If .TxtPrint(23).Text.Trim <> "" Then
                mRsDistributionPara1!GodownPrintName = .TxtPrint(23).Text.Trim
            Else : mRsDistributionPara1!GodownPrintName = DBNull.Value
            End If
            mRsDistributionPara1!GodownCol = Val(.TxtPos(23).Text)
            mRsDistributionPara1!GodownPrintSize = Val(.TxtSize(23).Text)

            If .ChkParticulars(24).Checked = True Then
                ' The Rs-per-quantity discount goes to distributionpara, while the plain Rs
                ' discount in the next block goes to distributionparameter.
                mRsDistributionPara1!DiscountRsQty = True
            Else : mRsDistributionPara1!DiscountRsQty = False
            End If
            If .TxtPrint(24).Text.Trim <> "" Then
                mRsDistributionPara1!DiscountRsQtyPrint = .TxtPrint(24).Text.Trim
            Else : mRsDistributionPara1!DiscountRsQtyPrint = DBNull.Value
            End If
            mRsDistributionPara1!DiscountRsQtyCol = Val(.TxtPos(24).Text)
            mRsDistributionPara1!DiscountRsqtyprintsize = Val(.TxtSize(24).Text)

            If .ChkParticulars(25).Checked = True Then
                mRsDistributionPara!DiscountRs = True
            Else : mRsDistributionPara!DiscountRs = False
            End If
            If .TxtPrint(25).Text.Trim <> "" Then
                mRsDistributionPara!DiscountRsPrint = .TxtPrint(25).Text.Trim
            Else : mRsDistributionPara!DiscountRsPrint = DBNull.Value
            End If
            mRsDistributionPara!DiscountRsCol = Val(.TxtPos(25).Text)
            mRsDistributionPara!DiscountRsPrintSize = Val(.TxtSize(25).Text)

            If .ChkParticulars(26).Checked = True Then
                mRsDistributionPara1!DisForNet = True
            Else : mRsDistributionPara1!DisForNet = False
            End If
            If .TxtPrint(26).Text.Trim <> "" Then
                mRsDistributionPara1!DisForNetPrint = .TxtPrint(26).Text.Trim
            Else : mRsDistributionPara1!DisForNetPrint = DBNull.Value
            End If
            mRsDistributionPara1!DisForNetCol = Val(.TxtPos(26).Text)
            mRsDistributionPara1!DisForNetPrintSize = Val(.TxtSize(26).Text)
            '02/03/2010------------------
            If .ChkParticulars(27).Checked = True Then
                mRsDistributionPara1!FreeAmt = True
            Else : mRsDistributionPara1!FreeAmt = False
            End If
            If .TxtPrint(27).Text.Trim <> "" Then
                mRsDistributionPara1!FreeAmtPrint = .TxtPrint(27).Text.Trim
            Else : mRsDistributionPara1!FreeAmtPrint = DBNull.Value
            End If
            mRsDistributionPara1!FreeAmtCol = Val(.TxtPos(27).Text)
            mRsDistributionPara1!FreeAmtPrintSize = Val(.TxtSize(27).Text)
            ' FreeAmtType is read from the TxtStyle box at index 27, so that box supplies this
            ' column's type value through Val.
            mRsDistributionPara1!FreeAmtType = Val(.TxtStyle(27).Text)


            '-----------------------

            If .ChkParticulars(28).Checked = True Then
                mRsDistributionPara!leakage = True
            Else : mRsDistributionPara!leakage = False
            End If
            If .TxtPrint(28).Text.Trim <> "" Then
                mRsDistributionPara!leakageprint = .TxtPrint(28).Text.Trim
            Else : mRsDistributionPara!leakageprint = DBNull.Value
            End If
            mRsDistributionPara!leakagecol = Val(.TxtPos(28).Text)

            If .ChkParticulars(29).Checked = True Then
                ' Short is a Visual Basic keyword, so the field name is bracketed for use after
                ' the ! operator.
                mRsDistributionPara![short] = True
            Else : mRsDistributionPara![short] = False
            End If
            If .TxtPrint(29).Text.Trim <> "" Then
                mRsDistributionPara!shortprint = .TxtPrint(29).Text.Trim
            Else : mRsDistributionPara!shortprint = DBNull.Value
            End If
            mRsDistributionPara!shortcol = Val(.TxtPos(29).Text)

            If .ChkParticulars(30).Checked = True Then
                mRsDistributionPara!cases = True
            Else : mRsDistributionPara!cases = False
            End If
            If .TxtPrint(30).Text.Trim <> "" Then
                mRsDistributionPara!casesprint = .TxtPrint(30).Text.Trim
            Else : mRsDistributionPara!casesprint = DBNull.Value
            End If
            mRsDistributionPara!casescol = Val(.TxtPos(30).Text)
            'ON 07/10/2008
            If .ChkParticulars(31).Checked = True Then
                mRsDistributionPara!PackInv = True
            Else : mRsDistributionPara!PackInv = False
            End If
            If .TxtPrint(31).Text.Trim <> "" Then
                mRsDistributionPara!PackInvPrint = .TxtPrint(31).Text.Trim
            Else : mRsDistributionPara!PackInvPrint = DBNull.Value
            End If
            mRsDistributionPara!PackInvCol = Val(.TxtPos(31).Text)
            ' MRP total with its size and style goes to distributionpara, in a different table
            ' from the nearby pack-inventory block.
            If .ChkParticulars(32).Checked = True Then
                mRsDistributionPara1!MrpTotal = True
            Else : mRsDistributionPara1!MrpTotal = False
            End If
            If .TxtPrint(32).Text.Trim <> "" Then
                mRsDistributionPara1!MrpTotalPrint = .TxtPrint(32).Text.Trim
            Else : mRsDistributionPara1!MrpTotalPrint = DBNull.Value
            End If
            mRsDistributionPara1!MrpTotalCol = Val(.TxtPos(32).Text)
            mRsDistributionPara1!MrpTotalPrintSize = Val(.TxtSize(32).Text)
            mRsDistributionPara1!MrpTotalStyle = Val(.TxtStyle(32).Text)

            If .ChkParticulars(33).Checked = True Then
                mRsDistributionPara1!TRateAmount = True
            Else : mRsDistributionPara1!TRateAmount = False
            End If
            If .TxtPrint(33).Text.Trim <> "" Then
                mRsDistributionPara1!TRateAmountPrint = .TxtPrint(33).Text.Trim
            Else : mRsDistributionPara1!TRateAmountPrint = DBNull.Value
            End If
            mRsDistributionPara1!TRateAmountCol = Val(.TxtPos(33).Text)
            mRsDistributionPara1!TRateAmountPrintSize = Val(.TxtSize(33).Text)

            If .ChkParticulars(34).Checked = True Then
                mRsDistributionPara1!TradeDisAmt = True
            Else : mRsDistributionPara1!TradeDisAmt = False
            End If
            If .TxtPrint(34).Text.Trim <> "" Then
                mRsDistributionPara1!TradeDisAmtPrintName = .TxtPrint(34).Text.Trim
            Else : mRsDistributionPara1!TradeDisAmtPrintName = DBNull.Value
            End If
            mRsDistributionPara1!TradeDisAmtCol = Val(.TxtPos(34).Text)
            mRsDistributionPara1!TradeDisAmtSize = Val(.TxtSize(34).Text)

            If .ChkParticulars(35).Checked = True Then
                mRsDistributionPara!TradeDiscount = True
            Else : mRsDistributionPara!TradeDiscount = False
            End If
            If .TxtPrint(35).Text.Trim <> "" Then
                mRsDistributionPara!TradeDiscountPrint = .TxtPrint(35).Text.Trim
            Else : mRsDistributionPara!TradeDiscountPrint = DBNull.Value
            End If
            mRsDistributionPara!TradeDiscountcol = Val(.TxtPos(35).Text)

            If .ChkParticulars(36).Checked = True Then
                mRsDistributionPara!privatemark = True
            Else : mRsDistributionPara!privatemark = False
            End If
            If .TxtPrint(36).Text.Trim <> "" Then
                mRsDistributionPara!privatemarkprint = .TxtPrint(36).Text.Trim
            Else : mRsDistributionPara!privatemarkprint = DBNull.Value
            End If
            mRsDistributionPara!privatemarkcol = Val(.TxtPos(36).Text)

            If .ChkParticulars(37).Checked = True Then
                mRsDistributionPara1!TotQty = True
            Else : mRsDistributionPara1!TotQty = False
            End If
            If .TxtPrint(37).Text.Trim <> "" Then
                mRsDistributionPara1!TotQtyPrint = .TxtPrint(37).Text.Trim
            Else : mRsDistributionPara1!TotQtyPrint = DBNull.Value
            End If
            mRsDistributionPara1!TotQtyCol = Val(.TxtPos(37).Text)

            If .ChkParticulars(38).Checked = True Then
                mRsDistributionPara1!DSize = True
            Else : mRsDistributionPara1!DSize = False
            End If
            ' DSize has no caption box; only its flag, position and print size are saved.
            mRsDistributionPara1!DSizeCol = Val(.TxtPos(38).Text)
            mRsDistributionPara1!DSizePrintSize = Val(.TxtSize(38).Text)

            '08-12-2008
            If .ChkParticulars(39).Checked = True Then
                mRsDistributionPara!discountamount = True
            Else : mRsDistributionPara!discountamount = False
            End If
            If .TxtPrint(39).Text.Trim <> "" Then
                mRsDistributionPara!discountamountprint = .TxtPrint(39).Text.Trim
            Else : mRsDistributionPara!discountamountprint = DBNull.Value
            End If
            mRsDistributionPara!discountamountcol = Val(.TxtPos(39).Text)
            If .ChkParticulars(40).Checked = True Then
                mRsDistributionPara!Taxamount = True
            Else : mRsDistributionPara!Taxamount = False
            End If
            If .TxtPrint(40).Text.Trim <> "" Then
                mRsDistributionPara!Taxamountprint = .TxtPrint(40).Text.Trim
            Else : mRsDistributionPara!Taxamountprint = DBNull.Value
            End If
            mRsDistributionPara!Taxamountcol = Val(.TxtPos(40).Text)

            If .ChkParticulars(41).Checked = True Then
                mRsDistributionPara!netsaleamount = True
            Else : mRsDistributionPara!netsaleamount = False
            End If
            If .TxtPrint(41).Text.Trim <> "" Then
                mRsDistributionPara!netsaleamountprint = .TxtPrint(41).Text.Trim
            Else : mRsDistributionPara!netsaleamountprint = DBNull.Value
            End If
            mRsDistributionPara!netsaleamountcol = Val(.TxtPos(41).Text)
            ' The net-amount style goes to distributionpara, while the net sale amount's flag,
            ' caption and position go to distributionparameter.
            mRsDistributionPara1!NetAmountStyle = Val(.TxtStyle(41).Text)

            If .ChkParticulars(42).Checked = True Then
                ' The blocks for indices 42 to 46 save only a flag and a caption, with no position
                ' or size.
                mRsDistributionPara!asm = True
            Else : mRsDistributionPara!asm = False
            End If
            If .TxtPrint(42).Text.Trim <> "" Then
                mRsDistributionPara!asmprint = .TxtPrint(42).Text.Trim
            Else : mRsDistributionPara!asmprint = DBNull.Value
            End If

            If .ChkParticulars(43).Checked = True Then
                mRsDistributionPara!msr = True
            Else : mRsDistributionPara!msr = False
            End If
            If .TxtPrint(43).Text.Trim <> "" Then
                mRsDistributionPara!msrprint = .TxtPrint(43).Text.Trim
            Else : mRsDistributionPara!msrprint = DBNull.Value
            End If

            If .ChkParticulars(44).Checked = True Then
                mRsDistributionPara!duedate = True
            Else : mRsDistributionPara!duedate = False
            End If
            ' LTrim and RTrim remove only spaces, whereas String.Trim also removes tabs and other
            ' whitespace. A box holding only a tab therefore passes this test, and its trimmed
            ' value, an empty string, is saved.
            If LTrim(RTrim(.TxtPrint(44).Text)) <> "" Then
                mRsDistributionPara!duedateprint = .TxtPrint(44).Text.Trim
            Else : mRsDistributionPara!duedateprint = DBNull.Value
            End If

            If .ChkParticulars(45).Checked = True Then
                mRsDistributionPara!flatrate = True
            Else : mRsDistributionPara!flatrate = False
            End If
            If .TxtPrint(45).Text.Trim <> "" Then
                mRsDistributionPara!flatrateprint = .TxtPrint(45).Text.Trim
            Else : mRsDistributionPara!flatrateprint = DBNull.Value
            End If

            If .ChkParticulars(46).Checked = True Then
                mRsDistributionPara!interestdiscountbillprint = True
            Else : mRsDistributionPara!interestdiscountbillprint = False
            End If
            If LTrim(RTrim(.TxtPrint(46).Text)) <> "" Then
                mRsDistributionPara!interestdiscountbillprintname = .TxtPrint(46).Text.Trim
            Else : mRsDistributionPara!interestdiscountbillprintname = DBNull.Value
            End If
            '-19/04/2005'
            If .Chkcustomfooter.Checked = True Then
                mRsDistributionPara!customfooter = True
            Else : mRsDistributionPara!customfooter = False
            End If
            ' The footer size and the bottom style values are numeric, and a blank box gives 0.
            mRsDistributionPara!FooterSize = Val(.Txtfootersize.Text)
            mRsDistributionPara!bottomstyle = Val(.TxtBottomStyle.Text)
            mRsDistributionPara!bottomlinestyle = Val(.TxtBottomlinestyle.Text)

            ' The footer text, last line and the fifteen body lines are tested and stored
            ' untrimmed, so spacing typed at either end is kept. TxtLine(0) through TxtLine(14)
            ' fill Line1 through Line15, with the same offset of one as the header lines.
            If .TxtFooterline.Text <> "" Then
                mRsDistributionPara!footerline = .TxtFooterline.Text
            Else : mRsDistributionPara!footerline = DBNull.Value
            End If
            If .TxtLastline.Text <> "" Then
                mRsDistributionPara!lastline = .TxtLastline.Text
            Else : mRsDistributionPara!lastline = DBNull.Value
            End If

            ' The last-line spacing is numeric and becomes 0 when blank.
            mRsDistributionPara!lastlinespace = Val(.TxtLastLinespace.Text)

            If .TxtLine(0).Text <> "" Then
                mRsDistributionPara!Line1 = .TxtLine(0).Text
            Else : mRsDistributionPara!Line1 = DBNull.Value
            End If
            If .TxtLine(1).Text <> "" Then
                mRsDistributionPara!Line2 = .TxtLine(1).Text
            Else : mRsDistributionPara!Line2 = DBNull.Value
            End If
            If .TxtLine(2).Text <> "" Then
                mRsDistributionPara!Line3 = .TxtLine(2).Text
            Else : mRsDistributionPara!Line3 = DBNull.Value
            End If
            If .TxtLine(3).Text <> "" Then
                mRsDistributionPara!Line4 = .TxtLine(3).Text
            Else : mRsDistributionPara!Line4 = DBNull.Value
            End If
            If .TxtLine(4).Text <> "" Then
                mRsDistributionPara!Line5 = .TxtLine(4).Text
            Else : mRsDistributionPara!Line5 = DBNull.Value
            End If
            If .TxtLine(5).Text <> "" Then
                mRsDistributionPara!Line6 = .TxtLine(5).Text
            Else : mRsDistributionPara!Line6 = DBNull.Value
            End If
            If .TxtLine(6).Text <> "" Then
                mRsDistributionPara!Line7 = .TxtLine(6).Text
            Else : mRsDistributionPara!Line7 = DBNull.Value
            End If
            If .TxtLine(7).Text <> "" Then
                mRsDistributionPara!Line8 = .TxtLine(7).Text
            Else : mRsDistributionPara!Line8 = DBNull.Value
            End If
            If .TxtLine(8).Text <> "" Then
                mRsDistributionPara!Line9 = .TxtLine(8).Text
            Else : mRsDistributionPara!Line9 = DBNull.Value
            End If
            If .TxtLine(9).Text <> "" Then
                mRsDistributionPara!Line10 = .TxtLine(9).Text
            Else : mRsDistributionPara!Line10 = DBNull.Value
            End If

            If .TxtLine(10).Text <> "" Then
                mRsDistributionPara!Line11 = .TxtLine(10).Text
            Else : mRsDistributionPara!Line11 = DBNull.Value
            End If
            If .TxtLine(11).Text <> "" Then
                mRsDistributionPara!Line12 = .TxtLine(11).Text
            Else : mRsDistributionPara!Line12 = DBNull.Value
            End If
            If .TxtLine(12).Text <> "" Then
                mRsDistributionPara!Line13 = .TxtLine(12).Text
            Else : mRsDistributionPara!Line13 = DBNull.Value
            End If
            If .TxtLine(13).Text <> "" Then
                mRsDistributionPara!Line14 = .TxtLine(13).Text
            Else : mRsDistributionPara!Line14 = DBNull.Value
            End If
            If .TxtLine(14).Text <> "" Then
                mRsDistributionPara!Line15 = .TxtLine(14).Text
            Else : mRsDistributionPara!Line15 = DBNull.Value
            End If
            '28/04/2005
            mRsDistributionPara!Pagewithoutheader = Val(.TxtPagewithoutheader.Text)
            ' The page total and page end positions are numeric. The page-without-header value
            ' before them uses the same Val rule.
            mRsDistributionPara!pagetotal = Val(.Txtpagetotal.Text)
            mRsDistributionPara!pageend = Val(.TxtPageend.Text)
            '30/10/2009
            If .ChkPage2.Checked = True Then
                mRsDistributionPara!Page2 = True
            Else : mRsDistributionPara!Page2 = False
            End If
            ' The second-page flag is followed by its two numeric position settings, each 0 when
            ' blank.
            mRsDistributionPara!page2pos = Val(.TxtPage2Pos.Text)
            mRsDistributionPara!page2posline = Val(.TxtPage2PosLine.Text)

            ' Both page texts are trimmed and become NULL when blank, like the other captions.
            If .TxtPageC_FText.Text.Trim <> "" Then
                mRsDistributionPara!PageC_FText = .TxtPageC_FText.Text.Trim
            Else : mRsDistributionPara!PageC_FText = DBNull.Value
            End If
            If .TxtPageB_FText.Text.Trim <> "" Then
                mRsDistributionPara!PageB_FText = .TxtPageB_FText.Text.Trim
            Else : mRsDistributionPara!PageB_FText = DBNull.Value
            End If
            '------------03/02/2008------------
            mRsDistributionPara!PageBreakStyle = Val(.TxtPageBreakstyle.Text)
            ' The page-break style and line are numbers, while the break character is kept as
            ' trimmed text or NULL.
            mRsDistributionPara!PageBreakLine = Val(.TxtPageBreakLine.Text)
            If .TxtPageBreakLineChar.Text.Trim <> "" Then
                mRsDistributionPara!PageBreakLineChar = .TxtPageBreakLineChar.Text.Trim
            Else : mRsDistributionPara!PageBreakLineChar = DBNull.Value
            End If
            '--------------end
            mRsDistributionPara!pagelength = Val(.TxtPagelength.Text)
            mRsDistributionPara!PageHeaderSize = Val(.TxtPageheadersize.Text)
            mRsDistributionPara!printmidstyle = Val(.TxtPrintmidstyle.Text)
            mRsDistributionPara!totalmidlinespace = Val(.TxtTotalmidlinespace.Text)
            mRsDistributionPara!ProdLineSpace = Val(.TxtProdlinespace.Text)
            ' The product line spacing and size, vertical-line size and extra-line count all go
            ' through Val.
            mRsDistributionPara!ProdLineSize = Val(.TxtProdlinesize.Text)
            If .ChkverticleLine.Checked = True Then
                mRsDistributionPara!Vline = True
            Else : mRsDistributionPara!Vline = False
            End If
            mRsDistributionPara!VlineSize = Val(.TxtVerticlelinesize.Text)
            mRsDistributionPara!ExtraLines = Val(.TxtExtraLines.Text)

            ' A new row is committed with Update. An existing row is saved with UpdateBatch
            ' limited to the current record, which is the row the lookup positioned on.
            If mRecordCountDistributionPara = 0 Then
                mRsDistributionPara.Update()
            Else
                mRsDistributionPara.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If mRecordCountDistributionPara = 0 Then
                mRsDistributionPara.Update()
            Else
                mRsDistributionPara.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            ' The second table's row is saved by the same rule, using its own count, so one table
            ' can be inserted while the other is updated.
            If mRecordCountDistributionPara1 = 0 Then
                mRsDistributionPara1.Update()
            Else
                mRsDistributionPara1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If mRecordCountDistributionPara1 = 0 Then
                mRsDistributionPara1.Update()
            Else
                mRsDistributionPara1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            ' The recordsets are closed before the connection they depend on. On the normal path
            ' each was created above, so these checks pass and the objects are closed.
            If Not mRsDistributionPara Is Nothing Then
                mRsDistributionPara.Close()
            End If
            If Not mRsDistributionPara1 Is Nothing Then
                mRsDistributionPara1.Close()
            End If

            'Close connection
            If Not mConDistributionPara Is Nothing Then
                mConDistributionPara.Close()
            End If
        End With
        ' Clearing the COM references after the With block releases the recordset and connection
        ' wrappers before the procedure leaves.
        mConDistributionPara = Nothing
        mRsDistributionPara = Nothing
        mRsDistributionPara1 = Nothing
        mSqlDistributionPara = Nothing
        mSqlDistributionPara1 = Nothing
        mRecordCountDistributionPara = 0
        mRecordCountDistributionPara1 = 0
' Normal flow falls through to this exit, which keeps execution out of the error handler below.
lblexit:
        Exit Sub
ProcError:
        ' Continues at the statement after the one that raised the error, so neither the caller
        ' nor the user is told that a step failed.
        Resume Next
    End Sub

End Module
