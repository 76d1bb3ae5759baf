' Builds a Zebra label print file for the detail lines of purchase or transfer-in records and then
' hands it to the shared print routine. The layout record in distributionparameter names a
' template file, and for each field it holds an on/off flag, a template line number and a print
' width. distributionpara adds per-layout options such as manufacturer style, print name, getup,
' tax, rack and group. Each template line is read into tmp once. For every detail line, tmp is
' copied into Display, the enabled fields are written between the ^FD and ^FS markers of their
' lines (plus the ^PQ copy count), and all of Display is appended to the output file.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module PmsBarcode
    ''' <summary>
    ''' RecNm picks the layout record. P_Sno is a comma list of master sno values placed as-is
    ''' inside an IN clause. Pno1 is an optional comma list of pno1 values that narrows the detail
    ''' lines. P_Type "1" selects Purchase and any other value selects TransferIn. A non-zero R_Qty
    ''' replaces each line's own quantity as the label count. No return value is ever assigned.
    ''' </summary>
    Function BarCodeZebraPrintLabelPurchase307(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' Barcode Printing For Zebra Printer
        On Error Resume Next

        ' Ends up holding the recordname read from distributionpara. Every distributionpara-driven
        ' block below compares it to RecNm, trimmed and case-insensitive, so those options apply
        ' only when a distributionpara row exists for this layout.
        Dim LcgTemp As Object
        ' MrsetPara walks the master rows chosen by P_Sno. MrsetPrd is reopened for each master
        ' row to fetch that row's detail lines joined to product.
        Dim MrsetPara As ADODB.Recordset = New ADODB.RecordsetClass
        Dim MrsetPrd As ADODB.Recordset = New ADODB.RecordsetClass
        Dim colPos(20) As Integer
        Dim colText(20) As String
        ' Mrset2 is the distributionparameter layout: flags, template line numbers, widths and
        ' label text. Mrset1 is the distributionpara row with the extra options. Both stay open
        ' and on their first row for the whole run.
        Dim Mrset, Mrset1, Mrset2, MrsetStyle As ADODB.Recordset
        Mrset = New ADODB.RecordsetClass
        Mrset2 = New ADODB.RecordsetClass
        Mrset1 = New ADODB.RecordsetClass

        Mrset2.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Mrset1.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Only the distributionparameter row is required. A missing distributionpara row is
        ' tolerated and handled through Mrset1.EOF and the LcgTemp comparison.
        If Mrset2.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        Dim rid_n, mi, j, mrsetPara_n, qty_n, mPname_n, mpno_n, mpno1_n, mBatch_n, mMrp_n, mMfg_n, mSrate_n, mTrate_n, mSaletax_n, mGetup_n, mExpdate_n, mMfgdate_n, mSno_n, mRack_n As Object
        Dim RowCount, RowCnt1, barRow, codeRow, snoRow, pnameRow, flageRow As Object
        Dim Mybarcodesql As String = String.Empty
        Dim printCol As Integer = 25
        Dim pnoFcol As Integer = 4
        Dim pnameFcol As Integer = 5
        Dim GetupFcol As Integer = 6
        Dim SaleTaxFcol As Integer = 7
        ' The values that follow are fixed widths. printCopies (8) is the right-align width for
        ' MRP, sale rate, trade rate and the 8-wide product code. SnoFcol (13) is the width for
        ' the 13-wide product code.
        Dim printCopies As Integer = 8
        Dim snoCol As Integer = 9
        Dim rackFcol As Integer = 10
        Dim qtyCol As Integer = 11
        Dim SnoFcol As Integer = 13
        'Barcode Print Function: 

        Dim Mytext As String


        Dim Temp_Mrquery, Temp_qty As Object
        Dim ExpoFcol, MfgFcol, BatchFcol, RateFcol, NetRateFcol, codeFcol, normalSno As Object
        Dim row_Fcol, group_Fcol, mrpRow As Object
        Dim page2Pos, pg1Count As Object

        Dim cmdi As Integer
        Dim srnoRow As Object
        Dim barQty As Object
        Dim prtText As String
        Dim string1 As String
        Dim data2 As String
        Dim str88 As String, x As Integer, y As Integer
        Dim Fcol, Frow, secrow, Footerval, PrdCatFlag As Object
        Dim LcgHlineText, LcgHStartpos, LcgHCount, LcgFooterRowCno, Hline_f, Qty_f As Object
        Dim ConsigneeRsetFcol, ConsigneeRowCno, ConsigneeRowQty, Brk_Prd1, Brk_Prd2, Brk_Prd3 As Object
        Dim LabelNm As String
        Dim Barcode As String
        Dim pno As String
        Dim codeprint As String
        Dim Getupprint As String
        Dim groupcode As String
        Dim batchNoPrint As String
        Dim BillCopies, BillCopies2, BillCopiesFcol, pcno As Object
        Dim CopiesFcol, CopiesFcol2, batchRowCno As Object
        Dim BatchF As Object
        Dim PrdprintLength, PrdcodeprintLength, MfgPrintLength, ProdGroupPrintLength, MrpPrintLength As Integer
        Dim BatchprintLength As Integer
        Dim BatchRowCount, selBatch As Object
        Dim BarcodeLine As String
        Dim BarcodeLine1 As String
        Dim Style1 As Object
        Dim codeStyle As Integer
        Dim snoText As String
        Dim ProductPrintRowno As Object
        Dim LinespPrint As Integer
        Dim ProductPrint As Object
        Dim prdPrintName As String
        Dim srno As String
        Dim codePcnoCol, codePcnoPrintSize, barcodePrintingSno As Object
        Dim tmpCgcode As String
        Dim tmpMrpCol As String
        Dim tmpMrp As String
        Dim tmpMrpPrintSize As Integer
        Dim tmpprdVal, tmppno, questr9 As String
        Dim tmpString As String
        Dim tmpGetupCol, tmpGetup, tmpGetupPrintSize As String
        Dim tmpSaletaxCol As Object
        Dim tmpSaletax As String
        Dim RackCol As Object, RackPrintName As String, RackPrintText As String
        Dim tmpPrdgroupCol As Integer
        Dim tmpbatchCol As Integer
        Dim tmpGetupCnt As Integer, tmpProductNameCnt As Integer
        Dim taxRowCount, taxRowCount1, tmgetupRowCount, tmbatchRowCount, tmproductRowCount As Integer
        Dim tmpSno As Object
        Dim tempSno As Object
        Dim Fno As Integer
        Dim FilePath As String
        Dim Pform As String
        Dim OpenPrintFile As Integer
        ' tmp keeps the untouched template lines and Display the per-label copy. Both are indexed
        ' from 1 and hold up to 100 entries, and index 0 is never used.
        Dim tmp(100), Display(100) As Object
        Dim repno, pname, pcName, mrp, sRate, tratet, expodate, expo, mfgdate, mfg, barrowb, productrow As Object
        Dim mfgRowCno, MfgRow, pgRow, qty_n_row, mrp_n, mrp_n_row, mfgdate_n, mfgdate_n_row, expodate_n, expodate_n_row As Object
        Dim srate_n, srate_n_row, trate_n, trate_n_row, ratePrint, prdVal, batchrow, printrow As Object

        MrsetStyle = New ADODB.RecordsetClass
        LcgTemp = ""
        ' Default manufacturer style when distributionpara has no row for RecNm. Style 1 and any
        ' value other than 2 or 3 take the manufacturer text from line2 of the layout.
        Style1 = 1
        ' Fetches only the two columns needed to decide how the manufacturer name is chosen later.
        MrsetStyle.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        repno = 0
        repno = MrsetStyle.RecordCount

        If repno > 0 Then
            LcgTemp = MrsetStyle.Fields("recordname").Value
            Style1 = MrsetStyle.Fields("MfgPrintStyle").Value
        End If


        '''' Connecting Purchase transactions master2 
        If P_Type = "1" Then
            Temp_Mrquery = "Purchase"
            Temp_qty = "purchasedetail"
        Else
            Temp_Mrquery = "TransferIn"
            Temp_qty = "transferindetail"
        End If

        ' The IN list comes straight from P_Sno. Ordering by Val(sno) sorts numerically, so sno 10
        ' prints after sno 9 rather than after 1.
        MrsetPara.Open("select  " + Temp_Mrquery + ".* from " + Temp_Mrquery + " where sno in (" & P_Sno & ") order by val(sno)", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' With no matching master rows the function leaves before any file is opened.
        If MrsetPara.RecordCount <= 0 Then
            Exit Function
        Else
            MrsetPara.MoveFirst()
        End If

        ' The line1 field of the layout holds the template file name, relative to WAreaAppPath.
        pform = LTrim(RTrim(Mrset2.Fields("line1").Value))
        mi = 1
        ' When TryOpenBarcodeTemplate returns False the function stops before file 3 is opened.
        If Not TryOpenBarcodeTemplate(RecNm, pform) Then Exit Function

        ' The name is appended directly to WAreaAppPath with no separator added, so WAreaAppPath
        ' must already end with one.
        FileOpen(3, WAreaAppPath + pform, OpenMode.Input)
        ' Loads the template once. Afterwards mi is one past the last line stored, so later loops
        ' run from 1 to mi - 1. For example, a 12-line template leaves mi = 13.
        Do While Not EOF(3)
            str88 = LineInput(3)
            j = 1
            tmp(mi) = LTrim(RTrim(str88))
            mi = mi + 1
        Loop

        ' When this returns False nothing is written. Otherwise PFile is the output name opened as
        ' file 1 below.
        If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If MrsetPara.RecordCount > 0 Then MrsetPara.MoveFirst()

        codeStyle = 1

        ' Outer loop over the master rows. Each one contributes the label blocks for its detail
        ' lines.
        Do While Not MrsetPara.EOF
            normalSno = MrsetPara.Fields("sno").Value
            ' An ADO Recordset cannot be opened again while it is still open, so the previous
            ' master row's detail set is closed first.
            If MrsetPrd.State = ObjectStateEnum.adStateOpen Then MrsetPrd.Close()
            ' An empty Pno1 prints every detail line of this sno. Otherwise the detail pno1 must
            ' appear in the Pno1 list, which is inlined the same way as P_Sno.
            If Pno1 = "" Then
                ' The left join keeps detail lines that have no product match. For those lines the
                ' product columns come back null.
                Mybarcodesql = "select " & Temp_qty & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Temp_qty & " left join product on " & Temp_qty & ".pno1=product.pno1 where sno = '" & Replace(LTrim(normalSno), "'", "''") & "'"
                MrsetPrd.Open(Mybarcodesql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Else
                Mybarcodesql = "select " & Temp_qty & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Temp_qty & " left join product on " & Temp_qty & ".pno1=product.pno1 where sno = '" & Replace(LTrim(normalSno), "'", "''") & "' AND " & Temp_qty & ".pno1 in (" & Pno1 & ")"
                MrsetPrd.Open(Mybarcodesql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            End If

            If MrsetPrd.RecordCount > 0 Then MrsetPrd.MoveFirst()
            ' One pass per detail line. Each pass writes one full copy of the template to the
            ' output.
            Do While Not MrsetPrd.EOF
                Dim f As Integer
                ' Resets Display from the pristine template so that values substituted for the
                ' previous line never carry into this one.
                For f = 1 To mi - 1
                    Display(f) = tmp(f)
                Next f
                ' When no distributionpara row exists, the code style falls back to 1.
                If Mrset1.EOF Then
                    codeStyle = 1
                Else
                    codeStyle = Mrset1.Fields("productcodestyle").Value
                End If
                ' page2pos is the number of extra labels laid out beside the first one.
                ' page2posline is the template line offset between those label copies.
                ' invoiceprintno, held in pcno, sets how many copy passes the field loops below
                ' make.
                page2Pos = Mrset2.Fields("page2pos").Value : pg1Count = 1
                pg1Count = Mrset2.Fields("page2posline").Value : codePcnoPrintSize = Mrset2.Fields("productcodeprintsize").Value : ProductPrint = MrsetPrd.Fields("pno1").Value
                pname = RTrim(MrsetPrd.Fields("pname").Value)
                prdPrintName = RTrim(MrsetPrd.Fields("ProductPrintName").Value)
                Getupprint = RTrim(MrsetPrd.Fields("Getup").Value)
                tmpSaletax = MrsetPrd.Fields("SALETAX").Value
                RackPrintName = "" : RackPrintName = MrsetPrd.Fields("Rack").Value
                pcno = Mrset2.Fields("invoiceprintno").Value
                pno = RTrim(MrsetPrd.Fields("prdpno").Value)
                pcName = RTrim(Mrset2.Fields("mfgprint").Value)
                batchNoPrint = RTrim(MrsetPrd.Fields("batchno").Value)
                groupcode = RTrim(MrsetPrd.Fields("groupname").Value)
                ' Manufacturer text choice. Style 2 uses product.mfg. Style 3 prefers the detail
                ' line's MfgBy and falls back to product.mfg when MfgBy is null or blank. Any
                ' other style, or a layout without a distributionpara row, uses the layout's line2
                ' text.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    If Style1 = 2 Then
                        pcName = ""
                        If Not IsDBNull(MrsetPrd.Fields("mfg").Value) Then
                            pcName = RTrim(MrsetPrd.Fields("mfg").Value)
                        Else
                            pcName = ""
                        End If
                    ElseIf Style1 = 3 Then
                        pcName = ""
                        ' MfgBy is read from the detail table through the select-star part of the
                        ' query, not from product.
                        If Not IsDBNull(MrsetPrd.Fields("MfgBy").Value) Then
                            pcName = LTrim(RTrim(MrsetPrd.Fields("MfgBy").Value))
                        End If
                        If pcName = "" Then
                            If Not IsDBNull(MrsetPrd.Fields("mfg").Value) Then
                                pcName = RTrim(MrsetPrd.Fields("mfg").Value)
                            Else
                                pcName = ""
                            End If
                        End If
                    Else
                        pcName = RTrim(Mrset2.Fields("line2").Value)
                    End If
                Else
                    pcName = RTrim(Mrset2.Fields("line2").Value)
                End If

                ' Label count. Example: with R_Qty 0 and billed 10, free 2 and replacement 0,
                ' barQty is 12. With R_Qty 5, every line prints 5 labels whatever it was billed.
                If R_Qty <> 0 Then
                    barQty = Val(R_Qty)
                Else
                    barQty = MrsetPrd.Fields("qtybilled").Value + MrsetPrd.Fields("qtyfree").Value + MrsetPrd.Fields("qtyrepl").Value
                End If

                mrp = MrsetPrd.Fields("mrp").Value
                sRate = MrsetPrd.Fields("salerate").Value
                tratet = MrsetPrd.Fields("traderate").Value

                ' The date text is prepared here only when its flag is on. When the flag is off,
                ' expodate keeps whatever it held before, but it is also only inserted when that
                ' same flag is on.
                If Mrset2.Fields("expdate").Value = True Then
                    expodate = " "
                    expo = MrsetPrd.Fields("expdate").Value
                    expodate = VB6.Format(expo, RTrim(Mrset2.Fields("expdateformat").Value))
                End If
                If Mrset2.Fields("mfgdate").Value = True Then
                    mfgdate = " "
                    mfg = MrsetPrd.Fields("mfgdate").Value
                    ' The manufacture date is formatted with the expdateformat pattern too, so
                    ' both dates share one layout-level format.
                    mfgdate = VB6.Format(mfg, RTrim(Mrset2.Fields("expdateformat").Value))
                End If

                ' Barcode text. Mytable328.barcodeactive chooses how the code is composed, and
                ' only its first 13 characters are used. Example: mode 7 with pno "1023" and batch
                ' "B7" gives "1023 B7". Mode 2 with mrp 45 and pno1 88 gives "45 88", because
                ' LTrim removes the leading space Str puts before positive numbers.
                If Mrset2.Fields("sno").Value = True Then
                    If Mytable328.Fields("barcodeactive").Value = 1 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(pno)
                    ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(Str(mrp)) + " " + LTrim(Str(ProductPrint))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(Str(mrp)) + LTrim(RTrim(batchNoPrint)) + "  " + LTrim(Str(ProductPrint))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(RTrim(batchNoPrint)) + " " + LTrim(RTrim(pno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(RTrim(batchNoPrint)) + " " + LTrim(RTrim(pno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(RTrim(batchNoPrint)) + " " + LTrim(RTrim(pno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(RTrim(pno)) + " " + LTrim(RTrim(batchNoPrint))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(RTrim(pno)) + " " + LTrim(RTrim(batchNoPrint))
                    Else
                        barcodePrintingSno = Mrset2.Fields("snocol").Value : tempSno = LTrim(pno)
                    End If
                    ' The snocol value is a 1-based template line number. Only that line is
                    ' rewritten, and a value outside 1 to mi - 1 leaves the barcode line
                    ' untouched.
                    For barRow = 1 To mi - 1
                        If barRow = barcodePrintingSno Then
                            barrowb = tmp(barRow)
                            ' srnoRow is set 5 past "^FD" and later cut back by 3. Left then keeps
                            ' the line through "^FD", and Fcol ends just before the next "^FS",
                            ' which is searched from 5 characters after "^FD". Example: with "^FD"
                            ' at position 20, Left keeps 22 characters and the search for "^FS"
                            ' starts at 25.
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 5
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            If codePcnoPrintSize >= 13 Then
                                ' Splices the new text between "^FD" and "^FS": prefix through
                                ' "^FD", then up to 13 characters of tempSno, then everything from
                                ' "^FS" to the end of the line.
                                prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Else
                                prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            End If
                            Display(barRow) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(barRow + pg1Count + pg1Count)
                                        If codePcnoPrintSize >= 13 Then
                                            prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Else
                                            prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        End If
                                        Display(barRow + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(barRow + pg1Count)
                                        If codePcnoPrintSize >= 13 Then
                                            prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Else
                                            prtText = Left(barrowb, srnoRow - 3) + Left(tempSno, 13) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        End If
                                        Display(barRow + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next barRow
                End If
                If Mrset2.Fields("product").Value = True Then
                    ' The product name is cut to productprintsize characters without centring. The
                    ' size is read through Val on its text, so a non-numeric size gives 0 and an
                    ' empty name.
                    ProductPrintRowno = Mrset2.Fields("productcol").Value : pname = Mid(pname, 1, Val(Mrset2.Fields("productprintsize").Value.ToString))
                    For productrow = 1 To mi - 1
                        If productrow = ProductPrintRowno Then
                            barrowb = tmp(productrow)
                            ' Standard field splice. srnoRow lands just after "^FD", Left(barrowb,
                            ' srnoRow - 1) keeps the line through "^FD", and Fcol is the character
                            ' before the first "^FS" after it. Example: in "^FO10,10^FDOLD^FS",
                            ' "^FD" is at 9, the prefix is "^FO10,10^FD", Fcol is 14 and the kept
                            ' tail is "^FS".
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) & pname & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(productrow) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(productrow + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) & pname & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(productrow + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(productrow + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) & pname & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(productrow + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next productrow
                End If
                ' The print name goes to ProductPrintNameCol. It is truncated and centred to
                ' ProductPrintNamePrintSize only when Mytable328's productprintname flag is on.
                ' Otherwise the full trimmed print name is inserted as is.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    If Mrset1.Fields("ProductPrintName").Value = True Then
                        ProductPrintRowno = Mrset1.Fields("ProductPrintNameCol").Value
                        If Mytable328.Fields("productprintname").Value = True Then
                            srno = Mid(prdPrintName, 1, Val(Mrset1.Fields("ProductPrintNamePrintSize").Value.ToString))
                            LinespPrint = Val(Mrset1.Fields("ProductPrintNamePrintSize").Value.ToString)
                            ' AlignCentre is given the truncated text and the width it must fill.
                            prdPrintName = AlignCentre(srno, LinespPrint)
                        End If
                        For productrow = 1 To mi - 1
                            If productrow = ProductPrintRowno Then
                                barrowb = tmp(productrow)
                                srnoRow = InStr(1, barrowb, "^FD")
                                If srnoRow > 0 Then
                                    srnoRow = srnoRow + 3
                                    Fcol = InStr(srnoRow, barrowb, "^FS")
                                    If Fcol > 0 Then Fcol = Fcol - 1
                                End If
                                prtText = Left(barrowb, srnoRow - 1) + prdPrintName + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                Display(productrow) = prtText
                                If Mrset2.Fields("page2").Value = True Then
                                    For secrow = 1 To pcno
                                        If secrow > 1 Then
                                            barrowb = tmp(productrow + pg1Count + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + prdPrintName + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count + pg1Count) = prtText
                                        Else
                                            barrowb = tmp(productrow + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + prdPrintName + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count) = prtText
                                        End If
                                    Next secrow
                                End If
                            End If
                        Next productrow
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    ' The getup text is always truncated to GetupSize and centred to that width
                    ' before it is written to GetupCol.
                    If Mrset1.Fields("Getup").Value = True Then
                        ProductPrintRowno = Mrset1.Fields("GetupCol").Value
                        srno = Mid(Getupprint, 1, Val(Mrset1.Fields("GetupSize").Value.ToString))
                        LinespPrint = Val(Mrset1.Fields("GetupSize").Value.ToString)
                        Getupprint = AlignCentre(srno, LinespPrint)
                        For productrow = 1 To mi - 1
                            If productrow = ProductPrintRowno Then
                                barrowb = tmp(productrow)
                                srnoRow = InStr(1, barrowb, "^FD")
                                If srnoRow > 0 Then
                                    srnoRow = srnoRow + 3
                                    Fcol = InStr(srnoRow, barrowb, "^FS")
                                    If Fcol > 0 Then Fcol = Fcol - 1
                                End If
                                prtText = Left(barrowb, srnoRow - 1) + Getupprint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                Display(productrow) = prtText
                                If Mrset2.Fields("page2").Value = True Then
                                    For secrow = 1 To pcno
                                        If secrow > 1 Then
                                            barrowb = tmp(productrow + pg1Count + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + Getupprint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count + pg1Count) = prtText
                                        Else
                                            barrowb = tmp(productrow + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + Getupprint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count) = prtText
                                        End If
                                    Next secrow
                                End If
                            End If
                        Next productrow
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    ' Tax uses the layout's Printtaxtype flag and TaxPrintsize, but takes its
                    ' template line from distributionpara's TaxCol. Both records are therefore
                    ' involved in placing the sale-tax text.
                    If Mrset2.Fields("Printtaxtype").Value = True Then
                        tmpSaletaxCol = Mrset1.Fields("TaxCol").Value
                        tmpSaletax = Mid(tmpSaletax, 1, Mrset2.Fields("TaxPrintsize").Value)
                        For taxRowCount = 1 To mi - 1
                            If taxRowCount = tmpSaletaxCol Then
                                barrowb = tmp(taxRowCount)
                                srnoRow = InStr(1, barrowb, "^FD")
                                If srnoRow > 0 Then
                                    srnoRow = srnoRow + 3
                                    Fcol = InStr(srnoRow, barrowb, "^FS")
                                    If Fcol > 0 Then Fcol = Fcol - 1
                                End If
                                prtText = Left(barrowb, srnoRow - 1) + tmpSaletax + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                Display(taxRowCount) = prtText
                                If Mrset2.Fields("page2").Value = True Then
                                    For secrow = 1 To pcno
                                        If secrow > 1 Then
                                            barrowb = tmp(taxRowCount + pg1Count + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + tmpSaletax + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(taxRowCount + pg1Count + pg1Count) = prtText
                                        Else
                                            barrowb = tmp(taxRowCount + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + tmpSaletax + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(taxRowCount + pg1Count) = prtText
                                        End If
                                    Next secrow
                                End If
                            End If
                        Next taxRowCount
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    ' Rack output is the fixed label text RackPrintName from distributionpara
                    ' followed by the product's Rack value, with no separator added between them.
                    If Mrset1.Fields("Rack").Value = True Then
                        RackCol = Mrset1.Fields("RackCol").Value
                        RackPrintText = LTrim(RTrim(Mrset1.Fields("RackPrintName").Value))
                        For taxRowCount = 1 To mi - 1
                            If taxRowCount = RackCol Then
                                barrowb = tmp(taxRowCount)
                                srnoRow = InStr(1, barrowb, "^FD")
                                If srnoRow > 0 Then
                                    srnoRow = srnoRow + 3
                                    Fcol = InStr(srnoRow, barrowb, "^FS")
                                    If Fcol > 0 Then Fcol = Fcol - 1
                                End If
                                prtText = Left(barrowb, srnoRow - 1) + (RackPrintText + RackPrintName) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                Display(taxRowCount) = prtText
                                If Mrset2.Fields("page2").Value = True Then
                                    For secrow = 1 To pcno
                                        If secrow > 1 Then
                                            barrowb = tmp(taxRowCount + pg1Count + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + (RackPrintText + RackPrintName) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(taxRowCount + pg1Count + pg1Count) = prtText
                                        Else
                                            barrowb = tmp(taxRowCount + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + (RackPrintText + RackPrintName) + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(taxRowCount + pg1Count) = prtText
                                        End If
                                    Next secrow
                                End If
                            End If
                        Next taxRowCount
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(LcgTemp))) Then
                    ' The product group name is cut to ProdgroupPrintsize and written to
                    ' ProdgroupCol. The page-2 copies follow the same pg1Count offsets as the
                    ' other fields.
                    If Mrset1.Fields("Prodgroup").Value = True Then
                        tmgetupRowCount = Mrset1.Fields("ProdgroupCol").Value
                        groupcode = Mid(groupcode, 1, Mrset1.Fields("ProdgroupPrintsize").Value)
                        For productrow = 1 To mi - 1
                            If productrow = tmgetupRowCount Then
                                barrowb = tmp(productrow)
                                srnoRow = InStr(1, barrowb, "^FD")
                                If srnoRow > 0 Then
                                    srnoRow = srnoRow + 3
                                    Fcol = InStr(srnoRow, barrowb, "^FS")
                                    If Fcol > 0 Then Fcol = Fcol - 1
                                End If
                                prtText = Left(barrowb, srnoRow - 1) + groupcode + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                Display(productrow) = prtText
                                If Mrset2.Fields("page2").Value = True Then
                                    For secrow = 1 To pcno
                                        If secrow > 1 Then
                                            barrowb = tmp(productrow + pg1Count + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + groupcode + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count + pg1Count) = prtText
                                        Else
                                            barrowb = tmp(productrow + pg1Count)
                                            prtText = Left(barrowb, srnoRow - 1) + groupcode + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                            Display(productrow + pg1Count) = prtText
                                        End If
                                    Next secrow
                                End If
                            End If
                        Next productrow
                    End If
                End If

                ' The batch number is cut to batchprintsize. The cut value also stays in
                ' batchNoPrint, but the barcode text was built earlier from the full batch, so the
                ' barcode is unaffected.
                If Mrset2.Fields("batch").Value = True Then
                    BatchF = Mrset2.Fields("batchcol").Value
                    batchNoPrint = Mid(batchNoPrint, 1, Mrset2.Fields("batchprintsize").Value)
                    For batchRowCno = 1 To mi - 1
                        If batchRowCno = BatchF Then
                            barrowb = tmp(batchRowCno)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) + batchNoPrint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(batchRowCno) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(batchRowCno + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + batchNoPrint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(batchRowCno + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(batchRowCno + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + batchNoPrint + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(batchRowCno + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next batchRowCno
                End If
                If Mrset2.Fields("mfg").Value = True Then
                    mfgRowCno = Mrset2.Fields("mfgcol").Value
                    ' The chosen manufacturer text is truncated to mfgprintsize and centred in
                    ' that width.
                    pcName = AlignCentre(Mid(pcName, 1, Mrset2.Fields("mfgprintsize").Value), Mrset2.Fields("mfgprintsize").Value)

                    For MfgRow = 1 To mi - 1
                        If MfgRow = mfgRowCno Then
                            barrowb = tmp(MfgRow)
                            ' This line uses quoted-argument syntax rather than ^FD/^FS.
                            ' Everything up to and including the last comma is kept, and the
                            ' quoted name replaces the rest. Example: 10,20,"0",0,1,1,"OLD"
                            ' becomes 10,20,"0",0,1,1,"ACME". A line with no comma leaves x at 0,
                            ' so only the quoted name remains.
                            For x = Len(barrowb) To 1 Step -1
                                If Mid(barrowb, x, 1) = "," Then Exit For
                            Next
                            Display(MfgRow) = (Left(barrowb, Len(barrowb) - (Len(barrowb) - x))) & """" & pcName & """"
                            If Mrset2.Fields("page2").Value = True Then
                                ' Here the copies sit on the page2Pos lines directly after mfgcol,
                                ' not at pg1Count offsets. Raising MfgRow inside the loop also
                                ' moves the outer For past those lines.
                                For pgRow = 1 To page2Pos
                                    MfgRow = MfgRow + 1
                                    barrowb = tmp(MfgRow)
                                    For x = Len(barrowb) To 1 Step -1
                                        If Mid(barrowb, x, 1) = "," Then Exit For
                                    Next
                                    Display(MfgRow) = (Left(barrowb, Len(barrowb) - (Len(barrowb) - x))) & """" & pcName & """"
                                Next pgRow
                            End If
                        End If
                    Next MfgRow
                End If
                ' Each printed row carries page2Pos + 1 labels, so the row count is the ceiling of
                ' barQty / (page2Pos + 1). Example: 7 labels with page2Pos 2 gives 7 Mod 3 = 1, so
                ' Int(7 / 3) + 1 = 3 rows. 6 labels gives exactly 2 rows.
                If Mrset2.Fields("page2").Value = True Then
                    If (barQty Mod (page2Pos + 1)) = 0 Then
                        BillCopies2 = Int(barQty / (page2Pos + 1))
                    Else
                        BillCopies2 = Int(barQty / (page2Pos + 1)) + 1
                    End If
                Else
                    BillCopies2 = barQty
                End If
                If Mrset2.Fields("qty").Value = True Then
                    qty_n = Mrset2.Fields("qtycol").Value
                    For qty_n_row = 1 To mi - 1
                        If qty_n_row = qty_n Then
                            barrowb = tmp(qty_n_row)
                            ' Rewrites the ^PQ print-quantity command: "^PQ" is kept, the count is
                            ' placed after it, and the line continues from the first comma found
                            ' at least one character after the old count starts. Example:
                            ' "^PQ1,0,1,Y" with a count of 12 becomes "^PQ12,0,1,Y".
                            srnoRow = InStr(1, barrowb, "^PQ")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow + 1, barrowb, ",")
                            End If
                            ' Side-by-side layouts print BillCopies2 rows. Single labels print
                            ' barQty.
                            If Mrset2.Fields("page2").Value = True Then
                                prtText = Left(barrowb, srnoRow - 1) + LTrim(RTrim(BillCopies2)) + Mid(barrowb, Fcol)
                            Else
                                prtText = Left(barrowb, srnoRow - 1) + LTrim(RTrim(barQty)) + Mid(barrowb, Fcol)
                            End If
                            Display(qty_n_row) = prtText
                        End If
                    Next qty_n_row
                End If
                If Mrset2.Fields("mrp").Value = True Then
                    mrp_n = Mrset2.Fields("mrpcol").Value
                    tmpMrpCol = LTrim(RTrim(Mrset2.Fields("mrpprint").Value))
                    ' Formats to two decimals and right-aligns in 8 characters. Example: 45.5
                    ' becomes "   45.50". The layout's mrpprint text goes directly in front of it.
                    tmpMrp = RSet(VB6.Format(Val(mrp), "#####.00"), printCopies)
                    For mrp_n_row = 1 To mi - 1
                        If mrp_n_row = mrp_n Then
                            barrowb = tmp(mrp_n_row)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(mrp_n_row) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(mrp_n_row + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(mrp_n_row + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(mrp_n_row + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(mrp_n_row + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next mrp_n_row
                End If
                ' Uses the mfgdate text prepared earlier. tmpMrp and tmpMrpCol are reused for each
                ' price or date field, so each block sets them again before use.
                If Mrset2.Fields("mfgdate").Value = True Then
                    mfgdate_n = Mrset2.Fields("mfgdatecol").Value
                    tmpMrpCol = LTrim(RTrim(Mrset2.Fields("mfgdateprint").Value))
                    tmpMrp = mfgdate
                    For mfgdate_n_row = 1 To mi - 1
                        If mfgdate_n_row = mfgdate_n Then
                            barrowb = tmp(mfgdate_n_row)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(mfgdate_n_row) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(mfgdate_n_row + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(mfgdate_n_row + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(mfgdate_n_row + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(mfgdate_n_row + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next mfgdate_n_row
                End If
                ' Expiry date is handled the same way: the expdateprint caption, then the
                ' formatted expdate, both placed between "^FD" and "^FS".
                If Mrset2.Fields("expdate").Value = True Then
                    expodate_n = Mrset2.Fields("expdatecol").Value
                    tmpMrpCol = LTrim(RTrim(Mrset2.Fields("expdateprint").Value))
                    tmpMrp = expodate
                    For expodate_n_row = 1 To mi - 1
                        If expodate_n_row = expodate_n Then
                            barrowb = tmp(expodate_n_row)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(expodate_n_row) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(expodate_n_row + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(expodate_n_row + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(expodate_n_row + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) + tmpMrpCol + tmpMrp + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(expodate_n_row + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next expodate_n_row
                End If
                If Mrset2.Fields("salerate").Value = True Then
                    srate_n = Mrset2.Fields("saleratecol").Value
                    ratePrint = Mrset2.Fields("salerateprint").Value
                    ' Sale rate is written as the salerateprint caption, a space, and the rate
                    ' right-aligned in 8 characters with two decimals.
                    tmpMrp = RSet(VB6.Format(Val(sRate), "#####.00"), printCopies)
                    For srate_n_row = 1 To mi - 1
                        If srate_n_row = srate_n Then
                            barrowb = tmp(srate_n_row)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) & ratePrint & " " & tmpMrp & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(srate_n_row) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(srate_n_row + pg1Count + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) & ratePrint & " " & tmpMrp & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(srate_n_row + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(srate_n_row + pg1Count)
                                        prtText = Left(barrowb, srnoRow - 1) & ratePrint & " " & tmpMrp & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Display(srate_n_row + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next srate_n_row
                End If
                If Mrset2.Fields("traderate").Value = True Then
                    trate_n = Mrset2.Fields("traderatecol").Value
                    ratePrint = Mrset2.Fields("traderateprint").Value
                    ' Unlike sale rate, the trade rate goes straight into Format without Val, so
                    ' the field value itself must be formattable as a number.
                    tmpMrp = RSet(VB6.Format((tratet), "#####.00"), printCopies)
                    For trate_n_row = 1 To mi - 1
                        If trate_n_row = trate_n Then
                            barrowb = tmp(trate_n_row)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            prtText = Left(barrowb, srnoRow - 1) & ratePrint & " " & tmpMrp & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Display(trate_n_row) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                ' The loop runs page2Pos times, but every pass writes the same
                                ' line, pg1Count below traderatecol.
                                For pgRow = 1 To page2Pos
                                    barrowb = tmp(trate_n_row + pg1Count)
                                    prtText = Left(barrowb, srnoRow - 1) & ratePrint & " " & tmpMrp & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                    Display(trate_n_row + pg1Count) = prtText
                                Next pgRow
                            End If
                        End If
                    Next trate_n_row
                End If
                prdVal = ""
                If Mrset2.Fields("productcode").Value = True Then
                    codePcnoCol = Mrset2.Fields("productcodecol").Value
                    codePcnoPrintSize = Mrset2.Fields("productcodeprintsize").Value
                    ' Product code width. Size 13 zero-pads pno to five digits and right-aligns it
                    ' in 13 characters, for example "42" becomes eight spaces followed by "00042".
                    ' Size 8 does the same in 8 characters. Any other size prints pno unchanged.
                    If codePcnoPrintSize = 13 Then
                        tmpString = RSet(VB6.Format(pno, "00000"), SnoFcol)
                    ElseIf codePcnoPrintSize = 8 Then
                        questr9 = RSet(VB6.Format(pno, "00000"), printCopies)
                    Else
                        prdVal = pno
                    End If
                    For batchrow = 1 To mi - 1
                        If batchrow = codePcnoCol Then
                            barrowb = tmp(batchrow)
                            srnoRow = InStr(1, barrowb, "^FD")
                            If srnoRow > 0 Then
                                srnoRow = srnoRow + 3
                                Fcol = InStr(srnoRow, barrowb, "^FS")
                                If Fcol > 0 Then Fcol = Fcol - 1
                            End If
                            ' This value is always replaced by one of the three size branches just
                            ' below.
                            prtText = Left(barrowb, srnoRow - 1) & pname & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            If codePcnoPrintSize = 13 Then
                                prtText = Left(barrowb, srnoRow - 1) + tmpString + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            ElseIf codePcnoPrintSize = 8 Then
                                prtText = Left(barrowb, srnoRow - 1) + questr9 + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            Else
                                prtText = Left(barrowb, srnoRow - 1) & prdVal & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                            End If
                            Display(batchrow) = prtText
                            If Mrset2.Fields("page2").Value = True Then
                                For secrow = 1 To pcno
                                    If secrow > 1 Then
                                        barrowb = tmp(batchrow + pg1Count + pg1Count)
                                        If codePcnoPrintSize = 13 Then
                                            prtText = Left(barrowb, srnoRow - 1) + tmpString + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        ElseIf codePcnoPrintSize = 8 Then
                                            prtText = Left(barrowb, srnoRow - 1) + questr9 + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Else
                                            prtText = Left(barrowb, srnoRow - 1) & prdVal & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        End If
                                        Display(batchrow + pg1Count + pg1Count) = prtText
                                    Else
                                        barrowb = tmp(batchrow + pg1Count)
                                        If codePcnoPrintSize = 13 Then
                                            prtText = Left(barrowb, srnoRow - 1) + tmpString + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        ElseIf codePcnoPrintSize = 8 Then
                                            prtText = Left(barrowb, srnoRow - 1) + questr9 + Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        Else
                                            prtText = Left(barrowb, srnoRow - 1) & prdVal & Mid(barrowb, Fcol + 1, Len(barrowb) - Fcol)
                                        End If
                                        Display(batchrow + pg1Count) = prtText
                                    End If
                                Next secrow
                            End If
                        End If
                    Next batchrow
                End If
                ' Print does not end a line itself. TAB(1) moves to a fresh line whenever the
                ' print position is past column 1, so each template line is written on its own
                ' line. This happens once per detail line.
                For printrow = 1 To mi - 1
                    Print(1, TAB(1), Display(printrow))
                Next printrow
                ' Advance order matters: detail rows first, then the master row. Otherwise the
                ' loops would never reach EOF.
                MrsetPrd.MoveNext()
            Loop
            MrsetPara.MoveNext()
        Loop
        ' A final carriage return is written after the last label block.
        Print(1, Chr(13))
        FileClose(3)
        ' Both files are closed before PrintZebraBarcodeOutput runs, so everything written through
        ' file 1 is flushed to disk first.
        FileClose(1)
        PrintZebraBarcodeOutput()

    End Function

End Module
