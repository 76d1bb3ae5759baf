' Turns one invoice line item, held in the current row of TempSaledetail, into a printable cell
' for a fixed-column invoice layout. The caller names one field keyword per call. The matching
' branch reads the line's values, sometimes runs a parameterised lookup through G_Con, and
' computes a derived amount or text. It pads the result to a fixed width and appends it to the
' caller's parallel arrays: the column position goes in Tab2 and the text in Tval2, both at index
' pt2. Enable flags, column numbers, style codes and print sizes come from the current rows of
' Mytable900 and Mytable901, so both must be positioned on the right layout rows before any call,
' and a full line is built by calling once per field while pt2 keeps growing across calls.
Partial Module ModDos
    ''' <summary>
    ''' Dispatches on the upper-cased FldName to exactly one ElseIf branch, so at most one field is
    ''' handled per call and an unknown keyword leaves every argument untouched. A branch that
    ''' writes a cell first increments the ByRef pt2 and then fills Tab2(pt2) and Tval2(pt2), which
    ''' keeps the two arrays aligned by index. The arrays are indexed directly and never resized, so
    ''' the caller must size them for the highest pt2 it can reach. FLD1 is read only by the MRP
    ''' branch, as the price, and the CASES branch, as the pack divisor.
    ''' </summary>
    Public Function Invoice4444ProductAdd(ByVal TempSaledetail As ADODB.Recordset, ByRef Tab2() As Integer, ByRef Tval2() As String, ByRef pt2 As Integer, ByVal FldName As String, Optional ByVal FLD1 As String = "")
        ' Late-bound scratch locals. Their meaning changes from branch to branch (O is an instant
        ' rate in one branch and a pack count in another). Only one branch runs per call and they
        ' start empty on each call, so no value carries over between fields.
        Dim CNAME As Object
        Dim CNAME1 As Object
        Dim E As Object
        Dim F As Object
        Dim H As Object
        Dim I As Object
        Dim L As Object
        Dim M As Object
        Dim N As Object
        Dim O As Object
        Dim P As Object
        Dim Q As Object
        Dim R As Object
        Dim S As Object
        Dim T As Object
        Dim v As Object
        Dim W As Object
        Dim AA As Object

        Dim NT As Object
        Dim NTQ As Object
        Dim NTQ1 As Object
        Dim NTAT As Object
        Dim pr As Object
        Dim ps As Object
        Dim RS1 As Object
        Dim XFld As String
        ' These width constants act as a lookup table of fixed cell widths from 5 to 16
        ' characters, and the paired string locals are reusable buffers. A branch picks a buffer
        ' purely for its width, so the name does not describe the content: the DIS4_PER branch,
        ' for example, formats a discount into the IGST_TAXPER buffer because that buffer is 5
        ' characters wide.
        Dim DIS3_PER_PrintSize As Integer = 7
        Dim C9999 As String = String.Empty
        Dim CESS_TAXPER_PrintSize As Integer = 10
        Dim CESS_TAXPER As String = String.Empty
        Dim SPECIFICCESS_TAXPER_PrintSize As Integer = 9
        Dim SPECIFICCESS_TAXPER As String = String.Empty
        Dim CESS_TAXPrintSize As Integer = 8
        Dim CESS_TAX As String = String.Empty
        Dim SGST_TAXPER_PrintSize As Integer = 6
        Dim SGST_TAXPER As String = String.Empty
        Dim IGST_TAXPER_PrintSize As Integer = 5
        Dim IGST_TAXPER As String = String.Empty
        Dim TAXABLE_AMT_PrintSize As Integer = 11
        Dim TAXABLE_AMT As String = String.Empty
        Dim PRODUCT_HSN_PrintSize As Integer = 11
        Dim PRODUCT_HSN As String = String.Empty
        Dim SGST_TAX_PrintSize As Integer = 12
        Dim SGST_TAX As String = String.Empty
        Dim IGST_TAX_PrintSize As Integer = 13
        Dim IGST_TAX As String = String.Empty
        Dim CGST_TAX_PrintSize As Integer = 14
        Dim CGST_TAX As String = String.Empty
        Dim BATCHTOPRINT_PrintSize As Integer = 15
        Dim BATCHTOPRINT As String = String.Empty
        Dim PACKQTY_PrintSize As Integer = 16
        Dim PACKQTY As String = String.Empty
        ' Shared numeric holder for the branches that compute a plain number before formatting it;
        ' it is reset to 0 on every call.
        Dim num As Double = 0
        ' A single recordset serves the lookup branches (PACKQTY, composition, company, salesman).
        ' It is opened at most once per call because only one of those branches can run.
        Dim RS As New ADODB.Recordset
        XFld = UCase(FldName)
        ' Discount percentage cells map each discount column to its own column field in Mytable901
        ' and to a 5-character, two-decimal, right-aligned cell.
        If XFld = "DIS3_PER" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("DIS3_PER_COL").Value
            ' Val converts the stored discount before Format applies two decimals, and RSet pads
            ' on the left to 5 characters. For example, 2.5 becomes " 2.50". A longer result keeps
            ' only its leftmost 5 characters, so 123.45 prints as "123.4".
            IGST_TAXPER = RSet(Format(Val(TempSaledetail.Fields("discount3").Value), "#####0.00"), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER
        ElseIf XFld = "CASERATE" Then
            ' CaseRateStyle picks the per-unit price that is multiplied by the number of cases: 1
            ' uses rate, 2 uses mrp, 3 uses NetRate, and any other value falls back to rate. For
            ' example, 3 cases at a rate of 40 gives 120.00.
            If Mytable901.Fields("CaseRateStyle").Value = 1 Then
                num = TempSaledetail.Fields("noofcase").Value * TempSaledetail.Fields("rate").Value
            ElseIf Mytable901.Fields("CaseRateStyle").Value = 2 Then
                num = TempSaledetail.Fields("noofcase").Value * TempSaledetail.Fields("mrp").Value
            ElseIf Mytable901.Fields("CaseRateStyle").Value = 3 Then
                num = TempSaledetail.Fields("noofcase").Value * TempSaledetail.Fields("NetRate").Value
            Else
                num = TempSaledetail.Fields("noofcase").Value * TempSaledetail.Fields("rate").Value
            End If
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("CaseRateCol").Value
            ' The case amount uses the 10-character buffer, with up to nine integer digits in the
            ' pattern before RSet trims or pads it.
            CESS_TAXPER = RSet(Format(num, "########0.00"), CESS_TAXPER_PrintSize)
            Tval2(pt2) = CESS_TAXPER

        ElseIf XFld = "DIS4_PER" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("DIS4_PER_COL").Value
            ' Unlike DIS3_PER, the field goes to Format without Val, so it must already be
            ' numeric.
            IGST_TAXPER = RSet(Format(TempSaledetail.Fields("discount4").Value, "#####0.00"), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER


        ElseIf XFld = "DIS3_AMT" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("DIS3_AMT_COL").Value
            ' Discount amounts use the 7-character buffer with two decimals; 1234.5 becomes
            ' "1234.50", which exactly fills the cell.
            C9999 = RSet(Format(TempSaledetail.Fields("discount3Amt").Value, "#####0.00"), DIS3_PER_PrintSize)
            Tval2(pt2) = C9999

        ElseIf XFld = "DIS4_AMT" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("DIS4_AMT_COL").Value
            C9999 = RSet(Format(TempSaledetail.Fields("discount4Amt").Value, "#####0.00"), DIS3_PER_PrintSize)
            Tval2(pt2) = C9999

        ElseIf XFld = "SPECIFICCESS_PER" Then
            ' The tax branches pass a stored tax text field to RG_ReturnGstTaxPer (percent) or
            ' RG_ReturnGstTaxAmt (amount). Specific cess reads string6 and cess reads string5, so
            ' a percent and its matching amount always come from the same stored field.
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("SPECIFICCESS_COL").Value
            num = RG_ReturnGstTaxPer(TempSaledetail.Fields("string6").Value)
            ' Str puts a leading space before a non-negative number, so a percent such as 5
            ' becomes " 5" before being right-aligned in 5 characters; the percent is not forced
            ' to two decimals, unlike the amount cells.
            IGST_TAXPER = RSet(Str(num), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER

        ElseIf XFld = "SPECIFICCESS_TAX" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("SPECIFICCESS_TAX_COL").Value
            num = RG_ReturnGstTaxAmt(TempSaledetail.Fields("string6").Value)
            ' Tax amounts use the 8-character buffer with two decimals, so amounts up to 99999.99
            ' fit without RSet cutting the right-hand digits.
            CESS_TAX = RSet(Format(num, "########0.00"), CESS_TAXPrintSize)
            Tval2(pt2) = CESS_TAX

        ElseIf XFld = "CESS_TAXPER" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("CESS_TAXPER_COL").Value
            num = RG_ReturnGstTaxPer(TempSaledetail.Fields("string5").Value)
            IGST_TAXPER = RSet(Str(num), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER

        ElseIf XFld = "CESS_TAX" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("CESS_TAX_COL").Value
            num = RG_ReturnGstTaxAmt(TempSaledetail.Fields("string5").Value)
            CESS_TAX = RSet(Format(num, "########0.00"), CESS_TAXPrintSize)
            Tval2(pt2) = CESS_TAX

        ElseIf XFld = "SGST_TAXPER" Then
            ' SGST, IGST and CGST read string1, string2 and string3 respectively, both for the
            ' percent branches here and for the amount branches further down.
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("SGST_TAXPER_COL").Value
            num = RG_ReturnGstTaxPer(TempSaledetail.Fields("string1").Value)
            IGST_TAXPER = RSet(Str(num), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER

        ElseIf XFld = "IGST_TAXPER" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("IGST_TAXPER_COL").Value
            num = RG_ReturnGstTaxPer(TempSaledetail.Fields("string2").Value)
            IGST_TAXPER = RSet(Str(num), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER

        ElseIf XFld = "CGST_TAXPER" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("CGST_TAXPER_COL").Value
            num = RG_ReturnGstTaxPer(TempSaledetail.Fields("string3").Value)
            IGST_TAXPER = RSet(Str(num), IGST_TAXPER_PrintSize)
            Tval2(pt2) = IGST_TAXPER

        ElseIf XFld = "TAXABLE_AMT" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("TAXABLE_AMT_COL").Value
            ' The taxable amount is read from double1 and printed through Str in the 10-character
            ' buffer, with no decimal formatting, so 1500 prints as " 1500" padded to width.
            num = TempSaledetail.Fields("double1").Value
            CESS_TAXPER = RSet(Str(num), CESS_TAXPER_PrintSize)
            Tval2(pt2) = CESS_TAXPER

        ElseIf XFld = "PRODUCT_HSN" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("PRODUCT_HSN_COL").Value
            ' The HSN cell truncates prodpack to PRODUCT_HSN_PRINTSIZE characters first. Only
            ' after that is the width raised to at least 3 for centring. For example, with a print
            ' size of 2, "3004" is cut to "30" and then centred in a 3-character width.
            CNAME1 = 0
            CNAME = ""
            CNAME1 = Mytable901.Fields("PRODUCT_HSN_PRINTSIZE").Value
            CNAME = Left(TempSaledetail.Fields("prodpack").Value, Val(CNAME1))
            If Val(CNAME1) < 3 Then CNAME1 = 3
            Tval2(pt2) = AlignCentre(CStr(CNAME), Val(CNAME1))

        ElseIf XFld = "SGST_TAX" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("SGST_TAX_COL").Value
            num = RG_ReturnGstTaxAmt(TempSaledetail.Fields("string1").Value)
            CESS_TAX = RSet(Format(num, "########0.00"), CESS_TAXPrintSize)
            Tval2(pt2) = CESS_TAX

        ElseIf XFld = "IGST_TAX" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("IGST_TAX_COL").Value
            num = RG_ReturnGstTaxAmt(TempSaledetail.Fields("string2").Value)
            CESS_TAX = RSet(Format(num, "########0.00"), CESS_TAXPrintSize)
            Tval2(pt2) = CESS_TAX

        ElseIf XFld = "CGST_TAX" Then
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("CGST_TAX_COL").Value
            num = RG_ReturnGstTaxAmt(TempSaledetail.Fields("string3").Value)
            CESS_TAX = RSet(Format(num, "########0.00"), CESS_TAXPrintSize)
            Tval2(pt2) = CESS_TAX


        ElseIf XFld = "BATCHTOPRINT" Then
            ' The batch column is written only when Mytable900 enables it; otherwise pt2 stays
            ' unchanged and no cell is added.
            If Mytable900.Fields("batchtoprint").Value = True Then
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("batchtoprintcol").Value
                ' Alignment code "U" prints a row of underscores as long as BatchToPrintNameSize
                ' instead of the batch value. A size of 8 gives eight underscores, leaving a blank
                ' line on the printout.
                If UCase(Mytable900.Fields("BatchToPrintalign").Value) = "U" Then
                    E = Mytable900.Fields("BatchToPrintNameSize").Value
                    Tval2(pt2) = New String("_"c, Val(E))
                Else
                    E = Mytable900.Fields("BatchToPrintNameSize").Value
                    ' A nonzero Multidiscount parameter switches the source field from
                    ' batchtoprint to batchtoprint2. In both cases the trimmed text is cut to the
                    ' configured size with Mid.
                    If GetParameterDataTable("Multidiscount", False, 0) <> 0 Then
                        If Len(LTrim(RTrim(TempSaledetail.Fields("batchtoprint2").Value))) > 0 Then
                            Tval2(pt2) = Mid(LTrim(RTrim(TempSaledetail.Fields("batchtoprint2").Value)), 1, E)
                        Else
                            ' A blank batch becomes a single space rather than an empty string, so
                            ' the cell always holds at least one character.
                            Tval2(pt2) = " "
                        End If
                    Else
                        If Len(LTrim(RTrim(TempSaledetail.Fields("batchtoprint").Value))) > 0 Then
                            Tval2(pt2) = Mid(LTrim(RTrim(TempSaledetail.Fields("batchtoprint").Value)), 1, E)
                        Else
                            Tval2(pt2) = " "
                        End If
                    End If
                End If
            End If

        ElseIf XFld = "PACKQTY" Then
            ' PACKQTY prints the date of the pack document referenced by the line's packno,
            ' formatted as day/month/two-digit year.
            If Mytable900.Fields("packqty").Value = True Then
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("packqtycol").Value
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = G_Con
                Cmd.CommandText = "select pack.invdate from pack where invno= ?"
                ' The pack number is bound as a wide-string parameter rather than concatenated
                ' into the SQL.
                Cmd.Parameters.Append(Cmd.CreateParameter("invno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TempSaledetail.Fields("packno").Value))
                RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' The first row's invdate is read directly, so a pack row for packno is expected
                ' to exist. A null date prints as a single space.
                If IsDBNull(RS.Fields("invdate").Value) = False Then
                    Tval2(pt2) = Format(RS.Fields("invdate").Value, "dd/MM/yy")
                Else
                    Tval2(pt2) = " "
                End If

            End If
        ElseIf XFld = "NETSALERATE" Then
            Dim NETSALERATEStyle As Object
            Dim nsrr1 As Object
            ' The net sale rate cell appears only when Mytable900 enables it. NetRateStyle from
            ' Mytable901 chooses the formula, and style 1 is the default when no style is stored.
            If Mytable900.Fields("netsalerate").Value = True Then
                NETSALERATEStyle = 0
                If IsDBNull(Mytable901.Fields("NetRateStyle").Value) = False Or Mytable901.Fields("NetRateStyle").Value <> "" Then
                    NETSALERATEStyle = Mytable901.Fields("NetRateStyle").Value
                Else
                    NETSALERATEStyle = 1
                End If
                nsrr1 = 0
                C9999 = " "
                ' Style 1, and any unknown style, prints the stored netrate unchanged.
                If NETSALERATEStyle = 1 Then
                    nsrr1 = TempSaledetail.Fields("netrate").Value
                ElseIf NETSALERATEStyle = 2 Then

                    H = 0
                    ' Style 2 calls TaxCal with the line's rate, mrp, quantities, discount
                    ' percent, tax plan name and the sum of disfornet and discountrs.
                    H = TaxCal(TempSaledetail.Fields("rate").Value, TempSaledetail.Fields("mrp").Value, TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, TempSaledetail.Fields("discountper").Value, TempSaledetail.Fields("taxper").Value, 0, 0, 0, (TempSaledetail.Fields("disfornet").Value + TempSaledetail.Fields("discountrs").Value), 0, 0, 0)

                    Dim rs4 As New ADODB.Recordset
                    Dim Cmd As New ADODB.Command
                    Cmd.ActiveConnection = G_Con
                    ' The tax plan named by the line's taxper is looked up for its taxonfree flag,
                    ' and its first row is read without an EOF check, so a matching taxplan row
                    ' must exist.
                    Cmd.CommandText = "select distinct taxplan.taxonfree from taxplan where taxname = ?"
                    Cmd.Parameters.Append(Cmd.CreateParameter("taxname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TempSaledetail.Fields("taxper").Value))
                    rs4.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If rs4.Fields("taxonfree").Value = False Then
                        ' Both outcomes add the per-unit tax to the rate. For example, rate 100,
                        ' tax 60 and quantity 10 give 106. Quantity is the divisor here and in
                        ' styles 3 to 5, so it must be nonzero.
                        nsrr1 = TempSaledetail.Fields("rate").Value + (TempSaledetail.Fields("tax").Value) / (TempSaledetail.Fields("quantity").Value)
                    Else
                        nsrr1 = TempSaledetail.Fields("rate").Value + (TempSaledetail.Fields("tax").Value) / (TempSaledetail.Fields("quantity").Value)
                    End If
                ElseIf NETSALERATEStyle = 3 Then
                    I = 0
                    I = TaxCalFirst(TempSaledetail.Fields("rate").Value, TempSaledetail.Fields("mrp").Value, TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, TempSaledetail.Fields("discountper").Value, TempSaledetail.Fields("taxper").Value, 0, 0, 0)
                    ' Style 3 spreads the TaxCalFirst result over the quantity and adds it to
                    ' Val(NTQ).
                    nsrr1 = (Val(NTQ)) + (I / TempSaledetail.Fields("quantity").Value)
                ElseIf NETSALERATEStyle = 4 Then
                    I = 0
                    I = TaxCalOnAmount(TempSaledetail.Fields("rate").Value, TempSaledetail.Fields("mrp").Value, TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, TempSaledetail.Fields("discountper").Value, TempSaledetail.Fields("taxper").Value, 0, 0, 0)
                    ' Style 4 divides the TaxCalOnAmount result by quantity, giving a per-unit
                    ' figure with no separate rate term.
                    nsrr1 = I / TempSaledetail.Fields("quantity").Value
                ElseIf NETSALERATEStyle = 5 Then
                    ' Style 5 uses rate plus per-unit tax minus per-unit discount. For example,
                    ' rate 100, tax 36, discount 24 and quantity 12 give 100 + 3 - 2 = 101.
                    nsrr1 = (TempSaledetail.Fields("rate").Value + (TempSaledetail.Fields("tax").Value) / (TempSaledetail.Fields("quantity").Value)) - (TempSaledetail.Fields("discount").Value / TempSaledetail.Fields("quantity").Value)
                Else
                    nsrr1 = TempSaledetail.Fields("netrate").Value
                End If
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("netsaleratecol").Value
                ' The chosen rate goes through DecimalUpto24Num, then through Val and a
                ' two-decimal format, and is right-aligned in 7 characters.
                nsrr1 = DecimalUpto24Num(nsrr1)
                C9999 = RSet(Format(Val(nsrr1), "######0.00"), DIS3_PER_PrintSize)
                Tval2(pt2) = C9999
            End If

        ElseIf XFld = "MRP" Then


            ' The MRP comes from the caller through FLD1, not from TempSaledetail, and Val turns
            ' non-numeric text into 0.
            M = Val(FLD1)
            If Mytable900.Fields("mrp").Value = True Then
                ' The default cell is built before any style checks, so a layout row with a
                ' different recordname, or mrpstyle 1 or any unknown style, prints the FLD1 value
                ' as it is.
                C9999 = RSet(Format(Val(M), "######0.00"), DIS3_PER_PrintSize)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("mrpcol").Value
                ' The style in Mytable901 applies only when that table has rows and its recordname
                ' matches Mytable900's after trimming and upper-casing. A mismatch takes the empty
                ' Then branch and keeps the default.
                If Mytable901.RecordCount > 0 Then
                    If UCase(LTrim(RTrim((Mytable900.Fields("recordname").Value)))) <> UCase(LTrim(RTrim((Mytable901.Fields("recordname").Value)))) Then
                    Else
                        N = Mytable901.Fields("mrpstyle").Value
                        If N = 1 Then
                        ElseIf N = 2 Then
                            O = 0
                            O = TempSaledetail.Fields("instrate").Value
                            ' Style 2 prints the larger of the FLD1 MRP and the line's instrate.
                            ' For example, an MRP of 50 with instrate 55 prints " 55.00", and
                            ' equal values print the MRP.
                            If Val(M) >= Val(O) Then
                                C9999 = RSet(Format(Val(M), "######0.00"), DIS3_PER_PrintSize)
                            Else
                                C9999 = RSet(Format(Val(O), "######0.00"), DIS3_PER_PrintSize)
                            End If
                        Else
                        End If
                    End If
                End If
                Tval2(pt2) = C9999
            End If

        ElseIf XFld = "CASES" Then
            ' FLD1 is the number of units per case for this line. The total units are quantity
            ' plus freequantity plus repqty.
            P = FLD1
            If Mytable900.Fields("cases").Value = True Then
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("casescol").Value
                Q = ""
                ' With casecalculation off, a positive divisor gives whole cases, or whole cases
                ' plus loose units. For example, 12 units with 6 per case print "2", while 12
                ' units with 5 per case give Int(2.4) = 2 and 12 Mod 5 = 2, printing "2-2".
                If Mytable900.Fields("casecalculation").Value = False Then
                    If P > 0 Then
                        If (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) / P = Int((TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) / P) Then
                            Q = LTrim(RTrim(Str(Format((TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) / P, "########0"))))
                        Else
                            R = Int((TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) / P)
                            S = (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) Mod P
                            Q = R & "-" & S
                        End If
                    Else
                        ' A zero or negative divisor takes this path: the total is multiplied by
                        ' the divisor with its sign flipped. For example, 12 units and FLD1 of -2
                        ' give 24.00, and FLD1 of 0 gives 0.00.
                        Q = LTrim(RTrim(Str(Format((TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) * (P * (-1)), "########0.00"))))
                    End If
                    Tval2(pt2) = Q
                ElseIf Mytable900.Fields("casecalculation").Value = True Then
                    ' With casecalculation on, the whole case text is produced by RetPackUnit,
                    ' which receives the product number, packing, total units, FLD1 and the line
                    ' recordset.
                    Q = RetPackUnit(TempSaledetail.Fields("pno1").Value, TempSaledetail.Fields("packing").Value, T, (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value), P, TempSaledetail)
                    Tval2(pt2) = Q
                End If
                v = v + (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value) / P
            End If

        ElseIf XFld = "UNITNAME" Then
            W = ""
            ' UnitStyle picks the label source: 1 uses unitname, 2 uses subhead1, 3 uses subhead2.
            ' Any other style still claims a column but writes an empty string.
            If Mytable901.Fields("UnitStyle").Value = 1 Then
                W = TempSaledetail.Fields("unitname").Value
            ElseIf Mytable901.Fields("UnitStyle").Value = 2 Then
                W = TempSaledetail.Fields("subhead1").Value
            ElseIf Mytable901.Fields("UnitStyle").Value = 3 Then
                W = TempSaledetail.Fields("subhead2").Value
            End If
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("UnitNameCol").Value
            Tval2(pt2) = (W)

        ElseIf XFld = "PIECEQTY" Then
            W = ""
            Dim PCE As Object = 1
            ' The piece divisor defaults to 1 and is replaced by pack2 only when Val(pack2) is
            ' positive, which keeps the division below away from zero.
            If Val(TempSaledetail.Fields("pack2").Value) > 0 Then PCE = TempSaledetail.Fields("pack2").Value
            If Mytable901.Fields("PieceQtyStyle").Value = 1 Then
                W = TempSaledetail.Fields("unitname").Value
            ElseIf Mytable901.Fields("PieceQtyStyle").Value = 2 Then
                W = TempSaledetail.Fields("subhead1").Value
            ElseIf Mytable901.Fields("PieceQtyStyle").Value = 3 Then
                W = TempSaledetail.Fields("subhead2").Value
            End If
            ' The quantity expressed in pieces is followed by the chosen unit label. For example,
            ' quantity 24 with pack2 12 and unitname "Box" prints "2.00 Box".
            W = Format(Val(TempSaledetail.Fields("quantity").Value / PCE), "######0.00") & " " & W
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("PieceQtyCol").Value
            Tval2(pt2) = (W)

        ElseIf XFld = "TRADERATE" Then
            C9999 = RSet(DecimalUpto24Num(TempSaledetail.Fields("traderate").Value), DIS3_PER_PrintSize)
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable900.Fields("traderatecol").Value
            ' When Mytable901 has no rows, the fallback at the end of this branch writes the
            ' DecimalUpto24Num trade rate without padding.
            If Mytable901.RecordCount > 0 Then
                Dim DAK1 As Object
                Dim DAK2 As Object
                Dim DAK3 As Object
                ' If the layout rows' recordnames differ, fixed defaults apply: style 1, size 7,
                ' right alignment. Otherwise style, size and alignment come from Mytable901.
                If UCase(LTrim(RTrim((Mytable900.Fields("recordname").Value)))) <> UCase(LTrim(RTrim((Mytable901.Fields("recordname").Value)))) Then
                    DAK1 = 1
                    DAK2 = 7
                    DAK3 = "R"
                Else
                    DAK1 = 0
                    DAK1 = Mytable901.Fields("traderatestyle").Value
                    DAK2 = Mytable901.Fields("tradeRateprintsize").Value
                    DAK3 = Mytable901.Fields("tradeRatealign").Value
                End If
                If DAK1 = 1 Then
                    NTAT = DecimalUpto24Num(TempSaledetail.Fields("traderate").Value)
                ElseIf DAK1 = 2 Then
                    ' Style 2 deducts the line's discount percent from the trade rate. For
                    ' example, trade rate 80 with 5 percent gives 80 - 4 = 76.
                    NTAT = DecimalUpto24Num(TempSaledetail.Fields("traderate").Value - ((TempSaledetail.Fields("traderate").Value / 100) * TempSaledetail.Fields("discountper").Value))
                ElseIf DAK1 = 3 Then
                    NTAT = TempSaledetail.Fields("traderate").Value
                    I = 0
                    I = TaxCalFirst(TempSaledetail.Fields("rate").Value, TempSaledetail.Fields("mrp").Value, TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, TempSaledetail.Fields("discountper").Value, TempSaledetail.Fields("taxper").Value, 0, 0, 0)
                    ' Style 3 starts from the trade rate and adds TaxCalFirst's total divided by
                    ' quantity, giving a per-unit trade rate that includes tax.
                    NTAT = DecimalUpto24Num(Val(NTAT) + (I / TempSaledetail.Fields("quantity").Value))
                ElseIf DAK1 = 4 Then
                    ' Style 4 prints the sale rate field in the trade-rate column; any unlisted
                    ' style prints the plain trade rate.
                    NTAT = DecimalUpto24Num(LTrim(RTrim(TempSaledetail.Fields("rate").Value)))
                Else
                    NTAT = DecimalUpto24Num(TempSaledetail.Fields("traderate").Value)
                End If

                ' The size code chooses the buffer width: up to 5 gives 5 characters, then 6, 7, 8
                ' and 9, each right-aligned. Any size above 9 uses the 11-character buffer with
                ' the stored alignment. For example, size 8 pads to 8 characters.
                If DAK2 <= 5 Then
                    IGST_TAXPER = RSet((NTAT), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf DAK2 <= 6 Then
                    SGST_TAXPER = RSet((NTAT), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf DAK2 <= 7 Then
                    C9999 = RSet((NTAT), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf DAK2 <= 8 Then
                    CESS_TAX = RSet((NTAT), CESS_TAXPrintSize)
                    Tval2(pt2) = CESS_TAX
                ElseIf DAK2 <= 9 Then
                    SPECIFICCESS_TAXPER = RSet((NTAT), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                Else
                    PRODUCT_HSN = NTAT
                    ' L and R pad the trimmed text to 11 characters. C centres it within its own
                    ' length, so no padding is added. Any other code leaves the text as
                    ' DecimalUpto24Num returned it.
                    If UCase(DAK3) = "L" Then
                        PRODUCT_HSN = LSet(LTrim(RTrim(PRODUCT_HSN)), PRODUCT_HSN_PrintSize)
                    ElseIf UCase(DAK3) = "R" Then
                        PRODUCT_HSN = RSet(LTrim(RTrim(PRODUCT_HSN)), PRODUCT_HSN_PrintSize)
                    ElseIf UCase(DAK3) = "C" Then
                        PRODUCT_HSN = AlignCentre(PRODUCT_HSN, Len(PRODUCT_HSN))
                    End If
                    Tval2(pt2) = PRODUCT_HSN
                End If

            Else
                I = 0
                NTAT = DecimalUpto24Num(TempSaledetail.Fields("traderate").Value)
                Tval2(pt2) = NTAT
            End If

        ElseIf XFld = "EXPTOPRINT" Then
            NT = ""
            NT = TempSaledetail.Fields("exptoprint").Value
            ' The expiry value is formatted with the right-trimmed pattern stored in
            ' expToprintformat, so the same field can print in whatever date or text shape the
            ' layout defines.
            NTQ = Format(NT, RTrim(Mytable901.Fields("expToprintformat").Value))
            pt2 = pt2 + 1
            Tab2(pt2) = Mytable901.Fields("exptoprintcol").Value
            Tval2(pt2) = NTQ
        ElseIf XFld = UCase("Prdcomposition") Then
            If Mytable901.Fields("Composition").Value = True Then
                ' The query joins the line's product to its composition names for this invoice,
                ' skips empty names, and orders the result alphabetically. Only the first name is
                ' printed.
                Dim CNAME8 As String = "SELECT distinct  comp.compname FROM saledetail INNER JOIN (prodcompdetail INNER JOIN comp ON prodcompdetail.compno = comp.compno) ON saledetail.pno1 = prodcompdetail.pno where comp.compname<>'' AND saledetail.pno1 = ? and saledetail.invno = ? order by comp.compname "
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = G_Con
                Cmd.CommandText = CNAME8
                ' The product number is bound as a double and the invoice number as a wide string,
                ' matching the types used by the other lookups here.
                Cmd.Parameters.Append(Cmd.CreateParameter("pno1", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, TempSaledetail.Fields("pno1").Value))
                Cmd.Parameters.Append(Cmd.CreateParameter("invno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TempSaledetail.Fields("invno").Value))
                RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If RS.RecordCount > 0 Then
                    RS.MoveFirst()
                    NTQ1 = RS.Fields("compname").Value
                End If
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("CompositionCol").Value
                ' CompositionPrintsize must match one of the codes 5 to 16 exactly to get a
                ' left-aligned buffer of that width. Any other value writes the name unpadded.
                If Mytable901.Fields("CompositionPrintsize").Value = 5 Then
                    IGST_TAXPER = LSet((NTQ1), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 6 Then
                    SGST_TAXPER = LSet((NTQ1), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 7 Then
                    C9999 = LSet((NTQ1), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 8 Then
                    CESS_TAX = LSet((NTQ1), CESS_TAXPrintSize)
                    Tval2(pt2) = CESS_TAX
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 9 Then
                    SPECIFICCESS_TAXPER = LSet((NTQ1), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 10 Then
                    CESS_TAXPER = LSet((NTQ1), CESS_TAXPER_PrintSize)
                    Tval2(pt2) = CESS_TAXPER
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 11 Then
                    TAXABLE_AMT = LSet((NTQ1), TAXABLE_AMT_PrintSize)
                    Tval2(pt2) = TAXABLE_AMT
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 12 Then
                    SGST_TAX = LSet((NTQ1), SGST_TAX_PrintSize)
                    Tval2(pt2) = SGST_TAX
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 13 Then
                    IGST_TAX = LSet((NTQ1), IGST_TAX_PrintSize)
                    Tval2(pt2) = IGST_TAX
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 14 Then
                    CGST_TAX = LSet((NTQ1), CGST_TAX_PrintSize)
                    Tval2(pt2) = CGST_TAX
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 15 Then
                    BATCHTOPRINT = LSet((NTQ1), BATCHTOPRINT_PrintSize)
                    Tval2(pt2) = BATCHTOPRINT
                ElseIf Mytable901.Fields("CompositionPrintsize").Value = 16 Then
                    PACKQTY = LSet((NTQ1), PACKQTY_PrintSize)
                    Tval2(pt2) = PACKQTY
                Else
                    Tval2(pt2) = NTQ1
                End If
            End If
        ElseIf XFld = UCase("mdissum") Then
            If Mytable901.Fields("dispertot").Value = True Then
                ' The line's discount percent is right-aligned in 5 or 6 characters depending on
                ' dispertotSize. Other sizes write the raw value.
                Dim NT1COM3 As Object = TempSaledetail.Fields("discountper").Value
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("dispertotcol").Value
                If Mytable901.Fields("dispertotSize").Value = 5 Then
                    IGST_TAXPER = RSet((NT1COM3), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("dispertotSize").Value = 6 Then
                    SGST_TAXPER = RSet((NT1COM3), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                Else
                    Tval2(pt2) = (NT1COM3)
                End If
            End If
        ElseIf XFld = (UCase("MarginAmt")) Then
            If Mytable901.Fields("MarginAmt").Value = True Then
                Dim NTM As Object = 0
                Dim PUR As Object = 0
                Dim NSR As Object = 0
                Dim NSRLevel As Object
                ' MarginAmtStyle chooses the margin formula: 1 is mrp minus rate, 2 is mrp minus
                ' NetRate, 3 is rate minus purchaserate, and 4 is rate minus ntrate. Any other
                ' style leaves the margin at 0. For example, mrp 120 with rate 100 gives 20 under
                ' style 1.
                PUR = TempSaledetail.Fields("purchaserate").Value
                NSR = TempSaledetail.Fields("ntrate").Value
                NSRLevel = Mytable901.Fields("MarginAmtStyle").Value
                Dim NSRSize As Object = Mytable901.Fields("MarginAmtSize").Value
                If NSRLevel = 1 Then
                    NTM = TempSaledetail.Fields("mrp").Value - TempSaledetail.Fields("rate").Value
                ElseIf NSRLevel = 2 Then
                    NTM = TempSaledetail.Fields("mrp").Value - TempSaledetail.Fields("NetRate").Value
                ElseIf NSRLevel = 3 Then
                    NTM = TempSaledetail.Fields("rate").Value - PUR
                ElseIf NSRLevel = 4 Then
                    NTM = TempSaledetail.Fields("rate").Value - NSR
                End If
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("MarginAmtCol").Value
                ' Size codes up to 10 map to the 5, 6, 7, 8, 9 and 10 character buffers in turn.
                ' Larger codes fall back to 7 characters, right-aligned after DecimalUpto24Num.
                If NSRSize <= 5 Then
                    IGST_TAXPER = RSet(DecimalUpto24Num(NTM), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf NSRSize <= 6 Then
                    SGST_TAXPER = RSet(DecimalUpto24Num(NTM), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf NSRSize <= 7 Then
                    C9999 = RSet(DecimalUpto24Num(NTM), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf NSRSize <= 8 Then
                    CESS_TAX = RSet(DecimalUpto24Num(NTM), CESS_TAXPrintSize)
                    Tval2(pt2) = CESS_TAX
                ElseIf NSRSize <= 9 Then
                    SPECIFICCESS_TAXPER = RSet(DecimalUpto24Num(NTM), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                ElseIf NSRSize <= 10 Then
                    CESS_TAXPER = RSet(DecimalUpto24Num(NTM), CESS_TAXPER_PrintSize)
                    Tval2(pt2) = CESS_TAXPER
                Else
                    C9999 = RSet(DecimalUpto24Num(NTM), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                End If
            End If
        ElseIf XFld = (UCase("TotalMarginAmt")) Then
            Dim NTM As Object = 0
            Dim NSRLevel As Object = 1
            Dim PUR As Object
            Dim NSR As Object
            Dim NSRSize As Object
            If Mytable901.Fields("TotMarginAmt").Value = True Then
                NTM = 0
                PUR = 0
                NSR = 0
                PUR = TempSaledetail.Fields("purchaserate").Value
                NSR = TempSaledetail.Fields("netrate").Value
                ' The total margin uses the same MarginAmtStyle formula as the per-unit margin but
                ' its own size and column fields.
                NSRLevel = Mytable901.Fields("MarginAmtStyle").Value
                NSRSize = Mytable901.Fields("TotMarginAmtSize").Value
                If NSRLevel = 1 Then
                    NTM = TempSaledetail.Fields("mrp").Value - TempSaledetail.Fields("rate").Value
                ElseIf NSRLevel = 2 Then
                    NTM = TempSaledetail.Fields("mrp").Value - TempSaledetail.Fields("NetRate").Value
                ElseIf NSRLevel = 3 Then
                    NTM = TempSaledetail.Fields("rate").Value - PUR
                ElseIf NSRLevel = 4 Then
                    NTM = TempSaledetail.Fields("rate").Value - NSR
                End If
                ' The per-unit margin is multiplied by the sold quantity, excluding free goods.
                ' For example, a margin of 20 on quantity 5 prints 100.
                NTM = NTM * TempSaledetail.Fields("Quantity").Value
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("TotMarginAmtCol").Value
                ' Sizes up to 10 follow the per-unit margin mapping. Size 11 uses the 11-character
                ' buffer, size 12 the 13-character buffer, and any larger code falls back to 7
                ' characters.
                If NSRSize <= 5 Then
                    IGST_TAXPER = RSet(DecimalUpto24Num(NTM), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf NSRSize <= 6 Then
                    SGST_TAXPER = RSet(DecimalUpto24Num(NTM), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf NSRSize <= 7 Then
                    C9999 = RSet(DecimalUpto24Num(NTM), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf NSRSize <= 8 Then
                    CESS_TAX = RSet(DecimalUpto24Num(NTM), CESS_TAXPrintSize)
                    Tval2(pt2) = CESS_TAX
                ElseIf NSRSize <= 9 Then
                    SPECIFICCESS_TAXPER = RSet(DecimalUpto24Num(NTM), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                ElseIf NSRSize <= 10 Then
                    CESS_TAXPER = RSet(DecimalUpto24Num(NTM), CESS_TAXPER_PrintSize)
                    Tval2(pt2) = CESS_TAXPER
                ElseIf NSRSize <= 11 Then
                    TAXABLE_AMT = RSet(DecimalUpto24Num(NTM), TAXABLE_AMT_PrintSize)
                    Tval2(pt2) = TAXABLE_AMT
                ElseIf NSRSize <= 12 Then
                    IGST_TAX = RSet(DecimalUpto24Num(NTM), IGST_TAX_PrintSize)
                    Tval2(pt2) = IGST_TAX
                Else
                    C9999 = RSet(DecimalUpto24Num(NTM), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                End If
            End If
        ElseIf XFld = (UCase("Weight")) Then
            If Mytable901.Fields("Weight").Value = True Then
                Dim NTQW As Object = TempSaledetail.Fields("quantity").Value
                Dim NTQW1 As Object
                ' A null weight counts as 0, so the cell prints 0.00 instead of failing. For
                ' example, quantity 4 and weight 2.5 print "10.00" in 5 characters.
                If Not IsDBNull(TempSaledetail.Fields("weight").Value) Then NTQW1 = TempSaledetail.Fields("weight").Value Else NTQW1 = 0
                IGST_TAXPER = RSet(Format(Val(NTQW * NTQW1), "###0.00"), IGST_TAXPER_PrintSize)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("wtcol").Value
                Tval2(pt2) = IGST_TAXPER
            End If
        ElseIf XFld = (UCase("ProdComp")) Then
            If Mytable901.Fields("ProdComp").Value = True Then
                Dim pno1 As Object = TempSaledetail.Fields("pno1").Value


                ' The company of the line's product is resolved through product.company =
                ' party.pcode, bound by the product number.
                Dim SS2 As String = "SELECT distinct party.pname, party.prefby, party.PrintName FROM product INNER JOIN party ON product.company = party.pcode Where Product.Pno1 = ?"
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = G_Con
                Cmd.CommandText = SS2
                Cmd.Parameters.Append(Cmd.CreateParameter("pno1", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, pno1))

                RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If RS.RecordCount > 0 Then
                    ' The ProdCompType value on the fetched row chooses which name to print: 1 is
                    ' pname, 2 is prefby, 3 is PrintName. With no matching row, the name is an
                    ' empty string.
                    If RS.Fields("ProdCompType").Value = 1 Then
                        CNAME = RS.Fields("pname").Value
                    ElseIf RS.Fields("ProdCompType").Value = 2 Then
                        CNAME = RS.Fields("prefby").Value
                    ElseIf RS.Fields("ProdCompType").Value = 3 Then
                        CNAME = RS.Fields("PrintName").Value
                    End If
                Else
                    CNAME = ""
                End If
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("ProdCompCol").Value
                ' As with the composition cell, ProdCompPrintSize must exactly equal one of the
                ' codes 5 to 16 to pick a left-aligned width. Other values print the name
                ' unpadded.
                If Mytable901.Fields("ProdCompPrintSize").Value = 5 Then
                    IGST_TAXPER = LSet((CNAME), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 6 Then
                    SGST_TAXPER = LSet((CNAME), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 7 Then
                    C9999 = LSet((CNAME), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 8 Then
                    CESS_TAX = LSet((CNAME), CESS_TAXPrintSize)
                    Tval2(pt2) = CESS_TAX
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 9 Then
                    SPECIFICCESS_TAXPER = LSet((CNAME), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 10 Then
                    CESS_TAXPER = LSet((CNAME), CESS_TAXPER_PrintSize)
                    Tval2(pt2) = CESS_TAXPER
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 11 Then
                    TAXABLE_AMT = LSet((CNAME), TAXABLE_AMT_PrintSize)
                    Tval2(pt2) = TAXABLE_AMT
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 12 Then
                    SGST_TAX = LSet((CNAME), SGST_TAX_PrintSize)
                    Tval2(pt2) = SGST_TAX
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 13 Then
                    IGST_TAX = LSet((CNAME), IGST_TAX_PrintSize)
                    Tval2(pt2) = IGST_TAX
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 14 Then
                    CGST_TAX = LSet((CNAME), CGST_TAX_PrintSize)
                    Tval2(pt2) = CGST_TAX
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 15 Then
                    BATCHTOPRINT = LSet((CNAME), BATCHTOPRINT_PrintSize)
                    Tval2(pt2) = BATCHTOPRINT
                ElseIf Mytable901.Fields("ProdCompPrintSize").Value = 16 Then
                    PACKQTY = LSet((CNAME), PACKQTY_PrintSize)
                    Tval2(pt2) = PACKQTY
                Else
                    Tval2(pt2) = (CNAME)
                End If

            End If

        ElseIf XFld = "INSTRATE" Then
            O = 0
            ' The instant rate is read before the enable check, but it is only used when
            ' Mytable901's instrate flag is set.
            O = TempSaledetail.Fields("instRate").Value
            If Mytable901.Fields("instrate").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("instratecol").Value
                ' The size code maps up to 5 to 5 characters, exactly 6 to 6 and exactly 7 to 7.
                ' Any other code uses 9 characters with a pattern of fewer integer digits. The
                ' same mapping repeats for the DISFORNET, EXCISE, FREEAMT, TRATEAMOUNT, DISCOUNTRS
                ' and DISCOUNTRSQTY cells.
                If Mytable901.Fields("instrateprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((O)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("instrateprintsize").Value = 6 Then
                    SGST_TAXPER = O
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("instrateprintsize").Value = 7 Then
                    C9999 = (O)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (O)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "######0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If


            End If

        ElseIf XFld = "DISFORNET" Then
            Dim DFN As Object = 0
            ' The discount-for-net amount follows the size mapping of the instant rate cell and is
            ' shown with two decimals.
            DFN = TempSaledetail.Fields("DisForNet").Value
            If Mytable901.Fields("DisForNet").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("DisForNetcol").Value
                If Mytable901.Fields("DisForNetprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("DisForNetprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("DisForNetprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "######0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If

            End If

        ElseIf XFld = "EXCISE" Then
            Dim DFN As Object = 0
            ' The excise amount is printed with the same size-code rules as the instant rate; the
            ' 9-character buffer is also cleared first along with the others.
            DFN = TempSaledetail.Fields("excise").Value
            If Mytable901.Fields("excise").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                SPECIFICCESS_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("excisecol").Value
                If Mytable901.Fields("exciseprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("exciseprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("exciseprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "######0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If

            End If

        ElseIf XFld = "FREEAMT" Then
            Dim DFN As Object = 0
            ' FreeAmtType 1 values the free quantity at the sale rate and 2 at the MRP. Any other
            ' type leaves 0. For example, 2 free units at a rate of 50 give 100.00.
            If Mytable901.Fields("FreeAmtType").Value = 1 Then
                DFN = TempSaledetail.Fields("Freequantity").Value * TempSaledetail.Fields("rate").Value
            ElseIf Mytable901.Fields("FreeAmtType").Value = 2 Then
                DFN = TempSaledetail.Fields("Freequantity").Value * TempSaledetail.Fields("mrp").Value
            End If

            If Mytable901.Fields("FreeAmt").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("FreeAmtcol").Value
                If Mytable901.Fields("FreeAmtprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("FreeAmtprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("FreeAmtprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "########0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If
            End If
        ElseIf XFld = "TRATEAMOUNT" Then
            Dim DFN As Object
            DFN = 0
            ' The trade-rate amount is traderate times the sold quantity, excluding free and
            ' replacement units.
            DFN = TempSaledetail.Fields("traderate").Value * TempSaledetail.Fields("quantity").Value
            If Mytable901.Fields("TRateAmount").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("TRateAmountcol").Value
                If Mytable901.Fields("TRateAmountprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("TRateAmountprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("TRateAmountprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "########0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If
            End If

        ElseIf XFld = "RPLQTY" Then
            Dim DFN As Object = " "
            ' The replacement quantity is turned into trimmed text before alignment, and each
            ' branch formats it with two decimals through "#0.00".
            DFN = LTrim(RTrim(Str(TempSaledetail.Fields("repqty").Value)))
            If Mytable901.Fields("RplQty").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("RplQtycol").Value
                If Mytable901.Fields("RplQtyprintsize").Value <= 5 Then
                    IGST_TAXPER = (DFN)
                    ' RplQtyAlign L or R pads to the chosen width. C centres the unformatted text
                    ' within its own length, so that path adds no padding and no decimals.
                    If UCase(Mytable901.Fields("RplQtyAlign").Value) = "L" Then
                        IGST_TAXPER = LSet(Format(Val(IGST_TAXPER), "#0.00"), IGST_TAXPER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "R" Then
                        IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "#0.00"), IGST_TAXPER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "C" Then
                        Dim KSC As Integer
                        KSC = Len(IGST_TAXPER)
                        IGST_TAXPER = AlignCentre(IGST_TAXPER, KSC)
                    End If
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("RplQtyprintsize").Value = 6 Then
                    SGST_TAXPER = (DFN)
                    If UCase(Mytable901.Fields("RplQtyAlign").Value) = "L" Then
                        SGST_TAXPER = LSet(Format(Val(SGST_TAXPER), "#0.00"), SGST_TAXPER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "R" Then
                        SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "#0.00"), SGST_TAXPER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "C" Then
                        Dim KSC As Integer
                        KSC = Len(SGST_TAXPER)
                        SGST_TAXPER = AlignCentre(SGST_TAXPER, KSC)
                    End If
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("RplQtyprintsize").Value = 7 Then
                    C9999 = (DFN)
                    If UCase(Mytable901.Fields("RplQtyAlign").Value) = "L" Then
                        C9999 = LSet(Format(Val(C9999), "#0.00"), DIS3_PER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "R" Then
                        C9999 = RSet(Format(Val(C9999), "#0.00"), DIS3_PER_PrintSize)
                    ElseIf UCase(Mytable901.Fields("RplQtyAlign").Value) = "C" Then
                        Dim KSC As Integer
                        KSC = Len(C9999)
                        C9999 = AlignCentre(C9999, KSC)
                    End If
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "#0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If
            End If
        ElseIf XFld = "GODOWN" Then
            If Mytable901.Fields("Godown").Value = True Then
                ' The warehouse name and, below, the rack text are cut with Mid to their print
                ' sizes. Shorter values are not padded.
                E = TempSaledetail.Fields("godownname").Value
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("GodownCol").Value
                Tval2(pt2) = Mid(E, 1, Mytable901.Fields("godownprintsize").Value)
            End If
        ElseIf XFld = "RACK" Then
            If Mytable901.Fields("RACK").Value = True Then
                F = " "
                F = TempSaledetail.Fields("rack").Value
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("RACKCol").Value
                Tval2(pt2) = Mid(F, 1, Mytable901.Fields("RACKprintsize").Value)
            End If
        ElseIf XFld = "TOTQTY" Then
            If Mytable901.Fields("totqty").Value = True Then
                ' The total quantity is sold plus free plus replacement units. Str adds a leading
                ' space, so 12 prints as " 12" right-aligned in 7 characters.
                num = (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value + TempSaledetail.Fields("repqty").Value)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("totqtycol").Value
                C9999 = RSet(Str(num), DIS3_PER_PrintSize)
                Tval2(pt2) = C9999
            End If
        ElseIf XFld = "DISCOUNTRS" Then
            Dim DFN As Object
            DFN = TempSaledetail.Fields("DISCOUNTRS").Value
            ' Unlike most cells in this area, the rupee discount reads its enable flag, column and
            ' size from Mytable900 rather than Mytable901.
            If Mytable900.Fields("DiscountRs").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("DiscountRscol").Value
                If Mytable900.Fields("DiscountRsprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "########0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable900.Fields("DiscountRsprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "########0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable900.Fields("DiscountRsprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "########0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "########0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If
            End If
        ElseIf XFld = "DISCOUNTRSQTY" Then
            Dim DFN As Object
            ' The discount quantity uses the same size-code mapping as the other amount cells but
            ' a shorter "#0.00" pattern, which shows at least one integer digit.
            DFN = TempSaledetail.Fields("DisQty").Value
            If Mytable901.Fields("DiscountRsqty").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("DiscountRsqtycol").Value
                If Mytable901.Fields("DiscountRsqtyprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "#0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("DiscountRsqtyprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "#0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("DiscountRsqtyprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "#0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                Else
                    SPECIFICCESS_TAXPER = (DFN)
                    SPECIFICCESS_TAXPER = RSet(Format(Val(SPECIFICCESS_TAXPER), "#0.00"), SPECIFICCESS_TAXPER_PrintSize)
                    Tval2(pt2) = SPECIFICCESS_TAXPER
                End If

            End If
        ElseIf XFld = "MRPTOTAL" Then
            Dim DFN As Object = 0
            ' MrpTotalWithFree decides whether free units are valued at MRP. For example, 10 sold
            ' plus 2 free at MRP 25 gives 300 with the flag on and 250 with it off.
            If Mytable901.Fields("MrpTotalWithFree").Value = True Then
                DFN = (TempSaledetail.Fields("quantity").Value + TempSaledetail.Fields("freequantity").Value) * TempSaledetail.Fields("mrp").Value
            Else
                DFN = TempSaledetail.Fields("quantity").Value * TempSaledetail.Fields("mrp").Value
            End If

            If Mytable901.Fields("mrptotal").Value = True Then
                IGST_TAXPER = " "
                SGST_TAXPER = " "
                C9999 = " "
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("mrptotalcol").Value
                ' Size codes here run up to 5, exactly 6, 7 or 8, and otherwise use the
                ' 11-character buffer. Size 8 pads to DIS3_PER_PrintSize characters.
                If Mytable901.Fields("mrptotalprintsize").Value <= 5 Then
                    IGST_TAXPER = LTrim(RTrim((DFN)))
                    IGST_TAXPER = RSet(Format(Val(IGST_TAXPER), "#######0.00"), IGST_TAXPER_PrintSize)
                    Tval2(pt2) = IGST_TAXPER
                ElseIf Mytable901.Fields("mrptotalprintsize").Value = 6 Then
                    SGST_TAXPER = DFN
                    SGST_TAXPER = RSet(Format(Val(SGST_TAXPER), "#######0.00"), SGST_TAXPER_PrintSize)
                    Tval2(pt2) = SGST_TAXPER
                ElseIf Mytable901.Fields("mrptotalprintsize").Value = 7 Then
                    C9999 = (DFN)
                    C9999 = RSet(Format(Val(C9999), "#######0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = C9999
                ElseIf Mytable901.Fields("mrptotalprintsize").Value = 8 Then
                    CESS_TAX = (DFN)
                    CESS_TAX = RSet(Format(Val(CESS_TAX), "#######0.00"), DIS3_PER_PrintSize)
                    Tval2(pt2) = CESS_TAX
                Else
                    TAXABLE_AMT = (DFN)
                    TAXABLE_AMT = RSet(Format(Val(TAXABLE_AMT), "#######0.00"), TAXABLE_AMT_PrintSize)
                    Tval2(pt2) = TAXABLE_AMT
                End If

            End If
        ElseIf XFld = "DISCOUNTAMOUNT" Then
            Dim MYNUMBER As Object = 0
            If Mytable900.Fields("discountamount").Value = True Then
                ' The first discount amount is printed with two decimals in 7 characters when
                ' Mytable900 enables the discount amount column.
                MYNUMBER = TempSaledetail.Fields("discount1Amt").Value
                C9999 = RSet(Format(Val(MYNUMBER), "####0.00"), DIS3_PER_PrintSize)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("discountamountcol").Value
                Tval2(pt2) = C9999
            End If
        ElseIf XFld = "TRADEDISAMT" Then
            Dim MYNUMBER As Object = 0
            Dim MYNUMBER1 As Object = 0
            If Mytable901.Fields("tradedisamt").Value = True Then
                ' The trade discount cell prints discount2Amt with two decimals in 7 characters.
                C9999 = RSet(Format(TempSaledetail.Fields("discount2Amt").Value, "######0.00"), DIS3_PER_PrintSize)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("tradedisamtcol").Value
                Tval2(pt2) = C9999
            End If
        ElseIf XFld = "SHORT" Then
            If Mytable900.Fields("short").Value = True Then
                ' The short cell shows the line amount minus its discount, right-aligned in 9
                ' characters. For example, amount 500 and discount 20 print "   480.00".
                SPECIFICCESS_TAXPER = RSet(Format(Val(TempSaledetail.Fields("amount").Value - TempSaledetail.Fields("discount").Value), "########0.00"), SPECIFICCESS_TAXPER_PrintSize)
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("shortcol").Value
                Tval2(pt2) = SPECIFICCESS_TAXPER
            End If

        ElseIf XFld = UCase("GROUPNAME") Then
            If Mytable901.Fields("Prodgroup").Value = True Then

                AA = TempSaledetail.Fields("groupname").Value
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("ProdgroupCol").Value
                ' A positive print size truncates the group name with Left. A size of 0 or less
                ' keeps it whole. LSet to the text's own length adds no padding.
                If Mytable901.Fields("ProdgroupPrintsize").Value > 0 Then
                    C9999 = Left(AA, Mytable901.Fields("ProdgroupPrintsize").Value)
                Else
                    C9999 = AA
                End If
                Tval2(pt2) = LSet(C9999, Len(C9999))
            End If
        ElseIf XFld = UCase("SALESMAN") Then
            If Mytable901.Fields("salesman").Value = True Then
                Dim pno1 As Object = TempSaledetail.Fields("pno1").Value

                ' The salesperson name is looked up through saledetail.SalesPersonNo for this
                ' invoice and product. The LEFT JOIN keeps the saledetail row even without a
                ' matching party.
                Dim SS2 As String = "SELECT party.pname FROM saledetail LEFT JOIN party ON saledetail.SalesPersonNo = party.pcode where invno= ? and pno1= ?"
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = G_Con
                Cmd.CommandText = SS2
                Cmd.Parameters.Append(Cmd.CreateParameter("invno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TempSaledetail.Fields("invno").Value))
                Cmd.Parameters.Append(Cmd.CreateParameter("pno1", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, pno1))
                RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Dim SALESMAN As Object = ""

                ' With no row, the salesman stays an empty string, so the cell is still written
                ' and pt2 still advances.
                If RS.RecordCount > 0 Then
                    SALESMAN = RS.Fields("pname").Value
                End If
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable901.Fields("salesmanCol").Value
                If Mytable901.Fields("salesmanPrintsize").Value > 0 Then
                    C9999 = Left(SALESMAN, Mytable901.Fields("salesmanPrintsize").Value)
                Else
                    C9999 = SALESMAN
                End If
                Tval2(pt2) = LSet(C9999, Len(C9999))
            End If
        ElseIf XFld = "SALERATE" Then
            ' The sale rate column is enabled and placed from Mytable900, while its style, size
            ' and alignment come from Mytable901 when both rows' recordnames match.
            If Mytable900.Fields("salerate").Value = True Then
                pt2 = pt2 + 1
                Tab2(pt2) = Mytable900.Fields("saleratecol").Value
                If Mytable901.RecordCount > 0 Then
                    Dim NTAT1 As Object
                    Dim NTAT2 As Object
                    Dim NTAT3 As Object
                    ' Mismatched recordnames fall back to style 1, size 7 and left alignment. The
                    ' trade-rate cell, by contrast, defaults to right alignment.
                    If UCase(LTrim(RTrim((Mytable900.Fields("recordname").Value)))) <> UCase(LTrim(RTrim((Mytable901.Fields("recordname").Value)))) Then
                        NTAT1 = 1
                        NTAT2 = 7
                        NTAT3 = "L"
                    Else
                        NTAT1 = 0
                        NTAT1 = Mytable901.Fields("saleratestyle").Value
                        NTAT2 = Mytable901.Fields("SaleRateprintsize").Value
                        NTAT3 = Mytable901.Fields("SaleRatealign").Value
                    End If
                    Dim A, B, C As Object
                    A = 0
                    B = 0
                    C = 0
                    ' A non-empty packingrate is split on "-" into three rates, for example
                    ' "120-110-100" into A=120, B=110 and C=100. The value must have at least
                    ' three parts, since parts 0 to 2 are read directly.
                    If TempSaledetail.Fields("packingrate").Value <> "" Then
                        Dim PKR() As String
                        PKR = Split(TempSaledetail.Fields("packingrate").Value, "-")
                        A = Val(PKR(0))
                        B = Val(PKR(1))
                        C = Val(PKR(2))
                    End If
                    ' Style 1 prefers the plain rate when actualratescheme is positive, then a
                    ' nonzero orgrate, then rate. Each is trimmed and passed through
                    ' DecimalUpto24Num.
                    If NTAT1 = 1 Then
                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                            NTQ = DecimalUpto24Num(LTrim(RTrim(Str(TempSaledetail.Fields("rate").Value))))
                        ElseIf TempSaledetail.Fields("orgrate").Value <> 0 Then
                            NTQ = DecimalUpto24Num(LTrim(RTrim(Str(TempSaledetail.Fields("orgrate").Value))))
                        Else
                            NTQ = DecimalUpto24Num(LTrim(RTrim(Str(TempSaledetail.Fields("rate").Value))))
                        End If

                    ElseIf NTAT1 = 2 Then
                        ' Style 2 deducts the discount percent, always computed on rate, from the
                        ' chosen base. For example, rate 200 at 10 percent gives 180; with orgrate
                        ' 220 and no actual-rate scheme it gives 220 - 20 = 200.
                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                            NTQ = DecimalUpto24Num(((TempSaledetail.Fields("rate").Value) - (((TempSaledetail.Fields("rate").Value) / 100) * TempSaledetail.Fields("discountper").Value)))
                        ElseIf TempSaledetail.Fields("orgrate").Value <> 0 Then
                            NTQ = DecimalUpto24Num(((TempSaledetail.Fields("orgrate").Value) - (((TempSaledetail.Fields("rate").Value) / 100) * TempSaledetail.Fields("discountper").Value)))
                        Else
                            NTQ = DecimalUpto24Num(((TempSaledetail.Fields("rate").Value) - (((TempSaledetail.Fields("rate").Value) / 100) * TempSaledetail.Fields("discountper").Value)))
                        End If

                    ElseIf NTAT1 = 3 Then
                        ' Style 3 adds TaxCal's result, spread over the quantity, to the rate, so
                        ' quantity must be nonzero.
                        H = 0
                        H = TaxCal(TempSaledetail.Fields("rate").Value, TempSaledetail.Fields("mrp").Value, TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, TempSaledetail.Fields("discountper").Value, TempSaledetail.Fields("taxper").Value, 0, 0, 0, (TempSaledetail.Fields("disfornet").Value + TempSaledetail.Fields("discountrs").Value), 0, 0, 0)
                        NTQ = DecimalUpto24Num(TempSaledetail.Fields("rate").Value + (H / TempSaledetail.Fields("quantity").Value))

                    ElseIf NTAT1 = 4 Then
                        ' Styles 4, 5 and 6 print the first, second or third packing rate. A zero
                        ' part falls back to the line rate without DecimalUpto24Num, so "0-110-0"
                        ' prints 110 under style 5 and the plain rate under styles 4 and 6.
                        If A = 0 Then
                            NTQ = TempSaledetail.Fields("rate").Value
                        Else
                            NTQ = DecimalUpto24Num(A)
                        End If
                    ElseIf NTAT1 = 5 Then
                        If B = 0 Then
                            NTQ = TempSaledetail.Fields("rate").Value
                        Else
                            NTQ = DecimalUpto24Num(B)
                        End If
                    ElseIf NTAT1 = 6 Then
                        If C = 0 Then
                            NTQ = TempSaledetail.Fields("rate").Value
                        Else
                            NTQ = DecimalUpto24Num(C)
                        End If
                    Else
                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                            NTQ = DecimalUpto24Num(LTrim(RTrim(TempSaledetail.Fields("rate").Value)))
                        ElseIf TempSaledetail.Fields("orgrate").Value <> 0 Then
                            NTQ = DecimalUpto24Num(LTrim(RTrim(TempSaledetail.Fields("orgrate").Value)))
                        Else
                            NTQ = DecimalUpto24Num(LTrim(RTrim(TempSaledetail.Fields("rate").Value)))
                        End If
                    End If
                    ' The sale rate width follows the same size-code cascade as the trade rate: up
                    ' to 9 right-aligned in the matching buffer, above that 11 characters with L,
                    ' R or C alignment.
                    If NTAT2 <= 5 Then
                        IGST_TAXPER = RSet((NTQ), IGST_TAXPER_PrintSize)
                        Tval2(pt2) = IGST_TAXPER
                    ElseIf NTAT2 <= 6 Then
                        SGST_TAXPER = RSet((NTQ), SGST_TAXPER_PrintSize)
                        Tval2(pt2) = SGST_TAXPER
                    ElseIf NTAT2 <= 7 Then
                        C9999 = RSet((NTQ), DIS3_PER_PrintSize)
                        Tval2(pt2) = C9999
                    ElseIf NTAT2 <= 8 Then
                        CESS_TAX = RSet((NTQ), CESS_TAXPrintSize)
                        Tval2(pt2) = CESS_TAX
                    ElseIf NTAT2 <= 9 Then
                        SPECIFICCESS_TAXPER = RSet((NTQ), SPECIFICCESS_TAXPER_PrintSize)
                        Tval2(pt2) = SPECIFICCESS_TAXPER
                    Else
                        PRODUCT_HSN = NTQ
                        If UCase(NTAT3) = "L" Then
                            PRODUCT_HSN = LSet(LTrim(RTrim(PRODUCT_HSN)), PRODUCT_HSN_PrintSize)
                        ElseIf UCase(NTAT3) = "R" Then
                            PRODUCT_HSN = RSet(LTrim(RTrim(PRODUCT_HSN)), PRODUCT_HSN_PrintSize)
                        ElseIf UCase(NTAT3) = "C" Then
                            Dim KSC As Integer
                            KSC = Len(PRODUCT_HSN)
                            PRODUCT_HSN = AlignCentre(PRODUCT_HSN, KSC)
                        End If
                        Tval2(pt2) = (PRODUCT_HSN)
                    End If
                Else
                    ' Without Mytable901 rows, the rate is chosen by the same actualratescheme and
                    ' orgrate precedence as style 1 and right-aligned in 7 characters.
                    If Mytable900.Fields("actualratescheme").Value > 0 Then
                        C9999 = (RSet(DecimalUpto24Num(TempSaledetail.Fields("rate").Value), DIS3_PER_PrintSize))
                    ElseIf TempSaledetail.Fields("orgrate").Value <> 0 Then
                        C9999 = (RSet(DecimalUpto24Num(TempSaledetail.Fields("orgrate").Value), DIS3_PER_PrintSize))
                    Else
                        C9999 = (RSet(DecimalUpto24Num(TempSaledetail.Fields("rate").Value), DIS3_PER_PrintSize))
                    End If

                    Tval2(pt2) = C9999
                End If
            End If
        ElseIf XFld = "QTY" Then
            ' A non-empty scheme is wrapped in brackets (for example "5+1" becomes "[5+1]") for
            ' possible appending to the quantity text. An empty scheme becomes a space that later
            ' trims away.
            If TempSaledetail.Fields("scheme").Value <> "" Then
                CNAME = "[" & LTrim(RTrim(TempSaledetail.Fields("scheme").Value)) & "]"
            Else
                CNAME = " "
            End If
            P = TempSaledetail.Fields("subhead1").Value
            L = TempSaledetail.Fields("subhead2").Value
            M = TempSaledetail.Fields("pack1").Value
            O = TempSaledetail.Fields("pack2").Value
            ' The pack text combines pack1, pack2 and the subhead1 label. For example, pack1 2,
            ' pack2 10 and "Strip" give "2x10Str", while a single nonzero pack count keeps up to 5
            ' label letters.
            If M = 0 And O = 0 Then
                Q = Mid(P, 1)
            ElseIf O = 0 Then
                Q = LTrim(RTrim(Str(M))) & Mid(P, 1, 5)
            ElseIf M = 0 Then
                Q = LTrim(RTrim(Str(O))) & Mid(P, 1, 5)
            Else
                Q = LTrim(RTrim(Str(M))) & "x" + LTrim(RTrim(Str(O))) + Mid(P, 1, 3)
            End If
            R = ""
            ' The quantity format pattern comes from Mytable901 only when it is not at EOF and
            ' QtyFormat is not null. An empty R means plain Str output.
            If Mytable901.EOF = False Then
                If Not IsDBNull(Mytable901.Fields("QtyFormat").Value) Then
                    R = LTrim(RTrim(Mytable901.Fields("QtyFormat").Value))
                End If
            End If
            ' qtyfreelot 1, 3 and 5 put quantity, free and replacement units in one cell.
            ' qtyfreelot 2 below splits quantity and free into separate columns. Other values
            ' write nothing.
            If Mytable900.Fields("qtyfreelot").Value = 1 Or Mytable900.Fields("qtyfreelot").Value = 3 Or Mytable900.Fields("qtyfreelot").Value = 5 Then
                ' qtysize 13 builds the combined text in the 13-character buffer without the
                ' format pattern. Otherwise the 10-character buffer is used, and a zero quantity
                ' also skips the pattern.
                If Mytable900.Fields("qtysize").Value = 13 Then
                    IGST_TAX = RSet(LTrim(RTrim(Str(TempSaledetail.Fields("quantity").Value))), IGST_TAX_PrintSize)
                Else
                    If TempSaledetail.Fields("quantity").Value <> 0 Then
                        If R = "" Or IsDBNull(R) Then
                            CESS_TAXPER = RSet(TempSaledetail.Fields("quantity").Value, CESS_TAXPER_PrintSize)
                        Else
                            CESS_TAXPER = RSet(Format(TempSaledetail.Fields("quantity").Value, R), CESS_TAXPER_PrintSize)
                        End If

                    Else
                        CESS_TAXPER = RSet(LTrim(RTrim(Str(TempSaledetail.Fields("quantity").Value))), CESS_TAXPER_PrintSize)
                    End If
                End If

                ' In a single-line If, both statements after Then depend on the qty flag, so the
                ' column slot and position are claimed only when the quantity column is enabled.
                If Mytable900.Fields("qty").Value = True Then pt2 = pt2 + 1 : Tab2(pt2) = Mytable900.Fields("qtycol").Value
                pr = pr + TempSaledetail.Fields("quantity").Value
                ' Free units are appended after a plus sign. For example, quantity 10 and free 2
                ' give "10+2", and a replacement quantity of 1 then adds "+1R", giving "10+2+1R"
                ' right-aligned in 10 characters.
                If TempSaledetail.Fields("freequantity").Value <> 0 Then
                    If Mytable900.Fields("qtysize").Value = 13 Then
                        IGST_TAX = RSet(LTrim(IGST_TAX) & "+" & LTrim(RTrim(Str(TempSaledetail.Fields("freequantity").Value))), IGST_TAX_PrintSize)
                    Else
                        If R = "" Or IsDBNull(R) Then
                            CESS_TAXPER = RSet(LTrim(CESS_TAXPER) & "+" & LTrim(RTrim(Str(TempSaledetail.Fields("freequantity").Value))), CESS_TAXPER_PrintSize)
                        Else
                            CESS_TAXPER = RSet(LTrim(CESS_TAXPER) & "+" & LTrim(RTrim(Format(TempSaledetail.Fields("freequantity").Value, R))), CESS_TAXPER_PrintSize)
                        End If
                    End If
                    If (Mytable900.Fields("free").Value = True) Then ps = ps + TempSaledetail.Fields("freequantity").Value
                End If
                If TempSaledetail.Fields("repqty").Value <> 0 Then
                    CESS_TAXPER = RSet(LTrim(CESS_TAXPER) & "+" & LTrim(Str(TempSaledetail.Fields("repqty").Value)) & "R", CESS_TAXPER_PrintSize)
                    ps = ps + TempSaledetail.Fields("repqty").Value
                End If
                If Mytable900.Fields("qtysize").Value = 13 Then
                    Tval2(pt2) = IGST_TAX
                Else
                    ' qtyfreelot 3 appends the bracketed scheme. For example, "10+2" with scheme
                    ' "5+1" becomes "10+2[5+1]", which is 9 characters and so gets one pad space.
                    If Mytable900.Fields("qtyfreelot").Value = 3 Then CESS_TAXPER = RSet(LTrim(CESS_TAXPER) & LTrim(RTrim(CNAME)), CESS_TAXPER_PrintSize)
                    RS1 = (" " + P)
                    ' With qtywithpack on, qtyfreelot 5 replaces the whole text with RetPackVal's
                    ' result from quantity, free quantity and both subheads. Other modes append a
                    ' space and subhead1, as in "10+2 Strip".
                    If Mytable900.Fields("qtywithpack").Value = True Then
                        If Mytable900.Fields("qtyfreelot").Value = 5 Then
                            CESS_TAXPER = RetPackVal(TempSaledetail.Fields("quantity").Value, TempSaledetail.Fields("freequantity").Value, P, L)
                        Else
                            CESS_TAXPER = LTrim(RTrim(CESS_TAXPER)) + RS1
                        End If
                    End If
                    ' Alignment uses qtyalign: L pads right to 10, C centres the trimmed text
                    ' within the padded string's length, and anything else right-aligns to 10.
                    If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                        CESS_TAXPER = LSet(CESS_TAXPER, CESS_TAXPER_PrintSize)
                    ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                        Dim KSC As Integer
                        Dim KSC1 As String
                        KSC1 = LTrim(RTrim(CESS_TAXPER))
                        KSC = Len(CESS_TAXPER)
                        CESS_TAXPER = AlignCentre(KSC1, KSC)
                    Else
                        CESS_TAXPER = RSet(CESS_TAXPER, CESS_TAXPER_PrintSize)
                    End If
                    Tval2(pt2) = CESS_TAXPER
                End If
            ElseIf Mytable900.Fields("qtyfreelot").Value = 2 Then
                ' In split mode the sold quantity is formatted with R when set and nonzero, and it
                ' gets its own column only when the qty flag is on.
                IGST_TAXPER = ""
                W = ""
                If TempSaledetail.Fields("quantity").Value <> 0 Then
                    If R = "" Or IsDBNull(R) Then
                        W = LTrim(RTrim(Str(TempSaledetail.Fields("quantity").Value)))
                    Else
                        W = LTrim(RTrim(Format(TempSaledetail.Fields("quantity").Value, R)))
                    End If
                Else
                    W = LTrim(RTrim(Str(TempSaledetail.Fields("quantity").Value)))
                End If
                If Mytable900.Fields("qty").Value = True Then
                    pt2 = pt2 + 1
                    Tab2(pt2) = Mytable900.Fields("qtycol").Value
                    ' The cell width comes from the length of the format pattern, not from a size
                    ' field. No pattern gives 5 characters, and a 5-character pattern such as
                    ' "0.000" gives 6. Patterns of 7, 8 and 9 characters give those widths, and
                    ' longer ones use 11 characters with qtyalign.
                    If Val(Len(R)) <= 0 Then
                        IGST_TAXPER = RSet(W, IGST_TAXPER_PrintSize)
                        Tval2(pt2) = IGST_TAXPER
                    ElseIf Val(Len(R)) <= 6 Then
                        SGST_TAXPER = RSet(W, SGST_TAXPER_PrintSize)
                        Tval2(pt2) = SGST_TAXPER
                    ElseIf Val(Len(R)) <= 7 Then
                        C9999 = RSet(W, DIS3_PER_PrintSize)
                        Tval2(pt2) = C9999
                    ElseIf Val(Len(R)) <= 8 Then
                        CESS_TAX = RSet(W, CESS_TAXPrintSize)
                        Tval2(pt2) = CESS_TAX
                    ElseIf Val(Len(R)) <= 9 Then
                        SPECIFICCESS_TAXPER = RSet(W, SPECIFICCESS_TAXPER_PrintSize)
                        Tval2(pt2) = SPECIFICCESS_TAXPER
                    Else
                        PRODUCT_HSN = W
                        If UCase(Mytable900.Fields("qtyalign").Value) = "L" Then
                            PRODUCT_HSN = LSet(Str(PRODUCT_HSN), PRODUCT_HSN_PrintSize)
                        ElseIf UCase(Mytable900.Fields("qtyalign").Value) = "R" Then
                            PRODUCT_HSN = RSet(Str(PRODUCT_HSN), PRODUCT_HSN_PrintSize)
                        ElseIf UCase(Mytable900.Fields("qtyalign").Value) = "C" Then
                            PRODUCT_HSN = AlignCentre(PRODUCT_HSN, Len(PRODUCT_HSN))
                        End If
                        Tval2(pt2) = PRODUCT_HSN
                    End If
                End If
                pr = pr + TempSaledetail.Fields("quantity").Value

                ' The free column is written whenever Mytable900 enables it, even for a zero free
                ' quantity, which prints as "0".
                If (Mytable900.Fields("free").Value = True) Then
                    W = ""
                    pt2 = pt2 + 1 : Tab2(pt2) = Mytable900.Fields("freecol").Value
                    IGST_TAXPER = ""
                    If TempSaledetail.Fields("freequantity").Value <> 0 Then
                        If R = "" Or IsDBNull(R) Then
                            W = LTrim(RTrim(Str(TempSaledetail.Fields("freequantity").Value)))
                        Else
                            W = LTrim(RTrim(Format(TempSaledetail.Fields("freequantity").Value, R)))

                        End If
                    Else
                        W = LTrim(RTrim(Str(TempSaledetail.Fields("freequantity").Value)))
                    End If
                    ps = ps + TempSaledetail.Fields("freequantity").Value
                    ' When Mytable901 enables a separate replacement column, replacement units are
                    ' left out of the free text so they appear only in the RPLQTY cell. Otherwise
                    ' they are appended as "+nR".
                    If Mytable901.Fields("rplqty").Value = True Then
                    Else
                        If TempSaledetail.Fields("repqty").Value <> 0 Then W = LTrim(W) & "+" & LTrim(Str(TempSaledetail.Fields("repqty").Value)) & "R" : ps = ps + TempSaledetail.Fields("repqty").Value
                    End If

                    ' The free cell uses the same pattern-length width rule as the quantity cell,
                    ' so both columns stay the same width for a given QtyFormat.
                    If Val(Len(R)) <= 0 Then
                        IGST_TAXPER = RSet(W, IGST_TAXPER_PrintSize)
                        Tval2(pt2) = IGST_TAXPER
                    ElseIf Val(Len(R)) <= 6 Then
                        SGST_TAXPER = RSet(W, SGST_TAXPER_PrintSize)
                        Tval2(pt2) = SGST_TAXPER
                    ElseIf Val(Len(R)) <= 7 Then
                        C9999 = RSet(W, DIS3_PER_PrintSize)
                        Tval2(pt2) = C9999
                    ElseIf Val(Len(R)) <= 8 Then
                        CESS_TAX = RSet(W, CESS_TAXPrintSize)
                        Tval2(pt2) = CESS_TAX
                    ElseIf Val(Len(R)) <= 9 Then
                        SPECIFICCESS_TAXPER = RSet(W, SPECIFICCESS_TAXPER_PrintSize)
                        Tval2(pt2) = SPECIFICCESS_TAXPER
                    Else
                        PRODUCT_HSN = W
                        If UCase(Mytable900.Fields("qtyalign").Value) = "L" Then
                            PRODUCT_HSN = LSet(PRODUCT_HSN, PRODUCT_HSN_PrintSize)
                        ElseIf UCase(Mytable900.Fields("qtyalign").Value) = "R" Then
                            PRODUCT_HSN = RSet(PRODUCT_HSN, PRODUCT_HSN_PrintSize)
                        ElseIf UCase(Mytable900.Fields("qtyalign").Value) = "C" Then
                            PRODUCT_HSN = AlignCentre(PRODUCT_HSN, Len(PRODUCT_HSN))
                        End If
                        Tval2(pt2) = PRODUCT_HSN
                    End If
                End If
            End If
        End If
        Return Invoice4444ProductAdd
    End Function
End Module
