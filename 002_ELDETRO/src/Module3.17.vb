' Builds a label print file for the items of one or more purchase or transfer-in documents by
' filling a printer-command template, one block per detail row. The layout comes from a
' distributionparameter row, and a matching distributionpara row, keyed by record name. That
' layout names the template file and gives each printable field an enable flag, the template line
' that carries it and a print width. Template lines are read once into arrStr; for each detail row
' they are copied to ArrStr2, enabled fields are written between ^FD and ^FS (or after the last
' comma), the ^PQ count is set, and the block is appended to a new temporary file. The output name
' is left in PFile and the print dialog is shown at the end.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Partial Module Module3
	
	''' <summary>
	''' RecNm selects the layout rows. P_Sno is a comma-separated list of header serial numbers
	''' placed unquoted in an IN clause. Pno1, when not empty, is a list that limits the detail rows
	''' to those products. P_Type "1" reads purchases and any other value reads transfer-ins. A
	''' non-zero R_Qty replaces each row's own quantity. No return value is assigned, so the result
	''' is Nothing.
	''' </summary>
	Function PrintLabelPurchase305(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer) As Object
		' With On Error Resume Next, a failing statement such as opening a missing template file
		' or reading a missing field is skipped and execution continues with the next statement,
		' so errors from this function do not reach the caller.
		On Error Resume Next
		Dim Grphstyle As String = String.Empty
		' Offset from a field's line to its second copy: with the page2 option on, most fields
		' substituted at line n are also written to line n + 25.
		Dim page2len As Integer = 25
		Dim page2posstr As String = String.Empty
		Dim page2linestr As String = String.Empty
		Dim AlignCentrestr As String = String.Empty
		Dim AlignCentre2str As String = String.Empty
		Dim RSetfstr As Integer = 4
		Dim RSetstr As String = String.Empty
		Dim RSetfstr2 As Integer = 5
		Dim RSetstr2 As String = String.Empty
		Dim RSetfstr20 As Integer = 6
		Dim RSetstr20 As String = String.Empty
		Dim RSetfstr3 As Integer = 7
		Dim RSetstr3 As String = String.Empty
		' Width 8 is the right-aligned width used for MRP, trade rate and the 8-character product
		' code.
		Dim RSetfstr4 As Integer = 8
		Dim RSetstr4 As String = String.Empty
        Dim RSetfstr5 As Integer = 9
        Dim RSetfstr11 As Integer = 10
        Dim RSetstr7 As String = String.Empty
		Dim RSetfstr6 As Integer = 11
		Dim RSetstr6 As String = String.Empty
		' Width 13 is the right-aligned width used for the 13-character product code.
		Dim RSetfstr7 As Integer = 13
		Dim SoFar As String = String.Empty
		' Template lines are stored from index 1, so these arrays hold up to 100 lines. ArrStr2 is
		' the per-item working copy that the substitutions change, leaving arrStr as the untouched
		' template.
		Dim arrStr(100) As Object
		Dim ArrStr2(100) As Object
		Dim ArrFile(0) As String
		Dim CustPriceFile As String = String.Empty
		Dim RecordCnt As Integer
		Dim ArrLineLen(0) As Integer
		Dim LineCnt As Integer
		Dim m_Conn As String
		Dim CurrCr As String
		Dim ZZ As ADODB.Recordset
		Dim ZZ2 As New ADODB.Recordset
		Dim cntr As Integer
		Dim i2, Linepos, Linepos2, ppsize, Tran_type As Object
		Dim vno, fprdpno, PrintSno As Object
		Dim primaryv, primarky, printsize, ary, page2, Page2pos1, page2posline1, Posi, LenLine, FirstPos2, LastPos2 As Object
		Dim FirstPos, LastPos As Object
		Dim ll, IsPrintMrpCol, ISPRINTMFGCOL, ISPrintSaleratecol As Object
		Dim IsPrinttraderatecol, ISPRINTEXPDATECOL As Object
		Dim ISPRINTMFGDATECOL, ISPrinttempCol, ISPRINTprefixmrpcol, ISPRINTprefixsalerateCOL As Object
        Dim ISPRINTprefixtraterateCOL, IsPrintqtyCol, QtyMulti, Tmp, IsBarCodeCol, TmpStr2 As Object
        Dim OurPrice, TmpStr, pCol As Object
		Dim Var1 As Object
		Dim TmpStr1 As Object
		Dim P_Len As Object
		Dim NTmpstr, tbatchstr As Object
		Dim NTempostr, Tc, Ftmp As Object
		Dim tmpqty, totqty As Object
		Dim Tmp_Charge As Object
		Dim LinePrinted As Integer
		Dim AmtLine As Object
		Dim TmpcolStr, Tmpcol As Object
		Dim batchstrval, mfgstrval, tmpbarcode As Object
		Dim mrpstrval As Object
		Dim QtyStrval As Object
		Dim expdatestrval As Object
		Dim saleratestrval, traderatestrval As Object
		Dim mfgdatestrval, tempstrval, prefixmrpstrval, prefixsaleratestrval As Object
        Dim prefixtraterateStrval, productcodestrval, mgfstrval1, mfgdatestr As Object
		Dim Tmpval, Ftmpval As Object
		Dim productcodestr1, batchstr1 As Object
		Dim mrpstrval1 As Object
		Dim tempstrval1, prefixmrpstrval1 As Object
		Dim prefixsaleratestrval1, prefixtraterateStrval1, mfgdatestrval1 As Object
		Dim saleratestrval1, traderatestrval1 As Object
		Dim expdatestrval1 As Object
		Dim productcodestrval1, Tmpstr1val1, RackParam1 As Object
		Dim pname_1 As String = String.Empty
		Dim batrow, marow, opensale, pnameflag, gro_r, mgf_r As Integer
		Dim batcol, macol, costsale, pnameCol, gro_c, mgf_c As Integer
		Dim i, LineCount, LP, pnm, lp1, lp2, LineNoStr As String
		Dim rs_align2 As New ADODB.Recordset
		Dim rs_align As New ADODB.Recordset
		Dim primaryrow(20) As Integer
		Dim primaryStr(20) As String
		Dim rs_cnt As New ADODB.Recordset
		Dim rs_dist_struct As New ADODB.Recordset
		Dim rs_dist_struct2 As New ADODB.Recordset
		' Both layout tables are looked up by the same record name, with quotes doubled so a name
		' containing an apostrophe still forms a valid literal.
		rs_dist_struct.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
		rs_dist_struct2.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
		' Only the distributionparameter row is required; without it the user is told and nothing
		' is written.
		If rs_dist_struct.RecordCount <= 0 Then
			Call MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
			Exit Function
		End If
		Dim rs_dist_style As New ADODB.Recordset
		' PrintStyle defaults to 1, which takes the manufacturer text from the layout's line2
		' field.
		Dim RecordName = "" : Dim PrintStyle = 1
		rs_dist_style.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)

		' When no distributionpara row exists, RecordName stays empty, so the options that compare
		' it with RecNm apply only if RecNm is blank too. Those options are the mfg print style
		' and the product group.
		Dim NoRec = 0
		NoRec = rs_dist_style.RecordCount
		If NoRec > 0 Then
			RecordName = rs_dist_style.Fields("recordname").Value
			PrintStyle = rs_dist_style.Fields("MfgPrintStyle").Value
		End If

		' Tran_type is the header table and Var1 the matching detail table; both names are spliced
		' directly into the SQL below.
		If P_Type = "1" Then
			Tran_type = "Purchase" : Var1 = "purchasedetail"
		Else
			Tran_type = "TransferIn" : Var1 = "transferindetail"
		End If
		' Headers are read in numeric order of sno via val(). If none match, the function ends
		' before any file is opened.
		ZZ2.Open("select  " + Tran_type + ".* from " + Tran_type + " where sno in (" & P_Sno & ") order by val(sno)", G_Con, CursorTypeEnum.adOpenStatic)
		If ZZ2.RecordCount > 0 Then
			ZZ2.MoveFirst()
		Else
			Exit Function
		End If
		Dim RSTmp As New ADODB.Recordset
		' Field line1 holds the template file name relative to WAreaAppPath. Its lines are trimmed
		' and stored from index 1, leaving RecordCnt one past the last line, hence the 1 To
		' RecordCnt - 1 loops below. For example, a 30-line template leaves RecordCnt at 31.
		Tmpval = RTrim(LTrim(rs_dist_struct.Fields("line1").Value))
		RecordCnt = 1
		FileOpen(3, WAreaAppPath & Tmpval, OpenMode.Input)
		Do While Not EOF(3)
			SoFar = LineInput(3)
			ary = 1
			arrStr(RecordCnt) = RTrim(LTrim(SoFar))
			RecordCnt = RecordCnt + 1
		Loop
		' Picks a random output name of the form \T<number><day of month>.txt with the number
		' between 1 and 99999. If that file already exists, its name is shown and another number
		' is tried until an unused name is found.
		Do
			Ftmp = Int((99999 * Rnd()) + 1)
			PFile = "\T" & LTrim(Str(Ftmp)) & Now.Day & ".txt"
			If Dir(WAreaAppPath & PFile) <> "" Then
				Call MsgBox(PFile)
			Else
				Exit Do
			End If
		Loop
		' File 1 is the output and stays open across all items; file 3, the template, also stays
		' open until the end.
		FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
		If ZZ2.RecordCount > 0 Then
			ZZ2.MoveFirst()
		End If
		Call TearOff()
        Dim Ptec As Integer : Ptec = 1
		' The outer loop walks the header rows. For each sno, the detail rows joined to product
		' are read, and each detail row produces one full template block in the output.
		Do While Not ZZ2.EOF
			PrintSno = ZZ2.Fields("sno").Value
			If RSTmp.State = 1 Then
				RSTmp.Close()
			End If
			' An empty Pno1 prints every item of the document; otherwise only rows whose pno1
			' appears in the list are printed.
			If Pno1 = "" Then
				RSTmp.Open("select " & Var1 & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & Var1 & " left join product on " & Var1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(PrintSno), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
			Else
				RSTmp.Open("select " & Var1 & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & Var1 & " left join product on " & Var1 & ".pno1=product.pno1 where sno = '" & Replace(LTrim(PrintSno), "'", "''") & "' AND " & Var1 & ".pno1 in (" & Pno1 & ")", G_Con, CursorTypeEnum.adOpenStatic)
			End If
			If RSTmp.RecordCount > 0 Then
				RSTmp.MoveFirst()
			End If
			Do While Not RSTmp.EOF
				' Restores the working copy from the template for each item, so values written for
				' the previous item do not carry into this one.
				For Ptec = 1 To RecordCnt - 1 : ArrStr2(Ptec) = arrStr(Ptec) : Next
				If rs_dist_struct2.EOF Then
					Ptec = 1
				Else
					Ptec = rs_dist_struct2.Fields("productcodestyle").Value
				End If
				' page2 (page2pos) is the number of extra copies per printed label; it drives both
				' the quantity division and the rewriting of the lines that follow the mfg line.
				page2 = rs_dist_struct.Fields("page2pos").Value
				Page2pos1 = 1
				page2posline1 = rs_dist_struct.Fields("page2posline").Value
				ppsize = rs_dist_struct.Fields("productcodeprintsize").Value
				fprdpno = RSTmp.Fields("pno1").Value
				TmpStr = RTrim(RSTmp.Fields("pname").Value)
				vno = RTrim(RSTmp.Fields("prdpno").Value)
				TmpcolStr = RTrim(rs_dist_struct.Fields("mfgprint").Value)
				batchstrval = RTrim(RSTmp.Fields("batchno").Value)
				mgfstrval1 = RTrim(RSTmp.Fields("groupname").Value)
				' Manufacturer text: when RecNm matches the distributionpara record name (trimmed,
				' case-insensitive), MfgPrintStyle 2 takes the product's mfg. Style 3 takes the
				' detail row's MfgBy and falls back to mfg when that is blank. Any other style
				' uses line2, and a null source gives an empty string. Without a match, line2 is
				' used.
				If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
					If PrintStyle = 2 Then
						TmpcolStr = "" : If IsDBNull(RSTmp.Fields("mfg").Value) = False Then TmpcolStr = RTrim(RSTmp.Fields("mfg").Value) Else TmpcolStr = ""
					ElseIf PrintStyle = 3 Then
						TmpcolStr = "" : If IsDBNull(RSTmp.Fields("MfgBy").Value) = False Then TmpcolStr = RTrim(LTrim(RSTmp.Fields("MfgBy").Value))
						If TmpcolStr = "" Then
							If IsDBNull(RSTmp.Fields("mfg").Value) = False Then TmpcolStr = RTrim(RSTmp.Fields("mfg").Value) Else TmpcolStr = ""
						End If
					Else
						TmpcolStr = RTrim(rs_dist_struct.Fields("line2").Value)
					End If
				Else
					TmpcolStr = RTrim(rs_dist_struct.Fields("line2").Value)
				End If
				' Label count: a non-zero R_Qty is used for every item; otherwise billed, free and
				' replacement quantities are added, so 10 + 2 + 0 gives 12 labels.
				If R_Qty <> 0 Then
					totqty = Val(R_Qty)
				Else
					totqty = RSTmp.Fields("qtybilled").Value + RSTmp.Fields("qtyfree").Value + RSTmp.Fields("qtyrepl").Value
				End If
				mrpstrval = RSTmp.Fields("mrp").Value
				saleratestrval = RSTmp.Fields("salerate").Value
				traderatestrval = RSTmp.Fields("traderate").Value
				' Both dates are formatted with the same expdateformat pattern. They are computed
				' only when their flag is on, and the same flags gate the substitutions further
				' down.
				If rs_dist_struct.Fields("expdate").Value = True Then
					tempstrval = " "
					TmpStr2 = RSTmp.Fields("expdate").Value
					tempstrval = VB6.Format(TmpStr2, RTrim(rs_dist_struct.Fields("expdateformat").Value))
				End If
				If rs_dist_struct.Fields("mfgdate").Value = True Then
					mfgdatestrval = " "
					TmpStr2 = RSTmp.Fields("mfgdate").Value
					mfgdatestrval = VB6.Format(TmpStr2, RTrim(rs_dist_struct.Fields("expdateformat").Value))
				End If
                ' The barcodeactive parameter chooses what goes on the snocol line. Codes 2 and 3
                ' combine MRP, batch and product number. Codes 5, -5 and 6 put batch before
                ' IsBarCodeCol, while 7 and -7 put IsBarCodeCol before batch. Code 1 or any other
                ' value uses IsBarCodeCol alone.
                If rs_dist_struct.Fields("sno").Value = True Then
                    If (GetParameterDataTable("barcodeactive", False, 0)) = 1 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(IsBarCodeCol)
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = 2 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(Str(mrpstrval)) & " " & LTrim(Str(fprdpno))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = 3 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(Str(mrpstrval)) & LTrim(RTrim(batchstrval)) & "  " & LTrim(Str(fprdpno))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = 5 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(RTrim(batchstrval)) & " " & LTrim(RTrim(IsBarCodeCol))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = -5 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(RTrim(batchstrval)) & " " & LTrim(RTrim(IsBarCodeCol))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = 6 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(RTrim(batchstrval)) & " " & LTrim(RTrim(IsBarCodeCol))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = 7 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(RTrim(IsBarCodeCol)) & " " & LTrim(RTrim(batchstrval))
                    ElseIf (GetParameterDataTable("barcodeactive", False, 0)) = -7 Then
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(RTrim(IsBarCodeCol)) & " " & LTrim(RTrim(batchstrval))
                    Else
                        pCol = rs_dist_struct.Fields("snocol").Value : Tmpstr1val1 = LTrim(IsBarCodeCol)
                    End If
                    For ary = 1 To RecordCnt - 1
                        If ary = pCol Then
                            Tmp = ArrStr2(ary)
                            ' Here the value is inserted five characters after the start of ^FD,
                            ' so the two characters following ^FD in the template are kept, and
                            ' the value is cut to 13 characters. Every statement after Then on
                            ' this line, including the ^FS search, runs only when ^FD is found.
                            i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 5 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
                            If ppsize >= 13 Then
                                Ftmpval = Left(Tmp, i2 - 1) & Left(Tmpstr1val1, 13) & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                            Else
                                Ftmpval = Left(Tmp, i2 - 1) & Left(Tmpstr1val1, 13) & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                            End If
                            ArrStr2(ary) = Ftmpval
                            If rs_dist_struct.Fields("page2").Value = True Then
                                Tmp = ArrStr2(ary + page2len)
                                If ppsize >= 13 Then
                                    Ftmpval = Left(Tmp, i2 - 1) & Left(Tmpstr1val1, 13) & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                                Else
                                    Ftmpval = Left(Tmp, i2 - 1) & Left(Tmpstr1val1, 13) & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                                End If
                                ArrStr2(ary + page2len) = Ftmpval
                            End If
                        End If
                    Next
                End If
				If rs_dist_struct.Fields("product").Value = True Then
					pCol = rs_dist_struct.Fields("productcol").Value
					TmpStr = Mid(TmpStr, 1, rs_dist_struct.Fields("productprintsize").Value)
					' The product name is cut to productprintsize characters and passed with that
					' width to AlignCentre. Its result replaces TmpStr, and the width variable is
					' written back to the layout field.
					primaryStr(1) = TmpStr : primaryrow(1) = rs_dist_struct.Fields("productprintsize").Value : primarky = primaryrow(1) : primaryv = primaryStr(1) : ll = AlignCentre(primaryv, primarky) : rs_dist_struct.Fields("productprintsize").Value = primarky : TmpStr = ll
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							' Field data sits between ^FD and ^FS: i2 ends on the first character
							' after ^FD and Tmp_Charge on the last character before ^FS. For
							' ^FO10,20^FDOLD^FS, ^FD is at 9, i2 becomes 12, ^FS is at 15 and
							' Tmp_Charge is 14. Left(Tmp, 11) plus the new text plus Mid(Tmp, 15)
							' gives ^FO10,20^FDNEW^FS.
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & TmpStr & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary) = Ftmpval
							' The positions found in the first line are reused for the line
							' page2len lines below, so both copies need ^FD and ^FS at the same
							' offsets.
							If rs_dist_struct.Fields("page2").Value = True Then
								Tmp = ArrStr2(ary + page2len)
								Ftmpval = Left(Tmp, i2 - 1) & TmpStr & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								ArrStr2(ary + page2len) = Ftmpval
							End If
						End If
                    Next

                End If
				If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
					' The product group, cut to ProdgroupPrintsize, is printed only for the
					' matching record name, using distributionpara's own flag and line index.
					If rs_dist_struct2.Fields("Prodgroup").Value = True Then
						pCol = rs_dist_struct2.Fields("ProdgroupCol").Value
						mgfstrval1 = Mid(mgfstrval1, 1, rs_dist_struct2.Fields("ProdgroupPrintsize").Value)
						For ary = 1 To RecordCnt - 1
							If ary = pCol Then
								Tmp = ArrStr2(ary)
								i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
								Ftmpval = Left(Tmp, i2 - 1) & mgfstrval1 & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								ArrStr2(ary) = Ftmpval
								If rs_dist_struct.Fields("page2").Value = True Then
									Tmp = ArrStr2(ary + page2len)
									Ftmpval = Left(Tmp, i2 - 1) & mgfstrval1 & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
									ArrStr2(ary + page2len) = Ftmpval
								End If
							End If
						Next
					End If
				End If

				If rs_dist_struct.Fields("batch").Value = True Then

                    tbatchstr = rs_dist_struct.Fields("batchcol").Value

                    ' The batch number is cut to batchprintsize characters before substitution; a
                    ' shorter batch is printed as it is.
                    batchstrval = Mid(batchstrval, 1, rs_dist_struct.Fields("batchprintsize").Value)
                    For ary = 1 To RecordCnt - 1
                        If ary = tbatchstr Then
                            Tmp = ArrStr2(ary)
                            i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
						    Ftmpval = Left(Tmp, i2 - 1) & batchstrval & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                            ArrStr2(ary) = Ftmpval
                            If rs_dist_struct.Fields("page2").Value = True Then
                                Tmp = ArrStr2(ary + page2len)
                                Ftmpval = Left(Tmp, i2 - 1) & batchstrval & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary + page2len) = Ftmpval
						End If
                        End If
                    Next
                End If

                If rs_dist_struct.Fields("mfg").Value = True Then
					' The manufacturer text chosen earlier is cut to mfgprintsize and centred with
					' AlignCentre, the same way as the product name.
					pCol = rs_dist_struct.Fields("mfgcol").Value : TmpcolStr = Mid(TmpcolStr, 1, rs_dist_struct.Fields("mfgprintsize").Value) : primaryStr(1) = TmpcolStr : primaryrow(1) = rs_dist_struct.Fields("mfgprintsize").Value : primarky = primaryrow(1) : primaryv = primaryStr(1) : ll = AlignCentre(primaryv, primarky) : rs_dist_struct.Fields("mfgprintsize").Value = primarky : TmpcolStr = ll
					For ary = 1 To RecordCnt - 1

						If ary = pCol Then
                            Tmp = ArrStr2(ary)

                            ' This line is treated as comma-separated rather than ^FD-delimited:
                            ' the last comma is found and everything after it is replaced by the
                            ' text in double quotes. For example, A10,20,0,3,1,1,N,"OLD" becomes
                            ' A10,20,0,3,1,1,N,"NEW".
                            For ll = Len(Tmp) To 1 Step -1
                                If Mid(Tmp, ll, 1) = "," Then Exit For
                            Next
                            TmpStr1 = Left(Tmp, Len(Tmp) - (Len(Tmp) - ll)) & """" & TmpcolStr & """"
                            ArrStr2(ary) = TmpStr1
                            If rs_dist_struct.Fields("page2").Value = True Then
                                ' For the second copy, the page2 lines right after the field line
                                ' are rewritten instead of the line page2len below. Because ary is
                                ' advanced here, the outer loop resumes after the last rewritten
                                ' line.
                                For i2 = 1 To page2 Step 1
                                    ary = ary + 1
                                    Tmp = ArrStr2(ary)
                                    For ll = Len(Tmp) To 1 Step -1
                                        If Mid(Tmp, ll, 1) = "," Then Exit For
                                    Next
                                    TmpStr1 = Left(Tmp, Len(Tmp) - (Len(Tmp) - ll)) & """" & TmpcolStr & """"
                                    ArrStr2(ary) = TmpStr1
                                Next
                            End If
                        End If
                    Next
                End If
				' With page2 on, one printed label carries page2 + 1 copies, so the count is
				' divided by page2 + 1 and rounded up. For example, 7 items with page2 = 1 give 7
				' / 2 = 3.5, which becomes 4.
				If rs_dist_struct.Fields("page2").Value = True Then
					If (totqty Mod (page2 + 1)) = 0 Then
						totqty = Int(totqty / (page2 + 1))
					Else
						totqty = Int(totqty / (page2 + 1)) + 1
					End If
				Else
					totqty = totqty
				End If
				
				If rs_dist_struct.Fields("qty").Value = True Then
					IsPrintqtyCol = rs_dist_struct.Fields("qtycol").Value
					For ary = 1 To RecordCnt - 1
						If ary = IsPrintqtyCol Then
							Tmp = ArrStr2(ary)
							' The first parameter of ^PQ is replaced by the count: i2 points just
							' past ^PQ and QtyMulti at the next comma. For a count of 4,
							' ^PQ1,0,1,Y becomes ^PQ4,0,1,Y. The count is written only to this
							' line, not to a page2 copy.
							i2 = InStr(1, Tmp, "^PQ") : If i2 > 0 Then i2 += 3 : QtyMulti = InStr(i2 + 1, Tmp, ",")
							If rs_dist_struct.Fields("page2").Value = True Then
								Ftmpval = Left(Tmp, i2 - 1) & LTrim(RTrim(totqty)) & Mid(Tmp, QtyMulti)
							Else
								Ftmpval = Left(Tmp, i2 - 1) & LTrim(RTrim(totqty)) & Mid(Tmp, QtyMulti)
							End If
							ArrStr2(ary) = Ftmpval
						End If
					Next
				End If

                If rs_dist_struct.Fields("mrp").Value = True Then
                    pCol = rs_dist_struct.Fields("mrpcol").Value
                    prefixmrpstrval = LTrim(RTrim(rs_dist_struct.Fields("mrpprint").Value))
                    ' MRP is formatted with two decimals and right-aligned in 8 characters, so
                    ' 45.5 becomes three spaces followed by 45.50. The mrpprint prefix is placed
                    ' before it with no space.
                    OurPrice = RSet(VB6.Format(Val(mrpstrval), "#####.00"), RSetfstr4)
                    For ary = 1 To RecordCnt - 1
                        If ary = pCol Then
                            Tmp = ArrStr2(ary)
                            i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
                            Ftmpval = Left(Tmp, i2 - 1) & prefixmrpstrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                            ArrStr2(ary) = Ftmpval
                            If rs_dist_struct.Fields("page2").Value = True Then
                                Tmp = ArrStr2(ary + page2len)
                                Ftmpval = Left(Tmp, i2 - 1) & prefixmrpstrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
                                ArrStr2(ary + page2len) = Ftmpval
                            End If
                        End If
                    Next
                End If
				' The manufacturing date and, below it, the expiry date reuse the strings
				' formatted earlier. Their prefixes come from mfgdateprint and expdateprint and
				' are joined to the date with no space.
				If rs_dist_struct.Fields("mfgdate").Value = True Then
					pCol = rs_dist_struct.Fields("mfgdatecol").Value
					prefixsaleratestrval = LTrim(RTrim(rs_dist_struct.Fields("mfgdateprint").Value))
					OurPrice = mfgdatestrval
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & prefixsaleratestrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary) = Ftmpval
							If rs_dist_struct.Fields("page2").Value = True Then
								Tmp = ArrStr2(ary + page2len)
								Ftmpval = Left(Tmp, i2 - 1) & prefixsaleratestrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								ArrStr2(ary + page2len) = Ftmpval
							End If
						End If
					Next
				End If
				If rs_dist_struct.Fields("expdate").Value = True Then
					pCol = rs_dist_struct.Fields("expdatecol").Value
					prefixtraterateStrval = LTrim(RTrim(rs_dist_struct.Fields("expdateprint").Value))
					OurPrice = tempstrval
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & prefixtraterateStrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary) = Ftmpval
							If rs_dist_struct.Fields("page2").Value = True Then
								Tmp = ArrStr2(ary + page2len)
								Ftmpval = Left(Tmp, i2 - 1) & prefixtraterateStrval & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								ArrStr2(ary + page2len) = Ftmpval
							End If
						End If
					Next
				End If
				If rs_dist_struct.Fields("salerate").Value = True Then
					pCol = rs_dist_struct.Fields("saleratecol").Value
					prefixsaleratestrval = rs_dist_struct.Fields("salerateprint").Value
					' The sale rate is formatted with two decimals but not padded, and a space
					' separates it from the salerateprint prefix. The trade rate below is also
					' right-aligned to 8 characters.
					OurPrice = VB6.Format(saleratestrval, "#####.00")
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & prefixsaleratestrval & " " & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary) = Ftmpval
							If rs_dist_struct.Fields("page2").Value = True Then
								Tmp = ArrStr2(ary + page2len)
								Ftmpval = Left(Tmp, i2 - 1) & prefixsaleratestrval & " " & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								ArrStr2(ary + page2len) = Ftmpval
							End If
						End If
					Next

				End If
				If rs_dist_struct.Fields("traderate").Value = True Then
					pCol = rs_dist_struct.Fields("traderatecol").Value
					prefixtraterateStrval = rs_dist_struct.Fields("traderateprint").Value
					OurPrice = RSet(VB6.Format(traderatestrval, "#####.00"), RSetfstr4)
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & prefixtraterateStrval & " " & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							ArrStr2(ary) = Ftmpval
							If rs_dist_struct.Fields("page2").Value = True Then
								For Posi = 1 To page2
									Tmp = ArrStr2(ary + page2len)
									Ftmpval = Left(Tmp, i2 - 1) & prefixtraterateStrval & " " & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
									ArrStr2(ary + page2len) = Ftmpval
								Next
							End If
						End If
					Next
				End If
				productcodestrval = ""
				If rs_dist_struct.Fields("productcode").Value = True Then
					' Product code layout depends on print width. Width 13 formats the code to at
					' least five digits and right-aligns it in 13 characters, width 8 does the
					' same in 8 characters, and any other width prints it unformatted. For
					' example, 42 becomes 00042, then three spaces plus 00042 for width 8.
					pCol = rs_dist_struct.Fields("productcodecol").Value : ppsize = rs_dist_struct.Fields("productcodeprintsize").Value
					If ppsize = 13 Then
						IsPrintMrpCol = RSet(VB6.Format(IsBarCodeCol, "00000"), RSetfstr7)
					ElseIf ppsize = 8 Then
						OurPrice = RSet(VB6.Format(IsBarCodeCol, "00000"), RSetfstr4)
					Else
						productcodestrval = IsBarCodeCol
					End If
					For ary = 1 To RecordCnt - 1
						If ary = pCol Then
							Tmp = ArrStr2(ary)
							i2 = InStr(1, Tmp, "^FD") : If i2 > 0 Then i2 += 3 : Tmp_Charge = InStr(i2, Tmp, "^FS") : If Tmp_Charge > 0 Then Tmp_Charge = Tmp_Charge - 1
							Ftmpval = Left(Tmp, i2 - 1) & TmpStr & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							If ppsize = 13 Then
								Tmpstr1val1 = Left(Tmp, i2 - 1) & IsPrintMrpCol & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
							Else
								If ppsize = 8 Then
									Tmpstr1val1 = Left(Tmp, i2 - 1) & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								Else
									Tmpstr1val1 = Left(Tmp, i2 - 1) & productcodestrval & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								End If
							End If
							ArrStr2(ary) = Tmpstr1val1
							If rs_dist_struct.Fields("page2").Value = True Then
								Tmp = ArrStr2(ary + page2len)
								If ppsize = 13 Then
									Ftmpval = Left(Tmp, i2 - 1) & IsPrintMrpCol & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
								Else
									If ppsize = 8 Then
										Ftmpval = Left(Tmp, i2 - 1) & OurPrice & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
									Else
										Ftmpval = Left(Tmp, i2 - 1) & productcodestrval & Mid(Tmp, (Tmp_Charge + 1), (Len(Tmp) - Tmp_Charge))
									End If
								End If
								ArrStr2(ary + page2len) = Ftmpval
							End If
						End If
					Next
				End If
				' The finished block for this item, substituted lines and untouched template lines
				' alike, is appended to the output at column 1.
				For ary = 1 To RecordCnt - 1
					Print(1, TAB(1), ArrStr2(ary))
				Next
				RSTmp.MoveNext()
			Loop
			ZZ2.MoveNext()
		Loop
		' After all items, a final carriage return is written and both files are closed before the
		' print dialog is shown, so the output file is complete when the dialog opens.
		Print(1, Chr(13))
		FileClose(3)
        FileClose(1)
        PrintDialog.ShowDialog()
	End Function
End Module
