' Helpers for an Access-backed billing program. They save Form9 entries into a recordset, reset
' text and combo controls, turn tax-inclusive MRP or sale rates into tax-exclusive rates using
' `taxplan` rows, and back up or restore the `.accdb` data file. The rate functions read `taxplan`
' for the tax name in descending `orderby`. The sale-rate function also checks the `stock` row for
' the product and batch before rewriting the caller's rate box. Backup and restore close every
' connection and workspace before copying the file, then reopen through `Dbopen` and `LoadMainjk`.
' Nearly every routine runs under `On Error Resume Next`, so a failing statement is skipped rather
' than raised.
Imports DateFormatDll

Partial Module Module10

    ''' <summary>
    ''' Writes only while Frame3 is shown and returns 1 in that case, otherwise 0. The value is
    ''' typed `Object`, so callers compare it loosely.
    ''' </summary>
    Public Function PassWrite()
        On Error Resume Next
        Dim tpass As Object
        tpass = 0
        If Form9.Frame3.Visible = True Then
            ' `Edit` puts the current record of Mytable100 into edit mode, so the field
            ' assignments below land on that record. `Update` then commits them.
            Mytable100.Edit()
            Mytable100.Fields("up1").Value = Form9.Text9.Text.ToString().Trim()
            Mytable100.Fields("up2").Value = Form9.Text10.Text.ToString().Trim()
            Mytable100.Fields("up3").Value = Form9.Text11.Text.ToString().Trim()
            Mytable100.Fields("up4").Value = Form9.Text12.Text.ToString().Trim
            ' `up5` is written only when Text8 is visible, although its value comes from Text13.
            ' When Text8 is hidden, `up5` keeps its stored value.
            If Form9.Text8.Visible = True Then
                Mytable100.Fields("up5").Value = Form9.Text13.Text.ToString().Trim
            End If
            Mytable100.Update(1, False)
            tpass = 1
        End If
        Return tpass
    End Function

    ''' <summary>
    ''' Puts the caret after the last character, which leaves nothing selected, and resets the
    ''' background to white. `target` is late-bound, so any control exposing `SelectionStart`,
    ''' `TextLength` and `BackColor` works.
    ''' </summary>
    Public Function TextUnSelect(ByRef target As Object)
        On Error Resume Next
        target.SelectionStart = target.TextLength
        target.BackColor = Color.White
    End Function

    ''' <summary>
    ''' Returns `Nothing` for an empty tax name or a non-positive MRP, and 0 when no `taxplan` row
    ''' matches. The result is also left unset (`Nothing`) when the first row's `InclusiveInMrp` is
    ''' false.
    ''' </summary>
    Public Function MrpInclusiveRate(ByVal QMrp As Double, ByVal QTax As String)
        On Error Resume Next
        '--------------------------------------------------------
        '   Use For Mrp Inclusive Tax Calculation
        '   return Mrp Exclusive Rate 
        '--------------------------------------------------------
        If QTax = "" Then Return Nothing
        Dim taxdb As String = G_Con.ConnectionString
        If QMrp <= 0 Then Return Nothing
        Dim strWhere As String = String.Empty
        ' Doubling single quotes keeps a tax name such as O'Neil inside the SQL string literal.
        strWhere = "select taxplan.* from taxplan where taxname='" & QTax.Trim.Replace("'", "''") & "' order by orderby desc"
        Dim Dt As DataTable = pmsFillDataTable(strWhere, taxdb)
        If Dt.Rows.Count = 0 Then Return 0

        Dim Inc_percent As Double
        Dim tinc_percent As Double
        Dim qmrp_r As Double
        Dim QR As Double
        ' Only the first row, the one with the highest `orderby`, decides whether MRP is
        ' tax-inclusive. The loop below still uses every row's percent.
        If Dt.Rows(0).Item("InclusiveInMrp") = True Then
            qmrp_r = QMrp
            If qmrp_r <= 0 Then Return Nothing
            QR = qmrp_r
            ' Each positive percent strips one layer of tax in descending `orderby` order. For
            ' example, MRP 112 with rows of 5% then 12% gives 112×100/105 = 106.67, then
            ' 106.67×100/112 = 95.24. For MRP 118 with a single 18% row, the result is 100.
            For Each RTx As DataRow In Dt.Rows
                Inc_percent = 0
                If Not IsDBNull(RTx.Item("percent")) Then
                    Inc_percent = RTx.Item("percent")
                Else
                    Inc_percent = 0
                End If
                If Inc_percent > 0 Then
                    tinc_percent = (QR * 100) / (100 + Inc_percent)
                End If
                ' A zero or null percent leaves `tinc_percent` at its previous value. After a
                ' taxed row, `QR` is therefore unchanged. If no taxed row has come yet, `QR`
                ' becomes 0.
                QR = tinc_percent
            Next
            MrpInclusiveRate = DecimalUpto24Num(QR)
        End If
        Inc_percent = 0
        tinc_percent = 0
        qmrp_r = 0
        QR = 0
    End Function

    ''' <summary>
    ''' `QRate`, `batch` and `PartyAC` are controls read through `.Text`, and the converted rate is
    ''' written back into `QRate`. Any empty or zero guard input returns `Nothing` and leaves the
    ''' box untouched.
    ''' </summary>
    Public Function SaleRateInclusiveRateSale(ByVal QTax As Object, _
    ByVal QRate As Object, ByVal Product As Object, ByVal batch As Object, _
    ByRef PartyAC As Object, ByVal QMrp As Object, _
    Optional ByVal doIncDis As Object = Nothing _
    , Optional ByVal FormBillingOn As String = "", Optional ByVal PartyCode As Integer = 0)
        On Error Resume Next
        If QTax = "" Then Return Nothing
        If Val(QRate.Text) <= 0 Then Return Nothing
        If Val(Product) = 0 Then Return Nothing
        If batch.Text = "" Then Return Nothing
        If PartyAC.Text = "" Then Return Nothing
        Dim Saletax As String = String.Empty
        Dim fromRate_r As Double
        Dim inc_Rate As Double
        Dim Dis_rate As Double
        Dim tprdcode As Integer
        Dim dbfield As String = string.Empty
        Dim t_Party As Integer
        Dim RDoParty As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim tSqlSt As String
        Dim RDOSale As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim RDOStock As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim QMrp_r As Double = QMrp
        Application.DoEvents()


        tSqlSt = ""
        tSqlSt = "select InclusiveInSaleRate,doinclusiveafterdiscount,InclusiveInMrp" & _
                        " from taxplan where taxname='" & QTax.ToString.Trim.Replace("'", "''") & "' order by orderby desc"

        RDOSale = Db.OpenRecordset(tSqlSt, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim tCount As Integer = 0
        tCount = RDOSale.RecordCount
        ' Only the first `taxplan` row's flags are read, because the recordset stays on its first
        ' record.
        If tCount > 0 Then
            If RDOSale.Fields("InclusiveInSaleRate").Value = True Then
                Application.DoEvents()
                Dim TDblOpt As Integer
                TDblOpt = 0
                ' `doinclusiveafterdiscount` chooses between the two `SK_ModExtraReport_2`
                ' conversion routines further down.
                TDblOpt = RDOSale.Fields("doinclusiveafterdiscount").Value

                t_Party = 0
                ' A nonzero `PartyCode` argument overrides the party code derived from `PartyAC`
                ' through `Cutting`.
                If PartyCode = 0 Then
                    t_Party = Cutting(PartyAC)
                Else
                    t_Party = PartyCode
                End If
                ' The party's `billingon` value names the `stock` column that holds that party's
                ' price, unless the caller passes it in `FormBillingOn`.
                If FormBillingOn = "" Then
                    RDoParty = Nothing

                    Dim sqlstr As String = String.Empty
                    sqlstr = "select party.billingon from party where pcode=" & t_Party.ToString.Trim()
                    RDoParty = Db.OpenRecordset(sqlstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    sqlstr = Nothing
                    If Not IsDBNull(RDoParty.Fields("billingOn").Value) Then
                        dbfield = RDoParty.Fields("billingOn").Value
                    Else
                        dbfield = ""
                    End If
                Else
                    dbfield = FormBillingOn
                End If

                tprdcode = 0
                tprdcode = Product

                RDOStock = Nothing
                Dim sqlstring_Stk As String = String.Empty

                ' `dbfield` is concatenated in as a column name, so it must match a `stock`
                ' column. It is aliased `BillMy` so one field name reads any billing column.
                sqlstring_Stk = "select stock." & dbfield.Trim & " as BillMy from stock" & _
                                " where (pno1=" & tprdcode.ToString.Trim() & " and batchno='" & batch.Text.ToString.Trim.Replace("'", "''") & "')"

                RDOStock = Db.OpenRecordset(sqlstring_Stk, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' If the product/batch has no `stock` row, the function returns without converting
                ' anything.
                If RDOStock.RecordCount > 0 Then
                    RDOStock.MoveFirst()
                Else
                    Return Nothing
                End If
                Dis_rate = RDOStock.Fields("BillMy").Value
                fromRate_r = Val(QRate.Text)
                '-----------------
                If fromRate_r = Dis_rate Then
                    inc_Rate = fromRate_r
                    Saletax = QTax
                    QMrp_r = Val(QMrp)

                    If fromRate_r <= 0 Then Return Nothing
                    Dim QR As Double = fromRate_r
                    If TDblOpt = 0 Then
                        inc_Rate = QR
                        inc_Rate = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(inc_Rate, Saletax, QMrp_r)
                    Else
                        inc_Rate = QR
                        inc_Rate = SK_ModExtraReport_2.Sk_RateWithoutTax_250310_InclusiveAfterDiscount(inc_Rate, Saletax, QMrp_r, doIncDis)
                    End If
                    QRate.Text = DecimalUpto24Num(inc_Rate)
                End If

            End If
            ' This MRP branch is independent of the sale-rate branch. When both flags are true and
            ' `QMrp` equals `stock.Mrp`, its result overwrites whatever the sale-rate branch put
            ' into `QRate`.
            If RDOSale.Fields("InclusiveInMrp").Value = True Then
                t_Party = 0
                t_Party = Cutting(PartyAC)
                dbfield = "Mrp"
                '-----------------
                tprdcode = 0
                tprdcode = Product

                RDOStock = Nothing
                Dim sqlstring_Stk As String = String.Empty

                sqlstring_Stk = "select stock." & dbfield.Trim & " as BillMy from stock" & _
                                " where (pno1=" & tprdcode.ToString.Trim() & " and batchno='" & batch.Text.ToString.Trim.Replace("'", "''") & "')"

                RDOStock = Db.OpenRecordset(sqlstring_Stk, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                sqlstring_Stk = Nothing
                If RDOStock.RecordCount > 0 Then
                    RDOStock.MoveFirst()
                Else
                    Return Nothing
                End If
                Dis_rate = RDOStock.Fields("BillMy").Value
                fromRate_r = Val(QMrp)
                '-----------------
                If fromRate_r = Dis_rate Then
                    inc_Rate = fromRate_r
                    Saletax = QTax
                    QMrp_r = Val(QMrp)

                    If fromRate_r <= 0 Then Return Nothing
                    Dim QR As Double = fromRate_r
                    inc_Rate = QR
                    inc_Rate = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(inc_Rate, Saletax, QMrp_r)
                    QRate.Text = DecimalUpto24Num(inc_Rate)
                End If
            End If
        End If
        Saletax = Nothing
        fromRate_r = 0
        Dis_rate = 0
        inc_Rate = 0
        tprdcode = 0
        dbfield = Nothing
        RDoParty = Nothing
        RDOSale = Nothing
        RDOStock = Nothing
        t_Party = 0
        QMrp_r = 0
    End Function

    ''' <summary>
    ''' Sends message 335 with wParam 1 to the control's handle. When `R_SelectType` is not 1 and
    ''' the combo is empty, it also sets `DroppedDown`. The default `False` converts to 0, so
    ''' callers that omit the argument take that path.
    ''' </summary>
    Public Function DropCombo(ByRef target As Object, Optional ByRef R_SelectType As Short = False) As Object
        On Error Resume Next
        Dim hWnd1 As Integer = (target.Handle)
        Dim RetVal As Object
        Dim msg As Integer = 335
        Dim wParam As Integer = 1
        'hWnd1, B_Msg / CB_SHOWDROPDOWN, A_WpRm / true, A_lpRm
        RetVal = SendMessage(hWnd1, msg, wParam, 0)

        If R_SelectType <> 1 Then
            If target.Text.ToString.Trim.Length = 0 Then
                CType(target, ComboBox).DroppedDown = True
            End If
        End If
        RetVal = Nothing
    End Function

    ''' <summary>
    ''' Answering No at the first prompt exits before any connection is touched.
    ''' </summary>
    Public Sub DataBackup()
        ' Backup Only MDB Not Txt Files
        On Error Resume Next
        Dim FailFlag As Integer
        Dim WOldPath As String = String.Empty
        Dim WSourcePath As String = String.Empty
        Dim WNewPath As String = String.Empty, msg As MsgBoxResult

        msg = MsgBox(" Ready To Take Backup ? " & Chr(13) & " You Need 1 to 3  1.44 MB Blank Floppies " & _
               Chr(13) & " Depending the Size of the Data." & Chr(13) & " If You Are Taking Backup in Floppies.", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If msg = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Every DAO, OLE and tax-database connection and both workspaces are closed first, so the
        ' Access file is not held open while it is copied.
        SafeCloseDaoDb(Db)
        G_Con.Close()
        G_con1.Close()
        G_Con2.Close()
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()
        pmsessgb.DisposeOleCon()
        G_Con5_TaxDB.Close()

        Dim FileS As IWshRuntimeLibrary.FileSystemObject
        FileS = New IWshRuntimeLibrary.FileSystemObjectClass

        With MDIForm1.CommonDialog1Save
            .InitialDirectory = WArea
            .Filter = "Access Files (*.accdb)|*.accdb"
            .FilterIndex = 2
            .RestoreDirectory = True
            .OverwritePrompt = True
            .ShowDialog()
        End With
        WNewPath = MDIForm1.CommonDialog1Save.FileName
        If WNewPath = "" Then Exit Sub
        MsgBox("Backup Path is :" & vbCrLf & WNewPath)
        ' The source is the live data file, `pms.fileName` plus the `.accdb` extension. The
        ' destination is whatever path the save dialog returned.
        WSourcePath = pms.fileName & ".accdb"

        ' From here on, errors go to the handler below, which shows `Err.Description` and resumes
        ' at the statement after the failing one.
        On Error GoTo MyerrorHandler ' Copy & Fail Flag if > 0 means Copy Completed
        If Not (FileS Is Nothing) Then
            FileS.CopyFile(WSourcePath, WNewPath, True)
            FailFlag = 1
            FileS = Nothing
            ' Reopening the database and reloading main data restores the connections closed
            ' before the copy.
            pms.Dbopen()
            LoadMainjk()
        End If

        If FailFlag <> 0 Then
            MsgBox("!! Back Up Completed !!")
        Else : MsgBox("!! Back Up Not Completed !!")
        End If

        FailFlag = 0
        WOldPath = Nothing
        WSourcePath = Nothing
        WNewPath = Nothing
        msg = Nothing
        Exit Sub
MyerrorHandler:     ' Handle Errors
        MsgBox(Err.Description)
        Resume Next ' Resume execution at same line that caused the error.
    End Sub

    ''' <summary>
    ''' Exits at once when `JK_BlockDatabaseCopyAtNode` returns true. It also refuses when running
    ''' at a node, so a restore runs only at the server.
    ''' </summary>
    Public Sub DataRestore()
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Restore-Full", True) Then
            Exit Sub
        End If
        Dim FailFlag As Integer
        Dim WOldPath As String = String.Empty
        Dim WSourcePath As String = String.Empty, msg As MsgBoxResult

        If RunFromNode Then
            MsgBox("Restore-Full Is Not allowed at Node." & vbCr & "Please run Restore-Full at Server.", MsgBoxStyle.Information, "PMS: Restore-Full")
            Exit Sub
        End If

        msg = MsgBox("  !!!   Restore   !!!  " & Chr(13) & " ALL DATA WILL BE LOST?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If msg = MsgBoxResult.No Then
            Exit Sub
        End If

        With MDIForm1.CommonDialog1Open
            .InitialDirectory = "a:"
            .Filter = "Access Files (*.accdb)|*.accdb"
            .FilterIndex = 2
            .ShowDialog()
        End With
        WSourcePath = MDIForm1.CommonDialog1Open.FileName
        If WSourcePath = "" Then Exit Sub

        SafeCloseDaoDb(Db)
        G_Con.Close()
        G_con1.Close()
        G_Con2.Close()
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()
        pmsessgb.DisposeOleCon()
        G_Con5_TaxDB.Close()

        ' Builds a name for the current file by appending day, month, hour, minute and second
        ' without zero padding. For example, file `pms` at 5 March 09:07:03 becomes
        ' `pms53973.accdb`.
        WOldPath = pms.fileName & DateAndTime.Day(Today).ToString.Trim & Month(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & Second(TimeOfDay).ToString.Trim & ".accdb"

        ' Renaming keeps the previous data beside the restored copy instead of overwriting it.
        Rename(pms.fileName & ".accdb", WOldPath)
        Dim FsRestore As IWshRuntimeLibrary.FileSystemObject
        FsRestore = New IWshRuntimeLibrary.FileSystemObjectClass

        On Error GoTo MyerrorHandler ' Copy & Fail Flag if > 0 means Copy Completed
        ' The chosen file is copied over the live file name, replacing any file already at that
        ' path.
        FsRestore.CopyFile(WSourcePath, pms.fileName & ".accdb", True)
        FailFlag = 1
        ' A successful copy jumps past the handler, so `FailFlag` stays 1. A failed copy enters
        ' the handler and sets it to 0.
        GoTo L1
MyerrorHandler:
        FailFlag = 0

L1: 'THIS LABLE IS USED TO RESUME PROGRAM CONTROL AFTER ERROR MESSAGE CHECKING ERROR
        ' Errors are suppressed again so that reopening still runs after a failed copy.
        On Error Resume Next

        ' The database is reopened whether or not the copy succeeded. The message below reports
        ' the result from `FailFlag`.
        Call Dbopen()
        Call LoadMainjk()

        If FailFlag <> 0 Then
            MsgBox("!! Data Restore Completed !!")
        Else : MsgBox("!! Data Restore  Not Completed !!")
        End If

        FailFlag = 0
        WOldPath = Nothing
        WSourcePath = Nothing
        msg = Nothing
        Exit Sub
    End Sub

End Module
