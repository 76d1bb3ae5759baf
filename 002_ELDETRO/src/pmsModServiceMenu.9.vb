''' <summary>
''' Removes zero-quantity stock batches that no transaction table references, after copying the
''' Access database into a backup folder under the work area. The delete routine first calls the
''' untransacted-batch backup. It then reads every (pno1, batchno) pair used in the sales, purchase,
''' return, transfer and adjustment detail tables, filters the zero-stock rows against that set in
''' memory, asks for confirmation and deletes the remaining rows one by one. Both backup routines
''' take a company code from the text after the last "pms" in the database file name and write
''' timestamped .accdb copies into operation\DeletedBatchbackup.
''' </summary>
Module pmsModServiceMenu

    Public Sub pmsdeleteuntransactedbatchWithzeroStock()
        ' Under On Error Resume Next, any failing statement, including the backup call, is skipped
        ' and the routine continues with the next line.
        On Error Resume Next
        Call rKBackUpDataForUntransactedZeroBatchStock()
        Dim strsql As String = String.Empty

        ' UNION rather than UNION ALL collapses duplicates, so rsetTransaction holds each used
        ' product/batch pair once, however many tables or rows mention it.
        strsql = "Select pno1,batchno from saledetail UNION " & vbCrLf &
 "Select pno1,batchno from Packdetail UNION " & vbCrLf &
 "Select pno1,batchno from Sampledetail UNION " & vbCrLf &
 "Select pno1,batchno from Transferoutdetail UNION " & vbCrLf &
 "Select pno1,batchno from Shortagedetail UNION " & vbCrLf &
 "Select pno1,batchno from Breakagedetail UNION " & vbCrLf &
 "Select pno1,batchno from Holddetail UNION " & vbCrLf &
 "Select pno1,batchno from Releasedetail UNION " & vbCrLf &
 "Select pno1,batchno from Replaceoutdetail UNION " & vbCrLf &
 "Select pno1,batchno from Debitdetail UNION " & vbCrLf &
 "Select pno1,batchno from Surplusdetail UNION " & vbCrLf &
 "Select pno1,batchno from Purchasedetail UNION " & vbCrLf &
 "Select pno1,batchno from Challandetail UNION " & vbCrLf &
 "Select pno1,batchno from Creditdetail UNION " & vbCrLf &
 "Select pno1,batchno from Transferindetail UNION " & vbCrLf &
 "Select pno1,batchno from Replaceindetail UNION " & vbCrLf &
 "Select pno1,batchno from Salesreturndetail UNION " & vbCrLf &
 "Select pno1,batchno from Packreturndetail UNION " & vbCrLf &
 "Select pno1,batchno from toutreturndetail UNION " & vbCrLf &
 "Select pno1,batchno from PurReturnDetail UNION " & vbCrLf &
 "Select pno1,batchno from StockTransfer UNION " & vbCrLf &
 "Select pno1,batchno from TinReturnDetail "

        Dim medname As String = String.Empty
        Dim question As String = String.Empty
        Dim batchno As String = String.Empty
        Dim pno1 As String = String.Empty
        Dim mCount As Integer

        Dim rsetStock As New DataTable
        Dim rsetTransaction As New DataTable

        Dim ODP As New OleDb.OleDbDataAdapter

        ODP = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn)
        ODP.Fill(rsetTransaction)


        ODP = New OleDb.OleDbDataAdapter("Select pno1,batchno from stock where quantity =0 ", ADOStrcnn)
        Dim rset As New DataTable
        ODP.Fill(rset)

        ' Matches are deleted from this separate copy while rset is enumerated, so the loop never
        ' changes the collection it walks.
        rsetStock = rset.Copy

        For Each dr As DataRow In rset.Rows
            ' pno1 is joined unquoted and batchno in quotes, so the filter treats pno1 as numeric
            ' and batchno as text. Any match means the batch has at least one transaction, so it
            ' is taken out of the deletion list.
            If rsetTransaction.Select("pno1=" & dr.Item("pno1") & "and batchno='" & dr.Item("batchno") & "'").Length <> 0 Then

                Dim ar As DataRow() = rsetStock.Select("pno1=" & dr.Item("pno1") & "and batchno='" & dr.Item("batchno") & "'")

                For Each drr As DataRow In ar
                    drr.Delete()
                Next

            End If
        Next
        ' AcceptChanges physically removes the rows marked Deleted, so the count below and the
        ' delete loop see only untransacted zero-stock batches.
        rsetStock.AcceptChanges()
        mCount = rsetStock.Rows.Count

        If mCount = 0 Then
            MsgBox("Record Is Not Found !", MsgBoxStyle.Information)
            Exit Sub

        End If
        question = "Caution!" & vbCr & vbCr &
                       "Are You Sure ?? Delete All UnTransacted Batch With Zero Stock!" & vbCr & vbCr &
                       "Click on Ok to Delete All UnTransacted Batch With Zero Stock Or Click on Cancel to Cancel The Operation !"

        ' DefaultButton2 makes Cancel the default button, so pressing Enter aborts the deletion.
        If MsgBox(question, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Untransacted Batch With Zero Stock Found") = MsgBoxResult.Cancel Then Exit Sub
        Dim dataRowClosing As DataRow

        Dim ADCls As OleDb.OleDbDataAdapter
        For Each dataRowClosing In rsetStock.Rows
            medname = ""
            pno1 = ""
            batchno = ""

            pno1 = dataRowClosing.Item("pno1").ToString
            batchno = dataRowClosing.Item("batchno").ToString
            strsql = "delete * from stock where pno1=? and Batchno=?"
            ' A new connection is opened and closed for each row, so every delete runs as its own
            ' statement with no surrounding transaction.
            Dim cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cClosing As New OleDb.OleDbCommand(strsql, cn)
            ' OleDb binds ? placeholders by position, so pno1 must be added before batchno to
            ' match the SQL order.
            cClosing.Parameters.AddWithValue("?", dataRowClosing.Item("pno1"))
            cClosing.Parameters.AddWithValue("?", batchno)
            cClosing.ExecuteNonQuery()
            cn.Close()
        Next
        ODP.Dispose()
        rsetStock.Dispose()
        MsgBox("All Untransacted Batch With Zero Stock Deleted !", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Returns the path of the new backup copy, or an empty string if the source database is
    ''' missing or any step throws.
    ''' </summary>
    Public Function pmsBackupDataBeforeBatchCleanup(Optional ByVal backupReason As String = "DuplicateBatchCleanup") As String
        Dim backupFilePath As String = ""
        Try
            Dim sourceDbPath As String = pms.fileName & ".accdb"
            If Not System.IO.File.Exists(sourceDbPath) Then Return ""
            Dim operationFolder As String = WArea & "\operation"
            If Not System.IO.Directory.Exists(operationFolder) Then System.IO.Directory.CreateDirectory(operationFolder)
            operationFolder = WArea & "\operation\DeletedBatchbackup"
            If Not System.IO.Directory.Exists(operationFolder) Then System.IO.Directory.CreateDirectory(operationFolder)
            Dim companyCode As String = ""
            Dim currentDbSplit As String() = Split(pms.fileName, "pms")
            ' The last piece of the split is used, so for a file named pms07 the code is "07",
            ' even if an earlier folder name also contains "pms".
            If currentDbSplit.Length > 0 Then companyCode = currentDbSplit(currentDbSplit.Length - 1).Trim()
            If companyCode = "" Then companyCode = System.IO.Path.GetFileNameWithoutExtension(sourceDbPath)
            ' Slashes, colons and spaces are stripped so the reason can sit inside a file name;
            ' for example, "Duplicate Batch" becomes "DuplicateBatch".
            Dim safeReason As String = backupReason.Replace("\", "").Replace("/", "").Replace(":", "").Replace(" ", "")
            If safeReason = "" Then safeReason = "DuplicateBatchCleanup"
            ' The millisecond part of the timestamp keeps two backups made within the same second
            ' from getting the same name.
            backupFilePath = operationFolder & "\" & safeReason & "Pms" & companyCode.Trim() & "_a_" & Format(Now, "ddMMyy_HHmmss_fff") & ".accdb"
            ' Overwrite is False, so an existing file with the same name throws, and the Catch
            ' returns an empty string.
            System.IO.File.Copy(sourceDbPath, backupFilePath, False)
            If Not System.IO.File.Exists(backupFilePath) Then Return ""
            Return backupFilePath
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Copies the database named by fileName into the same backup folder with a DeletedBatchPms
    ''' prefix. Errors are skipped rather than reported to the caller.
    ''' </summary>
    Public Sub rKBackUpDataForUntransactedZeroBatchStock()
        On Error Resume Next
        Dim sourceDBpath As String = String.Empty
        Dim destDBpath As String = String.Empty
        Dim wDB As String = String.Empty
        sourceDBpath = fileName & ".accdb"
        Dim wDBSplit As String() = Split(fileName, "pms")
        ' UBound selects the last split element, following the same company-code rule as the
        ' backup function but without its empty-string fallback.
        wDB = wDBSplit(UBound(wDBSplit))
        Dim foldNAme As String = String.Empty
        foldNAme = WArea & "\operation"
        If (Not System.IO.Directory.Exists(foldNAme)) Then
            System.IO.Directory.CreateDirectory(foldNAme)
        End If
        foldNAme = WArea & "\operation\DeletedBatchbackup"
        If (Not System.IO.Directory.Exists(foldNAme)) Then
            System.IO.Directory.CreateDirectory(foldNAme)
        End If
        destDBpath = foldNAme & "\" & "DeletedBatchPms" & wDB.Trim() & "_a_" & Format(Now, "ddMMyy_hhssmm") & ".accdb"
        ' With no overwrite argument, File.Copy throws if the target already exists, and the error
        ' handler then moves past it.
        System.IO.File.Copy(sourceDBpath, destDBpath)
        wDB = Nothing
        sourceDBpath = Nothing
        wDBSplit = Nothing
    End Sub
End Module
