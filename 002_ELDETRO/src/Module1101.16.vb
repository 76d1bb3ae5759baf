' Fills and classifies parts of a transfer-out form. One routine lists a product's earlier
' transfer lines for the chosen party in Grid2. It reads the current database first, then each
' data file named in companylist. If there are no such lines, it shows the product's stock rows
' instead. A second routine resets a distribution form's entry fields to blank text or empty date
' masks. A third labels the invoice as BOS, B2B, B2CL or B2CS, caching the B2CS limit in the
' label's Tag between calls. All three rely on module-level objects such as Db, mytemp, Mytable8
' and mytable1000, which must be open before they run.
Imports PMSWNET.DataGridViewPMS
Imports System.Runtime.CompilerServices
Imports Microsoft.Office.Interop.Access

Partial Module Module1101

    ''' <summary>
    ''' Builds Grid2 for a return against earlier transfers, reading the party code from TextParty
    ''' and the product number from Combo8. Matching transfer rows from every company file are
    ''' appended one after another. When none are found, the grid is rebuilt with a different column
    ''' layout and filled from stock. The grid is shown only when at least one row was written.
    ''' </summary>
    Sub ToutReturnGridAdd(ByRef asFrm As Form1101)
        ' Any runtime error jumps to ErrPart, which resumes at the next statement, so a failing
        ' step is skipped silently rather than stopping the fill.
        On Error GoTo ErrPart
        Dim Mytable2 As Dao.Database
        Dim mytemp2, mytemp1, mytemp11, myretexpdt As Dao.Recordset
        Dim distype As String = String.Empty
        Dim msg As String = String.Empty
        Dim mtaxplan As Object
        Dim dis As Object
        Dim dbpath As String = String.Empty
        Dim dpath As String
        Dim hc As Integer
        Dim hp As String
        Dim cnt1 As Integer
        Dim ch As Integer
        Dim int1, j As Integer

        Dim commonsql1 As String = String.Empty
        Dim Pno As Integer
        Dim coln As Integer
        Dim i1 As Integer
        Dim commonsql As String = String.Empty
        Dim commonsql11 As String = String.Empty
        Dim mysexpdt As String = String.Empty
        pms.Mytable2.Index = "stock1"
        hp = asFrm.TextParty.Text
        If hp = "" Then
            MsgBox("Select The Party")
            asFrm.TextParty.Focus()
            Exit Sub
        End If
        ' The code is the text after the last space; for "CITY STORES 105", LastIndexOf gives the
        ' space before "105", plus one, so Substring yields "105" and cnt1 becomes 105.
        hc = hp.LastIndexOf(" ") + 1
        cnt1 = CInt(hp.Substring(hc))
        ' An empty product selection leaves the grid untouched; otherwise the product number is
        ' parsed the same way as the party code.
        hp = asFrm.Combo8.Text
        If hp = "" Then
            Exit Sub
        End If
        hc = hp.LastIndexOf(" ") + 1
        ch = CInt(hp.Substring(hc))

        ' Header slots 1 to 13 map onto grid columns 0 to 12, so the loop below writes aryheader(j
        ' + 1) into column j.
        asFrm.Grid2.Clear()
        asFrm.Grid2.Cols = 13
        asFrm.Grid2.Rows = 2
        asFrm.Grid2.FixedCols = 2
        Dim aryheader(13) As String
        aryheader(1) = "PNO1"
        aryheader(2) = "PNO2"
        aryheader(3) = batchname()
        aryheader(4) = "Quantity"
        aryheader(5) = "Free"
        aryheader(6) = "Sale Rate"
        aryheader(7) = "Discount"
        aryheader(8) = "Scheme"
        aryheader(9) = "Tax Plan"
        aryheader(10) = "Inv No."
        aryheader(11) = "Inv.Date"
        aryheader(12) = "MRP"
        aryheader(13) = "Expiry"

        For j = 0 To 12
            asFrm.Grid2.set_TextMatrix(0, j, aryheader(j + 1))
            asFrm.Grid2.set_ColWidth(j, 1200)
        Next

        asFrm.Grid2.set_ColAlignment(3, 1)
        asFrm.Grid2.set_ColAlignment(4, 1)
        asFrm.Grid2.set_ColAlignment(5, 1)
        asFrm.Grid2.set_ColAlignment(6, 1)
        asFrm.Grid2.set_ColAlignment(7, 1)
        asFrm.Grid2.set_ColAlignment(11, 1)
        asFrm.Grid2.set_ColAlignment(12, 1)

        Dim cnt As Integer = 0
        Dim Izero As Object = Nothing
        Dim msg1 As String = " "
        Dim mfile As String = " "
        Dim cc As Integer = 1
        Dim cc1 As Integer = 1
        i1 = 1
        ' cc ends as one more than the number of companylist rows, so the outer loop runs once for
        ' the current database plus once per listed company file.
        commonsql = "select count(*) as mx from companylist"
        mytemp2 = Db.OpenRecordset(commonsql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(mytemp2.Fields("mx").Value) = False Then
            cc = cc + mytemp2.Fields("mx").Value
        End If
        ' The recordset is walked forward one row per later pass, so each pass after the first
        ' opens the next company's datafile in descending companyno order.
        commonsql11 = "Select companylist.* from companylist order by companyno desc"
        mytemp11 = Db.OpenRecordset(commonsql11, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If mytemp11.RecordCount > 0 Then
            mytemp11.MoveFirst()
        End If

        ' cc1 counts passes starting at 1; pass 1 reads the open Db and passes 2 onward each read
        ' one external file.
        While cc1 < cc
            If cc1 = 1 Then
                Mytable2 = Db
                mfile = fileName
            ElseIf cc1 >= 2 Then
                dpath = mytemp11.Fields("datafile").Value
                dbpath = WArea & dpath
                ' The file path is WArea plus the stored datafile name plus ".accdb", opened with
                ' the shared D_pwd password.
                Mytable2 = DAODBEngine_definst.Workspaces(0).OpenDatabase(dbpath & ".accdb", False, False, ";pwd=" & D_pwd)
                mfile = dbpath
                If mytemp11.EOF = False Then
                    mytemp11.MoveNext()
                End If
            End If

            ' Selects detail lines for product ch whose invoice belongs to party cnt1, joined to
            ' the header table to bring in invdate.
            commonsql1 = "Select transferoutdetail.*,transferout.invdate " & _
                         " from  transferoutdetail inner join transferout On transferoutdetail.invno = transferout.invno" & _
                         " where ((pno1 =" & ch.ToString.Trim & ")  And transferoutdetail.invno In (Select transferout.invno from transferout" & _
                         " where pcode=" & cnt1.ToString.Trim & "))"

            mytemp = Mytable2.OpenRecordset(commonsql1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If mytemp Is Nothing = False Then
                If mytemp.RecordCount > 0 Then
                    mytemp.MoveFirst()
                End If
            End If

            ' The first walk to EOF only counts rows in int1; MoveFirst then rewinds the cursor so
            ' the fill loop starts at the first row.
            int1 = 0

            Do While mytemp.EOF = False
                int1 = int1 + 1
                mytemp.MoveNext()
            Loop

            If mytemp.RecordCount > 0 Then
                mytemp.MoveFirst()
            End If

            ' i1 is never reset between passes, so rows from each company file continue below
            ' those of the previous file.
            While mytemp.EOF = False
                cnt = cnt + 1
                ' Each record adds one grid row, keeping a spare row below the one being written.
                asFrm.Grid2.Rows = asFrm.Grid2.Rows + +1
                asFrm.Grid2.set_TextMatrix(i1, 0, mytemp.Fields("pno1").Value.ToString.Trim)
                asFrm.Grid2.set_TextMatrix(i1, 1, mytemp.Fields("pno2").Value.ToString.Trim)

                If IsDBNull(mytemp.Fields("batchno").Value) = False Then
                    asFrm.Grid2.set_TextMatrix(i1, 2, mytemp.Fields("batchno").Value)
                Else
                    asFrm.Grid2.set_TextMatrix(i1, 2, "")
                End If

                asFrm.Grid2.set_TextMatrix(i1, 3, Val(mytemp.Fields("quantity").Value.ToString))
                asFrm.Grid2.set_TextMatrix(i1, 4, Val(mytemp.Fields("freequantity").Value.ToString))
                ' Sale Rate shows orgrate when it is non-zero and falls back to rate otherwise,
                ' both formatted with two decimals.
                If mytemp.Fields("orgrate").Value <> 0 Then
                    asFrm.Grid2.set_TextMatrix(i1, 5, Format(Val(mytemp.Fields("orgrate").Value.ToString), "########0.00"))
                Else
                    asFrm.Grid2.set_TextMatrix(i1, 5, Format(Val(mytemp.Fields("rate").Value.ToString), "########0.00"))
                End If

                If IsDBNull(mytemp.Fields("pno1").Value) = False Then
                    Pno = mytemp.Fields("pno1").Value
                Else
                    Pno = 0
                End If

                If IsDBNull(mytemp.Fields("batchno").Value) = False Then
                    msg = mytemp.Fields("batchno").Value
                Else
                    msg = ""
                End If

                distype = mytemp.Fields("scheme").Value
                dis = Format(mytemp.Fields("discountper").Value, "########0.00")

                If IsDBNull(mytemp.Fields("taxper").Value) = False Then
                    mtaxplan = mytemp.Fields("taxper").Value.ToString.Trim
                Else
                    mtaxplan = ""
                End If

                asFrm.Grid2.set_TextMatrix(i1, 6, dis)
                asFrm.Grid2.set_TextMatrix(i1, 7, distype)
                asFrm.Grid2.set_TextMatrix(i1, 8, mtaxplan)

                If IsDBNull(mytemp.Fields("invno").Value) = False Then
                    asFrm.Grid2.set_TextMatrix(i1, 9, mytemp.Fields("invno").Value)
                Else
                    asFrm.Grid2.set_TextMatrix(i1, 9, "")
                End If
                ' The invoice date is converted through its string form and shown as
                ' day/month/year.
                asFrm.Grid2.set_TextMatrix(i1, 10, Format(CDate(mytemp.Fields("invdate").Value.ToString), "dd/MM/yyyy"))
                asFrm.Grid2.set_TextMatrix(i1, 11, Format(Val(mytemp.Fields("mrp").Value.ToString), "########0.00"))

                ' When the useexpdate parameter is on, expiry is looked up in the stock table of
                ' Db by product and batch, even for rows read from another company file; batch
                ' quotes are doubled for the SQL literal.
                If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                    mysexpdt = "Select expdate from stock where (pno1 =" & Pno.ToString.Trim & " And batchno='" & Replace(msg.ToString.Trim, "'", "''") & "')"
                    myretexpdt = Db.OpenRecordset(mysexpdt, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If myretexpdt.RecordCount > 0 Then myretexpdt.MoveFirst()
                    If IsDBNull(myretexpdt.Fields("expdate").Value) = False Then
                        asFrm.Grid2.set_TextMatrix(i1, 12, Format(myretexpdt.Fields("expdate").Value, "MM/yyyy"))
                    Else
                        asFrm.Grid2.set_TextMatrix(i1, 12, "")
                    End If
                    coln = coln + 1
                End If

                i1 = i1 + 1
                mytemp.MoveNext()
                If mytemp.EOF = True Then Exit While
            End While
            cc1 = cc1 + 1
        End While

        ' cnt stays 0 only when no company file had a matching transfer line, so the grid switches
        ' to a stock listing for the product.
        If cnt = 0 Then
            commonsql = "Select stock.* from stock where pno1 =" & ch.ToString.Trim
            mytemp1 = Db.OpenRecordset(commonsql, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If mytemp1.RecordCount > 0 Then mytemp1.MoveFirst()
            int1 = 0
            Do While mytemp1.EOF = False
                int1 = int1 + 1
                mytemp1.MoveNext()
            Loop
            ' With no stock rows either, the grid is hidden and focus returns to the product
            ' selector.
            If int1 = 0 Then
                asFrm.Grid2.Visible = False
                asFrm.Combo8.Focus()
                Exit Sub
            End If

            cnt = cnt + 1
            asFrm.Grid2.Visible = True
            asFrm.Grid2.Focus()
            ' The stock layout is variable: without expiry there are 11 headers (PNO1 to MRP), and
            ' with useexpdate an "Exp. Date" column is inserted after Qty., making 12.
            asFrm.Grid2.FixedCols = 0
            coln = 1
            aryheader(coln) = "PNO1"
            coln = coln + 1
            aryheader(coln) = "PNO2"
            coln = coln + 1
            aryheader(coln) = batchname()
            coln = coln + 1
            aryheader(coln) = "Qty."
            coln = coln + 1

            If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                aryheader(coln) = "Exp. Date"
                coln = coln + 1
            End If

            aryheader(coln) = "Sale Rate"
            coln = coln + 1
            aryheader(coln) = " "
            coln = coln + 1
            aryheader(coln) = "Scheme"
            coln = coln + 1
            aryheader(coln) = "Tax Plan"
            coln = coln + 1


            aryheader(coln) = "Pur. Rate"
            coln = coln + 1

            aryheader(coln) = "Trade Rate"
            coln = coln + 1
            aryheader(coln) = "MRP"

            ' coln now equals the header count because MRP is not followed by an increment, so
            ' Cols matches the number of headers.
            asFrm.Grid2.Cols = coln
            asFrm.Grid2.Rows = int1 + 1

            For j = 0 To coln - 1
                asFrm.Grid2.set_TextMatrix(0, j, aryheader(j + 1))
                asFrm.Grid2.set_ColWidth(j, 1000)
            Next

            i1 = 1

            If mytemp1.RecordCount > 0 Then
                mytemp1.MoveFirst()
            End If

            ' A row is written only while Mytable8.NoMatch is False; this method never positions
            ' Mytable8, so the result depends on its state when called.
            While mytemp1.EOF = False
                coln = 0
                If Mytable8.NoMatch = False Then
                    asFrm.Grid2.set_TextMatrix(i1, coln, mytemp1.Fields("pno1").Value.ToString.Trim)
                    coln = coln + 1
                    asFrm.Grid2.set_TextMatrix(i1, coln, mytemp1.Fields("pno2").Value.ToString.Trim)
                    coln = coln + 1

                    If IsDBNull(mytemp1.Fields("batchno").Value) = False Then
                        asFrm.Grid2.set_TextMatrix(i1, coln, mytemp1.Fields("batchno").Value)
                    Else
                        asFrm.Grid2.set_TextMatrix(i1, coln, "")
                    End If
                    coln = coln + 1

                    asFrm.Grid2.set_TextMatrix(i1, coln, Format(Val(mytemp1.Fields("quantity").Value.ToString), "########0.0##"))
                    coln = coln + 1

                    If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                        If IsDBNull(mytemp1.Fields("expdate").Value) = False Then
                            asFrm.Grid2.set_TextMatrix(i1, coln, Format(CDate(mytemp1.Fields("expdate").Value), "MM/yyyy"))
                        Else
                            asFrm.Grid2.set_TextMatrix(i1, coln, "")
                        End If
                        coln = coln + 1
                    End If

                    ' Sale rate goes in column 4, or 5 when the expiry column is present.
                    asFrm.Grid2.set_TextMatrix(i1, coln, DecimalUpto24Num(Val(mytemp1.Fields("salerate").Value.ToString)))
                    coln = coln + 1

                    ' This increment and the one before the tax write step past the untitled
                    ' column and the Scheme column, so the tax plan lands under "Tax Plan".
                    coln = coln + 1

                    If IsDBNull(mytemp1.Fields("pno1").Value) = False Then
                        Pno = mytemp1.Fields("pno1").Value
                    Else
                        Pno = 0
                    End If

                    If IsDBNull(mytemp1.Fields("batchno").Value) = False Then
                        msg = mytemp1.Fields("batchno").Value
                    Else
                        msg = ""
                    End If


                    If IsDBNull(mytemp1.Fields("scheme").Value) = False Then
                        distype = mytemp1.Fields("scheme").Value
                    Else
                        distype = 0
                    End If

                    dis = 0

                    ' The tax plan comes from Mytable8's saletax field, not from the stock row,
                    ' and is trimmed on both sides.
                    If IsDBNull(Mytable8.Fields("saletax").Value) = False Then
                        mtaxplan = LTrim(RTrim(Mytable8.Fields("saletax").Value))

                    Else
                        mtaxplan = ""
                    End If
                    coln = coln + 1
                    asFrm.Grid2.set_TextMatrix(i1, coln, (mtaxplan))
                    coln = coln + 1

                    ' Purchase rate uses PRateWExcise when it is positive; otherwise it is built
                    ' from purchaserate together with excise.
                    If mytemp1.Fields("PRateWExcise").Value > 0 Then
                        asFrm.Grid2.set_TextMatrix(i1, coln, DecimalUpto24Num(Val(mytemp1.Fields("PRateWExcise").Value.ToString)))
                    Else
                        asFrm.Grid2.set_TextMatrix(i1, coln, DecimalUpto24Num(Val(mytemp1.Fields("purchaserate").Value + mytemp1.Fields("excise").Value.ToString)))
                    End If
                    coln = coln + 1
                    asFrm.Grid2.set_TextMatrix(i1, coln, DecimalUpto24Num(Val(mytemp1.Fields("traderate").Value.ToString)))
                    coln = coln + 1
                    asFrm.Grid2.set_TextMatrix(i1, coln, Format(Val(mytemp1.Fields("mrp").Value.ToString), "########0.00"))

                    coln = coln + 1

                    i1 = i1 + 1
                End If
                mytemp1.MoveNext()
                If mytemp1.EOF = True Then Exit While
            End While

        End If

        ' The grid cursor is placed on the first data row and first column before it is shown or
        ' focused.
        asFrm.Grid2.Row = 1
        asFrm.Grid2.Col = 0

        ' cnt is above zero after either a transfer row or the stock fallback; otherwise focus
        ' returns to Combo8 and the grid is left as is.
        If cnt > 0 Then
            asFrm.Grid2.Visible = True
        Else
            asFrm.Combo8.Focus()
            Exit Sub
        End If
        If asFrm.Grid2.Visible = True Then
            asFrm.Grid2.BringToFront()
            asFrm.Grid2.Focus()
        End If
        ' Local references are released before the normal exit so the error label is reached only
        ' through a jump.
        Mytable2 = Nothing
        dbpath = Nothing
        commonsql1 = Nothing
        coln = Nothing
        myretexpdt = Nothing
        mtaxplan = Nothing
        dis = Nothing
        distype = Nothing
        int1 = Nothing
        dpath = Nothing
        i1 = Nothing
        cc1 = Nothing
        cc = Nothing
        mfile = Nothing
        msg1 = Nothing
        Izero = Nothing
        cnt = Nothing
        j = Nothing
        commonsql = Nothing
        commonsql11 = Nothing
        hc = Nothing
        hp = Nothing
        Pno = Nothing
        msg = Nothing
        mysexpdt = Nothing
        cnt1 = Nothing
        ch = Nothing
        mytemp = Nothing
        mytemp11 = Nothing
        Exit Sub
' Resume Next continues after whichever statement raised the error, including inside the fill
' loops.
ErrPart:
        Resume Next
    End Sub
    ''' <summary>
    ''' Resets the distribution form's challan, order, supply and delivery entry fields so a new
    ''' entry starts from empty values.
    ''' </summary>
    Public Sub Transferout_ToutControlClear(ByRef pmsFrmToutForm As pmsFrmDistributionObj)
        On Error Resume Next
        ' Masked date boxes are reset to their separator-only pattern instead of empty text, so
        ' the mask layout stays visible.
        pmsFrmToutForm.txtRMDate.Text = "  /  /    "
        ' The time mask is removed before the text is cleared and then restored, leaving an empty
        ' box that still carries the time format.
        pmsFrmToutForm.txtRMTime.Mask = ""
        pmsFrmToutForm.txtRMTime.Text = ""
        pmsFrmToutForm.txtRMTime.Mask = "##:## ??"
        pmsFrmToutForm.Text29.Text = ""
        pmsFrmToutForm.Text26.Text = ""
        pmsFrmToutForm.Text30.Text = "  /  /    "
        pmsFrmToutForm.Text25.Text = ""
        pmsFrmToutForm.txtChallanNo.Text = ""
        pmsFrmToutForm.txtChallanDate.Text = "  /  /    "
        pmsFrmToutForm.txtBank.Text = ""
        pmsFrmToutForm.txtOrderNo.Text = ""
        pmsFrmToutForm.txtOrderDate.Text = "  /  /    "
        pmsFrmToutForm.txtOrderBy.Text = ""
        pmsFrmToutForm.txtCaseIntact.Text = ""
        pmsFrmToutForm.txtLoose.Text = ""
        pmsFrmToutForm.txtRDPermit.Text = ""
        pmsFrmToutForm.txtPrivateMark.Text = ""
        pmsFrmToutForm.txtPlaceOfSupply.Text = ""
        pmsFrmToutForm.txtAddressOfSupply.Text = ""
        pmsFrmToutForm.txtSupplyState.Text = ""
        pmsFrmToutForm.txtSupplyStateCode.Text = ""
        pmsFrmToutForm.txtPlaceOfDeliveryDiff.Text = ""
        pmsFrmToutForm.txtDeliveryAddress.Text = ""
        pmsFrmToutForm.txtDeliveryState.Text = ""
        pmsFrmToutForm.txtDeliveryStateCode.Text = ""


    End Sub

    ''' <summary>
    ''' Sets LabelShow(39) to the invoice nature from the bill series, the value of Label65, the
    ''' amount in Text14 and the state code in txtCommon(5). Its Tag keeps the B2CS limit between
    ''' calls.
    ''' </summary>
    Sub asCheckInvNatureTout(ByRef asFrm As Form1101)
        On Error GoTo errH

        Dim msql As String = String.Empty
        Dim rsCheckInvoiceType As Dao.Recordset
        Dim cnt As Integer
        Dim dblB2CSLimit As Double


        ' A zero or negative amount hides the label and skips all classification.
        If Val(asFrm.Text14.Text) <= 0 Then
            asFrm.LabelShow(39).Text = ""
            asFrm.LabelShow(39).Visible = False
            Exit Sub
        End If

        ' The series lookup runs only when the series combo is visible; the name's quotes are
        ' doubled for the SQL literal.
        If asFrm.cmbSeriesName.Visible = True Then
            msql = "Select * from billseries where seriesname='" & Replace(asFrm.cmbSeriesName.Text, "'", "''") & "'"

            rsCheckInvoiceType = Db.OpenRecordset(msql,
                                 Dao.RecordsetTypeEnum.dbOpenDynaset)
            cnt = rsCheckInvoiceType.RecordCount

            If cnt > 0 Then
                ' Invoice type 2 marks the series as BOS, which overrides every other rule, so the
                ' method exits at once.
                If rsCheckInvoiceType.Fields.Item("invoicetype").Value = 2 Then 'bos
                    asFrm.LabelShow(39).Visible = True
                    asFrm.LabelShow(39).Text = "BOS"
                    If rsCheckInvoiceType Is Nothing = False Then
                        rsCheckInvoiceType.Close()
                    End If
                    Exit Sub
                End If
            End If

            If rsCheckInvoiceType Is Nothing = False Then
                rsCheckInvoiceType.Close()
            End If
        End If

        ' Any non-blank Label65 text makes the invoice B2B regardless of amount or state.
        If asFrm.Label65.Text.Trim <> "" Then 'b2b
            asFrm.LabelShow(39).Text = "B2B"
            asFrm.LabelShow(39).Visible = True
            Exit Sub
        End If

        asFrm.LabelShow(39).Visible = True

        Dim dr1() As DataRow
        ' A Tag of 0 means the limit has not been loaded yet, so the B2CSLIMIT parameter is read;
        ' otherwise the cached Tag value is reused.
        If Val(asFrm.LabelShow(39).Tag) = 0 Then
            dr1 = GetParameter2DataTable("fieldname1='B2CSLIMIT'", False, 0, False)
            If dr1.Length > 0 Then
                If IsDBNull(dr1(0).Item("fieldvalue1")) = False Then
                    dblB2CSLimit = Val(dr1(0).Item("fieldvalue1"))
                Else
                    dblB2CSLimit = 0
                End If
            End If

            If rsCheckInvoiceType Is Nothing = False Then
                rsCheckInvoiceType.Close()
            End If

        Else
            If dblB2CSLimit = 0 Then
                dblB2CSLimit = Val(asFrm.LabelShow(39).Tag)
            End If
        End If

        ' A missing or zero limit falls back to 250000.
        If dblB2CSLimit = 0 Then
            dblB2CSLimit = 250000
        End If

        ' Caching the limit in the Tag means later calls skip the parameter read.
        asFrm.LabelShow(39).Tag = dblB2CSLimit
        ' Another state with amount above the limit gives B2CL; for limit 250000, 300000 to
        ' another state is B2CL, 200000 to another state is B2CS, and any amount in the same state
        ' is B2CS.
        If Trim(asFrm.Label65.Text) = "" And asFrm.txtCommon(5).Text <> mytable1000.Fields("statecode").Value And Val(asFrm.Text14.Text) > dblB2CSLimit Then
            asFrm.LabelShow(39).Text = "B2CL"
        ElseIf Trim(asFrm.Label65.Text) = "" And asFrm.txtCommon(5).Text <> mytable1000.Fields("statecode").Value And Val(asFrm.Text14.Text) <= dblB2CSLimit Then
            asFrm.LabelShow(39).Text = "B2CS"
        ElseIf Trim(asFrm.Label65.Text) = "" And asFrm.txtCommon(5).Text = mytable1000.Fields("statecode").Value Then
            asFrm.LabelShow(39).Text = "B2CS"
        End If

        dblB2CSLimit = 0
        msql = Nothing
        rsCheckInvoiceType = Nothing
        cnt = 0

        rsCheckInvoiceType = Nothing
        Exit Sub

' Errors resume at the next statement, so a failed lookup leaves the label in whatever state it
' had reached.
errH:
        Resume Next
    End Sub

End Module
