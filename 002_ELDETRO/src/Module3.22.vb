' Builds a text label file for purchase or transfer-in entries by filling a line template with
' product data, then shows a print dialog. PrintLabelPurchase4444 reads a print-style row and a
' product-parameter row for a record name, and loads the template file named by the style into an
' array. For each header serial number and each matching detail line, it copies the template,
' rewrites the text after the last comma on the lines the style's column settings point at, and
' appends the filled copy to a randomly named output file. InListValues turns comma-separated
' arguments into a quoted SQL IN list, used by both the header query and the detail query. The
' template handle 3 and the output handle 1 stay open across the whole loop and are closed only at
' the end.
Imports compiledcode.pmsStrings
Imports CrystalDecisions.CrystalReports.Engine ' for crystal Report
Imports CrystalDecisions.ReportSource ' for crystal Report
Imports CrystalDecisions.Shared ' for crystal Report
Imports MANTRA.MFS100
Imports System.Drawing.Printing
Imports System.Management
Imports System.Windows
Imports System.IO
Imports CrystalDecisions.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3
    ''' <summary>
    ''' RecNm selects the style rows. P_Sno is a comma list of header serial numbers, and Pno1 is an
    ''' optional comma list of product keys that narrows the detail lines (empty means all lines).
    ''' P_Type "1" selects purchase tables, and any other value selects transfer-in. A nonzero R_Qty
    ''' replaces the stored quantity for every line. No return value is ever assigned.
    ''' </summary>
    Public Function PrintLabelPurchase4444(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' When a statement fails, On Error Resume Next skips it and runs the next one. A field
        ' that cannot be read therefore leaves its variable holding whatever it held before, which
        ' can be a value from the previous detail line.
        On Error Resume Next
        '
        Dim RsPurchase As ADODB.Recordset
        Dim RsPurchase1 As ADODB.Recordset
        Dim FieldNm As String
        Dim TableName As String
        Dim SPrint1 As String = String.Empty
        ' Each posiN width below equals the digit count of the zero mask it is paired with (posi2
        ' = 4 for "0000", priii = 13 for the 13-digit mask). So RSet returns a code that fits its
        ' mask with no padding. posi6 = 8 also serves as the width for the sale rate and MRP text.
        Dim posi1 As Integer = 25
        Dim SPrint2 As String = String.Empty
        Dim posi2 As Integer = 4
        Dim SPrint3 As String = String.Empty
        Dim posi3 As Integer = 5
        Dim SPrint4 As String = String.Empty
        Dim posi4 As Integer = 6
        Dim SPrint5 As String = String.Empty
        Dim posi5 As Integer = 7
        Dim SPrint6 As String = String.Empty
        Dim posi6 As Integer = 8
        Dim SPrint7 As String = String.Empty
        Dim posi7 As Integer = 9
        Dim SPrint8 As String = String.Empty
        Dim posi8 As Integer = 10
        Dim SPrint9 As String = String.Empty
        Dim posi9 As Integer = 11
        Dim SPrint13 As String = String.Empty
        Dim priii As Integer = 13
        Dim SPrint12, SPrint14, SPrint15, SPrint16, SPrint17, SPrint18 As Object
        Dim posi12 As Integer = 12
        Dim posi14 As Integer = 14
        Dim posi15 As Integer = 15
        Dim posi16 As Integer = 16
        Dim posi17 As Integer = 17
        Dim posi18 As Integer = 18

        Dim RsDist As ADODB.Recordset
        Dim SNo As String
        Dim I As Integer
        Dim k, Y, io As Integer
        Dim K1 As Object
        Dim TxtLine As String = String.Empty
        Dim FileFlag As Object
        '
        '
        Dim sn As String
        Dim RsTrnDtl As New ADODB.Recordset
        Dim sn1 As String
        Dim OkFlg As Integer
        Dim Result, Result1 As Object
        Dim Jodi1 As Object, I_No As Object
        Dim PrdPno As String = String.Empty
        Dim Jodi2 As Object, Jodi3 As Object
        Dim LineSpace As Integer
        ' ArrA keeps the template lines exactly as read, at indices 1 to I - 1 (at most 100). ArrC
        ' is the working copy that gets rewritten for each detail line, so the template itself is
        ' never changed.
        Dim ArrC(100) As Object
        Dim ArrA(100) As Object
        '
        Dim BatchNo As String = String.Empty
        Dim RsPrd As New ADODB.Recordset
        Dim RsPrdPara As ADODB.Recordset
        Dim Arr_Label(20) As Integer
        Dim Arr_Str(20) As String
        Dim RsPrintStyle As New ADODB.Recordset
        Dim RsPrdPara1 As New ADODB.Recordset

        ' The style row drives the whole layout. It supplies the template file name (line1), the
        ' fixed manufacturer text (line2), on/off flags per field, the template line number of
        ' each field (*col), truncation widths (*printsize) and the repeat layout (page2,
        ' page2pos, page2posline). Cursor type 3 is a static cursor, so RecordCount is filled in.
        RsPrintStyle.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)

        ' RsPrdPara1 is never moved, so every detail line reads productcodestyle from its first
        ' row.
        RsPrdPara1.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)

        ' Only this missing-style case shows a message. A header query that returns nothing exits
        ' silently further down.
        If RsPrintStyle.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", vbInformation)
            Exit Function
        End If

        RsPrdPara = New ADODB.Recordset
        Dim Rname, FPrdNm As Object
        Dim I_No1 As Object
        Dim j As Integer
        Dim TName As String
        Rname = ""
        FPrdNm = 1
        ' When distributionpara has no row for RecNm, Rname stays "" and FPrdNm stays 1. Both of
        ' these later send the manufacturer text to the style's line2.
        RsPrdPara.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)
        I_No1 = 0
        I_No1 = RsPrdPara.RecordCount
        If Val(I_No1) > 0 Then
            Rname = RsPrdPara.Fields("recordname").Value
            FPrdNm = RsPrdPara.Fields("MfgPrintStyle").Value
        End If

        ' Any P_Type other than "1", including an empty string, reads the transfer-in tables.
        If P_Type = "1" Then
            TName = "Purchase"
            FieldNm = "purchasedetail"
        Else
            TName = "TransferIn"
            FieldNm = "transferindetail"
        End If

        RsPurchase = New ADODB.Recordset
        ' P_Sno passes through InListValues, so "5,7" stays "5,7" while "A1" becomes "'A1'".
        ' Headers are visited in numeric order of sno. When no header row matches, the method
        ' exits before any file is opened.
        RsPurchase.Open("select  " & TName & ".* from " & TName & " where sno in (" & InListValues(P_Sno) & ") order by val(sno)", G_Con, 3, -1)
        If RsPurchase.RecordCount > 0 Then RsPurchase.MoveFirst() Else Exit Function

        Dim line As String
        ' line1 holds a file name relative to WAreaAppPath. Trimming both ends keeps stray spaces
        ' in the stored value out of the path.
        line = LTrim(RTrim(RsPrintStyle.Fields("line1").Value))

        I = 1


        FileOpen(3, WAreaAppPath & line, OpenMode.Input)
        ''
        '' read the whole file line by line
        While Not EOF(3)
            TxtLine = LineInput(3)
            If IsNothing(TxtLine) Then
                MsgBox("NEW.CMD IS MISSING !!!", vbInformation)
                Exit While
            End If
            K1 = 1
            ' Lines are stored trimmed, so any leading indentation in the template file is dropped
            ' from the output.
            ArrA(I) = LTrim(RTrim(TxtLine))
            I = I + 1
        End While

hhhh:
        ' Rnd returns a value from 0 up to but not including 1, so FileFlag is 1 to 99999, and the
        ' day of month is appended. For example, 4217 on the 9th gives "\T42179.txt". If that name
        ' already exists, it is shown and a new one is drawn; control leaves only with a name not
        ' present in WAreaAppPath. PFile is not a local, so the chosen name stays set after
        ' return.
        FileFlag = Int(99999 * Rnd() + 1)
        PFile = "\T" & LTrim(Str(FileFlag)) & Now.Day & ".txt"
        If Dir(WAreaAppPath & PFile) <> "" Then
            MsgBox(PFile)
        Else
            GoTo hhhh1
        End If
        GoTo hhhh
hhhh1:


        ' Output mode creates the file. Handle 1 stays open through both record loops and receives
        ' every filled template.
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If RsPurchase.RecordCount > 0 Then Call RsPurchase.MoveFirst()
        ' TearOff is called once, after the output file is open and before any label line is
        ' written.
        Call TearOff()
        Dim CheckNo As Integer = 1
        Do While Not RsPurchase.EOF
            sn = RsPurchase.Fields("sno").Value
            Jodi1 = ""
            If RsTrnDtl.State = 1 Then RsTrnDtl.Close()
            ' An empty Pno1 prints every detail line of the header; otherwise only lines whose
            ' pno1 is in the list are printed. The left join keeps detail lines that have no
            ' matching product, and their product columns come back null.
            If Pno1 = "" Then
                Jodi1 = "select " & FieldNm & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & FieldNm & " left join product on " & FieldNm & ".pno1=product.pno1 where sno = '" & Replace(LTrim(sn), "'", "''") & "'"
            Else
                Jodi1 = "select " & FieldNm & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & FieldNm & " left join product on " & FieldNm & ".pno1=product.pno1 where sno = '" & Replace(LTrim(sn), "'", "''") & "' AND " & FieldNm & ".pno1 in (" & InListValues(Pno1) & ")"
            End If
            ' RsTrnDtl is reused for every header, which is why it is closed above while still
            ' open (State 1) before being reopened here.
            RsTrnDtl.Open(Jodi1, G_Con, 3, -1)
            If RsTrnDtl.RecordCount > 0 Then RsTrnDtl.MoveFirst()
            Do While Not RsTrnDtl.EOF
                Dim LastItem As Integer

                ' Resetting every line to the template first means a field that is switched off,
                ' or whose column points at no line, prints the template's own text rather than
                ' the previous line's value.
                For k = 1 To I - 1
                    ArrC(k) = ArrA(k)
                Next k
                ' LastItem is 1 when distributionpara has no row or productcodestyle is 1. In that
                ' case the serial and product-code fields are built from the detail's pno1; any
                ' other value builds them from the product table's pno.
                If RsPrdPara1.EOF Then LastItem = 1 Else LastItem = RsPrdPara1.Fields("productcodestyle").Value
                OkFlg = RsPrintStyle.Fields("page2pos").Value
                LineSpace = 1
                LineSpace = RsPrintStyle.Fields("page2posline").Value
                ' Result is the detail's pno1, Result1 is the product name and PrdPno is the
                ' product's pno. Jodi3 is given mfgprint here, but every branch below replaces it.
                Result = RsTrnDtl.Fields("pno1").Value
                ''
                Result1 = RTrim(RsTrnDtl.Fields("pname").Value)
                PrdPno = RTrim(RsTrnDtl.Fields("prdpno").Value)
                Jodi3 = RTrim(RsPrintStyle.Fields("mfgprint").Value)
                BatchNo = RTrim(RsTrnDtl.Fields("batchno").Value)

                Dim SrNo, PosNo As Object

                ' Rname matches RecNm only when a distributionpara row was found. MfgPrintStyle 2
                ' takes the product's mfg. Style 3 takes the detail's MfgBy and falls back to mfg
                ' when MfgBy is null or blank. Any other style, or no row at all, uses the style's
                ' line2. Null columns become "", so Jodi3 always ends up a string.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(Rname))) Then
                    If FPrdNm = 2 Then
                        Jodi3 = ""
                        If Not IsDBNull(RsTrnDtl.Fields("mfg").Value) Then
                            Jodi3 = RTrim(RsTrnDtl.Fields("mfg").Value)
                        Else
                            Jodi3 = ""
                        End If
                    ElseIf FPrdNm = 3 Then
                        Jodi3 = ""
                        If Not IsDBNull(RsTrnDtl.Fields("MfgBy").Value) Then
                            Jodi3 = LTrim(RTrim(RsTrnDtl.Fields("MfgBy").Value))
                        End If
                        If Jodi3 = "" Then
                            If Not IsDBNull(RsTrnDtl.Fields("mfg").Value) Then
                                Jodi3 = RTrim(RsTrnDtl.Fields("mfg").Value)
                            Else
                                Jodi3 = ""
                            End If
                        End If
                    Else
                        Jodi3 = RTrim(RsPrintStyle.Fields("line2").Value)
                    End If
                Else
                    Jodi3 = RTrim(RsPrintStyle.Fields("line2").Value)
                End If

                ' A nonzero R_Qty gives the same count to every line. Zero sums the billed, free
                ' and replacement quantities, so 10 + 2 + 0 gives 12.
                If R_Qty <> 0 Then
                    I_No = Val(R_Qty)
                Else
                    I_No = RsTrnDtl.Fields("qtybilled").Value + RsTrnDtl.Fields("qtyfree").Value + RsTrnDtl.Fields("qtyrepl").Value
                End If


                Dim MRP, Rate As Object
                ' MRP and Rate are kept as raw field values and only turned into text later,
                ' through Val and Format.
                MRP = RsTrnDtl.Fields("mrp").Value
                Rate = RsTrnDtl.Fields("salerate").Value


                ' The serial field writes a code into the line at snocol. The shape of that code
                ' depends on the barcodeactive parameter, and each ElseIf fetches that parameter
                ' again.
                If RsPrintStyle.Fields("sno").Value = True Then
                    Dim XXXXXXXX3X As Object

                    ' With LastItem 1, mode 1 prints pno1 and mode 2 prints MRP, a space, then
                    ' pno1. Mode 3 prints MRP and batch run together, two spaces, then pno1. Modes
                    ' 5, -5 and 6 print batch, a space, then product pno. Modes 7 and -7 print
                    ' product pno, a space, then batch. Mode 8 prints product pno alone, and any
                    ' other value prints pno1. For example, mode 2 with MRP 45 and pno1 1203 gives
                    ' "45 1203", because LTrim removes the leading space Str adds to positive
                    ' numbers.
                    If LastItem = 1 Then
                        If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(Result))

                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(MRP)) & " " & LTrim(Str(Result))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(MRP)) + LTrim(RTrim(BatchNo)) & "  " & LTrim(Str(Result))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(PrdPno)) & " " & LTrim(RTrim(BatchNo))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(PrdPno)) & " " & LTrim(RTrim(BatchNo))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 8 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(RTrim(PrdPno))
                        Else
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(Result))
                        End If
                        ' Only the template line whose number equals snocol is rewritten. A snocol
                        ' outside 1 to I - 1 changes nothing.
                        For k = 1 To I - 1
                            If k = XXXXXXXX3X Then
                                Dim X, XA As Object
                                Dim ABYY As Integer
                                PosNo = k
                                X = ArrA(k)
                                ABYY = Len(X)
                                ' Scanning backwards finds the last comma, and Y ends at its
                                ' position, or at 0 when the line has none. The same step is
                                ' repeated for every field below.
                                For Y = ABYY To 1 Step -1
                                    If Mid(X, Y, 1) = "," Then Exit For
                                Next Y
                                ' Mid(X, 1, Y) keeps everything up to and including that comma,
                                ' and the new value replaces whatever followed it. So "T,5,OLD"
                                ' with SrNo "1203" becomes "T,5,1203". A line with no comma is
                                ' replaced by the value alone.
                                XA = Mid(X, 1, Y) + SrNo
                                ArrC(k) = XA
                                If RsPrintStyle.Fields("page2").Value = True Then
                                    For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                        PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                        X = ArrA(PosNo)
                                        ABYY = Len(X)
                                        For Y = ABYY To 1 Step -1
                                            If Mid(X, Y, 1) = "," Then Exit For
                                        Next Y
                                        XA = Mid(X, 1, Y) + SrNo
                                        ArrC(PosNo) = XA
                                    Next io
                                End If
                                '
                            End If
                        Next k
                    Else
                        ' With LastItem other than 1, mode 2 prints MRP, a space, then product
                        ' pno. Mode 3 prints MRP and batch run together, two spaces, then product
                        ' pno. Mode 1 and every unlisted value print product pno alone.
                        If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(PrdPno)
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(MRP)) & " " & LTrim(PrdPno)
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(Str(MRP)) + LTrim(RTrim(BatchNo)) & "  " & LTrim(PrdPno)
                        Else
                            XXXXXXXX3X = RsPrintStyle.Fields("snocol").Value
                            SrNo = LTrim(PrdPno)
                        End If
                        For k = 1 To I - 1
                            If k = XXXXXXXX3X Then
                                Dim X, XA As Object
                                Dim ABYY As Integer
                                PosNo = k
                                X = ArrA(k)
                                ABYY = Len(X)
                                For Y = ABYY To 1 Step -1
                                    If Mid(X, Y, 1) = "," Then Exit For
                                Next Y
                                XA = Mid(X, 1, Y) + SrNo
                                ArrC(k) = XA
                                If RsPrintStyle.Fields("page2").Value = True Then
                                    For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                        PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                        X = ArrA(PosNo)
                                        ABYY = Len(X)
                                        For Y = ABYY To 1 Step -1
                                            If Mid(X, Y, 1) = "," Then Exit For
                                        Next Y
                                        XA = Mid(X, 1, Y) + SrNo
                                        ArrC(PosNo) = XA
                                    Next io
                                End If
                                '
                            End If
                        Next k

                    End If
                End If


                ' The product name goes onto the line at productcol, with the same last-comma
                ' rewrite and page2 repeats as the serial field.
                If RsPrintStyle.Fields("product").Value = True Then
                    ''
                    Dim kin As Object
                    kin = RsPrintStyle.Fields("productcol").Value
                    ' The name is cut to productprintsize characters, so a size of 10 turns
                    ' "PARACETAMOL 500" into "PARACETAMO".
                    Result1 = Mid(Result1, 1, RsPrintStyle.Fields("productprintsize").Value)
                    '
                    For k = 1 To I - 1
                        If k = kin Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            PosNo = k
                            X = ArrA(k)
                            ABYY = Len(X)
                            For Y = ABYY To 1 Step -1
                                If Mid(X, Y, 1) = "," Then Exit For
                            Next Y
                            XA = Mid(X, 1, Y) + Result1
                            ArrC(k) = XA
                            If RsPrintStyle.Fields("page2").Value = True Then

                                For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                    PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                    X = ArrA(PosNo)
                                    ABYY = Len(X)
                                    For Y = ABYY To 1 Step -1
                                        If Mid(X, Y, 1) = "," Then Exit For
                                    Next Y
                                    XA = Mid(X, 1, Y) + Result1
                                    ArrC(PosNo) = XA

                                Next io
                            End If
                        End If
                    Next k
                    '

                End If

                ''Batch Manufacturing Started
                If RsPrintStyle.Fields("batch").Value = True Then
                    Dim XX, MFG, ExpMFG, Yt, Nt As Object
                    XX = RsPrintStyle.Fields("batchcol").Value
                    ' The batch number is cut to batchprintsize before it is placed at batchcol
                    ' and its page2 repeats.
                    BatchNo = Mid(BatchNo, 1, RsPrintStyle.Fields("batchprintsize").Value)

                    For k = 1 To I - 1
                        If k = XX Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            PosNo = k
                            X = ArrA(k)
                            ABYY = Len(X)
                            For Y = ABYY To 1 Step -1
                                If Mid(X, Y, 1) = "," Then Exit For
                            Next Y
                            XA = Mid(X, 1, Y) + BatchNo
                            ArrC(k) = XA
                            If RsPrintStyle.Fields("page2").Value = True Then
                                For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                    PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                    X = ArrA(PosNo)
                                    ABYY = Len(X)
                                    For Y = ABYY To 1 Step -1
                                        If Mid(X, Y, 1) = "," Then Exit For
                                    Next Y
                                    XA = Mid(X, 1, Y) + BatchNo
                                    ArrC(PosNo) = XA
                                Next io
                            End If
                        End If
                    Next k
                End If

                ''Manufacturing by Started 18.10.2016
                If RsPrintStyle.Fields("mfg").Value = True Then

                    Dim dset As Object
                    Dim mfgST As String
                    dset = RsPrintStyle.Fields("mfgcol").Value
                    ' The manufacturer text chosen earlier is cut to mfgprintsize and passed to
                    ' AlignCentre with that same width before placement at mfgcol.
                    mfgST = Mid(Jodi3, 1, RsPrintStyle.Fields("mfgprintsize").Value)
                    Jodi3 = AlignCentre(mfgST, RsPrintStyle.Fields("mfgprintsize").Value)
                    For k = 1 To I - 1
                        If k = dset Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            PosNo = k
                            X = ArrA(k)
                            ABYY = Len(X)
                            For Y = ABYY To 1 Step -1
                                If Mid(X, Y, 1) = "," Then Exit For
                            Next Y
                            XA = Mid(X, 1, Y) + Jodi3
                            ArrC(k) = XA
                            If RsPrintStyle.Fields("page2").Value = True Then
                                For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                    PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                    X = ArrA(PosNo)
                                    ABYY = Len(X)
                                    For Y = ABYY To 1 Step -1
                                        If Mid(X, Y, 1) = "," Then Exit For
                                    Next Y
                                    XA = Mid(X, 1, Y) + Jodi3
                                    ArrC(PosNo) = XA
                                Next io
                            End If
                        End If
                    Next k
                End If

                Dim Ku As Object
                If RsPrintStyle.Fields("page2").Value = True Then
                    Dim KjPage As Object
                    ' With page2 on, each filled block carries page2pos + 1 copies of each field,
                    ' so the quantity is divided by that and rounded up. For example, 7 with
                    ' page2pos 2 gives 7 mod 3 = 1, so Int(7/3) + 1 = 3, while 6 gives exactly 2.
                    ' Without page2, Ku is the quantity itself.
                    If (I_No Mod (RsPrintStyle.Fields("page2pos").Value + 1)) = 0 Then
                        Ku = Int(I_No / (RsPrintStyle.Fields("page2pos").Value + 1))
                    Else
                        Ku = Int(I_No / (RsPrintStyle.Fields("page2pos").Value + 1)) + 1
                    End If
                Else
                    Ku = I_No
                End If
                If RsPrintStyle.Fields("qty").Value = True Then
                    Dim dset As Object
                    Dim qtySt As String
                    dset = RsPrintStyle.Fields("qtycol").Value
                    For k = 1 To I - 1
                        If k = dset Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            ' The qty line is not cut at a comma. Its first two template
                            ' characters are kept and Ku is appended, so "AB" with Ku 3 becomes
                            ' "AB3". Only the single line at qtycol is set; no page2 repeats are
                            ' written.
                            qtySt = Mid(ArrA(k), 1, 2) + LTrim(Str(Ku))
                            ArrC(k) = qtySt
                        End If
                    Next k
                End If
                If RsPrintStyle.Fields("salerate").Value = True Then

                    Dim dset As Object
                    dset = RsPrintStyle.Fields("saleratecol").Value
                    Dim saleratePrint As Object
                    saleratePrint = RsPrintStyle.Fields("salerateprint").Value

                    ' "#####.00" always shows two decimals, so Rate 45.5 becomes "45.50". LSet
                    ' then pads it on the right to posi6 = 8 characters, which keeps the text
                    ' after it at a fixed width.
                    SPrint6 = LSet(Format(Val(Rate), "#####.00"), posi6)

                    For k = 1 To I - 1
                        If k = dset Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            PosNo = k
                            X = ArrA(k)
                            Dim XXX As Object

                            ABYY = Len(X)
                            For Y = ABYY To 1 Step -1
                                If Mid(X, Y, 1) = "," Then Exit For
                            Next Y

                            ' The salerateprint caption is placed directly before the padded
                            ' price, after the last comma.
                            XA = Mid(X, 1, Y) + saleratePrint + SPrint6

                            ArrC(k) = XA

                            If RsPrintStyle.Fields("page2").Value = True Then
                                For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                    PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                    X = ArrA(PosNo)
                                    ABYY = Len(X)
                                    For Y = ABYY To 1 Step -1
                                        If Mid(X, Y, 1) = "," Then Exit For
                                    Next Y
                                    XA = Mid(X, 1, Y) + saleratePrint + SPrint6
                                    ArrC(PosNo) = XA
                                Next io
                            End If

                        End If
                    Next k
                End If
                If RsPrintStyle.Fields("mrp").Value = True Then

                    Dim dset As Object
                    dset = RsPrintStyle.Fields("mrpcol").Value
                    Dim MrpPrint As Object
                    MrpPrint = RsPrintStyle.Fields("mrpprint").Value


                    ' MRP reuses SPrint6 with the same format and width. Because the MRP step runs
                    ' after the sale rate step, it overwrites SPrint6, and each value has already
                    ' been placed before this happens.
                    SPrint6 = LSet(Format(Val(MRP), "#####.00"), posi6)

                    For k = 1 To I - 1
                        If k = dset Then
                            Dim X, XA As Object
                            Dim ABYY As Integer
                            PosNo = k
                            X = ArrA(k)
                            Dim XXX As Object

                            ABYY = Len(X)
                            For Y = ABYY To 1 Step -1
                                If Mid(X, Y, 1) = "," Then Exit For
                            Next Y

                            XA = Mid(X, 1, Y) + MrpPrint + SPrint6

                            ArrC(k) = XA

                            If RsPrintStyle.Fields("page2").Value = True Then
                                For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                    PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                    X = ArrA(PosNo)
                                    ABYY = Len(X)
                                    For Y = ABYY To 1 Step -1
                                        If Mid(X, Y, 1) = "," Then Exit For
                                    Next Y
                                    XA = Mid(X, 1, Y) + MrpPrint + SPrint6
                                    ArrC(PosNo) = XA
                                Next io
                            End If

                        End If
                    Next k
                End If
                ' productcodeprintsize picks the zero-pad width of the code written at
                ' productcodecol.
                If RsPrintStyle.Fields("productcode").Value = True Then
                    Dim dset As Object
                    dset = RsPrintStyle.Fields("productcodecol").Value
                    Dim posi As Object
                    posi = RsPrintStyle.Fields("productcodeprintsize").Value


                    ''10.11.2018
                    If LastItem = 1 Then

                        ' In the LastItem 1 path, pno1 goes through Val and is zero-padded to posi
                        ' digits, with sizes 4 to 10 supported. For example, pno1 "123" with posi
                        ' 6 gives "000123". Any other size falls back to five digits.
                        For k = 1 To I - 1
                            If k = dset Then
                                Dim X, XA As Object
                                Dim ABYY As Integer
                                PosNo = k
                                X = ArrA(k)
                                ABYY = Len(X)

                                For Y = ABYY To 1 Step -1
                                    If Mid(X, Y, 1) = "," Then Exit For
                                Next Y

                                If posi = 4 Then
                                    SPrint2 = RSet(Format(Val(Result), "0000"), posi2)
                                    XA = Mid(X, 1, Y) + SPrint2
                                    ArrC(k) = XA
                                ElseIf posi = 5 Then
                                    SPrint3 = RSet(Format(Val(Result), "00000"), posi3)
                                    XA = Mid(X, 1, Y) + SPrint3
                                    ArrC(k) = XA
                                ElseIf posi = 6 Then
                                    SPrint4 = RSet(Format(Val(Result), "000000"), posi4)
                                    XA = Mid(X, 1, Y) + SPrint4
                                    ArrC(k) = XA
                                ElseIf posi = 7 Then
                                    SPrint5 = RSet(Format(Val(Result), "0000000"), posi5)
                                    XA = Mid(X, 1, Y) + SPrint5
                                    ArrC(k) = XA
                                ElseIf posi = 8 Then
                                    SPrint6 = RSet(Format(Val(Result), "00000000"), posi6)
                                    XA = Mid(X, 1, Y) + SPrint6
                                    ArrC(k) = XA
                                ElseIf posi = 9 Then
                                    SPrint7 = RSet(Format(Val(Result), "000000000"), posi7)
                                    XA = Mid(X, 1, Y) + SPrint7
                                    ArrC(k) = XA
                                ElseIf posi = 10 Then
                                    SPrint8 = RSet(Format(Val(Result), "0000000000"), posi8)
                                    XA = Mid(X, 1, Y) + SPrint8
                                    ArrC(k) = XA
                                Else
                                    SPrint3 = RSet(Format(Val(Result), "00000"), posi3)
                                    XA = Mid(X, 1, Y) + SPrint3
                                    ArrC(k) = XA
                                End If
                                ' The page2 repeats rebuild the same padded code for each copy
                                ' line, using the same size choice as the first line.
                                If RsPrintStyle.Fields("page2").Value = True Then
                                    For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                        PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                        X = ArrA(PosNo)
                                        ABYY = Len(X)

                                        For Y = ABYY To 1 Step -1
                                            If Mid(X, Y, 1) = "," Then Exit For
                                        Next Y

                                        If posi = 4 Then
                                            SPrint2 = RSet(Format(Val(Result), "0000"), posi2)
                                            XA = Mid(X, 1, Y) + SPrint2
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 5 Then
                                            SPrint3 = RSet(Format(Val(Result), "00000"), posi3)
                                            XA = Mid(X, 1, Y) + SPrint3
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 6 Then
                                            SPrint4 = RSet(Format(Val(Result), "000000"), posi4)
                                            XA = Mid(X, 1, Y) + SPrint4
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 7 Then
                                            SPrint5 = RSet(Format(Val(Result), "0000000"), posi5)
                                            XA = Mid(X, 1, Y) + SPrint5
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 8 Then
                                            SPrint6 = RSet(Format(Val(Result), "00000000"), posi6)
                                            XA = Mid(X, 1, Y) + SPrint6
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 9 Then
                                            SPrint7 = RSet(Format(Val(Result), "000000000"), posi7)
                                            XA = Mid(X, 1, Y) + SPrint7
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 10 Then
                                            SPrint8 = RSet(Format(Val(Result), "0000000000"), posi8)
                                            XA = Mid(X, 1, Y) + SPrint8
                                            ArrC(PosNo) = XA
                                        Else
                                            SPrint3 = RSet(Format(Val(Result), "00000"), posi3)
                                            XA = Mid(X, 1, Y) + SPrint3
                                            ArrC(PosNo) = XA
                                        End If
                                    Next io
                                End If

                            End If
                        Next k
                    Else

                        ' The other path uses the product pno with masks from 4 to 18 digits. For
                        ' any other size it appends PrdPno exactly as read.
                        For k = 1 To I - 1
                            If k = dset Then
                                Dim X, XA As Object
                                Dim ABYY As Integer
                                PosNo = k
                                X = ArrA(k)
                                ABYY = Len(X)

                                For Y = ABYY To 1 Step -1
                                    If Mid(X, Y, 1) = "," Then Exit For
                                Next Y

                                If posi = 4 Then
                                    SPrint2 = RSet(Format(PrdPno, "0000"), posi2)
                                    XA = Mid(X, 1, Y) + SPrint2
                                    ArrC(k) = XA
                                ElseIf posi = 5 Then
                                    SPrint3 = RSet(Format(PrdPno, "00000"), posi3)
                                    XA = Mid(X, 1, Y) + SPrint3
                                    ArrC(k) = XA
                                ElseIf posi = 6 Then
                                    SPrint4 = RSet(Format(PrdPno, "000000"), posi4)
                                    XA = Mid(X, 1, Y) + SPrint4
                                    ArrC(k) = XA
                                ElseIf posi = 7 Then
                                    SPrint5 = RSet(Format(PrdPno, "0000000"), posi5)
                                    XA = Mid(X, 1, Y) + SPrint5
                                    ArrC(k) = XA
                                ElseIf posi = 8 Then
                                    SPrint6 = RSet(Format(PrdPno, "00000000"), posi6)
                                    XA = Mid(X, 1, Y) + SPrint6
                                    ArrC(k) = XA
                                ElseIf posi = 9 Then
                                    SPrint7 = RSet(Format(PrdPno, "000000000"), posi7)
                                    XA = Mid(X, 1, Y) + SPrint7
                                    ArrC(k) = XA
                                ElseIf posi = 10 Then
                                    SPrint8 = RSet(Format(PrdPno, "0000000000"), posi8)
                                    XA = Mid(X, 1, Y) + SPrint8
                                    ArrC(k) = XA
                                ElseIf posi = 11 Then
                                    SPrint9 = RSet(Format(PrdPno, "00000000000"), posi9)
                                    XA = Mid(X, 1, Y) + SPrint9
                                    ArrC(k) = XA
                                ElseIf posi = 12 Then
                                    SPrint12 = RSet(Format(PrdPno, "000000000000"), posi12)
                                    XA = Mid(X, 1, Y) + SPrint12
                                    ArrC(k) = XA
                                ElseIf posi = 13 Then
                                    SPrint13 = RSet(Format(PrdPno, "0000000000000"), priii)
                                    XA = Mid(X, 1, Y) + SPrint13
                                    ArrC(k) = XA
                                ElseIf posi = 14 Then
                                    SPrint14 = RSet(Format(PrdPno, "00000000000000"), posi14)
                                    XA = Mid(X, 1, Y) + SPrint14
                                    ArrC(k) = XA
                                ElseIf posi = 15 Then
                                    SPrint15 = RSet(Format(PrdPno, "000000000000000"), posi15)
                                    XA = Mid(X, 1, Y) + SPrint15
                                    ArrC(k) = XA
                                ElseIf posi = 16 Then
                                    SPrint16 = RSet(Format(PrdPno, "0000000000000000"), posi16)
                                    XA = Mid(X, 1, Y) + SPrint16
                                    ArrC(k) = XA
                                ElseIf posi = 17 Then
                                    SPrint17 = RSet(Format(PrdPno, "00000000000000000"), posi17)
                                    XA = Mid(X, 1, Y) + SPrint17
                                    ArrC(k) = XA
                                ElseIf posi = 18 Then
                                    SPrint18 = RSet(Format(PrdPno, "000000000000000000"), posi18)
                                    XA = Mid(X, 1, Y) + SPrint18
                                    ArrC(k) = XA
                                Else
                                    ' A size outside 4 to 18 writes PrdPno with no mask and no
                                    ' width.
                                    XA = Mid(X, 1, Y) + PrdPno
                                    ArrC(k) = XA
                                End If

                                If RsPrintStyle.Fields("page2").Value = True Then
                                    For io = 1 To RsPrintStyle.Fields("page2pos").Value
                                        PosNo = PosNo + RsPrintStyle.Fields("page2posline").Value
                                        X = ArrA(PosNo)
                                        ABYY = Len(X)

                                        For Y = ABYY To 1 Step -1
                                            If Mid(X, Y, 1) = "," Then Exit For
                                        Next Y

                                        If posi = 4 Then
                                            SPrint2 = RSet(Format(PrdPno, "0000"), posi2)
                                            XA = Mid(X, 1, Y) + SPrint2
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 5 Then
                                            SPrint3 = RSet(Format(PrdPno, "00000"), posi3)
                                            XA = Mid(X, 1, Y) + SPrint3
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 6 Then
                                            SPrint4 = RSet(Format(PrdPno, "000000"), posi4)
                                            XA = Mid(X, 1, Y) + SPrint4
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 7 Then
                                            SPrint5 = RSet(Format(PrdPno, "0000000"), posi5)
                                            XA = Mid(X, 1, Y) + SPrint5
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 8 Then
                                            SPrint6 = RSet(Format(PrdPno, "00000000"), posi6)
                                            XA = Mid(X, 1, Y) + SPrint6
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 9 Then
                                            SPrint7 = RSet(Format(PrdPno, "000000000"), posi7)
                                            XA = Mid(X, 1, Y) + SPrint7
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 10 Then
                                            SPrint8 = RSet(Format(PrdPno, "0000000000"), posi8)
                                            XA = Mid(X, 1, Y) + SPrint8
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 11 Then
                                            SPrint9 = RSet(Format(PrdPno, "00000000000"), posi9)
                                            XA = Mid(X, 1, Y) + SPrint9
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 12 Then
                                            SPrint12 = RSet(Format(PrdPno, "000000000000"), posi12)
                                            XA = Mid(X, 1, Y) + SPrint12
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 13 Then
                                            SPrint13 = RSet(Format(PrdPno, "0000000000000"), priii)
                                            XA = Mid(X, 1, Y) + SPrint13
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 14 Then
                                            SPrint14 = RSet(Format(PrdPno, "00000000000000"), posi14)
                                            XA = Mid(X, 1, Y) + SPrint14
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 15 Then
                                            SPrint15 = RSet(Format(PrdPno, "000000000000000"), posi15)
                                            XA = Mid(X, 1, Y) + SPrint15
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 16 Then
                                            SPrint16 = RSet(Format(PrdPno, "0000000000000000"), posi16)
                                            XA = Mid(X, 1, Y) + SPrint16
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 17 Then
                                            SPrint17 = RSet(Format(PrdPno, "00000000000000000"), posi17)
                                            XA = Mid(X, 1, Y) + SPrint17
                                            ArrC(PosNo) = XA
                                        ElseIf posi = 18 Then
                                            SPrint18 = RSet(Format(PrdPno, "000000000000000000"), posi18)
                                            XA = Mid(X, 1, Y) + SPrint18
                                            ArrC(PosNo) = XA
                                        Else
                                            XA = Mid(X, 1, Y) + PrdPno
                                            ArrC(PosNo) = XA
                                        End If
                                    Next io
                                End If

                            End If
                        Next k

                    End If
                End If
                ''--------------------------------ProductCodePrint End-------------------------------------

                For k = 1 To I - 1
                    ' Each filled template is written line by line at column 1, once per detail
                    ' line. The label count is carried only inside the qty line.
                    Print(1, TAB(1), ArrC(k))
                Next k
                ' Advancing the detail cursor inside the header loop means every selected detail
                ' line of a header is printed before moving to the next header.
                RsTrnDtl.MoveNext()
            Loop
            RsPurchase.MoveNext()
        Loop
        ' After all headers, one extra carriage return is written, and then both the template and
        ' output files are closed.
        Print(1, vbCr)
        FileClose(3)
        FileClose(1)

        ' The print dialog opens only after the output file is closed, so the file is complete by
        ' then.
        PrintDialog.ShowDialog()
    End Function

    ''' <summary>
    ''' Turns a comma-separated string into a list for an SQL IN clause. Bare numbers pass through
    ''' unquoted, and everything else becomes a single-quoted literal with any embedded quotes
    ''' doubled.
    ''' </summary>
    Private Function InListValues(ByVal List As String) As String
        Dim Items() As String = Split(List, ",")
        For n As Integer = 0 To UBound(Items)
            Dim Item As String = Trim(Items(n))
            ' An item already wrapped in single quotes is unwrapped and its doubled quotes are
            ' collapsed, so it is not quoted twice when it is re-quoted below.
            If Len(Item) >= 2 AndAlso Left(Item, 1) = "'" AndAlso Right(Item, 1) = "'" Then
                Item = Replace(Mid(Item, 2, Len(Item) - 2), "''", "'")
            ElseIf Len(Item) >= 2 AndAlso Left(Item, 1) = Chr(34) AndAlso Right(Item, 1) = Chr(34) Then
                Item = Mid(Item, 2, Len(Item) - 2)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(Item, "^-?\d+(\.\d+)?$") Then
                Items(n) = Item
                Continue For
            End If
            ' Every other item gets single quotes with internal quotes doubled. An empty item
            ' becomes '', and since Split on an empty string returns one empty element, an empty
            ' List gives ''.
            Items(n) = "'" & Replace(Item, "'", "''") & "'"
        Next n
        ' For example, "12, 'O''Neil', abc" comes back as "12,'O''Neil','abc'". The 12 stays bare,
        ' O'Neil is unwrapped and re-quoted, and abc is wrapped.
        Return Join(Items, ",")
    End Function
End Module
