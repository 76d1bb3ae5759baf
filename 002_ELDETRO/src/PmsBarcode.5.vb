' Builds a printer label file for the item lines of purchase or transfer-in entries. First it
' writes one temp4 row for each label to be printed. Then it turns each temp4 row into a copy of a
' text template, fills chosen template lines with product, batch, price and date values, and
' appends the result to the output file. Layout comes from two rows keyed by the record name:
' distributionparameter gives the field flags, template line numbers and print sizes, and
' distributionpara gives the extra fields and the manufacturer source. Template lines are read
' once into MYPMS, and each label starts from a fresh copy in MYPMS2. When page2 is on, one
' template pass covers PPos+1 consecutive rows by reading ahead in rs1 and stepping back after
' each field.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Management

Partial Module PmsBarcode


#Region "Barcode"


    ''' <summary>
    ''' RecNm selects the layout settings. P_Type "1" selects the purchase tables and any other
    ''' value the transfer-in tables. A non-empty Pno1 limits the detail lines to those product
    ''' numbers. A non-zero R_Qty replaces each detail line's own quantity as its label count. The
    ''' function never assigns a return value.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase301_Batch(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, P_Type As String, R_Qty As Int32)

        ' A failing statement, such as a read of a missing field, is skipped and execution goes on
        ' with the next line, so a bad setting does not stop the run.
        On Error Resume Next
        Dim PrintFontSize As Int32 = 25 'Print Font Size Percentege
        Dim xpos As Int32 = 4
        Dim ypos As Int32 = 5
        Dim xposst As Int32 = 6
        Dim xposend As Int32 = 7
        Dim line As String

        ' ypost is the padding width (8) used with LSet and RSet for the price fields and for
        ' 8-character product codes.
        Dim ypost As Int32 = 8
        Dim xposadd As Int32 = 9
        Dim productgroup As Int32 = 10
        Dim part As Int32 = 11
        Dim spos As String
        ' WCodeSize is the padding width (13) used for 13-character product codes.
        Dim WCodeSize As Int32 = 13
        Dim k As Object
        Dim ll As Object
        Dim ss As Object
        Dim tt As Object
        ' MYPMS holds the raw template lines from index 1 to k-1, and MYPMS2 is the per-label
        ' working copy that gets printed. With 101 slots and index 0 unused, a template can hold
        ' at most 100 lines.
        Dim MYPMS(100) As Object
        Dim MYPMS2(100) As Object

        Dim rs6 As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim MYLIST(20) As Integer
        Dim MYLIST1(20) As String
        Dim MySQL, WTPrdName, WTPrdGetup, WTPrdTax As String
        Dim rs7 As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        ' rs holds the distributionparameter settings: which fields to print, their template line
        ' numbers and their sizes. rs5 holds the distributionpara settings for the extra fields.
        ' Single quotes in RecNm are doubled so the name fits inside the SQL literal.
        rs.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        rs5.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' Without a distributionparameter row there is no template name or layout, so the user is
        ' told and nothing is written.
        If Not rs.RecordCount > 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        ' RecordName and MfgPrintStyle keep their defaults ("" and 1) when distributionpara has no
        ' row. Later blocks for print name, getup, tax, group, rack and manufacturer style run
        ' only when RecNm equals RecordName, ignoring case and outer spaces, so a missing row
        ' turns them off.
        Dim rsHead = New ADODB.Recordset
        Dim RecordName As Object = ""
        Dim MfgPrintStyle As Object = 1
        rsHead.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim rsHead_RecordCount As Object = 0
        rsHead_RecordCount = rsHead.RecordCount
        If rsHead_RecordCount > 0 Then
            RecordName = rsHead.Fields("recordname").Value
            MfgPrintStyle = rsHead.Fields("MfgPrintStyle").Value
        End If

        Dim SrcTbl As String
        Dim DestTbl As String
        ' P_Type "1" picks the purchase header and detail tables, and every other value, including
        ' an empty one, picks the transfer-in pair. The names are pasted into the SQL text, so
        ' both cases share one query shape.
        If P_Type = "1" Then
            SrcTbl = "Purchase"
            DestTbl = "purchasedetail"
        Else
            SrcTbl = "TransferIn"
            DestTbl = "transferindetail"
        End If
        ' Only the row count of this header query is used. If none of the serials built into the
        ' IN list by SqlInList exist, the function ends before any file is opened.
        rs6.Open("select  " & SrcTbl & ".* from " & SrcTbl & " where sno in (" & SqlInList(P_Sno) & ") order by val(sno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If rs6.RecordCount > 0 Then
            rs6.MoveFirst()
        Else
            Exit Function
        End If
        ' line1 of the settings row names the template file, which is read from WAreaAppPath. If
        ' TryOpenBarcodeTemplate returns False the function ends.
        line = LTrim(RTrim(rs.Fields("line1").Value))
        k = 1
        If Not TryOpenBarcodeTemplate(RecNm, line) Then Exit Function
        ' Each template line is trimmed and stored from MYPMS(1) upward. After the loop, k is one
        ' past the last line, which is why every later scan runs For J = 1 To k - 1. Example: a
        ' 12-line template leaves k = 13.
        FileOpen(3, WAreaAppPath & line, OpenMode.Input)
        Do While Not EOF(3)
            Dim ans As String
            ans = LineInput(3)
            ll = 1
            MYPMS(k) = LTrim(RTrim(ans))
            k = k + 1
        Loop
        ' TryAssignUniqueBarcodePrintFile must succeed before PFile is opened as file number 1,
        ' which receives every label line.
        If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
        Dim rsa As New ADODB.Recordset
        ' temp4 is cleared and filled through a separate connection opened from ADOStrcnn, while
        ' all reads go through G_Con. con1 is closed before temp4 is read back.
        Dim con1 As New ADODB.Connection
        con1.Open(ADOStrcnn)
        Dim objtemptble As ADODB.Connection = con1
        objtemptble.Execute("delete from temp4")
        Dim rs3 As New ADODB.Recordset
        If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
        ' With Pno1 empty, every detail line of the chosen entries gets labels. Otherwise only
        ' lines whose pno1 appears in Pno1 do.
        If Pno1 = "" Then
            rs1.Open("select " & DestTbl & ".* from " & DestTbl & " where sno in (" & SqlInList(P_Sno) & ")", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Else
            rs1.Open("select " & DestTbl & ".* from " & DestTbl & " where sno in (" & SqlInList(P_Sno) & ") AND " & DestTbl & ".pno1 in (" & SqlInList(Pno1) & ")", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        End If

        If rs1.RecordCount > 0 Then rs1.MoveFirst()
        Dim PC As Object = 0
        Dim PNQTY As Object = 0
        Dim MRPS As Object = 0
        Dim SALERATES As Object = 0
        Dim TRADERATES As Object = 0
        Dim MFGBYS As Object = ""
        Dim BATCH As Object = ""
        Dim EXP As Object = ""
        Dim MFGDATES As Object = ""
        Dim WBQty As Object
        Dim QtyNo As Object
        Do Until rs1.EOF
            PC = rs1.Fields("pno1").Value
            ' A detail line's label count is billed + free + replacement quantity. Example: 10
            ' billed, 2 free and 0 replaced give 12 labels. When R_Qty is non-zero it wins for
            ' every line, so R_Qty = 3 gives 3 labels even for this 12-unit line.
            PNQTY = rs1.Fields("qtybilled").Value + rs1.Fields("qtyfree").Value + rs1.Fields("qtyrepl").Value
            MRPS = rs1.Fields("mrp").Value
            SALERATES = rs1.Fields("salerate").Value
            TRADERATES = rs1.Fields("traderate").Value
            BATCH = rs1.Fields("batchno").Value
            EXP = rs1.Fields("expdate").Value
            MFGDATES = rs1.Fields("mfgdate").Value
            MFGBYS = rs1.Fields("MfgBy").Value

            If R_Qty <> 0 Then
                WBQty = Val(R_Qty)
            Else
                WBQty = PNQTY
            End If

            ' One temp4 row is inserted per label, so the print loop can treat each row as exactly
            ' one label. InvNo takes the batch, string1 to string3 take expiry, mfg date and
            ' MfgBy, double1 takes pno1, double2 is 1, and double3 to double5 take MRP, sale rate
            ' and trade rate. A count of 0 or less inserts nothing, so that line gets no labels.
            For QtyNo = 1 To WBQty
                Dim MyStr = "insert into temp4(InvNo,string1,string2,string3,double1,double2,double3,double4,double5) values ('" & Replace(BATCH & "", "'", "''") & "','" & Replace(EXP & "", "'", "''") & "','" & Replace(MFGDATES & "", "'", "''") & "','" & Replace(MFGBYS & "", "'", "''") & "'," & PC & ",1," & MRPS & "," & SALERATES & "," & TRADERATES & ")"

                objtemptble.Execute(MyStr)
            Next QtyNo

            rs1.MoveNext()

        Loop
        ' All inserts are done through con1 before it closes. rs1 is closed here so it can be
        ' reopened on temp4.
        con1.Close()
        rs1.Close()
        ' The aliases give the temp4 columns the detail-table names (batchno, expdate, mrp,
        ' salerate and so on). This lets the label code read rs1 exactly as it would read a detail
        ' row.
        Dim A0 As String = "select InvNo as batchno,string1 as expdate,string2 as mfgdate,string3 as MfgBy, double1 as pno1,double3 as mrp,double4 as salerate,double5 as traderate FROM temp4"

        rs1.Open(A0, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' rs3 counts the label rows written to temp4.
        rs3.Open("select count(invno) as tt from temp4", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim MaxQty As Object = 0
        MaxQty = rs3.Fields("tt").Value
        Dim WPrinted As Object = 0
        MaxQty = MaxQty - 1
        ' When temp4 is empty, MoveFirst raises an error that On Error Resume Next skips, rs1
        ' stays at EOF, the label loop never runs, and the file gets only the final carriage
        ' return.
        rs1.MoveFirst()
        Dim z As Object
        Dim J As Object
        ' Each pass builds one label, or one group of PPos+1 labels when page2 is on, from the
        ' current rs1 row. MYPMS2 is reset from the template first, so replacements from the
        ' previous label never carry over.
        Do Until rs1.EOF
            For z = 1 To k - 1
                MYPMS2(z) = MYPMS(z)
            Next

            Dim WTrade As Object = 0
            ' PPos (page2pos) is how many extra rows one template pass covers in page2 mode.
            ' WCodeSize1 (productcodeprintsize) decides how the barcode and product-code texts are
            ' padded or split.
            Dim PCode As Object = rs1.Fields("pno1").Value
            Dim PPos As Object = rs.Fields("page2pos").Value
            Dim WCodeSize1 = rs.Fields("productcodeprintsize").Value
            If rsa.State = ADODB.ObjectStateEnum.adStateOpen Then rsa.Close()
            ' The product row for this label's pno1 supplies the name, print name, getup, sale
            ' tax, item code pno, group name and rack used below.
            rsa.Open("select * from product where pno1=" & PCode, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Dim PItem As Object
            Dim PPrintName As Object
            Dim PGrpCode As Object
            Dim PRack As Object
            PPrintName = RTrim(rsa.Fields("pname").Value)
            WTPrdName = RTrim(rsa.Fields("ProductPrintName").Value)
            WTPrdGetup = RTrim(rsa.Fields("Getup").Value)
            WTPrdTax = rsa.Fields("SALETAX").Value
            PItem = rsa.Fields("pno").Value
            PGrpCode = rsa.Fields("groupname").Value
            PRack = ""
            PRack = rsa.Fields("Rack").Value
            Dim MfgBy As Object
            ' The manufacturer text depends on MfgPrintStyle only when the record names match.
            ' Style 2 takes the product's mfg. Style 3 takes the MfgBy stored from the detail line
            ' and falls back to the product's mfg when it is blank. Any other style, or a name
            ' mismatch, uses line2 of distributionparameter. A null product mfg gives an empty
            ' string.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                If MfgPrintStyle = 2 Then
                    MfgBy = ""
                    If Not IsDBNull(rsa.Fields("mfg").Value) Then
                        MfgBy = RTrim(rsa.Fields("mfg").Value)
                    Else
                        MfgBy = ""
                    End If
                ElseIf MfgPrintStyle = 3 Then

                    MfgBy = ""
                    If Not IsDBNull(rs1.Fields("MfgBy").Value) Then
                        MfgBy = LTrim(RTrim(rs1.Fields("MfgBy").Value))
                    End If
                    If MfgBy = "" Then

                        If Not IsDBNull(rsa.Fields("mfg").Value) Then
                            MfgBy = RTrim(rsa.Fields("mfg").Value)
                        Else
                            MfgBy = ""
                        End If
                    End If
                Else
                    MfgBy = RTrim(rs.Fields("line2").Value)
                End If
            Else
                MfgBy = RTrim(rs.Fields("line2").Value)
            End If
            Dim PBatchNo As Object
            PBatchNo = RTrim(rs1.Fields("batchno").Value)
            ' Each temp4 row is one label, so the quantity is 1 from here on. In page2 mode the
            ' pass count computed later is then also 1: for PPos = 2, 1 Mod 3 = 1, so Int(1/3) + 1
            ' = 1.
            WBQty = 1

            Dim MRP, MMRP As Object
            Dim WSaleRate As Object
            MRP = rs1.Fields("mrp").Value
            WSaleRate = rs1.Fields("salerate").Value
            WTrade = rs1.Fields("traderate").Value
            Dim myexp As Object
            Dim myMfg As Object
            ' Both dates use the expdateformat pattern. myexp and myMfg stay unset when their flag
            ' is off, and each is read only inside the block guarded by that same flag.
            If rs.Fields("expdate").Value = True Then
                Dim EXpDate As Object
                myexp = " "
                EXpDate = rs1.Fields("expdate").Value
                myexp = Format(EXpDate, RTrim(rs.Fields("expdateformat").Value))
            End If

            If rs.Fields("mfgdate").Value = True Then
                Dim Mfgdate As Object
                myMfg = " "
                Mfgdate = rs1.Fields("mfgdate").Value
                myMfg = Format(Mfgdate, RTrim(rs.Fields("expdateformat").Value))
            End If

            ' snocol picks the barcode's template line, and Mytable328's barcodeactive picks its
            ' content. Value 1 or any unlisted value gives pno; 2 gives MRP, a space and pno1; 3
            ' gives MRP, batch, two spaces and pno1; 5, -5 and 6 give batch, a space and pno; 7
            ' and -7 give pno, a space and batch. Example for 2: MRP 45.5 and pno1 1203 give "45.5
            ' 1203", because LTrim removes the leading space that Str adds.
            If rs.Fields("sno").Value = True Then
                Dim SnosBarCodeActive
                If Mytable328.Fields("barcodeactive").Value = 1 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(PItem)
                ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(Str(MRP)) & " " & LTrim(Str(PCode))
                ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(Str(MRP)) & LTrim(RTrim(PBatchNo)) & "  " & LTrim(Str(PCode))
                ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(RTrim(PItem)) & " " & LTrim(RTrim(PBatchNo))
                ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(RTrim(PItem)) & " " & LTrim(RTrim(PBatchNo))
                Else
                    SnosBarCodeActive = rs.Fields("snocol").Value
                    spos = LTrim(PItem)
                End If

                For J = 1 To k - 1
                    If J = SnosBarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        ' The scan walks back from the end of the template line to its last comma.
                        ' ss1 ends at that comma's position, or at 0 if the line has none. Every
                        ' field block below locates its replacement point with this same scan.
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        If WCodeSize1 >= 13 Then
                            ' Left(s1, Len(s1) - (Len(s1) - ss1) + 5) reduces to Left(s1, ss1 +
                            ' 5). The line is kept through its last comma plus five more
                            ' characters, then the barcode text and a closing quote are appended.
                            ' For code sizes of 13 or more, "!100" goes after the first 12
                            ' characters, so "8901234567890" becomes "890123456789!1000".
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1) + 5) & Left(spos, 12) & "!100" & Mid(spos, 13) & """"
                        Else
                            ' Smaller code sizes append the whole text unchanged. Example: with
                            ' the last comma at position 20, the first 25 characters are kept and
                            ' spos follows them.
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1) + 5) & spos & """"
                        End If
                        MYPMS2(J) = s2
                        ' In page2 mode the next PPos template lines are filled from the next PPos
                        ' temp4 rows. J is advanced inside this loop, so the outer For J carries
                        ' on past the lines just written. Once rs1 runs out, the remaining lines
                        ' repeat the last value built.
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()

                                If Not rs1.EOF Then
                                    PCode = rs1.Fields("pno1").Value
                                    PItem = rsa.Fields("pno").Value
                                    MRP = rs1.Fields("mrp").Value
                                    PBatchNo = RTrim(rs1.Fields("batchno").Value)
                                    If Mytable328.Fields("barcodeactive").Value = 1 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(PItem)
                                    ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(Str(MRP)) & " " & LTrim(Str(PCode))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(Str(MRP)) & LTrim(RTrim(PBatchNo)) & "  " & LTrim(Str(PCode))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(RTrim(PBatchNo)) & " " & LTrim(RTrim(PItem))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(RTrim(PItem)) & " " & LTrim(RTrim(PBatchNo))
                                    ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(RTrim(PItem)) & " " & LTrim(RTrim(PBatchNo))
                                    Else
                                        SnosBarCodeActive = rs.Fields("snocol").Value
                                        spos = LTrim(PItem)
                                    End If
                                End If
                                J = J + 1
                                ' Each read-ahead step writes to the next template line. The
                                ' layout must therefore place the PPos extra copies of a field on
                                ' consecutive lines right after its own column line.
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next

                                '6=start position;7=end position;BarCodeActive Size
                                If WCodeSize1 >= 13 Then
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1) + 5) & Left(spos, 12) & "!100" & Mid(spos, 13) & """"
                                Else
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1) + 5) & spos & """"
                                End If

                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If
            ' This undoes the read-ahead. The inner For ss = 1 To PPos exits with ss = PPos + 1,
            ' so For tt = 2 To ss calls MovePrevious PPos times. Example: PPos = 2 leaves ss = 3
            ' and steps back two rows to where the label began. A matching rewind follows each
            ' field block, so every block starts from the same row.
            If rs.Fields("page2").Value = True And rs.Fields("sno").Value = True And ss > 0 Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If
            ' Product name line: pname is cut to productprintsize characters with Mid and then
            ' centred by AlignCentre within that same width before being quoted into the line at
            ' productcol.
            If rs.Fields("product").Value = True Then
                Dim BarCodeActive
                BarCodeActive = rs.Fields("productcol").Value

                If Mytable328.Fields("productprintname").Value = False Then
                    If Mytable328.Fields("productprintname").Value = True Then
                        If Len(rsa.Fields("ProductPrintName").Value) > 0 Then
                            PPrintName = AlignCentre(Mid(rsa.Fields("ProductPrintName").Value, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                        Else
                            PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                        End If
                    Else
                        PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                    End If

                Else
                    PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                End If

                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        ' Left(s1, ss1) keeps the line through its last comma, and the quoted text
                        ' replaces whatever followed. Example: in 10,20,"TEXT" the last comma is
                        ' at position 6, so the result is 10,20, followed by the quoted name.
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PPrintName & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    PPrintName = rsa.Fields("pname").Value
                                    If Mytable328.Fields("productprintname").Value = False Then
                                        If Mytable328.Fields("productprintname").Value = True Then
                                            If Len(rsa.Fields("ProductPrintName").Value) > 0 Then
                                                PPrintName = AlignCentre(Mid(rsa.Fields("ProductPrintName").Value, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                                            Else
                                                PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                                            End If
                                        Else
                                            PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                                        End If

                                    Else
                                        PPrintName = AlignCentre(Mid(PPrintName, 1, rs.Fields("productprintsize").Value), rs.Fields("productprintsize").Value)
                                    End If
                                End If

                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next

                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PPrintName & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If
            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("product").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If

            'ProductPrintName
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                ' Print-name line: its column and size come from distributionpara. The text is cut
                ' and centred only when Mytable328's productprintname flag is True. Otherwise the
                ' right-trimmed ProductPrintName is quoted at full length.
                If rs5.Fields("ProductPrintName").Value = True Then
                    Dim BarCodeActive
                    BarCodeActive = rs5.Fields("ProductPrintNameCol").Value
                    If Mytable328.Fields("productprintname").Value = True Then
                        WTPrdName = AlignCentre(Mid(WTPrdName, 1, rs5.Fields("ProductPrintNamePrintSize").Value.ToString), rs5.Fields("ProductPrintNamePrintSize").Value.ToString)
                    End If
                    For J = 1 To k - 1
                        If J = BarCodeActive Then
                            Dim s1 As String
                            s1 = MYPMS(J)
                            Dim ss1 As Integer
                            For ss1 = Len(s1) To 1 Step -1
                                If Mid(s1, ss1, 1) = "," Then Exit For
                            Next
                            Dim s2 As String
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdName & """"
                            MYPMS2(J) = s2
                            If rs.Fields("page2").Value = True Then
                                For ss = 1 To PPos
                                    rs1.MoveNext()
                                    If Not rs1.EOF Then
                                        WTPrdName = rsa.Fields("ProductPrintName").Value
                                        If Mytable328.Fields("productprintname").Value = True Then
                                            WTPrdName = AlignCentre(Mid(WTPrdName, 1, rs5.Fields("ProductPrintNamePrintSize").Value.ToString), rs5.Fields("ProductPrintNamePrintSize").Value.ToString)
                                        End If
                                    End If
                                    J = J + 1
                                    s1 = MYPMS(J)
                                    For ss1 = Len(s1) To 1 Step -1
                                        If Mid(s1, ss1, 1) = "," Then Exit For
                                    Next
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdName & """"
                                    MYPMS2(J) = s2
                                Next
                            End If
                        End If
                    Next
                End If
                ' This rewind sits inside the record-name check, like the block whose read-ahead
                ' it undoes.
                If rs.Fields("page2").Value = True And ss > 0 And rs5.Fields("ProductPrintName").Value = True Then
                    For tt = 2 To ss
                        rs1.MovePrevious()
                    Next
                End If
            End If

            'Getup
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                If rs5.Fields("Getup").Value = True Then
                    Dim BarCodeActive
                    BarCodeActive = rs5.Fields("GetupCol").Value
                    ' Getup is cut and centred to GetupSize. Val turns a null setting, which
                    ' ToString renders as an empty string, into a size of 0.
                    WTPrdGetup = AlignCentre(Mid(WTPrdGetup, 1, Val(rs5.Fields("GetupSize").Value.ToString)), Val(rs5.Fields("GetupSize").Value.ToString))
                    For J = 1 To k - 1
                        If J = BarCodeActive Then
                            Dim s1 As String
                            s1 = MYPMS(J)

                            Dim ss1 As Integer
                            For ss1 = Len(s1) To 1 Step -1
                                If Mid(s1, ss1, 1) = "," Then Exit For
                            Next
                            Dim s2 As String
                            '6=start position;7=end position;BarCodeActive Size
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdGetup & """"
                            MYPMS2(J) = s2
                            If rs.Fields("page2").Value = True Then
                                For ss = 1 To PPos
                                    rs1.MoveNext()
                                    If Not rs1.EOF Then
                                        WTPrdGetup = rsa.Fields("Getup").Value
                                        WTPrdGetup = AlignCentre(Mid(WTPrdGetup, 1, Val(rs5.Fields("GetupSize").Value.ToString)), Val(rs5.Fields("GetupSize").Value.ToString))
                                    End If

                                    J = J + 1
                                    s1 = MYPMS(J)

                                    For ss1 = Len(s1) To 1 Step -1
                                        If Mid(s1, ss1, 1) = "," Then Exit For
                                    Next

                                    '6=start position;7=end position;BarCodeActive Size
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdGetup & """"
                                    MYPMS2(J) = s2
                                Next
                            End If
                        End If
                    Next
                End If
            End If
            If rs.Fields("page2").Value = True And ss > 0 And rs5.Fields("Getup").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If
            'TaxPrints
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                ' Tax line: it is switched on by Printtaxtype and clipped to TaxPrintsize, both
                ' from distributionparameter, but placed on the template line given by TaxCol in
                ' distributionpara.
                If rs.Fields("Printtaxtype").Value = True Then
                    Dim BarCodeActive
                    BarCodeActive = rs5.Fields("TaxCol").Value
                    WTPrdTax = Mid(WTPrdTax, 1, rs.Fields("TaxPrintsize").Value)
                    For J = 1 To k - 1
                        If J = BarCodeActive Then
                            Dim s1 As String
                            s1 = MYPMS(J)
                            Dim ss1 As Integer
                            For ss1 = Len(s1) To 1 Step -1
                                If Mid(s1, ss1, 1) = "," Then Exit For
                            Next
                            Dim s2 As String
                            '6=start position;7=end position;BarCodeActive Size
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdTax & """"
                            MYPMS2(J) = s2
                            If rs.Fields("page2").Value = True Then
                                For ss = 1 To PPos
                                    rs1.MoveNext()
                                    If Not rs1.EOF Then
                                        WTPrdGetup = rsa.Fields("SALETAX").Value
                                        WTPrdTax = Mid(WTPrdTax, 1, rs.Fields("TaxPrintsize").Value)
                                    End If

                                    J = J + 1
                                    s1 = MYPMS(J)
                                    For ss1 = Len(s1) To 1 Step -1
                                        If Mid(s1, ss1, 1) = "," Then Exit For
                                    Next
                                    '6=start position;7=end position;BarCodeActive Size
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WTPrdTax & """"
                                    MYPMS2(J) = s2
                                Next
                            End If
                        End If
                    Next
                End If
            End If
            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("Printtaxtype").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If


            'PGrpCode
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                ' Group line: the product's groupname is clipped, not centred, to
                ' ProdgroupPrintsize from distributionpara.
                If rs5.Fields("Prodgroup").Value = True Then
                    Dim BarCodeActive
                    BarCodeActive = rs5.Fields("ProdgroupCol").Value
                    PGrpCode = Mid(PGrpCode, 1, rs5.Fields("ProdgroupPrintsize").Value)
                    For J = 1 To k - 1
                        If J = BarCodeActive Then
                            Dim s1 As String
                            s1 = MYPMS(J)
                            Dim ss1 As Integer
                            For ss1 = Len(s1) To 1 Step -1
                                If Mid(s1, ss1, 1) = "," Then Exit For
                            Next
                            Dim s2 As String
                            '6=start position;7=end position;BarCodeActive Size
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PGrpCode & """"
                            MYPMS2(J) = s2

                            If rs.Fields("page2").Value = True Then
                                For ss = 1 To PPos
                                    rs1.MoveNext()
                                    If Not rs1.EOF Then
                                        PGrpCode = rsa.Fields("groupname").Value
                                    End If
                                    J = J + 1
                                    s1 = MYPMS(J)
                                    For ss1 = Len(s1) To 1 Step -1
                                        If Mid(s1, ss1, 1) = "," Then Exit For
                                    Next
                                    '6=start position;7=end position;BarCodeActive Size
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PGrpCode & """"
                                    MYPMS2(J) = s2
                                Next
                            End If
                        End If
                    Next

                End If
                If rs.Fields("page2").Value = True And ss > 0 And rs5.Fields("Prodgroup").Value = True Then
                    For tt = 2 To ss
                        rs1.MovePrevious()
                    Next
                End If
            End If
            'batchno
            If rs.Fields("page2").Value = True Then
                ' In page2 mode the batch is read again from the current row without trimming, and
                ' the batch block below clips it to batchprintsize.
                PBatchNo = rs1.Fields("batchno").Value
            End If

            ' Batch line: Mid keeps the first batchprintsize characters, so batch "AB12345" with
            ' size 5 prints "AB123". Read-ahead rows are trimmed and clipped the same way.
            If rs.Fields("batch").Value = True Then
                Dim BarCodeActive
                BarCodeActive = rs.Fields("batchcol").Value
                PBatchNo = Mid(PBatchNo, 1, rs.Fields("batchprintsize").Value)
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PBatchNo & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    PBatchNo = RTrim(rs1.Fields("batchno").Value)
                                    PBatchNo = Mid(PBatchNo, 1, rs.Fields("batchprintsize").Value)
                                End If
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PBatchNo & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If
            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("batch").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If

            'mfgBy
            If rs.Fields("mfg").Value = True Then
                ' Manufacturer line: the text chosen earlier is cut and centred to mfgprintsize.
                ' In page2 mode the same text fills all PPos following lines, because only the
                ' alignment step repeats.
                Dim BarCodeActive
                BarCodeActive = rs.Fields("mfgcol").Value
                MfgBy = AlignCentre(Mid(MfgBy, 1, rs.Fields("mfgprintsize").Value), rs.Fields("mfgprintsize").Value)
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MfgBy & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                MfgBy = AlignCentre(Mid(MfgBy, 1, rs.Fields("mfgprintsize").Value), rs.Fields("mfgprintsize").Value)
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MfgBy & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If
            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("mfg").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If

            Dim XSNO As Object
            ' XSNO is the number of template passes needed for WBQty labels when PPos + 1 labels
            ' share a pass, that is, a ceiling division. Example: WBQty 7 and PPos 2 give 7 Mod 3
            ' = 1, so Int(7/3) + 1 = 3, while WBQty 6 gives exactly 2. Without page2, XSNO equals
            ' WBQty.
            If rs.Fields("page2").Value = True Then
                If (WBQty Mod (PPos + 1)) = 0 Then
                    XSNO = Int(WBQty / (PPos + 1))
                Else
                    XSNO = Int(WBQty / (PPos + 1)) + 1
                End If
            Else
                XSNO = WBQty
            End If

            'Qty
            If rs.Fields("qty").Value = True Then
                Dim BarCodeActive
                BarCodeActive = rs.Fields("qtycol").Value
                ' Quantity line: the number goes right after the last comma with no quotes added.
                ' In page2 mode the pass count XSNO is written instead of the label quantity.
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        If rs.Fields("page2").Value = True Then
                            If rs.Fields("page2").Value = True Then
                                If (WBQty Mod (PPos + 1)) = 0 Then
                                    XSNO = Int(WBQty / (PPos + 1))
                                Else
                                    XSNO = Int(WBQty / (PPos + 1)) + 1
                                End If
                            Else
                                XSNO = WBQty
                            End If


                            '6=start position;7=end position;BarCodeActive Size
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & LTrim(RTrim(XSNO))
                        Else
                            ' Without page2 the label quantity, which is 1 at this point, is
                            ' written.
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & LTrim(RTrim(WBQty))
                        End If
                        ss = 2
                        MYPMS2(J) = s2
                    End If
                Next
            End If

            'MRP
            If rs.Fields("page2").Value = True Then
                ' In page2 mode the MRP is read again from the current row before it is formatted.
                MRP = rs1.Fields("mrp").Value
            End If
            If rs.Fields("mrp").Value = True Then
                Dim BarCodeActive
                BarCodeActive = rs.Fields("mrpcol").Value
                Dim MMRP1 As Object
                ' mrpprint is an optional text printed in front of the price; a null setting
                ' becomes an empty string.
                MMRP1 = IIf(IsDBNull(rs.Fields("mrpprint").Value), "", rs.Fields("mrpprint").Value)
                Dim MMRP2 As String
                ' The pattern #####.00 drops leading zeros and keeps two decimals, and LSet
                ' left-aligns the result in ypost (8) characters. Example: 45.5 becomes "45.50"
                ' padded with three trailing spaces, and 0 becomes ".00" padded to 8.
                MMRP2 = LSet(VB6.Format(Val(MRP), "#####.00"), ypost)
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 + MMRP2 & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    MRP = rs1.Fields("mrp").Value
                                    ' Read-ahead prices are right-aligned with RSet in the same
                                    ' width, so 45.5 becomes three spaces followed by "45.50".
                                    MMRP2 = RSet(VB6.Format(Val(MRP), "#####.00"), ypost)
                                End If
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 + MMRP2 & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If

            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("mrp").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If
            'Rack
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecordName))) Then
                ' Rack line: the RackPrintName setting is printed as a prefix, directly followed
                ' by the product's rack.
                If rs5.Fields("Rack").Value = True Then
                    Dim BarCodeActive
                    BarCodeActive = rs5.Fields("RackCol").Value
                    Dim PO
                    PO = LTrim(RTrim(rs5.Fields("RackPrintName").Value))
                    For J = 1 To k - 1
                        If J = BarCodeActive Then
                            Dim s1 As String
                            s1 = MYPMS(J)
                            Dim ss1 As Integer
                            For ss1 = Len(s1) To 1 Step -1
                                If Mid(s1, ss1, 1) = "," Then Exit For
                            Next
                            Dim s2 As String
                            '6=start position;7=end position;BarCodeActive Size
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PO + PRack & """"
                            MYPMS2(J) = s2
                            If rs.Fields("page2").Value = True Then
                                For ss = 1 To PPos
                                    rs1.MoveNext()
                                    If Not rs1.EOF Then
                                        PRack = rsa.Fields("Rack").Value
                                    End If
                                    J = J + 1
                                    s1 = MYPMS(J)
                                    For ss1 = Len(s1) To 1 Step -1
                                        If Mid(s1, ss1, 1) = "," Then Exit For
                                    Next
                                    '6=start position;7=end position;BarCodeActive Size
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & PO + PRack & """"
                                    MYPMS2(J) = s2
                                Next
                            End If
                        End If
                    Next
                End If
                If rs.Fields("page2").Value = True And ss > 0 And rs5.Fields("Rack").Value = True Then
                    For tt = 2 To ss
                        rs1.MovePrevious()
                    Next
                End If
            End If
            'Mfgdate
            If rs.Fields("mfgdate").Value = True Then
                ' Mfg date line: the mfgdateprint text is followed by the date formatted earlier.
                ' Read-ahead rows are formatted with the same expdateformat pattern.
                Dim BarCodeActive
                BarCodeActive = rs.Fields("mfgdatecol").Value
                Dim MDate1 As String
                Dim MDate2 As String
                MDate1 = LTrim(RTrim(rs.Fields("mfgdateprint").Value))
                MDate2 = myMfg
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MDate1 & MDate2 & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    MDate2 = VB6.Format(rs1.Fields("mfgdate").Value, RTrim(rs.Fields("expdateformat").Value))
                                End If
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MDate1 & MDate2 & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If

            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("mfgdate").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If
            'Expdate
            If rs.Fields("expdate").Value = True Then
                ' Expiry line: the expdateprint text is followed by the expiry formatted with
                ' expdateformat, for both the first row and the read-ahead rows.
                Dim BarCodeActive
                BarCodeActive = rs.Fields("expdatecol").Value
                Dim EDate1 As String
                Dim EDate2 As String
                EDate1 = LTrim(RTrim(rs.Fields("expdateprint").Value))
                EDate2 = myexp
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & EDate1 & EDate2 & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    EDate2 = VB6.Format(rs1.Fields("expdate").Value, RTrim(rs.Fields("expdateformat").Value))
                                End If
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & EDate1 & EDate2 & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If

            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("expdate").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If


            'SaleRate
            If rs.Fields("salerate").Value = True Then
                ' Sale rate line: the salerateprint text, one space, then the rate formatted with
                ' #####.00 and right-aligned to 8 characters. Example: text "SP" and rate 120 give
                ' "SP" followed by three spaces and "120.00".
                Dim BarCodeActive
                BarCodeActive = rs.Fields("saleratecol").Value
                Dim MMRP1 As Object
                Dim MMRP2 As String
                MMRP1 = rs.Fields("salerateprint").Value
                MMRP2 = RSet(VB6.Format(Val(WSaleRate), "#####.00"), ypost)
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 & " " & MMRP2 & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    WSaleRate = rs1.Fields("salerate").Value
                                End If
                                ' The formatted rate is rebuilt on every read-ahead step, so past
                                ' the last row the last rate read repeats.
                                MMRP2 = RSet(VB6.Format(Val(WSaleRate), "#####.00"), ypost)
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 & " " & MMRP2 & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If

            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("salerate").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If

            'TradeRate
            If rs.Fields("traderate").Value = True Then
                ' Trade rate line: same layout as the sale rate, using traderateprint and the
                ' trade rate. Read-ahead rows format the field value directly, without Val.
                Dim BarCodeActive
                BarCodeActive = rs.Fields("traderatecol").Value
                Dim MMRP1 As Object
                Dim MMRP2 As String
                MMRP1 = rs.Fields("traderateprint").Value
                MMRP2 = RSet(VB6.Format(Val(WTrade), "#####.00"), ypost)
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        '6=start position;7=end position;BarCodeActive Size
                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 & " " & MMRP2 & """"
                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then

                                    ' A null trade rate on a read-ahead row is formatted as it
                                    ' stands instead of being converted to 0 first.
                                    MMRP2 = RSet(VB6.Format(rs1.Fields("traderate").Value, "#####.00"), ypost)
                                End If


                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & MMRP1 & " " & MMRP2 & """"
                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If

            If rs.Fields("page2").Value = True And ss > 0 And rs.Fields("traderate").Value = True Then
                For tt = 2 To ss
                    rs1.MovePrevious()
                Next
            End If
            '***************************** PPRINTNAME VARIABLE

            If rs.Fields("page2").Value = True And Not rs1.EOF Then
                PItem = rsa.Fields("pno").Value
            End If
            'Productcode
            Dim spo As Object = ""
            ' Product code line: with productcodeprintsize 13, pno is formatted to at least five
            ' digits and right-aligned in 13 characters; with 8 it is right-aligned in 8; any
            ' other size prints pno as it is. Example: pno 42 becomes "00042", preceded by 8
            ' spaces in the 13 case and 3 in the 8 case.
            If rs.Fields("productcode").Value = True Then
                Dim BarCodeActive
                BarCodeActive = rs.Fields("productcodecol").Value
                WCodeSize1 = rs.Fields("productcodeprintsize").Value
                Dim WsnoValue As String
                If WCodeSize1 = 13 Then
                    WsnoValue = RSet(VB6.Format(PItem, "00000"), WCodeSize)
                ElseIf WCodeSize1 = 8 Then
                    WsnoValue = RSet(VB6.Format(PItem, "00000"), ypost)
                Else
                    spo = PItem
                End If
                For J = 1 To k - 1
                    If J = BarCodeActive Then
                        Dim s1 As String
                        s1 = MYPMS(J)
                        Dim ss1 As Integer
                        For ss1 = Len(s1) To 1 Step -1
                            If Mid(s1, ss1, 1) = "," Then Exit For
                        Next
                        Dim s2 As String
                        If WCodeSize1 = 13 Then
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                        ElseIf WCodeSize1 = 8 Then
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                        Else
                            s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & spo & """"
                        End If

                        MYPMS2(J) = s2
                        If rs.Fields("page2").Value = True Then
                            For ss = 1 To PPos
                                rs1.MoveNext()
                                If Not rs1.EOF Then
                                    PItem = rsa.Fields("pno").Value
                                    If WCodeSize1 = 13 Then
                                        WsnoValue = RSet(VB6.Format(PItem, "00000"), WCodeSize)
                                    ElseIf WCodeSize1 = 8 Then
                                        WsnoValue = RSet(VB6.Format(PItem, "00000"), ypost)
                                    Else
                                        spo = PItem
                                    End If
                                    If WCodeSize1 = 13 Then
                                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                                    ElseIf WCodeSize1 = 8 Then
                                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                                    Else
                                        s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & spo & """"
                                    End If
                                End If
                                J = J + 1
                                s1 = MYPMS(J)
                                For ss1 = Len(s1) To 1 Step -1
                                    If Mid(s1, ss1, 1) = "," Then Exit For
                                Next
                                '6=start position;7=end position;BarCodeActive Size
                                If WCodeSize1 = 13 Then
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                                ElseIf WCodeSize1 = 8 Then
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & WsnoValue & """"
                                Else
                                    s2 = Left(s1, Len(s1) - (Len(s1) - ss1)) & """" & spo & """"
                                End If

                                MYPMS2(J) = s2
                            Next
                        End If
                    End If
                Next
            End If
            'ped check
            For J = 1 To k - 1
                ' The whole working template, replaced and untouched lines alike, is written for
                ' this label. TAB(1) starts each line at column 1.
                Print(1, TAB(1), MYPMS2(J))
            Next

            ' rs1 advances one row per pass. When it is already at EOF, Continue Do re-tests the
            ' loop condition, which then ends the loop.
            If Not rs1.EOF Then
                rs1.MoveNext()
            Else
                Continue Do
            End If

            If rs1.EOF And rs.Fields("page2").Value = True Then
                rs1.MovePrevious()
            End If
        Loop
        ' A final carriage return ends the output. Closing both file numbers makes sure the label
        ' file is fully written before the dialog opens.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)

        ' ShowDialog opens the project's PrintDialog form modally, so the function returns only
        ' after that form is closed.
        My.Forms.PrintDialog.ShowDialog()

    End Function

#End Region

End Module
