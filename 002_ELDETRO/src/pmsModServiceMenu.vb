' Lets an operator make two bulk database changes from a service menu: renumber a product code
' everywhere it appears, or empty chosen tables. FindProductCode checks the old and new codes
' against the product table through the indexed pms.Mytable8 recordset, then runs one UPDATE per
' table through pms.Db. ClearDbSelected lists every table except eight configuration tables and
' passes that list to Sk_LoadCusparty. It then reads the ticks back from the SK_FrmCusparty grid
' and deletes the contents of each ticked table. Both routines ask for confirmation twice before
' they change any data.
Imports VB = Microsoft.VisualBasic
Partial Module pmsModServiceMenu

    Function FindProductCode()
        On Error Resume Next
        Dim VBMsg As MsgBoxResult
        Dim SqlStr As String = String.Empty
        Dim prodcode As String = String.Empty
        Dim prodname As String = String.Empty
        Dim newcode As String = String.Empty
        Dim GridItemCount As Integer
        GridItemCount = Val(GridItemCount)
        ' Seek uses the current index, so this must be set before either Seek call below; both
        ' searches look up the product code through the index named "product1".
        pms.Mytable8.Index = "product1"

        ' The No button is the default (DefaultButton2), so pressing Enter cancels the change.
        VBMsg = MsgBox("Change Product Code ? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If VBMsg = vbNo Then Exit Function

        prodcode = InputBox("Enter Product Code", , "")
        If prodcode = "" Then Exit Function
        ' Val turns the input into a number, and assigning it back gives its canonical string
        ' form: "007" becomes "7" and "abc" becomes "0". That normalised text is what Seek and
        ' every WHERE clause below receive.
        prodcode = Val(prodcode)

        ' An empty or unmatched lookup sets NoMatch, and the routine stops before any table is
        ' touched.
        pms.Mytable8.Seek("=", prodcode)
        If pms.Mytable8.NoMatch = True Then
            MsgBox("Product Code Not Found")
            Exit Function
        Else
            prodname = pms.Mytable8.Fields("pname").Value
        End If

        ' Str puts a leading space in front of positive numbers, so code 7 shows as " 7" in the
        ' prompt.
        newcode = InputBox("Enter Product New Code For " & Str(prodcode) &
                           Chr(13) & "Product :" & prodname, , "")
        If newcode = "" Then Exit Function
        newcode = Val(newcode)

        ' A match here means another product already owns the new code. The routine stops there so
        ' that no two products end up sharing one code.
        pms.Mytable8.Seek("=", newcode)
        If pms.Mytable8.NoMatch = False Then
            MsgBox("Product Code AlReady Exists " & Chr(13) & "Prod :" & pms.Mytable8.Fields("pname").Value)
            Exit Function
        End If

        VBMsg = MsgBox("Product Code Changed From " & prodcode & " To " & newcode, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If VBMsg = vbNo Then Exit Function

        ' The product table is updated first and then each detail table. Each statement rewrites
        ' every row whose code column equals the old value, and the numbers are placed in the SQL
        ' without quotes, as numeric literals.
        SqlStr = "update product set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)
        SqlStr = "update saledetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update transferoutdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update replaceoutdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update sampledetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update debitdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update breakagedetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update holddetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update packdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update shortagedetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update salesreturndetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update purchasedetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update transferindetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update replaceindetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update creditdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update surplusdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update releasedetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update challandetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update companyorderdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update companyschemedetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update orderdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update toutreturndetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        ' From here the same renumbering uses a different column name in each table: pno here,
        ' prodcode in discount, and pnoon, pnofrom and pnofrom1 in scheme.
        SqlStr = "update inventorydetail set pno = " & newcode.Trim() & " where pno = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update readytodispatchdetail set pno = " & newcode.Trim() & " where pno = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update transitdetail set pno = " & newcode.Trim() & " where pno = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update targetdetail set pno = " & newcode.Trim() & " where pno = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update discount set prodcode = " & newcode.Trim() & " where prodcode = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        ' A scheme row can hold the product code in any of three columns. Each column gets its own
        ' statement, so every place it appears is renumbered.
        SqlStr = "update scheme set pnoon = " & newcode.Trim() & " where pnoon = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update scheme set pnofrom = " & newcode.Trim() & " where pnofrom = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update scheme set pnofrom1 = " & newcode.Trim() & " where pnofrom1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update prodstockopening set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update closing set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update coupondetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update orderindetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update sadjdetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update wholesaledetail set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        SqlStr = "update stock set pno1 = " & newcode.Trim() & " where pno1 = " & prodcode.Trim()
        pms.Db.Execute(SqlStr)

        ' Under On Error Resume Next a statement that raises an error is skipped and execution
        ' carries on, so this message appears once all the statements above have been attempted.
        MsgBox("Product Code Changed")

        GridItemCount = 0
        VBMsg = Nothing
        prodcode = Nothing
        prodname = Nothing
        newcode = Nothing
        SqlStr = Nothing

    End Function

    Sub ClearDbSelected()
        On Error GoTo err1
        Dim VBMsg As MsgBoxResult
        Dim tablecount, ij As Integer
        Dim filename As String = String.Empty
        Dim rowc, rowi As Integer
        Dim vbans As MsgBoxResult
        Dim SqlStr As String = String.Empty

        VBMsg = MsgBox("Clear Selected Data ? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If VBMsg = vbNo Then Exit Sub

        ' The picture is hidden while the selection form is in use. At the end its visibility is
        ' reset from the "scrollexpiry" parameter.
        pms.MDIForm1.Picture1.Visible = False
        tablecount = pms.Db.TableDefs.Count

        Dim LoadTableNames As String = String.Empty
        LoadTableNames = ""
        For ij = 0 To tablecount - 1
            filename = pms.Db.TableDefs(ij).Name
            ' These eight tables are left out of the list, so they can never be offered for
            ' clearing or deleted by this routine.
            If filename <> "groupaccount" And filename <> "company" And filename <> "config" And filename <> "distributionparameter" And filename <> "letter" And filename <> "mdi_menu" And filename <> "Reportf6_menu" And filename <> "ReportF7_menu" Then
                If LoadTableNames = "" Then
                    LoadTableNames = filename
                Else
                    LoadTableNames = LoadTableNames & "," & filename
                End If
            End If
        Next

        ' The comma-separated table list goes to the selection form. The code below reads that
        ' form's grid: column 1 holds 1 for a ticked row and column 2 holds the table name.
        Sk_LoadCusparty(LoadTableNames, 1, "", "4000", "1", 1, pms.G_Con, 0, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False,
                        0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0,
                        "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' If the form's checkbox is unchecked, the form is closed and nothing is deleted.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        rowc = 0
        ' Ticked rows are counted first, so that "No Selection" can be reported before the
        ' destructive confirmation is shown.
        For rowi = 0 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rowi, 1)) = 1 Then
                rowc = rowc + 1
            End If
        Next
        If rowc = 0 Then
            MsgBox("No Selection")
            Exit Sub
        End If

        vbans = MsgBox("Please Check All Data Will be Lost from Selected Files", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If vbans = vbNo Then Exit Sub
        For rowi = 0 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rowi, 1)) = 1 Then
                filename = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rowi, 2)
                ' The name must exactly match an entry in the list built above, case included. A
                ' grid row naming an excluded table is therefore skipped.
                If Array.IndexOf(LoadTableNames.Split(","c), filename) >= 0 Then
                    ' DELETE without a WHERE clause removes every row and keeps the table itself.
                    SqlStr = "delete from " & filename
                    pms.Db.Execute(SqlStr)
                End If
            End If
        Next
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        MsgBox("Selected Database Cleared")
        ' Picture1 is shown again only when the scrollexpiry parameter is true.
        If GetParameterDataTable("scrollexpiry", False, 0) = False Then
            pms.MDIForm1.Picture1.Visible = False
        Else
            pms.MDIForm1.Picture1.Visible = True
        End If

        VBMsg = Nothing
        tablecount = 0
        ij = 0
        filename = Nothing
        rowc = 0
        rowi = 0
        vbans = Nothing
        SqlStr = Nothing
        LoadTableNames = Nothing
        Exit Sub
err1:
        ' On a record-lock or "Could not update" error, the handler waits 2 seconds and Resume
        ' re-runs the same statement, as often as the error comes back. Any other error skips to
        ' the statement after the one that failed.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If

    End Sub

End Module
