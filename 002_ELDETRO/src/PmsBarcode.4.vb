' Prints barcode labels for purchase or transfer-in entries by filling a text label template with
' product and detail values and writing the result to a print file. BarCodePrintLabelPurchase203
' reads the label layout settings for a record name from distributionparameter and
' distributionpara. It loads the template lines named in those settings, then walks each selected
' header serial and each of its detail rows. For every row it rebuilds the template with that
' row's values and appends all lines to the output file. IsSqlLiteralList screens the caller's
' serial and product lists before they are joined into IN clauses. Once the rows are written, the
' PrintDialog form is shown.
Option Strict Off
Option Explicit Off
Imports VB = Microsoft.VisualBasic
Imports VBRUN = Microsoft.VisualBasic
Imports ADODB
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.Compatibility
Partial Module PmsBarcode



    ''' <summary>
    ''' Builds one full copy of the template per detail row; RecNm picks the layout, P_Sno and Pno1
    ''' are comma-separated literal lists, P_Type "1" means purchase and anything else transfer-in,
    ''' and a nonzero R_Qty overrides each row's own quantity. On Error Resume Next means a failing
    ''' query or field read does not stop the run; execution continues with the next statement and
    ''' whatever values are already held.
    ''' </summary>
    Function BarCodePrintLabelPurchase203(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Int32)
        On Error Resume Next

        Dim B_Rline As Int32 = 25
        Dim B_GPno As Int32 = 4
        Dim B_Pname As Int32 = 5
        Dim B_Tqty As Int32 = 6
        Dim B_Sno As Int32 = 7
        ' Of these widths only B_Sate (8) is read below, as the width MRP and sale rate are
        ' right-aligned into.
        Dim B_Sate As Int32 = 8
        Dim B_claim As Int32 = 9
        Dim B_Qty As Int32 = 10
        Dim B_IdNo As Int32 = 11


        ' Width the product code is right-aligned into.
        Dim m_Int As Int32 = 13
        ' VPrintRec keeps the template lines as read, from index 1; Vcommpos is the working copy
        ' that receives one row's values before it is printed.
        Dim VPrintRec(100), Vcommpos(100) As Object
        Dim Vcomm(20) As Int32
        Dim Vfstr(20) As String

        Dim hmm, sType, str1, Field1, Field2, FileStr1, FieldNM1 As String
        Dim Field3, Field4, Field5, Field6, Field7 As String
        Dim mField1, mField2, mField3, mField4, mField5 As String
        Dim m1Field1, m2Field1, m3Field1, m4Field1, m5Field1 As String
        Dim m6Field1, m7Field1, m8Field1, m9Field1, m10Field1 As String
        Dim m11Field1, m12Field1 As String
        Dim M_Rs As New ADODB.Recordset
        Dim MProcessRs As New ADODB.Recordset
        Dim MnewRs As New ADODB.Recordset
        Dim PdRs As New ADODB.Recordset
        Dim PdRs3 As New ADODB.Recordset

        ' PdRs holds the per-field switches, template line numbers and print sizes; PdRs3 holds
        ' the extra options for print name, getup, tax column, rack and product group; single
        ' quotes in RecNm are doubled so the name stays inside the SQL string literal.
        PdRs.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PdRs3.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TrecName, Trec1 As Object

        ' Without a distributionparameter row there is no template name or field mapping, so
        ' nothing can be printed.
        If PdRs.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        Dim PdRs5 As New ADODB.Recordset
        TrecName = "" : Trec1 = 1
        ' When distributionpara has no row for RecNm, TrecName stays empty and Trec1 stays 1. The
        ' RecNm = TrecName tests below then fail for any non-blank RecNm, which skips every
        ' section that reads PdRs3 options.
        PdRs5.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TTtr As Object : TTtr = 0

        TTtr = PdRs5.RecordCount
        If TTtr > 0 Then
            TrecName = PdRs5.Fields("recordname").Value
            Trec1 = PdRs5.Fields("MfgPrintStyle").Value
        End If

        ' Chooses the header table and the matching detail table; any P_Type other than "1"
        ' selects the transfer-in tables.
        If P_Type = "1" Then
            FieldNM1 = "Purchase" : FileStr1 = "purchasedetail"
        Else
            FieldNM1 = "TransferIn" : FileStr1 = "transferindetail"
        End If
        ' Both lists are pasted straight into IN (...) clauses, so the function stops unless each
        ' is empty or a plain comma list of quoted strings and numbers.
        If Not IsSqlLiteralList(P_Sno) OrElse Not IsSqlLiteralList(Pno1) Then
            Exit Function
        End If
        ' Header rows are ordered by the numeric value of sno, so "10" comes after "9" rather than
        ' after "1".
        M_Rs.Open("select  " & FieldNM1 & ".* from " & FieldNM1 & " where sno in (" & P_Sno & ") order by val(sno)", PMS.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If M_Rs.RecordCount > 0 Then
            M_Rs.MoveFirst()
        Else
            Exit Function
        End If
        Dim FName As String
        ' The line1 column holds the template file name, which is read from the application work
        ' folder.
        FName = LTrim(RTrim(PdRs.Fields("line1").Value))
        Dim PrintInt As Object
        PrintInt = 1
        If Not TryOpenBarcodeTemplate(RecNm, FName) Then
            Exit Function
        End If
        ' Each template line is trimmed and stored at the next index, so afterwards PrintInt is
        ' one past the last line; a 12-line template leaves PrintInt at 13.
        FileOpen(3, WAreaAppPath + FName, OpenMode.Input)
        While Not EOF(3)
            Str1 = LineInput(3)
            Dim c1 As Object
            c1 = 1
            VPrintRec(PrintInt) = LTrim(RTrim(Str1))
            PrintInt = PrintInt + 1
        End While
        ' Output goes to PFile under WAreaAppPath, opened for writing, so any earlier content of
        ' that file is replaced.
        If Not TryAssignUniqueBarcodePrintFile() Then
            Exit Function
        End If
        FileOpen(1, WAreaAppPath + PFile, OpenMode.Output)
        Dim str3, Pno2 As String
        If M_Rs.RecordCount > 0 Then
            M_Rs.MoveFirst()
        End If


        TearOff()

        Dim tstr As Integer
        tstr = 1

        ' Outer loop over header serials, inner loop over their detail rows; each detail row
        ' produces one complete template copy in the output.
        While Not M_Rs.EOF
            Dim TSno As Object
            TSno = M_Rs.Fields("sno").Value

            If Pno1 = "" Then
                ' Detail rows are left-joined to product on pno1, so a row with no product match
                ' still prints, with the product columns null. When Pno1 is given, only those
                ' products of the serial are kept.
                str3 = "select " & FileStr1 & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & FileStr1 & " left join product on " & FileStr1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(TSno), "'", "''") & "'"
            Else
                str3 = "select " & FileStr1 & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & FileStr1 & " left join product on " & FileStr1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(TSno), "'", "''") & "' AND " & FileStr1 & ".pno1 in (" & Pno1 & ")"
            End If

            ' The same recordset is reused for every header, so it has to be closed before it can
            ' be reopened with the next query.
            If MProcessRs.State = ADODB.ObjectStateEnum.adStateOpen Then
                MProcessRs.Close()
            End If
            MProcessRs.Open(str3, PMS.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If MProcessRs.RecordCount > 0 Then
                MProcessRs.MoveFirst()
            End If
            While Not MProcessRs.EOF
                Dim px As Object
                ' Restarting from the untouched template each row means a field switched off keeps
                ' its template text instead of carrying the previous row's value.
                For px = 1 To PrintInt - 1
                    Vcommpos(px) = VPrintRec(px)
                Next px
                If PdRs3.EOF = True Then
                    tstr = 1
                Else
                    tstr = PdRs3.Fields("productcodestyle").Value
                End If


                ' page2pos is the number of extra lines that the product-group block also rewrites
                ' when page2 is on.
                Field3 = PdRs.Fields("page2pos").Value
                Field4 = 1

                Field4 = PdRs.Fields("page2posline").Value

                Field5 = MProcessRs.Fields("pno1").Value
                Field1 = RTrim(MProcessRs.Fields("pname").Value)
                m1Field1 = RTrim(MProcessRs.Fields("ProductPrintName").Value)
                m2Field1 = RTrim(MProcessRs.Fields("Getup").Value)
                m9Field1 = MProcessRs.Fields("SALETAX").Value
                m3Field1 = ""
                m3Field1 = MProcessRs.Fields("Rack").Value
                Field7 = RTrim(MProcessRs.Fields("prdpno").Value)
                Field2 = RTrim(PdRs.Fields("mfgprint").Value)

                m4Field1 = RTrim(MProcessRs.Fields("batchno").Value)
                m5Field1 = MProcessRs.Fields("groupname").Value
                ' Manufacturer text source: with a matching distributionpara row, MfgPrintStyle 2
                ' takes product.mfg and 3 takes the detail row's MfgBy, falling back to
                ' product.mfg when MfgBy is blank. Any other style, or no matching row, prints the
                ' fixed line2 text from the layout.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    If Trec1 = 2 Then
                        Field2 = ""
                        If Not IsDBNull(MProcessRs.Fields("mfg").Value) Then
                            Field2 = RTrim(MProcessRs.Fields("mfg").Value)
                        Else
                            Field2 = ""
                        End If
                    Else
                        If Trec1 = 3 Then
                            Field2 = ""
                            If Not IsDBNull(MProcessRs.Fields("MfgBy").Value) Then
                                Field2 = LTrim(RTrim(MProcessRs.Fields("MfgBy").Value))
                            End If
                            If Field2 = "" Then
                                If Not IsDBNull(MProcessRs.Fields("mfg").Value) Then
                                    Field2 = RTrim(MProcessRs.Fields("mfg").Value)
                                Else
                                    Field2 = ""
                                End If
                            End If
                        Else
                            Field2 = RTrim(PdRs.Fields("line2").Value)
                        End If
                    End If
                Else
                    Field2 = RTrim(PdRs.Fields("line2").Value)
                End If
                ' Label quantity: R_Qty when nonzero, otherwise billed + free + replacement, e.g.
                ' 10 + 2 + 0 = 12.
                If R_Qty <> 0 Then
                    Field6 = Val(R_Qty)
                Else
                    Field6 = MProcessRs.Fields("qtybilled").Value + MProcessRs.Fields("qtyfree").Value + MProcessRs.Fields("qtyrepl").Value
                End If

                ' densty carries the sale rate to the sale-rate block further down.
                Field9 = MProcessRs.Fields("mrp").Value
                densty = MProcessRs.Fields("salerate").Value

                ' Barcode content follows the barcodeactive setting. 2 gives MRP, a space, then
                ' pno1; 3 gives MRP, batch, two spaces, then pno1; 5, -5 and 6 give batch then
                ' product number; 7 and -7 give product number then batch. 1 and every other value
                ' give the product number alone, e.g. batch "B7" with product "00123" under 7
                ' gives "00123 B7".
                If PdRs.Fields("sno").Value = True Then

                    If PMS.Mytable328.Fields("barcodeactive").Value = 1 Then
                        sno1 = PdRs.Fields("snocol").Value
                        tsno3 = LTrim(Field7)

                    Else
                        If PMS.Mytable328.Fields("barcodeactive").Value = 2 Then
                            sno1 = PdRs.Fields("snocol").Value
                            tsno3 = LTrim(Str(Field9)) + " " + LTrim(Str(Field5))
                        Else
                            If PMS.Mytable328.Fields("barcodeactive").Value = 3 Then


                                sno1 = PdRs.Fields("snocol").Value
                                tsno3 = LTrim(Str(Field9)) + LTrim(RTrim(m4Field1)) + "  " + LTrim(Str(Field5))

                            Else

                                If PMS.Mytable328.Fields("barcodeactive").Value = 5 Then


                                    sno1 = PdRs.Fields("snocol").Value
                                    tsno3 = LTrim(RTrim(m4Field1)) + " " + LTrim(RTrim(Field7))

                                Else


                                    If PMS.Mytable328.Fields("barcodeactive").Value = -5 Then


                                        sno1 = PdRs.Fields("snocol").Value

                                        tsno3 = LTrim(RTrim(m4Field1)) + " " + LTrim(RTrim(Field7))

                                    Else
                                        If PMS.Mytable328.Fields("barcodeactive").Value = 6 Then


                                            sno1 = PdRs.Fields("snocol").Value

                                            tsno3 = LTrim(RTrim(m4Field1)) + " " + LTrim(RTrim(Field7))

                                        Else

                                            If PMS.Mytable328.Fields("barcodeactive").Value = 7 Then

                                                sno1 = PdRs.Fields("snocol").Value

                                                tsno3 = LTrim(RTrim(Field7)) + " " + LTrim(RTrim(m4Field1))

                                            Else
                                                If PMS.Mytable328.Fields("barcodeactive").Value = -7 Then


                                                    sno1 = PdRs.Fields("snocol").Value
                                                    tsno3 = LTrim(RTrim(Field7)) + " " + LTrim(RTrim(m4Field1))

                                                Else


                                                    sno1 = PdRs.Fields("snocol").Value
                                                    tsno3 = LTrim(Field7)

                                                End If


                                            End If


                                        End If

                                    End If


                                End If


                            End If
                        End If
                    End If
                    Dim Vj1 As Object
                    ' Each field fills two consecutive template lines, the configured one and the
                    ' one after it. For each, the text is kept up to and including the first ";"
                    ' and the value plus "|}" replaces the rest, e.g. "A;old|}" becomes "A;NEW|}".
                    ' A line with no ";" leaves the search index at length + 1, so the whole line
                    ' is kept and the value is appended.
                    For Vj1 = 1 To PrintInt - 1
                        If Vj1 = sno1 Then
                            VPrintfield = VPrintRec(Vj1)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + tsno3 + "|}"
                            Vcommpos(Vj1) = VPrintfield
                            ' Moving the loop counter onto the second line also means the For loop
                            ' continues after it; all the two-line field blocks below repeat this
                            ' same pattern.
                            Vj1 = Vj1 + 1
                            VPrintfield = VPrintRec(Vj1)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + tsno3 + "|}"
                            Vcommpos(Vj1) = VPrintfield
                        End If
                    Next
                End If

                ' The product name is cut to productprintsize characters and then passed through
                ' AlignCentre with the same size before it is placed.
                If PdRs.Fields("product").Value = True Then

                    tproduct = PdRs.Fields("productcol").Value
                    Field1 = Mid(Field1, 1, PdRs.Fields("productprintsize").Value)
                    nref22 = AlignCentre(Field1, PdRs.Fields("productprintsize").Value)
                    Field1 = nref22

                    Dim Vj2 As Object
                    For Vj2 = 1 To PrintInt - 1
                        If Vj2 = tproduct Then
                            VPrintfield = VPrintRec(Vj2)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + Field1 + "|}"
                            Vcommpos(Vj2) = VPrintfield
                            Vj2 = Vj2 + 1
                            VPrintfield = VPrintRec(Vj2)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + Field1 + "|}"
                            Vcommpos(Vj2) = VPrintfield
                        End If
                    Next
                End If


                ''for pname
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    ' The print name is cut and centred only when the Mytable328 productprintname
                    ' switch is on; otherwise the full trimmed name is placed.
                    If PdRs3.Fields("ProductPrintName").Value = True Then

                        tProductprintName = PdRs3.Fields("ProductPrintNameCol").Value

                        If PMS.Mytable328.Fields("productprintname").Value = True Then

                            nred11 = Mid(m1Field1, 1, Val(PdRs3.Fields("ProductPrintNamePrintSize").Value.ToString))
                            nref22 = AlignCentre(nred11, Val(PdRs3.Fields("ProductPrintNamePrintSize").Value.ToString))
                            m1Field1 = nref22
                        End If

                        Dim Vj3 As Object
                        For Vj3 = 1 To PrintInt - 1
                            If Vj3 = tProductprintName Then
                                VPrintfield = VPrintRec(Vj3)

                                Dim tp11 As Object
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next

                                TSno1 = Left(VPrintfield, tp11)  ''''splitting
                                VPrintfield = TSno1 + m1Field1 + "|}"
                                Vcommpos(Vj3) = VPrintfield
                                Vj3 = Vj3 + 1
                                VPrintfield = VPrintRec(Vj3)
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next
                                TSno1 = Left(VPrintfield, tp11)  ''''splitting

                                VPrintfield = TSno1 + m1Field1 + "|}"
                                Vcommpos(Vj3) = VPrintfield
                            End If
                        Next

                    End If

                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    ''''getup
                    If PdRs3.Fields("Getup").Value = True Then
                        tGetup = PdRs3.Fields("GetupCol").Value

                        nred11 = Mid(m2Field1, 1, Val(PdRs3.Fields("GetupSize").Value.ToString))
                        nref22 = AlignCentre(nred11, Val(PdRs3.Fields("GetupSize").Value.ToString))
                        m2Field1 = nref22

                        Dim Vj4 As Object
                        For Vj4 = 1 To PrintInt - 1
                            If Vj4 = tGetup Then
                                VPrintfield = VPrintRec(Vj4)

                                Dim tp11 As Object
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next

                                TSno1 = Left(VPrintfield, tp11)  ''''splitting
                                VPrintfield = TSno1 + m2Field1 + "|}"
                                Vcommpos(Vj4) = VPrintfield
                                Vj4 = Vj4 + 1
                                VPrintfield = VPrintRec(Vj4)
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next
                                TSno1 = Left(VPrintfield, tp11)  ''''splitting

                                VPrintfield = TSno1 + m2Field1 + "|}"
                                Vcommpos(Vj4) = VPrintfield
                            End If
                        Next

                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    ''''TaxType
                    If PdRs.Fields("Printtaxtype").Value = True Then
                        tTax = PdRs3.Fields("TaxCol").Value

                        m9Field1 = Mid(m9Field1, 1, PdRs.Fields("TaxPrintsize").Value)

                        Dim Vj5 As Object
                        For Vj5 = 1 To PrintInt - 1
                            If Vj5 = tTax Then
                                VPrintfield = VPrintRec(Vj5)

                                Dim tp11 As Object
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next

                                TSno1 = Left(VPrintfield, tp11)  ''''splitting
                                VPrintfield = TSno1 + m9Field1 + "|}"
                                Vcommpos(Vj5) = VPrintfield
                                Vj5 = Vj5 + 1
                                VPrintfield = VPrintRec(Vj5)
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next
                                TSno1 = Left(VPrintfield, tp11)  ''''splitting

                                VPrintfield = TSno1 + m9Field1 + "|}"
                                Vcommpos(Vj5) = VPrintfield
                            End If
                        Next

                    End If
                End If


                ''''Rack 
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    ' Rack prints the RackPrintName prefix followed by the product's rack value,
                    ' with no length limit.
                    If PdRs3.Fields("Rack").Value = True Then

                        tRack = PdRs3.Fields("RackCol").Value
                        m3Field2 = LTrim(RTrim(PdRs3.Fields("RackPrintName").Value))

                        Dim Vj6 As Object
                        For Vj6 = 1 To PrintInt - 1
                            If Vj6 = tRack Then
                                VPrintfield = VPrintRec(Vj6)

                                Dim tp11 As Object
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next

                                TSno1 = Left(VPrintfield, tp11)  ''''splitting


                                VPrintfield = TSno1 + (m3Field2 + m3Field1) + "|}"

                                Vcommpos(Vj6) = VPrintfield
                                Vj6 = Vj6 + 1
                                VPrintfield = VPrintRec(Vj6)
                                For tp11 = 1 To Len(VPrintfield)
                                    If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                                Next
                                TSno1 = Left(VPrintfield, tp11)  ''''splitting


                                VPrintfield = TSno1 + (m3Field2 + m3Field1) + "|}"

                                Vcommpos(Vj6) = VPrintfield
                            End If
                        Next

                    End If
                End If
                ''Pro Group

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TrecName))) Then
                    ' This field uses a different line format. The text is kept through the last
                    ' comma and the group is appended in double quotes, e.g. 'T 1,2,"X"' becomes
                    ' 'T 1,2,"GRP"'. A line without a comma ends the backward search at 0 and
                    ' becomes just the quoted group.
                    If PdRs3.Fields("Prodgroup").Value = True Then
                        tProdgroup = PdRs3.Fields("ProdgroupCol").Value
                        m5Field1 = Mid(m5Field1, 1, PdRs3.Fields("ProdgroupPrintsize").Value)

                        Dim Vj7 As Object
                        Dim idx As Object
                        Dim Vi11 As Object
                        For Vj7 = 1 To PrintInt - 1
                            If Vj7 = tProdgroup Then
                                VPrintfield = VPrintRec(Vj7)

                                Dim tp11 As Object
                                For tp11 = Len(VPrintfield) To 1 Step -1
                                    If Mid(VPrintfield, tp11, 1) = "," Then Exit For
                                Next
                                VPrintfield = Left(VPrintfield, (Len(VPrintfield) - (Len(VPrintfield) - tp11))) + """" + m5Field1 + Chr(34)
                                Vcommpos(Vj7) = VPrintfield

                                ' With page2 on, the page2pos lines after the configured one get
                                ' the same group text, instead of the single following line used
                                ' by the other fields.
                                If PdRs.Fields("page2").Value = True Then
                                    For Vi11 = 1 To Field3
                                        Vj7 = Vj7 + 1
                                        VPrintfield = VPrintRec(Vj7)
                                        For idx = Len(VPrintfield) To 1 Step -1
                                            If Mid(VPrintfield, idx, 1) = "," Then Exit For
                                        Next
                                        VPrintfield = Left(VPrintfield, (Len(VPrintfield) - (Len(VPrintfield) - idx))) + """" + m5Field1 + Chr(34)

                                        Vcommpos(Vj7) = VPrintfield
                                    Next Vi11
                                End If
                            End If
                        Next Vj7
                    End If

                End If
                ''''''''''''''''''''

                If PdRs.Fields("batch").Value = True Then
                    ' Batch is cut to batchprintsize characters without centring.
                    tBatch = PdRs.Fields("batchcol").Value

                    m4Field1 = Mid(m4Field1, 1, PdRs.Fields("batchprintsize").Value)

                    Dim Vj7 As Object
                    For Vj7 = 1 To PrintInt - 1
                        If Vj7 = tBatch Then
                            VPrintfield = VPrintRec(Vj7)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + m4Field1 + "|}"
                            Vcommpos(Vj7) = VPrintfield
                            Vj7 = Vj7 + 1
                            VPrintfield = VPrintRec(Vj7)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + m4Field1 + "|}"
                            Vcommpos(Vj7) = VPrintfield
                        End If
                    Next
                End If

                ' The manufacturer text chosen earlier is cut to mfgprintsize and passed through
                ' AlignCentre with that size.
                If PdRs.Fields("mfg").Value = True Then
                    tMfg1 = PdRs.Fields("mfgcol").Value

                    Field2 = Mid(Field2, 1, PdRs.Fields("mfgprintsize").Value)
                    nref22 = AlignCentre(Field2, PdRs.Fields("mfgprintsize").Value)
                    Field2 = nref22

                    Dim Vj8 As Object
                    For Vj8 = 1 To PrintInt - 1
                        If Vj8 = tMfg1 Then
                            VPrintfield = VPrintRec(Vj8)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + Field2 + "|}"
                            Vcommpos(Vj8) = VPrintfield
                            Vj8 = Vj8 + 1
                            VPrintfield = VPrintRec(Vj8)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + Field2 + "|}"
                            Vcommpos(Vj8) = VPrintfield
                        End If
                    Next
                End If
                ''''''''''''''''''''''''qty
                If PdRs.Fields("qty").Value = True Then
                    ' Quantity is printed without size limit, using either the R_Qty override or
                    ' the summed row quantity.
                    tQTY = PdRs.Fields("qtycol").Value

                    Dim Vj8 As Object
                    For Vj8 = 1 To PrintInt - 1
                        If Vj8 = tQTY Then
                            VPrintfield = VPrintRec(Vj8)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + LTrim(RTrim(Field6)) + "|}"
                            Vcommpos(Vj8) = VPrintfield
                            Vj8 = Vj8 + 1
                            VPrintfield = VPrintRec(Vj8)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + LTrim(RTrim(Field6)) + "|}"

                            Vcommpos(Vj8) = VPrintfield
                        End If
                    Next
                End If

                ''''''''''''''''''''
                If PdRs.Fields("mrp").Value = True Then
                    ' MRP is formatted with two decimals and right-aligned in 8 characters behind
                    ' the mrpprint label, e.g. 45.5 gives "   45.50".
                    tMRP1 = PdRs.Fields("mrpcol").Value
                    tMRP2 = PdRs.Fields("mrpprint").Value
                    V_Mrp = RSet(VB6.Format(Val(Field9), "#####.00"), B_Sate)
                    Dim Vj9 As Object
                    For Vj9 = 1 To PrintInt - 1
                        If Vj9 = tMRP1 Then
                            VPrintfield = VPrintRec(Vj9)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 + (tMRP2 + V_Mrp) + "|}"
                            Vcommpos(Vj9) = VPrintfield
                            Vj9 = Vj9 + 1
                            VPrintfield = VPrintRec(Vj9)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + (tMRP2 + V_Mrp) + "|}"
                            Vcommpos(Vj9) = VPrintfield
                        End If
                    Next
                End If

                ''''''''''''''''''''
                If PdRs.Fields("salerate").Value = True Then
                    ' Sale rate is formatted the same way as MRP, but a space separates the
                    ' salerateprint label from the value.
                    tSRATE1 = PdRs.Fields("saleratecol").Value
                    tSRATE2 = PdRs.Fields("salerateprint").Value
                    V_SRate = RSet(VB6.Format(Val(densty), "#####.00"), B_Sate)
                    Dim Vjj9 As Object
                    For Vjj9 = 1 To PrintInt - 1
                        If Vjj9 = tSRATE1 Then
                            VPrintfield = VPrintRec(Vjj9)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting
                            VPrintfield = TSno1 & tSRATE2 & " " & V_SRate & "|}"
                            Vcommpos(Vjj9) = VPrintfield
                            Vjj9 = Vjj9 + 1
                            VPrintfield = VPrintRec(Vjj9)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 & tSRATE2 & " " & V_SRate & "|}"
                            Vcommpos(Vjj9) = VPrintfield
                        End If
                    Next
                End If

                If PdRs.Fields("productcode").Value = True Then

                    tproductCode = PdRs.Fields("productcodecol").Value
                    mproductprint = PdRs.Fields("productcodeprintsize").Value
                    ' The product number is formatted with the "00000" pattern and right-aligned
                    ' in 13 characters, so product 123 gives eight spaces then "00123".
                    ' productcodeprintsize is read but does not limit the text.
                    V_productCode = RSet(VB6.Format(Field7, "00000"), m_Int)
                    Dim Vj13 As Object
                    For Vj13 = 1 To PrintInt - 1

                        If Vj13 = tproductCode Then
                            VPrintfield = VPrintRec(Vj13)

                            Dim tp11 As Object
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next

                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + (V_productCode) + "|}"
                            Vcommpos(Vj13) = VPrintfield
                            Vj13 = Vj13 + 1
                            VPrintfield = VPrintRec(Vj13)
                            For tp11 = 1 To Len(VPrintfield)
                                If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                            Next
                            TSno1 = Left(VPrintfield, tp11)  ''''splitting

                            VPrintfield = TSno1 + (V_productCode) + "|}"
                            Vcommpos(Vj13) = VPrintfield
                        End If
                    Next
                End If


                ' B11 is half the quantity rounded up: 12 gives 6 and 7 gives 4.
                If (Field6 Mod 2) = 0 Then
                    B11 = Int(Field6 / 2)
                Else
                    B11 = Int(Field6 / 2) + 1
                End If

                Dim V1 As Object
                ' Only the second-to-last template line takes the count. Its text is kept through
                ' ";" and two more characters, the next five characters are replaced by the
                ' four-digit count and a comma, and the rest is kept. With count 6 that gives
                ' "0006,".
                For V1 = 1 To PrintInt - 2
                    If V1 = (PrintInt - 2) Then
                        VPrintfield = VPrintRec(V1)

                        Dim tp11 As Object
                        For tp11 = 1 To Len(VPrintfield)
                            If Mid(VPrintfield, tp11, 1) = ";" Then Exit For
                        Next
                        VPrintfield = Left(VPrintfield, tp11 + 2) + VB6.Format(B11, "0000") + "," + Mid(VPrintfield, tp11 + 8)
                        Vcommpos(V1) = VPrintfield
                    End If
                Next


                Dim V2 As Object
                ' Print adds no line break, so TAB(1) is what starts each template line at column
                ' 1 on its own line in the output.
                For V2 = 1 To PrintInt - 1

                    Print(1, TAB(1), Vcommpos(V2))

                Next V2
                MProcessRs.MoveNext()
            End While
            M_Rs.MoveNext()
        End While
        ' A closing carriage return ends the last line before the template and output files are
        ' closed and the print dialog form is shown.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()

    End Function

    ''' <summary>
    ''' Returns True for an empty or all-blank list and for a comma-separated list of items. Each
    ''' item is either a quoted string in single or double quotes, where a doubled quote stands for
    ''' one quote, or a number made of an optional leading minus followed by digits and dots. Blanks
    ''' are allowed around items; anything else returns False. For example, "'12', 13" is True,
    ''' while "12;x" and "12," are False.
    ''' </summary>
    Private Function IsSqlLiteralList(ByVal list As String) As Boolean
        Dim s As String = If(list, "")
        If s.Trim() = "" Then Return True
        Dim pos As Integer = 0
        Do
            ' Any blanks before an item are skipped; running out of text here means a list that
            ' ended in a comma or had a blank item, which is rejected.
            While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                pos += 1
            End While
            If pos >= s.Length Then Return False
            If s(pos) = "'"c OrElse s(pos) = """"c Then
                Dim q As Char = s(pos)
                pos += 1
                Do
                    If pos >= s.Length Then Return False
                    ' A doubled quote inside the string is skipped as one character; a single
                    ' closing quote ends the item, and running out of text before it rejects an
                    ' unterminated string.
                    If s(pos) = q Then
                        If pos + 1 < s.Length AndAlso s(pos + 1) = q Then
                            pos += 2
                        Else
                            pos += 1
                            Exit Do
                        End If
                    Else
                        pos += 1
                    End If
                Loop
            Else
                ' Numbers are checked loosely: "1.2.3" passes, but a minus with no digits after
                ' it, or any letter, gives pos = start and is rejected.
                If s(pos) = "-"c Then pos += 1
                Dim start As Integer = pos
                While pos < s.Length AndAlso ((s(pos) >= "0"c AndAlso s(pos) <= "9"c) OrElse s(pos) = "."c)
                    pos += 1
                End While
                If pos = start Then Return False
            End If
            While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                pos += 1
            End While
            ' After an item only the end of text or a comma may follow, so two items separated
            ' only by blanks are rejected.
            If pos >= s.Length Then Return True
            If s(pos) <> ","c Then Return False
            pos += 1
        Loop
    End Function

End Module
