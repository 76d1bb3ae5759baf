' Imports supplier purchase XML files from a folder under the application's startup path and flags
' supplier parties. dmCheckNewImportPurchase scans the folder and lists in the form's dgImport
' grid each file whose PURCHASE pcode matches the form's supplier code, storing the full path in
' Column6; dmImportPurchase then loads the file of the current grid row, fills the header fields
' and feeds each detail row through the manual entry routines before totalling and checking.
' dmSaveGodownStock raises or lowers stockGodown quantity by product, batch and godown.
' SupplierPcode gathers party codes used in purchase, transfer-in, challan and debit records and
' marks matching parties as suppliers.
Partial Module Module15000
    Sub dmImportPurchase(ByRef frmpur As Object)
        Dim SourceFile As String
        Dim dsImport As DataSet
        Dim dtPur As DataTable
        Dim dtPurDetail As DataTable
        Dim lblpurimpfile As String
        Dim objFile As System.IO.FileInfo
        Try
            SourceFile = String.Empty
            dsImport = New DataSet
            dtPur = New DataTable
            dtPurDetail = New DataTable
            lblpurimpfile = String.Empty
            If System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\PURIMPORT\TEMPPUR") = True Then
                Dim filesinfo As New System.IO.DirectoryInfo(Application.StartupPath & "\OPERATION\PURIMPORT\TEMPPUR")
                Dim files() As System.IO.FileInfo
                files = filesinfo.GetFiles

                ' Column6 holds the full file path written by dmCheckNewImportPurchase, so that
                ' scan must fill the grid first; with no current cell this throws, and the outer
                ' Catch shows the message.
                lblpurimpfile = frmpur.dgImport.Rows(frmpur.dgImport.CurrentCell.RowIndex).Cells("Column6").Value.ToString
                frmpur.lblPurImpFile.Text = lblpurimpfile

                ' The schema is read before the data so columns take the types declared in the
                ' file rather than being inferred as text.
                dsImport.ReadXmlSchema(lblpurimpfile)

                dsImport.ReadXml(lblpurimpfile)

                ' A file is accepted only with exactly two tables and a first PURCHASE row whose
                ' pcode equals the supplier code in Text51; otherwise dtPur and dtPurDetail stay
                ' the empty tables created above, and the check below rejects the file.
                If dsImport.Tables.Count = 2 Then
                    If dsImport.Tables("PURCHASE").Rows(0)("pcode") = Val(frmpur.Text51.Text) Then
                        dtPur = dsImport.Tables("PURCHASE")
                        dtPurDetail = dsImport.Tables("PURCHASEDETAIL")
                    End If
                End If
                If dtPur.Rows.Count = 0 Or dtPurDetail.Rows.Count = 0 Then
                    MessageBox.Show("Invalid purchase file, please check purchase file setting.")
                    Try
                        System.IO.File.Delete(SourceFile)
                    Catch ex As Exception

                    End Try
                    Exit Sub
                End If
                frmpur.pb1.Minimum = 0
                ' The loop sets values 1 to the detail count, so with 5 rows the maximum is 6 and
                ' the last value is 5.
                frmpur.pb1.Maximum = dtPurDetail.Rows.Count + 1
                If dtPur.Rows.Count > 0 Then
                    frmpur.Text5.Text = dtPur.Rows(0)("invno").ToString
                    frmpur.Text6.Text = dtPur.Rows(0)("invdate").ToString
                End If
                ' Entry fields and the item grid are emptied so the purchase is built only from
                ' the file's rows.
                frmpur.Text20.Text = ""
                frmpur.Text12.Text = ""
                frmpur.Text42.Text = ""
                frmpur.Text43.Text = ""
                frmpur.Text14.Text = ""
                frmpur.Text46.Text = ""
                frmpur.Text25.Text = ""
                frmpur.Text63.Text = ""
                frmpur.Text189.Text = ""
                frmpur.MSHFlexItemList.Rows = 0
                frmpur.MSHFlexItemList.set_Cols(0)
                Debug.Print("Insert from " + dtPurDetail.Rows.Count.ToString)

                ' Each detail row is first copied into the entry controls and then added as if
                ' typed, so imported items go through the same per-row calculation as manual
                ' entry.
                For fRow As Integer = 0 To dtPurDetail.Rows.Count - 1
                    frmpur.pb1.Value = fRow + 1
                    dmPrepareImportedPurchaseRowForManualCalculation(frmpur, dtPurDetail.Rows(fRow))
                    dmAddImportedPurchaseRowThroughManualFlow(frmpur)
                Next

                If dtPur.Rows.Count > 0 Then
                    ' Two candidate column names are passed for the freight amount; the format
                    ' gives two decimals, e.g. 12.5 becomes "12.50".
                    frmpur.Text25.Text = Format(dmImportNumber(dtPur.Rows(0), New String() {"frieght", "freight"}), "########0.00")
                End If

                ' Totals are computed after freight is set, then the row controls are cleared and
                ' the totals checked against the PURCHASE header.
                PurchaseCalcTotal1(frmpur)
                dmClearImportedPurchaseRowControls(frmpur)
                dmValidateImportedPurchaseTotals(frmpur, dtPur)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' With On Error Resume Next, a failing statement is skipped and execution continues, so one
    ''' bad file does not stop the scan; if the folder is missing the result stays False.
    ''' </summary>
    Function dmCheckNewImportPurchase(ByVal frm As Object) As Boolean
        On Error Resume Next
        Dim dsImport As DataSet
        If System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\PURIMPORT\TEMPPUR") = True Then
            Dim filesinfo As New System.IO.DirectoryInfo(Application.StartupPath & "\OPERATION\PURIMPORT\TEMPPUR")
            Dim files() As System.IO.FileInfo
            files = filesinfo.GetFiles
            frm.lblPurImpFile.Text = ""
            frm.dgImport.Rows.Clear()
            For Each File In files
                ' A new DataSet per file keeps tables from earlier files from piling up in the
                ' table count check.
                dsImport = New DataSet("PUR")
                If File.Extension.ToUpper = ".XML" Then
                    dsImport.ReadXmlSchema(File.FullName)
                    dsImport.ReadXml(File.FullName)
                    If dsImport.Tables.Count = 2 Then
                        If (dsImport.Tables("PURCHASE").Rows(0)("pcode") = Val(frm.Text51.Text)) Then
                            frm.dgImport.Rows.Add()
                            Dim rowIndex As Integer = frm.dgImport.RowCount - 1
                            frm.dgImport.Rows(rowIndex).Cells("Column3").Value = dsImport.Tables("PURCHASE").Rows(0)("invno").ToString
                            frm.dgImport.Rows(rowIndex).Cells("Column4").Value = Format(CDate(dsImport.Tables("PURCHASE").Rows(0)("invdate")), "dd/MM/yyyy")
                            frm.dgImport.Rows(rowIndex).Cells("Column5").Value = dsImport.Tables("PURCHASE").Rows(0)("noitem").ToString
                            frm.dgImport.Rows(rowIndex).Cells("Column6").Value = File.FullName
                        End If
                    End If
                End If
            Next
            If frm.dgImport.Rows.count > 0 Then
                dmCheckNewImportPurchase = True
            Else
                dmCheckNewImportPurchase = False
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' In mode "M", from 0 subtracts qty and any other value adds it; in other modes an existing
    ''' row gets the opposite direction, and a missing row with from 0 is inserted with today's date
    ''' and the given mrp. Only mode "M" returns an empty string.
    ''' </summary>
    Function dmSaveGodownStock(ByVal from As Integer, ByVal pno1 As Integer, ByVal batchno As String, ByVal qty As Double, ByVal mrp As Double, ByVal gwnName As String, ByVal entMode As String, Optional ByVal rplQtyFld As String = "") As String
        Dim dtstock As New DataTable
        Dim da As New OleDb.OleDbDataAdapter
        Dim sqlqry As String = String.Empty
        Dim dr As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand
        Dim lRes As String = String.Empty
        If entMode.ToUpper = "M" Then
            If from = 0 Then
                ' qty and pno1 are placed in the SQL text, while batch and godown go as positional
                ' ? parameters; OleDb binds by order, so parameters must be added batch first,
                ' then godown, with Nothing passed as an empty string.
                sqlqry = "update stockGodown set quantity=quantity-" & qty & " where pno1=" & pno1 & " and batchno=? and godownname=?"
            Else
                sqlqry = "update stockGodown set quantity=quantity+" & qty & " where pno1=" & pno1 & " and batchno=? and godownname=?"
            End If
            cmd = New OleDb.OleDbCommand(sqlqry, pms.G_OleCon)
            cmd.Parameters.AddWithValue("@batchno", If(batchno, String.Empty))
            cmd.Parameters.AddWithValue("@godownname", If(gwnName, String.Empty))
            cmd.ExecuteNonQuery()
            dmSaveGodownStock = ""
        Else
            sqlqry = "select quantity from stockGodown where pno1=" & pno1 & " and batchno=? and godownname=?"
            cmd = New OleDb.OleDbCommand(sqlqry, pms.G_OleCon)
            cmd.Parameters.AddWithValue("@batchno", If(batchno, String.Empty))
            cmd.Parameters.AddWithValue("@godownname", If(gwnName, String.Empty))
            ' The reader only tests whether the product, batch and godown row already exists to
            ' choose between update and insert.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                If from = 0 Then
                    sqlqry = "update stockGodown set quantity=quantity+" & qty & " where pno1=" & pno1 & " and batchno=? and godownname=?"
                Else
                    sqlqry = "update stockGodown set quantity=quantity-" & qty & " where pno1=" & pno1 & " and batchno=? and godownname=?"
                End If
            Else
                If from = 0 Then
                    ' The date is written as an Access #MM/dd/yyyy# literal; the two ?
                    ' placeholders still fall in batchno then godownname order, matching the
                    ' parameters added below.
                    sqlqry = "insert into stockGodown(pno1,batchno,entdate,quantity,mrp,godownname) values (" & pno1 & ",?,#" & Format(Now, "MM/dd/yyyy") & "#," & qty & "," & mrp & ",?)"
                End If
            End If
            cmd = New OleDb.OleDbCommand(sqlqry, pms.G_OleCon)
            cmd.Parameters.AddWithValue("@batchno", If(batchno, String.Empty))
            cmd.Parameters.AddWithValue("@godownname", If(gwnName, String.Empty))
            cmd.ExecuteNonQuery()
            dr.Close()
            cmd.Dispose()
            dtstock.Dispose()
            da.Dispose()
            dr = Nothing
            cmd = Nothing
            dtstock = Nothing
            da = Nothing
        End If
    End Function
    Function SupplierPcode() As String
        On Error Resume Next

        Dim sqlqry As String = String.Empty
        Dim dt As New DataTable
        Dim dtps As New DataTable

        ' UNION drops duplicate codes within this query, which runs on the current database
        ' connection.
        sqlqry = "select  pcode from purchase UNION select  pcode from transferin UNION select  pcode from challan UNION select  pcode from debit  "
        dtps = pmsFillDataTable(sqlqry, pms.ADOStrcnn)

        Dim rs As New ADODB.Recordset
        ' Descending companyno puts the highest company number first, and only that record's
        ' datafile is used.
        sqlqry = "select * from companylist order by companyno desc"
        rs.Open(sqlqry, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim userNode As String = String.Empty
        Dim comfile As String = String.Empty
        If rs.RecordCount > 0 Then
            sqlqry = "select  pcode from purchase UNION select  pcode from transferin UNION select  pcode from challan UNION select  pcode from debit  "

            If userNode = "" Then
                userNode = CStr(rs.Fields("datafile").Value)
            End If
            comfile = ""
            Dim connStr As String = String.Empty
            Dim connect As String = String.Empty
            connStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
            comfile = Module1.WArea & userNode
            connect = connStr.Replace("<file>", comfile)
            dt = pmsFillDataTable(sqlqry, connect)
        End If
        Dim dtAll As New DataTable
        ' Merge combines both code lists and ToTable(True, "pcode") keeps distinct codes, e.g.
        ' {3,5} and {5,7} become 3,5,7, joined as "3,5,7".
        dt.Merge(dtps)
        dtAll = dt.DefaultView.ToTable(True, "pcode")
        Dim lp As String = String.Join(",", dtAll.Rows.Cast(Of Object)().Select(Function(row) row.Item("pcode")).ToArray())

        ' Parties of account type 2 whose code appears in the list get supplier set to -1, the
        ' True value in Access.
        sqlqry = "update party set supplier = -1 where accounttype=2 and pcode in (" & lp & ") "
        pms.Db.Execute(sqlqry)


    End Function
End Module
