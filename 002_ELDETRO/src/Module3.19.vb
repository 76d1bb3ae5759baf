' Builds a text file of label print commands for the detail lines of purchase or transfer-in
' documents, then opens the print dialog. Settings come from the distributionparameter and
' distributionpara rows named by RecNm, and from a template file whose lines are copied fresh for
' each label. Detail rows are first expanded into temp4 over a separate connection, one row per
' label. temp4 is then read back under the detail column names, and each enabled field overwrites
' its configured template line after the line's last comma. With page2 on, one pass also fills the
' following template lines from the next page2pos rows and then steps the cursor back; the file
' named in pms.PFile is closed before the dialog opens.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Partial Module Module3

    ''' <summary>
    ''' RecNm selects the settings rows. P_Sno and Pno1 are placed unquoted inside SQL IN lists, so
    ''' each must already be a comma-separated list of literals; an empty Pno1 takes every product
    ''' of those documents. P_Type "1" reads the purchase tables and any other value reads the
    ''' transfer-in tables. A nonzero R_Qty fixes how many labels each detail line gets in place of
    ''' its own quantities.
    ''' </summary>
    Function PrintLabelPurchase301_Batch(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' From here on any failing statement is skipped and execution carries on with the next
        ' one. A missing field or a failed query therefore does not stop the run; the affected
        ' variable keeps its earlier value, or stays empty.
        On Error Resume Next
        Dim Ws As String = String.Empty
        Dim Pl As Integer = 25
        Dim PD As String = String.Empty
        Dim PR As String = String.Empty
        Dim Ptext As String = String.Empty
        Dim MFGR As String = String.Empty
        Dim PQ As String = String.Empty
        Dim PackSize As Integer = 4
        Dim PLNAME As String = String.Empty
        Dim PLPACK As Integer = 5
        Dim Pmrp As String = String.Empty
        Dim Plmrp As Integer = 6
        Dim Preplace As String = String.Empty
        Dim Plreplace As Integer = 7
        Dim PT As String = String.Empty
        ' Ans is used below as a padding width. It makes rates and the 8-wide product code exactly
        ' 8 characters long.
        Dim Ans As Integer = 8
        Dim MfgDateCol As String = String.Empty
        Dim plmfgdatecol As Integer = 9
        Dim Pbatchno As String = String.Empty
        Dim Plbatchno As Integer = 10
        Dim pGodownName As String = String.Empty
        Dim plgodownname As Integer = 11
        Dim Pboxed As String = String.Empty
        ' plboxed is the padding width used for the 13-wide product code.
        Dim plboxed As Integer = 13

        ' BillPrint keeps the template lines as read, from index 1 upward with 0 unused. PrintBill
        ' is the working copy that each label rewrites. Both hold indexes 0 to 100, so a template
        ' longer than 100 lines does not fit.
        Dim BillPrint(100) As Object
        Dim PrintBill(100) As Object
        Dim fileline As String = String.Empty
        Dim MRSST As New ADODB.Recordset
        Dim RMRST As New ADODB.Recordset
        Dim Arr(20) As Integer
        Dim ColArr(20) As String
        Dim MR1ST As New ADODB.Recordset
        Dim PPrintName As String = String.Empty
        Dim RSCNTT As New ADODB.Recordset
        Dim RSPARA As New ADODB.Recordset

        ' Single quotes in RecNm are doubled so that the name stays one SQL string literal. Cursor
        ' type 3 is a static ADO cursor, which supplies RecordCount and allows the MovePrevious
        ' calls used later.
        RSCNTT.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3, -1)
        RSPARA.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3, -1)

        ' With no distributionparameter row there are no column positions or flags to work from.
        ' The function leaves before any file or temp4 change is made.
        If RSCNTT.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        ' Para reads the same distributionpara row as RSPARA, but only for its name and style.
        ' When no row exists, ParaRecNm stays empty and TType stays 1.
        Dim Para As New ADODB.Recordset
        Dim ParaRecNm As Object
        Dim TType As Object
        ParaRecNm = ""
        TType = 1
        Para.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3, -1)
        Dim Gino As Object
        Gino = 0
        Gino = Para.RecordCount
        ' ParaRecNm is compared later with RecNm, trimmed and case-insensitive. That match gates
        ' the distributionpara-driven fields (print name, group, rack) and the MfgPrintStyle
        ' choice, so without a row those fields are skipped unless RecNm is itself blank.
        If Gino > 0 Then
            ParaRecNm = Para.Fields("recordname").Value
            TType = Para.Fields("MfgPrintStyle").Value
        End If
        Dim Pu As Object
        Dim STC As Object
        ' The document kind picks both the header table (Pu) and its detail table (STC). Every
        ' later query on documents goes through these two names.
        If P_Type = "1" Then
            Pu = "Purchase"
            STC = "purchasedetail"
        Else
            Pu = "TransferIn"
            STC = "transferindetail"
        End If

        ' The header rows only confirm that the documents exist. If none match the sno list, the
        ' function exits before the template is read or an output file is made.
        MRSST.Open("select  " & Pu & ".* from " & Pu & " where sno in (" & P_Sno & ") order by val(sno)", pms.G_Con, 3, -1)
        If MRSST.RecordCount > 0 Then
            MRSST.MoveFirst()
        Else
            Exit Function
        End If
        Dim Ic As Object
        Dim Cnt As Object
        Dim BC As Object
        Dim QS As Object
        Dim SER As Object
        Dim Rate2 As Object
        Dim MrpRate As Object
        Dim SaleRate As Object
        Dim Billedrate As Object
        Dim Pname As Object
        Dim TotQ As Object
        Dim Size As Object
        Dim HDLN As Object
        Dim SIZE2 As Object
        Dim Fold As Object
        Dim w As Object
        Dim REJQTY As Object
        ' Field line1 holds the template file name, which is appended directly to WAreaAppPath.
        Dim ASDFGH As Object = LTrim(RTrim(RSCNTT.Fields("line1").Value))
        Dim RT As Object
        Dim MfgName As Object
        Dim K As Integer
        Dim Sp As Integer
        Dim J As Integer
        Ic = 1
        ' Each template line is trimmed and stored from index 1, and Ic ends one past the last
        ' line. For example, a 6-line template leaves Ic = 7, so the loops below run K from 1 to
        ' 6.
        FileOpen(3, WAreaAppPath + ASDFGH, OpenMode.Input)
        While Not EOF(3)
            fileline = LineInput(3)
            HDLN = 1
            BillPrint(Ic) = LTrim(RTrim(fileline))
            Ic = Ic + 1
        End While
        Do
            ' Tries random names of the form \T + number + day of month + .txt. For instance, 4271
            ' drawn on day 9 gives "\T42719.txt", because Str adds a leading space that LTrim
            ' removes.
            Size = Int((99999 * Rnd()) + 1)
            pms.PFile = "\T" & LTrim(Str(Size)) & Now.Day & ".txt"
            ' An existing file of that name is shown in a message box and another number is drawn.
            ' The loop ends only when the name is free.
            If Dir(WAreaAppPath & pms.PFile) <> "" Then
                MsgBox(pms.PFile)
            Else : Exit Do
            End If
        Loop
        ' File number 1 receives every generated command line until it is closed after the main
        ' loop.
        FileOpen(1, WAreaAppPath & pms.PFile, OpenMode.Output)
        Dim RES As New ADODB.Recordset
        Dim CON1 As New ADODB.Connection
        ' temp4 is filled over its own connection and emptied first, so only this run's rows are
        ' read back. The rows are later read through pms.G_Con after CON1 is closed.
        CON1.Open(pms.ADOStrcnn)
        CON1.Execute("delete from temp4")
        Dim wwrt As New ADODB.Recordset
        If RMRST.State = ADODB.ObjectStateEnum.adStateOpen Then RMRST.Close()
        If Pno1 = "" Then
            RMRST.Open("select " & STC & ".* from " & STC & " where sno in (" & P_Sno & ")", pms.G_Con, 3, -1)
        Else
            RMRST.Open("select " & STC & ".* from " & STC & " where sno in (" & P_Sno & ") AND " & STC & ".pno1 in (" & Pno1 & ")", pms.G_Con, 3, -1)
        End If
        ' RMRST now holds the chosen detail lines. Each one becomes a batch of identical temp4
        ' rows below.
        If RMRST.RecordCount > 0 Then RMRST.MoveFirst()
        Dim ProdNo As Object
        Dim Billedqty As Object
        Dim MRP1 As Object
        Dim SERATE As Object
        Dim TERATE As Object
        ProdNo = 0
        Billedqty = 0
        MRP1 = 0
        SERATE = 0
        TERATE = 0
        Dim BatchNo As Object
        Dim m_Batchno As Object = ""
        Dim ExpDate As Object = ""
        Dim mfgDate As Object = ""
        Dim MfgBy As Object = ""
        While Not RMRST.EOF()
            ProdNo = RMRST.Fields("pno1").Value
            ' The label count of a line adds its billed, free and replacement quantities.
            Billedqty = RMRST.Fields("qtybilled").Value + RMRST.Fields("qtyfree").Value + RMRST.Fields("qtyrepl").Value
            MRP1 = RMRST.Fields("mrp").Value
            SERATE = RMRST.Fields("salerate").Value
            TERATE = RMRST.Fields("traderate").Value
            m_Batchno = RMRST.Fields("batchno").Value
            ExpDate = RMRST.Fields("expdate").Value
            mfgDate = RMRST.Fields("mfgdate").Value
            MfgBy = RMRST.Fields("MfgBy").Value
            ' For example, qtybilled 10, qtyfree 2 and qtyrepl 0 give 12 temp4 rows when R_Qty is
            ' 0. An R_Qty of 3 gives 3 rows for that line and for each other selected line as
            ' well.
            If R_Qty <> 0 Then RT = Val(R_Qty) Else RT = Billedqty
            For Cnt = 1 To RT
                Dim InsStr As Object
                ' Batch and MfgBy have their quotes doubled. The two dates are concatenated using
                ' their default string form. double2 is stored as 1 and is not read back.
                InsStr = "insert into temp4(InvNo,string1,string2,string3,double1,double2,double3,double4,double5) values ('" & Replace(m_Batchno & "", "'", "''") & "','" & ExpDate & "','" & mfgDate & "','" & Replace(MfgBy & "", "'", "''") & "'," & ProdNo & ",1," & MRP1 & "," & SERATE & "," & TERATE & ")"
                CON1.Execute(InsStr)
            Next Cnt
            RMRST.MoveNext()
        End While
        CON1.Close()
        RMRST.Close()

        Dim StrSchemo As Object
        ' The aliases give temp4's columns the same names as the detail table, so the label code
        ' below reads batchno, mrp and the others just as it would from a detail row.
        StrSchemo = "select InvNo as batchno,string1 as expdate,string2 as mfgdate,string3 as MfgBy, double1 as pno1,double3 as mrp,double4 as salerate,double5 as traderate FROM temp4"
        RMRST.Open(StrSchemo, pms.G_Con, 3, -1)
        wwrt.Open("select count(invno) as tt from temp4", pms.G_Con, 3, -1)
        Dim TMMT As Object = 0
        TMMT = wwrt.Fields("tt").Value
        Dim SRLNO As Object
        SRLNO = 0
        TMMT = TMMT - 1

        RMRST.MoveFirst()

        ' Each pass builds one set of template lines and prints it. With page2 on, that set also
        ' carries the values of up to page2pos following rows.
        While Not RMRST.EOF
            ' The template is copied fresh so that substitutions made for the previous label do
            ' not carry over to lines this label leaves untouched.
            For BC = 1 To (Ic - 1)
                PrintBill(BC) = BillPrint(BC)
            Next
            Dim MaxLine As Object
            Rate2 = 0
            ProdNo = RMRST.Fields("pno1").Value
            ' MaxLine is the number of extra rows that one pass places on consecutive template
            ' lines when page2 is on.
            MaxLine = RSCNTT.Fields("page2pos").Value
            Dim recordNameValue As Object

            ' Size here is the product code print size. It decides below whether the barcode text
            ' gets split at 12 characters.
            Size = RSCNTT.Fields("productcodeprintsize").Value
            If RES.State = 1 Then RES.Close()
            ' RES is queried again for the product of the current temp4 row and supplies the name,
            ' print name, pno, group and rack.
            RES.Open("select * from product where pno1=" & ProdNo, pms.G_Con, 3, -1)
            Pname = RTrim(RES.Fields("pname").Value)
            PPrintName = RTrim(RES.Fields("ProductPrintName").Value)
            HDLN = RES.Fields("pno").Value
            SIZE2 = RES.Fields("groupname").Value
            Fold = ""
            Fold = RES.Fields("Rack").Value
            ' The maker text depends on MfgPrintStyle only when RecNm matches the distributionpara
            ' row. Style 2 uses the product's mfg, style 3 prefers the row's MfgBy and falls back
            ' to the product's mfg, and every other case prints the fixed line2 text.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ParaRecNm))) Then
                If TType = 2 Then
                    MfgName = ""
                    If IsDBNull(RES.Fields("mfg").Value) = False Then
                        MfgName = RTrim(RES.Fields("mfg").Value)
                    Else
                        MfgName = ""
                    End If
                ElseIf TType = 3 Then
                    MfgName = ""
                    If Not IsDBNull(RMRST.Fields("MfgBy").Value) Then MfgName = LTrim(RTrim(RMRST.Fields("MfgBy").Value))
                    If MfgName = "" Then
                        If IsDBNull(RES.Fields("mfg").Value) = False Then
                            MfgName = RTrim(RES.Fields("mfg").Value)
                        Else
                            MfgName = ""
                        End If
                    End If
                Else
                    MfgName = RTrim(RSCNTT.Fields("line2").Value)
                End If
            Else
                MfgName = RTrim(RSCNTT.Fields("line2").Value)
            End If
            BatchNo = RTrim(RMRST.Fields("batchno").Value)
            ' Each temp4 row is one label, so RT is reset to 1. RT is the count that the quantity
            ' field prints below.
            RT = 1
            MrpRate = RMRST.Fields("mrp").Value
            SaleRate = RMRST.Fields("salerate").Value
            Rate2 = RMRST.Fields("traderate").Value
            ' The expiry date is formatted with the expdateformat pattern only when the expiry
            ' field is enabled. Otherwise ExpDate keeps the last value read in the expansion loop.
            If RSCNTT.Fields("expdate").Value = True Then
                ExpDate = " "
                Dim Exp As Object
                Exp = RMRST.Fields("expdate").Value
                ExpDate = Format(Exp, RTrim(RSCNTT.Fields("expdateformat").Value))
            End If
            If RSCNTT.Fields("mfgdate").Value = True Then
                mfgDate = " "
                Dim Mfg As Object
                Mfg = RMRST.Fields("mfgdate").Value
                ' The manufacturing date is formatted with the same expdateformat pattern as the
                ' expiry date.
                mfgDate = Format(Mfg, RTrim(RSCNTT.Fields("expdateformat").Value))
            End If

            ' The barcode text is chosen by the barcodeactive parameter. Cases 1 and the default
            ' use pno alone; 2 uses MRP and pno1; 3 joins MRP and batch, then two spaces and pno1;
            ' 5, -5 and 6 use batch then pno; 7 and -7 use pno then batch.
            If RSCNTT.Fields("sno").Value = True Then
                Dim SnoCol As Object
                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(HDLN)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(Str(MrpRate)) & " " & LTrim(Str(ProdNo))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(Str(MrpRate)) & LTrim(RTrim(BatchNo)) & "  " & LTrim(Str(ProdNo))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(RTrim(HDLN)) & " " & LTrim(RTrim(BatchNo))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(RTrim(HDLN)) & " " & LTrim(RTrim(BatchNo))
                Else
                    SnoCol = RSCNTT.Fields("snocol").Value
                    recordNameValue = LTrim(HDLN)
                End If
                ' Only the template line whose number equals snocol is rewritten here. With page2
                ' on, the lines right after it are rewritten as well.
                For K = 1 To Ic - 1
                    If K = SnoCol Then
                        QS = BillPrint(K)
                        ' The search walks back from the end of the line to the last comma. If the
                        ' line has no comma, Sp finishes at 0 and nothing of the template line is
                        ' kept.
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        ' When the code print size is 13 or more, the text is split after 12
                        ' characters around "!100". For example, "ABCDEFGHIJKLMN" becomes
                        ' "ABCDEFGHIJKL!100MN", and a text of 12 characters or fewer just gets
                        ' "!100" appended.
                        If Size >= 13 Then
                            ' Left(QS, Len(QS) - (Len(QS) - Sp) + 5) equals Left(QS, Sp + 5),
                            ' which keeps five characters after the last comma. For "A,B,12345XYZ"
                            ' that keeps "A,B,12345", then the value and a closing double quote
                            ' follow.
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp) + 5) & Left(recordNameValue, 12) & "!100" & Mid(recordNameValue, 13) & """"
                        Else
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp) + 5) & recordNameValue & """"
                        End If
                        PrintBill(K) = SER
                        ' For page2, the next MaxLine rows are read and their barcode text goes on
                        ' the template lines right after snocol.
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                ' When MoveNext reaches EOF, the values from the last real row are
                                ' kept, so the remaining slots repeat them.
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    ProdNo = RMRST.Fields("pno1").Value
                                    HDLN = RES.Fields("pno").Value
                                    MrpRate = RMRST.Fields("mrp").Value
                                    BatchNo = RTrim(RMRST.Fields("batchno").Value)

                                    If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(HDLN)
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(Str(MrpRate)) & " " & LTrim(Str(ProdNo))
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(Str(MrpRate)) & LTrim(RTrim(BatchNo)) & "  " & LTrim(Str(ProdNo))
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(HDLN))
                                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(RTrim(HDLN)) & " " & LTrim(RTrim(BatchNo))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(RTrim(HDLN)) & " " & LTrim(RTrim(BatchNo))
                                    Else
                                        SnoCol = RSCNTT.Fields("snocol").Value
                                        recordNameValue = LTrim(HDLN)
                                    End If
                                End If
                                ' K is moved forward by hand, so a field's page2 slots must be the
                                ' consecutive template lines directly after its configured line.
                                ' Those lines are then past the match inside the outer K loop.
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                If Size >= 13 Then
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp) + 5) & Left(recordNameValue, 12) & "!100" & Mid(recordNameValue, 13) & """"
                                Else
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp) + 5) & recordNameValue & """"
                                End If
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If
            ' The J loop moved the cursor MaxLine rows ahead and leaves J at MaxLine + 1, so w
            ' from 2 to J steps back the same count. For example, MaxLine 2 means two MoveNext
            ' calls, J = 3, then two MovePrevious calls back to the group's first row.
            If RSCNTT.Fields("page2").Value = True And RSCNTT.Fields("sno").Value = True And J > 0 Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If
            If RSCNTT.Fields("product").Value = True Then
                Dim PCol As Object
                PCol = RSCNTT.Fields("productcol").Value
                ' The product name is cut to productprintsize characters and handed to AlignCentre
                ' together with that width before it is placed on productcol.
                If GetParameterDataTable("productprintname", False, 0) = False Then
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        If Len(RES.Fields("ProductPrintName").Value) > 0 Then
                            Pname = AlignCentre(Mid(RES.Fields("ProductPrintName").Value, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                        Else
                            Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                        End If
                    Else
                        Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                    End If
                Else
                    Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                End If
                For K = 1 To Ic - 1
                    If K = PCol Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        ' Left(QS, Len(QS) - (Len(QS) - Sp)) is simply Left(QS, Sp): everything up
                        ' to and including the last comma. The quoted value then replaces whatever
                        ' followed it, so "X,Y,old" becomes X,Y,"name".
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & Pname & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    ' Slots for later rows take pname from RES as it currently
                                    ' stands, then apply the same truncate-and-centre step.
                                    Pname = RES.Fields("pname").Value
                                    If GetParameterDataTable("productprintname", False, 0) = False Then
                                        If GetParameterDataTable("productprintname", False, 0) = True Then
                                            If Len(RES.Fields("ProductPrintName").Value) > 0 Then
                                                Pname = AlignCentre(Mid(RES.Fields("ProductPrintName").Value, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                                            Else
                                                Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                                            End If
                                        Else
                                            Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                                        End If
                                    Else
                                        Pname = AlignCentre(Mid(Pname, 1, RSCNTT.Fields("productprintsize").Value), RSCNTT.Fields("productprintsize").Value)
                                    End If
                                End If
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & Pname & """"
                                PrintBill(K) = SER
                            Next J

                        End If
                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("product").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If

            ' The separate print-name field is driven by distributionpara, so it applies only when
            ' RecNm matches that table's row.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ParaRecNm))) Then
                If RSPARA.Fields("ProductPrintName").Value = True Then
                    Dim Pn As Object
                    Pn = RSPARA.Fields("ProductPrintNameCol").Value
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        ' The print size is passed as text and converted implicitly to the number
                        ' that Mid needs. The name is centred only when the productprintname
                        ' parameter is on.
                        PPrintName = AlignCentre(Mid(PPrintName, 1, RSPARA.Fields("ProductPrintNamePrintSize").Value.ToString), RSPARA.Fields("ProductPrintNamePrintSize").Value.ToString)
                    End If
                    For K = 1 To Ic - 1
                        If K = Pn Then
                            QS = BillPrint(K)
                            For Sp = Len(QS) To 1 Step -1
                                If Mid(QS, Sp, 1) = "," Then Exit For
                            Next
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PPrintName & """"
                            PrintBill(K) = SER
                            If RSCNTT.Fields("page2").Value = True Then
                                For J = 1 To MaxLine
                                    RMRST.MoveNext()
                                    If RMRST.EOF = False Then
                                        PPrintName = RES.Fields("ProductPrintName").Value
                                        If GetParameterDataTable("productprintname", False, 0) = True Then
                                            PPrintName = AlignCentre(Mid(PPrintName, 1, RSPARA.Fields("ProductPrintNamePrintSize").Value.ToString), RSPARA.Fields("ProductPrintNamePrintSize").Value.ToString)
                                        End If
                                    End If
                                    K = K + 1
                                    QS = BillPrint(K)
                                    For Sp = Len(QS) To 1 Step -1
                                        If Mid(QS, Sp, 1) = "," Then Exit For
                                    Next
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PPrintName & """"
                                    PrintBill(K) = SER
                                Next J

                            End If
                        End If
                    Next K
                End If
                ' The cursor is stepped back the same number of rows that the print-name page2
                ' loop moved it forward.
                If RSCNTT.Fields("page2").Value = True And J > 0 And RSPARA.Fields("ProductPrintName").Value = True Then
                    For w = 2 To J
                        RMRST.MovePrevious()
                    Next
                End If
            End If


            ' The group name is cut to ProdgroupPrintsize characters without centring and written
            ' quoted on ProdgroupCol.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ParaRecNm))) Then
                If RSPARA.Fields("Prodgroup").Value = True Then
                    Dim Pn As Object
                    Pn = RSPARA.Fields("ProdgroupCol").Value
                    SIZE2 = Mid(SIZE2, 1, RSPARA.Fields("ProdgroupPrintsize").Value)
                    For K = 1 To Ic - 1
                        If K = Pn Then
                            QS = BillPrint(K)
                            For Sp = Len(QS) To 1 Step -1
                                If Mid(QS, Sp, 1) = "," Then Exit For
                            Next
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & SIZE2 & """"
                            PrintBill(K) = SER
                            If RSCNTT.Fields("page2").Value = True Then
                                For J = 1 To MaxLine
                                    RMRST.MoveNext()
                                    If RMRST.EOF = False Then SIZE2 = RES.Fields("groupname").Value
                                    K = K + 1
                                    QS = BillPrint(K)
                                    For Sp = Len(QS) To 1 Step -1
                                        If Mid(QS, Sp, 1) = "," Then Exit For
                                    Next
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & SIZE2 & """"
                                    PrintBill(K) = SER
                                Next J

                            End If
                        End If
                    Next K
                End If
                ' The cursor is rewound after the group page2 loop, in the same way as after the
                ' other fields.
                If RSCNTT.Fields("page2").Value = True And J > 0 And RSPARA.Fields("Prodgroup").Value = True Then
                    For w = 2 To J
                        RMRST.MovePrevious()
                    Next
                End If
            End If
            ' With page2, the batch is read again from the row the cursor was rewound to, without
            ' the RTrim applied elsewhere.
            If RSCNTT.Fields("page2").Value = True Then
                BatchNo = RMRST.Fields("batchno").Value
            End If
            If RSCNTT.Fields("batch").Value = True Then
                Dim BH As Object
                BH = RSCNTT.Fields("batchcol").Value
                ' The batch is cut to batchprintsize characters. Later page2 slots are trimmed and
                ' then cut the same way.
                BatchNo = Mid(BatchNo, 1, RSCNTT.Fields("batchprintsize").Value)
                For K = 1 To Ic - 1
                    If K = BH Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & BatchNo & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    BatchNo = RTrim(RMRST.Fields("batchno").Value)
                                    BatchNo = Mid(BatchNo, 1, RSCNTT.Fields("batchprintsize").Value)
                                End If
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & BatchNo & """"
                                PrintBill(K) = SER
                            Next J

                        End If
                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("batch").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If

            ' The maker text is cut to mfgprintsize and centred. Page2 slots repeat that same text
            ' because it is not read per row.
            If RSCNTT.Fields("mfg").Value = True Then
                Dim MG As Object
                MG = RSCNTT.Fields("mfgcol").Value
                MfgName = AlignCentre(Mid(MfgName, 1, RSCNTT.Fields("mfgprintsize").Value), RSCNTT.Fields("mfgprintsize").Value)
                For K = 1 To Ic - 1
                    If K = MG Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & MfgName & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                MfgName = AlignCentre(Mid(MfgName, 1, RSCNTT.Fields("mfgprintsize").Value), RSCNTT.Fields("mfgprintsize").Value)
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & MfgName & """"
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If

            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("mfg").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If
            ' With page2, the count is RT divided by MaxLine + 1, rounded up. RT is 1 here, so
            ' with MaxLine 2 the check 1 Mod 3 = 1 gives Int(1/3) + 1 = 1.
            If RSCNTT.Fields("page2").Value = True Then
                If (RT Mod (MaxLine + 1)) = 0 Then
                    Billedqty = Int(RT / (MaxLine + 1))
                Else
                    Billedqty = Int(RT / (MaxLine + 1)) + 1
                End If
            Else
                Billedqty = RT
            End If
            ' The quantity goes after the last comma without quotes, unlike the text fields.
            If RSCNTT.Fields("qty").Value = True Then
                Dim qt As Object
                qt = RSCNTT.Fields("qtycol").Value

                For K = 1 To Ic - 1
                    If K = qt Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        If RSCNTT.Fields("page2").Value = True Then
                            If RSCNTT.Fields("page2").Value = True Then
                                If (RT Mod (MaxLine + 1)) = 0 Then
                                    Billedqty = Int(RT / (MaxLine + 1))
                                Else
                                    Billedqty = Int(RT / (MaxLine + 1)) + 1
                                End If
                            Else
                                Billedqty = RT
                            End If
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & LTrim(RTrim(Billedqty))
                        Else
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & LTrim(RTrim(RT))
                        End If
                        J = 2
                        PrintBill(K) = SER
                    End If
                Next K
            End If
            ' With page2, the MRP is read again from the row the cursor was rewound to before
            ' formatting.
            If RSCNTT.Fields("page2").Value = True Then
                MrpRate = RMRST.Fields("mrp").Value
            End If
            If RSCNTT.Fields("mrp").Value = True Then
                Dim MP As Object
                MP = RSCNTT.Fields("mrpcol").Value
                Dim MrpPrint As Object
                ' A null mrpprint prefix is treated as empty text.
                MrpPrint = IIf(IsDBNull(RSCNTT.Fields("mrpprint").Value), "", RSCNTT.Fields("mrpprint").Value)
                ' The MRP is formatted with two decimals and left-justified in Ans characters. For
                ' example, 45.5 becomes "45.50" followed by three spaces.
                PT = LSet(VB6.Format(Val(MrpRate), "#####.00"), Ans)
                For K = 1 To Ic - 1
                    If K = MP Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & MrpPrint + PT & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    MrpRate = RMRST.Fields("mrp").Value
                                    ' Page2 slots right-justify the MRP instead. For example, 45.5
                                    ' becomes three spaces followed by "45.50".
                                    PT = RSet(VB6.Format(Val(MrpRate), "#####.00"), Ans)
                                End If
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & MrpPrint + PT & """"
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If

                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("mrp").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ParaRecNm))) Then
                ' The rack line joins RackPrintName and the product's Rack value, and applies only
                ' when RecNm matches the distributionpara row.
                If RSPARA.Fields("Rack").Value = True Then
                    Dim FG As Object
                    FG = RSPARA.Fields("RackCol").Value
                    Dim RackName As Object
                    RackName = LTrim(RTrim(RSPARA.Fields("RackPrintName").Value))
                    For K = 1 To Ic - 1
                        If K = FG Then
                            QS = BillPrint(K)
                            For Sp = Len(QS) To 1 Step -1
                                If Mid(QS, Sp, 1) = "," Then Exit For
                            Next
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & RackName + Fold & """"
                            PrintBill(K) = SER
                            If RSCNTT.Fields("page2").Value = True Then
                                For J = 1 To MaxLine
                                    RMRST.MoveNext()
                                    If RMRST.EOF = False Then
                                        Fold = RES.Fields("Rack").Value
                                    End If
                                    K = K + 1
                                    QS = BillPrint(K)
                                    For Sp = Len(QS) To 1 Step -1
                                        If Mid(QS, Sp, 1) = "," Then Exit For
                                    Next
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & RackName + Fold & """"
                                    PrintBill(K) = SER
                                Next J
                            End If
                        End If
                    Next K
                End If
                If RSCNTT.Fields("page2").Value = True And J > 0 And RSPARA.Fields("Rack").Value = True Then
                    For w = 2 To J
                        RMRST.MovePrevious()
                    Next
                End If
            End If
            If RSCNTT.Fields("mfgdate").Value = True Then
                Dim LM As Object
                LM = RSCNTT.Fields("mfgdatecol").Value
                Dim PrintText As Object
                PrintText = LTrim(RTrim(RSCNTT.Fields("mfgdateprint").Value))
                ' PT holds the date formatted earlier when the mfgdate flag was checked. PrintText
                ' is the fixed caption that is placed in front of it.
                PT = mfgDate
                For K = 1 To Ic - 1
                    If K = LM Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & PT & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                ' Page2 slots format each row's manufacturing date with
                                ' expdateformat. At EOF the previous text is kept.
                                If RMRST.EOF = False Then PT = VB6.Format(RMRST.Fields("mfgdate").Value, RTrim(RSCNTT.Fields("expdateformat").Value))
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & PT & """"
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("mfgdate").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If
            If RSCNTT.Fields("expdate").Value = True Then
                Dim LM As Object
                LM = RSCNTT.Fields("expdatecol").Value
                Dim PrintText As Object
                PrintText = LTrim(RTrim(RSCNTT.Fields("expdateprint").Value))
                ' The expiry line works the same way as the manufacturing date line, using
                ' expdatecol, expdateprint and the ExpDate text.
                PT = ExpDate
                For K = 1 To Ic - 1
                    If K = LM Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & PT & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then PT = VB6.Format(RMRST.Fields("expdate").Value, RTrim(RSCNTT.Fields("expdateformat").Value))
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & PT & """"
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("expdate").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If
            If RSCNTT.Fields("salerate").Value = True Then
                Dim LM As Object
                LM = RSCNTT.Fields("saleratecol").Value
                Dim PrintText As Object
                PrintText = RSCNTT.Fields("salerateprint").Value
                ' The sale rate is right-justified to Ans characters after its caption and a
                ' space. For example, 12.5 becomes three spaces followed by "12.50".
                PT = RSet(VB6.Format(Val(SaleRate), "#####.00"), Ans)
                For K = 1 To Ic - 1
                    If K = LM Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & " " & PT & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    SaleRate = RMRST.Fields("salerate").Value
                                End If
                                ' PT is rebuilt on every slot. At EOF it therefore repeats the
                                ' last row's rate.
                                PT = RSet(VB6.Format(Val(SaleRate), "#####.00"), Ans)
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & " " & PT & """"
                                PrintBill(K) = SER
                            Next J
                        End If

                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("salerate").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If

            If RSCNTT.Fields("traderate").Value = True Then
                Dim LM As Object
                LM = RSCNTT.Fields("traderatecol").Value
                Dim PrintText As Object
                PrintText = RSCNTT.Fields("traderateprint").Value
                ' Rate2 holds the trade rate of the current row and is formatted the same way as
                ' the sale rate.
                PT = RSet(VB6.Format(Val(Rate2), "#####.00"), Ans)
                For K = 1 To Ic - 1
                    If K = LM Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & " " & PT & """"
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    PT = RSet(VB6.Format(RMRST.Fields("traderate").Value, "#####.00"), Ans)
                                End If
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PrintText & " " & PT & """"
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If
            If RSCNTT.Fields("page2").Value = True And J > 0 And RSCNTT.Fields("traderate").Value = True Then
                For w = 2 To J
                    RMRST.MovePrevious()
                Next
            End If
            ' HDLN is refreshed from RES before the product code is formatted.
            If RSCNTT.Fields("page2").Value = True And Not RMRST.EOF Then
                HDLN = RES.Fields("pno").Value
            End If
            Dim PQT As Object
            PQT = ""
            If RSCNTT.Fields("productcode").Value = True Then
                Dim UP As Object
                UP = RSCNTT.Fields("productcodecol").Value
                Size = RSCNTT.Fields("productcodeprintsize").Value
                ' The code print size picks the format. 13 pads pno to five digits and
                ' right-justifies it to 13 characters, 8 does the same to 8 characters, and any
                ' other size prints pno unchanged. For example, pno 42 becomes "00042" with 8
                ' spaces before it at size 13.
                If Size = 13 Then
                    Pboxed = RSet(VB6.Format(HDLN, "00000"), plboxed)
                ElseIf Size = 8 Then
                    PT = RSet(VB6.Format(HDLN, "00000"), Ans)
                Else
                    PQT = HDLN
                End If
                For K = 1 To Ic - 1
                    If K = UP Then
                        QS = BillPrint(K)
                        For Sp = Len(QS) To 1 Step -1
                            If Mid(QS, Sp, 1) = "," Then Exit For
                        Next
                        If Size = 13 Then
                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & Pboxed & """"
                        Else
                            If Size = 8 Then
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PT & """"
                            Else
                                SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PQT & """"
                            End If
                        End If
                        PrintBill(K) = SER
                        If RSCNTT.Fields("page2").Value = True Then
                            For J = 1 To MaxLine
                                RMRST.MoveNext()
                                If RMRST.EOF = False Then
                                    HDLN = RES.Fields("pno").Value
                                    If Size = 13 Then
                                        Pboxed = RSet(VB6.Format(HDLN, "00000"), plboxed)
                                    Else
                                        If Size = 8 Then
                                            PT = RSet(VB6.Format(HDLN, "00000"), Ans)
                                        Else
                                            PQT = HDLN
                                        End If
                                    End If
                                    If Size = 13 Then
                                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & Pboxed & """"
                                    Else
                                        If Size = 8 Then
                                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PT & """"
                                        Else
                                            SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PQT & """"
                                        End If
                                    End If
                                End If
                                K = K + 1
                                QS = BillPrint(K)
                                For Sp = Len(QS) To 1 Step -1
                                    If Mid(QS, Sp, 1) = "," Then Exit For
                                Next
                                If Size = 13 Then
                                    SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & Pboxed & """"
                                Else
                                    If Size = 8 Then
                                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PT & """"
                                    Else
                                        SER = Left(QS, Len(QS) - (Len(QS) - Sp)) & """" & PQT & """"
                                    End If
                                End If
                                PrintBill(K) = SER
                            Next J
                        End If
                    End If
                Next K
            End If

            ' Each finished line is written from column 1, followed by a line break, so the output
            ' keeps the template's line order.
            For K = 1 To Ic - 1
                Print(1, TAB(1), PrintBill(K))
            Next
            ' When the cursor is already past the end, Continue While re-tests the loop condition,
            ' which then ends the loop.
            If Not RMRST.EOF Then
                RMRST.MoveNext()
            Else
                Continue While
            End If
            If RMRST.EOF And RSCNTT.Fields("page2").Value = True Then RMRST.MovePrevious()
        End While
        ' A final carriage return follows the last label's lines.
        Print(1, Chr(13))
        ' Both files are closed before the dialog is shown, so the output file is complete on disk
        ' when the dialog opens.
        FileClose(3)
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()

    End Function
End Module
