' Loads the saved invoice-print layout settings for the record named DEFAULTVALUE onto the
' controls of the Sk_FrmDistributionPara form. One routine opens a single ADO connection and
' selects that record from two tables, distributionparameter and distributionpara, adding a row to
' either table when its query finds none. Settings then flow one way from the current row of each
' recordset into the form: bit columns set check boxes, and text or number columns fill text
' boxes, with a null or empty value shown as an empty box. Per-column invoice settings go into
' indexed control arrays that share one index for each printed column. Afterwards the rows are
' deleted and the ADO objects closed.
Partial Module Sk_ModDistributionPara

    ''' <summary>
    ''' Takes no arguments and returns nothing. Its only effects are the values written to the
    ''' form's controls and the row changes made in the two tables. Any control it sets is
    ''' overwritten, whatever the user had typed there. So a caller that wants the stored defaults
    ''' on screen calls it once the form exists, and any edits made before the call are replaced.
    ''' </summary>
    Public Sub Sk_DefaultDistributionPara()
        ' The handler at the end does nothing but Resume Next, so a statement that raises an error
        ' is skipped and execution carries on with the statement after it. A field name that is
        ' not found in a recordset therefore leaves that one control as it was instead of stopping
        ' the load. If an Open fails, the recordset stays closed and each later read from it fails
        ' and is skipped the same way.
        On Error GoTo ErrHand
        ' One connection serves both recordsets. It is opened once before either query and closed
        ' near the end, after both recordsets are closed.
        Dim CON As ADODB.Connection
        ' RSS holds the DEFAULTVALUE row of distributionparameter, which supplies most settings.
        ' RDF holds the same key from distributionpara, which supplies a smaller set such as
        ' several style, size, align and extra-column values.
        Dim RSS As ADODB.Recordset, RDF As ADODB.Recordset
        ' SQL text for the RSS query. It is cleared again at the end along with the other locals.
        Dim STR As String = String.Empty
        ' SQL text for the RDF query, built the same way as STR but against the second table.
        Dim STR1 As String = String.Empty
        ' Row count of RSS after opening. Zero means the table has no DEFAULTVALUE row yet, so one
        ' is added.
        Dim Ctr As Integer
        ' Row count of RDF after opening, used the same way as Ctr for the second table.
        Dim J As Integer
        ' The key value that both queries filter on and that is written back into the recordname
        ' column of each row.
        Dim RecordName As String
        Dim MYFRM As Sk_FrmDistributionPara
        ' Using the form's class name as a value gives the VB default instance of that form. The
        ' settings therefore land on the instance reached through that name, not on a separate
        ' copy created elsewhere with New.
        MYFRM = Sk_FrmDistributionPara
        ' The three ADO objects are created here, before any Open, so the Is Nothing checks during
        ' cleanup always find objects to close even when an Open call failed.
        CON = New ADODB.Connection
        RSS = New ADODB.Recordset
        RDF = New ADODB.Recordset
        ' ADOStrcnn is the connection string kept outside this module. Both recordsets below run
        ' on this one open connection.
        CON.Open(ADOStrcnn)
        ' Both tables keep this parameter set under the same key, so the two rows read here belong
        ' together.
        RecordName = "DEFAULTVALUE"
        ' The stored recordname is trimmed on both sides before comparing. A value saved as "
        ' DEFAULTVALUE " with stray spaces still matches the constant key.
        STR = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & RecordName & "'"
        ' A static cursor makes RecordCount report the real number of matching rows instead of -1,
        ' which the zero test below depends on. Pessimistic locking lets the row be edited,
        ' updated and deleted through this recordset, with the lock taken at the data source when
        ' editing starts.
        RSS.Open(STR, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        ' Same key and the same trimmed comparison as the first query, but on the second table,
        ' which holds the extra settings read from RDF.
        STR1 = "Select * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & RecordName & "'"
        ' Opened with the same cursor and lock types as RSS, so J is an exact count and the row
        ' can be updated and deleted here as well.
        RDF.Open(STR1, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        ' Counts are captured before any row is added, so they show whether a DEFAULTVALUE row
        ' already existed.
        Ctr = RSS.RecordCount
        J = RDF.RecordCount
        ' With no matching row (Ctr = 0) AddNew creates one. Otherwise the current row is the
        ' first one returned. For example, with Ctr = 2 only the first row is rewritten and read;
        ' the second is left alone.
        If Ctr = 0 Then RSS.AddNew()
        ' Writing the key and calling Update either inserts the newly added row or rewrites the
        ' existing one. RSS then stays positioned on that row, and every later RSS.Fields read
        ' comes from it.
        RSS("recordname").Value = RecordName
        RSS.Update()
        ' Same add-if-missing step for the second table, so RDF also has a current row before any
        ' RDF.Fields read.
        If J = 0 Then RDF.AddNew()
        ' As with RSS, the key is written and saved, and RDF keeps that row current for the reads
        ' further down.
        RDF("recordname").Value = RecordName
        RDF.Update()

        ' Text settings are checked for DBNull before use, because converting a null database
        ' value to a string raises an error. Both a null and an empty value end up as "" in the
        ' box. For example, NULL, "" and "INVOICE" give "", "" and "INVOICE".
        If Not IsDBNull(RSS.Fields("beforeinvoicehead").Value) Then
            If RSS.Fields("beforeinvoicehead").Value.ToString <> "" Then
                MYFRM.TxtBeforeInvoicePrint.Text = RSS.Fields("beforeinvoicehead").Value
            Else
                MYFRM.TxtBeforeInvoicePrint.Text = ""
            End If
        Else
            MYFRM.TxtBeforeInvoicePrint.Text = ""
        End If
        ' Invoice heading text, handled with the same null-then-empty check, so a missing heading
        ' clears the box instead of leaving old text in it.
        If Not IsDBNull(RSS.Fields("invoicehead").Value) Then
            If RSS.Fields("invoicehead").Value.ToString <> "" Then
                MYFRM.TxtInvoicehead.Text = RSS.Fields("invoicehead").Value
            Else
                MYFRM.TxtInvoicehead.Text = ""
            End If
        Else
            MYFRM.TxtInvoicehead.Text = ""
        End If
        ' Columns with only a null check are converted to text by plain assignment. A stored
        ' number such as 3 shows as "3", and only NULL gives an empty box.
        If Not IsDBNull(RSS.Fields("Productorder").Value) Then
            MYFRM.TxtProductOrder.Text = RSS.Fields("Productorder").Value
        Else
            MYFRM.TxtProductOrder.Text = ""
        End If
        ' Position value for the amount-in-words line, shown as text. A null clears the box, like
        ' the other single-check fields.
        If Not IsDBNull(RSS.Fields("InWordsPosition").Value) Then
            MYFRM.TxtInWordsPosition.Text = RSS.Fields("InWordsPosition").Value
        Else
            MYFRM.TxtInWordsPosition.Text = ""
        End If

        ' Flag columns turn into check boxes by comparing the value with True. A stored True (bit
        ' 1) ticks the box and False (bit 0) clears it. Unlike the text fields, no DBNull check
        ' comes first.
        If RSS.Fields("productheader").Value = True Then
            MYFRM.ChkProductheader.Checked = True
        Else
            MYFRM.ChkProductheader.Checked = False
        End If

        ' Product header type, shown as text. It sits next to the productheader flag above, and
        ' the two are loaded separately.
        If Not IsDBNull(RSS.Fields("pheadertype").Value) Then
            MYFRM.TxtPheadetype.Text = RSS.Fields("pheadertype").Value
        Else
            MYFRM.TxtPheadetype.Text = ""
        End If
        ' Expiry date format string, copied as stored. A NULL or empty value leaves the box blank
        ' rather than keeping a previous entry.
        If Not IsDBNull(RSS.Fields("expdateformat").Value) Then
            If RSS.Fields("expdateformat").Value.ToString <> "" Then
                MYFRM.TxtExpdateformat.Text = RSS.Fields("expdateformat").Value
            Else
                MYFRM.TxtExpdateformat.Text = ""
            End If
        Else
            MYFRM.TxtExpdateformat.Text = ""
        End If

        ' A run of invoice-total option flags begins here, each copied to its own check box with
        ' the same True comparison. The order of these blocks does not matter because each reads
        ' and writes a different column and control.
        If RSS.Fields("casecalculation").Value = True Then
            MYFRM.Chkcasecalculation.Checked = True
        Else
            MYFRM.Chkcasecalculation.Checked = False
        End If

        If RSS.Fields("totalcases").Value = True Then
            MYFRM.Chktotalcases.Checked = True
        Else
            MYFRM.Chktotalcases.Checked = False
        End If
        If RSS.Fields("totalqty").Value = True Then
            MYFRM.ChkTotalQty.Checked = True
        Else
            MYFRM.ChkTotalQty.Checked = False
        End If
        If RSS.Fields("totalfree").Value = True Then
            MYFRM.Chktotalfree.Checked = True
        Else
            MYFRM.Chktotalfree.Checked = False
        End If
        ' Credit and payment adjustment print flags. Each is loaded independently, so ticking one
        ' on the form has no effect on the other here.
        If RSS.Fields("printcreditadj").Value = True Then
            MYFRM.ChkPrintCreditAdj.Checked = True
        Else
            MYFRM.ChkPrintCreditAdj.Checked = False
        End If
        If RSS.Fields("printpaymentadj").Value = True Then
            MYFRM.ChkPrintpaymentAdj.Checked = True
        Else
            MYFRM.ChkPrintpaymentAdj.Checked = False
        End If
        If RSS.Fields("privatemarkauto").Value = True Then
            MYFRM.Chkprivatemarkauto.Checked = True
        Else
            MYFRM.Chkprivatemarkauto.Checked = False
        End If
        ' Company-related heading flags: forcompany, companyhead and compheadapp each map to one
        ' check box.
        If RSS.Fields("forcompany").Value = True Then
            MYFRM.ChkForcompany.Checked = True
        Else
            MYFRM.ChkForcompany.Checked = False
        End If
        If RSS.Fields("companyhead").Value = True Then
            MYFRM.Chkcompanyhead.Checked = True
        Else
            MYFRM.Chkcompanyhead.Checked = False
        End If
        If RSS.Fields("compheadapp").Value = True Then
            MYFRM.Chkcompheadapp.Checked = True
        Else
            MYFRM.Chkcompheadapp.Checked = False
        End If
        If RSS.Fields("cashcredit").Value = True Then
            MYFRM.Chkcashcredit.Checked = True
        Else
            MYFRM.Chkcashcredit.Checked = False
        End If
        ' Tax and discount calculation flags. These only reflect stored values here; nothing in
        ' this routine changes any calculation.
        If RSS.Fields("Amountontax").Value = True Then
            MYFRM.Chkamountontax.Checked = True
        Else
            MYFRM.Chkamountontax.Checked = False
        End If
        If RSS.Fields("Discountbeforetax").Value = True Then
            MYFRM.ChkDiscountbeforetax.Checked = True
        Else
            MYFRM.ChkDiscountbeforetax.Checked = False
        End If
        If RSS.Fields("printoutstanding").Value = True Then
            MYFRM.ChkPrintoutstandings.Checked = True
        Else
            MYFRM.ChkPrintoutstandings.Checked = False
        End If
        ' Flags for which totals lines appear. Amounttotal, Taxtotal and Discounttotal each fill
        ' the matching check box.
        If RSS.Fields("Amounttotal").Value = True Then
            MYFRM.ChkAmounttotal.Checked = True
        Else
            MYFRM.ChkAmounttotal.Checked = False
        End If

        If RSS.Fields("Taxtotal").Value = True Then
            MYFRM.ChkTaxtotal.Checked = True
        Else
            MYFRM.ChkTaxtotal.Checked = False
        End If

        If RSS.Fields("Discounttotal").Value = True Then
            MYFRM.ChkDiscounttotal.Checked = True
        Else
            MYFRM.ChkDiscounttotal.Checked = False
        End If
        If RSS.Fields("Lessnetpayable").Value = True Then
            MYFRM.ChkLessnetpayable.Checked = True
        Else
            MYFRM.ChkLessnetpayable.Checked = False
        End If


        If RSS.Fields("FullAddress").Value = True Then
            MYFRM.ChkFulladdress.Checked = True
        Else
            MYFRM.ChkFulladdress.Checked = False
        End If

        If RSS.Fields("Actualcases").Value = True Then
            MYFRM.Chkactualcases.Checked = True
        Else
            MYFRM.Chkactualcases.Checked = False
        End If
        ' The column name contains an ampersand. Because ADO looks fields up by their name string,
        ' the character is simply part of the key and needs no escaping.
        If RSS.Fields("E&OE").Value = True Then
            MYFRM.EhkEOE.Checked = True
        Else
            MYFRM.EhkEOE.Checked = False
        End If
        If RSS.Fields("Multimrp").Value = True Then
            MYFRM.ChkMultimrp.Checked = True
        Else
            MYFRM.ChkMultimrp.Checked = False
        End If
        If RSS.Fields("Qtywithpack").Value = True Then
            MYFRM.ChkQtywithpack.Checked = True
        Else
            MYFRM.ChkQtywithpack.Checked = False
        End If
        If RSS.Fields("DisALPrint").Value = True Then
            MYFRM.ChkDisALprint.Checked = True
        Else
            MYFRM.ChkDisALprint.Checked = False
        End If
        ' NetwithoutRS, Nettotal and Printtaxtype continue the flag list with the same mapping
        ' pattern.
        If RSS.Fields("NetwithoutRS").Value = True Then
            MYFRM.ChknetwithoutRS.Checked = True
        Else
            MYFRM.ChknetwithoutRS.Checked = False
        End If
        If RSS.Fields("Nettotal").Value = True Then
            MYFRM.Chknettotal.Checked = True
        Else
            MYFRM.Chknettotal.Checked = False
        End If
        If RSS.Fields("Printtaxtype").Value = True Then
            MYFRM.Chkprinttaxtype.Checked = True
        Else
            MYFRM.Chkprinttaxtype.Checked = False
        End If
        ' Read from RDF, the second table, not RSS. A maintainer moving a column between the
        ' tables has to change which recordset is named here.
        If RDF.Fields("Productmultiline").Value = True Then
            MYFRM.ChkProductmultiline.Checked = True
        Else
            MYFRM.ChkProductmultiline.Checked = False
        End If


        ' Two print flags for the first discount, loaded back to back into their own check boxes.
        If RSS.Fields("Discount1printon").Value = True Then
            MYFRM.ChkDiscount1printon.Checked = True
        Else
            MYFRM.ChkDiscount1printon.Checked = False
        End If
        If RSS.Fields("Discount1printper").Value = True Then
            MYFRM.ChkDiscount1printper.Checked = True
        Else
            MYFRM.ChkDiscount1printper.Checked = False
        End If

        ' Another flag kept in the second table, so it is read through RDF.
        If RDF.Fields("MrpTotalWithFree").Value = True Then
            MYFRM.Chkmrptotalwithfree.Checked = True
        Else
            MYFRM.Chkmrptotalwithfree.Checked = False
        End If

        ' Subtotal line flags for tax, product discount, total, cash discount and other
        ' adjustments, all from RSS. The control names do not all follow the column names;
        ' SubTotalCashDis, for example, fills Chksubtotalcashdiscount.
        If RSS.Fields("Subtotaltax").Value = True Then
            MYFRM.Chksubtotaltax.Checked = True
        Else
            MYFRM.Chksubtotaltax.Checked = False
        End If
        If RSS.Fields("Subtotalproddiscount").Value = True Then
            MYFRM.ChkSubtotalproddiscount.Checked = True
        Else
            MYFRM.ChkSubtotalproddiscount.Checked = False
        End If
        If RSS.Fields("Subtotaltot").Value = True Then
            MYFRM.Chksubtotaltot.Checked = True
        Else
            MYFRM.Chksubtotaltot.Checked = False
        End If
        If RSS.Fields("SubTotalCashDis").Value = True Then
            MYFRM.Chksubtotalcashdiscount.Checked = True
        Else
            MYFRM.Chksubtotalcashdiscount.Checked = False
        End If
        If RSS.Fields("Subtotalotheradj").Value = True Then
            MYFRM.Subtotalotheradj.Checked = True
        Else
            MYFRM.Subtotalotheradj.Checked = False
        End If
        ' Header layout flags: a custom header, a referred-by line and a horizontal line.
        If RSS.Fields("Customhead").Value = True Then
            MYFRM.ChkCustomheader.Checked = True
        Else
            MYFRM.ChkCustomheader.Checked = False
        End If
        If RSS.Fields("headrefby").Value = True Then
            MYFRM.Chkheadrefby.Checked = True
        Else
            MYFRM.Chkheadrefby.Checked = False
        End If
        If RSS.Fields("Hline").Value = True Then
            MYFRM.Chkhline.Checked = True
        Else
            MYFRM.Chkhline.Checked = False
        End If

        ' Header size and horizontal line style are numeric or code values shown as text. Only
        ' NULL blanks them.
        If Not IsDBNull(RSS.Fields("headersize").Value) Then
            MYFRM.Txtheadersize.Text = RSS.Fields("headersize").Value
        Else
            MYFRM.Txtheadersize.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Hlinestyle").Value) Then
            MYFRM.TxtHlinestyle.Text = RSS.Fields("Hlinestyle").Value
        Else
            MYFRM.TxtHlinestyle.Text = ""
        End If
        ' Ten header text lines go into the TxtHeadLine control array, whose index is one less
        ' than the number in the column name. HeadLine1 fills TxtHeadLine(0), and HeadLine7 fills
        ' TxtHeadLine(6).
        If Not IsDBNull(RSS.Fields("HeadLine1").Value) Then
            If RSS.Fields("HeadLine1").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(0).Text = RSS.Fields("HeadLine1").Value
            Else
                MYFRM.TxtHeadLine(0).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(0).Text = ""
        End If

        ' HeadLine2 into TxtHeadLine(1), with the same null-or-empty rule as the first line.
        If Not IsDBNull(RSS.Fields("HeadLine2").Value) Then
            If RSS.Fields("HeadLine2").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(1).Text = RSS.Fields("HeadLine2").Value
            Else
                MYFRM.TxtHeadLine(1).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(1).Text = ""
        End If

        If Not IsDBNull(RSS.Fields("HeadLine3").Value) Then
            If RSS.Fields("HeadLine3").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(2).Text = RSS.Fields("HeadLine3").Value
            Else
                MYFRM.TxtHeadLine(2).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(2).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("HeadLine4").Value) Then
            If RSS.Fields("HeadLine4").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(3).Text = RSS.Fields("HeadLine4").Value
            Else
                MYFRM.TxtHeadLine(3).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(3).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("HeadLine5").Value) Then
            If RSS.Fields("HeadLine5").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(4).Text = RSS.Fields("HeadLine5").Value
            Else
                MYFRM.TxtHeadLine(4).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(4).Text = ""
        End If
        ' HeadLine6 into TxtHeadLine(5). The pattern repeats unchanged up to HeadLine10.
        If Not IsDBNull(RSS.Fields("HeadLine6").Value) Then
            If RSS.Fields("HeadLine6").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(5).Text = RSS.Fields("HeadLine6").Value
            Else
                MYFRM.TxtHeadLine(5).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(5).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("HeadLine7").Value) Then
            If RSS.Fields("HeadLine7").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(6).Text = RSS.Fields("HeadLine7").Value
            Else
                MYFRM.TxtHeadLine(6).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(6).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("HeadLine8").Value) Then
            If RSS.Fields("HeadLine8").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(7).Text = RSS.Fields("HeadLine8").Value
            Else
                MYFRM.TxtHeadLine(7).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(7).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("HeadLine9").Value) Then
            If RSS.Fields("HeadLine9").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(8).Text = RSS.Fields("HeadLine9").Value
            Else
                MYFRM.TxtHeadLine(8).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(8).Text = ""
        End If
        ' The last header line, HeadLine10, fills TxtHeadLine(9), the highest index used for this
        ' array here.
        If Not IsDBNull(RSS.Fields("HeadLine10").Value) Then
            If RSS.Fields("HeadLine10").Value.ToString <> "" Then
                MYFRM.TxtHeadLine(9).Text = RSS.Fields("HeadLine10").Value
            Else
                MYFRM.TxtHeadLine(9).Text = ""
            End If
        Else
            MYFRM.TxtHeadLine(9).Text = ""
        End If
        ' From here on, captions for document details on the invoice are each copied into a single
        ' text box: party name, invoice number and date, order number and date, challan, licence,
        ' tax numbers and so on.
        If Not IsDBNull(RSS.Fields("Partynameprint").Value) Then
            If RSS.Fields("Partynameprint").Value.ToString <> "" Then
                MYFRM.Txtpartynameprint.Text = RSS.Fields("Partynameprint").Value
            Else
                MYFRM.Txtpartynameprint.Text = ""
            End If
        Else
            MYFRM.Txtpartynameprint.Text = ""
        End If
        ' Print size for the party name is a plain value. A number like 12 shows as "12".
        If Not IsDBNull(RSS.Fields("partynameprintsize").Value) Then
            MYFRM.Txtpartynameprintsize.Text = RSS.Fields("partynameprintsize").Value
        Else
            MYFRM.Txtpartynameprintsize.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("invoicenoprint").Value) Then
            If RSS.Fields("invoicenoprint").Value.ToString <> "" Then
                MYFRM.TxtInvnoprint.Text = RSS.Fields("invoicenoprint").Value
            Else
                MYFRM.TxtInvnoprint.Text = ""
            End If
        Else
            MYFRM.TxtInvnoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("invoicedateprint").Value) Then
            If RSS.Fields("invoicedateprint").Value.ToString <> "" Then
                MYFRM.TxtInvdateprint.Text = RSS.Fields("invoicedateprint").Value
            Else
                MYFRM.TxtInvdateprint.Text = ""
            End If
        Else
            MYFRM.TxtInvdateprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ordernoprint").Value) Then
            If RSS.Fields("ordernoprint").Value.ToString <> "" Then
                MYFRM.Txtordernoprint.Text = RSS.Fields("ordernoprint").Value
            Else
                MYFRM.Txtordernoprint.Text = ""
            End If
        Else
            MYFRM.Txtordernoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("orderdateprint").Value) Then
            If RSS.Fields("orderdateprint").Value.ToString <> "" Then
                MYFRM.Txtorderdateprint.Text = RSS.Fields("orderdateprint").Value
            Else
                MYFRM.Txtorderdateprint.Text = ""
            End If
        Else
            MYFRM.Txtorderdateprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("challannoprint").Value) Then
            If RSS.Fields("challannoprint").Value.ToString <> "" Then
                MYFRM.TxtChallannoprint.Text = RSS.Fields("challannoprint").Value
            Else
                MYFRM.TxtChallannoprint.Text = ""
            End If
        Else
            MYFRM.TxtChallannoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("challandateprint").Value) Then
            If RSS.Fields("challandateprint").Value.ToString <> "" Then
                MYFRM.TxtChallandateprint.Text = RSS.Fields("challandateprint").Value
            Else
                MYFRM.TxtChallandateprint.Text = ""
            End If
        Else
            MYFRM.TxtChallandateprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("dlnoprint").Value) Then
            If RSS.Fields("dlnoprint").Value.ToString <> "" Then
                MYFRM.Txtdlnoprint.Text = RSS.Fields("dlnoprint").Value
            Else
                MYFRM.Txtdlnoprint.Text = ""
            End If
        Else
            MYFRM.Txtdlnoprint.Text = ""
        End If
        ' The column is cstprint but the box is Txtcstnoprint. Column and control names do not
        ' always match, so each pairing has to be checked on its own line.
        If Not IsDBNull(RSS.Fields("cstprint").Value) Then
            If RSS.Fields("cstprint").Value.ToString <> "" Then
                MYFRM.Txtcstnoprint.Text = RSS.Fields("cstprint").Value
            Else
                MYFRM.Txtcstnoprint.Text = ""
            End If
        Else
            MYFRM.Txtcstnoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("bstnoprint").Value) Then
            If RSS.Fields("bstnoprint").Value.ToString <> "" Then
                MYFRM.Txtbstnoprint.Text = RSS.Fields("bstnoprint").Value
            Else
                MYFRM.Txtbstnoprint.Text = ""
            End If
        Else
            MYFRM.Txtbstnoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("noofcasesprint").Value) Then
            If RSS.Fields("noofcasesprint").Value.ToString <> "" Then
                MYFRM.Txtnoofcaseprint.Text = RSS.Fields("noofcasesprint").Value
            Else
                MYFRM.Txtnoofcaseprint.Text = ""
            End If
        Else
            MYFRM.Txtnoofcaseprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("rdpermitprint").Value) Then
            If RSS.Fields("rdpermitprint").Value.ToString <> "" Then
                MYFRM.Txtrdpermitprint.Text = RSS.Fields("rdpermitprint").Value
            Else
                MYFRM.Txtrdpermitprint.Text = ""
            End If
        Else
            MYFRM.Txtrdpermitprint.Text = ""
        End If
        ' Bank, transport and freight captions follow the same null-then-empty pattern, one column
        ' to one box.
        If Not IsDBNull(RSS.Fields("bankprint").Value) Then
            If RSS.Fields("bankprint").Value.ToString <> "" Then
                MYFRM.Txtbankprint.Text = RSS.Fields("bankprint").Value
            Else
                MYFRM.Txtbankprint.Text = ""
            End If
        Else
            MYFRM.Txtbankprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("throughprint").Value) Then
            If RSS.Fields("throughprint").Value.ToString <> "" Then
                MYFRM.Txtthroughprint.Text = RSS.Fields("throughprint").Value
            Else
                MYFRM.Txtthroughprint.Text = ""
            End If
        Else
            MYFRM.Txtthroughprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("lrnoprint").Value) Then
            If RSS.Fields("lrnoprint").Value.ToString <> "" Then
                MYFRM.Txtlrnoprint.Text = RSS.Fields("lrnoprint").Value
            Else
                MYFRM.Txtlrnoprint.Text = ""
            End If
        Else
            MYFRM.Txtlrnoprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("lrdateprint").Value) Then
            If RSS.Fields("lrdateprint").Value.ToString <> "" Then
                MYFRM.Txtlrdateprint.Text = RSS.Fields("lrdateprint").Value
            Else
                MYFRM.Txtlrdateprint.Text = ""
            End If
        Else
            MYFRM.Txtlrdateprint.Text = ""
        End If
        ' The control name is spelled Txtfrieghtpaidprint while the column is freightpaidprint.
        ' Both must be used exactly as they are spelled.
        If Not IsDBNull(RSS.Fields("freightpaidprint").Value) Then
            If RSS.Fields("freightpaidprint").Value.ToString <> "" Then
                MYFRM.Txtfrieghtpaidprint.Text = RSS.Fields("freightpaidprint").Value
            Else
                MYFRM.Txtfrieghtpaidprint.Text = ""
            End If
        Else
            MYFRM.Txtfrieghtpaidprint.Text = ""
        End If
        ' Caption for discount by product, then its position in proddiscountpos, which is treated
        ' as text here.
        If Not IsDBNull(RSS.Fields("discountbyprodprint").Value) Then
            If RSS.Fields("discountbyprodprint").Value.ToString <> "" Then
                MYFRM.Txtdisbyprodprint.Text = RSS.Fields("discountbyprodprint").Value
            Else
                MYFRM.Txtdisbyprodprint.Text = ""
            End If
        Else
            MYFRM.Txtdisbyprodprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("proddiscountpos").Value) Then
            If RSS.Fields("proddiscountpos").Value.ToString <> "" Then
                MYFRM.TxtProddispos.Text = RSS.Fields("proddiscountpos").Value
            Else
                MYFRM.TxtProddispos.Text = ""
            End If
        Else
            MYFRM.TxtProddispos.Text = ""
        End If
        ' Captions for the amount lines of the totals section: amount, less discount, grand total,
        ' other adjustments, rounding and net payable.
        If Not IsDBNull(RSS.Fields("amountprint").Value) Then
            If RSS.Fields("amountprint").Value.ToString <> "" Then
                MYFRM.Txtamountprint.Text = RSS.Fields("amountprint").Value
            Else
                MYFRM.Txtamountprint.Text = ""
            End If
        Else
            MYFRM.Txtamountprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("lessdiscountprint").Value) Then
            If RSS.Fields("lessdiscountprint").Value.ToString <> "" Then
                MYFRM.TxtLessdisprint.Text = RSS.Fields("lessdiscountprint").Value
            Else
                MYFRM.TxtLessdisprint.Text = ""
            End If
        Else
            MYFRM.TxtLessdisprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("grandtotalprint").Value) Then
            If RSS.Fields("grandtotalprint").Value.ToString <> "" Then
                MYFRM.TxtGrandtotalprint.Text = RSS.Fields("grandtotalprint").Value
            Else
                MYFRM.TxtGrandtotalprint.Text = ""
            End If
        Else
            MYFRM.TxtGrandtotalprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("otheradjprint").Value) Then
            If RSS.Fields("otheradjprint").Value.ToString <> "" Then
                MYFRM.TxtOtheradjprint.Text = RSS.Fields("otheradjprint").Value
            Else
                MYFRM.TxtOtheradjprint.Text = ""
            End If
        Else
            MYFRM.TxtOtheradjprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("roundedoffprint").Value) Then
            If RSS.Fields("roundedoffprint").Value.ToString <> "" Then
                MYFRM.Txtroundedoffprint.Text = RSS.Fields("roundedoffprint").Value
            Else
                MYFRM.Txtroundedoffprint.Text = ""
            End If
        Else
            MYFRM.Txtroundedoffprint.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("netpayableprint").Value) Then
            If RSS.Fields("netpayableprint").Value.ToString <> "" Then
                MYFRM.Txtnetpayableprint.Text = RSS.Fields("netpayableprint").Value
            Else
                MYFRM.Txtnetpayableprint.Text = ""
            End If
        Else
            MYFRM.Txtnetpayableprint.Text = ""
        End If
        ' Caption for the item count, followed by its column position from noofitemcol.
        If Not IsDBNull(RSS.Fields("noofitemprint").Value) Then
            If RSS.Fields("noofitemprint").Value.ToString <> "" Then
                MYFRM.Txtnoofitemprint.Text = RSS.Fields("noofitemprint").Value
            Else
                MYFRM.Txtnoofitemprint.Text = ""
            End If
        Else
            MYFRM.Txtnoofitemprint.Text = ""
        End If
        ' Column position for the item count. Only a null value blanks the box.
        If Not IsDBNull(RSS.Fields("noofitemcol").Value) Then
            MYFRM.Txtnoofitemcol.Text = RSS.Fields("noofitemcol").Value
        Else
            MYFRM.Txtnoofitemcol.Text = ""
        End If
        ' Captions for up to five discount lines, discount1print to discount5print. Each fills its
        ' own box, and txtdiscount2print is written with a lower-case t.
        If Not IsDBNull(RSS.Fields("discount1print").Value) Then
            If RSS.Fields("discount1print").Value.ToString <> "" Then
                MYFRM.Txtdiscount1print.Text = RSS.Fields("discount1print").Value
            Else
                MYFRM.Txtdiscount1print.Text = ""
            End If
        Else
            MYFRM.Txtdiscount1print.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discount2print").Value) Then
            If RSS.Fields("discount2print").Value.ToString <> "" Then
                MYFRM.txtdiscount2print.Text = RSS.Fields("discount2print").Value
            Else
                MYFRM.txtdiscount2print.Text = ""
            End If
        Else
            MYFRM.txtdiscount2print.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discount3print").Value) Then
            If RSS.Fields("discount3print").Value.ToString <> "" Then
                MYFRM.Txtdiscount3print.Text = RSS.Fields("discount3print").Value
            Else
                MYFRM.Txtdiscount3print.Text = ""
            End If
        Else
            MYFRM.Txtdiscount3print.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discount4print").Value) Then
            If RSS.Fields("discount4print").Value.ToString <> "" Then
                MYFRM.Txtdiscount4print.Text = RSS.Fields("discount4print").Value
            Else
                MYFRM.Txtdiscount4print.Text = ""
            End If
        Else
            MYFRM.Txtdiscount4print.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discount5print").Value) Then
            If RSS.Fields("discount5print").Value.ToString <> "" Then
                MYFRM.Txtdiscount5print.Text = RSS.Fields("discount5print").Value
            Else
                MYFRM.Txtdiscount5print.Text = ""
            End If
        Else
            MYFRM.Txtdiscount5print.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("RemarksPrint").Value) Then
            If RSS.Fields("RemarksPrint").Value.ToString <> "" Then
                MYFRM.Txtremarksprint.Text = RSS.Fields("RemarksPrint").Value
            Else
                MYFRM.Txtremarksprint.Text = ""
            End If
        Else
            MYFRM.Txtremarksprint.Text = ""
        End If
        ' Remarks style and intimation type are single-check fields, converted to text as stored.
        If Not IsDBNull(RSS.Fields("RemarksStyle").Value) Then
            MYFRM.Txtremarksstyle.Text = RSS.Fields("RemarksStyle").Value
        Else
            MYFRM.Txtremarksstyle.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("IntimationType").Value) Then
            MYFRM.Txtintimationtype.Text = RSS.Fields("IntimationType").Value
        Else
            MYFRM.Txtintimationtype.Text = ""
        End If
        ' Caption for the intimation line. A NULL or empty value clears the box.
        If Not IsDBNull(RSS.Fields("IntimationPrintName").Value) Then
            If RSS.Fields("IntimationPrintName").Value.ToString <> "" Then
                MYFRM.Txtintimationprint.Text = RSS.Fields("IntimationPrintName").Value
            Else
                MYFRM.Txtintimationprint.Text = ""
            End If
        Else
            MYFRM.Txtintimationprint.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("RemarksPrint").Value) Then
            If RSS.Fields("RemarksPrint").Value.ToString <> "" Then
                MYFRM.Txtremarksprint.Text = RSS.Fields("RemarksPrint").Value
            Else
                MYFRM.Txtremarksprint.Text = ""
            End If
        Else
            MYFRM.Txtremarksprint.Text = ""
        End If
        ' Invoice print number, actual rate column and actual rate scheme: each value is shown as
        ' text with a null check only.
        If Not IsDBNull(RSS.Fields("invoiceprintno").Value) Then
            MYFRM.Txtinvoiceprintno.Text = RSS.Fields("invoiceprintno").Value
        Else
            MYFRM.Txtinvoiceprintno.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("actualratecol").Value) Then
            MYFRM.Txtactualratecol.Text = RSS.Fields("actualratecol").Value
        Else
            MYFRM.Txtactualratecol.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("actualratescheme").Value) Then
            MYFRM.TxtActualratesscheme.Text = RSS.Fields("actualratescheme").Value
        Else
            MYFRM.TxtActualratesscheme.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("netdiscvalue").Value) Then
            If RSS.Fields("netdiscvalue").Value.ToString <> "" Then
                MYFRM.Txtremarksprint.Text = RSS.Fields("netdiscvalue").Value
            Else
                MYFRM.Txtremarksprint.Text = ""
            End If
        Else
            MYFRM.Txtremarksprint.Text = ""
        End If


        ' Positions for the total value, the quantity/free/lot figure and the tax total column,
        ' each in its own box.
        If Not IsDBNull(RSS.Fields("totalvaluepos").Value) Then
            MYFRM.Txttotalvaluepos.Text = RSS.Fields("totalvaluepos").Value
        Else
            MYFRM.Txttotalvaluepos.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("QtyFreeLot").Value) Then
            MYFRM.TxtQtyfreeLot.Text = RSS.Fields("QtyFreeLot").Value
        Else
            MYFRM.TxtQtyfreeLot.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("TaxTotalCol").Value) Then
            MYFRM.TxtTaxtotalcol.Text = RSS.Fields("TaxTotalCol").Value
        Else
            MYFRM.TxtTaxtotalcol.Text = ""
        End If
        ' Per-column settings start here. ChkParticulars(i) ticks column i, TxtPrint(i) holds its
        ' caption, TxtPos(i) its position, and where present TxtSize(i), TxtAlign(i) and
        ' TxtStyle(i) hold its size, alignment and style. The serial number column uses index 0
        ' and fills only the check, caption and position.
        If RSS.Fields("Sno").Value = True Then
            MYFRM.ChkParticulars(0).Checked = True
        Else
            MYFRM.ChkParticulars(0).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("Snoprint").Value) Then
            If RSS.Fields("Snoprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(0).Text = RSS.Fields("Snoprint").Value
            Else
                MYFRM.TxtPrint(0).Text = ""
            End If
        Else
            MYFRM.TxtPrint(0).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Snocol").Value) Then
            MYFRM.TxtPos(0).Text = RSS.Fields("Snocol").Value
        Else
            MYFRM.TxtPos(0).Text = ""
        End If
        ' Product column, index 1. It adds a print size in TxtSize(1) to the usual check, caption
        ' and position.
        If RSS.Fields("Product").Value = True Then
            MYFRM.ChkParticulars(1).Checked = True
        Else
            MYFRM.ChkParticulars(1).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("Productprint").Value) Then
            If RSS.Fields("Productprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(1).Text = RSS.Fields("Productprint").Value
            Else
                MYFRM.TxtPrint(1).Text = ""
            End If
        Else
            MYFRM.TxtPrint(1).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Productcol").Value) Then
            MYFRM.TxtPos(1).Text = RSS.Fields("Productcol").Value
        Else
            MYFRM.TxtPos(1).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Productprintsize").Value) Then
            MYFRM.TxtSize(1).Text = RSS.Fields("Productprintsize").Value
        Else
            MYFRM.TxtSize(1).Text = ""
        End If
        ' Product code column, index 2. It fills all six arrays, and its style comes from the
        ' second table.
        If RSS.Fields("ProductCode").Value = True Then
            MYFRM.ChkParticulars(2).Checked = True
        Else
            MYFRM.ChkParticulars(2).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("ProductCodeprint").Value) Then
            If RSS.Fields("ProductCodeprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(2).Text = RSS.Fields("ProductCodeprint").Value
            Else
                MYFRM.TxtPrint(2).Text = ""
            End If
        Else
            MYFRM.TxtPrint(2).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ProductCodecol").Value) Then
            MYFRM.TxtPos(2).Text = RSS.Fields("ProductCodecol").Value
        Else
            MYFRM.TxtPos(2).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ProductCodeprintsize").Value) Then
            MYFRM.TxtSize(2).Text = RSS.Fields("ProductCodeprintsize").Value
        Else
            MYFRM.TxtSize(2).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ProductCodeAlign").Value) Then
            If RSS.Fields("ProductCodeAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(2).Text = RSS.Fields("ProductCodeAlign").Value
            Else
                MYFRM.TxtAlign(2).Text = ""
            End If
        Else
            MYFRM.TxtAlign(2).Text = ""
        End If
        ' This style value is read from RDF while the rest of index 2 comes from RSS. A row
        ' missing from either table affects only the part it supplies.
        If Not IsDBNull(RDF.Fields("ProductCodestyle").Value) Then
            MYFRM.TxtStyle(2).Text = RDF.Fields("ProductCodestyle").Value
        Else
            MYFRM.TxtStyle(2).Text = ""
        End If

        ' Manufacturer column, index 3, with a size from RSS and a style from RDF's mfgPrintstyle.
        If RSS.Fields("Mfg").Value = True Then
            MYFRM.ChkParticulars(3).Checked = True
        Else
            MYFRM.ChkParticulars(3).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("mfgprint").Value) Then
            If RSS.Fields("mfgprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(3).Text = RSS.Fields("mfgprint").Value
            Else
                MYFRM.TxtPrint(3).Text = ""
            End If
        Else
            MYFRM.TxtPrint(3).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("mfgcol").Value) Then
            MYFRM.TxtPos(3).Text = RSS.Fields("mfgcol").Value
        Else
            MYFRM.TxtPos(3).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("mfgprintsize").Value) Then
            MYFRM.TxtSize(3).Text = RSS.Fields("mfgprintsize").Value
        Else
            MYFRM.TxtSize(3).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("mfgPrintstyle").Value) Then
            MYFRM.TxtStyle(3).Text = RDF.Fields("mfgPrintstyle").Value
        Else
            MYFRM.TxtStyle(3).Text = ""
        End If


        ' Pack column, index 4. Its caption column is packingprint, not packprint, while the
        ' position and size use the pack prefix.
        If RSS.Fields("pack").Value = True Then
            MYFRM.ChkParticulars(4).Checked = True
        Else
            MYFRM.ChkParticulars(4).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("packingprint").Value) Then
            If RSS.Fields("packingprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(4).Text = RSS.Fields("packingprint").Value
            Else
                MYFRM.TxtPrint(4).Text = ""
            End If
        Else
            MYFRM.TxtPrint(4).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("packcol").Value) Then
            MYFRM.TxtPos(4).Text = RSS.Fields("packcol").Value
        Else
            MYFRM.TxtPos(4).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("packprintsize").Value) Then
            MYFRM.TxtSize(4).Text = RSS.Fields("packprintsize").Value
        Else
            MYFRM.TxtSize(4).Text = ""
        End If
        ' MRP column, index 5. Check, caption and position come from RSS and the style from RDF;
        ' TxtSize(5) is not touched.
        If RSS.Fields("mrp").Value = True Then
            MYFRM.ChkParticulars(5).Checked = True
        Else
            MYFRM.ChkParticulars(5).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("mrpprint").Value) Then
            If RSS.Fields("mrpprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(5).Text = RSS.Fields("mrpprint").Value
            Else
                MYFRM.TxtPrint(5).Text = ""
            End If
        Else
            MYFRM.TxtPrint(5).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("mrpcol").Value) Then
            MYFRM.TxtPos(5).Text = RSS.Fields("mrpcol").Value
        Else
            MYFRM.TxtPos(5).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("mrpstyle").Value) Then
            MYFRM.TxtStyle(5).Text = RDF.Fields("mrpstyle").Value
        Else
            MYFRM.TxtStyle(5).Text = ""
        End If

        ' Sale rate column, index 6. The flag, caption and position come from RSS, while size,
        ' alignment and style all come from RDF.
        If RSS.Fields("salerate").Value = True Then
            MYFRM.ChkParticulars(6).Checked = True
        Else
            MYFRM.ChkParticulars(6).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("salerateprint").Value) Then
            If RSS.Fields("salerateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(6).Text = RSS.Fields("salerateprint").Value
            Else
                MYFRM.TxtPrint(6).Text = ""
            End If
        Else
            MYFRM.TxtPrint(6).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("saleratecol").Value) Then
            MYFRM.TxtPos(6).Text = RSS.Fields("saleratecol").Value
        Else
            MYFRM.TxtPos(6).Text = ""
        End If
        ' Size for index 6 is read from RDF's salerateprintsize, not from a column in RSS.
        If Not IsDBNull(RDF.Fields("salerateprintsize").Value) Then
            MYFRM.TxtSize(6).Text = RDF.Fields("salerateprintsize").Value
        Else
            MYFRM.TxtSize(6).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("salerateAlign").Value) Then
            If RDF.Fields("salerateAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(6).Text = RDF.Fields("salerateAlign").Value
            Else
                MYFRM.TxtAlign(6).Text = ""
            End If
        Else
            MYFRM.TxtAlign(6).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("saleratestyle").Value) Then
            MYFRM.TxtStyle(6).Text = RDF.Fields("saleratestyle").Value
        Else
            MYFRM.TxtStyle(6).Text = ""
        End If

        ' Trade rate column, index 7, split the same way as sale rate: RSS for flag, caption and
        ' position, RDF for size, align and style.
        If RSS.Fields("traderate").Value = True Then
            MYFRM.ChkParticulars(7).Checked = True
        Else
            MYFRM.ChkParticulars(7).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("traderateprint").Value) Then
            If RSS.Fields("traderateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(7).Text = RSS.Fields("traderateprint").Value
            Else
                MYFRM.TxtPrint(7).Text = ""
            End If
        Else
            MYFRM.TxtPrint(7).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("traderatecol").Value) Then
            MYFRM.TxtPos(7).Text = RSS.Fields("traderatecol").Value
        Else
            MYFRM.TxtPos(7).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("traderateprintsize").Value) Then
            MYFRM.TxtSize(7).Text = RDF.Fields("traderateprintsize").Value
        Else
            MYFRM.TxtSize(7).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("traderateAlign").Value) Then
            If RDF.Fields("traderateAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(7).Text = RDF.Fields("traderateAlign").Value
            Else
                MYFRM.TxtAlign(7).Text = ""
            End If
        Else
            MYFRM.TxtAlign(7).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("traderatestyle").Value) Then
            MYFRM.TxtStyle(7).Text = RDF.Fields("traderatestyle").Value
        Else
            MYFRM.TxtStyle(7).Text = ""
        End If

        ' The flag for index 8 is read from RDF into ChkParticulars(8) like the other column
        ' flags.
        If RDF.Fields("InstRate").Value = True Then
            MYFRM.ChkParticulars(8).Checked = True
        Else
            MYFRM.ChkParticulars(8).Checked = False
        End If
        If LTrim(RTrim(MYFRM.TxtPrint(8).Text)) <> "" Then
            RDF.Fields("InstRatePrint").Value = LTrim(RTrim(MYFRM.TxtPrint(8).Text))
        Else
            RDF.Fields("InstRatePrint").Value = System.DBNull.Value
        End If
        RDF.Fields("InstRateCol").Value = Val(MYFRM.TxtPos(8).Text)
        RDF.Fields("InstRatePrintSize").Value = Val(MYFRM.TxtSize(8).Text)

        ' Net sale rate column, index 9. Its style comes from RDF's NetRateStyle, and no size or
        ' alignment is loaded.
        If RSS.Fields("netsalerate").Value = True Then
            MYFRM.ChkParticulars(9).Checked = True
        Else
            MYFRM.ChkParticulars(9).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("netsalerateprint").Value) Then
            If RSS.Fields("netsalerateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(9).Text = RSS.Fields("netsalerateprint").Value
            Else
                MYFRM.TxtPrint(9).Text = ""
            End If
        Else
            MYFRM.TxtPrint(9).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("netsaleratecol").Value) Then
            MYFRM.TxtPos(9).Text = RSS.Fields("netsaleratecol").Value
        Else
            MYFRM.TxtPos(9).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("NetRateStyle").Value) Then
            MYFRM.TxtStyle(9).Text = RDF.Fields("NetRateStyle").Value
        Else
            MYFRM.TxtStyle(9).Text = ""
        End If

        ' Excise column, index 10, read entirely from RDF: flag, caption, position and size.
        If RDF.Fields("Excise").Value = True Then
            MYFRM.ChkParticulars(10).Checked = True
        Else
            MYFRM.ChkParticulars(10).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("ExcisePrint").Value) Then
            If RDF.Fields("ExcisePrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(10).Text = RDF.Fields("ExcisePrint").Value
            Else
                MYFRM.TxtPrint(10).Text = ""
            End If
        Else
            MYFRM.TxtPrint(10).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("ExciseCol").Value) Then
            MYFRM.TxtPos(10).Text = RDF.Fields("ExciseCol").Value
        Else
            MYFRM.TxtPos(10).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("ExcisePrintSize").Value) Then
            MYFRM.TxtSize(10).Text = RDF.Fields("ExcisePrintSize").Value
        Else
            MYFRM.TxtSize(10).Text = ""
        End If

        ' Manufacturing date column, index 11, with flag, caption and position only.
        If RSS.Fields("mfgdate").Value = True Then
            MYFRM.ChkParticulars(11).Checked = True
        Else
            MYFRM.ChkParticulars(11).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("mfgdateprint").Value) Then
            If RSS.Fields("mfgdateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(11).Text = RSS.Fields("mfgdateprint").Value
            Else
                MYFRM.TxtPrint(11).Text = ""
            End If
        Else
            MYFRM.TxtPrint(11).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("mfgdatecol").Value) Then
            MYFRM.TxtPos(11).Text = RSS.Fields("mfgdatecol").Value
        Else
            MYFRM.TxtPos(11).Text = ""
        End If


        ' Expiry date column, index 12, same three values as index 11. The date format itself was
        ' loaded earlier into TxtExpdateformat.
        If RSS.Fields("expdate").Value = True Then
            MYFRM.ChkParticulars(12).Checked = True
        Else
            MYFRM.ChkParticulars(12).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("expdateprint").Value) Then
            If RSS.Fields("expdateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(12).Text = RSS.Fields("expdateprint").Value
            Else
                MYFRM.TxtPrint(12).Text = ""
            End If
        Else
            MYFRM.TxtPrint(12).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("expdatecol").Value) Then
            MYFRM.TxtPos(12).Text = RSS.Fields("expdatecol").Value
        Else
            MYFRM.TxtPos(12).Text = ""
        End If


        ' Rack column, index 13, read entirely from RDF, including a print size.
        If RDF.Fields("Rack").Value = True Then
            MYFRM.ChkParticulars(13).Checked = True
        Else
            MYFRM.ChkParticulars(13).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("RackPrintName").Value) Then
            If RDF.Fields("RackPrintName").Value.ToString <> "" Then
                MYFRM.TxtPrint(13).Text = RDF.Fields("RackPrintName").Value
            Else
                MYFRM.TxtPrint(13).Text = ""
            End If
        Else
            MYFRM.TxtPrint(13).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("RackCol").Value) Then
            MYFRM.TxtPos(13).Text = RDF.Fields("RackCol").Value
        Else
            MYFRM.TxtPos(13).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("RackPrintSize").Value) Then
            MYFRM.TxtSize(13).Text = RDF.Fields("RackPrintSize").Value
        Else
            MYFRM.TxtSize(13).Text = ""
        End If

        ' Batch column, index 14, with flag, caption and position from RSS.
        If RSS.Fields("batch").Value = True Then
            MYFRM.ChkParticulars(14).Checked = True
        Else
            MYFRM.ChkParticulars(14).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("batchprint").Value) Then
            If RSS.Fields("batchprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(14).Text = RSS.Fields("batchprint").Value
            Else
                MYFRM.TxtPrint(14).Text = ""
            End If
        Else
            MYFRM.TxtPrint(14).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("batchcol").Value) Then
            MYFRM.TxtPos(14).Text = RSS.Fields("batchcol").Value
        Else
            MYFRM.TxtPos(14).Text = ""
        End If


        ' A second batch-related column, index 15, kept apart from index 14. It has its own name,
        ' position, size and alignment, all from RSS.
        If RSS.Fields("BatchToPrint").Value = True Then
            MYFRM.ChkParticulars(15).Checked = True
        Else
            MYFRM.ChkParticulars(15).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("BatchToPrintName").Value) Then
            If RSS.Fields("BatchToPrintName").Value.ToString <> "" Then
                MYFRM.TxtPrint(15).Text = RSS.Fields("BatchToPrintName").Value
            Else
                MYFRM.TxtPrint(15).Text = ""
            End If
        Else
            MYFRM.TxtPrint(15).Text = ""
        End If

        If Not IsDBNull(RSS.Fields("BatchToPrintCol").Value) Then
            MYFRM.TxtPos(15).Text = RSS.Fields("BatchToPrintCol").Value
        Else
            MYFRM.TxtPos(15).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("BatchToPrintNameSize").Value) Then
            MYFRM.TxtSize(15).Text = RSS.Fields("BatchToPrintNameSize").Value
        Else
            MYFRM.TxtSize(15).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("BatchToPrintAlign").Value) Then
            If RSS.Fields("BatchToPrintAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(15).Text = RSS.Fields("BatchToPrintAlign").Value
            Else
                MYFRM.TxtAlign(15).Text = ""
            End If
        Else
            MYFRM.TxtAlign(15).Text = ""
        End If


        ' Quantity column, index 16. It adds an alignment from qtyalign, with the same
        ' null-or-empty rule as the captions.
        If RSS.Fields("qty").Value = True Then
            MYFRM.ChkParticulars(16).Checked = True
        Else
            MYFRM.ChkParticulars(16).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("qtyprint").Value) Then
            If RSS.Fields("qtyprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(16).Text = RSS.Fields("qtyprint").Value
            Else
                MYFRM.TxtPrint(16).Text = ""
            End If
        Else
            MYFRM.TxtPrint(16).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("qtycol").Value) Then
            MYFRM.TxtPos(16).Text = RSS.Fields("qtycol").Value
        Else
            MYFRM.TxtPos(16).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("qtyalign").Value) Then
            If RSS.Fields("qtyalign").Value.ToString <> "" Then
                MYFRM.TxtAlign(16).Text = RSS.Fields("qtyalign").Value
            Else
                MYFRM.TxtAlign(16).Text = ""
            End If
        Else
            MYFRM.TxtAlign(16).Text = ""
        End If

        ' Free quantity column, index 17, with flag, caption and position.
        If RSS.Fields("free").Value = True Then
            MYFRM.ChkParticulars(17).Checked = True
        Else
            MYFRM.ChkParticulars(17).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("freeprint").Value) Then
            If RSS.Fields("freeprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(17).Text = RSS.Fields("freeprint").Value
            Else
                MYFRM.TxtPrint(17).Text = ""
            End If
        Else
            MYFRM.TxtPrint(17).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("freecol").Value) Then
            MYFRM.TxtPos(17).Text = RSS.Fields("freecol").Value
        Else
            MYFRM.TxtPos(17).Text = ""
        End If

        ' RplQty column, index 18, read entirely from RDF, including size and alignment.
        If RDF.Fields("RplQty").Value = True Then
            MYFRM.ChkParticulars(18).Checked = True
        Else
            MYFRM.ChkParticulars(18).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("RplQtyPrint").Value) Then
            If RDF.Fields("RplQtyPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(18).Text = RDF.Fields("RplQtyPrint").Value
            Else
                MYFRM.TxtPrint(18).Text = ""
            End If
        Else
            MYFRM.TxtPrint(18).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("RplQtyCol").Value) Then
            MYFRM.TxtPos(18).Text = RDF.Fields("RplQtyCol").Value
        Else
            MYFRM.TxtPos(18).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("RplQtyPrintSize").Value) Then
            MYFRM.TxtSize(18).Text = RDF.Fields("RplQtyPrintSize").Value
        Else
            MYFRM.TxtSize(18).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("RplQtyAlign").Value) Then
            If RDF.Fields("RplQtyAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(18).Text = RDF.Fields("RplQtyAlign").Value
            Else
                MYFRM.TxtAlign(18).Text = ""
            End If
        Else
            MYFRM.TxtAlign(18).Text = ""
        End If

        ' Packed quantity column, index 19, from RSS with size and alignment.
        If RSS.Fields("PackQty").Value = True Then
            MYFRM.ChkParticulars(19).Checked = True
        Else
            MYFRM.ChkParticulars(19).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("PackQtyPrint").Value) Then
            If RSS.Fields("PackQtyPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(19).Text = RSS.Fields("PackQtyPrint").Value
            Else
                MYFRM.TxtPrint(19).Text = ""
            End If
        Else
            MYFRM.TxtPrint(19).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("PackQtyCol").Value) Then
            MYFRM.TxtPos(19).Text = RSS.Fields("PackQtyCol").Value
        Else
            MYFRM.TxtPos(19).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("PackQtyPrintSize").Value) Then
            MYFRM.TxtSize(19).Text = RSS.Fields("PackQtyPrintSize").Value
        Else
            MYFRM.TxtSize(19).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("PackQtyAlign").Value) Then
            If RSS.Fields("PackQtyAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(19).Text = RSS.Fields("PackQtyAlign").Value
            Else
                MYFRM.TxtAlign(19).Text = ""
            End If
        Else
            MYFRM.TxtAlign(19).Text = ""
        End If

        ' Tax rate column, index 20. Size and alignment come from TaxPrintSize and TaxAlign, which
        ' do not carry the taxrate prefix used by the flag, caption and position.
        If RSS.Fields("taxrate").Value = True Then
            MYFRM.ChkParticulars(20).Checked = True
        Else
            MYFRM.ChkParticulars(20).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("taxrateprint").Value) Then
            If RSS.Fields("taxrateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(20).Text = RSS.Fields("taxrateprint").Value
            Else
                MYFRM.TxtPrint(20).Text = ""
            End If
        Else
            MYFRM.TxtPrint(20).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("taxratecol").Value) Then
            MYFRM.TxtPos(20).Text = RSS.Fields("taxratecol").Value
        Else
            MYFRM.TxtPos(20).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("TaxPrintSize").Value) Then
            MYFRM.TxtSize(20).Text = RSS.Fields("TaxPrintSize").Value
        Else
            MYFRM.TxtSize(20).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("TaxAlign").Value) Then
            If RSS.Fields("TaxAlign").Value.ToString <> "" Then
                MYFRM.TxtAlign(20).Text = RSS.Fields("TaxAlign").Value
            Else
                MYFRM.TxtAlign(20).Text = ""
            End If
        Else
            MYFRM.TxtAlign(20).Text = ""
        End If

        ' Discount rate column, index 21, and amount column, index 22, each with flag, caption and
        ' position only.
        If RSS.Fields("discountrate").Value = True Then
            MYFRM.ChkParticulars(21).Checked = True
        Else
            MYFRM.ChkParticulars(21).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("discountrateprint").Value) Then
            If RSS.Fields("discountrateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(21).Text = RSS.Fields("discountrateprint").Value
            Else
                MYFRM.TxtPrint(21).Text = ""
            End If
        Else
            MYFRM.TxtPrint(21).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discountratecol").Value) Then
            MYFRM.TxtPos(21).Text = RSS.Fields("discountratecol").Value
        Else
            MYFRM.TxtPos(21).Text = ""
        End If

        If RSS.Fields("amountrate").Value = True Then
            MYFRM.ChkParticulars(22).Checked = True
        Else
            MYFRM.ChkParticulars(22).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("amountrateprint").Value) Then
            If RSS.Fields("amountrateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(22).Text = RSS.Fields("amountrateprint").Value
            Else
                MYFRM.TxtPrint(22).Text = ""
            End If
        Else
            MYFRM.TxtPrint(22).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("amountratecol").Value) Then
            MYFRM.TxtPos(22).Text = RSS.Fields("amountratecol").Value
        Else
            MYFRM.TxtPos(22).Text = ""
        End If

        ' Godown column, index 23, read entirely from RDF.
        If RDF.Fields("Godown").Value = True Then
            MYFRM.ChkParticulars(23).Checked = True
        Else
            MYFRM.ChkParticulars(23).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("GodownPrintName").Value) Then
            If RDF.Fields("GodownPrintName").Value.ToString <> "" Then
                MYFRM.TxtPrint(23).Text = RDF.Fields("GodownPrintName").Value
            Else
                MYFRM.TxtPrint(23).Text = ""
            End If
        Else
            MYFRM.TxtPrint(23).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("GodownCol").Value) Then
            MYFRM.TxtPos(23).Text = RDF.Fields("GodownCol").Value
        Else
            MYFRM.TxtPos(23).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("GodownPrintSize").Value) Then
            MYFRM.TxtSize(23).Text = RDF.Fields("GodownPrintSize").Value
        Else
            MYFRM.TxtSize(23).Text = ""
        End If

        ' DiscountRsQty column, index 24, from RDF. Index 25 just below is the similar DiscountRs
        ' column, which is read from RSS instead.
        If RDF.Fields("DiscountRsQty").Value = True Then
            MYFRM.ChkParticulars(24).Checked = True
        Else
            MYFRM.ChkParticulars(24).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("DiscountRsQtyPrint").Value) Then
            If RDF.Fields("DiscountRsQtyPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(24).Text = RDF.Fields("DiscountRsQtyPrint").Value
            Else
                MYFRM.TxtPrint(24).Text = ""
            End If
        Else
            MYFRM.TxtPrint(24).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("DiscountRsQtyCol").Value) Then
            MYFRM.TxtPos(24).Text = RDF.Fields("DiscountRsQtyCol").Value
        Else
            MYFRM.TxtPos(24).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("DiscountRsqtyprintsize").Value) Then
            MYFRM.TxtSize(24).Text = RDF.Fields("DiscountRsqtyprintsize").Value
        Else
            MYFRM.TxtSize(24).Text = ""
        End If

        ' DiscountRs column, index 25, with flag, caption, position and size from RSS.
        If RSS.Fields("DiscountRs").Value = True Then
            MYFRM.ChkParticulars(25).Checked = True
        Else
            MYFRM.ChkParticulars(25).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("DiscountRsPrint").Value) Then
            If RSS.Fields("DiscountRsPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(25).Text = RSS.Fields("DiscountRsPrint").Value
            Else
                MYFRM.TxtPrint(25).Text = ""
            End If
        Else
            MYFRM.TxtPrint(25).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("DiscountRsCol").Value) Then
            MYFRM.TxtPos(25).Text = RSS.Fields("DiscountRsCol").Value
        Else
            MYFRM.TxtPos(25).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("DiscountRsPrintSize").Value) Then
            MYFRM.TxtSize(25).Text = RSS.Fields("DiscountRsPrintSize").Value
        Else
            MYFRM.TxtSize(25).Text = ""
        End If

        ' DisForNet column, index 26, from RDF with flag, caption, position and size.
        If RDF.Fields("DisForNet").Value = True Then
            MYFRM.ChkParticulars(26).Checked = True
        Else
            MYFRM.ChkParticulars(26).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("DisForNetPrint").Value) Then
            If RDF.Fields("DisForNetPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(26).Text = RDF.Fields("DisForNetPrint").Value
            Else
                MYFRM.TxtPrint(26).Text = ""
            End If
        Else
            MYFRM.TxtPrint(26).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("DisForNetCol").Value) Then
            MYFRM.TxtPos(26).Text = RDF.Fields("DisForNetCol").Value
        Else
            MYFRM.TxtPos(26).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("DisForNetPrintSize").Value) Then
            MYFRM.TxtSize(26).Text = RDF.Fields("DisForNetPrintSize").Value
        Else
            MYFRM.TxtSize(26).Text = ""
        End If

        ' FreeAmt column, index 27, from RDF. Its FreeAmtType value goes into the style box
        ' TxtStyle(27).
        If RDF.Fields("FreeAmt").Value = True Then
            MYFRM.ChkParticulars(27).Checked = True
        Else
            MYFRM.ChkParticulars(27).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("FreeAmtPrint").Value) Then
            If RDF.Fields("FreeAmtPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(27).Text = RDF.Fields("FreeAmtPrint").Value
            Else
                MYFRM.TxtPrint(27).Text = ""
            End If
        Else
            MYFRM.TxtPrint(27).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("FreeAmtCol").Value) Then
            MYFRM.TxtPos(27).Text = RDF.Fields("FreeAmtCol").Value
        Else
            MYFRM.TxtPos(27).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("FreeAmtPrintSize").Value) Then
            MYFRM.TxtSize(27).Text = RDF.Fields("FreeAmtPrintSize").Value
        Else
            MYFRM.TxtSize(27).Text = ""
        End If
        ' The type value is placed in the style array slot for index 27. Any code reading
        ' TxtStyle(27) receives FreeAmtType.
        If Not IsDBNull(RDF.Fields("FreeAmtType").Value) Then
            MYFRM.TxtStyle(27).Text = RDF.Fields("FreeAmtType").Value
        Else
            MYFRM.TxtStyle(27).Text = ""
        End If

        ' Leakage column, index 28, and short column, index 29, each with flag, caption and
        ' position from RSS.
        If RSS.Fields("leakage").Value = True Then
            MYFRM.ChkParticulars(28).Checked = True
        Else
            MYFRM.ChkParticulars(28).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("leakageprint").Value) Then
            If RSS.Fields("leakageprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(28).Text = RSS.Fields("leakageprint").Value
            Else
                MYFRM.TxtPrint(28).Text = ""
            End If
        Else
            MYFRM.TxtPrint(28).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("leakagecol").Value) Then
            MYFRM.TxtPos(28).Text = RSS.Fields("leakagecol").Value
        Else
            MYFRM.TxtPos(28).Text = ""
        End If

        If RSS.Fields("short").Value = True Then
            MYFRM.ChkParticulars(29).Checked = True
        Else
            MYFRM.ChkParticulars(29).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("shortprint").Value) Then
            If RSS.Fields("shortprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(29).Text = RSS.Fields("shortprint").Value
            Else
                MYFRM.TxtPrint(29).Text = ""
            End If
        Else
            MYFRM.TxtPrint(29).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("shortcol").Value) Then
            MYFRM.TxtPos(29).Text = RSS.Fields("shortcol").Value
        Else
            MYFRM.TxtPos(29).Text = ""
        End If
        ' Cases column, index 30, from RSS with flag, caption and position.
        If RSS.Fields("cases").Value = True Then
            MYFRM.ChkParticulars(30).Checked = True
        Else
            MYFRM.ChkParticulars(30).Checked = False
        End If

        If Not IsDBNull(RSS.Fields("casesprint").Value) Then
            If RSS.Fields("casesprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(30).Text = RSS.Fields("casesprint").Value
            Else
                MYFRM.TxtPrint(30).Text = ""
            End If
        Else
            MYFRM.TxtPrint(30).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("casescol").Value) Then
            MYFRM.TxtPos(30).Text = RSS.Fields("casescol").Value
        Else
            MYFRM.TxtPos(30).Text = ""
        End If




        ' PackInv column, index 31, with the same three values from RSS.
        If RSS.Fields("PackInv").Value = True Then
            MYFRM.ChkParticulars(31).Checked = True
        Else
            MYFRM.ChkParticulars(31).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("PackInvPrint").Value) Then
            If RSS.Fields("PackInvPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(31).Text = RSS.Fields("PackInvPrint").Value
            Else
                MYFRM.TxtPrint(31).Text = ""
            End If
        Else
            MYFRM.TxtPrint(31).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("PackInvCol").Value) Then
            MYFRM.TxtPos(31).Text = RSS.Fields("PackInvCol").Value
        Else
            MYFRM.TxtPos(31).Text = ""
        End If

        ' MrpTotal column, index 32, read entirely from RDF, with size and style.
        If RDF.Fields("MrpTotal").Value = True Then
            MYFRM.ChkParticulars(32).Checked = True
        Else
            MYFRM.ChkParticulars(32).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("MrpTotalPrint").Value) Then
            If RDF.Fields("MrpTotalPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(32).Text = RDF.Fields("MrpTotalPrint").Value
            Else
                MYFRM.TxtPrint(32).Text = ""
            End If
        Else
            MYFRM.TxtPrint(32).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("MrpTotalCol").Value) Then
            MYFRM.TxtPos(32).Text = RDF.Fields("MrpTotalCol").Value
        Else
            MYFRM.TxtPos(32).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("MrpTotalPrintSize").Value) Then
            MYFRM.TxtSize(32).Text = RDF.Fields("MrpTotalPrintSize").Value
        Else
            MYFRM.TxtSize(32).Text = ""
        End If

        If Not IsDBNull(RDF.Fields("MrpTotalStyle").Value) Then
            MYFRM.TxtStyle(32).Text = RDF.Fields("MrpTotalStyle").Value
        Else
            MYFRM.TxtStyle(32).Text = ""
        End If


        ' TRateAmount column, index 33, from RDF with flag, caption, position and size.
        If RDF.Fields("TRateAmount").Value = True Then
            MYFRM.ChkParticulars(33).Checked = True
        Else
            MYFRM.ChkParticulars(33).Checked = False
        End If

        If Not IsDBNull(RDF.Fields("TRateAmountPrint").Value) Then
            If RDF.Fields("TRateAmountPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(33).Text = RDF.Fields("TRateAmountPrint").Value
            Else
                MYFRM.TxtPrint(33).Text = ""
            End If
        Else
            MYFRM.TxtPrint(33).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("TRateAmountCol").Value) Then
            MYFRM.TxtPos(33).Text = RDF.Fields("TRateAmountCol").Value
        Else
            MYFRM.TxtPos(33).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("TRateAmountPrintSize").Value) Then
            MYFRM.TxtSize(33).Text = RDF.Fields("TRateAmountPrintSize").Value
        Else
            MYFRM.TxtSize(33).Text = ""
        End If

        ' TradeDisAmt column, index 34, from RDF. Its caption column is TradeDisAmtPrintName and
        ' its size column TradeDisAmtSize.
        If RDF.Fields("TradeDisAmt").Value = True Then
            MYFRM.ChkParticulars(34).Checked = True
        Else
            MYFRM.ChkParticulars(34).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("TradeDisAmtPrintName").Value) Then
            If RDF.Fields("TradeDisAmtPrintName").Value.ToString <> "" Then
                MYFRM.TxtPrint(34).Text = RDF.Fields("TradeDisAmtPrintName").Value
            Else
                MYFRM.TxtPrint(34).Text = ""
            End If
        Else
            MYFRM.TxtPrint(34).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("TradeDisAmtCol").Value) Then
            MYFRM.TxtPos(34).Text = RDF.Fields("TradeDisAmtCol").Value
        Else
            MYFRM.TxtPos(34).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("TradeDisAmtSize").Value) Then
            MYFRM.TxtSize(34).Text = RDF.Fields("TradeDisAmtSize").Value
        Else
            MYFRM.TxtSize(34).Text = ""
        End If

        ' TradeDiscount column, index 35, from RSS with flag, caption and position.
        If RSS.Fields("TradeDiscount").Value = True Then
            MYFRM.ChkParticulars(35).Checked = True
        Else
            MYFRM.ChkParticulars(35).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("TradeDiscountPrint").Value) Then
            If RSS.Fields("TradeDiscountPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(35).Text = RSS.Fields("TradeDiscountPrint").Value
            Else
                MYFRM.TxtPrint(35).Text = ""
            End If
        Else
            MYFRM.TxtPrint(35).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("TradeDiscountcol").Value) Then
            MYFRM.TxtPos(35).Text = RSS.Fields("TradeDiscountcol").Value
        Else
            MYFRM.TxtPos(35).Text = ""
        End If

        ' Private mark column, index 36. The separate privatemarkauto flag was loaded earlier into
        ' its own check box.
        If RSS.Fields("privatemark").Value = True Then
            MYFRM.ChkParticulars(36).Checked = True
        Else
            MYFRM.ChkParticulars(36).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("privatemarkprint").Value) Then
            If RSS.Fields("privatemarkprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(36).Text = RSS.Fields("privatemarkprint").Value
            Else
                MYFRM.TxtPrint(36).Text = ""
            End If
        Else
            MYFRM.TxtPrint(36).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("privatemarkcol").Value) Then
            MYFRM.TxtPos(36).Text = RSS.Fields("privatemarkcol").Value
        Else
            MYFRM.TxtPos(36).Text = ""
        End If

        ' TotQty column, index 37, from RDF with flag, caption and position.
        If RDF.Fields("TotQty").Value = True Then
            MYFRM.ChkParticulars(37).Checked = True
        Else
            MYFRM.ChkParticulars(37).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("TotQtyPrint").Value) Then
            If RDF.Fields("TotQtyPrint").Value.ToString <> "" Then
                MYFRM.TxtPrint(37).Text = RDF.Fields("TotQtyPrint").Value
            Else
                MYFRM.TxtPrint(37).Text = ""
            End If
        Else
            MYFRM.TxtPrint(37).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("TotQtyCol").Value) Then
            MYFRM.TxtPos(37).Text = RDF.Fields("TotQtyCol").Value
        Else
            MYFRM.TxtPos(37).Text = ""
        End If

        ' DSize column, index 38, from RDF. It has no caption, so TxtPrint(38) is not touched, and
        ' only position and size are loaded.
        If RDF.Fields("DSize").Value = True Then
            MYFRM.ChkParticulars(38).Checked = True
        Else
            MYFRM.ChkParticulars(38).Checked = False
        End If
        If Not IsDBNull(RDF.Fields("DSizeCol").Value) Then
            MYFRM.TxtPos(38).Text = RDF.Fields("DSizeCol").Value
        Else
            MYFRM.TxtPos(38).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("DSizePrintSize").Value) Then
            MYFRM.TxtSize(38).Text = RDF.Fields("DSizePrintSize").Value
        Else
            MYFRM.TxtSize(38).Text = ""
        End If

        ' Discount amount column, index 39, and tax amount column, index 40, each with flag,
        ' caption and position from RSS.
        If RSS.Fields("discountamount").Value = True Then
            MYFRM.ChkParticulars(39).Checked = True
        Else
            MYFRM.ChkParticulars(39).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("discountamountprint").Value) Then
            If RSS.Fields("discountamountprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(39).Text = RSS.Fields("discountamountprint").Value
            Else
                MYFRM.TxtPrint(39).Text = ""
            End If
        Else
            MYFRM.TxtPrint(39).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("discountamountcol").Value) Then
            MYFRM.TxtPos(39).Text = RSS.Fields("discountamountcol").Value
        Else
            MYFRM.TxtPos(39).Text = ""
        End If

        If RSS.Fields("Taxamount").Value = True Then
            MYFRM.ChkParticulars(40).Checked = True
        Else
            MYFRM.ChkParticulars(40).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("Taxamountprint").Value) Then
            If RSS.Fields("Taxamountprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(40).Text = RSS.Fields("Taxamountprint").Value
            Else
                MYFRM.TxtPrint(40).Text = ""
            End If
        Else
            MYFRM.TxtPrint(40).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Taxamountcol").Value) Then
            MYFRM.TxtPos(40).Text = RSS.Fields("Taxamountcol").Value
        Else
            MYFRM.TxtPos(40).Text = ""
        End If

        ' Net sale amount column, index 41, from RSS, with its style from RDF's NetAmountStyle.
        If RSS.Fields("netsaleamount").Value = True Then
            MYFRM.ChkParticulars(41).Checked = True
        Else
            MYFRM.ChkParticulars(41).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("netsaleamountprint").Value) Then
            If RSS.Fields("netsaleamountprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(41).Text = RSS.Fields("netsaleamountprint").Value
            Else
                MYFRM.TxtPrint(41).Text = ""
            End If
        Else
            MYFRM.TxtPrint(41).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("netsaleamountcol").Value) Then
            MYFRM.TxtPos(41).Text = RSS.Fields("netsaleamountcol").Value
        Else
            MYFRM.TxtPos(41).Text = ""
        End If
        If Not IsDBNull(RDF.Fields("NetAmountStyle").Value) Then
            MYFRM.TxtStyle(41).Text = RDF.Fields("NetAmountStyle").Value
        Else
            MYFRM.TxtStyle(41).Text = ""
        End If

        ' From index 42 to 46 each entry has only a flag and a caption, so TxtPos, TxtSize,
        ' TxtAlign and TxtStyle at these indexes are not touched.
        If RSS.Fields("asm").Value = True Then
            MYFRM.ChkParticulars(42).Checked = True
        Else
            MYFRM.ChkParticulars(42).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("asmprint").Value) Then
            If RSS.Fields("asmprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(42).Text = RSS.Fields("asmprint").Value
            Else
                MYFRM.TxtPrint(42).Text = ""
            End If
        Else
            MYFRM.TxtPrint(42).Text = ""
        End If

        ' msr entry, index 43, flag and caption only.
        If RSS.Fields("msr").Value = True Then
            MYFRM.ChkParticulars(43).Checked = True
        Else
            MYFRM.ChkParticulars(43).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("msrprint").Value) Then
            If RSS.Fields("msrprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(43).Text = RSS.Fields("msrprint").Value
            Else
                MYFRM.TxtPrint(43).Text = ""
            End If
        Else
            MYFRM.TxtPrint(43).Text = ""
        End If

        ' Due date, index 44, and flat rate, index 45, flag and caption only.
        If RSS.Fields("duedate").Value = True Then
            MYFRM.ChkParticulars(44).Checked = True
        Else
            MYFRM.ChkParticulars(44).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("duedateprint").Value) Then
            If RSS.Fields("duedateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(44).Text = RSS.Fields("duedateprint").Value
            Else
                MYFRM.TxtPrint(44).Text = ""
            End If
        Else
            MYFRM.TxtPrint(44).Text = ""
        End If

        If RSS.Fields("flatrate").Value = True Then
            MYFRM.ChkParticulars(45).Checked = True
        Else
            MYFRM.ChkParticulars(45).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("flatrateprint").Value) Then
            If RSS.Fields("flatrateprint").Value.ToString <> "" Then
                MYFRM.TxtPrint(45).Text = RSS.Fields("flatrateprint").Value
            Else
                MYFRM.TxtPrint(45).Text = ""
            End If
        Else
            MYFRM.TxtPrint(45).Text = ""
        End If
        ' Interest or discount bill entry, index 46, the highest index filled here. Its caption
        ' column carries a "name" suffix.
        If RSS.Fields("interestdiscountbillprint").Value = True Then
            MYFRM.ChkParticulars(46).Checked = True
        Else
            MYFRM.ChkParticulars(46).Checked = False
        End If
        If Not IsDBNull(RSS.Fields("interestdiscountbillprintname").Value) Then
            If RSS.Fields("interestdiscountbillprintname").Value.ToString <> "" Then
                MYFRM.TxtPrint(46).Text = RSS.Fields("interestdiscountbillprintname").Value
            Else
                MYFRM.TxtPrint(46).Text = ""
            End If
        Else
            MYFRM.TxtPrint(46).Text = ""
        End If

        ' Footer settings start here: a custom footer flag, then footer size and bottom styles
        ' shown as text.
        If RSS.Fields("customfooter").Value = True Then
            MYFRM.Chkcustomfooter.Checked = True
        Else
            MYFRM.Chkcustomfooter.Checked = False
        End If

        If Not IsDBNull(RSS.Fields("FooterSize").Value) Then
            MYFRM.Txtfootersize.Text = RSS.Fields("FooterSize").Value
        Else
            MYFRM.Txtfootersize.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("bottomstyle").Value) Then
            MYFRM.TxtBottomStyle.Text = RSS.Fields("bottomstyle").Value
        Else
            MYFRM.TxtBottomStyle.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("bottomlinestyle").Value) Then
            MYFRM.TxtBottomlinestyle.Text = RSS.Fields("bottomlinestyle").Value
        Else
            MYFRM.TxtBottomlinestyle.Text = ""
        End If

        ' Footer line and last line texts use the null-then-empty check. The spacing after the
        ' last line uses a null check only.
        If Not IsDBNull(RSS.Fields("footerline").Value) Then
            If RSS.Fields("footerline").Value.ToString <> "" Then
                MYFRM.TxtFooterline.Text = RSS.Fields("footerline").Value
            Else
                MYFRM.TxtFooterline.Text = ""
            End If
        Else
            MYFRM.TxtFooterline.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("lastline").Value) Then
            If RSS.Fields("lastline").Value.ToString <> "" Then
                MYFRM.TxtLastline.Text = RSS.Fields("lastline").Value
            Else
                MYFRM.TxtLastline.Text = ""
            End If
        Else
            MYFRM.TxtLastline.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("lastlinespace").Value) Then
            MYFRM.TxtLastLinespace.Text = RSS.Fields("lastlinespace").Value
        Else
            MYFRM.TxtLastLinespace.Text = ""
        End If

        ' Fifteen footer lines go into the TxtLine array, with the index one below the number in
        ' the column name. Line1 fills TxtLine(0) and Line15 fills TxtLine(14).
        If Not IsDBNull(RSS.Fields("Line1").Value) Then
            If RSS.Fields("Line1").Value.ToString <> "" Then
                MYFRM.TxtLine(0).Text = RSS.Fields("Line1").Value
            Else
                MYFRM.TxtLine(0).Text = ""
            End If
        Else
            MYFRM.TxtLine(0).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line2").Value) Then
            If RSS.Fields("Line2").Value.ToString <> "" Then
                MYFRM.TxtLine(1).Text = RSS.Fields("Line2").Value
            Else
                MYFRM.TxtLine(1).Text = ""
            End If
        Else
            MYFRM.TxtLine(1).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line3").Value) Then
            If RSS.Fields("Line3").Value.ToString <> "" Then
                MYFRM.TxtLine(2).Text = RSS.Fields("Line3").Value
            Else
                MYFRM.TxtLine(2).Text = ""
            End If
        Else
            MYFRM.TxtLine(2).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line4").Value) Then
            If RSS.Fields("Line4").Value.ToString <> "" Then
                MYFRM.TxtLine(3).Text = RSS.Fields("Line4").Value
            Else
                MYFRM.TxtLine(3).Text = ""
            End If
        Else
            MYFRM.TxtLine(3).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line5").Value) Then
            If RSS.Fields("Line5").Value.ToString <> "" Then
                MYFRM.TxtLine(4).Text = RSS.Fields("Line5").Value
            Else
                MYFRM.TxtLine(4).Text = ""
            End If
        Else
            MYFRM.TxtLine(4).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line6").Value) Then
            If RSS.Fields("Line6").Value.ToString <> "" Then
                MYFRM.TxtLine(5).Text = RSS.Fields("Line6").Value
            Else
                MYFRM.TxtLine(5).Text = ""
            End If
        Else
            MYFRM.TxtLine(5).Text = ""
        End If
        ' Line7 into TxtLine(6), same pattern as the lines before.
        If Not IsDBNull(RSS.Fields("Line7").Value) Then
            If RSS.Fields("Line7").Value.ToString <> "" Then
                MYFRM.TxtLine(6).Text = RSS.Fields("Line7").Value
            Else
                MYFRM.TxtLine(6).Text = ""
            End If
        Else
            MYFRM.TxtLine(6).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line8").Value) Then
            If RSS.Fields("Line8").Value.ToString <> "" Then
                MYFRM.TxtLine(7).Text = RSS.Fields("Line8").Value
            Else
                MYFRM.TxtLine(7).Text = ""
            End If
        Else
            MYFRM.TxtLine(7).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line9").Value) Then
            If RSS.Fields("Line9").Value.ToString <> "" Then
                MYFRM.TxtLine(8).Text = RSS.Fields("Line9").Value
            Else
                MYFRM.TxtLine(8).Text = ""
            End If
        Else
            MYFRM.TxtLine(8).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line10").Value) Then
            If RSS.Fields("Line10").Value.ToString <> "" Then
                MYFRM.TxtLine(9).Text = RSS.Fields("Line10").Value
            Else
                MYFRM.TxtLine(9).Text = ""
            End If
        Else
            MYFRM.TxtLine(9).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line11").Value) Then
            If RSS.Fields("Line11").Value.ToString <> "" Then
                MYFRM.TxtLine(10).Text = RSS.Fields("Line11").Value
            Else
                MYFRM.TxtLine(10).Text = ""
            End If
        Else
            MYFRM.TxtLine(10).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line12").Value) Then
            If RSS.Fields("Line12").Value.ToString <> "" Then
                MYFRM.TxtLine(11).Text = RSS.Fields("Line12").Value
            Else
                MYFRM.TxtLine(11).Text = ""
            End If
        Else
            MYFRM.TxtLine(11).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line13").Value) Then
            If RSS.Fields("Line13").Value.ToString <> "" Then
                MYFRM.TxtLine(12).Text = RSS.Fields("Line13").Value
            Else
                MYFRM.TxtLine(12).Text = ""
            End If
        Else
            MYFRM.TxtLine(12).Text = ""
        End If
        If Not IsDBNull(RSS.Fields("Line14").Value) Then
            If RSS.Fields("Line14").Value.ToString <> "" Then
                MYFRM.TxtLine(13).Text = RSS.Fields("Line14").Value
            Else
                MYFRM.TxtLine(13).Text = ""
            End If
        Else
            MYFRM.TxtLine(13).Text = ""
        End If
        ' Line15 into TxtLine(14), the last footer line loaded.
        If Not IsDBNull(RSS.Fields("Line15").Value) Then
            If RSS.Fields("Line15").Value.ToString <> "" Then
                MYFRM.TxtLine(14).Text = RSS.Fields("Line15").Value
            Else
                MYFRM.TxtLine(14).Text = ""
            End If
        Else
            MYFRM.TxtLine(14).Text = ""
        End If
        ' Page settings: how many pages print without a header, the page total and the page end,
        ' each shown as text.
        If Not IsDBNull(RSS.Fields("Pagewithoutheader").Value) Then
            MYFRM.TxtPagewithoutheader.Text = RSS.Fields("Pagewithoutheader").Value
        Else
            MYFRM.TxtPagewithoutheader.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("pagetotal").Value) Then
            MYFRM.Txtpagetotal.Text = RSS.Fields("pagetotal").Value
        Else
            MYFRM.Txtpagetotal.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("pageend").Value) Then
            MYFRM.TxtPageend.Text = RSS.Fields("pageend").Value
        Else
            MYFRM.TxtPageend.Text = ""
        End If

        ' Second-page options: a flag and two position values, the second of them for a line.
        If RSS.Fields("Page2").Value = True Then
            MYFRM.ChkPage2.Checked = True
        Else
            MYFRM.ChkPage2.Checked = False
        End If
        If Not IsDBNull(RSS.Fields("page2pos").Value) Then
            MYFRM.TxtPage2Pos.Text = RSS.Fields("page2pos").Value
        Else
            MYFRM.TxtPage2Pos.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("page2posline").Value) Then
            MYFRM.TxtPage2PosLine.Text = RSS.Fields("page2posline").Value
        Else
            MYFRM.TxtPage2PosLine.Text = ""
        End If


        ' Two page texts and the page break style, line and line character. The texts and the
        ' character use the null-then-empty check.
        If Not IsDBNull(RSS.Fields("PageC_FText").Value) Then
            If RSS.Fields("PageC_FText").Value.ToString <> "" Then
                MYFRM.TxtPageC_FText.Text = RSS.Fields("PageC_FText").Value
            Else
                MYFRM.TxtPageC_FText.Text = ""
            End If
        Else
            MYFRM.TxtPageC_FText.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("PageB_FText").Value) Then
            If RSS.Fields("PageB_FText").Value.ToString <> "" Then
                MYFRM.TxtPageB_FText.Text = RSS.Fields("PageB_FText").Value
            Else
                MYFRM.TxtPageB_FText.Text = ""
            End If
        Else
            MYFRM.TxtPageB_FText.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("PageBreakStyle").Value) Then
            MYFRM.TxtPageBreakstyle.Text = RSS.Fields("PageBreakStyle").Value
        Else
            MYFRM.TxtPageBreakstyle.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("PageBreakLine").Value) Then
            MYFRM.TxtPageBreakLine.Text = RSS.Fields("PageBreakLine").Value
        Else
            MYFRM.TxtPageBreakLine.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("PageBreakLineChar").Value) Then
            If RSS.Fields("PageBreakLineChar").Value.ToString <> "" Then
                MYFRM.TxtPageBreakLineChar.Text = RSS.Fields("PageBreakLineChar").Value
            Else
                MYFRM.TxtPageBreakLineChar.Text = ""
            End If
        Else
            MYFRM.TxtPageBreakLineChar.Text = ""
        End If


        ' Page length and page header size, shown as text with only a null check.
        If Not IsDBNull(RSS.Fields("pagelength").Value) Then
            MYFRM.TxtPagelength.Text = RSS.Fields("pagelength").Value
        Else
            MYFRM.TxtPagelength.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("PageHeaderSize").Value) Then
            MYFRM.TxtPageheadersize.Text = RSS.Fields("PageHeaderSize").Value
        Else
            MYFRM.TxtPageheadersize.Text = ""
        End If
        ' Spacing and style values for the middle totals section and for product lines.
        If Not IsDBNull(RSS.Fields("printmidstyle").Value) Then
            MYFRM.TxtPrintmidstyle.Text = RSS.Fields("printmidstyle").Value
        Else
            MYFRM.TxtPrintmidstyle.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("totalmidlinespace").Value) Then
            MYFRM.TxtTotalmidlinespace.Text = RSS.Fields("totalmidlinespace").Value
        Else
            MYFRM.TxtTotalmidlinespace.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ProdLineSpace").Value) Then
            MYFRM.TxtProdlinespace.Text = RSS.Fields("ProdLineSpace").Value
        Else
            MYFRM.TxtProdlinespace.Text = ""
        End If
        If Not IsDBNull(RSS.Fields("ProdLineSize").Value) Then
            MYFRM.TxtProdlinesize.Text = RSS.Fields("ProdLineSize").Value
        Else
            MYFRM.TxtProdlinesize.Text = ""
        End If
        ' Vertical line flag and its size, followed by the number of extra lines.
        If RSS.Fields("Vline").Value = True Then
            MYFRM.ChkverticleLine.Checked = True
        Else
            MYFRM.ChkverticleLine.Checked = False
        End If
        If Not IsDBNull(RSS.Fields("VlineSize").Value) Then
            MYFRM.TxtVerticlelinesize.Text = RSS.Fields("VlineSize").Value
        Else
            MYFRM.TxtVerticlelinesize.Text = ""
        End If

        If Not IsDBNull(RSS.Fields("ExtraLines").Value) Then
            MYFRM.TxtExtraLines.Text = RSS.Fields("ExtraLines").Value
        Else
            MYFRM.TxtExtraLines.Text = ""
        End If

        ' Once its values are on the form, the current DEFAULTVALUE row of each recordset is
        ' deleted through the same pessimistic-locked recordset that read it.
        RSS.Delete()
        RDF.Delete()

        ' Each object is closed before its reference is dropped: the recordsets first, then the
        ' connection they use.
        If Not RSS Is Nothing Then RSS.Close()
        If Not RDF Is Nothing Then RDF.Close()
        If Not CON Is Nothing Then CON.Close()
        ' Clearing the local references leaves the form itself open; only this routine's variable
        ' for it is dropped.
        MYFRM = Nothing
        CON = Nothing
        RSS = Nothing
        RDF = Nothing

        ' Assigning Nothing to an Integer sets it to 0, and to a String sets it to Nothing. These
        ' are locals, so nothing outside the routine sees the change.
        Ctr = Nothing
        J = Nothing
        STR = Nothing
        STR1 = Nothing


        ' Ends the normal path here so execution does not run on into the error handler below.
        Exit Sub

' Reached only through the On Error setting at the top. Resume Next sends execution back to the
' statement after the one that failed, so the handler never ends the routine itself.
ErrHand:
        Resume Next
    End Sub

End Module
