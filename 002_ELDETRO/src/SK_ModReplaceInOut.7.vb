' Loads a saved replacement-in entry into the form, keyed by the credit number typed in Text1. It
' first blanks every entry field and date mask. It then appends one MSHFlexGrid1 row per
' Replaceindetail record, keeping running totals as it goes. Next it reads the Replacein header to
' fill party, transport, dates, reference and summary amounts. When a header exists, the form
' switches to modify mode and the linked replacement-out number is validated.
Imports ADODB
Partial Module SK_ModReplaceInOut

    ''' <summary>
    ''' pmsFrmOInfoRplin is only handed on to asReadOtherInfoForm at the end, and only when the
    ''' additional-info button is visible.
    ''' </summary>
    Public Sub SK_GetReplaceInSno(SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef pmsFrmOInfoRplin As Object)
        ' Any statement that raises an error is skipped and execution continues. For example, a
        ' DBNull assigned to a Text property leaves that field as it was cleared above.
        On Error Resume Next
        'Replacement IN
        Dim Rplout_dt1 As String = String.Empty
        Dim Rplout_dt2 As String = String.Empty
        Dim Rplout_dt As String = String.Empty
        Dim Tab As Integer
        Dim LastRecno As Integer
        Dim num As Integer
        Dim rst As Recordset
        rst = New Recordset
        With SK_FrmReplaceInOut
            .Text77.Text = "" 'TxtRplout sno
            .Label27.Text = "0" 'label27 -- temparory box for store No of records
            .Command2.Text = "&Accept"
            .Check4.Checked = False
            .Text26.Text = "" ' txtPname
            .Text71.Text = "" ' txtPcode
            .Text31.Text = "" ' txtTransport
            .Text32.Text = "" ' txtmarks
            .Text30.Text = "" ' text LRNO
            .Text33.Text = "" ' Text case No 
            .Text34.Text = ""
            .Text3.Text = "" ' txtremarks
            .Text12.Text = ""
            .Text13.Text = ""
            .Text14.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text17.Text = ""
            .Text18.Text = ""
            .Text19.Text = ""
            .Text20.Text = ""
            .txtTfixqty.Text = Val(0)
            .TxtTfixrate.Text = Val(0)
            .lblTotalqty.Text = Val(0)
            .TxtOutRemarks.Text = ""
            .Text43.Text = ""
            .Text38.Text = ""
            .Text2.Text = ""
            .Text76.Text = ""
            .MaskEdBox2.Text = ""
            .Text4.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text5.Text = ""
            .Text22.Text = ""
            .Text11.Text = ""
            .Text29.Text = ""
            .Text24.Text = ""
            .Text28.Text = ""
            .Text10.Text = ""
            .Text41.Text = ""
            .txtmstrDisc.Text = ""
            .MstrTaxCombo.Text = ""
            .dtMUnitrplinoutIn.Rows.Clear()
            'cdrlinsupp
            If RkCompaySupplierWiseRplInOut() = 1 Then
                If .ChKCompSuppRplin.Checked = True Then
                    .ChKCompSuppRplin.Checked = True
                Else
                    .ChKCompSuppRplin.Checked = False
                End If
            Else
                .ChKCompSuppRplin.Checked = False
            End If


            Sk_ResizeReplIndetailGrid(SK_FrmReplaceInOut)
            ' The mask is removed before blanking the text and then put back, so each date box is
            ' emptied and still ready for "##/##/####" entry.
            .MaskEdBox3.Mask = ""
            .MaskEdBox3.Text = ""
            .MaskEdBox3.Mask = "##/##/####"
            .MaskEdBox4.Mask = ""
            .MaskEdBox4.Text = ""
            .MaskEdBox4.Mask = "##/##/####"
            .MaskEdBox5.Mask = ""
            .MaskEdBox5.Text = ""
            .MaskEdBox5.Mask = "##/##/####"
            .MaskEdBox9.Mask = ""
            .MaskEdBox9.Text = ""
            .MaskEdBox9.Mask = "##/##/####"
            .txtbillingon.Text = ""
            ' The match is numeric on both sides, so leading zeros do not matter: Text1 "007"
            ' finds creditno "7". The static cursor makes RecordCount usable as a row count.
            rst.Open("Select * From Replaceindetail where val(creditno) = " & Val(.Text1.Text), pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            LastRecno = rst.RecordCount
            If LastRecno > 0 Then
                While Not rst.EOF
                    ' Each record adds one grid row, and Tab is the index of that new row.
                    Tab = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = Tab + 1
                    ' An "F" status shows as PURCHASE RETURN when CompSupplierWise is true and as
                    ' SALE RETURN when it is false. If that field is null, column 0 stays blank
                    ' for "F".
                    If Not IsDBNull(rst.Fields("CompSupplierWise").Value) Then
                        If rst.Fields("CompSupplierWise").Value = True Then
                            If rst.Fields("Status").Value = "F" Then
                                .MSHFlexGrid1.TextMatrix(Tab, 0) = "PURCHASE RETURN"
                            End If
                        Else
                            If rst.Fields("Status").Value = "F" Then
                                .MSHFlexGrid1.TextMatrix(Tab, 0) = "SALE RETURN"
                            End If
                        End If
                    End If

                    ' The other statuses map directly, whatever the flag: "E" to EXPIRED, "B" to
                    ' BREAKAGE, "P" to PRICE DIFF.
                    If rst.Fields("Status").Value = "E" Then
                        .MSHFlexGrid1.TextMatrix(Tab, 0) = "EXPIRED"
                    End If
                    If rst.Fields("Status").Value = "B" Then
                        .MSHFlexGrid1.TextMatrix(Tab, 0) = "BREAKAGE"
                    End If
                    If rst.Fields("Status").Value = "P" Then
                        .MSHFlexGrid1.TextMatrix(Tab, 0) = "PRICE DIFF"
                    End If
                    ' Column 1 holds the product name, obtained from SK_CodeStr with the row's
                    ' Pno1 against the Product table. The raw Pno1 is also kept in column 17.
                    .MSHFlexGrid1.TextMatrix(Tab, 1) = SK_CodeStr("pname", "pno1", rst.Fields("Pno1").Value, "Product", pms.G_Con)
                    .MSHFlexGrid1.TextMatrix(Tab, 2) = (rst.Fields("Batchno").Value)
                    ' With pms.UseDateInDMY set the expiry shows day, month and year; otherwise it
                    ' shows month and year only.
                    .MSHFlexGrid1.TextMatrix(Tab, 3) = Format(rst.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    ' Val of the ToString text turns a null into 0. The format gives two decimals,
                    ' so 12.5 becomes "12.50".
                    .MSHFlexGrid1.TextMatrix(Tab, 4) = Format(Val(rst.Fields("mrp").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 5) = Val(rst.Fields("quantity").Value.ToString())
                    .MSHFlexGrid1.TextMatrix(Tab, 6) = Val(rst.Fields("quantityfree").Value.ToString())
                    .MSHFlexGrid1.TextMatrix(Tab, 7) = (rst.Fields("scheme").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 8) = Format(Val(rst.Fields("rate1").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 9) = Format(Val(rst.Fields("amount").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 10) = Format(Val(rst.Fields("rate2").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 11) = Format(Val(rst.Fields("discountper").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 12) = Format(Val(rst.Fields("discount").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 13) = (rst.Fields("taxtype").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 14) = Format(Val(rst.Fields("taxamount").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Tab, 15) = (rst.Fields("batchtoprint").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 16) = (rst.Fields("godownname").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 17) = (rst.Fields("Pno1").Value) 'pno1
                    .MSHFlexGrid1.TextMatrix(Tab, 18) = Format(Val(rst.Fields("Netrate").Value.ToString), "########0.00")
                    ' Columns 19 to 21 are not filled here.
                    .MSHFlexGrid1.TextMatrix(Tab, 22) = (rst.Fields("packing").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 23) = (rst.Fields("ProdDetail").Value)
                    .MSHFlexGrid1.TextMatrix(Tab, 24) = Val(rst.Fields("ProductPos").Value.ToString)
                    ' Text12, Text13 and Text14 accumulate the amount (column 9), tax (column 14)
                    ' and discount (column 12) of every row. For example, amounts 100 and 50.5
                    ' give Text12 "150.50". Text15 mirrors Text12 after each row.
                    .Text12.Text = Val(.Text12.Text) + Val(.MSHFlexGrid1.TextMatrix(Tab, 9))
                    .Text12.Text = Format(Val(.Text12.Text), "########0.00")
                    .Text13.Text = Val(.Text13.Text) + Val(.MSHFlexGrid1.TextMatrix(Tab, 14))
                    .Text13.Text = Format(Val(.Text13.Text), "########0.00")
                    .Text14.Text = Val(.Text14.Text) + Val(.MSHFlexGrid1.TextMatrix(Tab, 12))
                    .Text14.Text = Format(Val(.Text14.Text), "########0.00")
                    .Text15.Text = Format(Val(.Text12.Text), "########0.00")
                    ' Label27 counts the rows loaded. lblTotalqty adds quantity plus free quantity
                    ' per row, so rows 10+2 and 5+0 give 17.
                    .Label27.Text = Val(.Label27.Text) + 1
                    .lblTotalqty.Text = Val(.lblTotalqty.Text) + Val(.MSHFlexGrid1.TextMatrix(Tab, 5)) + Val(.MSHFlexGrid1.TextMatrix(Tab, 6))
                    rst.MoveNext()
                End While
                ' The first row is frozen as the header only once the grid holds more than one
                ' row.
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If
            End If
            rst.Close()
            ' This query compares val(creditno) with the Text1 text as a quoted literal, doubling
            ' any apostrophe. It is not the Val number used for the detail rows.
            rst.Open("Select * From Replacein where val(creditno) = '" & .Text1.Text.Replace("'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            LastRecno = rst.RecordCount
            If LastRecno > 0 Then
                ' A date is shown as dd/MM/yyyy only when the field is neither null nor empty;
                ' otherwise the box is blanked.
                If Not IsDBNull(rst.Fields("Creditdate").Value) Then
                    If rst.Fields("Creditdate").Value.ToString <> "" Then
                        .MaskEdBox1.Text = Format(CDate(rst.Fields("Creditdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else
                    .MaskEdBox1.Text = ""
                End If

                ' Party code and name are filled only for a positive Pcode; otherwise both stay
                ' cleared.
                If rst.Fields("Pcode").Value > 0 Then
                    .Text71.Text = rst.Fields("Pcode").Value ' txtPcode
                    .Text26.Text = SK_CodeStr("pname", "pcode", rst.Fields("Pcode").Value, "Party", pms.G_Con) ' txtPname
                End If

                If Not IsDBNull(rst.Fields("Transport").Value) Then
                    If rst.Fields("Transport").Value <> "" Then
                        .Text31.Text = (rst.Fields("Transport").Value) ' txtTransport
                    Else
                        .Text31.Text = ""
                    End If
                Else
                    .Text31.Text = ""
                End If

                If Not IsDBNull(rst.Fields("Privatemark").Value) Then
                    If rst.Fields("Privatemark").Value <> "" Then
                        .Text32.Text = (rst.Fields("Privatemark").Value) ' txtmarks
                    Else
                        .Text32.Text = ""
                    End If
                Else
                    .Text32.Text = ""
                End If

                If Not IsDBNull(rst.Fields("Lrno").Value) Then
                    If rst.Fields("Lrno").Value <> "" Then
                        .Text30.Text = (rst.Fields("Lrno").Value) ' text LRNO
                    Else
                        .Text30.Text = ""
                    End If
                Else
                    .Text30.Text = ""
                End If

                If Not IsDBNull(rst.Fields("Lrdate").Value) Then
                    If rst.Fields("Lrdate").Value <> "" Then
                        .MaskEdBox3.Text = Format(CDate(rst.Fields("Lrdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox3.Text = ""
                    End If
                Else
                    .MaskEdBox3.Text = ""
                End If

                ' Nofcases is assigned without a null check. A null here is skipped by the error
                ' handler, leaving Text33 empty.
                .Text33.Text = (rst.Fields("Nofcases").Value)     ' Text case No
                If Not IsDBNull(rst.Fields("Claimdate").Value) Then
                    If rst.Fields("Claimdate").Value <> "" Then
                        .MaskEdBox4.Text = Format(CDate(rst.Fields("Claimdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox4.Text = ""
                    End If
                Else
                    .MaskEdBox4.Text = ""
                End If

                ' Refno is split so that its last 10 characters go to MaskEdBox5 as the date and
                ' the rest go to Text34. A 14-character value gives 4 characters to Text34. A
                ' value shorter than 10 makes Left's length negative, so Text34 stays empty while
                ' Right returns the whole value.
                If Not IsDBNull(rst.Fields("Refno").Value) Then
                    If rst.Fields("Refno").Value <> "" Then
                        Rplout_dt = rst.Fields("Refno").Value
                        Rplout_dt = Rplout_dt.Trim
                        num = Len(Trim(Rplout_dt))
                        Rplout_dt2 = Microsoft.VisualBasic.Left(Rplout_dt, num - 10)
                        Rplout_dt1 = Microsoft.VisualBasic.Right(Rplout_dt, 10)
                        .Text34.Text = Rplout_dt2
                        .MaskEdBox5.Text = Rplout_dt1
                    End If
                End If

                ' Header figures replace the totals summed from the grid into Text12, Text13 and
                ' Text15. Text14 keeps the grid discount total.
                .Text12.Text = Format(Val(rst.Fields("amount").Value.ToString), "########0.00")
                .Text15.Text = Format(Val(rst.Fields("lessdiscounton").Value.ToString), "########0.00")
                .Text16.Text = Format(Val(rst.Fields("lessdiscountper").Value.ToString), "########0.00")
                .Text17.Text = Format(Val(rst.Fields("lessdiscount").Value.ToString), "########0.00")
                .Text18.Text = Format(Val(rst.Fields("Frieght").Value.ToString), "########0.00")
                .Text13.Text = Format(Val(rst.Fields("prodtax").Value.ToString), "########0.00")
                .Text19.Text = Format(Val(rst.Fields("roundedoff").Value.ToString), "########0.00")
                .Text20.Text = Format(Val(rst.Fields("Gross").Value.ToString), "########0.00")

                ' Remarks come from the remarks2 column when RkCheckRemarksMultiline returns 1,
                ' and from Remarks otherwise.
                If RkCheckRemarksMultiline() = 1 Then
                    .Text3.Text = rst.Fields("remarks2").Value ' txtremarks
                Else
                    .Text3.Text = rst.Fields("Remarks").Value ' txtremarks
                End If
                .txtbillingon.Text = rst.Fields("calculationon").Value
                ' The checkbox is shown only when the stored flag is true and
                ' RkCompaySupplierWiseRplInOut returns 1. A null flag leaves the earlier state
                ' untouched.
                If Not IsDBNull(rst.Fields("CompSupplierWise").Value) Then
                    If rst.Fields("CompSupplierWise").Value = True Then
                        .ChKCompSuppRplin.Checked = True
                        If RkCompaySupplierWiseRplInOut() = 1 Then
                            .ChKCompSuppRplin.Visible = True
                        Else
                            .ChKCompSuppRplin.Visible = False
                        End If
                    Else
                        .ChKCompSuppRplin.Checked = False
                        .ChKCompSuppRplin.Visible = False
                    End If
                End If
                ' Text77 must hold the Rploutno before Sk_RplOutnoValidate is called with it.
                ' Check4 and the "&Modify" caption mark that an existing entry was loaded.
                .Text77.Text = rst.Fields("Rploutno").Value
                .Check4.Checked = True
                .Command2.Text = "&Modify"
                Sk_RplOutnoValidate(SK_FrmReplaceInOut, .Text77)
            End If
            rst.Close()
            ' Additional information is read under the "RPLIN" key with the Text1 credit number,
            ' only when cmdAddlInfo is visible.
            If .cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoRplin, .Text1.Text, "RPLIN", 1)
            End If
        End With
        ' The locals are reset and the already closed recordset reference is dropped.
        Rplout_dt1 = Nothing
        Rplout_dt2 = Nothing
        Rplout_dt = Nothing
        Tab = Nothing
        LastRecno = Nothing
        num = Nothing
        rst = Nothing
    End Sub


End Module
