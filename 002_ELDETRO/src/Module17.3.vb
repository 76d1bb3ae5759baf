' Imports data from a folder of dBase IV files into the application's tables in three passes,
' after the user confirms and picks the folder. First, each cmp row becomes a new Mytable3 entry
' with accounttype 2, and each hdp row whose cpcd equals that row's ac_cd becomes a Mytable8 row,
' with a Mytable7 group created when Seek finds none. Second, product rows whose pname matches an
' hdp description that has batch_fl rows get batch rows on Mytable2 and Mytable319, and the
' opening flag is set. Third, each hd_fl row becomes a Mytable3 entry with accounttype 1. New
' codes continue from the current maxima held in NewBillNo and X6.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Module17
    Public Sub OpenTableRanchi_Galnovel()
        ' Any runtime error is skipped and the next statement runs, so a failed open, seek or
        ' update does not stop the import.
        On Error Resume Next
        Dim ZId As Integer
        Dim X6 As Integer
        Dim Pc As String = String.Empty
        Dim pactual As Integer
        Dim pno2 As Integer
        Dim ml, qty, noof, POs As Integer
        Dim Pck As String = String.Empty
        Dim Pcode As String = String.Empty
        Dim PRs As New ADODB.Recordset
        Dim PName As String = String.Empty
        Dim sno As Integer
        Dim ParaG As Integer
        Dim NewBillNo As Object
        Dim loc_cmpcode As String = String.Empty
        Dim fl_js As String = String.Empty
        Dim fl_j As String = String.Empty
        Dim fonj As String = String.Empty
        Dim ponj As String = String.Empty
        Dim DBPath As String = String.Empty
        Dim FNo As String = String.Empty
        Dim RR As MsgBoxResult
        Dim Rs8h, rs3H As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Xcn As New ADODB.Recordset
        Dim cpc As New ADODB.Recordset
        Dim fhr As New ADODB.Recordset


        RR = MsgBox("Convert Data ? ", vbYesNo + vbInformation + vbDefaultButton2)
        If RR = vbNo Then
            Exit Sub
        End If
        MDIForm1.Picture1.Visible = False
        MDIForm1.Timer1.Enabled = False
        MDIForm1.Timer2.Enabled = False
        ' The Seek on cpcd inside the product loop uses this index; it is set back to "group1"
        ' once all three passes have finished.
        Mytable7.Index = "group2"


        Dim FLDLG As New FolderBrowserDialog()

        ' The dialog result is not checked; a cancelled dialog leaves SelectedPath empty, and the
        ' next check exits.
        FLDLG.ShowDialog()
        DBPath = FLDLG.SelectedPath

        If DBPath = "" Then Exit Sub

        Dim DBF As String
        DBF = ""
        Dim CMS As New ADODB.Connection
        ' With the Jet dBase IV provider the folder is the data source and each .dbf file in it is
        ' read as a table, so hdp, cmp, batch_fl and hd_fl are all reached through CMS.
        DBF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & ";Extended Properties=dBase IV"
        CMS = New ADODB.Connection
        CMS.Open(DBF)


        fl_js = "hdp"
        fl_j = "batch_fl"
        fonj = "hd_fl"
        ponj = "cmp"

        ' Static cursors report a real RecordCount, which sets the progress bar maximum and guards
        ' the loops.
        cpc.Open("select " & fl_js & ".* from " & fl_js & "", CMS, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        Xcn = New ADODB.Recordset
        Xcn.Open("select * from cmp", CMS, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        ' Product numbers continue from the current maximum pno1: with a maximum of 250 the first
        ' new row gets 251, and with no rows (Null) it gets 1.
        Rs8h = Db.OpenRecordset("select max(product.pno1) as sn from product ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(Rs8h.Fields("SN").Value) Then
            NewBillNo = 1
        Else
            NewBillNo = Rs8h.Fields("SN").Value + 1
        End If

        pactual = 1
        If Xcn.RecordCount > 0 Then

            Wait.Show()
            Wait.ProgressBar1.Minimum = 0
            Wait.ProgressBar1.Maximum = Xcn.RecordCount
            Wait.ProgressBar1.Update()
            Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."

            Wait.Command1.Update()

            Xcn.MoveFirst()
            ' When Mytable3 has no records X6 stays 0, so the first new code is 1; with records
            ' and a maximum of 40 the codes run 41, 42 and so on, and a Null maximum starts them
            ' at 12.
            If Mytable3.RecordCount > 0 Then

                rs3H = Db.OpenRecordset("select max(party.pcode) as ptot from party", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(rs3H.Fields("pTot").Value) Then
                    X6 = rs3H.Fields("pTot").Value
                Else
                    X6 = 11
                End If

            End If
            Do While Xcn.EOF = False

                Wait.ProgressBar1.Value = Wait.ProgressBar1.Value + 1
                Wait.ProgressBar1.Update()

                Mytable3.AddNew()
                X6 = X6 + 1
                Mytable3.Fields("pcode").Value = X6
                Mytable3.Fields("accounttype").Value = 2
                Mytable3.Fields("pname").Value = Xcn.Fields("des").Value

                ' The description is kept so that each product matched to this row records it as
                ' mfg.
                PName = Xcn.Fields("des").Value

                Mytable3.Update()

                ' cpc is rewound for every cmp row, so the whole hdp list is scanned once per cmp
                ' row.
                If cpc.RecordCount > 0 Then cpc.MoveFirst()

                Do While cpc.EOF = False

                    loc_cmpcode = cpc.Fields("cpcd").Value.ToString
                    FNo = Xcn.Fields("ac_cd").Value.ToString
                    ' Both codes are compared as upper-case text, so "ab" and "AB" match.
                    If UCase(loc_cmpcode) = UCase(FNo) Then

                        Mytable8.AddNew()
                        Mytable8.Fields("pno1").Value = NewBillNo
                        Mytable8.Fields("company").Value = X6
                        ' Mid caps the trimmed description at 40 characters.
                        Mytable8.Fields("pname").Value = Mid(cpc.Fields("des").Value.ToString.Trim, 1, 40)
                        Mytable8.Fields("groupname").Value = cpc.Fields("cpcd").Value
                        Mytable8.Fields("purchasetax").Value = "PTP"
                        Mytable8.Fields("saletax").Value = "STP"
                        ' When no group has this cpcd, a new one is numbered one past the highest
                        ' gno read through G_Con (1 if there is none).
                        Mytable7.Seek("=", cpc.Fields("cpcd").Value)
                        If Mytable7.NoMatch Then

                            PRs.Open("select max(group.gno) as gno1 from [group]", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If IsDBNull(PRs.Fields("gno1").Value) Then
                                ParaG = 1
                            Else
                                ParaG = Val(PRs.Fields("gno1").Value) + 1

                            End If
                            ' PRs is closed so the same Recordset can be reopened for the next
                            ' missing group.
                            PRs.Close()

                            Mytable7.AddNew()
                            Mytable7.Fields("gno").Value = ParaG
                            Mytable7.Fields("groupname").Value = cpc.Fields("cpcd").Value
                            Mytable7.Update()

                        End If

                        ' The product code is cpcd followed by NewBillNo formatted with the "0000"
                        ' pattern.
                        Pcode = cpc.Fields("cpcd").Value & Format(NewBillNo.ToString.Trim, "0000")
                        Mytable8.Fields("pno").Value = Pcode


                        ' The pack text splits at the first "X" (upper-cased first) or else the
                        ' first "*": "10X15" gives ml 10 and noof 15, "10*15" the same, and "30"
                        ' with no separator gives ml 1 and noof 30.
                        Pck = cpc.Fields("pck").Value.ToString
                        Pck = Pck.ToUpper
                        POs = InStr(Pck, "X")
                        If POs = 0 Then
                            POs = InStr(Pck, "*")
                            If POs = 0 Then
                                ml = 1
                                noof = Val(Pck)
                            Else
                                sno = Pck.Trim.Length
                                ml = Val(Mid(Pck, 1, POs - 1))
                                noof = Val(Mid(Pck, POs + 1, sno))
                            End If
                        Else
                            sno = Pck.Trim.Length
                            ml = Val(Mid(Pck, 1, POs - 1))
                            noof = Val(Mid(Pck, POs + 1, sno))
                        End If

                        Mytable8.Fields("pack1").Value = ml
                        Mytable8.Fields("pack2").Value = noof
                        Mytable8.Fields("mfg").Value = PName
                        Mytable3.Seek("=", qty)
                        Mytable8.Update()

                        ' NewBillNo and pactual advance only when a product row was written, so
                        ' product numbers stay consecutive.
                        NewBillNo = NewBillNo + 1
                        pactual = pactual + 1
                    End If

                    cpc.MoveNext()
                Loop
                Xcn.MoveNext()
            Loop
        End If
        Wait.Hide()
        MsgBox("Product Completed")

        ' This builds the Jet external-database clause (quoted folder path plus "dBASE IV;"), so
        ' the query runs on G_Con yet reads hdp and batch_fl from the chosen folder.
        FNo = """" & DBPath & """" & " " & """" & "dBASE IV;" & """"
        ' Only products whose name matches an hdp description with at least one batch_fl row are
        ' selected.
        rjstr = "select product.* from product where pname in (select " & fl_js & ".des " & " from " & fl_js & " IN " & FNo & " " & "where ac_cd in (select " & fl_j & ".hd_cd from " & fl_j & " in " & FNo & "))"

        cpc = New ADODB.Recordset
        cpc.Open(rjstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        If cpc.RecordCount > 0 Then

            Wait.Show()
            Wait.ProgressBar1.Minimum = 0
            ' The extra 10 keeps the bar from reaching its maximum.
            Wait.ProgressBar1.Maximum = cpc.RecordCount + 10
            Wait.ProgressBar1.Update()
            Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
            Wait.Command1.Update()
        End If
        cpc.MoveFirst()
        Do While cpc.EOF = False
            Wait.ProgressBar1.Value = Wait.ProgressBar1.Value + 1
            Wait.ProgressBar1.Update()
            ' The status line shows the current pno1, the previous batch counter and the total
            ' product count.
            Wait.Command1.Text = cpc.Fields("pno1").Value & "   " & pno2 & "   " & cpc.RecordCount
            Pc = cpc.Fields("pname").Value

            ZId = 0

            fhr = New ADODB.Recordset
            ' Single quotes in the name are doubled so the name stays one SQL literal; the batches
            ' come from every hdp code that shares this description.
            fhr.Open("select " & fl_j & ".* from " & fl_j & " where hd_cd in (select " & fl_js & ".ac_cd as pcode from " & fl_js & " where des = '" & LTrim(Pc).Replace("'", "''") & "' order by ac_cd)", CMS, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            If fhr.RecordCount > 0 Then

                fhr.MoveFirst()
                ' pno2 restarts for each product, so its batches are numbered 0, 1, 2 and so on.
                pno2 = 0

                Do While fhr.EOF = False


                    ' A batch with a blank bno shows a message and is skipped, so it adds no row
                    ' and no pno2.
                    If fhr.Fields("bno").Value.ToString.Trim.Length = 0 Then
                        MsgBox("Zero")
                    Else
                        Mytable2.AddNew()
                        Mytable2.Fields("pno1").Value = cpc.Fields("pno1").Value
                        Mytable2.Fields("pno2").Value = pno2
                        Mytable2.Fields("batchno").Value = fhr.Fields("bno").Value
                        If Not IsDBNull(fhr.Fields("exp").Value) Then
                            Mytable2.Fields("expdate").Value = fhr.Fields("exp").Value
                        End If
                        ' Free units are added into the single quantity here, while the Mytable319
                        ' row below keeps them apart in quantityfree.
                        Mytable2.Fields("quantity").Value = Mytable2.Fields("quantity").Value + fhr.Fields("qty").Value + fhr.Fields("free").Value
                        Mytable2.Fields("Purchaserate").Value = Val(fhr.Fields("prate").Value.ToString)
                        Mytable2.Fields("mrp").Value = Val(fhr.Fields("mrp").Value.ToString)
                        Mytable2.Fields("salerate").Value = Val(fhr.Fields("rate").Value.ToString)
                        Mytable2.Fields("netrate").Value = Val(fhr.Fields("rpu").Value.ToString)

                        Mytable2.Update()

                        Mytable319.AddNew()
                        Mytable319.Fields("pno1").Value = cpc.Fields("pno1").Value
                        Mytable319.Fields("batchno").Value = fhr.Fields("bno").Value
                        If Not IsDBNull(fhr.Fields("exp").Value) Then
                            Mytable319.Fields("expdate").Value = fhr.Fields("exp").Value
                        End If
                        Mytable319.Fields("quantity").Value = Mytable319.Fields("quantity").Value + fhr.Fields("qty").Value
                        Mytable319.Fields("quantityfree").Value = Mytable319.Fields("quantityfree").Value + fhr.Fields("free").Value
                        Mytable319.Fields("Purchaserate").Value = fhr.Fields("prate").Value
                        Mytable319.Fields("mrp").Value = fhr.Fields("mrp").Value
                        Mytable319.Fields("salerate").Value = fhr.Fields("rate").Value
                        Mytable319.Fields("netrate").Value = fhr.Fields("rpu").Value
                        ' The opening date of every batch is taken from yearfrom on Mytable1000.
                        Mytable319.Fields("openingdate").Value = Mytable1000.Fields("yearfrom").Value

                        Mytable319.Update()
                        ' ZId marks that at least one batch was written, which decides whether the
                        ' product is flagged as opening.
                        ZId = 1
                        pno2 = pno2 + 1

                    End If
                    fhr.MoveNext()
                Loop
            End If
            If ZId = 1 Then
                cpc.Fields("opening").Value = True
                cpc.Update()
            End If
            Mytable8.MoveNext()

            cpc.MoveNext()
        Loop

        ' The two pmsCommon routines run once, after the whole batch loop, rather than for each
        ' row.
        pmsCommon.pmsMergeDuplicateStockBatchRows(Nothing, True)
        pmsCommon.pmsMergeDuplicateProdStockOpeningBatchRows(Nothing, True)
        MsgBox("Stock Completed")


        Wait.Hide()

        ' X6 is worked out again here, because the first pass has already added codes after the
        ' earlier maximum.
        X6 = 11
        If Mytable3.RecordCount > 0 Then
            rs3H = Db.OpenRecordset("select max(party.pcode) as ptot from party", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rs3H.Fields("pTot").Value) Then
                X6 = rs3H.Fields("pTot").Value
            Else
                X6 = 11
            End If


        End If


        fhr = New ADODB.Recordset
        ' Every hd_fl row is imported with no matching step, each taking the next X6 code.
        fhr.Open("select " & fonj & ".* from " & fonj & " ", CMS, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If fhr.RecordCount > 0 Then
            fhr.MoveFirst()
            Do While fhr.EOF = False
                Mytable3.AddNew()
                X6 = X6 + 1
                Mytable3.Fields("pcode").Value = X6
                Mytable3.Fields("accounttype").Value = 1
                Mytable3.Fields("pname").Value = Mid(fhr.Fields("des").Value.ToString.Trim, 1, 40)
                Mytable3.Fields("status").Value = "Continue"
                ' A Null addr leaves address1 unset; city and dlno go through ToString.
                If Not IsDBNull(fhr.Fields("addr").Value) Then
                    Mytable3.Fields("address1").Value = RTrim(fhr.Fields("addr").Value.ToString)
                End If
                Mytable3.Fields("city").Value = fhr.Fields("city").Value.ToString.Trim
                Mytable3.Fields("dlno").Value = fhr.Fields("dlno").Value.ToString
                Mytable3.Fields("billingon").Value = "SaleRate"
                Mytable3.Update()

                fhr.MoveNext()
            Loop

        End If
        MsgBox("Party Completed")
        Mytable7.Index = "group1"


        ' The picture and timers turned off at the start are turned back on only when the
        ' "scrollexpiry" parameter is set, and the marquee restarts with them.
        If KbModCommonForAll.GetParameterDataTable("scrollexpiry", False, 0) = False Then
            MDIForm1.Picture1.Visible = False
            MDIForm1.Timer1.Enabled = False
            MDIForm1.Timer2.Enabled = False
        Else
            MDIForm1.Picture1.Visible = True
            MDIForm1.Timer1.Enabled = True
            MDIForm1.Timer2.Enabled = True
            ParaG = MDIForm1.Width
            JK_ModUserRightGlobalfunction.pmsmarquee.ProcessStart()

        End If

        ' All locals are reset and object references dropped to Nothing before the sub ends.
        ParaG = 0
        ZId = 0
        Pc = Nothing
        pno2 = 0
        qty = 0
        pactual = 0
        ml = 0
        noof = 0
        Pck = Nothing
        Pcode = Nothing
        POs = 0
        PRs = Nothing
        PName = Nothing
        sno = 0
        X6 = 0
        NewBillNo = Nothing
        fl_js = Nothing
        fl_j = Nothing
        fonj = Nothing
        ponj = Nothing
        DBPath = Nothing
        RR = Nothing
        Rs8h = Nothing
        rs3H = Nothing
        Xcn = Nothing
        cpc = Nothing
        fhr = Nothing
        FLDLG = Nothing
        DBF = Nothing
        CMS = Nothing

    End Sub

End Module
