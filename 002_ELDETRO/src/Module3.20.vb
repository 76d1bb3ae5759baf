' Builds a text file of label layout lines for the detail rows of purchase or transfer-in
' documents, then opens the print dialog. A layout file named by the distribution parameter record
' is read once into DimProgramLine. For each detail row, that pristine copy is duplicated into
' DimSpCodeLine. Enabled fields then overwrite whole lines whose line numbers come from the
' parameter tables, keeping each line's text up to its last comma and appending the row's value.
' The patched block is appended to a freshly named file under WAreaAppPath, so the two arrays and
' the counter i are shared by every step and must stay in step with the layout file's line
' numbering.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module3


    ''' <summary>
    ''' RecNm selects the parameter rows. P_Sno and Pno1 are pasted unquoted into SQL IN lists, so
    ''' callers must pass ready-made lists such as 12,15. P_Type "1" picks the purchase tables and
    ''' any other value the transfer-in tables. A non-zero R_Qty replaces the per-row quantity on
    ''' every label.
    ''' </summary>
    Public Function PrintLabelPurchase301(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
          ' Under Resume Next a failing statement is skipped and execution goes on with whatever
          ' values the variables already hold, so a missing column or bad conversion silently
          ' leaves that field unpatched or stale rather than stopping the run.
          On Error Resume Next
          Dim PrtArrow As String = String.Empty
          Dim PrtArCol As Object
          Dim trade As String = String.Empty
          Dim delimitedprntname As String = String.Empty
          Dim DlmSpr As String = String.Empty
          ' Width used to right-align the MRP, sale rate and trade rate amounts, and the product
          ' code when its print size is 8.
          Dim DlmSprPrtsize As Integer = 8
          Dim DlmSpc As String = String.Empty
          Dim DlmSpcPrtsize As Integer = 5
          Dim DlmUsr As String = String.Empty
          Dim DlmUsrPrtsize As Integer = 6
          Dim DlmSpcCol As String = String.Empty
          Dim DlmSpcPrtsize1 As Integer = 7
          Dim DlmCont As String = String.Empty
          Dim DlmSnoCol As Object
          Dim DlmProductCol As Integer = 9
          Dim DlmProductPrint As String = String.Empty
          Dim DlmProductPrtsize As Integer = 10
          Dim MadeBy As String = String.Empty
          Dim DlmMadeByPrtsize As Integer = 11
          Dim dlmbatch As String = String.Empty
          ' Width used to right-align the product code when its print size is 13.
          Dim DlmMadeByPrtsize3 As Integer = 13
          ' Layout lines are stored from index 1 upward, so index 0 is never used and each array
          ' holds at most 100 layout lines.
          Dim DimProgramLine(100) As Object
          Dim DimSpCodeLine(100) As Object

          Dim line1 As String
          Dim vl As Object
          Dim a As String
          Dim a1 As String
          Dim i As Object
          Dim l As Object
          Dim qq As Object
          Dim RackNo As Object
          Dim MA As Integer
          Dim prt As Integer
          Dim Dlmslctcol As String = String.Empty
          Dim experied As Object
          Dim AdoT1 As New ADODB.Recordset
          Dim R1 As New ADODB.Recordset

          Dim AdoRecordTypePara1 As New ADODB.Recordset
          Dim AdoPcList1 As New ADODB.Recordset

          ' Single quotes in RecNm are doubled so the name stays inside the SQL string literal;
          ' this record supplies the layout file name, the on/off flags, the target line numbers
          ' and the print sizes for most fields.
          AdoPcList1.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
          ' This second parameter record drives the product-code style, print-name, product-group
          ' and rack fields, which are only used when RecNm matches it.
          AdoRecordTypePara1.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

          Dim dlm As Object
          ' Without a layout record nothing can be placed, so the function stops here before any
          ' file is opened.
          If AdoPcList1.RecordCount <= 0 Then
              MsgBox("Printing Record Not Found", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
              Exit Function
          End If

          Dim adors As New ADODB.Recordset
          Dim RecName As Object = ""
          Dim RecStyle As Object = 1
          Dim Cnt As Object
          ' When no row matches, RecName stays "" and RecStyle stays 1. For any non-blank RecNm,
          ' the later name comparisons then fail, the manufacturer falls back to line2, and the
          ' print-name, group and rack blocks are skipped.
          adors.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
          Cnt = 0
          Cnt = adors.RecordCount
          If Cnt > 0 Then
              RecName = adors.Fields("recordname").Value
              RecStyle = adors.Fields("MfgPrintStyle").Value
          End If



          ' The header table name and its detail table name are chosen together, so both queries
          ' below always read the same kind of document.
          If P_Type = "1" Then
              a = "Purchase"
              a1 = "purchasedetail"
          Else
              a = "TransferIn"
              a1 = "transferindetail"
          End If

          ' Ordering by val(sno) sorts serial numbers numerically, so "9" comes before "10". When
          ' none of the listed documents exist, the function exits quietly without a message or
          ' output file.
          AdoT1.Open("select  " & a & ".* from " & a & " where sno in (" & P_Sno & ") order by val(sno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
          If AdoT1.RecordCount > 0 Then
              AdoT1.MoveFirst()
          Else
              Exit Function
          End If
          ' line1 holds the layout file path relative to WAreaAppPath; surrounding spaces are
          ' removed so a padded column value still resolves.
          line1 = LTrim(RTrim(AdoPcList1.Fields("line1").Value))
          ' After the read loop i is one past the last stored line: a three-line layout leaves i =
          ' 4. That is why every later scan runs from 1 To i - 1.
          i = 1
          FileOpen(3, WAreaAppPath & line1, OpenMode.Input)
          Do While Not EOF(3)
              Dim strLine As String
              strLine = LineInput(3)
              l = 1

              ' Each layout line is trimmed at both ends, so the last-comma arithmetic below works
              ' on the line without trailing spaces.
              DimProgramLine(i) = LTrim(RTrim(strLine))


              i = i + 1
          Loop
          ' Draws random names until one does not already exist. For example rand 4821 on day 7
          ' gives \T48217.txt, because LTrim removes the sign space Str puts before a positive
          ' number. Each clash shows the taken name in a message box and tries again.
          Do
              Dim rand As Object
              rand = Int((99999 * Rnd()) + 1)
              PFile = "\T" & LTrim(Str(rand)) & Now.Day & ".txt"
              If Dir(WAreaAppPath & PFile) <> "" Then
                  MsgBox(PFile)
              Else
                  Exit Do
              End If
          Loop
          ' PFile is not declared in this function, so the chosen name remains available outside
          ' it after the call.
          FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

          If AdoT1.RecordCount > 0 Then
              AdoT1.MoveFirst()
          End If
          ' TearOff runs once, after the output file is open and before any label block is
          ' written.
          TearOff()

          Dim Mfgstyl As Integer = 1

          ' Outer loop walks the document headers in serial order; the inner loop emits one label
          ' block per matching detail row.
          Do While AdoT1.EOF = False
              vl = AdoT1.Fields("sno").Value
              ' An ADO recordset cannot be opened again while still open, so the previous header's
              ' detail set is closed first.
              If R1.State = ADODB.ObjectStateEnum.adStateOpen Then
                  R1.Close()
              End If
              ' The left join keeps detail rows that have no matching product, in which case the
              ' product columns come back as nulls. A non-empty Pno1 further restricts the rows to
              ' the listed product numbers.
              If Pno1 = "" Then
                  R1.Open("select " & a1 & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & a1 & " left join product on " & a1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(vl), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
              Else
                  R1.Open("select " & a1 & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & a1 & " left join product on " & a1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(vl), "'", "''") & "' AND " & a1 & ".pno1 in (" & Pno1 & ")", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
              End If
              If R1.RecordCount > 0 Then
                  R1.MoveFirst()
              End If
              Do While R1.EOF = False

                  Dim s As Object

                  ' Restoring the working copy from the pristine layout for every row keeps one
                  ' row's values from leaking into the next. Lines that no enabled field targets
                  ' print exactly as read.
                  For s = 1 To i - 1
                      DimSpCodeLine(s) = DimProgramLine(s)
                  Next
                  If AdoRecordTypePara1.EOF = True Then
                      Mfgstyl = 1
                  Else
                      Mfgstyl = AdoRecordTypePara1.Fields("productcodestyle").Value
                  End If

                  ' page2pos is the number of extra side-by-side copies. When page2 is on, each
                  ' patched field also rewrites that many following layout lines, so the copy
                  ' lines must sit directly after the configured line.
                  Dim PageToPrintMax As Object = AdoPcList1.Fields("page2pos").Value
                  Dim pageno3 As Object = 1
                  pageno3 = AdoPcList1.Fields("page2posline").Value

                  Dim ProdPno1 As Object = R1.Fields("pno1").Value
                  Dim ProductPrn As String = RTrim(R1.Fields("pname").Value)
                  Dim ProductPrinName = RTrim(R1.Fields("ProductPrintName").Value)
                  Dim prdpno As String = RTrim(R1.Fields("prdpno").Value)
                  Dim MadeBy1 As String = RTrim(AdoPcList1.Fields("mfgprint").Value)

                  Dim StrBatch As String = RTrim(R1.Fields("batchno").Value)
                  Dim StrGrp As Object = R1.Fields("groupname").Value

                  ' Manufacturer text: with a matching record, style 2 uses the product's mfg, and
                  ' style 3 uses the detail row's MfgBy falling back to the product's mfg when
                  ' MfgBy is null or blank. Any other style, or no matching record, uses line2
                  ' from the layout record.
                  If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                      If RecStyle = 2 Then
                          MadeBy1 = ""
                          If IsDBNull(R1.Fields("mfg").Value) = False Then
                              MadeBy1 = RTrim(R1.Fields("mfg").Value)
                          Else
                              MadeBy1 = ""
                          End If
                      ElseIf RecStyle = 3 Then
                          MadeBy1 = ""
                          If IsDBNull(R1.Fields("MfgBy").Value) = False Then
                              MadeBy1 = LTrim(RTrim(R1.Fields("MfgBy").Value))
                          End If

                          If MadeBy1 = "" Then
                              If IsDBNull(R1.Fields("mfg").Value) = False Then
                                  MadeBy1 = RTrim(R1.Fields("mfg").Value)
                              Else
                                  MadeBy1 = ""
                              End If
                          End If

                      Else
                          MadeBy1 = RTrim(AdoPcList1.Fields("line2").Value)
                      End If
                  Else
                      MadeBy1 = RTrim(AdoPcList1.Fields("line2").Value)
                  End If

                  Dim bonus As Object
                  ' bonus is the number of labels wanted for this row. For example 10 billed, 2
                  ' free and 0 replacement give 12, while R_Qty = 5 forces 5 for every row.
                  If R_Qty <> 0 Then
                      bonus = Val(R_Qty)
                  Else
                      bonus = R1.Fields("qtybilled").Value + R1.Fields("qtyfree").Value + R1.Fields("qtyrepl").Value
                  End If

                  Dim mrp As Object
                  Dim salerate As Object
                  Dim traderate As Object

                  mrp = R1.Fields("mrp").Value
                  salerate = R1.Fields("salerate").Value
                  traderate = R1.Fields("traderate").Value
                  Dim expriedate As Object
                  ' The expiry date is turned into text with the format pattern stored in
                  ' expdateformat; experied keeps its previous text when the flag is off.
                  If AdoPcList1.Fields("expdate").Value = True Then
                      experied = " "
                      expriedate = R1.Fields("expdate").Value
                      experied = Format(expriedate, "" & RTrim(AdoPcList1.Fields("expdateformat").Value) & "")

                  End If

                  Dim manufacturing As String
                  Dim mfgdate As Object
                  ' The manufacturing date is formatted with the same expdateformat pattern as the
                  ' expiry date, not with a pattern of its own.
                  If AdoPcList1.Fields("mfgdate").Value = True Then
                      manufacturing = " "
                      mfgdate = R1.Fields("mfgdate").Value
                      manufacturing = Format(mfgdate, "" & RTrim(AdoPcList1.Fields("expdateformat").Value) & "")

                  End If

                  ' The barcode text depends on the barcodeactive parameter. 1 or any unlisted
                  ' value gives the product number, and 2 gives MRP, a space and pno1. 3 gives
                  ' MRP, batch, two spaces and pno1, while 5, -5 and 6 give batch, a space and
                  ' product number. 7 and -7 give product number, a space and batch: batch B12
                  ' with product 4501 becomes "4501 B12".
                  If AdoPcList1.Fields("sno").Value = True Then

                      If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(prdpno)
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(Str(mrp)) & " " & LTrim(Str(ProdPno1))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(Str(mrp)) & LTrim(RTrim(StrBatch)) & "  " & LTrim(Str(ProdPno1))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(RTrim(StrBatch)) & " " & LTrim(RTrim(prdpno))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(RTrim(StrBatch)) & " " & LTrim(RTrim(prdpno))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(RTrim(StrBatch)) & " " & LTrim(RTrim(prdpno))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(RTrim(prdpno)) & " " & LTrim(RTrim(StrBatch))
                      ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(RTrim(prdpno)) & " " & LTrim(RTrim(StrBatch))
                      Else
                          DlmSnoCol = AdoPcList1.Fields("snocol").Value
                          Dlmslctcol = LTrim(prdpno)
                      End If


                      ' Scans every layout line and acts only on the one whose number equals
                      ' snocol. The parameter is re-read in each ElseIf test above, so one lookup
                      ' happens per branch tried.
                      Dim cv As Integer = i - 1
                      Dim one As Integer = 1
                      Dim vr As Integer
                      Dim var As Object
                      Dim ll As Integer
                      For one = 1 To cv
                          If one = DlmSnoCol Then
                              var = DimProgramLine(one)
                              ll = Len(var)
                              ' Walks backward to the last comma; vr ends on its position, or 0
                              ' when the line has no comma.
                              For vr = ll To 1 Step -1
                                  If Mid(var, vr, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              If PrtArCol >= 13 Then
                                  ' Because ll equals Len(var), the kept prefix is Left(var, vr +
                                  ' 5): the text through the last comma plus the next five
                                  ' characters. For example a 30-character line with its last
                                  ' comma at 24 keeps 29 characters before the barcode text and a
                                  ' closing quote are added. PrtArCol is only set in the
                                  ' product-code block further down, so this test sees the size
                                  ' read for the previous detail row.
                                  DlmCont = Left(var, Len(var) - (ll - vr) + 5) & Left(Dlmslctcol, 12) & "!100" & Mid(Dlmslctcol, 13) & Chr(34)
                              Else
                                  DlmCont = Left(var, Len(var) - (ll - vr) + 5) & Dlmslctcol & Chr(34)
                              End If
                              DimSpCodeLine(one) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      one = one + 1
                                      var = DimProgramLine(one)
                                      ll = Len(var)
                                      For vr = ll To 1 Step -1
                                          If Mid(var, vr, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      If PrtArCol >= 13 Then
                                          DlmCont = Left(var, Len(var) - (ll - vr) + 5) & Left(Dlmslctcol, 12) & "!100" & Mid(Dlmslctcol, 13) & Chr(34)
                                      Else
                                          DlmCont = Left(var, Len(var) - (ll - vr) + 5) & Dlmslctcol & Chr(34)
                                      End If
                                      DimSpCodeLine(one) = DlmCont
                                  Next
                              End If
                          End If
                      Next
                  End If

                  ' The product name is cut to productprintsize characters and passed to
                  ' AlignCentre with the same width before being placed on the productcol line.
                  If AdoPcList1.Fields("product").Value = True Then
                      Dim pcklstcol As Object
                      pcklstcol = AdoPcList1.Fields("productcol").Value
                      If GetParameterDataTable("productprintname", False, 0) = False Then
                          If GetParameterDataTable("productprintname", False, 0) = True Then
                              If Len(Mytable8.Fields("ProductPrintName").Value) > 0 Then
                                  delimitedprntname = Mid(Mytable8.Fields("ProductPrintName").Value, 1, AdoPcList1.Fields("productprintsize").Value)
                                  ProductPrn = AlignCentre(delimitedprntname, AdoPcList1.Fields("productprintsize").Value)
                              Else
                                  delimitedprntname = Mid(ProductPrn, 1, AdoPcList1.Fields("productprintsize").Value)
                                  ProductPrn = AlignCentre(delimitedprntname, AdoPcList1.Fields("productprintsize").Value)
                              End If
                          Else
                              delimitedprntname = Mid(ProductPrn, 1, AdoPcList1.Fields("productprintsize").Value)
                              ProductPrn = AlignCentre(delimitedprntname, AdoPcList1.Fields("productprintsize").Value)

                          End If
                      Else
                          delimitedprntname = Mid(ProductPrn, 1, AdoPcList1.Fields("productprintsize").Value)
                          ProductPrn = AlignCentre(delimitedprntname, AdoPcList1.Fields("productprintsize").Value)


                      End If
                      Dim pcklst As Integer
                      Dim pcklstL As Integer
                      For pcklst = 1 To i - 1
                          If pcklst = pcklstcol Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(pcklst)
                              sl = Len(ss)
                              For pcklstL = sl To 1 Step -1
                                  If Mid(ss, pcklstL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              ' Left(ss, Len(ss) - (sl - pcklstL)) keeps the line through its last
                              ' comma and then appends the value in double quotes. For example
                              ' A,B,"old" becomes A,B,"new". Unlike the barcode line, no
                              ' characters after the comma are kept.
                              DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & ProductPrn & Chr(34)
                              DimSpCodeLine(pcklst) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      pcklst = pcklst + 1
                                      ss = DimProgramLine(pcklst)
                                      sl = Len(ss)
                                      For pcklstL = sl To 1 Step -1
                                          If Mid(ss, pcklstL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & ProductPrn & Chr(34)
                                      DimSpCodeLine(pcklst) = DlmCont
                                  Next
                              End If
                          End If
                      Next
                  End If

                  ' Print-name placement only happens for a matching distributionpara record. The
                  ' name is cut and centred to ProductPrintNamePrintSize only when the
                  ' productprintname parameter is true, and otherwise goes out at its stored
                  ' length.
                  If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                      If AdoRecordTypePara1.Fields("ProductPrintName").Value = True Then
                          Dim pcklstcol As Object
                          pcklstcol = AdoRecordTypePara1.Fields("ProductPrintNameCol").Value
                          If GetParameterDataTable("productprintname", False, 0) = True Then
                              delimitedprntname = Mid(ProductPrinName, 1, AdoRecordTypePara1.Fields("ProductPrintNamePrintSize").Value)
                              ProductPrinName = AlignCentre(delimitedprntname, AdoRecordTypePara1.Fields("ProductPrintNamePrintSize").Value)
                          End If
                          Dim pcklst As Integer
                          Dim pcklstL As Integer
                          For pcklst = 1 To i - 1
                              If pcklst = pcklstcol Then
                                  Dim ss As Object
                                  Dim sl As Integer
                                  ss = DimProgramLine(pcklst)
                                  sl = Len(ss)
                                  For pcklstL = sl To 1 Step -1
                                      If Mid(ss, pcklstL, 1) = "," Then
                                          Exit For
                                      End If
                                  Next
                                  DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & ProductPrinName & Chr(34)
                                  DimSpCodeLine(pcklst) = DlmCont

                                  If AdoPcList1.Fields("page2").Value = True Then
                                      For MA = 1 To PageToPrintMax
                                          pcklst = pcklst + 1
                                          ss = DimProgramLine(pcklst)
                                          sl = Len(ss)
                                          For pcklstL = sl To 1 Step -1
                                              If Mid(ss, pcklstL, 1) = "," Then
                                                  Exit For
                                              End If
                                          Next
                                          DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & ProductPrinName & Chr(34)
                                          DimSpCodeLine(pcklst) = DlmCont
                                      Next
                                  End If
                              End If
                          Next
                      End If
                  End If

                  ' The product group name is only truncated to ProdgroupPrintsize, not centred,
                  ' before replacing the last field of ProdgroupCol.
                  If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                      If AdoRecordTypePara1.Fields("Prodgroup").Value = True Then
                          Dim pcklstcol As Object
                          pcklstcol = AdoRecordTypePara1.Fields("ProdgroupCol").Value
                          StrGrp = Mid(StrGrp, 1, AdoRecordTypePara1.Fields("ProdgroupPrintsize").Value)
                          Dim pcklst As Integer
                          Dim pcklstL As Integer
                          For pcklst = 1 To i - 1
                              If pcklst = pcklstcol Then
                                  Dim ss As Object
                                  Dim sl As Integer
                                  ss = DimProgramLine(pcklst)
                                  sl = Len(ss)
                                  For pcklstL = sl To 1 Step -1
                                      If Mid(ss, pcklstL, 1) = "," Then
                                          Exit For
                                      End If
                                  Next
                                  DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & StrGrp & Chr(34)
                                  DimSpCodeLine(pcklst) = DlmCont
                                  If AdoPcList1.Fields("page2").Value = True Then
                                      For MA = 1 To PageToPrintMax
                                          pcklst = pcklst + 1
                                          ss = DimProgramLine(pcklst)
                                          sl = Len(ss)
                                          For pcklstL = sl To 1 Step -1
                                              If Mid(ss, pcklstL, 1) = "," Then
                                                  Exit For
                                              End If
                                          Next
                                          DlmCont = Left(ss, Len(ss) - (sl - pcklstL)) & Chr(34) & StrGrp & Chr(34)
                                          DimSpCodeLine(pcklst) = DlmCont
                                      Next
                                  End If
                              End If
                          Next
                      End If
                  End If

                  ' The batch number is truncated to batchprintsize without centring. The
                  ' shortened StrBatch only affects this line, because the barcode text was
                  ' already built above.
                  If AdoPcList1.Fields("batch").Value = True Then
                      Dim batchcolumn As Object
                      batchcolumn = AdoPcList1.Fields("batchcol").Value
                      StrBatch = Mid(StrBatch, 1, AdoPcList1.Fields("batchprintsize").Value)
                      Dim batchatlst As Integer
                      Dim batchatlstL As Integer
                      For batchatlst = 1 To i - 1
                          If batchatlst = batchcolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(batchatlst)
                              sl = Len(ss)
                              For batchatlstL = sl To 1 Step -1
                                  If Mid(ss, batchatlstL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - batchatlstL)) & Chr(34) & StrBatch & Chr(34)
                              DimSpCodeLine(batchatlst) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      batchatlst = batchatlst + 1
                                      ss = DimProgramLine(batchatlst)
                                      sl = Len(ss)
                                      For batchatlstL = sl To 1 Step -1
                                          If Mid(ss, batchatlstL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - batchatlstL)) & Chr(34) & StrBatch & Chr(34)
                                      DimSpCodeLine(batchatlst) = DlmCont
                                  Next
                              End If

                          End If
                      Next

                  End If

                  ' The manufacturer text chosen earlier is cut to mfgprintsize and then centred
                  ' to that same width, so the printed field always has that width.
                  If AdoPcList1.Fields("mfg").Value = True Then
                      Dim Mfgcolumn As Object
                      Mfgcolumn = AdoPcList1.Fields("mfgcol").Value
                      MadeBy1 = Mid(MadeBy1, 1, AdoPcList1.Fields("mfgprintsize").Value)
                      MadeBy1 = AlignCentre(MadeBy1, AdoPcList1.Fields("mfgprintsize").Value)
                      Dim mfgcolumnL As Integer
                      Dim mfgcolumnat As Integer
                      For mfgcolumnat = 1 To i - 1
                          If mfgcolumnat = Mfgcolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(mfgcolumnat)
                              sl = Len(ss)
                              For mfgcolumnL = sl To 1 Step -1
                                  If Mid(ss, mfgcolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - mfgcolumnL)) & Chr(34) & MadeBy1 & Chr(34)
                              DimSpCodeLine(mfgcolumnat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      mfgcolumnat = mfgcolumnat + 1
                                      ss = DimProgramLine(mfgcolumnat)
                                      sl = Len(ss)
                                      For mfgcolumnL = sl To 1 Step -1
                                          If Mid(ss, mfgcolumnL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - mfgcolumnL)) & Chr(34) & MadeBy1 & Chr(34)
                                      DimSpCodeLine(mfgcolumnat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' With side-by-side copies, each printed row carries PageToPrintMax + 1 labels,
                  ' so the row count is bonus divided by that and rounded up. For example bonus 7
                  ' with page2pos 2 gives 3 per row, 7 Mod 3 = 1, so qq = 2 + 1 = 3.
                  If AdoPcList1.Fields("page2").Value = True Then
                      If bonus Mod (PageToPrintMax + 1) = 0 Then
                          qq = Int(bonus / (PageToPrintMax + 1))
                      Else
                          qq = Int(bonus / (PageToPrintMax + 1)) + 1
                      End If
                  Else
                      qq = bonus
                  End If

                  ' The count is written after the last comma without quotes, and only on qtycol
                  ' itself; copy lines are not touched here because one quantity covers the whole
                  ' row of labels.
                  If AdoPcList1.Fields("qty").Value = True Then
                      Dim qtycolumn As Object
                      qtycolumn = AdoPcList1.Fields("qtycol").Value
                      Dim qtycolumnL As Integer
                      Dim qtycolumnat As Integer
                      For qtycolumnat = 1 To i - 1
                          If qtycolumnat = qtycolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(qtycolumnat)
                              sl = Len(ss)
                              For qtycolumnL = sl To 1 Step -1
                                  If Mid(ss, qtycolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              If AdoPcList1.Fields("page2").Value = True Then
                                  DlmCont = Left(ss, Len(ss) - (sl - qtycolumnL)) & LTrim(RTrim(qq))
                              Else
                                  DlmCont = Left(ss, Len(ss) - (sl - qtycolumnL)) & LTrim(RTrim(bonus))
                              End If
                              DimSpCodeLine(qtycolumnat) = DlmCont
                          End If
                      Next

                  End If

                  ' The MRP is formatted with two decimals and right-aligned to 8 characters, then
                  ' appended to the mrpprint caption. For example 45.5 gives "45.50" padded to "
                  ' 45.50".
                  If AdoPcList1.Fields("mrp").Value = True Then
                      Dim mrpcolumn As Object
                      mrpcolumn = AdoPcList1.Fields("mrpcol").Value
                      Dim mrpprint As String = LTrim(RTrim(AdoPcList1.Fields("mrpprint").Value))
                      Dim MrpSpace As String = RSet(Format(Val(mrp), "#####.00"), DlmSprPrtsize)
                      Dim mrpcolumnL As Integer
                      Dim mrpcolumnat As Integer
                      For mrpcolumnat = 1 To i - 1
                          If mrpcolumnat = mrpcolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(mrpcolumnat)
                              sl = Len(ss)
                              For mrpcolumnL = sl To 1 Step -1
                                  If Mid(ss, mrpcolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - mrpcolumnL)) & Chr(34) & mrpprint + MrpSpace & Chr(34)
                              DimSpCodeLine(mrpcolumnat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      mrpcolumnat = mrpcolumnat + 1
                                      ss = DimProgramLine(mrpcolumnat)
                                      sl = Len(ss)
                                      For mrpcolumnL = sl To 1 Step -1
                                          If Mid(ss, mrpcolumnL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - mrpcolumnL)) & Chr(34) & mrpprint + MrpSpace & Chr(34)
                                      DimSpCodeLine(mrpcolumnat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' Rack text is only placed for a matching distributionpara record and consists
                  ' of the RackPrintName caption followed by RackNo.
                  If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                      If AdoRecordTypePara1.Fields("Rack").Value = True Then
                          Dim Rackcolumn As Object
                          Rackcolumn = AdoRecordTypePara1.Fields("RackCol").Value
                          Dim RackPrint As String = LTrim(RTrim(AdoRecordTypePara1.Fields("RackPrintName").Value))
                          Dim RackL As Integer
                          Dim Rackat As Integer
                          For Rackat = 1 To i - 1
                              If Rackat = Rackcolumn Then
                                  Dim ss As Object
                                  Dim sl As Integer
                                  ss = DimProgramLine(Rackat)
                                  sl = Len(ss)
                                  For RackL = sl To 1 Step -1
                                      If Mid(ss, RackL, 1) = "," Then
                                          Exit For
                                      End If
                                  Next
                                  DlmCont = Left(ss, Len(ss) - (sl - RackL)) & Chr(34) & (RackPrint + RackNo) & Chr(34)



                                  DimSpCodeLine(Rackat) = DlmCont

                                  If AdoPcList1.Fields("page2").Value = True Then
                                      For MA = 1 To PageToPrintMax
                                          Rackat = Rackat + 1
                                          ss = DimProgramLine(Rackat)
                                          sl = Len(ss)
                                          For RackL = sl To 1 Step -1
                                              If Mid(ss, RackL, 1) = "," Then
                                                  Exit For
                                              End If
                                          Next
                                          DlmCont = Left(ss, Len(ss) - (sl - RackL)) & Chr(34) & (RackPrint + RackNo) & Chr(34)


                                          DimSpCodeLine(Rackat) = DlmCont
                                      Next
                                  End If
                              End If
                          Next
                      End If
                  End If
                  ' The manufacturing-date line gets the mfgdateprint caption followed directly by
                  ' the date text formatted earlier, with no separating space added.
                  If AdoPcList1.Fields("mfgdate").Value = True Then
                      Dim mfgdatecolumn As Object
                      mfgdatecolumn = AdoPcList1.Fields("mfgdatecol").Value
                      Dim mfgdateprint As String = LTrim(RTrim(AdoPcList1.Fields("mfgdateprint").Value))
                      Dim mfgdateSpace As String = manufacturing
                      Dim mfgdatecolumnL As Integer
                      Dim mfgdatecolumnat As Integer
                      For mfgdatecolumnat = 1 To i - 1
                          If mfgdatecolumnat = mfgdatecolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(mfgdatecolumnat)
                              sl = Len(ss)
                              For mfgdatecolumnL = sl To 1 Step -1
                                  If Mid(ss, mfgdatecolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - mfgdatecolumnL)) & Chr(34) & mfgdateprint + mfgdateSpace & Chr(34)


                              DimSpCodeLine(mfgdatecolumnat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      mfgdatecolumnat = mfgdatecolumnat + 1
                                      ss = DimProgramLine(mfgdatecolumnat)
                                      sl = Len(ss)
                                      For mfgdatecolumnL = sl To 1 Step -1
                                          If Mid(ss, mfgdatecolumnL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - mfgdatecolumnL)) & Chr(34) & mfgdateprint + mfgdateSpace & Chr(34)
                                      DimSpCodeLine(mfgdatecolumnat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' The expiry-date line gets the expdateprint caption followed directly by the
                  ' formatted expiry text.
                  If AdoPcList1.Fields("expdate").Value = True Then
                      Dim expdatecolumn As Object
                      expdatecolumn = AdoPcList1.Fields("expdatecol").Value
                      Dim expdateprint As String = LTrim(RTrim(AdoPcList1.Fields("expdateprint").Value))
                      Dim expdateSpace As String = experied
                      Dim expdatecolumnL As Integer
                      Dim expdatecolumnat As Integer
                      For expdatecolumnat = 1 To i - 1
                          If expdatecolumnat = expdatecolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(expdatecolumnat)
                              sl = Len(ss)
                              For expdatecolumnL = sl To 1 Step -1
                                  If Mid(ss, expdatecolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - expdatecolumnL)) & Chr(34) & expdateprint + expdateSpace & Chr(34)
                              DimSpCodeLine(expdatecolumnat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      expdatecolumnat = expdatecolumnat + 1
                                      ss = DimProgramLine(expdatecolumnat)
                                      sl = Len(ss)
                                      For expdatecolumnL = sl To 1 Step -1
                                          If Mid(ss, expdatecolumnL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - expdatecolumnL)) & Chr(34) & expdateprint + expdateSpace & Chr(34)
                                      DimSpCodeLine(expdatecolumnat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' The sale rate goes out as caption, one space, then the amount right-aligned to
                  ' 8 characters in the same way as the MRP.
                  If AdoPcList1.Fields("salerate").Value = True Then
                      Dim saleratecolprint As Object
                      saleratecolprint = AdoPcList1.Fields("salerateprint").Value

                      Dim SalerateCol As Object
                      SalerateCol = AdoPcList1.Fields("saleratecol").Value
                      Dim SalerateSpace As String = RSet(Format(Val(salerate), "#####.00"), DlmSprPrtsize)
                      Dim SalerateL1 As Integer
                      Dim Salerateat As Integer
                      For Salerateat = 1 To i - 1

                          If Salerateat = SalerateCol Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(Salerateat)
                              sl = Len(ss)

                              For SalerateL1 = sl To 1 Step -1
                                  If Mid(ss, SalerateL1, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - SalerateL1)) & Chr(34) & saleratecolprint & " " & SalerateSpace & Chr(34)
                              DimSpCodeLine(Salerateat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      Salerateat = Salerateat + 1
                                      ss = DimProgramLine(Salerateat)
                                      sl = Len(ss)
                                      For SalerateL1 = sl To 1 Step -1
                                          If Mid(ss, SalerateL1, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - SalerateL1)) & Chr(34) & saleratecolprint & " " & SalerateSpace & Chr(34)

                                      DimSpCodeLine(Salerateat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' The trade rate is laid out exactly like the sale rate: traderateprint caption,
                  ' a space, then the amount right-aligned to 8 characters.
                  If AdoPcList1.Fields("traderate").Value = True Then

                      Dim TradeRateColumnt3 As Object
                      TradeRateColumnt3 = AdoPcList1.Fields("traderatecol").Value
                      Dim TradeRateColumnp3 As Object
                      TradeRateColumnp3 = AdoPcList1.Fields("traderateprint").Value
                      Dim TradeSpace1 As String = RSet(Format(Val(traderate), "#####.00"), DlmSprPrtsize)
                      Dim Tradeat1 As Integer
                      Dim tradecol1 As Integer
                      For Tradeat1 = 1 To i - 1

                          If Tradeat1 = TradeRateColumnt3 Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(Tradeat1)
                              sl = Len(ss)

                              For tradecol1 = sl To 1 Step -1
                                  If Mid(ss, tradecol1, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              DlmCont = Left(ss, Len(ss) - (sl - tradecol1)) & Chr(34) & TradeRateColumnp3 & " " & TradeSpace1 & Chr(34)
                              DimSpCodeLine(Tradeat1) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      Tradeat1 = Tradeat1 + 1
                                      ss = DimProgramLine(Tradeat1)
                                      sl = Len(ss)
                                      For tradecol1 = sl To 1 Step -1
                                          If Mid(ss, tradecol1, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      DlmCont = Left(ss, Len(ss) - (sl - tradecol1)) & Chr(34) & TradeRateColumnp3 & " " & TradeSpace1 & Chr(34)
                                      DimSpCodeLine(Tradeat1) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If
                  ' dlm is cleared for every row so a previous row's product number cannot be
                  ' reused when this block is off.
                  dlm = ""
                  If AdoPcList1.Fields("productcode").Value = True Then
                      Dim productcodecolumn As Object
                      productcodecolumn = AdoPcList1.Fields("productcodecol").Value
                      PrtArCol = AdoPcList1.Fields("productcodeprintsize").Value
                      Dim DlmSprSpace As String
                      ' Print size 13 zero-fills the product number to five digits and
                      ' right-aligns it in 13 characters, size 8 does the same in 8 characters,
                      ' and any other size uses the product number as stored. The size is kept in
                      ' PrtArCol and also steers the barcode split above on the next row.
                      If PrtArCol = 13 Then
                          PrtArrow = RSet(Support.Format(prdpno, "00000"), DlmMadeByPrtsize3)
                      Else
                          If PrtArCol = 8 Then
                              DlmSprSpace = RSet(Support.Format(prdpno, "00000"), DlmSprPrtsize)
                          Else
                              dlm = prdpno
                          End If
                      End If
                      Dim productcodecolumnL As Integer
                      Dim productcodecolumnat As Integer
                      For productcodecolumnat = 1 To i - 1
                          If productcodecolumnat = productcodecolumn Then
                              Dim ss As Object
                              Dim sl As Integer
                              ss = DimProgramLine(productcodecolumnat)
                              sl = Len(ss)
                              For productcodecolumnL = sl To 1 Step -1
                                  If Mid(ss, productcodecolumnL, 1) = "," Then
                                      Exit For
                                  End If
                              Next
                              ' The same size test picks which prepared string goes between the
                              ' quotes, so the size must not change between preparation and
                              ' placement.
                              If PrtArCol = 13 Then
                                  DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & PrtArrow & Chr(34)
                              Else
                                  If PrtArCol = 8 Then
                                      DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & DlmSprSpace & Chr(34)
                                  Else
                                      DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & dlm & Chr(34)
                                  End If
                              End If

                              DimSpCodeLine(productcodecolumnat) = DlmCont
                              If AdoPcList1.Fields("page2").Value = True Then
                                  For MA = 1 To PageToPrintMax
                                      productcodecolumnat = productcodecolumnat + 1
                                      ss = DimProgramLine(productcodecolumnat)
                                      sl = Len(ss)
                                      For productcodecolumnL = sl To 1 Step -1
                                          If Mid(ss, productcodecolumnL, 1) = "," Then
                                              Exit For
                                          End If
                                      Next
                                      If PrtArCol = 13 Then
                                          DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & PrtArrow & Chr(34)
                                      Else
                                          If PrtArCol = 8 Then
                                              DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & DlmSprSpace & Chr(34)
                                          Else
                                              DlmCont = Left(ss, Len(ss) - (sl - productcodecolumnL)) & Chr(34) & dlm & Chr(34)
                                          End If
                                      End If
                                      DimSpCodeLine(productcodecolumnat) = DlmCont
                                  Next
                              End If
                          End If
                      Next

                  End If

                  ' Every working line, patched or not, is written starting at column 1. Each
                  ' detail row therefore appends one complete copy of the layout to the output
                  ' file.
                  For prt = 1 To i - 1

                      Print(1, TAB(1), DimSpCodeLine(prt))

                  Next
                  ' Move to the next detail row; the working lines are rebuilt from the layout at
                  ' the top of the next pass.
                  R1.MoveNext()

              Loop
              ' Move to the next document header, which reopens the detail set for that serial
              ' number.
              AdoT1.MoveNext()
          Loop

          ' A final carriage return follows the last block, written once after all documents
          ' rather than once per label block.
          Print(1, Chr(13))
          ' Both files are closed only after all rows are written; an early Exit Function above
          ' leaves any file already opened in this call open.
          FileClose(3)
          FileClose(1)

          ' The print dialog is shown modally once the output file is complete; the generated file
          ' name remains in PFile.
          My.Forms.PrintDialog.ShowDialog()

    End Function
End Module
